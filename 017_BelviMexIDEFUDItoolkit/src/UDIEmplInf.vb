' Reconciles one parsed employee record with the EmplInf table: Process stamps create and edit
' times and the user onto it, FindRecord looks it up by Empl or Epid, and then either AddRecord
' inserts it or MergeRecords and UpdateRecord carry its changes onto the stored row. Every field
' used here pairs with a Flag value, where the UpdateField bit marks a value supplied by the
' parsed record and WhereEqual marks a search key. Process clears the four state fields on entry,
' and the helpers set them so the caller can read Error, StatusCode, ErrorMessage and
' RetryDocument after each call. The lookup object is created for each call and released as a COM
' object when Process ends.
Imports BelviMex.Diagnostics
Imports BelviMex.Interop.quameTo
Friend Class UDIEmplInf

    ''' <summary>
    ''' Set to True by missing keys, failures and exceptions, and cleared again at the start of each
    ''' Process call.
    ''' </summary>
    Private mblnError As Boolean = False
    ''' <summary>
    ''' Most failure messages append the previous text at the end, so one call can collect several
    ''' messages; for example, an insert failure keeps FindRecord's "Record not found" text after
    ''' its own.
    ''' </summary>
    Private mstrLastMessage As String = ""
    ''' <summary>
    ''' True after exceptions, insert or edit failures, and records referenced from another table
    ''' that are not yet stored.
    ''' </summary>
    Private mblnRetryDocument As Boolean
Private meStatusCode As UDIToolkit.StatusCodes = UDIToolkit.StatusCodes.scNone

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
''' SubType names the table the record came from: an empty value or "EmplInf" (case-insensitive)
''' means the record is imported for its own sake, while any other value means it was only
''' referenced. Returns True when the record is absent, stored, skipped or unchanged, and False on a
''' missing key, a failure or a retry.
''' </summary>
Friend Function Process(ByRef EventLogger As Diagnostics.EventLogger, ByRef Database As Database, ByRef IDEFEmplInf As EmplInf, ByRef DBDeptInf As DeptInf, ByVal UpdateFields As Boolean, ByVal SubType As String, ByRef DBUser As EmplInf, ByVal Crtm As Date, ByVal Edtm As Date) As Boolean

' Clearing state first keeps a reused instance from reporting the outcome of the previous record.
mblnError = False
mstrLastMessage = ""
mblnRetryDocument = False
meStatusCode = UDIToolkit.StatusCodes.scNone

EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Processing EmplInf record!", False)
' A missing record counts as success and never touches the database.
If IDEFEmplInf Is Nothing Then
EventLogger.LogEvent(EventLogger.EventSeverity.Information, "EmplInf record not available", False)
Return True
End If

' Stamps are applied only for the record's own table, with dates converted to UTC; IsDefaultDate
' filters placeholder dates, so a Crtm of 1969-12-31 23:59:59 leaves Crtm unset and unflagged.
If StrComp(SubType, "EmplInf", CompareMethod.Text) = 0 Then
If Not IsDefaultDate(Crtm) Then
	IDEFEmplInf.Crtm = Crtm.ToUniversalTime
	IDEFEmplInf.CrtmFlag = SQLFlagConstants.UpdateField
End If
If Not IsDefaultDate(Edtm) Then
	IDEFEmplInf.Edtm = Edtm.ToUniversalTime
	IDEFEmplInf.EdtmFlag = SQLFlagConstants.UpdateField
End If
If Not DBUser Is Nothing Then
	' A User already flagged by the parsed record is kept; otherwise DBUser.Empl fills it.
	If ((IDEFEmplInf.UserFlag And SQLFlagConstants.UpdateField) <> SQLFlagConstants.UpdateField) Then
		IDEFEmplInf.User = DBUser.Empl
		IDEFEmplInf.UserFlag = SQLFlagConstants.UpdateField
	End If
End If
End If

' FindRecord writes the search keys into this object and Find loads the stored row into it. No
' branch below returns early, so the release at the end runs on every path.
Dim objEmplInf As New BelviMex.Interop.quameTo.EmplInf


Select Case FindRecord(EventLogger, Database, IDEFEmplInf, objEmplInf, SubType, DBUser)

Case UDIToolkit.FindResults.MissingRequiredKey

	mblnError = True
	mstrLastMessage = "Missing Required Keys for EmplInf record"
	EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
	Process = False

