Imports System.IO
Imports System.Timers

Class LogManager
    Public Enum LogLevels
        All
        Tickets
        Connects
        Server
    End Enum

    ''' <summary>
    ''' Nothing until startLogging or setLogLevel assigns it; until then checkIfLoggable throws, and
    ''' addLog shows the error in a message box instead of buffering.
    ''' </summary>
    Private Shared loggerLevel As List(Of LogLevels)

    Private Shared SavetimeMin As Integer = 60
    Private Shared WithEvents tmr As Timer

    ''' <summary>
    ''' Entries waiting for the next save. addLog and SaveLogs lock this same object because the
    ''' timer raises Elapsed on a thread-pool thread.
    ''' </summary>
    Private Shared Logs As New ArrayList

    Private Shared sPfadFuerLogDateien As String = My.Application.Info.DirectoryPath & "\log"
    Private Shared sLogDateiName As String = "ticketServerLog.log"

    Private Shared sAlternativeLogDatei As String = ""
    Public Shared Sub setAlternativeLogDatei(ByVal sDat As String)
        sAlternativeLogDatei = sDat
    End Sub

    Public Shared Sub startLogging(ByVal savetimeMINparam As Integer, ByVal loggerLevelparam As List(Of LogLevels))
        SavetimeMin = savetimeMINparam
        loggerLevel = loggerLevelparam
        ' System.Timers.Timer takes milliseconds, so the 1 minute from LogBuddy.init becomes
        ' 60000. The timer repeats and calls tmr_Work on each Elapsed.
        tmr = New Timer(SavetimeMin * 60000)
        tmr.Start()
    End Sub

    Public Shared Sub setLogLevel(ByVal lev As List(Of LogLevels))
        loggerLevel = lev
    End Sub

    ''' <summary>
    ''' Rewrites the whole file: it reads and deletes the existing log, appends each buffered entry
    ''' as one line, empties the buffer and writes the combined text back. An empty argument means
    ''' log\ticketServerLog.log under the application folder.
    ''' </summary>
    Public Shared Sub SaveLogs(Optional ByVal sAlternativeDatei As String = "")
        If Not My.Computer.FileSystem.DirectoryExists(sPfadFuerLogDateien) Then
            My.Computer.FileSystem.CreateDirectory(sPfadFuerLogDateien)
        End If
        Dim sComplLogPfad As String = sPfadFuerLogDateien & "\" & sLogDateiName
        If Not sAlternativeDatei = "" Then
            sComplLogPfad = sAlternativeDatei
        End If

        Dim sLogString As String = ""
        If My.Computer.FileSystem.FileExists(sComplLogPfad) Then
            Dim oSRead As New StreamReader(sComplLogPfad)
            sLogString = oSRead.ReadToEnd()
            oSRead.Close()
            My.Computer.FileSystem.DeleteFile(sComplLogPfad)
        End If

        Try
            ' Draining and clearing under one lock keeps an entry added by another thread from
            ' being lost between the loop and Clear.
            Threading.Monitor.Enter(Logs)
            For Each Logobj As LogOberklasse In Logs
                sLogString &= Logobj.getLogString() & vbNewLine
            Next

            Logs.Clear()
        Catch ex As Exception
        Finally
            Threading.Monitor.Exit(Logs)
        End Try

        Dim oSWri As StreamWriter = New StreamWriter(sComplLogPfad)
        oSWri.Write(sLogString)
        oSWri.Close()

        ' This ServerLog is buffered through LogBuddy as well, so when the level list admits
        ' ServerLog the next save begins with a line for this one.
        Dim log As ServerLog = newServerLog("Logfile saved ...", "successfull", DateTime.Today, TimeOfDay)
        LogBuddy.WriteConsole(log)
    End Sub

    Public Shared Sub setSaveInterval(ByVal TimeInMIN As Integer)
        ' Zero or negative values leave the old interval in place; 15, for example, becomes 900000
        ' ms. tmr exists only after startLogging.
        If TimeInMIN > 0 Then
            tmr.Interval = TimeInMIN * 60000
        End If
    End Sub

    Public Shared Sub addLog(ByRef log As LogOberklasse)
        Try
            If checkIfLoggable(log) Then
                SyncLock Logs
                    Logs.Add(log)
                End SyncLock
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Shared Sub tmr_Work(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmr.Elapsed
        SaveLogs(sAlternativeLogDatei)
    End Sub

    Public Shared Function newTicketLog(ByRef pticket As Ticket, ByVal anmerkung As String, ByVal pdate As Date, ByVal ptime As Date) As TicketLog
        Return New TicketLog(pticket, anmerkung, pdate, ptime)
    End Function

    Public Shared Function newServerLog(ByVal servernachricht As String, ByVal anmerkung As String, ByVal pdate As Date, ByVal ptime As Date) As ServerLog
        Return New ServerLog(servernachricht, anmerkung, pdate, ptime)
    End Function

    Public Shared Function newClientLog(ByVal clientnachricht As String, ByVal status As Integer, ByVal anmerkung As String, ByVal pdate As Date, ByVal ptime As Date)
        Return New ClientLog(clientnachricht, status, anmerkung, pdate, ptime)
    End Function

    ''' <summary>
    ''' ClientLog, ServerLog and TicketLog pass under All or under their own level (Connects,
    ''' Server, Tickets). Every other type string, including each AllgemeinLog.Typen name, passes
    ''' only under All.
    ''' </summary>
    Private Shared Function checkIfLoggable(ByVal Log As LogOberklasse) As Boolean
        Dim bCanBeLogged As Boolean = False

        Dim sLogType As String = Log.getLogType()

        Select Case sLogType
            Case "ClientLog"
                If loggerLevel.Contains(LogLevels.All) Or loggerLevel.Contains(LogLevels.Connects) Then bCanBeLogged = True
            Case "ServerLog"
                If loggerLevel.Contains(LogLevels.All) Or loggerLevel.Contains(LogLevels.Server) Then bCanBeLogged = True
            Case "TicketLog"
                If loggerLevel.Contains(LogLevels.All) Or loggerLevel.Contains(LogLevels.Tickets) Then bCanBeLogged = True
            Case Else
                If loggerLevel.Contains(LogLevels.All) Then bCanBeLogged = True
        End Select


        Return bCanBeLogged
    End Function

End Class
