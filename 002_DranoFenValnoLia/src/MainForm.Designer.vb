<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
        Me.CMenu = New System.Windows.Forms.MenuStrip
        Me.CFileMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.CNew = New System.Windows.Forms.ToolStripMenuItem
        Me.COpen = New System.Windows.Forms.ToolStripMenuItem
        Me.CRecentProjects = New System.Windows.Forms.ToolStripMenuItem
        Me.CSave = New System.Windows.Forms.ToolStripMenuItem
        Me.CSaveAs = New System.Windows.Forms.ToolStripMenuItem
        Me.CFileSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.CPublish = New System.Windows.Forms.ToolStripMenuItem
        Me.CFileSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.CExit = New System.Windows.Forms.ToolStripMenuItem
        Me.CEditMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.CUndo = New System.Windows.Forms.ToolStripMenuItem
        Me.CRedo = New System.Windows.Forms.ToolStripMenuItem
        Me.CEditSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.CGoToImageNumber = New System.Windows.Forms.ToolStripMenuItem
        Me.CProjectMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.CRemoveInvalidItems = New System.Windows.Forms.ToolStripMenuItem
        Me.CRemoveUnpublishedItems = New System.Windows.Forms.ToolStripMenuItem
        Me.CConvertFolders = New System.Windows.Forms.ToolStripMenuItem
        Me.CUseFileNamesAsTitles = New System.Windows.Forms.ToolStripMenuItem
        Me.CEnforceDefaults = New System.Windows.Forms.ToolStripMenuItem
        Me.CProjectSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.CSpellcheck = New System.Windows.Forms.ToolStripMenuItem
        Me.CViewMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.CPreview = New System.Windows.Forms.ToolStripMenuItem
        Me.CToolsMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.COptions = New System.Windows.Forms.ToolStripMenuItem
        Me.CHelpMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.CInfo = New System.Windows.Forms.ToolStripMenuItem
        Me.CStatusStrip = New System.Windows.Forms.StatusStrip
        Me.CStatistics = New System.Windows.Forms.ToolStripStatusLabel
        Me.CSplitContainer = New System.Windows.Forms.SplitContainer
        Me.CProjectControl = New DranoFen.ValnoLia.Controls.DescribedObjectControl
        Me.CImageSources = New DranoFen.ValnoLia.Controls.ImageSourceCollectionControl
        Me.CMenu.SuspendLayout()
        Me.CStatusStrip.SuspendLayout()
        Me.CSplitContainer.Panel1.SuspendLayout()
        Me.CSplitContainer.Panel2.SuspendLayout()
        Me.CSplitContainer.SuspendLayout()
        Me.SuspendLayout()
        '
        'CMenu
        '
        Me.CMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CFileMenu, Me.CEditMenu, Me.CProjectMenu, Me.CViewMenu, Me.CToolsMenu, Me.CHelpMenu})
        Me.CMenu.Location = New System.Drawing.Point(0, 0)
        Me.CMenu.Name = "CMenu"
        Me.CMenu.Size = New System.Drawing.Size(984, 24)
        Me.CMenu.TabIndex = 0
        '
        'CFileMenu
        '
        Me.CFileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CNew, Me.COpen, Me.CRecentProjects, Me.CSave, Me.CSaveAs, Me.CFileSeparator1, Me.CPublish, Me.CFileSeparator2, Me.CExit})
        Me.CFileMenu.Name = "CFileMenu"
        Me.CFileMenu.Text = "&Datei"
        '
        'CNew
        '
        Me.CNew.Name = "CNew"
        Me.CNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.CNew.Text = "&Neu"
        '
        'COpen
        '
        Me.COpen.Name = "COpen"
        Me.COpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.COpen.Text = "Ö&ffnen..."
        '
        'CRecentProjects
        '
        Me.CRecentProjects.Name = "CRecentProjects"
        Me.CRecentProjects.Text = "&Zuletzt geöffnet"
        '
        'CSave
        '
        Me.CSave.Name = "CSave"
        Me.CSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.CSave.Text = "&Speichern"
        '
        'CSaveAs
        '
        Me.CSaveAs.Name = "CSaveAs"
        Me.CSaveAs.Text = "Speichern &unter..."
        '
        'CFileSeparator1
        '
        Me.CFileSeparator1.Name = "CFileSeparator1"
        '
        'CPublish
        '
        Me.CPublish.Name = "CPublish"
        Me.CPublish.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.CPublish.Text = "&Veröffentlichen..."
        '
        'CFileSeparator2
        '
        Me.CFileSeparator2.Name = "CFileSeparator2"
        '
        'CExit
        '
        Me.CExit.Name = "CExit"
        Me.CExit.Text = "&Beenden"
        '
        'CEditMenu
        '
        Me.CEditMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CUndo, Me.CRedo, Me.CEditSeparator1, Me.CGoToImageNumber})
        Me.CEditMenu.Name = "CEditMenu"
        Me.CEditMenu.Text = "&Bearbeiten"
        '
        'CUndo
        '
        Me.CUndo.Name = "CUndo"
        Me.CUndo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.CUndo.Text = "&Rückgängig"
        '
        'CRedo
        '
        Me.CRedo.Name = "CRedo"
        Me.CRedo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.CRedo.Text = "&Wiederholen"
        '
        'CEditSeparator1
        '
        Me.CEditSeparator1.Name = "CEditSeparator1"
        '
        'CGoToImageNumber
        '
        Me.CGoToImageNumber.Name = "CGoToImageNumber"
        Me.CGoToImageNumber.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.CGoToImageNumber.Text = "&Gehe zu Bild..."
        '
        'CProjectMenu
        '
        Me.CProjectMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CRemoveInvalidItems, Me.CRemoveUnpublishedItems, Me.CConvertFolders, Me.CUseFileNamesAsTitles, Me.CEnforceDefaults, Me.CProjectSeparator1, Me.CSpellcheck})
        Me.CProjectMenu.Name = "CProjectMenu"
        Me.CProjectMenu.Text = "&Projekt"
        '
        'CRemoveInvalidItems
        '
        Me.CRemoveInvalidItems.Name = "CRemoveInvalidItems"
        Me.CRemoveInvalidItems.Text = "Projekt &bereinigen"
        '
        'CRemoveUnpublishedItems
        '
        Me.CRemoveUnpublishedItems.Name = "CRemoveUnpublishedItems"
        Me.CRemoveUnpublishedItems.Text = "Nicht zu veröffentlichende Bilder &entfernen"
        '
        'CConvertFolders
        '
        Me.CConvertFolders.Name = "CConvertFolders"
        Me.CConvertFolders.Text = "&Ordner in Einzelbilder auflösen"
        '
        'CUseFileNamesAsTitles
        '
        Me.CUseFileNamesAsTitles.Name = "CUseFileNamesAsTitles"
        Me.CUseFileNamesAsTitles.Text = "&Dateinamen als Titel übernehmen"
        '
        'CEnforceDefaults
        '
        Me.CEnforceDefaults.Name = "CEnforceDefaults"
        Me.CEnforceDefaults.Text = "&Standardwerte erzwingen"
        '
        'CProjectSeparator1
        '
        Me.CProjectSeparator1.Name = "CProjectSeparator1"
        '
        'CSpellcheck
        '
        Me.CSpellcheck.Name = "CSpellcheck"
        Me.CSpellcheck.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.CSpellcheck.Text = "&Rechtschreibprüfung"
        '
        'CViewMenu
        '
        Me.CViewMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CPreview})
        Me.CViewMenu.Name = "CViewMenu"
        Me.CViewMenu.Text = "&Ansicht"
        '
        'CPreview
        '
        Me.CPreview.Name = "CPreview"
        Me.CPreview.Text = "&Vorschau wie veröffentlicht"
        '
        'CToolsMenu
        '
        Me.CToolsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.COptions})
        Me.CToolsMenu.Name = "CToolsMenu"
        Me.CToolsMenu.Text = "E&xtras"
        '
        'COptions
        '
        Me.COptions.Name = "COptions"
        Me.COptions.Text = "&Optionen..."
        '
        'CHelpMenu
        '
        Me.CHelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CInfo})
        Me.CHelpMenu.Name = "CHelpMenu"
        Me.CHelpMenu.Text = "&Hilfe"
        '
        'CInfo
        '
        Me.CInfo.Name = "CInfo"
        Me.CInfo.Text = "&Info..."
        '
        'CStatusStrip
        '
        Me.CStatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CStatistics})
        Me.CStatusStrip.Location = New System.Drawing.Point(0, 586)
        Me.CStatusStrip.Name = "CStatusStrip"
        Me.CStatusStrip.Size = New System.Drawing.Size(984, 22)
        Me.CStatusStrip.TabIndex = 2
        '
        'CStatistics
        '
        Me.CStatistics.Name = "CStatistics"
        Me.CStatistics.Spring = True
        Me.CStatistics.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CSplitContainer
        '
        Me.CSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CSplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.CSplitContainer.Location = New System.Drawing.Point(0, 24)
        Me.CSplitContainer.Name = "CSplitContainer"
        '
        'CSplitContainer.Panel1
        '
        Me.CSplitContainer.Panel1.AutoScroll = True
        Me.CSplitContainer.Panel1.Controls.Add(Me.CProjectControl)
        '
        'CSplitContainer.Panel2
        '
        Me.CSplitContainer.Panel2.Controls.Add(Me.CImageSources)
        Me.CSplitContainer.Size = New System.Drawing.Size(1000, 278)
        Me.CSplitContainer.SplitterDistance = 470
        Me.CSplitContainer.TabIndex = 1
        '
        'CProjectControl
        '
        Me.CProjectControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CProjectControl.Location = New System.Drawing.Point(0, 0)
        Me.CProjectControl.Name = "CProjectControl"
        Me.CProjectControl.TabIndex = 0
        '
        'CImageSources
        '
        Me.CImageSources.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CImageSources.Location = New System.Drawing.Point(0, 0)
        Me.CImageSources.Name = "CImageSources"
        Me.CImageSources.TabIndex = 0
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 324)
        Me.MinimumSize = New System.Drawing.Size(1000, 0)
        Me.Controls.Add(Me.CSplitContainer)
        Me.Controls.Add(Me.CStatusStrip)
        Me.Controls.Add(Me.CMenu)
        Me.MainMenuStrip = Me.CMenu
        Me.Name = "MainForm"
        Me.CMenu.ResumeLayout(False)
        Me.CMenu.PerformLayout()
        Me.CStatusStrip.ResumeLayout(False)
        Me.CStatusStrip.PerformLayout()
        Me.CSplitContainer.Panel1.ResumeLayout(False)
        Me.CSplitContainer.Panel2.ResumeLayout(False)
        Me.CSplitContainer.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents CFileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents COpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CRecentProjects As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CFileSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CPublish As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CFileSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CEditMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CRedo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CEditSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CGoToImageNumber As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CProjectMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CRemoveInvalidItems As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CRemoveUnpublishedItems As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CConvertFolders As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CUseFileNamesAsTitles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CEnforceDefaults As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CProjectSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CSpellcheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CViewMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CToolsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents COptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CHelpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CStatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents CStatistics As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents CSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents CProjectControl As DranoFen.ValnoLia.Controls.DescribedObjectControl
    Friend WithEvents CImageSources As DranoFen.ValnoLia.Controls.ImageSourceCollectionControl

End Class
