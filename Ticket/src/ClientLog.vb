''' <summary>
''' Log entry for a client's connection status. The integer status is compared with StatusEnum (0
''' Offline, 1 Online, 2 Away), and any other value reads as away, both in the short sStatus label
''' and in the full getLogString line. getLogType returns the fixed name ClientLog, which
''' LogManager's filter keeps under the All or Connects levels.
''' </summary>
Friend Class ClientLog
    Inherits LogOberklasse

    Private Enum StatusEnum
        Offline
        Online
        Away
    End Enum

    Private sClient As String
    ''' <summary>
    ''' Held as a plain Integer, so values such as 5 or -1 are accepted and land in the away branch
    ''' below.
    ''' </summary>
    Private iStatus As Integer

    Public Sub New(ByVal client As String, ByVal status As Integer, ByVal anmerkung As String, ByVal datum As Date, ByVal zeit As Date)
        MyBase.New(anmerkung, datum, zeit)
        sClient = client
        iStatus = status

    End Sub

    Public Property Client() As String
        Get
            Return sClient
        End Get
        Set(ByVal value As String)
            sClient = value
        End Set
    End Property

    Public Property Status() As Integer
        Get
            Return iStatus
        End Get
        Set(ByVal value As Integer)
            iStatus = value
        End Set
    End Property


    Public Property sStatus() As String
        Get
            Dim sStat As String = ""
            If iStatus = StatusEnum.Offline Then
                sStat = "OFF"
            ElseIf iStatus = StatusEnum.Online Then
                sStat = "ON"
            Else
                'away
                sStat = "AWAY"
            End If

            Return sStat
        End Get
        Private Set(ByVal value As String)

        End Set
    End Property

    Public Overrides Function getLogString() As String
        Dim sLogString As String = ""

        sLogString &= "[" & Datum & " " & Zeit & "] Client: GHOST " & sClient
        If iStatus = StatusEnum.Offline Then
            sLogString &= " logged off / " & Anmerkung
        ElseIf iStatus = StatusEnum.Online Then
            sLogString &= " logged in / " & Anmerkung
        Else
            'away
            sLogString &= " is gone / " & Anmerkung
        End If

        Return sLogString
    End Function

    Public Overrides Function getLogType() As String
        Return "ClientLog"
    End Function
End Class
