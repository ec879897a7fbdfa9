Imports System.IO
Imports DranoFen.ValnoLia.ObjectModel
Imports DranoFen.ValnoLia.ObjectModel.Commands
Imports DranoFen.ValnoLia.Publishing
Imports Xunit

''' <summary>
''' The jobs that drive Word and PowerPoint, run against the Office stand-ins in stubs/, which
''' CreateObject finds beside the program's assemblies.
''' </summary>
Public Class OfficeTests

    ''' <summary>
    ''' Builds a project titled "Kran" with one 400 x 200 image per title, numbering the
    ''' descriptions "Text 1.", "Text 2.", and so on. The history exists only for the AddFiles call
    ''' and is not handed back.
    ''' </summary>
    Private Shared Function NewProject(ByVal ParamArray titles() As String) As Project
        Dim project As New Project
        project.Title = "Kran"
        project.Description = "Ein Modell."
        Dim commands As New CommandHistory(project)
        commands.Execute(New AddFiles(MakeImages(NewFolder, "bild", titles.Length, 400, 200)))
        Dim images() As SortedImageInfo = project.ImageSources.GetSortedImages(False)
        For i As Integer = 0 To titles.Length - 1
            images(i).Image.Title = titles(i)
            images(i).Image.Description = "Text " & (i + 1) & "."
        Next
        Return project
    End Function

    <Fact>
    Public Sub SpellCheckFromTheMainWindowIsOneUndoableCommand()
        ' The form is shown so that its spell-check dialogs have an owner and a message loop. The
        ' project comes from the form's own command history.
        Using form As New MainForm
            form.Show()
            Dim project As Project = form.CImageSources.Commands.Project
            project.Title = "Krann"
            project.Description = "Gutt"
            form.CImageSources.Commands.Execute(New AddFiles(MakeImages(NewFolder, "bild", 1)))
            ' Because the one source holds one file, FirstImage is that image.
            project.ImageSources(0).FirstImage.Title = "Bildd"
            project.ImageSources(0).FirstImage.Description = "Nicht geprüft"

            ' The dialog shows each text in turn: the first is corrected, the second kept, the third cancelled.
            Dim answers As New Queue(Of String)(New String() {"Kran", "Gutt", Nothing})
            Dim shown As New List(Of String)
            ' PerformClick on the spell-check button does not return until the checking is over.
            ' While each dialog is open, only this timer, ticking in the same message loop every
            ' 50 ms, can answer it.
            Using timer As New Windows.Forms.Timer
                timer.Interval = 50
                AddHandler timer.Tick, _
                    Sub()
                        ' The dialog is found by its caption among the open forms. Only a visible
                        ' one counts, so a dialog that is closing is skipped.
                        Dim dialog As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Text = "Rechtschreibung und Grammatik" AndAlso f.Visible)
                        ' A tick that comes before a dialog opens does nothing; the next tick
                        ' tries again.
                        If dialog Is Nothing Then Return
                        ' Single requires exactly one text box in the dialog. Its text is the one
                        ' being checked.
                        Dim box As TextBox = FindAll(Of TextBox)(dialog).Single
                        shown.Add(box.Text)
                        ' Each dialog consumes one answer. Queue.Dequeue throws if more dialogs
                        ' appear than there are answers.
                        Dim answer As String = answers.Dequeue
                        If answer Is Nothing Then
                            FindAll(Of Button)(dialog).Single(Function(b) b.Text = "Abbrechen").PerformClick()
                        Else
                            box.Text = answer
                            FindAll(Of Button)(dialog).Single(Function(b) b.Text = "OK").PerformClick()
                        End If
                    End Sub
                timer.Start()
                form.CSpellcheck.PerformClick()
            End Using

            ' The image description is never shown, because cancelling at the image title ends the
            ' whole check. "Gutt" was kept unchanged and the image title stays "Bildd".
            Assert.Equal(New String() {"Krann", "Gutt", "Bildd"}, shown.ToArray)
            Assert.Equal("Kran", project.Title)
            Assert.Equal("Bildd", project.ImageSources(0).FirstImage.Title)
            ' The Undo button's text names the spell-check command. One click restores the
            ' original title, so all corrections form one command.
            Assert.Contains("Rechtschreibprüfung", form.CUndo.Text)
            form.CUndo.PerformClick()
            Assert.Equal("Krann", project.Title)
        End Using
    End Sub

    <Fact>
    Public Sub WithoutWordTheSpellCheckOfATextIsAborted()
        ' CreateObject finds no Word while its stand-in is away.
        Dim standIn As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "OfficeStandIns.dll")
        ' The assembly is moved before the checker is created and moved back in Finally, so later
        ' tests still find it even if an assertion fails.
        File.Move(standIn, standIn & ".weg")
        Try
            Using checker As New DranoFen.ValnoLia.Spellchecking.MicrosoftWordSpellchecker
                ' The variable is preset so that the test can show an aborted check leaves the
                ' ByRef argument untouched.
                Dim corrected As String = "unberührt"
                Assert.Equal(DranoFen.ValnoLia.Spellchecking.ISpellchecker.CheckResult.Aborted, checker.CheckSpelling("Krann", corrected))
                Assert.Equal("unberührt", corrected)
                Assert.StartsWith("Microsoft Word konnte nicht gestartet werden.", checker.OpenErrorMessage)
            End Using
        Finally
            File.Move(standIn & ".weg", standIn)
        End Try
    End Sub

    <Fact>
    Public Sub PublishingToWordWritesTitlesPicturesAndDescriptionsIntoATable()
        ' The first two titles are the same. The expected table shows the heading "Kran" once for
        ' both images, each image with its own text row, and "Bagger" starting a new heading row.
        Dim project As Project = NewProject("Kran", "Kran", "Bagger")
        ' The action receives the wizard's parameters step, so it is cast to the Word control
        ' before the right-column option is set.
        Dim run As Wizard = New Wizard(WordDocument.PublisherFactory.FactoryId, _
            Sub(parametersStep As PublishStepBase) DirectCast(parametersStep, WordDocument.ParametersControl).CLayoutPicturesInRightColumn.Checked = True).Run(project)

        Assert.True(run.Form.WasPublishingSuccessfullyFinished)
        ' The dump's CR LF endings are normalized to LF before the comparison. The trailing empty
        ' string stands for the final line break.
        Assert.Equal(String.Join(vbLf, New String() { _
            "Dokument", _
            "[Überschrift 1] Kran", _
            "[Standard] Ein Modell.", _
            "Tabelle mit 2 Spalten:", _
            "  Zeile 1, Spalte 1: [Überschrift 2] Kran", _
            "  Zeile 1, Spalte 2: [Standard] ", _
            "  Zeile 2, Spalte 1: [Standard] Text 1.", _
            "  Zeile 2, Spalte 2: [Standard] <Bild 400 x 200>", _
            "  Zeile 3, Spalte 1: [Standard] Text 2.", _
            "  Zeile 3, Spalte 2: [Standard] <Bild 400 x 200>", _
            "  Zeile 4, Spalte 1: [Überschrift 2] Bagger", _
            "  Zeile 4, Spalte 2: [Standard] ", _
            "  Zeile 5, Spalte 1: [Standard] Text 3.", _
            "  Zeile 5, Spalte 2: [Standard] <Bild 400 x 200>", ""}), _
            File.ReadAllText(Path.Combine(Path.GetTempPath, "word-stand-in.txt")).Replace(vbCrLf, vbLf))
    End Sub

    <Fact>
    Public Sub PublishingToPowerPointMakesATitleSlideAndASlidePerImage()
        ' The first title ends in a dot and the second is empty, which exercises the dot removal
        ' and the fallback to the project title.
        Dim project As Project = NewProject("Erstes.", "")
        ' Clears the "Text 2." that NewProject gave the second image.
        project.ImageSources.GetSortedImages(False)(1).Image.Description = ""
        Dim run As Wizard = New Wizard(PowerPointPresentation.PublisherFactory.FactoryId, _
            Sub(parametersStep As PublishStepBase) DirectCast(parametersStep, PowerPointPresentation.ParametersControl).CLayout.SelectedIndex = _
                PowerPointPresentation.Layouts.WithTitleDescriptionLeftImageRight).Run(project)

        Assert.True(run.Form.WasPublishingSuccessfullyFinished)
        ' Dots are removed, the second image takes the project title and, having no description, the whole slide.
        Assert.Equal(String.Join(vbLf, New String() { _
            "Präsentation", _
            "Folie 1 (Layout 1):", _
            "  Titel (648 x 90): Kran", _
            "  Untertitel (504 x 120): Ein Modell", _
            "Folie 2 (Layout 13):", _
            "  Titel (648 x 90): Erstes", _
            "  links (318 x 390): Text 1", _
            "  rechts (318 x 159): <Bild 400 x 200>", _
            "Folie 3 (Layout 16):", _
            "  Titel (648 x 90): Kran", _
            "  Inhalt (648 x 324): <Bild 400 x 200>", ""}), _
            File.ReadAllText(Path.Combine(Path.GetTempPath, "powerpoint-stand-in.txt")).Replace(vbCrLf, vbLf))
    End Sub

    <Fact>
    Public Sub APowerPointLayoutChosenInTheBoxIsUsedAndComesBack()
        Dim project As Project = NewProject("Kran", "Bagger")
        Dim run As Wizard = New Wizard(PowerPointPresentation.PublisherFactory.FactoryId, _
            Sub(parametersStep As PublishStepBase)
                Dim layout As ComboBox = DirectCast(parametersStep, PowerPointPresentation.ParametersControl).CLayout
                ' The box gets the focus before its selection changes, as it would when a user
                ' picks an entry.
                layout.Focus()
                layout.SelectedIndex = PowerPointPresentation.Layouts.WithTitleDescriptionTopImageBottom
            End Sub).Run(project)
        Assert.True(run.Form.WasPublishingSuccessfullyFinished)
        Dim slides As String = File.ReadAllText(Path.Combine(Path.GetTempPath, "powerpoint-stand-in.txt"))
        ' Both image slides use layout 20, the one for the chosen entry.
        Assert.Contains("Folie 2 (Layout 20):", slides)
        Assert.Contains("Folie 3 (Layout 20):", slides)
        ' Record stores the run's settings in the project, where the next wizard reads them.
        run.Record(project)

        ' -1 shows whether the action ran at all. Any value read from the box replaces it.
        Dim shown As Integer = -1
        Call New Wizard(PowerPointPresentation.PublisherFactory.FactoryId, _
            Sub(parametersStep As PublishStepBase) shown = DirectCast(parametersStep, PowerPointPresentation.ParametersControl).CLayout.SelectedIndex).Run(project)
        Assert.Equal(CInt(PowerPointPresentation.Layouts.WithTitleDescriptionTopImageBottom), shown)
    End Sub

End Class
