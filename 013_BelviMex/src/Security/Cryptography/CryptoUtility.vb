Option Strict On
Option Explicit On 

Imports System.Security.Cryptography
Imports System.Text
Imports System.IO
Imports System.Xml

Namespace Security.Cryptography

''' <summary>
''' Provides encryption, decryption, signing, verification, and hasing methods
''' to facilitate data transfer (e.g. Web Service interfaces).
''' </summary>
''' <remarks>
''' By default, certain actions rely on the Microsoft Key Container model (Microsoft Crypto API).
''' Therefore, certain operations may require elevated permissions.
''' </remarks>
Public Class CryptoUtility

    Private Const KEY_SENDER As String = "IQSW_KC_Local"
    Private Const KEY_RECEIVER As String = "IQSW_KC_Shared"
    Private Const KEY_SHARED As String = "IQSW_KC_Shared"

    ''' <summary>
    ''' Instantiates a new instance of the <see cref="CryptoUtility" /> class.
    ''' </summary>
    Public Sub New()

        MyBase.New()

    End Sub

    ''' <summary>
    ''' Returns a RSA Public Key for the specified Key Container Name.
    ''' </summary>
    ''' <param name="KeyContainerName">
    ''' A <see cref="String" /> containing the Microsoft Key Container Name (e.g.
    ''' KEY_SENDER)
    ''' </param>
    ''' <param name="IsMachineKey">
    ''' A <see cref="Boolean" /> indicating whether the key container is a Machine Key 
    ''' (e.g. KEY_SHARED) or User Key.
    ''' </param>
    ''' <returns>
    ''' A <see cref="PublicKey" /> instance containing the RSA public key associated 
    ''' with the matching container name.
    ''' </returns>
    Public Function GetPublicKey(KeyContainerName As String, _
                                 IsMachineKey As Boolean) As PublicKey

        Dim moCSP As RSACryptoServiceProvider
        Dim moRSAParameters As RSAParameters
        Dim moPubKey As PublicKey
        Dim marrExponent() As Byte
        Dim marrModulus() As Byte
        Dim mstrExponent As String
        Dim mstrModulus As String

        ' Get the CSP from the key container name.
        moCSP = GetCSPFromKeyContainer(KeyContainerName, IsMachineKey)

        ' Create the new public key from the RSA parameters
        moRSAParameters = moCSP.ExportParameters(False)
        marrExponent = moRSAParameters.Exponent
        marrModulus = moRSAParameters.Modulus

        ' Create a base-64 string for the Public Key's Exponent and Modulus.
        mstrExponent = Convert.ToBase64String(marrExponent)
        mstrModulus = Convert.ToBase64String(marrModulus)

        ' Create the new public key.
        moPubKey = New PublicKey(mstrModulus, mstrExponent)

        ' Clear the CSP before returning.
        moCSP.Clear()

        ' Return the public key.
        Return (moPubKey)

    End Function

    ''' <summary>
    ''' Encrypts given data using a random RijndaelManaged Key (used to encrypt the data) 
    ''' and Initialization Vector (used RSA "Encrypt" the Key block), and returns an 
    ''' XML cipher text block. 
    ''' </summary>
    ''' <param name="DestinationKey">
    ''' A <see cref="String" /> containing an XML representation (e.g. .ToXML.OuterXml) 
    ''' of the RSA Public Key used to encrypt the randomly generated Session Key that 
    ''' will decrypt the Cipher Text.
    ''' </param>
    ''' <param name="PlainText">
    ''' A <see cref="String" /> containing the data to be encrypted.
    ''' </param>
    ''' <returns>
    ''' A <see cref="String" /> containing the encrypted cipher text that can only be 
    ''' decrypted by holder of the private RSA Key.  The cipher text is in the following
    ''' XML format: <code>&lt;ENCRYPTEDDATA>&lt;SK>{Session Key
    ''' }&lt;/SK>&lt;IV>{Initialization Vector}&lt;/IV>&lt;CT>{Cipher Text}&lt;/CT>&lt;/ENCRYPTEDDATA></code>
    ''' </returns>
    Public Function Encrypt(DestinationKey As String, _
                            PlainText As String) As String

        Dim marrCipher() As Byte
        Dim marrIV() As Byte
        Dim marrKey() As Byte
        Dim mbytEncryptedKey() As Byte
        Dim mbytEncryptedIV() As Byte
        Dim mcspDestination As RSACryptoServiceProvider
        Dim mstrEncryptedKey As String
        Dim mstrEncryptedIV As String
        Dim mstrCT As String
        Dim moRIJ As RijndaelManaged

        ' > Generate a random RijndaelManaged Key (to encrypt the string).  Also get
        ' > the randomly-generated Initialization Vector [IV].
        moRIJ = New RijndaelManaged()
        marrIV = moRIJ.IV
        marrKey = moRIJ.Key

        ' Encrypt the string using the "Session" Key and IV.
        marrCipher = EncryptSymmetric(PlainText, marrKey, marrIV)

        ' Clear this algorithm.
        moRIJ.Clear()

        ' > Create a new RSACryptoServiceProvider based on the destination key.  This
        ' > object will be used to encrypt the "Session" Key and IV (using RSA) before
        ' > passing it to the destination.
        mcspDestination = GetCSPFromPublicKeyXMLString(DestinationKey)

        ' Encrypt the key and IV using the destination key.
        mbytEncryptedKey = mcspDestination.Encrypt(marrKey, False)
        mbytEncryptedIV = mcspDestination.Encrypt(marrIV, False)

        ' Clear the destination RSA algorithm object.
        mcspDestination.Clear()
        mcspDestination = Nothing

        ' Convert the encrypted key and IV to a base-64 string.
        mstrEncryptedKey = Convert.ToBase64String(mbytEncryptedKey)
        mstrEncryptedIV = Convert.ToBase64String(mbytEncryptedIV)

        ' Convert the encrypted/encoded string to a base-64 string.
        mstrCT = Convert.ToBase64String(marrCipher)

        ' Return the final result.
        Return ("<ENCRYPTEDDATA>" & _
                    "<SK>" & mstrEncryptedKey & "</SK>" & _
                    "<IV>" & mstrEncryptedIV & "</IV>" & _
                    "<CT>" & mstrCT & "</CT>" & _
                "</ENCRYPTEDDATA>")

    End Function

    ''' <summary>
    ''' Encrypts given data using a random RijndaelManaged <see cref="Key" /> (used to 
    ''' encrypt the data) and <see cref="IV">Initialization Vector</see> (used to RSA 
    ''' "Encrypt" the key block), and returns a <see cref="CipherBlock" /> instance containing  
    ''' the encrypted data, <see cref="Key" /> and <see cref="IV">Initialization Vector</see>.
    ''' </summary>
    ''' <param name="DestinationKey">
    ''' A <see cref="PublicKey" /> instance referencing the RSA Public Key that will be 
    ''' used to encrypt the randomly generated Session Key, which will in-turn decrypt
    ''' the Cipher Text.
    ''' </param>
    ''' <param name="PlainText">
    ''' A <see cref="String" /> containing the data to be encrypted.
    ''' </param>
    ''' <returns>
    ''' A <see cref="CipherBlock" /> instance containing the encrypted cipher text that 
    ''' can only be decrypted by holder of the private RSA Key.  
    ''' </returns>
    Public Function Encrypt(DestinationKey As PublicKey, _
                            PlainText As String) As CipherBlock

        Dim marrCipher() As Byte
        Dim marrIV() As Byte
        Dim marrKey() As Byte
        Dim mbytEncryptedKey() As Byte
        Dim mbytEncryptedIV() As Byte
        Dim mcspDestination As RSACryptoServiceProvider
        Dim mstrEncryptedKey As String
        Dim mstrEncryptedIV As String
        Dim mstrCT As String
        Dim moRIJ As RijndaelManaged

        ' > Generate a random RijndaelManaged Key (to encrypt the string).  Also get
        ' > the randomly-generated Initialization Vector [IV].
        moRIJ = New RijndaelManaged()
        marrIV = moRIJ.IV
        marrKey = moRIJ.Key

        ' Encrypt the string using the "Session" Key and IV.
        marrCipher = EncryptSymmetric(PlainText, marrKey, marrIV)


        ' Clear this algorithm.
        moRIJ.Clear()

        ' > Create a new RSACryptoServiceProvider based on the destination key.  This
        ' > object will be used to encrypt the "Session" Key and IV (using RSA) before
        ' > passing it to the destination.
        Dim mParams As New RSAParameters()
        mParams.Modulus = DestinationKey.ModulusValue
        mParams.Exponent = DestinationKey.ExponentValue
        mcspDestination = New RSACryptoServiceProvider()
        mcspDestination.ImportParameters(mParams)

        ' Encrypt the key and IV using the destination key.
        mbytEncryptedKey = mcspDestination.Encrypt(marrKey, False)
        mbytEncryptedIV = mcspDestination.Encrypt(marrIV, False)

        ' Clear the destination RSA algorithm object.
        mcspDestination.Clear()
        mcspDestination = Nothing

        ' Convert the encrypted key and IV to a base-64 string.
        mstrEncryptedKey = Convert.ToBase64String(mbytEncryptedKey)
        mstrEncryptedIV = Convert.ToBase64String(mbytEncryptedIV)

        ' Convert the encrypted/encoded string to a base-64 string.
        mstrCT = Convert.ToBase64String(marrCipher)

        ' Return the final result.
        Dim oCB As New CipherBlock(mbytEncryptedKey, mbytEncryptedIV, marrCipher)
        Return (oCB)

    End Function

    ''' <summary>
    ''' Encrypts the given data using RijndaelManaged encryption.
    ''' </summary>
    ''' <param name="PlainText">
    ''' A <see cref="String" /> containing the data to be encrypted.
    ''' </param>
    ''' <param name="Key">
    ''' A <see cref="Byte" /> array containing the symmetric key to be used for encryption.
    ''' </param>
    ''' <param name="IV">
    ''' A <see cref="Byte" /> array contained the initialization vector to be used for encryption.
    ''' </param>
    ''' <returns>
    ''' A <see cref="Byte" /> array containing the encrypted data.
    ''' </returns>
    Private Function EncryptSymmetric(PlainText As String, _
                               Key() As Byte, _
                               IV() As Byte) As Byte()

        ' Parameter Validations...
        If PlainText Is Nothing OrElse PlainText.Length <= 0 Then
            Throw New ArgumentNullException("PlainText")
        End If
        If Key Is Nothing OrElse Key.Length <= 0 Then
            Throw New ArgumentNullException("Key")
        End If
        If IV Is Nothing OrElse IV.Length <= 0 Then
            Throw New ArgumentNullException("IV (Initialization Vector)")
        End If

        Dim moMemStream As System.IO.MemoryStream = Nothing
        Dim moCryptoStream As System.Security.Cryptography.CryptoStream = Nothing
        Dim moStreamWriter As System.IO.StreamWriter = Nothing
        Dim moRijndael As System.Security.Cryptography.RijndaelManaged = Nothing

        Try

            ' Initialize the algorithm.
            moRijndael = New System.Security.Cryptography.RijndaelManaged()
            moRijndael.Key = Key
            moRijndael.IV = IV
            Dim moEncryptor As System.Security.Cryptography.ICryptoTransform
            moEncryptor = moRijndael.CreateEncryptor(moRijndael.Key, moRijndael.IV)

            ' Setup the stream for writing encrypted data.
            moMemStream = New System.IO.MemoryStream()
            moCryptoStream = New System.Security.Cryptography.CryptoStream(moMemStream, _
                                        moEncryptor, _
                                        System.Security.Cryptography.CryptoStreamMode.Write)
            moStreamWriter = New System.IO.StreamWriter(moCryptoStream)

            ' Write the plain text to the stream.
            moStreamWriter.Write(PlainText)

        Finally

            ' Clear / close all of the objects.
            If (moStreamWriter IsNot Nothing) Then
                moStreamWriter.Close()
            End If
            If (moCryptoStream IsNot Nothing) Then
                moCryptoStream.Close()
            End If
            If (moMemStream IsNot Nothing) Then
                moMemStream.Close()
            End If
            If (moRijndael IsNot Nothing) Then
                moRijndael.Clear()
            End If

        End Try

        ' Return the array of bytes in the stream.
        Return moMemStream.ToArray()


    End Function

    ''' <summary>
    ''' Decrypts the given cipher text using the first matching RSA Key Container that matches
    ''' the given public key (i.e. returned from <see cref="GetPublicKey" />).
    ''' </summary>
    ''' <param name="IV">
    ''' A <see cref="Byte" /> array containing the RijndaelManaged 
    ''' Initialization Vector (used to asymmetrically encrypt the cipher text).
    ''' </param>
    ''' <param name="Key">
    ''' A <see cref="Byte" /> array containing the RijndaelManaged 
    ''' Key (used to asymmetrically encrypt the cipher text).
    ''' </param>
    ''' <param name="Cipher">
    ''' A <see cref="Byte" /> array containing the asymmetrically 
    ''' encrypted cipher text.
    ''' </param>
    ''' <param name="DestinationKey">
    ''' A <see cref="String" /> containing the Microsoft Key Container Name (i.e. <see cref="GetPublicKey" />)
    ''' </param>
    ''' <param name="IsMachineKey">
    ''' A <see cref="Boolean" /> indicating whether the key container is a Machine Key 
    ''' (e.g. <see cref="KEY_RECEIVER" /> or <see cref="KEY_SHARED" />)
    ''' or User Key (e.g. <see cref="KEY_SENDER" />).
    ''' </param>
    ''' <returns>
    ''' A <see cref="String" /> containing the plain text.
    ''' </returns>
    Public Function Decrypt(IV() As Byte, _
                            Key() As Byte, _
                            Cipher() As Byte, _
                            DestinationKey As String, _
                            IsMachineKey As Boolean) As String

        Dim marrIV() As Byte
        Dim marrKey() As Byte
        Dim mcspDestination As RSACryptoServiceProvider
        Dim moCSPParams As New CspParameters()

        ' Create the parameters for the CSP.
        moCSPParams.KeyContainerName = DestinationKey
        moCSPParams.Flags = CspProviderFlags.UseMachineKeyStore Or CspProviderFlags.NoPrompt
        If Not IsMachineKey Then
            moCSPParams.Flags = CspProviderFlags.NoPrompt
        End If

        ' Create the CSP object based on the destination key.
        mcspDestination = New RSACryptoServiceProvider(moCSPParams)

        ' Decrypt the key and IV.
        marrKey = mcspDestination.Decrypt(Key, False)
        marrIV = mcspDestination.Decrypt(IV, False)

        ' Clear the destination RSA algorithm object.
        mcspDestination.Clear()

        ' Initialize the algorithm.
        Dim mstrPlain As String
        mstrPlain = DecryptSymmetric(Cipher, marrKey, marrIV)

        ' Return the plain text.
        Return (mstrPlain)

    End Function

    ''' <summary>
    ''' Decrypts the given cipher text using the first matching RSA Key Container that matches
    ''' the given public key (i.e. returned from <see cref="GetPublicKey" />).
    ''' </summary>
    ''' <param name="CipherBlockObject">
    ''' A <see cref="CipherBlock" /> instance containing the RijndaelManaged 
    ''' Initialization Vector (used to asymmetrically encrypt the cipher text), 
    ''' RijndaelManaged Key (used to asymmetrically encrypt the cipher text), and 
    ''' of course the <see cref="CipherBlock.CipherText" /> to be decrypted.
    ''' </param>
    ''' <param name="DestinationKey">
    ''' A <see cref="String" /> containing the Microsoft Key Container Name (i.e. <see cref="GetPublicKey" />)
    ''' </param>
    ''' <param name="IsMachineKey">
    ''' A <see cref="Boolean" /> indicating whether the key container is a Machine Key 
    ''' (e.g. <see cref="KEY_RECEIVER" /> or <see cref="KEY_SHARED" />)
    ''' or User Key (e.g. <see cref="KEY_SENDER" />).
    ''' </param>
    ''' <returns>
    ''' A <see cref="String" /> containing the plain text.
    ''' </returns>
    Public Function Decrypt(CipherBlockObject As CipherBlock, _
                            DestinationKey As String, _
                            IsMachineKey As Boolean) As String

        Dim marrCipher() As Byte = CipherBlockObject.CipherText
        Dim marrIV() As Byte = CipherBlockObject.IV
        Dim marrKey() As Byte = CipherBlockObject.Key

        Return (Decrypt(marrIV, marrKey, marrCipher, DestinationKey, IsMachineKey))

    End Function

    ''' <summary>
    ''' Decrypts the given cipher text using the first matching RSA Key Container that matches
    ''' the given public key (i.e. returned from <see cref="GetPublicKey" />).
    ''' </summary>
    ''' <param name="CipherBlockText">
    ''' A <see cref="String" /> containing the XML serialized representation of a 
    ''' <see cref="CipherBlock" /> instance (i.e. returned from <see cref="CipherBlock.ToString" /> or 
    ''' <see cref="CipherBlock.ToXML" />).
    ''' </param>
    ''' <param name="DestinationKey">
    ''' A <see cref="String" /> containing the Microsoft Key Container Name (i.e. <see cref="GetPublicKey" />)
    ''' </param>
    ''' <param name="IsMachineKey">
    ''' A <see cref="Boolean" /> indicating whether the key container is a Machine Key 
    ''' (e.g. <see cref="KEY_RECEIVER" /> or <see cref="KEY_SHARED" />)
    ''' or User Key (e.g. <see cref="KEY_SENDER" />).
    ''' </param>
    ''' <returns>
    ''' A <see cref="String" /> containing the plain text.
    ''' </returns>
    Public Function Decrypt(CipherBlockText As String, _
                            DestinationKey As String, _
                            IsMachineKey As Boolean) As String

        Dim marrCipher() As Byte
        Dim marrIV() As Byte
        Dim marrKey() As Byte
        Dim mstrCipher As String = Nothing
        Dim mstrIV As String
        Dim mstrKey As String = Nothing

        ' Attempt to get the parts.
        mstrIV = Nothing
        If Not GetPartsFromCipher(CipherBlockText, _
                                  mstrKey, _
                                  mstrIV, _
                                  mstrCipher) Then

            ' If we were unable to get the cipher parts then throw
            ' an exception and exit.
            Throw (New ArgumentException("Invalid data"))

        End If

        ' Decode from base-64 the encrypted key, IV, and data to byte arrays.
        marrIV = Convert.FromBase64String(mstrIV)
        marrKey = Convert.FromBase64String(mstrKey)
        marrCipher = Convert.FromBase64String(mstrCipher)

        ' Call the "other" decrypt method and supply the parts to decrypt the plain text.
        Return (Decrypt(marrIV, marrKey, marrCipher, DestinationKey, IsMachineKey))

    End Function

    ''' <summary>
    ''' Decrypts the given cipher text using RijndaelManaged encryption.
    ''' </summary>
    ''' <param name="CipherText">
    ''' A <see cref="Byte" /> array containing the encrypted data.
    ''' </param>
    ''' <param name="Key">
    ''' A <see cref="Byte" /> array containing the symmetric key to be used for decryption.
    ''' </param>
    ''' <param name="IV">
    ''' A <see cref="Byte" /> array contained the initialization vector to be used for decryption.
    ''' </param>
    ''' <returns>
    ''' A <see cref="String" /> containing the decrypted (plain text) data.
    ''' </returns>
    Private Function DecryptSymmetric(CipherText As Byte(), _
                                      Key() As Byte, _
                                      IV() As Byte) As String

        ' Parameter Validations...
        If CipherText Is Nothing OrElse CipherText.Length <= 0 Then
            Throw New ArgumentNullException("CipherText")
        End If
        If Key Is Nothing OrElse Key.Length <= 0 Then
            Throw New ArgumentNullException("Key")
        End If
        If IV Is Nothing OrElse IV.Length <= 0 Then
            Throw New ArgumentNullException("IV (Initialization Vector)")
        End If

        Dim moMemStream As System.IO.MemoryStream = Nothing
        Dim moCryptoStream As System.Security.Cryptography.CryptoStream = Nothing
        Dim moStreamReader As System.IO.StreamReader = Nothing
        Dim moRijndael As System.Security.Cryptography.RijndaelManaged = Nothing
        Dim mstrPlain As String = Nothing

        Try

            ' Initialize the algorithm.
            moRijndael = New System.Security.Cryptography.RijndaelManaged()
            moRijndael.Key = Key
            moRijndael.IV = IV
            Dim moDecryptor As System.Security.Cryptography.ICryptoTransform
            moDecryptor = moRijndael.CreateDecryptor(moRijndael.Key, moRijndael.IV)

            ' Setup the stream for reading the encrypted data.
            moMemStream = New System.IO.MemoryStream(CipherText)
            moCryptoStream = New System.Security.Cryptography.CryptoStream(moMemStream, _
                                                                           moDecryptor, _
                                        System.Security.Cryptography.CryptoStreamMode.Read)
            moStreamReader = New System.IO.StreamReader(moCryptoStream)

            ' Read the decrypted data.
            mstrPlain = moStreamReader.ReadToEnd()

        Finally

            ' Clear / close all of the objects.
            If (moStreamReader IsNot Nothing) Then
                moStreamReader.Close()
            End If
            If (moCryptoStream IsNot Nothing) Then
                moCryptoStream.Close()
            End If
            If (moMemStream IsNot Nothing) Then
                moMemStream.Close()
            End If
            If (moRijndael IsNot Nothing) Then
                moRijndael.Clear()
            End If

        End Try

        ' Return the decrypted plaintext.
        Return mstrPlain

    End Function

    ''' <summary>
    ''' Signs the given <see cref="CipherBlock" /> with the local private key (held in the
    ''' Shared Key Container) and returns a new 
    ''' <see cref="CipherBlockSigned" /> instance containing the solitary cipher block,
    ''' the Shared (Signing) Public Key, and Digital Signature.
    ''' </summary>
    ''' <param name="Cipher">
    ''' The <see cref="CipherBlock" /> instance to sign.
    ''' </param>
    ''' <returns>
    ''' A <see cref="CipherBlockSigned" /> instance containing the cipher block and 
    ''' signature (i.e. SHA1 hash, signed using the private key of the Shared Key 
    ''' Container, signature verifiable using the signer's public key).
    ''' </returns>
    Public Function SignCipherBlock(Cipher As CipherBlock) As CipherBlockSigned

        Dim SignatureValue() As Byte = GetCipherBlockSignature(Cipher)
        Dim oPubKey As PublicKey = GetPublicKey(KEY_SHARED, True)
        Return (New CipherBlockSigned(Cipher, oPubKey, SignatureValue))

    End Function

    ''' <summary>
    ''' Verifies the digital signature of (i.e. checks via SHA1 hash) a 
    ''' <see cref="CipherBlockSigned" /> object using the public key of the
    ''' Shared Key Container.
    ''' </summary>
    ''' <param name="SignedCipherBlock">
    ''' A <see cref="CipherBlockSigned" /> instance containing the hash
    ''' </param>
    ''' <returns>
    ''' Returns <see langword="true" /> if the signature is valid, 
    ''' <see langword="false" /> if not.
    ''' </returns>
    Public Function VerifyCipherBlockSigned(SignedCipherBlock As CipherBlockSigned) As Boolean

        Dim marrSignature() As Byte
        Dim marrHash() As Byte
        Dim mcspSender As RSACryptoServiceProvider
        Dim mstrOID As String

        ' Get the signature and hash.
        marrSignature = SignedCipherBlock.Signature
        marrHash = GetCipherBlockHash(SignedCipherBlock.InnerCipherBlock)

        ' Declare the RSACryptoServiceProvider built from the public key.
        mcspSender = GetCSPFromPublicKey(GetPublicKey(KEY_SHARED, True))

        ' Get the OID of the SHA1 hash algorithm.
        mstrOID = CryptoConfig.MapNameToOID("SHA1")

        ' Verify the signature based on the hash using the sender's public key.
        Dim bVerified As Boolean = False
        If mcspSender.VerifyHash(marrHash, mstrOID, marrSignature) Then

            ' Verified
            bVerified = True

        End If

        ' Disclose and clear RSA provider.
        mcspSender.Clear()

        ' Return the result.
        Return bVerified

    End Function

    ''' <summary>
    ''' Hashes a cipher block (via <see cref="CipherBlock.ToString" />) and signs the 
    ''' hash with the local private key (held in the Shared Key Container).
    ''' </summary>
    ''' <param name="Cipher">
    ''' The <see cref="CipherBlock" /> instance to sign.
    ''' </param>
    ''' <returns>
    ''' A <see cref="Byte" /> array containing the SHA1 hash of the cipher block signed 
    ''' using the local private key (held in the Shared Key Container).
    ''' </returns>
    Private Function GetCipherBlockSignature(Cipher As CipherBlock) As Byte()

        Dim marrSigned() As Byte
        Dim marrHash() As Byte
        Dim moCSPParams As CspParameters
        Dim mcspLocal As RSACryptoServiceProvider
        Dim mstrOID As String

        ' Get the cipher's hash.
        marrHash = GetCipherBlockHash(Cipher)

        ' Create the RSACryptoServyProvider for use with the Microsoft Key Container 
        ' model (Crypto API).  For the shared/local key container.
        moCSPParams = New CspParameters()
        moCSPParams.KeyContainerName = KEY_SHARED
        moCSPParams.Flags = CspProviderFlags.UseMachineKeyStore Or CspProviderFlags.NoPrompt
        mcspLocal = New RSACryptoServiceProvider(moCSPParams)

        ' Get the OID of the SHA1 hash algorithm.
        mstrOID = CryptoConfig.MapNameToOID("SHA1")

        ' Sign the hash based on the hash.
        marrSigned = mcspLocal.SignHash(marrHash, mstrOID)
        mcspLocal.Clear()

        ' Return the signature.
        Return (marrSigned)

    End Function

    ''' <summary>
    ''' Hashes a <see cref="CipherBlock" />, via a call to 
    ''' <see cref="CipherBlock.ToString">CipherBlock.ToString()</see>.
    ''' </summary>
    ''' <param name="Cipher">
    ''' A <see cref="CipherBlock" /> instance to hash.
    ''' </param>
    ''' <returns>
    ''' A <see cref="Byte" /> array containing the SHA1 hash of the cipher block.
    ''' </returns>
    Private Function GetCipherBlockHash(Cipher As CipherBlock) As Byte()

        Dim marrBytes() As Byte
        Dim marrHash() As Byte
        Dim moSHA1 As SHA1Managed

        ' Create the cipher block hash with SHA1.
        moSHA1 = New SHA1Managed()
        marrBytes = System.Text.Encoding.Unicode.GetBytes(Cipher.ToString())
        marrHash = moSHA1.ComputeHash(marrBytes)

        ' Return the hash.
        Return (marrHash)

    End Function

    ''' <summary>
    ''' Returns a new <see cref="RSACryptoServiceProvider" />, based on the specified 
    ''' Microsoft Key Container.
    ''' </summary>
    ''' <param name="KeyContainerName">
    ''' A <see cref="String" /> containing the name of the Key Container containing the 
    ''' desired RSA keypair.
    ''' </param>
    ''' <param name="IsMachineKey">
    ''' A <see cref="Boolean" /> indicating whether the key container is a Machine Key 
    ''' (e.g. <see cref="KEY_RECEIVER" /> or <see cref="KEY_SHARED" />) or User Key 
    ''' (e.g. <see cref="KEY_SENDER" />).
    ''' </param>
    ''' <returns>
    ''' A new <see cref="RSACryptoServiceProvider" />, based on the specified 
    ''' Microsoft Key Container.
    ''' </returns>
    Private Function GetCSPFromKeyContainer(KeyContainerName As String, _
                                            IsMachineKey As Boolean) As RSACryptoServiceProvider

        Dim moCSP As RSACryptoServiceProvider
        Dim moCSPParams As New CspParameters()

        ' Get the CSP based on the destination key.
        moCSPParams.KeyContainerName = KeyContainerName
        moCSPParams.Flags = CspProviderFlags.NoPrompt
        If IsMachineKey Then
            moCSPParams.Flags = CspProviderFlags.UseMachineKeyStore Or CspProviderFlags.NoPrompt
        End If

        ' Initialize the RSACryptoServiceProvider with the CepParameters.  This will load the keys
        ' from the Key Container.
        moCSP = New RSACryptoServiceProvider(moCSPParams)

        ' Return the CSP.
        Return (moCSP)

    End Function

    ''' <summary>
    ''' Returns an RSACryptoServiceProvider ready to use encrypt and sign, based on the 
    ''' given RSA Public key.
    ''' </summary>
    ''' <param name="Key">
    ''' A <see cref="PublicKey" /> instance containing the RSA Public Key
    ''' </param>
    ''' <returns>
    ''' A <see cref="RSACryptoServiceProvider" /> representing the Public Key that has been 
    ''' loaded and is ready to encrypt and sign with.
    ''' </returns>
    Private Function GetCSPFromPublicKey(Key As PublicKey) As RSACryptoServiceProvider

        Dim mcspDestination As RSACryptoServiceProvider
        Dim Params As New RSAParameters()

        ' Create the RSA Parameters for the public key.
        Params.Modulus = Key.ModulusValue
        Params.Exponent = Key.ExponentValue

        ' Create the RSACryptoServiceProvider and import the parameters.
        mcspDestination = New RSACryptoServiceProvider()
        mcspDestination.ImportParameters(Params)

        ' Return the CSP with the public key loaded.
        Return (mcspDestination)

    End Function

    ''' <summary>
    ''' Returns an RSACryptoServiceProvider ready to use encrypt and sign, based on the 
    ''' given RSA Public key.
    ''' </summary>
    ''' <param name="DestinationPublicKeyXML">
    ''' A <see cref="String" /> containing the RSA Public Key as returned by 
    ''' <see cref="PublicKey.ToString()">PublicKey.ToString()</see>.
    ''' </param>
    ''' <returns>
    ''' A <see cref="RSACryptoServiceProvider" /> representing the Public Key that has been 
    ''' loaded and is ready to encrypt and sign with.
    ''' </returns>
    Private Function GetCSPFromPublicKeyXMLString(DestinationPublicKeyXML As String) As RSACryptoServiceProvider

        Dim moRSAParams As RSAParameters
        Dim moXMLDoc As New System.Xml.XmlDocument()
        Dim mcspDestination As RSACryptoServiceProvider
        Dim marrExponent() As Byte
        Dim marrModulus() As Byte
        Dim mstrExponent As String
        Dim mstrModulus As String

        ' Load the public key XML.
        ' <RSAKeyValue><Modulus>##BASE64##</Modulus><Exponent>##BASE64##</Exponent></RSAKeyValue>
        moXMLDoc.XmlResolver = Nothing
        moXMLDoc.LoadXml(DestinationPublicKeyXML)
        mstrModulus = moXMLDoc.SelectSingleNode("//Modulus").InnerText
        marrModulus = Convert.FromBase64String(mstrModulus)
        mstrExponent = moXMLDoc.SelectSingleNode("//Exponent").InnerText
        marrExponent = Convert.FromBase64String(mstrExponent)

        ' Create the RSA Parameters for the public key.
        moRSAParams = New RSAParameters()
        moRSAParams.Modulus = marrModulus
        moRSAParams.Exponent = marrExponent

        ' Create the RSACryptoServiceProvider and import the parameters.
        mcspDestination = New RSACryptoServiceProvider()
        mcspDestination.ImportParameters(moRSAParams)

        ' Return the CSP with the public key loaded.
        Return (mcspDestination)


    End Function

    ''' <summary>
    ''' Parses the given cipher text and returns the parts (Session Key, Initialization
    ''' Vector, and the Cipher Text)
    ''' </summary>
    ''' <param name="Cipher">
    ''' A <see cref="String" /> containing the XML representation of a 
    ''' <see cref="CipherBlock" /> instance
    ''' </param>
    ''' <param name="SessionKey">
    ''' A <see cref="String" /> containing the encoded symmetric session key
    ''' </param>
    ''' <param name="IV">
    ''' A <see cref="String" /> containing the encoded initialization vector
    ''' </param>
    ''' <param name="CipherText">
    ''' A <see cref="String" /> containing the encoded cipher text
    ''' </param>
    ''' <returns>
    ''' A <see cref="Boolean" /> indicating whether the parsing was successful.
    ''' </returns>
    Private Function GetPartsFromCipher(Cipher As String, _
                                        ByRef SessionKey As String, _
                                        ByRef IV As String, _
                                        ByRef CipherText As String) As Boolean

        ' Check to see if the provided cipher is going to parse.
        Try

            Dim mintKeyStart, mintKeyLength, _
                mintIVStart, mintIVLength, _
                mintCTStart, mintCTLength As Integer

            ' Source: <ENCRYPTEDDATA><SK>...</SK><IV>...</IV><CT>...</CT></ENCRYPTEDDATA>

            ' Get start of the session key and its length.
            mintKeyStart = CInt(Cipher.IndexOf("<SK>")) + 4

            ' Get the length of the session key.
            mintKeyLength = CInt(Cipher.IndexOf("</SK>")) - mintKeyStart

            ' Get start of the IV.
            mintIVStart = CInt(Cipher.IndexOf("<IV>")) + 4

            ' Get the length of the IV.
            mintIVLength = CInt(Cipher.IndexOf("</IV>")) - mintIVStart

            ' Get start of the Cipher Text.
            mintCTStart = CInt(Cipher.IndexOf("<CT>")) + 4

            ' Get the length of the Cipher Text.
            mintCTLength = CInt(Cipher.IndexOf("</CT>")) - mintCTStart

            ' Copy the parts from the cipher to the parameters.
            SessionKey = Cipher.Substring(mintKeyStart, mintKeyLength)
            IV = Cipher.Substring(mintIVStart, mintIVLength)
            CipherText = Cipher.Substring(mintCTStart, mintCTLength)

            ' Return successful parse.
            Return (True)

        Catch ex As Exception

            ' Return an failed parse.
            Return (False)

        End Try

    End Function

    ''' <summary>
    ''' Returns a simple 32-character MD5 hash of the given data.
    ''' </summary>
    ''' <param name="Data">
    ''' A <see cref="String" /> containing the data to hash.
    ''' </param>
    ''' <returns>
    ''' A <see cref="String" /> containing the MD5 hash.
    ''' </returns>
    Public Function HashString(Data As String) As String

        ' Use the default LCID ("ASCII").
        Dim intCodePage As Integer = System.Text.Encoding.ASCII.CodePage
        Return (HashString(Data, intCodePage, 1))

    End Function

    ''' <summary>
    ''' Returns a simple 32-character MD5 hash of the given data.
    ''' </summary>
    ''' <param name="Data">
    ''' A <see cref="String" /> containing the data to hash.
    ''' </param>
    ''' <param name="TrimEndCharacters">
    ''' An <see cref="Integer" /> value containing the number of characters to trim from 
    ''' the end of the hash (for backwards compatibility with bad eSPC hack).
    ''' </param>
    ''' <returns>
    ''' A <see cref="String" /> containing the MD5 hash.
    ''' </returns>
    Public Function HashString(Data As String, _
                               TrimEndCharacters As Integer) As String

        ' Use the default LCID ("ASCII").
        Dim intCodePage As Integer = System.Text.Encoding.ASCII.CodePage
        Return (HashString(Data, intCodePage, TrimEndCharacters))

    End Function

    ''' <summary>
    ''' Returns a simple 32-character MD5 hash of the given data using the
    ''' "Unicode" CodePage.
    ''' </summary>
    ''' <param name="Data">
    ''' A <see cref="String" /> containing the data to hash.
    ''' </param>
    ''' <returns>
    ''' A <see cref="String" /> containing the MD5 hash.
    ''' </returns>
    <Obsolete("Returns a value using a hashing algorithm compatible with eSPC (legacy).", False)> _
    Public Function HashStringLegacy(Data As String) As String

        ' Use the default LCID (from "Unicode").
        Dim intCodePage As Integer = System.Text.Encoding.Unicode.CodePage
        Return (HashString(Data, intCodePage, 1))

    End Function

    ''' <summary>
    ''' Returns a simple 32-character MD5 hash of the given data using the
    ''' "Unicode" CodePage.
    ''' </summary>
    ''' <param name="Data">
    ''' A <see cref="String" /> containing the data to hash.
    ''' </param>
    ''' <param name="TrimEndCharacters">
    ''' An <see cref="Integer" /> value containing the number of characters to trim from 
    ''' the end of the hash (for backwards compatibility with bad eSPC hack).
    ''' </param>
    ''' <returns>
    ''' A <see cref="String" /> containing the MD5 hash.
    ''' </returns>
    <Obsolete("Returns a value using a hashing algorithm compatible with eSPC (legacy).", False)> _
    Public Function HashStringLegacy(Data As String, _
                                     TrimEndCharacters As Integer) As String

        ' Use the default LCID (from "Unicode").
        Dim intCodePage As Integer = System.Text.Encoding.Unicode.CodePage
        Return (HashString(Data, intCodePage, TrimEndCharacters))

    End Function

    ''' <summary>
    ''' Returns a simple 32-character MD5 hash of the given data.
    ''' </summary>
    ''' <param name="Data">
    ''' A <see cref="String" /> containing the data to hash.
    ''' </param>
    ''' <param name="TrimEndCharacters">
    ''' An <see cref="Integer" /> value containing the number of characters to trim from 
    ''' the end of the hash (for backwards compatibility with bad eSPC hack).
    ''' </param>
    ''' <returns>
    ''' A <see cref="String" /> containing the MD5 hash.
    ''' </returns>
    Private Function HashString(Data As String, _
                                CodePage As Integer, _
                                TrimEndCharacters As Integer) As String

        ' Convert the string data into byte array data.
        Dim moEncoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(CodePage)
        Dim marrData() As Byte = moEncoding.GetBytes(Data)

        ' MD5 Encrypt the bytes to binary "hash."
        Dim moMD5 As MD5CryptoServiceProvider = Nothing

        Try

            ' Initialize the MD5 Crypto provider.
            moMD5 = New MD5CryptoServiceProvider()

            ' Get the MD5 hash of the string.
            Dim marrMD5Data() As Byte = moMD5.ComputeHash(marrData)

            ' This should be 32-characters (16-byte hex string "ABCDEF")
            Dim pstrMD5 As String = String.Empty
            For Each B As Byte In marrMD5Data
                pstrMD5 &= B.ToString("X2")
            Next

            ' Trim off the end characters, if any.
            pstrMD5 = pstrMD5.Substring(0, pstrMD5.Length - TrimEndCharacters)

            ' Convert the string to UpperCase.
            pstrMD5 = pstrMD5.ToUpper()

            ' Return the MD5 hash.
            Return (pstrMD5)

        Catch ex As Exception
        Finally
            If (moMD5 IsNot Nothing) Then
                moMD5.Clear()
            End If
        End Try

        ' If the function reaches here then an error occurred.
        Return Nothing

    End Function

End Class

End Namespace
