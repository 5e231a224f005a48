Imports System.Text
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Security.Permissions
Imports System.Threading
Imports System.Xml
Imports System.Management
Imports System.Security.Principal
Imports BelviMex.Utility.Registry
Imports System.Xml.XPath


Namespace Security
    ''' <summary>
    ''' Provides a mechanism by which a user can be prompted to enter new credential information
    ''' according to the standard user interface provided by the operating system.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class Credentials

#Region "External and non-.NET code and constants"

        ''' <summary>
        ''' Enum. Values for TOKEN_INFORMATION_CLASS from Winnt.h
        ''' </summary>
        ''' <remarks></remarks>
        Private Enum TOKEN_INFORMATION_CLASS
            ''' <summary>
            ''' Later members take consecutive values from 1, so their order must follow the native
            ''' list; inserting a member shifts every value after it.
            ''' </summary>
            TokenUser = 1
            TokenGroups
            TokenPrivileges
            TokenOwner
            TokenPrimaryGroup
            TokenDefaultDacl
            TokenSource
            TokenType
            TokenImpersonationLevel
            TokenStatistics
            TokenRestrictedSids
            TokenSessionId
            TokenGroupsAndPrivileges
            TokenSessionReference
            TokenSandBoxInert
        End Enum


        ''' <summary>
        ''' These are Win32 error codes returned directly by the CredUI functions, not values from
        ''' GetLastError.
        ''' </summary>
        Private Enum CredUIReturnCodes
            NO_ERROR = 0
            ERROR_CANCELLED = 1223
            ERROR_NO_SUCH_LOGON_SESSION = 1312
            ERROR_NOT_FOUND = 1168
            ERROR_INVALID_ACCOUNT_NAME = 1315
            ERROR_INSUFFICIENT_BUFFER = 122
            ERROR_INVALID_PARAMETER = 87
            ERROR_INVALID_FLAGS = 1004
        End Enum


#End Region


#Region "External and non-.NET code and constants"

        ''' <summary>
        ''' Fields are laid out in declaration order, and cbSize is set from Marshal.SizeOf before
        ''' the call, so the field order must not change.
        ''' </summary>
        Private Structure CREDUI_INFO
            Public cbSize As Integer
            Public hwndParent As IntPtr
            Public pszMessageText As IntPtr
            Public pszCaptionText As IntPtr
            Public hbmBanner As IntPtr
        End Structure


        ''' <summary>
        ''' Bit values combined with Or. ShowDialog removes bits with Xor only after testing them.
        ''' </summary>
        <Flags()> Public Enum CredentialsUIFlags
            NO_FLAGS = &H0
            EXCLUDE_CERTIFICATES = &H8
            ALWAYS_SHOW_UI = &H80
            GENERIC_CREDENTIALS = &H40000
            VALIDATE_USERNAME = &H400
            COMPLETE_USERNAME = &H800
            DO_NOT_PERSIST = &H2
            SHOW_SAVE_CHECK_BOX = &H40
            KEEP_USERNAME = &H100000
            INCORRECT_PASSWORD = &H1
        End Enum


#End Region


#Region "Non-suffixed declares not for VB6"

        Private Declare Auto Function GetUserNameEx Lib "Secur32" Alias "GetUserNameExW" (ByVal NameFormat As Integer, ByVal PointerToNameBuffer As IntPtr, ByRef SizeOfNameBuffer As Integer) As Integer
        Private Declare Auto Function CloseHandle Lib "kernel32.dll" (ByVal handle As IntPtr) As Boolean
        Private Declare Auto Function FormatMessage3 Lib "kernel32.dll" (ByVal dwFlags As Integer, ByRef lpSource As IntPtr, ByVal dwMessageId As Integer, ByVal dwLanguageId As Integer, ByRef lpBuffer As String, ByVal nSize As Integer, ByRef Arguments As IntPtr) As Integer

        <DllImport("kernel32.dll", EntryPoint:="FormatMessage")> _
        Public Shared Function FormatMessage(ByVal dwFlags As Integer, ByRef lpSource As IntPtr, ByVal dwMessageId As Integer, ByVal dwLanguageId As Integer, ByRef lpBuffer As String, ByVal nSize As Integer, ByRef Arguments As IntPtr) As Integer
        End Function

        <DllImport("kernel32.dll", EntryPoint:="FormatMessageW", CharSet:=CharSet.Unicode, ExactSpelling:=True)> _
        Private Shared Function FormatMessageAlloc(ByVal dwFlags As Integer, ByVal lpSource As IntPtr, ByVal dwMessageId As Integer, ByVal dwLanguageId As Integer, ByRef lpBuffer As IntPtr, ByVal nSize As Integer, ByVal Arguments As IntPtr) As Integer
        End Function

#End Region


#Region "Let's find a quicker way to way if a user is an admin by matching SID"

        Private Declare Auto Function DuplicateToken Lib "advapi32.dll" (ByVal ExistingTokenHandle As IntPtr, ByVal SECURITY_IMPERSONATION_LEVEL As Integer, ByRef DuplicateTokenHandle As IntPtr) As Boolean
        Private Declare Auto Function LogonUser Lib "advapi32.dll" (ByVal lpszUsername As String, ByVal lpszDomain As String, ByVal lpszPassword As String, ByVal dwLogonType As Integer, ByVal dwLogonProvider As Integer, ByRef phToken As IntPtr) As Boolean
        Private Const TokenGroups As Short = 2
        Private Const TOKEN_QUERY As Short = 8
        Private Const SECURITY_BUILTIN_DOMAIN_RID As Short = 32
        Private Const DOMAIN_ALIAS_RID_ADMINS As Short = 544
        Private Const SECURITY_NT_AUTHORITY As Short = 5

#End Region


