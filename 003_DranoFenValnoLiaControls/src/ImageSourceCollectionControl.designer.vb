<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImageSourceCollectionControl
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImageSourceCollectionControl))
        Me.CLabelSourceViewDescription = New System.Windows.Forms.Label
        Me.CAddFolder = New System.Windows.Forms.Button
        Me.CAddFile = New System.Windows.Forms.Button
        Me.CMoveUp = New System.Windows.Forms.Button
        Me.CMoveDown = New System.Windows.Forms.Button
        Me.CImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.CFolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.COpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.CLabelSortViewDescription = New System.Windows.Forms.Label
        Me.CImageListControl = New DranoFen.ValnoLia.Controls.ImageListControl
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CLabelSourceViewDescription
        '
        Me.CLabelSourceViewDescription.AutoSize = False
        Me.CLabelSourceViewDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CLabelSourceViewDescription.Location = New System.Drawing.Point(4, 0)
        Me.CLabelSourceViewDescription.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.CLabelSourceViewDescription.Name = "CLabelSourceViewDescription"
        Me.CLabelSourceViewDescription.Size = New System.Drawing.Size(284, 51)
        Me.CLabelSourceViewDescription.TabIndex = 0
        Me.CLabelSourceViewDescription.Tag = "SourceView"
        Me.CLabelSourceViewDescription.Text = "Ziehen Sie Ordner oder Einzelbilder auf die Liste, oder verwenden Sie diese Schal" & _
            "tflächen:"
        '
        'CAddFolder
        '
        Me.CAddFolder.Location = New System.Drawing.Point(4, 55)
        Me.CAddFolder.Margin = New System.Windows.Forms.Padding(4)
        Me.CAddFolder.Name = "CAddFolder"
        Me.CAddFolder.Size = New System.Drawing.Size(177, 32)
        Me.CAddFolder.TabIndex = 1
        Me.CAddFolder.TabStop = False
        Me.CAddFolder.Tag = "SourceView"
        Me.CAddFolder.Text = "Ordner &hinzufügen..."
        Me.CAddFolder.UseVisualStyleBackColor = True
        '
        'CAddFile
        '
        Me.CAddFile.Location = New System.Drawing.Point(4, 95)
        Me.CAddFile.Margin = New System.Windows.Forms.Padding(4)
        Me.CAddFile.Name = "CAddFile"
        Me.CAddFile.Size = New System.Drawing.Size(177, 32)
        Me.CAddFile.TabIndex = 2
        Me.CAddFile.TabStop = False
        Me.CAddFile.Tag = "SourceView"
        Me.CAddFile.Text = "Ein&zelbilder hinzufügen..."
        Me.CAddFile.UseVisualStyleBackColor = True
        '
        'CMoveUp
        '
        Me.CMoveUp.Enabled = False
        Me.CMoveUp.Location = New System.Drawing.Point(295, 54)
        Me.CMoveUp.Name = "CMoveUp"
        Me.CMoveUp.Size = New System.Drawing.Size(100, 32)
        Me.CMoveUp.TabIndex = 6
        Me.CMoveUp.Tag = "SortView"
        Me.CMoveUp.Text = "Nach &oben"
        Me.CMoveUp.UseVisualStyleBackColor = True
        '
        'CMoveDown
        '
        Me.CMoveDown.Enabled = False
        Me.CMoveDown.Location = New System.Drawing.Point(295, 94)
        Me.CMoveDown.Name = "CMoveDown"
        Me.CMoveDown.Size = New System.Drawing.Size(100, 32)
        Me.CMoveDown.TabIndex = 7
        Me.CMoveDown.Tag = "SortView"
        Me.CMoveDown.Text = "Nach &unten"
        Me.CMoveDown.UseVisualStyleBackColor = True
        '
        'CImageList
        '
        Me.CImageList.ImageStream = CType(resources.GetObject("CImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.CImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.CImageList.Images.SetKeyName(0, "Folder")
        Me.CImageList.Images.SetKeyName(1, "File")
        '
        'CFolderBrowserDialog
        '
        Me.CFolderBrowserDialog.ShowNewFolderButton = False
        '
        'COpenFileDialog
        '
        Me.COpenFileDialog.DefaultExt = "jpg"
        Me.COpenFileDialog.Filter = "Bilddateien|*.bmp;*.gif;*.jpg;*.jpeg;*.png;*.tif;*.tiff|Alle Dateien|*.*"
        Me.COpenFileDialog.Multiselect = True
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FlowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(0, 313)
        Me.FlowLayoutPanel2.Margin = New System.Windows.Forms.Padding(4)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(584, 0)
        Me.FlowLayoutPanel2.TabIndex = 4
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.CLabelSortViewDescription, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.CLabelSourceViewDescription, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.CAddFile, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.CMoveDown, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.CAddFolder, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.CMoveUp, 1, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(584, 131)
        Me.TableLayoutPanel1.TabIndex = 8
        '
        'CLabelSortViewDescription
        '
        Me.CLabelSortViewDescription.AutoSize = False
        Me.CLabelSortViewDescription.Location = New System.Drawing.Point(295, 0)
        Me.CLabelSortViewDescription.Name = "CLabelSortViewDescription"
        Me.CLabelSortViewDescription.Size = New System.Drawing.Size(284, 34)
        Me.CLabelSortViewDescription.TabIndex = 4
        Me.CLabelSortViewDescription.Tag = "SortView"
        Me.CLabelSortViewDescription.Text = "Verwenden Sie diese Schaltflächen, um die Reihenfolge der Bilder zu ändern:"
        '
        'CImageListControl
        '
        Me.CImageListControl.AllowDrop = True
        Me.CImageListControl.Commands = Nothing
        Me.CImageListControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CImageListControl.Location = New System.Drawing.Point(0, 131)
        Me.CImageListControl.Margin = New System.Windows.Forms.Padding(5)
        Me.CImageListControl.Name = "CImageListControl"
        Me.CImageListControl.Size = New System.Drawing.Size(584, 182)
        Me.CImageListControl.TabIndex = 5
        '
        'ImageSourceCollectionControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CImageListControl)
        Me.Controls.Add(Me.FlowLayoutPanel2)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ImageSourceCollectionControl"
        Me.Size = New System.Drawing.Size(584, 313)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CLabelSourceViewDescription As System.Windows.Forms.Label
    Friend WithEvents CAddFolder As System.Windows.Forms.Button
    Friend WithEvents CAddFile As System.Windows.Forms.Button
    Friend WithEvents CImageList As System.Windows.Forms.ImageList
    Friend WithEvents CFolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents COpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents CImageListControl As DranoFen.ValnoLia.Controls.ImageListControl
    Friend WithEvents CMoveUp As System.Windows.Forms.Button
    Friend WithEvents CMoveDown As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents CLabelSortViewDescription As System.Windows.Forms.Label

End Class
