' Reconciles one incoming JobOpPrcs record with the database. Process stamps times and user when
' the record comes from its own table, then asks FindRecord to look up the stored row, either by
' Jopr or by the parent Jbop and Prcs keys. Depending on the result, it inserts through AddRecord,
' merges and updates through MergeRecords and UpdateRecord, or skips. The four private fields hold
' the outcome of the latest Process call; they are reset at its start and exposed through the
' read-only properties, so a caller can tell success, failure and "retry the document later"
' apart. GetRecordDetail formats a record for the log and error texts built along the way.
Option Strict On
Option Explicit On
Imports BelviMex
Friend Class UDIJobOpPrcs
	''' <summary>
	''' Set only on failure paths; a skipped insert or a find exception leaves it False while
	''' RetryDocument is True, so callers must read both flags.
	''' </summary>
	Private mblnError As Boolean = False
	''' <summary>
	''' Successful paths also write progress text here, such as "Performing Insert...", and failure
	''' texts append the previous value at their end.
	''' </summary>
	Private mstrLastMessage As String = ""
	''' <summary>
	''' True when the whole document should be processed again, as when the record arrived through
	''' another table but has no stored row yet, or when a find, insert or edit failed.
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
	''' Returns True when the record was handled, including when it was absent, skipped as stale or
	''' had updates disabled, and False otherwise. SubType names the source table; empty or
	''' "JobOpPrcs" means the record came directly.
	''' </summary>
	Friend Function Process(ByRef EventLogger As Diagnostics.EventLogger, ByRef Database As Interop.quameTo.Database, ByRef IDEFJobOpPrcs As Interop.quameTo.JobOpPrcs, ByRef DBJobOp As Interop.quameTo.JobOp, ByRef DBPrcsDat As Interop.quameTo.PrcsDat, ByVal UpdateFields As Boolean, ByVal SubType As String, ByRef DBUser As Interop.quameTo.EmplInf, ByVal Crtm As Date, ByVal Edtm As Date) As Boolean
		' Resets the per-call results so the outcome of a previous record does not carry over.
		mblnError = False
		mstrLastMessage = ""
		mblnRetryDocument = False
		meStatusCode = UDIToolkit.StatusCodes.scNone
		
		EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Processing JobOpPrcs record!")
		' An absent record is not an error: the status stays scNone and True is returned so the
		' caller can go on.
		If IDEFJobOpPrcs Is Nothing Then
			EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "JobOpPrcs record not available")
			Return True
		End If
		
		' Compared case-insensitively, so "jobopprcs" also qualifies. For other subtypes no
		' document times are copied, and AddRecord stamps the current time instead.
		If StrComp(SubType, "JobOpPrcs", CompareMethod.Text) = 0 Then
			' IsDefaultDate treats dates up to 1970 as unset, so those are not copied.
			If Not IsDefaultDate(Crtm) Then
				' Converted to UTC to match the Now.ToUniversalTime stamps AddRecord uses.
				IDEFJobOpPrcs.Crtm = Crtm.ToUniversalTime
				IDEFJobOpPrcs.CrtmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
			End If
			If Not IsDefaultDate(Edtm) Then
				IDEFJobOpPrcs.Edtm = Edtm.ToUniversalTime
				IDEFJobOpPrcs.EdtmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
			End If
			If Not DBUser Is Nothing Then
				' DBUser fills User only when the document has not already flagged its own user
				' value, so an explicit user in the document wins.
				If (IDEFJobOpPrcs.UserFlag And Interop.quameTo.SQLFlagConstants.UpdateField) <> Interop.quameTo.SQLFlagConstants.UpdateField Then
					IDEFJobOpPrcs.User = DBUser.Empl
					IDEFJobOpPrcs.UserFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				End If
			End If
		End If
		' Search object: FindRecord sets WhereEqual keys on it, and on Success the code below
		' treats it as holding the stored row. It is released after the Select whichever branch
		' runs.
		Dim DBJobOpPrcs As New Interop.quameTo.JobOpPrcs
		Select Case (FindRecord(EventLogger, Database, IDEFJobOpPrcs, DBJobOpPrcs, DBJobOp, DBPrcsDat, SubType, DBUser))
			Case UDIToolkit.FindResults.MissingRequiredKey
				mblnError = True
				mstrLastMessage = "Missing Required Keys for JobOpPrcs record"
				EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage)
				Process = False
			Case UDIToolkit.FindResults.RecordNotFound
				' SubType must not be Nothing here, because And evaluates both sides. Example: ""
				' or "JobOpPrcs" inserts, while "JobOp" sets scReferenceNotFound and asks for a
				' retry instead of creating the row.
				If SubType.Length > 0 And StrComp(SubType, "JobOpPrcs", CompareMethod.Text) <> 0 Then
					EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Add Record Skipped for JobOpPrcs because it was sourced from " & SubType & " table")
					meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
					mblnRetryDocument = True
					Process = False
				Else
					mstrLastMessage = "Performing Insert of JobOpPrcs record."
					meStatusCode = UDIToolkit.StatusCodes.scNone
					Process = AddRecord(EventLogger, Database, IDEFJobOpPrcs, DBJobOpPrcs, SubType, DBJobOp, DBPrcsDat, DBUser)
				End If
			Case UDIToolkit.FindResults.Success
				If SubType.Length > 0 And StrComp(SubType, "JobOpPrcs", CompareMethod.Text) <> 0 Then
					EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Update Record Skipped for JobOpPrcs because it was sourced from " & SubType & " table")
					' A row found through another table is passed back with AddRec and not edited.
					Call IDEFJobOpPrcs.AddRec(DBJobOpPrcs)
					Process = True
				Else
					mstrLastMessage = "Performing Update on JobOpPrcs record"
					' Must run before UpdateRecord: it fills the document record's unflagged
					' fields from the stored row, while UpdateRecord compares only flagged fields.
					Call MergeRecords(IDEFJobOpPrcs, DBJobOpPrcs)
					meStatusCode = UDIToolkit.StatusCodes.scNone
					Process = UpdateRecord(EventLogger, Database, IDEFJobOpPrcs, DBJobOpPrcs, DBJobOp, DBPrcsDat, UpdateFields, DBUser)
				End If
			' FindRecord has already set the message and scFindRecordException; neither is logged
			' here, so the caller sees them through ErrorMessage.
			Case UDIToolkit.FindResults.FindException
				mblnRetryDocument = True
				Process = False
			Case Else
				mblnError = True
				mblnRetryDocument = False
				EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!")
				meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
				Process = False
		End Select
		System.Runtime.InteropServices.Marshal.ReleaseComObject(CObj(DBJobOpPrcs))
	End Function
	
	''' <summary>
	''' Key rule: a nonzero Jopr alone is the search key. Otherwise both DBJobOp.Jbop and
	''' DBPrcsDat.Prcs must be nonzero. Example: Jopr=0, Jbop=12 and Prcs=0 gives MissingRequiredKey
	''' with the Prcs message. Any exception becomes FindException with RetryDocument set.
	''' </summary>
	Private Function FindRecord(ByRef EventLogger As Diagnostics.EventLogger, ByRef Database As Interop.quameTo.Database, ByRef IDEFJobOpPrcs As Interop.quameTo.JobOpPrcs, ByRef DBJobOpPrcs As Interop.quameTo.JobOpPrcs, ByRef DBJobOp As Interop.quameTo.JobOp, ByRef DBPrcsDat As Interop.quameTo.PrcsDat, ByRef SubType As String, ByRef DBUser As Interop.quameTo.EmplInf) As UDIToolkit.FindResults
		Try
			If IDEFJobOpPrcs.Jopr <> 0 Then
				DBJobOpPrcs.Jopr = IDEFJobOpPrcs.Jopr
				DBJobOpPrcs.JoprFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
			ElseIf ((DBJobOp Is Nothing) OrElse (DBJobOp.Jbop = 0)) Then
				mstrLastMessage = "Missing Required key JobOpPrcs.Jbop"
				EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbNewLine & "Parsed " & GetRecordDetail("JobOpPrcs.FindRecord", "Parsed from XML", IDEFJobOpPrcs) & vbNewLine & "Search " & GetRecordDetail("JobOpPrcs.FindRecord", "Parsed from XML", DBJobOpPrcs))
				meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
				Return UDIToolkit.FindResults.MissingRequiredKey
			Else
				DBJobOpPrcs.Jbop = DBJobOp.Jbop
				DBJobOpPrcs.JbopFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
				' Jbop is already on the search object, so the logged search detail shows it even
				' when Prcs is missing.
				If ((DBPrcsDat Is Nothing) OrElse (DBPrcsDat.Prcs = 0)) Then
					mstrLastMessage = "Missing Required key JobOpPrcs.Prcs"
					EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbNewLine & "Parsed " & GetRecordDetail("JobOpPrcs.FindRecord", "Parsed from XML", IDEFJobOpPrcs) & vbNewLine & "Search " & GetRecordDetail("JobOpPrcs.FindRecord", "Parsed from XML", DBJobOpPrcs))
					meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
					Return UDIToolkit.FindResults.MissingRequiredKey
				Else
					DBJobOpPrcs.Prcs = DBPrcsDat.Prcs
					DBJobOpPrcs.PrcsFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
				End If
			End If
			If Not DBJobOpPrcs.Find(Database) Then
				mstrLastMessage = "Record not found in JobOpPrcs table"
				EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbNewLine & "Parsed " & GetRecordDetail("JobOpPrcs.FindRecord", "Parsed from XML", IDEFJobOpPrcs) & vbNewLine & "Search " & GetRecordDetail("JobOpPrcs.FindRecord", "Parsed from XML", DBJobOpPrcs))
				meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
				Return UDIToolkit.FindResults.RecordNotFound
			Else
				mstrLastMessage = "Record found in JobOpPrcs table"
				EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage)
				Return UDIToolkit.FindResults.Success
			End If
		Catch ex As Exception
			mblnRetryDocument = True
			' Both records are dumped, with the exception text and the previous message at the
			' end.
			mstrLastMessage = "Exception during JobOpPrcs Find" & vbNewLine & GetRecordDetail("JobOpPrcs.FindRecord", "Parsed from XML", IDEFJobOpPrcs) & vbNewLine & GetRecordDetail("JobOpPrcs.FindRecord", "Database", DBJobOpPrcs) & vbNewLine & ex.Message & vbNewLine & mstrLastMessage
			meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
			Return UDIToolkit.FindResults.FindException
		End Try
		
	End Function
	
	''' <summary>
	''' Reached from Process only when SubType is empty or JobOpPrcs, after a failed find.
	''' </summary>
	Private Function AddRecord(ByRef EventLogger As Diagnostics.EventLogger, ByRef Database As Interop.quameTo.Database, ByRef IDEFJobOpPrcs As Interop.quameTo.JobOpPrcs, ByRef DBJobOpPrcs As Interop.quameTo.JobOpPrcs, ByRef SubType As String, ByRef DBJobOp As Interop.quameTo.JobOp, ByRef DBPrcsDat As Interop.quameTo.PrcsDat, ByRef DBUser As Interop.quameTo.EmplInf) As Boolean
		' Used to Add Record to Database
		Try
			' The parent keys always come from the resolved parent objects, replacing any Jbop or
			' Prcs parsed from the document.
			If Not DBJobOp Is Nothing Then
				IDEFJobOpPrcs.Jbop = DBJobOp.Jbop
				IDEFJobOpPrcs.JbopFlag = Interop.quameTo.SQLFlagConstants.UpdateField
			End If
			If Not DBPrcsDat Is Nothing Then
				IDEFJobOpPrcs.Prcs = DBPrcsDat.Prcs
				IDEFJobOpPrcs.PrcsFlag = Interop.quameTo.SQLFlagConstants.UpdateField
			End If
			' True for an empty SubType, because StrComp of "" and "JobOpPrcs" is nonzero, so such
			' records get the current UTC time as both Crtm and Edtm. Records from their own table
			' keep the times Process copied.
			If StrComp(SubType, "JobOpPrcs", CompareMethod.Text) <> 0 Then
				IDEFJobOpPrcs.Crtm = Now.ToUniversalTime
				IDEFJobOpPrcs.CrtmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				IDEFJobOpPrcs.Edtm = Now.ToUniversalTime
				IDEFJobOpPrcs.EdtmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
			End If
			' A document that carries its own Jopr is added with NoAutomaticID as well. Both calls
			' pass NoAutomaticDate, so the Crtm and Edtm set above are the ones given to Add.
			If IDEFJobOpPrcs.Jopr <> 0 Then
				If Not IDEFJobOpPrcs.Add(Database, Interop.quameTo.DatabaseAddConstants.NoAutomaticID Or Interop.quameTo.DatabaseAddConstants.NoAutomaticDate) Then
					mblnError = True
					mblnRetryDocument = True
					mstrLastMessage = "Failure adding JobOpPrcs record.  Will Retry." & vbNewLine & GetRecordDetail("JobOpPrcs.AddRecord", "Parsed from XML", IDEFJobOpPrcs) & vbNewLine & mstrLastMessage
					meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
					Return False
				Else
					EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "JobOpPrcs record successfully added to database")
				End If
			ElseIf Not IDEFJobOpPrcs.Add(Database, Interop.quameTo.DatabaseAddConstants.NoAutomaticDate) Then
				mblnError = True
				mblnRetryDocument = True
				mstrLastMessage = "Failure adding JobOpPrcs record." & vbNewLine & GetRecordDetail("JobOpPrcs.AddRecord", "Parsed from XML", IDEFJobOpPrcs) & vbNewLine & mstrLastMessage
				meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
				Return False
			End If
			EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Record successfully saved to JobOpPrcs table.")
			Return True
		Catch ex As Exception
			mblnError = True
			mblnRetryDocument = True
			mstrLastMessage = "Exception adding JobOpPrcs record" & vbNewLine & GetRecordDetail("JobOpPrcs.AddRecord", "Parsed from XML", IDEFJobOpPrcs) & vbNewLine & ex.Message & vbNewLine & mstrLastMessage
			meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
			Return False
		End Try
		
	End Function
	
	''' <summary>
	''' Order matters: stale check, then the UpdateFields gate, then the field comparisons, and Edit
	''' only when at least one flagged field differs.
	''' </summary>
	Private Function UpdateRecord(ByRef EventLogger As Diagnostics.EventLogger, ByRef Database As Interop.quameTo.Database, ByRef IDEFJobOpPrcs As Interop.quameTo.JobOpPrcs, ByRef DBJobOpPrcs As Interop.quameTo.JobOpPrcs, ByRef DBJobOp As Interop.quameTo.JobOp, ByRef DBPrcsDat As Interop.quameTo.PrcsDat, ByVal UpdateFields As Boolean, ByRef DBUser As Interop.quameTo.EmplInf) As Boolean
		Dim changesMade As Boolean
		
		' Applies only when the document flagged Edtm. Example: document Edtm 10:00 and stored
		' 10:05 aborts, and so do equal times; True is still returned, as the record counts as
		' handled.
		If ((IDEFJobOpPrcs.EdtmFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField) AndAlso (IDEFJobOpPrcs.Edtm <= DBJobOpPrcs.Edtm) Then
			mstrLastMessage = "Stale JobOpPrcs data detected - Update Aborted"
			EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbNewLine & "Edit Times: IDEF[" & IDEFJobOpPrcs.Edtm.ToString & "] <= DB[" & DBJobOpPrcs.Edtm.ToString & "]")
			Return True
		End If
		
		If Not UpdateFields Then
			mstrLastMessage = "JobOpPrcs record found - Updates Disabled!"
			EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage)
			Return True
		End If
		
		' Update Record
		Try
			' Jbop and Prcs go onto the document record only; the comparisons below decide what is
			' copied onto DBJobOpPrcs for Edit, and they do not cover these two fields.
			If Not DBJobOp Is Nothing Then
				IDEFJobOpPrcs.Jbop = DBJobOp.Jbop
				IDEFJobOpPrcs.JbopFlag = Interop.quameTo.SQLFlagConstants.UpdateField
			End If
			If Not DBPrcsDat Is Nothing Then
				IDEFJobOpPrcs.Prcs = DBPrcsDat.Prcs
				IDEFJobOpPrcs.PrcsFlag = Interop.quameTo.SQLFlagConstants.UpdateField
			End If
			' Each block copies one field when the document flagged it and its value differs from
			' the stored one, marking it UpdateField on the stored object and setting changesMade.
			If ((IDEFJobOpPrcs.CrtmFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField) AndAlso (DBJobOpPrcs.Crtm <> IDEFJobOpPrcs.Crtm) Then
				changesMade = True
				DBJobOpPrcs.Crtm = IDEFJobOpPrcs.Crtm
				DBJobOpPrcs.CrtmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "JobOpPrcs.Crtm field updated!")
			End If
			If ((IDEFJobOpPrcs.EdtmFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField) AndAlso (DBJobOpPrcs.Edtm <> IDEFJobOpPrcs.Edtm) Then
				changesMade = True
				DBJobOpPrcs.Edtm = IDEFJobOpPrcs.Edtm
				DBJobOpPrcs.EdtmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "JobOpPrcs.Edtm field updated!")
			End If
			If ((IDEFJobOpPrcs.UserFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField) AndAlso (DBJobOpPrcs.User <> IDEFJobOpPrcs.User) Then
				changesMade = True
				DBJobOpPrcs.User = IDEFJobOpPrcs.User
				DBJobOpPrcs.UserFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "JobOpPrcs.User field updated!")
			End If
			If ((IDEFJobOpPrcs.DsblFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField) AndAlso (DBJobOpPrcs.Dsbl <> IDEFJobOpPrcs.Dsbl) Then
				changesMade = True
				DBJobOpPrcs.Dsbl = IDEFJobOpPrcs.Dsbl
				DBJobOpPrcs.DsblFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "JobOpPrcs.Dsbl field updated!")
			End If
			If ((IDEFJobOpPrcs.RfcFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField) AndAlso (DBJobOpPrcs.Rfc <> IDEFJobOpPrcs.Rfc) Then
				changesMade = True
				DBJobOpPrcs.Rfc = IDEFJobOpPrcs.Rfc
				DBJobOpPrcs.RfcFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "JobOpPrcs.Rfc field updated!")
			End If
			If ((IDEFJobOpPrcs.UserFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField) AndAlso (DBJobOpPrcs.User <> IDEFJobOpPrcs.User) Then
				changesMade = True
				DBJobOpPrcs.User = IDEFJobOpPrcs.User
				DBJobOpPrcs.UserFlag = Interop.quameTo.SQLFlagConstants.UpdateField
				EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "JobOpPrcs.User field updated!")
			End If
			
			' Nothing differed, so no database call is made and True is returned.
			If Not changesMade Then
				EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "The JobOpPrcs record matches the record in the database - no update performed")
				Return True
			End If
			
			If Not UpdateFields Then
				EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "The JobOpPrcs table not updated - UpdateFields Flag is False")
				Return True
			End If
			
			' A failed Edit sets both Error and RetryDocument, and the stored-side record detail
			' goes into the message.
			If Not DBJobOpPrcs.Edit(Database) Then
				mblnError = True
				mblnRetryDocument = True
				mstrLastMessage = "Unable to edit JobOpPrcs record.  Edit Failed!  Will Retry in 5 seconds." & vbNewLine & GetRecordDetail("JobOpPrcs.UpdateRecord", "Database", DBJobOpPrcs) & vbNewLine & mstrLastMessage
				meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
				Return False
			Else
				EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "JobOpPrcs record successfully updated")
				Return True
			End If
			
		Catch ex As Exception
			mblnError = True
			mblnRetryDocument = True
			mstrLastMessage = "Excepion updating JobOpPrcs record" & vbNewLine & GetRecordDetail("JobOpPrcs.UpdateRecord", "Database", DBJobOpPrcs) & vbNewLine & ex.Message & vbNewLine & mstrLastMessage
			meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
			Return False
		End Try
		
	End Function
	
	''' <summary>
	''' Each listed field the document did not flag UpdateField takes the stored value. Example: a
	''' document flagging only Dsbl gets Jopr, Crtm, Edtm, User, Rfc and Trtm from the database.
	''' Flags are left unchanged, and Jbop and Prcs are not merged.
	''' </summary>
	Private Sub MergeRecords(ByRef IDEFJobOpPrcs As Interop.quameTo.JobOpPrcs, ByVal DBJobOpPrcs As Interop.quameTo.JobOpPrcs)
		
		If (IDEFJobOpPrcs.JoprFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
			IDEFJobOpPrcs.Jopr = DBJobOpPrcs.Jopr
		End If
		
		If (IDEFJobOpPrcs.CrtmFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
			IDEFJobOpPrcs.Crtm = DBJobOpPrcs.Crtm
		End If
		
		If (IDEFJobOpPrcs.EdtmFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
			IDEFJobOpPrcs.Edtm = DBJobOpPrcs.Edtm
		End If
		
		If (IDEFJobOpPrcs.UserFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
			IDEFJobOpPrcs.User = DBJobOpPrcs.User
		End If
		
		If (IDEFJobOpPrcs.DsblFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
			IDEFJobOpPrcs.Dsbl = DBJobOpPrcs.Dsbl
		End If
		
		If (IDEFJobOpPrcs.RfcFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
			IDEFJobOpPrcs.Rfc = DBJobOpPrcs.Rfc
		End If
		
		If (IDEFJobOpPrcs.TrtmFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
			IDEFJobOpPrcs.Trtm = DBJobOpPrcs.Trtm
		End If
	End Sub
	
	''' <summary>
	''' Returns True for any date in or before 1970, including two exact sentinels, 1960-12-31
	''' 23:59:59 and 1969-12-31 23:59:59. Examples: 1965-06-01 and 1969-12-31 23:59:59 give True,
	''' and any 1971 date gives False.
	''' </summary>
	Private Function IsDefaultDate(ByVal value As Date) As Boolean
		Dim MinDate As New Date(1960, 12, 31, 23, 59, 59)
		Dim AltMinDate As New Date(1969, 12, 31, 23, 59, 59)
		If value = MinDate Then
			Return True
		ElseIf value = AltMinDate Then
			Return True
		ElseIf value.Year <= 1970 Then
			Return True
		End If
		Return False
	End Function
	
	''' <summary>
	''' 1970-01-01, a date IsDefaultDate classifies as default because its year is at most 1970.
	''' </summary>
	Private Function DefaultDate() As Date
		Return DateSerial(1970, 1, 1)
	End Function
	
	''' <summary>
	''' Section and Source are only labels in the header. A Nothing record yields "&lt;record
	''' empty&gt;". Otherwise the header and the start marker share one line, followed by one line
	''' per field.
	''' </summary>
	Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal JobOpPrcs As Interop.quameTo.JobOpPrcs) As String
		
		If JobOpPrcs Is Nothing Then
			Return "Reported From: " & Section & " [" & Source & "]" & vbNewLine & "<record empty>"
		Else
			Return "Reported From: " & Section & " [" & Source & "]" & "--- start of JobOpPrcs record ---" & vbNewLine & "  JobOpPrcs.Jopr: '" & JobOpPrcs.Jopr.ToString & "'" & vbNewLine & "  JobOpPrcs.Crtm: '" & JobOpPrcs.Crtm.ToString & "'" & vbNewLine & "  JobOpPrcs.Edtm: '" & JobOpPrcs.Edtm.ToString & "'" & vbNewLine & "  JobOpPrcs.Jbop: '" & JobOpPrcs.Jbop.ToString & "'" & vbNewLine & "  JobOpPrcs.Prcs: '" & JobOpPrcs.Prcs.ToString & "'" & vbNewLine & "  JobOpPrcs.User: '" & JobOpPrcs.User.ToString & "'" & vbNewLine & "  JobOpPrcs.Dsbl: '" & JobOpPrcs.Dsbl.ToString & "'" & vbNewLine & "  JobOpPrcs.Rfc: '" & JobOpPrcs.Rfc.ToString & "'" & vbNewLine & "  JobOpPrcs.Trtm: '" & JobOpPrcs.Trtm.ToString & "'" & vbNewLine & "--- end of JobOpPrcs record ---" & vbNewLine
		End If
		
	End Function
	
End Class
