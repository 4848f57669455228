Imports System.IO
Imports System.Threading
Imports Ticket

' Runs the ticket server stand-in in a folder of its own, which holds its MAC list.
Friend Class ServerProzess
    Implements IDisposable

    Public ReadOnly Port As Integer
    Public ReadOnly Ordner As String = NeuerOrdner()
    Private ReadOnly prozess As Process

    Public Sub New(ByVal iPort As Integer, Optional ByVal sPasswort As String = "")
        Port = iPort
        Dim sExe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TicketServer.exe")
        prozess = Process.Start(New ProcessStartInfo("mono", """" & sExe & """ """ & sPasswort & """ " & iPort) With {
            .WorkingDirectory = Ordner, .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True})
        prozess.StandardOutput.ReadLine()
    End Sub

    ' A line typed at the server's console.
    Public Sub Befehl(ByVal sZeile As String)
        prozess.StandardInput.WriteLine(sZeile)
        prozess.StandardInput.Flush()
    End Sub

    ' Opens a pool and waits until its login has ended: this process runs one key exchange at a time.
    ' The states that StatusChanged reports go into zustaende.
    Public Function Anmelden(Optional ByVal sPasswort As String = "", Optional ByVal sApp As String = "Test",
                             Optional ByVal zustaende As List(Of TicketPool.AccessState) = Nothing) As TicketPool
        Dim liste As List(Of TicketPool.AccessState) = If(zustaende, New List(Of TicketPool.AccessState))
        Dim pool As TicketPool
        ' The pool logs in from its constructor. A connection whose key exchange stays open holds the
        ' server's next exchange back (one at a time), so no state passes before the handler is attached.
        Using sperre As New Net.Sockets.TcpClient("localhost", Port)
            Call New StreamReader(sperre.GetStream()).ReadLine()
            pool = New TicketPool(Port, "localhost", sPasswort, sApp)
            AddHandler pool.StatusChanged, Sub()
                                               SyncLock liste
                                                   liste.Add(pool.getStatus())
                                               End SyncLock
                                           End Sub
        End Using
        Bis(Function() liste.Count > 0 AndAlso (liste(0) <> TicketPool.AccessState.Ready Or pool.getMyID() <> ""))
        Return pool
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        prozess.Kill()
        prozess.WaitForExit()
    End Sub

    ' A new empty folder under the temp folder.
    Public Shared Function NeuerOrdner() As String
        Dim sOrdner As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(sOrdner)
        Return sOrdner
    End Function

    Public Shared Sub Bis(ByVal bedingung As Func(Of Boolean), Optional ByVal iSekunden As Integer = 30)
        Dim dtmEnde As Date = Now.AddSeconds(iSekunden)
        Do Until bedingung()
            If Now > dtmEnde Then Throw New TimeoutException("Bedingung nicht erreicht")
            Thread.Sleep(20)
        Loop
    End Sub
End Class
