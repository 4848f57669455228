Imports System.IO
Imports System.Net.Sockets
Imports Xunit

' The stand-ins the Launcher reaches: the update server and the game server's port (python3's
' http.server on 127.0.0.1:3724, serving a folder of the tests) and the ticket server on port 7000
' (ServerProzess, shared with the library's tests).
Public Class Umgebung
    Implements IDisposable

    Public ReadOnly UpdateOrdner As String
    Friend ReadOnly TicketServer As New ServerProzess(7000)
    Private ReadOnly httpServer As Process

    Public Sub New()
        ' Mono's settings provider reads application settings from the entry assembly's .config,
        ' which a test host lacks: the settings' defaults point the Launcher at this machine here.
        Launcher.My.MySettings.Default.Properties("UpdateUrl").DefaultValue = "http://127.0.0.1:3724/launcher/update/launcher_update/"
        Launcher.My.MySettings.Default.Properties("PingHost").DefaultValue = "127.0.0.1"
        Launcher.My.MySettings.Default.Properties("ServerIP").DefaultValue = "127.0.0.1"
        Launcher.My.MySettings.Default.Reload()
        Dim sWurzel As String = ServerProzess.NeuerOrdner()
        UpdateOrdner = Path.Combine(sWurzel, "launcher", "update", "launcher_update")
        Directory.CreateDirectory(UpdateOrdner)
        Version("1.0.0.0")
        httpServer = Process.Start(New ProcessStartInfo("python3", "-m http.server 3724 --bind 127.0.0.1 --directory """ & sWurzel & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
        Do
            Try
                Using client As New TcpClient("127.0.0.1", 3724)
                End Using
                Exit Do
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Loop
    End Sub

    Public Sub Version(ByVal sVersion As String)
        File.WriteAllText(Path.Combine(UpdateOrdner, "version.txt"), sVersion)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        httpServer.Kill()
        TicketServer.Dispose()
    End Sub
End Class

<CollectionDefinition("Launcher")>
Public Class LauncherSammlung
    Implements ICollectionFixture(Of Umgebung)
End Class
