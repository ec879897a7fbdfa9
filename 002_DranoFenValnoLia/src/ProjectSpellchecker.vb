Imports DranoFen.ValnoLia.ObjectModel
Imports DranoFen.ValnoLia.ObjectModel.Commands
Imports DranoFen.ValnoLia.Spellchecking

''' <summary>
'''A <see cref="ProjectSpellchecker" /> checks the current project
'''for spelling errors using a <see cref="ISpellchecker" />.
'''</summary>
'''<threadsafety instance="true"></threadsafety>
Public Class ProjectSpellchecker

	''' <summary>
	'''Creates a new <see cref="ProjectSpellchecker" />.
	'''</summary>
	'''<param name="checker">Der <see cref="ISpellchecker" />.</param>
	'''<param name="commands"> 
	'''The <see cref="CommandHistory" /> itemized
	'''change operations will be added to.
	'''</param>
	'''<exception cref="ArgumentNullException">
	'''One of the parameters is a null reference.
	'''</exception>
	Public Sub New(
	  ByVal checker As ISpellchecker,
	  ByVal commands As CommandHistory)
		If checker Is Nothing Then
			Throw New ArgumentNullException("checker")
		End If

		If commands Is Nothing Then
			Throw New ArgumentNullException("commands")
		End If

		myChecker = checker
		myCommands = commands
	End Sub


	'''<summary>
	'''Gets or sets the parent form of the dialog.
	'''</summary>
	Public Property ParentForm() As System.Windows.Forms.Form
		Get
			Return myParentForm
		End Get
		Set(ByVal value As System.Windows.Forms.Form)
			myParentForm = value
		End Set
	End Property


	''' <summary>
	''' Queues corrections for one string property. Blank or whitespace-only text is skipped,
	''' and the text must not be Nothing.
	''' </summary>
	Private Sub CheckSpelling(
	ByVal spellCommand As ChainedCommand,
	ByVal uncorrectedText As String,
	ByVal target As Object,
	ByVal propertyName As String)
		Dim correctedText As String = String.Empty

		If myParentForm IsNot Nothing Then
			' Repaints pending areas of the parent form before each check.
			myParentForm.Update()
		End If

		If uncorrectedText.Trim.Length > 0 And Not isAborted Then
			Select Case myChecker.CheckSpelling(uncorrectedText, correctedText)
				Case ISpellchecker.CheckResult.Corrected
					' This only records the correction; the property changes when the chained
					' command executes.
					spellCommand.Subcommands.Add(New ChangePropertyCommand(Of String)(target, propertyName, correctedText))
				Case ISpellchecker.CheckResult.Correct
					' Nothing to do.
				Case ISpellchecker.CheckResult.Aborted
					' Later calls and both loops see this flag and check nothing more.
					isAborted = True
			End Select
		End If
	End Sub


	Private Sub CheckSpelling(
	ByVal spellCommand As ChainedCommand,
	ByVal target As DescribedObject)
		CheckSpelling(spellCommand, target.Title, target, "Title")
		CheckSpelling(spellCommand, target.Description, target, "Description")
	End Sub


	Public Function CheckSpelling() As Boolean
		' A single chained command lets all accepted corrections be undone in one step.
		Dim spellChangeCommand As New ChainedCommand("Rechtschreibprüfung")
		' Reset so that an abort from an earlier run does not stop this one.
		isAborted = False

		CheckSpelling(spellChangeCommand, myCommands.Project)

		For Each source As ImageSourceBase In myCommands.Project.ImageSources
			If isAborted Then Exit For
			Dim img As ImageInfo
			For Each img In source.GetAllImages
				If isAborted Then Exit For
				CheckSpelling(spellChangeCommand, img)
			Next
		Next

		' Keeps an empty command out of the history when nothing was corrected.
		If spellChangeCommand.Subcommands.Count > 0 Then
			myCommands.Execute(spellChangeCommand)
		End If

		' Corrections accepted before an abort are still applied; False only signals the
		' abort.
		Return Not isAborted
	End Function


	Private myChecker As ISpellchecker
	Private myCommands As CommandHistory
	Private myParentForm As System.Windows.Forms.Form
	Private isAborted As Boolean


End Class
