Imports System.Reflection
Imports System.Threading

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives Windows Forms from the tests: pumps messages and raises a control's protected events.
''' </summary>
Public Module Ui

    Public Sub PumpUntil(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 30)
        Dim deadline As Date = Now.AddSeconds(seconds)
        While Not condition()
            If Now > deadline Then
                Throw New TimeoutException("The condition was not met in time.")
            End If
            Application.DoEvents()
            ' A message loop raises Idle when it runs dry; DoEvents does not.
            Application.RaiseIdle(EventArgs.Empty)
            Thread.Sleep(10)
        End While
    End Sub

    Public Sub Pump(ByVal milliseconds As Integer)
        Dim deadline As Date = Now.AddMilliseconds(milliseconds)
        PumpUntil(Function() Now > deadline)
    End Sub

    ''' <summary>
    ''' Calls a protected On... method, as Windows Forms does for a real mouse or key event.
    ''' </summary>
    Public Sub Raise(ByVal target As Control, ByVal method As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, New Object() {e})
    End Sub

    Public Function Mouse(ByVal x As Integer, ByVal y As Integer) As MouseEventArgs
        Return New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)
    End Function

    ''' <summary>
    ''' Closes the message box on top, as No or Cancel would, and records its caption.
    ''' </summary>
    Public Function CloseMessageBox(ByVal record As List(Of String)) As Boolean
        For Each open As Form In Application.OpenForms.Cast(Of Form).ToList
            ' Mono's message box is a modal form of the Windows Forms library itself.
            If open.Modal AndAlso open.Visible AndAlso open.GetType.Assembly Is GetType(Form).Assembly Then
                record.Add(open.Text)
                open.Close()
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Runs an action and closes every message box it shows; returns their captions.
    ''' </summary>
    Public Function ClosingMessageBoxes(ByVal action As Action) As List(Of String)
        Dim captions As New List(Of String)
        Using timer As New Windows.Forms.Timer
            timer.Interval = 50
            AddHandler timer.Tick, Sub() CloseMessageBox(captions)
            timer.Start()
            action()
        End Using
        Return captions
    End Function

    Public Iterator Function FindAll(Of T As Control)(ByVal parent As Control) As IEnumerable(Of T)
        For Each child As Control In parent.Controls
            If TypeOf child Is T Then
                Yield DirectCast(child, T)
            End If
            For Each found As T In FindAll(Of T)(child)
                Yield found
            Next
        Next
    End Function

    ''' <summary>
    ''' Runs action on the first open form of type T once it is shown, from a timer that ticks inside
    ''' its modal loop.
    ''' </summary>
    Public Function WhenShown(Of T As Form)(ByVal action As Action(Of T)) As Windows.Forms.Timer
        Dim timer As New Windows.Forms.Timer
        timer.Interval = 100
        AddHandler timer.Tick, _
            Sub()
                For Each open As Form In Application.OpenForms
                    If TypeOf open Is T AndAlso open.Visible Then
                        timer.Stop()
                        action(DirectCast(open, T))
                        Return
                    End If
                Next
            End Sub
        timer.Start()
        Return timer
    End Function

End Module
