' Holds one process-wide flag for bold titles and applies it to a TextBox font on request. The
' private constructor and shared Instance mean every caller reads and changes the same object.
Imports System.Drawing

Public Class TitleFontSetting

#Region "Eigenschaft(en) BoldTitles"
    ''' <summary>
    ''' If true, then titles are displayed in bold
    ''' </summary>
    Private myBoldTitles As Boolean = True

    Public Event BoldTitlesChanged As EventHandler

    Protected Sub OnBoldTitlesChanged()
        RaiseEvent BoldTitlesChanged(Me, EventArgs.Empty)
    End Sub

    Public Property BoldTitles() As Boolean
        Get
            Return myBoldTitles
        End Get
        Set(ByVal Value As Boolean)
            ' Setting an equal value does nothing, so the event is raised only on a real change.
            If Value <> myBoldTitles Then
                myBoldTitles = Value
                OnBoldTitlesChanged()
            End If
        End Set
    End Property
#End Region
    Public Sub CheckFont(ctrl As TextBox)
        ' A new Font is built only when the boldness differs. The new style replaces the whole
        ' style, so italic or underline is dropped.
        If ctrl.Font.Bold <> BoldTitles Then
            If BoldTitles Then
                ctrl.Font = New Font(ctrl.Font, FontStyle.Bold)
            Else
                ctrl.Font = New Font(ctrl.Font, FontStyle.Regular)
            End If
        End If
    End Sub

    Private Sub New()
    End Sub
    Private Shared myInstance As New TitleFontSetting()
    Public Shared ReadOnly Property Instance() As TitleFontSetting
        Get
            Return myInstance
        End Get
    End Property
End Class
