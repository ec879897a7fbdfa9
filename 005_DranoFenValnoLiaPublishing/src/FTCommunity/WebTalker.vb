Imports System.Net
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Text
Imports System.IO
Imports System.Web

Imports DranoFen.ValnoLia.ObjectModel

Namespace FTCommunity
''' <summary>
''' Talks to the ft Community site in two ways: HTTP POST scripts for logon, category list and the
''' final move, and FTP for the project directory, the project XML and the images.
''' </summary>
Class WebTalker

    Const ProjectFileName As String = "ProjectInfo.xml"

    Private myUserName As String
    Private myPassword As String
    ''' <summary>
    ''' Set by SaveProjectFile; SaveImage and FindImageInfo read it, so they only work after that
    ''' call.
    ''' </summary>
    Private ftcInfo As FtcProjectInfo

    Public Sub New(ByVal userName As String, ByVal password As String)
        If String.IsNullOrEmpty(userName) Then
            Throw New ArgumentNullException("userName")
        End If
        If String.IsNullOrEmpty("password") Then
            Throw New ArgumentNullException("password")
        End If

        myUserName = userName
        myPassword = password
    End Sub

    Private Shared Function FtcEncoding() As Encoding
        ' Code page 28591 is ISO-8859-1. It is used for the web client, the project XML and
        ' decoding script replies.
        Return Encoding.GetEncoding(28591)
    End Function

    Private Shared Function CreateWebClient() As WebClient
        Dim wc As New WebClient
        wc.Encoding = FtcEncoding()

        Return wc
    End Function

    ''' <summary>
    ''' Filled by CheckLogOn from the server's reply; these are different from the site user name
    ''' and password.
    ''' </summary>
    Private myFtpUserName As String
    Private myFtpPassword As String

    Private Function GetFtpRequest(ByVal uriPostfix As String) As System.Net.FtpWebRequest
        ' The postfix is appended directly to the configured FTP URL, so it must be a path
        ' relative to it, such as "{id}/ProjectInfo.xml".
        Dim request As FtpWebRequest = WebRequest.Create(My.Settings.FTCommunityFtpUrl & uriPostfix)
        request.Credentials = New NetworkCredential(myFtpUserName, myFtpPassword)
        ' KeepAlive False closes the control connection after each request.
        request.KeepAlive = False

        Return request
    End Function

    Private Shared Sub CheckResponse(ByVal request As FtpWebRequest)
        ' GetResponse throws a WebException when the FTP command fails, so calling this is how
        ' every FTP request is run and its errors are raised.
        Dim response As FtpWebResponse = request.GetResponse()

        'assume, we get no exception
    End Sub

    ''' <summary>
    ''' Parses one category per line as optional leading plus signs, an integer ID, a space and a
    ''' name. For example, "++12 Foo" gives depth 2, ID 12, name Foo, and its parent is the last
    ''' category seen at depth 1.
    ''' </summary>
    Public Shared Function GetCategories() As CategoryCollection

        Dim ftcText As String = CreateWebClient().DownloadString(My.Settings.FTCommunityUrl & "uploader/kategorien.php")
        ' Every line ending is turned into a CR so one Split handles CRLF, LF and CR text.
        ftcText = ftcText.Replace(ControlChars.CrLf, ControlChars.Cr).Replace(ControlChars.Lf, ControlChars.Cr)

        ' Index i holds the category most recently read at depth i, which is the parent for the
        ' next line at depth i + 1.
        Dim categoryDepths As New List(Of Category)

        Dim allCategories As New CategoryCollection
        For Each Line As String In ftcText.Split(ControlChars.Cr)
            Dim tl As String = Line.Trim()
            If tl.Length <= 0 Then
                Continue For
            End If

            ' leading +-Signs zählen, um den Hierarchielevel zu bestimmen
            Dim depth As Integer = 0
            While depth < tl.Length AndAlso tl(depth) = "+"c
                depth += 1
            End While

            ' die +-Signs sind hier nicht mehr weiter interessant
            tl = tl.Remove(0, depth).Trim()

            ' zuerst kommt die ID, dann der Name
            Dim space As Integer = tl.IndexOf(" ")
            ' Lines with no space after the ID are skipped. A non-numeric ID makes Integer.Parse
            ' throw.
            If space < 0 Then
                Continue For
            End If

            Dim c As New Category(Integer.Parse(tl.Substring(0, space)), tl.Substring(space + 1).Trim())

            If depth = 0 Then
                ' Toplevel
                allCategories.Add(c)
            Else
                ' untergeordnete Kategorie
                c.Parent = categoryDepths(depth - 1)
                ' A child needs an earlier line at depth - 1; a line that jumps two levels deeper
                ' fails the list index.
                c.Parent.Subcategories.Add(c)
            End If

            ' die Hierarchietiefe merken
            If depth > categoryDepths.Count - 1 Then
                ' A deeper level than any seen so far is appended. Otherwise the existing slot is
                ' overwritten, so later siblings become the parent for what follows them.
                categoryDepths.Add(c)
            Else
                categoryDepths(depth) = c
            End If
        Next

        Return allCategories
    End Function

    ''' <summary>
    ''' Posts usr and pwd as URL-encoded form fields to the named script under the site URL, appends
    ''' any extra data as is, and returns the decoded reply.
    ''' </summary>
    Public Function GetHttpResponse(ByVal scriptName As String, ByVal urlEncodedData As String) As String
        Dim request As HttpWebRequest
        Dim postData As Byte()
        Dim requestText As String
        Dim response As String

        ' Create a new WebRequest object to the mentioned URL.
        request = HttpWebRequest.Create(My.Settings.FTCommunityUrl & scriptName)
        request.Method = "POST"
        request.KeepAlive = False
        request.ContentType = "application/x-www-form-urlencoded"

        ' Create the data we want to send
        requestText = String.Format(
            "usr={0}&pwd={1}",
            HttpUtility.UrlEncode(Me.myUserName),
            HttpUtility.UrlEncode(Me.myPassword))
        If String.IsNullOrEmpty(urlEncodedData) = False Then
            ' The caller must pass urlEncodedData already encoded.
            requestText += "&" & urlEncodedData
        End If

        ' Create a byte array of the data
        postData = Encoding.ASCII.GetBytes(requestText)

        ' Set the content length in the request headers
        request.ContentLength = postData.Length

        ' Write the data into the request stream
        Using newStream As Stream = request.GetRequestStream()

            newStream.Write(postData, 0, postData.Length)

        End Using

        ' Receive the WebResponse
        Using receiveStream As Stream = request.GetResponse().GetResponseStream()

            Dim buffer As Byte() = New Byte(511) {}
            Dim count As Integer = receiveStream.Read(buffer, 0, buffer.Length)

            ' The reply is decoded with the same ISO-8859-1 encoding as the rest of the site
            ' traffic.
            response = FtcEncoding().GetString(buffer, 0, count)

        End Using
        Return response
    End Function

    Public Function CheckLogOn() As Boolean
        Dim response As String = GetHttpResponse("uploader/logincheck.php", Nothing)

        If String.IsNullOrEmpty(response) = False Then
            ' A valid reply has more than three LF-separated lines: "login ok" in any case, then a
            ' non-empty FTP user name, then a non-empty FTP password. The length test comes first,
            ' so the non-short-circuit And never indexes past the array.
            Dim lines As String() = response.Split(ControlChars.Lf)
            If lines.Length > 3 AndAlso _
                (lines(0).ToLower() = "login ok" And _
                lines(1).Length > 0 And _
                lines(2).Length > 0) Then
                ' Anmeldung ok. Geben wir die restlichen Daten entsprechend an die WebTalker weiter

                myFtpUserName = lines(1)
                myFtpPassword = lines(2)

                Return True
            End If
        End If

        Return False
    End Function

    Public Sub SaveProjectFile(ByVal project As Project, ByVal items As PublishingItemCollection, _
                               ByVal imagePrefix As String, _
                               ByVal categoryId As Integer, ByVal newSubcategoryName As String)
        ' The directory is named after the project Identifier; every later FTP path starts with
        ' this name.
        Dim request As FtpWebRequest = GetFtpRequest(project.Identifier.ToString())
        request.Method = WebRequestMethods.Ftp.MakeDirectory
        CheckResponse(request)

        request = GetFtpRequest(project.Identifier.ToString() & "/" & ProjectFileName)
        request.Method = WebRequestMethods.Ftp.UploadFile

        ' Kept in the field so SaveImage and RemoveFiles can find each image's published file
        ' name.
        ftcInfo = New FtcProjectInfo(project, items, myUserName, imagePrefix, categoryId, newSubcategoryName)

        Dim xs As XmlSerializer
        Dim requestStream As System.IO.Stream = request.GetRequestStream()
        ' Disposing the writer flushes the serialized XML before the stream is closed and the
        ' upload result is checked.
        Using wr As New XmlTextWriter(requestStream, FtcEncoding())
            xs = New XmlSerializer(GetType(FtcProjectInfo))
            xs.Serialize(wr, ftcInfo)
        End Using

        requestStream.Close()
        ' The upload is only confirmed when the response is read after the request stream is
        ' closed.
        CheckResponse(request)

    End Sub

    ''' <summary>
    ''' Matches by image Identifier and returns Nothing when no entry matches; the callers read
    ''' PublishedFileName from the result directly.
    ''' </summary>
    Private Function FindImageInfo(ByVal item As PublishingItem) As FtcImageInfo
        For Each ii As FtcImageInfo In ftcInfo.Images
            If ii.Identifier = item.Image.Identifier Then
                Return ii
            End If
        Next

        Return Nothing
    End Function

    Public Sub SaveImage(ByVal item As PublishingItem, ByVal data As System.IO.MemoryStream)
        Dim request As FtpWebRequest = GetFtpRequest(ftcInfo.Identifier.ToString() & "/" & FindImageInfo(item).PublishedFileName)
        request.Method = WebRequestMethods.Ftp.UploadFile

        Dim stream As IO.Stream = request.GetRequestStream()
        ' GetBuffer returns the stream's underlying array, so only its first Length bytes are
        ' written.
        stream.Write(data.GetBuffer(), 0, data.Length)
        stream.Close()

        CheckResponse(request)
    End Sub

    Private Sub RemoveFile(ByVal fileName As String)
        Dim request As FtpWebRequest = GetFtpRequest(fileName)
        request.Method = WebRequestMethods.Ftp.DeleteFile

        CheckResponse(request)
    End Sub

    Public Sub CallMoveScript(ByVal project As Project)
        ' Asks the server to take over the uploaded files. A reply that does not start with
        ' "fertig" (any case) raises an exception containing the reply text.
        Dim reply As String = GetHttpResponse("uploader/move.php", "id=" & HttpUtility.UrlEncode(project.Identifier.ToString()))
        If reply.ToLower().StartsWith("fertig") = False Then
            Throw New FTCommunityPublishingException("Beim Übernehmen der Bilder ist ein Fehler aufgetreten. Unerwartete Antwort: " & reply)
        End If
    End Sub

    Public Sub RemoveFiles(ByVal project As Project, ByVal items As PublishingItemCollection)
        Try
            ' Errors while deleting the project XML are swallowed, so cleanup continues.
            RemoveFile(project.Identifier.ToString() & "/" & ProjectFileName)
        Catch
            ' ignore any errors
        End Try

        For Each item As PublishingItem In items
            ' Only images of items not in the Ready state are deleted, each in its own Try, so one
            ' failed delete does not stop the others.
            If item.State <> PublishingItemState.Ready Then
                ' there was an exception
                ' get rid of any generated image
                Try
                    RemoveFile(project.Identifier.ToString() & "/" & FindImageInfo(item).PublishedFileName)
                Catch
                    ' ignore any errors
                End Try
            End If
        Next

        Dim request As FtpWebRequest = GetFtpRequest(project.Identifier.ToString())
        request.Method = WebRequestMethods.Ftp.RemoveDirectory
        ' The directory removal is unguarded, so its FTP error reaches the caller.
        CheckResponse(request)
    End Sub
End Class
End Namespace
