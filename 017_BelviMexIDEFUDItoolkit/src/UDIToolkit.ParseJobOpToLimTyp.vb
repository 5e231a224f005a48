' Turns XML field nodes into pending database records for job operations, their process, lot and
' description links, part revisions and limit types. Each Parse method handles one record kind. On
' first use it creates that kind's record object in a class-level field, then matches the field
' name case-insensitively and stores the node's converted value together with an UpdateField flag.
' Because the record object persists between calls, successive nodes for the same kind build up
' one record. Key and name fields keep the first nonzero or non-empty value they receive, other
' fields take the last one seen, and unmatched names are logged and skipped.
Imports BelviMex.Diagnostics
Imports BelviMex.Interop
Imports BelviMex.Interop.quameTo
Imports alvilixXtraNet = BelviMex.Interop.alvilixXtraNet6
Imports System.Runtime.InteropServices
Imports System.Xml

Partial Public Class UDIToolkit
    Implements IDisposable

#Region "Module Variables"
#End Region

#Region "Node Parsing"
    ''' <summary>
    ''' Called once per field node: FieldName selects the JobOp property and Node supplies the
    ''' value, read as a number, a date or raw inner text depending on the field.
    ''' </summary>
    Private Sub ParseJobOp(ByVal FieldName As String, ByVal Node As XmlNode)
        ' Lazily created, so the first JobOp field starts a new record and every later call adds
        ' to that same object rather than replacing it.
        If moiiaJobOp Is Nothing Then
            moiiaJobOp = New BelviMex.Interop.quameTo.JobOp
        End If

        ' Upper-casing makes the match case-insensitive, so "jbop", "Jbop" and "JBOP" all reach
        ' the same branch.
        Select Case FieldName.ToUpper()
            Case "JBOP" 'Primary Key
                ' The zero test keeps the first key value: for nodes JBOP=12 then JBOP=40, Jbop
                ' becomes 12 and the second node is skipped. If the first value obtained is 0, the
                ' flag is still set, but the next nonzero value can replace it.
                If moiiaJobOp.Jbop = 0 Then
                    moiiaJobOp.Jbop = GetNumericLong(Node)
                    ' In every branch of this method the value and its UpdateField flag are
                    ' assigned together, so a field is never flagged without also receiving a
                    ' value from the node.
                    moiiaJobOp.JbopFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "JOB" 'Primary Key - could be Job number or PartNum to create a Job number prefix
                If moiiaJobOp.Job = 0 Then
                    moiiaJobOp.Job = GetNumericLong(Node)
                    moiiaJobOp.JobFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "NAME" 'Must be unique for the FK: Job
                ' The name follows the same first-wins rule as the keys, tested by length: once
                ' non-empty text is stored, later NAME nodes are ignored, while an empty NAME node
                ' leaves the length at 0 so a later one can still fill it.
                If moiiaJobOp.Name.Length = 0 Then
                    moiiaJobOp.Name = Node.InnerText
                    moiiaJobOp.NameFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "TEXT" 'Text field that can be used by the UDI to describe the Job Op.
                ' Unlike the keys and name, text is overwritten by each TEXT node, so the last one
                ' in the document wins.
                moiiaJobOp.Text = Node.InnerText
                moiiaJobOp.TextFlag = quameTo.SQLFlagConstants.UpdateField
            Case "ABBR"
                moiiaJobOp.Abbr = Node.InnerText
                moiiaJobOp.AbbrFlag = quameTo.SQLFlagConstants.UpdateField
            ' OPNO is not guarded, so a repeated node replaces the earlier operation number.
            Case "OPNO"
                moiiaJobOp.Opno = GetNumericLong(Node)
                moiiaJobOp.OpnoFlag = quameTo.SQLFlagConstants.UpdateField
            Case "PART"
                If moiiaJobOp.Part = 0 Then
                    moiiaJobOp.Part = GetNumericLong(Node)
                    moiiaJobOp.PartFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            ' Opened and Closed are converted through GetDate and, unlike the guarded keys, are
            ' replaced on every occurrence.
            Case "OPENED" 'Date Format MM/dd/yyyy
                moiiaJobOp.Opened = GetDate(Node)
                moiiaJobOp.OpenedFlag = quameTo.SQLFlagConstants.UpdateField
            Case "CLOSED" 'Date Format MM/dd/yyyy
                moiiaJobOp.Closed = GetDate(Node)
                moiiaJobOp.ClosedFlag = quameTo.SQLFlagConstants.UpdateField
            ' USER and DSBL are likewise last-wins numeric fields read through GetNumericLong.
            Case "USER"
                moiiaJobOp.User = GetNumericLong(Node)
                moiiaJobOp.UserFlag = quameTo.SQLFlagConstants.UpdateField
            Case "DSBL"
                moiiaJobOp.Dsbl = GetNumericLong(Node)
                moiiaJobOp.DsblFlag = quameTo.SQLFlagConstants.UpdateField
            Case Else
                ' An unknown field name does not stop parsing: the whole node's XML is written to
                ' the event log as a warning and the record is left unchanged.
                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Unsupported field in XML document " & Node.OuterXml & " - Node Ignored!", False)
        End Select
    End Sub

    ''' <summary>
    ''' Builds the job-operation/process link record the same way as ParseJobOp, but in its own
    ''' class-level object, so these fields never mix with a JobOp record being built at the same
    ''' time.
    ''' </summary>
    Private Sub ParseJobOpPrcs(ByVal FieldName As String, ByVal Node As XmlNode)
        If moiiaJobOpPrcs Is Nothing Then
            moiiaJobOpPrcs = New BelviMex.Interop.quameTo.JobOpPrcs
        End If

        Select Case FieldName.ToUpper()
            Case "JOPR" 'Primary Key
                If moiiaJobOpPrcs.Jopr = 0 Then
                    moiiaJobOpPrcs.Jopr = GetNumericLong(Node)
                    moiiaJobOpPrcs.JoprFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "JBOP" 'Primary Key
                If moiiaJobOpPrcs.Jbop = 0 Then
                    moiiaJobOpPrcs.Jbop = GetNumericLong(Node)
                    moiiaJobOpPrcs.JbopFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "PRCS" 'Required, Foreign Key and used with JBOP to determine a unique record
                ' Guarded like the keys, so the first nonzero PRCS is kept, which matters because
                ' it pairs with JBOP to identify the record.
                If moiiaJobOpPrcs.Prcs = 0 Then
                    moiiaJobOpPrcs.Prcs = GetNumericLong(Node)
                    moiiaJobOpPrcs.PrcsFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "USER"
                moiiaJobOpPrcs.User = GetNumericLong(Node)
                moiiaJobOpPrcs.UserFlag = quameTo.SQLFlagConstants.UpdateField
            Case "DSBL"
                moiiaJobOpPrcs.Dsbl = GetNumericLong(Node)
                moiiaJobOpPrcs.DsblFlag = quameTo.SQLFlagConstants.UpdateField
            Case Else
                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Unsupported field in XML document " & Node.OuterXml & " - Node Ignored!", False)
        End Select
    End Sub

    ''' <summary>
    ''' Same pattern for job-operation/lot links: JOLT, JBOP and LOT keep their first nonzero value,
    ''' while USER and DSBL take the last one.
    ''' </summary>
    Private Sub ParseJobOpLot(ByVal FieldName As String, ByVal Node As XmlNode)
        If moiiaJobOpLot Is Nothing Then
            moiiaJobOpLot = New BelviMex.Interop.quameTo.JobOpLot
        End If

        Select Case FieldName.ToUpper()
            Case "JOLT" 'Primary Key
                If moiiaJobOpLot.Jolt = 0 Then
                    moiiaJobOpLot.Jolt = GetNumericLong(Node)
                    moiiaJobOpLot.JoltFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "JBOP" 'Primary Key
                If moiiaJobOpLot.Jbop = 0 Then
                    moiiaJobOpLot.Jbop = GetNumericLong(Node)
                    moiiaJobOpLot.JbopFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "LOT" 'Required, Foreign Key and used with JBOP to determine a unique record
                If moiiaJobOpLot.Lot = 0 Then
                    moiiaJobOpLot.Lot = GetNumericLong(Node)
                    moiiaJobOpLot.LotFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "USER"
                moiiaJobOpLot.User = GetNumericLong(Node)
                moiiaJobOpLot.UserFlag = quameTo.SQLFlagConstants.UpdateField
            Case "DSBL"
                moiiaJobOpLot.Dsbl = GetNumericLong(Node)
                moiiaJobOpLot.DsblFlag = quameTo.SQLFlagConstants.UpdateField
            Case Else
                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Unsupported field in XML document " & Node.OuterXml & " - Node Ignored!", False)
        End Select
    End Sub

    ''' <summary>
    ''' Same pattern for job-operation/description links. DESC is read as a number, not as text, and
    ''' is guarded by a zero test like the other keys.
    ''' </summary>
    Private Sub ParseJobOpDsc(ByVal FieldName As String, ByVal Node As XmlNode)
        If moiiaJobOpDsc Is Nothing Then
            moiiaJobOpDsc = New BelviMex.Interop.quameTo.JobOpDsc
        End If

        Select Case FieldName.ToUpper()
            Case "JODS" 'Primary Key
                If moiiaJobOpDsc.Jods = 0 Then
                    moiiaJobOpDsc.Jods = GetNumericLong(Node)
                    moiiaJobOpDsc.JodsFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "JBOP" 'Primary Key
                If moiiaJobOpDsc.Jbop = 0 Then
                    moiiaJobOpDsc.Jbop = GetNumericLong(Node)
                    moiiaJobOpDsc.JbopFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "DESC" 'Required, Foreign Key and used with JBOP to determine a unique record
                If moiiaJobOpDsc.Desc = 0 Then
                    moiiaJobOpDsc.Desc = GetNumericLong(Node)
                    moiiaJobOpDsc.DescFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "USER"
                moiiaJobOpDsc.User = GetNumericLong(Node)
                moiiaJobOpDsc.UserFlag = quameTo.SQLFlagConstants.UpdateField
            Case "DSBL"
                moiiaJobOpDsc.Dsbl = GetNumericLong(Node)
                moiiaJobOpDsc.DsblFlag = quameTo.SQLFlagConstants.UpdateField
            Case Else
                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Unsupported field in XML document " & Node.OuterXml & " - Node Ignored!", False)
        End Select
    End Sub

    ''' <summary>
    ''' Part revisions add two dates and a factor. Only PTRV, PART and NAME are first-wins, and
    ''' every other field is replaced by later nodes.
    ''' </summary>
    Private Sub ParsePartRev(ByVal FieldName As String, ByVal Node As XmlNode)
        If moiiaPartRev Is Nothing Then
            moiiaPartRev = New BelviMex.Interop.quameTo.PartRev
        End If

        Select Case FieldName.ToUpper()
            Case "PTRV" 'Primary Key
                If moiiaPartRev.Ptrv = 0 Then
                    moiiaPartRev.Ptrv = GetNumericLong(Node)
                    moiiaPartRev.PtrvFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "PART" 'Foreign Key to Part Table - Required if addding either an NAME or ABBR
                If moiiaPartRev.Part = 0 Then
                    moiiaPartRev.Part = GetNumericLong(Node)
                    moiiaPartRev.PartFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "NAME"
                If moiiaPartRev.Name.Length = 0 Then
                    moiiaPartRev.Name = Node.InnerText
                    moiiaPartRev.NameFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "TEXT"
                moiiaPartRev.Text = Node.InnerText
                moiiaPartRev.TextFlag = quameTo.SQLFlagConstants.UpdateField
            Case "ABBR"
                moiiaPartRev.Abbr = Node.InnerText
                moiiaPartRev.AbbrFlag = quameTo.SQLFlagConstants.UpdateField
            Case "STTM" 'Date Format MM/dd/yyyy
                moiiaPartRev.Sttm = GetDate(Node)
                moiiaPartRev.SttmFlag = quameTo.SQLFlagConstants.UpdateField
            Case "FNTM" 'Date Format MM/dd/yyyy
                moiiaPartRev.Fntm = GetDate(Node)
                moiiaPartRev.FntmFlag = quameTo.SQLFlagConstants.UpdateField
            ' FCTR is the only PartRev field read through GetNumericDouble rather than
            ' GetNumericLong, GetDate or the node's inner text.
            Case "FCTR"
                moiiaPartRev.Fctr = GetNumericDouble(Node)
                moiiaPartRev.FctrFlag = quameTo.SQLFlagConstants.UpdateField
            Case "USER"
                moiiaPartRev.User = GetNumericLong(Node)
                moiiaPartRev.UserFlag = quameTo.SQLFlagConstants.UpdateField
            Case "DSBL"
                moiiaPartRev.Dsbl = GetNumericLong(Node)
                moiiaPartRev.DsblFlag = quameTo.SQLFlagConstants.UpdateField
            Case Else
                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Unsupported field in XML document " & Node.OuterXml & " - Node Ignored!", False)
        End Select
    End Sub

    ''' <summary>
    ''' Limit types have no foreign key among these fields: LTYP and NAME are first-wins, and TEXT,
    ''' ABBR, FCTR, USER and DSBL are overwritten by each later node.
    ''' </summary>
    Private Sub ParseLimTyp(ByVal FieldName As String, ByVal Node As XmlNode)
        If moiiaLimTyp Is Nothing Then
            moiiaLimTyp = New BelviMex.Interop.quameTo.LimTyp
        End If

        Select Case FieldName.ToUpper()
            Case "LTYP" 'Primary Key
                If moiiaLimTyp.Ltyp = 0 Then
                    moiiaLimTyp.Ltyp = GetNumericLong(Node)
                    moiiaLimTyp.LtypFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "NAME" 'Required and Must be unique
                ' Same length test as the other Name fields, keeping the first non-empty name.
                If moiiaLimTyp.Name.Length = 0 Then
                    moiiaLimTyp.Name = Node.InnerText
                    moiiaLimTyp.NameFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "TEXT"
                moiiaLimTyp.Text = Node.InnerText
                moiiaLimTyp.TextFlag = quameTo.SQLFlagConstants.UpdateField
            Case "ABBR"
                moiiaLimTyp.Abbr = Node.InnerText
                moiiaLimTyp.AbbrFlag = quameTo.SQLFlagConstants.UpdateField
            Case "FCTR"
                moiiaLimTyp.Fctr = GetNumericDouble(Node)
                moiiaLimTyp.FctrFlag = quameTo.SQLFlagConstants.UpdateField
            Case "USER"
                moiiaLimTyp.User = GetNumericLong(Node)
                moiiaLimTyp.UserFlag = quameTo.SQLFlagConstants.UpdateField
            Case "DSBL"
                moiiaLimTyp.Dsbl = GetNumericLong(Node)
                moiiaLimTyp.DsblFlag = quameTo.SQLFlagConstants.UpdateField
            ' Same warning-and-skip handling as the other methods, so a misspelt field such as
            ' "NAMES" is reported rather than stored.
            Case Else
                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Unsupported field in XML document " & Node.OuterXml & " - Node Ignored!", False)
        End Select
    End Sub

#End Region

End Class 'UDIToolkit
