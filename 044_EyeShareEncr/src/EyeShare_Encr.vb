Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Turns text into an uppercase hex string of Base64 ciphertext through Enc, and turns it back
''' through Deco. Both read the same fixed settings below, so text round-trips only while these
''' fields stay unchanged.
''' </summary>
Public Class EyeShare_Encr
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' These are the key derivation inputs that Enc and Deco share. Changing any of them leaves
    ''' strings produced earlier unreadable by Deco.
    ''' </summary>
    Dim passPhrase As [String] = "<pass-phrase>"
    Dim saltValue As [String] = "<salt-value>"
    Dim hashAlgorithm As [String] = "SHA1"
    Dim passwordIterations As Integer = 2
    ''' <summary>
    ''' Its 16 ASCII characters give the 16-byte IV that matches the cipher's 128-bit block.
    ''' </summary>
    Dim initVector As [String] = "@1B2c3D4e5F6g7H8"
    ''' <summary>
    ''' This is in bits. Encr and Decor divide it by 8 to request a 32-byte key.
    ''' </summary>
    Dim keySize As Integer = 256

    ''' <summary>
    ''' Reverses Contohex. It returns Nothing for odd-length input or for any character outside 0-9
    ''' and uppercase A-F, so lowercase hex is rejected.
    ''' </summary>
    Private Function confromhex(ByVal sText As String) As String
        Dim xxx As String
        Dim begin As Long
        Dim TamS As Long
        Dim sTemp As String
        Dim vResult As String
        TamS = Len(sText)
        If TamS Mod 2 = 0 Then
            For begin = 1 To TamS
                sTemp = Mid(sText, begin, 1)
                If (sTemp < "0" Or sTemp > "9") AndAlso _
                      (sTemp < "A" Or sTemp > "F") Then
                    Exit Function
                End If
            Next begin
            For begin = 1 To TamS Step 2
                ' Each two-digit pair becomes one character, for example "4A" gives Chr(74), "J".
                xxx = Chr(CInt("&H" & Mid(sText, begin, 2)))
                vResult = vResult + xxx
            Next begin
            confromhex = vResult
        End If
    End Function

    Private Function Contohex(ByVal sText As String) As String
        Dim begin As Long
        Dim TamS As Long
        Dim sTemp As String
        Dim xxx As String
        Dim VinalResult As String
        TamS = Len(sText)
        For begin = 1 To TamS
            ' Hex writes no leading zero, so Chr(10) yields "A". The padding below makes that
            ' "0A", which keeps every character at exactly two digits, as confromhex expects.
            sTemp = Hex(Asc(Mid(sText, begin, 1)))
            If Len(sTemp) = 1 Then sTemp = "0" & sTemp    ' Pad with extra zero
            xxx = xxx + sTemp
        Next

        VinalResult = xxx
        Return VinalResult
    End Function

    Private Function Encr(ByVal plainText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String
        Dim initVectorBytes As Byte()
        initVectorBytes = Encoding.ASCII.GetBytes(initVector)

        Dim saltValueBytes As Byte()
        saltValueBytes = Encoding.ASCII.GetBytes(saltValue)

        Dim plainTextBytes As Byte()
        plainTextBytes = Encoding.UTF8.GetBytes(plainText)

        Dim password As PasswordDeriveBytes
        password = New PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations)

        Dim keyBytes As Byte()
        ' keySize / 8 is 32 for 256 bits, so a 32-byte key is derived from the pass phrase and
        ' salt.
        keyBytes = password.GetBytes(keySize / 8)

        Dim symmetricKey As RijndaelManaged
        symmetricKey = New RijndaelManaged

        ' Decor must use this same mode, key and IV to reverse the output.
        symmetricKey.Mode = CipherMode.CBC

        Dim encryptor As ICryptoTransform
        encryptor = symmetricKey.CreateEncryptor(keyBytes, initVectorBytes)

        Dim memoryStream As MemoryStream
        memoryStream = New MemoryStream

        Dim cryptoStream As CryptoStream

        cryptoStream = New CryptoStream(memoryStream, _
                                        encryptor, _
                                        CryptoStreamMode.Write)

        cryptoStream.Write(plainTextBytes, 0, plainTextBytes.Length)
        ' Writes the padded final block. Without this call, ToArray would miss the last block. For
        ' example, 5 UTF-8 bytes pad to one 16-byte block, Base64 turns that into 24 characters,
        ' and Contohex makes those 48 hex digits.
        cryptoStream.FlushFinalBlock()

        Dim cipherTextBytes As Byte()

        cipherTextBytes = memoryStream.ToArray

        memoryStream.Close()
        cryptoStream.Close()

        Dim cipherText As String

        cipherText = Convert.ToBase64String(cipherTextBytes)
        Dim coba As String
        coba = Contohex(cipherText)
        Return coba
    End Function

    Private Function Decor(ByVal cipherText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String
        ' The steps undo Encr in reverse order: hex to Base64 text, Base64 to bytes, then
        ' decryption with the same derived key and IV.
        cipherText = confromhex(cipherText)
        Dim initVectorBytes As Byte()
        initVectorBytes = Encoding.ASCII.GetBytes(initVector)

        Dim saltValueBytes As Byte()
        saltValueBytes = Encoding.ASCII.GetBytes(saltValue)

        Dim cipherTextBytes As Byte()
        cipherTextBytes = Convert.FromBase64String(cipherText)

        Dim password As PasswordDeriveBytes
        password = New PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations)

        Dim keyBytes As Byte()
        keyBytes = password.GetBytes(keySize / 8)

        Dim symmetricKey As RijndaelManaged
        symmetricKey = New RijndaelManaged

        symmetricKey.Mode = CipherMode.CBC

        Dim decryptor As ICryptoTransform
        decryptor = symmetricKey.CreateDecryptor(keyBytes, initVectorBytes)

        Dim memoryStream As MemoryStream
        memoryStream = New MemoryStream(cipherTextBytes)

        Dim cryptoStream As CryptoStream
        cryptoStream = New CryptoStream(memoryStream, _
                                        decryptor, _
                                        CryptoStreamMode.Read)

        Dim plainTextBytes As Byte()
        ' ReDim n allocates n+1 elements, so the buffer is one byte larger than the ciphertext.
        ' Removing the padding means the plaintext never exceeds that length.
        ReDim plainTextBytes(cipherTextBytes.Length)

        Dim decryptedByteCount As Integer

        decryptedByteCount = cryptoStream.Read(plainTextBytes, 0, plainTextBytes.Length)
        memoryStream.Close()
        cryptoStream.Close()

        Dim plainText As String

        ' Only decryptedByteCount bytes are decoded, which drops the unused tail of the buffer.
        plainText = Encoding.UTF8.GetString(plainTextBytes, 0, decryptedByteCount)

        Decor = plainText
    End Function

    ''' <summary>
    ''' A tp of 1 returns the message unchanged, and any other value encrypts it with the class
    ''' settings.
    ''' </summary>
    Public Function Enc(ByVal msgg As String, ByVal tp As Integer) As String
        If tp = 1 Then Return msgg
        Dim xsg As String
        xsg = Encr(msgg, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
        Return xsg
    End Function

    ''' <summary>
    ''' Passing Enc's output here with the same tp returns the original text.
    ''' </summary>
    Public Function Deco(ByVal msgg As String, ByVal tp As Integer) As String
        If tp = 1 Then Return msgg
        Deco = Decor(msgg, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
    End Function

End Class
