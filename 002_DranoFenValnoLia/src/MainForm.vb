Imports System.Collections.Specialized
Imports System.IO
Imports DranoFen.ValnoLia.Controls
Imports DranoFen.ValnoLia.ObjectModel
Imports DranoFen.ValnoLia.ObjectModel.Commands
Imports DranoFen.ValnoLia.Publishing

''' <summary>
''' Das Hauptfenster: zeigt das aktuelle Projekt und erreicht alle Funktionen über das Menü.
''' </summary>
Public Class MainForm

    ''' <summary>
    ''' Upper bound for the recent-projects list. RememberRecentProject cuts the list back to this
    ''' length after each insert, so the oldest entries at the end fall off.
    ''' </summary>
    Private Const MaxRecentProjects As Integer = 8
    ''' <summary>
    ''' Pairs of display text and pattern separated by bars; the project pattern comes first, so it
    ''' is the dialogs' default filter.
    ''' </summary>
    Private Const ProjectFileFilter As String = "Projekte (*.ftcpub)|*.ftcpub|Alle Dateien (*.*)|*.*"

    ''' <summary>
    ''' WithEvents, so assigning another project in UseProject moves the StatisticsChanged handler
    ''' from the old project to the new one.
    ''' </summary>
    Private WithEvents myProject As Project
    ''' <summary>
    ''' Also WithEvents: replacing the history in UseProject rewires the four undo/redo change
    ''' handlers to the new history.
    ''' </summary>
    Private WithEvents myCommands As CommandHistory
    ''' <summary>
    ''' Nothing while the project has no file. UpdateTitle then shows the placeholder name, and
    ''' CSave_Click turns into Save As.
    ''' </summary>
    Private myFileName As String
    ''' <summary>
    ''' Created on first use in CPreview_Click and then reused; until then it is Nothing, which is
    ''' why the closing and selection handlers check it.
    ''' </summary>
    Private myPreview As PreviewWindow

#Region "Projekt"

    ''' <summary>
    ''' Zeigt ein Projekt mit einer neuen Befehlsliste an.
    ''' </summary>
    Private Sub UseProject(ByVal project As Project, ByVal fileName As String)
        ' The fields are set before the controls and the update helpers run, because
        ' UpdateStatistics and UpdateUndoRedo read myProject and myCommands.
        myProject = project
        myFileName = fileName
        ' Each project gets a fresh history, so undo can never reach commands made on a previously
        ' shown project.
        myCommands = New CommandHistory(project)
        ' The Commands setter binds the control to the history's project.
        CProjectControl.Commands = myCommands
        ' Both controls share one history, so the Undo and Redo menu items cover edits made in
        ' either of them.
        CImageSources.Commands = myCommands
        ' Swapping the project raises none of the change events, so title, statistics and
        ' undo/redo items are refreshed here by hand.
        UpdateTitle()
        UpdateStatistics()
        UpdateUndoRedo()
    End Sub

    ''' <summary>
    ''' Ein neues Projekt übernimmt die Standardwerte aus den Optionen.
    ''' </summary>
    Friend Sub NewProject()
        Dim project As New Project
        ' Only a new project takes these defaults from the settings; a project read in OpenProject
        ' keeps the values stored in its file.
        project.Constructor.Name = My.Settings.Constructor
        project.Photographer.Name = My.Settings.Photographer
        project.Limits.MaxPublishedWidth = My.Settings.MaxPublishedWidth
        project.Limits.MaxPublishedHeight = My.Settings.MaxPublishedHeight
        project.Limits.MaxPublishedSizeInKB = My.Settings.MaxPublishedSizeInKB
        ' Nothing as file name gives the "Unbenannt" title and makes Save ask for a name.
        UseProject(project, Nothing)
    End Sub

    ''' <summary>
    ''' Eine Datei, die nicht gelesen werden kann, lässt das aktuelle Projekt geöffnet.
    ''' </summary>
    Friend Sub OpenProject(ByVal fileName As String)
        Dim project As Project
        Try
            ' The local is assigned only inside Try, and the Catch returns, so UseProject never
            ' sees an unread project.
            project = Project.FromFile(fileName)
        Catch ex As Exception
            MessageBox.Show(Me, String.Format("Das Projekt '{0}' konnte nicht geöffnet werden. {1}", fileName, ex.Message), Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try
        ' The form switches only after a successful read; the file then moves to the top of the
        ' recent list.
        UseProject(project, fileName)
        RememberRecentProject(fileName)
    End Sub

    ''' <summary>
    ''' Project.Save bewahrt die vorige Datei als Sicherheitskopie auf.
    ''' </summary>
    Friend Function SaveProject(ByVal fileName As String) As Boolean
        Try
            myProject.Save(fileName)
        Catch ex As Exception
            MessageBox.Show(Me, String.Format("Das Projekt konnte nicht unter '{0}' gespeichert werden. {1}", fileName, ex.Message), Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        ' The name is taken over only after Save succeeded, so a failed Save As leaves both the
        ' title and the target of the next Save unchanged.
        myFileName = fileName
        UpdateTitle()
        RememberRecentProject(fileName)
        ' False after the error message, True otherwise. The menu handlers in this form do not use
        ' the result.
        Return True
    End Function

    Private Sub SaveProjectAs()
        Using dialog As New SaveFileDialog
            dialog.Filter = ProjectFileFilter
            ' Preselecting the current file makes Save As start in its folder with its name.
            If myFileName IsNot Nothing Then
                dialog.FileName = myFileName
            End If
            If dialog.ShowDialog(Me) = DialogResult.OK Then
                ' A cancelled dialog saves nothing and changes no state.
                SaveProject(dialog.FileName)
            End If
        End Using
    End Sub

    Private Sub RememberRecentProject(ByVal fileName As String)
        ' The setting may hold Nothing before any file was remembered, so the collection is
        ' created on demand.
        If My.Settings.RecentProjects Is Nothing Then
            My.Settings.RecentProjects = New StringCollection
        End If
        With My.Settings.RecentProjects
            ' Remove and then Insert at 0 moves a file that is already listed to the top instead
            ' of listing it twice. Remove of an absent name does nothing.
            .Remove(fileName)
            .Insert(0, fileName)
            ' Example: with 8 entries and a new file, Insert makes 9 entries, and one RemoveAt
            ' drops the last, oldest one.
            While .Count > MaxRecentProjects
                .RemoveAt(.Count - 1)
            End While
        End With
        ' Saved at once, so a cancelled options dialog, which reloads the settings, keeps the list.
        My.Settings.Save()
        ' Rebuilds the submenu from the list just saved.
        UpdateRecentProjects()
    End Sub

    Private Sub UpdateRecentProjects()
        ' The list is cleared first, so rebuilding does not stack duplicate items. Each new item
        ' carries its full path in Tag, which RecentProject_Click reads back.
        CRecentProjects.DropDownItems.Clear()
        If My.Settings.RecentProjects IsNot Nothing Then
            For Each fileName As String In My.Settings.RecentProjects
                Dim item As ToolStripItem = CRecentProjects.DropDownItems.Add(fileName)
                item.Tag = fileName
                AddHandler item.Click, AddressOf RecentProject_Click
            Next
        End If
        ' With no entries the submenu is disabled instead of opening empty.
        CRecentProjects.Enabled = CRecentProjects.DropDownItems.Count > 0
    End Sub

    Private Sub UpdateTitle()
        Dim name As String = "Unbenannt"
        ' Example: a file named Modell.ftcpub gives the caption "Modell.ftcpub - " followed by the
        ' application title. The path's folders are not shown.
        If myFileName IsNot Nothing Then
            name = Path.GetFileName(myFileName)
        End If
        Text = String.Format("{0} - {1}", name, My.Application.Info.Title)
    End Sub

    Private Sub UpdateStatistics()
        ' Runs on every project swap and on each StatisticsChanged of the current project.
        CStatistics.Text = myProject.Statistics.ToString
    End Sub

    Private Sub UpdateUndoRedo()
        ' The fixed texts keep their access key, and the history's current description is
        ' appended. The items are disabled when the history has nothing to undo or redo, which is
        ' why the click handlers check nothing.
        CUndo.Enabled = myCommands.CanUndo
        CUndo.Text = "&Rückgängig " & myCommands.UndoDescription
        CRedo.Enabled = myCommands.CanRedo
        CRedo.Text = "&Wiederholen " & myCommands.RedoDescription
    End Sub

    ''' <summary>
    ''' Übernimmt die Anzeigeoptionen in die Bibliotheken, die sie verwenden.
    ''' </summary>
    Private Sub ApplyOptions()
        ' The settings are pushed into shared objects of the libraries. This runs at load and
        ' after every use of the options dialog.
        TitleFontSetting.Instance.BoldTitles = My.Settings.BoldTitles
        FTCommunity.Settings.Instance.SortFtcCategories = My.Settings.SortFtcCategories
    End Sub

    Private Sub RemoveItems(ByVal command As RemoveSeveralItemsBase)
        ' Reading the counts fixes what the command removes, so an empty command stays out of the history.
        If command.RemovedImageSources + command.RemovedImageInfos > 0 Then
            myCommands.Execute(command)
        End If
        ' The counts are reported even when the command was not executed, so with nothing found
        ' the message shows 0 and 0 and the history is unchanged.
        MessageBox.Show(Me, String.Format("Es wurden {0:N0} Bildquellen und {1:N0} Bilder entfernt.", command.RemovedImageSources, command.RemovedImageInfos), Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

#End Region

#Region "Fenster"

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Upgrade carries the earlier stored settings over. Clearing and saving the flag at once
        ' makes this run a single time.
        If My.Settings.UpgradeSettings Then
            My.Settings.Upgrade()
            My.Settings.UpgradeSettings = False
            My.Settings.Save()
        End If
        ' Point.Empty marks a location that was never stored; in that case the designer's start
        ' position applies.
        If My.Settings.MainWindowLocation <> Point.Empty Then
            ' Without a Manual start position, Windows Forms places the window itself and ignores
            ' Location.
            StartPosition = FormStartPosition.Manual
            Location = My.Settings.MainWindowLocation
        End If
        ' The designer's MinimumSize widens the first start's default size, so the image list's
        ' texts and buttons fit; the designed height of the split container lets Mono anchor the
        ' project's fields as the project control was designed.
        ClientSize = My.Settings.MainWindowClientSize
        ' The normal client size is set first, so leaving the maximized state returns to the
        ' stored size.
        If My.Settings.MainWindowMaximized Then
            WindowState = FormWindowState.Maximized
        End If
        ' Options and the recent list are prepared before NewProject, so the window opens with an
        ' empty project that carries the option defaults.
        ApplyOptions()
        UpdateRecentProjects()
        NewProject()
    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The maximized flag is stored in every case. Location and size are stored only in the
        ' normal state, since the bounds of a maximized or minimized window would restore wrongly.
        My.Settings.MainWindowMaximized = (WindowState = FormWindowState.Maximized)
        If WindowState = FormWindowState.Normal Then
            My.Settings.MainWindowLocation = Location
            My.Settings.MainWindowClientSize = ClientSize
        End If
        ' Only a preview that was opened at least once has a location worth storing.
        If myPreview IsNot Nothing Then
            My.Settings.PreviewWindowLocation = myPreview.Location
        End If
    End Sub

    Private Sub myProject_StatisticsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles myProject.StatisticsChanged
        UpdateStatistics()
    End Sub

    ''' <summary>
    ''' All four events lead to the same refresh, so one handler serves them.
    ''' </summary>
    Private Sub myCommands_Changed(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles myCommands.CanUndoChanged, myCommands.CanRedoChanged, myCommands.UndoDescriptionChanged, myCommands.RedoDescriptionChanged
        UpdateUndoRedo()
    End Sub

    Private Sub CImageSources_CurrentImageChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CImageSources.CurrentImageChanged
        ' The preview follows the selection only once it exists; CPreview_Click sets the image
        ' when it is opened.
        If myPreview IsNot Nothing Then
            myPreview.Image = CImageSources.CurrentImage
        End If
    End Sub

#End Region

#Region "Menü"

    ' A menu takes no focus, so each item that reads or changes the project first validates the
    ' controls: an edit still in a text box is then recorded.

    Private Sub CNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CNew.Click
        NewProject()
    End Sub

    Private Sub COpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles COpen.Click
        Using dialog As New OpenFileDialog
            dialog.Filter = ProjectFileFilter
            If dialog.ShowDialog(Me) = DialogResult.OK Then
                OpenProject(dialog.FileName)
            End If
        End Using
    End Sub

    Private Sub RecentProject_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The Tag holds the full path set in UpdateRecentProjects. An unreadable file only brings
        ' OpenProject's error message and keeps the current project.
        OpenProject(CStr(DirectCast(sender, ToolStripItem).Tag))
    End Sub

    Private Sub CSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CSave.Click
        ValidateChildren()
        ' A project without a file name has no target, so Save behaves like Save As.
        If myFileName Is Nothing Then
            SaveProjectAs()
        Else
            SaveProject(myFileName)
        End If
    End Sub

    Private Sub CSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CSaveAs.Click
        ValidateChildren()
        SaveProjectAs()
    End Sub

    Private Sub CPublish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CPublish.Click
        ValidateChildren()
        Using form As New PublishForm
            form.StartWizard(myProject, Me)
            ' A run is recorded only when the wizard returns parameters; otherwise the history
            ' stays untouched.
            Dim parameters As PublisherParametersBase = form.PublishingParameters
            ' The run is recorded in the project, so the next wizard offers this publisher with its values.
            If parameters IsNot Nothing Then
                ' The factory id, the success flag and the serialized values go through the
                ' history like any other edit.
                myCommands.Execute(New TrackPublishing(parameters.FactoryId, form.WasPublishingSuccessfullyFinished, parameters.Serialize()))
            End If
        End Using
    End Sub

    Private Sub CExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CExit.Click
        ' Close raises FormClosing, which stores the window state and bounds.
        Close()
    End Sub

    Private Sub CUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CUndo.Click
        ValidateChildren()
        ' There is no CanUndo check here, because UpdateUndoRedo disables the item when there is
        ' nothing to undo.
        myCommands.UndoLastCommand()
    End Sub

    Private Sub CRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CRedo.Click
        ValidateChildren()
        myCommands.RedoLastUndoneCommand()
    End Sub

    Private Sub CGoToImageNumber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CGoToImageNumber.Click
        ' The dialog gets the image count. Only a result of 0 or more leads to a jump in the image
        ' list.
        Dim imageNumber As Integer = GoToImageNumberDialog.GetImageNumber(myProject.ImageSources.ImageCount)
        If imageNumber >= 0 Then
            CImageSources.GoToImageNumber(imageNumber)
        End If
    End Sub

    Private Sub CRemoveInvalidItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CRemoveInvalidItems.Click
        ValidateChildren()
        RemoveItems(New RemoveInvalidItems(myProject))
    End Sub

    Private Sub CRemoveUnpublishedItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CRemoveUnpublishedItems.Click
        ValidateChildren()
        RemoveItems(New RemoveUnpublishedItems(myProject))
    End Sub

    Private Sub CConvertFolders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CConvertFolders.Click
        ValidateChildren()
        ' Creating the command already gathers its subcommands, so they can be counted before
        ' anything is executed.
        Dim command As New ConvertFoldersToFileImageSources(myProject)
        ' Without folders the command is empty and stays out of the history.
        If command.Subcommands.Count > 0 Then
            myCommands.Execute(command)
        End If
    End Sub

    Private Sub CUseFileNamesAsTitles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CUseFileNamesAsTitles.Click
        ValidateChildren()
        Dim command As New UseFileNamesAsTitles
        ' Only blank titles change, so without one the command stays out of the history and counts 0.
        If myProject.ImageSources.GetSortedImages(False).Any(Function(item) item.Image.Title.Trim.Length = 0) Then
            myCommands.Execute(command)
        End If
        MessageBox.Show(Me, String.Format("Es wurden {0:N0} Titel aus den Dateinamen übernommen.", command.ChangedTitles), Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub CEnforceDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CEnforceDefaults.Click
        ValidateChildren()
        ' Unlike the other bulk commands, this one is executed without a prior check.
        myCommands.Execute(New EnforceDefaults)
    End Sub

    Private Sub CSpellcheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CSpellcheck.Click
        ValidateChildren()
        Dim factory As New Spellchecking.Factory
        ' When no spellchecker can be created, the factory's message is shown and nothing is
        ' checked.
        If Not factory.CreateOpenSpellchecker Then
            MessageBox.Show(Me, factory.ErrorMessage, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        Try
            ' The checker gets the history, so the corrections it makes go through myCommands.
            Dim checker As New ProjectSpellchecker(factory.Spellchecker, myCommands)
            checker.ParentForm = Me
            checker.CheckSpelling()
        Finally
            ' Finally disposes the spellchecker even when the check throws.
            factory.Spellchecker.Dispose()
        End Try
    End Sub

    Private Sub CPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CPreview.Click
        ValidateChildren()
        If myPreview Is Nothing Then
            myPreview = New PreviewWindow
            myPreview.Owner = Me
            ' A stored location is restored in the same way as the main window's in MainForm_Load.
            If My.Settings.PreviewWindowLocation <> Point.Empty Then
                myPreview.StartPosition = FormStartPosition.Manual
                myPreview.Location = My.Settings.PreviewWindowLocation
            End If
        End If
        ' Show on a visible window keeps it open. The image is set on every call, so the preview
        ' matches the current selection.
        myPreview.Show()
        myPreview.Image = CImageSources.CurrentImage
    End Sub

    Private Sub COptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles COptions.Click
        Using dialog As New OptionDialog
            dialog.ShowDialog(Me)
        End Using
        ' The dialog result is ignored: ApplyOptions runs after OK and after Cancel alike and
        ' pushes whatever the settings now hold.
        ApplyOptions()
    End Sub

    Private Sub CInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CInfo.Click
        Using dialog As New InfoDialog
            dialog.ShowDialog(Me)
        End Using
    End Sub

#End Region

End Class
