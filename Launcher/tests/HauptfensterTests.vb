Imports System.IO
Imports Launcher
Imports Xunit
Imports Formulare = Launcher.My.MyProject

''' <summary>
''' Shares the Umgebung fixture: the update folder served over HTTP on port 3724 and the default
''' settings set in its constructor.
''' </summary>
<Collection("Launcher")>
Public Class HauptfensterTests
    ''' <summary>
    ''' Stored as FilePath, this placeholder counts as "no game folder set": the main window shows
    ''' "Einrichten" and disables bCache.
    ''' </summary>
    Private Const Platzhalter As String = "Bsp.: C:\Program Files (x86)\Blizzard\World of Warcraft"
    Private ReadOnly umgebung As Umgebung

    ''' <summary>
    ''' xUnit makes a new instance for each test, so every test starts with the placeholder path and
    ''' music off, both saved.
    ''' </summary>
    Public Sub New(ByVal umgebung As Umgebung)
        Me.umgebung = umgebung
        Einstellen(Platzhalter, False)
    End Sub

    ''' <summary>
    ''' Saving writes the values out, so a newly built main_page and a later Reload both read them.
    ''' </summary>
    Private Shared Sub Einstellen(ByVal sPfad As String, ByVal bMusik As Boolean)
        Launcher.My.MySettings.Default.FilePath = sPfad
        Launcher.My.MySettings.Default.AudioPlay = bMusik
        Launcher.My.MySettings.Default.Save()
    End Sub

    ' A game folder whose wow.exe notes that it was started.
    Private Shared Function Spielordner() As String
        ' The "wow.exe" is a shell script that writes gestartet.txt into its own folder when run.
        ' chmod marks it executable so the process start can run it.
        Dim sOrdner As String = ServerProzess.NeuerOrdner()
        File.WriteAllText(Path.Combine(sOrdner, "wow.exe"), "#!/bin/sh" & vbLf & "echo gestartet > """ & sOrdner & "/gestartet.txt""" & vbLf)
        Process.Start("chmod", "+x """ & Path.Combine(sOrdner, "wow.exe") & """").WaitForExit()
        Return sOrdner
    End Function

    ''' <summary>
    ''' If My.Forms' main_page was disposed, Show builds a new one, and its load reads the current
    ''' settings.
    ''' </summary>
    Private Shared Function Hauptfenster() As main_page
        Formulare.Forms.main_page.Show()
        Return Formulare.Forms.main_page
    End Function

    <Fact>
    Public Sub Start_ZeigtHauptfensterUndServerstatus()
        Dim sOrdner As String = Spielordner()
        Oberflaeche.Ausfuehren(Sub()
                                   Dim f As main_page = Hauptfenster()
                                   Assert.True(f.Visible)
                                   ' Under the placeholder path, the start button offers setup and
                                   ' cache clearing stays disabled.
                                   Assert.Equal("Einrichten", f.bStart.Text)
                                   Assert.False(f.bCache.Enabled)
                                   Assert.True(f.pbYes.Visible)
                                   Assert.False(f.pbNo.Visible)
                                   ' Nothing answers on 127.0.0.2.
                                   Launcher.My.MySettings.Default("ServerIP") = "127.0.0.2"
                                   ' With pbYes hidden, pbNo can only be shown by this
                                   ' Serverstatus call failing.
                                   f.pbYes.Hide()
                                   f.Serverstatus()
                                   Assert.True(f.pbNo.Visible)
                                   ' Disposing makes the next Hauptfenster build a new form that
                                   ' reads the real game folder saved by Einstellen.
                                   f.Dispose()
                                   Einstellen(sOrdner, False)
                                   f = Hauptfenster()
                                   Assert.Equal("Starten", f.bStart.Text)
                                   Assert.True(f.bCache.Enabled)
                               End Sub)
    End Sub

    <Fact>
    Public Sub UpdateCheck_NeueVersionGleicheVersionKeinNetz()
        ' The same version with a line break after it brings no update.
        umgebung.Version("1.0.0.0" & vbLf)
        Oberflaeche.Ausfuehren(Sub()
                                   ' Meldungen is cleared when Ausfuehren starts, so an empty list
                                   ' means the update check showed no box.
                                   Hauptfenster()
                                   Assert.Empty(Oberflaeche.Meldungen)
                                   ' Disposed, so the next Show runs the update check again.
                                   Formulare.Forms.main_page.Dispose()
                                   ' A newer version.txt brings up Updater; the test host's file is not on the server.
                                   umgebung.Version("1.0.0.1")
                                   ' Finally puts version.txt back even if showing the window
                                   ' throws, so later tests see no update.
                                   Try
                                       Hauptfenster()
                                   Finally
                                       umgebung.Version("1.0.0.0")
                                   End Try
                                   ' Updater's error branch deletes the partial ".neu" file, shows
                                   ' this text and leaves the running file in place.
                                   Assert.StartsWith("Das Update konnte nicht geladen werden", Oberflaeche.Meldung())
                                   ' An unresolvable host makes the update check report no
                                   ' internet connection.
                                   Launcher.My.MySettings.Default("PingHost") = "host.invalid"
                                   Formulare.Forms.main_page.UpdateCheck()
                                   Assert.Equal("Keine Internetverbindung", Oberflaeche.Meldung())
                               End Sub)
        ' Reload drops the in-memory PingHost change made above.
        Launcher.My.MySettings.Default.Reload()
    End Sub

    <Fact>
    Public Sub Einstellungen_PfadfeldSpeichernSchliessen()
        Dim sOrdner As String = Spielordner()
        Oberflaeche.Ausfuehren(Sub()
                                   Dim f As main_page = Hauptfenster()
                                   ' The settings button hides the main window and shows
                                   ' Initial_Setup.
                                   f.bSetting.PerformClick()
                                   Dim s As Initial_Setup = Formulare.Forms.Initial_Setup
                                   Assert.True(s.Visible)
                                   Assert.False(f.Visible)
                                   ' With the placeholder path saved, the setup window shows the
                                   ' placeholder text in grey.
                                   Assert.Equal(Platzhalter, s.tbFilePath.Text)
                                   Assert.Equal(Color.Gray, s.tbFilePath.ForeColor)
                                   ' Focus clears the placeholder, and leaving the box empty
                                   ' brings it back in grey.
                                   Oberflaeche.Handler(s, "tbFilePath_GotFocus", s.tbFilePath, EventArgs.Empty)
                                   Assert.Equal("", s.tbFilePath.Text)
                                   Oberflaeche.Handler(s, "tbFilePath_LostFocus", s.tbFilePath, EventArgs.Empty)
                                   Assert.Equal(Platzhalter, s.tbFilePath.Text)
                                   Assert.Equal(Color.Gray, s.tbFilePath.ForeColor)
                                   ' The Oberflaeche timer clicks OK in the "Browse For Folder"
                                   ' dialog, so open_file receives this preset path.
                                   s.FolderBrowserDialog1.SelectedPath = sOrdner
                                   s.open_file.PerformClick()
                                   Assert.Equal(sOrdner, s.tbFilePath.Text)
                                   ' A real path is shown in black.
                                   Assert.Equal(Color.Black, s.tbFilePath.ForeColor)
                                   s.cbLauncherMusic.Checked = False
                                   s.bSave.PerformClick()
                                   ' Reload reads the saved values back, which proves that bSave
                                   ' saved both of them.
                                   Launcher.My.MySettings.Default.Reload()
                                   Assert.Equal(sOrdner, Launcher.My.MySettings.Default.FilePath)
                                   Assert.False(Launcher.My.MySettings.Default.AudioPlay)
                                   ' Closing saves what My.Settings holds.
                                   Launcher.My.MySettings.Default.AudioPlay = True
                                   s.Close()
                                   Launcher.My.MySettings.Default.Reload()
                                   Assert.True(Launcher.My.MySettings.Default.AudioPlay)
                                   ' Opened again, the saved folder stands in black.
                                   s = Formulare.Forms.Initial_Setup
                                   s.Show()
                                   Assert.Equal(sOrdner, s.tbFilePath.Text)
                                   Assert.Equal(Color.Black, s.tbFilePath.ForeColor)
                               End Sub)
    End Sub

    <Fact>
    Public Sub Starten_MitUndOhneWowExe()
        Dim sOrdner As String = Spielordner()
        ' Music is on, so the main window loads with AudioPlay set.
        Einstellen(sOrdner, True)
        Oberflaeche.Ausfuehren(Sub()
                                   Dim f As main_page = Hauptfenster()
                                   ' Starting runs the script, and its marker file shows that it
                                   ' ran.
                                   f.bStart.PerformClick()
                                   Oberflaeche.Bis(Function() File.Exists(Path.Combine(sOrdner, "gestartet.txt")))
                                   ' Without wow.exe, starting shows an error and disables both
                                   ' start and cache buttons.
                                   File.Delete(Path.Combine(sOrdner, "wow.exe"))
                                   f.bStart.PerformClick()
                                   Assert.StartsWith("Die wow.exe wurde nicht gefunden", Oberflaeche.Meldung())
                                   Assert.False(f.bStart.Enabled)
                                   Assert.False(f.bCache.Enabled)
                               End Sub)
    End Sub

    <Fact>
    Public Sub CacheLeeren_MitUndOhneCacheOrdner()
        Dim sOrdner As String = Spielordner()
        ' A file at the top of Cache and one in a nested WDB folder test that clearing reaches
        ' subfolders.
        Directory.CreateDirectory(Path.Combine(sOrdner, "Cache", "WDB"))
        File.WriteAllText(Path.Combine(sOrdner, "Cache", "a.txt"), "a")
        File.WriteAllText(Path.Combine(sOrdner, "Cache", "WDB", "b.wdb"), "b")
        Einstellen(sOrdner, False)
        Oberflaeche.Ausfuehren(Sub()
                                   Dim f As main_page = Hauptfenster()
                                   f.bCache.PerformClick()
                                   Assert.Equal("Cache wurde geleert.", Oberflaeche.Meldung())
                                   ' Every file is gone, even nested ones, but the folders stay,
                                   ' as the WDB check below shows.
                                   Assert.Empty(Directory.GetFiles(Path.Combine(sOrdner, "Cache"), "*", SearchOption.AllDirectories))
                                   Assert.True(Directory.Exists(Path.Combine(sOrdner, "Cache", "WDB")))
                                   ' With no Cache folder, clearing shows an error and disables
                                   ' both buttons.
                                   Directory.Delete(Path.Combine(sOrdner, "Cache"), True)
                                   f.bCache.PerformClick()
                                   Assert.StartsWith("Der Cache Ordner wurde nicht gefunden", Oberflaeche.Meldung())
                                   Assert.False(f.bStart.Enabled)
                                   Assert.False(f.bCache.Enabled)
                               End Sub)
    End Sub

    <Fact>
    Public Sub Musik_AusVerstecktAudioknopf()
        Oberflaeche.Ausfuehren(Sub()
                                   ' The constructor saved AudioPlay as False, so the audio button
                                   ' is hidden.
                                   Assert.False(Hauptfenster().bAudio.Visible)
                                   ' Disposed, so the new window reads AudioPlay True at load.
                                   Formulare.Forms.main_page.Dispose()
                                   Einstellen(Platzhalter, True)
                                   Assert.True(Hauptfenster().bAudio.Visible)
                               End Sub)
    End Sub

    <Fact>
    Public Sub Livestream_OeffnetTwitch()
        Oberflaeche.Ausfuehren(Sub()
                                   ' The stream button shows My.Forms' twitch window.
                                   Hauptfenster().bStream.PerformClick()
                                   Assert.True(Formulare.Forms.twitch.Visible)
                                   Assert.Equal("Livestream", Formulare.Forms.twitch.Text)
                               End Sub)
    End Sub

    <Fact>
    Public Sub Updatesuche_PrueftAufUpdates()
        Oberflaeche.Ausfuehren(Sub()
                                   Hauptfenster().bSetting.PerformClick()
                                   Dim s As Initial_Setup = Formulare.Forms.Initial_Setup
                                   s.cbAutoUpdate.Checked = False
                                   ' The setup window's update button runs the same internet
                                   ' check, and the unresolvable host makes it fail.
                                   Launcher.My.MySettings.Default("PingHost") = "host.invalid"
                                   s.bUpdate.PerformClick()
                                   Assert.Equal("Keine Internetverbindung", Oberflaeche.Meldung())
                               End Sub)
        ' Reload drops the in-memory PingHost change.
        Launcher.My.MySettings.Default.Reload()
    End Sub
End Class
