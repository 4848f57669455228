''' <summary>
''' Form that the main window's stream button opens; it declares no members here.
''' </summary>
Public Class twitch

End Class
