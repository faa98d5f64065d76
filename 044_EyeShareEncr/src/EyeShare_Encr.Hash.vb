Imports System.Security.Cryptography
Imports System.Text

' Salted password hashes, as the console, the web sites and the admin reset store them in
' accounts.Password1: base64 of the hash bytes followed by the salt bytes.
Partial Class EyeShare_Encr

    Public Function ComputeHash(ByVal plainText As String, ByVal hashAlgorithm As String, ByVal saltBytes As Byte()) As String
        If saltBytes Is Nothing Then
            saltBytes = New Byte(New Random().Next(4, 9) - 1) {}
            Using rng As New RNGCryptoServiceProvider()
                rng.GetNonZeroBytes(saltBytes)
            End Using
        End If
        Dim plainTextBytes As Byte() = Encoding.UTF8.GetBytes(plainText)
        Dim plainTextWithSaltBytes As Byte() = New Byte(plainTextBytes.Length + saltBytes.Length - 1) {}
        plainTextBytes.CopyTo(plainTextWithSaltBytes, 0)
        saltBytes.CopyTo(plainTextWithSaltBytes, plainTextBytes.Length)
        Dim hashBytes As Byte() = CreateHash(hashAlgorithm).ComputeHash(plainTextWithSaltBytes)
        Dim hashWithSaltBytes As Byte() = New Byte(hashBytes.Length + saltBytes.Length - 1) {}
        hashBytes.CopyTo(hashWithSaltBytes, 0)
        saltBytes.CopyTo(hashWithSaltBytes, hashBytes.Length)
        Return Convert.ToBase64String(hashWithSaltBytes)
    End Function

    Public Function VerifyHash(ByVal plainText As String, ByVal hashAlgorithm As String, ByVal hashValue As String) As Boolean
        Dim hashWithSaltBytes As Byte() = Convert.FromBase64String(hashValue)
        Dim hashSizeInBytes As Integer = CreateHash(hashAlgorithm).HashSize \ 8
        If hashWithSaltBytes.Length < hashSizeInBytes Then Return False
        Dim saltBytes As Byte() = New Byte(hashWithSaltBytes.Length - hashSizeInBytes - 1) {}
        Array.Copy(hashWithSaltBytes, hashSizeInBytes, saltBytes, 0, saltBytes.Length)
        Return hashValue = ComputeHash(plainText, hashAlgorithm, saltBytes)
    End Function

    Private Shared Function CreateHash(ByVal hashAlgorithm As String) As HashAlgorithm
        Select Case UCase(hashAlgorithm)
            Case "SHA1" : Return New SHA1Managed()
            Case "SHA256" : Return New SHA256Managed()
            Case "SHA384" : Return New SHA384Managed()
            Case "SHA512" : Return New SHA512Managed()
            Case Else : Return New MD5CryptoServiceProvider()
        End Select
    End Function

End Class
