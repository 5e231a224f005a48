Imports System.Reflection
Imports BelviMex.Security.Cryptography
Imports BelviMex.Utility
Imports Xunit

Public Class SecurityTests
    <Fact>
    Public Sub EncryptorRoundTripsOnlyWithTheSameKey()
        Dim oEncryptor As New Encryptor With {.PrivateKey = "Section-Value"}
        Dim strCipher As String = oEncryptor.Encrypt("p@ss=word;1")
        Assert.NotEqual("p@ss=word;1", strCipher)
        Assert.Equal("p@ss=word;1", oEncryptor.Decrypt(strCipher))
        ' Decrypt with the other key must return a value rather than throw, and that value must
        ' differ from the plain text.
        Assert.NotEqual("p@ss=word;1", New Encryptor With {.PrivateKey = "Other-Key"}.Decrypt(strCipher))
    End Sub

    <Fact>
    Public Sub EncryptorReadsUnmarkedValuesAfterEncryptAndTakesNonAsciiKeys()
        ' A stored value without the leading "A" was encrypted with the plain key (the key repeated
        ' to 24 characters), IV "Infinity", and written as three digits a byte.
        Dim arrPlain() As Byte = System.Text.Encoding.UTF8.GetBytes("p@ss=word;1")
        Dim oDes As New System.Security.Cryptography.TripleDESCryptoServiceProvider
        ' The 24-character key is "Section-Value" repeated and cut short: its 13 characters
        ' followed by its first 11 again.
        Dim arrCipher() As Byte = oDes.CreateEncryptor(System.Text.Encoding.UTF8.GetBytes("Section-ValueSection-Val"), _
            System.Text.Encoding.UTF8.GetBytes("Infinity")).TransformFinalBlock(arrPlain, 0, arrPlain.Length)
        ' Each cipher byte becomes three decimal digits, so a byte of 7 is written "007" and a
        ' byte of 200 "200".
        Dim strUnmarked As String = String.Join("", Array.ConvertAll(arrCipher, Function(b) b.ToString("000")))
        ' As GetSecureValue does: the value name is encrypted first, then the stored value is read.
        Dim oEncryptor As New Encryptor With {.PrivateKey = "Section-Value"}
        ' The result is discarded. The call is made only as the step GetSecureValue takes on the
        ' same instance before it decrypts, and the unmarked value must still read back after it.
        oEncryptor.Encrypt("Password")
        Assert.Equal("p@ss=word;1", oEncryptor.Decrypt(strUnmarked))

        ' The key holds the non-ASCII characters ö and ß, and the round trip below checks that
        ' such a key still encrypts to a value that is not empty and decrypts.
        Dim oUmlautKey As New Encryptor With {.PrivateKey = "Gr" & ChrW(&HF6) & ChrW(&HDF) & "e-Wert"}
        Dim strCipher As String = oUmlautKey.Encrypt("p@ss=word;1")
        Assert.NotEqual("", strCipher)
        Assert.Equal("p@ss=word;1", oUmlautKey.Decrypt(strCipher))
    End Sub

    <Fact>
    Public Sub ConnectionStringCryptHidesOnlyThePassword()
        Dim oCrypt As New ConnectionStringCrypt
        ' The quoted password holds its own "=", so the value must be everything after the
        ' segment's first "=", with the quotes included.
        Dim strPlain As String = "Data Source=127.0.0.1;User ID=sa;Password=""Top=Secret"""
        Dim strSecured As String = oCrypt.Encrypt(strPlain)
        ' Only the password value changes; the keys and the other segments stay as written.
        Assert.StartsWith("Data Source=127.0.0.1;User ID=sa;Password=", strSecured)
        Assert.DoesNotContain("Top=Secret", strSecured)
        Assert.Equal(strPlain, oCrypt.Decrypt(strSecured))
    End Sub

    <Fact>
    Public Sub ConnectionStringCryptKeepsSegmentsAfterOneWithoutAnEqualsSign()
        Dim oCrypt As New ConnectionStringCrypt
        ' The empty segment between the two semicolons has no "=", and the segments after it must
        ' still be parsed.
        Dim strPlain As String = "Data Source=127.0.0.1;;User ID=sa;Password=TopSecret"
        Dim strSecured As String = oCrypt.Encrypt(strPlain)
        Assert.StartsWith("Data Source=127.0.0.1;;User ID=sa;Password=", strSecured)
        Assert.DoesNotContain("TopSecret", strSecured)
        Assert.Equal(strPlain, oCrypt.Decrypt(strSecured))
        ' The mask is ten asterisks for the nine-character password, so its length does not follow
        ' the password's length.
        Assert.Equal("Data Source=127.0.0.1;;User ID=sa;Password=**********", oCrypt.EncryptHidePassword(strPlain))
        ' A password key without a value has nothing to hide, and the rest is kept.
        Dim strNoValue As String = "Data Source=127.0.0.1;Password;User ID=sa"
        ' Each of the three calls gives the text back unchanged.
        Assert.Equal(strNoValue, oCrypt.Encrypt(strNoValue))
        Assert.Equal(strNoValue, oCrypt.Decrypt(strNoValue))
        Assert.Equal(strNoValue, oCrypt.EncryptHidePassword(strNoValue))
    End Sub

    <Fact>
    Public Sub CryptoUtilityEncryptsForAKeyContainerAndVerifiesSignatures()
        Dim oCrypto As New CryptoUtility
        ' The same container name is passed to Decrypt, which finds the key pair again by that
        ' name.
        Dim oKey As PublicKey = oCrypto.GetPublicKey("BelviMexTestsKey", False)
        Dim oCipher As CipherBlock = oCrypto.Encrypt(oKey, "Session secret")
        Assert.Equal("Session secret", oCrypto.Decrypt(oCipher, "BelviMexTestsKey", False))
        ' The text form carries the same block.
        Assert.Equal("Session secret", oCrypto.Decrypt(New CipherBlock(oCipher.ToString), "BelviMexTestsKey", False))
        Dim oSigned As CipherBlockSigned = oCrypto.SignCipherBlock(oCipher)
        Assert.True(oCrypto.VerifyCipherBlockSigned(oSigned))
    End Sub

    <Fact>
    Public Sub DenyWinsOverAllowForFolderRights()
        ' FileSystemAccessRights holds the flags AccessRightsFolder loads from a folder's ACL.
        Dim tRights As Type = GetType(ConnectionStringCrypt).Assembly.GetType("BelviMex.Security.FileSystemAccessRights")
        ' The type is not public, so it is created with nonPublic set to True, and its properties
        ' are read by late binding.
        Dim oRights As Object = Activator.CreateInstance(tRights, True)
        ' Sets one private Boolean field by name, in the way loading a folder's ACL would set it.
        Dim SetFlag = Sub(strName As String) tRights.GetField(strName, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(oRights, True)
        Assert.False(CBool(oRights.CanRead))
        SetFlag("mboolAllowRead")
        SetFlag("mboolAllowWrite")
        ' Allow read on its own makes CanRead true.
        Assert.True(CBool(oRights.CanRead))
        SetFlag("mboolDenyRead")
        ' The deny flag turns CanRead off even though allow is still set. CanWrite has no deny, so
        ' it stays true.
        Assert.False(CBool(oRights.CanRead))
        Assert.True(CBool(oRights.CanWrite))
    End Sub
End Class
