Imports System.ComponentModel
Imports BelviMex.Diagnostics
Imports BelviMex.ProFicient
Imports BelviMex.Interop
Imports BelviMex.Utility

Namespace ProFicient.PF4Support

    Public Class IDEFStateManager

#Region "Type Declarations"

        ''' <summary>
        ''' The values fit in two bits to match the mask 3 applied to Var1. Var1 And 3 can still
        ''' yield 3, which is not a named state.
        ''' </summary>
        Public Enum States As Integer
            Unsuppressed = 0
            Suppressed = 1
            Declined = 2
        End Enum

        ''' <summary>
        ''' These are bit flags tested with And in Save. Both is Owner Or Partner (3), and
        ''' SigRequired (4) is separate, so Save() with Both never touches Var4.
        ''' </summary>
        Private Enum ProcessTypes As Integer
            Owner = 1
            Partner = 2
            Both = 3
            SigRequired = 4
        End Enum

        Public Enum ErrorCodes As Integer
            None = 0
            NoDatabase = 1
            NoConnection = 2
            NoDBInf = 3
            AddDBInfError = 4
            UpdateDBInfError = 5
            NoGUID = 6
        End Enum

#End Region 'Type Declarations

#Region "Declarations"

        'Define a constant that will indicate if an agent is "disabled"
        Private Const _DORVERIODisabled As Integer = 4
        ''' <summary>
        ''' This record type, together with the GUID in Str1, selects this manager's record in both
        ''' Load and Save.
        ''' </summary>
        Private Const _Typ As Integer = 12000

        'Object to hold the database setiings
        Private moDatabase As Interop.quameTo.Database
        Private moSignatures As Signatures

        'Local copy of the GUID for this sensor
        Private mstrGUID As String = "<undefined>"

        'Local copy of the state of this particular sensor
        Private meOwnerState As States
        Private mePartnerState As States
        Private meErrorCode As ErrorCodes
        Private moSyncLockObject As Object

        'Timing variables to avoid slamming the /IDEF database and allow for a dynamic update period
        Private mintReadInterval As Integer
        Private mdatLastReadTime As Date

        'Enable Events Variables
        Private mblnEnableEvents As Boolean
        Private mblnSignaturesRequired As Boolean

        ''' <summary>
        ''' AutoReset is False and the Elapsed handler restarts the timer itself, so ticks never
        ''' overlap. Elapsed runs on a thread-pool thread.
        ''' </summary>
        Private WithEvents mtmrReloadStates As Timers.Timer

        'Diagnostic Variables
        Private moEventLogger As EventLogger

#End Region 'Declarations