#Region "Declares for calling native Windows Common Credential UI functionality"

        ''' <summary>
        ''' Used both as the LogonUser logon type and as the GetUserNameEx name format.
        ''' </summary>
        Private Const SAM_COMPAT As Integer = 2             'interactive logon
        Private Const MAX_USER_NAME As Integer = 100
        Private Const MAX_PASSWORD As Integer = 100
        Private Const MAX_DOMAIN As Integer = 100
        Private Const ANYSIZE_ARRAY As Short = 20
        Private Const CREDUI_MAX_MESSAGE_LENGTH As Integer = 32767
        Private Const CREDUI_MAX_CAPTION_LENGTH As Integer = 128

        'interfaces with the most recent implementation of the OS
        <DllImport("CredUI", EntryPoint:="CredUIParseUserNameW", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
        Private Shared Function CredUIParseUserName(ByVal PointerToFullyQualifiedUserName As IntPtr, ByVal PointerToUser As IntPtr, ByVal MaxLengthofUsername As Integer, ByVal PointerToDomain As IntPtr, ByVal MaxLengthofDomain As Integer) As CredUIReturnCodes
        End Function


        'interfaces with the most recent implementation of the OS
        <DllImport("CredUI", EntryPoint:="CredUIPromptForCredentialsW", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
        Private Shared Function CredUIPromptForCredentials(ByRef udtCredUIInfo As CREDUI_INFO, ByVal PointerToTargetName As IntPtr, ByVal Reserved As Integer, ByVal UsageFlags As Integer, ByVal PointerToUsername As IntPtr, ByVal MaxLengthOfUserName As Integer, ByVal PointerToPassword As IntPtr, ByVal MaxLengthOfPassword As Integer, ByRef SaveCheckboxState As Integer, ByVal Flags As CredentialsUIFlags) As CredUIReturnCodes
        End Function


        'interfaces with the most recent implementation of the OS.
        <DllImport("kernel32", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
        Private Shared Function GetLastError() As Long
        End Function


        '******************************************************************************
        'Name:GetErrorMessage
        'Purpose:Retrieves the system error message and returns it
        'Inputs:None
        'Returns:String
        '******************************************************************************
        Private Shared Function GetErrorMessage() As String
            ' Must run right after the failing native call, before any other call that can change
            ' the last Win32 error.
            Dim ErrNumber As Integer
            Dim FormatFlags As Integer
            Dim LanguageID As Integer
            Dim Flags As Integer
            Dim Source As IntPtr
            Dim ErrMsg As String
            Dim BufferSize As Integer
            Dim Result As Integer
            Dim ArgumentPtr As IntPtr

            Const FORMAT_MESSAGE_ALLOCATE_BUFFER As Integer = &H100
            Const FORMAT_MESSAGE_IGNORE_INSERTS As Integer = &H200
            Const FORMAT_MESSAGE_FROM_SYSTEM As Integer = &H1000


            'Get the current error number
            ErrNumber = Marshal.GetLastWin32Error()

            FormatFlags = FORMAT_MESSAGE_ALLOCATE_BUFFER Or FORMAT_MESSAGE_FROM_SYSTEM Or FORMAT_MESSAGE_IGNORE_INSERTS
            LanguageID = 0
            Source = IntPtr.Zero
            ArgumentPtr = IntPtr.Zero
            BufferSize = 255
            ErrMsg = ""
            Flags = FormatFlags

            'Call the method
            Dim ptrBuffer As IntPtr = IntPtr.Zero
            Result = FormatMessageAlloc(Flags, Source, ErrNumber, LanguageID, ptrBuffer, BufferSize, ArgumentPtr)
            If ptrBuffer <> IntPtr.Zero Then
                ErrMsg = Marshal.PtrToStringUni(ptrBuffer)
                Marshal.FreeHGlobal(ptrBuffer)
            End If

            ' FormatMessage returns 0 when it produced no text, which is treated as a failure to
            ' describe the error.
            If Result = 0 Then
                Throw New Exception("Failed to format message for error code " & ErrNumber.ToString() & ". ")
            End If

            Return ErrMsg
        End Function


        Private Function GetLastErrorMsg() As String
            Const LANG_USER_DEFAULT As Integer = 0
            Const FORMAT_MESSAGE_FROM_SYSTEM As Integer = &H1000
            Const MAX_LEN As Integer = 65534 ' might be required to handle long messages

            Dim ErrorCode As Integer
            Dim BufferLength As Integer

            Dim dwFlags As Integer
            Dim Args As IntPtr
            Dim lpSource As IntPtr

            Dim strMessage As String

            ' get last error
            ErrorCode = Marshal.GetLastWin32Error()
            ' Returns an empty string when no Win32 error is pending.
            If ErrorCode = 0 Then Return ""

            strMessage = New String(vbNullChar, MAX_LEN)
            strMessage = Space(MAX_LEN)
            BufferLength = ErrorCode

            'Retrieve the message text for an error code
            If BufferLength <> 0 Then
                dwFlags = FORMAT_MESSAGE_FROM_SYSTEM
                FormatMessage(dwFlags, lpSource, BufferLength, LANG_USER_DEFAULT, strMessage, MAX_LEN, Args)
                Return strMessage
            End If

            Return ""
        End Function


#End Region


#Region "Class Variables"

        'flag indicating if the screen has been cancelled
        Private mboolCanceled As Boolean

        'holds validated username, password and domain
        Private mstrUsername As String
        Private mssPassword As System.Security.SecureString
        Private mstrPlainTextPassword As String
        Private mstrDomain As String

        Private moLanguageObject As BelviMex.Globalization.Language
        Private mstrCaption As String = "User Credentials"
        Private mstrMessage As String = "Enter a username and password"
        Private mboolWarnIfPasswordIncorrect As Boolean
        Private mboolPasswordOnlyAllowed As Boolean
        Private mboolSavePasswordCheckboxVisible As Boolean
        Private mboolSavePasswordCheckboxChecked As Boolean
        Private mboolSaveCredentials As Boolean
        Private mboolRaiseRequestUserCancelConfirmation As Boolean
        Private mboolRestoreLastCredentials As Boolean

#End Region


#Region "Public Events"

        Public Enum UserPromptTypes
            ShowPromptUserToConfirmCredentialCancel
            ShowPromptUserWarnBadPassword
        End Enum

        ''' <summary>
        ''' Cancel is passed ByRef. For the cancel confirmation, setting it True ends ShowDialog
        ''' with Cancel, while leaving it False shows the prompt again.
        ''' </summary>
        Public Event RequestUserConfirmation(ByVal RequestType As UserPromptTypes, ByRef Cancel As Boolean)

#End Region


#Region "Constructor"

        ''' <summary>
        ''' Default New method
        ''' </summary>
        ''' <param name="LanguageObject">Global language object</param>
        ''' <remarks>If no language object is passed, a new one is created.</remarks>
        Public Sub New(ByVal LanguageObject As BelviMex.Globalization.Language)
            ' A new Language object is created when none is given, so moLanguageObject is never
            ' Nothing after construction.
            If Not LanguageObject Is Nothing Then
                moLanguageObject = LanguageObject
            Else
                moLanguageObject = New BelviMex.Globalization.Language
            End If
        End Sub


