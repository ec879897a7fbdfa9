' Runs Word's spelling and grammar dialog over a text by driving a late-bound Word instance
' through COM. Open starts Word once, records its window state and top position, and adds one
' scratch document. CheckSpelling calls Open itself, writes the text into that document, shows the
' dialog and reads the result back. HideWord runs around the dialog. Dispose restores the recorded
' window settings, quits Word and releases both COM objects.
Imports System.Runtime.InteropServices

Public Class MicrosoftWordSpellchecker
    Implements ISpellchecker

    Private Const wdWindowStateNormal As Integer = 0
    Private Const wdDialogToolsSpellingAndGrammar As Integer = 828

    Private myWord As Object
    Private myDocument As Object
    ''' <summary>
    ''' Window state and top position of Word as found at creation, before HideWord changes them;
    ''' Dispose writes them back.
    ''' </summary>
    Private oldWindowState As Integer
    Private myOpenErrorMessage As String = String.Empty
    Private oldTop As Integer

    Private disposedValue As Boolean

    ''' <summary>
    ''' The document is released before Word quits; disposedValue is set even when disposing is
    ''' False, so any later call does nothing.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If myDocument IsNot Nothing Then
                    If Marshal.IsComObject(myDocument) Then Marshal.FinalReleaseComObject(myDocument)
                    myDocument = Nothing
                End If
                If myWord IsNot Nothing Then
                    myWord.Top = oldTop
                    myWord.WindowState = oldWindowState
                    ' False makes Word quit without saving the scratch document.
                    myWord.Quit(False)
                    If Marshal.IsComObject(myWord) Then Marshal.FinalReleaseComObject(myWord)
                    myWord = Nothing
                End If
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Puts Word in normal window state at a top of -3000, keeps it visible and activates it, then
    ''' reactivates the scratch document if one exists.
    ''' </summary>
    Private Sub HideWord()
        myWord.WindowState = wdWindowStateNormal
        myWord.Top = -3000
        myWord.Visible = True
        Try
            myWord.Activate()
        Catch ex As COMException
            ' On a COM error, waits four seconds and retries once. A second failure is caught by
            ' Open and reported as an open error, but propagates out of CheckSpelling.
            System.Threading.Thread.Sleep(4000)
            myWord.Activate()
        End Try
        If myDocument IsNot Nothing Then
            myDocument.Activate()
        End If
    End Sub

    Public Function Open() As Boolean Implements ISpellchecker.Open
        ' Word is started once per instance and reused, so CheckSpelling works without calling
        ' Open first. Until its scratch document exists, each call tries again.
        If myDocument Is Nothing Then
            Try
                If myWord Is Nothing Then
                    myWord = CreateObject("Word.Application")
                    oldWindowState = CInt(myWord.WindowState)
                    oldTop = CInt(myWord.Top)
                End If
                HideWord()
                ' If this fails, myWord stays set, so the next Open reuses the running Word and
                ' only retries the document.
                myDocument = myWord.Documents.Add()
                myOpenErrorMessage = String.Empty
                Return True
            Catch ex As Exception
                myOpenErrorMessage = "Microsoft Word konnte nicht gestartet werden. Für die Rechtschreib- und Grammatikprüfung muss Microsoft Word 97 oder höher installiert sein. " & ex.Message
                Return False
            End Try
        Else
            myOpenErrorMessage = String.Empty
            Return True
        End If
    End Function

    Public ReadOnly Property OpenErrorMessage() As String Implements ISpellchecker.OpenErrorMessage
        Get
            Return myOpenErrorMessage
        End Get
    End Property

    Public Function CheckSpelling(ByVal text As String, ByRef correctedText As String) As ISpellchecker.CheckResult Implements ISpellchecker.CheckSpelling
        If Open() Then
            Dim lastIndex As Integer
            Dim rangeText As String

            ' Replaces the whole document content with the text and selects it, so the dialog
            ' checks exactly that text.
            myDocument.Range.Text = text
            myDocument.Range.Select()
            HideWord()
            ' Show returns 0 when the dialog is cancelled; correctedText is then left unchanged.
            If myWord.Dialogs.Item(wdDialogToolsSpellingAndGrammar).Show = 0 Then
                HideWord()
                Return ISpellchecker.CheckResult.Aborted
            End If
            HideWord()
            rangeText = CStr(myDocument.Range.Text)
            ' Trailing control characters are trimmed. For example, "Hello world" plus vbCr has 12
            ' characters, so lastIndex goes from 11 to 10 and 11 characters are kept. Line breaks
            ' at the end of the input are trimmed too, so such input yields Corrected.
            lastIndex = rangeText.Length - 1
            While lastIndex >= 0 AndAlso Char.IsControl(rangeText(lastIndex))
                lastIndex -= 1
            End While
            ' Converting each bare carriage return to CRLF lets unchanged multi-line input that
            ' uses CRLF compare equal.
            correctedText = rangeText.Substring(0, lastIndex + 1).Replace(vbCr, vbCrLf)
            If text = correctedText Then
                Return ISpellchecker.CheckResult.Correct
            End If
            Return ISpellchecker.CheckResult.Corrected
        End If
        ' Without Word nothing was checked, and correctedText stays untouched.
        Return ISpellchecker.CheckResult.Aborted
    End Function

    Public Sub Close()
        Dispose()
    End Sub
End Class
