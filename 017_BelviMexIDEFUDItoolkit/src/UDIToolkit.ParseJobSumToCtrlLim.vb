' Maps single XML fields onto seven record objects (a job summary, defect opportunities, part
' serial number, characteristic group, characteristic, process data and control limit), each held
' in a class field of this partial UDIToolkit class. Each Parse method takes one field name and
' its node, creates its record on first use, and matches the name without regard to case. Key
' fields such as Part and Test are written only while they still hold their empty value, so the
' first nonzero value wins, while all other fields are overwritten by every later node. Each value
' written also sets its paired flag to UpdateField, and unknown names are logged as a warning and
' skipped. Because the records live in fields, successive calls build up the same record.
Option Strict On
Option Explicit On
Option Infer Off

Imports System
Imports System.Runtime.InteropServices
Imports System.Xml
Imports System.Text.RegularExpressions

Imports BelviMex
Imports BelviMex.Lists
Imports BelviMex.Interop
Imports BelviMex.Data
Imports BelviMex.Xml
Imports BelviMex.Diagnostics
Imports BelviMex.ProductTrak.PTDb
Imports PTDBEncap = BelviMex.ProductTrak.DbEncapsulation

Partial Public Class UDIToolkit
    Implements IDisposable


    ''' <summary>
    ''' Handles one field node per call, and the JobSum it fills persists in moiiaJobSum, so a run
    ''' of calls assembles one summary field by field.
    ''' </summary>
    Private Sub ParseJobSum(ByVal FieldName As String, ByVal Node As XmlNode)
        ' Creation happens before the name is checked, so the first call of any kind leaves an
        ' empty JobSum in place, even one with an unsupported name.
        If (moiiaJobSum Is Nothing) Then
            moiiaJobSum = New Interop.quameTo.JobSum
        End If

        ' Check if Item Has Job Summary Field Name
        Select Case FieldName.ToUpper
            ' Jbsm, Job, Part and Test are guarded by a zero check. With JOB nodes of 5 and then
            ' 7, the first sets Job to 5 and flags it, and the second finds 5 and is skipped. If
            ' the first value comes back as 0, the guard stays open and a later node can still
            ' fill it.
            Case "JBSM"
                If (moiiaJobSum.Jbsm = 0) Then
                    moiiaJobSum.Jbsm = GetNumericLong(Node)
                    moiiaJobSum.JbsmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                End If

            Case "JOB"
                If (moiiaJobSum.Job = 0) Then
                    moiiaJobSum.Job = GetNumericLong(Node)
                    moiiaJobSum.JobFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                End If

            Case "PART"
                If (moiiaJobSum.Part = 0) Then
                    moiiaJobSum.Part = GetNumericLong(Node)
                    moiiaJobSum.PartFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                End If

            Case "TEST"
                If (moiiaJobSum.Test = 0) Then
                    moiiaJobSum.Test = GetNumericLong(Node)
                    moiiaJobSum.TestFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                End If

            ' From here on there is no guard and the last node wins: USL nodes of 1.5 and then 2.0
            ' leave Usl at 2.0, and the flag is set again each time.
            Case "USL"
                moiiaJobSum.Usl = GetNumericDouble(Node)
                moiiaJobSum.UslFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "TAR"
                moiiaJobSum.Tar = GetNumericDouble(Node)
                moiiaJobSum.TarFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "LSL"
                moiiaJobSum.Lsl = GetNumericDouble(Node)
                moiiaJobSum.LslFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "URL"
                moiiaJobSum.Url = GetNumericDouble(Node)
                moiiaJobSum.UrlFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "LRL"
                moiiaJobSum.Lrl = GetNumericDouble(Node)
                moiiaJobSum.LrlFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            ' Counts and codes such as EFLAG, SIZE, CNT, OOS, OOR and EVCT go through
            ' GetNumericLong, while limits and statistics go through GetNumericDouble, so the
            ' reader chosen must match the record field's type under Option Strict.
            Case "EFLAG"
                moiiaJobSum.Eflag = GetNumericLong(Node)
                moiiaJobSum.EflagFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "SIZE"
                moiiaJobSum.Size = GetNumericLong(Node)
                moiiaJobSum.SizeFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "CNT"
                moiiaJobSum.Cnt = GetNumericLong(Node)
                moiiaJobSum.CntFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "MEAN"
                moiiaJobSum.Mean = GetNumericDouble(Node)
                moiiaJobSum.MeanFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "SP"
                moiiaJobSum.Sp = GetNumericDouble(Node)
                moiiaJobSum.SpFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "MIN"
                moiiaJobSum.Min = GetNumericDouble(Node)
                moiiaJobSum.MinFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "MAX"
                moiiaJobSum.Max = GetNumericDouble(Node)
                moiiaJobSum.MaxFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "OOS"
                moiiaJobSum.Oos = GetNumericLong(Node)
                moiiaJobSum.OosFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "OOR"
                moiiaJobSum.Oor = GetNumericLong(Node)
                moiiaJobSum.OorFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "EVCT"
                moiiaJobSum.Evct = GetNumericLong(Node)
                moiiaJobSum.EvctFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "PP"
                moiiaJobSum.Pp = GetNumericDouble(Node)
                moiiaJobSum.PpFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "PPK"
                moiiaJobSum.Ppk = GetNumericDouble(Node)
                moiiaJobSum.PpkFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            ' Start and finish times are read through GetDate and, unlike Eftm in ParseCtrlLim,
            ' overwrite any earlier value.
            Case "STTM"
                moiiaJobSum.Sttm = GetDate(Node)
                moiiaJobSum.SttmFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "FNTM"
                moiiaJobSum.Fntm = GetDate(Node)
                moiiaJobSum.FntmFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "USER"
                moiiaJobSum.User = GetNumericLong(Node)
                moiiaJobSum.UserFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "DSBL"
                moiiaJobSum.Dsbl = GetNumericLong(Node)
                moiiaJobSum.DsblFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            ' An unrecognised name writes nothing to the record, and the warning carries the
            ' node's full outer XML so the element can be located from the log.
            Case Else
                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Unsupported field in XML document " & Node.OuterXml & " - Node Ignored!", False)
        End Select
    End Sub

    ''' <summary>
    ''' Fills the defect opportunities record in moiiaDefOpp, where Dfop, Part and Test keep their
    ''' first nonzero value and Opps, User and Dsbl take the latest node.
    ''' </summary>
    Private Sub ParseDefOpp(ByVal FieldName As String, ByVal Node As XmlNode)
        If (moiiaDefOpp Is Nothing) Then
            moiiaDefOpp = New Interop.quameTo.DefOpp
        End If

        ' Check if Item Has Defect Opportunities Field Name
        Select Case FieldName.ToUpper
            ' A DFOP node is applied only while Dfop is 0, so a repeated DFOP node never replaces
            ' a nonzero value already stored.
            Case "DFOP"
                If (moiiaDefOpp.Dfop = 0) Then
                    moiiaDefOpp.Dfop = GetNumericLong(Node)
                    moiiaDefOpp.DfopFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                End If

            Case "PART"
                If (moiiaDefOpp.Part = 0) Then
                    moiiaDefOpp.Part = GetNumericLong(Node)
                    moiiaDefOpp.PartFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                End If

            Case "TEST"
                If (moiiaDefOpp.Test = 0) Then
                    moiiaDefOpp.Test = GetNumericLong(Node)
                    moiiaDefOpp.TestFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                End If

            Case "OPPS"
                moiiaDefOpp.Opps = GetNumericLong(Node)
                moiiaDefOpp.OppsFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "USER"
                moiiaDefOpp.User = GetNumericLong(Node)
                moiiaDefOpp.UserFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "DSBL"
                moiiaDefOpp.Dsbl = GetNumericLong(Node)
                moiiaDefOpp.DsblFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case Else
                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Unsupported field in XML document " & Node.OuterXml & " - Node Ignored!", False)
        End Select
    End Sub

    ''' <summary>
    ''' Fills moiiaPartSn, where the text field Name is guarded as well as the numeric Sn and Part:
    ''' it takes Node.InnerText only while Name has length 0.
    ''' </summary>
    Private Sub ParsePartSn(ByVal FieldName As String, ByVal Node As XmlNode)
        If (moiiaPartSn Is Nothing) Then
            moiiaPartSn = New Interop.quameTo.PartSn
        End If

        ' Check if Item Has Part Sn Field Name
        Select Case FieldName.ToUpper
            Case "SN"
                If (moiiaPartSn.Sn = 0) Then
                    moiiaPartSn.Sn = GetNumericLong(Node)
                    moiiaPartSn.SnFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                End If

            Case "PART"
                If (moiiaPartSn.Part = 0) Then
                    moiiaPartSn.Part = GetNumericLong(Node)
                    moiiaPartSn.PartFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                End If

            ' Name is stored as raw inner text with no conversion, and an empty first NAME node
            ' leaves the length still 0, so a later node can fill it.
            Case "NAME"
                If (moiiaPartSn.Name.Length = 0) Then
                    moiiaPartSn.Name = Node.InnerText
                    moiiaPartSn.NameFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                End If

            ' Flag is an ordinary data field despite its name: its change marker is FlagFlag, and
            ' each FLAG node overwrites it.
            Case "FLAG"
                moiiaPartSn.Flag = GetNumericLong(Node)
                moiiaPartSn.FlagFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "USER"
                moiiaPartSn.User = GetNumericLong(Node)
                moiiaPartSn.UserFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "DSBL"
                moiiaPartSn.Dsbl = GetNumericLong(Node)
                moiiaPartSn.DsblFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case Else
                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Unsupported field in XML document " & Node.OuterXml & " - Node Ignored!", False)
        End Select
    End Sub

    ''' <summary>
    ''' Fills moiiaCacGrp, where Cagp and Name are written only once, Text and Abbr take inner text
    ''' from every node, and Fctr is read as a double.
    ''' </summary>
    Private Sub ParseCacGrp(ByVal FieldName As String, ByVal Node As XmlNode)
        If (moiiaCacGrp Is Nothing) Then
            moiiaCacGrp = New Interop.quameTo.CacGrp
        End If

        ' Check if Item Has Characteristic Group Field Name
        Select Case FieldName.ToUpper
            Case "CAGP"
                If (moiiaCacGrp.Cagp = 0) Then
                    moiiaCacGrp.Cagp = GetNumericLong(Node)
                    moiiaCacGrp.CagpFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                End If

            Case "NAME"
                If (moiiaCacGrp.Name.Length = 0) Then
                    moiiaCacGrp.Name = Node.InnerText
                    moiiaCacGrp.NameFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                End If

            ' TEXT and ABBR have no guard, so text from the last node replaces earlier text, even
            ' with an empty string.
            Case "TEXT"
                moiiaCacGrp.Text = Node.InnerText
                moiiaCacGrp.TextFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "ABBR"
                moiiaCacGrp.Abbr = Node.InnerText
                moiiaCacGrp.AbbrFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "FCTR"
                moiiaCacGrp.Fctr = GetNumericDouble(Node)
                moiiaCacGrp.FctrFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "USER"
                moiiaCacGrp.User = GetNumericLong(Node)
                moiiaCacGrp.UserFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "DSBL"
                moiiaCacGrp.Dsbl = GetNumericLong(Node)
                moiiaCacGrp.DsblFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case Else
                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Unsupported field in XML document " & Node.OuterXml & " - Node Ignored!", False)
        End Select
    End Sub

    ''' <summary>
    ''' Follows the same layout as ParseCacGrp with an extra Cac key, filling moiiaCacDat. Both Cac
    ''' and Cagp are written only once, so a CAGP node sets the group link at most once unless its
    ''' first value is 0.
    ''' </summary>
    Private Sub ParseCacDat(ByVal FieldName As String, ByVal Node As XmlNode)
        If (moiiaCacDat Is Nothing) Then
            moiiaCacDat = New Interop.quameTo.CacDat
        End If

        ' Check if Item Has Characteristic FieldName
        Select Case FieldName.ToUpper
            Case "CAC"
                If (moiiaCacDat.Cac = 0) Then
                    moiiaCacDat.Cac = GetNumericLong(Node)
                    moiiaCacDat.CacFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                End If

            Case "CAGP"
                If (moiiaCacDat.Cagp = 0) Then
                    moiiaCacDat.Cagp = GetNumericLong(Node)
                    moiiaCacDat.CagpFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                End If

            Case "NAME"
                If (moiiaCacDat.Name.Length = 0) Then
                    moiiaCacDat.Name = Node.InnerText
                    moiiaCacDat.NameFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                End If

            Case "TEXT"
                moiiaCacDat.Text = Node.InnerText
                moiiaCacDat.TextFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "ABBR"
                moiiaCacDat.Abbr = Node.InnerText
                moiiaCacDat.AbbrFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "FCTR"
                moiiaCacDat.Fctr = GetNumericDouble(Node)
                moiiaCacDat.FctrFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "USER"
                moiiaCacDat.User = GetNumericLong(Node)
                moiiaCacDat.UserFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "DSBL"
                moiiaCacDat.Dsbl = GetNumericLong(Node)
                moiiaCacDat.DsblFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case Else
                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Unsupported field in XML document " & Node.OuterXml & " - Node Ignored!", False)
        End Select
    End Sub

    ''' <summary>
    ''' Fills moiiaPrcsDat with three write-once keys (Prcs, Prut and Prgp), then handles Name,
    ''' Text, Abbr, Fctr, User and Dsbl the same way the characteristic methods do.
    ''' </summary>
    Private Sub ParsePrcsDat(ByVal FieldName As String, ByVal Node As XmlNode)
        If (moiiaPrcsDat Is Nothing) Then
            moiiaPrcsDat = New Interop.quameTo.PrcsDat
        End If

        ' Check if Item Has Process Data Field Name
        Select Case FieldName.ToUpper
            Case "PRCS"
                If (moiiaPrcsDat.Prcs = 0) Then
                    moiiaPrcsDat.Prcs = GetNumericLong(Node)
                    moiiaPrcsDat.PrcsFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                End If

            Case "PRUT"
                If (moiiaPrcsDat.Prut = 0) Then
                    moiiaPrcsDat.Prut = GetNumericLong(Node)
                    moiiaPrcsDat.PrutFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                End If

            Case "PRGP"
                If (moiiaPrcsDat.Prgp = 0) Then
                    moiiaPrcsDat.Prgp = GetNumericLong(Node)
                    moiiaPrcsDat.PrgpFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                End If

            Case "NAME"
                If (moiiaPrcsDat.Name.Length = 0) Then
                    moiiaPrcsDat.Name = Node.InnerText
                    moiiaPrcsDat.NameFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                End If

            Case "TEXT"
                moiiaPrcsDat.Text = Node.InnerText
                moiiaPrcsDat.TextFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "ABBR"
                moiiaPrcsDat.Abbr = Node.InnerText
                moiiaPrcsDat.AbbrFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "FCTR"
                moiiaPrcsDat.Fctr = GetNumericDouble(Node)
                moiiaPrcsDat.FctrFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "USER"
                moiiaPrcsDat.User = GetNumericLong(Node)
                moiiaPrcsDat.UserFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "DSBL"
                moiiaPrcsDat.Dsbl = GetNumericLong(Node)
                moiiaPrcsDat.DsblFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case Else
                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Unsupported field in XML document " & Node.OuterXml & " - Node Ignored!", False)
        End Select
    End Sub

    ''' <summary>
    ''' Fills moiiaCtrlLim, where Ctrl, Part, Prcs, Test and the date Eftm form the guarded set that
    ''' a later node cannot change once filled.
    ''' </summary>
    Private Sub ParseCtrlLim(ByVal FieldName As String, ByVal Node As XmlNode)
        If (moiiaCtrlLim Is Nothing) Then
            moiiaCtrlLim = New Interop.quameTo.CtrlLim
        End If

        ' Check if Item Has Control Limit Field Name
        Select Case FieldName.ToUpper
            Case "CTRL"
                If (moiiaCtrlLim.Ctrl = 0) Then
                    moiiaCtrlLim.Ctrl = GetNumericLong(Node)
                    moiiaCtrlLim.CtrlFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                End If

            Case "PART"
                If (moiiaCtrlLim.Part = 0) Then
                    moiiaCtrlLim.Part = GetNumericLong(Node)
                    moiiaCtrlLim.PartFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                End If

            Case "PRCS"
                If (moiiaCtrlLim.Prcs = 0) Then
                    moiiaCtrlLim.Prcs = GetNumericLong(Node)
                    moiiaCtrlLim.PrcsFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                End If

            Case "TEST"
                If (moiiaCtrlLim.Test = 0) Then
                    moiiaCtrlLim.Test = GetNumericLong(Node)
                    moiiaCtrlLim.TestFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                End If

            ' A date cannot be tested against zero, so Eftm is guarded by IsDefaultDate: an EFTM
            ' node is applied while IsDefaultDate returns True for the current value and ignored
            ' once it returns False.
            Case "EFTM"
                If (IsDefaultDate(moiiaCtrlLim.Eftm) = True) Then
                    moiiaCtrlLim.Eftm = GetDate(Node)
                    moiiaCtrlLim.EftmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                End If

            Case "MEAN"
                moiiaCtrlLim.Mean = GetNumericDouble(Node)
                moiiaCtrlLim.MeanFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "SP"
                moiiaCtrlLim.Sp = GetNumericDouble(Node)
                moiiaCtrlLim.SpFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "SPL"
                moiiaCtrlLim.Spl = GetNumericDouble(Node)
                moiiaCtrlLim.SplFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "SW"
                moiiaCtrlLim.Sw = GetNumericDouble(Node)
                moiiaCtrlLim.SwFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "SWL"
                moiiaCtrlLim.Swl = GetNumericDouble(Node)
                moiiaCtrlLim.SwlFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            ' Unlike Eftm, Sttm and Fntm carry no guard and always take the most recent node.
            Case "STTM"
                moiiaCtrlLim.Sttm = GetDate(Node)
                moiiaCtrlLim.SttmFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "FNTM"
                moiiaCtrlLim.Fntm = GetDate(Node)
                moiiaCtrlLim.FntmFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "FCTR"
                moiiaCtrlLim.Fctr = GetNumericDouble(Node)
                moiiaCtrlLim.FctrFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "USER"
                moiiaCtrlLim.User = GetNumericLong(Node)
                moiiaCtrlLim.UserFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            Case "DSBL"
                moiiaCtrlLim.Dsbl = GetNumericLong(Node)
                moiiaCtrlLim.DsblFlag = Interop.quameTo.SQLFlagConstants.UpdateField

            ' For control limits as for the other records, an unknown name changes no field, and
            ' only the warning records that the node was seen.
            Case Else
                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Unsupported field in XML document " & Node.OuterXml & " - Node Ignored!", False)
        End Select
    End Sub

End Class
