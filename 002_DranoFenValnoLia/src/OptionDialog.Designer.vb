<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionDialog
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
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich ("Entwerfen" -> "Bearbeiten").
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.COK = New System.Windows.Forms.Button()
        Me.CCancel = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CLimitsMaxPublishedWidth = New DranoFen.ValnoLia.Controls.IntegerUpDown()
        Me.CLimitsMaxPublishedHeight = New DranoFen.ValnoLia.Controls.IntegerUpDown()
        Me.CLimitsMaxPublishedSizeInKB = New DranoFen.ValnoLia.Controls.IntegerUpDown()
        Me.CResetLimits = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CSortFtcCategories = New System.Windows.Forms.CheckBox()
        Me.CBoldTitles = New System.Windows.Forms.CheckBox()
        Me.CDefaultPhotographer = New System.Windows.Forms.TextBox()
        Me.CDefaultConstructor = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.CLimitsMaxPublishedWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CLimitsMaxPublishedHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CLimitsMaxPublishedSizeInKB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(176, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Standard für &Konstrukteur:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(148, 17)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Standard für &Fotograf:"
        '
        'COK
        '
        Me.COK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.COK.Location = New System.Drawing.Point(363, 8)
        Me.COK.Name = "COK"
        Me.COK.Size = New System.Drawing.Size(90, 32)
        Me.COK.TabIndex = 6
        Me.COK.Text = "OK"
        Me.COK.UseVisualStyleBackColor = True
        '
        'CCancel
        '
        Me.CCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CCancel.Location = New System.Drawing.Point(363, 46)
        Me.CCancel.Name = "CCancel"
        Me.CCancel.Size = New System.Drawing.Size(90, 32)
        Me.CCancel.TabIndex = 7
        Me.CCancel.Text = "Abbrechen"
        Me.CCancel.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CLimitsMaxPublishedWidth)
        Me.GroupBox1.Controls.Add(Me.CLimitsMaxPublishedHeight)
        Me.GroupBox1.Controls.Add(Me.CLimitsMaxPublishedSizeInKB)
        Me.GroupBox1.Controls.Add(Me.CResetLimits)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 128)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(328, 118)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Maximalwerte"
        '
        'CLimitsMaxPublishedWidth
        '
        Me.CLimitsMaxPublishedWidth.DataBindings.Add(New System.Windows.Forms.Binding("IntegerValue", My.MySettings.Default, "MaxPublishedWidth", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CLimitsMaxPublishedWidth.IntegerValue = My.MySettings.Default.MaxPublishedWidth
        Me.CLimitsMaxPublishedWidth.Location = New System.Drawing.Point(110, 18)
        Me.CLimitsMaxPublishedWidth.Maximum = New Decimal(New Integer() {46340, 0, 0, 0})
        Me.CLimitsMaxPublishedWidth.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.CLimitsMaxPublishedWidth.Name = "CLimitsMaxPublishedWidth"
        Me.CLimitsMaxPublishedWidth.Size = New System.Drawing.Size(111, 22)
        Me.CLimitsMaxPublishedWidth.TabIndex = 1
        Me.CLimitsMaxPublishedWidth.Value = New Decimal(New Integer() {800, 0, 0, 0})
        '
        'CLimitsMaxPublishedHeight
        '
        Me.CLimitsMaxPublishedHeight.DataBindings.Add(New System.Windows.Forms.Binding("IntegerValue", My.MySettings.Default, "MaxPublishedHeight", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CLimitsMaxPublishedHeight.IntegerValue = My.MySettings.Default.MaxPublishedHeight
        Me.CLimitsMaxPublishedHeight.Location = New System.Drawing.Point(110, 51)
        Me.CLimitsMaxPublishedHeight.Maximum = New Decimal(New Integer() {46340, 0, 0, 0})
        Me.CLimitsMaxPublishedHeight.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.CLimitsMaxPublishedHeight.Name = "CLimitsMaxPublishedHeight"
        Me.CLimitsMaxPublishedHeight.Size = New System.Drawing.Size(111, 22)
        Me.CLimitsMaxPublishedHeight.TabIndex = 3
        Me.CLimitsMaxPublishedHeight.Value = New Decimal(New Integer() {800, 0, 0, 0})
        '
        'CLimitsMaxPublishedSizeInKB
        '
        Me.CLimitsMaxPublishedSizeInKB.DataBindings.Add(New System.Windows.Forms.Binding("IntegerValue", My.MySettings.Default, "MaxPublishedSizeInKB", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CLimitsMaxPublishedSizeInKB.IntegerValue = My.MySettings.Default.MaxPublishedSizeInKB
        Me.CLimitsMaxPublishedSizeInKB.Location = New System.Drawing.Point(110, 81)
        Me.CLimitsMaxPublishedSizeInKB.Maximum = New Decimal(New Integer() {4096, 0, 0, 0})
        Me.CLimitsMaxPublishedSizeInKB.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.CLimitsMaxPublishedSizeInKB.Name = "CLimitsMaxPublishedSizeInKB"
        Me.CLimitsMaxPublishedSizeInKB.Size = New System.Drawing.Size(111, 22)
        Me.CLimitsMaxPublishedSizeInKB.TabIndex = 5
        Me.CLimitsMaxPublishedSizeInKB.Value = New Decimal(New Integer() {80, 0, 0, 0})
        '
        'CResetLimits
        '
        Me.CResetLimits.Location = New System.Drawing.Point(227, 17)
        Me.CResetLimits.Name = "CResetLimits"
        Me.CResetLimits.Size = New System.Drawing.Size(90, 32)
        Me.CResetLimits.TabIndex = 6
        Me.CResetLimits.Text = "&Standard"
        Me.CResetLimits.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 85)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(95, 17)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "&Bildgröße/KB:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 53)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(79, 17)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "&Höhe/Pixel:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 20)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 17)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "&Breite/Pixel:"
        '
        'CSortFtcCategories
        '
        Me.CSortFtcCategories.AutoSize = True
        Me.CSortFtcCategories.Checked = My.MySettings.Default.SortFtcCategories
        Me.CSortFtcCategories.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CSortFtcCategories.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "SortFtcCategories", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CSortFtcCategories.Location = New System.Drawing.Point(12, 306)
        Me.CSortFtcCategories.Name = "CSortFtcCategories"
        Me.CSortFtcCategories.Size = New System.Drawing.Size(329, 21)
        Me.CSortFtcCategories.TabIndex = 8
        Me.CSortFtcCategories.Text = "ft Community-Kategorien alphabetisch &sortieren"
        Me.CSortFtcCategories.UseVisualStyleBackColor = True
        '
        'CBoldTitles
        '
        Me.CBoldTitles.AutoSize = True
        Me.CBoldTitles.Checked = My.MySettings.Default.BoldTitles
        Me.CBoldTitles.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CBoldTitles.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "BoldTitles", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CBoldTitles.Location = New System.Drawing.Point(12, 278)
        Me.CBoldTitles.Name = "CBoldTitles"
        Me.CBoldTitles.Size = New System.Drawing.Size(200, 21)
        Me.CBoldTitles.TabIndex = 5
        Me.CBoldTitles.Text = "&Titel in Fettschrift anzeigen"
        Me.CBoldTitles.UseVisualStyleBackColor = True
        '
        'CDefaultPhotographer
        '
        Me.CDefaultPhotographer.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "Photographer", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CDefaultPhotographer.Location = New System.Drawing.Point(12, 74)
        Me.CDefaultPhotographer.Name = "CDefaultPhotographer"
        Me.CDefaultPhotographer.Size = New System.Drawing.Size(328, 22)
        Me.CDefaultPhotographer.TabIndex = 3
        Me.CDefaultPhotographer.Text = My.MySettings.Default.Photographer
        '
        'CDefaultConstructor
        '
        Me.CDefaultConstructor.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "Constructor", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CDefaultConstructor.Location = New System.Drawing.Point(12, 29)
        Me.CDefaultConstructor.Name = "CDefaultConstructor"
        Me.CDefaultConstructor.Size = New System.Drawing.Size(328, 22)
        Me.CDefaultConstructor.TabIndex = 1
        Me.CDefaultConstructor.Text = My.MySettings.Default.Constructor
        '
        'OptionDialog
        '
        Me.AcceptButton = Me.COK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CCancel
        Me.ClientSize = New System.Drawing.Size(466, 341)
        Me.Controls.Add(Me.CSortFtcCategories)
        Me.Controls.Add(Me.CBoldTitles)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CCancel)
        Me.Controls.Add(Me.COK)
        Me.Controls.Add(Me.CDefaultPhotographer)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CDefaultConstructor)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OptionDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Optionen"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.CLimitsMaxPublishedWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CLimitsMaxPublishedHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CLimitsMaxPublishedSizeInKB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CDefaultConstructor As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CDefaultPhotographer As System.Windows.Forms.TextBox
    Friend WithEvents COK As System.Windows.Forms.Button
    Friend WithEvents CCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CResetLimits As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CLimitsMaxPublishedWidth As DranoFen.ValnoLia.Controls.IntegerUpDown
    Friend WithEvents CLimitsMaxPublishedHeight As DranoFen.ValnoLia.Controls.IntegerUpDown
    Friend WithEvents CLimitsMaxPublishedSizeInKB As DranoFen.ValnoLia.Controls.IntegerUpDown
    Friend WithEvents CBoldTitles As System.Windows.Forms.CheckBox
    Friend WithEvents CSortFtcCategories As System.Windows.Forms.CheckBox

End Class
