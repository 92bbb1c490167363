' The rules the jobs rest on.
<TestFixture>
Public Class RulesTests
    <Test>
    Public Sub RC4_MatchesTheKnownVectorAndRoundTrips()
        Dim oCrypt As New RC4Crypt
        Assert.AreEqual("BBF316E8D940AF0AD3", oCrypt.RC4("Plaintext", "Key", RC4Crypt.RC4EncryptOptions.Encrypt))
        Assert.AreEqual("Plaintext", oCrypt.RC4("BBF316E8D940AF0AD3", "Key", RC4Crypt.RC4EncryptOptions.Decrypt))
        Assert.AreEqual("", oCrypt.RC4("not hex!", "Key", RC4Crypt.RC4EncryptOptions.Decrypt))
    End Sub
End Class