#Region "Constructors"

        Public Sub New(ByVal database As Interop.quameTo.Database)

            'Create an event logger
            moEventLogger = New EventLogger()
            moEventLogger.ComponentName = "ProFicient\PF4Support\IDEFStateManager"
            moSyncLockObject = New Object

            'Copy a reference to the database
            moDatabase = database
            If moDatabase Is Nothing Then
                LogEvent(EventLogger.EventSeverity.Warning, "No database was provided")
            End If

            'WARNING: This instance does not have an initial GUID associated
            'with it.  The GUID property must be set before operations work.

            'Load the signatures
            moSignatures = New Signatures(moDatabase)
            If moDatabase IsNot Nothing Then
                moSignatures.Load()
            End If

            ' An empty GUID makes Load and Save return without touching the record, so this
            ' instance does nothing with the database until the GUID property is set.
            mstrGUID = ""
            meOwnerState = States.Unsuppressed
            mePartnerState = States.Unsuppressed
            mintReadInterval = INI.IniFile.GetValue(Of Integer)(INI.HiveConstants.LocalMachine, "IDEF", "StateManagerReadInterval", 10)
            LogEvent(EventLogger.EventSeverity.Information, "State Interval Set to '" & mintReadInterval.ToString & " seconds")
            mdatLastReadTime = Now()

            'Setup the timer objects
            mblnEnableEvents = False
            mtmrReloadStates = New Timers.Timer()
            ' This is only the polling period. How often the record is actually reread is set by
            ' mintReadInterval, which defaults to 10 seconds from the INI file.
            mtmrReloadStates.Interval = 10000
            mtmrReloadStates.AutoReset = False
            mtmrReloadStates.Stop()

        End Sub

        ''' <summary>
        ''' GUID must not be Nothing, because Load reads its Length. Unlike the other constructor,
        ''' this one loads the record at once, starting from Unsuppressed states. Change events
        ''' raised here reach no handler attached later.
        ''' </summary>
        Public Sub New(ByVal GUID As String, ByVal database As Interop.quameTo.Database)

            'Create an event logger
            moEventLogger = New EventLogger()
            moEventLogger.ComponentName = "ProFicient\PF4Support\IDEFStateManager"

            'Assign a GUID to this instance
            mstrGUID = GUID
            moSyncLockObject = New Object

            'Copy a reference to the database
            moDatabase = database
            moSignatures = New Signatures(moDatabase)
            If moDatabase Is Nothing Then
                LogEvent(EventLogger.EventSeverity.Warning, "No database was provided")
            Else
                moSignatures.Load()
            End If
            mintReadInterval = INI.IniFile.GetValue(Of Integer)(INI.HiveConstants.LocalMachine, "IDEF", "StateManagerReadInterval", 10)
            LogEvent(EventLogger.EventSeverity.Information, "State Interval Set to '" & mintReadInterval.ToString & " seconds")

            'Setup the timer objects
            mblnEnableEvents = False
            mtmrReloadStates = New Timers.Timer()
            ' This polls every second, against ten in the other constructor; either way, reloads
            ' wait for mintReadInterval.
            mtmrReloadStates.Interval = 1000
            mtmrReloadStates.AutoReset = False
            mtmrReloadStates.Stop()


            'Set the inital Date/Time
            mdatLastReadTime = Now()
            Me.Load()

        End Sub

#End Region 'Constructors

#Region "Events"

        ''' <summary>
        ''' These events are raised from Load and Save while the sync lock is held, on whichever
        ''' thread called them, the timer's thread-pool thread included. The ID passed is the GUID.
        ''' </summary>
        Public Event OwnerStateChanged(ByVal ID As String)
        Public Event PartnerStateChanged(ByVal ID As String)

#End Region 'Events

#Region "Properties"

        Public Property Signatures() As Signatures
            Get
                Return moSignatures
            End Get
            Set(ByVal value As Signatures)
                moSignatures = value
            End Set
        End Property

        Public Property GUID() As String
            Get
                Return mstrGUID
            End Get
            Set(ByVal Value As String)
                ' Setting the GUID replaces the signature list, dropping one assigned through the
                ' Signatures property, then loads the record for the new GUID. The cached states
                ' are not reset first, so they are compared with the new record and may raise
                ' change events.
                mstrGUID = Value

                moSignatures = New Signatures(moDatabase)
                If moDatabase IsNot Nothing Then
                    moSignatures.Load()
                End If

                Me.Load()
            End Set
        End Property

        ''' <summary>
        ''' The getter reloads only when more than mintReadInterval whole seconds have passed since
        ''' the last Load or successful Save. Otherwise the cached value is returned, which may lag
        ''' the database by up to that interval. Example: with an interval of 10, a last read 11 s
        ''' ago reloads, but one 10 s ago does not.
        ''' </summary>
        Public Property OwnerState() As States
            Get

                'Check the read timer
                If (DateDiff(DateInterval.Second, mdatLastReadTime, Now) > mintReadInterval) Then
                    Me.Load()
                    LogEvent(EventLogger.EventSeverity.Information, "Owner State queried - Retrieved from Database" & vbCrLf & "Owner State = " & meOwnerState.ToString)
                    Return meOwnerState
                Else
                    LogEvent(EventLogger.EventSeverity.Information, "Owner State Queried" & vbCrLf & "Owner State = " & meOwnerState.ToString)
                    Return meOwnerState
                End If

            End Get
            Set(ByVal value As States)

                'If the state is the same, don't bother saving the value
                If meOwnerState = value Then
                    ' The comparison is against the cached value, which may be stale. An equal
                    ' value skips the database entirely, even if the record now holds something
                    ' else.
                    Exit Property
                End If

                'Copy the property value to the internal variable
                meOwnerState = value

                'Write the record to the database
                Me.Save(ProcessTypes.Owner)

            End Set
        End Property

        Public Property PartnerState() As States
            Get

                'Check the read timer
                If (DateDiff(DateInterval.Second, mdatLastReadTime, Now) > mintReadInterval) Then
                    Me.Load()
                    LogEvent(EventLogger.EventSeverity.Information, "Partner State queried - Retrieved from Database" & vbCrLf & "Partner State = " & mePartnerState.ToString)
                Else
                    LogEvent(EventLogger.EventSeverity.Information, "Partner State queried" & vbCrLf & "Partner State = " & mePartnerState.ToString)
                End If

                Return mePartnerState

            End Get
            Set(ByVal value As States)

                'If the state is the same, don't bother saving the value
                If mePartnerState = value Then
                    Exit Property
                End If

                'Copy the property value to the internal variable
                mePartnerState = value

                'Write the state to the database
                Me.Save(ProcessTypes.Partner)

            End Set
        End Property

        Public Property SignaturesRequired As Boolean
            Get
                'Return object reference
                LogEvent(EventLogger.EventSeverity.Information, "Signature Requirement Queried" & vbCrLf & mblnSignaturesRequired.ToString)
                Return mblnSignaturesRequired
            End Get
            Set(ByVal value As Boolean)

                'Check for a change
                If mblnSignaturesRequired = value Then
                    Exit Property
                End If

                'Save the new state and update the database
                mblnSignaturesRequired = value
                Save(ProcessTypes.SigRequired)
            End Set
        End Property

        ''' <summary>
        ''' The change events fire from Load and Save regardless of this flag. It only starts or
        ''' stops the background reload.
        ''' </summary>
        Public Property EnableEvents() As Boolean
            Get
                Return mblnEnableEvents
            End Get
            Set(ByVal Value As Boolean)
                mblnEnableEvents = Value
                'Change the polling timer
                If mblnEnableEvents Then
                    LogEvent(EventLogger.EventSeverity.Information, "Staring Event Handling")
                    mtmrReloadStates.Start()
                Else
                    LogEvent(EventLogger.EventSeverity.Information, "Stopping Event Handling")
                    mtmrReloadStates.Stop()
                End If
            End Set
        End Property

#End Region 'Properties

#Region "Public Methods"

        Public Function CheckClientID(ByVal ClientID As String) As Signature.ReceptionFlags

            ' When signatures are not required, every client is accepted, including a missing or
            ' empty ID.
            If mblnSignaturesRequired Then
                'Check if a client ID was provided
                If ClientID Is Nothing Then
                    Return Signature.ReceptionFlags.Decline
                End If

                If ClientID = "" Then
                    Return Signature.ReceptionFlags.Decline
                End If

                'Get the reception flag for this signature
                Dim moSig As Signature
                moSig = moSignatures.Item(ClientID)
                LogEvent(EventLogger.EventSeverity.Information, "Client ID Checked = " & moSig.ReceptionFlag.ToString)
                Return moSig.ReceptionFlag
            Else
                'If signatures are not required, then just return accept
                LogEvent(EventLogger.EventSeverity.Information, "Client ID Checked = Accept")
                Return Signature.ReceptionFlags.Accept
            End If

        End Function

        ''' <summary>
        ''' This reads the cached meOwnerState without the interval reload done by the OwnerState
        ''' getter. A Declined owner is treated like Unsuppressed, and Case Else catches values
        ''' outside the enum, such as 3 from Var1 And 3.
        ''' </summary>
        Public Function CheckClientState(ByVal ClientID As String) As States
            'Defined rules for the state of a PartnerClient
            '  If the OwnerState is "Suppressed", then the PartnerState is "Suppressed"
            '  If the OwnerState is "Unsuppressed" and a valid client ID is provided,
            '    the SubscriberState = OwnerState; else SubscriberState = "Declined"
            '  If the OwnerState is anything else, the SubscriberState is unsuppressed

            Select Case meOwnerState
                Case States.Suppressed
                    Return States.Suppressed
                Case States.Unsuppressed, States.Declined
                    If mblnSignaturesRequired Then
                        ' Only a Decline flag declines the client. Any other reception flag falls
                        ' through to Unsuppressed.
                        If Me.CheckClientID(ClientID) = Signature.ReceptionFlags.Decline Then

                            'Client is not being accepted, return DECLINE
                            LogEvent(EventLogger.EventSeverity.Information, "Client State is DECLINE")
                            Return States.Declined
                        End If
                    End If
                    'Client is good to go, return UNSUPPRESSED
                    LogEvent(EventLogger.EventSeverity.Information, "Client State is UNSUPPRESSED")
                    Return States.Unsuppressed
                Case Else
                    'Anything else we allow, return UNSUPPRESSED
                    LogEvent(EventLogger.EventSeverity.Information, "Client State is UNSUPPRESSED")
                    Return States.Unsuppressed
            End Select

        End Function

