' Shared entry point that wraps the user-token, database-package and database-manager services in
' static calls. Most typed methods have an Object-returning twin that either delegates to them or
' repeats their body. The Language and ConnectDialog instances are built on first request and
' cached in shared fields, so every later call gets the same object. User-token creation failures
' are written to the event log and rethrown, while a failing DBManager constructor yields Nothing
' instead of an exception.
#Region " Imports "

Imports BelviMex.Data
Imports BelviMex.Diagnostics
Imports BelviMex.Dialogs
Imports BelviMex.Enumerations
Imports BelviMex.Globalization
Imports BelviMex.ProFicient.Database
Imports BelviMex.Security.Tokens
Imports System.Data

#End Region

Public Class SystemManager

#Region " Member Declarations "

   ''' <summary>
   ''' Set once by CreateLanguage; nothing in this class clears it.
   ''' </summary>
   Private Shared moLanguage As Language

   Private Shared moConnectDialog As ConnectDialog

#End Region

#Region " Create Language "

   Public Shared Function CreateLanguageObject() As Object
      Return CreateLanguage()
   End Function

   Public Shared Function CreateLanguage() As Language

      ' The first call builds the Language; every later call returns that same instance.
      If moLanguage IsNot Nothing Then
         Return moLanguage
      End If

      moLanguage = New Language

      Return moLanguage

   End Function

#End Region ' Create Language

#Region " Create User Token "

   Public Shared Function CreateUserTokenObject(ByVal scope As DatabaseScope, ByVal source As String, ByVal signInName As String, ByVal password As String) As Object
      Dim token As Object

      token = SystemManager.CreateUserToken(scope, source, signInName, password)

      Return token

   End Function

   Public Shared Function CreateUserToken(ByVal scope As DatabaseScope, ByVal source As String, ByVal signInName As String, ByVal password As String) As UserToken
      Dim oToken As UserToken = Nothing

      Dim logger As EventLogger = Nothing

      Try
         ' A successful call returns the token service's result untouched; any exception goes to
         ' the logging catch below.
         oToken = UserTokenManager.CreateUserToken(scope, source, signInName, password)
      Catch ex As Exception

         Try
            ' The event log source is the executing assembly's simple name.
            logger = New EventLogger(System.Reflection.Assembly.GetExecutingAssembly.GetName.Name)
            logger.LogEvent(EventLogger.EventSeverity.Failure, ex.Message, False)
         Catch
            ' A logging failure must not replace the original error.
         Finally
            If logger IsNot Nothing Then
               logger.Dispose()
            End If
         End Try

         ' A bare Throw rethrows the original exception with its stack trace, so callers see the
         ' token service's error, not a logging one.
         Throw
      End Try

      Return oToken

   End Function

#End Region

#Region " Manage Database Package "

   Public Shared Sub CreateDatabasePackage(ByVal scope As DatabaseScope, ByVal connectionStringName As String, ByVal dataBasePackage As DataSet)
      ' A pass-through: the same DataSet object reaches DatabaseManager.
      DatabaseManager.CreateDatabasePackage(scope, connectionStringName, dataBasePackage)
   End Sub

   Public Shared Sub UpdateDatabasePackage(ByVal scope As DatabaseScope, ByVal connectionStringName As String, ByVal dataBasePackage As DataSet)
      DatabaseManager.UpdateDatabasePackage(scope, connectionStringName, dataBasePackage)
   End Sub

#End Region

#Region " Update User Token "

   Public Shared Function UpdateUserToken(ByVal scope As DatabaseScope, ByVal source As String, ByVal signInName As String, ByVal CurrentPassword As String, ByVal NewPassword As String) As UserToken

      Dim token As UserToken = Nothing

      token = UserTokenManager.UpdateUserToken(scope, source, signInName, CurrentPassword, NewPassword)

      Return token

   End Function

   Public Shared Function UpdateUserTokenObject(ByVal scope As DatabaseScope, ByVal source As String, ByVal signInName As String, ByVal CurrentPassword As String, ByVal NewPassword As String) As Object

      Dim token As UserToken = Nothing

      ' This repeats UpdateUserToken's body instead of calling it, so a change to one must be made
      ' to both.
      token = UserTokenManager.UpdateUserToken(scope, source, signInName, CurrentPassword, NewPassword)

      Return token

   End Function

#End Region ' Update User Token

#Region " Verify User Token "

   Public Shared Function VerifyUserToken(ByVal Token As UserToken) As Boolean

      ' The result is exactly Token.IsValid.
      If Token.IsValid Then
         Return True
      Else
         Return False
      End If

   End Function

   Public Shared Function VerifyUserTokenObject(ByVal UserToken As Object) As Boolean

      ' CType throws InvalidCastException when the argument is not a UserToken.
      Dim oToken As Security.Tokens.UserToken = CType(UserToken, Security.Tokens.UserToken)

      If oToken.IsValid Then
         Return True
      Else
         Return False
      End If

   End Function

#End Region ' Verify User Token

#Region " Create Database Manager "

   Public Shared Function CreateDatabaseManager(ByVal userToken As Object, ByVal applicationToken As Object) As DBManager

      ' Checked before the cast, so a missing token gives an ArgumentException that names the
      ' parameter rather than a later failure.
      If userToken Is Nothing Then
         Throw New ArgumentException("userToken cannot be null.", "userToken")
      End If

      ' A non-UserToken argument throws InvalidCastException here, outside the Try, so it reaches
      ' the caller.
      Dim oToken As UserToken = CType(userToken, UserToken)

      Dim manager As DBManager = Nothing

      ' Any exception from the DBManager constructor is swallowed and Nothing is returned, so
      ' callers must test the result before use.
      Try
         manager = New DBManager(oToken)
      Catch ex As Exception
         ' Do not throw.  Rather, return a Nothing object. ARM-3048
      End Try

      Return manager
   End Function

   ''' <summary>
   ''' Same body as CreateDatabaseManager, duplicated rather than delegated, with the result typed
   ''' as Object.
   ''' </summary>
   Public Shared Function CreateDatabaseManagerObject(ByVal userToken As Object, ByVal applicationToken As Object) As Object

      If userToken Is Nothing Then
         Throw New ArgumentException("userToken cannot be null.", "userToken")
      End If

      Dim oToken As UserToken = CType(userToken, UserToken)

      Dim manager As DBManager = Nothing

      Try
         manager = New DBManager(oToken)
      Catch ex As Exception
         ' Do not throw.  Rather, return a Nothing object. ARM-3048
      End Try

      Return manager

   End Function

#End Region

#Region " Create Application Token "

   Public Shared Function CreateApplicationTokenObject(ByVal appCode As String, ByVal version As String, ByVal id As String) As Object

      Return Nothing

   End Function

#End Region

   Public Shared Function CreateConnectDialogObject() As Object
      Return CreateConnectDialog()
   End Function

   Public Shared Function CreateConnectDialog() As ConnectDialog
      ' Same lazy caching as CreateLanguage: the first call creates the dialog and every later
      ' call reuses it.
      If moConnectDialog IsNot Nothing Then
         Return moConnectDialog
      End If
      moConnectDialog = New ConnectDialog
      Return moConnectDialog
   End Function


End Class
