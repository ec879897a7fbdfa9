Imports DranoFen.ValnoLia.Controls

Namespace HtmlGallery
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ParametersControl
    Inherits DranoFen.ValnoLia.Publishing.PublishStepBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.COverwriteExistingFiles = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CExistingFiles = New System.Windows.Forms.GroupBox()
        Me.CAbortOnExistingFile = New System.Windows.Forms.RadioButton()
        Me.CFolder = New System.Windows.Forms.TextBox()
        Me.CFolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.CBrowse = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CImagesSubfolderName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CAutoPlaySeconds = New DranoFen.ValnoLia.Controls.IntegerUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CLayout = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CFileNames = New System.Windows.Forms.Button()
        Me.CExistingFiles.SuspendLayout()
        CType(Me.CAutoPlaySeconds, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'COverwriteExistingFiles
        '
        Me.COverwriteExistingFiles.AutoSize = True
        Me.COverwriteExistingFiles.Location = New System.Drawing.Point(7, 50)
        Me.COverwriteExistingFiles.Name = "COverwriteExistingFiles"
        Me.COverwriteExistingFiles.Size = New System.Drawing.Size(268, 21)
        Me.COverwriteExistingFiles.TabIndex = 1
        Me.COverwriteExistingFiles.TabStop = True
        Me.COverwriteExistingFiles.Text = "werden ohne Warnung &überschrieben"
        Me.COverwriteExistingFiles.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(468, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Bitte wählen Sie, in welchem &Ordner HTML-Seiten erzeugt werden sollen:"
        '
        'CExistingFiles
        '
        Me.CExistingFiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CExistingFiles.AutoSize = True
        Me.CExistingFiles.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CExistingFiles.Controls.Add(Me.COverwriteExistingFiles)
        Me.CExistingFiles.Controls.Add(Me.CAbortOnExistingFile)
        Me.CExistingFiles.Location = New System.Drawing.Point(314, 180)
        Me.CExistingFiles.Name = "CExistingFiles"
        Me.CExistingFiles.Size = New System.Drawing.Size(287, 92)
        Me.CExistingFiles.TabIndex = 14
        Me.CExistingFiles.TabStop = False
        Me.CExistingFiles.Text = "Vorhandene Zieldateien"
        '
        'CAbortOnExistingFile
        '
        Me.CAbortOnExistingFile.AutoSize = True
        Me.CAbortOnExistingFile.Checked = True
        Me.CAbortOnExistingFile.Location = New System.Drawing.Point(7, 22)
        Me.CAbortOnExistingFile.Name = "CAbortOnExistingFile"
        Me.CAbortOnExistingFile.Size = New System.Drawing.Size(274, 21)
        Me.CAbortOnExistingFile.TabIndex = 0
        Me.CAbortOnExistingFile.TabStop = True
        Me.CAbortOnExistingFile.Text = "bewirken &Abbruch der Veröffentlichung"
        Me.CAbortOnExistingFile.UseVisualStyleBackColor = True
        '
        'CFolder
        '
        Me.CFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CFolder.Location = New System.Drawing.Point(3, 20)
        Me.CFolder.Name = "CFolder"
        Me.CFolder.Size = New System.Drawing.Size(472, 22)
        Me.CFolder.TabIndex = 1
        '
        'CBrowse
        '
        Me.CBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CBrowse.Location = New System.Drawing.Point(481, 15)
        Me.CBrowse.Name = "CBrowse"
        Me.CBrowse.Size = New System.Drawing.Size(120, 32)
        Me.CBrowse.TabIndex = 2
        Me.CBrowse.Text = "&Durchsuchen..."
        Me.CBrowse.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(518, 17)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Name des &Unterordners für Bilddateien (leer = zusammen mit den HTML-Seiten):"
        '
        'CImagesSubfolderName
        '
        Me.CImagesSubfolderName.Location = New System.Drawing.Point(3, 80)
        Me.CImagesSubfolderName.Name = "CImagesSubfolderName"
        Me.CImagesSubfolderName.Size = New System.Drawing.Size(290, 22)
        Me.CImagesSubfolderName.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 120)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(398, 17)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Automatisch zum &nächsten Bild weiterschalten nach (0 = aus):"
        '
        'CAutoPlaySeconds
        '
        Me.CAutoPlaySeconds.IntegerValue = 0
        Me.CAutoPlaySeconds.Location = New System.Drawing.Point(3, 140)
        Me.CAutoPlaySeconds.Maximum = New Decimal(New Integer() {86400, 0, 0, 0})
        Me.CAutoPlaySeconds.Name = "CAutoPlaySeconds"
        Me.CAutoPlaySeconds.Size = New System.Drawing.Size(120, 22)
        Me.CAutoPlaySeconds.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(129, 142)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 17)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Sekunden"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(299, 83)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(147, 17)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "(nur a - z, A - Z, 0 - 9)"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 180)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(211, 17)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "&Bildbeschreibungen erscheinen:"
        '
        'CLayout
        '
        Me.CLayout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CLayout.FormattingEnabled = True
        Me.CLayout.Items.AddRange(New Object() {"unter", "über", "links von", "rechts von"})
        Me.CLayout.Location = New System.Drawing.Point(3, 200)
        Me.CLayout.Name = "CLayout"
        Me.CLayout.Size = New System.Drawing.Size(121, 24)
        Me.CLayout.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(130, 203)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 17)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "den Bildern"
        '
        'CFileNames
        '
        Me.CFileNames.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CFileNames.Location = New System.Drawing.Point(481, 134)
        Me.CFileNames.Name = "CFileNames"
        Me.CFileNames.Size = New System.Drawing.Size(120, 32)
        Me.CFileNames.TabIndex = 13
        Me.CFileNames.Text = "Da&teinamen..."
        Me.CFileNames.UseVisualStyleBackColor = True
        '
        'ParametersControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.Controls.Add(Me.CFileNames)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.CLayout)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.CAutoPlaySeconds)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CImagesSubfolderName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CExistingFiles)
        Me.Controls.Add(Me.CFolder)
        Me.Controls.Add(Me.CBrowse)
        Me.Name = "ParametersControl"
        Me.Size = New System.Drawing.Size(604, 300)
        Me.CExistingFiles.ResumeLayout(False)
        Me.CExistingFiles.PerformLayout()
        CType(Me.CAutoPlaySeconds, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents COverwriteExistingFiles As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CExistingFiles As System.Windows.Forms.GroupBox
    Friend WithEvents CAbortOnExistingFile As System.Windows.Forms.RadioButton
    Friend WithEvents CFolder As System.Windows.Forms.TextBox
    Friend WithEvents CFolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents CBrowse As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CImagesSubfolderName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CAutoPlaySeconds As IntegerUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CLayout As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CFileNames As System.Windows.Forms.Button

End Class
End Namespace
