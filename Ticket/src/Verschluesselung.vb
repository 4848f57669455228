Imports System.Security.Cryptography
Imports System.Text
Imports System.IO

Class Verschluesselung


    ''' <summary>
    ''' Encrypts UTF-8 text with Rijndael under the MD5 hash of the password (a 16-byte key).
    ''' Returns Base64 of the IV followed by the ciphertext, or an empty string after a logged
    ''' error.
    ''' </summary>
    Public Shared Function verschluesseln(ByVal sTextZumVerschluesseln As String, ByVal sPasswort As String) As String
        Dim sTextVerschluesselt As String = ""
        Try
            Dim rijndael As New RijndaelManaged()
            Dim klartext As Byte()
            Dim key As Byte()
            Dim IV As Byte()

            Dim oMD5 As New MD5CryptoServiceProvider()
            key = oMD5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(sPasswort))
            oMD5.Clear()

            rijndael.Key = key
            ' A fresh IV on each call gives different output for the same text and password;
            ' entschluesseln reads it back from the first 16 bytes.
            rijndael.GenerateIV()
            IV = rijndael.IV

            Dim ausgabeSpeicher As New MemoryStream()

            ausgabeSpeicher.Write(IV, 0, IV.Length)


            Dim oCryptStream As New CryptoStream(ausgabeSpeicher, rijndael.CreateEncryptor(), CryptoStreamMode.Write)



            klartext = System.Text.Encoding.UTF8.GetBytes(sTextZumVerschluesseln)
            oCryptStream.Write(klartext, 0, klartext.Length)
            ' FlushFinalBlock writes the padded last block, which ToArray would otherwise miss.
            oCryptStream.FlushFinalBlock()

            Dim sChifre As Byte() = ausgabeSpeicher.ToArray()

            sTextVerschluesselt = Convert.ToBase64String(sChifre)

            oCryptStream.Close()
            rijndael.Clear()

        Catch ex As Exception
            LogBuddy.WriteConsole(New AllgemeinLog("Encryption-Error ..." & ex.Message, AllgemeinLog.Typen.Verschluesselung))
        End Try

        Return sTextVerschluesselt
    End Function

    ''' <summary>
    ''' Reverses verschluesseln: it takes the first 16 bytes as the IV and decrypts the rest with
    ''' the same MD5-derived key. Empty input returns an empty string, and any exception, such as
    ''' from a wrong password or damaged input, is logged and also returns an empty string.
    ''' </summary>
    Public Shared Function entschluesseln(ByVal sTextVerschluesselt As String, ByVal sPasswort As String) As String
        Dim sEntschluesselt As String = ""

        If Not sTextVerschluesselt = "" Then
            Try
                Dim rijndael As New RijndaelManaged()
                Dim btAusgabe As Byte()
                Dim intCount As Integer
                Dim key As Byte()
                Dim ivLaenge As Integer = 16
                Dim IV As Byte()

                Dim oMD5 As New MD5CryptoServiceProvider()
                key = oMD5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(sPasswort))
                oMD5.Clear()

                Dim btVerschluesselt As Byte() = Convert.FromBase64String(sTextVerschluesselt)
                Dim eingabeSpeicher As New MemoryStream(btVerschluesselt)

                ReDim IV(0 To 15)
                eingabeSpeicher.Read(IV, 0, ivLaenge)

                rijndael.IV = IV
                rijndael.Key = key

                Dim myCryptStream As New CryptoStream(eingabeSpeicher, rijndael.CreateDecryptor(), CryptoStreamMode.Read)
                ' ReDim's inclusive bound makes the buffer one byte longer than the ciphertext
                ' after the IV; padding means the plaintext is never longer. For example, 32
                ' ciphertext bytes give a 33-byte buffer, and intCount marks how much was
                ' decrypted.
                ReDim btAusgabe(0 To CInt(eingabeSpeicher.Length - ivLaenge))

                intCount = myCryptStream.Read(btAusgabe, 0, btAusgabe.Length)
                sEntschluesselt = System.Text.Encoding.UTF8.GetString(btAusgabe, 0, intCount)


                myCryptStream.Close()
                rijndael.Clear()

            Catch ex As Exception
                LogBuddy.WriteConsole(New AllgemeinLog("Decryption-Error ..." & ex.Message, AllgemeinLog.Typen.Verschluesselung))
            End Try
        End If

        Return sEntschluesselt
    End Function

End Class
