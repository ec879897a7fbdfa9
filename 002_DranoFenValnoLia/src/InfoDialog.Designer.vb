<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class InfoDialog
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents LabelCompanyName As System.Windows.Forms.Label
    Friend WithEvents OKButton As System.Windows.Forms.Button

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InfoDialog))
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.LabelCompanyName = New System.Windows.Forms.Label()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.LabelProductName = New System.Windows.Forms.Label()
        Me.LabelVersion = New System.Windows.Forms.Label()
        Me.LabelCopyright = New System.Windows.Forms.Label()
        Me.FTCommunityLogo = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.WebSiteLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.MailLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.CToolTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FTCommunityLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LogoPictureBox.Image = CType(resources.GetObject("LogoPictureBox.Image"), System.Drawing.Image)
        Me.LogoPictureBox.Location = New System.Drawing.Point(45, 4)
        Me.LogoPictureBox.Margin = New System.Windows.Forms.Padding(4)
        Me.LogoPictureBox.Name = "LogoPictureBox"
        Me.LogoPictureBox.Size = New System.Drawing.Size(32, 32)
        Me.LogoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.LogoPictureBox.TabIndex = 0
        Me.LogoPictureBox.TabStop = False
        '
        'LabelCompanyName
        '
        Me.LabelCompanyName.AutoSize = True
        Me.FlowLayoutPanel1.SetFlowBreak(Me.LabelCompanyName, True)
        Me.LabelCompanyName.Location = New System.Drawing.Point(3, 49)
        Me.LabelCompanyName.Margin = New System.Windows.Forms.Padding(3)
        Me.LabelCompanyName.Name = "LabelCompanyName"
        Me.LabelCompanyName.Size = New System.Drawing.Size(368, 34)
        Me.LabelCompanyName.TabIndex = 0
        Me.LabelCompanyName.Text = "Dieses Programm wird kostenlos und unter Ausschluss" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "jegliche" & _
            "r Garantien oder Zusagen zur Verfügung gestellt."
        Me.LabelCompanyName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.OKButton.Location = New System.Drawing.Point(454, 197)
        Me.OKButton.Margin = New System.Windows.Forms.Padding(4)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(96, 32)
        Me.OKButton.TabIndex = 0
        Me.OKButton.Text = "&OK"
        '
        'LabelProductName
        '
        Me.LabelProductName.AutoSize = True
        Me.LabelProductName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelProductName.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelProductName.Location = New System.Drawing.Point(125, 3)
        Me.LabelProductName.Margin = New System.Windows.Forms.Padding(3)
        Me.LabelProductName.Name = "LabelProductName"
        Me.LabelProductName.Size = New System.Drawing.Size(426, 34)
        Me.LabelProductName.TabIndex = 1
        Me.LabelProductName.Text = "Produktname"
        Me.LabelProductName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelVersion
        '
        Me.LabelVersion.AutoSize = True
        Me.FlowLayoutPanel1.SetFlowBreak(Me.LabelVersion, True)
        Me.LabelVersion.Location = New System.Drawing.Point(3, 3)
        Me.LabelVersion.Margin = New System.Windows.Forms.Padding(3)
        Me.LabelVersion.Name = "LabelVersion"
        Me.LabelVersion.Size = New System.Drawing.Size(56, 17)
        Me.LabelVersion.TabIndex = 2
        Me.LabelVersion.Text = "Version"
        Me.LabelVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelCopyright
        '
        Me.LabelCopyright.AutoSize = True
        Me.FlowLayoutPanel1.SetFlowBreak(Me.LabelCopyright, True)
        Me.LabelCopyright.Location = New System.Drawing.Point(3, 26)
        Me.LabelCopyright.Margin = New System.Windows.Forms.Padding(3)
        Me.LabelCopyright.Name = "LabelCopyright"
        Me.LabelCopyright.Size = New System.Drawing.Size(68, 17)
        Me.LabelCopyright.TabIndex = 3
        Me.LabelCopyright.Text = "Copyright"
        Me.LabelCopyright.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FTCommunityLogo
        '
        Me.FTCommunityLogo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.FTCommunityLogo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FTCommunityLogo.Image = CType(resources.GetObject("FTCommunityLogo.Image"), System.Drawing.Image)
        Me.FTCommunityLogo.Location = New System.Drawing.Point(10, 77)
        Me.FTCommunityLogo.Margin = New System.Windows.Forms.Padding(10)
        Me.FTCommunityLogo.Name = "FTCommunityLogo"
        Me.FTCommunityLogo.Size = New System.Drawing.Size(102, 51)
        Me.FTCommunityLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.FTCommunityLogo.TabIndex = 4
        Me.FTCommunityLogo.TabStop = False
        Me.CToolTip.SetToolTip(Me.FTCommunityLogo, "http://www.ftcommunity.de")
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.LogoPictureBox, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.FTCommunityLogo, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelProductName, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OKButton, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 1, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 11)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(554, 233)
        Me.TableLayoutPanel1.TabIndex = 5
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.Controls.Add(Me.LabelVersion)
        Me.FlowLayoutPanel1.Controls.Add(Me.LabelCopyright)
        Me.FlowLayoutPanel1.Controls.Add(Me.LabelCompanyName)
        Me.FlowLayoutPanel1.Controls.Add(Me.WebSiteLinkLabel)
        Me.FlowLayoutPanel1.Controls.Add(Me.MailLinkLabel)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(125, 43)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(426, 120)
        Me.FlowLayoutPanel1.TabIndex = 5
        '
        'WebSiteLinkLabel
        '
        Me.WebSiteLinkLabel.AutoSize = True
        Me.FlowLayoutPanel1.SetFlowBreak(Me.WebSiteLinkLabel, True)
        Me.WebSiteLinkLabel.Location = New System.Drawing.Point(3, 86)
        Me.WebSiteLinkLabel.Name = "WebSiteLinkLabel"
        Me.WebSiteLinkLabel.Size = New System.Drawing.Size(173, 17)
        Me.WebSiteLinkLabel.TabIndex = 4
        Me.WebSiteLinkLabel.TabStop = True
        Me.WebSiteLinkLabel.Text = "http://www.publisher-software.example"
        '
        'MailLinkLabel
        '
        Me.MailLinkLabel.AutoSize = True
        Me.MailLinkLabel.Location = New System.Drawing.Point(3, 103)
        Me.MailLinkLabel.Name = "MailLinkLabel"
        Me.MailLinkLabel.Size = New System.Drawing.Size(185, 17)
        Me.MailLinkLabel.TabIndex = 5
        Me.MailLinkLabel.TabStop = True
        Me.MailLinkLabel.Text = "contact@publisher-software.example"
        '
        'InfoDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(578, 255)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InfoDialog"
        Me.Padding = New System.Windows.Forms.Padding(12, 11, 12, 11)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Info"
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FTCommunityLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelProductName As System.Windows.Forms.Label
    Friend WithEvents LabelVersion As System.Windows.Forms.Label
    Friend WithEvents LabelCopyright As System.Windows.Forms.Label
    Friend WithEvents FTCommunityLogo As System.Windows.Forms.PictureBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents WebSiteLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents MailLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents CToolTip As System.Windows.Forms.ToolTip

End Class
