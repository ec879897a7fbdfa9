''' <summary>A less complicated usage of the NumericUpDown Control.</summary>
Public Class IntegerUpDown
    Inherits NumericUpDown
    ''' <summary>Gets raised when the value is changed.</summary>
    Public Event IntegerValueChanged As EventHandler

    ''' <summary>Gets or sets the value.</summary>
    Public Shadows Property IntegerValue() As Integer
        Get
            ' Convert.ToInt32 rounds a Decimal to the nearest even integer, so 2.5 gives 2 and 3.5
            ' gives 4.
            Return Convert.ToInt32(Value)
        End Get
        Set(ByVal value As Integer)
            ' NumericUpDown throws ArgumentOutOfRangeException if the value lies outside
            ' Minimum..Maximum.
            Me.Value = value
        End Set
    End Property

    ''' <summary>Raises the event <see cref="IntegerValueChanged">
    ''' IntegerValueChangedEventArgs</see>.</summary>
    ''' <remarks>This method is necessary to avoid passing
    ''' <see cref="NumericUpDown.ValueChanged">ValueChanged</see> event args
    ''' where <see cref="IntegerValueChanged">IntegerValueChanged</see>
    ''' expects an <see cref="EventArgs">EventArgs</see> object.</remarks>
    Protected Sub OnIntegerValueChanged()
        RaiseEvent IntegerValueChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>Ends the control's own change of the text.</summary>
    ''' <remarks>Mono leaves ChangingText set when the text written is the one already shown, and then
    ''' takes the user's next change for its own, so a number typed in was never read.</remarks>
    Protected Overrides Sub UpdateEditText()
        MyBase.UpdateEditText()
        ChangingText = False
    End Sub

#Region "Event handlers"

    ''' <summary>Raises <see cref="IntegerValueChanged">IntegerValueChangedEventArgs</see>.</summary>
    ''' <param name="sender">The object that sends the event.</param>
    ''' <param name="e">An empty <see cref="EventArgs">EventArgs</see> object.</param>
    ''' <remarks>Raises <see cref="IntegerValueChanged">IntegerValueChanged</see> since that event
    ''' requires a <see cref="EventArgs">EventArgs</see> object.</remarks>
    Private Sub IntegerUpDown_ValueChanged(sender As Object, e As EventArgs) Handles Me.ValueChanged
        ' This fires for every change, including values set in code through IntegerValue.
        OnIntegerValueChanged()
    End Sub

#End Region
End Class
