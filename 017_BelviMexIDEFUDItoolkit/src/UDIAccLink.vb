' Reconciles one AccLink record parsed from an import document with the database: Process looks it
' up, then inserts it, updates it, skips it or asks for a retry. FindRecord builds the search from
' the record's Link, or else from the Acgp of the accompanying AccGrp plus whichever part, process
' and test keys are supplied, and returns a FindResults value that Process branches on. AddRecord
' and UpdateRecord copy the supplied parent keys onto the incoming record before writing. Before
' an update, MergeRecords fills the fields the import left unflagged with values from the database
' copy. Each step leaves its outcome in the shared error, message, retry and status fields that
' the read-only properties expose, so callers read them after Process returns. A flag containing
' UpdateField marks a value to be written, and WhereEqual marks a search condition.
Imports System.Runtime.InteropServices
Imports BelviMex.Interop.quameTo

''' <summary>
''' Error, StatusCode, ErrorMessage and RetryDocument describe the last Process call on this
''' instance. Process resets all four at the start of each call.
''' </summary>
Friend Class UDIAccLink
	Dim mblnError As Boolean = False
	Dim mstrLastMessage As String = ""
	Dim mblnRetryDocument As Boolean
	''' <summary>
	''' Starts at scNone. FindRecord writes scRecordNotFound or scMissingForeignKey while searching,
	''' and Process may then overwrite it, for example setting it back to scNone just before an
	''' insert.
	''' </summary>
	Dim meStatusCode As UDIToolkit.StatusCodes = UDIToolkit.StatusCodes.scNone

	Friend ReadOnly Property [Error] As Boolean
		Get
			Return mblnError
		End Get
	End Property

	Friend ReadOnly Property StatusCode As UDIToolkit.StatusCodes
		Get
			Return meStatusCode
		End Get
	End Property

	Friend ReadOnly Property ErrorMessage As String
		Get
			Return mstrLastMessage
		End Get
	End Property

	Friend ReadOnly Property RetryDocument As Boolean
		Get
			Return mblnRetryDocument
		End Get
	End Property

	''' <summary>
	''' Returns True when the record is absent, inserted, updated, left unchanged or skipped as a
	''' sub-object update. Returns False for missing keys, a failed or throwing lookup, a failed
	''' write, or a sub-object insert that must wait. An empty SubType takes the insert and update
	''' paths just as "AccLink" does. However, the Crtm, Edtm and User stamping only happens for a
	''' case-insensitive "AccLink" match.
	''' </summary>
	Friend Function Process(
	 ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
	 ByRef Database As Database, _
	 ByRef IDEFAccLink As AccLink, _
	 ByRef DBPartGrp As PartGrp, _
	 ByRef DBPartDat As PartDat, _
	 ByRef DBPrcsGrp As PrcsGrp, _
	 ByRef DBPrcsDat As PrcsDat, _
	 ByRef DBTestGrp As TestGrp, _
	 ByRef DBTestDat As TestDat, _
	 ByRef DBAccGrp As AccGrp, _
	 ByVal UpdateFields As Boolean, _
	 ByVal SubType As String, _
	 ByRef DBUser As EmplInf, _
	 ByVal Crtm As Date, _
	 ByVal Edtm As Date) As Boolean
		mblnError = False
		mstrLastMessage = ""
		mblnRetryDocument = False
		meStatusCode = UDIToolkit.StatusCodes.scNone

		EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Processing AccLink record!", False)

		'if no reference data available, then no references to resolve, skip to add
		If IDEFAccLink Is Nothing Then
			EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "AccLink record not available", False)
			' All four result fields are still at their reset values, so the caller sees success
			' with no error and no retry.
			Return True
		End If

		' Only records sourced from the AccLink table itself get their times and user stamped from
		' the arguments. Records reached through any other SubType keep their current values and
		' flags at this point.
		If (StrComp(SubType, "AccLink", CompareMethod.Text) = 0) Then

			' IsDefaultDate treats any date up to the end of 1970 as not supplied, and such a date
			' leaves both the field and its flag untouched. Supplied times pass through
			' ToUniversalTime before they are stored.
			If (Not IsDefaultDate(Crtm)) Then
				IDEFAccLink.Crtm = Crtm.ToUniversalTime
				IDEFAccLink.CrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
			End If

			If (Not IsDefaultDate(Edtm)) Then
				IDEFAccLink.Edtm = Edtm.ToUniversalTime
				IDEFAccLink.EdtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
			End If

			'keep track of user doing import
			If (Not DBUser Is Nothing) AndAlso ((IDEFAccLink.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) <> BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) Then
				' Because of the flag test above, a User already marked for update on the incoming
				' record is kept. DBUser fills the field in only when it is not marked.
				IDEFAccLink.User = DBUser.Empl
				IDEFAccLink.UserFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
			End If
		End If

		Dim blnResult As Boolean
		' This new empty COM record is first the search criteria and, once found, the database
		' copy the helpers compare against. It is released at the end of Process.
		Dim DBAccLink As New AccLink

		Select Case (FindRecord(EventLogger _
			, Database _
			, IDEFAccLink _
			, DBAccLink _
			, DBPartGrp _
			, DBPartDat _
			, DBPrcsGrp _
			, DBPrcsDat _
			, DBTestGrp _
			, DBTestDat _
			, DBAccGrp _
			, SubType _
			, DBUser))
			' The message set here replaces the more detailed one FindRecord stored, while
			' FindRecord's scMissingForeignKey status stays in place.
			Case UDIToolkit.FindResults.MissingRequiredKey 'Missing Required Keys For AccLink Record
				mblnError = True
				mstrLastMessage = "Missing Required Keys for AccLink record"
				EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
				blnResult = False

			Case UDIToolkit.FindResults.RecordNotFound
				If SubType.Length > 0 And Not (StrComp(SubType, "AccLink", CompareMethod.Text) = 0) Then
					'if coming from a sub-object like TestSpec or VariableGroup at this point we don't have enough information to go on
					'so retry and hope the main object gets added.
					EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Add Record Skipped for AccLink because it was sourced from " & SubType & " table", False)
					' Error stays False and only RetryDocument is raised, so the caller can
					' process the document again once the AccLink record itself may have been
					' added.
					meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
					mblnRetryDocument = True
					blnResult = False
				Else
					'adding new record is straightforward, no need to merge in DB values
					mstrLastMessage = "Performing Insert of AccLink record."
					' This clears the scRecordNotFound status FindRecord left, so a successful
					' insert reports scNone. AddRecord sets its own code if it fails.
					meStatusCode = UDIToolkit.StatusCodes.scNone
					blnResult = AddRecord(EventLogger _
						, Database _
						, IDEFAccLink _
						, DBAccLink _
						, SubType _
						, DBPartGrp _
						, DBPartDat _
						, DBPrcsGrp _
						, DBPrcsDat _
						, DBTestGrp _
						, DBTestDat _
						, DBAccGrp _
						, DBUser)
				End If

			Case UDIToolkit.FindResults.Success
				If SubType.Length > 0 And Not (StrComp(SubType, "AccLink", CompareMethod.Text) = 0) Then
					'don't update Acc Links while in TestSpec or VariableGroup because of link conflicts
					'we will update when the top level TestSpec and VariableGroup objects get processed 
					EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Update Record Skipped for AccLink because it was sourced from " & SubType & " table", False)
					' The found database copy is passed to IDEFAccLink.AddRec, and the call counts
					' as success without writing anything.
					IDEFAccLink.AddRec(DBAccLink)
					blnResult = True
				Else
					'Update DBAccLink with values of IDEFAccLink (if missing parameters and map correctly)
					mstrLastMessage = "Performing Update on AccLink record"
					' MergeRecords fills IDEFAccLink's unflagged fields from the found database
					' copy before UpdateRecord compares the flagged ones.
					MergeRecords(IDEFAccLink, DBAccLink)
					'updating AccLink can be a little tricky
					'these records are not stored with links and records are only uniquely keyed by the other columns
					'The add and lost functions use stored procedures that will overwrite the Edtm regardless of the
					'state of the EdtmFlag.  In reality we may already want to update these records but in that case 
					'we have no way to stop the stored procedure from updating our Edtm setting
					'Since our internal checks use the Edtm field as a basis of deciding how/if to update, if we update
					'our record and change the date then on the next import, our decision mechanism will think there is
					'not difference between the IDEF and DB and will not update, causing the data to get out of sync
					meStatusCode = UDIToolkit.StatusCodes.scNone
					blnResult = UpdateRecord(EventLogger _
						, Database _
						, IDEFAccLink _
						, DBAccLink _
						, DBPartGrp _
						, DBPartDat _
						, DBPrcsGrp _
						, DBPrcsDat _
						, DBTestGrp _
						, DBTestDat _
						, DBAccGrp _
						, UpdateFields _
						, DBUser)
				End If

			Case UDIToolkit.FindResults.FindException
				' FindRecord has already stored the exception detail and scFindRecordException.
				' This branch neither logs nor sets Error; it only raises RetryDocument.
				mblnRetryDocument = True
				blnResult = False

			Case Else
				' This branch handles any FindResults value other than the four above as a hard
				' error, with retry explicitly turned off.
				mblnError = True
				mblnRetryDocument = False
				EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
				meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
				blnResult = False

		End Select

		' The release runs after every Select branch, because FindRecord, AddRecord and
		' UpdateRecord only borrow DBAccLink. IDEFAccLink belongs to the caller and is not
		' released here.
		Marshal.ReleaseComObject(DBAccLink)
		Return blnResult

	End Function

	''' <summary>
	''' Fills DBAccLink with WhereEqual conditions and runs Find on it; Process and UpdateRecord
	''' then treat DBAccLink as the stored row. A nonzero Link is searched on by itself. Otherwise
	''' Acgp is required, and each supplied parent adds its own key. Example: with Link 0, an AccGrp
	''' whose Acgp is 12 and only a PartDat whose Part is 7, the search is Acgp = 12 and Part = 7.
	''' Parents passed as Nothing add no condition.
	''' </summary>
	Private Function FindRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As Database, ByRef IDEFAccLink As AccLink, _
		ByRef DBAccLink As AccLink, _
		ByRef DBPartGrp As PartGrp, _
		ByRef DBPartDat As PartDat, _
		ByRef DBPrcsGrp As PrcsGrp, _
		ByRef DBPrcsDat As PrcsDat, _
		ByRef DBTestGrp As TestGrp, _
		ByRef DBTestDat As TestDat, _
		ByRef DBAccGrp As AccGrp, _
		ByRef SubType As String, _
		ByRef DBUser As EmplInf) As UDIToolkit.FindResults

		Try
			'See if AccLink object exists in Db - searching via links

			If (IDEFAccLink.Link <> 0) Then
				' Once a Link is known, the other keys are ignored. A Link that matches no row
				' therefore gives RecordNotFound even if the other keys would match one.
				DBAccLink.Link = IDEFAccLink.Link
				DBAccLink.LinkFlag = SQLFlagConstants.WhereEqual

			Else
				' An AccGrp whose Acgp is 0 counts as absent, just like Nothing. Without it the
				' search stops here and Process reports missing keys.
				If DBAccGrp Is Nothing OrElse DBAccGrp.Acgp = 0 Then
					mstrLastMessage = "Missing Required key AccLink.Acgp"
					EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbNewLine & "Parsed " & GetRecordDetail("AccLink.FindRecord", "Parsed from XML", IDEFAccLink) & vbNewLine & "Search " & GetRecordDetail("AccLink.FindRecord", "Parsed from XML", DBAccLink), False)
					meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
					Return UDIToolkit.FindResults.MissingRequiredKey
				End If
				DBAccLink.Acgp = DBAccGrp.Acgp
				DBAccLink.AcgpFlag = SQLFlagConstants.WhereEqual

				' Parent keys are copied as they are, so a supplied parent whose key is 0 still
				' adds a condition for 0.
				If Not DBPartGrp Is Nothing Then
					DBAccLink.Ptgp = DBPartGrp.Ptgp
					DBAccLink.PtgpFlag = SQLFlagConstants.WhereEqual
				End If
				If Not DBPartDat Is Nothing Then
					DBAccLink.Part = DBPartDat.Part
					DBAccLink.PartFlag = SQLFlagConstants.WhereEqual
				End If
				If Not DBPrcsGrp Is Nothing Then
					DBAccLink.Prgp = DBPrcsGrp.Prgp
					DBAccLink.PrgpFlag = SQLFlagConstants.WhereEqual
				End If
				If Not DBPrcsDat Is Nothing Then
					DBAccLink.Prcs = DBPrcsDat.Prcs
					DBAccLink.PrcsFlag = SQLFlagConstants.WhereEqual
				End If
				If Not DBTestGrp Is Nothing Then
					DBAccLink.Tsgp = DBTestGrp.Tsgp
					DBAccLink.TsgpFlag = SQLFlagConstants.WhereEqual
				End If
				If Not DBTestDat Is Nothing Then
					DBAccLink.Test = DBTestDat.Test
					DBAccLink.TestFlag = SQLFlagConstants.WhereEqual
				End If
			End If

			' A False return from Find is treated as "no matching row", not as an error. Only a
			' thrown exception reaches the Catch.
			If (Not DBAccLink.Find(Database, 0)) Then
				' record not found - try adding
				mstrLastMessage = "Record not found in AccLink table"
				EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbNewLine & "Parsed " & GetRecordDetail("AccLink.FindRecord", "Parsed from XML", IDEFAccLink) & vbNewLine & "Search " & GetRecordDetail("AccLink.FindRecord", "Parsed from XML", DBAccLink), False)
				meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
				Return UDIToolkit.FindResults.RecordNotFound
			End If

			' this record exists - do update
			mstrLastMessage = "Record found in AccLink table"
			EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
			Return UDIToolkit.FindResults.Success

		Catch ex As Exception
			' The exception is not logged here. Its detail goes into the message, which Process
			' leaves in ErrorMessage unchanged, and Error is not set on this path.
			mblnRetryDocument = True
			mstrLastMessage = "Exception during AccLink Find" & vbNewLine & GetRecordDetail("AccLink.FindRecord", "Parsed from XML", IDEFAccLink) & vbNewLine & GetRecordDetail("AccLink.FindRecord", "Database", DBAccLink) & vbNewLine & ex.Message & vbNewLine & mstrLastMessage
			meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
			Return UDIToolkit.FindResults.FindException
		End Try

	End Function

	''' <summary>
	''' Inserts IDEFAccLink after copying onto it the key of every supplied parent, each flagged
	''' UpdateField so it is written. Any failure or exception sets Error, RetryDocument and a
	''' status code, and the earlier message is appended after the new one.
	''' </summary>
	Private Function AddRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
		ByRef Database As Database, _
		ByRef IDEFAccLink As AccLink, _
		ByRef DBAccLink As AccLink, _
		ByRef SubType As String, _
		ByRef DBPartGrp As PartGrp, _
		ByRef DBPartDat As PartDat, _
		ByRef DBPrcsGrp As PrcsGrp, _
		ByRef DBPrcsDat As PrcsDat, _
		ByRef DBTestGrp As TestGrp, _
		ByRef DBTestDat As TestDat, _
		ByRef DBAccGrp As AccGrp, _
		ByRef DBUser As EmplInf) As Boolean

		Try

			'set flags for elements populated in IDEF
			If Not DBPartGrp Is Nothing Then
				IDEFAccLink.Ptgp = DBPartGrp.Ptgp
				IDEFAccLink.PtgpFlag = SQLFlagConstants.UpdateField
			End If
			If Not DBPartDat Is Nothing Then
				IDEFAccLink.Part = DBPartDat.Part
				IDEFAccLink.PartFlag = SQLFlagConstants.UpdateField
			End If
			If Not DBPrcsGrp Is Nothing Then
				IDEFAccLink.Prgp = DBPrcsGrp.Prgp
				IDEFAccLink.PrgpFlag = SQLFlagConstants.UpdateField
			End If
			If Not DBPrcsDat Is Nothing Then
				IDEFAccLink.Prcs = DBPrcsDat.Prcs
				IDEFAccLink.PrcsFlag = SQLFlagConstants.UpdateField
			End If
			If Not DBTestGrp Is Nothing Then
				IDEFAccLink.Tsgp = DBTestGrp.Tsgp
				IDEFAccLink.TsgpFlag = SQLFlagConstants.UpdateField
			End If
			If Not DBTestDat Is Nothing Then
				IDEFAccLink.Test = DBTestDat.Test
				IDEFAccLink.TestFlag = SQLFlagConstants.UpdateField
			End If
			If Not DBAccGrp Is Nothing Then
				IDEFAccLink.Acgp = DBAccGrp.Acgp
				IDEFAccLink.AcgpFlag = SQLFlagConstants.UpdateField
			End If

			'Set Crtm and Edtm to Now if not adding from AccLink table
			If (StrComp(SubType, "AccLink", CompareMethod.Text) <> 0) Then
				'  Leave crtm and edtm to db defaults if we have them from Acc Link
				IDEFAccLink.Crtm = Now.ToUniversalTime()
				' This assignment and the Edtm lines below apply to every SubType other than
				' AccLink, including an empty one. They replace whatever times the record carried.
				IDEFAccLink.CrtmFlag = SQLFlagConstants.UpdateField
				IDEFAccLink.Edtm = Now.ToUniversalTime()
				IDEFAccLink.EdtmFlag = SQLFlagConstants.UpdateField
			End If

			' A record that carries its own Link is added with the flag combination noted on the
			' call. A record without a Link uses DatabaseAddConstants.NoAutomaticDate instead.
			' Both failure paths set scInsertFailure and raise RetryDocument.
			If IDEFAccLink.Link <> 0 Then
				If Not IDEFAccLink.Add(Database, CType(&H60000000, DatabaseAddConstants)) Then  'add and maintain link
					mblnError = True
					mblnRetryDocument = True
					mstrLastMessage = "Failure adding AccLink record.  Will Retry." & vbNewLine & _
						GetRecordDetail("AccLink.AddRecord", "Parsed from XML", IDEFAccLink) & vbNewLine & mstrLastMessage
					meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
					Return False
				Else
					EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "AccLink record successfully added to database", False)
				End If
			Else
				If Not IDEFAccLink.Add(Database, DatabaseAddConstants.NoAutomaticDate) Then
					mblnError = True
					mblnRetryDocument = True
					mstrLastMessage = "Failure adding AccLink record." & vbNewLine & _
						GetRecordDetail("AccLink.AddRecord", "Parsed from XML", IDEFAccLink) & vbNewLine & mstrLastMessage
					meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
					Return False
				End If
			End If

			' This line runs after either successful add, so a Link-keyed insert logs two success
			' messages.
			EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Record successfully saved to AccLink table.", False)

			Return True

		Catch ex As Exception
			' Exceptions from the key copying or from Add end up here with scInsertRecordException
			' rather than scInsertFailure.
			mblnError = True
			mblnRetryDocument = True
			mstrLastMessage = "Exception adding AccLink record" & vbNewLine & GetRecordDetail("AccLink.AddRecord", "Parsed from XML", IDEFAccLink) & vbNewLine & ex.Message & vbNewLine & mstrLastMessage
			meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
			Return False

		End Try

	End Function

	''' <summary>
	''' Writes differing fields from IDEFAccLink into the found DBAccLink and calls Edit. Two early
	''' exits return True without writing: a stale Edtm, and UpdateFields set to False. Only fields
	''' flagged UpdateField on the incoming record whose values differ from the database copy are
	''' copied and flagged on DBAccLink. If none differ, nothing is written.
	''' </summary>
	Private Function UpdateRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
		ByRef Database As Database, _
		ByRef IDEFAccLink As AccLink, _
		ByRef DBAccLink As AccLink, _
		ByRef DBPartGrp As PartGrp, _
		ByRef DBPartDat As PartDat, _
		ByRef DBPrcsGrp As PrcsGrp, _
		ByRef DBPrcsDat As PrcsDat, _
		ByRef DBTestGrp As TestGrp, _
		ByRef DBTestDat As TestDat, _
		ByRef DBAccGrp As AccGrp, _
		ByVal UpdateFields As Boolean, _
		ByRef DBUser As EmplInf) As Boolean

		Dim blnDoUpdate As Boolean

		'   Check Edtm to activate update
		If (IDEFAccLink.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
			' This check applies only when the incoming Edtm is flagged, and equal times count as
			' stale. Example: an incoming 10:05 against a stored 10:00 continues, while 10:00
			' against 10:00 stops here and still reports success.
			If (IDEFAccLink.Edtm <= DBAccLink.Edtm) Then
				mstrLastMessage = "Stale AccLink data detected - Update Aborted"
				EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbNewLine & "Edit Times: IDEF[" & IDEFAccLink.Edtm.ToString & "] <= DB[" & DBAccLink.Edtm.ToString() & "]", False)
				Return True
			End If
		End If

		' This is checked after the stale test, so a stale record logs the stale message even when
		' updates are disabled.
		If UpdateFields = False Then
			' Not DidUpdateFields - the import standard says do not update fields
			mstrLastMessage = "AccLink record found - Updates Disabled!"
			EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
			Return True
		End If

		'   This record has been seen before - Update any fields present in the XML file
		'   and applicable to this table
		Try
			'   Parts and Process Setup---------------------------------
			'   ================================================

			If Not DBPartGrp Is Nothing Then
				' These parent keys are assigned to IDEFAccLink. The Edit below writes DBAccLink,
				' whose changes come only from the field comparisons further down.
				IDEFAccLink.Ptgp = DBPartGrp.Ptgp
				IDEFAccLink.PtgpFlag = SQLFlagConstants.UpdateField
			End If
			If Not DBPartDat Is Nothing Then
				IDEFAccLink.Part = DBPartDat.Part
				IDEFAccLink.PartFlag = SQLFlagConstants.UpdateField
			End If
			If Not DBPrcsGrp Is Nothing Then
				IDEFAccLink.Prgp = DBPrcsGrp.Prgp
				IDEFAccLink.PrgpFlag = SQLFlagConstants.UpdateField
			End If
			If Not DBPrcsDat Is Nothing Then
				IDEFAccLink.Prcs = DBPrcsDat.Prcs
				IDEFAccLink.PrcsFlag = SQLFlagConstants.UpdateField
			End If
			If Not DBTestGrp Is Nothing Then
				IDEFAccLink.Tsgp = DBTestGrp.Tsgp
				IDEFAccLink.TsgpFlag = SQLFlagConstants.UpdateField
			End If
			If Not DBTestDat Is Nothing Then
				IDEFAccLink.Test = DBTestDat.Test
				IDEFAccLink.TestFlag = SQLFlagConstants.UpdateField
			End If
			If Not DBAccGrp Is Nothing Then
				IDEFAccLink.Acgp = DBAccGrp.Acgp
				IDEFAccLink.AcgpFlag = SQLFlagConstants.UpdateField
			End If

			'   Other Parameters------------------------------
			'   ========================

			'Crtm Field
			If ((IDEFAccLink.CrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) AndAlso (DBAccLink.Crtm <> IDEFAccLink.Crtm) Then
				' Each block below follows the same rule. A field is copied to DBAccLink and
				' flagged for writing only when its incoming flag includes UpdateField and the two
				' values differ, and every such copy sets blnDoUpdate.
				blnDoUpdate = True
				DBAccLink.Crtm = IDEFAccLink.Crtm
				DBAccLink.CrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
				EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "AccLink.Crtm field updated!", False)
			End If

			'Edtm Field
			If ((IDEFAccLink.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) AndAlso (DBAccLink.Edtm <> IDEFAccLink.Edtm) Then
				blnDoUpdate = True
				DBAccLink.Edtm = IDEFAccLink.Edtm
				DBAccLink.EdtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
				EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "AccLink.Edtm field updated!", False)
			End If

			'Flag Field
			If ((IDEFAccLink.FlagFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) AndAlso (DBAccLink.Flag <> IDEFAccLink.Flag) Then
				blnDoUpdate = True
				DBAccLink.Flag = IDEFAccLink.Flag
				DBAccLink.FlagFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
				EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "AccLink.Flag field updated!", False)
			End If

			'User Field
			If ((IDEFAccLink.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) AndAlso (DBAccLink.User <> IDEFAccLink.User) Then
				blnDoUpdate = True
				DBAccLink.User = IDEFAccLink.User
				DBAccLink.UserFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
				EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "AccLink.User field updated!", False)
			End If

			'Dsbl Field
			If ((IDEFAccLink.DsblFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) AndAlso (DBAccLink.Dsbl <> IDEFAccLink.Dsbl) Then
				blnDoUpdate = True
				DBAccLink.Dsbl = IDEFAccLink.Dsbl
				DBAccLink.DsblFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
				EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "AccLink.Dsbl field updated!", False)
			End If

			'Rfc Field
			If ((IDEFAccLink.RfcFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) AndAlso (DBAccLink.Rfc <> IDEFAccLink.Rfc) Then
				blnDoUpdate = True
				DBAccLink.Rfc = IDEFAccLink.Rfc
				DBAccLink.RfcFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
				EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "AccLink.Rfc field updated!", False)
			End If

			'User Field
			If ((IDEFAccLink.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) AndAlso (DBAccLink.User <> IDEFAccLink.User) Then
				blnDoUpdate = True
				DBAccLink.User = IDEFAccLink.User
				DBAccLink.UserFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
				EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "AccLink.User field updated!", False)
			End If

			' blnDoUpdate starts False. If no flagged field differs, the stored record is left
			' alone and the call still succeeds.
			If (Not blnDoUpdate) Then
				EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The AccLink record matches the record in the database - no update performed", False)
				Return True
			End If

			If UpdateFields = False Then
				EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The AccLink table not updated - UpdateFields Flag is False", False)
				Return True
			End If

			' When Edit returns False, the code sets Error, RetryDocument and scUpdateFailure, and
			' appends the earlier message after the database record detail.
			If Not DBAccLink.Edit(Database) Then
				mblnError = True
				mblnRetryDocument = True
				mstrLastMessage = "Unable to edit AccLink record.  Edit Failed!  Will Retry in 5 seconds." & vbNewLine & _
					GetRecordDetail("AccLink.UpdateRecord", "Database", DBAccLink) & vbNewLine & mstrLastMessage
				meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
				Return False
			Else
				EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "AccLink record successfully updated", False)
				Return True
			End If

		Catch ex As Exception
			' Any exception from the key copying, the comparisons or Edit lands here with
			' scUpdateRecordException.
			mblnError = True
			mblnRetryDocument = True
			mstrLastMessage = "Excepion updating AccLink record" & vbNewLine & GetRecordDetail("AccLink.UpdateRecord", "Database", DBAccLink) & vbNewLine & ex.Message & vbNewLine & mstrLastMessage
			meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
			Return False
		End Try

	End Function

	''' <summary>
	''' For each listed column whose UpdateField bit is clear on IDEFAccLink, the database value is
	''' copied in. The flags themselves are not changed, so the copied values stay unmarked.
	''' Example: an import with only Flag marked keeps its own Flag and takes Link, Crtm, Edtm,
	''' User, Dsbl, Rfc and Trtm from the database. The parent key columns are not merged.
	''' </summary>
	Private Sub MergeRecords(ByRef IDEFAccLink As AccLink, ByVal DBAccLink As AccLink)

		If ((IDEFAccLink.LinkFlag And SQLFlagConstants.UpdateField) = 0) Then
			' A record located through its parent keys picks up the found row's Link here.
			IDEFAccLink.Link = DBAccLink.Link
		End If

		If ((IDEFAccLink.CrtmFlag And SQLFlagConstants.UpdateField) = 0) Then
			IDEFAccLink.Crtm = DBAccLink.Crtm
		End If

		If ((IDEFAccLink.EdtmFlag And SQLFlagConstants.UpdateField) = 0) Then
			IDEFAccLink.Edtm = DBAccLink.Edtm
		End If

		If ((IDEFAccLink.FlagFlag And SQLFlagConstants.UpdateField) = 0) Then
			IDEFAccLink.Flag = DBAccLink.Flag
		End If

		If ((IDEFAccLink.UserFlag And SQLFlagConstants.UpdateField) = 0) Then
			IDEFAccLink.User = DBAccLink.User
		End If

		If ((IDEFAccLink.DsblFlag And SQLFlagConstants.UpdateField) = 0) Then
			IDEFAccLink.Dsbl = DBAccLink.Dsbl
		End If

		If ((IDEFAccLink.RfcFlag And SQLFlagConstants.UpdateField) = 0) Then
			IDEFAccLink.Rfc = DBAccLink.Rfc
		End If

		If ((IDEFAccLink.TrtmFlag And SQLFlagConstants.UpdateField) = 0) Then
			IDEFAccLink.Trtm = DBAccLink.Trtm
		End If

	End Sub

	''' <summary>
	''' Dates in or before 1970 count as "not supplied", and so do these two exact timestamps.
	''' Example: 1970-01-01 gives True, 1969-12-31 23:59:59 gives True, any 1971 date gives
	''' False.
	''' </summary>
	Private Function IsDefaultDate(ByVal value As Date) As Boolean
		' Process relies on this to decide whether a passed Crtm or Edtm is real. The year test
		' below also catches midyear values such as 1970-06-15.
		Dim dtDefMin As New Date(1960, 12, 31, 23, 59, 59)
		Dim dtDefDORVERIO As New Date(1969, 12, 31, 23, 59, 59)
		If value = dtDefMin Then Return True
		If value = dtDefDORVERIO Then Return True
		If value.Year <= 1970 Then Return True
		Return False
	End Function

	''' <summary>
	''' Returns midnight on 1970-01-01, a date IsDefaultDate classifies as default.
	''' </summary>
	Private Function DefaultDate() As Date
		DefaultDate = DateSerial(1970, 1, 1)
	End Function

	''' <summary>
	''' Builds a multi-line dump of every AccLink column for log and error messages; a Nothing
	''' record yields a short placeholder instead. Section names the calling method, and Source
	''' labels where the values came from.
	''' </summary>
	Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal AccLink As AccLink) As String
		If AccLink Is Nothing Then
			Return "Reported From: " + Section + " [" + Source + "]" + vbNewLine + "<record empty>"
		Else
			Return "Reported From: " + Section + " [" + Source + "]--- start of AccLink record ---" + vbNewLine + _
			"  AccLink.Link: '" & AccLink.Link.ToString() & "'" + vbNewLine + _
			"  AccLink.Crtm: '" & AccLink.Crtm.ToString() & "'" + vbNewLine + _
			"  AccLink.Edtm: '" & AccLink.Edtm.ToString() & "'" + vbNewLine + _
			"  AccLink.Ptgp: '" & AccLink.Ptgp.ToString() & "'" + vbNewLine + _
			"  AccLink.Part: '" & AccLink.Part.ToString() & "'" + vbNewLine + _
			"  AccLink.Prgp: '" & AccLink.Prgp.ToString() & "'" + vbNewLine + _
			"  AccLink.Prcs: '" & AccLink.Prcs.ToString() & "'" + vbNewLine + _
			"  AccLink.Tsgp: '" & AccLink.Tsgp.ToString() & "'" + vbNewLine + _
			"  AccLink.Test: '" & AccLink.Test.ToString() & "'" + vbNewLine + _
			"  AccLink.Acgp: '" & AccLink.Acgp.ToString() & "'" + vbNewLine + _
			"  AccLink.Flag: '" & AccLink.Flag.ToString() & "'" + vbNewLine + _
			"  AccLink.User: '" & AccLink.User.ToString() & "'" + vbNewLine + _
			"  AccLink.Dsbl: '" & AccLink.Dsbl.ToString() & "'" + vbNewLine + _
			"  AccLink.Rfc: '" & AccLink.Rfc.ToString() & "'" + vbNewLine + _
			"  AccLink.Trtm: '" & AccLink.Trtm.ToString() & "'" + vbNewLine + _
			"--- end of AccLink record ---" + vbNewLine
		End If
	End Function

End Class
