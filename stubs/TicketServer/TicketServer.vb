' Stand-in for the ticket server that TicketPool (ClientSlot) logs in to: speaks the ticket protocol
' with the library's own Verschluesselung and SchluesselAustausch.
' Aufruf: TicketServer.exe [Serverpasswort] [Port]   (Port 7000, wie ChatOnline, wenn keiner angegeben ist)
' Konsole: "kick ID" wirft einen Client hinaus, "ban ID" setzt zusaetzlich seine MAC auf die Liste.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module TicketServer
    Private sPasswort As String = ""
    Private ReadOnly verbindungen As New Dictionary(Of String, Verbindung)
    Private ReadOnly austauschSperre As New Object
    Private iLetzteID As Integer = 0

    Private Class Verbindung
        Public ID As String = ""
        Public MAC As String = ""
        Public Key As String = "<initial-key>"
        Public Client As TcpClient
        Public Writer As StreamWriter

        Public Sub senden(ByVal sText As String)
            SyncLock Me
                Writer.WriteLine(Ticket.Verschluesselung.verschluesseln(sText, Key))
                Writer.Flush()
            End SyncLock
        End Sub
    End Class

    Sub Main(ByVal args As String())
        If args.Length > 0 Then sPasswort = args(0)
        Dim listener As New TcpListener(IPAddress.Loopback, If(args.Length > 1, CInt(args(1)), 7000))
        listener.Start()
        Console.WriteLine("Ticketserver bereit auf " & listener.LocalEndpoint.ToString())
        Dim thrKonsole As New Thread(AddressOf konsole) With {.IsBackground = True}
        thrKonsole.Start()
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim thr As New Thread(Sub() bedienen(client)) With {.IsBackground = True}
            thr.Start()
        Loop
    End Sub

    Private Sub bedienen(ByVal client As TcpClient)
        Dim v As New Verbindung With {.Client = client, .Writer = New StreamWriter(client.GetStream())}
        Dim reader As New StreamReader(client.GetStream())
        Try
            ' SchluesselAustausch keeps its key in a Shared field: one exchange at a time.
            SyncLock austauschSperre
                Dim sNeuerKey As String = Guid.NewGuid().ToString("N")
                v.senden("key" & Ticket.SchluesselAustausch.begin(sNeuerKey))
                Dim sAntwort As String = Ticket.Verschluesselung.entschluesseln(reader.ReadLine(), v.Key)
                v.senden("key" & Ticket.SchluesselAustausch.nextStep(sAntwort.Substring(3)))
                v.Key = sNeuerKey
            End SyncLock
            Do
                Dim sZeile As String = reader.ReadLine()
                If sZeile Is Nothing Then Exit Do
                Dim sNachricht As String = Ticket.Verschluesselung.entschluesseln(sZeile, v.Key)
                If sNachricht.StartsWith("spw") Then
                    If Not anmelden(v, sNachricht.Substring(3)) Then Exit Do
                ElseIf sNachricht.StartsWith("ukn") And v.ID <> "" Then
                    If Not verteilen(v, sNachricht.Substring(3)) Then Exit Do
                End If
            Loop
        Catch ex As Exception
            Console.WriteLine("Verbindung " & v.ID & ": " & ex.Message)
        End Try
        client.Close()
        If v.ID <> "" Then
            SyncLock verbindungen
                verbindungen.Remove(v.ID)
            End SyncLock
            Console.WriteLine("Client " & v.ID & " abgemeldet")
            idListeSenden()
        End If
    End Sub

    Private Function anmelden(ByVal v As Verbindung, ByVal sInfo As String) As Boolean
        Dim sTeile() As String = Split(sInfo, Ticket.Globales.sTrennVerbindungsInformationen)
        Dim sErgebnis As String = "ok"
        v.MAC = sTeile(2)
        If sTeile(0) <> sPasswort Then
            sErgebnis = "wrongPw"
        ElseIf sTeile(1) <> Ticket.Globales.sVersion Then
            sErgebnis = "wrongVer"
        ElseIf Not macErlaubt(v.MAC) Then
            sErgebnis = "wrongMAC"
        End If
        v.senden("spw" & sErgebnis)
        If sErgebnis = "ok" Then
            SyncLock verbindungen
                iLetzteID += 1
                v.ID = iLetzteID.ToString()
                verbindungen.Add(v.ID, v)
            End SyncLock
            Console.WriteLine("Client " & v.ID & " angemeldet (" & v.MAC & ")")
            idListeSenden()
        Else
            Console.WriteLine("Anmeldung abgelehnt: " & sErgebnis & " (" & v.MAC & ")")
        End If
        Return sErgebnis = "ok"
    End Function

    Private Function macErlaubt(ByVal sMAC As String) As Boolean
        Dim sDatei As String = Ticket.Globales.sMACListDateiPfad
        Select Case Ticket.Tools.getListMode(sDatei)
            Case "white"
                Return Ticket.Tools.getWhiteList(sDatei).Contains(sMAC)
            Case "black"
                Return Not Ticket.Tools.getBlackList(sDatei).Contains(sMAC)
        End Select
        Return True
    End Function

    ' Returns False when the client leaves.
    Private Function verteilen(ByVal v As Verbindung, ByVal sInhalt As String) As Boolean
        Select Case Left(sInhalt, 3)
            Case "mid"
                v.senden("ukn" & "yid" & v.ID)
            Case "tik", "fle"
                Dim tiTicket As New Ticket.Ticket()
                tiTicket.fromString(sInhalt.Substring(3))
                Dim sEmpfaenger As String = tiTicket.getReceiverID()
                For Each ziel As Verbindung In alleVerbindungen()
                    If ziel.ID = sEmpfaenger Or (sEmpfaenger = "@all" And Left(sInhalt, 3) = "tik") Then
                        Try
                            ziel.senden("ukn" & sInhalt)
                        Catch ex As Exception
                        End Try
                    End If
                Next
            Case "off"
                Return False
        End Select
        Return True
    End Function

    Private Function alleVerbindungen() As List(Of Verbindung)
        SyncLock verbindungen
            Return New List(Of Verbindung)(verbindungen.Values)
        End SyncLock
    End Function

    Private Sub idListeSenden()
        Dim alle As List(Of Verbindung) = alleVerbindungen()
        Dim sIDs As String = String.Join("=", alle.ConvertAll(Function(c) c.ID))
        For Each v As Verbindung In alle
            Try
                v.senden("ukn" & "ids" & sIDs)
            Catch ex As Exception
            End Try
        Next
    End Sub

    Private Sub konsole()
        Do
            Dim sZeile As String = Console.ReadLine()
            If sZeile Is Nothing Then Exit Do
            Dim sTeile() As String = sZeile.Trim().Split(" "c)
            Dim v As Verbindung = Nothing
            SyncLock verbindungen
                If sTeile.Length = 2 Then verbindungen.TryGetValue(sTeile(1), v)
            End SyncLock
            If v Is Nothing Or Not (sTeile(0) = "kick" Or sTeile(0) = "ban") Then
                Console.WriteLine("Befehle: kick ID, ban ID (angemeldete IDs: " & String.Join(", ", alleVerbindungen().ConvertAll(Function(c) c.ID)) & ")")
            Else
                If sTeile(0) = "ban" Then
                    Ticket.Tools.ban(Ticket.Globales.sMACListDateiPfad, v.MAC)
                    v.senden("ban")
                Else
                    v.senden("kik")
                End If
                Console.WriteLine("Client " & v.ID & ": " & sTeile(0))
                v.Client.Close()
            End If
        Loop
    End Sub
End Module
