Imports System.Collections.Generic
Imports System.Data
Imports System.Security.Cryptography
Imports System.Text
Imports BelviMex.Data
Imports BelviMex.Diagnostics
Imports BelviMex.Data.DBSupport
Imports BelviMex.Data.DBSupport.DatabaseEnums
Imports BelviMex.Data.DBSupport.DatabaseTypes
Imports BelviMex.ProFicient.Database
Imports System.Reflection
Imports BelviMex.Security
Imports System.DirectoryServices.AccountManagement
Imports System.Text.RegularExpressions

Friend Class UserTokenManager

#Region "   Nested Classes"

    ''' <summary>
    ''' Single-bit flags for the system mask read from the role's F_SYS column. SetPermissionsSystem
    ''' tests the same values as hex literals: SEC_SYS_EMPL_ADD (&amp;H80) maps to the Employees/Add
    ''' permission and SEC_SYS_DS_DEL (&amp;H10) to DataSets/Delete. A role value combines bits by
    ''' OR, so &amp;H81 means sign-on plus employee add.
    ''' </summary>
    Public Enum PermissionsForSystem
        SEC_SYS_DBM_DBM = &H1
        SEC_SYS_TBL_ADD = &H2
        SEC_SYS_TBL_EDIT = &H4
        SEC_SYS_TBL_DEL = &H8
        SEC_SYS_DS_DEL = &H10
        SEC_SYS_DB_INIT = &H20
        SEC_SYS_DB_KEY = &H40
        SEC_SYS_EMPL_ADD = &H80
        SEC_SYS_EMPL_EDIT = &H100
        SEC_SYS_EMPL_DEL = &H200
        SEC_SYS_EMPL_SEC = &H400
    End Enum

    ''' <summary>
    ''' Single-bit flags for the role's F_SPC mask as tested in SetPermissionsSpc. Values run from
    ''' &amp;H1 up to &amp;H4000000, so the full set fits in a positive Integer. SEC_SPC_SPC
    ''' (&amp;H1) is the sign-on bit that every other bit depends on there.
    ''' </summary>
    Public Enum PermissionsForSPC
        SEC_SPC_SPC = &H1
        SEC_SPC_SG_ADD = &H2
        SEC_SPC_SG_DSBL = &H4
        SEC_SPC_SG_EDIT = &H8
        SEC_SPC_SG_DEL = &H10
        SEC_SPC_EV_ADD = &H20
        SEC_SPC_EV_DEL = &H40
        SEC_SPC_EV_ACC = &H80
        SEC_SPC_EV_CAC = &H100
        SEC_SPC_PROJ = &H200
        SEC_SPC_PREF = &H400
        SEC_SPC_DFOP_AE = &H800
        SEC_SPC_SPEC_AE = &H1000
        SEC_SPC_CTRL_AE = &H2000
        SEC_SPC_RULE_AE = &H4000
        SEC_SPC_EMAIL_AE = &H8000
        SEC_SPC_EMPL_AE = &H10000
        SEC_SPC_CO_AE = &H20000
        SEC_SPC_PART_AE = &H40000
        SEC_SPC_PROC_AE = &H80000
        SEC_SPC_TEST_AE = &H100000
        SEC_SPC_DESC_AE = &H200000
        SEC_SPC_DEF_AE = &H400000
        SEC_SPC_ACC_AE = &H800000
        SEC_SPC_CAC_AE = &H1000000
        SEC_SPC_SG_LOCK = &H2000000
        SEC_SPC_SG_UNLOCK = &H4000000
    End Enum

    ''' <summary>
    ''' Flags for the role's F_GTS mask as tested by SetPermissionsGts. &amp;H1 is the sign-on bit,
    ''' and for example SEC_GTS_CAL (&amp;H4) maps to the Gages/Calibration right.
    ''' </summary>
    Public Enum PermissionsForGTS
        SEC_GTS_GTS = &H1
        SEC_GTS_GMID = &H2
        SEC_GTS_CAL = &H4
        SEC_GTS_GAGE_ADD = &H8
        SEC_GTS_GAGE_EDIT = &H10
        SEC_GTS_GTYP_AE = &H20
        SEC_GTS_GMDL_AE = &H40
        SEC_GTS_PRCD_AE = &H80
        SEC_GTS_EMPL_AE = &H100
        SEC_GTS_CO_AE = &H200
        SEC_GTS_LOC_AE = &H400
        SEC_GTS_PREF = &H800
    End Enum

    ''' <summary>
    ''' Flags for the role's F_MSA mask as tested by SetPermissionsMsa. &amp;H1 gates every other
    ''' bit, and SEC_MSA_STUDY_A (&amp;H2) and SEC_MSA_STUDY_E (&amp;H4) map to the Studies Add and
    ''' AddEdit rights.
    ''' </summary>
    Public Enum PermissionsForMSA
        SEC_MSA_MSA = &H1
        SEC_MSA_STUDY_A = &H2
        SEC_MSA_STUDY_E = &H4
        SEC_MSA_DELETE = &H8
        SEC_MSA_PROJ_NEW = &H10
        SEC_MSA_PREF = &H20
        SEC_MSA_SPEC = &H40
    End Enum

    Private Enum TokenProtectionType
        MachineOnly = 0
        AllowCluster = 1
    End Enum

    ''' <summary>
    ''' Policy values loaded from the DB_INF rows by GetPolicySettings and handed from
    ''' AuthenticateUser to its callers. Every field starts at zero or False, which the sign-in code
    ''' reads as not enforced. The exception is the performance buffer days, which stay at 14 and 16
    ''' when no buffer row exists. Fields named Seconds hold values already converted from days or
    ''' minutes.
    ''' </summary>
    Private Class PolicyForAuthentication
        Public PasswordAgeMinimumSeconds As Integer = 0
        Public PasswordAgeMaximumSeconds As Integer = 0
        Public PasswordExpirationAdvancedNotificationSeconds As Integer = 0
        Public PasswordRequiresAlphaAndNumeric As Boolean = False
        Public PasswordProhibitRecyclingOfPasswordSeconds As Integer = 0
        Public PasswordLengthMinumum As Integer = 0
        Public AccountIdleTimeSeconds As Integer = 0
        Public AuthenticationFailedAttemptMaximumCount As Integer = 0
        Public AuthenticationFailedAttemptCountResetAfterSeconds As Integer = 0
        Public AuthenticationFailedLockoutSeconds As Integer = 0
        Public LogSuccessEnabled As Boolean = False
        Public LogFailureEnabled As Boolean = False
        Public AuthenticationAllowNTLM As Boolean = False
        Public AuthenticationAllowLDAP As Boolean = False
        Public EnableDatabaseAuditing As Boolean = False
        Public EnableRFCTracking As Boolean = False
        ''' <summary>
        ''' These two defaults survive only when the database has no row of type 10008.
        ''' </summary>
        Public PerformanceBufferMinimumDays As Integer = 14
        Public PerformanceBufferMaximumDays As Integer = 16
        Public PerformanceBufferLastSGRPTime As Integer = 0
        Public PerformanceBufferUseSubgroupTime As Boolean = False
    End Class

#End Region

#Region "Constants (security)"

    ''' <summary>
    ''' Column names in the security tables. The same names (F_NAME, F_EMPL, F_SECU and so on) recur
    ''' across several tables, which is why query results are read through the table-prefixed ALIAS_
    ''' constants further down.
    ''' </summary>
    Const FLD_ACCESS_LEVEL As String = "F_ACLV"
    'Advanced Table Information
    Const FLD_Employee As String = "F_EMPL"
    Const FLD_Role As String = "F_SECU"
    Const FLD_Created As String = "F_CRTM"
    Const FLD_Edited As String = "F_EDTM"
    Const FLD_ReasonForChange As String = "F_RFC"
    Const FLD_User As String = "F_USER"
    ' Security Table information
    Const FLD_SignInName As String = "F_CODE"
    Const FLD_Password As String = "F_PWD"
    ''' <summary>
    ''' Epoch seconds of the last password change; drives the minimum-age check in UpdateUserToken
    ''' and the expiry and advance-warning checks in AuthenticateUser.
    ''' </summary>
    Const FLD_ChangeTime As String = "F_CHTM"
    ''' <summary>
    ''' Last access time in epoch seconds. The idle-account check measures from the value stored
    ''' here, not from the working copy.
    ''' </summary>
    Const FLD_AccessTime As String = "F_ACTM"
    ''' <summary>
    ''' Count of failed attempts inside the current retry window. Successful sign-in resets it to 0.
    ''' </summary>
    Const FLD_RetryCount As String = "F_RTRY"
    ''' <summary>
    ''' On a failed password AuthenticateUser stores the end of the current retry window here, not
    ''' the failure time. The disabled-account path stores the attempt time instead.
    ''' </summary>
    Const FLD_RetryTime As String = "F_RTTM"
    ''' <summary>
    ''' 0 means unlocked, a positive value is the epoch second a timed lockout ends, and a negative
    ''' value is a permanent lock (the idle check writes -1).
    ''' </summary>
    Const FLD_Locked As String = "F_LOCK"
    ''' <summary>
    ''' Any non-zero value makes AuthenticateUser refuse the account before checking the password.
    ''' </summary>
    Const FLD_Disabled As String = "F_DSBL"

    ''' <summary>
    ''' Account table: one row per sign-in name holding the password hash, the retry and lockout
    ''' counters, and the access and change times. AuthenticateUser reads it; UpdateEmplSec and
    ''' AccountPasswordSet write it.
    ''' </summary>
    Const TBL_Account As String = "EMPL_SEC"

    ' Employee Table Information
    Const FLD_Name As String = "F_NAME"
    Const FLD_Department As String = "F_DEPT"

    ''' <summary>
    ''' Employee table, joined from the account on F_EMPL to supply the employee name and department
    ''' id.
    ''' </summary>
    Const TBL_Employee As String = "EMPL_INF"

    'Security Role Constants
    Const TBL_Role As String = "SECU_INF"

    'Department Table Constants
    Const TBL_Department As String = "DEPT_INF"

    'Site Table Constants
    Const FLD_Site As String = "F_SITE"
    Const TBL_Site As String = "SITE_INF"

    'Division Table Constants
    Const FLD_Division As String = "F_DIV"
    Const TBL_Division As String = "DIV_INF"

    'Company Table Constants
    Const FLD_Company As String = "F_CO"
    Const TBL_Company As String = "CO_INF"

    'Expanded Role Constants
    Const FLD_Type As String = "F_TYPE"
    Const FLD_Var1 As String = "F_VAR1"
    Const FLD_Var2 As String = "F_VAR2"
    Const FLD_Var3 As String = "F_VAR3"
    Const FLD_Var4 As String = "F_VAR4"
    ''' <summary>
    ''' Per-role table rows read by GetUsersDBTableSecurityValues. F_VAR1 holds a resource number,
    ''' and F_VAR2 to F_VAR4 hold the flags that SetPermissionsForTables turns into table rights.
    ''' </summary>
    Const TBL_RoleExtra As String = "SECU_XTR"

    ''' <summary>
    ''' Role columns: F_ADMN set to 1 marks an administrator and F_ACLV is the access level. F_SYS,
    ''' F_SPC, F_GTS and F_MSA are the bitmasks decoded by the SetPermissions helpers.
    ''' </summary>
    Const FLD_Admin As String = "F_ADMN"
    Const FLD_System As String = "F_SYS"
    Const FLD_Product_Spc As String = "F_SPC"
    Const FLD_Product_Gts As String = "F_GTS"
    Const FLD_Product_Msa As String = "F_MSA"

    'Database Info Table
    Const TBL_DBInfo As String = "DB_INF"

    'Alias Values
    Const ALIAS_RoleName As String = TBL_Role & "_" & FLD_Name
    ''' <summary>
    ''' Each alias is table name, underscore, column name, so ALIAS_SecuID is "SECU_INF_F_SECU"
    ''' while ALIAS_RoleID is "EMPL_SEC_F_SECU". The join query in InitAccountDatastore uses these
    ''' to keep same-named columns from different tables apart in one result DataTable.
    ''' </summary>
    Const ALIAS_SecuID As String = TBL_Role & "_" & FLD_Role
    Const ALIAS_AdminLevel As String = TBL_Role & "_" & FLD_ACCESS_LEVEL
    Const ALIAS_Administrator As String = TBL_Role & "_" & FLD_Admin

    Const ALIAS_EmployeeName As String = TBL_Employee & "_" & FLD_Name
    Const ALIAS_DepartmentID As String = TBL_Employee & "_" & FLD_Department
    Const ALIAS_EmplID As String = TBL_Employee & "_" & FLD_Employee

    ''' <summary>
    ''' Account-table aliases. AuthenticateUser copies every one of these into its working row
    ''' except the created, edited, reason-for-change and edited-by ones. UpdateEmplSec reads the
    ''' created and edited ones back from the original query row.
    ''' </summary>
    Const ALIAS_RoleID As String = TBL_Account & "_" & FLD_Role
    Const ALIAS_Disabled As String = TBL_Account & "_" & FLD_Disabled
    Const ALIAS_EmployeeID As String = TBL_Account & "_" & FLD_Employee
    Const ALIAS_SignInName As String = TBL_Account & "_" & FLD_SignInName
    Const ALIAS_Password As String = TBL_Account & "_" & FLD_Password
    Const ALIAS_RetryCount As String = TBL_Account & "_" & FLD_RetryCount
    Const ALIAS_PasswordLastChangedOn As String = TBL_Account & "_" & FLD_ChangeTime
    Const ALIAS_TimeOfLastRetry As String = TBL_Account & "_" & FLD_RetryTime
    Const ALIAS_AccountLocked As String = TBL_Account & "_" & FLD_Locked
    Const ALIAS_AccountCreatedOn As String = TBL_Account & "_" & FLD_Created
    Const ALIAS_AccountEditedOn As String = TBL_Account & "_" & FLD_Edited
    Const ALIAS_ReasonForChange As String = TBL_Account & "_" & FLD_ReasonForChange
    Const ALIAS_AccountLastEditedBy As String = TBL_Account & "_" & FLD_User
    Const ALIAS_TimeOfLastAccess As String = TBL_Account & "_" & FLD_AccessTime

    Const ALIAS_Department As String = TBL_Department & "_" & FLD_Name
    Const ALIAS_Dept As String = TBL_Department & "_" & FLD_Department

    Const ALIAS_SiteID As String = TBL_Site & "_" & FLD_Site
    Const ALIAS_Site As String = TBL_Site & "_" & FLD_Name

    Const ALIAS_DivisionID As String = TBL_Division & "_" & FLD_Division
    Const ALIAS_Division As String = TBL_Division & "_" & FLD_Name

    Const ALIAS_CompanyID As String = TBL_Company & "_" & FLD_Company
    Const ALIAS_Company As String = TBL_Company & "_" & FLD_Name

#End Region

#Region "   Constants.errormessages"

    Private Const ERR_UserSecureTokenMsg As String = "Unable to get token from input"

    Private Const ERR_UserSecureTokenArg As String = "UserSecureToken"

    Private Const ERR_InvalidToken As String = "Invalid Token"

    Private Const ERR_InvalidValueMsg As String = "Parameter is invalid"

    Private Const ERR_InvalidValueArg As String = "value"

#End Region

#Region "   Methods"

    ' Private constructor to prevent any instance creation.
    Private Sub New()
    End Sub

