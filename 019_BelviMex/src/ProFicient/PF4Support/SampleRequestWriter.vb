' Turns a SampleRequest.Request into database records: a subgroup header (SgrpInf) plus one
' workstation assignment (WkstXtr) for each target workstation. Save runs a fixed pipeline of
' validate, build subgroup, build assignments, write subgroup, then write assignments, and stops
' at the first step that returns False. The steps share the instance fields moSgrpInf, moWkstXtr
' and the error state. The assignment rows need the subgroup number, so they can only be finalized
' after the subgroup insert. If the assignment write fails, the subgroup is deleted again.
Imports BelviMex.IDEF.Toolkit
Imports System.Runtime.InteropServices
Imports BelviMex.ProFicient.PF4Support

Namespace ProFicient.PF4Support
Public Class SampleRequestWriter
#Region "  Error Declarations  "
	''' <summary>
	''' Every failing step sets one of these codes before returning False, so ErrorCode tells the
	''' caller which step stopped Save.
	''' </summary>
	Public enum SampleRequestWriterErrorCodes
		SGEC_None							' No Error
		SGEC_NoDatabase						' Database is not set
		SGEC_NoConnection					' Database is not connected
		SGEC_LostConnection					' Lost our connection
		SGEC_NoPart							' User has not specified a Part
		SGEC_MissingPart					' Part specified does not exist
		SGEC_NoProcess						' User has not specified a Process
		SGEC_MissingProcess					' Process specified does not exist
		SGEC_NoRequirement					' User did not specify a Sample Requirement
		SGEC_MissingRequirement				' Sample Requirement does not exist
		SGEC_NoDomain						' User did not specify a Domain
		SGEC_NoAccountDomain				' User did not specify an Account Domain
		SGEC_MissingDomain					' The specified Netinf does not exist
		SGEC_NoWorkstation					' The Worstation array is empty
		SGEC_MissingWorkstation				' The specified Wkstinf does not exist
		SGEC_SaveSgrpInfError				' An unknown Error Encountered while saving SgrpINf
		SGEC_SaveWkstXtrError				' An unknown Error Encountered while saving WkstXTR
	End Enum
	''' <summary>
	''' Reset to SGEC_None at the start of each Save and kept after it returns, so the caller reads
	''' it after a False result.
	''' </summary>
	Private menumErrorCode As SampleRequestWriterErrorCodes
	''' <summary>
	''' Holds the name that could not be found, after it was trimmed and cut to 31 characters, for
	''' use in the "does not exist" messages.
	''' </summary>
	Private mstrErrorDetails As String = ""

	Public ReadOnly Property ErrorCode() As SampleRequestWriterErrorCodes
		Get
			Return menumErrorCode
		End Get
	End Property

	''' <summary>
	''' Builds the message on each read from the current code; the lookup-failure cases append
	''' mstrErrorDetails.
	''' </summary>
	Public ReadOnly Property ErrorDescription() As String
		Get
			Select Case menumErrorCode
				Case SampleRequestWriterErrorCodes.SGEC_None
					Return "No Error Encountered"
				Case SampleRequestWriterErrorCodes.SGEC_NoDatabase
					Return "Invalid Database Object"
				Case SampleRequestWriterErrorCodes.SGEC_NoConnection
					Return "No Database Connection"
				Case SampleRequestWriterErrorCodes.SGEC_LostConnection
					Return "Lost Database Connection"
				Case SampleRequestWriterErrorCodes.SGEC_NoPart
					Return "No Part specified"
				Case SampleRequestWriterErrorCodes.SGEC_MissingPart
					Return "Part does not exist (" & mstrErrorDetails & ")"""
				Case SampleRequestWriterErrorCodes.SGEC_NoProcess
					Return "No Process specified"
				Case SampleRequestWriterErrorCodes.SGEC_MissingProcess
					Return "Process does not exist (" & mstrErrorDetails & ")"""
				Case SampleRequestWriterErrorCodes.SGEC_NoRequirement
					Return "No Sample Requirement specified"
				Case SampleRequestWriterErrorCodes.SGEC_MissingRequirement
					Return "Sample Requirement does not exist (" & mstrErrorDetails & ")"""
				Case SampleRequestWriterErrorCodes.SGEC_NoDomain
					Return "No Domain Name specified"
				Case SampleRequestWriterErrorCodes.SGEC_MissingDomain
					Return "Domain Name does not exist (" & mstrErrorDetails & ")"""
				Case SampleRequestWriterErrorCodes.SGEC_NoWorkstation
					Return "No Workstation specified"
				Case SampleRequestWriterErrorCodes.SGEC_MissingWorkstation
					Return "Workstation does not exist (" & mstrErrorDetails & ")"
				Case SampleRequestWriterErrorCodes.SGEC_SaveSgrpInfError
					Return "Error Saving Subgroup (SGRP_INF)"
				Case SampleRequestWriterErrorCodes.SGEC_SaveWkstXtrError
					Return "Error Saving Workstation Assignments (WKST_XTR)"
				Case Else
					' Codes with no case of their own end up here, and the message shows the
					' code's numeric value.
					Return "Unknown Error (" & menumErrorCode & ")"
			End Select
		End Get
	End Property
