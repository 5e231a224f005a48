' Reconciles one incoming ShftGrp record with the matching row of the ShftGrp table, inserting it
' when absent and editing changed fields when present. Process is the entry point: it resets the
' status fields, may stamp Crtm, Edtm and User, calls FindRecord to locate the row by Shgp or
' Name, then branches to AddRecord, or to MergeRecords followed by UpdateRecord. Each step reports
' through four shared fields that callers read afterwards through the properties: an error flag,
' the last message, a retry flag and a status code. Values move between objects with per-field
' flags, where UpdateField marks a value to write and WhereEqual marks a search key.
Option Explicit On

#Region "'UDIShftGrp' class"

''' <summary>
''' Performs AddRecord or UpdateRecord operations on the ShiftGroup Table
''' </summary>
Friend Class UDIShftGrp

#Region "Private Data Members"

    ''' <summary>
    ''' Reset to False at the start of every Process call, so the properties describe only the most
    ''' recent call.
    ''' </summary>
    Private mblnError As Boolean = False
    ''' <summary>
    ''' Holds progress text as well as failure text; failure paths put the new detail and exception
    ''' message first and append the previous message, so the text leading up to the failure stays
    ''' at the end.
    ''' </summary>
    Private mstrLastMessage As String = ""
    ''' <summary>
    ''' Tells the caller to resubmit the document later; it is set only on paths where Process
    ''' returns False, so it is always False after a successful call.
    ''' </summary>
    Private mblnRetryDocument As Boolean
    ''' <summary>
    ''' Starts each call at scNone; FindRecord sets a value for each outcome and Process may
    ''' overwrite it, for example back to scNone before an insert or update.
    ''' </summary>
    Private meStatusCode As UDIToolkit.StatusCodes = UDIToolkit.StatusCodes.scNone

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' True for a missing key, an unrecognized find result, an insert exception and insert or
    ''' update failures. It is not set on a find exception or a skipped foreign insert, although
    ''' Process returns False there. Read StatusCode and RetryDocument as well.
    ''' </summary>
    Friend ReadOnly Property [Error]() As Boolean
        Get
            Return mblnError
        End Get
    End Property

    ''' <summary>
    ''' Finer-grained than Error: a skipped foreign insert reports scReferenceNotFound while Error
    ''' stays False.
    ''' </summary>
    Friend ReadOnly Property StatusCode() As UDIToolkit.StatusCodes
        Get
            Return meStatusCode
        End Get
    End Property

    ''' <summary>
    ''' After a successful call this still holds the last progress text, such as "Record found in
    ''' ShftGrp table" or "Performing Update on ShftGrp record".
    ''' </summary>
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

#End Region

#Region "Public Methods"
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Returns True when the record is Nothing, inserted, updated, left alone on purpose (stale,
    ''' unchanged, updates disabled), or found while being a foreign reference. SubType names the
    ''' table the record came from: empty or "ShftGrp" (compared ignoring case) lets the row be
    ''' inserted or updated, while any other value only looks the row up. Crtm and Edtm are only
    ''' applied when SubType is "ShftGrp" and the date is after 1970.
    ''' </summary>
    Friend Function Process( _
                ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                ByRef Database As BelviMex.Interop.quameTo.Database, _
            ByRef IDEFShftGrp As BelviMex.Interop.quameTo.ShftGrp, _
                ByVal UpdateFields As Boolean, _
                ByVal SubType As String, _
                ByRef DBUser As BelviMex.Interop.quameTo.EmplInf, _
                ByVal Crtm As Date, _
                ByVal Edtm As Date) As Boolean

        ' Clearing all four status fields first keeps a previous call's outcome from leaking into
        ' this one.
        mblnError = False
        Dim DBShftGrp As BelviMex.Interop.quameTo.ShftGrp
        Dim FindResult As UDIToolkit.FindResults
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = UDIToolkit.StatusCodes.scNone

        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Processing ShftGrp record!", False)

        ' Nothing to process counts as success.
        If IDEFShftGrp Is Nothing Then
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "ShftGrp record not available", False)
            Return True
        End If

        ' Stamping runs only when SubType equals "ShftGrp" ignoring case; an empty SubType skips
        ' it here, though AddRecord later stamps the current time in that case.
        If StrComp(SubType, "ShftGrp", vbTextCompare) = 0 Then

            'Fill in Crtm and Edtm
            If Not IsDefaultDate(Crtm) Then
                ' Stored in UTC and flagged UpdateField so AddRecord writes it and UpdateRecord
                ' compares it with the stored row; a Crtm in 1965 or 1970 fails IsDefaultDate and
                ' stays unflagged.
                IDEFShftGrp.Crtm = Crtm.ToUniversalTime
                IDEFShftGrp.CrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If

            If Not IsDefaultDate(Edtm) Then
                IDEFShftGrp.Edtm = Edtm.ToUniversalTime
                IDEFShftGrp.EdtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If

            'Fill in User
            If Not DBUser Is Nothing Then
                ' The test is bitwise, so a User already carrying the UpdateField bit from the
                ' document wins, and DBUser.Empl fills in only when that bit is absent.
                If (IDEFShftGrp.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) <> BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                    IDEFShftGrp.User = DBUser.Empl
                    IDEFShftGrp.UserFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                End If
            End If
        End If

        ' A fresh search object: FindRecord puts the key on it and runs Find, and MergeRecords and
        ' UpdateRecord then read it as the stored row.
        DBShftGrp = New BelviMex.Interop.quameTo.ShftGrp
        FindResult = FindRecord(EventLogger, Database, IDEFShftGrp, DBShftGrp, SubType, DBUser)
        Select Case FindResult
            Case UDIToolkit.FindResults.MissingRequiredKey
                mblnError = True
                mstrLastMessage = "Missing Required Keys for ShftGrp record"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
                Process = False

            Case UDIToolkit.FindResults.RecordNotFound
                ' A record that only references this table must not create the row, so it is
                ' flagged for retry with scReferenceNotFound and Process returns False while Error
                ' stays False.
                If (SubType.Length > 0) And StrComp(SubType, "ShftGrp", vbTextCompare) <> 0 Then
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Add Record Skipped for ShftGrp because it was sourced from " & SubType & " table", False)
                    meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    Process = False
                Else
                    mstrLastMessage = "Performing Insert of ShftGrp record."
                    ' Overwrites the scRecordNotFound set by FindRecord, since a missing row is
                    ' the normal route to an insert.
                    meStatusCode = UDIToolkit.StatusCodes.scNone

                    Process = AddRecord(EventLogger, Database, IDEFShftGrp, DBShftGrp, SubType, DBUser)
                End If

            Case UDIToolkit.FindResults.Success
                ' Also reached when a foreign record had neither Shgp nor Name: FindRecord then
                ' returns Success without searching, and DBShftGrp holds only the empty Name key.
                If (SubType.Length > 0) And StrComp(SubType, "ShftGrp", vbTextCompare) <> 0 Then
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Update Record Skipped for ShftGrp because it was sourced from " & SubType & " table", False)
                    ' Foreign references never write to the table; the found object is passed to
                    ' AddRec on the input record and the call succeeds.
                    IDEFShftGrp.AddRec(DBShftGrp)
                    Process = True
                Else
                    mstrLastMessage = "Performing Update on ShftGrp record"
                    ' Merging first lets fields missing from the document take the stored values,
                    ' so the caller's IDEFShftGrp describes the whole row after Process returns.
                    MergeRecords(IDEFShftGrp, DBShftGrp)
                    meStatusCode = UDIToolkit.StatusCodes.scNone

                    Process = UpdateRecord(EventLogger, Database, IDEFShftGrp, DBShftGrp, UpdateFields, DBUser)
                End If

            ' FindRecord has already filled the message, the retry flag and scFindRecordException.
            Case UDIToolkit.FindResults.FindException
                mblnRetryDocument = True
                Process = False

            ' FindRecord as written returns only the four values handled above, so this branch
            ' runs only if that changes.
            Case Else
                mblnError = True
                mblnRetryDocument = False
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
                meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
                Process = False

        End Select
        ' Releases the COM wrapper of the search object on every branch instead of leaving it to
        ' garbage collection; IDEFShftGrp belongs to the caller and is not released.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(DBShftGrp)
        DBShftGrp = Nothing
    End Function


