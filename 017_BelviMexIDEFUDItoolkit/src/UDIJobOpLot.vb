Imports BelviMex.Interop.quameTo
Imports BelviMex.Diagnostics

''' <summary>
''' Holds the outcome of the last Process call. One instance should not be shared across
''' concurrent calls.
''' </summary>
Friend Class UDIJobOpLot

	'-----------------------------------------------------------------------------
	' All logic for 'INSERT' / 'UPDATE' JobOpLot records resides in this class
	' JobOpLot will use JobOp as a foriegn key reference for processing
	'-----------------------------------------------------------------------------
	Private mblnError As Boolean = False
	Private mstrLastMessage As String = ""
	Private mblnRetryDocument As Boolean
	Private meStatusCode As UDIToolkit.StatusCodes = UDIToolkit.StatusCodes.scNone

	''' <summary>
	''' Error is True only on hard failures. A retry hint alone, as with a missing reference,
	''' leaves it False.
	''' </summary>
	Friend ReadOnly Property [Error]() As Boolean
		Get
			Return mblnError
		End Get
	End Property

	'   Gets the Status Code returned by the class.  It indicates the general outcome of the process.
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

	''' <summary>
	''' True tells the caller the same document may succeed later. This happens after lock-type
	''' exceptions, failed writes, or a reference that does not exist yet.
	''' </summary>
	Friend ReadOnly Property RetryDocument() As Boolean
		Get
			Return mblnRetryDocument
		End Get
	End Property

	'-----------------------------------------------------------------------------
	' The following function handles the processing for a JobOpLot record, verifies
	' required keys, performs a find on existing record, then calls the appropriate
	' function (add, update) as necessary to update the database.
	'-----------------------------------------------------------------------------
	Friend Function Process(ByRef EventLogger As EventLogger, ByRef Database As Database,
	  ByRef IDEFJobOpLot As JobOpLot,
	  ByRef DBJobOp As JobOp, ByRef DBPartLot As PartLot, ByVal UpdateFields As Boolean, ByVal SubType As String,
	  ByRef DBUser As EmplInf, ByVal Crtm As DateTime, ByVal Edtm As DateTime) As Boolean

		Dim DBJobOpLot As JobOpLot
		Dim lblnBlnOK As Boolean

		' These are cleared per call so the properties describe only this record. Read them
		' after Process returns.
		mblnError = False
		mstrLastMessage = ""
		mblnRetryDocument = False
		meStatusCode = UDIToolkit.StatusCodes.scNone

		' Create the JobOpLot objects
		EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Processing JobOpLot record!", False)

		' JobOpLot data check
		If IDEFJobOpLot Is Nothing Then
			' A missing parsed record is not an error. It returns True and leaves the status
			' and retry state cleared.
			EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobOpLot record not available", False)
			Return True
		End If

		' As the mapping may come from JobOp or PartLot, update the fields here
		' without need for further checks
		If StrComp(SubType, "JobOpLot", CompareMethod.Text) = 0 Then
			' Only non-default times override the parsed ones, and they are stored in UTC. A
			' Crtm in 1970 or earlier leaves the parsed Crtm and its flag untouched.
			If (IsDefaultDate(Crtm) = False) Then
				IDEFJobOpLot.Crtm = Crtm.ToUniversalTime
				IDEFJobOpLot.CrtmFlag = SQLFlagConstants.UpdateField
			End If
			If (IsDefaultDate(Edtm) = False) Then
				IDEFJobOpLot.Edtm = Edtm.ToUniversalTime
				IDEFJobOpLot.EdtmFlag = SQLFlagConstants.UpdateField
			End If
			If (DBUser IsNot Nothing) Then
				' The user from DBUser fills in only when the import did not set User itself.
				' If the parsed record already flags User for update, that value wins.
				If (IDEFJobOpLot.UserFlag And SQLFlagConstants.UpdateField) <> SQLFlagConstants.UpdateField Then
					IDEFJobOpLot.User = DBUser.Empl
					IDEFJobOpLot.UserFlag = SQLFlagConstants.UpdateField
				End If
			End If
		End If

		' This is a fresh search record. FindRecord sets only the key fields it matches on,
		' with WhereEqual flags.
		DBJobOpLot = New JobOpLot

		Select Case FindRecord(EventLogger, Database, IDEFJobOpLot, DBJobOpLot, DBJobOp, DBPartLot, SubType, DBUser)

			Case UDIToolkit.FindResults.MissingRequiredKey
				mblnError = True
				mstrLastMessage = "Missing Required Keys for JobOpLot record"
				EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
				lblnBlnOK = False

			Case UDIToolkit.FindResults.RecordNotFound
				' When sub-component sources can build a JobOpLot record - add JobOpLot only if 
				' the Section is 'JobOpLot'
				If (SubType.Length > 0) And (StrComp(SubType, "JobOpLot", CompareMethod.Text) <> 0) Then
					EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Add Record Skipped for JobOpLot because it was sourced from " & SubType & " table", False)
					meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
					mblnRetryDocument = True
					lblnBlnOK = False
				Else
					mstrLastMessage = "Performing Insert of JobOpLot record."
					meStatusCode = UDIToolkit.StatusCodes.scNone
					lblnBlnOK = AddRecord(EventLogger, Database, IDEFJobOpLot, DBJobOpLot, SubType, DBJobOp, DBPartLot, DBUser)
				End If

			Case UDIToolkit.FindResults.Success
				' When sub-component sources can build a JobOpLot record - update JobOpLot only if 
				' the Section is 'JobOpLot'
				If (SubType.Length > 0) And (StrComp(SubType, "JobOpLot", CompareMethod.Text) <> 0) Then
					' At this point, IDEFJobOp has extra data from the schema that needs to be
					' carried through to subsequent documents. Add the DBJobOpLot record to the
					' IDEFJobOpLot collection for output to the next document type. SCR 24335
					EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Update Record Skipped for JobOpLot because it was sourced from " & SubType & " table", False)
					' The database record is left unchanged. Its values are appended to the
					' parsed record so later documents can use them, and the result is
					' success.
					IDEFJobOpLot.AddRec(DBJobOpLot)
					lblnBlnOK = True
				Else
					mstrLastMessage = "Performing Update on JobOpLot record"
					' This runs before UpdateRecord, so afterwards the parsed record holds the
					' complete row. Fields it did not flag are filled from the database copy,
					' and their flags stay unset.
					MergeRecords(IDEFJobOpLot, DBJobOpLot)
					meStatusCode = UDIToolkit.StatusCodes.scNone
					lblnBlnOK = UpdateRecord(EventLogger, Database, IDEFJobOpLot, DBJobOpLot, DBJobOp, DBPartLot,
					 UpdateFields, DBUser)
				End If

			Case UDIToolkit.FindResults.FindException
				'   Note: Exceptions are often thrown when another user (program) has a lock on the record.  If
				'         an exception occurs, then set the Retry property.
				mblnRetryDocument = True
				' FindRecord has already set the status code, message and retry flag. This
				' case falls through to the end of the method like the others.
				lblnBlnOK = False

			Case Else
				mblnError = True
				mblnRetryDocument = False
				EventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
				meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
				lblnBlnOK = False
		End Select

		' This releases the COM wrapper for the search record created above. DBJobOpLot must
		' not be used after this line.
		System.Runtime.InteropServices.Marshal.ReleaseComObject(DBJobOpLot)
		Process = lblnBlnOK
	End Function

	'-----------------------------------------------------------------------------
	' JobOpLot record searches on JobOp and PartLot keys for record matches. Each
	' JobOpLot is combination of Job, Operation, and Part Serial Items.
	'
	'   Input  - JobOpLot    ... Parsed record from the IDEF import file.
	'          - JobOpLot    ... Database record.
	'          - JobOp       ... Database record. The foreign key matches JobOpLot record.
	'          - PartLot       ... Database record. The foreign key matches JobOpLot record.
	'
	'   Output - IDEFJobOpLot    ... Matching database record for Create, null otherwise.
	'
	' Return   - An Enumeration indicating the outcome of the Find.
	'-----------------------------------------------------------------------------
	Private Function FindRecord(ByRef EventLogger As EventLogger, ByRef Database As Database,
	  ByRef IDEFJobOpLot As JobOpLot, ByRef DBJobOpLot As JobOpLot,
	  ByRef DBJobOp As JobOp, ByRef DBPartLot As PartLot, ByRef SubType As String, ByRef DBUser As EmplInf) As UDIToolkit.FindResults
		Try
			'------------------------------Make sure all required keys are present.
			If IDEFJobOpLot.Jolt <> 0 Then
				DBJobOpLot.Jolt = IDEFJobOpLot.Jolt
				DBJobOpLot.JoltFlag = SQLFlagConstants.WhereEqual
			Else
				' If we were unable to read a JobOp from the database.
				If DBJobOp Is Nothing OrElse DBJobOp.Jbop = 0 Then
					mstrLastMessage = "Missing Required key JobOpLot.Jbop"
					EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & _
					 "Parsed " & GetRecordDetail("JobOpLot.FindRecord", "Parsed from XML",
					 IDEFJobOpLot) & vbCrLf & _
					 "Search " & GetRecordDetail("JobOpLot.FindRecord", "Parsed from XML", DBJobOpLot),
					 False)
					meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
					FindRecord = UDIToolkit.FindResults.MissingRequiredKey
					Exit Function
				Else
					DBJobOpLot.Jbop = DBJobOp.Jbop
					DBJobOpLot.JbopFlag = SQLFlagConstants.WhereEqual
				End If

				' If we were unable to read a PartLot from the database.
				If DBPartLot Is Nothing OrElse DBPartLot.Lot = 0 Then
					' Jbop is already set on the search record at this point, but the search
					' never runs without a Lot.
					mstrLastMessage = "Missing Required key JobOpLot.Lot"
					EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & _
					 "Parsed " & GetRecordDetail("JobOpLot.FindRecord", "Parsed from XML",
					 IDEFJobOpLot) & vbCrLf & _
					 "Search " & GetRecordDetail("JobOpLot.FindRecord", "Parsed from XML", DBJobOpLot),
					 False)
					meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
					FindRecord = UDIToolkit.FindResults.MissingRequiredKey
					Exit Function
				Else
					DBJobOpLot.Lot = DBPartLot.Lot
					DBJobOpLot.LotFlag = SQLFlagConstants.WhereEqual
				End If
			End If

			'------------------------------Look for the record.
			If DBJobOpLot.Find(Database, 0) = False Then
				mstrLastMessage = "Record not found in JobOpLot table"
				EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & _
				 "Parsed " & GetRecordDetail("JobOpLot.FindRecord", "Parsed from XML", IDEFJobOpLot) &
				 vbCrLf & _
				 "Search " & GetRecordDetail("JobOpLot.FindRecord", "Parsed from XML", DBJobOpLot),
				 False)
				' The status here is scRecordNotFound. Process decides separately whether to
				' insert or to skip with a retry.
				meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
				FindRecord = UDIToolkit.FindResults.RecordNotFound
				Exit Function
			Else
				mstrLastMessage = "Record found in JobOpLot table"
				EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
				FindRecord = UDIToolkit.FindResults.Success
				Exit Function
			End If

		Catch lExcp As System.Exception
			' Any exception during the search sets RetryDocument, so the document is offered
			' again rather than rejected.
			mblnRetryDocument = True
			mstrLastMessage = "Exception during JobOpLot Find" & vbCrLf &
			 GetRecordDetail("JobOpLot.FindRecord", "Parsed from XML", IDEFJobOpLot) & vbCrLf &
			 GetRecordDetail("JobOpLot.FindRecord", "Database", DBJobOpLot) & vbCrLf & lExcp.Message &
			 vbCrLf & mstrLastMessage
			meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
			FindRecord = UDIToolkit.FindResults.FindException
		End Try

	End Function

	'-----------------------------------------------------------------------------
	' JobOpLot sources create new records in the JobOpLot table based on
	' collection occurance as well as a 'forced' creation schema setting.
	' Create parameter to insure 'will record will create' flags
	'
	'   Input  - JobOpLot    ... Parsed record from the IDEF import file.
	'          - JobOpLot    ... Database record.
	'          - JobOp       ... Database record. The foreign key matches JobOpLot record.
	'          - PartLot       ... Database record. The foreign key matches JobOpLot record.
	'
	'   Output - IDEFJobOpLot    ... Matching database record for Create, null otherwise.
	'
	' Return   - True/False.
	'-----------------------------------------------------------------------------
	Private Function AddRecord(ByRef EventLogger As EventLogger, ByRef Database As Database,
						 ByRef IDEFJobOpLot As JobOpLot, ByRef DBJobOpLot As JobOpLot,
						 ByRef SubType As String, ByRef DBJobOp As JobOp, ByRef DBPartLot As PartLot,
						 ByRef DBUser As EmplInf) As Boolean
		Try
			'------------------------------Update IDEF record with the foreign keys.
			If DBJobOp IsNot Nothing Then
				' The foreign keys come from the database JobOp and PartLot when present,
				' overriding whatever was parsed.
				IDEFJobOpLot.Jbop = DBJobOp.Jbop
				IDEFJobOpLot.JbopFlag = SQLFlagConstants.UpdateField
			End If

			If DBPartLot IsNot Nothing Then
				IDEFJobOpLot.Lot = DBPartLot.Lot
				IDEFJobOpLot.LotFlag = SQLFlagConstants.UpdateField
			End If

			' PartSpec and Operations are static information - get the date/time parts when
			' not building the record. Tranlog records have valid times.
			If StrComp(SubType, "JobOpLot", CompareMethod.Text) <> 0 Then
				IDEFJobOpLot.Crtm = Now.ToUniversalTime
				IDEFJobOpLot.CrtmFlag = SQLFlagConstants.UpdateField
				IDEFJobOpLot.Edtm = Now.ToUniversalTime
				IDEFJobOpLot.EdtmFlag = SQLFlagConstants.UpdateField
			End If

			'------------------------------Add the record.
			'------------------------------JobOpLot has an outstanding problem with addition in that
			'                              this table has a 'USE_FOR_ID' attribute in the database
			'                              schema. 
			If IDEFJobOpLot.Jolt <> 0 Then
				If IDEFJobOpLot.Add(Database, DatabaseAddConstants.NoAutomaticDate Or _
				 DatabaseAddConstants.NoAutomaticID) = False Then
					mblnError = True
					mblnRetryDocument = True
					mstrLastMessage = "Failure adding JobOpLot record.  Will Retry." & vbCrLf &
					 GetRecordDetail("JobOpLot.AddRecord", "Parsed from XML", IDEFJobOpLot) &
					 vbCrLf & mstrLastMessage
					meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
					AddRecord = False
					Exit Function
				Else
					EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobOpLot record successfully added to database", False)
				End If
			Else
				' Without a given ID, the add relies on the Jbop and Lot keys set above. If
				' neither DBJobOp nor DBPartLot was present, those keys keep their parsed
				' values.
				If IDEFJobOpLot.Add(Database, DatabaseAddConstants.NoAutomaticDate) = False Then
					mblnError = True
					mblnRetryDocument = True
					mstrLastMessage = "Failure adding JobOpLot record." & vbCrLf &
					 GetRecordDetail("JobOpLot.AddRecord", "Parsed from XML", IDEFJobOpLot) &
					 vbCrLf & mstrLastMessage
					meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
					AddRecord = False
					Exit Function
				End If
			End If

			'------------------------------Indicate the successful addition.
			EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Record successfully saved to JobOpLot table.", False)
			AddRecord = True

		Catch lExcp As System.Exception
			mblnError = True
			mblnRetryDocument = True
			mstrLastMessage = "Exception adding JobOpLot record" & vbCrLf &
			 GetRecordDetail("JobOpLot.AddRecord", "Parsed from XML", IDEFJobOpLot) & vbCrLf &
			 lExcp.Message & vbCrLf & mstrLastMessage
			meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
			AddRecord = False
		End Try

	End Function

	'-----------------------------------------------------------------------------
	' The UpdateRecord function handles the updating of an existing record in
	' the database, determines if fields are (or are not) 'stale', detects
	' 'unchanged' and 'updated' fields.
	' 
	'   Input  - IDEFJobOpLot    ... Parsed record from the IDEF import file.
	'          - DBJobOpLot  ... Database record.
	'          - DBJobOp     ... Database record. The foreign key matches JobOpLot record.
	'          - DBPartLot     ... Database record. The foreign key matches JobOpLot record.
	'          - UpdateFields             ... Optional update mask.
	'
	'   Input/Output - IDEFJobOpLot       ... Matching complete database record for Update.
	'
	'   Output - True for Success, False for Failure.
	'-----------------------------------------------------------------------------
	Private Function UpdateRecord(ByRef EventLogger As EventLogger, ByRef Database As Database,
	  ByRef IDEFJobOpLot As JobOpLot, ByRef DBJobOpLot As JobOpLot,
	  ByRef DBJobOp As JobOp, ByRef DBPartLot As PartLot, ByVal UpdateFields As Boolean, ByRef DBUser As EmplInf) As Boolean
		Dim blnDirty As Boolean = Nothing

		'------------------------------Compare the edit timestamps of the record to determine
		'                             if this is old data.
		If ((IDEFJobOpLot.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso
		 IDEFJobOpLot.Edtm() <= DBJobOpLot.Edtm()) Then
			mstrLastMessage = "Stale JobOpLot data detected - Update Aborted"
			EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & _
			 "Edit Times: IDEF[" & IDEFJobOpLot.Edtm().ToString & "] <= DB[" &
			 DBJobOpLot.Edtm().ToString & "]", False)
			Return True
		End If

		' With updates disabled, the found record is never written. This check comes after the
		' stale check, so stale data is still logged as stale.
		If UpdateFields = False Then
			mstrLastMessage = "JobOpLot record found - Updates Disabled!"
			EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
			Return True
		End If


		Try
			'------------------------------Update IDEF record with the foreign keys.
			If DBJobOp IsNot Nothing Then
				IDEFJobOpLot.Jbop = DBJobOp.Jbop
				IDEFJobOpLot.JbopFlag = SQLFlagConstants.UpdateField
			End If

			If DBPartLot IsNot Nothing Then
				IDEFJobOpLot.Lot = DBPartLot.Lot
				IDEFJobOpLot.LotFlag = SQLFlagConstants.UpdateField
			End If


			'------------------------------Update the create time.
			If ((IDEFJobOpLot.CrtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso
			  DBJobOpLot.Crtm <> IDEFJobOpLot.Crtm) Then
				blnDirty = True
				DBJobOpLot.Crtm = IDEFJobOpLot.Crtm
				DBJobOpLot.CrtmFlag = SQLFlagConstants.UpdateField
				EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobOpLot.Crtm field updated!", False)
			End If

			'------------------------------Update the edit timestamp.
			If ((IDEFJobOpLot.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso _
			 DBJobOpLot.Edtm <> IDEFJobOpLot.Edtm) Then
				blnDirty = True
				DBJobOpLot.Edtm = IDEFJobOpLot.Edtm
				DBJobOpLot.EdtmFlag = SQLFlagConstants.UpdateField
				EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobOpLot.Edtm field updated!", False)
			End If

			'------------------------------Update the user ID.
			If ((IDEFJobOpLot.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso _
			 DBJobOpLot.User <> IDEFJobOpLot.User) Then
				blnDirty = True
				DBJobOpLot.User = IDEFJobOpLot.User
				DBJobOpLot.UserFlag = SQLFlagConstants.UpdateField
				EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobOpLot.User field updated!", False)
			End If

			'------------------------------Update the disable indicator.
			If ((IDEFJobOpLot.DsblFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso _
			 DBJobOpLot.Dsbl <> IDEFJobOpLot.Dsbl) Then
				blnDirty = True
				DBJobOpLot.Dsbl = IDEFJobOpLot.Dsbl
				DBJobOpLot.DsblFlag = SQLFlagConstants.UpdateField
				EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobOpLot.Dsbl field updated!", False)
			End If

			'------------------------------Update the force recomputation indicator.
			If ((IDEFJobOpLot.RfcFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso _
			 DBJobOpLot.Rfc <> IDEFJobOpLot.Rfc) Then
				blnDirty = True
				DBJobOpLot.Rfc = IDEFJobOpLot.Rfc
				DBJobOpLot.RfcFlag = SQLFlagConstants.UpdateField
				EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobOpLot.Rfc field updated!", False)
			End If

			'------------------------------Update the user ID.
			If ((IDEFJobOpLot.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso _
			 DBJobOpLot.User <> IDEFJobOpLot.User) Then
				blnDirty = True
				DBJobOpLot.User = IDEFJobOpLot.User
				DBJobOpLot.UserFlag = SQLFlagConstants.UpdateField
				EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobOpLot.User field updated!", False)
			End If

			'------------------------------Determine if we have anything to update.
			If blnDirty = False Then
				EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The JobOpLot record matches the record in the database - no update performed", False)
				Return True
			End If

			If UpdateFields = False Then
				EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The JobOpLot table not updated - UpdateFields Flag is False", False)
				Return True
			End If

			'------------------------------Update the record.
			If DBJobOpLot.Edit(Database) = False Then
				mblnError = True
				mblnRetryDocument = True
				mstrLastMessage = "Unable to edit JobOpLot record.  Edit Failed!  Will Retry in 5 seconds." _
				 & vbCrLf & GetRecordDetail("JobOpLot.UpdateRecord", "Database", DBJobOpLot) & vbCrLf & _
				 mstrLastMessage
				meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
				Return False
			End If

			'------------------------------Indicate the successful update.
			EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobOpLot record successfully updated", False)
			Return True

		Catch lExcp As System.Exception
			mblnError = True
			mblnRetryDocument = True
			mstrLastMessage = "Excepion updating JobOpLot record" & vbCrLf & _
			 GetRecordDetail("JobOpLot.UpdateRecord", "Database", DBJobOpLot) & vbCrLf & _
			 lExcp.Message & vbCrLf & mstrLastMessage
			meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
			Return False
		End Try
	End Function

	'-----------------------------------------------------------------------------
	' The MergeRecord procedure moves data from the database to the record from
	' the IDEF import file for those fields marked as 'unchanged' in the flag
	' set for the IDEF import record.
	'
	'   Input  - DBJobOpLot   ... Database record.
	'
	'   Input/Output - IDEFJobOpLot    ... Parsed record from the IDEF import file.
	'
	' Return   - nothing
	'-----------------------------------------------------------------------------
	Private Sub MergeRecords(ByRef IDEFJobOpLot As JobOpLot, ByVal DBJobOpLot As JobOpLot)

		'------------------------------For each field, if not populated by the IDEF import
		'                             record, populate it from the database record.

		If (IDEFJobOpLot.JoltFlag And SQLFlagConstants.UpdateField) = 0 Then
			' JoltFlag is checked against UpdateField, and FindRecord sets only WhereEqual on
			' the database copy. The Jolt found in the database is therefore taken unless the
			' import flagged Jolt itself.
			IDEFJobOpLot.Jolt = DBJobOpLot.Jolt
		End If

		If (IDEFJobOpLot.CrtmFlag And SQLFlagConstants.UpdateField) = 0 Then
			IDEFJobOpLot.Crtm = DBJobOpLot.Crtm
		End If

		If (IDEFJobOpLot.EdtmFlag And SQLFlagConstants.UpdateField) = 0 Then
			IDEFJobOpLot.Edtm = DBJobOpLot.Edtm
		End If

		If (IDEFJobOpLot.UserFlag And SQLFlagConstants.UpdateField) = 0 Then
			IDEFJobOpLot.User = DBJobOpLot.User
		End If

		If (IDEFJobOpLot.DsblFlag And SQLFlagConstants.UpdateField) = 0 Then
			IDEFJobOpLot.Dsbl = DBJobOpLot.Dsbl
		End If

		If (IDEFJobOpLot.RfcFlag And SQLFlagConstants.UpdateField) = 0 Then
			IDEFJobOpLot.Rfc = DBJobOpLot.Rfc
		End If

		' Trtm is carried onto the parsed record here. UpdateRecord never writes it to the
		' database.
		If (IDEFJobOpLot.TrtmFlag And SQLFlagConstants.UpdateField) = 0 Then
			IDEFJobOpLot.Trtm = DBJobOpLot.Trtm
		End If
	End Sub

	''' <summary>
	''' Any year up to 1970 counts as an unset date, as do these two exact instants. For
	''' example, 1970-01-01 and 1969-12-31 23:59:59 give True, and 1971-03-02 gives False.
	''' </summary>
	Private Function IsDefaultDate(ByVal value As DateTime) As Boolean
		Dim Date1960 As New DateTime(1960, 12, 31, 23, 59, 59)
		Dim Date1969 As New DateTime(1969, 12, 31, 23, 59, 59)
		If value = Date1960 Then Return True
		If value = Date1969 Then Return True
		If value.Year <= 1970 Then Return True
		Return False
	End Function

	Private Function DefaultDate() As DateTime
		Return DateSerial(1970, 1, 1)
	End Function

	'---------------------------------------------------------------------------------
	' Provide a dump of the content of the instance of the JobOpLot
	' collection.
	'---------------------------------------------------------------------------------
	Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String,
	  ByVal JobOpLot As JobOpLot) As String
		' This routine is called from Catch blocks, so a Nothing record yields a placeholder
		' instead of raising a second exception.
		If JobOpLot Is Nothing Then
			Return "Reported From: " & Section & " [" & Source & "]" & vbCrLf & "<record empty>"
		Else
			Return "Reported From: " & Section & " [" & Source & "]" &
			  "--- start of JobOpLot record ---" & vbCrLf &
			  "  JobOpLot.Jolt: " & "'" & JobOpLot.Jolt.ToString & "'" & vbCrLf &
			  "  JobOpLot.Crtm: " & "'" & JobOpLot.Crtm.ToString & "'" & vbCrLf &
			  "  JobOpLot.Edtm: " & "'" & JobOpLot.Edtm.ToString & "'" & vbCrLf &
			  "  JobOpLot.Jbop: " & "'" & JobOpLot.Jbop.ToString & "'" & vbCrLf &
			  "  JobOpLot.Lot: " & "'" & JobOpLot.Lot.ToString & "'" & vbCrLf &
			  "  JobOpLot.User: " & "'" & JobOpLot.User.ToString & "'" & vbCrLf &
			  "  JobOpLot.Dsbl: " & "'" & JobOpLot.Dsbl.ToString & "'" & vbCrLf &
			  "  JobOpLot.Rfc: " & "'" & JobOpLot.Rfc.ToString & "'" & vbCrLf &
			  "  JobOpLot.Trtm: " & "'" & JobOpLot.Trtm.ToString & "'" & vbCrLf &
			  "--- end of JobOpLot record ---" & vbCrLf
		End If
	End Function

End Class
