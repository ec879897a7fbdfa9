' Part of the Office stand-ins: reads the picture that the program put on the clipboard.
Imports System.Reflection

Friend Module StandInClipboard

    ''' <summary>
    ''' Describes the picture on the clipboard by its size in pixels. Mono's X11 clipboard cannot hand
    ''' a picture back to the process that set it, so when GetImage finds none the picture is read from
    ''' the store where Mono keeps what the process put on the clipboard.
    ''' </summary>
    Public Function PictureText() As String
        Dim picture As Image = Clipboard.GetImage
        If picture Is Nothing Then
            Dim driver As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUIX11")
            Dim store As Object = driver?.GetField("Clipboard", BindingFlags.Static Or BindingFlags.NonPublic)?.GetValue(Nothing)
            picture = TryCast(store?.GetType.GetField("image_source", BindingFlags.Instance Or BindingFlags.NonPublic)?.GetValue(store), Image)
        End If
        If picture Is Nothing Then
            Return "(leere Zwischenablage)"
        End If
        Return String.Format("<Bild {0} x {1}>", picture.Width, picture.Height)
    End Function

End Module
