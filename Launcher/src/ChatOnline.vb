' A chat window that sends and receives Ticket objects through a TicketPool and reacts to the
' pool's events. IDlistChanged refills the receiver combo box. StatusChanged closes the form on
' kick or ban. TicketArrived appends the data of "Message" tickets to the output box. Pressing
' Enter in the input box sends a "Message" ticket to the chosen receiver, stamped with the time
' and the username read at load. The kick, ban, back and close paths each dispose the pool before
' closing.
Imports Ticket
Public Class ChatOnline
    Private WithEvents pool As New TicketPool(7000, "localhost", "", "ChatServer")
    Dim sUsername As String = ""
    Dim bCompleteList As Boolean = False
    Public browser As New Process

    Private Sub ChatOnline_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The username is read once here, so later edits on the Username form do not reach sent
        ' messages.
        sUsername = Username.tbUsername.Text

        If Not My.Settings.AudioPlay Then
            Me.bAudio.Visible = False
        End If
    End Sub

    Private Sub IDUpdating() Handles pool.IDlistChanged
        Dim idlist As List(Of String) = pool.getIDlist
        ' The current receiver is saved before the items are cleared so it can be restored
        ' afterwards.
        Dim lastItem As String = cmbReceiver.Text
        Dim lastItemStillExists As Boolean = False

        cmbReceiver.Items.Clear()

        For Each item As String In idlist
            cmbReceiver.Items.Add(item)
            If item = lastItem Then lastItemStillExists = True
        Next

        ' For example, if the list was "@all" and "bob" with "bob" selected, and a refresh arrives
        ' without "bob", the selection falls back to "@all".
        If Not bCompleteList Then
            bCompleteList = True
            cmbReceiver.Text = "@all"
        Else
            If lastItemStillExists Then
                cmbReceiver.Text = lastItem
            Else
                cmbReceiver.Text = "@all"
            End If
        End If
    End Sub

    Private Sub CheckStatus() Handles pool.StatusChanged
        ' Ready needs no action. Kicked and Banned dispose the pool and close the form. Any other
        ' state is only shown in a message box.
        Select Case pool.getStatus
            Case TicketPool.AccessState.Ready
            Case TicketPool.AccessState.Kicked : MsgBox("Du wurdest gekickt.", MsgBoxStyle.Exclamation) : pool.dispose() : Me.Close()
            Case TicketPool.AccessState.Banned : MsgBox("Du wurdest Verbannt.", MsgBoxStyle.Critical) : pool.dispose() : Me.Close()
            Case Else : MsgBox("Status: " & pool.getStatus.ToString)
        End Select
    End Sub

    Private Sub TicketEvaluating() Handles pool.TicketArrived
        ' Only "Message" tickets have an effect. "Data", "Username" and unknown commands are
        ' skipped.
        Dim tickets As List(Of Ticket.Ticket) = pool.getInboxTickets
        If tickets.Count > 0 Then
            For Each t As Ticket.Ticket In tickets
                Select Case t.getCommand
                    Case "Message"
                        rtbOutput.Text += t.getData & vbCrLf
                    Case "Data"

                    Case "Username"

                End Select
            Next
        End If
    End Sub

    Private Sub bAudio_Click(sender As Object, e As EventArgs) Handles bAudio.Click

        ' The Static counter keeps its value between clicks. The first click stops the audio and
        ' the second replays the looping resource and resets the counter to 0, so clicks alternate
        ' stop and play.
        Static audioClicks As Long

        audioClicks = audioClicks + 1

        If audioClicks = 1 Then
            My.Computer.Audio.Stop()
        ElseIf audioClicks = 2 Then
            My.Computer.Audio.Play(My.Resources.My_Son, AudioPlayMode.BackgroundLoop)
            If audioClicks = 2 Then
                audioClicks = 0
            End If
        End If
    End Sub

    Private Sub bBack_Launcher_Click(sender As Object, e As EventArgs) Handles bBack_Launcher.Click
        main_page.Show()
        pool.dispose()
        Me.Close()

    End Sub

    Private Sub bClose_Click(sender As Object, e As EventArgs) Handles bClose.Click
        pool.dispose()
        Application.Exit()

    End Sub

    Private Sub cmbReceiver_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbReceiver.SelectedIndexChanged

    End Sub

    Private Sub rtbOutput_TextChanged(sender As Object, e As EventArgs) Handles rtbOutput.TextChanged


    End Sub

    Private Sub tbInput_KeyDown(sender As Object, e As KeyEventArgs) Handles tbInput.KeyDown
        ' KeyData equals Keys.Enter only when no modifier is held, so Shift+Enter does not send.
        Select Case e.KeyData
            Case Keys.Enter
                Dim s As String = tbInput.Text
                If tbInput.Text = "" Then
                    MsgBox("Geben Sie bitte Ihre Nachricht ein!", MsgBoxStyle.Exclamation, "Text fehlt")
                Else
                    Try
                        ' The input is cleared before sending, so if sendTicket throws, the typed
                        ' text is lost and only a generic error box appears.
                        tbInput.Text = ""
                        Dim newTicket As New Ticket.Ticket
                        newTicket.setData(Format(Now, "[dd.MM | HH:mm:ss] ") & sUsername & ": " & s)
                        newTicket.setCommand("Message")
                        ' The receiver is "@all" unless the user picked another ID.
                        newTicket.setReceiverID(cmbReceiver.Text)
                        pool.sendTicket(newTicket)
                    Catch ex As Exception
                        MsgBox("Fehler!")
                    End Try

                End If
        End Select
    End Sub

    Private Sub tbInput_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbInput.KeyPress
        If TypeOf Me.ActiveControl Is TextBox Then
            ' Character 13 is swallowed so the Enter already handled in KeyDown does not also
            ' reach the text box.
            If e.KeyChar = Convert.ToChar(13) Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub rtbOutput_LinkClicked(sender As Object, e As LinkClickedEventArgs) Handles rtbOutput.LinkClicked
        ' The clicked link text is passed to IExplore.exe, and the started Process is kept in
        ' browser.
        browser = Process.Start("IExplore.exe", e.LinkText)
    End Sub
End Class
