Imports DranoFen.ValnoLia.Controls
Namespace WordDocument
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ParametersControl
    Inherits PublishStepBase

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
        Me.CBrowse = New System.Windows.Forms.Button
        Me.CTemplateName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.CUseNormalDot = New System.Windows.Forms.Button
        Me.COpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.CStyleProjectTitle = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.CStyleProjectDescription = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.CStyleImageTitle = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.CStyleImageDescription = New System.Windows.Forms.TextBox
        Me.CLayout = New System.Windows.Forms.GroupBox
        Me.CLayoutPicturesInLeftColumn = New System.Windows.Forms.RadioButton
        Me.CLayoutPicturesInRightColumn = New System.Windows.Forms.RadioButton
        Me.CIgnoreDuplicatePictureTitles = New System.Windows.Forms.CheckBox
        Me.CRemoveDuplicateParagraphMarks = New System.Windows.Forms.CheckBox
        Me.CLayout.SuspendLayout()
        Me.SuspendLayout()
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
        'CTemplateName
        '
        Me.CTemplateName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTemplateName.Location = New System.Drawing.Point(3, 20)
        Me.CTemplateName.Name = "CTemplateName"
        Me.CTemplateName.Size = New System.Drawing.Size(472, 22)
        Me.CTemplateName.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(481, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Bitte wählen Sie die zu verwendende Dokument&vorlage (leer = Normal.dot):"
        '
        'CUseNormalDot
        '
        Me.CUseNormalDot.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CUseNormalDot.Location = New System.Drawing.Point(151, 48)
        Me.CUseNormalDot.Name = "CUseNormalDot"
        Me.CUseNormalDot.Size = New System.Drawing.Size(324, 32)
        Me.CUseNormalDot.TabIndex = 3
        Me.CUseNormalDot.Text = "&Normal.dot (leeres Dokument) verwenden"
        Me.CUseNormalDot.UseVisualStyleBackColor = True
        '
        'COpenFileDialog
        '
        Me.COpenFileDialog.DefaultExt = "dot"
        Me.COpenFileDialog.Filter = "Dokumentvorlagen|*.dot|Alle Dateien|*.*"
        Me.COpenFileDialog.Title = "Dokumentvorlage"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 83)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(111, 17)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Formatvorlagen:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 106)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 17)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "&Projekttitel:"
        '
        'CStyleProjectTitle
        '
        Me.CStyleProjectTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CStyleProjectTitle.Location = New System.Drawing.Point(151, 103)
        Me.CStyleProjectTitle.Name = "CStyleProjectTitle"
        Me.CStyleProjectTitle.Size = New System.Drawing.Size(324, 22)
        Me.CStyleProjectTitle.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 134)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(142, 17)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "P&rojektbeschreibung:"
        '
        'CStyleProjectDescription
        '
        Me.CStyleProjectDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CStyleProjectDescription.Location = New System.Drawing.Point(151, 131)
        Me.CStyleProjectDescription.Name = "CStyleProjectDescription"
        Me.CStyleProjectDescription.Size = New System.Drawing.Size(324, 22)
        Me.CStyleProjectDescription.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 162)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 17)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "&Bildtitel:"
        '
        'CStyleImageTitle
        '
        Me.CStyleImageTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CStyleImageTitle.Location = New System.Drawing.Point(151, 159)
        Me.CStyleImageTitle.Name = "CStyleImageTitle"
        Me.CStyleImageTitle.Size = New System.Drawing.Size(324, 22)
        Me.CStyleImageTitle.TabIndex = 10
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 190)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(121, 17)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "B&ildbeschreibung:"
        '
        'CStyleImageDescription
        '
        Me.CStyleImageDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CStyleImageDescription.Location = New System.Drawing.Point(151, 187)
        Me.CStyleImageDescription.Name = "CStyleImageDescription"
        Me.CStyleImageDescription.Size = New System.Drawing.Size(324, 22)
        Me.CStyleImageDescription.TabIndex = 12
        '
        'CLayout
        '
        Me.CLayout.AutoSize = True
        Me.CLayout.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CLayout.Controls.Add(Me.CLayoutPicturesInLeftColumn)
        Me.CLayout.Controls.Add(Me.CLayoutPicturesInRightColumn)
        Me.CLayout.Location = New System.Drawing.Point(151, 269)
        Me.CLayout.Name = "CLayout"
        Me.CLayout.Size = New System.Drawing.Size(188, 90)
        Me.CLayout.TabIndex = 15
        Me.CLayout.TabStop = False
        Me.CLayout.Text = "Layout"
        '
        'CLayoutPicturesInLeftColumn
        '
        Me.CLayoutPicturesInLeftColumn.AutoSize = True
        Me.CLayoutPicturesInLeftColumn.Location = New System.Drawing.Point(7, 21)
        Me.CLayoutPicturesInLeftColumn.Name = "CLayoutPicturesInLeftColumn"
        Me.CLayoutPicturesInLeftColumn.Size = New System.Drawing.Size(175, 21)
        Me.CLayoutPicturesInLeftColumn.TabIndex = 0
        Me.CLayoutPicturesInLeftColumn.TabStop = True
        Me.CLayoutPicturesInLeftColumn.Text = "Bild&er links, Text rechts"
        Me.CLayoutPicturesInLeftColumn.UseVisualStyleBackColor = True
        '
        'CLayoutPicturesInRightColumn
        '
        Me.CLayoutPicturesInRightColumn.AutoSize = True
        Me.CLayoutPicturesInRightColumn.Location = New System.Drawing.Point(7, 48)
        Me.CLayoutPicturesInRightColumn.Name = "CLayoutPicturesInRightColumn"
        Me.CLayoutPicturesInRightColumn.Size = New System.Drawing.Size(175, 21)
        Me.CLayoutPicturesInRightColumn.TabIndex = 1
        Me.CLayoutPicturesInRightColumn.TabStop = True
        Me.CLayoutPicturesInRightColumn.Text = "Text &links, Bilder rechts"
        Me.CLayoutPicturesInRightColumn.UseVisualStyleBackColor = True
        '
        'CIgnoreDuplicatePictureTitles
        '
        Me.CIgnoreDuplicatePictureTitles.AutoSize = True
        Me.CIgnoreDuplicatePictureTitles.Location = New System.Drawing.Point(151, 215)
        Me.CIgnoreDuplicatePictureTitles.Name = "CIgnoreDuplicatePictureTitles"
        Me.CIgnoreDuplicatePictureTitles.Size = New System.Drawing.Size(410, 21)
        Me.CIgnoreDuplicatePictureTitles.TabIndex = 13
        Me.CIgnoreDuplicatePictureTitles.Text = "&mehrfach aufeinanderfolgende gleiche Bildtitel unterdrücken"
        Me.CIgnoreDuplicatePictureTitles.UseVisualStyleBackColor = True
        '
        'CRemoveDuplicateParagraphMarks
        '
        Me.CRemoveDuplicateParagraphMarks.AutoSize = True
        Me.CRemoveDuplicateParagraphMarks.Location = New System.Drawing.Point(151, 242)
        Me.CRemoveDuplicateParagraphMarks.Name = "CRemoveDuplicateParagraphMarks"
        Me.CRemoveDuplicateParagraphMarks.Size = New System.Drawing.Size(272, 21)
        Me.CRemoveDuplicateParagraphMarks.TabIndex = 14
        Me.CRemoveDuplicateParagraphMarks.Text = "Doppelte &Zeilenschaltungen entfernen"
        Me.CRemoveDuplicateParagraphMarks.UseVisualStyleBackColor = True
        '
        'ParametersControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.Controls.Add(Me.CRemoveDuplicateParagraphMarks)
        Me.Controls.Add(Me.CIgnoreDuplicatePictureTitles)
        Me.Controls.Add(Me.CLayout)
        Me.Controls.Add(Me.CStyleImageDescription)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.CStyleImageTitle)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CStyleProjectDescription)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.CStyleProjectTitle)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CUseNormalDot)
        Me.Controls.Add(Me.CBrowse)
        Me.Controls.Add(Me.CTemplateName)
        Me.Controls.Add(Me.Label1)
        Me.Name = "ParametersControl"
        Me.Size = New System.Drawing.Size(604, 371)
        Me.CLayout.ResumeLayout(False)
        Me.CLayout.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CBrowse As System.Windows.Forms.Button
    Friend WithEvents CTemplateName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CUseNormalDot As System.Windows.Forms.Button
    Friend WithEvents COpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CStyleProjectTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CStyleProjectDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CStyleImageTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CStyleImageDescription As System.Windows.Forms.TextBox
    Friend WithEvents CLayout As System.Windows.Forms.GroupBox
    Friend WithEvents CLayoutPicturesInLeftColumn As System.Windows.Forms.RadioButton
    Friend WithEvents CLayoutPicturesInRightColumn As System.Windows.Forms.RadioButton
    Friend WithEvents CIgnoreDuplicatePictureTitles As System.Windows.Forms.CheckBox
    Friend WithEvents CRemoveDuplicateParagraphMarks As System.Windows.Forms.CheckBox

End Class
End Namespace
