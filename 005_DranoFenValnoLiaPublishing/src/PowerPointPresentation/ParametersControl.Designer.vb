Namespace PowerPointPresentation
  <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
  Partial Class ParametersControl
    Inherits DranoFen.ValnoLia.Publishing.PublishStepBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      If disposing AndAlso components IsNot Nothing Then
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
      Me.COpenFileDialog = New System.Windows.Forms.OpenFileDialog
      Me.CRemoveDots = New System.Windows.Forms.CheckBox
      Me.Label1 = New System.Windows.Forms.Label
      Me.CLayout = New System.Windows.Forms.ComboBox
      Me.CUseProjectTitleForMissingImageTitles = New System.Windows.Forms.CheckBox
      Me.CMaximizeImageSpace = New System.Windows.Forms.CheckBox
      Me.CRemoveDuplicateParagraphMarks = New System.Windows.Forms.CheckBox
      Me.SuspendLayout()
      '
      'COpenFileDialog
      '
      Me.COpenFileDialog.DefaultExt = "dot"
      Me.COpenFileDialog.Filter = "Dokumentvorlagen|*.dot|Alle Dateien|*.*"
      Me.COpenFileDialog.Title = "Dokumentvorlage"
      '
      'CRemoveDots
      '
      Me.CRemoveDots.AutoSize = True
      Me.CRemoveDots.Location = New System.Drawing.Point(3, 3)
      Me.CRemoveDots.Name = "CRemoveDots"
      Me.CRemoveDots.Size = New System.Drawing.Size(241, 21)
      Me.CRemoveDots.TabIndex = 0
      Me.CRemoveDots.Text = "&Punkte am Absatzende entfernen"
      Me.CRemoveDots.UseVisualStyleBackColor = True
      '
      'Label1
      '
      Me.Label1.AutoSize = True
      Me.Label1.Location = New System.Drawing.Point(3, 51)
      Me.Label1.Name = "Label1"
      Me.Label1.Size = New System.Drawing.Size(55, 17)
      Me.Label1.TabIndex = 1
      Me.Label1.Text = "&Layout:"
      '
      'CLayout
      '
      Me.CLayout.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.CLayout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.CLayout.FormattingEnabled = True
      Me.CLayout.Items.AddRange(New Object() {"Mit Titel, Beschreibung links vom Bild", "Mit Titel, Beschreibung rechts vom Bild", "Mit Titel, Beschreibung über dem Bild", "Mit Titel, Beschreibung unter dem Bild", "Nur Titel und Bild ohne Beschreibung", "Nur Bild ohne Titel und Beschreibung"})
      Me.CLayout.Location = New System.Drawing.Point(3, 71)
      Me.CLayout.Name = "CLayout"
      Me.CLayout.Size = New System.Drawing.Size(597, 24)
      Me.CLayout.TabIndex = 2
      '
      'CUseProjectTitleForMissingImageTitles
      '
      Me.CUseProjectTitleForMissingImageTitles.AutoSize = True
      Me.CUseProjectTitleForMissingImageTitles.Location = New System.Drawing.Point(3, 130)
      Me.CUseProjectTitleForMissingImageTitles.Name = "CUseProjectTitleForMissingImageTitles"
      Me.CUseProjectTitleForMissingImageTitles.Size = New System.Drawing.Size(329, 21)
      Me.CUseProjectTitleForMissingImageTitles.TabIndex = 3
      Me.CUseProjectTitleForMissingImageTitles.Text = "Projekttitel anstatt &fehlender Bildtitel verwenden"
      Me.CUseProjectTitleForMissingImageTitles.UseVisualStyleBackColor = True
      '
      'CMaximizeImageSpace
      '
      Me.CMaximizeImageSpace.AutoSize = True
      Me.CMaximizeImageSpace.Location = New System.Drawing.Point(3, 166)
      Me.CMaximizeImageSpace.Name = "CMaximizeImageSpace"
      Me.CMaximizeImageSpace.Size = New System.Drawing.Size(492, 21)
      Me.CMaximizeImageSpace.TabIndex = 4
      Me.CMaximizeImageSpace.Text = "Platz von fehlenden Titeln und Beschreibungen für größere Bilder &nutzen"
      Me.CMaximizeImageSpace.UseVisualStyleBackColor = True
      '
      'CRemoveDuplicateParagraphMarks
      '
      Me.CRemoveDuplicateParagraphMarks.AutoSize = True
      Me.CRemoveDuplicateParagraphMarks.Location = New System.Drawing.Point(3, 203)
      Me.CRemoveDuplicateParagraphMarks.Name = "CRemoveDuplicateParagraphMarks"
      Me.CRemoveDuplicateParagraphMarks.Size = New System.Drawing.Size(272, 21)
      Me.CRemoveDuplicateParagraphMarks.TabIndex = 5
      Me.CRemoveDuplicateParagraphMarks.Text = "Doppelte &Zeilenschaltungen entfernen"
      Me.CRemoveDuplicateParagraphMarks.UseVisualStyleBackColor = True
      '
      'ParametersControl
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
      Me.Controls.Add(Me.CRemoveDuplicateParagraphMarks)
      Me.Controls.Add(Me.CMaximizeImageSpace)
      Me.Controls.Add(Me.CUseProjectTitleForMissingImageTitles)
      Me.Controls.Add(Me.CLayout)
      Me.Controls.Add(Me.Label1)
      Me.Controls.Add(Me.CRemoveDots)
      Me.Name = "ParametersControl"
      Me.Size = New System.Drawing.Size(604, 300)
      Me.ResumeLayout(False)
      Me.PerformLayout()

    End Sub
    Friend WithEvents COpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents CRemoveDots As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CLayout As System.Windows.Forms.ComboBox
    Friend WithEvents CUseProjectTitleForMissingImageTitles As System.Windows.Forms.CheckBox
    Friend WithEvents CMaximizeImageSpace As System.Windows.Forms.CheckBox
    Friend WithEvents CRemoveDuplicateParagraphMarks As System.Windows.Forms.CheckBox

  End Class
End Namespace
