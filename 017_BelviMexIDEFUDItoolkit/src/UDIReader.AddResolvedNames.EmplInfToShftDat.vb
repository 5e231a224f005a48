' Resolves integer keys into descriptive fields by looking each one up as a database record and
' appending one value from it as a child of the given XML node. Each AddResolvedNames overload
' writes one record type's key, marks it for an equality match, calls Find against moDatabase, and
' on success appends a field such as the name. The AreaInf and PrcsUnt overloads then call the
' overload for the record's parent key, so a PrcsUnt lookup also appends AreaInf and then DeptInf
' data to the same node. All overloads report why they returned False through the shared fields
' mblnFailure and mstrErrorMessage, and they log through moEventLogger, with verbose traces only
' when mintLoggingLevel is 4 or higher.
Option Explicit On
Option Strict On

Imports BelviMex.ProcessQS.Reporting

Imports BelviMex.Diagnostics
Imports Microsoft.VisualBasic

Partial Public Class UDIReader

#Region " private methods "

	'Added for ticket 1021359
	Private Function AddResolvedNames(ByVal NodeToAddTo As System.Xml.XmlNode, ByVal EmplInf As Interop.quameTo.EmplInf, ByVal Empl As Integer, ByVal Required As Boolean) As Boolean

		Dim blnFound As Boolean = True		'Start by considering the record found
		' Set when the key is zero. A zero key counts as optional, so a lookup miss on it is
		' tolerated unless Required is True.
		Dim blnListed As Boolean = False
		Dim blnContinue As Boolean = True
		' Holds the key value for every log entry this method writes. It stays empty if an
		' exception occurs before the key is appended.
		Dim strPrimaryKeys As New System.Text.StringBuilder()

		Try
			EmplInf.Empl = Empl
			' The WhereEqual flag makes the key a match condition for Find, so the lookup targets
			' the record whose Empl equals the given value.
			EmplInf.EmplFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
			strPrimaryKeys.Append("PrimaryKey [EmplInf.Empl] '" + Empl.ToString + "'" + vbNewLine)
			If Empl = 0 Then
				blnListed = True
			End If
			' The whole in-process document is formatted into the trace only at level 4 or higher,
			' which keeps lower levels free of the full XML.
			If mintLoggingLevel >= 4 Then
				moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Finding EmplInf record..." + vbNewLine + "KEYS USED TO LOCATE RECORD" + vbNewLine + strPrimaryKeys.ToString + vbNewLine + "DOCUMENT(INPROCESS)" + vbNewLine + FormatXml(NodeToAddTo), False)
			End If
			' A False result covers both a missing row and a query that could not run; the branch
			' below uses CheckConnection to tell them apart.
			If Not EmplInf.Find(moDatabase, 0) Then
				blnFound = False					'The find did not find the record
				' Example: Empl = 0 with Required False gives False Or False, so the miss is
				' tolerated and execution falls through to AddNode. Empl = 7 gives True, so a miss
				' always ends in a False return.
				If blnListed = False Or Required = True Then
					' Separates the two failure kinds. A lost connection sets mblnFailure True; a
					' live connection means the key itself did not resolve.
					blnContinue = moDatabase.CheckConnection(False)
					If blnContinue = False Then
						mblnFailure = True
						mstrErrorMessage = "Database Connection Lost"
						moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + " - Will keep retrying" + vbNewLine + "KEYS USED TO LOCATE RECORD" + vbNewLine + strPrimaryKeys.ToString + vbNewLine + "DOCUMENT(INPROCESS)" + vbNewLine + FormatXml(NodeToAddTo), False)
						AddResolvedNames = False
						Exit Function
					Else
						' mblnFailure is cleared, so a caller that checks it sees a skipped record
						' rather than a failure, even though this method still returns False.
						mblnFailure = False
						mstrErrorMessage = "Corrupted Record - Skipped!"
						moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + vbNewLine + "Database connection is good and all primary keys present." + vbNewLine + "KEYS USED TO LOCATE RECORD" + vbNewLine + strPrimaryKeys.ToString + vbNewLine + "DOCUMENT(INPROCESS)" + vbNewLine + FormatXml(NodeToAddTo), False)
						AddResolvedNames = False
						Exit Function
					End If
				End If
			End If

		Catch ex As Exception
			'This is actually a vital part of the XML being produced, but we will log
			'and let it go for now.
			mblnFailure = True
			' Any exception from the key setters, Find or CheckConnection ends up here. Only this
			' path reports to the status engine; the not-found branches only log.
			mstrErrorMessage = "Failure resolving EmplInf record!"
			moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + vbNewLine + "KEYS USED TO LOCATE RECORD" + vbNewLine + strPrimaryKeys.ToString + vbNewLine + "DOCUMENT(INPROCESS)" + vbNewLine + FormatXml(NodeToAddTo), False)
			' When moStatusEngine is Nothing, the log entry is the only record of the error.
			If moStatusEngine IsNot Nothing Then
				moStatusEngine.SetDocumentError(mstrErrorMessage, False)
			End If
			AddResolvedNames = False
			Exit Function
		End Try
		' This call is outside the Try, so an exception from AddNode or from reading Epid reaches
		' the caller unlogged. When a zero key was not found, Epid is whatever the record object
		' already held.
		AddNode(NodeToAddTo, "EmplInf_Epid", EmplInf.Epid)
		If Not blnFound Then
			Return True
		End If

		' Success leaves mblnFailure and mstrErrorMessage as earlier calls set them, so they
		' describe only the most recent failure.
		Return True

	End Function

	'Added for ticket 1021359
	Private Function AddResolvedNames(ByVal NodeToAddTo As System.Xml.XmlNode, ByVal AreaInf As Interop.quameTo.AreaInf, ByVal Area As Integer, ByVal Required As Boolean) As Boolean

		Dim blnFound As Boolean = True		'Start by considering the record found
		Dim blnListed As Boolean = False
		Dim blnContinue As Boolean = True
		Dim strPrimaryKeys As New System.Text.StringBuilder()

		Try
			' The key is written into the record object the caller passed. The recursive callers
			' here always pass a new instance.
			AreaInf.Area = Area
			AreaInf.AreaFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
			strPrimaryKeys.Append("PrimaryKey [AreaInf.Area] '" + Area.ToString + "'" + vbNewLine)
			' Zero marks the area key as optional, as in every overload in this file.
			If Area = 0 Then
				blnListed = True
			End If
			If mintLoggingLevel >= 4 Then
				moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Finding AreaInf record..." + vbNewLine + "KEYS USED TO LOCATE RECORD" + vbNewLine + strPrimaryKeys.ToString + vbNewLine + "DOCUMENT(INPROCESS)" + vbNewLine + FormatXml(NodeToAddTo), False)
			End If
			If Not AreaInf.Find(moDatabase, 0) Then
				blnFound = False					'The find did not find the record
				' Example: Area = 0 with Required True still takes this branch. This is always the
				' case when this overload is reached from the PrcsUnt overload, which passes True.
				If blnListed = False Or Required = True Then
					blnContinue = moDatabase.CheckConnection(False)
					If blnContinue = False Then
						mblnFailure = True
						mstrErrorMessage = "Database Connection Lost"
						moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + " - Will keep retrying" + vbNewLine + "KEYS USED TO LOCATE RECORD" + vbNewLine + strPrimaryKeys.ToString + vbNewLine + "DOCUMENT(INPROCESS)" + vbNewLine + FormatXml(NodeToAddTo), False)
						AddResolvedNames = False
						Exit Function
					Else
						' A live connection combined with a miss is logged as a corrupted record,
						' and the document is skipped rather than retried.
						mblnFailure = False
						mstrErrorMessage = "Corrupted Record - Skipped!"
						moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + vbNewLine + "Database connection is good and all primary keys present." + vbNewLine + "KEYS USED TO LOCATE RECORD" + vbNewLine + strPrimaryKeys.ToString + vbNewLine + "DOCUMENT(INPROCESS)" + vbNewLine + FormatXml(NodeToAddTo), False)
						AddResolvedNames = False
						Exit Function
					End If
				End If
			End If

		Catch ex As Exception
			'This is actually a vital part of the XML being produced, but we will log
			'and let it go for now.
			mblnFailure = True
			' The message names AreaInf, so the log shows which level of a chained lookup failed
			' when this overload runs under the PrcsUnt one.
			mstrErrorMessage = "Failure resolving AreaInf record!"
			moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + vbNewLine + "KEYS USED TO LOCATE RECORD" + vbNewLine + strPrimaryKeys.ToString + vbNewLine + "DOCUMENT(INPROCESS)" + vbNewLine + FormatXml(NodeToAddTo), False)
			If moStatusEngine IsNot Nothing Then
				moStatusEngine.SetDocumentError(mstrErrorMessage, False)
			End If
			AddResolvedNames = False
			Exit Function
		End Try
		' The area name is appended before the DeptInf lookup runs, so it comes before the
		' department data among the node's children.
		AddNode(NodeToAddTo, "AreaInf_Name", AreaInf.Name)
		' An unresolved optional area has no Dept value to follow, so the walk up the key chain
		' stops here and reports success.
		If Not blnFound Then
			Return True
		End If

		'Walking up the primary key tree adding lookups...
		If Not AddResolvedNames(NodeToAddTo, New Interop.quameTo.DeptInf, AreaInf.Dept, True) Then Return False

		' Reached only if the DeptInf lookup also succeeded. That lookup passes Required True, so
		' even a zero Dept must resolve or this method returns False.
		Return True

	End Function

	'Added for ticket 1021366
	Private Function AddResolvedNames(ByVal NodeToAddTo As System.Xml.XmlNode, ByVal PrcsUnt As Interop.quameTo.PrcsUnt, ByVal Prut As Integer, ByVal Required As Boolean) As Boolean

		Dim blnFound As Boolean = True		'Start by considering the record found
		Dim blnListed As Boolean = False
		Dim blnContinue As Boolean = True
		Dim strPrimaryKeys As New System.Text.StringBuilder()

		Try
			' PrcsUnt sits at the bottom of the key chain in this file: a successful find yields
			' an Area key, which is resolved next.
			PrcsUnt.Prut = Prut
			PrcsUnt.PrutFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
			strPrimaryKeys.Append("PrimaryKey [PrcsUnt.Prut] '" + Prut.ToString + "'" + vbNewLine)
			' Zero is the optional value here as well. Other values must resolve.
			If Prut = 0 Then
				blnListed = True
			End If
			If mintLoggingLevel >= 4 Then
				moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Finding PrcsUnt record..." + vbNewLine + "KEYS USED TO LOCATE RECORD" + vbNewLine + strPrimaryKeys.ToString + vbNewLine + "DOCUMENT(INPROCESS)" + vbNewLine + FormatXml(NodeToAddTo), False)
			End If
			' Only the PrcsUnt row is searched here. Its Area field is read after the Try, once
			' the find has succeeded.
			If Not PrcsUnt.Find(moDatabase, 0) Then
				blnFound = False					'The find did not find the record
				If blnListed = False Or Required = True Then
					blnContinue = moDatabase.CheckConnection(False)
					If blnContinue = False Then
						mblnFailure = True
						mstrErrorMessage = "Database Connection Lost"
						moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + " - Will keep retrying" + vbNewLine + "KEYS USED TO LOCATE RECORD" + vbNewLine + strPrimaryKeys.ToString + vbNewLine + "DOCUMENT(INPROCESS)" + vbNewLine + FormatXml(NodeToAddTo), False)
						AddResolvedNames = False
						Exit Function
					Else
						' The flag is cleared for a skipped record, which is the opposite of the
						' connection-loss branch just above.
						mblnFailure = False
						mstrErrorMessage = "Corrupted Record - Skipped!"
						moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + vbNewLine + "Database connection is good and all primary keys present." + vbNewLine + "KEYS USED TO LOCATE RECORD" + vbNewLine + strPrimaryKeys.ToString + vbNewLine + "DOCUMENT(INPROCESS)" + vbNewLine + FormatXml(NodeToAddTo), False)
						AddResolvedNames = False
						Exit Function
					End If
				End If
			End If

		Catch ex As Exception
			'This is actually a vital part of the XML being produced, but we will log
			'and let it go for now.
			mblnFailure = True
			' The same catch pattern as the other overloads. The document error is raised with the
			' PrcsUnt message and the False argument used throughout.
			mstrErrorMessage = "Failure resolving PrcsUnt record!"
			moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + vbNewLine + "KEYS USED TO LOCATE RECORD" + vbNewLine + strPrimaryKeys.ToString + vbNewLine + "DOCUMENT(INPROCESS)" + vbNewLine + FormatXml(NodeToAddTo), False)
			If moStatusEngine IsNot Nothing Then
				moStatusEngine.SetDocumentError(mstrErrorMessage, False)
			End If
			AddResolvedNames = False
			Exit Function
		End Try
		' Appended before the parent lookups, so the child order is PrcsUnt_Name, then the area
		' data, then the department data.
		AddNode(NodeToAddTo, "PrcsUnt_Name", PrcsUnt.Name)
		' A tolerated miss on a zero key skips the AreaInf and DeptInf lookups entirely.
		If Not blnFound Then
			Return True
		End If

		'Walking up the primary key tree adding lookups...
		If Not AddResolvedNames(NodeToAddTo, New Interop.quameTo.AreaInf, PrcsUnt.Area, True) Then Return False

		' Reached only when the AreaInf lookup, and through it the DeptInf lookup, succeeded. For
		' example, unit 12 with Area 3 appends PrcsUnt_Name, then AreaInf_Name for area 3, then
		' whatever the DeptInf overload adds.
		Return True

	End Function

	'Added for ticket 1021366
	Private Function AddResolvedNames(ByVal NodeToAddTo As System.Xml.XmlNode, ByVal UnitTyp As Interop.quameTo.UnitTyp, ByVal Utyp As Integer, ByVal Required As Boolean) As Boolean

		Dim blnFound As Boolean = True		'Start by considering the record found
		Dim blnListed As Boolean = False
		Dim blnContinue As Boolean = True
		Dim strPrimaryKeys As New System.Text.StringBuilder()

		Try
			' After this call the passed UnitTyp object holds the key, the flag and, on a hit, the
			' row that Find loaded.
			UnitTyp.Utyp = Utyp
			UnitTyp.UtypFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
			strPrimaryKeys.Append("PrimaryKey [UnitTyp.Utyp] '" + Utyp.ToString + "'" + vbNewLine)
			' Treats 0 as an optional key, so an absent unit type does not fail the document when
			' Required is False.
			If Utyp = 0 Then
				blnListed = True
			End If
			If mintLoggingLevel >= 4 Then
				moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Finding UnitTyp record..." + vbNewLine + "KEYS USED TO LOCATE RECORD" + vbNewLine + strPrimaryKeys.ToString + vbNewLine + "DOCUMENT(INPROCESS)" + vbNewLine + FormatXml(NodeToAddTo), False)
			End If
			' Unlike AreaInf and PrcsUnt, this record type has no parent lookup. One field is all
			' this overload contributes.
			If Not UnitTyp.Find(moDatabase, 0) Then
				blnFound = False					'The find did not find the record
				If blnListed = False Or Required = True Then
					' Checked only for misses that are not tolerated. A tolerated zero-key miss
					' never touches the connection.
					blnContinue = moDatabase.CheckConnection(False)
					If blnContinue = False Then
						mblnFailure = True
						mstrErrorMessage = "Database Connection Lost"
						moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + " - Will keep retrying" + vbNewLine + "KEYS USED TO LOCATE RECORD" + vbNewLine + strPrimaryKeys.ToString + vbNewLine + "DOCUMENT(INPROCESS)" + vbNewLine + FormatXml(NodeToAddTo), False)
						AddResolvedNames = False
						Exit Function
					Else
						' The skip message also says that all primary keys are present, since the
						' single key was known when the find ran.
						mblnFailure = False
						mstrErrorMessage = "Corrupted Record - Skipped!"
						moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + vbNewLine + "Database connection is good and all primary keys present." + vbNewLine + "KEYS USED TO LOCATE RECORD" + vbNewLine + strPrimaryKeys.ToString + vbNewLine + "DOCUMENT(INPROCESS)" + vbNewLine + FormatXml(NodeToAddTo), False)
						AddResolvedNames = False
						Exit Function
					End If
				End If
			End If

		Catch ex As Exception
			'This is actually a vital part of the XML being produced, but we will log
			'and let it go for now.
			mblnFailure = True
			mstrErrorMessage = "Failure resolving UnitTyp record!"
			moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + vbNewLine + "KEYS USED TO LOCATE RECORD" + vbNewLine + strPrimaryKeys.ToString + vbNewLine + "DOCUMENT(INPROCESS)" + vbNewLine + FormatXml(NodeToAddTo), False)
			If moStatusEngine IsNot Nothing Then
				moStatusEngine.SetDocumentError(mstrErrorMessage, False)
			End If
			AddResolvedNames = False
			Exit Function
		End Try
		' Outside the Try, so an error reading Name or adding the node is not caught here.
		AddNode(NodeToAddTo, "UnitTyp_Name", UnitTyp.Name)
		If Not blnFound Then
			Return True
		End If

		' A tolerated miss also reaches this point, so True does not mean a row was loaded.
		Return True

	End Function

	'Added for ticket 1021366
	Private Function AddResolvedNames(ByVal NodeToAddTo As System.Xml.XmlNode, ByVal TestGrp As Interop.quameTo.TestGrp, ByVal Tsgp As Integer, ByVal Required As Boolean) As Boolean

		Dim blnFound As Boolean = True		'Start by considering the record found
		Dim blnListed As Boolean = False
		Dim blnContinue As Boolean = True
		Dim strPrimaryKeys As New System.Text.StringBuilder()

		Try
			TestGrp.Tsgp = Tsgp
			TestGrp.TsgpFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
			' Added before the optional-key test, so even a zero key appears in every log entry.
			strPrimaryKeys.Append("PrimaryKey [TestGrp.Tsgp] '" + Tsgp.ToString + "'" + vbNewLine)
			If Tsgp = 0 Then
				blnListed = True
			End If
			If mintLoggingLevel >= 4 Then
				moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Finding TestGrp record..." + vbNewLine + "KEYS USED TO LOCATE RECORD" + vbNewLine + strPrimaryKeys.ToString + vbNewLine + "DOCUMENT(INPROCESS)" + vbNewLine + FormatXml(NodeToAddTo), False)
			End If
			' A miss on a nonzero TestGrp key is never tolerated, whatever the value of Required.
			If Not TestGrp.Find(moDatabase, 0) Then
				blnFound = False					'The find did not find the record
				If blnListed = False Or Required = True Then
					blnContinue = moDatabase.CheckConnection(False)
					If blnContinue = False Then
						mblnFailure = True
						mstrErrorMessage = "Database Connection Lost"
						moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + " - Will keep retrying" + vbNewLine + "KEYS USED TO LOCATE RECORD" + vbNewLine + strPrimaryKeys.ToString + vbNewLine + "DOCUMENT(INPROCESS)" + vbNewLine + FormatXml(NodeToAddTo), False)
						AddResolvedNames = False
						Exit Function
					Else
						' False is still returned even though mblnFailure is cleared. Callers must
						' check the flag to tell a skip from a failure.
						mblnFailure = False
						mstrErrorMessage = "Corrupted Record - Skipped!"
						moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + vbNewLine + "Database connection is good and all primary keys present." + vbNewLine + "KEYS USED TO LOCATE RECORD" + vbNewLine + strPrimaryKeys.ToString + vbNewLine + "DOCUMENT(INPROCESS)" + vbNewLine + FormatXml(NodeToAddTo), False)
						AddResolvedNames = False
						Exit Function
					End If
				End If
			End If

		Catch ex As Exception
			'This is actually a vital part of the XML being produced, but we will log
			'and let it go for now.
			mblnFailure = True
			' Reached for any exception inside the Try, including one thrown while logging the
			' trace at level 4.
			mstrErrorMessage = "Failure resolving TestGrp record!"
			moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + vbNewLine + "KEYS USED TO LOCATE RECORD" + vbNewLine + strPrimaryKeys.ToString + vbNewLine + "DOCUMENT(INPROCESS)" + vbNewLine + FormatXml(NodeToAddTo), False)
			If moStatusEngine IsNot Nothing Then
				moStatusEngine.SetDocumentError(mstrErrorMessage, False)
			End If
			AddResolvedNames = False
			Exit Function
		End Try
		' The group name comes from the loaded row. After a tolerated miss it is whatever the
		' object held before the find.
		AddNode(NodeToAddTo, "TestGrp_Name", TestGrp.Name)
		If Not blnFound Then
			Return True
		End If

		Return True

	End Function

	'Added for ticket 1021366
	Private Function AddResolvedNames(ByVal NodeToAddTo As System.Xml.XmlNode, ByVal ShftGrp As Interop.quameTo.ShftGrp, ByVal Shgp As Integer, ByVal Required As Boolean) As Boolean

		Dim blnFound As Boolean = True		'Start by considering the record found
		Dim blnListed As Boolean = False
		Dim blnContinue As Boolean = True
		Dim strPrimaryKeys As New System.Text.StringBuilder()

		Try
			ShftGrp.Shgp = Shgp
			ShftGrp.ShgpFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
			strPrimaryKeys.Append("PrimaryKey [ShftGrp.Shgp] '" + Shgp.ToString + "'" + vbNewLine)
			' Example: Shgp = 0 sets the optional flag, but Required True from a caller still
			' forces a miss to be treated as an error.
			If Shgp = 0 Then
				blnListed = True
			End If
			If mintLoggingLevel >= 4 Then
				moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Finding ShftGrp record..." + vbNewLine + "KEYS USED TO LOCATE RECORD" + vbNewLine + strPrimaryKeys.ToString + vbNewLine + "DOCUMENT(INPROCESS)" + vbNewLine + FormatXml(NodeToAddTo), False)
			End If
			If Not ShftGrp.Find(moDatabase, 0) Then
				blnFound = False					'The find did not find the record
				' With Or, both operands are always evaluated. Each is a plain Boolean, so no
				' extra work or side effect results.
				If blnListed = False Or Required = True Then
					blnContinue = moDatabase.CheckConnection(False)
					If blnContinue = False Then
						mblnFailure = True
						mstrErrorMessage = "Database Connection Lost"
						moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + " - Will keep retrying" + vbNewLine + "KEYS USED TO LOCATE RECORD" + vbNewLine + strPrimaryKeys.ToString + vbNewLine + "DOCUMENT(INPROCESS)" + vbNewLine + FormatXml(NodeToAddTo), False)
						AddResolvedNames = False
						Exit Function
					Else
						' The document is reported as skipped rather than lost, while the
						' connection stays usable for later documents.
						mblnFailure = False
						mstrErrorMessage = "Corrupted Record - Skipped!"
						moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + vbNewLine + "Database connection is good and all primary keys present." + vbNewLine + "KEYS USED TO LOCATE RECORD" + vbNewLine + strPrimaryKeys.ToString + vbNewLine + "DOCUMENT(INPROCESS)" + vbNewLine + FormatXml(NodeToAddTo), False)
						AddResolvedNames = False
						Exit Function
					End If
				End If
			End If

		Catch ex As Exception
			'This is actually a vital part of the XML being produced, but we will log
			'and let it go for now.
			mblnFailure = True
			' The exception itself is not included in the log entry. Only the message, the key and
			' the in-process XML are written.
			mstrErrorMessage = "Failure resolving ShftGrp record!"
			moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + vbNewLine + "KEYS USED TO LOCATE RECORD" + vbNewLine + strPrimaryKeys.ToString + vbNewLine + "DOCUMENT(INPROCESS)" + vbNewLine + FormatXml(NodeToAddTo), False)
			If moStatusEngine IsNot Nothing Then
				moStatusEngine.SetDocumentError(mstrErrorMessage, False)
			End If
			AddResolvedNames = False
			Exit Function
		End Try
		' Adds the shift group name under the same parent node that the other overloads use.
		AddNode(NodeToAddTo, "ShftGrp_Name", ShftGrp.Name)
		If Not blnFound Then
			Return True
		End If

		Return True

	End Function

	'Added for ticket 1021366
	Private Function AddResolvedNames(ByVal NodeToAddTo As System.Xml.XmlNode, ByVal ShftDat As Interop.quameTo.ShftDat, ByVal Shft As Integer, ByVal Required As Boolean) As Boolean

		Dim blnFound As Boolean = True		'Start by considering the record found
		Dim blnListed As Boolean = False
		Dim blnContinue As Boolean = True
		Dim strPrimaryKeys As New System.Text.StringBuilder()

		Try
			ShftDat.Shft = Shft
			ShftDat.ShftFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
			strPrimaryKeys.Append("PrimaryKey [ShftDat.Shft] '" + Shft.ToString + "'" + vbNewLine)
			' Zero is the optional shift key, in line with the other overloads.
			If Shft = 0 Then
				blnListed = True
			End If
			If mintLoggingLevel >= 4 Then
				moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Finding ShftDat record..." + vbNewLine + "KEYS USED TO LOCATE RECORD" + vbNewLine + strPrimaryKeys.ToString + vbNewLine + "DOCUMENT(INPROCESS)" + vbNewLine + FormatXml(NodeToAddTo), False)
			End If
			If Not ShftDat.Find(moDatabase, 0) Then
				blnFound = False					'The find did not find the record
				' Example: Shft = 4 with no matching row and a good connection goes to the
				' corrupted-record branch, leaving mblnFailure False and returning False.
				If blnListed = False Or Required = True Then
					blnContinue = moDatabase.CheckConnection(False)
					If blnContinue = False Then
						mblnFailure = True
						mstrErrorMessage = "Database Connection Lost"
						moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + " - Will keep retrying" + vbNewLine + "KEYS USED TO LOCATE RECORD" + vbNewLine + strPrimaryKeys.ToString + vbNewLine + "DOCUMENT(INPROCESS)" + vbNewLine + FormatXml(NodeToAddTo), False)
						AddResolvedNames = False
						Exit Function
					Else
						' Here the message is replaced, not appended, so only the latest outcome
						' stays in mstrErrorMessage.
						mblnFailure = False
						mstrErrorMessage = "Corrupted Record - Skipped!"
						moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + vbNewLine + "Database connection is good and all primary keys present." + vbNewLine + "KEYS USED TO LOCATE RECORD" + vbNewLine + strPrimaryKeys.ToString + vbNewLine + "DOCUMENT(INPROCESS)" + vbNewLine + FormatXml(NodeToAddTo), False)
						AddResolvedNames = False
						Exit Function
					End If
				End If
			End If

		Catch ex As Exception
			'This is actually a vital part of the XML being produced, but we will log
			'and let it go for now.
			mblnFailure = True
			mstrErrorMessage = "Failure resolving ShftDat record!"
			moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + vbNewLine + "KEYS USED TO LOCATE RECORD" + vbNewLine + strPrimaryKeys.ToString + vbNewLine + "DOCUMENT(INPROCESS)" + vbNewLine + FormatXml(NodeToAddTo), False)
			' The status engine receives the same text that was just logged.
			If moStatusEngine IsNot Nothing Then
				moStatusEngine.SetDocumentError(mstrErrorMessage, False)
			End If
			AddResolvedNames = False
			Exit Function
		End Try
		' Like the other leaf overloads, this adds a single element and then stops.
		AddNode(NodeToAddTo, "ShftDat_Name", ShftDat.Name)
		If Not blnFound Then
			Return True
		End If

		' True here means either a resolved shift or a tolerated zero-key miss.
		Return True

	End Function

#End Region

End Class
