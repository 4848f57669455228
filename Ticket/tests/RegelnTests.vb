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
    ' The source is open in another reader, and the target holds an older file.
    <Theory>
    <InlineData(5000)>
    <InlineData(3000)>
    <InlineData(0)>
    Public Sub Datei_wirdZerlegtUndZusammengesetzt(ByVal iLaenge As Integer)
        Dim sQuelle As String = TicketPoolTests.Zufallsdatei(iLaenge)
        Dim sZiel As String = sQuelle & ".ziel"
        File.WriteAllText(sZiel, "alte Datei")
        Using leser As FileStream = File.OpenRead(sQuelle)
            Dim sender As New FileSender(sQuelle, sZiel, "2")
            Dim empfaenger As New FileReceiver(sender.getInfo())
            Do Until sender.getLastOneSent()
                empfaenger.addData(sender.getData())
            Loop
            sender.close()
            empfaenger.close()
        End Using
        Assert.Equal(File.ReadAllBytes(sQuelle), File.ReadAllBytes(sZiel))
    End Sub

    ' The first ban creates the list file, as a black list that holds the MAC.
    <Fact>
    Public Sub Bann_legtListeAnUndSperrt()
        Dim sListe As String = Path.Combine(ServerProzess.NeuerOrdner(), ".mac.list")
        Assert.True(Tools.ban(sListe, "02:FC:00:00:00:09"))
        Assert.Contains("02:FC:00:00:00:09", Tools.getBlackList(sListe))
    End Sub

    ' A log whose text fails while the logs are saved leaves the lock free for the next save.
    <Fact>
    Public Sub Protokoll_FehlerBeimSpeichernGibtSperreFrei()
        Dim sDatei As String = Path.GetTempFileName()
        LogManager.setLogLevel(New List(Of LogManager.LogLevels) From {LogManager.LogLevels.All})
        LogManager.addLog(New TicketLog(Nothing, "ohne Ticket", Today, Now))
        LogManager.SaveLogs(sDatei)
        Dim zweites As New Threading.Thread(Sub() LogManager.SaveLogs(sDatei)) With {.IsBackground = True}
        zweites.Start()
        Assert.True(zweites.Join(10000))
    End Sub
End Class
