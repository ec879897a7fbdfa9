Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DescribedObjectControl
	Inherits System.Windows.Forms.UserControl

	'UserControl overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		' The shared title font setting no longer reaches this control.
		RemoveHandler TitleFontSetting.Instance.BoldTitlesChanged, AddressOf Me.BoldTitlesChangedHandler
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.CTitle = New System.Windows.Forms.TextBox()
		Me.CDescription = New System.Windows.Forms.TextBox()
		Me.CAuthoringConstructorName = New System.Windows.Forms.TextBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.CAuthoringConstructorUseDefault = New System.Windows.Forms.CheckBox()
		Me.CAuthoringPhotographerUseDefault = New System.Windows.Forms.CheckBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.CAuthoringPhotographerName = New System.Windows.Forms.TextBox()
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.CLimitsUseDefault = New System.Windows.Forms.CheckBox()
		Me.CLimitsMaxWidth = New System.Windows.Forms.NumericUpDown()
		Me.CLimitsMaxHeight = New System.Windows.Forms.NumericUpDown()
		Me.CLimitsMaxSizeInKB = New System.Windows.Forms.NumericUpDown()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.GroupBox1.SuspendLayout()
		CType(Me.CLimitsMaxWidth, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.CLimitsMaxHeight, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.CLimitsMaxSizeInKB, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(5, 9)
		Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(39, 17)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Titel:"
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Location = New System.Drawing.Point(5, 42)
		Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(99, 17)
		Me.Label2.TabIndex = 2
		Me.Label2.Text = "Beschreibung:"
		'
		'CTitle
		'
		Me.CTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.CTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CTitle.Location = New System.Drawing.Point(115, 5)
		Me.CTitle.Margin = New System.Windows.Forms.Padding(4)
		Me.CTitle.Name = "CTitle"
		Me.CTitle.Size = New System.Drawing.Size(336, 22)
		Me.CTitle.TabIndex = 1
		'
		'CDescription
		'
		Me.CDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.CDescription.Location = New System.Drawing.Point(115, 38)
		Me.CDescription.Margin = New System.Windows.Forms.Padding(4)
		Me.CDescription.Multiline = True
		Me.CDescription.Name = "CDescription"
		Me.CDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.CDescription.Size = New System.Drawing.Size(336, 24)
		Me.CDescription.TabIndex = 3
		'
		'CAuthoringConstructorName
		'
		Me.CAuthoringConstructorName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.CAuthoringConstructorName.Location = New System.Drawing.Point(115, 71)
		Me.CAuthoringConstructorName.Margin = New System.Windows.Forms.Padding(4)
		Me.CAuthoringConstructorName.Name = "CAuthoringConstructorName"
		Me.CAuthoringConstructorName.Size = New System.Drawing.Size(236, 22)
		Me.CAuthoringConstructorName.TabIndex = 5
		'
		'Label3
		'
		Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label3.AutoSize = True
		Me.Label3.Location = New System.Drawing.Point(5, 75)
		Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(93, 17)
		Me.Label3.TabIndex = 4
		Me.Label3.Text = "Konstrukteur:"
		'
		'CAuthoringConstructorUseDefault
		'
		Me.CAuthoringConstructorUseDefault.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.CAuthoringConstructorUseDefault.AutoSize = True
		Me.CAuthoringConstructorUseDefault.Location = New System.Drawing.Point(364, 74)
		Me.CAuthoringConstructorUseDefault.Margin = New System.Windows.Forms.Padding(4)
		Me.CAuthoringConstructorUseDefault.Name = "CAuthoringConstructorUseDefault"
		Me.CAuthoringConstructorUseDefault.Size = New System.Drawing.Size(88, 21)
		Me.CAuthoringConstructorUseDefault.TabIndex = 6
		Me.CAuthoringConstructorUseDefault.Text = "Standard"
		Me.CAuthoringConstructorUseDefault.UseVisualStyleBackColor = True
		'
		'CAuthoringPhotographerUseDefault
		'
		Me.CAuthoringPhotographerUseDefault.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.CAuthoringPhotographerUseDefault.AutoSize = True
		Me.CAuthoringPhotographerUseDefault.Location = New System.Drawing.Point(364, 106)
		Me.CAuthoringPhotographerUseDefault.Margin = New System.Windows.Forms.Padding(4)
		Me.CAuthoringPhotographerUseDefault.Name = "CAuthoringPhotographerUseDefault"
		Me.CAuthoringPhotographerUseDefault.Size = New System.Drawing.Size(88, 21)
		Me.CAuthoringPhotographerUseDefault.TabIndex = 9
		Me.CAuthoringPhotographerUseDefault.Text = "Standard"
		Me.CAuthoringPhotographerUseDefault.UseVisualStyleBackColor = True
		'
		'Label4
		'
		Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label4.AutoSize = True
		Me.Label4.Location = New System.Drawing.Point(5, 107)
		Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(65, 17)
		Me.Label4.TabIndex = 7
		Me.Label4.Text = "Fotograf:"
		'
		'CAuthoringPhotographerName
		'
		Me.CAuthoringPhotographerName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.CAuthoringPhotographerName.Location = New System.Drawing.Point(115, 103)
		Me.CAuthoringPhotographerName.Margin = New System.Windows.Forms.Padding(4)
		Me.CAuthoringPhotographerName.Name = "CAuthoringPhotographerName"
		Me.CAuthoringPhotographerName.Size = New System.Drawing.Size(236, 22)
		Me.CAuthoringPhotographerName.TabIndex = 8
		'
		'GroupBox1
		'
		Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.GroupBox1.Controls.Add(Me.CLimitsUseDefault)
		Me.GroupBox1.Controls.Add(Me.CLimitsMaxWidth)
		Me.GroupBox1.Controls.Add(Me.CLimitsMaxHeight)
		Me.GroupBox1.Controls.Add(Me.CLimitsMaxSizeInKB)
		Me.GroupBox1.Controls.Add(Me.Label7)
		Me.GroupBox1.Controls.Add(Me.Label6)
		Me.GroupBox1.Controls.Add(Me.Label5)
		Me.GroupBox1.Location = New System.Drawing.Point(115, 155)
		Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
		Me.GroupBox1.Size = New System.Drawing.Size(333, 118)
		Me.GroupBox1.TabIndex = 10
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "Maximalwerte"
		'
		'CLimitsUseDefault
		'
		Me.CLimitsUseDefault.AutoSize = True
		Me.CLimitsUseDefault.Location = New System.Drawing.Point(228, 18)
		Me.CLimitsUseDefault.Margin = New System.Windows.Forms.Padding(4)
		Me.CLimitsUseDefault.Name = "CLimitsUseDefault"
		Me.CLimitsUseDefault.Size = New System.Drawing.Size(88, 21)
		Me.CLimitsUseDefault.TabIndex = 6
		Me.CLimitsUseDefault.Text = "Standard"
		Me.CLimitsUseDefault.UseVisualStyleBackColor = True
		'
		'CLimitsMaxWidth
		'
		Me.CLimitsMaxWidth.Location = New System.Drawing.Point(113, 17)
		Me.CLimitsMaxWidth.Margin = New System.Windows.Forms.Padding(4)
		Me.CLimitsMaxWidth.Maximum = New Decimal(New Integer() {46340, 0, 0, 0})
		Me.CLimitsMaxWidth.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
		Me.CLimitsMaxWidth.Name = "CLimitsMaxWidth"
		Me.CLimitsMaxWidth.Size = New System.Drawing.Size(107, 22)
		Me.CLimitsMaxWidth.TabIndex = 1
		Me.CLimitsMaxWidth.Value = New Decimal(New Integer() {1, 0, 0, 0})
		'
		'CLimitsMaxHeight
		'
		Me.CLimitsMaxHeight.Location = New System.Drawing.Point(113, 50)
		Me.CLimitsMaxHeight.Margin = New System.Windows.Forms.Padding(4)
		Me.CLimitsMaxHeight.Maximum = New Decimal(New Integer() {46340, 0, 0, 0})
		Me.CLimitsMaxHeight.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
		Me.CLimitsMaxHeight.Name = "CLimitsMaxHeight"
		Me.CLimitsMaxHeight.Size = New System.Drawing.Size(107, 22)
		Me.CLimitsMaxHeight.TabIndex = 3
		Me.CLimitsMaxHeight.Value = New Decimal(New Integer() {1, 0, 0, 0})
		'
		'CLimitsMaxSizeInKB
		'
		Me.CLimitsMaxSizeInKB.Location = New System.Drawing.Point(113, 82)
		Me.CLimitsMaxSizeInKB.Margin = New System.Windows.Forms.Padding(4)
		Me.CLimitsMaxSizeInKB.Maximum = New Decimal(New Integer() {4096, 0, 0, 0})
		Me.CLimitsMaxSizeInKB.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
		Me.CLimitsMaxSizeInKB.Name = "CLimitsMaxSizeInKB"
		Me.CLimitsMaxSizeInKB.Size = New System.Drawing.Size(107, 22)
		Me.CLimitsMaxSizeInKB.TabIndex = 5
		Me.CLimitsMaxSizeInKB.Value = New Decimal(New Integer() {1, 0, 0, 0})
		'
		'Label7
		'
		Me.Label7.AutoSize = True
		Me.Label7.Location = New System.Drawing.Point(8, 85)
		Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(95, 17)
		Me.Label7.TabIndex = 4
		Me.Label7.Text = "Bildgröße/KB:"
		'
		'Label6
		'
		Me.Label6.AutoSize = True
		Me.Label6.Location = New System.Drawing.Point(8, 53)
		Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(79, 17)
		Me.Label6.TabIndex = 2
		Me.Label6.Text = "Höhe/Pixel:"
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.Location = New System.Drawing.Point(8, 20)
		Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(82, 17)
		Me.Label5.TabIndex = 0
		Me.Label5.Text = "Breite/Pixel:"
		'
		'DescribedObjectControl
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.GroupBox1)
		Me.Controls.Add(Me.CAuthoringPhotographerUseDefault)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.CAuthoringPhotographerName)
		Me.Controls.Add(Me.CAuthoringConstructorUseDefault)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.CAuthoringConstructorName)
		Me.Controls.Add(Me.CDescription)
		Me.Controls.Add(Me.CTitle)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Margin = New System.Windows.Forms.Padding(4)
		Me.MinimumSize = New System.Drawing.Size(458, 278)
		Me.Name = "DescribedObjectControl"
		Me.Size = New System.Drawing.Size(458, 278)
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox1.PerformLayout()
		CType(Me.CLimitsMaxWidth, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.CLimitsMaxHeight, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.CLimitsMaxSizeInKB, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents CTitle As System.Windows.Forms.TextBox
	Friend WithEvents CDescription As System.Windows.Forms.TextBox
	Friend WithEvents CAuthoringConstructorName As System.Windows.Forms.TextBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents CAuthoringConstructorUseDefault As System.Windows.Forms.CheckBox
	Friend WithEvents CAuthoringPhotographerUseDefault As System.Windows.Forms.CheckBox
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents CAuthoringPhotographerName As System.Windows.Forms.TextBox
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents CLimitsUseDefault As System.Windows.Forms.CheckBox
	Friend WithEvents CLimitsMaxWidth As System.Windows.Forms.NumericUpDown
	Friend WithEvents CLimitsMaxHeight As System.Windows.Forms.NumericUpDown
	Friend WithEvents CLimitsMaxSizeInKB As System.Windows.Forms.NumericUpDown
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents Label5 As System.Windows.Forms.Label

End Class
