' Releases the COM-backed record objects that hold imported field values, and parses single XML
' field nodes into company, division, site, department and employee records. Each Parse method
' creates its moiia record on first use, matches the field name without regard to case, copies the
' node's value and sets the matching Flag property to UpdateField, so only fields that appeared in
' the XML are flagged. DisposeDatabaseObjects releases every moiia record through the interop
' marshaller and sets it to Nothing, so the next Parse call for that record builds a new object.
' ShutDown disables the toolkit and then runs the full dispose, which also drops the moUDI
' references and, when its component name matches, the event logger.
Imports System
Imports System.Math
Imports System.Xml

Imports VB = Microsoft.VisualBasic

Imports BelviMex
Imports BelviMex.Data
Imports BelviMex.Data.SQL
Imports BelviMex.ProcessAnalyst
Imports BelviMex.ProcessAnalyst.Prompt
Imports BelviMex.Json
Imports BelviMex.Diagnostics
Imports BelviMex.DataAccess
Imports BelviMex.Plugins
Imports BelviMex.IDEF.UDIToolkit.Import

Imports Ctls = BelviMex.Controls
Imports Frms = BelviMex.Forms

Imports alvilixDB = BelviMex.Interop.quameTo
Imports alvilixOption = BelviMex.Interop.alvilixOption6
Imports EventLogger = BelviMex.Diagnostics.EventLogger


#If Not UDitoolkit_local_interop Then
Partial Public Class UDIToolkit
    Implements IDisposable


