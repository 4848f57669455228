Imports System.IO
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' Class ClientSlot
''' </summary>
Class ClientSlot
    ''' <summary>
    ''' Set by AllesBeendenFuerShutdownCon and checked only in the listen loop condition, so
    ''' listening stops after the current iteration, that is once the pending ReadLine returns or
    ''' fails.
    ''' </summary>
    Private bAllesBeendenFuerShutdownCon As Boolean = False
    Private iPort As Integer = 0
    Private client As New TcpClient
    Private stream As NetworkStream
    Private streamr As StreamReader
    Private streamw As StreamWriter
    ''' <summary>
    ''' Bodies of "ukn" messages: the listen thread adds them and getMessages drains them, and both
    ''' lock on this list.
    ''' </summary>
    Private sMessages As New List(Of String)
    Private myStatus As Status = Status.Getrennt
    Private thrListen As Thread

    ''' <summary>
    ''' Stays Waiting until the server answers "ok" to the connection info. Until then send passes
    ''' only internal messages.
    ''' </summary>
    Private myBereitschaft As TicketPool.AccessState = TicketPool.AccessState.Waiting
    Private sID As String = ""
    Private sHost As String = ""
    ''' <summary>
    ''' Encrypts and decrypts every line in both directions. It is replaced once the key exchange
    ''' reaches step 3.
    ''' </summary>
    Private sKey As String = "<initial-key>"
    Private sServerPassword As String
    Enum Status As Integer
        Verbunden = 0
        Getrennt = 1
    End Enum

    ''' <summary>
    ''' Raised on the listen thread, so handlers run there and not on the caller's thread.
    ''' </summary>
    Public Event nachrichtEingetroffen()
    Public Event bereitschaftGeaendert()

    Public Sub New(ByVal iPort As Integer, ByVal sHost As String, ByVal sServerPassword As String)
        Me.sServerPassword = sServerPassword
        Me.iPort = iPort
        Me.sHost = sHost
    End Sub
    ''' <summary>
    ''' Only sets the flag and closes nothing, so listen keeps blocking in ReadLine until a line
    ''' arrives or the read fails.
    ''' </summary>
    Public Sub AllesBeendenFuerShutdownCon()
        bAllesBeendenFuerShutdownCon = True
    End Sub
    ''' <summary>
    ''' Returns True unless Close throws. It has no declared type, so the Boolean comes back as
    ''' Object.
    ''' </summary>
    Private Function verbindungKappen()
        Dim bErgebnis As Boolean = False
        Try
            client.Close()
            bErgebnis = True
        Catch ex As Exception
        End Try
        Return bErgebnis
    End Function
    ''' <summary>
    ''' Works only from Getrennt. Any exception while connecting is swallowed and gives False, and
    ''' so does a client that stays unconnected.
    ''' </summary>
    Public Function connect() As Boolean
        Dim bErgebnis As Boolean = False
        If myStatus = Status.Getrennt Then
            Try
                client.Connect(sHost, iPort)
                If client.Connected Then
                    stream = client.GetStream()
                    streamw = New StreamWriter(stream)
                    streamr = New StreamReader(stream)
                    thrListen = New Thread(AddressOf listen)
                    ' The status is set before the thread starts because listen's handshake
                    ' replies go through send, which refuses anything unless the status is
                    ' Verbunden.
                    myStatus = Status.Verbunden
                    thrListen.Start()
                    bErgebnis = True
                End If
            Catch ex As Exception
            End Try
        End If
        Return bErgebnis
    End Function
    ''' <summary>
    ''' The type prefix goes in front of the text and the whole line is encrypted with the current
    ''' key. Handshake replies pass bIntern True because the access state is still Waiting then.
    ''' </summary>
    Public Function send(ByVal sText As String, ByVal sTypPraefix As String, Optional ByVal bIntern As Boolean = False) As Boolean
        Dim bErgebnis As Boolean = False
        If myStatus = Status.Verbunden And (getAccessState() = TicketPool.AccessState.Ready Or bIntern = True) Then
            Try
                ' Sends from callers and from the listen thread share one writer, and this lock
                ' keeps their lines from interleaving.
                SyncLock streamw
                    streamw.WriteLine(Verschluesselung.verschluesseln(sTypPraefix & sText, sKey))
                    streamw.Flush()
                End SyncLock
                bErgebnis = True
            Catch ex As Exception
            End Try
        End If
        Return bErgebnis
    End Function
    ''' <summary>
    ''' Server password, version and MAC joined by the shared separator, sent as "spw" right after
    ''' the key exchange.
    ''' </summary>
    Private Function getVerbindungsInformationen() As String
        Return sServerPassword & Globales.sTrennVerbindungsInformationen & Globales.sVersion & Globales.sTrennVerbindungsInformationen & Tools.getMac()
    End Function
    Private Sub listen()
        Dim sNachricht As String
        Dim sInhalt As String
        Dim sTyp As String

        Do
            Try
                Dim sZeile As String = streamr.ReadLine()
                If sZeile Is Nothing Then Exit Do
                sNachricht = Verschluesselung.entschluesseln(sZeile, sKey)
                ' The first three characters pick the message type and the rest is the content. A
                ' line shorter than three characters throws, and the Catch only checks the
                ' connection before the loop goes on.
                sTyp = sNachricht.Substring(0, 3)
                sInhalt = sNachricht.Substring(3)
                Select Case sTyp
                    Case "key"
                        ' At step 3 nextStep yields the final key. Otherwise its result is the
                        ' next exchange step and goes back under "key", still encrypted with the
                        ' old key.
                        If SchluesselAustausch.getStep(sInhalt) = 3 Then
                            sKey = SchluesselAustausch.nextStep(sInhalt)
                            ' sKey has already been replaced at this point, so the connection info
                            ' goes out under the new key.
                            send(getVerbindungsInformationen(), "spw", True)
                        Else
                            send(SchluesselAustausch.nextStep(sInhalt), "key", True)
                        End If
                    Case "spw"
                        verarbeiteVerbindungsInfoAntwort(sInhalt)
                    Case "ukn"
                        SyncLock sMessages
                            sMessages.Add(sInhalt)
                        End SyncLock
                        RaiseEvent nachrichtEingetroffen()
                    Case "svc"
                        ' Answered internally, so the reply goes out whatever the access state is.
                        send("service", "svc", True)
                    Case "ban"
                        setBereitschaft(TicketPool.AccessState.Banned)
                    Case "kik"
                        setBereitschaft(TicketPool.AccessState.Kicked)
                End Select

            Catch ex As Exception
                pruefeObNochVerbunden()
            End Try
        Loop While client.Connected = True And bAllesBeendenFuerShutdownCon = False
        ' Reached when the peer closes the stream (ReadLine gives Nothing), when the socket drops,
        ' or on a shutdown request.
        myStatus = Status.Getrennt
        pruefeObNochVerbunden()
    End Sub
    ''' <summary>
    ''' "ok" makes the slot Ready. Every other answer, known or not, closes the client, and a known
    ''' refusal sets its own state first.
    ''' </summary>
    Private Sub verarbeiteVerbindungsInfoAntwort(ByVal sVerbindungInfoAntwort As String)
        Dim bDrin As Boolean = False
        Select Case sVerbindungInfoAntwort
            Case "ok"
                setBereitschaft(TicketPool.AccessState.Ready)
                bDrin = True
            Case "wrongPw"
                setBereitschaft(TicketPool.AccessState.WrongServerPassword)
            Case "wrongMAC"
                setBereitschaft(TicketPool.AccessState.MACnotAccepted)
            Case "wrongVer"
                setBereitschaft(TicketPool.AccessState.WrongVersion)
        End Select
        If bDrin = False Then
            verbindungKappen()
        End If
    End Sub
    Public Function getAccessState() As TicketPool.AccessState
        Return myBereitschaft
    End Function
    ''' <summary>
    ''' Raises the event only on a real change, so repeated "ban" lines or repeated disconnect
    ''' checks notify once.
    ''' </summary>
    Private Sub setBereitschaft(ByVal neuBereitschaft As TicketPool.AccessState)
        If neuBereitschaft <> myBereitschaft Then
            myBereitschaft = neuBereitschaft
            RaiseEvent bereitschaftGeaendert()
        End If
    End Sub
    ''' <summary>
    ''' Called from listen's Catch and after its loop ends, turning a dropped socket into
    ''' Disconnected.
    ''' </summary>
    Private Sub pruefeObNochVerbunden()
        If client.Connected = False Then
            setBereitschaft(TicketPool.AccessState.Disconnected)
        End If
    End Sub
    ''' <summary>
    ''' Copies and clears the list under one lock, so each message goes to only one call. An empty
    ''' queue gives an empty list.
    ''' </summary>
    Public Function getMessages() As List(Of String)
        Dim lsMeine As New List(Of String)
        SyncLock sMessages
            For Each s As String In sMessages
                lsMeine.Add(s)
            Next
            sMessages.Clear()
        End SyncLock
        Return lsMeine
    End Function
End Class
