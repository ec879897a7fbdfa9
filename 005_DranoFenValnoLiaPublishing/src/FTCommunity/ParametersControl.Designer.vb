Namespace FTCommunity
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ParametersControl
    Inherits PublishStepBase

    'Control überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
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
        Dim notVisibleNode As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("(Kategorien werden geladen)", -2, -2)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ParametersControl))
        Me.CCategoryLabel = New System.Windows.Forms.Label
        Me.CCategory = New System.Windows.Forms.TreeView
        Me.CImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.Label2 = New System.Windows.Forms.Label
        Me.CSubcategory = New System.Windows.Forms.TextBox
        Me.CBackgroundWorker = New System.ComponentModel.BackgroundWorker
        Me.CToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.CBrowseCategory = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.CLogOnName = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.CPassword = New System.Windows.Forms.TextBox
        Me.CRememberCredentials = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.CImagePrefix = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.CSearchText = New System.Windows.Forms.TextBox
        Me.CSearch = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'CCategoryLabel
        '
        Me.CCategoryLabel.AutoSize = True
        Me.CCategoryLabel.Location = New System.Drawing.Point(3, 0)
        Me.CCategoryLabel.Name = "CCategoryLabel"
        Me.CCategoryLabel.Size = New System.Drawing.Size(483, 17)
        Me.CCategoryLabel.TabIndex = 0
        Me.CCategoryLabel.Text = "Bitte wählen Sie die &Kategorie, in der die Bilder veröffentlicht werden sollen:"
        '
        'CCategory
        '
        Me.CCategory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CCategory.HideSelection = False
        Me.CCategory.ImageIndex = 0
        Me.CCategory.ImageList = Me.CImageList
        Me.CCategory.Location = New System.Drawing.Point(6, 20)
        Me.CCategory.Name = "CCategory"
        notVisibleNode.ImageIndex = -2
        notVisibleNode.Name = "Knoten0"
        notVisibleNode.SelectedImageIndex = -2
        notVisibleNode.Text = "(Kategorien werden geladen)"
        Me.CCategory.Nodes.AddRange(New System.Windows.Forms.TreeNode() {notVisibleNode})
        Me.CCategory.SelectedImageIndex = 0
        Me.CCategory.Size = New System.Drawing.Size(470, 94)
        Me.CCategory.TabIndex = 1
        '
        'CImageList
        '
        Me.CImageList.ImageStream = CType(resources.GetObject("CImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.CImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.CImageList.Images.SetKeyName(0, "Folder.ico")
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 145)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(455, 17)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Optional können Sie den Namen einer neuen &Unterkategorie angeben:"
        '
        'CSubcategory
        '
        Me.CSubcategory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CSubcategory.Location = New System.Drawing.Point(6, 165)
        Me.CSubcategory.Name = "CSubcategory"
        Me.CSubcategory.Size = New System.Drawing.Size(470, 22)
        Me.CSubcategory.TabIndex = 7
        '
        'CBrowseCategory
        '
        Me.CBrowseCategory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CBrowseCategory.Image = My.Resources.Resources.searchweb
        Me.CBrowseCategory.Location = New System.Drawing.Point(482, 20)
        Me.CBrowseCategory.Name = "CBrowseCategory"
        Me.CBrowseCategory.Size = New System.Drawing.Size(48, 48)
        Me.CBrowseCategory.TabIndex = 2
        Me.CToolTip.SetToolTip(Me.CBrowseCategory, "Kategorie in der ft Community anzeigen")
        Me.CBrowseCategory.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 235)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 17)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "&Benutzername:"
        '
        'CLogOnName
        '
        Me.CLogOnName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CLogOnName.Location = New System.Drawing.Point(7, 255)
        Me.CLogOnName.Name = "CLogOnName"
        Me.CLogOnName.Size = New System.Drawing.Size(160, 22)
        Me.CLogOnName.TabIndex = 11
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(170, 235)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 17)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "&Kennwort:"
        '
        'CPassword
        '
        Me.CPassword.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CPassword.Location = New System.Drawing.Point(173, 255)
        Me.CPassword.Name = "CPassword"
        Me.CPassword.Size = New System.Drawing.Size(160, 22)
        Me.CPassword.TabIndex = 13
        Me.CPassword.UseSystemPasswordChar = True
        '
        'CRememberCredentials
        '
        Me.CRememberCredentials.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CRememberCredentials.AutoSize = True
        Me.CRememberCredentials.Enabled = False
        Me.CRememberCredentials.Location = New System.Drawing.Point(339, 256)
        Me.CRememberCredentials.Name = "CRememberCredentials"
        Me.CRememberCredentials.Size = New System.Drawing.Size(140, 21)
        Me.CRememberCredentials.TabIndex = 14
        Me.CRememberCredentials.Text = "Kennwort &merken"
        Me.CRememberCredentials.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 190)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(176, 17)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "&Präfix für Bild-Dateinamen:"
        '
        'CImagePrefix
        '
        Me.CImagePrefix.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CImagePrefix.Location = New System.Drawing.Point(7, 210)
        Me.CImagePrefix.Name = "CImagePrefix"
        Me.CImagePrefix.Size = New System.Drawing.Size(160, 22)
        Me.CImagePrefix.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(4, 123)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(123, 17)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Kategorie &suchen:"
        '
        'CSearchText
        '
        Me.CSearchText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CSearchText.Location = New System.Drawing.Point(173, 120)
        Me.CSearchText.Name = "CSearchText"
        Me.CSearchText.Size = New System.Drawing.Size(275, 22)
        Me.CSearchText.TabIndex = 4
        '
        'CSearch
        '
        Me.CSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CSearch.Image = CType(resources.GetObject("CSearch.Image"), System.Drawing.Image)
        Me.CSearch.Location = New System.Drawing.Point(454, 120)
        Me.CSearch.Name = "CSearch"
        Me.CSearch.Size = New System.Drawing.Size(22, 22)
        Me.CSearch.TabIndex = 5
        Me.CSearch.UseVisualStyleBackColor = True
        '
        'ParametersControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.Controls.Add(Me.CSearchText)
        Me.Controls.Add(Me.CSearch)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CImagePrefix)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.CRememberCredentials)
        Me.Controls.Add(Me.CPassword)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CLogOnName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CBrowseCategory)
        Me.Controls.Add(Me.CSubcategory)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CCategory)
        Me.Controls.Add(Me.CCategoryLabel)
        Me.Enabled = False
        Me.Name = "ParametersControl"
        Me.Size = New System.Drawing.Size(531, 290)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CCategoryLabel As System.Windows.Forms.Label
    Friend WithEvents CCategory As System.Windows.Forms.TreeView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CSubcategory As System.Windows.Forms.TextBox
    Friend WithEvents CImageList As System.Windows.Forms.ImageList
    Friend WithEvents CBackgroundWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents CBrowseCategory As System.Windows.Forms.Button
    Friend WithEvents CToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CLogOnName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CPassword As System.Windows.Forms.TextBox
    Friend WithEvents CRememberCredentials As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CImagePrefix As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CSearchText As System.Windows.Forms.TextBox
    Friend WithEvents CSearch As System.Windows.Forms.Button

End Class
End Namespace
