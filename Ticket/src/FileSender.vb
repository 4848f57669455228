''' <summary>
''' Reads a source file in blocks and hands each block out as a Base64 string, after an info string
''' with the destination path, a transfer ID, the part count and the file length. The constructor
''' opens the file read-only, fixes the block length and derives the part count from it. Callers
''' fetch getInfo, then call getData until getLastOneSent turns True. getInfo's fields come in the
''' order FileReceiver's constructor splits them, and the Base64 text is what it decodes.
''' </summary>
Class FileSender
    Public bIgnorieren As Boolean = False
    Private sAusleseDatei As String
    Private sSpeicherDatei As String
    Private iBlockLaenge As Integer
    Private streamInput As System.IO.Stream
    Private iAnzahlParts As Integer = 0
    Private iAnzahlPartsAbgeholt As Integer = 0
    Private sEmpfaengerID As String
    Private bInfoSchonVersendet As Boolean = False
    Private bEndeErreicht As Boolean = False
    Private sID As String

    Public Sub New(ByVal sSourceFile As String, ByVal sDestinationFile As String, ByVal sReceiverID As String)
        sAusleseDatei = sSourceFile
        sSpeicherDatei = sDestinationFile
        sEmpfaengerID = sReceiverID
        ' Hash codes of the path, user name and local time are concatenated and hashed again, and
        ' the resulting number becomes the ID text.
        sID = (sSourceFile.GetHashCode() & My.User.Name.GetHashCode() & My.Computer.Clock.LocalTime.ToString().GetHashCode()).GetHashCode()
        streamInput = New IO.FileStream(sSourceFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
        blockLaengeErmitteln()
        iAnzahlParts = getAnzahlBlocks()
    End Sub
    Private Sub blockLaengeErmitteln()
        ' The result is assigned to an Integer, so it is rounded. For 2500 bytes, 2.5 + 1 = 3.5
        ' rounds to 4. An empty file gives 1.
        iBlockLaenge = (streamInput.Length / 1000 + 1)
    End Sub
    Public Function getInfoSchonVersendet() As Boolean
        Return bInfoSchonVersendet
    End Function
    Public Function getEmpfaengerID() As String
        Return sEmpfaengerID
    End Function
    Public Function getID() As String
        Return sID
    End Function
    Public Sub close()
        streamInput.Close()
    End Sub
    Public Function getProzentFertig() As Integer
        ' With 4 parts and 1 fetched, 100 / 4 * 1 gives 25.
        getProzentFertig = 100 / iAnzahlParts * iAnzahlPartsAbgeholt
    End Function
    ''' <summary>
    ''' For 2500 bytes with 4-byte blocks, Ceiling(625) gives 625 parts. For 0 bytes, Max(0, 1)
    ''' gives 1.
    ''' </summary>
    Private Function getAnzahlBlocks(ByVal iBlockLaenge As Integer)
        Dim nStreamLaenge As Double = streamInput.Length
        Dim nBlockLaenge As Double = iBlockLaenge
        ' One part a started block; an empty file still sends one empty part.
        Return Math.Max(Math.Ceiling(nStreamLaenge / nBlockLaenge), 1D)
    End Function
    Public Function getAnzahlBlocks()
        Return getAnzahlBlocks(iBlockLaenge)
    End Function
    Private Function getNextBlock(ByVal iBlockLength As Integer) As Byte()
        Dim bBuf(iBlockLength - 1) As Byte
        Dim iGelesen As Integer = streamInput.Read(bBuf, 0, iBlockLength)
        ' At end of file the buffer is cut to the bytes actually read and the end flag is set. For
        ' an empty file, 0 bytes are read and the array becomes empty.
        If streamInput.Position = streamInput.Length Then
            ReDim Preserve bBuf(iGelesen - 1)
            bEndeErreicht = True
        End If
        Return bBuf
    End Function
    Public Function getLastOneSent() As Boolean
        Return bEndeErreicht
    End Function
    Public Shared Function ByteArrayToString(ByRef Barr As Byte()) As String
        Return System.Convert.ToBase64String(Barr)
    End Function
    Public Function getInfo() As String
        ' Only records that the info was fetched. Nothing here stops it from being fetched again.
        bInfoSchonVersendet = True
        Return sSpeicherDatei & Globales.sFileTransferInfoTrenn & sID & Globales.sFileTransferInfoTrenn & iAnzahlParts.ToString() & Globales.sFileTransferInfoTrenn & streamInput.Length.ToString()
    End Function
    ''' <summary>
    ''' The counter counts before reading, so getProzentFertig counts a part as soon as it is
    ''' fetched.
    ''' </summary>
    Public Function getData() As String
        iAnzahlPartsAbgeholt += 1
        Return ByteArrayToString(getNextBlock(iBlockLaenge))
    End Function
End Class
