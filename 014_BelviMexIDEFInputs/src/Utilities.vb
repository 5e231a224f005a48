' Wraps the COM Database object in routines that return a Boolean success and report failures
' through the supplied EventLogger. ConnectToDSN is the main path: it clears any old session, sets
' the DSN, the error-posting mode and the 'IDEF' user, calls AuthenticateToDB, then calls Connect,
' and returns a fresh IsConnected reading. AddServiceCredentials reuses that path when the object
' is not connected, then ensures an EmplInf row with Epid 'IDEF' exists, looked up through
' ResolveEmplInfName. DisconnectDB treats a missing or already closed object as success.
Imports System.Runtime.InteropServices

Friend Module Utilities

    '
    'RETURN VALUES:
    '   - True, Successful authentication
    '   - False, Unsuccessful;
    '       * Logs errors/warnings explaining failure
    '----------------------------------------
    Private Function AuthenticateToDB( _
            ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
            ByRef Database As BelviMex.Interop.quameTo.Database) _
            As Boolean

        If (Database Is Nothing) Then
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                "Database object does not exist - Cannot authenticate!", False)
            Return False
        End If

        ' An object that is already authenticated returns True with no logging and no second
        ' Authenticate call, so repeated calls do no further work.
        If (Database.IsAuthenticated()) Then
            Return True
        End If

        Dim hWnd As Object
        ' The value passed is the number of minute boundaries from the DateSerial base to the
        ' local clock, boxed as an Integer; one day past the base gives 1440, and Integer range
        ' lasts thousands of years.
        Try
            'If not authenticated, try to authenticate
            hWnd = CInt(DateDiff(DateInterval.Minute, DateSerial(1980, 1, 1), Now))
            ' hWnd goes in as an in/out VARIANT, so the component may rewrite it. A refusal of the
            ' credentials comes back as a False result rather than an exception.
            If (False = CBool(Database.Authenticate(hWnd))) Then
                ' Reached when the returned VARIANT converts to False (CBool of Nothing is also
                ' False); a value that cannot be converted throws instead and is logged by the
                ' Catch. UserName was set by ConnectToDSN.
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                    "Unable to authenticate database! The credentials of user '" & Database.UserName & "' were refused.", False)
                Return False
            End If
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                "[---] Database authenticated successfully!", False)
            Return True
        Catch ex As Exception
            'Failure
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                "Unable to authenticate database!" & vbNewLine & _
                "1. Verify the EIS service has log-in credentials" & vbNewLine & _
                "2. Edit the configuration to ensure Username and Password are correct" & vbNewLine & _
                "3. or, Verify a EmplInf record exists for the 'IDEF' user (step 2 will create this)" & vbNewLine & _
                    ex.Message, False)
            ' Any COM or conversion exception from Authenticate ends here: the troubleshooting
            ' text is logged with the exception message, and False is returned instead of the
            ' exception propagating.
            Return False
        End Try
    End Function

    '
    'RETURN VALUES:
    '   - True, Successful connection and authentication
    '   - False, Unsuccessful;
    '       * Logs errors/warnings explaining failure
    '----------------------------------------
    Friend Function ConnectToDSN( _
            ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
            ByRef Database As BelviMex.Interop.quameTo.Database, _
            ByVal DSN As String) _
            As Boolean
        'Verify Database is open and authenticated
        If (Database Is Nothing) Then
            ' This check sits outside the Try, so a missing object is logged and refused before
            ' any COM call is made.
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                "Database object is not available - Connection aborted!", False)
            Return False
        End If

        ' A connected object returns True at once, leaving DSN, user and error mode untouched even
        ' if the DSN argument names a different source.
        If (Database.IsConnected() = True) Then
            Return True
        End If
        Try
            Try
                ' Any earlier session is closed first, with both its result and any exception
                ' ignored, so a failure here never stops the new attempt.
                Database.Disconnect()
            Catch ex As Exception
            End Try

            ' A blank or whitespace-only DSN is refused before the DSN property is set; a Nothing
            ' DSN makes Trim throw, and the outer Catch logs it.
            If (DSN.Trim.Length = 0) Then
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                    "No database specified", False)
                Return False
            End If

            ' DSN, error mode and user name must all be set before AuthenticateToDB, whose refusal
            ' message reads UserName, and authentication must come before Connect.
            Database.DSN = DSN
            Database.PostErrors(BelviMex.Interop.quameTo.DatabaseAccessErrorConstants.LogErrorsOnly)
            Database.UserName = "IDEF"

            If (False = AuthenticateToDB(EventLogger, Database)) Then
                Return False
            End If
            If (False = Database.Connect(4096, 0)) Then
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                    "Unable to connect to DSN '" & DSN & "'", False)
                Return False
            End If

            ' The result comes from IsConnected rather than from Connect's return value, so True
            ' needs both to agree.
            Return Database.IsConnected
        Catch ex As Exception
            'Failure
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                "Unable to open Database connection!" & vbNewLine & ex.Message, False)
            ' Authenticate errors are already handled inside AuthenticateToDB; this Catch covers
            ' Trim, the property setters, PostErrors and Connect.
            Return False
        End Try
    End Function

    '
    'RETURN VALUES:
    '   - True, Successful connection and authentication
    '   - False, Unsuccessful;
    '----------------------------------------
    Private Function AddServiceCredentials( _
            ByRef DataBase As BelviMex.Interop.quameTo.Database, _
            ByRef EventLogger As BelviMex.Diagnostics.EventLogger) _
            As Boolean

        If (DataBase Is Nothing) Then
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                "Database object does not exist - Cannot add service credentials", False)
            Return False
        End If

        'VERIFY CONNECTION
        If (DataBase.IsConnected = False) Then
            ' When not connected, the DSN already stored on the object is reused, and an empty
            ' stored DSN stops the routine here.
            If (DataBase.DSN.Length = 0) Then
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                    "Database object not initialized with a DSN - Cannot add service credentials", False)
                Return False
            End If

            ' ConnectToDSN also authenticates as 'IDEF' and logs its own failures, so only False
            ' is passed up.
            If (False = ConnectToDSN(EventLogger, DataBase, DataBase.DSN)) Then
                Return False
            End If
        End If

        'VERIFY EMPLOYEE IS IN EMPLINF
        Dim Empl As BelviMex.Interop.quameTo.EmplInf
        Empl = ResolveEmplInfName(DataBase, "IDEF")
        ' An Empl of 0 on the looked-up record is taken to mean no row matched Epid 'IDEF'.
        If (Empl.Empl = 0) Then
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                "Adding 'IDEF' to Empl_Inf table", False)

            ' A new EmplInf filled with only Epid and Name is added with default Options 0, so
            ' neither NoAutomaticID nor NoAutomaticDate is set.
            Empl = New BelviMex.Interop.quameTo.EmplInf()
            Empl.Epid = "IDEF"
            Empl.Name = "IDEF"
            If (False = Empl.Add(DataBase)) Then
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                    "Unable to add 'IDEF' to Empl_Inf table!", False)
                Return False
            End If
        End If

        ' True covers both an existing 'IDEF' row and a successful Add.
        Return True
    End Function

    Private Function ResolveEmplInfName( _
            ByRef Database As BelviMex.Interop.quameTo.Database, _
            ByVal Name As String) _
            As BelviMex.Interop.quameTo.EmplInf

        ' Epid with WhereEqual selects rows whose Epid equals 'IDEF'. Find's Boolean result is
        ' discarded, so callers inspect the returned object's fields, such as Empl, to tell
        ' whether a match was loaded.
        Dim Result As New BelviMex.Interop.quameTo.EmplInf()
        Result.Epid = "IDEF"
        Result.EpidFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
        Result.Find(Database)
        Return Result
    End Function

    '
    'RETURN VALUES:
    '   - True, Disconnected or already disconnected
    '   - False, Unsuccessful;
    '----------------------------------------
    Friend Function DisconnectDB( _
            ByRef Database As BelviMex.Interop.quameTo.Database, _
            ByRef EventLogger As BelviMex.Diagnostics.EventLogger) _
            As Boolean

        ' A missing object counts as already disconnected: a warning is logged and True is
        ' returned, as with a closed object below.
        If (Database Is Nothing) Then
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Warning, _
                "Database object does not exists - Already disconnected", False)
            Return True
        End If

        If (Database.IsConnected() = False) Then
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Warning, _
                "Database object already disconnected", False)
            Return True
        End If

        ' Only this path calls into the COM object. It has no Try, so an exception from Disconnect
        ' reaches the caller, and its Boolean result is returned unchanged.
        Return Database.Disconnect()
    End Function

End Module
