Imports System.IO
Imports System.Security
Imports System.Text
Imports System.Security.Cryptography
Namespace Encode_It
''' <summary>
''' Symmetric string cipher. EnCryptStr and DeCryptStr use the same key from EncryptionKey and the
''' same 16-byte IV. StripNull removes null characters from the text going in and coming out.
''' </summary>
Module Secure
    ' symetric key
    Dim eKey As String

    ''' <summary>
    ''' Returns the Encryption key embedded as a resource file
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private ReadOnly Property EncryptionKey() As String
        Get
            ' get key key from the resource file
            If eKey = "" Then
                ' The resource is read only when eKey is still empty, so later calls reuse the
                ' cached text.
                Dim str2 As New StreamReader(New MemoryStream(My.Resources.eKey))
                eKey = str2.ReadToEnd().Trim
            End If

            Dim iLen As Integer = eKey.Length

            ' Forces the key to exactly 32 characters: a 20-character key gets 12 "X" appended,
            ' and a 40-character key keeps its first 32. ASCII encoding then turns it into 32
            ' bytes, a 256-bit Rijndael key.
            If iLen >= 32 Then
                eKey = Left$(eKey, 32)
            Else
                iLen = Len(eKey)
                Dim Padding As Integer = 32 - iLen
                eKey = eKey & StrDup(Padding, "X")
            End If

            Return eKey
        End Get
    End Property
    ''' <summary>
    ''' Both directions share one key because the cipher is symmetric.
    ''' </summary>
    Private ReadOnly Property DeCryptionKey() As String
        Get
            Return EncryptionKey
        End Get
    End Property

    Public Function EnCryptStr(ByVal StringIn As String) As String
        Dim cipherTextBytes As Byte()
        Dim objMemoryStream As MemoryStream
        Dim objCryptoStream As CryptoStream
        Dim initializationVectorBytes As Byte() = {&H79, &HF1, &HA, &H1, &H84, &H4A, &HB, &H27, &HFF, &H5B, &H2D, &H4E, &HE, &HD3, &H16, &H3E}
        Dim keyBytes As Byte()
        Dim arrInputByteArray As Byte()
        Dim objRijndaelManaged As RijndaelManaged
        ' Starts as an empty array, so if the Try block throws, the function returns the Base64
        ' form of zero bytes.
        ReDim cipherTextBytes(-1)
        objMemoryStream = New MemoryStream

        ' Nulls are removed first so that DeCryptStr's final StripNull, which clears its
        ' zero-filled buffer tail, gives back the same text. ASCII encoding turns any non-ASCII
        ' character into "?".
        StringIn = Secure.StripNull(StringIn)

        arrInputByteArray = System.Text.Encoding.ASCII.GetBytes(StringIn.ToCharArray)

        keyBytes = Encoding.ASCII.GetBytes((EncryptionKey.ToCharArray))
        objRijndaelManaged = New RijndaelManaged

        Try
            objCryptoStream = New CryptoStream(objMemoryStream, objRijndaelManaged.CreateEncryptor(keyBytes, initializationVectorBytes), CryptoStreamMode.Write)
            objCryptoStream.Write(arrInputByteArray, 0, arrInputByteArray.Length)
            ' Writes the padded last block. With RijndaelManaged's default 16-byte block and PKCS7
            ' padding, 5 input bytes become 16 cipher bytes and 16 input bytes become 32.
            objCryptoStream.FlushFinalBlock()
            cipherTextBytes = objMemoryStream.ToArray
            objMemoryStream.Close()
            objCryptoStream.Close()
        Catch ex As Exception
        End Try
        Return Convert.ToBase64String(cipherTextBytes)
    End Function 'EncryptString

    Public Function DeCryptStr(ByVal StringIn As String) As String
        Dim PlainTextBytes As Byte()
        Dim cipherTextBytes As Byte()
        Dim objMemoryStream As MemoryStream
        Dim objCryptoStream As CryptoStream
        Dim initializationVectorBytes As Byte() = {&H79, &HF1, &HA, &H1, &H84, &H4A, &HB, &H27, &HFF, &H5B, &H2D, &H4E, &HE, &HD3, &H16, &H3E}
        Dim objRijndaelManaged As New RijndaelManaged
        Dim StringOut As String = String.Empty
        Dim keyBytes As Byte()

        ' This conversion is outside the Try, so malformed Base64 throws to the caller.
        cipherTextBytes = Convert.FromBase64String(StringIn)
        keyBytes = Text.Encoding.ASCII.GetBytes(DeCryptionKey.ToCharArray)
        ' The buffer is one byte longer than the ciphertext, and the plaintext is shorter than
        ' that. The unused bytes stay zero, become null characters in GetString, and are removed
        ' by StripNull.
        ReDim PlainTextBytes(cipherTextBytes.Length)
        objMemoryStream = New MemoryStream(cipherTextBytes)
        Try
            objCryptoStream = New CryptoStream(objMemoryStream, objRijndaelManaged.CreateDecryptor(keyBytes, initializationVectorBytes), CryptoStreamMode.Read)
            objCryptoStream.Read(PlainTextBytes, 0, PlainTextBytes.Length)
            objCryptoStream.FlushFinalBlock()
            objMemoryStream.Close()
            objCryptoStream.Close()
        Catch ex As Exception
        End Try
        Return StripNull(Text.Encoding.ASCII.GetString(PlainTextBytes))
    End Function 'DecryptString

    ''' <summary>
    ''' Searches the original argument for a null at or after lngTemp and cuts that position out of
    ''' the working copy. Trace for "abc" plus three nulls: each pass finds position 4 and shortens
    ''' strTemp to "abc" plus two nulls, then one, then "abc". The loop stops once 4 exceeds the
    ''' length of 3. An empty input returns unchanged.
    ''' </summary>
    Public Function StripNull(vstrStringWithNulls As String) As String
        Dim lngTemp As Integer
        Dim strTemp As String

        lngTemp = 1
        strTemp = vstrStringWithNulls
        Do Until lngTemp <= 0
            lngTemp = InStr(lngTemp, vstrStringWithNulls, vbNullChar)
            If lngTemp > 0 Then
                strTemp = Left(strTemp, lngTemp - 1) & _
                    Right(strTemp, Len(strTemp) - lngTemp)
            End If
            If lngTemp > strTemp.Length Then Exit Do
        Loop
        StripNull = strTemp
    End Function
End Module
End Namespace
