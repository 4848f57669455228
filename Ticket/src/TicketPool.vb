Imports System.Timers

Public Class TicketPool

    ''' <summary>
    ''' Returned by getStatus, which reads it from the connection.
    ''' </summary>
    Public Enum AccessState
        Waiting
        WrongServerPassword
        Kicked
        Banned
        MACnotAccepted
        WrongVersion
        Ready
        Disconnected
    End Enum


#Region "Variablen"

    ''' <summary>
    ''' Inbox: filled by addTicketToPostEingang and emptied by getInboxTickets, both under a lock on
    ''' this list.
    ''' </summary>
    Private angekommeneTickets As New List(Of Ticket)
    ''' <summary>
    ''' Incoming transfers, keyed by the transfer ID carried in each "fle" message.
    ''' </summary>
    Private fileReceivers As New List(Of FileReceiver)
    ''' <summary>
    ''' Outgoing transfers. Finished senders stay here flagged bIgnorieren; only abortFileTransfer
    ''' removes entries.
    ''' </summary>
    Private fileSenders As New List(Of FileSender)
    ''' <summary>
    ''' A 1 ms interval; each Elapsed runs fileAbsenden, which sends one message per active sender.
    ''' </summary>
    Private WithEvents tmrFileAbsenden As New Timer(1)
    Private sIDlist As New List(Of String)
    Private WithEvents con As ClientSlot
    ''' <summary>
    ''' Stays empty until a "yid" message arrives, so tickets sent before that carry an empty sender
    ''' ID.
    ''' </summary>
    Private sMyID As String = ""
    Private sMyPrg As String = ""
    ''' <summary>
    ''' Guard that makes a timer tick skip its work while an earlier fileAbsenden is still running.
    ''' </summary>
    Private bTimerAbsendenFlag As Boolean = False ' setzen wenn absen dauert zu lange !!!!!!!!!!!

#End Region

#Region "Events"


    Public Event TicketArrived()
    Public Event StatusChanged()
    Public Event IDlistChanged()
    Public Event GotMyID()

#End Region

