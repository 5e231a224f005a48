Option Strict On
Option Explicit On
Option Infer Off

''' <summary>
''' Contains the system's PolicySettings object.
''' </summary>
Public NotInheritable Class PolicySettings

    ' Define properties:
    Private WithEvents mMinimumPasswordLength As New NotEnforcedNumericCharacters
    ''' <summary>
    ''' Each nested setting is created here and is exposed only through a read-only property, so
    ''' the instance is never replaced and never Nothing. That keeps the Handles wiring below
    ''' attached for the object's lifetime, and it lets Equals call Equals on these members
    ''' without a null check.
    ''' </summary>
    Private WithEvents mMinimumPasswordAge As New NotEnforcedNumericDays
    Private WithEvents mMaximumPasswordAge As New NotEnforcedNumericDays
    Private WithEvents mAdvancedNotificationOfPasswordExpiration As New NotEnforcedNumericDays
    Private WithEvents mProhibitRecyclingOfPasswordsFor As New NotEnforcedNumericDays
    Private WithEvents mIdleAccountLockAccountIfIdleFor As New NotEnforcedNumericDays
    Private WithEvents mBadLoginAttemptsLockAccountIfAttemptsExceed As New NotEnforcedNumericAttempts
    Private WithEvents mResetBadLoginAttemptCounterAfter As New NotEnforcedNumericMinutes
    Private WithEvents mIfBadLoginAttemptCountIsExceededLockAccountFor As New NotEnforcedNumericMinutes
    Private WithEvents mSignOutIfInactiveFor As New NotEnforcedNumericMinutes

    ''' <summary>
    ''' Represents a method that will handle any property being changed.
    ''' </summary>
    ''' <param name="sender">The owner of a property firing the event.</param>
    ''' <param name="e">An empty System.EventArgs.</param>
    Friend Delegate Sub OnChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Occurs when the value of any property is changed.
    ''' </summary>
    Friend Event OnChanged As OnChangedEventHandler

    ''' <summary>
    ''' Compares the current PolicySettings object with another PolicySettings object for equality.
    ''' </summary>
    ''' <param name="obj">The object to compare to.</param>
    ''' <returns><c>True</c> if they have the same values; otherwise, <c>false</c>.</returns>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        ' Check for a Null object and correct types.
        If obj Is Nothing OrElse Not Me.GetType() Is obj.GetType() Then Return False

        ' Define and set the variables.
        Dim objPlcyCfg As PolicySettings = CType(obj, PolicySettings)
        ' The exact GetType check above means this cast cannot fail. Each block below returns
        ' False at the first mismatch, so reordering the blocks changes only where the method
        ' stops, never the result.
        Dim boolEqual As Boolean = False

        ' Compare the Notifications:
        boolEqual = Me.AdvancedNotificationOfPasswordExpiration.Equals(objPlcyCfg.AdvancedNotificationOfPasswordExpiration)
        ' Nested settings are compared with their own Equals, so NotEnforced and the day count
        ' must both match for this to pass.
        If Not boolEqual Then Return False

        ' Compare the BadLoginAttemptsLockAccountIfAttemptsExceed
        boolEqual = Me.BadLoginAttemptsLockAccountIfAttemptsExceed.Equals(objPlcyCfg.BadLoginAttemptsLockAccountIfAttemptsExceed)
        If Not boolEqual Then Return False


        ' Compare the User Access
        boolEqual = Me.CreateLogOfUserAccess = objPlcyCfg.CreateLogOfUserAccess AndAlso Me.CreateLogOfUserAccessViolations = objPlcyCfg.CreateLogOfUserAccessViolations
        ' Both logging flags must match. A difference in either one returns False.
        If Not boolEqual Then Return False

        ' Compare the Database Auditing
        boolEqual = Me.EnableDatabaseAuditing = objPlcyCfg.EnableDatabaseAuditing AndAlso Me.EnableRFCTracking = objPlcyCfg.EnableRFCTracking
        If Not boolEqual Then Return False

        ' Compare the IdleAccountLockAccountIfIdleFor
        boolEqual = Me.IdleAccountLockAccountIfIdleFor.Equals(objPlcyCfg.IdleAccountLockAccountIfIdleFor)
        If Not boolEqual Then Return False


        ' Compare the IfBadLoginAttemptCountIsExceededLockAccountFor
        boolEqual = Me.IfBadLoginAttemptCountIsExceededLockAccountFor.Equals(objPlcyCfg.IfBadLoginAttemptCountIsExceededLockAccountFor)
        If Not boolEqual Then Return False

        ' Compare the MaskLoginName and MaximumPasswordAge
        boolEqual = Me.MaskLoginName = objPlcyCfg.mMaskLoginName AndAlso Me.MaximumPasswordAge.Equals(objPlcyCfg.MaximumPasswordAge)
        If Not boolEqual Then Return False

        ' Compare the Password Requirements:
        boolEqual = Me.MinimumPasswordAge.Equals(objPlcyCfg.MinimumPasswordAge) AndAlso Me.MinimumPasswordLength.Equals(objPlcyCfg.MinimumPasswordLength)
        If Not boolEqual Then Return False
        ' This option is a plain Boolean, compared directly rather than through a nested
        ' setting.
        boolEqual = Me.PasswordsRequireBothAlphaAndNumericCharacters = objPlcyCfg.PasswordsRequireBothAlphaAndNumericCharacters
        If Not boolEqual Then Return False

        ' Compare the Performance Buffer values:
        boolEqual = Me.PerformanceBufferLastSubgroupTime = objPlcyCfg.PerformanceBufferLastSubgroupTime
        ' The four buffer values are compared one by one. Any single difference, such as a
        ' minimum of 7 days against 14, returns False.
        If Not boolEqual Then Return False
        boolEqual = Me.PerformanceBufferMaxDays = objPlcyCfg.PerformanceBufferMaxDays
        If Not boolEqual Then Return False
        boolEqual = Me.PerformanceBufferMinDays = objPlcyCfg.PerformanceBufferMinDays
        If Not boolEqual Then Return False
        boolEqual = Me.PerformanceBufferUseSubgroupTime = objPlcyCfg.PerformanceBufferUseSubgroupTime
        If Not boolEqual Then Return False

        ' Compare the ProhibitRecyclingOfPasswordsFor
        boolEqual = Me.ProhibitRecyclingOfPasswordsFor.Equals(objPlcyCfg.ProhibitRecyclingOfPasswordsFor)
        If Not boolEqual Then Return False

        ' Compare the ResetBadLoginAttemptCounterAfter
        boolEqual = Me.ResetBadLoginAttemptCounterAfter.Equals(objPlcyCfg.ResetBadLoginAttemptCounterAfter)
        If Not boolEqual Then Return False

        ' Compare the Signature Requirements:
        boolEqual = Me.SignInBeforeBeginningDataEntry = objPlcyCfg.SignInBeforeBeginningDataEntry
        ' Each sign-in and sign-out flag is compared on its own. The first flag that differs
        ' ends the comparison with False.
        If Not boolEqual Then Return False
        boolEqual = Me.SignInBeforeEnteringAnEventNote = objPlcyCfg.SignInBeforeEnteringAnEventNote
        If Not boolEqual Then Return False
        boolEqual = Me.SignInBeforeEnteringASubgroupComment = objPlcyCfg.SignInBeforeEnteringASubgroupComment
        If Not boolEqual Then Return False
        boolEqual = Me.SignInBeforeSavingAnEventNote = objPlcyCfg.SignInBeforeSavingAnEventNote
        If Not boolEqual Then Return False
        boolEqual = Me.SignInBeforeSavingASubgroupComment = objPlcyCfg.SignInBeforeSavingASubgroupComment
        If Not boolEqual Then Return False
        boolEqual = Me.SignInBeforeSavingEnteredData = objPlcyCfg.SignInBeforeSavingEnteredData
        If Not boolEqual Then Return False
        boolEqual = Me.SignOutAfterCompletingDataEntry = objPlcyCfg.SignOutAfterCompletingDataEntry
        If Not boolEqual Then Return False

        ' Compare the SignOutIfInactiveFor
        boolEqual = Me.SignOutIfInactiveFor.Equals(objPlcyCfg.SignOutIfInactiveFor)
        If Not boolEqual Then Return False

        ' Compare Windows Authentication Type
        boolEqual = Me.UseLdapAuthentication = objPlcyCfg.UseLdapAuthentication
        ' The authentication flags are compared one at a time. Two policies that differ only
        ' in which method is switched on are unequal.
        If Not boolEqual Then Return False
        boolEqual = Me.UseWindowsAuthentication = objPlcyCfg.UseWindowsAuthentication
        If Not boolEqual Then Return False
        boolEqual = Me.UseWindowsAutomaticSignIn = objPlcyCfg.UseWindowsAutomaticSignIn
        If Not boolEqual Then Return False

        ' Objects are equal...
        boolEqual = True
        Return boolEqual

    End Function


    ' Define properties:
    Private mDatabaseAuditingEnableDatabaseAuditing As Boolean
    Private mDatabaseAuditingEnableRFCTracking As Boolean
    ''' <summary>
    ''' A new PolicySettings starts with every Integer field at 0 and every Boolean option
    ''' False. Only the nested settings start differently, with NotEnforced set to True.
    ''' </summary>
    Private mPerformanceBufferMinimumDays As Integer
    Private mPerformanceBufferMaximumDays As Integer
    Private mPerformanceBufferLastSubgroupTime As Integer
    Private mPerformanceBufferUseSubgroupTime As Boolean
    ''' <summary>
    ''' The three authentication flags are independent Booleans. This class places no rule on
    ''' which of them may be True together, and Equals compares each one separately.
    ''' </summary>
    Private mUseWindowsAutomaticSignIn As Boolean
    Private mUseWindowsAuthentication As Boolean
    Private mUseLdapAuthentication As Boolean
    Private mMaskLoginName As Boolean

    ''' <summary>
    ''' Gets or sets whether to Enable Database Auditing (recommended).
    ''' </summary>
    Public Property EnableDatabaseAuditing() As Boolean
        Get
            Return mDatabaseAuditingEnableDatabaseAuditing
        End Get
        Set(ByVal value As Boolean)
            ' This follows the same change-only rule as the other setters, written as Not (=).
            ' A write that repeats the current value raises nothing.
            If Not (mDatabaseAuditingEnableDatabaseAuditing = value) Then
                mDatabaseAuditingEnableDatabaseAuditing = value
                ' OnChanged is raised here with Nothing as the event arguments, while changes
                ' forwarded from the nested settings carry a new System.EventArgs, so a
                ' handler must not dereference e. The event fires only when the stored value
                ' actually changes. Writing the current value again raises nothing.
                RaiseEvent OnChanged(Me, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets whether to Enable RFC Tracking (recommended).
    ''' </summary>
    Public Property EnableRFCTracking() As Boolean
        Get
            Return mDatabaseAuditingEnableRFCTracking
        End Get
        Set(ByVal value As Boolean)
            If mDatabaseAuditingEnableRFCTracking <> value Then
                mDatabaseAuditingEnableRFCTracking = value
                RaiseEvent OnChanged(Me, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets Minimum days to accumulate historical data.
    ''' </summary>
    Public Property PerformanceBufferMinDays() As Integer
        Get
            Return mPerformanceBufferMinimumDays
        End Get
        Set(ByVal value As Integer)
            ' Any Integer is stored as given. This setter does not compare the value against
            ' PerformanceBufferMaxDays.
            If mPerformanceBufferMinimumDays <> value Then
                mPerformanceBufferMinimumDays = value
                RaiseEvent OnChanged(Me, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets Maximum days to accumulate historical data.
    ''' </summary>
    Public Property PerformanceBufferMaxDays() As Integer
        Get
            Return mPerformanceBufferMaximumDays
        End Get
        Set(ByVal value As Integer)
            ' Any Integer is stored as given, and this setter does not compare it against
            ' PerformanceBufferMinDays. Equals treats the two as separate values.
            If mPerformanceBufferMaximumDays <> value Then
                mPerformanceBufferMaximumDays = value
                RaiseEvent OnChanged(Me, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the last time historical data was accumulated.
    ''' </summary>
    Public Property PerformanceBufferLastSubgroupTime() As Integer
        Get
            Return mPerformanceBufferLastSubgroupTime
        End Get
        Set(ByVal value As Integer)
            If mPerformanceBufferLastSubgroupTime <> value Then
                mPerformanceBufferLastSubgroupTime = value
                RaiseEvent OnChanged(Me, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets whether to use Subgroup Time as the end of the day for historical data accumulation.
    ''' </summary>
    Public Property PerformanceBufferUseSubgroupTime() As Boolean
        Get
            Return mPerformanceBufferUseSubgroupTime
        End Get
        Set(ByVal value As Boolean)
            If mPerformanceBufferUseSubgroupTime <> value Then
                mPerformanceBufferUseSubgroupTime = value
                RaiseEvent OnChanged(Me, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets whether to Automatically Sign In if user with matching MS Windows login name is defined in the system (Highest Security recommended).
    ''' </summary>
    Public Property UseWindowsAutomaticSignIn() As Boolean
        Get
            Return mUseWindowsAutomaticSignIn
        End Get
        Set(ByVal value As Boolean)
            If mUseWindowsAutomaticSignIn <> value Then
                mUseWindowsAutomaticSignIn = value
                RaiseEvent OnChanged(Me, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets whether to Use Windows Authentication To Sign In to the security applications (recommended).
    ''' </summary>
    Public Property UseWindowsAuthentication() As Boolean
        Get
            Return mUseWindowsAuthentication
        End Get
        Set(ByVal value As Boolean)
            If mUseWindowsAuthentication <> value Then
                mUseWindowsAuthentication = value
                RaiseEvent OnChanged(Me, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets whether to Use LDAP Authentication To Sign In to the security applications (optional).
    ''' </summary>
    Public Property UseLdapAuthentication() As Boolean
        Get
            Return mUseLdapAuthentication
        End Get
        Set(ByVal value As Boolean)
            If mUseLdapAuthentication <> value Then
                mUseLdapAuthentication = value
                RaiseEvent OnChanged(Me, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets whether to prevent UserLogins from being displayed on the Sign In screen (recommended).
    ''' </summary>
    Public Property MaskLoginName() As Boolean
        Get
            Return mMaskLoginName
        End Get
        Set(ByVal value As Boolean)
            If mMaskLoginName <> value Then
                mMaskLoginName = value
                RaiseEvent OnChanged(Me, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the minimum allowed characters of passwords for system users.
    ''' </summary>
    Public ReadOnly Property MinimumPasswordLength() As NotEnforcedNumericCharacters
        Get
            ' This returns the live instance, which a caller may change. Setting Characters or
            ' NotEnforced on it changes this policy and, through the forwarding method, raises
            ' OnChanged.
            Return mMinimumPasswordLength
        End Get
    End Property

    ''' <summary>
    ''' Gets the minimum interval of days that passwords can be created for system users before they can be modified.
    ''' </summary>
    Public ReadOnly Property MinimumPasswordAge() As NotEnforcedNumericDays
        Get
            ' The live instance is returned here. A change made through it raises OnChanged on
            ' this policy.
            Return mMinimumPasswordAge
        End Get
    End Property

    ''' <summary>
    ''' Gets the maximum interval of days that passwords can be created for system users before the system requires a password change.
    ''' </summary>
    Public ReadOnly Property MaximumPasswordAge() As NotEnforcedNumericDays
        Get
            Return mMaximumPasswordAge
        End Get
    End Property

    ''' <summary>
    ''' Gets the maximum interval of days that system users are warned in advance of password expiration.
    ''' </summary>
    Public ReadOnly Property AdvancedNotificationOfPasswordExpiration() As NotEnforcedNumericDays
        Get
            Return mAdvancedNotificationOfPasswordExpiration
        End Get
    End Property

    ''' <summary>
    ''' Gets the maximum interval of days that system users should wait until they can reuse passwords.
    ''' </summary>
    Public ReadOnly Property ProhibitRecyclingOfPasswordsFor() As NotEnforcedNumericDays
        Get
            Return mProhibitRecyclingOfPasswordsFor
        End Get
    End Property

    ' Define properties:
    Private mPasswordsRequireBothAlphaAndNumericCharacters As Boolean

    ''' <summary>
    ''' Gets or sets whether to Require Passwords To Contain both alphabetic and numeric characters (recommended).
    ''' </summary>
    Public Property PasswordsRequireBothAlphaAndNumericCharacters() As Boolean
        Get
            Return mPasswordsRequireBothAlphaAndNumericCharacters
        End Get
        Set(ByVal value As Boolean)
            If mPasswordsRequireBothAlphaAndNumericCharacters <> value Then
                mPasswordsRequireBothAlphaAndNumericCharacters = value
                RaiseEvent OnChanged(Me, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets whether to Lock accounts that are idle for a specified number of Days and if so the maximum amount of days to wait.
    ''' </summary>
    Public ReadOnly Property IdleAccountLockAccountIfIdleFor() As NotEnforcedNumericDays
        Get
            ' The live instance is returned here. Setting Days or NotEnforced on it is the way
            ' to change this policy value, and doing so raises OnChanged.
            Return mIdleAccountLockAccountIfIdleFor
        End Get
    End Property

    ''' <summary>
    ''' Gets whether to Lock Accounts if an incorrect password is entered and if so how many times to allow it.
    ''' </summary>
    Public ReadOnly Property BadLoginAttemptsLockAccountIfAttemptsExceed() As NotEnforcedNumericAttempts
        Get
            ' The live instance is returned here. Setting Attempts or NotEnforced on it raises
            ' OnChanged on this policy.
            Return mBadLoginAttemptsLockAccountIfAttemptsExceed
        End Get
    End Property

    ''' <summary>
    ''' Gets whether to Reset bad login attempt counter after specified minutes.
    ''' </summary>
    Public ReadOnly Property ResetBadLoginAttemptCounterAfter() As NotEnforcedNumericMinutes
        Get
            ' The live instance is returned here. Changes to Minutes or NotEnforced on it
            ' raise OnChanged on this policy.
            Return mResetBadLoginAttemptCounterAfter
        End Get
    End Property

    ''' <summary>
    ''' Gets whether to Lock the account If the bad login attempt count is exceeded that will be locked for the specified minutes.
    ''' </summary>
    Public ReadOnly Property IfBadLoginAttemptCountIsExceededLockAccountFor() As NotEnforcedNumericMinutes
        Get
            Return mIfBadLoginAttemptCountIsExceededLockAccountFor
        End Get
    End Property

    ' Define properties:
    Private mCreateLogOfUserAccess As Boolean
    Private mCreateLogOfUserAccessViolations As Boolean

    ''' <summary>
    ''' Gets or sets whether to Create a detailed LOG of user access.
    ''' </summary>
    Public Property CreateLogOfUserAccess() As Boolean
        Get
            Return mCreateLogOfUserAccess
        End Get
        Set(ByVal value As Boolean)
            If mCreateLogOfUserAccess <> value Then
                mCreateLogOfUserAccess = value
                RaiseEvent OnChanged(Me, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets whether to Create a detailed LOG of user access violations.
    ''' </summary>
    Public Property CreateLogOfUserAccessViolations() As Boolean
        Get
            Return mCreateLogOfUserAccessViolations
        End Get
        Set(ByVal value As Boolean)
            If mCreateLogOfUserAccessViolations <> value Then
                mCreateLogOfUserAccessViolations = value
                RaiseEvent OnChanged(Me, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets whether to Sign Out If inactive for specified Minutes.
    ''' </summary>
    Public ReadOnly Property SignOutIfInactiveFor() As NotEnforcedNumericMinutes
        Get
            ' The live instance is returned here. Changes made through it raise OnChanged on
            ' this policy.
            Return mSignOutIfInactiveFor
        End Get
    End Property

    ' Define properties:
    Private mSignInBeforeBeginningDataEntry As Boolean
    Private mSignInBeforeSavingEnteredData As Boolean
    Private mSignOutAfterCompletingDataEntry As Boolean
    Private mSignInBeforeEnteringAnEventNote As Boolean
    Private mSignInBeforeSavingAnEventNote As Boolean
    Private mSignInBeforeEnteringASubgroupComment As Boolean
    Private mSignInBeforeSavingASubgroupComment As Boolean

    ''' <summary>
    ''' Gets or sets whether a user must sign in before beginning data entry.
    ''' </summary>
    Public Property SignInBeforeBeginningDataEntry() As Boolean
        Get
            Return mSignInBeforeBeginningDataEntry
        End Get
        Set(ByVal value As Boolean)
            If mSignInBeforeBeginningDataEntry <> value Then
                mSignInBeforeBeginningDataEntry = value
                RaiseEvent OnChanged(Me, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets whether a user must sign in before saving entered data.
    ''' </summary>
    Public Property SignInBeforeSavingEnteredData() As Boolean
        Get
            Return mSignInBeforeSavingEnteredData
        End Get
        Set(ByVal value As Boolean)
            If mSignInBeforeSavingEnteredData <> value Then
                mSignInBeforeSavingEnteredData = value
                RaiseEvent OnChanged(Me, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets whether a user must sign out after a data entry subgroup is completed.
    ''' </summary>
    Public Property SignOutAfterCompletingDataEntry() As Boolean
        Get
            Return mSignOutAfterCompletingDataEntry
        End Get
        Set(ByVal value As Boolean)
            If mSignOutAfterCompletingDataEntry <> value Then
                mSignOutAfterCompletingDataEntry = value
                RaiseEvent OnChanged(Me, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets whether a user must sign in before entering/editing an Event Note.
    ''' </summary>
    Public Property SignInBeforeEnteringAnEventNote() As Boolean
        Get
            Return mSignInBeforeEnteringAnEventNote
        End Get
        Set(ByVal value As Boolean)
            If mSignInBeforeEnteringAnEventNote <> value Then
                mSignInBeforeEnteringAnEventNote = value
                RaiseEvent OnChanged(Me, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets whether a user must sign in before saving an Event Note.
    ''' </summary>
    Public Property SignInBeforeSavingAnEventNote() As Boolean
        Get
            Return mSignInBeforeSavingAnEventNote
        End Get
        Set(ByVal value As Boolean)
            If mSignInBeforeSavingAnEventNote <> value Then
                mSignInBeforeSavingAnEventNote = value
                RaiseEvent OnChanged(Me, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets whether a user must sign in before entering/editing a Subgroup Comment.
    ''' </summary>
    Public Property SignInBeforeEnteringASubgroupComment() As Boolean
        Get
            Return mSignInBeforeEnteringASubgroupComment
        End Get
        Set(ByVal value As Boolean)
            If mSignInBeforeEnteringASubgroupComment <> value Then
                mSignInBeforeEnteringASubgroupComment = value
                RaiseEvent OnChanged(Me, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets whether a user must sign in before saving a Subgroup Comment.
    ''' </summary>
    Public Property SignInBeforeSavingASubgroupComment() As Boolean
        Get
            Return mSignInBeforeSavingASubgroupComment
        End Get
        Set(ByVal value As Boolean)
            If mSignInBeforeSavingASubgroupComment <> value Then
                mSignInBeforeSavingASubgroupComment = value
                RaiseEvent OnChanged(Me, Nothing)
            End If
        End Set
    End Property

    ' Define methods:
    Private Sub mMinimumPasswordLength_PropertyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mMinimumPasswordLength.PropertyChanged
        ' The sender passed on is the nested setting object, not this PolicySettings, so an
        ' OnChanged handler cannot assume sender is a PolicySettings. Changes forwarded this
        ' way carry a new System.EventArgs as e.
        RaiseEvent OnChanged(sender, e)
    End Sub
    Private Sub mMinimumPasswordAge_PropertyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mMinimumPasswordAge.PropertyChanged
        RaiseEvent OnChanged(sender, e)
    End Sub
    Private Sub mMaximumPasswordAge_PropertyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mMaximumPasswordAge.PropertyChanged
        RaiseEvent OnChanged(sender, e)
    End Sub
    Private Sub mAdvancedNotificationOfPasswordExpiration_PropertyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mAdvancedNotificationOfPasswordExpiration.PropertyChanged
        RaiseEvent OnChanged(sender, e)
    End Sub
    Private Sub mProhibitRecyclingOfPasswordsFor_PropertyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mProhibitRecyclingOfPasswordsFor.PropertyChanged
        RaiseEvent OnChanged(sender, e)
    End Sub
    Private Sub mBadLoginAttemptsLockAccountIfAttemptsExceed_PropertyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mBadLoginAttemptsLockAccountIfAttemptsExceed.PropertyChanged
        RaiseEvent OnChanged(sender, e)
    End Sub
    Private Sub mResetBadLoginAttemptCounterAfter_PropertyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mResetBadLoginAttemptCounterAfter.PropertyChanged
        RaiseEvent OnChanged(sender, e)
    End Sub
    Private Sub mIfBadLoginAttemptCountIsExceededLockAccountFor_PropertyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mIfBadLoginAttemptCountIsExceededLockAccountFor.PropertyChanged
        RaiseEvent OnChanged(sender, e)
    End Sub
    Private Sub mSignOutIfInactiveFor_PropertyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mSignOutIfInactiveFor.PropertyChanged
        RaiseEvent OnChanged(sender, e)
    End Sub
    ''' <summary>
    ''' Every nested field has exactly one forwarding method like these. A new nested field
    ''' needs its own Handles method, or changes made to it will not raise OnChanged.
    ''' </summary>
    Private Sub mIdleAccountLockAccountIfIdleFor_PropertyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mIdleAccountLockAccountIfIdleFor.PropertyChanged
        RaiseEvent OnChanged(sender, e)
    End Sub


    ''' <summary>
    ''' Represents the un-enforced numeric counting property with any characters.
    ''' </summary>
    Public Class NotEnforcedNumericCharacters
        ''' <summary>
        ''' Represents a method that will handle any property being changed.
        ''' </summary>
        ''' <param name="sender">The owner of a property firing the event.</param>
        ''' <param name="e">Empty arguments</param>
        Public Delegate Sub PropertyChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

        ''' <summary>
        ''' Occurs when any property is changed.
        ''' </summary>            
        Public Event PropertyChanged As PropertyChangedEventHandler

        ''' <summary>
        ''' Compares the current NotEnforcedNumericCharacters object with another NotEnforcedNumericCharacters object for equality.
        ''' </summary>
        ''' <param name="obj">The object to compare to.</param>
        ''' <returns><c>True</c> if they have the same values; otherwise, <c>false</c>.</returns>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            ' Check for a NULL object and correct types.
            If obj Is Nothing OrElse Not Me.GetType() Is obj.GetType() Then Return False

            ' Define and Set variables.
            Dim objNECharSelect As NotEnforcedNumericCharacters = CType(obj, NotEnforcedNumericCharacters)
            ' After the exact GetType check, an instance of a class derived from this one
            ' never equals a plain instance, even with the same values. Both fields must
            ' match, so two unenforced settings with different counts are still unequal. For
            ' example, NotEnforced True with 8 characters against NotEnforced True with 0
            ' characters returns False.
            Dim boolEquals As Boolean = False

            ' Compare the values in the properties.
            boolEquals = Me.NotEnforced = objNECharSelect.NotEnforced AndAlso Me.Characters = objNECharSelect.Characters

            ' Return whether equal.
            Return boolEquals
        End Function

        ' Define properties:
        Private mboolNotEnforced As Boolean = True

        ''' <summary>
        ''' Gets or sets whether the property is not enforced.
        ''' </summary>
        Public Property NotEnforced() As Boolean
            Get
                ' This defaults to True, so a new setting is not enforced until a caller sets
                ' it to False. The count field defaults to 0.
                Return mboolNotEnforced
            End Get
            Set(ByVal value As Boolean)
                ' The event is raised only on an actual change, with this object as sender.
                ' PolicySettings passes that sender on unchanged through OnChanged.
                If value <> mboolNotEnforced Then
                    mboolNotEnforced = value
                    RaiseEvent PropertyChanged(Me, New System.EventArgs)
                Else
                    ' Assigning an equal value leaves the state as it was and raises no event.
                    ' Repeated writes of the same value therefore never reach
                    ' PolicySettings.OnChanged.
                    mboolNotEnforced = value
                End If
            End Set
        End Property

        ' Define properties:
        Private mintCharacters As Integer

        ''' <summary>
        ''' Gets or sets the numeric amount of associated characters.
        ''' </summary>
        Public Property Characters() As Integer
            Get
                ' Any Integer is accepted, including zero or a negative number. This class
                ' applies no range, and a change raises PropertyChanged whether or not
                ' NotEnforced is True.
                Return mintCharacters
            End Get
            Set(ByVal intValue As Integer)
                If intValue <> mintCharacters Then
                    mintCharacters = intValue
                    RaiseEvent PropertyChanged(Me, New System.EventArgs)
                Else
                    mintCharacters = intValue
                End If
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Represents the un-enforced numeric counting property with days.
    ''' </summary>
    Public Class NotEnforcedNumericDays
        ''' <summary>
        ''' Represents a method that will handle any property being changed.
        ''' </summary>
        ''' <param name="sender">The owner of a property firing the event.</param>
        ''' <param name="e">Empty arguments</param>
        Public Delegate Sub PropertyChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

        ''' <summary>
        ''' Occurs when any property is changed.
        ''' </summary>            
        Public Event PropertyChanged As PropertyChangedEventHandler

        ''' <summary>
        ''' Compares the current NotEnforcedNumericDays object with another NotEnforcedNumericDays object for equality.
        ''' </summary>
        ''' <param name="obj">The object to compare to.</param>
        ''' <returns><c>True</c> if they have the same values; otherwise, <c>false</c>.</returns>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            ' Check for a NULL object and correct types.
            If obj Is Nothing OrElse Not Me.GetType() Is obj.GetType() Then Return False

            ' Define and Set variables.
            Dim objNEDaySelect As NotEnforcedNumericDays = CType(obj, NotEnforcedNumericDays)
            ' After the exact GetType check, an instance of a class derived from
            ' NotEnforcedNumericDays never equals a plain NotEnforcedNumericDays. Both
            ' NotEnforced and Days must match.
            Dim boolEquals As Boolean = False

            ' Compare the values in the properties.
            boolEquals = Me.NotEnforced = objNEDaySelect.NotEnforced AndAlso Me.Days = objNEDaySelect.Days

            ' Return whether equal.
            Return boolEquals
        End Function

        ' Define properties:
        Private mboolNotEnforced As Boolean = True

        ''' <summary>
        ''' Gets or sets whether the property is not enforced.
        ''' </summary>
        Public Property NotEnforced() As Boolean
            Get
                Return mboolNotEnforced
            End Get
            Set(ByVal value As Boolean)
                ' The event is raised only on an actual change, with this object as sender.
                ' That sender is what PolicySettings passes on.
                If value <> mboolNotEnforced Then
                    mboolNotEnforced = value
                    RaiseEvent PropertyChanged(Me, New System.EventArgs)
                Else
                    mboolNotEnforced = value
                End If
            End Set
        End Property

        ' Define properties:
        Private mintDays As Integer

        ''' <summary>
        ''' Gets or sets the numeric amount of associated days.
        ''' </summary>
        Public Property Days() As Integer
            Get
                ' Any Integer is accepted, including zero or a negative number. The days count
                ' is stored and compared even while NotEnforced is True.
                Return mintDays
            End Get
            Set(ByVal intValue As Integer)
                If intValue <> mintDays Then
                    mintDays = intValue
                    RaiseEvent PropertyChanged(Me, New System.EventArgs)
                Else
                    mintDays = intValue
                End If
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Represents the un-enforced numeric counting property with minutes.
    ''' </summary>
    Public Class NotEnforcedNumericMinutes
        ''' <summary>
        ''' Represents a method that will handle any property being changed.
        ''' </summary>
        ''' <param name="sender">The owner of a property firing the event.</param>
        ''' <param name="e">Empty arguments</param>
        Public Delegate Sub PropertyChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

        ''' <summary>
        ''' Occurs when any property is changed.
        ''' </summary>            
        Public Event PropertyChanged As PropertyChangedEventHandler

        ''' <summary>
        ''' Compares the current NotEnforcedNumericMinutes object with another NotEnforcedNumericMinutes object for equality.
        ''' </summary>
        ''' <param name="obj">The object to compare to.</param>
        ''' <returns><c>True</c> if they have the same values; otherwise, <c>false</c>.</returns>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            ' Check for a NULL object and correct types.
            If obj Is Nothing OrElse Not Me.GetType() Is obj.GetType() Then Return False

            ' Define and Set variables.
            Dim objNEMinSelect As NotEnforcedNumericMinutes = CType(obj, NotEnforcedNumericMinutes)
            ' After the exact GetType check, an instance of a class derived from
            ' NotEnforcedNumericMinutes never equals a plain one. Both NotEnforced and Minutes
            ' must match.
            Dim boolEquals As Boolean = False

            ' Compare the values in the properties.
            boolEquals = Me.NotEnforced = objNEMinSelect.NotEnforced AndAlso Me.Minutes = objNEMinSelect.Minutes

            ' Return whether equal.
            Return boolEquals
        End Function

        ' Define properties:
        Private mboolNotEnforced As Boolean = True

        ''' <summary>
        ''' Gets or sets whether the property is not enforced.
        ''' </summary>
        Public Property NotEnforced() As Boolean
            Get
                Return mboolNotEnforced
            End Get
            Set(ByVal value As Boolean)
                ' The event is raised only on an actual change, with this object as sender.
                ' That sender is what PolicySettings passes on.
                If value <> mboolNotEnforced Then
                    mboolNotEnforced = value
                    RaiseEvent PropertyChanged(Me, New System.EventArgs)
                Else
                    mboolNotEnforced = value
                End If
            End Set
        End Property

        ' Define properties:
        Private mintMinutes As Integer

        ''' <summary>
        ''' Gets or sets the numeric amount of associated minutes.
        ''' </summary>
        Public Property Minutes() As Integer
            Get
                ' Any Integer is accepted, including zero or a negative number. The minutes
                ' count is stored and compared even while NotEnforced is True.
                Return mintMinutes
            End Get
            Set(ByVal value As Integer)
                If value <> mintMinutes Then
                    mintMinutes = value
                    RaiseEvent PropertyChanged(Me, New System.EventArgs)
                Else
                    mintMinutes = value
                End If
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Represents the un-enforced numeric counting property with attempts.
    ''' </summary>
    Public Class NotEnforcedNumericAttempts
        ''' <summary>
        ''' Represents a method that will handle any property being changed.
        ''' </summary>
        ''' <param name="sender">The owner of a property firing the event.</param>
        ''' <param name="e">Empty arguments</param>
        Public Delegate Sub PropertyChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

        ''' <summary>
        ''' Occurs when any property is changed.
        ''' </summary>            
        Public Event PropertyChanged As PropertyChangedEventHandler

        ''' <summary>
        ''' Compares the current NotEnforcedNumericAttempts object with another NotEnforcedNumericAttempts object for equality.
        ''' </summary>
        ''' <param name="obj">The object to compare to.</param>
        ''' <returns><c>True</c> if they have the same values; otherwise, <c>false</c>.</returns>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean

            ' Check for a NULL object and correct types.
            If obj Is Nothing OrElse Not Me.GetType() Is obj.GetType() Then Return False

            ' Define and Set variables.
            Dim objNEAttSelect As NotEnforcedNumericAttempts = CType(obj, NotEnforcedNumericAttempts)
            ' NotEnforced and Attempts below are read from this instance, the same as
            ' Me.NotEnforced and Me.Attempts. Both must match the other object.
            Dim boolEquals As Boolean = False

            ' Compare the values in the properties.
            boolEquals = NotEnforced = objNEAttSelect.NotEnforced AndAlso Attempts = objNEAttSelect.Attempts

            ' Return whether equal.
            Return boolEquals

        End Function

        ' Define properties:
        Private mboolNotEnforced As Boolean = True

        ''' <summary>
        ''' Gets or sets whether the property is not enforced.
        ''' </summary>
        Public Property NotEnforced() As Boolean
            Get
                Return mboolNotEnforced
            End Get
            Set(ByVal value As Boolean)
                ' The event is raised only on an actual change, with this object as sender.
                ' That sender is what PolicySettings passes on.
                If value <> mboolNotEnforced Then
                    mboolNotEnforced = value
                    RaiseEvent PropertyChanged(Me, New System.EventArgs)
                Else
                    mboolNotEnforced = value
                End If
            End Set
        End Property

        ' Define properties:
        Private mintAttempts As Integer

        ''' <summary>
        ''' Gets or sets the numeric amount of associated attempts.
        ''' </summary>
        Public Property Attempts() As Integer
            Get
                ' Any Integer is accepted, including zero or a negative number. The attempts
                ' count is stored and compared even while NotEnforced is True.
                Return mintAttempts
            End Get
            Set(ByVal value As Integer)
                If value <> mintAttempts Then
                    mintAttempts = value
                    RaiseEvent PropertyChanged(Me, New System.EventArgs)
                Else
                    mintAttempts = value
                End If
            End Set
        End Property

    End Class

End Class