#End Region 'Public Methods

#Region "Private Methods"

        ''' <summary>
        ''' Returns False when there is no database, no GUID or no connection. mdatLastReadTime is
        ''' updated before those checks, so a failing load is retried no more than once per interval
        ''' by the getters and the timer. It connects only when not already connected, and
        ''' disconnects only a connection it opened.
        ''' </summary>
        Private Function Load() As Boolean
            'This routine will populate the OwnerState and PartnerState
            'for member GUID based on the records in the IDEF database

            LogEvent(EventLogger.EventSeverity.Information, "Loading State Information")

            Dim mblnClose As Boolean = False
            Dim moDbInf As Interop.quameTo.DbInf

            'Perform a Lock in the database
            SyncLock moSyncLockObject

                'Update the last read date/time
                'No need to lock the mdatLastReadTime as it will
                'be handled with Load/Save operation.
                mdatLastReadTime = Now()
                LogEvent(EventLogger.EventSeverity.Information, "Setting Last Read Time to Now '" & Now().ToString & "'")

                'Reset the error code to default blank
                meErrorCode = ErrorCodes.None

                'Check on the requirements to continue
                If moDatabase Is Nothing Then
                    meErrorCode = ErrorCodes.NoDatabase
                    LogEvent(EventLogger.EventSeverity.Warning, "DATABASE OBJECT MISSING!")
                    Return False
                ElseIf mstrGUID.Length = 0 Then
                    meErrorCode = ErrorCodes.NoGUID
                    LogEvent(EventLogger.EventSeverity.Warning, "GUID MISSING")
                    Return False
                Else
                    'Open a connection to the database
                    'Always enforce the user name and set the mblnclose
                    'flag if we had to set this database.
                    If Not moDatabase.IsConnected Then
                        moDatabase.UserName = "IDEF"
                        mblnClose = True

                        If Not moDatabase.Connect(4096, 0) Then
                            meErrorCode = ErrorCodes.NoConnection
                            LogEvent(EventLogger.EventSeverity.Warning, "UNABLE TO OPEN DATABASE" & vbCrLf _
                                    & "DSN=" & moDatabase.DSN & vbCrLf _
                                    & "User=" & moDatabase.UserName)
                            Return False
                        End If
                    End If

                    'Get a Database Info component initialized
                    moDbInf = New Interop.quameTo.DbInf()
                    moDbInf.Typ = _Typ
                    moDbInf.TypFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
                    moDbInf.Str1 = mstrGUID
                    moDbInf.Str1Flag = Interop.quameTo.SQLFlagConstants.WhereEqual

                    'Try to find the record for this GUID
                    If moDbInf.Find(moDatabase, 0) Then
                        ' Var1 packs the owner state in its low two bits (mask 3) and a disabled
                        ' flag in the bit worth 4 (_DORVERIODisabled). When the flag is set, the owner
                        ' state is forced to Suppressed whatever the low bits hold; otherwise the
                        ' low bits are copied. Example: Var1 = 6 reads as Suppressed, and Var1 = 2
                        ' reads as Declined.
                        LogEvent(EventLogger.EventSeverity.Information, "Record Retrieved for GUID '" & mstrGUID & "'" & vbCrLf _
                                & "Var1=" & moDbInf.Var1.ToString & vbCrLf _
                                & "Var2=" & moDbInf.Var2.ToString & vbCrLf _
                                & "Var3=" & moDbInf.Var3.ToString & vbCrLf _
                                & "Var4=" & moDbInf.Var4.ToString & vbCrLf _
                                & "Str1=" & moDbInf.Str1 & vbCrLf _
                                & "Str2=" & moDbInf.Str2)
                        'The record is available, set the member variables accordingly
                        'Owner state

                        If (moDbInf.Var1 And _DORVERIODisabled) = _DORVERIODisabled Then
                            LogEvent(EventLogger.EventSeverity.Information, "LOCKED by BelviMex")

                            'Current state is DISABLED at the database.
                            'Assume the point is SUPPRESSED
                            If meOwnerState <> States.Suppressed Then

                                'The local state is not in agreement with the database
                                LogEvent(EventLogger.EventSeverity.Information, "State Change - assumed SUPPRESSED based on Lock")
                                meOwnerState = States.Suppressed
                                RaiseEvent OwnerStateChanged(mstrGUID)

                            End If

                        ElseIf meOwnerState <> (moDbInf.Var1 And 3) Then
                            LogEvent(EventLogger.EventSeverity.Information, "OnwerState Changed from " & meOwnerState.ToString)
                            ' The local state is not in agreement with the database
                            meOwnerState = moDbInf.Var1 And 3
                            LogEvent(EventLogger.EventSeverity.Information, "Current OwnerState is " & meOwnerState.ToString)
                            RaiseEvent OwnerStateChanged(mstrGUID)
                        Else
                            'The state has not been changed
                            LogEvent(EventLogger.EventSeverity.Information, "OwnerState Unchanged '" & meOwnerState.ToString & "'")
                        End If

                        'Partner state
                        If mePartnerState <> moDbInf.Var2 Then
                            'The local state is not in agreement with the database
                            LogEvent(EventLogger.EventSeverity.Information, "PartnerState Changed from " & mePartnerState.ToString)
                            ' Var2 is copied whole, without the mask applied to Var1.
                            mePartnerState = moDbInf.Var2
                            LogEvent(EventLogger.EventSeverity.Information, "Current Partner State is " & mePartnerState.ToString)
                            RaiseEvent PartnerStateChanged(mstrGUID)
                        End If

                        ' Both -1 and 0 read as not required. Any other value leaves
                        ' mblnSignaturesRequired as it was, whereas Save treats everything but 1
                        ' as False.
                        Select Case moDbInf.Var4
                            Case Is = -1
                                'No Change
                                mblnSignaturesRequired = False
                            Case Is = 0
                                'No, signatures are NOT required
                                mblnSignaturesRequired = False
                            Case Is = 1
                                'Yes, signatures ARE required
                                mblnSignaturesRequired = True
                        End Select

                        If mblnClose Then
                            moDatabase.Disconnect()
                        End If

                        'No error was raised
                        Return True

                    Else
                        ' A missing record is created from the in-memory values, so a new GUID
                        ' starts with the current states. Var4 is set only when signatures are
                        ' required.
                        LogEvent(EventLogger.EventSeverity.Information, "Record not found - Creating new entry")
                        'The record was not found, create it using the current member variables
                        moDbInf.Str1 = mstrGUID
                        moDbInf.Var1 = meOwnerState
                        moDbInf.Var2 = mePartnerState

                        If mblnSignaturesRequired Then
                            moDbInf.Var4 = 1
                        End If

                        If Not moDbInf.Add(moDatabase, 0) Then
                            meErrorCode = ErrorCodes.AddDBInfError
                            moDbInf.Clear()
                        End If

                        If mblnClose Then
                            moDatabase.Disconnect()
                        End If

                        Return True

                    End If
                End If

            End SyncLock

        End Function

        Private Function Save() As Boolean
            Return Save(ProcessTypes.Both)
        End Function

        Private Function UpdateOwner() As Boolean
            Return Save(ProcessTypes.Owner)
        End Function

        Private Function UpdatePartner() As Boolean
            Return Save(ProcessTypes.Partner)
        End Function

        Private Function Save(ByVal ProcessType As ProcessTypes) As Boolean
            'Initialize key values
            Dim mblnClose As Boolean = False
            Dim moDbInf As Interop.quameTo.DbInf
            Dim mintResult As Integer

            LogEvent(EventLogger.EventSeverity.Information, "Saving State Information")

            'Perform a Lock in the database
            SyncLock moSyncLockObject

                'Set the error code to none
                meErrorCode = ErrorCodes.None

                'Check on the requirements to continue
                If moDatabase Is Nothing Then
                    LogEvent(EventLogger.EventSeverity.Warning, "DATABASE OBJECT MISSING!")
                    Return True
                ElseIf mstrGUID.Length = 0 Then
                    meErrorCode = ErrorCodes.NoGUID
                    LogEvent(EventLogger.EventSeverity.Warning, "GUID MISSING!")
                    Return False
                Else
                    'Open a connection to the database
                    'Always enforce the user name and set the mblnclose
                    'flag if we had to set this database.
                    If Not moDatabase.IsConnected Then
                        moDatabase.UserName = "IDEF"
                        mblnClose = True

                        If Not moDatabase.Connect(4096, 0) Then
                            meErrorCode = ErrorCodes.NoConnection
                            LogEvent(EventLogger.EventSeverity.Warning, "UNABLE TO OPEN DATABASE")
                            Return False
                        End If
                    End If
                End If

                'Get a Database Info component initialized
                moDbInf = New Interop.quameTo.DbInf()
                moDbInf.Typ = _Typ
                moDbInf.TypFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
                moDbInf.Str1 = mstrGUID
                moDbInf.Str1Flag = Interop.quameTo.SQLFlagConstants.WhereEqual

                'Try to find the record for this GUID
                If moDbInf.Find(moDatabase, 0) Then
                    LogEvent(EventLogger.EventSeverity.Information, "Record Retrieved for GUID '" & mstrGUID & "'" & vbCrLf _
                            & "Var1=" & moDbInf.Var1.ToString & vbCrLf _
                            & "Var2=" & moDbInf.Var2.ToString & vbCrLf _
                            & "Var3=" & moDbInf.Var3.ToString & vbCrLf _
                            & "Var4=" & moDbInf.Var4.ToString & vbCrLf _
                            & "Str1=" & moDbInf.Str1 & vbCrLf _
                            & "Str2=" & moDbInf.Str2)

                    'Check if the caller requested an update on OwnerState
                    If (ProcessType And ProcessTypes.Owner) = ProcessTypes.Owner Then

                        'Set the desired value and maintain any suspended state
                        mintResult = meOwnerState Or moDbInf.Var1 And _DORVERIODisabled
                        ' mintResult is meOwnerState Or (Var1 And _DORVERIODisabled), because And binds
                        ' tighter than Or. This keeps the disabled bit already in the record
                        ' through the write. Example: meOwnerState Unsuppressed (0) with Var1 = 5
                        ' gives 4. Only the low two bits are compared here to decide whether the
                        ' owner state changed.
                        If (moDbInf.Var1 And 3) <> (mintResult And 3) Then
                            'Notify of the state change
                            LogEvent(EventLogger.EventSeverity.Information, "OwnerState has changed to " & meOwnerState.ToString)
                            ' The event is raised before the record is written, so handlers see
                            ' the change even if Edit fails below.
                            RaiseEvent OwnerStateChanged(mstrGUID)
                        End If

                        'Set Owner State
                        If moDbInf.Var1 <> mintResult Then
                            LogEvent(EventLogger.EventSeverity.Information, "OwnerState has changed to " & meOwnerState.ToString & " without suspension")
                            moDbInf.Var1 = mintResult
                            moDbInf.Var1Flag = Interop.quameTo.SQLFlagConstants.UpdateField
                        End If

                    End If

                    'Check if the caller requested an update on PartnerState
                    If (ProcessType And ProcessTypes.Partner) = ProcessTypes.Partner Then
                        If moDbInf.Var2 <> mePartnerState Then
                            moDbInf.Var2 = mePartnerState
                            moDbInf.Var2Flag = Interop.quameTo.SQLFlagConstants.UpdateField
                            LogEvent(EventLogger.EventSeverity.Information, "PartnerState has changed to " & mePartnerState.ToString)
                            RaiseEvent PartnerStateChanged(mstrGUID)
                        End If

                    End If

                    'Check if the caller requested an update on RequireSignatures
                    If (ProcessType And ProcessTypes.SigRequired) = ProcessTypes.SigRequired AndAlso moDbInf.Var4 <> -1 Then
                        ' A record whose Var4 is -1 is never changed by this block. The local flag
                        ' is reset from the record further down, so setting SignaturesRequired on
                        ' such a record leaves it False.
                        If mblnSignaturesRequired Then
                            'Only change if the value is not 1
                            If moDbInf.Var4 <> 1 Then
                                moDbInf.Var4 = 1
                                moDbInf.Var4Flag = Interop.quameTo.SQLFlagConstants.UpdateField
                            End If
                        Else
                            'Only change if the value is not 0
                            If moDbInf.Var4 <> 0 Then
                                moDbInf.Var4 = 0
                                moDbInf.Var4Flag = Interop.quameTo.SQLFlagConstants.UpdateField
                            End If
                        End If

                    End If

                    'Pull the state changes from the database into the local
                    'memory for syncrhonization
                    If mePartnerState <> moDbInf.Var2 Then
                        mePartnerState = moDbInf.Var2
                        LogEvent(EventLogger.EventSeverity.Warning, "Setting newest PartnerState to " & mePartnerState.ToString)
                        RaiseEvent PartnerStateChanged(mstrGUID)
                    End If

                    ' With the disabled bit set, the requested owner state is still written to the
                    ' low bits of Var1, but the local value becomes Suppressed. The OwnerState
                    ' getter then reports Suppressed even right after a different value was set.
                    If (moDbInf.Var1 And _DORVERIODisabled) = _DORVERIODisabled Then
                        If meOwnerState <> States.Suppressed Then
                            ' Current state is DISABLED at the database.
                            ' Assume the point is SUPPRESSED
                            meOwnerState = States.Suppressed
                            LogEvent(EventLogger.EventSeverity.Warning, "Setting newest OwnerState to " & meOwnerState.ToString)
                            RaiseEvent OwnerStateChanged(mstrGUID)
                        End If
                    ElseIf meOwnerState <> (moDbInf.Var1 And 3) Then
                        ' The local state is not in agreement with the database
                        meOwnerState = moDbInf.Var1 And 3
                        LogEvent(EventLogger.EventSeverity.Warning, "Setting newest OwnerState(B) to " & meOwnerState.ToString)
                        RaiseEvent OwnerStateChanged(mstrGUID)
                    End If

                    'Update the signature requirement
                    If moDbInf.Var4 = 1 Then
                        mblnSignaturesRequired = True
                    Else
                        mblnSignaturesRequired = False
                    End If

                    'Save the updated record to the database
                    LogEvent(EventLogger.EventSeverity.Information, "Updating Retrieved for GUID '" & mstrGUID & "'" & vbCrLf _
                            & "Var1=" & moDbInf.Var1.ToString & vbCrLf _
                            & "Var2=" & moDbInf.Var2.ToString & vbCrLf _
                            & "Var3=" & moDbInf.Var3.ToString & vbCrLf _
                            & "Var4=" & moDbInf.Var4.ToString & vbCrLf _
                            & "Str1=" & moDbInf.Str1 & vbCrLf _
                            & "Str2=" & moDbInf.Str2)
                    If Not moDbInf.Edit(moDatabase) Then
                        meErrorCode = ErrorCodes.UpdateDBInfError
                        LogEvent(EventLogger.EventSeverity.Failure, "Unable to save record")
                        If mblnClose Then
                            moDatabase.Disconnect()
                        End If
                        Return False
                    Else
                        ' On success the record counts as freshly read, so the getters skip
                        ' reloading for another interval.
                        mdatLastReadTime = Now()
                        If mblnClose Then
                            moDatabase.Disconnect()
                        End If
                        Return True
                    End If
                Else
                    'Setup the record with the owner an partner state information
                    moDbInf.Str1 = mstrGUID
                    moDbInf.Var1 = meOwnerState
                    moDbInf.Var2 = mePartnerState

                    If mblnSignaturesRequired Then
                        moDbInf.Var4 = 1
                    End If

                    ' If the record has not been found in the database at all,
                    ' add the record based on the current owner and partner states
                    LogEvent(EventLogger.EventSeverity.Information, "Adding for GUID '" & mstrGUID & "'" & vbCrLf _
                            & "Var1=" & moDbInf.Var1.ToString & vbCrLf _
                            & "Var2=" & moDbInf.Var2.ToString & vbCrLf _
                            & "Var3=" & moDbInf.Var3.ToString & vbCrLf _
                            & "Var4=" & moDbInf.Var4.ToString & vbCrLf _
                            & "Str1=" & moDbInf.Str1 & vbCrLf _
                            & "Str2=" & moDbInf.Str2)
                    If Not moDbInf.Add(moDatabase, 0) Then
                        meErrorCode = ErrorCodes.AddDBInfError
                        If mblnClose Then
                            moDatabase.Disconnect()
                        End If
                        Return False
                    End If

                    If mblnClose Then
                        moDatabase.Disconnect()
                    End If
                    Return True
                End If

            End SyncLock

        End Function

