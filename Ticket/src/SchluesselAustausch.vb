''' <summary>
''' Passes a text through a three-message exchange in which each side masks it by addition with its
''' own random key. StringToInt first turns each character into its character code, and the codes
''' are joined by "|". begin starts the exchange as step 1, and nextStep answers steps 1 to 3 in
''' turn. A "n;" prefix on each message names the step, and getStep reads it. The key lives in a
''' Shared field, so each process runs one exchange at a time, and a new begin or step 1 replaces
''' it.
''' </summary>
Friend Class SchluesselAustausch

    Private Shared iKey As Integer
    Private Shared sTrennzeichen As String = "|"

    Public Shared Function begin(ByVal sNachricht As String) As String
        LogBuddy.WriteConsole(New AllgemeinLog("Starting key-exchange ...", AllgemeinLog.Typen.Schluesselaustausch))
        keyGenerieren()

        Return "1;" & manipuliere(StringToInt(sNachricht), iKey)
    End Function

    Private Shared Sub keyGenerieren()
        LogBuddy.WriteConsole(New AllgemeinLog("Generating key ...", AllgemeinLog.Typen.Schluesselaustausch))
        Dim abZufall(3) As Byte
        Using rng As New System.Security.Cryptography.RNGCryptoServiceProvider()
            rng.GetBytes(abZufall)
        End Using
        ' Reduces four random bytes to a key from 0 to 1000; CInt cannot overflow because the
        ' remainder is at most 1000.
        iKey = CInt(BitConverter.ToUInt32(abZufall, 0) Mod 1001UI)
    End Sub

    ''' <summary>
    ''' Turns each character into its Asc code with no trailing separator, e.g. "Hi" becomes
    ''' "72|105".
    ''' </summary>
    Public Shared Function StringToInt(ByVal sString As String) As String
        Dim i As Integer
        Dim sReturn As String = ""

        For i = 0 To sString.Length - 1
            sReturn = sReturn & Asc(sString.Chars(i))
            If Not i = sString.Length - 1 Then
                sReturn = sReturn & sTrennzeichen
            End If
        Next

        Return sReturn
    End Function

    ''' <summary>
    ''' Inverse of StringToInt: "72|105" gives back "Hi".
    ''' </summary>
    Public Shared Function IntToString(ByVal sInt As String) As String
        Dim ints() As String = Split(sInt, sTrennzeichen)

        Dim sReturn As String = ""

        Dim i As Integer

        For i = 0 To UBound(ints)
            sReturn = sReturn & Chr(ints(i))
        Next

        Return sReturn
    End Function

    Public Shared Function manipuliere(ByVal sInt As String, ByVal iKey As Integer)
        Dim sReturn As String = ""

        Dim ints() As String

        ' Drops a leading "n;" step prefix so both bare and prefixed code lists are accepted; only
        ' the part after the first ";" is kept.
        Dim sTeile() As String = Split(sInt, ";")
        If UBound(sTeile) > 0 Then
            sInt = sTeile(1)
        End If

        ints = Split(sInt, sTrennzeichen)

        Dim i As Integer

        For i = 0 To UBound(ints)
            ' Adds the key to each code, e.g. "72|105" with key 3 gives "75|108"; passing the
            ' negated key removes it again.
            sReturn = sReturn & CInt(ints(i)) + iKey
            If i <> UBound(ints) Then
                sReturn = sReturn & sTrennzeichen
            End If
        Next

        Return sReturn
    End Function

    ''' <summary>
    ''' Returns 0 when the message has no ";".
    ''' </summary>
    Public Shared Function getStep(ByVal sNachricht As String) As Integer
        Dim Schritt As String = "0"
        Dim sTeile() As String = Split(sNachricht, ";")
        If UBound(sTeile) > 0 Then
            Schritt = sTeile(0)
        End If
        Return CInt(Schritt)
    End Function

    ''' <summary>
    ''' With text "A" ("65"): begin with key 7 sends "1;72"; the peer on step 1 draws key 5 and
    ''' sends "2;77"; step 2 removes 7 and sends "3;70"; step 3 removes 5 and yields "A". This works
    ''' because the additions commute, and step 3 has to run where step 1 set iKey.
    ''' </summary>
    Public Shared Function nextStep(ByVal sMsg As String)

        Dim sReturn As String = ""

        Dim sTeile() As String = Split(sMsg, ";")
        Dim Schritt As Integer = CInt(sTeile(0))
        Dim sNachricht As String = sTeile(1)

        LogBuddy.WriteConsole(New AllgemeinLog("Key-exchange part " & Schritt.ToString & " ...", AllgemeinLog.Typen.Schluesselaustausch))

        Select Case Schritt
            Case Is = 1
                keyGenerieren()
                sReturn = "2;" & manipuliere(sNachricht, iKey)
            Case Is = 2
                sReturn = "3;" & manipuliere(sNachricht, -iKey)
            Case Is = 3
                sReturn = IntToString(manipuliere(sNachricht, -iKey))
        End Select

        Return sReturn
    End Function

End Class
