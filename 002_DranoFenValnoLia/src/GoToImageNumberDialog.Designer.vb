<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GoToImageNumberDialog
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.CCancel = New System.Windows.Forms.Button
        Me.COK = New System.Windows.Forms.Button
        Me.CImageNumber = New DranoFen.ValnoLia.Controls.IntegerUpDown
        CType(Me.CImageNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "&Bildnummer:"
        '
        'CCancel
        '
        Me.CCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CCancel.Location = New System.Drawing.Point(120, 50)
        Me.CCancel.Name = "CCancel"
        Me.CCancel.Size = New System.Drawing.Size(90, 32)
        Me.CCancel.TabIndex = 9
        Me.CCancel.Text = "Abbrechen"
        Me.CCancel.UseVisualStyleBackColor = True
        '
        'COK
        '
        Me.COK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.COK.Location = New System.Drawing.Point(120, 12)
        Me.COK.Name = "COK"
        Me.COK.Size = New System.Drawing.Size(90, 32)
        Me.COK.TabIndex = 8
        Me.COK.Text = "OK"
        Me.COK.UseVisualStyleBackColor = True
        '
        'CImageNumber
        '
        Me.CImageNumber.IntegerValue = 1
        Me.CImageNumber.Location = New System.Drawing.Point(16, 34)
        Me.CImageNumber.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.CImageNumber.Name = "CImageNumber"
        Me.CImageNumber.Size = New System.Drawing.Size(83, 22)
        Me.CImageNumber.TabIndex = 1
        Me.CImageNumber.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'GoToImageNumberDialog
        '
        Me.AcceptButton = Me.COK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CCancel
        Me.ClientSize = New System.Drawing.Size(220, 94)
        Me.Controls.Add(Me.CCancel)
        Me.Controls.Add(Me.COK)
        Me.Controls.Add(Me.CImageNumber)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GoToImageNumberDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Gehe zu"
        CType(Me.CImageNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CImageNumber As DranoFen.ValnoLia.Controls.IntegerUpDown
    Friend WithEvents CCancel As System.Windows.Forms.Button
    Friend WithEvents COK As System.Windows.Forms.Button
End Class
