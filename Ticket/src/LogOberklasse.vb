''' <summary>
''' Abstract base of the log entries, holding a remark, a date and a time as separate Date values.
''' Each subclass supplies getLogString, the line LogManager writes to the file, and getLogType, the
''' name its level filter matches.
''' </summary>
Friend MustInherit Class LogOberklasse
    Protected sAnmerkung As String
    Protected dDatum As Date
    Protected tZeit As Date

    Public MustOverride Function getLogString() As String

    Public MustOverride Function getLogType() As String

    Public Sub New(ByVal anmerkung As String, ByVal datum As Date, ByVal zeit As Date)
        Me.Anmerkung = anmerkung
        dDatum = datum
        tZeit = zeit
    End Sub

    Public Property Anmerkung() As String
        Get
            Return sAnmerkung
        End Get
        Set(ByVal value As String)
            sAnmerkung = value
        End Set
    End Property

    Public Property Datum() As Date
        Get
            Return dDatum
        End Get
        Set(ByVal value As Date)
            dDatum = value
        End Set
    End Property

    Public Property Zeit() As Date
        Get
            Return tZeit
        End Get
        Set(ByVal value As Date)
            tZeit = value
        End Set
    End Property

End Class
