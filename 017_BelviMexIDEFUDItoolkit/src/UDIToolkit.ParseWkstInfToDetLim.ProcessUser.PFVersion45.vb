' Fills in-memory database records from XML field nodes, makes sure a user record exists, and
' works out whether the installed product is version 4.5 or later. Each Parse routine is called
' once per field node for one record kind. It creates its record on the first call, so fields
' build up across calls, and it marks every accepted value with the UpdateField flag. Key fields
' take only their first non-zero or non-empty value, and other fields take the last value seen.
' ProcessUser and PFVersion45 report failure through the shared error fields and status code
' instead of throwing, and PFVersion45 caches its answer in two Boolean fields.
Option Explicit On
Option Strict On

Imports System.Globalization
Imports System.Security.AccessControl
Imports System.Xml
Imports BelviMex.Diagnostics
Imports Microsoft.Win32

Imports alvilixDb6 = BelviMex.Interop.quameTo

Partial Public Class UDIToolkit
    Implements IDisposable


    ''' <summary>
    ''' Called once per child node of a workstation element. Wkst, Net and Name act as keys and are
    ''' only written while still zero or empty, so a repeated key node is dropped without a log
    ''' entry. Text, Abbr, Fctr, User and Dsbl are overwritten by every later node, so the last one
    ''' wins. Unknown field names are logged as failures and skipped, and parsing goes on.
    ''' </summary>
    Private Sub ParseWkstInf(FieldName As String, Node As XmlNode)
        If (Me.moiiaWkstInf Is Nothing) Then Me.moiiaWkstInf = New alvilixDb6.WkstInf

        ' Upper-casing the field name makes the match case-insensitive, so "wkst", "Wkst" and
        ' "WKST" all reach the same branch.
        Select Case FieldName.ToUpper
            Case "WKST"
                ' First non-zero value wins: nodes 7 then 9 leave Wkst at 7. A node that parses to
                ' 0 leaves the guard open, so nodes 0 then 7 store 7.
                If (Me.moiiaWkstInf.Wkst <> 0) Then Exit Sub
                Me.moiiaWkstInf.Wkst = Me.GetNumericLong(Node)
                Me.moiiaWkstInf.WkstFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "NET"
                If (Me.moiiaWkstInf.Net <> 0) Then Exit Sub
                Me.moiiaWkstInf.Net = Me.GetNumericLong(Node)
                Me.moiiaWkstInf.NetFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "NAME"
                ' Name is guarded by length rather than by zero, so the first non-empty text is
                ' kept and an empty node does not block a later one.
                If (Me.moiiaWkstInf.Name.Length <> 0) Then Exit Sub
                Me.moiiaWkstInf.Name = Node.InnerText
                Me.moiiaWkstInf.NameFlag = alvilixDb6.SQLFlagConstants.UpdateField

            ' No guard from here on: each repeated node replaces the earlier value and sets its
            ' flag again.
            Case "TEXT"
                Me.moiiaWkstInf.Text = Node.InnerText
                Me.moiiaWkstInf.TextFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "ABBR"
                Me.moiiaWkstInf.Abbr = Node.InnerText
                Me.moiiaWkstInf.AbbrFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "FCTR"
                Me.moiiaWkstInf.Fctr = Me.GetNumericDouble(Node)
                Me.moiiaWkstInf.FctrFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "USER"
                Me.moiiaWkstInf.User = Me.GetNumericLong(Node)
                Me.moiiaWkstInf.UserFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "DSBL"
                Me.moiiaWkstInf.Dsbl = Me.GetNumericLong(Node)
                Me.moiiaWkstInf.DsblFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case Else
                ' Only the unknown node is skipped. The record and any fields already set stay in
                ' place for the next call.
                Me.moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unsupported field in XML document " & Node.OuterXml & " - Node Ignored!", False)

        End Select
    End Sub

    ''' <summary>
    ''' Same pattern as ParseWkstInf for a larger record. The eight identifying fields, Nccl through
    ''' Ltyp, are guarded so their first non-zero value is kept. The text and limit values are
    ''' overwritten by each later node. Limit and factor values are read as doubles, while the flag,
    ''' user and disable fields are read as longs.
    ''' </summary>
    Private Sub ParseNccLim(FieldName As String, Node As XmlNode)
        If (Me.moiiaNccLim Is Nothing) Then Me.moiiaNccLim = New alvilixDb6.NccLim

        Select Case FieldName.ToUpper
            Case "NCCL"
                ' Example: NCCL nodes 12 then 15 leave Nccl at 12 and drop the 15 without any log
                ' entry.
                If (Me.moiiaNccLim.Nccl <> 0) Then Exit Sub
                Me.moiiaNccLim.Nccl = Me.GetNumericLong(Node)
                Me.moiiaNccLim.NcclFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "PART"
                If (Me.moiiaNccLim.Part <> 0) Then Exit Sub
                Me.moiiaNccLim.Part = Me.GetNumericLong(Node)
                Me.moiiaNccLim.PartFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "TEST"
                If (Me.moiiaNccLim.Test <> 0) Then Exit Sub
                Me.moiiaNccLim.Test = Me.GetNumericLong(Node)
                Me.moiiaNccLim.TestFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "PTRV"
                If (Me.moiiaNccLim.Ptrv <> 0) Then Exit Sub
                Me.moiiaNccLim.Ptrv = Me.GetNumericLong(Node)
                Me.moiiaNccLim.PtrvFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "PRCS"
                If (Me.moiiaNccLim.Prcs <> 0) Then Exit Sub
                Me.moiiaNccLim.Prcs = Me.GetNumericLong(Node)
                Me.moiiaNccLim.PrcsFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "JOB"
                If (Me.moiiaNccLim.Job <> 0) Then Exit Sub
                Me.moiiaNccLim.Job = Me.GetNumericLong(Node)
                Me.moiiaNccLim.JobFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "LOT"
                If (Me.moiiaNccLim.Lot <> 0) Then Exit Sub
                Me.moiiaNccLim.Lot = Me.GetNumericLong(Node)
                Me.moiiaNccLim.LotFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "LTYP"
                If (Me.moiiaNccLim.Ltyp <> 0) Then Exit Sub
                Me.moiiaNccLim.Ltyp = Me.GetNumericLong(Node)
                Me.moiiaNccLim.LtypFlag = alvilixDb6.SQLFlagConstants.UpdateField

            ' From here to DSBL, fields have no guard, so the last node seen supplies the value.
            Case "TEXT"
                Me.moiiaNccLim.Text = Node.InnerText
                Me.moiiaNccLim.TextFlag = alvilixDb6.SQLFlagConstants.UpdateField

            ' Every limit field from LSC through FCTR is parsed with GetNumericDouble, so
            ' fractional values such as 2.75 are kept instead of being truncated.
            Case "LSC"
                Me.moiiaNccLim.Lsc = Me.GetNumericDouble(Node)
                Me.moiiaNccLim.LscFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "MAVU"
                Me.moiiaNccLim.Mavu = Me.GetNumericDouble(Node)
                Me.moiiaNccLim.MavuFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "MAVUP"
                Me.moiiaNccLim.Mavup = Me.GetNumericDouble(Node)
                Me.moiiaNccLim.MavupFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "MAVL"
                Me.moiiaNccLim.Mavl = Me.GetNumericDouble(Node)
                Me.moiiaNccLim.MavlFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "MAVLP"
                Me.moiiaNccLim.Mavlp = Me.GetNumericDouble(Node)
                Me.moiiaNccLim.MavlpFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "T2U"
                Me.moiiaNccLim.T2u = Me.GetNumericDouble(Node)
                Me.moiiaNccLim.T2uFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "T2UP"
                Me.moiiaNccLim.T2up = Me.GetNumericDouble(Node)
                Me.moiiaNccLim.T2upFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "T2L"
                Me.moiiaNccLim.T2l = Me.GetNumericDouble(Node)
                Me.moiiaNccLim.T2lFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "T2LP"
                Me.moiiaNccLim.T2lp = Me.GetNumericDouble(Node)
                Me.moiiaNccLim.T2lpFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "T1U"
                Me.moiiaNccLim.T1u = Me.GetNumericDouble(Node)
                Me.moiiaNccLim.T1uFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "T1UP"
                Me.moiiaNccLim.T1up = Me.GetNumericDouble(Node)
                Me.moiiaNccLim.T1upFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "T1L"
                Me.moiiaNccLim.T1l = Me.GetNumericDouble(Node)
                Me.moiiaNccLim.T1lFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "T1LP"
                Me.moiiaNccLim.T1lp = Me.GetNumericDouble(Node)
                Me.moiiaNccLim.T1lpFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "FCTR"
                Me.moiiaNccLim.Fctr = Me.GetNumericDouble(Node)
                Me.moiiaNccLim.FctrFlag = alvilixDb6.SQLFlagConstants.UpdateField

            ' Flag fields are whole numbers and go through GetNumericLong, like the key fields.
            Case "EFLAG"
                Me.moiiaNccLim.Eflag = Me.GetNumericLong(Node)
                Me.moiiaNccLim.EflagFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "AFLAG"
                Me.moiiaNccLim.Aflag = Me.GetNumericLong(Node)
                Me.moiiaNccLim.AflagFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "USER"
                Me.moiiaNccLim.User = Me.GetNumericLong(Node)
                Me.moiiaNccLim.UserFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "DSBL"
                Me.moiiaNccLim.Dsbl = Me.GetNumericLong(Node)
                Me.moiiaNccLim.DsblFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case Else
                Me.moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unsupported field in XML document " & Node.OuterXml & " - Node Ignored!", False)
        End Select
    End Sub

    ''' <summary>
    ''' Builds a state-definition record. State and Name are guarded so the first non-zero or
    ''' non-empty value is kept. Typ, Text, Abbr, Fctr, User and Dsbl take the last value seen.
    ''' </summary>
    Private Sub ParsePrcsStateDef(FieldName As String, Node As XmlNode)
        If (Me.moiiaPrcsStateDef Is Nothing) Then Me.moiiaPrcsStateDef = New alvilixDb6.PrcsStateDef

        Select Case FieldName.ToUpper
            Case "STATE"
                'Can't add the same State more than once.
                If (Me.moiiaPrcsStateDef.State <> 0) Then Exit Sub

                Me.moiiaPrcsStateDef.State = Me.GetNumericLong(Node)
                Me.moiiaPrcsStateDef.StateFlag = alvilixDb6.SQLFlagConstants.UpdateField

            ' Typ has no guard, unlike State, so a second TYP node replaces the first.
            Case "TYP"
                Me.moiiaPrcsStateDef.Typ = Me.GetNumericLong(Node)
                Me.moiiaPrcsStateDef.TypFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "NAME"
                'Can't add the same Name more than once.
                If (Me.moiiaPrcsStateDef.Name.Length <> 0) Then Exit Sub

                Me.moiiaPrcsStateDef.Name = Node.InnerText
                Me.moiiaPrcsStateDef.NameFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "TEXT"
                Me.moiiaPrcsStateDef.Text = Node.InnerText
                Me.moiiaPrcsStateDef.TextFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "ABBR"
                Me.moiiaPrcsStateDef.Abbr = Node.InnerText
                Me.moiiaPrcsStateDef.AbbrFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "FCTR"
                Me.moiiaPrcsStateDef.Fctr = Me.GetNumericDouble(Node)
                Me.moiiaPrcsStateDef.FctrFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "USER"
                Me.moiiaPrcsStateDef.User = Me.GetNumericLong(Node)
                Me.moiiaPrcsStateDef.UserFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "DSBL"
                Me.moiiaPrcsStateDef.Dsbl = Me.GetNumericLong(Node)
                Me.moiiaPrcsStateDef.DsblFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case Else
                Me.moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unsupported field in XML document " & Node.OuterXml & " - Node Ignored!", False)

        End Select
    End Sub

    ''' <summary>
    ''' Builds a state-log record. Id, Prcs, State and Part are guarded by a zero check, and Time is
    ''' guarded by a default-date check, so each keeps its first real value. Fntm, Wkst, User and
    ''' Dsbl are overwritten by later nodes.
    ''' </summary>
    Private Sub ParsePrcsStateLog(FieldName As String, Node As XmlNode)
        If (Me.moiiaPrcsStateLog Is Nothing) Then Me.moiiaPrcsStateLog = New alvilixDb6.PrcsStateLog

        Select Case FieldName.ToUpper
            Case "ID"
                If (Me.moiiaPrcsStateLog.Id <> 0) Then Exit Sub
                Me.moiiaPrcsStateLog.Id = Me.GetNumericLong(Node)
                Me.moiiaPrcsStateLog.IdFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "PRCS"
                If (Me.moiiaPrcsStateLog.Prcs <> 0) Then Exit Sub
                Me.moiiaPrcsStateLog.Prcs = Me.GetNumericLong(Node)
                Me.moiiaPrcsStateLog.PrcsFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "STATE"
                'Can't add the same State more than once for the same Id.
                If (Me.moiiaPrcsStateLog.State <> 0) Then Exit Sub
                Me.moiiaPrcsStateLog.State = Me.GetNumericLong(Node)
                Me.moiiaPrcsStateLog.StateFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "PART"
                If (Me.moiiaPrcsStateLog.Part <> 0) Then Exit Sub
                Me.moiiaPrcsStateLog.Part = Me.GetNumericLong(Node)
                Me.moiiaPrcsStateLog.PartFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "TIME"
                ' Time has no zero value, so IsDefaultDate stands in for the emptiness test. Once
                ' one TIME node has set a non-default date, later TIME nodes are ignored.
                If Not (Me.IsDefaultDate(Me.moiiaPrcsStateLog.Time)) Then Exit Sub
                Me.moiiaPrcsStateLog.Time = Me.GetDate(Node)
                Me.moiiaPrcsStateLog.TimeFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "FNTM"
                ' Fntm has no guard, so the last FNTM node decides the stored date.
                Me.moiiaPrcsStateLog.Fntm = Me.GetDate(Node)
                Me.moiiaPrcsStateLog.FntmFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "WKST"
                Me.moiiaPrcsStateLog.Wkst = Me.GetNumericLong(Node)
                Me.moiiaPrcsStateLog.WkstFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "USER"
                Me.moiiaPrcsStateLog.User = Me.GetNumericLong(Node)
                Me.moiiaPrcsStateLog.UserFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "DSBL"
                Me.moiiaPrcsStateLog.Dsbl = Me.GetNumericLong(Node)
                Me.moiiaPrcsStateLog.DsblFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case Else
                Me.moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unsupported field in XML document " & Node.OuterXml & " - Node Ignored!", False)

        End Select
    End Sub

    ''' <summary>
    ''' Builds a limit record keyed by Id, Part and Test, which keep their first non-zero value. The
    ''' lower and upper limits Ldl and Udl are doubles and are replaced by each later node, as are
    ''' the flag, user and disable fields.
    ''' </summary>
    Private Sub ParseDetLim(FieldName As String, Node As XmlNode)
        If (Me.moiiaDetLim Is Nothing) Then Me.moiiaDetLim = New alvilixDb6.DetLim

        Select Case FieldName.ToUpper
            Case "ID"
                If (Me.moiiaDetLim.Id <> 0) Then Exit Sub
                Me.moiiaDetLim.Id = Me.GetNumericLong(Node)
                Me.moiiaDetLim.IdFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "PART"
                If (Me.moiiaDetLim.Part <> 0) Then Exit Sub
                Me.moiiaDetLim.Part = Me.GetNumericLong(Node)
                Me.moiiaDetLim.PartFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "TEST"
                If (Me.moiiaDetLim.Test <> 0) Then Exit Sub
                Me.moiiaDetLim.Test = Me.GetNumericLong(Node)
                Me.moiiaDetLim.TestFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "LDL"
                ' Ldl and Udl are parsed independently; nothing here checks that Ldl is at or
                ' below Udl.
                Me.moiiaDetLim.Ldl = Me.GetNumericDouble(Node)
                Me.moiiaDetLim.LdlFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "UDL"
                Me.moiiaDetLim.Udl = Me.GetNumericDouble(Node)
                Me.moiiaDetLim.UdlFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "EFLAG"
                Me.moiiaDetLim.Eflag = Me.GetNumericLong(Node)
                Me.moiiaDetLim.EflagFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "AFLAG"
                Me.moiiaDetLim.Aflag = Me.GetNumericLong(Node)
                Me.moiiaDetLim.AflagFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "USER"
                Me.moiiaDetLim.User = Me.GetNumericLong(Node)
                Me.moiiaDetLim.UserFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case "DSBL"
                Me.moiiaDetLim.Dsbl = Me.GetNumericLong(Node)
                Me.moiiaDetLim.DsblFlag = alvilixDb6.SQLFlagConstants.UpdateField

            Case Else
                Me.moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unsupported field in XML document " & Node.OuterXml & " - Node Ignored!", False)

        End Select
    End Sub

    ''' <summary>
    ''' Replaces the current user record with a fresh one whose Epid is the WhereEqual criterion,
    ''' then looks it up. If the user is missing, it inserts the user with Name equal to the Epid.
    ''' It returns True when the user already exists or was added, and also at once for an empty
    ''' name, with no database access. On failure it sets the error, retry and reason fields, clears
    ''' the user record and returns False.
    ''' </summary>
    Private Function ProcessUser(UserName As String) As Boolean
        Me.moiiaUser = New alvilixDb6.EmplInf
        Me.moiiaUser.Epid = UserName
        Me.moiiaUser.EpidFlag = alvilixDb6.SQLFlagConstants.WhereEqual
        ' An empty name counts as success, but the record built above is left in moiiaUser without
        ' being looked up.
        If (UserName.Length = 0) Then Return True

        Try
            ' The status code is set before each database step. If Find or Add throws, the Catch
            ' block leaves it at the value for the step that failed: scRecordNotFound for Find and
            ' scInsertFailure for Add.
            Me.meStatusCode = StatusCodes.scRecordNotFound
            ' The second argument, 0, is passed through to Find unchanged; Find returning True
            ' means a matching Epid row was loaded.
            If (Me.moiiaUser.Find(Me.moDatabase, 0)) Then
                'User exists so return success.
                Me.meStatusCode = StatusCodes.scNone
                Return True
            Else
                'User not found so add new temporary UserName
                Me.moiiaUser.Crtm = Now.ToUniversalTime
                Me.moiiaUser.CrtmFlag = alvilixDb6.SQLFlagConstants.UpdateField
                ' DateSerial gives midnight with no time zone kind, and ToUniversalTime treats it
                ' as local. At UTC+2, for example, the stored value is 1969-12-31 22:00 UTC.
                Me.moiiaUser.Edtm = DateSerial(1970, 1, 1).ToUniversalTime
                Me.moiiaUser.EdtmFlag = alvilixDb6.SQLFlagConstants.UpdateField
                Me.moiiaUser.Name = UserName
                Me.moiiaUser.NameFlag = alvilixDb6.SQLFlagConstants.UpdateField
                Me.meStatusCode = StatusCodes.scInsertFailure
                ' The NoAutomaticDate option is passed through to Add, so Add receives the record
                ' with the creation and edit dates set above.
                If Not Me.moiiaUser.Add(Me.moDatabase, alvilixDb6.DatabaseAddConstants.NoAutomaticDate) Then
                    ' Setting mblnRetryDocument as well as mblnError marks the whole document for
                    ' another attempt, since the user row it needs could not be created.
                    Me.mblnError = True
                    Me.mblnRetryDocument = True
                    Me.mstrErrorReason = "Unable to add temporary Epid '" & UserName & "'"
                    Me.meStatusCode = StatusCodes.scInsertFailure
                    ' The record is cleared so that no later step uses a user that was never
                    ' stored.
                    Me.moiiaUser = Nothing
                    Return False
                End If
            End If

            ' Reached only after a successful insert; the found-user path has already returned.
            Me.meStatusCode = StatusCodes.scNone
            Return True

        Catch oExcept As Exception
            ' Any exception from Find or Add is treated like a failed insert, and its message is
            ' added to the reason text.
            Me.mblnError = True
            Me.mblnRetryDocument = True
            Me.mstrErrorReason = "Unable to Find or Add User Epid '" & UserName & "'" & vbCrLf & oExcept.Message
            Me.moiiaUser = Nothing
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Reads the product build number from the local-machine registry and decides whether it is 4.5
    ''' or later. Every path sets mblnVersionCalculated, so later calls return the cached answer
    ''' without touching the registry. A missing key, a short build string and any parse failure all
    ''' count as 4.5 or later. Only an exception while opening the key, or a parsed version below
    ''' 4.5, gives False.
    ''' </summary>
    Private Function PFVersion45() As Boolean
        If (Me.mblnVersionCalculated) Then Return Me.mblnPF45OrHigher

        Dim oLocalMachine As RegistryKey
        Dim oProductKey As RegistryKey = Nothing
        Dim strBuildNumber As String
        Dim astrVersionParts As String()

        Try
            oLocalMachine = Registry.LocalMachine
            ' The subkey is opened read-only, asking only for the right to query values. A missing
            ' key returns Nothing rather than throwing.
            oProductKey = oLocalMachine.OpenSubKey("Software\BelviMex International\BelviMex ProFicient", RegistryKeyPermissionCheck.ReadSubTree, RegistryRights.QueryValues)
            If (oProductKey Is Nothing) Then
                Me.mblnPF45OrHigher = True
                Me.mblnVersionCalculated = True
                Return Me.mblnPF45OrHigher
            End If

        Catch oExcept As Exception
            ' An error while opening the key, such as a denied access right, gives False. A key
            ' that simply does not exist gives True.
            Me.mblnVersionCalculated = True
            Me.mblnPF45OrHigher = False
            Return Me.mblnPF45OrHigher

        End Try

        Try
            strBuildNumber = CStr(oProductKey.GetValue("Build_Number"))
            ' Example: "4.4.120" splits into "4", "4" and "120". If the value is missing, the
            ' split gives a single empty element, which the next check treats as too short.
            astrVersionParts = Split(strBuildNumber, ".")
            ' UBound below 2 means fewer than three parts, so "4.5" or an empty value is assumed
            ' to be 4.5 or later.
            If (UBound(astrVersionParts) < 2) Then
                Me.mblnVersionCalculated = True
                Me.mblnPF45OrHigher = True
                Return Me.mblnPF45OrHigher
            End If

            ' Invariant culture makes the parse independent of the machine's regional settings. A
            ' non-numeric part throws and ends in the Catch block, which assumes True.
            If (Convert.ToDouble(astrVersionParts(0), CultureInfo.InvariantCulture) < 4) Then
                Me.mblnVersionCalculated = True
                Me.mblnPF45OrHigher = False
                Return Me.mblnPF45OrHigher
            End If

            ' Because And does not short-circuit, the minor part is parsed even when the major
            ' part is not 4. A non-numeric minor part therefore goes to the Catch block. Example:
            ' "4.4.120" gives 4 and 4, so the result is False, while "4.5.0" and "5.0.1" fall
            ' through to True.
            If (Convert.ToDouble(astrVersionParts(0), CultureInfo.InvariantCulture) = 4 And Convert.ToDouble(astrVersionParts(1), CultureInfo.InvariantCulture) < 5) Then
                Me.mblnVersionCalculated = True
                Me.mblnPF45OrHigher = False
                Return Me.mblnPF45OrHigher
            End If

            Me.mblnVersionCalculated = True
            Me.mblnPF45OrHigher = True

        Catch oExcept As Exception
            If (Me.moEventLogger IsNot Nothing) Then
                ' The logger is checked for Nothing first, because this can run before the logger
                ' has been created.
                Me.moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Unable to retrieve PF database version from Registry.  Version 4.5 or higher is assumed!", False)
            End If
            Me.mblnVersionCalculated = True
            Me.mblnPF45OrHigher = True

        Finally
            ' Finally runs on every exit from this Try, including the early returns. oProductKey
            ' cannot be Nothing here, because the first Try already returned in that case.
            oProductKey.Close()

        End Try

        Return Me.mblnPF45OrHigher
    End Function

End Class