Case UDIToolkit.FindResults.RecordNotFound

	' A referenced record that is not yet stored is never inserted here; the call returns False
	' with scReferenceNotFound and RetryDocument set.
	If SubType.Length > 0 And StrComp(SubType, "EmplInf", CompareMethod.Text) <> 0 Then
		EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Add Record Skipped for EmplInf because it was sourced from " & SubType & " table", False)
		meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
		mblnRetryDocument = True
		Process = False
	Else
		mstrLastMessage = "Performing Insert of EmplInf record."
		' StatusCode is reset because FindRecord set scRecordNotFound; AddRecord sets its own code
		' on failure.
		meStatusCode = UDIToolkit.StatusCodes.scNone
		Process = AddRecord(EventLogger, Database, IDEFEmplInf, objEmplInf, SubType, DBDeptInf, DBUser)
	End If

Case UDIToolkit.FindResults.Success

	' For a referenced record the stored row is handed to IDEFEmplInf.AddRec and nothing in the
	' table is edited.
	If SubType.Length > 0 And StrComp(SubType, "EmplInf", CompareMethod.Text) <> 0 Then
		EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Update Record Skipped for EmplInf because it was sourced from " & SubType & " table", False)
		IDEFEmplInf.AddRec(objEmplInf)
		Process = True
	Else
		mstrLastMessage = "Performing Update on EmplInf record"
		' Merging first leaves the caller's record holding the stored value of every field it did
		' not supply; UpdateRecord still compares only the flagged fields.
		MergeRecords(IDEFEmplInf, objEmplInf)
		meStatusCode = UDIToolkit.StatusCodes.scNone
		Process = UpdateRecord(EventLogger, Database, IDEFEmplInf, objEmplInf, DBDeptInf, UpdateFields, DBUser)
	End If

' FindRecord has already set the message, the status and RetryDocument, and this branch adds no
' log entry.
Case UDIToolkit.FindResults.FindException
	mblnRetryDocument = True
	Process = False

Case Else
	mblnError = True
	mblnRetryDocument = False
	EventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
	meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
	Process = False

End Select

System.Runtime.InteropServices.Marshal.ReleaseComObject(objEmplInf)
End Function

    ''' <summary>
    ''' Key choice: a non-zero Empl wins, then a non-empty Epid. For example, Empl = 0 and Epid =
    ''' "A12" search by Epid with WhereEqual. With neither key, a referenced record returns Success
    ''' without calling Find, so Process passes an object holding only the blank Epid key to AddRec.
    ''' </summary>
    Private Function FindRecord(ByRef EventLogger As Diagnostics.EventLogger, ByRef Database As Database, ByRef IDEFEmplInf As EmplInf, ByRef DBEmplInf As EmplInf, ByRef SubType As String, ByRef DBUser As EmplInf) As UDIToolkit.FindResults
Try

If IDEFEmplInf.Empl <> 0 Then
	DBEmplInf.Empl = IDEFEmplInf.Empl
	DBEmplInf.EmplFlag = SQLFlagConstants.WhereEqual
ElseIf IDEFEmplInf.Epid.Length > 0 Then
	DBEmplInf.Epid = IDEFEmplInf.Epid
	DBEmplInf.EpidFlag = SQLFlagConstants.WhereEqual
	EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Setting EmplInf.Epid = '" + IDEFEmplInf.Epid.ToString + "'", False)
Else
	DBEmplInf.Epid = ""
	DBEmplInf.EpidFlag = SQLFlagConstants.WhereEqual
	If SubType.Length > 0 And StrComp(SubType, "EmplInf", CompareMethod.Text) <> 0 Then
		Return UDIToolkit.FindResults.Success
	End If
	' Only the record's own table, or an empty SubType, reaches this missing-key result.
	mstrLastMessage = "Missing unique key EmplInf.Epid"
	EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("EmplInf.FindRecord", "Parsed from XML", IDEFEmplInf) & vbCrLf & "Search " & GetRecordDetail("EmplInf.FindRecord", "Parsed from XML", DBEmplInf), False)
	meStatusCode = UDIToolkit.StatusCodes.scMissingUniqueKey
	Return UDIToolkit.FindResults.MissingRequiredKey
End If

' check for this record in the database
If DBEmplInf.Find(Database, 0) = False Then
	' Find returning False becomes RecordNotFound, and Process then either inserts the record or
	' schedules a retry.
	mstrLastMessage = "Record not found in EmplInf table"
	EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("EmplInf.FindRecord", "Parsed from XML", IDEFEmplInf) & vbCrLf & "Search " & GetRecordDetail("EmplInf.FindRecord", "Parsed from XML", DBEmplInf), False)
	meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
	Return UDIToolkit.FindResults.RecordNotFound
End If

' StatusCode stays scNone on success because Process reset it.
mstrLastMessage = "Record found in EmplInf table"
EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
Return UDIToolkit.FindResults.Success

Catch eException As Exception
' Any exception from key setup or Find is turned into FindException; the message includes both
' records and the earlier message text.
mblnRetryDocument = True
mstrLastMessage = "Exception during EmplInf Find" & vbCrLf & GetRecordDetail("EmplInf.FindRecord", "Parsed from XML", IDEFEmplInf) & vbCrLf & GetRecordDetail("EmplInf.FindRecord", "Database", DBEmplInf) & vbCrLf & eException.Message & vbCrLf & mstrLastMessage
meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
Return UDIToolkit.FindResults.FindException

End Try

End Function

''' <summary>
''' Fills the foreign key and timestamps on the parsed record, then inserts it.
''' </summary>
Private Function AddRecord(ByRef EventLogger As Diagnostics.EventLogger, ByRef Database As Database, ByRef IDEFEmplInf As EmplInf, ByRef DBEmplInf As EmplInf, ByRef SubType As String, ByRef DBDeptInf As DeptInf, ByRef DBUser As EmplInf) As Boolean

