Imports System.IO
Imports System.Threading
Imports Ticket
Imports Xunit

''' <summary>
''' Each test starts its own ticket server on its own port, 7101 to 7106, in a folder of its own. So
''' no test sees another's clients or MAC list, and the KickUndBan ban does not lock the others out.
''' </summary>
Public Class TicketPoolTests

    ''' <summary>
    ''' Appends the newly fetched ticket texts to liste and returns it. Inside a polled condition
    ''' the list keeps what earlier polls found.
    ''' </summary>
    Private Shared Function Abholen(ByVal pool As TicketPool, ByVal liste As List(Of String)) As List(Of String)
        liste.AddRange(pool.getInboxTickets().ConvertAll(Function(t) t.getData()))
        Return liste
    End Function

    ''' <summary>
    ''' An IOException, which includes a file that is not there yet or is still held open, counts as
    ''' "not equal yet", so polling goes on.
    ''' </summary>
    Private Shared Function GleicheDatei(ByVal sPfad As String, ByVal daten As Byte()) As Boolean
        Try
            Return File.ReadAllBytes(sPfad).SequenceEqual(daten)
        Catch ex As IOException
            Return False
        End Try
    End Function

    Friend Shared Function Zufallsdatei(ByVal iLaenge As Integer) As String
        ' For a length of 0 the upper bound is -1, which gives an empty array and an empty file.
        Dim daten(iLaenge - 1) As Byte
        Call New Random().NextBytes(daten)
        Dim sPfad As String = Path.GetTempFileName()
        File.WriteAllBytes(sPfad, daten)
        Return sPfad
    End Function

    <Fact>
    Public Sub Anmeldung_erreichtReady()
        Using server As New ServerProzess(7101)
            Dim zustaende As New List(Of TicketPool.AccessState)
            ' zustaende(0) is the first state StatusChanged reported after login.
            Dim pool As TicketPool = server.Anmelden(zustaende:=zustaende)
            Assert.Equal(TicketPool.AccessState.Ready, zustaende(0))
            pool.dispose()
        End Using
    End Sub

    <Fact>
    Public Sub Anmeldung_FalschesPasswort_OhneServer()
        Using server As New ServerProzess(7102, "geheim")
            Dim zustaende As New List(Of TicketPool.AccessState)
            server.Anmelden("falsch", zustaende:=zustaende)
            ' A wrong password is reported as the first state.
            Assert.Equal(TicketPool.AccessState.WrongServerPassword, zustaende(0))
        End Using
        ' Nothing listens on 7109, so 500 ms later the pool is still in Waiting.
        Dim ohneServer As New TicketPool(7109, "localhost", "", "Test")
        Thread.Sleep(500)
        Assert.Equal(TicketPool.AccessState.Waiting, ohneServer.getStatus())
    End Sub

    ' A server that closes the connection at once ends the client's listening thread.
    <Fact>
    Public Sub Verbindung_vomServerGeschlossen_LauschenEndet()
        ' Port 0 lets the system choose a free port, which is read back from LocalEndpoint.
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        Dim slot As New ClientSlot(CType(listener.LocalEndpoint, Net.IPEndPoint).Port, "127.0.0.1", "")
        Assert.True(slot.connect())
        ' The server accepts and closes at once, which ends the client's connection.
        listener.AcceptTcpClient().Close()
        listener.Stop()
        ' Reads the private listening thread so the test can check that it ends within 10 seconds.
        Dim lauschen As Thread = CType(GetType(ClientSlot).GetField("thrListen", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(slot), Thread)
        Assert.True(lauschen.Join(10000))
    End Sub

    <Fact>
    Public Sub Tickets_erreichenNurIhreEmpfaenger()
        Using server As New ServerProzess(7103)
            Dim a As TicketPool = server.Anmelden()
            Dim iListen As Integer = 0
            Dim iMeineID As Integer = 0
            AddHandler a.IDlistChanged, Sub() iListen += 1
            AddHandler a.GotMyID, Sub() iMeineID += 1
            Dim b As TicketPool = server.Anmelden()
            Dim c As TicketPool = server.Anmelden(sApp:="Anders")
            ' The wait needs two ID-list changes, for b and c joining, and a list of four entries.
            ServerProzess.Bis(Function() iListen = 2 And iMeineID = 2 And a.getIDlist().Count = 4)
            ' a's list holds the three IDs in login order plus "@all". c, with another application
            ' ID, is listed too.
            Assert.Equal({a.getMyID(), b.getMyID(), c.getMyID(), "@all"}, a.getIDlist())
            Assert.Equal(3, {a.getMyID(), b.getMyID(), c.getMyID()}.Distinct().Count())

            Dim inA As New List(Of String), inB As New List(Of String), inC As New List(Of String)
            a.sendTicket(New Ticket.Ticket("Message", "@all", "an alle"))
            ' A broadcast also reaches its sender, so a and b each get "an alle".
            ServerProzess.Bis(Function() Abholen(a, inA).Count = 1 And Abholen(b, inB).Count = 1)
            ' c's broadcast reaches only c itself, and the asserts below show that a and b never
            ' received "fremd".
            c.sendTicket(New Ticket.Ticket("Message", "@all", "fremd"))
            ServerProzess.Bis(Function() Abholen(c, inC).Count = 1)
            a.sendTicket(New Ticket.Ticket("Message", b.getMyID(), "nur b"))
            ' "ende" is sent after "nur b", so once both have it the lists can be checked: "nur b"
            ' reached only b.
            a.sendTicket(New Ticket.Ticket("Message", "@all", "ende"))
            ServerProzess.Bis(Function() Abholen(a, inA).Contains("ende") And Abholen(b, inB).Contains("ende"))
            Assert.Equal({"an alle", "ende"}, inA)
            Assert.Equal({"an alle", "nur b", "ende"}, inB)
            a.dispose() : b.dispose() : c.dispose()
        End Using
    End Sub

    <Fact>
    Public Sub Datei_kommtGleichAn_FortschrittSteigt_AbbruchLoeschtTeildatei()
        Using server As New ServerProzess(7104)
            Dim a As TicketPool = server.Anmelden()
            Dim b As TicketPool = server.Anmelden()
            Dim sQuelle As String = Zufallsdatei(20000)
            Dim sID As String = a.sendFile(sQuelle, sQuelle & ".ziel", b.getMyID())
            Dim werte As New List(Of Integer)
            ' Samples the progress on each poll until it reaches 100 and the target matches the
            ' source.
            ServerProzess.Bis(Function()
                                  werte.Add(a.getFileTransferProgressPercent(sID))
                                  Return werte.Last() = 100 AndAlso GleicheDatei(sQuelle & ".ziel", File.ReadAllBytes(sQuelle))
                              End Function)
            Assert.Contains(werte, Function(w) w > 0 And w < 100)
            ' The samples have to be non-decreasing: sorted, they equal the original order.
            Assert.Equal(werte.OrderBy(Function(w) w), werte)

            ' A file of 500000 bytes is still being sent when 10% is reached, which leaves time to
            ' abort.
            sQuelle = Zufallsdatei(500000)
            sID = a.sendFile(sQuelle, sQuelle & ".ziel", b.getMyID())
            ServerProzess.Bis(Function() File.Exists(sQuelle & ".ziel") And a.getFileTransferProgressPercent(sID) >= 10)
            a.abortFileTransfer(sID)
            ' Aborting deletes the partial target file.
            ServerProzess.Bis(Function() Not File.Exists(sQuelle & ".ziel"))
            a.dispose() : b.dispose()
        End Using
    End Sub

    <Fact>
    Public Sub KickUndBan()
        Using server As New ServerProzess(7105)
            Dim a As TicketPool = server.Anmelden()
            Dim b As TicketPool = server.Anmelden()
            ' Kick and ban each reach the client as its own status.
            server.Befehl("kick " & a.getMyID())
            ServerProzess.Bis(Function() a.getStatus() = TicketPool.AccessState.Kicked)
            server.Befehl("ban " & b.getMyID())
            ServerProzess.Bis(Function() b.getStatus() = TicketPool.AccessState.Banned)
            ' The banned MAC is this machine's, so the next login is refused.
            Dim zustaende As New List(Of TicketPool.AccessState)
            ' The ban holds this machine's MAC, so a new login is refused with MACnotAccepted.
            server.Anmelden(zustaende:=zustaende)
            Assert.Equal(TicketPool.AccessState.MACnotAccepted, zustaende(0))
        End Using
    End Sub

    <Fact>
    Public Sub Abmelden_entferntIDbeimAnderen()
        Using server As New ServerProzess(7106)
            Dim a As TicketPool = server.Anmelden()
            Dim b As TicketPool = server.Anmelden()
            Dim sIdB As String = b.getMyID()
            ServerProzess.Bis(Function() a.getIDlist().Contains(sIdB))
            ' Disposing logs b out, and the server removes b's ID from a's list.
            b.dispose()
            ServerProzess.Bis(Function() Not a.getIDlist().Contains(sIdB))
            a.dispose()
        End Using
    End Sub
End Class
