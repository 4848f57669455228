''' <summary>
''' General log entry that stamps itself with today's date and the current time when constructed and
''' passes an empty remark to the base. Its Typen name starts the formatted line and is also its log
''' type, so LogManager keeps it only under the All level.
''' </summary>
Friend Class AllgemeinLog
    Inherits LogOberklasse


    Public Enum Typen
        Verschluesselung
        Schluesselaustausch
        Tools
        Serverslot
        ServerSlotManager
        GhostManager
        TicketServer
    End Enum

    Private text As String
    Private meinTyp As Typen

    Public Sub New(ByVal sText As String, ByVal myTyp As Typen)
        MyBase.New("", DateTime.Today, TimeOfDay)
        meinTyp = myTyp
        text = sText
    End Sub

    Public Overrides Function getLogString() As String
        Dim sLogString As String = ""

        sLogString &= "[" & Datum & " " & Zeit & "] " & meinTyp.ToString & ": "

        sLogString &= text

        Return sLogString
    End Function

    Public Overrides Function getLogType() As String
        Return meinTyp.ToString
    End Function
End Class
