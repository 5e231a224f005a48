Option Explicit On
Option Strict On

Imports System.IO
Imports System.Xml
Imports System.Xml.XPath

Imports BelviMex.Diagnostics
Imports BelviMex.Interop.quameTo

Friend Class UDISiteInf
	''' <summary>
	''' Process resets these three fields and meStatusCode at the start of each call.
	''' </summary>
	Private mblnError As Boolean = False
	Private mstrLastMessage As String = ""
	Private mblnRetryDocument As Boolean
	Private meStatusCode As UDIToolkit.StatusCodes = UDIToolkit.StatusCodes.scNone

	''' <summary>
	''' Determines if an error has occured while processing the document.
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

	''' <summary>
	''' Returns last recorded error message.
	''' </summary>
	Friend ReadOnly Property ErrorMessage() As String
		Get
			Return mstrLastMessage
		End Get
	End Property

	''' <summary>
	''' Identifies whether UDI toolkit should attempt to reinsert the document.
	''' </summary>
	Friend ReadOnly Property RetryDocument() As Boolean
		Get
			Return mblnRetryDocument
		End Get
	End Property
	''' <summary>
	''' Holds the base process for transfering data.
	''' </summary>
	''' <param name="EventLogger">Eventlogger to Log Events</param>
	''' <param name="Database">Database connection</param>
	''' <param name="IDEFSiteInf">SiteInf structure loaded with data from file</param>
	Friend Function Process(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As Database, ByRef IDEFSiteInf As SiteInf, ByRef DBDivInf As DivInf, ByVal UpdateFields As Boolean, ByVal SubType As String, ByRef DBUser As EmplInf, ByVal Crtm As DateTime, ByVal Edtm As DateTime) As Boolean
		'indicate no error has occured yet
		mblnError = False

		'indicate that there is no error message
		mstrLastMessage = ""

		'this is not a retry attempt - set the retry flag to false initially
		mblnRetryDocument = False
		meStatusCode = UDIToolkit.StatusCodes.scNone

		EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Processing SiteInf record!", False)

		' A missing SiteInf record is not an error, and the document continues as successful.
		If IDEFSiteInf Is Nothing Then
			EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SiteInf record not available", False)
			Return True
		End If
		'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		' Set PCApp Required Data
		'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		If StrComp(SubType, "SiteInf", CompareMethod.Text) = 0 Then
			'set the created and modified date/time on the IDEFSiteInf structure - This should only happen if its from the PCApp.
			If Not IsDefaultDate(Crtm) Then
				' Times are stored in UTC, and both the stale check and the field compare use
				' these UTC values.
				IDEFSiteInf.Crtm = Crtm.ToUniversalTime
				IDEFSiteInf.CrtmFlag = SQLFlagConstants.UpdateField
			End If
			If Not IsDefaultDate(Edtm) Then
				IDEFSiteInf.Edtm = Edtm.ToUniversalTime
				IDEFSiteInf.EdtmFlag = SQLFlagConstants.UpdateField
			End If
			'check to see if the IDEFSiteInf has the user already defined in it.  If it doesn't lookup the user and set it.
			If Not DBUser Is Nothing AndAlso (IDEFSiteInf.UserFlag And SQLFlagConstants.UpdateField) <> SQLFlagConstants.UpdateField Then
				IDEFSiteInf.User = DBUser.Empl
				IDEFSiteInf.UserFlag = SQLFlagConstants.UpdateField
			End If
		End If
		'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		'create a SiteInf object for use within this method
		Dim DBSiteInf As New SiteInf

		Select Case FindRecord(EventLogger, Database, IDEFSiteInf, DBSiteInf, DBDivInf, SubType, DBUser)
			Case UDIToolkit.FindResults.MissingRequiredKey
				mblnError = True
				mstrLastMessage = "Missing Required Keys for SiteInf record"
				EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
				Process = False
			Case UDIToolkit.FindResults.RecordNotFound
				'if we are looking at a subtype get out with out trying an insert.
				If SubType.Length > 0 And Not StrComp(SubType, "SiteInf", CompareMethod.Text) = 0 Then
					EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Add Record Skipped for SiteInf because it was sourced from " & SubType & " table", False)
					meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
					' The document fails now and is flagged for retry with scReferenceNotFound
					' instead of inserting a site from a referencing table.
					mblnRetryDocument = True
					Process = False
				Else
					'record does not exist in the database - add it to the database
					mstrLastMessage = "Performing Insert of SiteInf record."
					'set the status code to success for when the document is marked as complete
					meStatusCode = UDIToolkit.StatusCodes.scNone
					'attempt to add the record to the database
					Process = AddRecord(EventLogger, Database, IDEFSiteInf, DBSiteInf, SubType, DBDivInf, DBUser)
				End If
			Case UDIToolkit.FindResults.Success
				'if we are looking at a subtype get out with out trying an insert.
				If SubType.Length > 0 And Not StrComp(SubType, "SiteInf", CompareMethod.Text) = 0 Then
					EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Update Record Skipped for SiteInf because it was sourced from " & SubType & " table", False)
					IDEFSiteInf.AddRec(DBSiteInf)
					Process = True
				Else
					'record exists in the database - update it
					mstrLastMessage = "Performing Update on SiteInf record"
					' The merge must run before UpdateRecord, so fields not sent in the
					' document carry their database values.
					MergeRecords(IDEFSiteInf, DBSiteInf)
					'set the status code to success for when the document is marked as complete
					meStatusCode = UDIToolkit.StatusCodes.scNone
					'attempt to update the database record
					Process = UpdateRecord(EventLogger, Database, IDEFSiteInf, DBSiteInf, DBDivInf, UpdateFields, DBUser)
				End If
			' FindRecord has already set the message and status code here. mblnError stays
			' False on this path, so the caller sees a failed result and a retry, but no error
			' flag.
			Case UDIToolkit.FindResults.FindException
				'there was exception while trying to find the record - leaving it as a failure and set this to retry this document later
				mblnRetryDocument = True
				Process = False
			Case Else
				'an unexpected condition was encountered.
				mblnError = True
				mblnRetryDocument = False
				EventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
				meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
				Process = False
		End Select

		' DBSiteInf is a COM object created above. It is released once the Select has finished
		' with it.
		System.Runtime.InteropServices.Marshal.ReleaseComObject(DBSiteInf)
	End Function
	Private Function FindRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As Database, ByRef IDEFSiteInf As SiteInf, ByRef DBSiteInf As SiteInf, _
					   ByRef DBDivInf As DivInf, ByRef SubType As String, ByRef DBUser As EmplInf) As UDIToolkit.FindResults

		Try
			'check to see if we have a value for Site
			If Not CBool(IDEFSiteInf.Site) Then
				'does not contain a site - we will check for division and name
				'Ensure the DBDivInf is present, then set the division to the database site object 
				If Not DBDivInf Is Nothing AndAlso CBool(DBDivInf.Div) Then
					DBSiteInf.Div = DBDivInf.Div
					DBSiteInf.DivFlag = SQLFlagConstants.WhereEqual
					'check to see if we have a value for name - if we do then search on it along with division, else just use division
					If IDEFSiteInf.Name.Length > 0 Then
						'name provided -- search on it
						DBSiteInf.Name = IDEFSiteInf.Name
						DBSiteInf.NameFlag = SQLFlagConstants.WhereEqual
						EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Setting SiteInf.Name = '" & IDEFSiteInf.Name.ToString & "'", False)
					Else
						' An empty Name is still searched as an equality match on the empty
						' string.
						DBSiteInf.Name = ""
						DBSiteInf.NameFlag = SQLFlagConstants.WhereEqual
						' For a record sourced from another table, Success is returned without
						' running Find. DBSiteInf then holds only the Div and Name search
						' criteria, not a loaded row.
						If SubType.Length > 0 And Not StrComp(SubType, "SiteInf", CompareMethod.Text) = 0 Then
							Return UDIToolkit.FindResults.Success
						Else
							mstrLastMessage = "Missing unique key SiteInf.Name"
							EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("SiteInf.FindRecord", "Parsed from XML", IDEFSiteInf) & vbCrLf & "Search " & GetRecordDetail("SiteInf.FindRecord", "Parsed from XML", DBSiteInf), False)
							meStatusCode = UDIToolkit.StatusCodes.scMissingUniqueKey
							Return UDIToolkit.FindResults.MissingRequiredKey
						End If
					End If
				Else
					'required key division not provided - Return an error
					mstrLastMessage = "Missing Required key SiteInf.Div"
					EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("SiteInf.FindRecord", "Parsed from XML", IDEFSiteInf) & vbCrLf & "Search " & GetRecordDetail("SiteInf.FindRecord", "Parsed from XML", DBSiteInf), False)
					meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
					Return UDIToolkit.FindResults.MissingRequiredKey
				End If
			Else
				DBSiteInf.Site = IDEFSiteInf.Site
				DBSiteInf.SiteFlag = SQLFlagConstants.WhereEqual
			End If

			' Find uses the fields flagged WhereEqual above as its criteria. That is either
			' Site alone, or Div with Name.
			If Not CType(DBSiteInf, _SiteInf).Find(Database, 0) Then
				'record was not found using the search criteria
				mstrLastMessage = "Record not found in SiteInf table"
				EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("SiteInf.FindRecord", "Parsed from XML", IDEFSiteInf) & vbCrLf & "Search " & GetRecordDetail("SiteInf.FindRecord", "Parsed from XML", DBSiteInf), False)
				meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
				Return UDIToolkit.FindResults.RecordNotFound
			Else
				'the record was found - return results
				mstrLastMessage = "Record found in SiteInf table"
				EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
				Return UDIToolkit.FindResults.Success
			End If

		Catch ex As Exception
			'set the retry logic 
			mblnRetryDocument = True

			'store error messages 
			mstrLastMessage = "Exception during SiteInf Find" & vbCrLf & _
			GetRecordDetail("SiteInf.FindRecord", "Parsed from XML", IDEFSiteInf) & vbCrLf & _
			GetRecordDetail("SiteInf.FindRecord", "Database", DBSiteInf) & vbCrLf & _
			ex.Message & vbCrLf & _
			mstrLastMessage
			'Since this is an exception condition return the proper status code letting the database log error
			meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
			Return UDIToolkit.FindResults.FindException

		End Try

	End Function
	Private Function AddRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As Database, ByRef IDEFSiteInf As SiteInf, _
							   ByRef DBSiteInf As SiteInf, ByRef SubType As String, ByRef DBDivInf As DivInf, ByRef DBUser As EmplInf) As Boolean

		Try

			' The division, when given, replaces any Div parsed from the document.
			If Not DBDivInf Is Nothing Then
				'begin tracking the division via foreign key
				IDEFSiteInf.Div = DBDivInf.Div
				IDEFSiteInf.DivFlag = SQLFlagConstants.UpdateField
			End If
			' For an empty SubType, both Crtm and Edtm are stamped with the current UTC time.
			' For "SiteInf", they keep the times set in Process.
			If StrComp(SubType, "SiteInf", CompareMethod.Text) <> 0 Then
				IDEFSiteInf.Crtm = Now.ToUniversalTime
				IDEFSiteInf.CrtmFlag = SQLFlagConstants.UpdateField
				IDEFSiteInf.Edtm = Now.ToUniversalTime
				IDEFSiteInf.EdtmFlag = SQLFlagConstants.UpdateField
			End If
			' The add option depends on whether the document supplied a Site key.
			If CBool(IDEFSiteInf.Site) Then
				' When a Site key is present, the add uses this option value instead of the
				' NoAutomaticDate option used on the no-Site path below.
				If Not CType(IDEFSiteInf, _SiteInf).Add(Database, CType(&H60000000, DatabaseAddConstants)) Then
					mblnError = True
					mblnRetryDocument = True
					' The earlier message stays at the end of the new one.
					mstrLastMessage = "Failure adding SiteInf record.  Will Retry." & vbCrLf & _
						GetRecordDetail("SiteInf.AddRecord", "Parsed from XML", IDEFSiteInf) & vbCrLf & _
					mstrLastMessage
					meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
					Return False
				Else
					EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SiteInf record successfully added to database", False)
				End If
			Else
				' This path runs when no Site key was supplied.
				If Not CType(IDEFSiteInf, _SiteInf).Add(Database, DatabaseAddConstants.NoAutomaticDate) Then
					mblnError = True
					mblnRetryDocument = True
					mstrLastMessage = "Failure adding SiteInf record." & vbCrLf & _
						GetRecordDetail("SiteInf.AddRecord", "Parsed from XML", IDEFSiteInf) & vbCrLf & _
					mstrLastMessage
					meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
					Return False
				End If
			End If

			EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Record successfully saved to SiteInf table.", False)
			Return True
		Catch ex As Exception
			mblnError = True
			mblnRetryDocument = True

			'store error messages 
			mstrLastMessage = "Exception adding SiteInf record" & vbCrLf & _
				GetRecordDetail("SiteInf.AddRecord", "Parsed from XML", IDEFSiteInf) & vbCrLf & _
				ex.Message & vbCrLf & _
				mstrLastMessage
			'Since this is an exception condition return the proper status code letting the database log error
			meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
			Return False
		End Try

	End Function
	Private Function UpdateRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As Database, ByRef IDEFSiteInf As SiteInf, ByRef DBSiteInf As SiteInf, ByRef DBDivInf As DivInf, _
				   ByVal UpdateFields As Boolean, ByRef DBUser As EmplInf) As Boolean
		' blnDirtyFlag starts False and is set only when a flagged field differs from the
		' database.
		Dim blnDirtyFlag As Boolean
		' The staleness check applies only when the incoming Edtm was flagged for update. An
		' equal time counts as stale, so an incoming Edtm of 10:00 against a database Edtm of
		' 10:00 aborts the update.
		If (IDEFSiteInf.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
			If IDEFSiteInf.Edtm <= DBSiteInf.Edtm Then
				mstrLastMessage = "Stale SiteInf data detected - Update Aborted"
				EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Edit Times: IDEF[" & IDEFSiteInf.Edtm.ToString & "] <= DB[" & DBSiteInf.Edtm.ToString & "]", False)
				'Alway return true so we can let other SubTypes Process even if an older dateTime
				Return True
			End If
		End If
		'skip the update if prohibited via updatefields flag?
		If Not UpdateFields Then
			mstrLastMessage = "SiteInf record found - Updates Disabled!"
			EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
			Return True
		End If

		Try
			'begin tracking the division via foreign key
			If Not DBDivInf Is Nothing Then
				IDEFSiteInf.Div = DBDivInf.Div
				IDEFSiteInf.DivFlag = SQLFlagConstants.UpdateField
			End If

			'now check each of the fields to be sure they match
			If (IDEFSiteInf.CrtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
				If (DBSiteInf.Crtm <> IDEFSiteInf.Crtm) Then
					blnDirtyFlag = True
					DBSiteInf.Crtm = IDEFSiteInf.Crtm
					DBSiteInf.CrtmFlag = SQLFlagConstants.UpdateField
					EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SiteInf.Crtm field updated!", False)
				End If
			End If
			If (IDEFSiteInf.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
				If (DBSiteInf.Edtm <> IDEFSiteInf.Edtm) Then
					blnDirtyFlag = True
					DBSiteInf.Edtm = IDEFSiteInf.Edtm
					DBSiteInf.EdtmFlag = SQLFlagConstants.UpdateField
					EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SiteInf.Edtm field updated!", False)
				End If
			End If
			If (IDEFSiteInf.TextFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
				If DBSiteInf.Text <> IDEFSiteInf.Text Then
					blnDirtyFlag = True
					DBSiteInf.Text = IDEFSiteInf.Text
					DBSiteInf.TextFlag = SQLFlagConstants.UpdateField
					EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SiteInf.Text field updated!", False)
				End If
			End If
			If (IDEFSiteInf.AbbrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
				If DBSiteInf.Abbr <> IDEFSiteInf.Abbr Then
					blnDirtyFlag = True
					DBSiteInf.Abbr = IDEFSiteInf.Abbr
					DBSiteInf.AbbrFlag = SQLFlagConstants.UpdateField
					EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SiteInf.Abbr field updated!", False)
				End If
			End If
			If (IDEFSiteInf.FctrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
				If DBSiteInf.Fctr <> IDEFSiteInf.Fctr Then
					blnDirtyFlag = True
					DBSiteInf.Fctr = IDEFSiteInf.Fctr
					DBSiteInf.FctrFlag = SQLFlagConstants.UpdateField
					EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SiteInf.Fctr field updated!", False)
				End If
			End If
			If (IDEFSiteInf.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
				If DBSiteInf.User <> IDEFSiteInf.User Then
					blnDirtyFlag = True
					DBSiteInf.User = IDEFSiteInf.User
					DBSiteInf.UserFlag = SQLFlagConstants.UpdateField
					EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SiteInf.User field updated!", False)
				End If
			End If
			If (IDEFSiteInf.DsblFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
				If DBSiteInf.Dsbl <> IDEFSiteInf.Dsbl Then
					blnDirtyFlag = True
					DBSiteInf.Dsbl = IDEFSiteInf.Dsbl
					DBSiteInf.DsblFlag = SQLFlagConstants.UpdateField
					EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SiteInf.Dsbl field updated!", False)
				End If
			End If
			If (IDEFSiteInf.RfcFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
				If DBSiteInf.Rfc <> IDEFSiteInf.Rfc Then
					blnDirtyFlag = True
					DBSiteInf.Rfc = IDEFSiteInf.Rfc
					DBSiteInf.RfcFlag = SQLFlagConstants.UpdateField
					EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SiteInf.Rfc field updated!", False)
				End If
			End If
			If (IDEFSiteInf.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
				If DBSiteInf.User <> IDEFSiteInf.User Then
					blnDirtyFlag = True
					DBSiteInf.User = IDEFSiteInf.User
					DBSiteInf.UserFlag = SQLFlagConstants.UpdateField
					EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SiteInf.User field updated!", False)
				End If
			End If


			' When no flagged field differs, no database write happens and the result is still
			' success.
			If Not blnDirtyFlag Then
				'the record matches the database - no need for an update
				EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The SiteInf record matches the record in the database - no update performed", False)
				Return True
			Else
				'record has changed and needs an update
				If Not UpdateFields Then
					EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The SiteInf table not updated - UpdateFields Flag is False", False)
					Return True
				End If
				'perform the edit
				If Not DBSiteInf.Edit(Database) Then
					mblnError = True
					mblnRetryDocument = True
					mstrLastMessage = "Unable to edit SiteInf record.  Edit Failed!  Will Retry in 5 seconds." & vbCrLf & _
						GetRecordDetail("SiteInf.UpdateRecord", "Database", DBSiteInf) & vbCrLf & _
					mstrLastMessage
					meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
					Return False
				Else
					'edit was successful 
					EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SiteInf record successfully updated", False)
					Return True
				End If

			End If
		Catch ex As Exception
			' An exception during compare or edit is recorded as both an error and a retry.
			mblnError = True
			mblnRetryDocument = True
			mstrLastMessage = "Excepion updating SiteInf record" & vbCrLf & _
				GetRecordDetail("SiteInf.UpdateRecord", "Database", DBSiteInf) & vbCrLf & _
				ex.Message & vbCrLf & _
				mstrLastMessage
			'Since this is an exception condition return the proper status code letting the database log error
			meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
			Return False
		End Try
	End Function
	''' <summary>
	''' Merges the existing record in the SiteInfrmation file with the data contained in
	''' the XML record into a single data structure.  Any item that has not been explicitly
	''' identified in the XML file will be taken from the SiteInfrmation Step when an
	''' update is performed.
	''' </summary>
	Private Sub MergeRecords(ByRef IDEFSiteInf As SiteInf, ByVal DBSiteInf As SiteInf)
		' Any field without the UpdateField bit takes the database value. Div and Name are not
		' merged here.
		If (IDEFSiteInf.SiteFlag And SQLFlagConstants.UpdateField) = 0 Then
			IDEFSiteInf.Site = DBSiteInf.Site
		End If
		If (IDEFSiteInf.CrtmFlag And SQLFlagConstants.UpdateField) = 0 Then
			IDEFSiteInf.Crtm = DBSiteInf.Crtm
		End If
		If (IDEFSiteInf.EdtmFlag And SQLFlagConstants.UpdateField) = 0 Then
			IDEFSiteInf.Edtm = DBSiteInf.Edtm
		End If
		If (IDEFSiteInf.TextFlag And SQLFlagConstants.UpdateField) = 0 Then
			IDEFSiteInf.Text = DBSiteInf.Text
		End If
		If (IDEFSiteInf.AbbrFlag And SQLFlagConstants.UpdateField) = 0 Then
			IDEFSiteInf.Abbr = DBSiteInf.Abbr
		End If
		If (IDEFSiteInf.FctrFlag And SQLFlagConstants.UpdateField) = 0 Then
			IDEFSiteInf.Fctr = DBSiteInf.Fctr
		End If
		If (IDEFSiteInf.UserFlag And SQLFlagConstants.UpdateField) = 0 Then
			IDEFSiteInf.User = DBSiteInf.User
		End If
		If (IDEFSiteInf.DsblFlag And SQLFlagConstants.UpdateField) = 0 Then
			IDEFSiteInf.Dsbl = DBSiteInf.Dsbl
		End If
		If (IDEFSiteInf.RfcFlag And SQLFlagConstants.UpdateField) = 0 Then
			IDEFSiteInf.Rfc = DBSiteInf.Rfc
		End If
		' Trtm is merged here, but UpdateRecord does not compare it.
		If (IDEFSiteInf.TrtmFlag And SQLFlagConstants.UpdateField) = 0 Then
			IDEFSiteInf.Trtm = DBSiteInf.Trtm
		End If

	End Sub

	Private Function IsDefaultDate(ByVal value As DateTime) As Boolean

		' Two exact sentinel values and any other value in 1970 or earlier count as a default,
		' and later years do not. For example, 1969-12-31 23:59:59 and 1970-06-01 give True and
		' 1971-01-01 gives False.
		If value = New DateTime(1960, 12, 31, 23, 59, 59) Then Return True
		If value = New DateTime(1969, 12, 31, 23, 59, 59) Then Return True
		If value.Year <= 1970 Then Return True
		Return False
	End Function
	Private Function DefaultDate() As DateTime
		Return DateSerial(1970, 1, 1)
	End Function
	Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal SiteInf As SiteInf) As String

		' A Nothing record produces a placeholder line, so the message building in the catch
		' blocks still succeeds.
		If SiteInf Is Nothing Then
			Return "Reported From: " & Section & " [" & Source & "]" & vbCrLf & "<record empty>"
		Else
			Return "Reported From: " & Section & " [" & Source & "]" & _
			"--- start of SiteInf record ---" & vbCrLf & _
			"  SiteInf.Site: '" & SiteInf.Site.ToString & "'" & vbCrLf & _
			"  SiteInf.Crtm: '" & SiteInf.Crtm.ToString & "'" & vbCrLf & _
			"  SiteInf.Edtm: '" & SiteInf.Edtm.ToString & "'" & vbCrLf & _
			"  SiteInf.Div: '" & SiteInf.Div.ToString & "'" & vbCrLf & _
			"  SiteInf.Name: '" & SiteInf.Name.ToString & "'" & vbCrLf & _
			"  SiteInf.Text: '" & SiteInf.Text.ToString & "'" & vbCrLf & _
			"  SiteInf.Abbr: '" & SiteInf.Abbr.ToString & "'" & vbCrLf & _
			"  SiteInf.Fctr: '" & SiteInf.Fctr.ToString & "'" & vbCrLf & _
			"  SiteInf.User: '" & SiteInf.User.ToString & "'" & vbCrLf & _
			"  SiteInf.Dsbl: '" & SiteInf.Dsbl.ToString & "'" & vbCrLf & _
			"  SiteInf.Rfc: '" & SiteInf.Rfc.ToString & "'" & vbCrLf & _
			"  SiteInf.Trtm: '" & SiteInf.Trtm.ToString & "'" & vbCrLf & _
			"--- end of SiteInf record ---" & vbCrLf
		End If
	End Function
End Class
