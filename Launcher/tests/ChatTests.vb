Imports System.IO
Imports Launcher
Imports Ticket
Imports Xunit
Imports Formulare = Launcher.My.MyProject

''' <summary>
''' Joins the Launcher collection, so xUnit hands in the shared Umgebung fixture and runs these
''' tests one after another with the other Launcher tests, which use the same ticket server on port
''' 7000 and the same My.Forms instances.
''' </summary>
<Collection("Launcher")>
Public Class ChatTests
    ''' <summary>
    ''' Its TicketServer gives access to the server's console, which the kick and ban test types
    ''' commands into.
    ''' </summary>
    Private ReadOnly umgebung As Umgebung

    ''' <summary>
    ''' xUnit passes the collection's single Umgebung instance, built once for every test in the
    ''' collection.
    ''' </summary>
    Public Sub New(ByVal umgebung As Umgebung)
        Me.umgebung = umgebung
    End Sub

    ' Opens the chat as bChat's handler does (main_page.Serverstatus keeps bChat disabled) and
    ' waits until it has logged in and lists its own ID and @all.
    Private Shared Function ChatOeffnen(ByVal haupt As main_page) As ChatOnline
        ' The handler is private, so reflection invokes it directly, and the disabled button's
        ' Enabled state does not block the call.
        Oberflaeche.Handler(haupt, "bChat_Click", haupt.bChat, EventArgs.Empty)
        ' The handler showed the default instance of Username, so this reads that same window.
        Dim name As Username = Formulare.Forms.Username
        Assert.True(name.Visible)
        name.tbUsername.Text = "Tester"
        name.bChat.PerformClick()
        ' Closing a window shown with Show disposes it, so IsDisposed proves that bChat_Click
        ' closed the name window.
        Assert.True(name.IsDisposed)
        ' This is the instance that Username opened and that logged in as "Tester".
        Dim chat As ChatOnline = Formulare.Forms.ChatOnline
        ' IDUpdating runs on the pool's thread and chooses the receiver after filling the list.
        Oberflaeche.Bis(Function() chat.cmbReceiver.Items.Count = 2 AndAlso chat.cmbReceiver.Text = "@all")
        Return chat
    End Function

    ''' <summary>
    ''' Logs a second client in to the same server with the application ID "ChatServer" and no
    ''' password. An empty ID means that login has not yet finished, so the loop waits on it. Bis
    ''' pumps messages while it polls, so the chat window keeps handling its own events.
    ''' </summary>
    Private Shared Function Anmelden() As TicketPool
        Dim pool As New TicketPool(7000, "localhost", "", "ChatServer")
        Oberflaeche.Bis(Function() pool.getMyID() <> "")
        Return pool
    End Function

    <Fact>
    Public Sub Chat_EmpfaengerSendenEmpfangenLinkVerlassen()
        Oberflaeche.Ausfuehren(Sub()
                                   Dim haupt As main_page = Formulare.Forms.main_page
                                   haupt.Show()
                                   Assert.False(haupt.bChat.Enabled)
                                   Dim chat As ChatOnline = ChatOeffnen(haupt)
                                   ' The list holds only [own ID, "@all"] at this point, so index
                                   ' 0 is the chat's own ID.
                                   Dim sMeineID As String = CStr(chat.cmbReceiver.Items(0))
                                   Dim anderer As TicketPool = Anmelden()
                                   ' The new client makes three entries, and the list refill sets
                                   ' the receiver back to "@all".
                                   Oberflaeche.Bis(Function() chat.cmbReceiver.Items.Count = 3 AndAlso chat.cmbReceiver.Text = "@all")
                                   ' Chooses the other client as the receiver of the private
                                   ' message below.
                                   chat.cmbReceiver.Text = anderer.getMyID()
                                   Dim dritter As TicketPool = Anmelden()
                                   ' A third client joins. During the refill the text can be
                                   ' briefly empty, so the wait needs a non-empty text before it
                                   ' checks that the chosen receiver was kept.
                                   Oberflaeche.Bis(Function() chat.cmbReceiver.Items.Count = 4 AndAlso chat.cmbReceiver.Text <> "")
                                   Assert.Equal(anderer.getMyID(), chat.cmbReceiver.Text)

                                   chat.tbInput.Text = "Hallo"
                                   ' Enter in the input box sends the text to the chosen receiver.
                                   Oberflaeche.Handler(chat, "tbInput_KeyDown", chat.tbInput, New KeyEventArgs(Keys.Enter))
                                   Dim angekommen As New List(Of Ticket.Ticket)
                                   ' Tickets are collected over several polls until at least one
                                   ' has arrived.
                                   Oberflaeche.Bis(Function()
                                                       angekommen.AddRange(anderer.getInboxTickets())
                                                       Return angekommen.Count > 0
                                                   End Function)
                                   ' Expected format: two-digit day and month, then the time, then
                                   ' the name entered in Username and the text.
                                   Assert.Matches("^\[\d\d\.\d\d \| \d\d:\d\d:\d\d\] Tester: Hallo$", angekommen(0).getData())
                                   Assert.Equal(sMeineID, angekommen(0).getSenderID())
                                   ' Sending clears the input box.
                                   Assert.Equal("", chat.tbInput.Text)
                                   ' A broadcast from the other client has to appear in the chat's
                                   ' output.
                                   anderer.sendTicket(New Ticket.Ticket("Message", "@all", "Hallo zurück"))
                                   Oberflaeche.Bis(Function() chat.rtbOutput.Text.Contains("Hallo zurück"))
                                   ' The third client may hold the "Hallo zurück" broadcast, which
                                   ' does not end in "Hallo". Filtering for "Hallo" therefore
                                   ' checks only that the private message did not reach this
                                   ' client.
                                   Assert.Empty(dritter.getInboxTickets().FindAll(Function(t) t.getData().EndsWith("Hallo")))

                                   ' The input box is empty now, so Enter brings a message box
                                   ' instead of sending.
                                   Oberflaeche.Handler(chat, "tbInput_KeyDown", chat.tbInput, New KeyEventArgs(Keys.Enter))
                                   Assert.Equal("Geben Sie bitte Ihre Nachricht ein!", Oberflaeche.Meldung())

                                   ' A clicked link starts a process that the form exposes as
                                   ' browser, with the URL as its only argument.
                                   Oberflaeche.Handler(chat, "rtbOutput_LinkClicked", chat.rtbOutput, New LinkClickedEventArgs("http://www.example.org/"))
                                   chat.browser.WaitForExit()
                                   Assert.Equal(0, chat.browser.ExitCode)
                                   Assert.Equal("http://www.example.org/", chat.browser.StartInfo.Arguments)

                                   ' The chosen receiver leaves: @all is chosen again.
                                   anderer.dispose()
                                   ' Leaving removes one entry, which gives 3. The wait needs a
                                   ' non-empty text because the list refill clears it for a
                                   ' moment.
                                   Oberflaeche.Bis(Function() chat.cmbReceiver.Items.Count = 3 AndAlso chat.cmbReceiver.Text <> "")
                                   Assert.Equal("@all", chat.cmbReceiver.Text)

                                   ' Hiding the main window first means its Visible state can only
                                   ' come back through the back button.
                                   haupt.Hide()
                                   ' Going back also logs the chat out, so the third client's ID
                                   ' list loses the chat's ID.
                                   chat.bBack_Launcher.PerformClick()
                                   Assert.True(haupt.Visible)
                                   Oberflaeche.Bis(Function() Not dritter.getIDlist().Contains(sMeineID))
                                   dritter.dispose()
                               End Sub)
    End Sub

    <Fact>
    Public Sub Chat_KickUndBanSchliessenFenster()
        Oberflaeche.Ausfuehren(Sub()
                                   Dim haupt As main_page = Formulare.Forms.main_page
                                   haupt.Show()
                                   Dim chat As ChatOnline = ChatOeffnen(haupt)
                                   ' Kicks the chat's own ID, which is entry 0 of its receiver
                                   ' list.
                                   umgebung.TicketServer.Befehl("kick " & CStr(chat.cmbReceiver.Items(0)))
                                   ' The message box text is caught by the Oberflaeche timer,
                                   ' which also closes the box.
                                   Assert.Equal("Du wurdest gekickt.", Oberflaeche.Meldung())
                                   ' A kick closes and disposes the chat window.
                                   Oberflaeche.Bis(Function() chat.IsDisposed)
                                   ' The disposed window means My.Forms builds a new ChatOnline,
                                   ' which logs in again under a new ID.
                                   chat = ChatOeffnen(haupt)
                                   umgebung.TicketServer.Befehl("ban " & CStr(chat.cmbReceiver.Items(0)))
                                   Assert.Equal("Du wurdest Verbannt.", Oberflaeche.Meldung())
                                   Oberflaeche.Bis(Function() chat.IsDisposed)
                               End Sub)
        ' The ban holds this machine's MAC: an empty list lets the other tests log in again.
        File.Delete(Path.Combine(umgebung.TicketServer.Ordner, ".mac.list"))
    End Sub
End Class