Try

' setup user defined fields for insert
If Not DBDeptInf Is Nothing Then
	' A department supplied by the caller overrides any Dept parsed from the document.
	IDEFEmplInf.Dept = DBDeptInf.Dept
	IDEFEmplInf.DeptFlag = SQLFlagConstants.UpdateField
End If

' A zero Dept stops the insert only when SubType is non-empty. With an empty SubType the message
' and Error are set, but the insert still goes ahead.
If IDEFEmplInf.Dept = 0 Then
	mblnError = True
	mstrLastMessage = "Record Missing Required EmplInf.Dept Key." & vbCrLf & GetRecordDetail("EmplInf.AddRecord", "Parsed from XML", IDEFEmplInf) & vbCrLf & mstrLastMessage
	If SubType.Length > 0 Then
		meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
		Return False
	End If
End If

' An empty SubType also compares unequal here, so both "" and other table names get current UTC
' times. For "EmplInf", Process has already stamped these fields from its Crtm and Edtm arguments.
If StrComp(SubType, "EmplInf", CompareMethod.Text) <> 0 Then
	IDEFEmplInf.Crtm = Now.ToUniversalTime
	IDEFEmplInf.CrtmFlag = SQLFlagConstants.UpdateField
	IDEFEmplInf.Edtm = Now.ToUniversalTime
	IDEFEmplInf.EdtmFlag = SQLFlagConstants.UpdateField
End If

' Records carrying their own Empl use the option value shown, and the others use NoAutomaticDate.
' Both failure paths set Error, RetryDocument and scInsertFailure, and only their messages differ.
If IDEFEmplInf.Empl <> 0 Then
	If IDEFEmplInf.Add(Database, CType(&H60000000, DatabaseAddConstants)) = False Then
		mblnError = True
		mblnRetryDocument = True
		mstrLastMessage = "Failure adding EmplInf record.  Will Retry." & vbCrLf & GetRecordDetail("EmplInf.AddRecord", "Parsed from XML", IDEFEmplInf) & vbCrLf & mstrLastMessage
		meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
		Return False
	End If
	EventLogger.LogEvent(EventLogger.EventSeverity.Information, "EmplInf record successfully added to database", False)
Else
	If IDEFEmplInf.Add(Database, DatabaseAddConstants.NoAutomaticDate) = False Then
		mblnError = True
		mblnRetryDocument = True
		mstrLastMessage = "Failure adding EmplInf record." & vbCrLf & GetRecordDetail("EmplInf.AddRecord", "Parsed from XML", IDEFEmplInf) & vbCrLf & mstrLastMessage
		meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
		Return False
	End If
End If

EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Record successfully saved to EmplInf table.", False)

Return True

Catch eException As Exception
' some sort of database error - retry
mblnError = True
' Every exception during the insert is treated as retryable.
mblnRetryDocument = True
mstrLastMessage = "Exception adding EmplInf record" & vbCrLf & GetRecordDetail("EmplInf.AddRecord", "Parsed from XML", IDEFEmplInf) & vbCrLf & eException.Message & vbCrLf & mstrLastMessage
meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
Return False

