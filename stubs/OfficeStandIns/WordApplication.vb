' Stand-in for Microsoft Word, which this machine lacks: a plain class that CreateObject("Word.Application")
' finds by its ProgId. It keeps the paragraphs, table cells and pictures that the program puts in, with
' only the members the program calls, and writes them after each change to word-stand-in.txt in the
' temporary folder. It is not Word.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

<ComVisible(True), ProgId("Word.Application")>
Public Class WordApplication

    Public Shared ReadOnly Property OutputFileName() As String
        Get
            Return Path.Combine(Path.GetTempPath(), "word-stand-in.txt")
        End Get
    End Property

    Private ReadOnly myDocuments As New WordDocuments(Me)

    Public Property Visible As Boolean
    Public Property WindowState As Integer
    Public Property Top As Integer

    Public ReadOnly Property Documents() As WordDocuments
        Get
            Return myDocuments
        End Get
    End Property

    Public ReadOnly Property ActiveDocument() As WordDocument
        Get
            Return myDocuments.Items.Last
        End Get
    End Property

    Public ReadOnly Property Selection() As WordSelection
        Get
            Return ActiveDocument.Selection
        End Get
    End Property

    Public ReadOnly Property Dialogs() As WordDialogs
        Get
            Return New WordDialogs(Me)
        End Get
    End Property

    Public Sub Activate()
    End Sub

    Public Sub Quit(Optional ByVal SaveChanges As Object = Nothing)
        myDocuments.Items.Clear()
    End Sub

    ''' <summary>
    ''' Writes every document as plain text: paragraphs with their style, tables row by row.
    ''' </summary>
    Friend Sub WriteOut()
        Dim text As New StringBuilder
        For Each document As WordDocument In myDocuments.Items
            document.Describe(text)
        Next
        File.WriteAllText(OutputFileName, text.ToString)
    End Sub

End Class

Public Class WordDocuments

    Private ReadOnly myApplication As WordApplication
    Friend ReadOnly Items As New List(Of WordDocument)

    Friend Sub New(ByVal application As WordApplication)
        myApplication = application
    End Sub

    Public Function Add(Optional ByVal Template As Object = Nothing) As WordDocument
        Dim document As New WordDocument(myApplication, If(Template Is Nothing, String.Empty, CStr(Template)))
        Items.Add(document)
        myApplication.WriteOut()
        Return document
    End Function

End Class

''' <summary>
''' A paragraph of the document body, or one cell of a table: a style and its parts, text or pictures.
''' </summary>
Public Class WordBlock
    Public Style As String = "Standard"
    Public ReadOnly Parts As New List(Of String)

    Public Overrides Function ToString() As String
        Return "[" & Style & "] " & String.Join("", Parts)
    End Function
End Class

Public Class WordTable
    Public Columns As Integer
    Public ReadOnly Cells As New List(Of WordBlock)
End Class

Public Class WordDocument

    Private ReadOnly myApplication As WordApplication
    Private ReadOnly myTemplate As String
    ''' <summary>
    ''' The body in order: each item is a paragraph (WordBlock) or a table (WordTable).
    ''' </summary>
    Friend ReadOnly Body As New List(Of Object)
    Private ReadOnly mySelection As WordSelection

    Friend Sub New(ByVal application As WordApplication, ByVal template As String)
        myApplication = application
        myTemplate = template
        Body.Add(New WordBlock)
        mySelection = New WordSelection(Me)
    End Sub

    Friend ReadOnly Property Selection() As WordSelection
        Get
            Return mySelection
        End Get
    End Property

    Public ReadOnly Property Range() As WordRange
        Get
            Return New WordRange(Me)
        End Get
    End Property

    Public Sub Activate()
    End Sub

    Friend Sub Changed()
        myApplication.WriteOut()
    End Sub

    ''' <summary>
    ''' The text of the body paragraphs, each ended by a paragraph mark (vbCr), as Word gives it.
    ''' </summary>
    Friend Property Text() As String
        Get
            Dim result As New StringBuilder
            For Each block As WordBlock In Body.OfType(Of WordBlock)
                result.Append(String.Join("", block.Parts)).Append(vbCr)
            Next
            Return result.ToString
        End Get
        Set(ByVal value As String)
            Body.Clear()
            For Each line As String In value.Replace(vbCrLf, vbCr).Replace(vbLf, vbCr).Split(vbCr(0))
                Dim block As New WordBlock
                block.Parts.Add(line)
                Body.Add(block)
            Next
            mySelection.HomeKey()
            Changed()
        End Set
    End Property

    Friend Sub Describe(ByVal text As StringBuilder)
        text.AppendLine("Dokument" & If(myTemplate.Length = 0, "", " (Vorlage " & myTemplate & ")"))
        For Each item As Object In Body
            If TypeOf item Is WordTable Then
                Dim table As WordTable = DirectCast(item, WordTable)
                text.AppendLine("Tabelle mit " & table.Columns & " Spalten:")
                For index As Integer = 0 To table.Cells.Count - 1
                    text.AppendLine(String.Format("  Zeile {0}, Spalte {1}: {2}", index \ table.Columns + 1, index Mod table.Columns + 1, table.Cells(index)))
                Next
            ElseIf DirectCast(item, WordBlock).Parts.Count > 0 Then
                text.AppendLine(item.ToString)
            End If
        Next
    End Sub

End Class