#Region " Data Object Constructors "

    ''' <summary>
    ''' Full teardown of the toolkit. It disables the instance first and then releases every held
    ''' record, so nothing that checks Enabled should start new work on the objects being freed.
    ''' </summary>
    Private Sub ShutDown()
        ' Enabled is cleared before the release so the toolkit is already marked off while the COM
        ' records are being let go.
        Enabled = False
        ' The parameterless overload passes False, so this is the complete dispose: COM records,
        ' moUDI references and, if this component created it, the event logger.
        DisposeDatabaseObjects()
    End Sub

    ''' <summary>
    ''' Convenience overload that always performs the full dispose, never the locals-only one.
    ''' </summary>
    Private Sub DisposeDatabaseObjects()
        DisposeDatabaseObjects(False)
    End Sub

    ''' <summary>
    ''' With LocalsOnly True, only the moiia COM records are released and the method returns from
    ''' inside the Try, so the moUDI references and the event logger are kept. With False, it goes
    ''' on to clear the moUDI fields and then checks the logger after the Try. Every release is
    ''' guarded by a Nothing check, so calling it twice, or before any record was created, does
    ''' nothing for the fields that are already empty.
    ''' </summary>
    Private Sub DisposeDatabaseObjects(ByVal LocalsOnly As Boolean)

        ' One Try covers every release. If one call throws, the fields after it keep their
        ' references, and the Catch records the error instead of passing it to the caller.
        Try

            ' The same pattern repeats for each moiia record: release it only if it exists, then
            ' set the field to Nothing. Setting it to Nothing matters because each Parse method
            ' builds a new record only when its field is Nothing; a released but still assigned
            ' wrapper would be reused.
            If (Not (moiiaCoInf Is Nothing)) Then
                ' ReleaseComObject decrements the runtime callable wrapper's reference count on
                ' the COM object, so the object can be freed now instead of waiting for garbage
                ' collection.
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaCoInf)
                moiiaCoInf = Nothing
            End If
            If (Not (moiiaDivInf Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaDivInf)
                moiiaDivInf = Nothing
            End If
            If (Not (moiiaSiteInf Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaSiteInf)
                moiiaSiteInf = Nothing
            End If
            If (Not (moiiaDeptInf Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaDeptInf)
                moiiaDeptInf = Nothing
            End If
            If (Not (moiiaEmplInf Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaEmplInf)
                moiiaEmplInf = Nothing
            End If
            If (Not (moiiaAreaInf Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaAreaInf)
                moiiaAreaInf = Nothing
            End If
            If (Not (moiiaPrcsUnt Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaPrcsUnt)
                moiiaPrcsUnt = Nothing
            End If
            If (Not (moiiaUnitTyp Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaUnitTyp)
                moiiaUnitTyp = Nothing
            End If
            If (Not (moiiaTestGrp Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaTestGrp)
                moiiaTestGrp = Nothing
            End If
            If (Not (moiiaShftGrp Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaShftGrp)
                moiiaShftGrp = Nothing
            End If
            If (Not (moiiaShftDat Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaShftDat)
                moiiaShftDat = Nothing
            End If
            If (Not (moiiaPrcsGrp Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaPrcsGrp)
                moiiaPrcsGrp = Nothing
            End If
            If (Not (moiiaPartGrp Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaPartGrp)
                moiiaPartGrp = Nothing
            End If
            If (Not (moiiaMeasTyp Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaMeasTyp)
                moiiaMeasTyp = Nothing
            End If
            If (Not (moiiaJobGrp Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaJobGrp)
                moiiaJobGrp = Nothing
            End If
            If (Not (moiiaDescGrp Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaDescGrp)
                moiiaDescGrp = Nothing
            End If
            If (Not (moiiaDescDat Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaDescDat)
                moiiaDescDat = Nothing
            End If
            If (Not (moiiaDefGrp Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaDefGrp)
                moiiaDefGrp = Nothing
            End If
            If (Not (moiiaTestDat Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaTestDat)
                moiiaTestDat = Nothing
            End If
            If (Not (moiiaDefDat Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaDefDat)
                moiiaDefDat = Nothing
            End If
            If (Not (moiiaJobDat Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaJobDat)
                moiiaJobDat = Nothing
            End If
            If (Not (moiiaJobDsc Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaJobDsc)
                moiiaJobDsc = Nothing
            End If
            If (Not (moiiaPartDat Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaPartDat)
                moiiaPartDat = Nothing
            End If
            If (Not (moiiaJobSum Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaJobSum)
                moiiaJobSum = Nothing
            End If
            If (Not (moiiaDefOpp Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaDefOpp)
                moiiaDefOpp = Nothing
            End If
            If (Not (moiiaPartSn Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaPartSn)
                moiiaPartSn = Nothing
            End If
            If (Not (moiiaCacGrp Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaCacGrp)
                moiiaCacGrp = Nothing
            End If
            If (Not (moiiaCacDat Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaCacDat)
                moiiaCacDat = Nothing
            End If
            If (Not (moiiaPrcsDat Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaPrcsDat)
                moiiaPrcsDat = Nothing
            End If
            If (Not (moiiaCtrlLim Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaCtrlLim)
                moiiaCtrlLim = Nothing
            End If
            If (Not (moiiaSpcMail Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaSpcMail)
                moiiaSpcMail = Nothing
            End If
            If (Not (moiiaAccGrp Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaAccGrp)
                moiiaAccGrp = Nothing
            End If
            If (Not (moiiaAccLink Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaAccLink)
                moiiaAccLink = Nothing
            End If
            If (Not (moiiaAccDat Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaAccDat)
                moiiaAccDat = Nothing
            End If
            If (Not (moiiaPartLot Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaPartLot)
                moiiaPartLot = Nothing
            End If
            If (Not (moiiaLotSum Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaLotSum)
                moiiaLotSum = Nothing
            End If
            If (Not (moiiaJobOp Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaJobOp)
                moiiaJobOp = Nothing
            End If
            If (Not (moiiaJobOpPrcs Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaJobOpPrcs)
                moiiaJobOpPrcs = Nothing
            End If
            If (Not (moiiaJobOpLot Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaJobOpLot)
                moiiaJobOpLot = Nothing
            End If
            If (Not (moiiaJobOpDsc Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaJobOpDsc)
                moiiaJobOpDsc = Nothing
            End If
            If (Not (moiiaPartRev Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaPartRev)
                moiiaPartRev = Nothing
            End If
            If (Not (moiiaLimTyp Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaLimTyp)
                moiiaLimTyp = Nothing
            End If
            If (Not (moiiaSpecLim Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaSpecLim)
                moiiaSpecLim = Nothing
            End If
            If (Not (moiiaNetInf Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaNetInf)
                moiiaNetInf = Nothing
            End If
            If (Not (moiiaWkstInf Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaWkstInf)
                moiiaWkstInf = Nothing
            End If
            If (Not (moiiaNccLim Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaNccLim)
                moiiaNccLim = Nothing
            End If
            If (Not (moiiaPrcsStateDef Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaPrcsStateDef)
                moiiaPrcsStateDef = Nothing
            End If
            If (Not (moiiaPrcsStateLog Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaPrcsStateLog)
                moiiaPrcsStateLog = Nothing
            End If
            If (Not (moiiaDetLim Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaDetLim)
                moiiaDetLim = Nothing
            End If
            ' moiiaUser is the last COM record released. In the moUDI block below, clearing stops
            ' at moUDIDetLim.
            If (Not (moiiaUser Is Nothing)) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moiiaUser)
                moiiaUser = Nothing
            End If

            'clear local object references
            If (LocalsOnly = True) Then Exit Sub

            ' The moUDI fields are only set to Nothing here, not passed to ReleaseComObject. The
            ' references are dropped and the objects are left to normal garbage collection. This
            ' block is skipped when LocalsOnly is True.
            If (Not (moUDICoInf Is Nothing)) Then
                moUDICoInf = Nothing
            End If
            If (Not (moUDIDivInf Is Nothing)) Then
                moUDIDivInf = Nothing
            End If
            If (Not (moUDISiteInf Is Nothing)) Then
                moUDISiteInf = Nothing
            End If
            If (Not (moUDIDeptInf Is Nothing)) Then
                moUDIDeptInf = Nothing
            End If
            If (Not (moUDIEmplInf Is Nothing)) Then
                moUDIEmplInf = Nothing
            End If
            If (Not (moUDIAreaInf Is Nothing)) Then
                moUDIAreaInf = Nothing
            End If
            If (Not (moUDIPrcsUnt Is Nothing)) Then
                moUDIPrcsUnt = Nothing
            End If
            If (Not (moUDIUnitTyp Is Nothing)) Then
                moUDIUnitTyp = Nothing
            End If
            If (Not (moUDITestGrp Is Nothing)) Then
                moUDITestGrp = Nothing
            End If
            If (Not (moUDIShftGrp Is Nothing)) Then
                moUDIShftGrp = Nothing
            End If
            If (Not (moUDIShftDat Is Nothing)) Then
                moUDIShftDat = Nothing
            End If
            If (Not (moUDIPrcsGrp Is Nothing)) Then
                moUDIPrcsGrp = Nothing
            End If
            If (Not (moUDIPartGrp Is Nothing)) Then
                moUDIPartGrp = Nothing
            End If
            If (Not (moUDIMeasTyp Is Nothing)) Then
                moUDIMeasTyp = Nothing
            End If
            If (Not (moUDIJobGrp Is Nothing)) Then
                moUDIJobGrp = Nothing
            End If
            If (Not (moUDIDescGrp Is Nothing)) Then
                moUDIDescGrp = Nothing
            End If
            If (Not (moUDIDescDat Is Nothing)) Then
                moUDIDescDat = Nothing
            End If
            If (Not (moUDIDefGrp Is Nothing)) Then
                moUDIDefGrp = Nothing
            End If
            If (Not (moUDITestDat Is Nothing)) Then
                moUDITestDat = Nothing
            End If
            If (Not (moUDIDefDat Is Nothing)) Then
                moUDIDefDat = Nothing
            End If
            If (Not (moUDIJobDat Is Nothing)) Then
                moUDIJobDat = Nothing
            End If
            If (Not (moUDIJobDsc Is Nothing)) Then
                moUDIJobDsc = Nothing
            End If
            If (Not (moUDIPartDat Is Nothing)) Then
                moUDIPartDat = Nothing
            End If
            If (Not (moUDIJobSum Is Nothing)) Then
                moUDIJobSum = Nothing
            End If
            If (Not (moUDIDefOpp Is Nothing)) Then
                moUDIDefOpp = Nothing
            End If
            If (Not (moUDIPartSn Is Nothing)) Then
                moUDIPartSn = Nothing
            End If
            If (Not (moUDICacGrp Is Nothing)) Then
                moUDICacGrp = Nothing
            End If
            If (Not (moUDICacDat Is Nothing)) Then
                moUDICacDat = Nothing
            End If
            If (Not (moUDIPrcsDat Is Nothing)) Then
                moUDIPrcsDat = Nothing
            End If
            If (Not (moUDICtrlLim Is Nothing)) Then
                moUDICtrlLim = Nothing
            End If
            If (Not (moUDISpcMail Is Nothing)) Then
                moUDISpcMail = Nothing
            End If
            If (Not (moUDIAccGrp Is Nothing)) Then
                moUDIAccGrp = Nothing
            End If
            If (Not (moUDIAccLink Is Nothing)) Then
                moUDIAccLink = Nothing
            End If
            If (Not (moUDIAccDat Is Nothing)) Then
                moUDIAccDat = Nothing
            End If
            If (Not (moUDIPartLot Is Nothing)) Then
                moUDIPartLot = Nothing
            End If
            If (Not (moUDILotSum Is Nothing)) Then
                moUDILotSum = Nothing
            End If
            If (Not (moUDIJobOp Is Nothing)) Then
                moUDIJobOp = Nothing
            End If
            If (Not (moUDIJobOpPrcs Is Nothing)) Then
                moUDIJobOpPrcs = Nothing
            End If
            If (Not (moUDIJobOpLot Is Nothing)) Then
                moUDIJobOpLot = Nothing
            End If
            If (Not (moUDIJobOpDsc Is Nothing)) Then
                moUDIJobOpDsc = Nothing
            End If
            If (Not (moUDIPartRev Is Nothing)) Then
                moUDIPartRev = Nothing
            End If
            If (Not (moUDILimTyp Is Nothing)) Then
                moUDILimTyp = Nothing
            End If
            If (Not (moUDISpecLim Is Nothing)) Then
                moUDISpecLim = Nothing
            End If
            If (Not (moUDINetInf Is Nothing)) Then
                moUDINetInf = Nothing
            End If
            If (Not (moUDIWkstInf Is Nothing)) Then
                moUDIWkstInf = Nothing
            End If
            If (Not (moUDINccLim Is Nothing)) Then
                moUDINccLim = Nothing
            End If
            If (Not (moUDIPrcsStateDef Is Nothing)) Then
                moUDIPrcsStateDef = Nothing
            End If
            If (Not (moUDIPrcsStateLog Is Nothing)) Then
                moUDIPrcsStateLog = Nothing
            End If
            If (Not (moUDIDetLim Is Nothing)) Then
                moUDIDetLim = Nothing
            End If

        Catch ex As Exception
            ' The failure is recorded in the shared error state (mblnError and mstrErrorReason)
            ' rather than thrown, so callers must inspect those fields to learn that the dispose
            ' stopped partway.
            mblnError = True
            mstrErrorReason = "Error encountered while disposing of unused database objects"
            ' The exception message is appended after a line break, so the log entry holds both
            ' the fixed reason and the specific cause.
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorReason & vbCrLf & ex.Message, False)
        End Try

        ' Reached after a full dispose or after a caught exception. The LocalsOnly path leaves
        ' with Exit Sub inside the Try and never gets here, so a locals-only dispose always keeps
        ' the logger.
        If (Not (moEventLogger Is Nothing)) Then
            ' The logger is disposed only when its ComponentName is exactly "EIS\UDIToolkit". A
            ' logger with any other component name is left as it is and stays referenced by
            ' moEventLogger.
            If (moEventLogger.ComponentName = "EIS\UDIToolkit") Then
                moEventLogger.Dispose()
                ' Clearing the field after Dispose keeps later code in this class from calling
                ' into a disposed logger without first seeing Nothing.
                moEventLogger = Nothing
            End If
        End If

    End Sub

#End Region

#Region " Tag Parsing Methods "

    ''' <summary>
    ''' Stores one XML field of a company record in moiiaCoInf. The caller supplies the field name
    ''' and its node, one call per field, so a full record is built over several calls until
    ''' DisposeDatabaseObjects clears it.
    ''' </summary>
    Private Sub ParseCoInf(ByVal FieldName As String, ByVal Node As XmlNode)

        ' The record is created lazily, so the first field of any name starts a new record and
        ' later calls add to the same one.
        If (moiiaCoInf Is Nothing) Then
            moiiaCoInf = New alvilixDB.CoInf()
        End If

        ' ToUpper makes the match case-insensitive: "co", "Co" and "CO" all reach the same branch.
        Select Case FieldName.ToUpper()

            ' Fields guarded by a zero or empty check keep their first value. Unguarded fields
            ' take the last value seen.
            Case "CO"
                ' In a single-line If, the statements after the colon belong to the Then clause,
                ' so the flag is set only when the value is assigned. Example: CO 5 then CO 7
                ' leaves Co = 5 with one flag set. A CO of 0 is stored and flagged but still
                ' passes the check, so a later CO 9 replaces it.
                If (moiiaCoInf.Co = 0) Then moiiaCoInf.Co = GetNumericLong(Node) : moiiaCoInf.CoFlag = alvilixDB.SQLFlagConstants.UpdateField

            ' Name follows the same first-wins rule: once it holds any text, later NAME nodes are
            ' ignored and nothing is logged about it.
            Case "NAME"
                If (moiiaCoInf.Name.Length = 0) Then moiiaCoInf.Name = Node.InnerText : moiiaCoInf.NameFlag = alvilixDB.SQLFlagConstants.UpdateField

            ' TEXT, ABBR, FCTR, USER and DSBL are not guarded, so each repeat overwrites. Example:
            ' TEXT "a" then TEXT "b" leaves Text = "b", flagged.
            Case "TEXT"
                moiiaCoInf.Text = Node.InnerText : moiiaCoInf.TextFlag = alvilixDB.SQLFlagConstants.UpdateField

            Case "ABBR"
                moiiaCoInf.Abbr = Node.InnerText : moiiaCoInf.AbbrFlag = alvilixDB.SQLFlagConstants.UpdateField

            ' FCTR is read through GetNumericDouble. USER and DSBL are read through
            ' GetNumericLong.
            Case "FCTR"
                moiiaCoInf.Fctr = GetNumericDouble(Node) : moiiaCoInf.FctrFlag = alvilixDB.SQLFlagConstants.UpdateField

            Case "USER"
                moiiaCoInf.User = GetNumericLong(Node) : moiiaCoInf.UserFlag = alvilixDB.SQLFlagConstants.UpdateField

            Case "DSBL"
                moiiaCoInf.Dsbl = GetNumericLong(Node) : moiiaCoInf.DsblFlag = alvilixDB.SQLFlagConstants.UpdateField

            ' An unknown field name does not stop parsing. The node's full OuterXml is logged as a
            ' Failure and the record is left unchanged.
            Case Else
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unsupported field in XML document " & Node.OuterXml & " - Node Ignored!", False)

        End Select

    End Sub

    ''' <summary>
    ''' Builds the division record in moiiaDivInf in the same way as ParseCoInf, with an extra
    ''' first-wins CO field.
    ''' </summary>
    Private Sub ParseDivInf(ByVal FieldName As String, ByVal Node As XmlNode)

        If (moiiaDivInf Is Nothing) Then
            moiiaDivInf = New alvilixDB.DivInf()
            ' Div is set to 0 right after creation so the first-wins check on DIV below accepts
            ' the first DIV value.
            moiiaDivInf.Div = 0
        End If

        Select Case FieldName.ToUpper()

            ' The DIV key is kept from its first non-zero value. A zero value is stored but can
            ' still be replaced by a later DIV.
            Case "DIV"
                If (moiiaDivInf.Div = 0) Then moiiaDivInf.Div = GetNumericLong(Node) : moiiaDivInf.DivFlag = alvilixDB.SQLFlagConstants.UpdateField

            ' CO inside a division record follows the same first-wins rule as DIV, so a second CO
            ' node for the same division is silently dropped.
            Case "CO"
                If (moiiaDivInf.Co = 0) Then moiiaDivInf.Co = GetNumericLong(Node) : moiiaDivInf.CoFlag = alvilixDB.SQLFlagConstants.UpdateField

            Case "NAME"
                If (moiiaDivInf.Name.Length = 0) Then moiiaDivInf.Name = Node.InnerText : moiiaDivInf.NameFlag = alvilixDB.SQLFlagConstants.UpdateField

            Case "TEXT"
                moiiaDivInf.Text = Node.InnerText : moiiaDivInf.TextFlag = alvilixDB.SQLFlagConstants.UpdateField

            Case "ABBR"
                moiiaDivInf.Abbr = Node.InnerText : moiiaDivInf.AbbrFlag = alvilixDB.SQLFlagConstants.UpdateField

            Case "FCTR"
                moiiaDivInf.Fctr = GetNumericDouble(Node) : moiiaDivInf.FctrFlag = alvilixDB.SQLFlagConstants.UpdateField

            Case "USER"
                moiiaDivInf.User = GetNumericLong(Node) : moiiaDivInf.UserFlag = alvilixDB.SQLFlagConstants.UpdateField

            Case "DSBL"
                moiiaDivInf.Dsbl = GetNumericLong(Node) : moiiaDivInf.DsblFlag = alvilixDB.SQLFlagConstants.UpdateField

            Case Else
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unsupported field in XML document " & Node.OuterXml & " - Node Ignored!", False)

        End Select

    End Sub

    ''' <summary>
    ''' Builds the site record in moiiaSiteInf using the same rules as the company and division
    ''' parsers. Its two guarded numeric keys are SITE and DIV.
    ''' </summary>
    Private Sub ParseSiteInf(ByVal FieldName As String, ByVal Node As XmlNode)

        If (moiiaSiteInf Is Nothing) Then
            moiiaSiteInf = New alvilixDB.SiteInf()
        End If

        Select Case FieldName.ToUpper()

            ' SITE and DIV both keep their first non-zero value. Only the node that actually sets
            ' the value also sets its flag.
            Case "SITE"
                If (moiiaSiteInf.Site = 0) Then moiiaSiteInf.Site = GetNumericLong(Node) : moiiaSiteInf.SiteFlag = alvilixDB.SQLFlagConstants.UpdateField

            Case "DIV"
                If (moiiaSiteInf.Div = 0) Then moiiaSiteInf.Div = GetNumericLong(Node) : moiiaSiteInf.DivFlag = alvilixDB.SQLFlagConstants.UpdateField

            Case "NAME"
                ' NAME is first-wins here too. A record whose Name already holds text ignores
                ' every later NAME node.
                If (moiiaSiteInf.Name.Length = 0) Then moiiaSiteInf.Name = Node.InnerText : moiiaSiteInf.NameFlag = alvilixDB.SQLFlagConstants.UpdateField

            Case "TEXT"
                moiiaSiteInf.Text = Node.InnerText : moiiaSiteInf.TextFlag = alvilixDB.SQLFlagConstants.UpdateField

            Case "ABBR"
                moiiaSiteInf.Abbr = Node.InnerText : moiiaSiteInf.AbbrFlag = alvilixDB.SQLFlagConstants.UpdateField

            Case "FCTR"
                moiiaSiteInf.Fctr = GetNumericDouble(Node) : moiiaSiteInf.FctrFlag = alvilixDB.SQLFlagConstants.UpdateField

            Case "USER"
                moiiaSiteInf.User = GetNumericLong(Node) : moiiaSiteInf.UserFlag = alvilixDB.SQLFlagConstants.UpdateField

            Case "DSBL"
                moiiaSiteInf.Dsbl = GetNumericLong(Node) : moiiaSiteInf.DsblFlag = alvilixDB.SQLFlagConstants.UpdateField

            ' As in the other parsers, an unsupported field is logged with its OuterXml and
            ' skipped, so one bad tag does not lose the rest of the site record.
            Case Else
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unsupported field in XML document " & Node.OuterXml & " - Node Ignored!", False)

        End Select

    End Sub

    ''' <summary>
    ''' Builds the department record in moiiaDeptInf. Its guarded keys are DEPT and SITE, and its
    ''' other fields overwrite on repeat.
    ''' </summary>
    Private Sub ParseDeptInf(ByVal FieldName As String, ByVal Node As XmlNode)

        If (moiiaDeptInf Is Nothing) Then
            moiiaDeptInf = New alvilixDB.DeptInf()
        End If

        Select Case FieldName.ToUpper()

            ' DEPT and SITE keep their first non-zero value, in the same way as the keys in the
            ' parsers above.
            Case "DEPT"
                If (moiiaDeptInf.Dept = 0) Then moiiaDeptInf.Dept = GetNumericLong(Node) : moiiaDeptInf.DeptFlag = alvilixDB.SQLFlagConstants.UpdateField

            Case "SITE"
                If (moiiaDeptInf.Site = 0) Then moiiaDeptInf.Site = GetNumericLong(Node) : moiiaDeptInf.SiteFlag = alvilixDB.SQLFlagConstants.UpdateField

            Case "NAME"
                If (moiiaDeptInf.Name.Length = 0) Then moiiaDeptInf.Name = Node.InnerText : moiiaDeptInf.NameFlag = alvilixDB.SQLFlagConstants.UpdateField

            Case "TEXT"
                moiiaDeptInf.Text = Node.InnerText : moiiaDeptInf.TextFlag = alvilixDB.SQLFlagConstants.UpdateField

            Case "ABBR"
                moiiaDeptInf.Abbr = Node.InnerText : moiiaDeptInf.AbbrFlag = alvilixDB.SQLFlagConstants.UpdateField

            Case "FCTR"
                moiiaDeptInf.Fctr = GetNumericDouble(Node) : moiiaDeptInf.FctrFlag = alvilixDB.SQLFlagConstants.UpdateField

            Case "USER"
                moiiaDeptInf.User = GetNumericLong(Node) : moiiaDeptInf.UserFlag = alvilixDB.SQLFlagConstants.UpdateField

            Case "DSBL"
                moiiaDeptInf.Dsbl = GetNumericLong(Node) : moiiaDeptInf.DsblFlag = alvilixDB.SQLFlagConstants.UpdateField

            Case Else
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unsupported field in XML document " & Node.OuterXml & " - Node Ignored!", False)

        End Select

    End Sub

    ''' <summary>
    ''' Builds the employee record in moiiaEmplInf. Its field set differs from the other four
    ''' parsers: EPID, EMAIL and STAT replace TEXT and ABBR, and NAME is not guarded.
    ''' </summary>
    Private Sub ParseEmplInf(ByVal FieldName As String, ByVal Node As XmlNode)

        If (moiiaEmplInf Is Nothing) Then
            moiiaEmplInf = New alvilixDB.EmplInf()
        End If

        Select Case FieldName.ToUpper()

            ' EMPL and DEPT keep their first non-zero value, as in the other parsers.
            Case "EMPL"
                If (moiiaEmplInf.Empl = 0) Then moiiaEmplInf.Empl = GetNumericLong(Node) : moiiaEmplInf.EmplFlag = alvilixDB.SQLFlagConstants.UpdateField

            Case "DEPT"
                If (moiiaEmplInf.Dept = 0) Then moiiaEmplInf.Dept = GetNumericLong(Node) : moiiaEmplInf.DeptFlag = alvilixDB.SQLFlagConstants.UpdateField

            ' Unlike every other parser here, an employee NAME is not guarded: each NAME node
            ' overwrites the previous one and sets the flag again. Example: NAME "A" then NAME "B"
            ' leaves Name = "B".
            Case "NAME"
                moiiaEmplInf.Name = Node.InnerText : moiiaEmplInf.NameFlag = alvilixDB.SQLFlagConstants.UpdateField

            ' EPID is the first-wins text field for employees. Once Epid has any length, later
            ' EPID nodes are dropped without a log entry.
            Case "EPID"
                If (moiiaEmplInf.Epid.Length = 0) Then moiiaEmplInf.Epid = Node.InnerText : moiiaEmplInf.EpidFlag = alvilixDB.SQLFlagConstants.UpdateField

            ' EMAIL overwrites on every occurrence, and an empty element stores an empty string
            ' that is still flagged for update.
            Case "EMAIL"
                moiiaEmplInf.Email = Node.InnerText : moiiaEmplInf.EmailFlag = alvilixDB.SQLFlagConstants.UpdateField

            ' STAT is read as a long and overwrites on repeat, in the same way as USER and DSBL.
            Case "STAT"
                moiiaEmplInf.Stat = GetNumericLong(Node) : moiiaEmplInf.StatFlag = alvilixDB.SQLFlagConstants.UpdateField

            Case "FCTR"
                moiiaEmplInf.Fctr = GetNumericDouble(Node) : moiiaEmplInf.FctrFlag = alvilixDB.SQLFlagConstants.UpdateField

            Case "USER"
                moiiaEmplInf.User = GetNumericLong(Node) : moiiaEmplInf.UserFlag = alvilixDB.SQLFlagConstants.UpdateField

            Case "DSBL"
                moiiaEmplInf.Dsbl = GetNumericLong(Node) : moiiaEmplInf.DsblFlag = alvilixDB.SQLFlagConstants.UpdateField

            ' Any field outside this list, including TEXT or ABBR that the other record types
            ' accept, is logged as unsupported and ignored for employees.
            Case Else
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unsupported field in XML document " & Node.OuterXml & " - Node Ignored!", False)

        End Select

    End Sub

#End Region


End Class
#End If
