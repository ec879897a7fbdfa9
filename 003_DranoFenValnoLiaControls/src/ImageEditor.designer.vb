Imports System.Drawing
Imports System.Windows.Forms
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImageEditor
    Inherits System.Windows.Forms.UserControl

    'ImageEditor überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImageEditor))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CCutBottom = New DranoFen.ValnoLia.Controls.IntegerUpDown
        Me.CCutRight = New DranoFen.ValnoLia.Controls.IntegerUpDown
        Me.CCutLeft = New DranoFen.ValnoLia.Controls.IntegerUpDown
        Me.CCutTop = New DranoFen.ValnoLia.Controls.IntegerUpDown
        Me.CClippedSize = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.CResetClipping = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.CTurnLeft = New System.Windows.Forms.Button
        Me.CTurnRight = New System.Windows.Forms.Button
        Me.CBrightnessLabel = New System.Windows.Forms.Label
        Me.CToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.CImageCutter = New DranoFen.ValnoLia.Controls.ImageCutter
        Me.CDescribedObjectControl = New DranoFen.ValnoLia.Controls.DescribedObjectControl
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.CGammaLabel = New System.Windows.Forms.Label
        Me.CSaturationLabel = New System.Windows.Forms.Label
        Me.CGamma = New System.Windows.Forms.TrackBar
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.CBrightness = New System.Windows.Forms.TrackBar
        Me.CContrast = New System.Windows.Forms.TrackBar
        Me.CContrastLabel = New System.Windows.Forms.Label
        Me.CSaturation = New System.Windows.Forms.TrackBar
        Me.Label8 = New System.Windows.Forms.Label
        Me.CSharpness = New System.Windows.Forms.TrackBar
        Me.CSharpnessLabel = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        CType(Me.CCutBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CCutRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CCutLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CCutTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.CGamma, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CBrightness, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CContrast, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CSaturation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CSharpness, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.CCutBottom)
        Me.GroupBox1.Controls.Add(Me.CCutRight)
        Me.GroupBox1.Controls.Add(Me.CCutLeft)
        Me.GroupBox1.Controls.Add(Me.CCutTop)
        Me.GroupBox1.Controls.Add(Me.CClippedSize)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.CResetClipping)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 267)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(256, 174)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Beschneiden"
        '
        'CCutBottom
        '
        Me.CCutBottom.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CCutBottom.IntegerValue = 0
        Me.CCutBottom.Location = New System.Drawing.Point(95, 82)
        Me.CCutBottom.Maximum = New Decimal(New Integer() {46340, 0, 0, 0})
        Me.CCutBottom.Name = "CCutBottom"
        Me.CCutBottom.Size = New System.Drawing.Size(72, 22)
        Me.CCutBottom.TabIndex = 7
        '
        'CCutRight
        '
        Me.CCutRight.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CCutRight.IntegerValue = 0
        Me.CCutRight.Location = New System.Drawing.Point(178, 57)
        Me.CCutRight.Maximum = New Decimal(New Integer() {46340, 0, 0, 0})
        Me.CCutRight.Name = "CCutRight"
        Me.CCutRight.Size = New System.Drawing.Size(72, 22)
        Me.CCutRight.TabIndex = 5
        '
        'CCutLeft
        '
        Me.CCutLeft.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CCutLeft.IntegerValue = 0
        Me.CCutLeft.Location = New System.Drawing.Point(9, 57)
        Me.CCutLeft.Maximum = New Decimal(New Integer() {46340, 0, 0, 0})
        Me.CCutLeft.Name = "CCutLeft"
        Me.CCutLeft.Size = New System.Drawing.Size(72, 22)
        Me.CCutLeft.TabIndex = 3
        '
        'CCutTop
        '
        Me.CCutTop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CCutTop.IntegerValue = 0
        Me.CCutTop.Location = New System.Drawing.Point(95, 35)
        Me.CCutTop.Maximum = New Decimal(New Integer() {46340, 0, 0, 0})
        Me.CCutTop.Name = "CCutTop"
        Me.CCutTop.Size = New System.Drawing.Size(72, 22)
        Me.CCutTop.TabIndex = 1
        '
        'CClippedSize
        '
        Me.CClippedSize.AutoSize = True
        Me.CClippedSize.Location = New System.Drawing.Point(95, 113)
        Me.CClippedSize.Name = "CClippedSize"
        Me.CClippedSize.Size = New System.Drawing.Size(91, 17)
        Me.CClippedSize.TabIndex = 9
        Me.CClippedSize.Text = "CClippedSize"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 113)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 17)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Ausschnitt:"
        '
        'CResetClipping
        '
        Me.CResetClipping.Location = New System.Drawing.Point(6, 136)
        Me.CResetClipping.Name = "CResetClipping"
        Me.CResetClipping.Size = New System.Drawing.Size(244, 32)
        Me.CResetClipping.TabIndex = 10
        Me.CResetClipping.Text = "Zurücksetzen"
        Me.CResetClipping.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(92, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 17)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Unten:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(175, 37)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 17)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Rechts:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(92, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Oben:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 17)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Links:"
        '
        'CTurnLeft
        '
        Me.CTurnLeft.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.CTurnLeft.Image = CType(resources.GetObject("CTurnLeft.Image"), System.Drawing.Image)
        Me.CTurnLeft.Location = New System.Drawing.Point(270, 102)
        Me.CTurnLeft.Name = "CTurnLeft"
        Me.CTurnLeft.Size = New System.Drawing.Size(32, 32)
        Me.CTurnLeft.TabIndex = 1
        Me.CToolTip.SetToolTip(Me.CTurnLeft, "Um 90° nach links drehen")
        Me.CTurnLeft.UseVisualStyleBackColor = True
        '
        'CTurnRight
        '
        Me.CTurnRight.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.CTurnRight.Image = CType(resources.GetObject("CTurnRight.Image"), System.Drawing.Image)
        Me.CTurnRight.Location = New System.Drawing.Point(270, 140)
        Me.CTurnRight.Name = "CTurnRight"
        Me.CTurnRight.Size = New System.Drawing.Size(32, 32)
        Me.CTurnRight.TabIndex = 2
        Me.CToolTip.SetToolTip(Me.CTurnRight, "Um 90° nach rechts drehen")
        Me.CTurnRight.UseVisualStyleBackColor = True
        '
        'CBrightnessLabel
        '
        Me.CBrightnessLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CBrightnessLabel.AutoSize = True
        Me.CBrightnessLabel.Location = New System.Drawing.Point(146, 79)
        Me.CBrightnessLabel.Name = "CBrightnessLabel"
        Me.CBrightnessLabel.Size = New System.Drawing.Size(137, 17)
        Me.CBrightnessLabel.TabIndex = 5
        Me.CBrightnessLabel.Text = "0 %"
        Me.CBrightnessLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'CImageCutter
        '
        Me.CImageCutter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CImageCutter.BackColor = System.Drawing.SystemColors.Control
        Me.CImageCutter.Image = Nothing
        Me.CImageCutter.Location = New System.Drawing.Point(5, 5)
        Me.CImageCutter.Name = "CImageCutter"
        Me.CImageCutter.Size = New System.Drawing.Size(256, 256)
        Me.CImageCutter.TabIndex = 0
        Me.CImageCutter.Text = "ImageCutter2"
        Me.CToolTip.SetToolTip(Me.CImageCutter, "Bildausschnitt festlegen")
        '
        'CDescribedObjectControl
        '
        Me.CDescribedObjectControl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CDescribedObjectControl.Commands = Nothing
        Me.CDescribedObjectControl.Location = New System.Drawing.Point(268, 5)
        Me.CDescribedObjectControl.Margin = New System.Windows.Forms.Padding(4)
        Me.CDescribedObjectControl.MinimumSize = New System.Drawing.Size(458, 278)
        Me.CDescribedObjectControl.Name = "CDescribedObjectControl"
        Me.CDescribedObjectControl.Size = New System.Drawing.Size(458, 436)
        Me.CDescribedObjectControl.TabIndex = 4
        Me.CDescribedObjectControl.Target = Nothing
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.CGammaLabel, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.CSaturationLabel, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.CGamma, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label10, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label9, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.CBrightness, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.CBrightnessLabel, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.CContrast, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.CContrastLabel, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.CSaturation, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label8, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.CSharpness, 4, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.CSharpnessLabel, 4, 2)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(5, 454)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(718, 94)
        Me.TableLayoutPanel1.TabIndex = 8
        '
        'CGammaLabel
        '
        Me.CGammaLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CGammaLabel.AutoSize = True
        Me.CGammaLabel.Location = New System.Drawing.Point(432, 79)
        Me.CGammaLabel.Name = "CGammaLabel"
        Me.CGammaLabel.Size = New System.Drawing.Size(137, 17)
        Me.CGammaLabel.TabIndex = 11
        Me.CGammaLabel.Text = "0 %"
        Me.CGammaLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'CSaturationLabel
        '
        Me.CSaturationLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CSaturationLabel.AutoSize = True
        Me.CSaturationLabel.Location = New System.Drawing.Point(289, 79)
        Me.CSaturationLabel.Name = "CSaturationLabel"
        Me.CSaturationLabel.Size = New System.Drawing.Size(137, 17)
        Me.CSaturationLabel.TabIndex = 8
        Me.CSaturationLabel.Text = "0 %"
        Me.CSaturationLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'CGamma
        '
        Me.CGamma.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CGamma.LargeChange = 10
        Me.CGamma.Location = New System.Drawing.Point(432, 20)
        Me.CGamma.Maximum = 100
        Me.CGamma.Minimum = -100
        Me.CGamma.Name = "CGamma"
        Me.CGamma.Size = New System.Drawing.Size(137, 56)
        Me.CGamma.TabIndex = 10
        Me.CGamma.TickFrequency = 10
        '
        'Label10
        '
        Me.Label10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(432, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(137, 17)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Gamma:"
        '
        'Label9
        '
        Me.Label9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(289, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(137, 17)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Farbsättigung:"
        '
        'Label7
        '
        Me.Label7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(137, 17)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Kontrast:"
        '
        'Label5
        '
        Me.Label5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(146, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(137, 17)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Helligkeit:"
        '
        'CBrightness
        '
        Me.CBrightness.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CBrightness.LargeChange = 10
        Me.CBrightness.Location = New System.Drawing.Point(146, 20)
        Me.CBrightness.Maximum = 100
        Me.CBrightness.Minimum = -100
        Me.CBrightness.Name = "CBrightness"
        Me.CBrightness.Size = New System.Drawing.Size(137, 56)
        Me.CBrightness.TabIndex = 4
        Me.CBrightness.TickFrequency = 10
        '
        'CContrast
        '
        Me.CContrast.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CContrast.LargeChange = 10
        Me.CContrast.Location = New System.Drawing.Point(3, 20)
        Me.CContrast.Maximum = 100
        Me.CContrast.Minimum = -100
        Me.CContrast.Name = "CContrast"
        Me.CContrast.Size = New System.Drawing.Size(137, 56)
        Me.CContrast.TabIndex = 1
        Me.CContrast.TickFrequency = 10
        '
        'CContrastLabel
        '
        Me.CContrastLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CContrastLabel.AutoSize = True
        Me.CContrastLabel.Location = New System.Drawing.Point(3, 79)
        Me.CContrastLabel.Name = "CContrastLabel"
        Me.CContrastLabel.Size = New System.Drawing.Size(137, 17)
        Me.CContrastLabel.TabIndex = 2
        Me.CContrastLabel.Text = "0 %"
        Me.CContrastLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'CSaturation
        '
        Me.CSaturation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CSaturation.LargeChange = 10
        Me.CSaturation.Location = New System.Drawing.Point(289, 20)
        Me.CSaturation.Maximum = 100
        Me.CSaturation.Minimum = -100
        Me.CSaturation.Name = "CSaturation"
        Me.CSaturation.Size = New System.Drawing.Size(137, 56)
        Me.CSaturation.TabIndex = 7
        Me.CSaturation.TickFrequency = 10
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(575, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(61, 17)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "Schärfe:"
        '
        'CSharpness
        '
        Me.CSharpness.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CSharpness.LargeChange = 1
        Me.CSharpness.Location = New System.Drawing.Point(575, 20)
        Me.CSharpness.Maximum = 4
        Me.CSharpness.Name = "CSharpness"
        Me.CSharpness.Size = New System.Drawing.Size(140, 56)
        Me.CSharpness.TabIndex = 13
        '
        'CSharpnessLabel
        '
        Me.CSharpnessLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CSharpnessLabel.AutoSize = True
        Me.CSharpnessLabel.Location = New System.Drawing.Point(575, 79)
        Me.CSharpnessLabel.Name = "CSharpnessLabel"
        Me.CSharpnessLabel.Size = New System.Drawing.Size(140, 17)
        Me.CSharpnessLabel.TabIndex = 14
        Me.CSharpnessLabel.Text = "0"
        Me.CSharpnessLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ImageEditor
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.CTurnRight)
        Me.Controls.Add(Me.CTurnLeft)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CDescribedObjectControl)
        Me.Controls.Add(Me.CImageCutter)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ImageEditor"
        Me.Size = New System.Drawing.Size(726, 548)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.CCutBottom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CCutRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CCutLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CCutTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.CGamma, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CBrightness, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CContrast, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CSaturation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CSharpness, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CImageCutter As DranoFen.ValnoLia.Controls.ImageCutter
    Friend WithEvents CDescribedObjectControl As DescribedObjectControl
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CTurnLeft As System.Windows.Forms.Button
    Friend WithEvents CTurnRight As System.Windows.Forms.Button
    Friend WithEvents CBrightnessLabel As System.Windows.Forms.Label
    Friend WithEvents CToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents CResetClipping As System.Windows.Forms.Button
    Friend WithEvents CClippedSize As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CBrightness As System.Windows.Forms.TrackBar
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CContrast As System.Windows.Forms.TrackBar
    Friend WithEvents CGammaLabel As System.Windows.Forms.Label
    Friend WithEvents CSaturationLabel As System.Windows.Forms.Label
    Friend WithEvents CGamma As System.Windows.Forms.TrackBar
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CContrastLabel As System.Windows.Forms.Label
    Friend WithEvents CSaturation As System.Windows.Forms.TrackBar
    Friend WithEvents CCutBottom As IntegerUpDown
    Friend WithEvents CCutRight As IntegerUpDown
    Friend WithEvents CCutLeft As IntegerUpDown
    Friend WithEvents CCutTop As IntegerUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CSharpness As System.Windows.Forms.TrackBar
    Friend WithEvents CSharpnessLabel As System.Windows.Forms.Label

End Class