#End Region 'Private Methods

#Region "Event Handlers"

        ''' <summary>
        ''' This handler uses &lt; where the getters use &gt;, so at exactly mintReadInterval
        ''' seconds the timer reloads and the getters do not. Exceptions from both loads are caught
        ''' so the restart at the end is always reached.
        ''' </summary>
        Private Sub mtmrReloadStates_Elapsed(ByVal sender As Object, ByVal e As Timers.ElapsedEventArgs) Handles mtmrReloadStates.Elapsed

            'This event of this component is reserved for reloading the state information
            'and the signature list only.

            'Is it time to RELOAD the state?
            If (DateDiff(DateInterval.Second, mdatLastReadTime, Now) < mintReadInterval) Then

                'No need to do any more, just make sure we are still monitoring
                If mblnEnableEvents Then mtmrReloadStates.Start()
                Exit Sub

            Else 'Time to re-check the State Record
                LogEvent(EventLogger.EventSeverity.Information, "Time to re-check the State Record")

                'Reload the owner and partner states
                Try
                    Me.Load()
                Catch ex As Exception
                    ' We don't want to cause a failure of this system; re-running
                    ' will correct the errors
                End Try

                'Reload the signatures
                'NOTE: We want to keep these in sync with the most recent 
                '      state so we also refresh the signature list
                Try
                    moSignatures.Load()
                Catch ex As Exception
                    ' We don't want to cause a failure of this system; re-running
                    ' will correct the errors
                End Try
                LogEvent(EventLogger.EventSeverity.Information, "State Records Updated!")
            End If

            'Re-start the evaluation timer if value
            If mblnEnableEvents Then mtmrReloadStates.Start()

        End Sub

#End Region 'Event Handlers

#Region "Diagnostic Methods"

        ''' <summary>
        ''' Every message carries the current GUID, which stays empty until it is set on instances
        ''' built without one.
        ''' </summary>
        Private Sub LogEvent(ByVal Severity As EventLogger.EventSeverity, ByVal Message As String)

            moEventLogger.LogEvent(Severity, Message & vbCrLf & "GUID=" & mstrGUID, False)

        End Sub

#End Region 'Diagnostic Methods

    End Class

End Namespace