End Try

End Function

''' <summary>
''' Copies each flagged field that differs from the stored row onto DBEmplInf, then saves it with
''' Edit. Edit is skipped when the data is stale, updates are disabled or nothing changed, and all
''' three cases return True.
''' </summary>
Private Function UpdateRecord(ByRef EventLogger As Diagnostics.EventLogger, ByRef Database As Database, ByRef IDEFEmplInf As EmplInf, ByRef DBEmplInf As EmplInf, ByRef DBDeptInf As DeptInf, ByVal UpdateFields As Boolean, ByRef DBUser As EmplInf) As Boolean

Dim blnRecordChanged As Boolean

' is the IDEF data later than the data in the database... compare edit times
If (IDEFEmplInf.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
' Newer stored data wins: a parsed Edtm of 10:00 against a stored 10:00 aborts the update but
' still reports success. The check runs only when Edtm came from the parsed record.
If IDEFEmplInf.Edtm <= DBEmplInf.Edtm Then
	mstrLastMessage = "Stale EmplInf data detected - Update Aborted"
	EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Edit Times: IDEF[" & IDEFEmplInf.Edtm.ToString & "] <= DB[" & DBEmplInf.Edtm.ToString & "]", False)
	Return True
End If
End If

' should we update the database or just insert it?
If UpdateFields = False Then
' With updates disabled a found record is left as stored, and no field comparison runs.
mstrLastMessage = "EmplInf record found - Updates Disabled!"
EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
Return True
End If

Try

' setup user defined fields that need updating
If Not DBDeptInf Is Nothing Then
	' As in AddRecord, the department supplied by the caller replaces the parsed Dept before the
	' comparison.
	IDEFEmplInf.Dept = DBDeptInf.Dept
	IDEFEmplInf.DeptFlag = SQLFlagConstants.UpdateField
End If

' Each field that differs sets this flag and is marked UpdateField on the stored row. Empl, Epid
' and Trtm are not compared.
blnRecordChanged = False

If (IDEFEmplInf.CrtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
	If DBEmplInf.Crtm <> IDEFEmplInf.Crtm Then
		blnRecordChanged = True
		DBEmplInf.Crtm = IDEFEmplInf.Crtm
		DBEmplInf.CrtmFlag = SQLFlagConstants.UpdateField
		EventLogger.LogEvent(EventLogger.EventSeverity.Information, "EmplInf.Crtm field updated!", False)
	End If
End If

If (IDEFEmplInf.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
	If DBEmplInf.Edtm <> IDEFEmplInf.Edtm Then
		blnRecordChanged = True
		DBEmplInf.Edtm = IDEFEmplInf.Edtm
		DBEmplInf.EdtmFlag = SQLFlagConstants.UpdateField
		EventLogger.LogEvent(EventLogger.EventSeverity.Information, "EmplInf.Edtm field updated!", False)
	End If
End If

If (IDEFEmplInf.DeptFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
	If DBEmplInf.Dept <> IDEFEmplInf.Dept Then
		blnRecordChanged = True
		DBEmplInf.Dept = IDEFEmplInf.Dept
		DBEmplInf.DeptFlag = SQLFlagConstants.UpdateField
		EventLogger.LogEvent(EventLogger.EventSeverity.Information, "EmplInf.Dept field updated!", False)
	End If
End If

If (IDEFEmplInf.NameFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
	If DBEmplInf.Name <> IDEFEmplInf.Name Then
		blnRecordChanged = True
		DBEmplInf.Name = IDEFEmplInf.Name
		DBEmplInf.NameFlag = SQLFlagConstants.UpdateField
		EventLogger.LogEvent(EventLogger.EventSeverity.Information, "EmplInf.Name field updated!", False)
	End If
End If

If (IDEFEmplInf.EmailFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
	If DBEmplInf.Email <> IDEFEmplInf.Email Then
		blnRecordChanged = True
		DBEmplInf.Email = IDEFEmplInf.Email
		DBEmplInf.EmailFlag = SQLFlagConstants.UpdateField
		EventLogger.LogEvent(EventLogger.EventSeverity.Information, "EmplInf.Email field updated!", False)
	End If
End If

If (IDEFEmplInf.StatFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
	If DBEmplInf.Stat <> IDEFEmplInf.Stat Then
		blnRecordChanged = True
		DBEmplInf.Stat = IDEFEmplInf.Stat
		DBEmplInf.StatFlag = SQLFlagConstants.UpdateField
		EventLogger.LogEvent(EventLogger.EventSeverity.Information, "EmplInf.Stat field updated!", False)
	End If
End If

If (IDEFEmplInf.FctrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
	If DBEmplInf.Fctr <> IDEFEmplInf.Fctr Then
		blnRecordChanged = True
		DBEmplInf.Fctr = IDEFEmplInf.Fctr
		DBEmplInf.FctrFlag = SQLFlagConstants.UpdateField
		EventLogger.LogEvent(EventLogger.EventSeverity.Information, "EmplInf.Fctr field updated!", False)
	End If
End If

If (IDEFEmplInf.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
	If DBEmplInf.User <> IDEFEmplInf.User Then
		blnRecordChanged = True
		DBEmplInf.User = IDEFEmplInf.User
		DBEmplInf.UserFlag = SQLFlagConstants.UpdateField
		EventLogger.LogEvent(EventLogger.EventSeverity.Information, "EmplInf.User field updated!", False)
	End If
End If

If (IDEFEmplInf.DsblFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
	If DBEmplInf.Dsbl <> IDEFEmplInf.Dsbl Then
		blnRecordChanged = True
		DBEmplInf.Dsbl = IDEFEmplInf.Dsbl
		DBEmplInf.DsblFlag = SQLFlagConstants.UpdateField
		EventLogger.LogEvent(EventLogger.EventSeverity.Information, "EmplInf.Dsbl field updated!", False)
	End If
End If

If (IDEFEmplInf.RfcFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
	If DBEmplInf.Rfc <> IDEFEmplInf.Rfc Then
		blnRecordChanged = True
		DBEmplInf.Rfc = IDEFEmplInf.Rfc
		DBEmplInf.RfcFlag = SQLFlagConstants.UpdateField
		EventLogger.LogEvent(EventLogger.EventSeverity.Information, "EmplInf.Rfc field updated!", False)
	End If
End If

If (IDEFEmplInf.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
	If DBEmplInf.User <> IDEFEmplInf.User Then
		blnRecordChanged = True
		DBEmplInf.User = IDEFEmplInf.User
		DBEmplInf.UserFlag = SQLFlagConstants.UpdateField
		EventLogger.LogEvent(EventLogger.EventSeverity.Information, "EmplInf.User field updated!", False)
	End If
End If

' When nothing differs, no Edit call is made.
If blnRecordChanged = False Then
	EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The EmplInf record matches the record in the database - no update performed", False)
	Return True
End If

If UpdateFields = False Then
	EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The EmplInf table not updated - UpdateFields Flag is False", False)
	Return True
End If

' An Edit that returns False is treated as retryable and reported with scUpdateFailure.
If DBEmplInf.Edit(Database) = False Then
	mblnError = True
	mblnRetryDocument = True
	mstrLastMessage = "Unable to edit EmplInf record.  Edit Failed!  Will Retry in 5 seconds." & vbCrLf & GetRecordDetail("EmplInf.UpdateRecord", "Database", DBEmplInf) & vbCrLf & mstrLastMessage
	meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
	Return False
End If

EventLogger.LogEvent(EventLogger.EventSeverity.Information, "EmplInf record successfully updated", False)

Return True

Catch eException As Exception
' Exceptions in the field copy or in Edit are retryable and reported with scUpdateRecordException.
mblnError = True
mblnRetryDocument = True
mstrLastMessage = "Excepion updating EmplInf record" & vbCrLf & GetRecordDetail("EmplInf.UpdateRecord", "Database", DBEmplInf) & vbCrLf & eException.Message & vbCrLf & mstrLastMessage
meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
Return False

End Try

End Function

''' <summary>
''' Fills every parsed field lacking the UpdateField bit from the stored row, and keeps the ones
''' that have it. For example, a flagged Name "Ana" stays, while an unflagged Email takes the stored
''' value. Epid is not merged.
''' </summary>
Private Sub MergeRecords(ByRef IDEFEmplInf As EmplInf, ByVal DBEmplInf As EmplInf)

