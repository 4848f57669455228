Imports System.IO
Imports System.Security.Cryptography
Imports System.Management

Class Tools

    ''' <summary>
    ''' Returns the file's bytes, or an empty array when the path does not exist.
    ''' </summary>
    Public Shared Function dateiToByte(ByVal sDateipfad As String)
        Dim BDatei As Byte() = {}


        If My.Computer.FileSystem.FileExists(sDateipfad) Then
            BDatei = IO.File.ReadAllBytes(sDateipfad)
        End If

        Return BDatei
    End Function

    ''' <summary>
    ''' Returns True after a successful write. When the file exists and bUeberschreiben is False,
    ''' nothing is written but True is still returned. A failed write inside the Try, such as one
    ''' without rights, returns False.
    ''' </summary>
    Public Shared Function ByteAlsDateiSpeichern(ByVal BDatei As Byte(), ByVal sDateipfad As String, Optional ByVal bUeberschreiben As Boolean = True) As Boolean


        Dim bSuccess As Boolean = False

        If My.Computer.FileSystem.FileExists(sDateipfad) And bUeberschreiben = False Then
            'datei exist
            bSuccess = True

        Else
            If My.Computer.FileSystem.FileExists(sDateipfad) Then
                'einmal löschen
                My.Computer.FileSystem.DeleteFile(sDateipfad)
            End If

            Try
                Using FStr As New FileStream(sDateipfad, FileMode.Create)
                    FStr.Write(BDatei, 0, BDatei.Length)
                End Using

                bSuccess = True
            Catch ex As Exception
                'keine rechte
            End Try
        End If

        Return bSuccess
    End Function

    ''' <summary>
    ''' Both conversions are Base64, so StringToByteArray accepts only Base64 text and throws
    ''' FormatException for anything else.
    ''' </summary>
    Public Shared Function StringToByteArray(ByRef str As String) As Byte()

        Return Convert.FromBase64String(str)
    End Function

    Public Shared Function ByteArrayToString(ByRef Barr As Byte()) As String

        Return Convert.ToBase64String(Barr)
    End Function

    ''' <summary>
    ''' Enumerates WMI adapter configurations and keeps the MAC of the last IP-enabled one seen;
    ''' returns an empty string when none is IP-enabled.
    ''' </summary>
    Public Shared Function getMac() As String
        Dim sMAC As String = ""
        For Each adapter As ManagementObject In New ManagementClass("Win32_NetworkAdapterConfiguration").GetInstances()
            If CBool(adapter.Item("IPEnabled")) Then
                sMAC = adapter.Item("MacAddress").ToString()
            End If
        Next
        Return sMAC
    End Function

    ''' <summary>
    ''' Returns an empty string for a missing file and after a logged read error alike, so callers
    ''' see both as an empty file.
    ''' </summary>
    Public Shared Function leseDatei(ByVal sPfad As String) As String
        Dim sText As String = ""
        Try
            If My.Computer.FileSystem.FileExists(sPfad) Then
                Using oRead As New StreamReader(sPfad)
                    sText = oRead.ReadToEnd()
                End Using
            End If
        Catch ex As Exception
            LogBuddy.WriteConsole(New AllgemeinLog("Error while reading file! Reason:", AllgemeinLog.Typen.Tools))
            LogBuddy.WriteConsole(New AllgemeinLog(ex.Message, AllgemeinLog.Typen.Tools))
        End Try

        Return sText
    End Function

    ''' <summary>
    ''' Returns an empty string on success and the exception message on failure; ban and unban test
    ''' for the empty string.
    ''' </summary>
    Public Shared Function schreibeDatei(ByVal sPfad As String, ByVal sDaten As String) As String
        Dim sStatus As String = ""
        Try
            ' The new content is written beside the file first, so a failed write keeps the old file.
            Using srw As New StreamWriter(sPfad & ".neu")
                srw.Write(sDaten)
            End Using
            If My.Computer.FileSystem.FileExists(sPfad) Then
                ' MoveFile does not overwrite by default, so the old file has to be removed before
                ' the new one is renamed.
                My.Computer.FileSystem.DeleteFile(sPfad)
            End If
            My.Computer.FileSystem.MoveFile(sPfad & ".neu", sPfad)

        Catch ex As Exception
            sStatus = ex.Message
            LogBuddy.WriteConsole(New AllgemeinLog("Error while writing file! Reason:", AllgemeinLog.Typen.Tools))
            LogBuddy.WriteConsole(New AllgemeinLog(ex.Message, AllgemeinLog.Typen.Tools))
        End Try

        Return sStatus
    End Function

    ''' <summary>
    ''' The file's first line names the mode (white or black), and each later line is one MAC.
    ''' Entries come back only when the mode is white, so a blacklist file gives an empty list.
    ''' Empty lines, such as one after a trailing line break, are included.
    ''' </summary>
    Public Shared Function getWhiteList(ByVal sMACDatei As String) As List(Of String)
        Dim MACs As New List(Of String)
        Try
            Dim temp() As String = Split(leseDatei(sMACDatei), vbNewLine)

            If temp(0) = "white" Then
                If UBound(temp) > 0 Then
                    For i = 1 To UBound(temp)
                        MACs.Add(temp(i))
                    Next
                End If
            End If
        Catch ex As Exception
            LogBuddy.WriteConsole(New AllgemeinLog("Could not load whitelist! Reason:", AllgemeinLog.Typen.Tools))
            LogBuddy.WriteConsole(New AllgemeinLog(ex.Message, AllgemeinLog.Typen.Schluesselaustausch))
        End Try


        Return MACs
    End Function

    ''' <summary>
    ''' Same as getWhiteList, but entries come back only for files whose first line is black.
    ''' </summary>
    Public Shared Function getBlackList(ByVal sMACDatei As String) As List(Of String)
        Dim MACs As New List(Of String)
        Try
            Dim temp() As String = Split(leseDatei(sMACDatei), vbNewLine)

            If temp(0) = "black" Then
                If UBound(temp) > 0 Then
                    For i = 1 To UBound(temp)
                        MACs.Add(temp(i))
                    Next
                End If
            End If
        Catch ex As Exception
            LogBuddy.WriteConsole(New AllgemeinLog("Could not load blacklist! Reason:", AllgemeinLog.Typen.Tools))
            LogBuddy.WriteConsole(New AllgemeinLog(ex.Message, AllgemeinLog.Typen.Schluesselaustausch))
        End Try


        Return MACs
    End Function

    ''' <summary>
    ''' Returns the file's first line as the mode. A missing file is created as a blacklist holding
    ''' three lines of Globales.sReplaceWithMAC and reported as black.
    ''' </summary>
    Public Shared Function getListMode(ByVal sMACDatei As String) As String
        'makeblack begin file
        Dim sMode As String = "no"
        If My.Computer.FileSystem.FileExists(sMACDatei) Then
            sMode = Split(leseDatei(sMACDatei), vbNewLine)(0)
        Else
            Using oSWri As New StreamWriter(sMACDatei) With {.NewLine = vbNewLine}
                oSWri.WriteLine("black")
                oSWri.WriteLine(Globales.sReplaceWithMAC)
                oSWri.WriteLine(Globales.sReplaceWithMAC)
                oSWri.WriteLine(Globales.sReplaceWithMAC)
            End Using
            sMode = "black"

            LogBuddy.WriteConsole(New AllgemeinLog("Empty blacklist created!", AllgemeinLog.Typen.Tools))
        End If

        Return sMode
    End Function

    ''' <summary>
    ''' Counts lines after the mode line that are neither empty nor Globales.sReplaceWithMAC.
    ''' Duplicates count, so the lines black, AA, empty, AA give 2.
    ''' </summary>
    Public Shared Function getAnzahlMACsInListe(ByVal sMACDatei As String) As String
        Dim cMACs As Integer = 0

        Dim temp() As String = Split(leseDatei(sMACDatei), vbNewLine)
        If UBound(temp) > 0 Then
            For i = 1 To UBound(temp)
                If Not temp(i) = "" And Not temp(i) = Globales.sReplaceWithMAC Then
                    cMACs += 1
                End If
            Next
        End If

        Return cMACs
    End Function

    ''' <summary>
    ''' In black mode the MAC is appended as a new last line; in white mode the file is rewritten
    ''' without every line equal to it. Any other first line writes nothing and returns False.
    ''' </summary>
    Public Shared Function ban(ByVal sMACDatei As String, ByVal sMAC As String) As Boolean
        Dim bSuccess As Boolean = False

        Dim sCMode As String = getListMode(sMACDatei)

        If sCMode = "black" Then
            Dim sPLST As String = leseDatei(sMACDatei)
            Dim temp() As String = Split(sPLST, vbNewLine)


            ' A line break is added only when the text does not already end with one, so the MAC
            ' starts its own line: black then AA with no trailing break becomes black, AA, MAC.
            If Not temp(UBound(temp)) = "" Then
                sPLST = sPLST & vbNewLine
            End If

            sPLST = sPLST & sMAC

            bSuccess = schreibeDatei(sMACDatei, sPLST) = ""
        ElseIf sCMode = "white" Then
            Dim temp() As String = Split(leseDatei(sMACDatei), vbNewLine)

            Dim currPlist As String = "white"

            If UBound(temp) > 0 Then
                For i = 1 To UBound(temp)
                    ' Every line equal to sMAC is dropped, duplicates included; empty lines are
                    ' kept.
                    If Not temp(i) = sMAC Then
                        currPlist = currPlist & vbNewLine & temp(i)
                    End If
                Next
            End If

            bSuccess = schreibeDatei(sMACDatei, currPlist) = ""
        End If
        Return bSuccess
    End Function

    ''' <summary>
    ''' Reverse of ban: in white mode the MAC is appended, and in black mode every matching line is
    ''' removed.
    ''' </summary>
    Public Shared Function unban(ByVal sMACDatei As String, ByVal sMAC As String) As Boolean
        Dim bSuccess As Boolean = False

        Dim sCMode As String = getListMode(sMACDatei)

        If sCMode = "white" Then
            Dim sPLST As String = leseDatei(sMACDatei)
            Dim temp() As String = Split(sPLST, vbNewLine)

            If Not temp(UBound(temp)) = "" Then
                sPLST = sPLST & vbNewLine
            End If

            sPLST = sPLST & sMAC

            bSuccess = schreibeDatei(sMACDatei, sPLST) = ""
        ElseIf sCMode = "black" Then
            Dim temp() As String = Split(leseDatei(sMACDatei), vbNewLine)

            Dim currPlist As String = "black"

            If UBound(temp) > 0 Then
                For i = 1 To UBound(temp)
                    If Not temp(i) = sMAC Then
                        currPlist = currPlist & vbNewLine & temp(i)
                    End If
                Next
            End If

            bSuccess = schreibeDatei(sMACDatei, currPlist) = ""
        End If
        Return bSuccess
    End Function

End Class
