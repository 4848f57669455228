''' <summary>
''' Log entry for a ticket, which stores the ticket next to the remark, date and time held by the
''' base class and renders the ticket's sender, receiver and data into one line.
''' </summary>
Friend Class TicketLog
    Inherits LogOberklasse

    Private einTicket As Ticket

    'Konstruktor mit Text per Parameter
    Public Sub New(ByVal ticket As Ticket, ByVal anmerkung As String, ByVal datum As Date, ByVal zeit As Date)
        MyBase.New(anmerkung, datum, zeit)
        einTicket = ticket
    End Sub

    'Attribut-Zugriffsfunktionen
    Public Property Ticket() As Ticket
        Get
            Return einTicket
        End Get
        Set(ByVal Value As Ticket)
            einTicket = Value
        End Set
    End Property

    'OVERRIDES
    Public Overrides Function getLogString() As String
        Dim ergebnis As String = ""
        ergebnis += "[" & Datum & " " & Zeit & "] " & "Ticket: "
        ' Requires a ticket to be set, through New or the property, because sender, receiver and
        ' data are read from it without a check.
        ergebnis += einTicket.getSenderID() & " to " & einTicket.getReceiverID() & " / " & einTicket.getData() & " / " & Anmerkung

        Return ergebnis
    End Function

    Public Overrides Function getLogType() As String
        ' Fixed tag that tells this entry kind apart from ServerLog.
        Return "TicketLog"
    End Function
End Class
