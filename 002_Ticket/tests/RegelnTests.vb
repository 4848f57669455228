Imports System.IO
Imports Ticket
Imports Xunit

Public Class RegelnTests

    <Fact>
    Public Sub Ticket_behaeltAlleSechsFelder()
        Dim original As New Ticket.Ticket("Message", "7", "Hallo <b>Welt</b>")
        original.setSenderID("3")
        original.setApplicationID("ChatServer")
        Dim kopie As New Ticket.Ticket()
        kopie.fromString(original.ToString())
        Assert.Equal({"Message", "ChatServer", "3", "7", original.getDate(), "Hallo <b>Welt</b>"},
                     {kopie.getCommand(), kopie.getApplicationID(), kopie.getSenderID(), kopie.getReceiverID(), kopie.getDate(), kopie.getData()})
    End Sub

    <Fact>
    Public Sub Verschluesselung_HinUndZurueck_FalscherSchluesselGibtLeer()
        Dim sText As String = "Grüße an alle" & Globales.sTrennVerbindungsInformationen & "1.44"
        Assert.Equal(sText, Verschluesselung.entschluesseln(Verschluesselung.verschluesseln(sText, "richtig"), "richtig"))
        ' A fixed cipher text of "Grüße an alle" under "richtig", so the wrong key's padding check fails every run.
        Const sFest As String = "VIFQKta5da8LunHWrkJ0313Jl5+s7drkYLHmplrO/9M="
        Assert.Equal("Grüße an alle", Verschluesselung.entschluesseln(sFest, "richtig"))
        Assert.Equal("", Verschluesselung.entschluesseln(sFest, "falsch"))
    End Sub

    ' 5000 bytes: blocks of 6 and a shorter last one; 3000 bytes: exactly 750 blocks of 4; and an empty file.
    <Theory>
    <InlineData(5000)>
    <InlineData(3000)>
    <InlineData(0)>
    Public Sub Datei_wirdZerlegtUndZusammengesetzt(ByVal iLaenge As Integer)
        Dim sQuelle As String = TicketPoolTests.Zufallsdatei(iLaenge)
        Dim sZiel As String = sQuelle & ".ziel"
        Dim sender As New FileSender(sQuelle, sZiel, "2")
        Dim empfaenger As New FileReceiver(sender.getInfo())
        Do Until sender.getLastOneSent()
            empfaenger.addData(sender.getData())
        Loop
        sender.close()
        empfaenger.close()
        Assert.Equal(File.ReadAllBytes(sQuelle), File.ReadAllBytes(sZiel))
    End Sub
End Class