''' <summary>
''' The insertion point: the last body paragraph, or a cell of a table.
''' </summary>
Public Class WordSelection

    Private Const wdCell As Integer = 12
    Private ReadOnly myDocument As WordDocument
    Private myTable As WordTable
    Private myCell As Integer

    Friend Sub New(ByVal document As WordDocument)
        myDocument = document
    End Sub

    Private ReadOnly Property Current() As WordBlock
        Get
            If myTable IsNot Nothing Then
                Return myTable.Cells(myCell)
            End If
            Return DirectCast(myDocument.Body.Last, WordBlock)
        End Get
    End Property

    Public Property Style() As Object
        Get
            Return Current.Style
        End Get
        Set(ByVal value As Object)
            Current.Style = CStr(value)
            myDocument.Changed()
        End Set
    End Property

    Public ReadOnly Property Range() As WordRange
        Get
            Return New WordRange(myDocument)
        End Get
    End Property

    Public ReadOnly Property Tables() As WordTables
        Get
            Return New WordTables(Me)
        End Get
    End Property

    Public Sub TypeText(ByVal Text As String)
        Current.Parts.Add(Text)
        myDocument.Changed()
    End Sub

    Public Sub TypeParagraph()
        myDocument.Body.Add(New WordBlock With {.Style = Current.Style})
        myDocument.Changed()
    End Sub

    ''' <summary>
    ''' Moving right past the last cell of a table starts a new row.
    ''' </summary>
    Public Sub MoveRight(Optional ByVal Unit As Integer = wdCell)
        If myTable Is Nothing Then
            Return
        End If
        myCell += 1
        If myCell = myTable.Cells.Count Then
            For column As Integer = 1 To myTable.Columns
                myTable.Cells.Add(New WordBlock)
            Next
        End If
        myDocument.Changed()
    End Sub

    ''' <summary>
    ''' Inserts the picture on the clipboard, recorded by its size in pixels.
    ''' </summary>
    Public Sub Paste()
        Current.Parts.Add(PictureText())
        myDocument.Changed()
    End Sub

    Public Sub HomeKey(Optional ByVal Unit As Integer = 6)
        myTable = Nothing
    End Sub

    Friend Sub AddTable(ByVal rows As Integer, ByVal columns As Integer)
        myTable = New WordTable With {.Columns = columns}
        For index As Integer = 1 To rows * columns
            myTable.Cells.Add(New WordBlock)
        Next
        ' The table takes the place of the paragraph at the insertion point, and a paragraph follows it.
        myDocument.Body.RemoveAt(myDocument.Body.Count - 1)
        myDocument.Body.Add(myTable)
        myDocument.Body.Add(New WordBlock)
        myCell = 0
        myDocument.Changed()
    End Sub

End Class

Public Class WordTables

    Private ReadOnly mySelection As WordSelection

    Friend Sub New(ByVal selection As WordSelection)
        mySelection = selection
    End Sub

    Public Sub Add(ByVal Range As Object, ByVal NumRows As Integer, ByVal NumColumns As Integer)
        mySelection.AddTable(NumRows, NumColumns)
    End Sub

End Class

Public Class WordRange

    Private ReadOnly myDocument As WordDocument

    Friend Sub New(ByVal document As WordDocument)
        myDocument = document
    End Sub

    Public Property Text() As String
        Get
            Return myDocument.Text
        End Get
        Set(ByVal value As String)
            myDocument.Text = value
        End Set
    End Property

    Public Sub [Select]()
    End Sub

End Class

Public Class WordDialogs

    Private Const wdDialogToolsSpellingAndGrammar As Integer = 828
    Private ReadOnly myApplication As WordApplication

    Friend Sub New(ByVal application As WordApplication)
        myApplication = application
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As WordDialog
        Get
            If index <> wdDialogToolsSpellingAndGrammar Then
                Throw New ArgumentOutOfRangeException("index", "Nur der Rechtschreibdialog (828) ist nachgebildet.")
            End If
            Return New WordDialog(myApplication.ActiveDocument)
        End Get
    End Property

End Class

''' <summary>
''' The spelling dialog: the document's text in an editable box. OK puts the edited text into the
''' document and returns -1, Cancel returns 0.
''' </summary>
Public Class WordDialog

    Private ReadOnly myDocument As WordDocument

    Friend Sub New(ByVal document As WordDocument)
        myDocument = document
    End Sub

    Public Function Show() As Integer
        Using form As New Form, box As New TextBox, ok As New Button, cancel As New Button
            form.Text = "Rechtschreibung und Grammatik"
            form.ClientSize = New Size(420, 220)
            box.Multiline = True
            box.SetBounds(10, 10, 400, 160)
            box.Text = myDocument.Text.TrimEnd(vbCr(0)).Replace(vbCr, vbCrLf)
            ok.Text = "OK"
            ok.DialogResult = DialogResult.OK
            ok.SetBounds(230, 180, 85, 30)
            cancel.Text = "Abbrechen"
            cancel.DialogResult = DialogResult.Cancel
            cancel.SetBounds(325, 180, 85, 30)
            form.Controls.AddRange(New Control() {box, ok, cancel})
            form.AcceptButton = ok
            form.CancelButton = cancel
            If form.ShowDialog() <> DialogResult.OK Then
                Return 0
            End If
            myDocument.Text = box.Text
            Return -1
        End Using
    End Function

End Class
