<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImageInfoControl
    Inherits System.Windows.Forms.UserControl

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The shared title font setting no longer reaches this control.
        RemoveHandler TitleFontSetting.Instance.BoldTitlesChanged, AddressOf BoldTitlesChangedHandler
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImageInfoControl))
        Me.CPublish = New System.Windows.Forms.CheckBox
        Me.CTitleLabel = New System.Windows.Forms.Label
        Me.CTitle = New System.Windows.Forms.TextBox
        Me.CDescriptionLabel = New System.Windows.Forms.Label
        Me.CDescription = New System.Windows.Forms.TextBox
        Me.CEdit = New System.Windows.Forms.Button
        Me.CImageBox = New System.Windows.Forms.PictureBox
        Me.CWaitLabel = New System.Windows.Forms.Label
        Me.CTopBar = New System.Windows.Forms.Panel
        Me.CBottomBar = New System.Windows.Forms.Panel
        Me.CToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.CTurnRight = New System.Windows.Forms.Button
        Me.CTurnLeft = New System.Windows.Forms.Button
        CType(Me.CImageBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CTopBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'CPublish
        '
        Me.CPublish.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CPublish.AutoSize = True
        Me.CPublish.Location = New System.Drawing.Point(187, 117)
        Me.CPublish.Margin = New System.Windows.Forms.Padding(4)
        Me.CPublish.Name = "CPublish"
        Me.CPublish.Size = New System.Drawing.Size(99, 21)
        Me.CPublish.TabIndex = 4
        Me.CPublish.Text = "publizieren"
        Me.CPublish.UseVisualStyleBackColor = True
        '
        'CTitleLabel
        '
        Me.CTitleLabel.AutoSize = True
        Me.CTitleLabel.Location = New System.Drawing.Point(184, 12)
        Me.CTitleLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.CTitleLabel.Name = "CTitleLabel"
        Me.CTitleLabel.Size = New System.Drawing.Size(39, 17)
        Me.CTitleLabel.TabIndex = 0
        Me.CTitleLabel.Text = "Titel:"
        '
        'CTitle
        '
        Me.CTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CTitle.Location = New System.Drawing.Point(291, 9)
        Me.CTitle.Margin = New System.Windows.Forms.Padding(4)
        Me.CTitle.Name = "CTitle"
        Me.CTitle.Size = New System.Drawing.Size(105, 22)
        Me.CTitle.TabIndex = 1
        '
        'CDescriptionLabel
        '
        Me.CDescriptionLabel.AutoSize = True
        Me.CDescriptionLabel.Location = New System.Drawing.Point(184, 42)
        Me.CDescriptionLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.CDescriptionLabel.Name = "CDescriptionLabel"
        Me.CDescriptionLabel.Size = New System.Drawing.Size(99, 17)
        Me.CDescriptionLabel.TabIndex = 2
        Me.CDescriptionLabel.Text = "Beschreibung:"
        '
        'CDescription
        '
        Me.CDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CDescription.Location = New System.Drawing.Point(291, 39)
        Me.CDescription.Margin = New System.Windows.Forms.Padding(4)
        Me.CDescription.Multiline = True
        Me.CDescription.Name = "CDescription"
        Me.CDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.CDescription.Size = New System.Drawing.Size(105, 136)
        Me.CDescription.TabIndex = 3
        '
        'CEdit
        '
        Me.CEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CEdit.Image = My.Resources.Resources.Edit
        Me.CEdit.Location = New System.Drawing.Point(184, 146)
        Me.CEdit.Margin = New System.Windows.Forms.Padding(4)
        Me.CEdit.Name = "CEdit"
        Me.CEdit.Size = New System.Drawing.Size(28, 28)
        Me.CEdit.TabIndex = 5
        Me.CToolTip.SetToolTip(Me.CEdit, "Bild bearbeiten")
        Me.CEdit.UseVisualStyleBackColor = True
        '
        'CImageBox
        '
        Me.CImageBox.Location = New System.Drawing.Point(4, 4)
        Me.CImageBox.Margin = New System.Windows.Forms.Padding(4)
        Me.CImageBox.Name = "CImageBox"
        Me.CImageBox.Size = New System.Drawing.Size(172, 172)
        Me.CImageBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.CImageBox.TabIndex = 0
        Me.CImageBox.TabStop = False
        Me.CToolTip.SetToolTip(Me.CImageBox, "Doppelklick zum Bearbeiten")
        Me.CImageBox.Visible = False
        '
        'CWaitLabel
        '
        Me.CWaitLabel.AutoSize = True
        Me.CWaitLabel.Enabled = False
        Me.CWaitLabel.Location = New System.Drawing.Point(3, 6)
        Me.CWaitLabel.Name = "CWaitLabel"
        Me.CWaitLabel.Size = New System.Drawing.Size(155, 17)
        Me.CWaitLabel.TabIndex = 9
        Me.CWaitLabel.Text = "Vorschau wird erstellt..."
        '
        'CTopBar
        '
        Me.CTopBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTopBar.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.CTopBar.Location = New System.Drawing.Point(0, 0)
        Me.CTopBar.Name = "CTopBar"
        Me.CTopBar.Size = New System.Drawing.Size(400, 2)
        Me.CTopBar.TabIndex = 8
        '
        'CBottomBar
        '
        Me.CBottomBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CBottomBar.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.CBottomBar.Location = New System.Drawing.Point(0, 177)
        Me.CBottomBar.Name = "CBottomBar"
        Me.CBottomBar.Size = New System.Drawing.Size(400, 2)
        Me.CBottomBar.TabIndex = 0
        '
        'CTurnRight
        '
        Me.CTurnRight.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CTurnRight.Image = CType(resources.GetObject("CTurnRight.Image"), System.Drawing.Image)
        Me.CTurnRight.Location = New System.Drawing.Point(253, 146)
        Me.CTurnRight.Name = "CTurnRight"
        Me.CTurnRight.Size = New System.Drawing.Size(28, 28)
        Me.CTurnRight.TabIndex = 7
        Me.CToolTip.SetToolTip(Me.CTurnRight, "Um 90° nach rechts drehen")
        Me.CTurnRight.UseVisualStyleBackColor = True
        '
        'CTurnLeft
        '
        Me.CTurnLeft.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CTurnLeft.Image = CType(resources.GetObject("CTurnLeft.Image"), System.Drawing.Image)
        Me.CTurnLeft.Location = New System.Drawing.Point(219, 146)
        Me.CTurnLeft.Name = "CTurnLeft"
        Me.CTurnLeft.Size = New System.Drawing.Size(28, 28)
        Me.CTurnLeft.TabIndex = 6
        Me.CToolTip.SetToolTip(Me.CTurnLeft, "Um 90° nach links drehen")
        Me.CTurnLeft.UseVisualStyleBackColor = True
        '
        'ImageInfoControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CTurnRight)
        Me.Controls.Add(Me.CTurnLeft)
        Me.Controls.Add(Me.CTopBar)
        Me.Controls.Add(Me.CBottomBar)
        Me.Controls.Add(Me.CWaitLabel)
        Me.Controls.Add(Me.CEdit)
        Me.Controls.Add(Me.CDescription)
        Me.Controls.Add(Me.CDescriptionLabel)
        Me.Controls.Add(Me.CTitle)
        Me.Controls.Add(Me.CTitleLabel)
        Me.Controls.Add(Me.CPublish)
        Me.Controls.Add(Me.CImageBox)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximumSize = New System.Drawing.Size(0, 180)
        Me.MinimumSize = New System.Drawing.Size(400, 180)
        Me.Name = "ImageInfoControl"
        Me.Size = New System.Drawing.Size(400, 180)
        CType(Me.CImageBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CTopBar.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CImageBox As System.Windows.Forms.PictureBox
    Friend WithEvents CPublish As System.Windows.Forms.CheckBox
    Friend WithEvents CTitleLabel As System.Windows.Forms.Label
    Friend WithEvents CTitle As System.Windows.Forms.TextBox
    Friend WithEvents CDescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents CDescription As System.Windows.Forms.TextBox
    Friend WithEvents CEdit As System.Windows.Forms.Button
    Friend WithEvents CWaitLabel As System.Windows.Forms.Label
    Friend WithEvents CTopBar As System.Windows.Forms.Panel
    Friend WithEvents CBottomBar As System.Windows.Forms.Panel
    Friend WithEvents CToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents CTurnRight As System.Windows.Forms.Button
    Friend WithEvents CTurnLeft As System.Windows.Forms.Button

End Class
