<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImageListControl
    Inherits System.Windows.Forms.UserControl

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
        Me.CScrollBar = New System.Windows.Forms.VScrollBar
        Me.CPanel = New System.Windows.Forms.Panel
        Me.SuspendLayout()
        '
        'CScrollBar
        '
        Me.CScrollBar.Dock = System.Windows.Forms.DockStyle.Right
        Me.CScrollBar.Location = New System.Drawing.Point(636, 0)
        Me.CScrollBar.Name = "CScrollBar"
        Me.CScrollBar.Size = New System.Drawing.Size(21, 185)
        Me.CScrollBar.TabIndex = 0
        '
        'CPanel
        '
        Me.CPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CPanel.Location = New System.Drawing.Point(0, 0)
        Me.CPanel.Name = "CPanel"
        Me.CPanel.Size = New System.Drawing.Size(636, 185)
        Me.CPanel.TabIndex = 1
        '
        'ImageListControl
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CPanel)
        Me.Controls.Add(Me.CScrollBar)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ImageListControl"
        Me.Size = New System.Drawing.Size(657, 185)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CScrollBar As System.Windows.Forms.VScrollBar
    Friend WithEvents CPanel As System.Windows.Forms.Panel
End Class
