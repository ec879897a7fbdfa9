<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImageSourceHeaderControl
    Inherits System.Windows.Forms.UserControl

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImageSourceHeaderControl))
        Me.CToggle = New System.Windows.Forms.Button()
        Me.CDescription = New System.Windows.Forms.LinkLabel()
        Me.CRemove = New System.Windows.Forms.Button()
        Me.CToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.CInfo = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'CToggle
        '
        Me.CToggle.Location = New System.Drawing.Point(5, 5)
        Me.CToggle.Margin = New System.Windows.Forms.Padding(4)
        Me.CToggle.Name = "CToggle"
        Me.CToggle.Size = New System.Drawing.Size(31, 28)
        Me.CToggle.TabIndex = 0
        Me.CToggle.Text = "-"
        Me.CToolTip.SetToolTip(Me.CToggle, "Elemente verbergen/einblenden")
        Me.CToggle.UseVisualStyleBackColor = True
        '
        'CDescription
        '
        Me.CDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CDescription.AutoEllipsis = True
        Me.CDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CDescription.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.CDescription.Location = New System.Drawing.Point(44, 2)
        Me.CDescription.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.CDescription.Name = "CDescription"
        Me.CDescription.Size = New System.Drawing.Size(623, 20)
        Me.CDescription.TabIndex = 1
        Me.CDescription.TabStop = True
        Me.CDescription.Text = "CDescription"
        Me.CDescription.UseMnemonic = False
        '
        'CRemove
        '
        Me.CRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CRemove.Image = CType(resources.GetObject("CRemove.Image"), System.Drawing.Image)
        Me.CRemove.Location = New System.Drawing.Point(675, 5)
        Me.CRemove.Margin = New System.Windows.Forms.Padding(4)
        Me.CRemove.Name = "CRemove"
        Me.CRemove.Size = New System.Drawing.Size(31, 28)
        Me.CRemove.TabIndex = 2
        Me.CToolTip.SetToolTip(Me.CRemove, "Quelle aus dem Projekt entfernen")
        Me.CRemove.UseVisualStyleBackColor = True
        '
        'CInfo
        '
        Me.CInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CInfo.AutoEllipsis = True
        Me.CInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CInfo.ForeColor = System.Drawing.SystemColors.Desktop
        Me.CInfo.Location = New System.Drawing.Point(43, 20)
        Me.CInfo.Name = "CInfo"
        Me.CInfo.Size = New System.Drawing.Size(623, 15)
        Me.CInfo.TabIndex = 3
        Me.CInfo.Text = "CInfo"
        '
        'ImageSourceHeaderControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Controls.Add(Me.CInfo)
        Me.Controls.Add(Me.CRemove)
        Me.Controls.Add(Me.CDescription)
        Me.Controls.Add(Me.CToggle)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ImageSourceHeaderControl"
        Me.Size = New System.Drawing.Size(709, 38)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CToggle As System.Windows.Forms.Button
    Friend WithEvents CDescription As System.Windows.Forms.LinkLabel
    Friend WithEvents CRemove As System.Windows.Forms.Button
    Friend WithEvents CToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents CInfo As System.Windows.Forms.Label

End Class