#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Puts exactly one key on DBShftGrp (Shgp when non-zero, otherwise Name) and runs Find with
    ''' it. Returns MissingRequiredKey, RecordNotFound, Success or FindException, and sets the
    ''' message and status code for each.
    ''' </summary>
    Private Function FindRecord( _
        ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
        ByRef Database As BelviMex.Interop.quameTo.Database, _
            ByRef IDEFShftGrp As BelviMex.Interop.quameTo.ShftGrp, _
            ByRef DBShftGrp As BelviMex.Interop.quameTo.ShftGrp, _
             ByRef SubType As String, _
             ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As UDIToolkit.FindResults

        ' Exceptions in key setup, logging or the search become FindException instead of reaching
        ' Process.
        Try
            'Fill in the Required Keys to Find Record
            If IDEFShftGrp.Shgp <> 0 Then
                ' Example: a document with Shgp 12 and Name "A" searches on Shgp = 12 only, and
                ' the Name is not used.
                DBShftGrp.Shgp = IDEFShftGrp.Shgp
                DBShftGrp.ShgpFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
            ElseIf IDEFShftGrp.Name.Length > 0 Then
                DBShftGrp.Name = IDEFShftGrp.Name
                DBShftGrp.NameFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Setting ShftGrp.Name = '" & IDEFShftGrp.Name.ToString & "'", False)
            Else
                'Require Name or Shgp;  Name is preferred since Shgp can potentially change
                DBShftGrp.Name = ""
                DBShftGrp.NameFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
                ' A foreign reference without any key is reported as found without searching, so
                ' Process takes its skip branch and returns True instead of failing on the key.
                If (SubType.Length > 0) And StrComp(SubType, "ShftGrp", vbTextCompare) <> 0 Then
                    Return UDIToolkit.FindResults.Success
                Else
                    mstrLastMessage = "Missing unique key ShftGrp.Name"
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & Me.GetRecordDetail("ShftGrp.FindRecord", "Parsed from XML", IDEFShftGrp) & vbCrLf & "Search " & Me.GetRecordDetail("ShftGrp.FindRecord", "Parsed from XML", DBShftGrp), False)
                    ' Process turns this result into Error = True with its own message; the retry
                    ' flag stays False, so the document is not resubmitted.
                    meStatusCode = UDIToolkit.StatusCodes.scMissingUniqueKey
                    Return UDIToolkit.FindResults.MissingRequiredKey
                End If
            End If

            'Search database for record
            If Not CType(DBShftGrp, BelviMex.Interop.quameTo._ShftGrp).Find(Database, 0) Then
                ' Find returning False means no row matched; an exception thrown inside Find goes
                ' to the catch below instead.
                mstrLastMessage = "Record not found in ShftGrp table"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & Me.GetRecordDetail("ShftGrp.FindRecord", "Parsed from XML", IDEFShftGrp) & vbCrLf & "Search " & Me.GetRecordDetail("ShftGrp.FindRecord", "Parsed from XML", DBShftGrp), False)
                meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
                Return UDIToolkit.FindResults.RecordNotFound
            End If

            ' From here DBShftGrp is treated as the stored row by MergeRecords, UpdateRecord and
            ' AddRec.
            mstrLastMessage = "Record found in ShftGrp table"
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return UDIToolkit.FindResults.Success

        Catch ex As Exception
            ' The record dumps and exception text come first and the previous message is appended,
            ' so the log also shows the step reached before the failure.
            mblnRetryDocument = True
            mstrLastMessage = "Exception during ShftGrp Find" & vbCrLf & Me.GetRecordDetail("ShftGrp.FindRecord", "Parsed from XML", IDEFShftGrp) & vbCrLf & Me.GetRecordDetail("ShftGrp.FindRecord", "Database", DBShftGrp) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return UDIToolkit.FindResults.FindException
        End Try

    End Function

    ''' <summary>
    ''' Inserts IDEFShftGrp as a new row. A non-zero Shgp is added with NoAutomaticID, while a zero
    ''' Shgp omits that option; both calls pass NoAutomaticDate, so the Crtm and Edtm on the record
    ''' are what is stored. Failures set Error, the retry flag and scInsertFailure, and exceptions
    ''' set scInsertRecordException.
    ''' </summary>
    Private Function AddRecord( _
        ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                  ByRef Database As BelviMex.Interop.quameTo.Database, _
              ByRef IDEFShftGrp As BelviMex.Interop.quameTo.ShftGrp, _
              ByRef DBShftGrp As BelviMex.Interop.quameTo.ShftGrp, _
         ByRef SubType As String, _
              ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As Boolean

        Try
            'Fill in Crtm and Edtm
            If StrComp(SubType, "ShftGrp", vbTextCompare) <> 0 Then
                IDEFShftGrp.Crtm = Now.ToUniversalTime
                IDEFShftGrp.CrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField

                IDEFShftGrp.Edtm = Now.ToUniversalTime
                IDEFShftGrp.EdtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If

            'Add the record to the database
            If IDEFShftGrp.Shgp <> 0 Then
                ' The options are combined with Or as bits, so this insert carries both
                ' NoAutomaticID and NoAutomaticDate.
                If Not CType(IDEFShftGrp, BelviMex.Interop.quameTo._ShftGrp).Add(Database, BelviMex.Interop.quameTo.DatabaseAddConstants.NoAutomaticID Or BelviMex.Interop.quameTo.DatabaseAddConstants.NoAutomaticDate) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding ShftGrp record.  Will Retry." & vbCrLf & Me.GetRecordDetail("ShftGrp.AddRecord", "Parsed from XML", IDEFShftGrp) & vbCrLf & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "ShftGrp record successfully added to database", False)
            Else
                If Not CType(IDEFShftGrp, BelviMex.Interop.quameTo._ShftGrp).Add(Database, BelviMex.Interop.quameTo.DatabaseAddConstants.NoAutomaticDate) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding ShftGrp record." & vbCrLf & Me.GetRecordDetail("ShftGrp.AddRecord", "Parsed from XML", IDEFShftGrp) & vbCrLf & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
            End If

            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Record successfully saved to ShftGrp table.", False)
            Return True

        Catch ex As Exception
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding ShftGrp record" & vbCrLf & Me.GetRecordDetail("ShftGrp.AddRecord", "Parsed from XML", IDEFShftGrp) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Copies each flagged input field that differs from the stored row into DBShftGrp, flags it
    ''' UpdateField, and calls Edit only if something changed. Returns True for stale input,
    ''' disabled updates, no differences or a successful edit, and False with scUpdateFailure or
    ''' scUpdateRecordException otherwise.
    ''' </summary>
    Private Function UpdateRecord( _
        ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
        ByRef Database As BelviMex.Interop.quameTo.Database, _
            ByRef IDEFShftGrp As BelviMex.Interop.quameTo.ShftGrp, _
            ByRef DBShftGrp As BelviMex.Interop.quameTo.ShftGrp, _
             ByVal UpdateFields As Boolean,
        ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As Boolean

        ' Set by any field that differs; it alone decides whether Edit is called.
        Dim blnValueChanged As Boolean


        'Check EditTimestamps, if ShftGrp was updated before, no need to again
        If ((IDEFShftGrp.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) AndAlso Date.Compare(IDEFShftGrp.Edtm, DBShftGrp.Edtm) <= 0 Then
            ' Reached when the document carries a flagged Edtm that is not newer than the stored
            ' one: input 10:00 against stored 10:00 or 11:00 aborts, while 10:01 against 10:00
            ' continues. An unflagged Edtm skips this check, and the True result means the
            ' document is not retried.
            mstrLastMessage = "Stale ShftGrp data detected - Update Aborted"
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Edit Times: IDEF[" & IDEFShftGrp.Edtm.ToString & "] <= DB[" & DBShftGrp.Edtm.ToString & "]", False)
            Return True
        End If

        ' Checked before any comparison, so with updates disabled the row is neither compared nor
        ' written and the call still succeeds.
        If Not UpdateFields Then
            mstrLastMessage = "ShftGrp record found - Updates Disabled!"
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return True
        End If

        ' Every block below follows one pattern: the input field needs the UpdateField bit and a
        ' value different from the stored one, and then the stored object takes the value and its
        ' own UpdateField flag, so only changed fields are flagged on the object passed to Edit.
        ' Shgp, Name and Trtm are never flagged for writing here.
        Try
            'Fill in Intent information
            If ((IDEFShftGrp.CrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) AndAlso (Date.Compare(DBShftGrp.Crtm, IDEFShftGrp.Crtm) <> 0) Then
                blnValueChanged = True
                DBShftGrp.Crtm = IDEFShftGrp.Crtm
                DBShftGrp.CrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "ShftGrp.Crtm field updated!", False)
            End If

            If ((IDEFShftGrp.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) AndAlso (Date.Compare(DBShftGrp.Edtm, IDEFShftGrp.Edtm) <> 0) Then
                ' Given the stale check above, a flagged Edtm that gets this far is always later
                ' than the stored one, so this block runs whenever Edtm is flagged.
                blnValueChanged = True
                DBShftGrp.Edtm = IDEFShftGrp.Edtm
                DBShftGrp.EdtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "ShftGrp.Edtm field updated!", False)
            End If

            ' The VB <> operator on strings treats Nothing and an empty string as equal, so
            ' changing one of these into the other does not count as a change.
            If ((IDEFShftGrp.TextFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) AndAlso (DBShftGrp.Text <> IDEFShftGrp.Text) Then
                blnValueChanged = True
                DBShftGrp.Text = IDEFShftGrp.Text
                DBShftGrp.TextFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "ShftGrp.Text field updated!", False)
            End If

            If ((IDEFShftGrp.AbbrFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) AndAlso (DBShftGrp.Abbr <> IDEFShftGrp.Abbr) Then
                blnValueChanged = True
                DBShftGrp.Abbr = IDEFShftGrp.Abbr
                DBShftGrp.AbbrFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "ShftGrp.Abbr field updated!", False)
            End If

            If ((IDEFShftGrp.FctrFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) AndAlso (DBShftGrp.Fctr <> IDEFShftGrp.Fctr) Then
                blnValueChanged = True
                DBShftGrp.Fctr = IDEFShftGrp.Fctr
                DBShftGrp.FctrFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "ShftGrp.Fctr field updated!", False)
            End If

            If ((IDEFShftGrp.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) AndAlso (DBShftGrp.User <> IDEFShftGrp.User) Then
                blnValueChanged = True
                DBShftGrp.User = IDEFShftGrp.User
                DBShftGrp.UserFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "ShftGrp.User field updated!", False)
            End If


            If ((IDEFShftGrp.DsblFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) AndAlso (DBShftGrp.Dsbl <> IDEFShftGrp.Dsbl) Then
                blnValueChanged = True
                DBShftGrp.Dsbl = IDEFShftGrp.Dsbl
                DBShftGrp.DsblFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "ShftGrp.Dsbl field updated!", False)
            End If


            If ((IDEFShftGrp.RfcFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) AndAlso (DBShftGrp.Rfc <> IDEFShftGrp.Rfc) Then
                blnValueChanged = True
                DBShftGrp.Rfc = IDEFShftGrp.Rfc
                DBShftGrp.RfcFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "ShftGrp.Rfc field updated!", False)
            End If

            If ((IDEFShftGrp.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) AndAlso (DBShftGrp.User <> IDEFShftGrp.User) Then
                blnValueChanged = True
                DBShftGrp.User = IDEFShftGrp.User
                DBShftGrp.UserFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "ShftGrp.User field updated!", False)
            End If

            ' With nothing different no Edit is made, so a document identical to the row costs one
            ' Find and no write.
            If Not blnValueChanged Then
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The ShftGrp record matches the record in the database - no update performed", False)
                Return True
            End If

            If Not UpdateFields Then
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The ShftGrp table not updated - UpdateFields Flag is False", False)
                Return True
            End If

            'Write new ShftGrp data to database
            If Not DBShftGrp.Edit(Database) Then
                ' Edit runs on the found object, whose search key still carries its WhereEqual
                ' flag from FindRecord next to the UpdateField flags set above.
                mblnError = True
                mblnRetryDocument = True
                mstrLastMessage = "Unable to edit ShftGrp record.  Edit Failed!  Will Retry in 5 seconds." & vbCrLf & Me.GetRecordDetail("ShftGrp.UpdateRecord", "Database", DBShftGrp) & vbCrLf & mstrLastMessage
                meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
                Return False
            End If

            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "ShftGrp record successfully updated", False)
            Return True

        Catch ex As Exception

            mblnError = True
            ' The previous message is kept at the end of the new one so the log shows how far the
            ' update got.
            mblnRetryDocument = True

            mstrLastMessage = "Excepion updating ShftGrp record" & vbCrLf & Me.GetRecordDetail("ShftGrp.UpdateRecord", "Database", DBShftGrp) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Fills every input field that lacks the UpdateField bit from the stored row. The flags are
    ''' not touched, so merged values stay unflagged, and UpdateRecord neither compares nor writes
    ''' them. Name is the one field in GetRecordDetail that is not merged.
    ''' </summary>
    Private Sub MergeRecords(ByRef IDEFShftGrp As BelviMex.Interop.quameTo.ShftGrp, ByVal DBShftGrp As BelviMex.Interop.quameTo.ShftGrp)
        'If an IDEFShftGrp field does not have a value, fill in with the database value
        If (IDEFShftGrp.ShgpFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            ' Example: a record found by Name, with Shgp 0 and no UpdateField bit on ShgpFlag,
            ' takes the stored Shgp, so the caller sees the row's ID.
            IDEFShftGrp.Shgp = DBShftGrp.Shgp
        End If

        If (IDEFShftGrp.CrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFShftGrp.Crtm = DBShftGrp.Crtm
        End If

        If (IDEFShftGrp.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFShftGrp.Edtm = DBShftGrp.Edtm
        End If

        If (IDEFShftGrp.TextFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFShftGrp.Text = DBShftGrp.Text
        End If

        If (IDEFShftGrp.AbbrFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFShftGrp.Abbr = DBShftGrp.Abbr
        End If

        If (IDEFShftGrp.FctrFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFShftGrp.Fctr = DBShftGrp.Fctr
        End If

        If (IDEFShftGrp.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFShftGrp.User = DBShftGrp.User
        End If

        If (IDEFShftGrp.DsblFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFShftGrp.Dsbl = DBShftGrp.Dsbl
        End If

        If (IDEFShftGrp.RfcFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFShftGrp.Rfc = DBShftGrp.Rfc
        End If

        If (IDEFShftGrp.TrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            ' Trtm is merged for the caller's benefit only; UpdateRecord has no Trtm comparison.
            IDEFShftGrp.Trtm = DBShftGrp.Trtm
        End If
    End Sub

    ''' <summary>
    ''' Process uses this to decide whether the Crtm and Edtm arguments are applied to the record.
    ''' </summary>
    Private Function IsDefaultDate(ByVal value As Date) As Boolean
        ' The two exact sentinels are reported as default, so Process does not stamp them. Any
        ' other date up to the end of 1970 is also treated as default and not written. For example,
        ' 1965-06-01 is default, 1969-12-31 23:59:59 is default, 1970-12-31 is default and
        ' 1971-01-01 is not.
        If Date.Compare(value, New Date(1960, 12, 31, 23, 59, 59)) = 0 Then
            Return True
        End If

        If Date.Compare(value, New Date(1969, 12, 31, 23, 59, 59)) = 0 Then
            Return True
        End If

        'Avoid writing these default dates to the database
        Return (value.Year <= 1970)
    End Function

    Private Function DefaultDate() As Date
        'Return a date beyond the defaults of 1960-12-31 and 1969-12-31
        Return DateSerial(1970, 1, 1)
    End Function

    ''' <summary>
    ''' Formats a record for log and error messages, one labelled line per field, headed by the
    ''' section and source labels; a Nothing record gives the header and "&lt;record empty&gt;"
    ''' instead.
    ''' </summary>
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal ShftGrp As BelviMex.Interop.quameTo.ShftGrp) As String
        If ShftGrp Is Nothing Then
            Return "Reported From: " & Section & " [" & Source & "]" & vbCrLf & _
                "<record empty>"
        End If

        Return "Reported From: " & Section & " [" & Source & "]" & _
            "--- start of ShftGrp record ---" & vbCrLf & _
            "  ShftGrp.Shgp: '" & ShftGrp.Shgp.ToString & "'" & vbCrLf & _
            "  ShftGrp.Crtm: '" & ShftGrp.Crtm.ToString & "'" & vbCrLf & _
            "  ShftGrp.Edtm: '" & ShftGrp.Edtm.ToString & "'" & vbCrLf & _
            "  ShftGrp.Name: '" & ShftGrp.Name.ToString & "'" & vbCrLf & _
            "  ShftGrp.Text: '" & ShftGrp.Text.ToString & "'" & vbCrLf & _
            "  ShftGrp.Abbr: '" & ShftGrp.Abbr.ToString & "'" & vbCrLf & _
            "  ShftGrp.Fctr: '" & ShftGrp.Fctr.ToString & "'" & vbCrLf & _
            "  ShftGrp.User: '" & ShftGrp.User.ToString & "'" & vbCrLf & _
            "  ShftGrp.Dsbl: '" & ShftGrp.Dsbl.ToString & "'" & vbCrLf & _
            "  ShftGrp.Rfc: '" & ShftGrp.Rfc.ToString & "'" & vbCrLf & _
            "  ShftGrp.Trtm: '" & ShftGrp.Trtm.ToString & "'" & vbCrLf & _
            "--- end of ShftGrp record ---" & vbCrLf
    End Function

#End Region

End Class

#End Region