If (IDEFEmplInf.EmplFlag And SQLFlagConstants.UpdateField) = 0 Then
IDEFEmplInf.Empl = DBEmplInf.Empl
End If
If (IDEFEmplInf.CrtmFlag And SQLFlagConstants.UpdateField) = 0 Then
IDEFEmplInf.Crtm = DBEmplInf.Crtm
End If
If (IDEFEmplInf.EdtmFlag And SQLFlagConstants.UpdateField) = 0 Then
IDEFEmplInf.Edtm = DBEmplInf.Edtm
End If
If (IDEFEmplInf.DeptFlag And SQLFlagConstants.UpdateField) = 0 Then
IDEFEmplInf.Dept = DBEmplInf.Dept
End If
If (IDEFEmplInf.NameFlag And SQLFlagConstants.UpdateField) = 0 Then
IDEFEmplInf.Name = DBEmplInf.Name
End If
If (IDEFEmplInf.EmailFlag And SQLFlagConstants.UpdateField) = 0 Then
IDEFEmplInf.Email = DBEmplInf.Email
End If
If (IDEFEmplInf.StatFlag And SQLFlagConstants.UpdateField) = 0 Then
IDEFEmplInf.Stat = DBEmplInf.Stat
End If
If (IDEFEmplInf.FctrFlag And SQLFlagConstants.UpdateField) = 0 Then
IDEFEmplInf.Fctr = DBEmplInf.Fctr
End If
If (IDEFEmplInf.UserFlag And SQLFlagConstants.UpdateField) = 0 Then
IDEFEmplInf.User = DBEmplInf.User
End If
If (IDEFEmplInf.DsblFlag And SQLFlagConstants.UpdateField) = 0 Then
IDEFEmplInf.Dsbl = DBEmplInf.Dsbl
End If
If (IDEFEmplInf.RfcFlag And SQLFlagConstants.UpdateField) = 0 Then
IDEFEmplInf.Rfc = DBEmplInf.Rfc
End If
If (IDEFEmplInf.TrtmFlag And SQLFlagConstants.UpdateField) = 0 Then
IDEFEmplInf.Trtm = DBEmplInf.Trtm
End If

