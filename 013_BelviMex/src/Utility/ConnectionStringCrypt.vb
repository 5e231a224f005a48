Option Strict On
Option Explicit On 

Imports System
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports BelviMex.Security.Cryptography

Namespace Utility
    ' Manages the encryption and decryption of connection strings.
    Public Class ConnectionStringCrypt

        ' The key used to protect password and private key.
        Private mstrKey As String = "Generic Connection Key"

        ' <summary>Defines what the type of connection this object represents.</summary>
        ' <remarks>The default value for this property is General, which is the same as ADO.Net. 
        ' When OleDb is specified the Crypt process is slightly different than all other connection strings.
        ' This is because OleDb has to hide (encrypt) the password in a special place simply named "Password".</remarks>
        Private meConnectionProviderType As ProviderType = ConnectionStringCrypt.ProviderType.General

        ' <summary>Specifies the common key to use for encrypting and decrypting the connection string.</summary>
        ' <remarks>The default value is "Generic Connection Key".</remarks>
        Public Property Key() As String
            Get
                Return mstrKey
            End Get
            Set(ByVal value As String)
                mstrKey = value
            End Set
        End Property

        ' <summary>Defines what the type of connection this object represents.</summary>
        ' <remarks>The default value for this property is General, which is the same as ADO.Net. 
        ' When OleDb is specified the Crypt process is slightly different than all other connection strings.
        ' This is because OleDb has to hide (encrypt) the password in a special place simply named "Password".</remarks>
        Public Property ConnectionProviderType() As ProviderType
            Get
                Return meConnectionProviderType
            End Get
            Set(ByVal value As ProviderType)
                meConnectionProviderType = value
            End Set
        End Property

        ' <summary>Decrypts the provided connection string.</summary>
        Public Function Decrypt(ByVal value As String) As String
            Dim ndx As Integer
            Dim dom As New BelviMex.Security.Cryptography.Encryptor
            Dim Connections() As String
            Dim Connection() As String
            Dim strResult As String
            Dim arSecure() As String
            Dim strEncryptedpwd As String

            If value = "" Then
                Return ""
            End If

            If meConnectionProviderType = ProviderType.OleDb Then
                Return DecryptOleDb(value)
            End If

            dom.PrivateKey = mstrKey

            Connections = Split(value, ";")
            strResult = ""

            Try
                For ndx = 0 To UBound(Connections)

                    Connection = Split(Connections(ndx), "=", 2)
                    If UBound(Connection) > 0 AndAlso IsKeyPassword(Connection(0)) = True Then
                        '***THE PROBLEM WITH PASSWORDS IS THAT THEY CAN CONTAIN EQUAL SIGNS
                        arSecure = Split(Connection(1), Chr(34))
                        If UBound(arSecure) > 0 Then
                            strEncryptedpwd = arSecure(1)

                            If PasswordIsEncrypted(strEncryptedpwd) Then
                                Connection(1) = Chr(34) & dom.Decrypt(strEncryptedpwd) & Chr(34)
                            Else
                                Connection(1) = Chr(34) & strEncryptedpwd & Chr(34)
                            End If
                        Else
                            Dim strPwd As String = Connection(1)
                            If PasswordIsEncrypted(strPwd) Then
                                Connection(1) = dom.Decrypt(strPwd)
                            Else
                                Connection(1) = strPwd
                            End If
                        End If
                    End If

                    If strResult <> "" Then
                        strResult = strResult & ";"
                    End If
                    strResult = strResult & Join(Connection, "=")

                Next
            Catch ex As Exception

            End Try

            dom = Nothing
            Return strResult

        End Function

        ' <summary>Encrypts the provided connection string.</summary>
        Public Function Encrypt(ByVal value As String) As String
            Dim dom As New BelviMex.Security.Cryptography.Encryptor ' sets up the encryptions
            Dim Connections() As String                                      ' these are the lines of the connection string
            Dim Connection() As String
            Dim ndx As Integer                                               ' the count
            Dim strResult As String                                          ' the results
            Dim arSecure() As String

            If value = "" Then
                Return ""
            End If

            If meConnectionProviderType = ProviderType.OleDb Then
                Return EncryptOleDb(value)
            End If

            dom.PrivateKey = mstrKey ' passes the key

            Connections = Split(value, ";")
            strResult = ""

            ' The following code handles the connection string by spliting the 
            ' string into name value pairs and then adds each to the connection 
            ' string as the string is separated by semicolons. 
            ' 
            ' The string is also checked to see if it contains quotations 
            ' as that is handled as well. This is done to allow passwords 
            ' to contain either semi colons or equal signs or quotes and etc
            ' which would cause problems
            Try
                For ndx = 0 To UBound(Connections)  ' loops through each of the names

                    Connection = Split(Connections(ndx), "=", 2)
                    If UBound(Connection) > 0 AndAlso IsKeyPassword(Connection(0)) = True Then

                        arSecure = Split(Connection(1), Chr(34))
                        If UBound(arSecure) > 0 Then
                            If arSecure(1).Trim <> "" Then
                                arSecure(1) = dom.Encrypt(arSecure(1))
                            End If
                            Connection(1) = Chr(34) & arSecure(1) & Chr(34)
                        Else
                            If Connection(1).Trim <> "" Then
                                Connection(1) = dom.Encrypt(Connection(1))
                            End If
                        End If
                    End If

                    If strResult <> "" Then
                        strResult = strResult & ";"
                    End If
                    strResult = strResult & Join(Connection, "=")

                Next
            Catch ex As Exception

            End Try

            dom = Nothing
            Return strResult ' the results

        End Function

        ' <summary>Determines whether the specified key is a password.</summary>
        Private Function IsKeyPassword(ByVal key As String) As Boolean
            ' check for null
            If key Is Nothing Then Return False

            ' do both comparisons to keep the return value inline.
            If String.Compare(key, "password", True) = 0 Then Return True
            If String.Compare(key, "pwd", True) = 0 Then Return True

            Return False
        End Function

        ' <summary>Decrypts a OleDB connection string.</summary>
        Private Function DecryptOleDb(ByVal Value As String) As String
            If String.IsNullOrEmpty(Value) Then
                Return String.Empty
            End If

            Dim dom As New BelviMex.Security.Cryptography.Encryptor ' sets up the encryptions
            dom.PrivateKey = mstrKey
            Try
                Dim builder As New OleDbConnectionStringBuilder(Value)

                ' Check to see if the OleDB connection could contain sensitive information. The
                ' password is in the string whatever Persist Security Info says.
                Dim o As Object = builder("Password")
                If o IsNot Nothing Then
                    ' Perfrom CRYPT up of Password string.
                    Dim strDecryptedPwd As String = CType(builder("Password"), String)

                    ' Check for blank password, this is not allowed.
                    If String.IsNullOrEmpty(strDecryptedPwd) Then
                        Throw New InvalidOperationException("Connection string contains a blank password which are not allowed.")
                    End If

                    ' Decrypt the password text.
                    strDecryptedPwd = dom.Decrypt(strDecryptedPwd)

                    ' Check to see if decryption failed meaning that the passed
                    ' value did not need to be decrypted. The Crypt component will
                    ' return an empty string when this happens.
                    If String.IsNullOrEmpty(strDecryptedPwd) Then strDecryptedPwd = CType(builder("Password"), String)

                    ' Update the OleDb connection string.
                    builder("Password") = strDecryptedPwd

                    Return builder.ConnectionString
                Else
                    Return builder.ConnectionString
                End If
            Catch ex As Exception
                Return Value
            End Try
        End Function

        ' <summary>Encrypts a OleDB connection string, or puts Mask in place of its password.</summary>
        Private Function EncryptOleDb(ByVal Value As String, Optional ByVal Mask As String = Nothing) As String
            If String.IsNullOrEmpty(Value) Then
                Return String.Empty
            End If

            Dim dom As New BelviMex.Security.Cryptography.Encryptor ' sets up the encryptions
            dom.PrivateKey = mstrKey
            Try
                Dim builder As New OleDbConnectionStringBuilder(Value)

                ' Check to see if the OleDB connection could contain sensitive information. The
                ' password is in the string whatever Persist Security Info says; a blank one is
                ' left blank, as Encrypt does.
                Dim o As Object = builder("Password")
                If o IsNot Nothing AndAlso CStr(o) <> "" Then
                    ' Perfrom CRYPT up of Password string.
                    Dim strEncryptedPwd As String = CType(builder("Password"), String)
                    strEncryptedPwd = If(Mask, dom.Encrypt(strEncryptedPwd))

                    ' Update the OleDb connection string.
                    builder("Password") = strEncryptedPwd

                    Return builder.ConnectionString
                Else
                    Return builder.ConnectionString
                End If
            Catch ex As Exception
                Return Value
            End Try
        End Function

        ' <summary>Checkes to see if the password is already encrypted.</summary>
        ' <remarks>A <see cref="System.Boolean"/> value of <c>true</c> is returned if the string passed appears to be
        ' already encrypted; a <see cref="System.Boolean"/> value of <c>false</c> is returned if the string is not 
        ' encrypted.</remarks>
        Private Function PasswordIsEncrypted(ByVal Password As String) As Boolean
            Dim ReturnVal As Boolean
            Dim strCheck As String

            ReturnVal = True
            strCheck = Password
            If strCheck.Length > 20 Then
                'Make sure all the characters are letters or numbers
                Dim myChar As Char
                Dim ndx As Integer

                For ndx = 0 To strCheck.Length - 1
                    myChar = CType(strCheck.Chars(ndx), Char)
                    If Char.IsUpper(myChar) = False Then

                        If Char.IsNumber(myChar) = False Then
                            ReturnVal = False
                        End If
                    End If
                Next
            Else
                ReturnVal = False
            End If

            Return ReturnVal
        End Function

        ' <summary>Encrypts the provided connection string and hide passwords.</summary>
        Public Function EncryptHidePassword(ByVal value As String) As String
            Dim dom As New BelviMex.Security.Cryptography.Encryptor ' sets up the encryptions
            Dim Connections() As String                                      ' these are the lines of the connection string
            Dim Connection() As String
            Dim ndx As Integer                                               ' the count
            Dim strResult As String                                          ' the results
            Dim arSecure() As String

            If value = "" Then
                Return ""
            End If

            If meConnectionProviderType = ConnectionStringCrypt.ProviderType.OleDb Then
                Return EncryptOleDb(value, "**********")
            End If

            dom.PrivateKey = mstrKey ' passes the key

            Connections = Split(value, ";")
            strResult = ""

            ' The following code handles the connection string by spliting the 
            ' string into name value pairs and then adds each to the connection 
            ' string as the string is separated by semicolons. 
            ' 
            ' The string is also checked to see if it contains quotations 
            ' as that is handled as well. This is done to allow passwords 
            ' to contain either semi colons or equal signs or quotes and etc
            ' which would cause problems
            Try
                For ndx = 0 To UBound(Connections)  ' loops through each of the names

                    Connection = Split(Connections(ndx), "=", 2)
                    If UBound(Connection) > 0 AndAlso IsKeyPassword(Connection(0)) = True Then
                        arSecure = Split(Connection(1), Chr(34))
                        If UBound(arSecure) > 0 Then
                            If arSecure(1).Trim <> "" Then
                                arSecure(1) = "**********"
                            End If
                            Connection(1) = Chr(34) & arSecure(1) & Chr(34)
                        Else
                            If Connection(1).Trim <> "" Then
                                Connection(1) = "**********"
                            End If
                        End If
                    End If

                    If strResult <> "" Then
                        strResult = strResult & ";"
                    End If
                    strResult = strResult & Join(Connection, "=")

                Next
            Catch ex As Exception

            End Try

            dom = Nothing
            Return strResult ' the results

        End Function

#Region "ConnectionProviderType ------------------------------------------"

        ' <summary>Defines what the type of connection this object represents.</summary>
        ' <remarks>The default value for this property is General, which is the same as ADO.Net. 
        ' When OleDb is specified the Crypt process is slightly different than all other connection strings.
        ' This is because OleDb has to hide (encrypt) the password in a special place simply named "Password".</remarks>
        Public Enum ProviderType
            General = 0
            OleDb = 1
        End Enum

#End Region

    End Class
End Namespace
