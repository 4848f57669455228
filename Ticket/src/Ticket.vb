''' <summary>
''' Holds one message with six text fields (command, application ID, sender, receiver, date and
''' data) and converts it to and from a single string joined by "&lt;SPLIT&gt;". Both constructors
''' stamp the local time. fromString overwrites every field, the date included, with the received
''' values.
''' </summary>
Public Class Ticket

    Private sTrennZeichen As String = "<SPLIT>"
    Private Dos As String
    Private Prg As String
    Private Abs As String
    Private Dta As String
    Private Emf As String
    Private Dte As String

    Public Sub New(ByVal sCommand As String, ByVal sReceiverID As String, ByVal sData As String)
        Dos = sCommand
        Emf = sReceiverID
        Dta = sData
        datumSetzen()
    End Sub

    Public Sub New()
        datumSetzen()
    End Sub

    Private Sub datumSetzen()
        ' Stored as text in the current culture's default date format.
        Dte = My.Computer.Clock.LocalTime.ToString()
    End Sub

    Public Overrides Function ToString() As String
        Dim sReturn As String = ""

        ' Fields never set are Nothing and concatenate as empty strings, so the output always has
        ' six parts, with the data last.
        sReturn = sReturn & (Dos & sTrennZeichen)
        sReturn = sReturn & (Prg & sTrennZeichen)
        sReturn = sReturn & (Abs & sTrennZeichen)
        sReturn = sReturn & (Emf & sTrennZeichen)
        sReturn = sReturn & (Dte & sTrennZeichen)
        sReturn &= Dta

        Return sReturn
    End Function

    Public Sub fromString(ByVal sTicketString As String)

        ' The input needs at least six parts, otherwise indexing Part(5) throws.
        Dim Part() As String = Split(sTicketString, sTrennZeichen)

        Dos = Part(0)
        Prg = Part(1)
        Abs = Part(2)
        Emf = Part(3)
        Dte = Part(4)
        Dta = Part(5)
    End Sub

    Public Function getCommand() As String
        Return Dos
    End Function

    Public Function getApplicationID() As String
        Return Prg
    End Function

    Public Function getSenderID() As String
        Return Abs
    End Function

    Public Function getData() As String
        Return Dta
    End Function

    Public Function getReceiverID() As String
        Return Emf
    End Function

    Public Function getDate() As String
        Return Dte
    End Function

    Public Sub setCommand(ByVal sWert As String)
        Dos = sWert
    End Sub

    Public Sub setApplicationID(ByVal sWert As String)
        Prg = sWert
    End Sub

    Public Sub setSenderID(ByVal sWert As String)
        Abs = sWert
    End Sub

    Public Sub setData(ByVal sWert As String)
        Dta = sWert
    End Sub

    Public Sub setReceiverID(ByVal sWert As String)
        Emf = sWert
    End Sub

End Class
