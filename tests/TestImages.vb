Imports System.Drawing.Imaging
Imports System.IO

''' <summary>
''' Makes small image files in a fresh temporary folder for the tests.
''' </summary>
Public Module TestImages

    Public Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "valnolia-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>
    ''' Writes count JPEG files named name1.jpg, name2.jpg, ... of the given size, each in its own color.
    ''' </summary>
    Public Function MakeImages(ByVal folder As String, ByVal name As String, ByVal count As Integer, _
                               Optional ByVal width As Integer = 64, Optional ByVal height As Integer = 48) As String()
        Dim result As New List(Of String)
        For i As Integer = 1 To count
            Dim fileName As String = Path.Combine(folder, name & i & ".jpg")
            Using picture As New Bitmap(width, height)
                Using g As Graphics = Graphics.FromImage(picture)
                    g.Clear(Color.FromArgb(40 * i Mod 256, 90, 200))
                    g.FillEllipse(Brushes.Yellow, 0, 0, width \ 2, height \ 2)
                End Using
                picture.Save(fileName, ImageFormat.Jpeg)
            End Using
            result.Add(fileName)
        Next
        Return result.ToArray
    End Function

End Module
