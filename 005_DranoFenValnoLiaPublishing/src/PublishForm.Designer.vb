<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PublishForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PublishForm))
        Me.CWizardPanel = New System.Windows.Forms.Panel()
        Me.CBack = New System.Windows.Forms.Button()
        Me.CForward = New System.Windows.Forms.Button()
        Me.CFinish = New System.Windows.Forms.Button()
        Me.CCancel = New System.Windows.Forms.Button()
        Me.CTitlePanel = New System.Windows.Forms.Panel()
        Me.CStepNumber = New System.Windows.Forms.Label()
        Me.CTitle = New System.Windows.Forms.Label()
        Me.CTitlePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'CWizardPanel
        '
        Me.CWizardPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CWizardPanel.Location = New System.Drawing.Point(12, 77)
        Me.CWizardPanel.Name = "CWizardPanel"
        Me.CWizardPanel.Size = New System.Drawing.Size(619, 363)
        Me.CWizardPanel.TabIndex = 1
        '
        'CBack
        '
        Me.CBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CBack.Location = New System.Drawing.Point(223, 446)
        Me.CBack.Name = "CBack"
        Me.CBack.Size = New System.Drawing.Size(90, 32)
        Me.CBack.TabIndex = 2
        Me.CBack.Text = "< &Zurück"
        Me.CBack.UseVisualStyleBackColor = True
        '
        'CForward
        '
        Me.CForward.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CForward.Location = New System.Drawing.Point(319, 446)
        Me.CForward.Name = "CForward"
        Me.CForward.Size = New System.Drawing.Size(90, 32)
        Me.CForward.TabIndex = 3
        Me.CForward.Text = "&Weiter >"
        Me.CForward.UseVisualStyleBackColor = True
        '
        'CFinish
        '
        Me.CFinish.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CFinish.Location = New System.Drawing.Point(511, 446)
        Me.CFinish.Name = "CFinish"
        Me.CFinish.Size = New System.Drawing.Size(120, 32)
        Me.CFinish.TabIndex = 5
        Me.CFinish.Text = "Fertigstellen"
        Me.CFinish.UseVisualStyleBackColor = True
        '
        'CCancel
        '
        Me.CCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CCancel.Location = New System.Drawing.Point(415, 446)
        Me.CCancel.Name = "CCancel"
        Me.CCancel.Size = New System.Drawing.Size(90, 32)
        Me.CCancel.TabIndex = 4
        Me.CCancel.Text = "Abbrechen"
        Me.CCancel.UseVisualStyleBackColor = True
        '
        'CTitlePanel
        '
        Me.CTitlePanel.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.CTitlePanel.Controls.Add(Me.CStepNumber)
        Me.CTitlePanel.Controls.Add(Me.CTitle)
        Me.CTitlePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.CTitlePanel.Location = New System.Drawing.Point(0, 0)
        Me.CTitlePanel.Name = "CTitlePanel"
        Me.CTitlePanel.Size = New System.Drawing.Size(643, 54)
        Me.CTitlePanel.TabIndex = 0
        '
        'CStepNumber
        '
        Me.CStepNumber.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CStepNumber.Location = New System.Drawing.Point(415, 19)
        Me.CStepNumber.Name = "CStepNumber"
        Me.CStepNumber.Size = New System.Drawing.Size(216, 23)
        Me.CStepNumber.TabIndex = 1
        Me.CStepNumber.Text = "CStepNumber"
        Me.CStepNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CTitle
        '
        Me.CTitle.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CTitle.Location = New System.Drawing.Point(12, 12)
        Me.CTitle.Name = "CTitle"
        Me.CTitle.Size = New System.Drawing.Size(397, 30)
        Me.CTitle.TabIndex = 0
        Me.CTitle.Text = "CTitle"
        Me.CTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PublishForm
        '
        Me.AcceptButton = Me.CForward
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CCancel
        Me.ClientSize = New System.Drawing.Size(643, 490)
        Me.Controls.Add(Me.CTitlePanel)
        Me.Controls.Add(Me.CCancel)
        Me.Controls.Add(Me.CFinish)
        Me.Controls.Add(Me.CForward)
        Me.Controls.Add(Me.CBack)
        Me.Controls.Add(Me.CWizardPanel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "PublishForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Veröffentlichen"
        Me.CTitlePanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CWizardPanel As System.Windows.Forms.Panel
    Friend WithEvents CBack As System.Windows.Forms.Button
    Friend WithEvents CForward As System.Windows.Forms.Button
    Friend WithEvents CFinish As System.Windows.Forms.Button
    Friend WithEvents CCancel As System.Windows.Forms.Button
    Friend WithEvents CTitlePanel As System.Windows.Forms.Panel
    Friend WithEvents CTitle As System.Windows.Forms.Label
    Friend WithEvents CStepNumber As System.Windows.Forms.Label
End Class