#End Region


#Region "Properties"

        ''' <summary>
        ''' Allows a caption to be assigned to the credential form
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public Property Caption() As String
            Get
                Return mstrCaption
            End Get
            Set(ByVal Value As String)
                mstrCaption = Value
            End Set
        End Property

        ''' <summary>
        ''' Allows text for the message block to be assigned to the credential form
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public Property Message() As String
            Get
                Return mstrMessage
            End Get
            Set(ByVal Value As String)
                mstrMessage = Value
            End Set
        End Property

        ''' <summary>
        ''' Raise RequestUserConfirmation event
        ''' </summary>
        ''' <value></value>
        ''' <remarks>If true, then RequestUserConfirmation event will be raised each time the Cancel
        ''' button is clicked.</remarks>
        Public Property RaiseRequestUserCancelConfirmation() As Boolean
            Get
                Return mboolRaiseRequestUserCancelConfirmation
            End Get
            Set(ByVal Value As Boolean)
                mboolRaiseRequestUserCancelConfirmation = Value
            End Set
        End Property

        ''' <summary>
        ''' Forces a call to ValidateCredentials and displays the warning if true
        ''' </summary>
        ''' <value></value>
        ''' <remarks>If set to True, then ValidateCredentials will be invoked.</remarks>
        Public Property WarnIfPasswordIncorrect() As Boolean
            Get
                Return mboolWarnIfPasswordIncorrect
            End Get
            Set(ByVal Value As Boolean)
                mboolWarnIfPasswordIncorrect = Value
            End Set
        End Property

        ''' <summary>
        ''' The username presents but readonly
        ''' </summary>
        ''' <value></value>
        ''' <remarks>This forces the username to the one that was presented and prevents modification.  It
        ''' allows the user to simply insert a password.</remarks>
        Public Property PasswordOnlyAllowed() As Boolean
            Get
                Return mboolPasswordOnlyAllowed
            End Get
            Set(ByVal Value As Boolean)
                mboolPasswordOnlyAllowed = Value
            End Set
        End Property

        ''' <summary>
        ''' Set to True to allow the Save check box to remain visible during the call to Display
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public Property SavePasswordCheckboxVisible() As Boolean
            Get
                Return mboolSavePasswordCheckboxVisible
            End Get
            Set(ByVal Value As Boolean)
                mboolSavePasswordCheckboxVisible = Value
            End Set
        End Property

        ''' <summary>
        ''' Set to True and the Save checkbox will initially appear checked
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public Property SavePasswordCheckboxChecked() As Boolean
            Get
                Return mboolSavePasswordCheckboxChecked
            End Get
            Set(ByVal Value As Boolean)
                mboolSavePasswordCheckboxChecked = Value
            End Set
        End Property

        ''' <summary>
        ''' True indicates that the currently entered credentials should be serialized to the current user's registry.
        ''' </summary>
        ''' <value></value>
        ''' <remarks>Serialization of valid credentials reduces the chances of a user typing in incorrect credential information.</remarks>
        Public Property SaveCredentials() As Boolean
            Get
                Return mboolSaveCredentials
            End Get
            Set(ByVal Value As Boolean)
                mboolSaveCredentials = Value
            End Set
        End Property

        ''' <summary>
        ''' Restore the credentials from the last valid use
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public Property RestoreLastCredentials() As Boolean
            Get
                Return mboolRestoreLastCredentials
            End Get
            Set(ByVal Value As Boolean)
                mboolRestoreLastCredentials = Value
            End Set
        End Property

        ''' <summary>
        ''' Set a reference to the Application Language object
        ''' </summary>
        ''' <value></value>
        ''' <remarks>Set this value with a reference to the global Language object</remarks>
        Friend Property LanguageObject() As Globalization.Language
            Get
                Return moLanguageObject
            End Get
            Set(ByVal Value As Globalization.Language)
                moLanguageObject = Value
            End Set
        End Property

        ''' <summary>
        ''' Allows access to the domain name entered by the user
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public Property Domain() As String
            Get
                Return mstrDomain
            End Get
            Set(ByVal Value As String)
                mstrDomain = Value
            End Set
        End Property

        ''' <summary>
        ''' Allows access to the password entered by the user
        ''' </summary>
        ''' <value></value>
        ''' <remarks>
        ''' If the ValidateCredentials method was not invoked then, no
        ''' verification is made that the provided password will access any resources.
        ''' </remarks>
        Public Property Password() As System.Security.SecureString
            Get
                Return mssPassword
            End Get
            Set(ByVal Value As System.Security.SecureString)
                mssPassword = Value
                If Value Is Nothing Then
                    mstrPlainTextPassword = Nothing
                Else
                    mstrPlainTextPassword = Globalization.Conversion.Strings.ConvertFromSecureString(Value)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Allows access to the username entered by the user
        ''' </summary>
        ''' <value></value>
        ''' <remarks>
        ''' If the ValidateCredentials method was not invoked then, no
        ''' verification is made that the provided Username will access any resources.
        ''' </remarks>
        Public Property Username() As String
            Get
                Return mstrUsername
            End Get
            Set(ByVal Value As String)
                mstrUsername = Value
            End Set
        End Property

        ''' <summary>
        ''' The credentials dialog was canceled by the user
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public ReadOnly Property Canceled() As Boolean
            Get
                ' Set to True when a dialog is cancelled and back to False when one is confirmed.
                Return mboolCanceled
            End Get
        End Property

#End Region


#Region "Public Methods"

        ''' <summary>
        ''' Show the credentials entry interface
        ''' </summary>
        ''' <param name="Owner">Parent window reference.  Use Me.Form reference.</param>
        ''' <returns>A standard Windows DialogResult type. Check the Username, Domain and
        ''' Password properties of the class for returned data.</returns>
        ''' <remarks></remarks>
        Public Function ShowDialog(ByVal Owner As IWin32Window) As DialogResult
            Dim CUIFlags As CredentialsUIFlags = CredentialsUIFlags.NO_FLAGS
            Dim Result As DialogResult

            Result = ShowDialog(Owner, CredentialsUIFlags.NO_FLAGS)

            'the username was not present
            If Result = DialogResult.Cancel Then mboolCanceled = True

            Return Result
        End Function


        Public Function ShowDialog(ByVal Owner As IWin32Window, ByVal Flags As CredentialsUIFlags) As DialogResult

            ' The four flags from GetRequiredFlags are OR'd in on every call, so a caller cannot
            ' turn them off.
            Flags = Flags Or GetRequiredFlags()

            ' Xor flips a bit, so each removal below is guarded by a test that the bit is set;
            ' without the test Xor would add the flag instead of clearing it. The properties
            ' always win over the caller's flags for these three bits.
            If mboolWarnIfPasswordIncorrect Then
                'don't remove password incorrect flag
            ElseIf (Flags And CredentialsUIFlags.INCORRECT_PASSWORD) = CredentialsUIFlags.INCORRECT_PASSWORD Then
                Flags = Flags Xor CredentialsUIFlags.INCORRECT_PASSWORD
            End If

            If mboolPasswordOnlyAllowed Then
                'if the username is forced to a read only state
                Flags = Flags Or CredentialsUIFlags.KEEP_USERNAME
            ElseIf (Flags And CredentialsUIFlags.KEEP_USERNAME) = CredentialsUIFlags.KEEP_USERNAME Then
                Flags = Flags Xor CredentialsUIFlags.KEEP_USERNAME
            End If

            If mboolSavePasswordCheckboxVisible Then
                Flags = Flags Or CredentialsUIFlags.SHOW_SAVE_CHECK_BOX
            ElseIf (Flags And CredentialsUIFlags.SHOW_SAVE_CHECK_BOX) = CredentialsUIFlags.SHOW_SAVE_CHECK_BOX Then
                Flags = Flags Xor CredentialsUIFlags.SHOW_SAVE_CHECK_BOX
            End If


            'the last entered username and domain are remembered between calls
            Static StaticLastUsername As String = ""
            ' Static locals in an instance method belong to this Credentials object, so the last
            ' accepted user name and domain are offered again on later calls through the same
            ' instance only.
            Static StaticLastDomain As String = ""


            Dim PreviousUsername As String
            Dim PreviousPassword As String
            Dim PreviousDomain As String
            Dim Cancel As Boolean

            PreviousUsername = ""
            PreviousPassword = ""
            PreviousDomain = ""
            Cancel = False

            ' The loop repeats only when the prompt is dismissed,
            ' RaiseRequestUserCancelConfirmation is True and the handler leaves Cancel False; the
            ' prompt is then shown again. Every other path returns on the first pass.
            Do
                PreviousUsername = StaticLastUsername
                PreviousDomain = StaticLastDomain


                ' retrieves the credentials stored for the current user
                If mboolRestoreLastCredentials Then
                    ' Deserialize clears the current fields before reading, so when nothing is
                    ' stored the statics supply the defaults. A stored value that is not Base64,
                    ' or that the current user cannot decrypt, throws out of ShowDialog rather
                    ' than returning False.
                    If Me.Deserialize Then
                        PreviousUsername = mstrUsername
                        PreviousDomain = mstrDomain
                        PreviousPassword = mstrPlainTextPassword
                    End If
                End If

                If ShowCredentialPrompt(PreviousUsername, PreviousPassword, PreviousDomain, Owner.Handle, Flags) Then

                    StaticLastUsername = PreviousUsername
                    StaticLastDomain = PreviousDomain

                    mstrUsername = PreviousUsername
                    ' The plain-text copy is kept beside the SecureString because
                    ' ValidateCredentials and GetCurrentCredentialsXML read mstrPlainTextPassword.
                    mssPassword = ConvertStringToSecureString(PreviousPassword)
                    mstrPlainTextPassword = PreviousPassword
                    mstrDomain = PreviousDomain

                    ' The handler's Cancel value from the bad-password warning is not examined;
                    ' this path returns OK whether or not ValidateCredentials succeeded.
                    ' Credentials are serialized only after a successful validation, or without
                    ' validation when WarnIfPasswordIncorrect is False.
                    If mboolWarnIfPasswordIncorrect Then
                        If Not ValidateCredentials() Then
                            RaiseEvent RequestUserConfirmation(UserPromptTypes.ShowPromptUserWarnBadPassword, Cancel)
                        ElseIf mboolSaveCredentials Then
                            Me.Serialize()
                        End If
                    ElseIf mboolSaveCredentials Then
                        Me.Serialize()
                    End If

                    Dim ReturnVal As DialogResult = DialogResult.OK

                    ' A confirmed dialog clears an earlier cancel.
                    mboolCanceled = False

                    Return ReturnVal

                ElseIf mboolRaiseRequestUserCancelConfirmation Then
                    RaiseEvent RequestUserConfirmation(UserPromptTypes.ShowPromptUserToConfirmCredentialCancel, Cancel)

                    If Cancel Then

                        Dim ReturnVal As DialogResult = DialogResult.Cancel

                        'the username was not present
                        If ReturnVal = DialogResult.Cancel Then mboolCanceled = True

                        Return ReturnVal

                    End If
                Else
                    Dim ReturnVal As DialogResult = DialogResult.Cancel

                    'the username was not present
                    If ReturnVal = DialogResult.Cancel Then mboolCanceled = True

                    Return ReturnVal
                End If

            Loop
        End Function


        ''' <summary>
        ''' Validate a password against a domain controller by attempting to logon to it
        ''' </summary>
        ''' <returns>True if the account/password combo are successful, False if not</returns>
        ''' <remarks></remarks>
        Public Function ValidateCredentials() As Boolean
            Dim hToken As IntPtr = New System.IntPtr(0)
            Dim hDupToken As IntPtr = New System.IntPtr(0)

            ' An empty user name, or a Nothing password or domain, fails at once. An empty
            ' password or domain is allowed and is passed to LogonUser as is.
            If mstrUsername Is Nothing Then Return False
            If mstrUsername.Length = 0 Then Return False
            If mstrPlainTextPassword Is Nothing Then Return False
            If mstrPlainTextPassword.Length = 0 Then
                mstrPlainTextPassword = ""
            End If
            If mstrDomain Is Nothing Then Return False
            If mstrDomain.Length = 0 Then
                mstrDomain = ""
            End If


            Try
                hToken = System.IntPtr.Zero 'an intptr(0) is not same as null for comparisons
                ' SAM_COMPAT is passed as the logon type, and provider 0 selects the default logon
                ' provider.
                Dim bLogon As Boolean = False

                'Log on user
                bLogon = LogonUser(mstrUsername, mstrDomain, mstrPlainTextPassword, SAM_COMPAT, 0, hToken)

                'Check error code if error
                If bLogon = False Then
                    ' Declare statements keep the last Win32 error, so this reads LogonUser's
                    ' failure code. GetErrorMessage throws when no message can be formatted, and
                    ' the outer Catch turns that into False.
                    Dim sErrorMessage As String = GetErrorMessage()
                End If

                'Impersonate the user and confirm that the resulting identity
                'matches the entered username and domain
                Dim bIsAdmin As Boolean = False

                Try

                    ' When logon failed the token is still zero, and the WindowsIdentity
                    ' constructor rejects a zero token. The inner Catch absorbs that, so the
                    ' method returns False.
                    Using identity As New WindowsIdentity(hToken)
                        Dim context As WindowsImpersonationContext = identity.Impersonate()
                        Try

                            Dim lpUsername As [String]
                            Using oCurrent As WindowsIdentity = WindowsIdentity.GetCurrent()
                                lpUsername = oCurrent.Name
                            End Using
                            'split the identity name into its username and domain parts
                            Dim strParsedUsername As String = "", strParsedDomain As String = ""
                            strParsedDomain = ""
                            ' True only when the impersonated identity's name parses and matches Username
                            ' and Domain, ignoring case. The domain must therefore match the name Windows
                            ' reports for the account; "." never matches.
                            If (ParseUserName(lpUsername, strParsedUsername, strParsedDomain) = CredUIReturnCodes.NO_ERROR) _
                            AndAlso (String.Compare(strParsedUsername, Me.Username, True) = 0) _
                            AndAlso (String.Compare(strParsedDomain, Me.Domain, True) = 0) Then

                                bIsAdmin = True

                            End If

                        Finally
                            context.Undo()
                        End Try
                    End Using

                Catch ex As Exception

                End Try

                'Close token if valid
                If hToken <> IntPtr.Zero Then CloseHandle(hToken)

                ' bIsAdmin holds the result of the name match above, not any role membership.
                Return bIsAdmin

            Catch ex As Exception

                Return False

            End Try

        End Function


        ''' <summary>
        ''' Protects data for the current user.
        ''' </summary>
        ''' <param name="Data">The data to protect.</param>
        ''' <returns>The encrypted Data.</returns>
        ''' <remarks></remarks>
        Private Function ProtectDataEx(ByVal Data As String) As String

            Dim bytData As Byte()
            Dim bytOutput As Byte()

            Try

                bytData = Encoding.Unicode.GetBytes(Data)
                ' No extra entropy is supplied, so any code running as the same user can unprotect
                ' the value.
                bytOutput = ProtectedData.Protect(bytData, Nothing, DataProtectionScope.CurrentUser)
                Dim strSave As String = Convert.ToBase64String(bytOutput)

                Return strSave

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        ''' <summary>
        ''' Returns the decrypted Data.
        ''' </summary>
        ''' <param name="Data">The data to unprotect.</param>
        ''' <remarks></remarks>
        Private Function UnprotectDataEx(ByVal Data As String) As String

            Dim bytInput As Byte()
            Dim bytOutput As Byte()

            ' Expects the Base64 text produced by ProtectDataEx; malformed input throws.
            bytInput = System.Convert.FromBase64String(Data)
            If bytInput Is Nothing Then Return False

            bytOutput = ProtectedData.Unprotect(bytInput, Nothing, DataProtectionScope.CurrentUser)
            Dim strOutput As String = Encoding.Unicode.GetString(bytOutput)

            Return strOutput

        End Function

        ''' <summary>
        ''' Produces the same value as ProtectDataEx applied to the credentials XML: UTF-16 bytes,
        ''' DPAPI in current-user scope, then Base64. Only the same Windows user can decrypt it.
        ''' Exceptions are rethrown to the caller.
        ''' </summary>
        Public Function Serialize() As Boolean
            Try

                Dim strData As String = Me.GetCurrentCredentialsXML

                Dim bytData As Byte() = Encoding.Unicode.GetBytes(strData)
                Dim bytOutput As Byte() = ProtectedData.Protect(bytData, Nothing, DataProtectionScope.CurrentUser)
                Dim strSave As String = Convert.ToBase64String(bytOutput)
                ' Deserialize reads back the same hive and names; changing either breaks restoring
                ' previously saved credentials.
                BelviMex.Utility.Registry.SetValue(BelviMex.Utility.Registry.HiveConstants.CurrentUser, "Client", "InstallerWC", strSave)

                Return True

            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Returns False when nothing is stored or the XML cannot be read. After any return the
        ''' previous in-memory credentials are gone.
        ''' </summary>
        Public Function Deserialize() As Boolean

            ClearCurrentCredentials()

            Dim strCredentialsXML As String = BelviMex.Utility.Registry.GetValue(Of String)(BelviMex.Utility.Registry.HiveConstants.CurrentUser, "Client", "InstallerWC", Nothing)
            If strCredentialsXML Is Nothing Then Return False

            ' FromBase64String throws on malformed input rather than returning Nothing.
            Dim bytInput As Byte() = System.Convert.FromBase64String(strCredentialsXML)
            If bytInput Is Nothing Then Return False

            ' Unprotect throws when the blob was written by a different Windows user or has been
            ' altered.
            Dim bytOutput As Byte() = ProtectedData.Unprotect(bytInput, Nothing, DataProtectionScope.CurrentUser)
            Dim strXML As String = Encoding.Unicode.GetString(bytOutput)

            Return SetCurrentCredentialsFromXML(strXML)

        End Function

#End Region


#Region "Private Methods"

        ''' <summary>
        ''' The ByRef arguments change only when the dialog returns NO_ERROR; a cancel or error
        ''' leaves the caller's values as they were.
        ''' </summary>
        Private Function ShowCredentialPrompt(ByRef Username As String, ByRef Password As String, Optional ByRef Domain As String = ".", Optional ByVal ParentWindowHandle As Integer = 0, Optional ByVal Flags As CredentialsUIFlags = CredentialsUIFlags.NO_FLAGS) As Boolean

            Dim MyReturn As Boolean
            Dim StatusMessage As String
            Dim ReturnValues As CredUIReturnCodes
            Dim CurrentDomain As String

            CurrentDomain = Domain
            ' Blank or whitespace-only domains become "", the same default PromptForCredentials
            ' applies. A Nothing domain throws here.
            If Domain.Trim.Length = 0 Then CurrentDomain = "."

            Dim PreviousUsername As String = Username
            Dim PreviousPassword As String = Password

            ReturnValues = PromptForCredentials(CurrentDomain, PreviousUsername, PreviousPassword, ParentWindowHandle, Flags)

            If ReturnValues = CredUIReturnCodes.NO_ERROR Then
                ' Domain is overwritten only with a non-blank result.
                If CurrentDomain.Trim.Length > 0 Then Domain = CurrentDomain
                Username = PreviousUsername
                Password = PreviousPassword
                MyReturn = True
                Return True
            End If

            Return False 'user/password was cancelled

        End Function


        ''' <summary>
        ''' Displays the operating system credential dialog and returns the values entered by the user.
        ''' </summary>
        ''' <param name="DomainName">A string used as the domain for the username</param>
        ''' <param name="Username">A string used as the username for the password</param>
        ''' <param name="Password">A string used as the password</param>
        ''' <param name="ParentHwnd">An int that represents the hWnd (handle to window) of the parent window of the dialog</param>
        ''' <returns>Ret code noting error or success in displaying and acquiring credentials from user input</returns>
        ''' <remarks>This function is called by ShowCredentialPrompt</remarks>
        Private Function PromptForCredentials(ByRef DomainName As String, ByRef Username As String, ByRef Password As String, ByVal ParentHwnd As Integer, ByVal Flags As CredentialsUIFlags) As CredUIReturnCodes

            Dim strClearPassword As String
            Dim strClearUsername As String
            Dim strClearDomain As String
            Dim strConcealedUsername As String
            Dim udtCUI As CREDUI_INFO
            Dim ptrCaption As IntPtr
            Dim ptrMessage As IntPtr
            Dim ptrUsername As IntPtr
            Dim ptrDomain As IntPtr
            Dim ptrPassword As IntPtr
            Dim aryCaption() As Byte
            Dim aryMessage() As Byte
            Dim Ret As CredUIReturnCodes
            Dim iSavePassword As Integer
            Dim FlagsOriginal As Credentials.CredentialsUIFlags = Flags

            udtCUI.hwndParent = New IntPtr(ParentHwnd)

            Try


            'assign caption to memory object
            strClearPassword = ""
            strClearPassword = mstrCaption
            ' Caption and message pass through the language object's Text before being copied to
            ' unmanaged memory.
            strClearPassword = moLanguageObject.Text(strClearPassword)
            strClearPassword = Globalization.Conversion.Strings.ConvertASCIIToUnicode(strClearPassword)
            ptrCaption = Marshal.StringToHGlobalUni(strClearPassword)
            udtCUI.pszCaptionText = ptrCaption

            'assign message to memory object
            strClearPassword = ""
            strClearPassword = mstrMessage
            strClearPassword = moLanguageObject.Text(strClearPassword)
            strClearPassword = Globalization.Conversion.Strings.ConvertASCIIToUnicode(strClearPassword)
            ptrMessage = Marshal.StringToHGlobalUni(strClearPassword)
            udtCUI.pszMessageText = ptrMessage

            'assign domain (if any) to the dialog
            strClearDomain = DomainName
            ' An empty domain becomes ".", and with "." the user name is passed without a domain
            ' prefix.
            If strClearDomain.Length = 0 Then strClearDomain = "."
            strConcealedUsername = Username
            If strClearDomain.Length > 0 AndAlso strClearDomain <> "." Then strConcealedUsername = strClearDomain & "\" & strConcealedUsername

            'related to the domain
            strClearDomain = strClearDomain & New String(vbNullChar, MAX_DOMAIN - DomainName.Length)
            strClearDomain = Globalization.Conversion.Strings.ConvertASCIIToUnicode(strClearDomain)
            ptrDomain = Marshal.StringToHGlobalUni(strClearDomain)

            'related to the username
            strConcealedUsername = strConcealedUsername & New String(vbNullChar, MAX_USER_NAME - Username.Length)
            strConcealedUsername = Globalization.Conversion.Strings.ConvertASCIIToUnicode(strConcealedUsername)
            ptrUsername = Marshal.StringToHGlobalUni(strConcealedUsername)

            'related to the password
            strClearPassword = Password & New String(vbNullChar, MAX_PASSWORD - Password.Length)
            strClearPassword = Globalization.Conversion.Strings.ConvertASCIIToUnicode(strClearPassword)
            ptrPassword = Marshal.StringToHGlobalUni(strClearPassword)

            udtCUI.cbSize = Marshal.SizeOf(udtCUI)

            ' The checkbox starts ticked only when it is both visible and set to checked.
            iSavePassword = 0 'save-password checkbox state

            If mboolSavePasswordCheckboxVisible Then
                If mboolSavePasswordCheckboxChecked Then
                    iSavePassword = 1
                End If
            End If

            ' The domain buffer is passed as the target name, and the dialog writes the entered
            ' user name and password back into the same unmanaged buffers.
            Ret = CredUIPromptForCredentials(udtCUI, ptrDomain, 0, 0, ptrUsername, MAX_USER_NAME, ptrPassword, MAX_PASSWORD, iSavePassword, FlagsOriginal)

            ' Reset before the result is checked, so after a cancel or error the property reads
            ' False; only a successful prompt copies back the final checkbox state.
            mboolSavePasswordCheckboxChecked = False

            If Ret <> CredUIReturnCodes.NO_ERROR Then
                Return Ret
            End If

            mboolSavePasswordCheckboxChecked = (iSavePassword = 1)

            'ptrxxxx objects are unmanaged types and must explicitly be coverted to managed values to go outside of this function
            strConcealedUsername = Marshal.PtrToStringUni(ptrUsername)
            ' PtrToStringUni stops at the first null, so the padding added above is dropped from
            ' each value.
            strClearDomain = Marshal.PtrToStringUni(ptrDomain)
            strClearPassword = Marshal.PtrToStringUni(ptrPassword)

            Password = Globalization.Conversion.Strings.ConvertUnicodeToASCII(strClearPassword)

            If strConcealedUsername.Contains("\") Then
                strConcealedUsername = Globalization.Conversion.Strings.ConvertUnicodeToASCII(strConcealedUsername)
                strClearDomain = Globalization.Conversion.Strings.ConvertUnicodeToASCII(strClearDomain)
                ' The first argument is ByVal and is copied before the call, so passing the same
                ' variable ByRef as the result is allowed.
                ParseUserName(strConcealedUsername, strConcealedUsername, strClearDomain)
                Username = strConcealedUsername
                DomainName = strClearDomain
            Else
                Username = Globalization.Conversion.Strings.ConvertUnicodeToASCII(strConcealedUsername)
                DomainName = Globalization.Conversion.Strings.ConvertUnicodeToASCII(strClearDomain)
            End If

            Return Ret

            Finally
                If ptrCaption <> IntPtr.Zero Then Marshal.FreeHGlobal(ptrCaption)
                If ptrMessage <> IntPtr.Zero Then Marshal.FreeHGlobal(ptrMessage)
                If ptrDomain <> IntPtr.Zero Then Marshal.FreeHGlobal(ptrDomain)
                If ptrUsername <> IntPtr.Zero Then Marshal.FreeHGlobal(ptrUsername)
                If ptrPassword <> IntPtr.Zero Then Marshal.ZeroFreeGlobalAllocUnicode(ptrPassword)
            End Try

        End Function


        ''' <summary>
        ''' On failure Username receives the input unchanged and Domain is left untouched, so
        ''' callers must check the return code before trusting Domain.
        ''' </summary>
        Private Function ParseUserName(ByVal FullyQualifiedUserName As String, ByRef Username As String, ByRef Domain As String) As CredUIReturnCodes

            Dim strEx As String
            Dim ptrFullyQualifiedUserName As IntPtr
            Dim ptrUsername As IntPtr
            Dim ptrDomain As IntPtr
            Dim ptrClearDomain As IntPtr
            Dim strClearUsername As String
            Dim strClearDomain As String
            Dim Ret As CredUIReturnCodes

            ' The buffers hold MAX_USER_NAME and MAX_DOMAIN characters, matching the lengths
            ' passed to CredUIParseUserName.
            strClearUsername = New String(vbNullChar, MAX_USER_NAME)
            strClearUsername = Globalization.Conversion.Strings.ConvertASCIIToUnicode(strClearUsername)
            ptrUsername = Marshal.StringToHGlobalUni(strClearUsername)

            strClearDomain = New String(vbNullChar, MAX_DOMAIN)
            strClearDomain = Globalization.Conversion.Strings.ConvertASCIIToUnicode(strClearDomain)
            ptrClearDomain = Marshal.StringToHGlobalUni(strClearDomain)


            strEx = FullyQualifiedUserName
            strEx = Globalization.Conversion.Strings.ConvertASCIIToUnicode(strEx)
            ptrFullyQualifiedUserName = Marshal.StringToHGlobalUni(strEx)

            Try
                Ret = CredUIParseUserName(ptrFullyQualifiedUserName, ptrUsername, MAX_USER_NAME, ptrClearDomain, MAX_DOMAIN)

                Dim RetRaw As CredUIReturnCodes = Ret

                If Ret = CredUIReturnCodes.NO_ERROR Then

                    strClearUsername = Marshal.PtrToStringUni(ptrUsername)
                    Username = Globalization.Conversion.Strings.ConvertUnicodeToASCII(strClearUsername)

                    strClearDomain = Marshal.PtrToStringUni(ptrClearDomain)
                    Domain = Globalization.Conversion.Strings.ConvertUnicodeToASCII(strClearDomain)

                Else
                    Username = FullyQualifiedUserName
                End If

            Finally
                Marshal.FreeHGlobal(ptrUsername)
                Marshal.FreeHGlobal(ptrClearDomain)
                Marshal.FreeHGlobal(ptrFullyQualifiedUserName)
            End Try

            Return Ret

        End Function


        ''' <summary>
        ''' The stored form is
        ''' &lt;C&gt;&lt;D&gt;domain&lt;/D&gt;&lt;U&gt;user&lt;/U&gt;&lt;P&gt;password&lt;/P&gt;&lt;/C&gt;;
        ''' InnerText escapes any markup in the values. SetCurrentCredentialsFromXML reads the same
        ''' element names, so both must change together.
        ''' </summary>
        Private Function GetCurrentCredentialsXML() As String
            Dim RootNode As XmlNode
            Dim DomainNode As XmlNode
            Dim UsernameNode As XmlNode
            Dim PasswordNode As XmlNode

            Dim xmlInstallerCredentialsDoc As New XmlDocument

            RootNode = xmlInstallerCredentialsDoc.CreateElement("C")
            xmlInstallerCredentialsDoc.AppendChild(RootNode)

            DomainNode = xmlInstallerCredentialsDoc.CreateElement("D")
            RootNode.AppendChild(DomainNode)
            DomainNode.InnerText = mstrDomain

            UsernameNode = xmlInstallerCredentialsDoc.CreateElement("U")
            RootNode.AppendChild(UsernameNode)
            UsernameNode.InnerText = mstrUsername

            PasswordNode = xmlInstallerCredentialsDoc.CreateElement("P")
            RootNode.AppendChild(PasswordNode)
            ' The plain-text password is preferred. The SecureString is converted only when the
            ' plain text is empty or missing.
            If Not String.IsNullOrEmpty(mstrPlainTextPassword) Then
                PasswordNode.InnerText = mstrPlainTextPassword
            Else
                PasswordNode.InnerText = Globalization.Conversion.Strings.ConvertFromSecureString(mssPassword)
            End If

            Return xmlInstallerCredentialsDoc.OuterXml

        End Function


        Private Sub ClearCurrentCredentials()

            mstrDomain = Nothing
            mstrUsername = Nothing
            mstrPlainTextPassword = Nothing
            mssPassword = Nothing

        End Sub


        ''' <summary>
        ''' The fields are set in the order domain, user name, password. A missing element throws on
        ''' InnerText and returns False, but any fields set before it keep their new values.
        ''' </summary>
        Private Function SetCurrentCredentialsFromXML(ByVal XML As String) As Boolean

            Try

                Dim xmlInstallerCredentialsDoc As New XmlDocument
                ' With no resolver, LoadXml does not fetch external entities or DTDs.
                xmlInstallerCredentialsDoc.XmlResolver = Nothing
                xmlInstallerCredentialsDoc.LoadXml(XML)

                mstrDomain = xmlInstallerCredentialsDoc.SelectSingleNode("./C/D").InnerText
                mstrUsername = xmlInstallerCredentialsDoc.SelectSingleNode("./C/U").InnerText
                mstrPlainTextPassword = xmlInstallerCredentialsDoc.SelectSingleNode("./C/P").InnerText

                Return True

            Catch ex As Exception
                Return False
            End Try

        End Function


        ''' <summary>
        ''' Input must not be Nothing. The returned SecureString is not made read-only.
        ''' </summary>
        Private Function ConvertStringToSecureString(ByVal Input As String) As System.Security.SecureString
            Dim sOut As Object = New System.Security.SecureString

            sOut.Clear()

            For i As Integer = 0 To Input.Length - 1
                sOut.AppendChar(Input.Chars(i))
            Next

            Return sOut
        End Function


        ''' <summary>
        ''' Lists the flags required to acquire and store credential information
        ''' </summary>
        ''' <returns>Flags</returns>
        ''' <remarks></remarks>
        Private Function GetRequiredFlags() As CredentialsUIFlags

            ' Every dialog excludes certificates, always shows the UI, uses generic credentials
            ' and is never persisted by the credential manager.
            Dim Flags As CredentialsUIFlags = CredentialsUIFlags.NO_FLAGS


            Flags = Flags Or CredentialsUIFlags.EXCLUDE_CERTIFICATES

            '' If the calling application sets this flag, the credential manager UI
            '' will display all the windows' user. Otherwise, the windows' user will
            '' be paint grey and the user is only allow to enter the password of the
            '' windows' user.
            Flags = Flags Or CredentialsUIFlags.ALWAYS_SHOW_UI

            ' generic credentials will not be saved by the operating system.  
            ' domain credentials will be saved if the user elects and the credential manager has
            ' no security model restrictions set to prevent this from happening
            Flags = Flags Or CredentialsUIFlags.GENERIC_CREDENTIALS

            '' Credentials will not be persisted by the credential manager. This flag
            '' can be used when a user already has been authenticated and the calling 
            '' application wants to simply get the password of the account and does not
            '' want the prompted credential to be saved. This is designed to reduce
            '' the number of identities saved for an end user.
            Flags = Flags Or CredentialsUIFlags.DO_NOT_PERSIST

            Return Flags

        End Function


        ''' <summary>
        ''' Gets the domain name of the current user using a native call
        ''' </summary>
        ''' <returns>True or False if the user domain name was acquired</returns>
        ''' <remarks></remarks>
        Private Shared Function GetDomainName(ByRef Username As String, ByRef Domain As String) As Boolean

            Dim iBufferSize As Integer = MAX_USER_NAME 'INDICATES MAXIMUM BUFFER SIZE
            Dim iFormatType As Integer = SAM_COMPAT 'INDICATES DOMAIN AND USERNAME
            Dim sMachineAndUser As String
            Dim iRetVal As Integer
            Dim pointerToLoggedInUser As IntPtr

            sMachineAndUser = New String(vbNullChar, MAX_USER_NAME)
            sMachineAndUser = Globalization.Conversion.Strings.ConvertASCIIToUnicode(sMachineAndUser)
            pointerToLoggedInUser = Marshal.StringToHGlobalUni(sMachineAndUser)

            ' GetUserNameEx's return value is not checked; the name is whatever the 100-character
            ' buffer holds up to the first null.
            iRetVal = GetUserNameEx(iFormatType, pointerToLoggedInUser, iBufferSize)
            sMachineAndUser = Marshal.PtrToStringUni(pointerToLoggedInUser)
            sMachineAndUser = Globalization.Conversion.Strings.ConvertUnicodeToASCII(sMachineAndUser)
            Marshal.FreeHGlobal(pointerToLoggedInUser)

            ' The backslash must come after at least one character. "CORP\bob" gives Domain "CORP"
            ' and Username "bob"; "bob" or "\bob" leaves the whole string as Username.
            If sMachineAndUser.IndexOf("\") > 0 Then
                Username = sMachineAndUser.Substring(sMachineAndUser.IndexOf("\") + 1)
            Else
                Username = sMachineAndUser
            End If

            If sMachineAndUser.IndexOf("\") > 0 Then
                Domain = sMachineAndUser.Substring(0, sMachineAndUser.IndexOf("\"))
            Else
                ' Callers see "<Unknown>", not an empty string, when no domain part is found.
                Domain = "<Unknown>"
            End If

            ' Always True, so CurrentDomainName and CurrentUserName never reach their empty-string
            ' fallbacks.
            Return True

        End Function


#End Region


#Region "Shared Methods"

        Public Shared Function CurrentDomainName() As String
            Dim strUsername As String = "", strDomain As String = ""
            If GetDomainName(strUsername, strDomain) Then Return strDomain
            Return ""
        End Function

        Public Shared Function CurrentUserName() As String
            Dim strUsername As String = "", strDomain As String = ""
            If GetDomainName(strUsername, strDomain) Then Return strUsername
            Return ""
        End Function

        Public Shared Function CurrentMachineName() As String
            Return My.Computer.Name
        End Function

        ''' <summary>
        ''' Delegate test for IsInRole(Administrator)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function CurrentUserIsAdministrator() As Boolean
            Return CurrentUserIsAdministrator(True)
        End Function

        ''' <summary>
        ''' Delegate test for IsInRole(Administrator)
        ''' </summary>
        ''' <param name="InitializeWithWindowsUser"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function CurrentUserIsAdministrator(ByVal InitializeWithWindowsUser As Boolean) As Boolean
            ' The cast to WindowsPrincipal below needs the thread principal to be a
            ' WindowsPrincipal. Passing False relies on the caller having set it already.
            If InitializeWithWindowsUser Then My.User.InitializeWithWindowsUser()

            Dim oLocalThread As Thread = Thread.CurrentThread
            Dim oPrincipal As WindowsPrincipal = oLocalThread.CurrentPrincipal
            Dim boolValue As Boolean = oPrincipal.IsInRole(WindowsBuiltInRole.Administrator)
            Return boolValue
        End Function

        ''' <summary>
        ''' Delegate test for IsInRole(Role)
        ''' </summary>
        ''' <param name="Role">System.Security.Principal.WindowsBuiltInRole</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function CurrentUserIsInRole(ByVal Role As WindowsBuiltInRole) As Boolean
            Return CurrentUserIsInRole(Role, True)
        End Function

        Public Shared Function CurrentUserIsInRole(ByVal Role As WindowsBuiltInRole, ByVal InitializeWithWindowsUser As Boolean) As Boolean
            ' The thread principal is reset to the current Windows user when InitializeWithWindowsUser is True.
            If InitializeWithWindowsUser Then My.User.InitializeWithWindowsUser()
            Dim oLocalThread As Thread = Thread.CurrentThread
            Dim oPrincipal As WindowsPrincipal = oLocalThread.CurrentPrincipal
            Dim boolValue As Boolean = oPrincipal.IsInRole(Role)
            Return boolValue
        End Function

#End Region


    End Class

End Namespace
