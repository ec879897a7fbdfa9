Imports DranoFen.ValnoLia.Publishing

''' <summary>
''' Goes through the publish wizard as a user would: picks a publisher, lets the test fill the
''' parameters step, goes forward and finishes. Message boxes are closed (answered with No) and
''' their captions recorded.
''' </summary>
Public Class Wizard

    Public ReadOnly Form As New PublishForm
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly myFactoryId As Guid
    Private ReadOnly myFill As Action(Of PublishStepBase)
    Private myFilled As Boolean

    Public Sub New(ByVal factoryId As Guid, ByVal fill As Action(Of PublishStepBase))
        myFactoryId = factoryId
        myFill = fill
    End Sub

    ''' <summary>
    ''' Starts the wizard on the project and returns once it is closed.
    ''' </summary>
    Public Function Run(ByVal project As ObjectModel.Project, Optional ByVal parent As IWin32Window = Nothing) As Wizard
        Using timer As New Windows.Forms.Timer
            timer.Interval = 50
            AddHandler timer.Tick, Sub() Tick(timer)
            timer.Start()
            Form.StartWizard(project, parent)
        End Using
        Return Me
    End Function

    ''' <summary>
    ''' Also used while a dialog of the program is open: closes the message boxes on top of it.
    ''' </summary>
    Public Shared Function CloseMessageBoxes(ByVal keep As Form, ByVal record As List(Of String)) As Boolean
        For Each open As Form In Application.OpenForms.Cast(Of Form).ToList
            If open IsNot keep AndAlso open.Modal AndAlso open.Visible AndAlso open.GetType.Assembly Is GetType(Form).Assembly Then
                record.Add(open.Text)
                open.Close()
                Return True
            End If
        Next
        Return False
    End Function

    Private Sub Tick(ByVal timer As Windows.Forms.Timer)
        If CloseMessageBoxes(Form, Messages) OrElse Not Form.Visible Then
            Return
        End If
        Dim current As PublishStepBase = Form.CWizardPanel.Controls.Cast(Of PublishStepBase).FirstOrDefault(Function(s) s.Visible)
        If TypeOf current Is PublishStepWelcome Then
            DirectCast(current, PublishStepWelcome).CPublishers.SelectedIndex = PublisherDirectory.Instance.IndexOfId(myFactoryId)
            Form.CForward.PerformClick()
        ElseIf TypeOf current Is PublishStepParameters Then
            If Not myFilled Then
                myFilled = True
                myFill(DirectCast(current.Controls(0), PublishStepBase))
            ElseIf Form.CForward.Enabled Then
                Form.CForward.PerformClick()
            End If
        ElseIf TypeOf current Is PublishStepReady Then
            Form.CForward.PerformClick()
        ElseIf TypeOf current Is PublishStepPublish AndAlso Form.CFinish.Enabled Then
            timer.Stop()
            Form.CFinish.PerformClick()
        End If
    End Sub

End Class