#Region "         Methods.internal"

    ''' <summary>
    ''' Sign-in entry point. A missing database or failed connection yields a token whose
    ''' AuthenticationResult includes AuthenticationResultFailed. A current schema runs
    ''' AuthenticateUser and, on True, fills permissions, the policy settings and the identity
    ''' fields. The schema version is checked before any account data is read, so an old or
    ''' unrecognised database throws without the account row being touched.
    ''' </summary>
    Public Shared Function CreateUserToken(ByVal scope As Enumerations.DatabaseScope, _
                                           ByVal Source As String, _
                                           ByVal SignInName As String, _
                                           ByVal Password As String) As Security.Tokens.UserToken
    ' Converts policy seconds back to days for the token. GetPolicySettings stores day-based
    ' values as days times 86400, so the division is exact: 7776000 / 86400 = 90.
    Dim SecondsInDay As Integer = 86400
    Dim UserIdentityRow As DataRow
    Dim UserToken As New Security.Tokens.UserToken
    Dim AuthResult As Security.Tokens.AuthenticationResults
    Dim RecordUsage As Boolean
    Dim DBObject As Data.Database
    Dim Policy As PolicyForAuthentication
    ' Declared Object, so the comparisons and divisions that use it below are evaluated
    ' late-bound; the / operator yields a Double.
    Dim value As Object

        Try
            UserToken.ConnectionStringName = Source
            UserToken.SignInName = SignInName
            UserToken.DatabaseScope = scope
            ' The token is protected once the request fields are set, before it is handed to
            ' DatabaseManager.GetDatabase, and protected again after its result fields change on
            ' the paths inside the Try.
            UserToken.Protect()

            UserIdentityRow = Nothing
            ' Get a database object.
            RecordUsage = False
            ' Policy is filled by AuthenticateUser once the policy query succeeds and is read only
            ' after a True result, when it has been set.
            Policy = Nothing
            ' The database is resolved from the token. Nothing leads to the failed-token branch at
            ' the end of this If, with no account lookup.
            DBObject = DatabaseManager.GetDatabase(UserToken)
            If DBObject IsNot Nothing Then
                ' Filled by CheckDatabaseConnection and passed on to CheckDatabaseVersion, so both
                ' checks use the same connection wrapper.
                Dim connW As Data.Database.ConnectionWrapper = Nothing
                ' Check the database connection.
                If DatabaseManager.CheckDatabaseConnection(DBObject, connW) Then
                    ' Only the current schema version proceeds to authentication and the two
                    ' unsupported cases throw. Any other returned value falls through the Select
                    ' to the plain failed result after the Try.
                    Select Case DatabaseManager.CheckDatabaseVersion(DBObject, connW, New ProFicientDataSet)
                        Case DatabaseVersion.CurrentDbVersion            ' Supported database schema version.
                            ' RecordUsage is False here, so AuthenticateUser treats this as a
                            ' sign-in and applies the password-expiry and advance-warning checks.
                            ' A True result also covers an expired password. AuthResult then
                            ' carries AuthenticationResultFailed and
                            ' AuthenticationResultFailedPasswordExpired, and because they are ORed
                            ' with Succeeded below, the returned token holds both sets of bits.
                            If AuthenticateUser(UserToken, Password, RecordUsage, UserIdentityRow, AuthResult, DBObject, Policy) Then
                                ' Permissions are filled before the policy and identity fields.
                                ' FillPermissions throws InvalidOperationException when the role
                                ' row cannot be read, and the Catch rethrows it to the caller.
                                FillPermissions(DBObject, UserToken, Source, CInt(UserIdentityRow(ALIAS_RoleID)))
                                UserToken.PolicySettings.UseWindowsAuthentication = Policy.AuthenticationAllowNTLM
                                UserToken.PolicySettings.UseLdapAuthentication = Policy.AuthenticationAllowLDAP
                                UserToken.PolicySettings.MinimumPasswordLength.Characters = Policy.PasswordLengthMinumum
                                ' A zero minimum length, the default when no password policy row
                                ' exists, marks the rule as not enforced; any positive length
                                ' enforces it.
                                UserToken.PolicySettings.MinimumPasswordLength.NotEnforced = IIf((Policy.PasswordLengthMinumum > 0), False, True)
                                value = Policy.PasswordAgeMinimumSeconds
                                ' Each day-based setting follows the same pattern: a positive
                                ' seconds value becomes days with NotEnforced False, and zero
                                ' becomes 0 days with NotEnforced True. A minimum age of 86400
                                ' seconds gives Days = 1.
                                UserToken.PolicySettings.MinimumPasswordAge.Days = IIf(value > 0, value / SecondsInDay, 0)
                                UserToken.PolicySettings.MinimumPasswordAge.NotEnforced = IIf(value > 0, False, True)
                                value = Policy.PasswordAgeMaximumSeconds
                                UserToken.PolicySettings.MaximumPasswordAge.Days = IIf(value > 0, value / SecondsInDay, 0)
                                UserToken.PolicySettings.MaximumPasswordAge.NotEnforced = IIf(value > 0, False, True)
                                value = Policy.PasswordExpirationAdvancedNotificationSeconds
                                UserToken.PolicySettings.AdvancedNotificationOfPasswordExpiration.Days = IIf(value > 0, value / SecondsInDay, 0)
                                UserToken.PolicySettings.AdvancedNotificationOfPasswordExpiration.NotEnforced = IIf(value > 0, False, True)
                                value = Policy.PasswordProhibitRecyclingOfPasswordSeconds
                                UserToken.PolicySettings.ProhibitRecyclingOfPasswordsFor.Days = IIf(value > 0, value / SecondsInDay, 0)
                                UserToken.PolicySettings.ProhibitRecyclingOfPasswordsFor.NotEnforced = IIf(value > 0, False, True)
                                UserToken.PolicySettings.PasswordsRequireBothAlphaAndNumericCharacters = Policy.PasswordRequiresAlphaAndNumeric
                                value = Policy.AccountIdleTimeSeconds
                                UserToken.PolicySettings.IdleAccountLockAccountIfIdleFor.Days = IIf(value > 0, value / SecondsInDay, 0)
                                UserToken.PolicySettings.IdleAccountLockAccountIfIdleFor.NotEnforced = IIf(value > 0, False, True)
                                ' The attempt limit is copied as stored. Zero means
                                ' AuthenticateUser never locks on retries, which NotEnforced
                                ' mirrors.
                                UserToken.PolicySettings.BadLoginAttemptsLockAccountIfAttemptsExceed.Attempts = Policy.AuthenticationFailedAttemptMaximumCount
                                UserToken.PolicySettings.BadLoginAttemptsLockAccountIfAttemptsExceed.NotEnforced = If(Policy.AuthenticationFailedAttemptMaximumCount > 0, False, True)
                                ' The reset window was stored as minutes times 60, so dividing by
                                ' 60 restores minutes: 900 seconds gives 15.
                                UserToken.PolicySettings.ResetBadLoginAttemptCounterAfter.Minutes = CInt(Policy.AuthenticationFailedAttemptCountResetAfterSeconds / 60)
                                UserToken.PolicySettings.ResetBadLoginAttemptCounterAfter.NotEnforced = IIf(Policy.AuthenticationFailedAttemptCountResetAfterSeconds > 0, False, True)
                                value = Policy.AuthenticationFailedLockoutSeconds
                                ' Late-bound division of the Object value; a lockout stored as 30
                                ' minutes (1800 seconds) yields 30.
                                UserToken.PolicySettings.IfBadLoginAttemptCountIsExceededLockAccountFor.Minutes = value / 60
                                UserToken.PolicySettings.IfBadLoginAttemptCountIsExceededLockAccountFor.NotEnforced = IIf(value > 0, False, True)
                                UserToken.PolicySettings.CreateLogOfUserAccess = Policy.LogSuccessEnabled
                                UserToken.PolicySettings.CreateLogOfUserAccessViolations = Policy.LogFailureEnabled
                                UserToken.PolicySettings.EnableDatabaseAuditing = Policy.EnableDatabaseAuditing
                                UserToken.PolicySettings.EnableRFCTracking = Policy.EnableRFCTracking
                                UserToken.PolicySettings.PerformanceBufferMinDays = Policy.PerformanceBufferMinimumDays
                                UserToken.PolicySettings.PerformanceBufferMaxDays = Policy.PerformanceBufferMaximumDays
                                UserToken.PolicySettings.PerformanceBufferLastSubgroupTime = Policy.PerformanceBufferLastSGRPTime
                                UserToken.PolicySettings.PerformanceBufferUseSubgroupTime = Policy.PerformanceBufferUseSubgroupTime
                                ' Identity fields come from the working row built by
                                ' AuthenticateUser, which holds the account's stored sign-in name
                                ' rather than the text the user typed. CStr and CInt throw on
                                ' DBNull, so a null in any joined column, such as a department
                                ' without a name, surfaces as an exception through the rethrowing
                                ' Catch.
                                UserToken.SignInName = CStr(UserIdentityRow(ALIAS_SignInName))
                                UserToken.EmployeeName = CStr(UserIdentityRow(ALIAS_EmployeeName))
                                UserToken.EmployeeID = CInt(UserIdentityRow(ALIAS_EmployeeID))
                                UserToken.Role = CStr(UserIdentityRow(ALIAS_RoleName))
                                UserToken.RoleID = CInt(UserIdentityRow(ALIAS_RoleID))
                                UserToken.Department = CStr(UserIdentityRow(ALIAS_Department))
                                UserToken.DepartmentID = CInt(UserIdentityRow(ALIAS_DepartmentID))
                                UserToken.Site = CStr(UserIdentityRow(ALIAS_Site))
                                UserToken.SiteID = CInt(UserIdentityRow(ALIAS_SiteID))
                                UserToken.Division = CStr(UserIdentityRow(ALIAS_Division))
                                UserToken.DivisionID = CInt(UserIdentityRow(ALIAS_DivisionID))
                                UserToken.Company = CStr(UserIdentityRow(ALIAS_Company))
                                UserToken.CompanyID = CInt(UserIdentityRow(ALIAS_CompanyID))
                                UserToken.AuthenticatedOnSet()
                                ' ORing keeps the flags AuthenticateUser set, such as
                                ' AuthenticationResultSucceededWarnPasswordExpired, alongside the
                                ' success bit.
                                UserToken.AuthenticationResult = (AuthResult Or Security.Tokens.AuthenticationResults.AuthenticationResultSucceeded)
                                ' Save the user security as a protected token.
                                UserToken.Protect()
                                ' Check the token integrity.
                                UserToken.Verify()
                                Return UserToken
                            Else
                                ' AuthResult holds whatever flags AuthenticateUser set. Its early
                                ' returns for a failed lookup or an unknown sign-in name never
                                ' assign it, so it stays 0 and the token shows only
                                ' AuthenticationResultFailed.
                                UserToken.AuthenticationResult = (AuthResult Or Security.Tokens.AuthenticationResults.AuthenticationResultFailed)
                                ' Save the user security as a protected token.
                                UserToken.Protect()
                                Return UserToken
                            End If
                        Case DatabaseVersion.NotAnBelviMexDB
                            Throw New Data.NotBelviMexDatabaseException
                        Case DatabaseVersion.OldDbVersion
                            Throw New Data.OldBelviMexDatabaseException
                    End Select
                Else
                    ' AuthenticateUser has not run on this path, so AuthResult is still 0 and the
                    ' result is AuthenticationResultFailed alone.
                    UserToken.AuthenticationResult = (AuthResult Or Security.Tokens.AuthenticationResults.AuthenticationResultFailed)
                    ' Save the user security as a protected token.
                    UserToken.Protect()
                    Return UserToken
                End If
            Else
                ' Same outcome when no database object could be obtained.
                UserToken.AuthenticationResult = (AuthResult Or Security.Tokens.AuthenticationResults.AuthenticationResultFailed)
                UserToken.Protect()
                Return UserToken
            End If
        Catch ex As Exception
            ' Throw without an argument rethrows with the original stack trace.
            Throw
        End Try
        ' Reached when CheckDatabaseVersion returns a value that none of the three cases handle.
        UserToken.AuthenticationResult = Security.Tokens.AuthenticationResults.AuthenticationResultFailed
        Return UserToken
    End Function

    ''' <summary>
    ''' Password-change entry point. It authenticates with the current password in change mode and
    ''' fills permissions. It rejects a new password that is empty, too short, or (when the policy
    ''' asks) missing a letter or a digit. It then enforces the minimum password age and lets
    ''' AccountPasswordSet apply history rules and store the new hash. Unlike CreateUserToken it
    ''' runs no connection or schema check, and each rejection returns a token with
    ''' AuthenticationResultFailed, plus a specific flag where one exists, rather than throwing.
    ''' </summary>
    Public Shared Function UpdateUserToken(ByVal scope As Enumerations.DatabaseScope, _
                                           ByVal Source As String, _
                                           ByVal SignInName As String, _
                                           ByVal CurrentPassword As String, _
                                           ByVal NewPassword As String) As Security.Tokens.UserToken
    Dim AuthResult As Security.Tokens.AuthenticationResults
    Dim UserIdentityRow As DataRow
    Dim UserToken As New Security.Tokens.UserToken
    Dim RecordUsage As Boolean
    Dim DBObject As Data.DBSupport.IDatastoreDatabase
    Dim Policy As PolicyForAuthentication
    Dim intEmplSec As Integer
    Dim dteLastChangeTime As DateTime
    Dim spnMinLifeTime As TimeSpan
    Dim spnLastChangeTime As TimeSpan
    Dim spnTimeLastChanged As TimeSpan
    Dim eResults As Security.Tokens.AuthenticationResults

        Try
            UserToken.ConnectionStringName = Source
            UserToken.SignInName = SignInName
            UserToken.DatabaseScope = scope
            UserToken.Protect()
            UserIdentityRow = Nothing
            ' Get a database object.
            DBObject = DatabaseManager.GetDatabase(UserToken)
            ' RecordUsage True is passed as ChangingPassword, so AuthenticateUser skips the expiry
            ' and advance-warning checks and an expired current password does not block the
            ' change.
            RecordUsage = True
            Policy = Nothing
            If AuthenticateUser(UserToken, CurrentPassword, RecordUsage, UserIdentityRow, AuthResult, DBObject, Policy) Then
                ' Check on the new password.
                If String.IsNullOrEmpty(NewPassword) Then
                    ' No new password supplied.
                    UserToken.AuthenticationResult = Security.Tokens.AuthenticationResults.AuthenticationResultFailed
                    ' Only the generic failure flag is set for a missing new password, unlike the
                    ' length and character checks below, which add a specific flag.
                    UserToken.Protect()
                    Return UserToken
                Else
                    ' A new password was supplied; check length.
                    If NewPassword.Length < Policy.PasswordLengthMinumum Then
                        ' The length is counted in characters. With a policy minimum of 8,
                        ' "abc123" (6) fails with AuthenticationResultFailedNewPasswordInvalid;
                        ' with no policy minimum (0) any non-empty password passes.
                        UserToken.AuthenticationResult = (Security.Tokens.AuthenticationResults.AuthenticationResultFailed _
                               Or Security.Tokens.AuthenticationResults.AuthenticationResultFailedNewPasswordInvalid)
                        UserToken.Protect()
                        Return UserToken
                    End If
                    ' Check to see if alpha and numeric is required.
                    If Policy.PasswordRequiresAlphaAndNumeric Then
                        ' Both checks are needed: the class [0123456789] accepts only ASCII
                        ' digits, and \p{L} accepts a letter from any script. "abcdef" fails for
                        ' lack of a digit, "123456" fails for lack of a letter, and "abc123"
                        ' passes.
                        Dim Exp As Regex
                        Dim Matched As Match
                        ' Look for numerals.
                        Exp = New Regex("[0123456789]")
                        ' Does the password contain any numerals?
                        Matched = Exp.Match(NewPassword)
                        ' A successful single-character match has Length 1, so Length 0 means no
                        ' digit was found.
                        If Matched.Length = 0 OrElse Not Regex.IsMatch(NewPassword, "\p{L}") Then
                            ' No numeral, or no letter.
                            UserToken.AuthenticationResult = (Security.Tokens.AuthenticationResults.AuthenticationResultFailed _
                                                              Or Security.Tokens.AuthenticationResults.AuthenticationResultFailedNewPasswordAlphaNumericRequired)
                            UserToken.Protect()
                            Return UserToken
                        End If
                    End If
                End If
                '
                FillPermissions(DBObject, UserToken, Source, CInt(UserIdentityRow(ALIAS_RoleID)))
                ' Permissions are filled before the minimum-age and history checks, so a token
                ' returned for those failures already carries them.
                UserToken.Protect()
                ' Check to see if password can be changed.
                spnMinLifeTime = New TimeSpan(0, 0, Policy.PasswordAgeMinimumSeconds)
                ' Guards the identity-row reads that follow; the result is the generic failure.
                If UserIdentityRow Is Nothing Then
                    UserToken.AuthenticationResult = Security.Tokens.AuthenticationResults.AuthenticationResultFailed
                    Return UserToken
                End If
                ' Minimum-age check on the stored change time in epoch seconds. With a one-day
                ' minimum (86400 s) and a password changed 3600 seconds ago, the elapsed span is
                ' under the minimum and the change is refused. A zero minimum never refuses a
                ' change made after the stored time.
                intEmplSec = CInt(UserIdentityRow(ALIAS_PasswordLastChangedOn))
                spnLastChangeTime = New TimeSpan(0, 0, intEmplSec)
                ' New DateTime(1970, 1, 1) has Unspecified kind, and subtracting it from UtcNow
                ' ignores kind, so the difference is the elapsed UTC time.
                dteLastChangeTime = New DateTime(1970, 1, 1) + spnLastChangeTime
                spnTimeLastChanged = Date.UtcNow.Subtract(dteLastChangeTime)
                If spnTimeLastChanged < spnMinLifeTime Then
                    ' Password can not be changed.
                    UserToken.AuthenticationResult = Security.Tokens.AuthenticationResults.AuthenticationResultFailed
                    Return UserToken
                End If
                ' intEmplSec is reused here to hold the employee id for AccountPasswordSet.
                intEmplSec = CInt(UserIdentityRow(ALIAS_EmployeeID))

                ' AccountPasswordSet runs the history check (when recycling is prohibited),
                ' appends the history row, and writes the new hash and change time to the account.
                ' Its failure flags, such as AuthenticationResultFailedNewPasswordinHistory,
                ' arrive through eResults.
                If Not AccountPasswordSet(DBObject, _
                                          Policy, _
                                          SignInName, _
                                          intEmplSec, _
                                          CurrentPassword, _
                                          NewPassword, eResults) Then
                    ' AccountPasswordSet sets the failure flags.
                    UserToken.AuthenticationResult = (Security.Tokens.AuthenticationResults.AuthenticationResultFailed _
                                                      Or eResults)
                    Return UserToken
                End If

                ' Fill in information for requestor.
                UserToken.SignInName = CStr(UserIdentityRow(ALIAS_SignInName))
                ' Only identity fields and the auditing, tracking and some performance-buffer
                ' settings are copied here. The password-age, lockout, logging and
                ' authentication-mode settings that CreateUserToken fills are left at the new
                ' token's defaults.
                UserToken.EmployeeName = CStr(UserIdentityRow(ALIAS_EmployeeName))
                UserToken.EmployeeID = CInt(UserIdentityRow(ALIAS_EmployeeID))
                UserToken.Role = CStr(UserIdentityRow(ALIAS_RoleName))
                UserToken.RoleID = CInt(UserIdentityRow(ALIAS_RoleID))
                UserToken.Department = CStr(UserIdentityRow(ALIAS_Department))
                UserToken.DepartmentID = CInt(UserIdentityRow(ALIAS_DepartmentID))
                UserToken.Site = CStr(UserIdentityRow(ALIAS_Site))
                UserToken.SiteID = CInt(UserIdentityRow(ALIAS_SiteID))
                UserToken.Division = CStr(UserIdentityRow(ALIAS_Division))
                UserToken.DivisionID = CInt(UserIdentityRow(ALIAS_DivisionID))
                UserToken.Company = CStr(UserIdentityRow(ALIAS_Company))
                UserToken.CompanyID = CInt(UserIdentityRow(ALIAS_CompanyID))
                '
                UserToken.PolicySettings.EnableDatabaseAuditing = Policy.EnableDatabaseAuditing
                UserToken.PolicySettings.EnableRFCTracking = Policy.EnableRFCTracking
                UserToken.PolicySettings.PerformanceBufferMinDays = Policy.PerformanceBufferMinimumDays
                UserToken.PolicySettings.PerformanceBufferMaxDays = Policy.PerformanceBufferMaximumDays
                UserToken.PolicySettings.PerformanceBufferLastSubgroupTime = Policy.PerformanceBufferLastSGRPTime
                '
                UserToken.AuthenticationResult = (AuthResult Or Security.Tokens.AuthenticationResults.AuthenticationResultSucceeded)
                ' Save the user security as a protected token.
                UserToken.Protect()
                Return UserToken
            Else
                ' The current password was not accepted; AuthResult carries any flags, such as
                ' locked or disabled, that AuthenticateUser set.
                UserToken.AuthenticationResult = (AuthResult Or Security.Tokens.AuthenticationResults.AuthenticationResultFailed)
                Return UserToken
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

#Region "         Methods.private"
    ''' <summary>Authenticating the user</summary>
    ''' <param name="Token">Requester's token. The token is used to get:
    ''' <para>Connection string name (token.ConnectionStringName)</para>
    ''' <para>SignIn name (token.SignInName)</para>
    ''' <para>Database Scope (token.DatabaseScope).</para>
    ''' </param>
    ''' <param name="Password">The password for the user</param>
    ''' <param name="ChangingPassword">True if the password is being changed</param>
    ''' <param name="UserIdentityRow">Holds data extracted from various tables</param>
    ''' <param name="AuthResults">Returns the result of the authentication</param>
    ''' <param name="Database">The database object to work with</param>
    ''' <param name="Policy">The policy settings for the system</param>
    Private Shared Function AuthenticateUser(ByVal Token As Security.Tokens.UserToken, _
                                             ByVal Password As String, _
                                             ByVal ChangingPassword As Boolean, _
                                             ByRef UserIdentityRow As DataRow, _
                                             ByRef AuthResults As Security.Tokens.AuthenticationResults, _
                                             ByRef Database As Data.DBSupport.IDatastoreDatabase, _
                                             ByRef Policy As PolicyForAuthentication) As Boolean
    ' Steps run in a fixed order: load the account row, load the policy, set up AccessLog, and
    ' copy the row into a working row. The checks then follow: disabled, external credentials, the
    ' local hash, retry and lockout state, idle time, lockout values and password age. Most
    ' failures found after the working row exists write it back through UpdateEmplSec before
    ' returning False. row_account keeps the values as read, and several paths restore the last
    ' access time from it so those refused attempts do not advance it. Success clears the
    ' counters, writes the row and returns True with UserIdentityRow set.
    Dim str_account_signin_name As String
    Dim row_account As DataRow
    Dim AccountDisabled As Boolean
    Dim tbl_account As DataTable
    Dim table As DataTable = Nothing
    Dim NTAccountAuthenticated As Boolean
    Dim NeedUpdate As Boolean
    ' Results starts at 0 and changes only when UpdateEmplSec sets it to
    ' AuthenticationResultFailed on a failed write, or when it is seeded from AuthResults before
    ' the final write. ORing it in therefore adds nothing unless a write has failed.
    Dim Results As Security.Tokens.AuthenticationResults

        Try
            ' Get the account data from the database.
            Dim ds_account As SQLDatastore = InitAccountDatastore(Token.SignInName)
            ' A negative Find result is treated as a query error and zero rows as an unknown name.
            ' Both return False without assigning AuthResults.
            If Database.Find(ds_account) < 0 Then
                Return False
            End If
            tbl_account = ds_account.Records
            row_account = Nothing
            If tbl_account.Rows.Count = 0 Then
                Using logger As New EventLogger(Assembly.GetExecutingAssembly.GetName.Name)
                    logger.LogEvent(EventLogger.EventSeverity.Warning, "User Name does not exist in security table.", True)
                End Using
                Return False
            End If
            ' Only the first row is used; the query filters on the sign-in name alone.
            row_account = tbl_account.Rows(0)
            ' Get the security policy.
            Dim policySetting As PolicyForAuthentication = Nothing
            ' A failed policy query stops sign-in before any credential is checked.
            If Not GetPolicySettings(Database, policySetting) Then
                AuthResults = Security.Tokens.AuthenticationResults.AuthenticationResultFailed
                Return False
            End If
            Policy = policySetting
            ' Setup the security access audit.
            AccessLog.LogAccessEnabled = policySetting.LogSuccessEnabled
            AccessLog.LogFailureEnabled = policySetting.LogFailureEnabled
            AccessLog.Database = Database
            AccessLog.SignInName = Token.SignInName
            ' Copy the values to an output datarow.
            table = New DataTable("AccountTable")
            table.Columns.Add(ALIAS_SignInName, GetType(String))
            table.Columns.Add(ALIAS_RoleID, GetType(Integer))
            table.Columns.Add(ALIAS_RoleName, GetType(String))
            table.Columns.Add(ALIAS_EmployeeID, GetType(Integer))
            table.Columns.Add(ALIAS_EmployeeName, GetType(String))
            table.Columns.Add(ALIAS_Disabled, GetType(Integer))
            table.Columns.Add(ALIAS_RetryCount, GetType(Integer))
            table.Columns.Add(ALIAS_TimeOfLastRetry, GetType(Integer))
            table.Columns.Add(ALIAS_Password, GetType(String))
            table.Columns.Add(ALIAS_TimeOfLastAccess, GetType(Integer))
            table.Columns.Add(ALIAS_AccountLocked, GetType(Integer))
            table.Columns.Add(ALIAS_PasswordLastChangedOn, GetType(Integer))
            table.Columns.Add(ALIAS_Department, GetType(String))
            table.Columns.Add(ALIAS_DepartmentID, GetType(Integer))
            table.Columns.Add(ALIAS_Site, GetType(String))
            table.Columns.Add(ALIAS_SiteID, GetType(Integer))
            table.Columns.Add(ALIAS_Division, GetType(String))
            table.Columns.Add(ALIAS_DivisionID, GetType(Integer))
            table.Columns.Add(ALIAS_Company, GetType(String))
            table.Columns.Add(ALIAS_CompanyID, GetType(Integer))
            Dim dataRow As DataRow
            ' NewRow creates a row with the table's columns without adding it. The row serves only
            ' as a value holder and is never added to the table.
            dataRow = table.NewRow
            dataRow(ALIAS_SignInName) = row_account(ALIAS_SignInName)
            dataRow(ALIAS_RoleID) = row_account(ALIAS_RoleID)
            dataRow(ALIAS_RoleName) = row_account(ALIAS_RoleName)
            dataRow(ALIAS_EmployeeID) = row_account(ALIAS_EmployeeID)
            dataRow(ALIAS_EmployeeName) = row_account(ALIAS_EmployeeName)
            dataRow(ALIAS_Disabled) = row_account(ALIAS_Disabled)
            dataRow(ALIAS_RetryCount) = row_account(ALIAS_RetryCount)
            dataRow(ALIAS_TimeOfLastRetry) = row_account(ALIAS_TimeOfLastRetry)
            dataRow(ALIAS_Password) = row_account(ALIAS_Password)
            dataRow(ALIAS_TimeOfLastAccess) = row_account(ALIAS_TimeOfLastAccess)
            dataRow(ALIAS_AccountLocked) = row_account(ALIAS_AccountLocked)
            dataRow(ALIAS_PasswordLastChangedOn) = row_account(ALIAS_PasswordLastChangedOn)
            dataRow(ALIAS_DepartmentID) = row_account(ALIAS_DepartmentID)
            dataRow(ALIAS_Department) = row_account(ALIAS_Department)
            dataRow(ALIAS_Site) = row_account(ALIAS_Site)
            dataRow(ALIAS_SiteID) = row_account(ALIAS_SiteID)
            dataRow(ALIAS_Division) = row_account(ALIAS_Division)
            dataRow(ALIAS_DivisionID) = row_account(ALIAS_DivisionID)
            dataRow(ALIAS_Company) = row_account(ALIAS_Company)
            dataRow(ALIAS_CompanyID) = row_account(ALIAS_CompanyID)
            ' Special provision: Sets the account id for logging.
            AccessLog.EmployeeID = CInt(dataRow(ALIAS_EmployeeID))
            ' Get the current time.
            Dim intNow As Integer
            ' One timestamp serves the whole check, so every time written by this call uses the
            ' same second.
            intNow = GetDateIntegerNow()
            ' Check this account.
            str_account_signin_name = CStr(dataRow(ALIAS_SignInName))
            ' Case-insensitive comparison of the stored name with the requested one. On a mismatch
            ' all checks are skipped and the method ends with AuthenticationResultFailed and
            ' False, without writing the row.
            If String.Compare(str_account_signin_name, Token.SignInName, True) = 0 Then
                ' Account exists.
                ' Check if account is disabled.
                AccountDisabled = (CInt(dataRow(ALIAS_Disabled)) <> 0)
                ' A disabled account is refused before any password is checked. The retry count is
                ' increased, the retry and access times are set to now, and the row is written
                ' back.
                If AccountDisabled Then
                    ' Account is disabled.
                    dataRow(ALIAS_RetryCount) = dataRow(ALIAS_RetryCount) + 1
                    dataRow(ALIAS_TimeOfLastRetry) = intNow
                    NeedUpdate = True
                    ' We count this as an access attempt as a locked account.
                    AccessLog.LogFailure(AccessLogFailureCode.LockedAccount)
                    AuthResults = (Security.Tokens.AuthenticationResults.AuthenticationResultFailed Or _
                                   Security.Tokens.AuthenticationResults.AuthenticationResultFailedAccountDisabled)
                    dataRow(ALIAS_TimeOfLastAccess) = intNow
                    UpdateEmplSec(Database, row_account, dataRow, Results)
                    AuthResults = Results
                    Return False
                End If
                If policySetting.AuthenticationAllowNTLM Then
                    ' Based on policy, authenticate against the windows auth
                    Dim pcon As PrincipalContext = Nothing
                    Try
                        If Not Token.SignInName.Contains("\") Then
                            pcon = New PrincipalContext(ContextType.Machine)
                            If pcon.ValidateCredentials(Token.SignInName, Password) Then
                                NTAccountAuthenticated = True
                            End If
                        End If
                    Catch ex As Exception
                    Finally
                        If pcon IsNot Nothing Then
                            pcon.Dispose()
                        End If
                    End Try
                End If
                If Not NTAccountAuthenticated AndAlso policySetting.AuthenticationAllowLDAP Then
                    ' Authenticate against LDAP
                    Dim ldapCon As PrincipalContext = Nothing
                    Try
                        Dim SignInName As String
                        SignInName = Token.SignInName
                        If SignInName.Contains("\") Then
                            SignInName = SignInName.Substring(SignInName.IndexOf("\") + 1)
                        End If
                        ldapCon = New PrincipalContext(ContextType.Domain, Nothing)
                        If ldapCon.ValidateCredentials(SignInName, Password) Then
                            NTAccountAuthenticated = True
                        End If
                    Catch ex As Exception
                    Finally
                        If ldapCon IsNot Nothing Then
                            ldapCon.Dispose()
                        End If
                    End Try
                End If
                ' The local hash is computed and compared even after an external success, because
                ' the result decides whether the stored hash is replaced below.
                Dim encryptedPWD As String
                Dim hashedPWD As String
                encryptedPWD = CStr(dataRow(ALIAS_Password))
                hashedPWD = HashPassword(Password)
                Dim PasswordVerified As Boolean
                PasswordVerified = False
                ' Case-sensitive comparison. HashPassword returns uppercase hex, so the stored
                ' value must have been produced by the same function to match.
                If String.Compare(hashedPWD, encryptedPWD, False) = 0 Then
                    ' Passwords match.
                    PasswordVerified = True
                Else
                    ' Passwords do not match.
                    Using logger As New EventLogger(Assembly.GetExecutingAssembly.GetName.Name)
                        logger.LogEvent(EventLogger.EventSeverity.Warning, "Invalid Password.", True)
                    End Using
                End If
                ' Failure path when neither an external check nor the local hash succeeded. With a
                ' reset window of 900 seconds, a first failure at time 1000 stores 1900 as the
                ' window end and count 1, and a failure at 1500 makes the count 2. A failure at
                ' 2000 is past 1900, so the count restarts and ends at 1 with a new end of 2900.
                ' With a window of 0, each failure in a later second restarts the count.
                If Not NTAccountAuthenticated AndAlso Not PasswordVerified Then
                    ' Password does not match.
                    ' Need to check the retry time.
                    Dim intnTimeOfLastRetry As Integer
                    intnTimeOfLastRetry = CInt(dataRow(ALIAS_TimeOfLastRetry))
                    If intnTimeOfLastRetry = 0 Then
                        ' This is the first retry; set up the retry time out.
                        intnTimeOfLastRetry = intNow + Policy.AuthenticationFailedAttemptCountResetAfterSeconds
                    End If
                    If intNow > intnTimeOfLastRetry Then
                        ' Last time of retry was expired.
                        ' Set retry count to 0.
                        dataRow(ALIAS_RetryCount) = 0
                        ' Set up the retry time out.
                        intnTimeOfLastRetry = intNow + Policy.AuthenticationFailedAttemptCountResetAfterSeconds
                    End If
                    ' Increment the count of retries.
                    dataRow(ALIAS_RetryCount) = dataRow(ALIAS_RetryCount) + 1
                    dataRow(ALIAS_TimeOfLastRetry) = intnTimeOfLastRetry
                    NeedUpdate = True
                    ' A future lockout time refuses the attempt regardless of count, and the last
                    ' access time is restored so the refused attempt does not advance it. A -1
                    ' permanent lock is not in the future, so on this failure path it is handled
                    ' by the count logic instead.
                    If intNow < dataRow(ALIAS_AccountLocked) Then
                        ' Shut the door, the account is locked until this time.
                        ' We don't worry about how many times the user retried; the user will have to wait.
                        AccessLog.LogFailure(AccessLogFailureCode.LockedAccount)
                        dataRow(ALIAS_TimeOfLastAccess) = row_account(ALIAS_TimeOfLastAccess)
                        AuthResults = (Security.Tokens.AuthenticationResults.AuthenticationResultFailed Or _
                                       Security.Tokens.AuthenticationResults.AuthenticationResultFailedLockedAccount)
                        UpdateEmplSec(Database, row_account, dataRow, AuthResults)
                        Return False
                    End If
                    ' Check if the count of retries is over the set limit.
                    If Policy.AuthenticationFailedAttemptMaximumCount > 0 Then
                        If dataRow(ALIAS_RetryCount) > Policy.AuthenticationFailedAttemptMaximumCount Then
                            ' Too many retries.
                            AccessLog.LogFailure(AccessLogFailureCode.RetryExceeded)
                            ' Too many retries; set the lockout.
                            ' Need to check if currently locked.
                            If dataRow(ALIAS_AccountLocked) = 0 Then
                                ' Currently not locked out; set lockout.
                                dataRow(ALIAS_AccountLocked) = intNow + Policy.AuthenticationFailedLockoutSeconds
                            End If
                            ' The lockout end is written only when the column is 0. An existing
                            ' non-zero value, whether a past time or -1, is kept as it is.
                            AuthResults = (Results Or _
                                           Security.Tokens.AuthenticationResults.AuthenticationResultFailed Or _
                                           Security.Tokens.AuthenticationResults.AuthenticationResultFailedLockedAccount)
                        Else
                            ' Within the limit.
                            AuthResults = (Results Or _
                                           Security.Tokens.AuthenticationResults.AuthenticationResultFailed)
                        End If
                    Else
                        ' No limit.
                        AuthResults = (Results Or _
                                       Security.Tokens.AuthenticationResults.AuthenticationResultFailed)
                    End If
                    ' On an ordinary failed attempt the access time advances to now, unlike the
                    ' locked-account returns.
                    dataRow(ALIAS_TimeOfLastAccess) = intNow
                    UpdateEmplSec(Database, row_account, dataRow, AuthResults)
                    Return False
                End If
                ' Reached when at least one method succeeded. If only Windows or LDAP accepted the
                ' password, the failure is logged as BadPassword and the stored hash is replaced
                ' by the hash of the supplied password, so the local password follows the external
                ' one. If the local hash matched, NTAccountAuthenticated is set so the final write
                ' below still runs.
                If PasswordVerified = False Then
                    AccessLog.LogFailure(AccessLogFailureCode.BadPassword)
                    dataRow(ALIAS_Password) = hashedPWD
                    NeedUpdate = True
                Else
                    NTAccountAuthenticated = True
                End If
                ' Check idle account.
                If Policy.AccountIdleTimeSeconds > 0 _
                   AndAlso _
                   intNow >= (row_account(ALIAS_TimeOfLastAccess) + Policy.AccountIdleTimeSeconds) Then
                    ' Password expired because the account has been idle.
                    AccessLog.LogFailure(AccessLogFailureCode.DeadAccount)
                    ' Idle check, based on the stored access time from row_account. With a limit
                    ' of 30 days (2592000 s) and a last access at 1000000, a sign-in at 3592000 or
                    ' later marks the account dead and sets the lock to -1.
                    dataRow(ALIAS_AccountLocked) = -1   ' Suspend account. Requires administrator to enable account.
                    AuthResults = (Security.Tokens.AuthenticationResults.AuthenticationResultFailed Or _
                                   Security.Tokens.AuthenticationResults.AuthenticationResultFailedDeadAccount)
                    dataRow(ALIAS_TimeOfLastAccess) = row_account(ALIAS_TimeOfLastAccess)
                    UpdateEmplSec(Database, row_account, dataRow, AuthResults)
                    Return False
                End If
                ' Check if account is locked with a negative date/time.
                ' A negative lockout value is a permanent lockout until administrator intervention.
                If dataRow(ALIAS_AccountLocked) < 0 Then
                    ' Account locked with negative time.
                    AccessLog.LogFailure(AccessLogFailureCode.LockedAccount)
                    ' Password did match, however,
                    ' Account is locked. This account **MUST** be enabled by the administrator.
                    AuthResults = (Security.Tokens.AuthenticationResults.AuthenticationResultFailed Or _
                                   Security.Tokens.AuthenticationResults.AuthenticationResultFailedLockedAccount)
                    ' Permanent lock, checked only after the password matched. Here the access
                    ' time is set to now, whereas the timed lock below restores the previous one.
                    dataRow(ALIAS_TimeOfLastAccess) = intNow
                    UpdateEmplSec(Database, row_account, dataRow, AuthResults)
                    Return False
                ElseIf intNow < dataRow(ALIAS_AccountLocked) Then
                    ' Account locked with time.
                    AccessLog.LogFailure(AccessLogFailureCode.LockedAccount)
                    ' Timed lock still in force, e.g. a lock value of 5000 with now at 4000.
                    AuthResults = (Security.Tokens.AuthenticationResults.AuthenticationResultFailed Or _
                                   Security.Tokens.AuthenticationResults.AuthenticationResultFailedLockedAccount)
                    dataRow(ALIAS_TimeOfLastAccess) = row_account(ALIAS_TimeOfLastAccess)
                    UpdateEmplSec(Database, row_account, dataRow, AuthResults)
                    Return False
                End If
                ' Account is ok.
                '
                If Not ChangingPassword _
                   AndAlso Policy.PasswordAgeMaximumSeconds > 0 Then
                    ' Expiry applies only at sign-in and only with a maximum age. With 90 days
                    ' (7776000 s) and a last change at 1000000, the password expires at 8776000:
                    ' at 8776001 the time to go is -1 and expiry is reported, while at exactly
                    ' 8776000 it is 0 and still accepted. The method then writes the row and
                    ' returns True with the identity row, so the caller can go on to a password
                    ' change. Retry and lock fields are not cleared on this path.
                    Dim intPasswordLastChanged As Integer
                    Dim intPasswordExpirationTime As Integer
                    Dim intPasswordTimeToGo As Integer
                    intPasswordLastChanged = CInt(dataRow(ALIAS_PasswordLastChangedOn))
                    intPasswordExpirationTime = intPasswordLastChanged + Policy.PasswordAgeMaximumSeconds
                    intPasswordTimeToGo = intPasswordExpirationTime - intNow
                    '
                    If intPasswordTimeToGo < 0 Then
                        ' Password expired.
                        AccessLog.LogFailure(AccessLogFailureCode.LockedAccount)
                        AuthResults = Security.Tokens.AuthenticationResults.AuthenticationResultFailedPasswordExpired
                        ' Trigger a changed password.
                        AuthResults = (AuthResults Or Security.Tokens.AuthenticationResults.AuthenticationResultFailed)
                        dataRow(ALIAS_TimeOfLastAccess) = intNow
                        UpdateEmplSec(Database, row_account, dataRow, AuthResults)
                        ' Copy the output row to the parameter.
                        UserIdentityRow = dataRow
                        '
                        Return True

                    End If
                End If
                ' Account is ok and not expired. Clear out the recording fields.
                dataRow(ALIAS_TimeOfLastAccess) = intNow
                ' Success resets the retry state and any timed lock; NeedUpdate makes the final
                ' write below persist this.
                dataRow(ALIAS_RetryCount) = 0
                dataRow(ALIAS_TimeOfLastRetry) = 0
                dataRow(ALIAS_AccountLocked) = 0
                NeedUpdate = True
                ' At this point, the account identity password and datarow are ok.
                '
                If Not ChangingPassword Then
                    ' Regular password test
                    Dim intAdvancedNotify As Integer

                    ' Advance warning. With expiry at 8776000 and 14 days' notice (1209600 s),
                    ' warnings begin at 7566400. At 8000000 that point has passed and 776000
                    ' seconds remain, giving CInt(12933.3) = 12933 minutes, CInt(215.55) = 216
                    ' hours and CInt(9.0) = 9 days, stored as AdvanceNotifyOfPasswordChangeDays.
                    ' Each CInt rounds to nearest, so the day count can round up.
                    If Policy.PasswordAgeMaximumSeconds > 0 Then
                        intAdvancedNotify = Policy.PasswordExpirationAdvancedNotificationSeconds
                        If intAdvancedNotify > 0 Then
                            ' Check if it is time to warn the user.
                            Dim intPasswordLastChanged As Integer
                            Dim intPasswordExpirationTime As Integer
                            Dim intBeginWarningTime As Integer
                            Dim intWarningTimeToGo As Integer
                            intPasswordLastChanged = CInt(dataRow(ALIAS_PasswordLastChangedOn))
                            intPasswordExpirationTime = intPasswordLastChanged + Policy.PasswordAgeMaximumSeconds

                            intBeginWarningTime = (intPasswordExpirationTime - intAdvancedNotify)
                            intWarningTimeToGo = (intBeginWarningTime - intNow)
                            If intWarningTimeToGo < 0 Then
                                ' The password is close to expiration.
                                Dim intnPasswordTimeToGo As Integer
                                Dim intDaysLeft As Integer
                                Dim intHrs As Integer
                                Dim intMin As Integer

                                intnPasswordTimeToGo = intPasswordExpirationTime - intNow
                                intMin = CInt(intnPasswordTimeToGo / 60)
                                intHrs = CInt(intMin / 60)
                                intDaysLeft = CInt(intHrs / 24)
                                Token.UserProperties.Add("AdvanceNotifyOfPasswordChangeDays", intDaysLeft)
                                AuthResults = (Security.Tokens.AuthenticationResults.AuthenticationResultSucceeded _
                                               Or Security.Tokens.AuthenticationResults.AuthenticationResultSucceededWarnPasswordExpired)
                            Else
                                ' Warning time not expired, it is ok.
                                AuthResults = Security.Tokens.AuthenticationResults.AuthenticationResultSucceeded
                            End If
                        End If
                    Else
                        ' No maximum age is set, so no warning applies.
                        AuthResults = Security.Tokens.AuthenticationResults.AuthenticationResultSucceeded
                    End If
                Else
                    ' Changing password.
                    AuthResults = Security.Tokens.AuthenticationResults.AuthenticationResultSucceeded
                End If
                ' The working row, with cleared counters, becomes the caller's identity row.
                UserIdentityRow = dataRow
            End If
            ' Final write on success. Results is seeded with AuthResults, so UpdateEmplSec can
            ' overwrite it with AuthenticationResultFailed if no row is updated, and the OR merges
            ' that into the returned flags. A failed write returns False, so sign-in fails even
            ' though the credentials were accepted.
            Try
                If NTAccountAuthenticated Then
                    If NeedUpdate Then
                        Results = AuthResults
                        dataRow(ALIAS_TimeOfLastAccess) = intNow
                        If UpdateEmplSec(Database, row_account, dataRow, Results) Then
                            ' A successful sign-in is logged only after the account row has been
                            ' written.
                            AccessLog.LogSuccess(AccessLogSuccessCode.SignIn)
                            AuthResults = (AuthResults Or Results)
                            Return True
                        Else
                            AuthResults = (AuthResults Or Results)
                            Return False
                        End If
                    End If
                End If
            Catch ex As Exception
                Throw
            End Try
            ' Reached when the stored sign-in name differs from the requested one.
            AuthResults = Security.Tokens.AuthenticationResults.AuthenticationResultFailed
            Return False
        Catch ex As Exception
            Throw
        Finally
            ' Disposes the working table on every exit, including exceptions.
            If table IsNot Nothing Then
                table.Dispose()
            End If
        End Try

    End Function

#Region "   Account record updates."

    ''' <summary>Update the account record.</summary>
    ''' <param name="oDatabase">IDatastoreDatabase database object</param>
    ''' <param name="oRow">DataRow containing the employee record</param>
    ''' <param name="oOutRow">DataRow containing the employee record</param>
    ''' <returns>True if successful otherwise False.</returns>
    Private Shared Function AccountUpdate(ByVal oDatabase As Data.DBSupport.IDatastoreDatabase, _
                                          ByVal oRow As DataRow, _
                                          ByVal oOutRow As DataRow, _
                                          ByVal intNow As Integer, _
                                          ByRef eResults As Security.Tokens.AuthenticationResults) As Boolean
        Return False
    End Function

#End Region

#Region "   Support methods - database setup"

    ''' <summary>
    ''' Builds the sign-in query from every account column plus the employee name, the role name and
    ''' admin fields, and the department, site, division and company names and ids. The tables are
    ''' joined in a chain: account to employee and role, employee to department, department to site,
    ''' site to division, and division to company. The query is filtered on the sign-in name. The
    ''' aliases are the column names AuthenticateUser reads, so a field added there must be added
    ''' here too.
    ''' </summary>
    Private Shared Function InitAccountDatastore(ByVal SignInName As String) As SQLDatastore
        Dim s As New SQLDatastore

            'Account Table Info ------------------------------------------------
            s.Tables.Add(TBL_Account)
            s.Fields.Add(FLD_Employee, DBDataTypes.SQL_INTEGER, 0, ALIAS_EmployeeID, TBL_Account)
            s.Fields.Add(FLD_Role, DBDataTypes.SQL_INTEGER, 0, ALIAS_RoleID, TBL_Account)
            s.Fields.Add(FLD_Created, DBDataTypes.SQL_INTEGER, 0, ALIAS_AccountCreatedOn, TBL_Account)
            s.Fields.Add(FLD_Edited, DBDataTypes.SQL_INTEGER, 0, ALIAS_AccountEditedOn, TBL_Account)
            s.Fields.Add(FLD_ReasonForChange, DBDataTypes.SQL_INTEGER, 0, ALIAS_ReasonForChange, TBL_Account)
            s.Fields.Add(FLD_User, DBDataTypes.SQL_INTEGER, 0, ALIAS_AccountLastEditedBy, TBL_Account)
            s.Fields.Add(FLD_SignInName, DBDataTypes.SQL_CHAR, 0, ALIAS_SignInName, TBL_Account)
            s.Fields.Add(FLD_Password, DBDataTypes.SQL_CHAR, 0, ALIAS_Password, TBL_Account)
            s.Fields.Add(FLD_ChangeTime, DBDataTypes.SQL_INTEGER, 0, ALIAS_PasswordLastChangedOn, TBL_Account)
            s.Fields.Add(FLD_AccessTime, DBDataTypes.SQL_INTEGER, 0, ALIAS_TimeOfLastAccess, TBL_Account)
            s.Fields.Add(FLD_RetryCount, DBDataTypes.SQL_INTEGER, 0, ALIAS_RetryCount, TBL_Account)
            s.Fields.Add(FLD_RetryTime, DBDataTypes.SQL_INTEGER, 0, ALIAS_TimeOfLastRetry, TBL_Account)
            s.Fields.Add(FLD_Locked, DBDataTypes.SQL_INTEGER, 0, ALIAS_AccountLocked, TBL_Account)
            s.Fields.Add(FLD_Disabled, DBDataTypes.SQL_INTEGER, 0, ALIAS_Disabled, TBL_Account)

            'Employee Table Info ------------------------------------------------
            s.Tables.Add(TBL_Employee)
            s.Fields.Add(FLD_Name, DBDataTypes.SQL_CHAR, 0, ALIAS_EmployeeName, TBL_Employee)
            ' The employee id from this table gets its own alias so it does not clash with
            ' ALIAS_EmployeeID from the account table.
            s.Fields.Add(FLD_Employee, DBDataTypes.SQL_INTEGER, 0, ALIAS_EmplID, TBL_Employee)
            s.Fields.Add(FLD_Department, DBDataTypes.SQL_INTEGER, 0, ALIAS_DepartmentID, TBL_Employee)

            'Role Table Info ------------------------------------------------------
            s.Tables.Add(TBL_Role)
            ' The role and department key columns likewise use ALIAS_SecuID and ALIAS_Dept,
            ' distinct from the account and employee aliases.
            s.Fields.Add(FLD_Role, DBDataTypes.SQL_INTEGER, 0, ALIAS_SecuID, TBL_Role)
            s.Fields.Add(FLD_Name, DBDataTypes.SQL_CHAR, 0, ALIAS_RoleName, TBL_Role)
            s.Fields.Add(FLD_Admin, DBDataTypes.SQL_INTEGER, 0, ALIAS_Administrator, TBL_Role)
            s.Fields.Add(FLD_ACCESS_LEVEL, DBDataTypes.SQL_INTEGER, 0, ALIAS_AdminLevel, TBL_Role)

            s.Tables.Add(TBL_Department)
            s.Fields.Add(FLD_Department, DBDataTypes.SQL_INTEGER, 0, ALIAS_Dept, TBL_Department)
            s.Fields.Add(FLD_Name, DBDataTypes.SQL_CHAR, 0, ALIAS_Department, TBL_Department)

            s.Tables.Add(TBL_Site)
            s.Fields.Add(FLD_Site, DBDataTypes.SQL_INTEGER, 0, ALIAS_SiteID, TBL_Site)
            s.Fields.Add(FLD_Name, DBDataTypes.SQL_CHAR, 0, ALIAS_Site, TBL_Site)

            s.Tables.Add(TBL_Division)
            s.Fields.Add(FLD_Division, DBDataTypes.SQL_INTEGER, 0, ALIAS_DivisionID, TBL_Division)
            s.Fields.Add(FLD_Name, DBDataTypes.SQL_CHAR, 0, ALIAS_Division, TBL_Division)

            s.Tables.Add(TBL_Company)
            s.Fields.Add(FLD_Company, DBDataTypes.SQL_INTEGER, 0, ALIAS_CompanyID, TBL_Company)
            s.Fields.Add(FLD_Name, DBDataTypes.SQL_CHAR, 0, ALIAS_Company, TBL_Company)
            '
            s.Conditions.AddJoin(TBL_Account _
                                 , FLD_Employee _
                                 , SQLDatastoreEnums.SQLDSOperators.SQL_DS_EQUAL _
                                 , TBL_Employee _
                                 , FLD_Employee, DBDataTypes.SQL_INTEGER)
            s.Conditions.AddJoin(TBL_Account _
                                 , FLD_Role _
                                 , SQLDatastoreEnums.SQLDSOperators.SQL_DS_EQUAL _
                                 , TBL_Role _
                                 , FLD_Role, DBDataTypes.SQL_INTEGER)
            s.Conditions.AddJoin(TBL_Employee _
                                 , FLD_Department _
                                 , SQLDatastoreEnums.SQLDSOperators.SQL_DS_EQUAL _
                                 , TBL_Department _
                                 , FLD_Department, DBDataTypes.SQL_INTEGER)
            s.Conditions.AddJoin(TBL_Department _
                                 , FLD_Site _
                                 , SQLDatastoreEnums.SQLDSOperators.SQL_DS_EQUAL _
                                 , TBL_Site _
                                 , FLD_Site, DBDataTypes.SQL_INTEGER)
            s.Conditions.AddJoin(TBL_Site _
                                 , FLD_Division _
                                 , SQLDatastoreEnums.SQLDSOperators.SQL_DS_EQUAL _
                                 , TBL_Division _
                                 , FLD_Division, DBDataTypes.SQL_INTEGER)
            s.Conditions.AddJoin(TBL_Division _
                                , FLD_Company _
                                , SQLDatastoreEnums.SQLDSOperators.SQL_DS_EQUAL _
                                , TBL_Company _
                                , FLD_Company, DBDataTypes.SQL_INTEGER)

            'Parameterize criteria
            s.Conditions.AddEqual(Of String)(FLD_SignInName, DBDataTypes.SQL_CHAR, SignInName, TBL_Account)

            Return s
    End Function

    ''' <summary>
    ''' Builds a query for the account columns alone, with no joins, filtered on the sign-in name.
    ''' Its field aliases match those in InitAccountDatastore.
    ''' </summary>
    Private Shared Function InitAccountChangeDatastore(ByVal SignInName As String) As SQLDatastore
        Dim s As New SQLDatastore

            'Account Table Info ------------------------------------------------
            s.Tables.Add(TBL_Account)
            s.Fields.Add(FLD_Employee, DBDataTypes.SQL_INTEGER, 0, ALIAS_EmployeeID, TBL_Account)
            s.Fields.Add(FLD_Role, DBDataTypes.SQL_INTEGER, 0, ALIAS_RoleID, TBL_Account)
            s.Fields.Add(FLD_Created, DBDataTypes.SQL_INTEGER, 0, ALIAS_AccountCreatedOn, TBL_Account)
            s.Fields.Add(FLD_Edited, DBDataTypes.SQL_INTEGER, 0, ALIAS_AccountEditedOn, TBL_Account)
            s.Fields.Add(FLD_ReasonForChange, DBDataTypes.SQL_INTEGER, 0, ALIAS_ReasonForChange, TBL_Account)
            s.Fields.Add(FLD_User, DBDataTypes.SQL_INTEGER, 0, ALIAS_AccountLastEditedBy, TBL_Account)
            s.Fields.Add(FLD_SignInName, DBDataTypes.SQL_CHAR, 0, ALIAS_SignInName, TBL_Account)
            s.Fields.Add(FLD_Password, DBDataTypes.SQL_CHAR, 0, ALIAS_Password, TBL_Account)
            s.Fields.Add(FLD_ChangeTime, DBDataTypes.SQL_INTEGER, 0, ALIAS_PasswordLastChangedOn, TBL_Account)
            s.Fields.Add(FLD_AccessTime, DBDataTypes.SQL_INTEGER, 0, ALIAS_TimeOfLastAccess, TBL_Account)
            s.Fields.Add(FLD_RetryCount, DBDataTypes.SQL_INTEGER, 0, ALIAS_RetryCount, TBL_Account)
            s.Fields.Add(FLD_RetryTime, DBDataTypes.SQL_INTEGER, 0, ALIAS_TimeOfLastRetry, TBL_Account)
            s.Fields.Add(FLD_Locked, DBDataTypes.SQL_INTEGER, 0, ALIAS_AccountLocked, TBL_Account)
            s.Fields.Add(FLD_Disabled, DBDataTypes.SQL_INTEGER, 0, ALIAS_Disabled, TBL_Account)

            'Parameterize criteria
            s.Conditions.AddEqual(Of String)(FLD_SignInName, DBDataTypes.SQL_CHAR, SignInName, TBL_Account)

            Return s
    End Function

    ''' <summary>
    ''' Reads the policy rows from DB_INF and converts their day and minute values to seconds. It
    ''' returns False only when the query fails; zero matching rows leave every default in place, so
    ''' nothing is enforced and the buffer stays at 14 and 16 days. If a type appears twice, numeric
    ''' fields take the value of the last row read, while a boolean switch, once set True, is never
    ''' reset.
    ''' </summary>
    Private Shared Function GetPolicySettings(ByVal Database As Data.DBSupport.IDatastoreDatabase, _
                                              ByRef PolicySettings As PolicyForAuthentication) As Boolean
        ' Needs to grab the policy information for security.
        ' If the setting is not defined then it is 0.
        ' Create our output datastore object.
        PolicySettings = New PolicyForAuthentication
        '
        Dim eAllowsNTLMAndLDAP As Data.DBSupport.SQLDatastoreEnums.SQLConditionLogic
        Dim SECONDS_IN_DAY As Integer = 86400
        '
        Dim ds_account As New SQLDatastore
        ds_account.Tables.Add(TBL_DBInfo)
        ds_account.Fields.Add(FLD_Type, DBDataTypes.SQL_INTEGER, 0, FLD_Type, TBL_DBInfo)
        ds_account.Fields.Add(FLD_Var1, DBDataTypes.SQL_INTEGER, 0, FLD_Var1, TBL_DBInfo)
        ds_account.Fields.Add(FLD_Var2, DBDataTypes.SQL_INTEGER, 0, FLD_Var2, TBL_DBInfo)
        ds_account.Fields.Add(FLD_Var3, DBDataTypes.SQL_INTEGER, 0, FLD_Var3, TBL_DBInfo)
        ds_account.Fields.Add(FLD_Var4, DBDataTypes.SQL_INTEGER, 0, FLD_Var4, TBL_DBInfo)
        ' Or logic is passed with every condition, so the six type tests combine as alternatives.
        eAllowsNTLMAndLDAP = SQLDatastoreEnums.SQLConditionLogic.[Or]

        ds_account.Conditions.AddEqual(Of Integer)(FLD_Type, DBDataTypes.SQL_INTEGER, 10001, TBL_DBInfo, eAllowsNTLMAndLDAP)    ' Password policy.
        ds_account.Conditions.AddEqual(Of Integer)(FLD_Type, DBDataTypes.SQL_INTEGER, 10002, TBL_DBInfo, eAllowsNTLMAndLDAP)    ' Password change policy.
        ds_account.Conditions.AddEqual(Of Integer)(FLD_Type, DBDataTypes.SQL_INTEGER, 10003, TBL_DBInfo, eAllowsNTLMAndLDAP)    ' Lockout policy.
        ds_account.Conditions.AddEqual(Of Integer)(FLD_Type, DBDataTypes.SQL_INTEGER, 10004, TBL_DBInfo, eAllowsNTLMAndLDAP)    ' Notification policy.
        ds_account.Conditions.AddEqual(Of Integer)(FLD_Type, DBDataTypes.SQL_INTEGER, 10006, TBL_DBInfo, eAllowsNTLMAndLDAP)    ' Database feature policy.
        ds_account.Conditions.AddEqual(Of Integer)(FLD_Type, DBDataTypes.SQL_INTEGER, 10008, TBL_DBInfo, eAllowsNTLMAndLDAP)    ' Performance buffer period.
        If Database.Find(ds_account) < 0 Then
            Return False
        End If

        Dim dtbl As DataTable = ds_account.Records
        Dim dbType As Integer
        Dim row As DataRow
        For Each row In dtbl.Rows
            dbType = CInt(row(FLD_Type))
            If dbType = 10001 Then
                PolicySettings.PasswordLengthMinumum = CInt(row(FLD_Var1))                      ' Length.
                ' Days become seconds, so 90 days gives 7776000. Values above 24855 days fall
                ' outside Integer range and the conversion throws OverflowException.
                PolicySettings.PasswordAgeMinimumSeconds = CInt(row(FLD_Var2) * SECONDS_IN_DAY) ' Minimum age.
                PolicySettings.PasswordAgeMaximumSeconds = CInt(row(FLD_Var3) * SECONDS_IN_DAY) ' Maximum age.
                PolicySettings.PasswordExpirationAdvancedNotificationSeconds = CInt(row(FLD_Var4) * SECONDS_IN_DAY) ' Warning to change.
            ElseIf dbType = 10002 Then
                PolicySettings.PasswordProhibitRecyclingOfPasswordSeconds = CInt(row(FLD_Var1) * SECONDS_IN_DAY)  ' No recycling.
                Dim intAlphaAndNumeric As Integer
                intAlphaAndNumeric = CInt(row(FLD_Var2))
                ' Only the exact value 1 enables the rule; any other value leaves it off.
                If (intAlphaAndNumeric = 1) Then
                    PolicySettings.PasswordRequiresAlphaAndNumeric = True
                End If
                Dim intAllows As Integer
                intAllows = CInt(row(FLD_Var4))
                ' F_VAR4 is a bit set: &H2 allows the Windows machine check and &H4 allows LDAP. A
                ' value of 6 enables both and 2 enables only the machine check.
                If (intAllows And &H2) = &H2 Then
                    PolicySettings.AuthenticationAllowNTLM = True
                End If
                '
                If (intAllows And &H4) = &H4 Then
                    PolicySettings.AuthenticationAllowLDAP = True
                End If
            ElseIf dbType = 10003 Then
                PolicySettings.AccountIdleTimeSeconds = CInt(row(FLD_Var1) * SECONDS_IN_DAY)    ' Seconds of inactivity triggers account lockout.
                PolicySettings.AuthenticationFailedAttemptMaximumCount = CInt(row(FLD_Var2))    ' Number of password mismatches.
                ' Minutes become seconds: a 30-minute reset window becomes 1800, and a 15-minute
                ' lockout in the next line becomes 900.
                PolicySettings.AuthenticationFailedAttemptCountResetAfterSeconds = CInt(row(FLD_Var3) * 60) ' Minutes to reset failed password attempts.
                PolicySettings.AuthenticationFailedLockoutSeconds = CInt(row(FLD_Var4) * 60)    ' Lockout time in minutes after too many failed password attempts.
            ElseIf dbType = 10004 Then
                ' Logging switches are turned on only by an exact 1.
                If row(FLD_Var1) = 1 Then PolicySettings.LogSuccessEnabled = True         ' 1 indicates logging is enabled for successful signin.
                If row(FLD_Var2) = 1 Then PolicySettings.LogFailureEnabled = True         ' 1 indicates logging is enabled for bad password.
            ElseIf dbType = 10006 Then
                If row(FLD_Var1) = 1 Then PolicySettings.EnableDatabaseAuditing = True    ' The database tracks changes to records.
                If row(FLD_Var2) = 1 Then PolicySettings.EnableRFCTracking = True         ' Track reasons for change.
            ElseIf dbType = 10008 Then
                ' Buffer values are copied as stored, without unit conversion.
                PolicySettings.PerformanceBufferMinimumDays = CInt(row(FLD_Var1))
                PolicySettings.PerformanceBufferMaximumDays = CInt(row(FLD_Var2))
                PolicySettings.PerformanceBufferLastSGRPTime = CInt(row(FLD_Var3))
                PolicySettings.PerformanceBufferUseSubgroupTime = (row(FLD_Var1) > 0)
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Whole seconds since the Unix epoch in UTC, the scale used by the time columns this class
    ''' reads and writes. CInt rounds the fractional seconds to nearest, so the value can be one
    ''' second ahead of the truncated time. The conversion throws OverflowException once the count
    ''' exceeds 2147483647.
    ''' </summary>
    Private Shared Function GetDateIntegerNow() As Integer
        Dim epoch As New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
        Dim dteNow As DateTime = Date.UtcNow
        Return CInt((dteNow - epoch).TotalSeconds)
    End Function

    ''' <summary>
    ''' Produces the stored password form: MD5 over the ASCII bytes, written as two uppercase hex
    ''' digits per byte. Both the account table and the password history hold values from this
    ''' function, so every comparison must go through it.
    ''' </summary>
    Private Shared Function HashPassword(ByVal Password As String) As String
        Dim bytPWD() As Byte = Encoding.ASCII.GetBytes(Password)
        Dim md5codec As MD5CryptoServiceProvider = Nothing
        Try
            md5codec = New MD5CryptoServiceProvider
            Dim hashedArray() As Byte = md5codec.ComputeHash(bytPWD)
            Dim hexCodedPWD As String = String.Empty
            For Each hashbyte As Byte In hashedArray
                ' A 16-byte digest gives 32 hex characters here.
                hexCodedPWD &= hashbyte.ToString("X2")
            Next
            ' Drops the final character, leaving 31. Stored hashes have this form, so removing or
            ' changing this step would stop every existing password from matching.
            hexCodedPWD = hexCodedPWD.Substring(0, hexCodedPWD.Length - 1)
            hexCodedPWD = hexCodedPWD.ToUpper()
            Return hexCodedPWD

        Catch ex As Exception
            Throw
        Finally
            ' Clear releases the provider's resources on both normal and exceptional exit.
            If md5codec IsNot Nothing Then md5codec.Clear()
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Writes the working values back to the account row identified by employee id and role id. A
    ''' fresh row is added to the datastore's result table and AcceptChanges marks it Unchanged, so
    ''' the assignments below leave it Modified, rather than Added, when Database.Update runs.
    ''' Created and edited times come from the original query row; everything else comes from the
    ''' working row.
    ''' </summary>
    Private Shared Function UpdateEmplSec(ByVal Database As Data.DBSupport.IDatastoreDatabase, _
                                          ByVal AccountRow As DataRow, _
                                          ByVal EmplSecRow As DataRow, ByRef AuthResults As Security.Tokens.AuthenticationResults) As Boolean
    Dim intEmployee As Integer
    Dim intRole As Integer
    Dim Record As DataRow
    Dim ds_account As New SQLDatastore
        ds_account.Tables.Add(TBL_Account)
        ' Aliases here equal the bare column names, unlike the sign-in query, so the record below
        ' is addressed with the FLD_ constants.
        ds_account.Fields.Add(FLD_Employee, DBDataTypes.SQL_INTEGER, 0, FLD_Employee, TBL_Account)
        ds_account.Fields.Add(FLD_Created, DBDataTypes.SQL_INTEGER, 0, FLD_Created, TBL_Account)
        ds_account.Fields.Add(FLD_Edited, DBDataTypes.SQL_INTEGER, 0, FLD_Edited, TBL_Account)
        ds_account.Fields.Add(FLD_SignInName, DBDataTypes.SQL_CHAR, 0, FLD_SignInName, TBL_Account)
        ds_account.Fields.Add(FLD_Password, DBDataTypes.SQL_CHAR, 0, FLD_Password, TBL_Account)
        ds_account.Fields.Add(FLD_ChangeTime, DBDataTypes.SQL_INTEGER, 0, FLD_ChangeTime, TBL_Account)
        ds_account.Fields.Add(FLD_AccessTime, DBDataTypes.SQL_INTEGER, 0, FLD_AccessTime, TBL_Account)
        ds_account.Fields.Add(FLD_Role, DBDataTypes.SQL_INTEGER, 0, FLD_Role, TBL_Account)
        ds_account.Fields.Add(FLD_RetryCount, DBDataTypes.SQL_INTEGER, 0, FLD_RetryCount, TBL_Account)
        ds_account.Fields.Add(FLD_RetryTime, DBDataTypes.SQL_INTEGER, 0, FLD_RetryTime, TBL_Account)
        ds_account.Fields.Add(FLD_Locked, DBDataTypes.SQL_INTEGER, 0, FLD_Locked, TBL_Account)
        ds_account.Fields.Add(FLD_User, DBDataTypes.SQL_INTEGER, 0, FLD_User, TBL_Account)
        ds_account.Fields.Add(FLD_Disabled, DBDataTypes.SQL_INTEGER, 0, FLD_Disabled, TBL_Account)
        ds_account.Fields.Add(FLD_ReasonForChange, DBDataTypes.SQL_INTEGER, 0, FLD_ReasonForChange, TBL_Account)
        '
        intEmployee = CInt(EmplSecRow(ALIAS_EmployeeID))
        intRole = CInt(EmplSecRow(ALIAS_RoleID))
        ds_account.Conditions.AddEqual(Of Integer)(FLD_Employee, DBDataTypes.SQL_INTEGER, intEmployee, TBL_Account)
        ds_account.Conditions.AddEqual(Of Integer)(FLD_Role, DBDataTypes.SQL_INTEGER, intRole, TBL_Account)
        Dim tbl As DataTable = ds_account.Records
        Record = tbl.NewRow
        tbl.Rows.Add(Record)
        tbl.AcceptChanges()
        '
        Record(FLD_Employee) = intEmployee
        Record(FLD_Created) = AccountRow(ALIAS_AccountCreatedOn)
        Record(FLD_Edited) = AccountRow(ALIAS_AccountEditedOn)
        Record(FLD_SignInName) = EmplSecRow(ALIAS_SignInName)
        Record(FLD_Password) = EmplSecRow(ALIAS_Password)
        Record(FLD_ChangeTime) = EmplSecRow(ALIAS_PasswordLastChangedOn)
        Record(FLD_AccessTime) = EmplSecRow(ALIAS_TimeOfLastAccess)
        Record(FLD_Role) = intRole
        Record(FLD_RetryCount) = EmplSecRow(ALIAS_RetryCount)
        Record(FLD_RetryTime) = EmplSecRow(ALIAS_TimeOfLastRetry)
        Record(FLD_Locked) = EmplSecRow(ALIAS_AccountLocked)
        ' The employee id is recorded as the last editor, and the reason-for-change reference is
        ' set to 0.
        Record(FLD_User) = EmplSecRow(ALIAS_EmployeeID)
        Record(FLD_Disabled) = EmplSecRow(ALIAS_Disabled)
        Record(FLD_ReasonForChange) = 0
        ' Zero or negative means no row was written. The failure is logged as ConnectionFailed,
        ' and AuthResults is replaced with AuthenticationResultFailed rather than ORed.
        If Database.Update(ds_account) <= 0 Then            ' No row was updated.
            AccessLog.LogFailure(AccessLogFailureCode.ConnectionFailed)
            AuthResults = Security.Tokens.AuthenticationResults.AuthenticationResultFailed
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Rebuilds the token's permissions from the role. The role row supplies the admin flag, access
    ''' level and four product masks. An administrator gets the full list for every product (mask 0)
    ''' and every table resource; other roles get what their masks and SECU_XTR rows allow. The
    ''' database object must be a Data.Database or the CType conversion throws InvalidCastException.
    ''' A missing role row throws InvalidOperationException, while a role with no SECU_XTR rows
    ''' simply gets no table permissions.
    ''' </summary>
    Private Shared Sub FillPermissions(ByVal IDatabase As Data.DBSupport.IDatastoreDatabase, _
                                       ByRef userToken As Security.Tokens.UserToken, _
                                       ByVal ConnectionStringName As String, _
                                       ByVal RoleID As Integer)
    ' The permission collection read from the token is cleared and then filled by the helpers
    ' below.
    Dim UserPermissions As Security.Tokens.Permissions = userToken.Permissions
    Dim tasUserTableSec As DataTable = Nothing
        '
        UserPermissions.Clear()
        '
        Dim Database As Data.Database = CType(IDatabase, Data.Database)
        Dim AccessLevel As Integer = 0
        Dim IsAdmin As Boolean = False
        Dim SysSecurity As Integer
        Dim SpcSecurity As Integer
        Dim GtsSecurity As Integer
        Dim MsaSecurity As Integer
        ' The out arguments follow the callee's order, Spc then Msa then Gts, which differs from
        ' the order in which the helpers are called below.
        If GetUsersSystemAndProductSecurityValues(Database, _
                                                  RoleID, _
                                                  IsAdmin, _
                                                  AccessLevel, _
                                                  SysSecurity, _
                                                  SpcSecurity, _
                                                  MsaSecurity, _
                                                  GtsSecurity) Then
            userToken.IsAdmin = IsAdmin
            userToken.AccessLevel = CType(AccessLevel, Security.Tokens.AccessLevelType)
            ' 0 is the value every SetPermissions helper treats as full access.
            If IsAdmin Then
                ' Admin.
                SetPermissionsSystem(0, UserPermissions)
                SetPermissionsSpc(0, UserPermissions)
                SetPermissionsGts(0, UserPermissions)
                SetPermissionsMsa(0, UserPermissions)
            Else
                ' Not an admin.
                SetPermissionsSystem(SysSecurity, UserPermissions)
                SetPermissionsSpc(SpcSecurity, UserPermissions)
                SetPermissionsGts(GtsSecurity, UserPermissions)
                SetPermissionsMsa(MsaSecurity, UserPermissions)
            End If
        Else
            ' Unable to obtain the security values for the principal.
            Throw New InvalidOperationException("Unnable to obtain principal security values")
        End If
        userToken.Protect()
        '
        If IsAdmin Then
            ' Administrator; set the permissions for all tables.
            SetPermissionsForTables(UserPermissions)
        ElseIf GetUsersDBTableSecurityValues(Database, _
                                             RoleID, _
                                             tasUserTableSec) Then
            ' Non-admin roles get per-table rights from their SECU_XTR rows; the DataTable is
            ' disposed once the rights are added.
            SetPermissionsForTables(tasUserTableSec, UserPermissions)
            If tasUserTableSec IsNot Nothing Then
                tasUserTableSec.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the role's row from SECU_INF. Find results of zero or below return False, covering
    ''' both errors and an unknown role. IsAdmin is only ever set to True here, so it keeps the
    ''' caller's initial value unless F_ADMN is 1. The access level and the four masks are returned
    ''' as stored.
    ''' </summary>
    Private Shared Function GetUsersSystemAndProductSecurityValues(ByVal Database As Data.DBSupport.IDatastoreDatabase, _
                                                                   ByVal RoleID As Integer, _
                                                                   ByRef IsAdmin As Boolean, _
                                                                   ByRef AccessLevel As Integer, _
                                                                   ByRef SysSecurity As Integer, _
                                                                   ByRef SpcSecurity As Integer, _
                                                                   ByRef MsaSecurity As Integer, _
                                                                   ByRef GtsSecurity As Integer) As Boolean

        Dim dsdb As Data.DBSupport.SQLDatastore = New Data.DBSupport.SQLDatastore
        dsdb.Tables.Add(TBL_Role)
        dsdb.Fields.Add(FLD_Role, DBDataTypes.SQL_INTEGER, 0, FLD_Role, TBL_Role)
        dsdb.Fields.Add(FLD_Admin, DBDataTypes.SQL_INTEGER, 0, FLD_Admin, TBL_Role)
        dsdb.Fields.Add(FLD_ACCESS_LEVEL, DBDataTypes.SQL_INTEGER, 0, FLD_ACCESS_LEVEL, TBL_Role)
        dsdb.Fields.Add(FLD_System, DBDataTypes.SQL_INTEGER, 0, FLD_System, TBL_Role)
        dsdb.Fields.Add(FLD_Product_Spc, DBDataTypes.SQL_INTEGER, 0, FLD_Product_Spc, TBL_Role)
        dsdb.Fields.Add(FLD_Product_Gts, DBDataTypes.SQL_INTEGER, 0, FLD_Product_Gts, TBL_Role)
        dsdb.Fields.Add(FLD_Product_Msa, DBDataTypes.SQL_INTEGER, 0, FLD_Product_Msa, TBL_Role)
        dsdb.Conditions.AddEqual(Of Integer)(FLD_Role, DBDataTypes.SQL_INTEGER, RoleID, TBL_Role)
        If Database.Find(dsdb) <= 0 Then
            Return False
        End If
        Dim pTable As DataTable = dsdb.Records
        Dim pRow As DataRow = pTable.Rows(0)
        If pRow(FLD_Admin) = 1 Then
            IsAdmin = True
        End If
        AccessLevel = CInt(pRow(FLD_ACCESS_LEVEL))
        SysSecurity = CInt(pRow(FLD_System))
        SpcSecurity = CInt(pRow(FLD_Product_Spc))
        GtsSecurity = CInt(pRow(FLD_Product_Gts))
        MsaSecurity = CInt(pRow(FLD_Product_Msa))
        Return True
    End Function

    ''' <summary>
    ''' Returns the SECU_XTR rows for the role. When there are none or the query fails it returns
    ''' False, and TablePermissions is left unchanged.
    ''' </summary>
    Private Shared Function GetUsersDBTableSecurityValues(ByVal Database As Data.DBSupport.IDatastoreDatabase, _
                                                          ByVal RoleID As Integer, _
                                                          ByRef TablePermissions As DataTable) As Boolean

        Dim dsdb As New SQLDatastore
        dsdb.Tables.Add(TBL_RoleExtra)
        dsdb.Fields.Add(FLD_Role, DBDataTypes.SQL_INTEGER, 0, FLD_Role, TBL_RoleExtra)
        dsdb.Fields.Add(FLD_Var1, DBDataTypes.SQL_INTEGER, 0, FLD_Var1, TBL_RoleExtra)
        dsdb.Fields.Add(FLD_Var2, DBDataTypes.SQL_INTEGER, 0, FLD_Var2, TBL_RoleExtra)
        dsdb.Fields.Add(FLD_Var3, DBDataTypes.SQL_INTEGER, 0, FLD_Var3, TBL_RoleExtra)
        dsdb.Fields.Add(FLD_Var4, DBDataTypes.SQL_INTEGER, 0, FLD_Var4, TBL_RoleExtra)
        dsdb.Conditions.AddEqual(Of Integer)(FLD_Role, DBDataTypes.SQL_INTEGER, RoleID, TBL_RoleExtra)
        If Database.Find(dsdb) <= 0 Then
            Return False
        End If
        TablePermissions = dsdb.Records
        Return True
    End Function

    ''' <summary>
    ''' Turns the F_SYS mask into system permissions. 0, 1 and -1 each grant the whole list. Any
    ''' other value grants nothing unless bit &amp;H1 is set, and then each further bit adds one
    ''' right, matching PermissionsForSystem. So &amp;H81 gives sign-on and Employees/Add, &amp;H80
    ''' alone gives nothing, and &amp;H7FF gives the same eleven rights as the full list.
    ''' </summary>
    Private Shared Sub SetPermissionsSystem(ByVal intSys As Integer, ByRef Perms As Security.Tokens.Permissions)
    Dim Product As Security.Tokens.Products = Security.Tokens.Products.ProductSystem
        If intSys = 0 _
        Or (intSys = 1 _
        OrElse intSys = -1) Then
            ' All permissions.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesProduct, Security.Tokens.Rights.RightLogon))              ' Base right, sign on.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesDataSets, Security.Tokens.Rights.RightDelete))            ' Delete data sets.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesDatabase, Security.Tokens.Rights.RightInitialize))        ' Initialize database.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesSecurity, Security.Tokens.Rights.RightSecurity))          ' Employee security.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesEmployees, Security.Tokens.Rights.RightAdd))             ' Employees add.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesEmployees, Security.Tokens.Rights.RightDelete))          ' Employees delete.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesEmployees, Security.Tokens.Rights.RightAddEdit))         ' Employees edit.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesDatabaseKey, Security.Tokens.Rights.RightKey))           ' Database key.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesTables, Security.Tokens.Rights.RightAdd))                ' Tables add.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesTables, Security.Tokens.Rights.RightDelete))             ' Tables delete.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesTables, Security.Tokens.Rights.RightAddEdit))            ' Tables edit.
        Else
            If (intSys And &H1) = &H1 Then
                ' Base right, sign on.
                Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesProduct, Security.Tokens.Rights.RightLogon))
                If (intSys And &H10) = &H10 Then
                    ' Delete data sets.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesDataSets, Security.Tokens.Rights.RightDelete))
                End If
                If (intSys And &H20) = &H20 Then
                    ' Initialize database.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesDatabase, Security.Tokens.Rights.RightInitialize))
                End If
                If (intSys And &H400) = &H400 Then
                    ' Employee security.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesSecurity, Security.Tokens.Rights.RightSecurity))
                End If
                If (intSys And &H80) = &H80 Then
                    ' Employees add.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesEmployees, Security.Tokens.Rights.RightAdd))
                End If
                If (intSys And &H200) = &H200 Then
                    ' Employees delete.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesEmployees, Security.Tokens.Rights.RightDelete))
                End If
                If (intSys And &H100) = &H100 Then
                    ' Employees edit.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesEmployees, Security.Tokens.Rights.RightAddEdit))
                End If
                If (intSys And &H40) = &H40 Then
                    ' Database key.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesDatabaseKey, Security.Tokens.Rights.RightKey))
                End If
                If (intSys And &H2) = &H2 Then
                    ' Tables add.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesTables, Security.Tokens.Rights.RightAdd))
                End If
                If (intSys And &H8) = &H8 Then
                    ' Tables delete.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesTables, Security.Tokens.Rights.RightDelete))
                End If
                If (intSys And &H4) = &H4 Then
                    ' Tables edit.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesTables, Security.Tokens.Rights.RightAddEdit))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same scheme for the F_SPC mask: 0, 1 and -1 grant all 27 rights. Otherwise &amp;H1 is
    ''' required, and each set bit adds the right named beside it, using the PermissionsForSPC
    ''' values; &amp;H2001 gives sign-on plus control limits. Preferences is granted as the Logon
    ''' right on the Preferences resource.
    ''' </summary>
    Private Shared Sub SetPermissionsSpc(ByVal intSpc As Integer, ByRef Perms As Security.Tokens.Permissions)
    Dim Product As Security.Tokens.Products = Security.Tokens.Products.ProductSPC
        If intSpc = 0 _
        Or intSpc = 1 _
        OrElse intSpc = -1 Then
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesProduct, Security.Tokens.Rights.RightLogon))                  ' Base permission, sign on.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesRules, Security.Tokens.Rights.RightAddEdit))                  ' Rules.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesPreferences, Security.Tokens.Rights.RightLogon))              ' Preferences.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesAssignableCauses, Security.Tokens.Rights.RightAddEdit))       ' Assignable causes.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesCompany, Security.Tokens.Rights.RightAddEdit))                ' Company data.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesControlLimits, Security.Tokens.Rights.RightAddEdit))          ' Control limits.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesCorrectiveActions, Security.Tokens.Rights.RightAddEdit))      ' Corrective actions.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesProjects, Security.Tokens.Rights.RightAdd))                   ' Projects.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesDataFileOptions, Security.Tokens.Rights.RightAddEdit))        ' Data file options.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesDefects, Security.Tokens.Rights.RightAddEdit))                ' Defects.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesDescriptions, Security.Tokens.Rights.RightAddEdit))           ' Descriptions.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesEmployees, Security.Tokens.Rights.RightAddEdit))              ' Employees.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesParts, Security.Tokens.Rights.RightAddEdit))                  ' Parts.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesEvents, Security.Tokens.Rights.RightAssignableCause))         ' Event assignable cause.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesEvents, Security.Tokens.Rights.RightCorrectiveAction))        ' Event corrective action.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesEvents, Security.Tokens.Rights.RightAdd))                     ' Event add.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesEvents, Security.Tokens.Rights.RightDelete))                  ' Event delete.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesProcess, Security.Tokens.Rights.RightAddEdit))                ' Processes.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesEmailList, Security.Tokens.Rights.RightAddEdit))              ' Email lists.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesSpecifications, Security.Tokens.Rights.RightAddEdit))         ' Specifications.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesSubgroups, Security.Tokens.Rights.RightAdd))                  ' Subgroup add.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesSubgroups, Security.Tokens.Rights.RightDelete))               ' Subgroup delete.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesSubgroups, Security.Tokens.Rights.RightDisable))              ' Subgroup disable.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesSubgroups, Security.Tokens.Rights.RightAddEdit))              ' Subgroup edit.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesSubgroups, Security.Tokens.Rights.RightLock))                 ' Subgroup lock.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesSubgroups, Security.Tokens.Rights.RightUnlock))               ' Subgroup unlock.
            Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesTests, Security.Tokens.Rights.RightAddEdit))                  ' Tests.
        Else
            If (intSpc And &H1) = &H1 Then          ' Base permission, sign on.
                Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesProduct, Security.Tokens.Rights.RightLogon))
                If (intSpc And &H4000) = &H4000 Then            ' Rules.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesRules, Security.Tokens.Rights.RightAddEdit))
                End If
                If (intSpc And &H400) = &H400 Then              ' Preferences.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesPreferences, Security.Tokens.Rights.RightLogon))
                End If
                If (intSpc And &H800000) = &H800000 Then        ' Assignable causes.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesAssignableCauses, Security.Tokens.Rights.RightAddEdit))
                End If
                If (intSpc And &H20000) = &H20000 Then          ' Company data.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesCompany, Security.Tokens.Rights.RightAddEdit))
                End If
                If (intSpc And &H2000) = &H2000 Then            ' Control limits.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesControlLimits, Security.Tokens.Rights.RightAddEdit))
                End If
                If (intSpc And &H1000000) = &H1000000 Then      ' Corrective actions.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesCorrectiveActions, Security.Tokens.Rights.RightAddEdit))
                End If
                If (intSpc And &H200) = &H200 Then              ' Projects.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesProjects, Security.Tokens.Rights.RightAdd))
                End If
                If (intSpc And &H800) = &H800 Then              ' Data file options.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesDataFileOptions, Security.Tokens.Rights.RightAddEdit))
                End If
                If (intSpc And &H400000) = &H400000 Then        ' Defects.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesDefects, Security.Tokens.Rights.RightAddEdit))
                End If
                If (intSpc And &H200000) = &H200000 Then        ' Descriptions.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesDescriptions, Security.Tokens.Rights.RightAddEdit))
                End If
                If (intSpc And &H10000) = &H10000 Then          ' Employees.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesEmployees, Security.Tokens.Rights.RightAddEdit))
                End If
                If (intSpc And &H40000) = &H40000 Then          ' Parts.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesParts, Security.Tokens.Rights.RightAddEdit))
                End If
                If (intSpc And &H80) = &H80 Then                ' Event assignable cause.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesEvents, Security.Tokens.Rights.RightAssignableCause))
                End If
                If (intSpc And &H100) = &H100 Then              ' Event corrective action.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesEvents, Security.Tokens.Rights.RightCorrectiveAction))
                End If
                If (intSpc And &H20) = &H20 Then                ' Event add.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesEvents, Security.Tokens.Rights.RightAdd))
                End If
                If (intSpc And &H40) = &H40 Then                ' Event delete.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesEvents, Security.Tokens.Rights.RightDelete))
                End If
                If (intSpc And &H80000) = &H80000 Then          ' Processes.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesProcess, Security.Tokens.Rights.RightAddEdit))
                End If
                If (intSpc And &H8000) = &H8000 Then            ' Email lists.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesEmailList, Security.Tokens.Rights.RightAddEdit))
                End If
                If (intSpc And &H1000) = &H1000 Then            ' Specifications.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesSpecifications, Security.Tokens.Rights.RightAddEdit))
                End If
                If (intSpc And &H2) = &H2 Then                  ' Subgroup add.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesSubgroups, Security.Tokens.Rights.RightAdd))
                End If
                If (intSpc And &H10) = &H10 Then                ' Subgroup delete.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesSubgroups, Security.Tokens.Rights.RightDelete))
                End If
                If (intSpc And &H4) = &H4 Then                  ' Subgroup disable.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesSubgroups, Security.Tokens.Rights.RightDisable))
                End If
                If (intSpc And &H8) = &H8 Then                  ' Subgroup edit.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesSubgroups, Security.Tokens.Rights.RightAddEdit))
                End If
                If (intSpc And &H2000000) = &H2000000 Then      ' Subgroup lock.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesSubgroups, Security.Tokens.Rights.RightLock))
                End If
                If (intSpc And &H4000000) = &H4000000 Then      ' Subgroup unlock.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesSubgroups, Security.Tokens.Rights.RightUnlock))
                End If
                If (intSpc And &H100000) = &H100000 Then        ' Tests.
                    Perms.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesTests, Security.Tokens.Rights.RightAddEdit))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same scheme for F_GTS: 0, 1 and -1 grant all twelve rights, and otherwise &amp;H1 gates the
    ''' rest, so &amp;H9 gives sign-on plus gage add. Several bits map onto the Gages resource with
    ''' different rights (add, edit, calibration, modify ID).
    ''' </summary>
    Private Shared Sub SetPermissionsGts(ByVal intGts As Integer, ByRef Permissions As Security.Tokens.Permissions)
    Dim Product As Security.Tokens.Products = Security.Tokens.Products.ProductGTS
        If intGts = 0 _
        Or intGts = 1 _
        OrElse intGts = -1 Then
            Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesProduct, Security.Tokens.Rights.RightLogon))                 ' Base right, sign on.
            Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesPreferences, Security.Tokens.Rights.RightLogon))             ' Preferences.
            Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesCompany, Security.Tokens.Rights.RightAddEdit))               ' Company data.
            Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesEmployees, Security.Tokens.Rights.RightAddEdit))             ' Employees.
            Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesGageModels, Security.Tokens.Rights.RightAddEdit))            ' Gage models.
            Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesGageTypes, Security.Tokens.Rights.RightAddEdit))             ' Gage types.
            Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesGages, Security.Tokens.Rights.RightAdd))                     ' Gage add.
            Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesGages, Security.Tokens.Rights.RightAddEdit))                 ' Gage edit.
            Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesGageLocations, Security.Tokens.Rights.RightAddEdit))         ' Gage locations.
            Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesGages, Security.Tokens.Rights.RightCalibration))             ' Calibration.
            Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesGages, Security.Tokens.Rights.RightModifyID))                ' Gage ID.
            Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesCalibrationProcedures, Security.Tokens.Rights.RightAddEdit)) ' Calibration procedures.
        Else
            If (intGts And &H1) = &H1 Then                ' Base right, sign on.
                Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesProduct, Security.Tokens.Rights.RightLogon))
                If (intGts And &H800) = &H800 Then          ' Preferences.
                    Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesPreferences, Security.Tokens.Rights.RightLogon))
                End If
                If (intGts And &H200) = &H200 Then          ' Company data.
                    Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesCompany, Security.Tokens.Rights.RightAddEdit))
                End If
                If (intGts And &H100) = &H100 Then          ' Employees.
                    Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesEmployees, Security.Tokens.Rights.RightAddEdit))
                End If
                If (intGts And &H40) = &H40 Then            ' Gage models.
                    Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesGageModels, Security.Tokens.Rights.RightAddEdit))
                End If
                If (intGts And &H20) = &H20 Then            ' Gage types.
                    Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesGageTypes, Security.Tokens.Rights.RightAddEdit))
                End If
                If (intGts And &H8) = &H8 Then              ' Gage add.
                    Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesGages, Security.Tokens.Rights.RightAdd))
                End If
                If (intGts And &H10) = &H10 Then            ' Gage edit.
                    Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesGages, Security.Tokens.Rights.RightAddEdit))
                End If
                If (intGts And &H400) = &H400 Then          ' Gage locations.
                    Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesGageLocations, Security.Tokens.Rights.RightAddEdit))
                End If
                If (intGts And &H4) = &H4 Then              ' Calibration.
                    Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesGages, Security.Tokens.Rights.RightCalibration))
                End If
                If (intGts And &H2) = &H2 Then              ' Gage ID.
                    Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesGages, Security.Tokens.Rights.RightModifyID))
                End If
                If (intGts And &H80) = &H80 Then            ' Calibration procedures.
                    Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesCalibrationProcedures, Security.Tokens.Rights.RightAddEdit))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same scheme for F_MSA: 0, 1 and -1 grant all seven rights, and otherwise &amp;H1 gates the
    ''' rest, so &amp;H7 gives sign-on, study add and study edit.
    ''' </summary>
    Private Shared Sub SetPermissionsMsa(ByVal intMsa As Integer, ByRef Permissions As Security.Tokens.Permissions)
    Dim Product As Security.Tokens.Products = Security.Tokens.Products.ProductMSA
        If intMsa = 0 _
        Or intMsa = 1 _
        OrElse intMsa = -1 Then
            Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesProduct, Security.Tokens.Rights.RightLogon))          ' Base right, sign on.
            Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesStudies, Security.Tokens.Rights.RightAdd))            ' Study add.
            Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesPreferences, Security.Tokens.Rights.RightLogon))      ' Preferences.
            Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesProjects, Security.Tokens.Rights.RightAdd))           ' New project.
            Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesStudies, Security.Tokens.Rights.RightDelete))         ' Study delete.
            Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesStudies, Security.Tokens.Rights.RightAddEdit))        ' Study edit.
            Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesSpecifications, Security.Tokens.Rights.RightLogon))   ' Specifications.
        Else
            If (intMsa And &H1) = &H1 Then                ' Base right, sign on.
                Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesProduct, Security.Tokens.Rights.RightLogon))
                If (intMsa And &H2) = &H2 Then              ' Study add.
                    Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesStudies, Security.Tokens.Rights.RightAdd))
                End If
                If (intMsa And &H20) = &H20 Then            ' Preferences.
                    Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesPreferences, Security.Tokens.Rights.RightLogon))
                End If
                If (intMsa And &H10) = &H10 Then            ' New project.
                    Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesProjects, Security.Tokens.Rights.RightAdd))
                End If
                If (intMsa And &H8) = &H8 Then              ' Study delete.
                    Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesStudies, Security.Tokens.Rights.RightDelete))
                End If
                If (intMsa And &H4) = &H4 Then              ' Study edit.
                    Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesStudies, Security.Tokens.Rights.RightAddEdit))
                End If
                If (intMsa And &H40) = &H40 Then            ' Specifications.
                    Permissions.Add(New Security.Tokens.Permission(Product, Security.Tokens.Resources.ResourcesSpecifications, Security.Tokens.Rights.RightLogon))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Administrator variant: adds ReadWriteDelete, WriteDelete and Delete for every Resources
    ''' value strictly between ResourcesTablesNone and ResourcesTablesEND. It therefore depends on
    ''' the table resources being numbered inside that range.
    ''' </summary>
    Private Shared Sub SetPermissionsForTables(ByRef Permissions As Security.Tokens.Permissions)
    Dim allResources() As Security.Tokens.Resources
    Dim Product As Security.Tokens.Products = Security.Tokens.Products.ProductDORVERIO
        allResources = CType([Enum].GetValues(GetType(Security.Tokens.Resources)), Security.Tokens.Resources())
        Dim Resource As Security.Tokens.Resources
        For Each Resource In allResources
            If Resource > Security.Tokens.Resources.ResourcesTablesNone _
               AndAlso Resource < Security.Tokens.Resources.ResourcesTablesEND Then
                Permissions.Add(New Security.Tokens.Permission(Product, Resource, Security.Tokens.Rights.RightReadWriteDelete))
                Permissions.Add(New Security.Tokens.Permission(Product, Resource, Security.Tokens.Rights.RightWriteDelete))
                Permissions.Add(New Security.Tokens.Permission(Product, Resource, Security.Tokens.Rights.RightDelete))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Role variant: each SECU_XTR row names a resource in F_VAR1. A 0 in F_VAR2, F_VAR3 or F_VAR4
    ''' grants ReadWriteDelete, WriteDelete or Delete respectively, and any non-zero value withholds
    ''' that right. A row with 0, 1, 1 therefore grants only ReadWriteDelete.
    ''' </summary>
    Private Shared Sub SetPermissionsForTables(ByVal Table As DataTable, ByRef Permissions As Security.Tokens.Permissions)
    Dim Product As Security.Tokens.Products = Security.Tokens.Products.ProductDORVERIO
        If Table Is Nothing Then Exit Sub
    Dim Resource As Security.Tokens.Resources
    Dim row As DataRow
        '
        For Each row In Table.Rows
            Resource = CType(CInt(row(FLD_Var1)), Security.Tokens.Resources)
            If row(FLD_Var2) = 0 Then
                Permissions.Add(New Security.Tokens.Permission(Product, Resource, Security.Tokens.Rights.RightReadWriteDelete))
            End If
            If row(FLD_Var3) = 0 Then
                Permissions.Add(New Security.Tokens.Permission(Product, Resource, Security.Tokens.Rights.RightWriteDelete))
            End If
            If row(FLD_Var4) = 0 Then
                Permissions.Add(New Security.Tokens.Permission(Product, Resource, Security.Tokens.Rights.RightDelete))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Applies a new password in three steps: the history check (only when recycling is
    ''' prohibited), a history insert, and an update of the account's hash and change time. The
    ''' history row is inserted before the account is changed and stays if the update then fails.
    ''' Returns True only when the account update reports a written row. FailureResult is set only
    ''' by the history check, so other failures reach the caller as the generic flag.
    ''' </summary>
    Private Shared Function AccountPasswordSet(ByVal DataBase As Data.DBSupport.IDatastoreDatabase, _
                                               ByVal Policy As PolicyForAuthentication, _
                                               ByVal SignInName As String, _
                                               ByVal EmployeeID As Integer, _
                                               ByVal CurrentPassword As String, _
                                               ByVal NewPassword As String, _
                                               ByRef FailureResult As Security.Tokens.AuthenticationResults) As Boolean
    Dim RtnStatus As Integer
    Dim db_table As SQLDatastore = Nothing
    Dim tbl As DataTable = Nothing

        Try
            Dim intnEmployee As Integer
            Dim Record As DataRow
            '
            intnEmployee = EmployeeID
            ' EmployeeID is passed ByRef to the history check, which may overwrite it from the
            ' history row. intnEmployee keeps the value received, and that copy is what the
            ' history insert uses.
            If Policy.PasswordProhibitRecyclingOfPasswordSeconds > 0 AndAlso _
               Not PasswordChangeHistoryValid(DataBase, _
                                              Policy, _
                                              SignInName, _
                                              NewPassword, _
                                              EmployeeID, _
                                              FailureResult) Then
                Return False
            End If

            ' Add the new password to the password history.
            If Not PasswordChangeHistoryAppend(DataBase, intnEmployee, NewPassword) Then
                Return False
            End If

            ' Look up the account.
            db_table = New SQLDatastore
            db_table.Tables.Add(TBL_Account)
            db_table.Fields.Add(FLD_Employee, DBDataTypes.SQL_INTEGER, FLD_Employee, TBL_Account)
            db_table.Fields.Add(FLD_Created, DBDataTypes.SQL_INTEGER, FLD_Created, TBL_Account)
            db_table.Fields.Add(FLD_Edited, DBDataTypes.SQL_INTEGER, FLD_Edited, TBL_Account)
            db_table.Fields.Add(FLD_SignInName, DBDataTypes.SQL_CHAR, FLD_SignInName, TBL_Account)
            db_table.Fields.Add(FLD_Password, DBDataTypes.SQL_CHAR, FLD_Password, TBL_Account)
            db_table.Fields.Add(FLD_ChangeTime, DBDataTypes.SQL_INTEGER, FLD_ChangeTime, TBL_Account)
            db_table.Fields.Add(FLD_AccessTime, DBDataTypes.SQL_INTEGER, FLD_AccessTime, TBL_Account)
            db_table.Fields.Add(FLD_Role, DBDataTypes.SQL_INTEGER, FLD_Role, TBL_Account)
            db_table.Fields.Add(FLD_RetryCount, DBDataTypes.SQL_INTEGER, FLD_RetryCount, TBL_Account)
            db_table.Fields.Add(FLD_RetryTime, DBDataTypes.SQL_INTEGER, FLD_RetryTime, TBL_Account)
            db_table.Fields.Add(FLD_Locked, DBDataTypes.SQL_INTEGER, FLD_Locked, TBL_Account)
            db_table.Fields.Add(FLD_User, DBDataTypes.SQL_INTEGER, FLD_User, TBL_Account)
            db_table.Fields.Add(FLD_Disabled, DBDataTypes.SQL_INTEGER, FLD_Disabled, TBL_Account)
            db_table.Fields.Add(FLD_ReasonForChange, DBDataTypes.SQL_INTEGER, FLD_ReasonForChange, TBL_Account)
            ' Set search conditions.
            db_table.Conditions.AddEqual(Of String)(FLD_SignInName, DBDataTypes.SQL_CHAR, SignInName, TBL_Account)
            '
            RtnStatus = DataBase.Find(db_table)
            '
            If RtnStatus > 0 Then
                ' Account found.
                tbl = db_table.Records
                ' The first matching account row is changed in place: only the password hash and
                ' change time are replaced before Update writes it back.
                Record = db_table.Records.Rows(0)
                Dim strHashedPWD As String
                strHashedPWD = HashPassword(NewPassword)
                ' Insert the new password into the table.
                Record(FLD_Password) = strHashedPWD
                ' Insert the new change password date into the table.
                Dim spnDatesince As TimeSpan
                Dim intnLastChangeSec As Integer
                ' Seconds since the epoch for the new change time, on the same scale as
                ' GetDateIntegerNow.
                spnDatesince = Date.UtcNow.Subtract(#1/1/1970#)
                intnLastChangeSec = CInt(spnDatesince.TotalSeconds)
                Record(FLD_ChangeTime) = intnLastChangeSec.ToString
                ' Final update for changed password.
                RtnStatus = DataBase.Update(db_table)
                If RtnStatus > 0 Then
                    Return True
                End If
            End If
        Catch ex As Exception
            Throw
        Finally
            If tbl IsNot Nothing Then
                tbl.Dispose()
            End If
        End Try

        Return False
    End Function

#Region "   Account change methods."

    ''' <summary>
    ''' Decides whether a new password may be reused. It looks up history rows for the account's
    ''' employee whose hash equals the new password's hash, and examines only the first row
    ''' returned, in the order set by the OrderBy call. No row means the password was never used,
    ''' and it is accepted. A row is accepted only once its change time plus the no-reuse period has
    ''' passed; otherwise NewPasswordinHistory is added to FailureResult. Query errors and
    ''' exceptions return False without a specific flag.
    ''' </summary>
    Private Shared Function PasswordChangeHistoryValid(ByVal DataBase As Data.DBSupport.IDatastoreDatabase, _
                                                       ByVal Policy As PolicyForAuthentication, _
                                                       ByVal SignInName As String, _
                                                       ByVal NewPassword As String, _
                                                       ByRef EmployeeID As Integer, _
                                                       ByRef FailureResult As Security.Tokens.AuthenticationResults) As Boolean
        ' Get the last time the new password was set before.
        ' If the current time is past the last change time plus the no-reuse period, then the password is ok.
        Dim db_table As SQLDatastore = Nothing
        Dim tbl As DataTable = Nothing
        Const field_EmployeeID As String = "EMPL_PCH_F_EMPL"
        Const field_LastChangeTime As String = "EMPL_PCH_F_CHTM"
        Const field_Created As String = "EMPL_PCH_F_CRTM"
        Const field_Edited As String = "EMPL_PCH_F_EDTM"
        Const field_PWD As String = "EMPL_PCH_F_CODE"
        Const field_User As String = "EMPL_PCH_F_USER"
        Const field_Disabled As String = "EMPL_PCH_F_DSBL"
        Try
            Dim RecordCount As Integer
            Dim Record As DataRow
            Dim intLastChangeTime As Integer
            Dim intExpirationSecond As Integer
            db_table = New SQLDatastore
            db_table.Tables.Add(TBL_Account)
            db_table.Tables.Add("EMPL_PCH")
            db_table.Fields.Add(FLD_Employee, DBDataTypes.SQL_INTEGER, field_EmployeeID, "EMPL_PCH")
            db_table.Fields.Add(FLD_ChangeTime, DBDataTypes.SQL_INTEGER, field_LastChangeTime, "EMPL_PCH")
            db_table.Fields.Add(FLD_Created, DBDataTypes.SQL_INTEGER, field_Created, "EMPL_PCH")
            db_table.Fields.Add(FLD_Edited, DBDataTypes.SQL_INTEGER, field_Edited, "EMPL_PCH")
            db_table.Fields.Add(FLD_Password, DBDataTypes.SQL_CHAR, field_PWD, "EMPL_PCH")
            db_table.Fields.Add(FLD_User, DBDataTypes.SQL_INTEGER, field_User, "EMPL_PCH")
            db_table.Fields.Add(FLD_Disabled, DBDataTypes.SQL_INTEGER, field_Disabled, "EMPL_PCH")
            db_table.Fields.Add(FLD_Employee, DBDataTypes.SQL_INTEGER, ALIAS_EmployeeID, TBL_Account)
            db_table.Fields.Add(FLD_SignInName, DBDataTypes.SQL_CHAR, ALIAS_SignInName, TBL_Account)
            ' Set search conditions.
            db_table.Conditions.AddEqual(Of String)(FLD_SignInName, DBDataTypes.SQL_CHAR, SignInName, TBL_Account)
            ' History is matched on the hash, so the new password goes through HashPassword to
            ' compare equal with stored entries.
            db_table.Conditions.AddEqual(Of String)(FLD_Password, DBDataTypes.SQL_CHAR, HashPassword(NewPassword), "EMPL_PCH")
            db_table.Conditions.AddJoin(TBL_Account, FLD_Employee, SQLDatastoreEnums.SQLDSOperators.SQL_DS_EQUAL, "EMPL_PCH", FLD_Employee, DBDataTypes.SQL_INTEGER)
            db_table.OrderBy.Add(FLD_ChangeTime, True, "EMPL_PCH")
            '
            RecordCount = DataBase.Find(db_table)
            '
            If db_table.HasErrors Then
                Dim lstSQLErrorList As List(Of ErrorInformation)
                lstSQLErrorList = db_table.GetErrorsInSQL()
                Return False
            End If

            If RecordCount > 0 Then
                ' Last password change found.
                tbl = db_table.Records
                Record = db_table.Records.Rows(0)
                ' Get the last time the password was changed.
                EmployeeID = CInt(Record(field_EmployeeID))
                intLastChangeTime = CInt(Record(field_LastChangeTime))
                ' Get the time after which the password can be used again.
                intExpirationSecond = intLastChangeTime + Policy.PasswordProhibitRecyclingOfPasswordSeconds
                Dim intnTimeNowSeconds As Integer
                ' DateDiff returns a Long count of seconds, which CInt narrows.
                intnTimeNowSeconds = CInt(DateDiff(DateInterval.Second, #1/1/1970#, Date.UtcNow))
                If intnTimeNowSeconds > intExpirationSecond Then
                    ' The password can be used.
                    Return True
                End If
                ' The password can not be used yet.
                FailureResult = (FailureResult Or Security.Tokens.AuthenticationResults.AuthenticationResultFailedNewPasswordinHistory)
                Return False
            End If
            ' The password is not in the datastore.
            Return RecordCount = 0
        Catch ex As Exception
        Finally
            If tbl IsNot Nothing Then
                tbl.Dispose()
            End If
        End Try
        ' An error occurred.
        Return False
    End Function

    ''' <summary>
    ''' Inserts one history row for the new password. The change, created and edited times share one
    ''' timestamp, the employee is recorded as editor, and the disabled flag is 0. Returns True only
    ''' when Insert reports a written row; a failed insert or any exception returns False.
    ''' </summary>
    Private Shared Function PasswordChangeHistoryAppend(ByVal DataBase As Data.DBSupport.IDatastoreDatabase, _
                                                        ByVal EmployeeID As Integer, _
                                                        ByVal NewPassword As String) As Boolean
        Dim db_table As SQLDatastore = Nothing
        Dim tbl As DataTable = Nothing
        Const field_EmployeeID As String = "EMPL_PCH_F_EMPL"
        Const field_LastChangeTime As String = "EMPL_PCH_F_CHTM"
        Const field_Created As String = "EMPL_PCH_F_CRTM"
        Const field_Edited As String = "EMPL_PCH_F_EDTM"
        Const field_PWD As String = "EMPL_PCH_F_CODE"
        Const field_User As String = "EMPL_PCH_F_USER"
        Const field_Disabled As String = "EMPL_PCH_F_DSBL"
        Try
            db_table = New SQLDatastore
            db_table.Tables.Add("EMPL_PCH")
            db_table.Fields.Add(FLD_Employee, DBDataTypes.SQL_INTEGER, field_EmployeeID, "EMPL_PCH")
            db_table.Fields.Add(FLD_ChangeTime, DBDataTypes.SQL_INTEGER, field_LastChangeTime, "EMPL_PCH")
            db_table.Fields.Add(FLD_Created, DBDataTypes.SQL_INTEGER, field_Created, "EMPL_PCH")
            db_table.Fields.Add(FLD_Edited, DBDataTypes.SQL_INTEGER, field_Edited, "EMPL_PCH")
            db_table.Fields.Add(FLD_Password, DBDataTypes.SQL_CHAR, field_PWD, "EMPL_PCH")
            db_table.Fields.Add(FLD_User, DBDataTypes.SQL_INTEGER, field_User, "EMPL_PCH")
            db_table.Fields.Add(FLD_Disabled, DBDataTypes.SQL_INTEGER, field_Disabled, "EMPL_PCH")
            Dim intnTimeChangeSec As Integer
            ' The row is created from, and later added to, the datastore's result table, which
            ' Insert then writes.
            Dim Record As DataRow = db_table.Records.NewRow
            intnTimeChangeSec = CInt(DateDiff(DateInterval.Second, #1/1/1970#, Date.UtcNow))
            Record(field_EmployeeID) = EmployeeID
            Record(field_LastChangeTime) = intnTimeChangeSec
            Record(field_Created) = intnTimeChangeSec
            Record(field_Edited) = intnTimeChangeSec
            Record(field_PWD) = HashPassword(NewPassword)
            Record(field_User) = EmployeeID
            Record(field_Disabled) = 0
            db_table.Records.Rows.Add(Record)
            '
            If DataBase.Insert(db_table) > 0 Then
                Return True
            End If
            ' Determine cause for insert failure.
            If db_table.HasErrors Then
                Dim lstErrorListSQL As List(Of ErrorInformation)
                lstErrorListSQL = db_table.GetErrorsInSQL()
            End If
        Catch ex As Exception
        Finally
            If tbl IsNot Nothing Then
                tbl.Dispose()
            End If
        End Try
        ' Insert failed.
        Return False
    End Function

#End Region

#End Region

#End Region

End Class
