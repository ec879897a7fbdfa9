<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PublishStepWelcome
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.CPublishers = New System.Windows.Forms.ListBox
        Me.CDescription = New System.Windows.Forms.RichTextBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(373, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Bitte wählen sie, wie das Projekt veröffentlicht werden soll:"
        '
        'CPublishers
        '
        Me.CPublishers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CPublishers.FormattingEnabled = True
        Me.CPublishers.IntegralHeight = False
        Me.CPublishers.ItemHeight = 16
        Me.CPublishers.Location = New System.Drawing.Point(6, 20)
        Me.CPublishers.Name = "CPublishers"
        Me.CPublishers.Size = New System.Drawing.Size(367, 197)
        Me.CPublishers.TabIndex = 1
        '
        'CDescription
        '
        Me.CDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CDescription.BackColor = System.Drawing.SystemColors.Control
        Me.CDescription.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CDescription.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.CDescription.Location = New System.Drawing.Point(6, 223)
        Me.CDescription.Name = "CDescription"
        Me.CDescription.ReadOnly = True
        Me.CDescription.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.CDescription.Size = New System.Drawing.Size(367, 84)
        Me.CDescription.TabIndex = 2
        Me.CDescription.Text = ""
        '
        'PublishStepWelcome
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.Controls.Add(Me.CDescription)
        Me.Controls.Add(Me.CPublishers)
        Me.Controls.Add(Me.Label1)
        Me.Name = "PublishStepWelcome"
        Me.Size = New System.Drawing.Size(376, 310)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CPublishers As System.Windows.Forms.ListBox
    Friend WithEvents CDescription As System.Windows.Forms.RichTextBox

End Class
