' Reconciles one parsed PrcsStateDef record with the database. Process stamps dates and the user,
' and FindRecord looks up the stored row by State or Name into a fresh search record. The result
' then leads to AddRecord, to MergeRecords followed by UpdateRecord, to a skip, or to a failure.
' SubType decides ownership: only an empty SubType or one equal to "PrcsStateDef"
' (case-insensitive) may insert or update, and any other value leaves the row alone. Every step
' writes the four shared outcome fields, which callers read through the read-only properties after
' Process returns.
Imports System.ComponentModel
Imports BelviMex.ProcessAnalyst
Imports BelviMex.ProcessAnalyst.Ipc.Implementation
Imports BelviMex.Interop
Imports BelviMex.Interop.quameTo
Imports BelviMex.Diagnostics


''' <summary>
''' One instance can be reused across records, because Process resets its outcome fields; they
''' describe only the most recent Process call.
''' </summary>
Friend Class UDIPrcsStateDef

    ''' <summary>
    ''' Set by a missing key, an insert or edit failure, any exception in add or update, and an
    ''' unrecognised find result; a FindException alone leaves it False.
    ''' </summary>
    Private mblnError As Boolean = False
    ''' <summary>
    ''' Failure messages append the previous message after the record dump, so earlier context ends
    ''' up at the tail of the text.
    ''' </summary>
    Private mstrLastMessage As String = ""
    ''' <summary>
    ''' Set for find exceptions, insert or edit failures and exceptions, and for a missing row when
    ''' SubType names another table.
    ''' </summary>
    Private mblnRetryDocument As Boolean
    ''' <summary>
    ''' Like the other fields, the status code is reset at the start of Process.
    ''' </summary>
    Private meStatusCode As UDIToolkit.StatusCodes = UDIToolkit.StatusCodes.scNone

    Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' These read-only views expose the state left by the last Process call and mean nothing before
    ''' Process has run.
    ''' </summary>
    Friend ReadOnly Property [Error]() As Boolean
        Get
            Return mblnError
        End Get
    End Property

    Friend ReadOnly Property StatusCode() As UDIToolkit.StatusCodes
        Get
            Return meStatusCode
        End Get
    End Property

    Friend ReadOnly Property ErrorMessage() As String
        Get
            Return mstrLastMessage
        End Get
    End Property

    Friend ReadOnly Property RetryDocument() As Boolean
        Get
            Return mblnRetryDocument
        End Get
    End Property


    ''' <summary>
    ''' Returns True when nothing needs doing or the add or update succeeded, and that includes the
    ''' null-record, stale-data, updates-disabled and no-change cases. On False, callers inspect
    ''' Error, RetryDocument and StatusCode. DBUser may be Nothing, and then no user is stamped.
    ''' </summary>
    Friend Function Process(ByRef EventLogger As EventLogger, ByRef Database As Database, ByRef IDEFPrcsStateDef As PrcsStateDef, _
                ByVal UpdateFields As Boolean, ByVal SubType As String, ByRef DBUser As EmplInf, ByVal Crtm As Date, ByVal Edtm As Date) As Boolean

        'Initialize Function Level Variables
        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = UDIToolkit.StatusCodes.scNone

        EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Processing PrcsStateDef record!", False)

        ' A missing record counts as success, with every outcome field still at its reset value.
        If IDEFPrcsStateDef Is Nothing Then
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PrcsStateDef record not available", False)
            Return True
        End If

        ' Stamping happens only when this table owns the data, and Text mode makes "prcsstatedef"
        ' match as well. The supplied times are converted to UTC and flagged, so the stale check
        ' and UpdateRecord take them into account.
        If StrComp(SubType, "PrcsStateDef", CompareMethod.Text) = 0 Then
            ' A default date such as 1970-01-01 or the zero Date leaves Crtm unflagged, so
            ' MergeRecords later fills it from the stored row instead.
            If IsDefaultDate(Crtm) = False Then
                IDEFPrcsStateDef.Crtm = Crtm.ToUniversalTime
                IDEFPrcsStateDef.CrtmFlag = SQLFlagConstants.UpdateField
            End If

            If IsDefaultDate(Edtm) = False Then
                IDEFPrcsStateDef.Edtm = Edtm.ToUniversalTime
                IDEFPrcsStateDef.EdtmFlag = SQLFlagConstants.UpdateField
            End If

            If Not DBUser Is Nothing Then
                ' A user already flagged in the parsed data wins, and DBUser only fills the gap
                ' when the UpdateField bit is absent.
                If (IDEFPrcsStateDef.UserFlag And SQLFlagConstants.UpdateField) <> SQLFlagConstants.UpdateField Then
                    IDEFPrcsStateDef.User = DBUser.Empl
                    IDEFPrcsStateDef.UserFlag = SQLFlagConstants.UpdateField
                End If
            End If
        End If

        Dim blnResult As Boolean
        ' FindRecord sets a key on this fresh search record, and after a successful Find it holds
        ' the stored row that MergeRecords and UpdateRecord compare against.
        Dim DBPrcsStateDef As PrcsStateDef = New PrcsStateDef
        Dim eResults As UDIToolkit.FindResults

        eResults = Me.FindRecord(EventLogger, Database, IDEFPrcsStateDef, DBPrcsStateDef, SubType, DBUser)

        Select Case eResults

            ' This case comes only from FindRecord's keyless path for the owning table, which has
            ' already set scMissingUniqueKey.
            Case UDIToolkit.FindResults.MissingRequiredKey

                mblnError = True
                mstrLastMessage = "Missing Required Keys for PrcsStateDef record"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)

                blnResult = False

            Case UDIToolkit.FindResults.RecordNotFound
                ' A non-empty foreign SubType must not create the row here. The result is False
                ' with RetryDocument True and scReferenceNotFound, but Error stays False.
                If SubType.Length > 0 And StrComp(SubType, "PrcsStateDef", CompareMethod.Text) <> 0 Then
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Add Record Skipped for PrcsStateDef because it was sourced from " & SubType & " table", False)
                    meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    blnResult = False
                Else
                    ' An empty SubType also reaches this branch, and in that case AddRecord stamps
                    ' Crtm and Edtm with the current time.
                    mstrLastMessage = "Performing Insert of PrcsStateDef record."
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    blnResult = Me.AddRecord(EventLogger, Database, IDEFPrcsStateDef, DBPrcsStateDef, SubType, DBUser)
                End If

            Case UDIToolkit.FindResults.Success
                ' For a foreign SubType nothing is written; the search record is passed to the
                ' parsed record's AddRec instead. This path also follows FindRecord's keyless
                ' foreign case, where Find was never called.
                If SubType.Length > 0 And StrComp(SubType, "PrcsStateDef", CompareMethod.Text) <> 0 Then
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Update Record Skipped for PrcsStateDef because it was sourced from " & SubType & " table", False)
                    IDEFPrcsStateDef.AddRec(DBPrcsStateDef)
                    blnResult = True
                Else
                    mstrLastMessage = "Performing Update on PrcsStateDef record"
                    ' MergeRecords must run before UpdateRecord. It copies stored values into
                    ' every unflagged field, so UpdateRecord writes only the fields the source
                    ' explicitly supplied.
                    Me.MergeRecords(IDEFPrcsStateDef, DBPrcsStateDef)
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    blnResult = Me.UpdateRecord(EventLogger, Database, IDEFPrcsStateDef, DBPrcsStateDef, UpdateFields, DBUser)
                End If

            ' FindRecord has already set the message and the status code here. Error stays False,
            ' so callers see a retry request without an error.
            Case UDIToolkit.FindResults.FindException
                mblnRetryDocument = True
                blnResult = False

            Case Else
                mblnError = True
                mblnRetryDocument = False
                EventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
                meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
                blnResult = False

        End Select

        'Clean up the memory for our COM object
        System.Runtime.InteropServices.Marshal.ReleaseComObject(DBPrcsStateDef)

        ' By this point the COM search record has been released on every branch.
        Return blnResult

    End Function


    ''' <summary>
    ''' Picks exactly one search key and marks it WhereEqual so Find(Database, 0) filters on it:
    ''' State when non-zero, otherwise Name. For example, State 7 searches by State and ignores
    ''' Name, while State 0 with Name "Hold" searches by Name.
    ''' </summary>
    Private Function FindRecord(ByRef EventLogger As EventLogger, ByRef Database As Database, ByRef IDEFPrcsStateDef As PrcsStateDef, _
                ByRef DBPrcsStateDef As PrcsStateDef, ByRef SubType As String, ByRef DBUser As EmplInf) As UDIToolkit.FindResults

        Try

            If IDEFPrcsStateDef.State <> 0 Then
                DBPrcsStateDef.State = IDEFPrcsStateDef.State
                DBPrcsStateDef.StateFlag = SQLFlagConstants.WhereEqual
            ElseIf IDEFPrcsStateDef.Name.Length > 0 Then
                DBPrcsStateDef.Name = IDEFPrcsStateDef.Name
                DBPrcsStateDef.NameFlag = SQLFlagConstants.WhereEqual
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Setting PrcsStateDef.Name = '" & IDEFPrcsStateDef.Name.ToString & "'", False)
            Else
                ' With neither key present, a foreign SubType returns Success without searching at
                ' all. The owning table instead gets MissingRequiredKey and scMissingUniqueKey.
                DBPrcsStateDef.Name = ""
                DBPrcsStateDef.NameFlag = SQLFlagConstants.WhereEqual
                If SubType.Length > 0 And StrComp(SubType, "PrcsStateDef", CompareMethod.Text) <> 0 Then
                    Return UDIToolkit.FindResults.Success
                Else
                    mstrLastMessage = "Missing unique key PrcsStateDef.Name"
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & Me.GetRecordDetail("PrcsStateDef.FindRecord", "Parsed from XML", IDEFPrcsStateDef) & vbCrLf & "Search " & Me.GetRecordDetail("PrcsStateDef.FindRecord", "Parsed from XML", DBPrcsStateDef), False)
                    meStatusCode = UDIToolkit.StatusCodes.scMissingUniqueKey
                    Return UDIToolkit.FindResults.MissingRequiredKey
                End If
            End If

            ' A False from Find is a plain miss, reported as scRecordNotFound; anything thrown
            ' during the lookup goes to the Catch instead.
            If Not DBPrcsStateDef.Find(Database, 0) Then
                mstrLastMessage = "Record not found in PrcsStateDef table"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & Me.GetRecordDetail("PrcsStateDef.FindRecord", "Parsed from XML", IDEFPrcsStateDef) & vbCrLf & "Search " & Me.GetRecordDetail("PrcsStateDef.FindRecord", "Parsed from XML", DBPrcsStateDef), False)
                meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
                Return UDIToolkit.FindResults.RecordNotFound
            End If

            mstrLastMessage = "Record found in PrcsStateDef table"
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return UDIToolkit.FindResults.Success

        Catch ex As Exception
            ' Every exception becomes FindException with a retry request, and the message
            ' FindRecord had set before the throw is kept at the end.
            mblnRetryDocument = True
            mstrLastMessage = "Exception during PrcsStateDef Find" & vbCrLf & Me.GetRecordDetail("PrcsStateDef.FindRecord", "Parsed from XML", IDEFPrcsStateDef) & vbCrLf & Me.GetRecordDetail("PrcsStateDef.FindRecord", "Database", DBPrcsStateDef) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return UDIToolkit.FindResults.FindException

        End Try

    End Function


    ''' <summary>
    ''' Inserts the parsed record itself, and the search record is only passed through. Process
    ''' calls it only when SubType is empty or equals "PrcsStateDef".
    ''' </summary>
    Private Function AddRecord(ByRef EventLogger As EventLogger, ByRef Database As Database, ByRef IDEFPrcsStateDef As PrcsStateDef, _
                    ByRef DBPrcsStateDef As PrcsStateDef, ByRef SubType As String, ByRef DBUser As EmplInf) As Boolean

        Try

            ' Within Process this condition holds only for an empty SubType. Both times then come
            ' from Now converted to UTC and replace any parsed creation and edit times.
            If StrComp(SubType, "PrcsStateDef", CompareMethod.Text) <> 0 Then
                IDEFPrcsStateDef.Crtm = Now.ToUniversalTime
                IDEFPrcsStateDef.CrtmFlag = SQLFlagConstants.UpdateField
                IDEFPrcsStateDef.Edtm = Now.ToUniversalTime
                IDEFPrcsStateDef.EdtmFlag = SQLFlagConstants.UpdateField
            End If

            ' When the parsed record carries its own State, NoAutomaticID is added to the options;
            ' otherwise only NoAutomaticDate is passed. Either failure sets Error and
            ' RetryDocument with scInsertFailure.
            If IDEFPrcsStateDef.State <> 0 Then
                If Not IDEFPrcsStateDef.Add(Database, DatabaseAddConstants.NoAutomaticID Or DatabaseAddConstants.NoAutomaticDate) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding PrcsStateDef record.  Will Retry." & vbCrLf & GetRecordDetail("PrcsStateDef.AddRecord", "Parsed from XML", IDEFPrcsStateDef) & vbCrLf & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                Else
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PrcsStateDef record successfully added to database", False)
                End If
            Else
                If Not IDEFPrcsStateDef.Add(Database, DatabaseAddConstants.NoAutomaticDate) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding PrcsStateDef record." & vbCrLf & GetRecordDetail("PrcsStateDef.AddRecord", "Parsed from XML", IDEFPrcsStateDef) & vbCrLf & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
            End If

            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Record successfully saved to PrcsStateDef table.", False)
            Return True

        Catch ex As Exception
            ' A thrown error reports scInsertRecordException, not scInsertFailure, so callers can
            ' tell an exception apart from a False returned by Add.
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding PrcsStateDef record" & vbCrLf & GetRecordDetail("PrcsStateDef.AddRecord", "Parsed from XML", IDEFPrcsStateDef) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return False

        End Try

    End Function


    ''' <summary>
    ''' Copies each flagged, differing field from the parsed record into the stored record, then
    ''' writes it with Edit only if something changed. It expects MergeRecords to have run already,
    ''' and it returns True for stale data, disabled updates and no changes.
    ''' </summary>
    Private Function UpdateRecord(ByRef EventLogger As EventLogger, ByRef Database As Database, ByRef IDEFPrcsStateDef As PrcsStateDef, _
                    ByRef DBPrcsStateDef As PrcsStateDef, ByVal UpdateFields As Boolean, ByRef DBUser As EmplInf) As Boolean

        ' The stale check below runs before the Try and only when Edtm carries the UpdateField
        ' bit. For example, against a stored 10:05, an incoming 10:00 or 10:05 aborts with True,
        ' while 10:06 proceeds.
        Dim DataChanged As Boolean
        'Updated dates to use the Equal to in compares to prevent looping edits when the UDI sends data with the same date as what is already in PA.
        If (IDEFPrcsStateDef.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso IDEFPrcsStateDef.Edtm <= DBPrcsStateDef.Edtm Then
            mstrLastMessage = "Stale PrcsStateDef data detected - Update Aborted"
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Edit Times: IDEF[" & IDEFPrcsStateDef.Edtm.ToString & "] <= DB[" & DBPrcsStateDef.Edtm.ToString & "]", False)
            Return True 'No Error - Stale Data
        End If

        ' With updates disabled the record still counts as handled and True is returned, without
        ' any write.
        If UpdateFields = False Then
            mstrLastMessage = "PrcsStateDef record found - Updates Disabled!"
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return True
        End If

        Try
            ' Each block follows one pattern: the parsed field must carry UpdateField and differ
            ' from the stored value. The stored value is then replaced and flagged UpdateField so
            ' Edit writes it. Merged fields lack the flag and are skipped, as are the State and
            ' Name keys.
            If (IDEFPrcsStateDef.CrtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso DBPrcsStateDef.Crtm <> IDEFPrcsStateDef.Crtm Then '"<>" instead of ">" to allow overwriting existing with a default
                DataChanged = True
                DBPrcsStateDef.Crtm = IDEFPrcsStateDef.Crtm
                DBPrcsStateDef.CrtmFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PrcsStateDef.Crtm field updated!", False)
            End If

            If (IDEFPrcsStateDef.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso DBPrcsStateDef.Edtm <> IDEFPrcsStateDef.Edtm Then '"<>" instead of ">" to allow overwriting existing with a default
                DataChanged = True
                DBPrcsStateDef.Edtm = IDEFPrcsStateDef.Edtm
                DBPrcsStateDef.EdtmFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PrcsStateDef.Edtm field updated!", False)
            End If

            If (IDEFPrcsStateDef.TypFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso DBPrcsStateDef.Typ <> IDEFPrcsStateDef.Typ Then
                DataChanged = True
                DBPrcsStateDef.Typ = IDEFPrcsStateDef.Typ
                DBPrcsStateDef.TypFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PrcsStateDef.Typ field updated!", False)
            End If

            If (IDEFPrcsStateDef.TextFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso DBPrcsStateDef.Text <> IDEFPrcsStateDef.Text Then
                DataChanged = True
                DBPrcsStateDef.Text = IDEFPrcsStateDef.Text
                DBPrcsStateDef.TextFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PrcsStateDef.Text field updated!", False)
            End If

            If (IDEFPrcsStateDef.AbbrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso DBPrcsStateDef.Abbr <> IDEFPrcsStateDef.Abbr Then
                DataChanged = True
                DBPrcsStateDef.Abbr = IDEFPrcsStateDef.Abbr
                DBPrcsStateDef.AbbrFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PrcsStateDef.Abbr field updated!", False)
            End If

            If (IDEFPrcsStateDef.FctrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso DBPrcsStateDef.Fctr <> IDEFPrcsStateDef.Fctr Then
                DataChanged = True
                DBPrcsStateDef.Fctr = IDEFPrcsStateDef.Fctr
                DBPrcsStateDef.FctrFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PrcsStateDef.Fctr field updated!", False)
            End If

            If (IDEFPrcsStateDef.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso DBPrcsStateDef.User <> IDEFPrcsStateDef.User Then
                DataChanged = True
                DBPrcsStateDef.User = IDEFPrcsStateDef.User
                DBPrcsStateDef.UserFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PrcsStateDef.User field updated!", False)
            End If

            If (IDEFPrcsStateDef.DsblFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso DBPrcsStateDef.Dsbl <> IDEFPrcsStateDef.Dsbl Then
                DataChanged = True
                DBPrcsStateDef.Dsbl = IDEFPrcsStateDef.Dsbl
                DBPrcsStateDef.DsblFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PrcsStateDef.Dsbl field updated!", False)
            End If

            If (IDEFPrcsStateDef.RfcFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso DBPrcsStateDef.Rfc <> IDEFPrcsStateDef.Rfc Then
                DataChanged = True
                DBPrcsStateDef.Rfc = IDEFPrcsStateDef.Rfc
                DBPrcsStateDef.RfcFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PrcsStateDef.Rfc field updated!", False)
            End If

            If (IDEFPrcsStateDef.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso DBPrcsStateDef.User <> IDEFPrcsStateDef.User Then
                DataChanged = True
                DBPrcsStateDef.User = IDEFPrcsStateDef.User
                DBPrcsStateDef.UserFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PrcsStateDef.User field updated!", False)
            End If

            ' When no field differs, nothing is written and the call still succeeds.
            If DataChanged = False Then
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The PrcsStateDef record matches the record in the database - no update performed", False)
                Return True
            End If

            If UpdateFields = False Then
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The PrcsStateDef table not updated - UpdateFields Flag is False", False)
                Return True
            End If

            ' A False from Edit sets Error and RetryDocument with scUpdateFailure. The dump shows
            ' the stored record after the changes were copied into it.
            If Not DBPrcsStateDef.Edit(Database) Then
                mblnError = True
                mblnRetryDocument = True
                mstrLastMessage = "Unable to edit PrcsStateDef record.  Edit Failed!  Will Retry in 5 seconds." & vbCrLf & GetRecordDetail("PrcsStateDef.UpdateRecord", "Database", DBPrcsStateDef) & vbCrLf & mstrLastMessage
                meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
                Return False
            End If

            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PrcsStateDef record successfully updated", False)
            Return True

        Catch ex As Exception
            ' A thrown error reports scUpdateRecordException. The dumped stored record may already
            ' hold some of the copied values.
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Excepion updating PrcsStateDef record" & vbCrLf & GetRecordDetail("PrcsStateDef.UpdateRecord", "Database", DBPrcsStateDef) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Fills every parsed field that lacks the UpdateField bit with the stored value and leaves its
    ''' flag untouched. The parsed record becomes complete, while UpdateRecord still skips those
    ''' fields. For example, with Text flagged as "Hold" and Abbr unflagged, Abbr afterwards equals
    ''' the stored Abbr and only Text can change. Name is not merged.
    ''' </summary>
    Private Sub MergeRecords(ByRef IDEFPrcsStateDef As PrcsStateDef, ByVal DBPrcsStateDef As PrcsStateDef)

        If (IDEFPrcsStateDef.StateFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPrcsStateDef.State = DBPrcsStateDef.State
        End If

        If (IDEFPrcsStateDef.CrtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPrcsStateDef.Crtm = DBPrcsStateDef.Crtm
        End If

        If (IDEFPrcsStateDef.EdtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPrcsStateDef.Edtm = DBPrcsStateDef.Edtm
        End If

        If (IDEFPrcsStateDef.TypFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPrcsStateDef.Typ = DBPrcsStateDef.Typ
        End If

        If (IDEFPrcsStateDef.TextFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPrcsStateDef.Text = DBPrcsStateDef.Text
        End If

        If (IDEFPrcsStateDef.AbbrFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPrcsStateDef.Abbr = DBPrcsStateDef.Abbr
        End If

        If (IDEFPrcsStateDef.FctrFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPrcsStateDef.Fctr = DBPrcsStateDef.Fctr
        End If

        If (IDEFPrcsStateDef.UserFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPrcsStateDef.User = DBPrcsStateDef.User
        End If

        If (IDEFPrcsStateDef.DsblFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPrcsStateDef.Dsbl = DBPrcsStateDef.Dsbl
        End If

        If (IDEFPrcsStateDef.RfcFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPrcsStateDef.Rfc = DBPrcsStateDef.Rfc
        End If

        If (IDEFPrcsStateDef.TrtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPrcsStateDef.Trtm = DBPrcsStateDef.Trtm
        End If

    End Sub

    ''' <summary>
    ''' Process uses this to decide whether a supplied creation or edit time should be stamped onto
    ''' the parsed record.
    ''' </summary>
    Private Function IsDefaultDate(ByVal value As Date) As Boolean

        'BELVIMEX-30379 - Check the old default value even when modifying standard toolkits, 
        'this allows Process Discovery to deploy in environments where the out of the
        'box connector is not used.
        If (value = New Date(1960, 12, 31, 23, 59, 59)) Then Return True 'Old BelviMex Default Date
        If (value = New Date(1969, 12, 31, 23, 59, 59)) Then Return True 'Old QS1 Default Date

        ' Any year up to 1970 counts as "no date": 1970-06-01 and the zero Date are both
        ' defaults, while 1971-01-01 is a real date. The two older sentinels above are defaults
        ' too.
        Return value.Year <= 1970

    End Function


    ''' <summary>
    ''' Returns 1970-01-01, which IsDefaultDate treats as a default because its year is 1970.
    ''' </summary>
    Private Function DefaultDate() As DateTime
        Return DateSerial(1970, 1, 1) 'These should utilize the same default value
    End Function

    ''' <summary>
    ''' Builds the multi-line dump used in the not-found and failure messages, with each field
    ''' quoted through ToString. A Nothing record yields the header line plus "&lt;record
    ''' empty&gt;". Otherwise the header and the start marker share one line.
    ''' </summary>
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal PrcsStateDef As PrcsStateDef) As String

        If PrcsStateDef Is Nothing Then Return "Reported From: " & Section & " [" & Source & "]" & vbCrLf & "<record empty>"
        Return "Reported From: " & Section & " [" & Source & "]" & "--- start of PrcsStateDef record ---" & vbCrLf & _
                    "  PrcsStateDef.State: '" & PrcsStateDef.State.ToString & "'" & vbCrLf & _
                    "  PrcsStateDef.Crtm: '" & PrcsStateDef.Crtm.ToString & "'" & vbCrLf & _
                    "  PrcsStateDef.Edtm: '" & PrcsStateDef.Edtm.ToString & "'" & vbCrLf & _
                    "  PrcsStateDef.Typ: '" & PrcsStateDef.Typ.ToString & "'" & vbCrLf & _
                    "  PrcsStateDef.Name: '" & PrcsStateDef.Name.ToString & "'" & vbCrLf & _
                    "  PrcsStateDef.Text: '" & PrcsStateDef.Text.ToString & "'" & vbCrLf & _
                    "  PrcsStateDef.Abbr: '" & PrcsStateDef.Abbr.ToString & "'" & vbCrLf & _
                    "  PrcsStateDef.Fctr: '" & PrcsStateDef.Fctr.ToString & "'" & vbCrLf & _
                    "  PrcsStateDef.User: '" & PrcsStateDef.User.ToString & "'" & vbCrLf & _
                    "  PrcsStateDef.Dsbl: '" & PrcsStateDef.Dsbl.ToString & "'" & vbCrLf & _
                    "  PrcsStateDef.Rfc: '" & PrcsStateDef.Rfc.ToString & "'" & vbCrLf & _
                    "  PrcsStateDef.Trtm: '" & PrcsStateDef.Trtm.ToString & "'" & vbCrLf & _
                    "--- end of PrcsStateDef record ---" & vbCrLf
    End Function

End Class
