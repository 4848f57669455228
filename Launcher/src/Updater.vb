Imports System.ComponentModel
Imports System.IO
Imports System.Net

Public Class Updater

    Private WithEvents web As New WebClient
    ' The new launcher lies beside version.txt under the running file's name.
    Private sDatei As String = Application.ExecutablePath

    Private Sub Updater_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        web.DownloadFileAsync(New Uri(My.Settings.UpdateUrl & Path.GetFileName(sDatei)), sDatei & ".neu")
    End Sub

    Private Sub web_DownloadProgressChanged(sender As Object, e As DownloadProgressChangedEventArgs) Handles web.DownloadProgressChanged
        pbDownload.Value = e.ProgressPercentage
    End Sub

    Private Sub web_DownloadFileCompleted(sender As Object, e As AsyncCompletedEventArgs) Handles web.DownloadFileCompleted
        If e.Error IsNot Nothing Then
            ' The running file stays as it is.
            File.Delete(sDatei & ".neu")
            MsgBox("Das Update konnte nicht geladen werden: " & e.Error.Message, vbCritical, "Fehler beim Update")
            Me.Close()
        Else
            ' The running file is moved aside, the new one takes its place and is started.
            File.Delete(sDatei & ".alt")
            File.Move(sDatei, sDatei & ".alt")
            File.Move(sDatei & ".neu", sDatei)
            Application.Restart()
        End If
    End Sub
End Class
