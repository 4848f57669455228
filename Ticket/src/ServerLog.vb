''' <summary>
''' Log entry for a server message, where the base class holds the remark, date and time and this
''' subclass adds the message text and renders all four as one line.
''' </summary>
Friend Class ServerLog
    Inherits LogOberklasse

    Private sServernachricht As String
    'Konstruktor mit Text 
    Public Sub New(ByVal Servernachricht As String, ByVal anmerkung As String, ByVal datum As Date, ByVal zeit As Date)
        MyBase.New(anmerkung, datum, zeit)
        Me.Servernachricht = Servernachricht
    End Sub 'New
    'Attribut-Zugriffsfunktionen
    Public Property Servernachricht() As String
        Get
            Return sServernachricht
        End Get
        Set(ByVal Value As String)
            sServernachricht = Value
        End Set
    End Property
    'OVERRIDES
    Public Overrides Function getLogString() As String
        Dim ergebnis As String = ""
        ' Date and time are joined with &, so their text follows the default Date formatting of
        ' the current culture.
        ergebnis += "[" & Datum & " " & Zeit & "] " & "Server: "
        ' For message "started" and remark "ok" this gives "[date time] Server: started / ok".
        ergebnis += Servernachricht & " / " & Anmerkung

        Return ergebnis
    End Function

    Public Overrides Function getLogType() As String
        ' Fixed tag that tells this entry kind apart from TicketLog.
        Return "ServerLog"
    End Function
End Class
