' Settings form that copies the saved game folder path and music option into its controls, lets
' the user edit them, and writes them back to My.Settings on save or before restarting the
' application. The path box shows gray hint text while empty: gaining focus clears it, losing
' focus while empty restores it, and the gray color is what marks the hint.
Option Explicit On
Option Infer Off

Public Class Initial_Setup

    Private Sub Initial_Setup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        tbFilePath.Text = My.Settings.FilePath
        ' Black is set only when the stored path differs from the hint string; otherwise the color
        ' set elsewhere stays, and the focus handler clears the text only if that color is gray.
        If tbFilePath.Text <> "Bsp.: C:\Program Files (x86)\Blizzard\World of Warcraft" Then tbFilePath.ForeColor = Color.Black
        cbLauncherMusic.Checked = My.Settings.AudioPlay
        ' Reload runs after the values were copied into the controls, so it drops unsaved
        ' in-memory changes without altering what is shown.
        My.Settings.Reload()
    End Sub

    Private Sub Initial_Setup_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only values already assigned to My.Settings are saved here; edits still in the controls
        ' are not copied first.
        My.Settings.Save()
        My.Settings.Reload()
    End Sub

    Private Sub tbFilePath_GotFocus(sender As Object, e As EventArgs) Handles tbFilePath.GotFocus
        Dim MyTextBox As TextBox = DirectCast(sender, TextBox)
        ' The color, not the text, decides whether the box holds the hint, so a user who types the
        ' hint text keeps it.
        If MyTextBox.ForeColor = Color.Gray Then
            MyTextBox.ForeColor = Color.Black
            MyTextBox.Text = ""
        End If
        MyTextBox = Nothing
    End Sub

    Private Sub tbFilePath_LostFocus(sender As Object, e As EventArgs) Handles tbFilePath.LostFocus
        Dim MyTextBox As TextBox = DirectCast(sender, TextBox)
        ' Only a fully empty box gets the hint back; whitespace stays as typed.
        If MyTextBox.Text = "" Then
            MyTextBox.ForeColor = Color.Gray
            MyTextBox.Text = "Bsp.: C:\Program Files (x86)\Blizzard\World of Warcraft"
        End If
        MyTextBox = Nothing
    End Sub

    Private Sub open_file_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles open_file.Click

        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            tbFilePath.Text = FolderBrowserDialog1.SelectedPath
            ' The chosen path becomes real input, so the next focus does not clear it.
            tbFilePath.ForeColor = Color.Black
        End If
    End Sub

    Private Sub bSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSave.Click
        ' The box text is stored as is, which is the hint string when no path was entered; Load
        ' then recognises it and leaves its color unchanged.
        My.Settings.FilePath = tbFilePath.Text
        My.Settings.AudioPlay = cbLauncherMusic.Checked
        My.Settings.Save()
        My.Settings.Reload()
    End Sub

    Public Sub bUpdate_Click(sender As Object, e As EventArgs) Handles bUpdate.Click
        main_page.UpdateCheck()
    End Sub

    Private Sub bBack_Launcher_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bBack_Launcher.Click
        My.Settings.FilePath = tbFilePath.Text
        My.Settings.AudioPlay = cbLauncherMusic.Checked
        My.Settings.Save()
        My.Settings.Reload()
        ' Settings are saved before Restart so the relaunched process finds them.
        Application.Restart()
    End Sub

    Private Sub cbAutoUpdate_CheckedChanged(sender As Object, e As EventArgs) Handles cbAutoUpdate.CheckedChanged
        ' Turning auto-update off shows the manual update button; the choice itself is not stored
        ' in settings here.
        If cbAutoUpdate.Checked = False Then
            cbAutoUpdate.Text = "Autoupdates deaktiviert"
            bUpdate.Visible = True
        ElseIf cbAutoUpdate.Checked = True Then
            cbAutoUpdate.Text = "Autoupdates aktiviert"
            bUpdate.Visible = False
        End If
    End Sub

    Private Sub cbLauncherMusic_CheckedChanged(sender As Object, e As EventArgs) Handles cbLauncherMusic.CheckedChanged
        If cbLauncherMusic.Checked = False Then cbLauncherMusic.Text = "Hintergrundmusik deaktiviert"
        If cbLauncherMusic.Checked = True Then cbLauncherMusic.Text = "Hintergrundmusik aktiviert"
    End Sub

    Private Sub cbChatStatus_CheckedChanged(sender As Object, e As EventArgs) Handles cbChatStatus.CheckedChanged
        If cbChatStatus.Checked = False Then cbChatStatus.Text = "Chat deaktiviert"
        If cbChatStatus.Checked = True Then cbChatStatus.Text = "Chat aktiviert"
    End Sub
End Class
