' Beispiel fuer die Ticket-Bibliothek: ein Konsolen-Chat ueber TicketPool.
' Aufruf: TicketChat.exe Host Port [Serverpasswort]
' Jede Zeile geht als "Message"-Ticket an @all; dazu /file QUELLE ZIEL ID, /abort ID, /rate und /quit.
Imports System.Threading
Imports Ticket

Module TicketChat
    Private WithEvents pool As TicketPool

    Sub Main(ByVal args As String())
        ' Port comes from the second argument and host from the first; without a third argument
        ' the server password is an empty string.
        pool = New TicketPool(CInt(args(1)), args(0), If(args.Length > 2, args(2), ""), "ChatServer")
        Do
            Dim sZeile As String = Console.ReadLine()
            If sZeile Is Nothing OrElse sZeile = "/quit" Then Exit Do
            Dim sTeile() As String = sZeile.Split(" "c)
            ' /file and /abort are only recognized with exactly the right number of
            ' space-separated parts; any other shape, including a wrong part count, falls through
            ' and is sent as a chat message.
            If sTeile(0) = "/file" And sTeile.Length = 4 Then
                Dim sID As String = pool.sendFile(sTeile(1), sTeile(2), sTeile(3))
                Console.WriteLine("Datei " & sID & " wird gesendet")
                ' The progress poller runs on a background thread so the input loop keeps reading,
                ' and it does not keep the process alive after /quit.
                Dim thr As New Thread(Sub() fortschrittZeigen(sID)) With {.IsBackground = True}
                thr.Start()
            ElseIf sTeile(0) = "/abort" And sTeile.Length = 2 Then
                pool.abortFileTransfer(sTeile(1))
            ElseIf sTeile(0) = "/rate" Then
                Console.WriteLine("Durchschnitt: " & pool.getFileTransferProgressAvaeragePercent() & " %, " & pool.getTransmissionRateInKBperSecound() & " KB/s")
            Else
                pool.sendTicket(New Ticket.Ticket("Message", "@all", sZeile))
            End If
        Loop
        pool.dispose()
    End Sub

    ' Shows the progress until it reaches 100 % or stops changing (ended or aborted).
    Private Sub fortschrittZeigen(ByVal sID As String)
        ' Starts at -1 so the first reading, even 0 %, is always printed.
        Dim iLetzter As Integer = -1
        Dim iGleich As Integer = 0
        ' iGleich counts consecutive unchanged 100 ms polls; 20 of them (about 2 s) end the loop,
        ' so a transfer stuck at 40 % stops being watched after roughly 2 s.
        Do While iLetzter < 100 And iGleich < 20
            Dim iProzent As Integer = pool.getFileTransferProgressPercent(sID)
            If iProzent <> iLetzter Then
                Console.WriteLine("Datei " & sID & ": " & iProzent & " %")
                iLetzter = iProzent
                iGleich = 0
            Else
                iGleich += 1
            End If
            Thread.Sleep(100)
        Loop
    End Sub

    Private Sub pool_StatusChanged() Handles pool.StatusChanged
        Console.WriteLine("Status: " & pool.getStatus().ToString())
    End Sub

    Private Sub pool_IDlistChanged() Handles pool.IDlistChanged
        Console.WriteLine("IDs: " & String.Join(", ", pool.getIDlist()))
    End Sub

    Private Sub pool_GotMyID() Handles pool.GotMyID
        Console.WriteLine("Meine ID: " & pool.getMyID())
    End Sub

    Private Sub pool_TicketArrived() Handles pool.TicketArrived
        For Each tiTicket As Ticket.Ticket In pool.getInboxTickets()
            Console.WriteLine("[" & tiTicket.getSenderID() & "] " & tiTicket.getData())
        Next
    End Sub
End Module
