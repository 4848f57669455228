' Drives a launcher form whose Load handler runs four setup steps in order: an update check, a
' server reachability probe, button setup from the saved game path, and background music. The
' update check compares a remote version text, fetched when the form is built, with the label
' lVersion and shows Updater when the remote one is newer. Later button clicks reuse the same
' settings: the game path decides what Start and the cache-clearing button do, and audioClicks
' carries the music toggle state between clicks.
Imports System.Net
Imports System.Net.Sockets
Imports System.IO
Partial Public Class main_page

    Private WithEvents web As New WebClient
    ''' <summary>
    ''' Initialised with the form instance, so the download happens before main_page_load runs;
    ''' UpdateCheck later only trims and parses this cached text.
    ''' </summary>
    Dim version As String = web.DownloadString(My.Settings.UpdateUrl & "version.txt")


    Private Sub main_page_load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Laden der Benutzereinstellungen
        My.Settings.Reload()
        ' Authentifizierung beim FTP Server-> Fehlerbehebung für den Update prozess
        web.Credentials = New NetworkCredential(My.Settings.UpdateUser, My.Settings.UpdatePassword)
        ' Prüfung auf eine verfügbare Internetverbindung & Version des Launchers
        UpdateCheck()
        Serverstatus()
        LauncherInitial()
        AudioSettings()
    End Sub

    Public Sub UpdateCheck()
        If TestInternetConnection Then
            Try
                ' System.Version compares component by component, so a remote "1.10" beats a local
                ' "1.9" where a string comparison would not. A malformed text on either side
                ' throws and ends up in the message box.
                If System.Version.Parse(version.Trim()) > System.Version.Parse(lVersion.Text) Then
                    Updater.ShowDialog()
                Else
                    Me.Show()
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
            MessageBox.Show("Keine Internetverbindung")
        End If

    End Sub
    Private Function TestInternetConnection() As Boolean
        ' Any exception from Send, such as an unresolvable PingHost, makes this False. Otherwise
        ' it is True without looking at the reply's status.
        Try
            Dim objPing As New System.Net.NetworkInformation.Ping
            objPing.Send(My.Settings.PingHost)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Public Sub Serverstatus()
        CheckForIllegalCrossThreadCalls = False
        Me.bChat.Enabled = False
        ' Port 3724 is fixed here while the address comes from settings. A ServerIP that is not a
        ' literal address makes Parse throw outside the Try.
        Dim serverEndPoint As New IPEndPoint(IPAddress.Parse(My.Settings.ServerIP), 3724)
        ' Connect blocks the load handler until it succeeds or fails. Either way exactly one of
        ' pbYes or pbNo is shown, and the client is closed after the Try.
        Dim tcpClient As New TcpClient()
        Try
            'Try to Connect to the serverEndPoint.
            tcpClient.Connect(serverEndPoint)

            pbYes.Show()
        Catch ex As Exception

            pbNo.Show()

        End Try
        tcpClient.Close()
    End Sub

    Public Sub LauncherInitial()

        ' FilePath still holding the example placeholder text counts as "not configured". Start
        ' then reads "Einrichten" and the cache button stays disabled.
        If My.Settings.FilePath = ("Bsp.: C:\Program Files (x86)\Blizzard\World of Warcraft") Then
            bStart.Text = "Einrichten"
        Else
            bStart.Text = "Starten"
        End If
        If My.Settings.FilePath = ("Bsp.: C:\Program Files (x86)\Blizzard\World of Warcraft") Then
            bCache.Enabled = False
        Else
            bCache.Enabled = True
        End If
    End Sub
    Public Sub AudioSettings()

        If Not My.Settings.AudioPlay Then
            My.Computer.Audio.Stop()
            Me.bAudio.Visible = False
        Else
            Me.bAudio.Enabled = True
            My.Computer.Audio.Play(My.Resources.My_Son,
                                           AudioPlayMode.BackgroundLoop)
        End If
    End Sub
    Private Sub bStart_Click(sender As Object, e As EventArgs) Handles bStart.Click
        ' The setup branch clicks bSetting, which hides this form. The Starten check below then
        ' fails because the text is still "Einrichten".
        If bStart.Text = ("Einrichten") Then
            bSetting.PerformClick()
        End If
        If bStart.Text = "Starten" Then
            ' Dir returns an empty string when the file is missing. Both buttons are then
            ' disabled, and nothing here enables them again.
            If Dir(My.Settings.FilePath & "\wow.exe") = "" Then
                MsgBox("Die wow.exe wurde nicht gefunden, überprüfen Sie Ihre Pfadangabe in den Einstellungen und korrigieren Sie gegebenfalls diese.", vbCritical, "Fehler in der Pfadangabe")
                Me.bStart.Enabled = False
                Me.bCache.Enabled = False
            Else
                System.Diagnostics.Process.Start(My.Settings.FilePath & "\wow.exe")
                My.Computer.Audio.Stop()
            End If
        End If
    End Sub
    Private Sub bCache_Click(sender As Object, e As EventArgs) Handles bCache.Click
        If My.Computer.FileSystem.DirectoryExists(My.Settings.FilePath & "\Cache") = False Then
            MsgBox("Der Cache Ordner wurde nicht gefunden, überprüfen Sie Ihre Pfadangabe in den Einstellungen und korrigieren Sie gegebenfalls diese.", vbCritical, "Fehler in der Pfadangabe")
            Me.bStart.Enabled = False
            Me.bCache.Enabled = False
        Else
            ' Only files are deleted, so the Cache folder and its subfolders remain. A failing
            ' file raises an error dialog because of OnlyErrorDialogs.
            For Each files As String In My.Computer.FileSystem.GetFiles(
                My.Settings.FilePath & "\Cache",
                Microsoft.VisualBasic.FileIO.SearchOption.SearchAllSubDirectories, "*.*")
                ' My.Computer.FileSystem hands this on to FileIO.FileSystem, but Mono's hands it to DeleteDirectory.
                Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(files, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
            Next
            MsgBox("Cache wurde geleert.", vbInformation, "Erfolgreich")
        End If

    End Sub
    Private Sub bSetting_Click(sender As Object, e As EventArgs) Handles bSetting.Click
        Initial_Setup.Show()
        Me.Hide()
    End Sub
    Private Sub bHompage_Click(sender As Object, e As EventArgs) Handles bHompage.Click
        System.Diagnostics.Process.Start("http://www.gameserver.example/")
    End Sub
    Private Sub bForum_Click(sender As Object, e As EventArgs) Handles bForum.Click
        System.Diagnostics.Process.Start("http://forum.gameserver.example/board.html")
    End Sub
    Private Sub bFacebook_Click(sender As Object, e As EventArgs) Handles bFacebook.Click
        System.Diagnostics.Process.Start("https://www.facebook.com/ExampleGameServer?fref=ts")
    End Sub
    Private Sub bChat_Click(sender As Object, e As EventArgs) Handles bChat.Click

        Username.Show()

    End Sub
    Private Sub bClose_Click(sender As Object, e As EventArgs) Handles bClose.Click
        Application.Exit()
    End Sub

    ''' <summary>
    ''' audioClicks counts bAudio clicks. Click 1 stops the music, and click 2 restarts it and resets audioClicks to 0.
    ''' </summary>
    Dim audioClicks As Long

    ''' <summary>
    ''' Trace: click 1 stops the music, click 2 restarts it and resets the counter to 0, so click 3
    ''' stops it again. Music already stopped elsewhere, for example by the stream button, still
    ''' needs two clicks to restart.
    ''' </summary>
    Private Sub bAudio_Click(sender As Object, e As EventArgs) Handles bAudio.Click
        audioClicks += 1
        If audioClicks = 1 Then
            My.Computer.Audio.Stop()
        ElseIf audioClicks = 2 Then
            My.Computer.Audio.Play(My.Resources.My_Son,
                AudioPlayMode.BackgroundLoop)
            If audioClicks = 2 Then
                audioClicks = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' The music is stopped without touching audioClicks, so the toggle's count can disagree with
    ''' what is actually playing.
    ''' </summary>
    Private Sub bStream_Click(sender As Object, e As EventArgs) Handles bStream.Click
        twitch.Show()
        My.Computer.Audio.Stop()
    End Sub
End Class
