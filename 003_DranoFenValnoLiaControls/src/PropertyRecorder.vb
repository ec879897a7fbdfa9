Imports System.Reflection
Imports DranoFen.ValnoLia.ObjectModel
Imports DranoFen.ValnoLia.ObjectModel.Commands

''' <summary>Defines a class to manage properties of a variable type.</summary>
''' <remarks>This is used for managing e.g. <see cref="IntegerUpDown">IntegerUpDown</see> to 
''' project bindings.</remarks>
''' <typeparam name="PropertyType">The type of the property this manager handles.</typeparam>
''' <typeparam name="ControlType">The type of the control holding the property to record.</typeparam>
Public Class PropertyRecorder(Of PropertyType As IComparable, ControlType As Control)
    Implements IPropertyRecorderCommon

    'The history of all actions taken in respect to the property.
    Private myCommands As CommandHistory

    'The control holding the property to record.
    Private myControl As ControlType

    'The property of the control to manage.
    Private myControlProperty As PropertyInfo

    'The object whose property to set when the control property has been changed.
    Private myTarget As Object

    'The target object's property that represents the control's property to set if the value 
    'has been changed.
    Private myTargetProperty As PropertyInfo

    'The control's event to watch.
    Private myControlEventName As String

    'The target event to watch.
    Private myTargetEventName As String

    'The handler attached to the control event changing the target value as soon as the event
    'has been fired.
    Private myControlEventHandler As EventHandler

    'The handler attached to the target event changing the control value as soon as the event
    'has been fired.
    Private myTargetEventHandler As EventHandler

    ''' <summary>Used to compare the control's and the target's property values. If they differ
    ''' in value, <see cref="ChangePropertyCommand">ChangePropertyCommand(Of PropertyType)
    ''' </see> will be executed.</summary>
    ''' <param name="value1">The control's property value.</param>
    ''' <param name="value2">The target's property value.</param>
    ''' <returns>
    ''' <list type="bullet">
    ''' <item>Less than zero if value1 precedes value2 in the sort order</item>
    ''' <item>Zero if both values occupy the same position in the sort order</item>
    ''' <item>Greater than zero if value1 follows value2 in the sort order.</item>
    ''' </list>
    ''' </returns>
    Protected Overridable Function Compare(ByVal value1 As IComparable, ByVal value2 As IComparable) As Integer
        ' value1 is dereferenced, so a Nothing control value throws NullReferenceException when
        ' PropertyType is a reference type.
        Return value1.CompareTo(value2)
    End Function

    ''' <summary>Actually sets the value of the target's property to the value of the control's
    ''' property.</summary>
    ''' <param name="sender">The object that raises the event.</param>
    ''' <param name="e">The empty EventArgs object.</param>
    Private Sub ControlValueChangedHandler(ByVal sender As Object, ByVal e As EventArgs)
        Dim targetValue As PropertyType = TargetPropertyValue
        Dim controlValue As PropertyType = ControlPropertyValue
        ' Writing only on a difference breaks the feedback loop. The command sets the target, the
        ' target raises its Changed event, and TargetValueChangedHandler then finds both values
        ' equal and does not write back.
        If Compare(controlValue, targetValue) <> 0 Then
            Dim setControlValue As New ChangePropertyCommand(Of PropertyType)( _
             myTarget, myTargetProperty.Name, controlValue)
            ' Without a history the change is applied directly and cannot be undone.
            If myCommands Is Nothing Then
                setControlValue.Execute()
            Else
                myCommands.Execute(setControlValue)
            End If
        End If
    End Sub

    ''' <summary>Actually sets the value of the control's property to the value of the target's
    ''' property.</summary>
    ''' <param name="sender">The object that raises the event.</param>
    ''' <param name="e">The empty EventArgs object.</param>
    Private Sub TargetValueChangedHandler(ByVal sender As Object, ByVal e As EventArgs)
        Dim controlValue As PropertyType = ControlPropertyValue
        Dim targetValue As PropertyType = TargetPropertyValue
        ' The same guard keeps a target change, for example from an undo, from echoing back
        ' through the control event as a new command.
        If Compare(controlValue, targetValue) <> 0 Then
            ControlPropertyValue = targetValue
        End If
    End Sub

    ''' <summary>Gets or sets the control's property value.</summary>
    Private Property ControlPropertyValue() As PropertyType
        Get
            ' The overridable converters let the control property's type differ from PropertyType.
            ' NumericUpDown.Value, for example, is a Decimal.
            Return ToPropertyValue(myControlProperty.GetValue(myControl, Nothing))
        End Get
        Set(ByVal value As PropertyType)
            myControlProperty.SetValue(myControl, ToControlValue(value), Nothing)
        End Set
    End Property

    ''' <summary>Gets or sets the target's property value.</summary>
    Private Property TargetPropertyValue() As PropertyType
        Get
            ' The boxed target value must be convertible to PropertyType, or CType throws
            ' InvalidCastException.
            Return CType(myTargetProperty.GetValue(myTarget, Nothing), PropertyType)
        End Get
        Set(ByVal value As PropertyType)
            myTargetProperty.SetValue(myTarget, value, Nothing)
        End Set
    End Property

    ''' <summary>Used to convert a control's property value to the property's data type.</summary>
    ''' <param name="value">The value of a control's property.</param>
    ''' <returns>The property value converted to <see cref="PropertyType">PropertyType</see>.
    ''' </returns>
    Protected Overridable Function ToPropertyValue(ByVal value As Object) As PropertyType
        Return CType(value, PropertyType)
    End Function

    ''' <summary>Used to convert a <see cref="PropertyType">PropertyType</see> to the control
    ''' property's data type.</summary>
    ''' <param name="value">The value of a <see cref="PropertyType">PropertyType</see> object.
    ''' </param>
    ''' <returns>The control's property value.</returns>
    Protected Overridable Function ToControlValue(ByVal value As Object) As Object
        Return value
    End Function

    ''' <summary>Initializes a new instance of the <see cref="PropertyRecorder">PropertyRecorder
    ''' </see> class.</summary>
    ''' <param name="commands">The command history.</param>
    ''' <param name="control">The control containing the property to record.</param>
    ''' <param name="watchedEventName">The name of the control's event to watch. Typically, this
    ''' is e.g. "ValueChanged".</param>
    ''' <param name="controlPropertyName">The name of the property to manage.</param>
    ''' <param name="target">The object containing the property to bind.</param>
    ''' <param name="targetPropertyName">The name of the property to change along with the 
    ''' control's property and that raises the PropertyNameChanged event.</param>
    ''' <exception cref="ArgumentNullException"><paramref name="control">Control</paramref>,
    ''' <paramref name="target">Target</paramref> or one of the names is a null reference
    ''' or empty.</exception>
    Public Sub New(ByVal commands As CommandHistory,
                   ByVal control As ControlType, ByVal watchedEventName As String,
                   ByVal controlPropertyName As String,
                   ByVal target As Object, ByVal targetPropertyName As String)

        If control Is Nothing Then Throw New ArgumentNullException("control")
        If String.IsNullOrEmpty(watchedEventName) Then Throw New ArgumentNullException("watchedEventName")
        If String.IsNullOrEmpty(controlPropertyName) Then Throw New ArgumentNullException("controlPropertyName")
        If target Is Nothing Then Throw New ArgumentNullException("target")
        If String.IsNullOrEmpty(targetPropertyName) Then Throw New ArgumentNullException("targetPropertyName")

        myCommands = commands

        myControl = control
        ' Names are checked only for null or empty. An unknown property or event name yields
        ' Nothing from reflection and surfaces as NullReferenceException later in this
        ' constructor.
        myControlProperty = myControl.GetType.GetProperty(controlPropertyName)

        myTarget = target
        myTargetProperty = myTarget.GetType.GetProperty(targetPropertyName)

        myControlEventName = watchedEventName
        ' The target must expose an event named after the property plus "Changed", e.g. "Width"
        ' gives "WidthChanged".
        myTargetEventName = targetPropertyName & "Changed"

        ' The delegates are kept so that ReleaseBindings removes exactly the instances added here.
        myControlEventHandler = AddressOf ControlValueChangedHandler
        myTargetEventHandler = AddressOf TargetValueChangedHandler

        ' The events are attached through reflection because their names are known only at run
        ' time. Both events must accept an EventHandler delegate.
        myControl.GetType.GetEvent(watchedEventName).GetAddMethod.Invoke(myControl, New Object() {myControlEventHandler})
        myTarget.GetType.GetEvent(myTargetEventName).GetAddMethod.Invoke(myTarget, New Object() {myTargetEventHandler})

        'Initialize control value with target value
        ControlPropertyValue = TargetPropertyValue
    End Sub

    ''' <summary>Removes the handlers used to manage the properties from the control's and target's
    ''' events.</summary>
    Public Sub ReleaseBindings() Implements IPropertyRecorderCommon.ReleaseBindings
        ' Until this is called, the target's event holds a delegate to this recorder, and the
        ' recorder references the control, which keeps both reachable from the target.
        myControl.GetType.GetEvent(myControlEventName).GetRemoveMethod.Invoke(myControl, New Object() {myControlEventHandler})
        myTarget.GetType.GetEvent(myTargetEventName).GetRemoveMethod.Invoke(myTarget, New Object() {myTargetEventHandler})
    End Sub
End Class
