Public Class Username

    Private Sub bChat_Click(sender As Object, e As EventArgs) Handles bChat.Click
        ' ChatOnline reads tbUsername while it loads, so it opens before this window closes.
        ChatOnline.Show()
        Me.Close()
    End Sub
End Class