#End Region

#Region "  Declarations  "
	Private moDatabase As BelviMex.Interop.quameTo.Database

	''' <summary>
	''' Recreated by InitializeObjects on every Save, so nothing carries over between requests;
	''' moWkstXtr acts as a buffer of assignment rows that is written in one AddBuffer call.
	''' </summary>
	Private moSgrpInf As BelviMex.Interop.quameTo.SgrpInf
	Private moWkstXtr As BelviMex.Interop.quameTo.WkstXtr
#End Region

#Region "  Public Functions  "
	''' <summary>
	''' After a successful Save this holds the inserted record, including the Sgrp number read back
	''' by SaveWkstXtr.
	''' </summary>
	Public ReadOnly Property SgrpInf
		Get
			Return moSgrpInf
		End Get
	End Property
	''' <summary>
	''' Untyped property; any value is stored as given, and ValidateDatabase checks it only when
	''' Save runs.
	''' </summary>
	Public Overloads Property Database()
		Get
			Return moDatabase
		End Get
		Set(ByVal Value)
			moDatabase = Value
		End Set
	End Property

	''' <summary>
	''' Returns False as soon as any step fails, with ErrorCode set. A failure during building
	''' writes nothing. A failure in SaveWkstXtr happens after the subgroup insert and is undone by
	''' DeleteSgrpInf.
	''' </summary>
	Public Function Save(ByVal SampleRequest As SampleRequest.Request) As Boolean
		'Initialize our objects
		InitializeObjects()
		'Initialize our error objects
		menumErrorCode = SampleRequestWriterErrorCodes.SGEC_None
		mstrErrorDetails = ""
		'Verify that the specified Database is valid
		If Not ValidateDatabase() Then Return False
		'Build the SgrpInf Object
		If Not BuildSgrpInf(SampleRequest) Then Return False
		'Build the WkstXTR Object
		If Not BuildWkstXtr(SampleRequest) Then Return False
		'Save the SgrpInf record
		If Not SaveSgrpInf() Then Return False
		'Save the WkstXTR
		If Not SaveWkstXtr() Then Return False

		Return True
	End Function
#End Region

#Region "  Private Functions  "
	''' <summary>
	''' Fresh, cleared objects keep flags and rows from an earlier Save out of the new request.
	''' </summary>
	Private Sub InitializeObjects()
		moSgrpInf = New BelviMex.Interop.quameTo.SgrpInf
		moSgrpInf.Clear()
		moWkstXtr = New BelviMex.Interop.quameTo.WkstXtr
		moWkstXtr.Clear()
	End Sub

	''' <summary>
	''' Checks run in order of increasing cost: a Nothing object, then the IsConnected flag, then a
	''' CheckConnection(False) round trip.
	''' </summary>
	Private Function ValidateDatabase() As Boolean
		If moDatabase Is Nothing Then
			menumErrorCode = SampleRequestWriterErrorCodes.SGEC_NoDatabase
			Return False
		ElseIf Not moDatabase.IsConnected Then
			menumErrorCode = SampleRequestWriterErrorCodes.SGEC_NoConnection
			Return False
		ElseIf Not moDatabase.CheckConnection(False) Then
			menumErrorCode = SampleRequestWriterErrorCodes.SGEC_LostConnection
			Return False
		End If
		Return True
	End Function

	''' <summary>
	''' Must run before BuildWkstXtr, because ResolveWkstPrcsMap filters on moSgrpInf.Prcs. A zero
	''' Part or Prcs key counts as failure, and the resolver has already set the error code for that
	''' case.
	''' </summary>
	Private Function BuildSgrpInf(ByVal SampleRequest As SampleRequest.Request) As Boolean
		moSgrpInf.Part = ResolvePartDat(SampleRequest.Part).Part
		If moSgrpInf.Part = 0 Then Return False
		moSgrpInf.Prcs = ResolvePrcsDat(SampleRequest.Process).Prcs
		If moSgrpInf.Prcs = 0 Then Return False
		moSgrpInf.Flag = 2
		moSgrpInf.Sgtm = Now()
		' Sgtm uses local time, but the creation and edit times default to UTC.
		moSgrpInf.Crtm = Now().ToUniversalTime()
		moSgrpInf.CrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
		moSgrpInf.Edtm = Now().ToUniversalTime()
		moSgrpInf.EdtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField

		' The request's own times replace the defaults only when they are later than 1970. An
		' unassigned Date (1/1/0001) therefore keeps the current UTC time.
		If SampleRequest.Crtm > #1/1/1970# Then moSgrpInf.Crtm = SampleRequest.Crtm
		If SampleRequest.Edtm > #1/1/1970# Then moSgrpInf.Edtm = SampleRequest.Edtm

		' Looks up or adds the employee only if a user name was given. UserFlag is raised only for
		' a positive key, so a zero result leaves the user field out of the insert without failing
		' Save.
		If SampleRequest.User.Length > 0 Then
			moSgrpInf.User = DatabaseSupport.FindAddEmplBuffer(moDatabase, SampleRequest.User, Nothing)
			If moSgrpInf.User > 0 Then moSgrpInf.UserFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
		End If
		Return True
	End Function

	''' <summary>
	''' Writes assignment rows to the workstations listed in the request. If the list is empty, it
	''' writes them to every workstation mapped to the subgroup's process instead.
	''' </summary>
	Private Function BuildWkstXtr(ByVal SampleRequest As SampleRequest.Request) As Boolean
		Dim iSampleReq As Integer = ResolveSmplReq(SampleRequest.Requirement).Sreq
		If iSampleReq = 0 Then Return False
		' Seconds since 1/1/1970, counted from local Now. For example, 1/2/1970 00:00:10 gives
		' 86410. Every row from this request shares this one value.
		Dim iTime As Integer = DateDiff(Microsoft.VisualBasic.DateInterval.Second, #1/1/1970#, Now())

		If SampleRequest.Workstations.Count > 0 Then
			Dim moLastNetInf As BelviMex.Interop.quameTo.NetInf = Nothing
			Dim moWkstInf As BelviMex.Interop.quameTo.WkstInf

			For Each oWkst As BelviMex.IDEF.Toolkit.SampleRequest.Workstation In SampleRequest.Workstations
				Dim strDomain As String = oWkst.DomainName

				Try
					' A workstation with no domain uses the account domain of the current process.
					' The Try turns any exception from reading it into SGEC_NoAccountDomain.
					If strDomain = "" Then
						strDomain = System.Environment.UserDomainName
					End If
				Catch ex As Exception
					menumErrorCode = SampleRequestWriterErrorCodes.SGEC_NoAccountDomain

					Return False
				End Try

				' Caches the last resolved domain, so consecutive workstations in the same domain
				' cost one lookup. The compare ignores case, so "PLANT" followed by "plant" reuses
				' the cached record.
				If moLastNetInf Is Nothing OrElse String.Compare(moLastNetInf.Name, strDomain, True) <> 0 Then
					moLastNetInf = ResolveNetInf(strDomain)
					If moLastNetInf.Net = 0 Then Return False
				End If

				' Workstation names are looked up inside the resolved domain's Net, so the same
				' name in two domains gives two different records.
				moWkstInf = ResolveWkstInf(oWkst.StationName, moLastNetInf.Net)
				If moWkstInf.Wkst = 0 Then Return False

				AddWkstXtr(moWkstInf.Wkst, iSampleReq, iTime)
			Next
		Else
			' The map is searched by the Prcs already stored in moSgrpInf. Without a first record,
			' no rows are added and Save still succeeds.
			Dim moWkstPrcsMap As BelviMex.Interop.quameTo.WkstPrcsMap = ResolveWkstPrcsMap()

			If moWkstPrcsMap.FirstRec Then
				Do
					AddWkstXtr(moWkstPrcsMap.Wkst, iSampleReq, iTime)
				Loop While moWkstPrcsMap.NextRec
			End If
		End If

		Return True
	End Function

	''' <summary>
	''' Var2 starts at 0 as a placeholder. SaveWkstXtr fills it with the subgroup number once the
	''' insert has produced one.
	''' </summary>
	Private Sub AddWkstXtr(ByVal Wkst As Integer, ByVal SReq As Integer, ByVal UnixTime As Integer)

		Dim oWkstXtr = New BelviMex.Interop.quameTo.WkstXtr
		oWkstXtr.Wkst = Wkst
		oWkstXtr.Typ = 2001
		oWkstXtr.Var1 = SReq
		oWkstXtr.Var2 = 0
		oWkstXtr.Var3 = UnixTime
		oWkstXtr.Var4 = 0
		oWkstXtr.Str1 = ""
		oWkstXtr.Str2 = ""

		' Appends to the shared buffer. Nothing reaches the database until SaveWkstXtr.
		moWkstXtr.AddRec(oWkstXtr)
	End Sub

	Private Function SaveSgrpInf() As Boolean
		' NoAutomaticDate is passed so the insert does not set its own dates in place of Crtm and
		' Edtm set in BuildSgrpInf.
		If Not moSgrpInf.Add(moDatabase, BelviMex.Interop.quameTo.DatabaseAddConstants.NoAutomaticDate) Then
			menumErrorCode = SampleRequestWriterErrorCodes.SGEC_SaveSgrpInfError
			Return False
		End If
		Return True
	End Function

	''' <summary>
	''' Requires SaveSgrpInf to have succeeded first, since every buffered row is stamped with
	''' moSgrpInf.Sgrp. With an empty buffer, nothing is written and True is returned.
	''' </summary>
	Private Function SaveWkstXtr() As Boolean
		If moWkstXtr.FirstRec Then
			Do
				' Go assign the SGRP number that we just got from the above ADD
				moWkstXtr.Var2 = moSgrpInf.Sgrp
				moWkstXtr.UpdateRec(moWkstXtr)
			Loop While moWkstXtr.NextRec

			' All rows go out in a single AddBuffer call, so a failure leaves only the subgroup to
			' clean up.
			If Not moWkstXtr.AddBuffer(moDatabase, 0) Then
				menumErrorCode = SampleRequestWriterErrorCodes.SGEC_SaveWkstXtrError
				'
				' Erase the record if the WkstXTR failed
				'
				DeleteSgrpInf()
				Return False
			End If
		End If
		Return True
	End Function

	''' <summary>
	''' Clears every SQL flag and then marks only Sgrp as WhereEqual, so the delete matches just the
	''' record inserted by this Save.
	''' </summary>
	Private Sub DeleteSgrpInf()
		moSgrpInf.InitializeFlags(BelviMex.Interop.quameTo.SQLFlagConstants.NoSQLFlags)
		moSgrpInf.SgrpFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
		moSgrpInf.Delete(moDatabase)
	End Sub

	''' <summary>
	''' The five resolvers below share one pattern: trim the name, report empty as a "No…" code, cut
	''' it to 31 characters, then look it up by exact name. The record is returned even when the
	''' lookup fails, and callers test its key for zero.
	''' </summary>
	Private Function ResolvePartDat(ByVal Name As String) As BelviMex.Interop.quameTo.PartDat
		Dim oReturn As New BelviMex.Interop.quameTo.PartDat

		Name = Trim(Name)

		If Len(Name) = 0 Then
			menumErrorCode = SampleRequestWriterErrorCodes.SGEC_NoPart

		Else
			' For example, a 40-character name is cut to its first 31 characters, and that
			' shortened name is what gets looked up and reported.
			If Len(Name) > 31 Then Name = Mid(Name, 1, 31)
			oReturn.Name = Name
			oReturn.NameFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
			If Not oReturn.Find(moDatabase, 0) Then
				menumErrorCode = SampleRequestWriterErrorCodes.SGEC_MissingPart
				mstrErrorDetails = Name
			End If
		End If

		Return oReturn
	End Function

	Private Function ResolvePrcsDat(ByVal Name As String) As BelviMex.Interop.quameTo.PrcsDat
		Dim oReturn As New BelviMex.Interop.quameTo.PrcsDat

		Name = Trim(Name)

		If Len(Name) = 0 Then
			menumErrorCode = SampleRequestWriterErrorCodes.SGEC_NoProcess

		Else
			If Len(Name) > 31 Then Name = Mid(Name, 1, 31)
			oReturn.Name = Name
			oReturn.NameFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
			If Not oReturn.Find(moDatabase, 0) Then
				menumErrorCode = SampleRequestWriterErrorCodes.SGEC_MissingProcess
				mstrErrorDetails = Name
			End If
		End If

		Return oReturn
	End Function

	Private Function ResolveSmplReq(ByVal Name As String) As BelviMex.Interop.quameTo.SmplReq
		Dim oReturn As New BelviMex.Interop.quameTo.SmplReq

		Name = Trim(Name)

		If Len(Name) = 0 Then
			menumErrorCode = SampleRequestWriterErrorCodes.SGEC_NoRequirement

		Else
			If Len(Name) > 31 Then Name = Mid(Name, 1, 31)
			oReturn.Name = Name
			oReturn.NameFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
			If Not oReturn.Find(moDatabase, 0) Then
				menumErrorCode = SampleRequestWriterErrorCodes.SGEC_MissingRequirement
				mstrErrorDetails = Name
			End If
		End If

		Return oReturn
	End Function

	Private Function ResolveNetInf(ByVal Name As String) As BelviMex.Interop.quameTo.NetInf
		Dim oReturn As New BelviMex.Interop.quameTo.NetInf

		Name = Trim(Name)

		If Len(Name) = 0 Then
			menumErrorCode = SampleRequestWriterErrorCodes.SGEC_NoDomain

		Else
			If Len(Name) > 31 Then Name = Mid(Name, 1, 31)
			oReturn.Name = Name
			oReturn.NameFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
			If Not oReturn.Find(moDatabase, 0) Then
				menumErrorCode = SampleRequestWriterErrorCodes.SGEC_MissingDomain
				mstrErrorDetails = Name
			End If
		End If

		Return oReturn
	End Function

	''' <summary>
	''' Matches on both Name and Net, so a station is found only within the given domain.
	''' </summary>
	Private Function ResolveWkstInf(ByVal Name As String, ByVal Net As Integer) As BelviMex.Interop.quameTo.WkstInf
		Dim oReturn As New BelviMex.Interop.quameTo.WkstInf

		Name = Trim(Name)

		If Len(Name) = 0 Then
			menumErrorCode = SampleRequestWriterErrorCodes.SGEC_NoWorkstation

		Else
			If Len(Name) > 31 Then Name = Mid(Name, 1, 31)
			oReturn.Name = Name
			oReturn.NameFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
			oReturn.Net = Net
			oReturn.NetFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual

			If Not oReturn.Find(moDatabase, 0) Then
				menumErrorCode = SampleRequestWriterErrorCodes.SGEC_MissingWorkstation
				mstrErrorDetails = Name
			End If

		End If

		Return oReturn
	End Function

	''' <summary>
	''' Gets every workstation mapped to the subgroup's process, with the buffer size set in Buffer.
	''' The Find result is not checked, and the caller relies on FirstRec to find out whether any
	''' rows came back.
	''' </summary>
	Private Function ResolveWkstPrcsMap() As BelviMex.Interop.quameTo.WkstPrcsMap
		Dim oReturn As New BelviMex.Interop.quameTo.WkstPrcsMap

		oReturn.Buffer = &H3E8
		oReturn.Prcs = moSgrpInf.Prcs
		oReturn.PrcsFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
		oReturn.Find(moDatabase, 0)

		Return oReturn
	End Function
#End Region
End Class
End Namespace
