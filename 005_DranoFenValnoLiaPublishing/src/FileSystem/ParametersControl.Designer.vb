Namespace FileSystem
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CFolder = New System.Windows.Forms.TextBox()
        Me.CBrowse = New System.Windows.Forms.Button()
        Me.CFolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CPrefix = New System.Windows.Forms.TextBox()
        Me.CExistingFiles = New System.Windows.Forms.GroupBox()
        Me.CAbortOnExistingFile = New System.Windows.Forms.RadioButton()
        Me.COverwriteExistingFiles = New System.Windows.Forms.RadioButton()
        Me.CExistingFiles.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(468, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Bitte wählen Sie, in welchem &Ordner die Bilder gespeichert werden sollen:"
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
        Me.Label2.Size = New System.Drawing.Size(400, 17)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "&Präfix der Dateinamen (gefolgt von der laufenden Bildnummer):"
        '
        'CPrefix
        '
        Me.CPrefix.Location = New System.Drawing.Point(3, 80)
        Me.CPrefix.Name = "CPrefix"
        Me.CPrefix.Size = New System.Drawing.Size(290, 22)
        Me.CPrefix.TabIndex = 4
        '
        'CExistingFiles
        '
        Me.CExistingFiles.AutoSize = True
        Me.CExistingFiles.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CExistingFiles.Controls.Add(Me.CAbortOnExistingFile)
        Me.CExistingFiles.Controls.Add(Me.COverwriteExistingFiles)
        Me.CExistingFiles.Location = New System.Drawing.Point(3, 120)
        Me.CExistingFiles.Name = "CExistingFiles"
        Me.CExistingFiles.Size = New System.Drawing.Size(287, 92)
        Me.CExistingFiles.TabIndex = 5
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
        'COverwriteExistingFiles
        '
        Me.COverwriteExistingFiles.AutoSize = True
        Me.COverwriteExistingFiles.Location = New System.Drawing.Point(7, 50)
        Me.COverwriteExistingFiles.Name = "COverwriteExistingFiles"
        Me.COverwriteExistingFiles.Size = New System.Drawing.Size(268, 21)
        Me.COverwriteExistingFiles.TabIndex = 1
        Me.COverwriteExistingFiles.Text = "werden ohne Warnung &überschrieben"
        Me.COverwriteExistingFiles.UseVisualStyleBackColor = True
        '
        'ParametersControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.Controls.Add(Me.CExistingFiles)
        Me.Controls.Add(Me.CPrefix)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CBrowse)
        Me.Controls.Add(Me.CFolder)
        Me.Controls.Add(Me.Label1)
        Me.Name = "ParametersControl"
        Me.Size = New System.Drawing.Size(604, 300)
        Me.CExistingFiles.ResumeLayout(False)
        Me.CExistingFiles.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CFolder As System.Windows.Forms.TextBox
    Friend WithEvents CBrowse As System.Windows.Forms.Button
    Friend WithEvents CFolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CPrefix As System.Windows.Forms.TextBox
    Friend WithEvents CExistingFiles As System.Windows.Forms.GroupBox
    Friend WithEvents CAbortOnExistingFile As System.Windows.Forms.RadioButton
    Friend WithEvents COverwriteExistingFiles As System.Windows.Forms.RadioButton

End Class
End Namespace
