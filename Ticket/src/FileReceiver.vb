Class FileReceiver
    Private sSchreibDatei As String 'The name of the target file
    Private streamOutput As System.IO.Stream 'A stream for writing to the file
    Private iAnzahlParts As Integer  'The number of data parts that the file shall be divided into
    Private iAnzahlPartsEingetroffen As Integer = 0 'The current number of already received parts
    Private iDateiLaenge As Integer 'The total file size
    Private iKBproPart As Integer
    Private iKBbereitsEingetroffen As Integer = 0
    Private sID As String 'A unique ID for identifying the communication
    Private dtmLaufzeit As Date = Now() 'A variable indicating from which time the operation started

    Public Sub New(ByVal sInfo As String)
        'sInfo contains the information about the file to save, 
        'data splitting etc. Devided by "/!.!\" 
        Dim sInfoSplitted() As String = Split(sInfo, Globales.sFileTransferInfoTrenn)
        sSchreibDatei = sInfoSplitted(0)
        sID = sInfoSplitted(1)
        iAnzahlParts = CInt(sInfoSplitted(2))
        iDateiLaenge = CInt(sInfoSplitted(3))
        iKBproPart = CInt(iDateiLaenge / 1024 / iAnzahlParts)
        streamOutput = New IO.FileStream(sSchreibDatei, IO.FileMode.Create)
    End Sub
    Public Sub abbruch()
        close()
        If My.Computer.FileSystem.FileExists(sSchreibDatei) Then My.Computer.FileSystem.DeleteFile(sSchreibDatei)
    End Sub
    Public Function isID(ByVal sID As String) As Boolean
        Return sID = Me.sID
    End Function
    Public Function getKBproSekunde() As Integer
        Return iKBbereitsEingetroffen / getVergangeneSekunden()
    End Function
    Private Function getVergangeneSekunden()
        Return (Now() - dtmLaufzeit).TotalSeconds
    End Function
    Public Sub close()
        'Close the stream
        streamOutput.Close()
    End Sub
    Public Function getProzentFertig() As Integer
        'Calculate the current progress
        getProzentFertig = 100 / iAnzahlParts * iAnzahlPartsEingetroffen
    End Function
    Private Sub addNextBlock(ByVal bBuf As Byte())
        'Write a data part to the file
        streamOutput.Write(bBuf, 0, bBuf.Length)
    End Sub
    Shared Function StringToByteArray(ByRef str As String) As Byte()
        Return System.Convert.FromBase64String(str)
    End Function
    Public Sub addData(ByVal sData As String)
        'Read the data part from the string, convert it to a btye array and pass it into the stream
        addNextBlock(StringToByteArray(sData))
        iAnzahlPartsEingetroffen += 1
        iKBbereitsEingetroffen += iKBproPart
    End Sub
End Class
