Option Strict Off
Option Explicit On 


Imports System.Text
Imports System.IO
Imports System.Security.Cryptography

Namespace Security.Cryptography
    ' <summary>Provides CRYPT encryption and decryption.</summary>
    Public Class Encryptor

        ' Class constants
        ' <summary>The default key/hash mask to us.</summary>
        Private mbytPrivateKey(23) As Byte
        Private mbytInitializationVector(7) As Byte

        ' Class variables
        Private mstrPrivateKey As String = ""
        Private mstrHashMask As String = "0123456789ABCDEFGHJKMNPRTUWXY"
        Private mblnInitialized As Boolean

        ' <summary>Sets the private key to use for the encryption and decryption.</summary>
        ' <remarks>Longer keys provide more security.</remarks>
        Public WriteOnly Property PrivateKey() As String
            Set(ByVal Value As String)
                Dim UTF As New System.Text.UTF8Encoding
                Dim strKey As String
                Dim bytKey() As Byte

                strKey = ""

                ' Don't encrypt empty values
                If Value.Trim = "" Then Exit Property

                ' You must have an initialization vectore for DES
                mbytInitializationVector = UTF.GetBytes("Infinity")

                ' Make sure that the key is 24 chars long
                Do While strKey.Length < 24
                    strKey = strKey & Value
                Loop
                strKey = Left(strKey, 24)

                ' Set Key 
                mbytPrivateKey = UTF.GetBytes(strKey)
                ReDim Preserve mbytPrivateKey(23)

                UTF = Nothing
                mblnInitialized = True
                mstrPrivateKey = Value

            End Set
        End Property

        ' <summary>Encrypts a string.</summary>
        ' <remarks>A <see cref="System.String"/> value is 
        ' returned which represents the encrypted text. If the key has not been set the Encrypt method 
        ' returns the string unencypted; if an error occurs the function will return an empty 
        ' string.</remarks>
        ' <returns>A <see cref="System.String"/> value representing the encrypted string.</returns>
        Public Function Encrypt(ByVal Value As String) As String

            Dim MyBytes() As Byte      ' value converted to bytes
            Dim MyStream As MemoryStream   ' coverts from bytes to a stream
            Dim DOMEncrypt As ICryptoTransform 'the actual alorithum used to encrypt
            Dim CryptStream As CryptoStream ' the stream
            Dim UTF As New UTF8Encoding ' sets the encode form

            Try
                ' Only encrypt if the key has been set
                ExtendKeyA()

                If Not mblnInitialized Then
                    Return Value
                End If

                MyBytes = UTF.GetBytes(Value) ' converts the value into bytes

                Dim MyDom As New TripleDESCryptoServiceProvider ' opens the encryption proces

                DOMEncrypt = MyDom.CreateEncryptor(mbytPrivateKey, mbytInitializationVector) ' sets the encryptor
                MyStream = New MemoryStream() ' makes the memory stream
                CryptStream = New CryptoStream(MyStream, DOMEncrypt, CryptoStreamMode.Write)
                CryptStream.Write(MyBytes, 0, MyBytes.Length) ' coverts the web into bytes
                CryptStream.FlushFinalBlock()

                ' pulling it back out of the MemoryStream and converting 
                ' it back to a string is handeled next
                MyStream.Position = 0

                Dim ctrtext(CInt(MyStream.Length - 1)) As Byte
                MyStream.Read(ctrtext, 0, CInt(MyStream.Length))

                CryptStream.Close()
                CryptStream = Nothing
                MyStream = Nothing
                MyDom = Nothing
                UTF = Nothing
                Encrypt = ConvertToCode3(ctrtext)
            Catch ex As Exception
                Encrypt = ""
            End Try

        End Function

        ' <summary>Decrypts a string.</summary>
        ' <remarks>A <see cref="System.String"/> value is 
        ' returned which represents the decrypted password. If the key has not been set the Decrypt method 
        ' returns the string undecrypted; if an error occurs the function will return an empty string.
        ' </remarks>
        ' <returns>A <see cref="System.String"/> value representing the decrypted string.</returns>
        Public Function Decrypt(ByVal Value As String) As String
            Dim MyBytes() As Byte      ' holds the value to change
            Dim MyStream As MemoryStream   ' the memory strem 
            Dim DOMEncrypt As ICryptoTransform 'the actual alorithum used to encrypt
            Dim CryptStream As CryptoStream ' the cryptostream
            Dim UTF As New UTF8Encoding ' sets the encode form
            Dim strResult As String

            Try

                ' Only try to decrypt if the key has been set
                If Not mblnInitialized Then
                    Return Value
                End If
                If Value.Length = 0 Then
                    Return ""
                End If
                If Value.Substring(0, 1) = "A" Then
                    ExtendKeyA()
                    Value = Value.Substring(1)
                Else
                    PrivateKey = mstrPrivateKey
                End If

                'Converts the value into bytes
                MyBytes = ConvertFromCode3(Value)

                Dim MyDom As New TripleDESCryptoServiceProvider ' opens the encryption

                DOMEncrypt = MyDom.CreateDecryptor(mbytPrivateKey, mbytInitializationVector)
                MyStream = New MemoryStream()
                CryptStream = New CryptoStream(MyStream, DOMEncrypt, CryptoStreamMode.Write)
                CryptStream.Write(MyBytes, 0, MyBytes.Length)
                CryptStream.FlushFinalBlock()

                MyStream.Position = 0

                Dim ctrtext(CInt(MyStream.Length - 1)) As Byte
                MyStream.Read(ctrtext, 0, CInt(MyStream.Length))
                MyStream.Close()

                strResult = UTF.GetString(ctrtext)

                ' Clean up
                CryptStream = Nothing
                MyStream = Nothing
                MyDom = Nothing
                UTF = Nothing
                Return strResult

            Catch ex As Exception
                Return ""
            End Try

        End Function

        Private Function ConvertToCode3(ByVal Value() As Byte) As String
            Dim ndx As Integer
            Dim intNext As Integer
            Dim strResults As String ' the format is byte = 3 digets

            strResults = ""
            For ndx = 0 To Value.Length - 1
                intNext = CInt(Value(ndx)) ' gets the next value
                strResults = strResults & Format(intNext, "000") ' forces 3 digits
            Next ' ndx

            'This is the cypheroption code so that if the format changes this will work
            Return "A" & strResults
        End Function

        Private Function ConvertFromCode3(ByVal Value As String) As Byte()
            Dim ndx As Integer
            Dim strHold As String
            Dim intResult As Integer
            Dim bytResult() As Byte

            bytResult = Nothing


            For ndx = 0 To Value.Length - 1 Step 3
                strHold = Value.Substring(ndx, 3) ' takes 3 characters
                intResult = CInt(Val(strHold)) ' the value
                If bytResult Is Nothing Then
                    ReDim bytResult(0)
                Else
                    ReDim Preserve bytResult(UBound(bytResult) + 1)
                End If

                bytResult(UBound(bytResult)) = CByte(intResult)
            Next ' ndx

            Return bytResult ' the value
        End Function


        Private Sub ExtendKeyA()

            Dim ndx As Int32
            Dim intAsc As Int32
            Dim lngValue As Int32
            Dim strKey As String
            Dim strHashedKey As String
            Dim UTF As New System.Text.UTF8Encoding

            strKey = ""
            strHashedKey = ""

            For ndx = 0 To mstrPrivateKey.Length - 1
                intAsc = Asc(mstrPrivateKey.Substring(ndx, 1))
                lngValue = ((lngValue * 2) + intAsc) And &HFFFF
                intAsc = intAsc Mod mstrHashMask.Length
                strHashedKey = strHashedKey & mstrHashMask.Substring(intAsc, 1)
            Next ' ndx

            ' Add the control value as five digits.
            strHashedKey = strHashedKey & lngValue.ToString("00000") & mstrPrivateKey

            Do While strKey.Length < 24
                strKey = strKey & strHashedKey
            Loop
            strKey = Left(strKey, 24)

            ' Set Key
            mbytPrivateKey = UTF.GetBytes(strKey)
            ReDim Preserve mbytPrivateKey(23)
            UTF = Nothing
        End Sub

    End Class
End Namespace
