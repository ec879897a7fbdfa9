<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PreviewWindow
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
        Me.CPictureBox = New System.Windows.Forms.PictureBox()
        Me.CBackgroundWorker = New System.ComponentModel.BackgroundWorker()
        Me.CLabel = New System.Windows.Forms.Label()
        CType(Me.CPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CPictureBox
        '
        Me.CPictureBox.Location = New System.Drawing.Point(0, 0)
        Me.CPictureBox.Name = "CPictureBox"
        Me.CPictureBox.Size = New System.Drawing.Size(100, 50)
        Me.CPictureBox.TabIndex = 0
        Me.CPictureBox.TabStop = False
        Me.CPictureBox.Visible = False
        '
        'CLabel
        '
        Me.CLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CLabel.Location = New System.Drawing.Point(0, 0)
        Me.CLabel.Name = "CLabel"
        Me.CLabel.Size = New System.Drawing.Size(342, 50)
        Me.CLabel.TabIndex = 1
        Me.CLabel.Text = "CLabel"
        Me.CLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CLabel.Visible = False
        '
        'PreviewWindow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(342, 50)
        Me.Controls.Add(Me.CPictureBox)
        Me.Controls.Add(Me.CLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MinimizeBox = False
        Me.Name = "PreviewWindow"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Vorschau wie veröffentlicht"
        CType(Me.CPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents CBackgroundWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents CLabel As System.Windows.Forms.Label

End Class