End Sub

    ''' <summary>
    ''' Treats any year up to 1970 as a placeholder date, so 1970-06-01 returns True and 1971-01-01
    ''' returns False.
    ''' </summary>
    Private Function IsDefaultDate(ByVal value As Date) As Boolean

        Dim DefaultValue As Date

        DefaultValue = New Date(1960, 12, 31, 23, 59, 59)
        If value = DefaultValue Then Return True

        DefaultValue = New Date(1969, 12, 31, 23, 59, 59)
        If value = DefaultValue Then Return True

        ' any date prior to 1/1/1971 will be considered equal to the default date.
        If value.Year <= 1970 Then Return True

        Return False

    End Function

    Private Function DefaultDate() As Date
        Return DateSerial(1970, 1, 1)
    End Function

''' <summary>
''' Builds the multi-line field dump used in the log and error messages, where Section names the
''' calling method and Source says where the record came from. A Nothing record yields the header
''' and "&lt;record empty&gt;" instead of the field list.
''' </summary>
Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal EmplInf As EmplInf) As String
If EmplInf Is Nothing Then
Return "Reported From: " & Section & " [" & Source & "]" & vbCrLf & "<record empty>"
Else
Return "Reported From: " & Section & " [" & Source & "]" & "--- start of EmplInf record ---" & vbCrLf _
& "  EmplInf.Empl: '" & EmplInf.Empl.ToString & "'" & vbCrLf _
& "  EmplInf.Crtm: '" & EmplInf.Crtm.ToString & "'" & vbCrLf _
& "  EmplInf.Edtm: '" & EmplInf.Edtm.ToString & "'" & vbCrLf _
& "  EmplInf.Dept: '" & EmplInf.Dept.ToString & "'" & vbCrLf _
& "  EmplInf.Name: '" & EmplInf.Name.ToString & "'" & vbCrLf _
& "  EmplInf.Epid: '" & EmplInf.Epid.ToString & "'" & vbCrLf _
& "  EmplInf.Email: '" & EmplInf.Email.ToString & "'" & vbCrLf _
& "  EmplInf.Stat: '" & EmplInf.Stat.ToString & "'" & vbCrLf _
& "  EmplInf.Fctr: '" & EmplInf.Fctr.ToString & "'" & vbCrLf _
& "  EmplInf.User: '" & EmplInf.User.ToString & "'" & vbCrLf _
& "  EmplInf.Dsbl: '" & EmplInf.Dsbl.ToString & "'" & vbCrLf _
& "  EmplInf.Rfc: '" & EmplInf.Rfc.ToString & "'" & vbCrLf _
& "  EmplInf.Trtm: '" & EmplInf.Trtm.ToString & "'" & vbCrLf _
& "--- end of EmplInf record ---" & vbCrLf
End If
End Function

End Class
