<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PublishStepPublish
    Inherits PublishStepBase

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PublishStepPublish))
        Me.CStatus = New System.Windows.Forms.Label()
        Me.CListView = New System.Windows.Forms.ListView()
        Me.ColumnHeaderFileName = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeaderFolder = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeaderStatus = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeaderCompressionRatio = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeaderSize = New System.Windows.Forms.ColumnHeader()
        Me.CStatusImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.CProgressBar = New System.Windows.Forms.ProgressBar()
        Me.CTimer = New System.Windows.Forms.Timer(Me.components)
        Me.CElapsedTime = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CPublishedImagesCount = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.COriginalFileSize = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CPublishedFileSize = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CPublishedSizePercent = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CAverageQuality = New System.Windows.Forms.Label()
        Me.CWorstQuality = New System.Windows.Forms.Label()
        Me.CBestQuality = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CStatus
        '
        Me.CStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CStatus.Location = New System.Drawing.Point(7, 4)
        Me.CStatus.Name = "CStatus"
        Me.CStatus.Size = New System.Drawing.Size(476, 23)
        Me.CStatus.TabIndex = 1
        Me.CStatus.Text = "CStatus"
        '
        'CListView
        '
        Me.CListView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeaderFileName, Me.ColumnHeaderFolder, Me.ColumnHeaderStatus, Me.ColumnHeaderCompressionRatio, Me.ColumnHeaderSize})
        Me.CListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.CListView.Location = New System.Drawing.Point(7, 30)
        Me.CListView.MultiSelect = False
        Me.CListView.Name = "CListView"
        Me.CListView.Size = New System.Drawing.Size(562, 298)
        Me.CListView.StateImageList = Me.CStatusImageList
        Me.CListView.TabIndex = 2
        Me.CListView.UseCompatibleStateImageBehavior = False
        Me.CListView.View = System.Windows.Forms.View.Details
        '
        'ColumnHeaderFileName
        '
        Me.ColumnHeaderFileName.Text = "Datei"
        '
        'ColumnHeaderFolder
        '
        Me.ColumnHeaderFolder.Text = "Ordner"
        Me.ColumnHeaderFolder.Width = 120
        '
        'ColumnHeaderStatus
        '
        Me.ColumnHeaderStatus.Text = "Status"
        Me.ColumnHeaderStatus.Width = 120
        '
        'ColumnHeaderCompressionRatio
        '
        Me.ColumnHeaderCompressionRatio.Text = "Qualität"
        Me.ColumnHeaderCompressionRatio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeaderCompressionRatio.Width = 64
        '
        'ColumnHeaderSize
        '
        Me.ColumnHeaderSize.Text = "Größe"
        Me.ColumnHeaderSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeaderSize.Width = 64
        '
        'CStatusImageList
        '
        Me.CStatusImageList.ImageStream = CType(resources.GetObject("CStatusImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.CStatusImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.CStatusImageList.Images.SetKeyName(0, "Ready")
        Me.CStatusImageList.Images.SetKeyName(1, "Imaging")
        Me.CStatusImageList.Images.SetKeyName(2, "Scaling")
        Me.CStatusImageList.Images.SetKeyName(3, "Publishing")
        Me.CStatusImageList.Images.SetKeyName(4, "Finished")
        Me.CStatusImageList.Images.SetKeyName(5, "Aborted")
        Me.CStatusImageList.Images.SetKeyName(6, "Failed")
        '
        'CProgressBar
        '
        Me.CProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CProgressBar.Location = New System.Drawing.Point(7, 334)
        Me.CProgressBar.Name = "CProgressBar"
        Me.CProgressBar.Size = New System.Drawing.Size(562, 23)
        Me.CProgressBar.TabIndex = 3
        '
        'CTimer
        '
        '
        'CElapsedTime
        '
        Me.CElapsedTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CElapsedTime.Location = New System.Drawing.Point(489, 4)
        Me.CElapsedTime.Name = "CElapsedTime"
        Me.CElapsedTime.Size = New System.Drawing.Size(80, 23)
        Me.CElapsedTime.TabIndex = 4
        Me.CElapsedTime.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 6
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.CPublishedImagesCount, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.COriginalFileSize, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.CPublishedFileSize, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.CPublishedSizePercent, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label8, 4, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label9, 4, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.CAverageQuality, 5, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.CWorstQuality, 5, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.CBestQuality, 5, 2)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(7, 363)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(463, 51)
        Me.TableLayoutPanel1.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(232, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Veröffentlichte Bilder:"
        '
        'CPublishedImagesCount
        '
        Me.CPublishedImagesCount.AutoSize = True
        Me.CPublishedImagesCount.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CPublishedImagesCount.Location = New System.Drawing.Point(232, 0)
        Me.CPublishedImagesCount.Margin = New System.Windows.Forms.Padding(0)
        Me.CPublishedImagesCount.Name = "CPublishedImagesCount"
        Me.CPublishedImagesCount.Size = New System.Drawing.Size(16, 17)
        Me.CPublishedImagesCount.TabIndex = 1
        Me.CPublishedImagesCount.Text = "0"
        Me.CPublishedImagesCount.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Location = New System.Drawing.Point(0, 17)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(232, 17)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Größe der Original-Bilddateien:"
        '
        'COriginalFileSize
        '
        Me.COriginalFileSize.AutoSize = True
        Me.COriginalFileSize.Dock = System.Windows.Forms.DockStyle.Fill
        Me.COriginalFileSize.Location = New System.Drawing.Point(232, 17)
        Me.COriginalFileSize.Margin = New System.Windows.Forms.Padding(0)
        Me.COriginalFileSize.Name = "COriginalFileSize"
        Me.COriginalFileSize.Size = New System.Drawing.Size(16, 17)
        Me.COriginalFileSize.TabIndex = 3
        Me.COriginalFileSize.Text = "0"
        Me.COriginalFileSize.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Location = New System.Drawing.Point(248, 17)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 17)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Bytes"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label4.Location = New System.Drawing.Point(0, 34)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(232, 17)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Größe der veröffentlichten Dateien:"
        '
        'CPublishedFileSize
        '
        Me.CPublishedFileSize.AutoSize = True
        Me.CPublishedFileSize.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CPublishedFileSize.Location = New System.Drawing.Point(232, 34)
        Me.CPublishedFileSize.Margin = New System.Windows.Forms.Padding(0)
        Me.CPublishedFileSize.Name = "CPublishedFileSize"
        Me.CPublishedFileSize.Size = New System.Drawing.Size(16, 17)
        Me.CPublishedFileSize.TabIndex = 6
        Me.CPublishedFileSize.Text = "0"
        Me.CPublishedFileSize.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Location = New System.Drawing.Point(248, 34)
        Me.Label5.Margin = New System.Windows.Forms.Padding(0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 17)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Bytes"
        '
        'CPublishedSizePercent
        '
        Me.CPublishedSizePercent.AutoSize = True
        Me.CPublishedSizePercent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CPublishedSizePercent.Location = New System.Drawing.Point(291, 34)
        Me.CPublishedSizePercent.Margin = New System.Windows.Forms.Padding(0)
        Me.CPublishedSizePercent.Name = "CPublishedSizePercent"
        Me.CPublishedSizePercent.Size = New System.Drawing.Size(81, 17)
        Me.CPublishedSizePercent.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label7.Location = New System.Drawing.Point(291, 0)
        Me.Label7.Margin = New System.Windows.Forms.Padding(0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(81, 17)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Bildqualität:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Location = New System.Drawing.Point(372, 0)
        Me.Label6.Margin = New System.Windows.Forms.Padding(0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(91, 17)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Durchschnitt:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label8.Location = New System.Drawing.Point(372, 17)
        Me.Label8.Margin = New System.Windows.Forms.Padding(0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(91, 17)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "Niedrigste:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label9.Location = New System.Drawing.Point(372, 34)
        Me.Label9.Margin = New System.Windows.Forms.Padding(0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(91, 17)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "Höchste:"
        '
        'CAverageQuality
        '
        Me.CAverageQuality.AutoSize = True
        Me.CAverageQuality.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CAverageQuality.Location = New System.Drawing.Point(463, 0)
        Me.CAverageQuality.Margin = New System.Windows.Forms.Padding(0)
        Me.CAverageQuality.Name = "CAverageQuality"
        Me.CAverageQuality.Size = New System.Drawing.Size(1, 17)
        Me.CAverageQuality.TabIndex = 13
        Me.CAverageQuality.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CWorstQuality
        '
        Me.CWorstQuality.AutoSize = True
        Me.CWorstQuality.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CWorstQuality.Location = New System.Drawing.Point(463, 17)
        Me.CWorstQuality.Margin = New System.Windows.Forms.Padding(0)
        Me.CWorstQuality.Name = "CWorstQuality"
        Me.CWorstQuality.Size = New System.Drawing.Size(1, 17)
        Me.CWorstQuality.TabIndex = 14
        Me.CWorstQuality.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CBestQuality
        '
        Me.CBestQuality.AutoSize = True
        Me.CBestQuality.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CBestQuality.Location = New System.Drawing.Point(463, 34)
        Me.CBestQuality.Margin = New System.Windows.Forms.Padding(0)
        Me.CBestQuality.Name = "CBestQuality"
        Me.CBestQuality.Size = New System.Drawing.Size(1, 17)
        Me.CBestQuality.TabIndex = 15
        Me.CBestQuality.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PublishStepPublish
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.CElapsedTime)
        Me.Controls.Add(Me.CProgressBar)
        Me.Controls.Add(Me.CListView)
        Me.Controls.Add(Me.CStatus)
        Me.Name = "PublishStepPublish"
        Me.Size = New System.Drawing.Size(572, 417)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CStatus As System.Windows.Forms.Label
    Friend WithEvents CListView As System.Windows.Forms.ListView
    Friend WithEvents CProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents ColumnHeaderFileName As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents CStatusImageList As System.Windows.Forms.ImageList
    Friend WithEvents ColumnHeaderCompressionRatio As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderFolder As System.Windows.Forms.ColumnHeader
    Friend WithEvents CTimer As System.Windows.Forms.Timer
    Friend WithEvents CElapsedTime As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CPublishedImagesCount As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents COriginalFileSize As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CPublishedFileSize As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CPublishedSizePercent As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CAverageQuality As System.Windows.Forms.Label
    Friend WithEvents CWorstQuality As System.Windows.Forms.Label
    Friend WithEvents CBestQuality As System.Windows.Forms.Label

End Class
