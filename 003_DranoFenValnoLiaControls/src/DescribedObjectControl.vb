' A user control that binds the title, description, constructor, photographer and publishing-limit
' fields of a described object to its editor controls, through property recorders built with the
' current command history. Target and history are set together through Use, or one at a time
' through Commands and Target. Each change releases all existing recorders before new ones are
' built. The title font follows a shared setting, and focus entering or leaving the description
' box is raised as control events.
Imports DranoFen.ValnoLia.ObjectModel


Public Class DescribedObjectControl
	Public Event DescriptionEntered As EventHandler

	Protected Sub OnDescriptionEntered()
		RaiseEvent DescriptionEntered(Me, EventArgs.Empty)
	End Sub
	Public Event DescriptionLeaved As EventHandler

	Protected Sub OnDescriptionLeaved()
		RaiseEvent DescriptionLeaved(Me, EventArgs.Empty)
	End Sub
	''' <summary>
	''' Re-applies the shared title font to CTitle whenever the bold-titles setting changes.
	''' </summary>
	Private Sub BoldTitlesChangedHandler(ByVal sender As Object, ByVal e As EventArgs)
		TitleFontSetting.Instance.CheckFont(CTitle)
	End Sub
	Sub New()
		' Dieser Aufruf ist für den Designer erforderlich.
		InitializeComponent()

		' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
		AddHandler TitleFontSetting.Instance.BoldTitlesChanged, AddressOf Me.BoldTitlesChangedHandler
		' The handler only runs on later changes, so the current setting is applied once here.
		TitleFontSetting.Instance.CheckFont(CTitle)
	End Sub
	Private myCommands As CommandHistory
	Private myTarget As DescribedObject
	''' <summary>
	''' Holds every recorder built by CreateBindings so that ReleaseBindings can release them all;
	''' it is empty while no target is set.
	''' </summary>
	Private myRecorders As New List(Of IPropertyRecorderCommon)
	Private Sub ReleaseBindings()
		For Each recorder As IPropertyRecorderCommon In myRecorders
			recorder.ReleaseBindings()
		Next recorder
		myRecorders.Clear()
	End Sub
	Private Sub CreateBindings()
		' With no target nothing is bound; otherwise ten recorders are added: title, description,
		' two for the constructor, two for the photographer and four for the limits.
		If Not (myTarget Is Nothing) Then
			myRecorders.Add(New StringPropertyRecorder(myCommands, CTitle, myTarget, "Title"))
			myRecorders.Add(New StringPropertyRecorder(myCommands, CDescription, myTarget, "Description"))

			myRecorders.Add(New StringPropertyRecorder(myCommands, CAuthoringConstructorName, myTarget.Constructor, "Name"))
			myRecorders.Add(New BooleanPropertyRecorder(myCommands, CAuthoringConstructorUseDefault, myTarget.Constructor, "UseDefault"))

			myRecorders.Add(New StringPropertyRecorder(myCommands, CAuthoringPhotographerName, myTarget.Photographer, "Name"))
			myRecorders.Add(New BooleanPropertyRecorder(myCommands, CAuthoringPhotographerUseDefault, myTarget.Photographer, "UseDefault"))

			myRecorders.Add(New IntegerPropertyRecorder(myCommands, CLimitsMaxWidth, myTarget.Limits, "MaxPublishedWidth"))
			myRecorders.Add(New IntegerPropertyRecorder(myCommands, CLimitsMaxHeight, myTarget.Limits, "MaxPublishedHeight"))
			myRecorders.Add(New IntegerPropertyRecorder(myCommands, CLimitsMaxSizeInKB, myTarget.Limits, "MaxPublishedSizeInKB"))
			myRecorders.Add(New BooleanPropertyRecorder(myCommands, CLimitsUseDefault, myTarget.Limits, "UseDefault"))

		End If
	End Sub
	''' <summary>
	''' Releases the recorders of the previous object and builds them for this target and history.
	''' </summary>
	Public Sub Use(ByVal target As DescribedObject, ByVal commands As CommandHistory)
		If target Is Nothing Then
			Throw New ArgumentNullException("target")
		End If
		If commands Is Nothing Then
			Throw New ArgumentNullException("commands")
		End If
		' Releases the old recorders before the fields change, so no recorder stays bound to the
		' previous object.
		ReleaseBindings()
		myTarget = target
		myCommands = commands
		CreateBindings()
	End Sub
	Public Property Commands() As CommandHistory
		Get
			Return myCommands
		End Get
		Set(ByVal value As CommandHistory)
			' Assigning the same history does nothing, so the bindings are not rebuilt.
			If value Is myCommands Then
				Return
			End If
			ReleaseBindings()
			myCommands = value
			' A new history replaces the target with its Project, and Nothing leaves the control
			' unbound.
			If myCommands Is Nothing Then
				myTarget = Nothing
			Else
				myTarget = myCommands.Project
			End If
			CreateBindings()
		End Set
	End Property
	Public Property Target() As DescribedObject
		Get
			Return myTarget
		End Get
		Set(ByVal value As DescribedObject)
			' Assigning the same object does nothing; assigning Nothing leaves the control
			' unbound.
			If value Is myTarget Then
				Return
			End If
			ReleaseBindings()
			myTarget = value
			CreateBindings()
		End Set
	End Property
	Public Sub FocusTitle()
		CTitle.Focus()
	End Sub
	Public Sub FocusDescription()
		CDescription.Focus()
	End Sub

	''' <summary>
	''' Focus entering or leaving the description box is passed on through DescriptionEntered and
	''' DescriptionLeaved.
	''' </summary>
	Private Sub CDescription_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles CDescription.Enter
		OnDescriptionEntered()
	End Sub

	Private Sub CDescription_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles CDescription.Leave
		OnDescriptionLeaved()
	End Sub
End Class