#Region "New und Dispose"

    ''' <summary>
    ''' Connects first and only then starts the send timer, so queued files are never sent before
    ''' con exists.
    ''' </summary>
    Public Sub New(ByVal iPort As Integer, ByVal sHost As String, ByVal sServerPassword As String, ByVal sApplicationID As String)
        sMyPrg = sApplicationID
        con = New ClientSlot(iPort, sHost, sServerPassword)
        con.connect()

        tmrFileAbsenden.Start()
    End Sub

    ''' <summary>
    ''' Sends "off" before the connection is shut down, since afterwards it could not be sent.
    ''' </summary>
    Public Sub dispose()
        verbindungTrennen()
        con.AllesBeendenFuerShutdownCon()
        tmrFileAbsenden.Dispose()
    End Sub

#End Region

#Region "öffentlich"

    ''' <summary>
    ''' Verschickt eine Datei an einen bestimmten Empfänger
    ''' </summary>
    ''' <param name="sSourceFile">Der Pfad woher die zu versendende Datei kommt</param>
    ''' <param name="sDestinationFile">Der Pfad wo die Datei gespeichert werden soll</param>
    ''' <param name="sReceiverID">Die ID des Empfänger</param>
    Public Function sendFile(ByVal sSourceFile As String, ByVal sDestinationFile As String, ByVal sReceiverID As String) As String
        ' Only queues the sender; the timer does the sending. The returned ID is the key for
        ' progress queries and abortFileTransfer.
        Dim newFileSender As New FileSender(sSourceFile, sDestinationFile, sReceiverID)

        SyncLock fileSenders
            fileSenders.Add(newFileSender)
        End SyncLock


        Return newFileSender.getID()
    End Function

    ''' <summary>
    ''' Returns 0 for an unknown ID; if several senders share the ID, the last match wins.
    ''' </summary>
    Public Function getFileTransferProgressPercent(ByVal sID As String) As Integer
        Dim iReturn As Integer = 0

        SyncLock fileSenders
            For i As Integer = 0 To fileSenders.Count - 1
                If fileSenders(i).getID() = sID Then
                    iReturn = fileSenders(i).getProzentFertig()
                End If
            Next
        End SyncLock

        Return iReturn
    End Function

    ''' <summary>
    ''' Averages uploads and downloads together, e.g. senders at 50 and 75 give 125 / 2 = 62.5,
    ''' which the Integer assignment rounds to 62. The iSum check also avoids dividing by zero when
    ''' nothing is transferring. The locks are taken in the order fileSenders, then fileReceivers.
    ''' </summary>
    Public Function getFileTransferProgressAvaeragePercent() As Integer
        Dim iReturn As Integer = 0
        Dim iSum As Integer = 0

        SyncLock fileSenders
            '### UL
            If fileSenders.Count > 0 Then
                For i As Integer = 0 To fileSenders.Count - 1
                    iSum += fileSenders(i).getProzentFertig()
                Next
            End If

            SyncLock fileReceivers
                '### DL
                If fileReceivers.Count > 0 Then
                    For i As Integer = 0 To fileReceivers.Count - 1
                        iSum += fileReceivers(i).getProzentFertig()
                    Next
                End If

                If iSum <> 0 Then
                    iReturn = iSum / (fileSenders.Count + fileReceivers.Count)
                End If
            End SyncLock


        End SyncLock



        Return iReturn
    End Function

    ''' <summary>
    ''' Tells the receiver "ABBRUCH" so it discards its side, then closes and drops the local
    ''' sender.
    ''' </summary>
    Public Sub abortFileTransfer(ByVal sID As String)
        SyncLock fileSenders
            For i As Integer = 0 To fileSenders.Count - 1
                If fileSenders(i).getID() = sID Then
                    'Abbruch Ticket senden

                    Dim tiAbbruchTicket As New Ticket()
                    tiAbbruchTicket.setReceiverID(fileSenders(i).getEmpfaengerID())
                    tiAbbruchTicket.setSenderID(sMyID)
                    tiAbbruchTicket.setData(fileSenders(i).getID() & Globales.fleTrennzeichen & "ABBRUCH")
                    tiAbbruchTicket.setApplicationID("Filetransfer")

                    con.send("fle" & tiAbbruchTicket.ToString(), "ukn", False)

                    fileSenders(i).close()
                    fileSenders.Remove(fileSenders(i))
                    ' Leaving the loop right after Remove is required, because the For bound was
                    ' fixed before the list shrank.
                    Exit For
                End If
            Next
        End SyncLock

    End Sub

#End Region

#Region "private"

    Private Sub tmrFileAbsenden_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmrFileAbsenden.Elapsed
        fileAbsenden()
    End Sub

#End Region

#Region "private readonly"

    ''' <summary>
    ''' For each active sender: first the info message while getInfoSchonVersendet is false, then
    ''' data messages, and once getLastOneSent is true one "ENDEERREICHT" message, after which the
    ''' sender is closed and ignored. Each message is "fle" plus a ticket whose data is the transfer
    ''' ID, fleTrennzeichen, then the payload.
    ''' </summary>
    Private Sub fileAbsenden()
        If bTimerAbsendenFlag = False Then
            bTimerAbsendenFlag = True
            SyncLock fileSenders
                For i As Integer = 0 To fileSenders.Count - 1
                    If fileSenders(i).bIgnorieren = False Then
                        If fileSenders(i).getLastOneSent() = False Then
                            Dim tiFleTransmission As New Ticket()
                            tiFleTransmission.setReceiverID(fileSenders(i).getEmpfaengerID())
                            tiFleTransmission.setSenderID(sMyID)
                            If fileSenders(i).getInfoSchonVersendet() = True Then
                                tiFleTransmission.setData(fileSenders(i).getID() & Globales.fleTrennzeichen & fileSenders(i).getData())
                            Else
                                tiFleTransmission.setData(fileSenders(i).getID() & Globales.fleTrennzeichen & fileSenders(i).getInfo())
                            End If

                            tiFleTransmission.setApplicationID("Filetransfer")

                            con.send("fle" & tiFleTransmission.ToString(), "ukn", False)
                        Else
                            Dim tiFleTransmission As New Ticket()
                            tiFleTransmission.setReceiverID(fileSenders(i).getEmpfaengerID())
                            tiFleTransmission.setSenderID(sMyID)
                            tiFleTransmission.setData(fileSenders(i).getID() & Globales.fleTrennzeichen & "ENDEERREICHT")
                            tiFleTransmission.setApplicationID("Filetransfer")

                            con.send("fle" & tiFleTransmission.ToString(), "ukn", False)

                            fileSenders(i).close()
                            fileSenders(i).bIgnorieren = True
                        End If
                    End If
                Next
            End SyncLock
            bTimerAbsendenFlag = False
        End If
    End Sub

    ''' <summary>
    ''' Dispatches an incoming file message by transfer ID. An unknown ID creates a FileReceiver
    ''' from the payload, the first message a sender emits. A known ID either ends the transfer,
    ''' aborts it or appends data. Any constructor failure is shown in a message box and no receiver
    ''' is added.
    ''' </summary>
    Private Sub fileAuswertung(ByVal sFle As String)

        Dim bBekannterEmpfänger As Boolean = False

        Dim newTicket As New Ticket()
        newTicket.fromString(sFle)

        Dim sTicket() As String = Split(newTicket.getData(), Globales.fleTrennzeichen)

        Dim sID As String = sTicket(0)
        Dim MsgFromFile As String = sTicket(1)

        Dim i As Integer = 0

        SyncLock fileReceivers
            For i = 0 To fileReceivers.Count - 1
                ' After Exit For, i still points at the matching receiver, which the Select below
                ' relies on.
                If fileReceivers(i).isID(sID) = True Then
                    bBekannterEmpfänger = True
                    Exit For
                End If
            Next

            If bBekannterEmpfänger = False Then
                Try
                    fileReceivers.Add(New FileReceiver(MsgFromFile))
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try

            Else
                Select Case MsgFromFile
                    Case "ENDEERREICHT"
                        fileReceivers(i).close()

                        fileReceivers.Remove(fileReceivers(i))
                    Case "ABBRUCH"
                        fileReceivers(i).abbruch()

                        fileReceivers.Remove(fileReceivers(i))
                    Case Else
                        fileReceivers(i).addData(MsgFromFile)
                End Select
            End If
        End SyncLock

    End Sub

    ''' <summary>
    ''' Accepts a ticket only if its application ID equals the one passed to the constructor; others
    ''' are reported on the console and dropped.
    ''' </summary>
    Private Sub addTicketToPostEingang(ByVal sTIK As String)

        Dim tiAngekommen As New Ticket()
        tiAngekommen.fromString(sTIK)

        Dim sTicketPrgID As String = tiAngekommen.getApplicationID()

        If sTicketPrgID = sMyPrg Then

            SyncLock angekommeneTickets
                angekommeneTickets.Add(tiAngekommen)
            End SyncLock

            RaiseEvent TicketArrived()
        Else
            Console.WriteLine("Das angekommene Ticket von " & tiAngekommen.getSenderID() & " ist nicht kompatibel!")
        End If

    End Sub

    ''' <summary>
    ''' Replaces the whole list with the "="-separated IDs, e.g. "a=b" gives "a" and "b". An empty
    ''' input yields one empty entry, as Split returns a single empty string.
    ''' </summary>
    Private Sub setIDlist(ByVal sIDS As String)

        Dim sIDarray() As String = Split(sIDS, "=")

        SyncLock sIDlist
            sIDlist.Clear()

            For Each sID As String In sIDarray
                sIDlist.Add(sID)
            Next
        End SyncLock

    End Sub

    Private Sub verbindungTrennen()
        con.send("off", "ukn", False)
    End Sub

    ''' <summary>
    ''' The first three characters are the command and the rest is its payload, e.g. "yidABC" sets
    ''' the own ID to "ABC". A non-empty message shorter than three characters makes Substring
    ''' throw.
    ''' </summary>
    Private Sub tickVerwerten(ByVal sTick As String)
        If Not sTick = "" Then
            Dim sBefehl As String = sTick.Substring(0, 3)
            Dim sNachricht As String = sTick.Substring(3)

            Select Case sBefehl
                Case "ids"
                    setIDlist(sNachricht)
                    ' Each new ID list is answered with "mid" before listeners hear of the change.
                    con.send("mid", "ukn", False)
                    RaiseEvent IDlistChanged()
                Case "yid"
                    sMyID = sNachricht
                    RaiseEvent GotMyID()
                Case "tik"
                    addTicketToPostEingang(sNachricht)
                Case "fle"
                    fileAuswertung(sNachricht)
                Case Else
                    Console.WriteLine("What shall " & sBefehl & " be?")
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Runs when the connection reports new messages and handles each one returned by getMessages.
    ''' </summary>
    Private Sub angekommeneNachrichtenBesorgen() Handles con.nachrichtEingetroffen

        For Each sNachricht As String In con.getMessages()
            tickVerwerten(sNachricht)
        Next

    End Sub

#End Region

#Region "get und set"

    ''' <summary>
    ''' Sums download rates only; senders do not contribute.
    ''' </summary>
    Public Function getTransmissionRateInKBperSecound() As Integer
        Dim iReturn As Integer = 0

        SyncLock fileReceivers
            If fileReceivers.Count > 0 Then
                For i As Integer = 0 To fileReceivers.Count - 1
                    iReturn += fileReceivers(i).getKBproSekunde()
                Next
            End If
        End SyncLock

        Return iReturn

    End Function

    Private Sub BereitschaftGeaendertSub() Handles con.bereitschaftGeaendert
        RaiseEvent StatusChanged()
    End Sub

    ''' <summary>
    ''' Overwrites the sender and application ID on the caller's ticket before sending, so values
    ''' set there are ignored.
    ''' </summary>
    Public Sub sendTicket(ByVal tiTicketZumVersenden As Ticket)

        tiTicketZumVersenden.setSenderID(sMyID)
        tiTicketZumVersenden.setApplicationID(sMyPrg)

        con.send("tik" & tiTicketZumVersenden.ToString(), "ukn", False)

    End Sub

    Public Function getIDlist() As List(Of String)

        SyncLock sIDlist
            Dim liReturn As New List(Of String)


            For Each sID As String In sIDlist
                liReturn.Add(sID)
            Next

            liReturn.Add("@all")
            Return liReturn



        End SyncLock

    End Function

    Public Function getMyID() As String
        Return sMyID
    End Function

    Public Function getStatus() As AccessState
        Return con.getAccessState()
    End Function

    ''' <summary>
    ''' Hands over the inbox and clears it under the same lock, so each ticket is returned exactly
    ''' once.
    ''' </summary>
    Public Function getInboxTickets() As List(Of Ticket)
        SyncLock angekommeneTickets
            Dim tiReturn As New List(Of Ticket)

            For Each tiTicketFromPool As Ticket In angekommeneTickets
                tiReturn.Add(tiTicketFromPool)
            Next

            angekommeneTickets.Clear()

            Return tiReturn
        End SyncLock

    End Function

#End Region

End Class
