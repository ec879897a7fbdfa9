Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImageEditorDialog
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.CImageEditor = New DranoFen.ValnoLia.Controls.ImageEditor
        Me.COK = New System.Windows.Forms.Button
        Me.CCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'CImageEditor
        '
        Me.CImageEditor.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CImageEditor.Image = Nothing
        Me.CImageEditor.Location = New System.Drawing.Point(13, 13)
        Me.CImageEditor.Margin = New System.Windows.Forms.Padding(4)
        Me.CImageEditor.Name = "CImageEditor"
        Me.CImageEditor.Size = New System.Drawing.Size(726, 536)
        Me.CImageEditor.TabIndex = 0
        '
        'COK
        '
        Me.COK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.COK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.COK.Location = New System.Drawing.Point(746, 23)
        Me.COK.Name = "COK"
        Me.COK.Size = New System.Drawing.Size(90, 32)
        Me.COK.TabIndex = 1
        Me.COK.Text = "OK"
        Me.COK.UseVisualStyleBackColor = True
        '
        'CCancel
        '
        Me.CCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CCancel.Location = New System.Drawing.Point(746, 61)
        Me.CCancel.Name = "CCancel"
        Me.CCancel.Size = New System.Drawing.Size(90, 32)
        Me.CCancel.TabIndex = 2
        Me.CCancel.Text = "Abbrechen"
        Me.CCancel.UseVisualStyleBackColor = True
        '
        'ImageEditorDialog
        '
        Me.AcceptButton = Me.COK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.CCancel
        Me.ClientSize = New System.Drawing.Size(854, 564)
        Me.Controls.Add(Me.CCancel)
        Me.Controls.Add(Me.COK)
        Me.Controls.Add(Me.CImageEditor)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(862, 604)
        Me.Name = "ImageEditorDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Bild bearbeiten"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CImageEditor As ImageEditor
    Friend WithEvents COK As System.Windows.Forms.Button
    Friend WithEvents CCancel As System.Windows.Forms.Button
End Class
