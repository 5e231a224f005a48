' Reconciles one parsed PartDat record (IDEFPartDat) with the PartDat table. Process first clears
' the outcome fields and, for the PartDat subtype, stamps the supplied times and user. FindRecord
' then looks the row up by Part number or by Name. Its result decides between inserting through
' AddRecord, merging and updating through MergeRecords and UpdateRecord, skipping, or asking for a
' retry. The four read-only properties report the last Process call only, because each call resets
' them. Field flags drive every step: UpdateField marks a value as supplied and to be written, and
' WhereEqual marks a search key.
Option Strict On
Option Explicit On

Imports BelviMex.Diagnostics
Imports BelviMex.IDEF
Imports BelviMex.Interop.QuameTo

Friend Class UDIPartDat

	'local variable(s) to hold property value(s)
	Private mblnError As Boolean = False
	''' <summary>
	''' Several failure paths put new text in front of the current message, so one Process call can
	''' build up a multi-line message from FindRecord and AddRecord or UpdateRecord.
	''' </summary>
	Private mstrLastMessage As String = ""
	''' <summary>
	''' Set on outcomes that may succeed later, such as exceptions, failed inserts or edits, and a
	''' missing referenced row, so the caller can reprocess the same document.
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
			StatusCode = meStatusCode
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
	''' Returns True when there is nothing to do or the record was inserted, updated or deliberately
	''' skipped, and False otherwise. Callers read Error, StatusCode, ErrorMessage and RetryDocument
	''' for the reason.
	''' </summary>
	Friend Function Process(ByRef EventLogger As EventLogger, ByRef Database As Database, ByRef IDEFPartDat As PartDat, ByRef DBDivInf As DivInf, ByRef DBPartGrp As PartGrp, ByVal UpdateFields As Boolean, ByVal SubType As String, ByRef DBUser As EmplInf, ByVal Crtm As Date, ByVal Edtm As Date) As Boolean
		Dim DBPartDat As PartDat

		' Resetting here makes the properties describe only this call, never an earlier document.
		mblnError = False
		mstrLastMessage = ""
		mblnRetryDocument = False
		meStatusCode = UDIToolkit.StatusCodes.scNone

		EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Processing PartDat record!", False)

		' A missing record is reported as success, so documents without a PartDat section still
		' process.
		If IDEFPartDat Is Nothing Then
			EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "PartDat record not available", False)
			Return True
		End If

		' Supplied times apply only when the document comes from the PartDat table itself
		' (case-insensitive). IsDefaultDate filters out placeholder dates, so an unset 1969-12-31
		' 23:59:59 never overwrites a stored time. Accepted times are stored in UTC.
		If StrComp(SubType, "PartDat", CompareMethod.Text) = 0 Then
			If IsDefaultDate(Crtm) = False Then
				IDEFPartDat.Crtm = Crtm.ToUniversalTime
				IDEFPartDat.CrtmFlag = SQLFlagConstants.UpdateField
			End If

			If IsDefaultDate(Edtm) = False Then
				IDEFPartDat.Edtm = Edtm.ToUniversalTime
				IDEFPartDat.EdtmFlag = SQLFlagConstants.UpdateField
			End If

			If DBUser IsNot Nothing Then
				' A user already flagged in the parsed record wins, and DBUser only fills the gap.
				If (IDEFPartDat.UserFlag And SQLFlagConstants.UpdateField) <> SQLFlagConstants.UpdateField Then
					IDEFPartDat.User = DBUser.Empl
					IDEFPartDat.UserFlag = SQLFlagConstants.UpdateField
				End If
			End If
		End If

		' This fresh object is first the search template (key fields flagged WhereEqual) and then
		' holds the found row. It is released after the Select, whichever branch ran.
		DBPartDat = New PartDat()
		Select Case FindRecord(EventLogger, Database, IDEFPartDat, DBPartDat, SubType, DBUser)
			Case UDIToolkit.FindResults.MissingRequiredKey
				mblnError = True
				mstrLastMessage = "Missing Required Keys for PartDat record"
				EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)

				Process = False

			Case UDIToolkit.FindResults.RecordNotFound
				' An empty SubType counts as PartDat here. Data sourced from another table may not
				' create a PartDat row, so the document is marked for retry until the row exists.
				If SubType.Length > 0 And StrComp(SubType, "PartDat", CompareMethod.Text) <> 0 Then
					EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Add Record Skipped for PartDat because it was sourced from " & SubType & " table", False)
					meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
					mblnRetryDocument = True
					Process = False
				Else
					mstrLastMessage = "Performing Insert of PartDat record."
					meStatusCode = UDIToolkit.StatusCodes.scNone
					Process = AddRecord(EventLogger, Database, IDEFPartDat, DBPartDat, SubType, DBDivInf, DBPartGrp, DBUser)
				End If

			Case UDIToolkit.FindResults.Success
				' A row found for another table's document is not modified. It is passed to
				' IDEFPartDat.AddRec and Process reports success.
				If SubType.Length > 0 And StrComp(SubType, "PartDat", CompareMethod.Text) <> 0 Then
					EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Update Record Skipped for PartDat because it was sourced from " & SubType & " table", False)

					IDEFPartDat.AddRec(DBPartDat)
					Process = True
				Else
					mstrLastMessage = "Performing Update on PartDat record"
					' MergeRecords must run before UpdateRecord, so the parsed record holds the
					' stored values for every field the document did not flag.
					MergeRecords(IDEFPartDat, DBPartDat)
					meStatusCode = UDIToolkit.StatusCodes.scNone
					Process = UpdateRecord(EventLogger, Database, IDEFPartDat, DBPartDat, DBDivInf, DBPartGrp, UpdateFields, DBUser)
				End If

			' FindRecord has already filled in the message and status, and Process adds only the
			' retry request and the False result.
			Case UDIToolkit.FindResults.FindException
				mblnRetryDocument = True
				Process = False

			Case Else
				mblnError = True
				mblnRetryDocument = False
				EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
				meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
				Process = False
		End Select

		' The search object is a COM object created in this method, so it is released on every
		' path out of the Select.
		System.Runtime.InteropServices.Marshal.ReleaseComObject(DBPartDat)
	End Function

	''' <summary>
	''' Part is the search key when it is nonzero, and Name is the key otherwise. For example,
	''' Part=0, Name="", SubType="PartGrp" returns Success without querying, so Process takes the
	''' skipped-update branch with a blank DBPartDat.
	''' </summary>
	Private Function FindRecord(ByRef EventLogger As EventLogger, ByRef Database As Database, ByRef IDEFPartDat As PartDat, ByRef DBPartDat As PartDat, ByRef SubType As String, ByRef DBUser As EmplInf) As UDIToolkit.FindResults
		Try
			If IDEFPartDat.Part = 0 Then
				If IDEFPartDat.Name.Length > 0 Then
					DBPartDat.Name = IDEFPartDat.Name
					DBPartDat.NameFlag = SQLFlagConstants.WhereEqual
					EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Setting PartDat.Name = '" & IDEFPartDat.Name.ToString & "'", False)
				Else
					DBPartDat.Name = ""
					DBPartDat.NameFlag = SQLFlagConstants.WhereEqual

					' An empty Name is allowed only when another table supplies the document,
					' because that table carries the name.
					If SubType.Length > 0 And StrComp(SubType, "PartDat", CompareMethod.Text) <> 0 Then
						'* The PartDat Name will come from the Sub type file instead
						Return UDIToolkit.FindResults.Success
					Else
						mstrLastMessage = "Missing unique key PartDat.Name"
						EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("PartDat.FindRecord", "Parsed from XML", IDEFPartDat) & vbCrLf & "Search " & GetRecordDetail("PartDat.FindRecord", "Parsed from XML", DBPartDat), False)
						meStatusCode = UDIToolkit.StatusCodes.scMissingUniqueKey
						Return UDIToolkit.FindResults.MissingRequiredKey
					End If
				End If
			Else
				DBPartDat.Part = IDEFPartDat.Part
				DBPartDat.PartFlag = SQLFlagConstants.WhereEqual
			End If

			' Find uses the WhereEqual-flagged fields set above and, on success, leaves the stored
			' row in DBPartDat.
			If DBPartDat.Find(Database, 0) = False Then
				mstrLastMessage = "Record not found in PartDat table"
				EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("PartDat.FindRecord", "Parsed from XML", IDEFPartDat) & vbCrLf & "Search " & GetRecordDetail("PartDat.FindRecord", "Parsed from XML", DBPartDat), False)
				meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
				Return UDIToolkit.FindResults.RecordNotFound
			Else
				mstrLastMessage = "Record found in PartDat table"
				EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
				Return UDIToolkit.FindResults.Success
			End If
		Catch ex As Exception
			mblnRetryDocument = True
			mstrLastMessage = "Exception during PartDat Find" & vbCrLf & GetRecordDetail("PartDat.FindRecord", "Parsed from XML", IDEFPartDat) & vbCrLf & GetRecordDetail("PartDat.FindRecord", "Database", DBPartDat) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
			meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
			Return UDIToolkit.FindResults.FindException
		End Try
	End Function

	''' <summary>
	''' Inserts the parsed record. It returns True only after Add succeeds, and otherwise sets an
	''' insert or foreign-key status.
	''' </summary>
	Private Function AddRecord(ByRef EventLogger As EventLogger, ByRef Database As Database, ByRef IDEFPartDat As PartDat, ByRef DBPartDat As PartDat, ByRef SubType As String, ByRef DBDivInf As DivInf, ByRef DBPartGrp As PartGrp, ByRef DBUser As EmplInf) As Boolean
		Try
			' Division and part group come from the lookups the caller resolved when available,
			' and these replace whatever the document parsed.
			If DBDivInf IsNot Nothing Then
				IDEFPartDat.Div = DBDivInf.Div
				IDEFPartDat.DivFlag = SQLFlagConstants.UpdateField
			End If

			If DBPartGrp IsNot Nothing Then
				IDEFPartDat.Ptgp = DBPartGrp.Ptgp
				IDEFPartDat.PtgpFlag = SQLFlagConstants.UpdateField
			End If

			' With an empty SubType, a zero Div only records the error and message, and the insert
			' still goes ahead. Both stay set even if that insert succeeds.
			If IDEFPartDat.Div = 0 Then
				mblnError = True
				mstrLastMessage = "Record Missing Required PartDat.Div Key." & vbCrLf & GetRecordDetail("PartDat.AddRecord", "Parsed from XML", IDEFPartDat) & vbCrLf & mstrLastMessage

				If SubType.Length > 0 Then
					meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
					Return False
				End If
			End If

			' Unlike Div, a zero Ptgp blocks the insert for every subtype.
			If IDEFPartDat.Ptgp = 0 Then
				mblnError = True
				mstrLastMessage = "Record Missing Required PartDat.Ptgp Key." & vbCrLf & GetRecordDetail("PartDat.AddRecord", "Parsed from XML", IDEFPartDat) & vbCrLf & mstrLastMessage
				meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
				Return False
			End If

            ' Documents not from the PartDat table, including an empty SubType, get the current
            ' UTC time as creation and edit time. For PartDat documents, Process already set these
            ' from the supplied dates.
            If StrComp(SubType, "PartDat", CompareMethod.Text) <> 0 Then
                IDEFPartDat.Crtm = Now.ToUniversalTime
                IDEFPartDat.CrtmFlag = SQLFlagConstants.UpdateField
                IDEFPartDat.Edtm = Now.ToUniversalTime
                IDEFPartDat.EdtmFlag = SQLFlagConstants.UpdateField
            End If

            ' A nonzero Part adds NoAutomaticID to the add options, and a zero Part leaves it off.
            ' Both calls pass NoAutomaticDate, so the Crtm and Edtm set above or in Process are
            ' the ones stored.
            If IDEFPartDat.Part <> 0 Then
                If IDEFPartDat.Add(Database, DatabaseAddConstants.NoAutomaticID Or DatabaseAddConstants.NoAutomaticDate) = False Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding PartDat record.  Will Retry." & vbCrLf & GetRecordDetail("PartDat.AddRecord", "Parsed from XML", IDEFPartDat) & vbCrLf & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                Else
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "PartDat record successfully added to database", False)
                End If
            Else
                If IDEFPartDat.Add(Database, DatabaseAddConstants.NoAutomaticDate) = False Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding PartDat record." & vbCrLf & GetRecordDetail("PartDat.AddRecord", "Parsed from XML", IDEFPartDat) & vbCrLf & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
            End If

			EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Record successfully saved to PartDat table.", False)
			Return True
		Catch ex As Exception
			mblnError = True
			mblnRetryDocument = True
			mstrLastMessage = "Exception adding PartDat record" & vbCrLf & GetRecordDetail("PartDat.AddRecord", "Parsed from XML", IDEFPartDat) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
			meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
			Return False
		End Try
	End Function

	''' <summary>
	''' Writes to the database only those fields the document flagged and that differ from the
	''' stored row. Skipped writes (stale data, updates disabled, nothing changed) still return
	''' True.
	''' </summary>
	Private Function UpdateRecord(ByRef EventLogger As EventLogger, ByRef Database As Database, ByRef IDEFPartDat As PartDat, ByRef DBPartDat As PartDat, ByRef DBDivInf As DivInf, ByRef DBPartGrp As PartGrp, ByVal UpdateFields As Boolean, ByRef DBUser As EmplInf) As Boolean
		Dim blnRecordUpdated As Boolean

		' Stale check applies only when the document carries an edit time. For example, incoming
		' 10:00 against stored 10:05 aborts the update. An equal time also aborts, so replaying
		' the same document changes nothing.
		If (IDEFPartDat.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso IDEFPartDat.Edtm <= DBPartDat.Edtm Then
			mstrLastMessage = "Stale PartDat data detected - Update Aborted"
			EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Edit Times: IDEF[" & IDEFPartDat.Edtm.ToString & "] <= DB[" & DBPartDat.Edtm.ToString & "]", False)
			Return True
		End If

		' This check runs before any field is copied, so disabled updates leave DBPartDat
		' untouched.
		If UpdateFields = False Then
			mstrLastMessage = "PartDat record found - Updates Disabled!"
			EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
			Return True
		End If

		Try
			' The same lookup override as in AddRecord, so a changed division or group is written
			' back.
			If DBDivInf IsNot Nothing Then
				IDEFPartDat.Div = DBDivInf.Div
				IDEFPartDat.DivFlag = SQLFlagConstants.UpdateField
			End If

			If DBPartGrp IsNot Nothing Then
				IDEFPartDat.Ptgp = DBPartGrp.Ptgp
				IDEFPartDat.PtgpFlag = SQLFlagConstants.UpdateField
			End If

			' Each block copies a flagged, differing value onto the stored row and flags it
			' UpdateField, so Edit writes only the changed columns. Part, Name and Trtm are not
			' among the compared fields.
			If (IDEFPartDat.CrtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso DBPartDat.Crtm <> IDEFPartDat.Crtm Then
				blnRecordUpdated = True
				DBPartDat.Crtm = IDEFPartDat.Crtm
				DBPartDat.CrtmFlag = SQLFlagConstants.UpdateField
				EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "PartDat.Crtm field updated!", False)
			End If

			If (IDEFPartDat.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso DBPartDat.Edtm <> IDEFPartDat.Edtm Then
				blnRecordUpdated = True
				DBPartDat.Edtm = IDEFPartDat.Edtm
				DBPartDat.EdtmFlag = SQLFlagConstants.UpdateField
				EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "PartDat.Edtm field updated!", False)
			End If

			If (IDEFPartDat.DivFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso DBPartDat.Div <> IDEFPartDat.Div Then
				blnRecordUpdated = True
				DBPartDat.Div = IDEFPartDat.Div
				DBPartDat.DivFlag = SQLFlagConstants.UpdateField
				EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "PartDat.Div field updated!", False)
			End If

			If (IDEFPartDat.PtgpFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso DBPartDat.Ptgp <> IDEFPartDat.Ptgp Then
				blnRecordUpdated = True
				DBPartDat.Ptgp = IDEFPartDat.Ptgp
				DBPartDat.PtgpFlag = SQLFlagConstants.UpdateField
				EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "PartDat.Ptgp field updated!", False)
			End If

			If (IDEFPartDat.TextFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso DBPartDat.Text <> IDEFPartDat.Text Then
				blnRecordUpdated = True
				DBPartDat.Text = IDEFPartDat.Text
				DBPartDat.TextFlag = SQLFlagConstants.UpdateField
				EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "PartDat.Text field updated!", False)
			End If

			If (IDEFPartDat.AbbrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso DBPartDat.Abbr <> IDEFPartDat.Abbr Then
				blnRecordUpdated = True
				DBPartDat.Abbr = IDEFPartDat.Abbr
				DBPartDat.AbbrFlag = SQLFlagConstants.UpdateField
				EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "PartDat.Abbr field updated!", False)
			End If

			If (IDEFPartDat.FctrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso DBPartDat.Fctr <> IDEFPartDat.Fctr Then
				blnRecordUpdated = True
				DBPartDat.Fctr = IDEFPartDat.Fctr
				DBPartDat.FctrFlag = SQLFlagConstants.UpdateField
				EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "PartDat.Fctr field updated!", False)
			End If

			If (IDEFPartDat.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso DBPartDat.User <> IDEFPartDat.User Then
				blnRecordUpdated = True
				DBPartDat.User = IDEFPartDat.User
				DBPartDat.UserFlag = SQLFlagConstants.UpdateField
				EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "PartDat.User field updated!", False)
			End If

			If (IDEFPartDat.DsblFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso DBPartDat.Dsbl <> IDEFPartDat.Dsbl Then
				blnRecordUpdated = True
				DBPartDat.Dsbl = IDEFPartDat.Dsbl
				DBPartDat.DsblFlag = SQLFlagConstants.UpdateField
				EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "PartDat.Dsbl field updated!", False)
			End If

			If (IDEFPartDat.RfcFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso DBPartDat.Rfc <> IDEFPartDat.Rfc Then
				blnRecordUpdated = True
				DBPartDat.Rfc = IDEFPartDat.Rfc
				DBPartDat.RfcFlag = SQLFlagConstants.UpdateField
				EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "PartDat.Rfc field updated!", False)
			End If

			If (IDEFPartDat.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso DBPartDat.User <> IDEFPartDat.User Then
				blnRecordUpdated = True
				DBPartDat.User = IDEFPartDat.User
				DBPartDat.UserFlag = SQLFlagConstants.UpdateField
				EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "PartDat.User field updated!", False)
			End If

			' When nothing differs, Edit is never called and the call counts as success.
			If blnRecordUpdated = False Then
				EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "The PartDat record matches the record in the database - no update performed", False)
				Return True
			End If

			If UpdateFields = False Then
				EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "The PartDat table not updated - UpdateFields Flag is False", False)
				Return True
			End If

			' Edit writes the UpdateField-flagged fields of the found row. A failure is marked for
			' retry with the database-side record in the message.
			If DBPartDat.Edit(Database) = False Then
				mblnError = True
				mblnRetryDocument = True
				mstrLastMessage = "Unable to edit PartDat record.  Edit Failed!  Will Retry in 5 seconds." & vbCrLf & GetRecordDetail("PartDat.UpdateRecord", "Database", DBPartDat) & vbCrLf & mstrLastMessage
				meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
				Return False
			Else
				EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "PartDat record successfully updated", False)
			End If

			Return True
		Catch ex As Exception
			mblnError = True
			mblnRetryDocument = True
			mstrLastMessage = "Excepion updating PartDat record" & vbCrLf & GetRecordDetail("PartDat.UpdateRecord", "Database", DBPartDat) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
			meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
			Return False
		End Try
	End Function

	''' <summary>
	''' Fills every field the document did not flag with the stored value, while flagged fields keep
	''' the incoming value. Flags are not changed, and UpdateRecord compares only flagged fields, so
	''' this changes no update decision. It leaves IDEFPartDat describing the full current row. Name
	''' is not merged.
	''' </summary>
	Private Sub MergeRecords(ByRef IDEFPartDat As PartDat, ByVal DBPartDat As PartDat)
		If (IDEFPartDat.PartFlag And SQLFlagConstants.UpdateField) = 0 Then
			IDEFPartDat.Part = DBPartDat.Part
		End If

		If (IDEFPartDat.CrtmFlag And SQLFlagConstants.UpdateField) = 0 Then
			IDEFPartDat.Crtm = DBPartDat.Crtm
		End If

		If (IDEFPartDat.EdtmFlag And SQLFlagConstants.UpdateField) = 0 Then
			IDEFPartDat.Edtm = DBPartDat.Edtm
		End If

		If (IDEFPartDat.DivFlag And SQLFlagConstants.UpdateField) = 0 Then
			IDEFPartDat.Div = DBPartDat.Div
		End If

		If (IDEFPartDat.PtgpFlag And SQLFlagConstants.UpdateField) = 0 Then
			IDEFPartDat.Ptgp = DBPartDat.Ptgp
		End If

		If (IDEFPartDat.TextFlag And SQLFlagConstants.UpdateField) = 0 Then
			IDEFPartDat.Text = DBPartDat.Text
		End If

		If (IDEFPartDat.AbbrFlag And SQLFlagConstants.UpdateField) = 0 Then
			IDEFPartDat.Abbr = DBPartDat.Abbr
		End If

		If (IDEFPartDat.FctrFlag And SQLFlagConstants.UpdateField) = 0 Then
			IDEFPartDat.Fctr = DBPartDat.Fctr
		End If

		If (IDEFPartDat.UserFlag And SQLFlagConstants.UpdateField) = 0 Then
			IDEFPartDat.User = DBPartDat.User
		End If

		If (IDEFPartDat.DsblFlag And SQLFlagConstants.UpdateField) = 0 Then
			IDEFPartDat.Dsbl = DBPartDat.Dsbl
		End If

		If (IDEFPartDat.RfcFlag And SQLFlagConstants.UpdateField) = 0 Then
			IDEFPartDat.Rfc = DBPartDat.Rfc
		End If

		If (IDEFPartDat.TrtmFlag And SQLFlagConstants.UpdateField) = 0 Then
			IDEFPartDat.Trtm = DBPartDat.Trtm
		End If
	End Sub

	''' <summary>
	''' Returns True for the two placeholder timestamps and for any date in or before 1970. For
	''' example, 1970-06-01 gives True. For 1971 or later, no Return is reached, so the function
	''' yields the Boolean default False.
	''' </summary>
	Private Function IsDefaultDate(ByVal value As Date) As Boolean

		'This function was created so that we can distinguish between a real record that was
		'Date entered incorrectly and a new record build from defaults
		Dim defaultDate As New Date(1960, 12, 31, 23, 59, 59)
		Dim defaultDate2 As New Date(1969, 12, 31, 23, 59, 59)

		If value = defaultDate Then
			Return True
		End If

		If value = defaultDate2 Then
			Return True
		End If

		' This year test also covers both exact placeholders above, since both fall before 1971.
		If value.Year <= 1970 Then
			Return True
		End If
	End Function

	''' <summary>
	''' DateSerial builds 1970-01-01 midnight, which IsDefaultDate treats as a default date because
	''' its year is 1970.
	''' </summary>
	Private Function DefaultDate() As Date
		Return DateSerial(1970, 1, 1)
	End Function

	''' <summary>
	''' Builds the multi-line record dump used in failure messages. Section names the reporting
	''' method, and Source tells whether the record was parsed from XML or read from the database. A
	''' Nothing record produces a short "&lt;record empty&gt;" block instead of a field listing.
	''' </summary>
	Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal PartDat As PartDat) As String
		If PartDat Is Nothing Then
			Return "Reported From: " & Section & " [" & Source & "]" & vbCrLf & _
			"<record empty>"
		Else
			Return "Reported From: " & Section & " [" & Source & "]---" & " start of PartDat record ---" & vbCrLf & _
		  "  PartDat.Part: '" & PartDat.Part.ToString & "'" & vbCrLf & _
		  "  PartDat.Crtm: '" & PartDat.Crtm.ToString & "'" & vbCrLf & _
		  "  PartDat.Edtm: '" & PartDat.Edtm.ToString & "'" & vbCrLf & _
		  "  PartDat.Div: '" & PartDat.Div.ToString & "'" & vbCrLf & _
		  "  PartDat.Ptgp: '" & PartDat.Ptgp.ToString & "'" & vbCrLf & _
		  "  PartDat.Name: '" & PartDat.Name.ToString & "'" & vbCrLf & _
		  "  PartDat.Text: '" & PartDat.Text.ToString & "'" & vbCrLf & _
		  "  PartDat.Abbr: '" & PartDat.Abbr.ToString & "'" & vbCrLf & _
		  "  PartDat.Fctr: '" & PartDat.Fctr.ToString & "'" & vbCrLf & _
		  "  PartDat.User: '" & PartDat.User.ToString & "'" & vbCrLf & _
		  "  PartDat.Dsbl: '" & PartDat.Dsbl.ToString & "'" & vbCrLf & _
		  "  PartDat.Rfc: '" & PartDat.Rfc.ToString & "'" & vbCrLf & _
		  "  PartDat.Trtm: '" & PartDat.Trtm.ToString & "'" & vbCrLf & _
		  "--- " & "end of PartDat record ---" & vbCrLf
		End If
	End Function

End Class
