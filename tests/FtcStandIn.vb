Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports FtcSettings = DranoFen.ValnoLia.Publishing.My.MySettings

''' <summary>
''' Starts the ft Community stand-in of stubs/ftcommunity on free ports of 127.0.0.1 with an empty
''' data folder, and points the program's address settings at it.
''' </summary>
Public Class FtcStandIn
    Implements IDisposable

    ''' <summary>
    ''' The field is set before the constructor body runs, so the path passed to the server already
    ''' exists.
    ''' </summary>
    Public ReadOnly DataFolder As String = NewFolder()
    Private ReadOnly myServer As Process

    Public Sub New()
        Dim httpPort As Integer = FreePort()
        Dim ftpPort As Integer = FreePort()
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        ' The search walks up from the test binaries until it finds the stub script. If no
        ' ancestor holds it, GetDirectoryName returns Nothing at the root and Path.Combine throws.
        While Not File.Exists(Path.Combine(folder, "stubs", "ftcommunity", "server.py"))
            folder = Path.GetDirectoryName(folder.TrimEnd(Path.DirectorySeparatorChar))
        End While
        ' Both ports and the data folder go to the script as arguments, and the paths are quoted
        ' so spaces survive.
        Dim start As New ProcessStartInfo("/usr/bin/python3", String.Format("""{0}"" --http-port {1} --ftp-port {2} --data ""{3}""", _
            Path.Combine(folder, "stubs", "ftcommunity", "server.py"), httpPort, ftpPort, DataFolder))
        start.UseShellExecute = False
        start.RedirectStandardOutput = True
        myServer = Process.Start(start)
        ' The server says "ready" once both ports listen.
        myServer.StandardOutput.ReadLine()
        With FtcSettings.Default
            ' The addresses are set through the indexer and not saved, so they last only for this
            ' process.
            .Item("FTCommunityUrl") = String.Format("http://127.0.0.1:{0}/", httpPort)
            .Item("FTCommunityFtpUrl") = String.Format("ftp://127.0.0.1:{0}/", ftpPort)
        End With
    End Sub

    Private Shared Function FreePort() As Integer
        ' Port 0 lets the system pick a free loopback port; stopping the listener releases it for
        ' the server.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = DirectCast(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        Return port
    End Function

    Public ReadOnly Property UploadArea() As String
        Get
            Return Path.Combine(DataFolder, "upload")
        End Get
    End Property

    Public Function Categories() As String
        Using client As New WebClient
            Return client.DownloadString(FtcSettings.Default.FTCommunityUrl & "uploader/kategorien.php")
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' WaitForExit makes sure the process has ended before the fixture is gone.
        myServer.Kill()
        myServer.WaitForExit()
    End Sub

End Class
