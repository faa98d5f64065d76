Imports Xunit
Imports EyeShare_Encr

Public Class EncrTests

    <Fact>
    Public Sub StoredSecretDecryptsBack()
        Dim encr As New EyeShare_Encr.EyeShare_Encr()
        Dim stored As String = encr.Enc("Pop3 pässword", 0)
        Assert.NotEqual("Pop3 pässword", stored)
        Assert.Matches("^[0-9A-F]+$", stored)
        Assert.Equal("Pop3 pässword", encr.Deco(stored, 0))
        Assert.Equal("plain", encr.Deco(encr.Enc("plain", 1), 1))
    End Sub

    <Fact>
    Public Sub SaltedHashVerifiesOnlyItsPassword()
        Dim encr As New EyeShare_Encr.EyeShare_Encr()
        Dim stored As String = encr.ComputeHash("Admin", "SHA512", Nothing)
        Assert.NotEqual(stored, encr.ComputeHash("Admin", "SHA512", Nothing))
        Assert.True(encr.VerifyHash("Admin", "SHA512", stored))
        Assert.False(encr.VerifyHash("admin", "SHA512", stored))
    End Sub

End Class
