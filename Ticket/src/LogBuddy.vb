''' <summary>
''' Static front end for logging. Each WriteConsole overload prints a timestamped line to the
''' console, and three of the five also hand the entry to LogManager to be buffered until the next
''' save. init must run first: it sets bLoggingEnabled and calls LogManager.startLogging, which
''' creates the level list that addLog checks and the timer that setSaveTime changes.
''' </summary>
Class LogBuddy
    Private Shared bLoggingEnabled As Boolean = False

    Private Shared Sub enableLog()
        bLoggingEnabled = True
    End Sub

    Public Shared Sub init()
        enableLog()

        Dim lev As New List(Of LogManager.LogLevels)

        lev.Add(LogManager.LogLevels.All)

        ' Saves every minute with all levels enabled; setSaveTime and setLogLevel can change both
        ' later.
        LogManager.startLogging(1, lev)
    End Sub

    Public Shared Sub setLogLevel(ByVal lev As List(Of LogManager.LogLevels))
        LogManager.setLogLevel(lev)
    End Sub

    Private Shared Sub WriteConsole(ByVal text As String)
        schreibe("[" & GetDate() & " " & GetTime() & "] " & text)
    End Sub

    Public Shared Sub WriteConsole(ByRef serverlog As ServerLog)

        LogManager.addLog(serverlog)

        schreibe("[" & GetDate() & " " & GetTime() & "] " & serverlog.Servernachricht)
    End Sub

    Public Shared Sub saveLogs(Optional ByVal sAlternativeDatei As String = "")
        LogManager.SaveLogs(sAlternativeDatei)
    End Sub

    Public Shared Sub WriteConsole(ByVal allgLog As AllgemeinLog)
        ' Only AllgemeinLog output depends on init having run; the other overloads print
        ' regardless of bLoggingEnabled.
        If bLoggingEnabled Then
            LogManager.addLog(allgLog)
            schreibe(allgLog.getLogString())
        End If
    End Sub

    Public Shared Sub WriteConsole(ByRef clientlog As ClientLog)

        LogManager.addLog(clientlog)

        ' Prints the short sStatus label (OFF, ON or AWAY), while the buffered entry later writes
        ' the longer getLogString text.
        schreibe("[" & GetDate() & " " & GetTime() & "] " & "GHOST " & clientlog.Client & ": " & clientlog.sStatus)
    End Sub

    Public Shared Sub WriteConsole(ByRef Ticket As Ticket, ByVal text As String)
        schreibe("[" & GetDate() & " " & GetTime() & "] " & text)
    End Sub

    Public Shared Sub addLog(ByRef Log As LogOberklasse)
        LogManager.addLog(Log)
    End Sub


    Public Shared Sub setSaveTime(ByVal SavetimeInMin As Integer)
        LogManager.setSaveInterval(SavetimeInMin)

        schreibe("SaveTimeIntervall now " & SavetimeInMin & " minutes ...")
    End Sub


    Private Shared Function GetTime() As Date
        Return TimeOfDay
    End Function

    Private Shared Function GetDate() As Date
        Return DateTime.Today
    End Function

    Private Shared Sub schreibe(ByVal sText As String)
        Console.WriteLine(sText)
    End Sub

    Public Shared Sub setAlternativeLogDatei(ByVal sDat As String)
        LogManager.setAlternativeLogDatei(sDat)
    End Sub

    Public Shared Sub clearConsole()
        Console.Clear()
    End Sub

End Class
