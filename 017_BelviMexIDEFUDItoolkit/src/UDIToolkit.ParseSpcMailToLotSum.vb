' Copies single XML field values into six record objects, one field per call. Each Parse method
' creates its record in a class-level field on first use and keeps it, so repeated calls with
' different field names build up the same record. The field name is matched without regard to
' case. The node's text is then converted by GetNumericLong, GetNumericDouble or GetDate, or taken
' as InnerText. Each assigned value also sets its paired flag to UpdateField, so the record notes
' which columns were supplied. Key-like fields accept only the first non-zero or non-empty value.
' Unknown names produce a warning and are skipped rather than raising an error.
Imports System.Xml
Imports BelviMex.Diagnostics
Imports BelviMex.Interop

Partial Public Class UDIToolkit
    Implements IDisposable

#Region "Members"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Takes one field of the mail record per call; FieldName picks the column and Node supplies
    ''' its text, so Node must not be Nothing for any branch, including the warning branch that
    ''' reads OuterXml.
    ''' </summary>
    Private Sub ParseSpcMail(ByVal FieldName As String, ByVal Node As XmlNode)

        ' Created lazily so the first field seen for this record starts a new object; later calls
        ' reuse it, which is why fields from many nodes end up on one record.
        If moiiaSpcMail Is Nothing Then

            moiiaSpcMail = New quameTo.SpcMail

        End If

        ' ToUpper makes matching case-insensitive, so "mail", "Mail" and "MAIL" all reach the same
        ' branch; FieldName must not be Nothing or this call throws.
        Select Case FieldName.ToUpper()

            Case "MAIL"

                ' Identifier-style fields are write-once: with Mail already 12, a later MAIL node
                ' holding 34 is ignored and MailFlag stays as set by the first call. A node that
                ' converts to 0 leaves the field open, so a following non-zero node can still fill
                ' it.
                If moiiaSpcMail.Mail = 0 Then

                    moiiaSpcMail.Mail = GetNumericLong(Node)
                    moiiaSpcMail.MailFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "PTGP"

                If moiiaSpcMail.Ptgp = 0 Then

                    moiiaSpcMail.Ptgp = GetNumericLong(Node)
                    moiiaSpcMail.PtgpFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "PART"

                If moiiaSpcMail.Part = 0 Then

                    moiiaSpcMail.Part = GetNumericLong(Node)
                    moiiaSpcMail.PartFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "PRGP"

                If moiiaSpcMail.Prgp = 0 Then

                    moiiaSpcMail.Prgp = GetNumericLong(Node)
                    moiiaSpcMail.PrgpFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "PRCS"

                If moiiaSpcMail.Prcs = 0 Then

                    moiiaSpcMail.Prcs = GetNumericLong(Node)
                    moiiaSpcMail.PrcsFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "TSGP"

                If moiiaSpcMail.Tsgp = 0 Then

                    moiiaSpcMail.Tsgp = GetNumericLong(Node)
                    moiiaSpcMail.TsgpFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "TEST"

                If moiiaSpcMail.Test = 0 Then

                    moiiaSpcMail.Test = GetNumericLong(Node)
                    moiiaSpcMail.TestFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "EMPL"

                If moiiaSpcMail.Empl = 0 Then

                    moiiaSpcMail.Empl = GetNumericLong(Node)
                    moiiaSpcMail.EmplFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            ' From here on the fields have no zero guard, so a repeated FLAG node overwrites:
            ' values 1 then 3 leave Flag at 3 with FlagFlag set to UpdateField.
            Case "FLAG"

                moiiaSpcMail.Flag = GetNumericLong(Node)
                moiiaSpcMail.FlagFlag = quameTo.SQLFlagConstants.UpdateField

            Case "USER"

                moiiaSpcMail.User = GetNumericLong(Node)
                moiiaSpcMail.UserFlag = quameTo.SQLFlagConstants.UpdateField

            Case "DSBL"

                moiiaSpcMail.Dsbl = GetNumericLong(Node)
                moiiaSpcMail.DsblFlag = quameTo.SQLFlagConstants.UpdateField

            ' Unknown names are logged as warnings with the whole node's markup and otherwise
            ' dropped; the record and its flags are left unchanged, and parsing goes on with the
            ' next node.
            Case Else

                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Unsupported field in XML document " & Node.OuterXml & " - Node Ignored!", False)

        End Select

    End Sub

    ''' <summary>
    ''' Builds the account group record field by field in the same way; ACGP and NAME are
    ''' first-value-wins, and the rest overwrite on each matching node.
    ''' </summary>
    Private Sub ParseAccGrp(ByVal FieldName As String, ByVal Node As XmlNode)

        If moiiaAccGrp Is Nothing Then

            moiiaAccGrp = New quameTo.AccGrp

        End If

        Select Case FieldName.ToUpper()

            Case "ACGP"

                If moiiaAccGrp.Acgp = 0 Then

                    moiiaAccGrp.Acgp = GetNumericLong(Node)
                    moiiaAccGrp.AcgpFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            ' For text keys the "still unset" test is an empty Name instead of zero. Name must
            ' already hold a string, not Nothing, when the record is new, because Length is read
            ' before any assignment.
            Case "NAME"

                If moiiaAccGrp.Name.Length = 0 Then

                    moiiaAccGrp.Name = Node.InnerText
                    moiiaAccGrp.NameFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            ' TEXT and ABBR take InnerText as is, with no conversion, so an empty element stores
            ' an empty string and still marks the field for update.
            Case "TEXT"

                moiiaAccGrp.Text = Node.InnerText
                moiiaAccGrp.TextFlag = quameTo.SQLFlagConstants.UpdateField

            Case "ABBR"

                moiiaAccGrp.Abbr = Node.InnerText
                moiiaAccGrp.AbbrFlag = quameTo.SQLFlagConstants.UpdateField

            ' FCTR is read as a Double rather than a Long, so fractional values such as 0.5 are
            ' kept instead of being cut to whole numbers.
            Case "FCTR"

                moiiaAccGrp.Fctr = GetNumericDouble(Node)
                moiiaAccGrp.FctrFlag = quameTo.SQLFlagConstants.UpdateField

            Case "USER"

                moiiaAccGrp.User = GetNumericLong(Node)
                moiiaAccGrp.UserFlag = quameTo.SQLFlagConstants.UpdateField

            Case "DSBL"

                moiiaAccGrp.Dsbl = GetNumericLong(Node)
                moiiaAccGrp.DsblFlag = quameTo.SQLFlagConstants.UpdateField

            Case Else

                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Unsupported field in XML document " & Node.OuterXml & " - Node Ignored!", False)

        End Select

    End Sub

    ''' <summary>
    ''' Fills the link record, whose seven key columns LINK, PTGP, PART, PRGP, PRCS, TSGP and ACGP
    ''' each take the first non-zero value. FLAG, USER and DSBL overwrite on every matching node.
    ''' </summary>
    Private Sub ParseAccLink(ByVal FieldName As String, ByVal Node As XmlNode)

        If moiiaAccLink Is Nothing Then

            moiiaAccLink = New quameTo.AccLink

        End If

        Select Case FieldName.ToUpper()

            ' With Link at 0, a LINK node of 7 sets Link to 7 and LinkFlag to UpdateField; a
            ' second LINK node of 9 then fails the zero test and changes nothing.
            Case "LINK"

                If moiiaAccLink.Link = 0 Then

                    moiiaAccLink.Link = GetNumericLong(Node)
                    moiiaAccLink.LinkFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "PTGP"

                If moiiaAccLink.Ptgp = 0 Then

                    moiiaAccLink.Ptgp = GetNumericLong(Node)
                    moiiaAccLink.PtgpFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "PART"

                If moiiaAccLink.Part = 0 Then

                    moiiaAccLink.Part = GetNumericLong(Node)
                    moiiaAccLink.PartFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "PRGP"

                If moiiaAccLink.Prgp = 0 Then

                    moiiaAccLink.Prgp = GetNumericLong(Node)
                    moiiaAccLink.PrgpFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "PRCS"

                If moiiaAccLink.Prcs = 0 Then

                    moiiaAccLink.Prcs = GetNumericLong(Node)
                    moiiaAccLink.PrcsFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "TSGP"

                If moiiaAccLink.Tsgp = 0 Then

                    moiiaAccLink.Tsgp = GetNumericLong(Node)
                    moiiaAccLink.TsgpFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "TEST"

                If moiiaAccLink.Test = 0 Then

                    moiiaAccLink.Test = GetNumericLong(Node)
                    moiiaAccLink.TestFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            ' ACGP appears here as a guarded key, as in the group record, unlike its unguarded use
            ' elsewhere, so the first non-zero group number read stays in place.
            Case "ACGP"

                If moiiaAccLink.Acgp = 0 Then

                    moiiaAccLink.Acgp = GetNumericLong(Node)
                    moiiaAccLink.AcgpFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            ' Unguarded like the other trailing fields, so the last FLAG node in the input decides
            ' the stored value.
            Case "FLAG"

                moiiaAccLink.Flag = GetNumericLong(Node)
                moiiaAccLink.FlagFlag = quameTo.SQLFlagConstants.UpdateField

            Case "USER"

                moiiaAccLink.User = GetNumericLong(Node)
                moiiaAccLink.UserFlag = quameTo.SQLFlagConstants.UpdateField

            Case "DSBL"

                moiiaAccLink.Dsbl = GetNumericLong(Node)
                moiiaAccLink.DsblFlag = quameTo.SQLFlagConstants.UpdateField

            Case Else

                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Unsupported field in XML document " & Node.OuterXml & " - Node Ignored!", False)

        End Select

    End Sub

    ''' <summary>
    ''' Fills the account data record; ACC, ACGP and NAME are write-once, and TEXT, ABBR, CAGP,
    ''' FCTR, USER and DSBL are replaced by each matching node.
    ''' </summary>
    Private Sub ParseAccDat(ByVal FieldName As String, ByVal Node As XmlNode)

        If moiiaAccDat Is Nothing Then

            moiiaAccDat = New quameTo.AccDat

        End If

        Select Case FieldName.ToUpper()

            ' ACC is checked against zero before it is set, so only a non-zero converted value
            ' blocks later ACC nodes; a first node converting to 0 leaves it open.
            Case "ACC"

                If moiiaAccDat.Acc = 0 Then

                    moiiaAccDat.Acc = GetNumericLong(Node)
                    moiiaAccDat.AccFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "ACGP"

                If moiiaAccDat.Acgp = 0 Then

                    moiiaAccDat.Acgp = GetNumericLong(Node)
                    moiiaAccDat.AcgpFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            ' Same empty-string test as the group record: the first non-empty NAME is kept and
            ' later NAME nodes are ignored. Name must not be Nothing on a new record.
            Case "NAME"

                If moiiaAccDat.Name.Length = 0 Then

                    moiiaAccDat.Name = Node.InnerText
                    moiiaAccDat.NameFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "TEXT"

                moiiaAccDat.Text = Node.InnerText
                moiiaAccDat.TextFlag = quameTo.SQLFlagConstants.UpdateField

            Case "ABBR"

                moiiaAccDat.Abbr = Node.InnerText
                moiiaAccDat.AbbrFlag = quameTo.SQLFlagConstants.UpdateField

            ' CAGP is not guarded, unlike ACGP above, so a later CAGP node replaces an earlier
            ' one.
            Case "CAGP"

                moiiaAccDat.Cagp = GetNumericLong(Node)
                moiiaAccDat.CagpFlag = quameTo.SQLFlagConstants.UpdateField

            Case "FCTR"

                moiiaAccDat.Fctr = GetNumericDouble(Node)
                moiiaAccDat.FctrFlag = quameTo.SQLFlagConstants.UpdateField

            Case "USER"

                moiiaAccDat.User = GetNumericLong(Node)
                moiiaAccDat.UserFlag = quameTo.SQLFlagConstants.UpdateField

            Case "DSBL"

                moiiaAccDat.Dsbl = GetNumericLong(Node)
                moiiaAccDat.DsblFlag = quameTo.SQLFlagConstants.UpdateField

            Case Else

                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Unsupported field in XML document " & Node.OuterXml & " - Node Ignored!", False)

        End Select

    End Sub

    ''' <summary>
    ''' Fills the part lot record, which uses the widest mix of conversions in this class: Long for
    ''' ids, counts and codes, Double for factor, cost and quantity, and GetDate for the six date
    ''' columns.
    ''' </summary>
    Private Sub ParsePartLot(ByVal FieldName As String, ByVal Node As XmlNode)

        If moiiaPartLot Is Nothing Then

            moiiaPartLot = New quameTo.PartLot

        End If

        Select Case FieldName.ToUpper()

            ' LOT, SITE and PART are guarded by a zero test and NAME by an empty-string test, so
            ' these four keep their first usable value. Every later case overwrites.
            Case "LOT"

                If moiiaPartLot.Lot = 0 Then

                    moiiaPartLot.Lot = GetNumericLong(Node)
                    moiiaPartLot.LotFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "SITE"

                If moiiaPartLot.Site = 0 Then

                    moiiaPartLot.Site = GetNumericLong(Node)
                    moiiaPartLot.SiteFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "PART"

                If moiiaPartLot.Part = 0 Then

                    moiiaPartLot.Part = GetNumericLong(Node)
                    moiiaPartLot.PartFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            ' A NAME node with empty text stores "" and sets NameFlag, and the record still reads
            ' as unnamed, so a later NAME node can replace it.
            Case "NAME"

                If moiiaPartLot.Name.Length = 0 Then

                    moiiaPartLot.Name = Node.InnerText
                    moiiaPartLot.NameFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "TEXT"

                moiiaPartLot.Text = Node.InnerText
                moiiaPartLot.TextFlag = quameTo.SQLFlagConstants.UpdateField

            Case "ABBR"

                moiiaPartLot.Abbr = Node.InnerText
                moiiaPartLot.AbbrFlag = quameTo.SQLFlagConstants.UpdateField

            ' Cost and Quantity are also read with GetNumericDouble, while Size and Prcs go
            ' through GetNumericLong, so a SIZE of 2.5 is not kept as a fraction the way a COST of
            ' 2.5 is.
            Case "FCTR"

                moiiaPartLot.Fctr = GetNumericDouble(Node)
                moiiaPartLot.FctrFlag = quameTo.SQLFlagConstants.UpdateField

            Case "PRCS"

                moiiaPartLot.Prcs = GetNumericLong(Node)
                moiiaPartLot.PrcsFlag = quameTo.SQLFlagConstants.UpdateField

            Case "SIZE"

                moiiaPartLot.Size = GetNumericLong(Node)
                moiiaPartLot.SizeFlag = quameTo.SQLFlagConstants.UpdateField

            Case "COST"

                moiiaPartLot.Cost = GetNumericDouble(Node)
                moiiaPartLot.CostFlag = quameTo.SQLFlagConstants.UpdateField

            ' HOLD, RTEST, CTEST, RCPNT, CCPNT and CLOSED all convert through GetDate. Each one
            ' overwrites on repeat and sets its own flag.
            Case "HOLD"

                moiiaPartLot.Hold = GetDate(Node)
                moiiaPartLot.HoldFlag = quameTo.SQLFlagConstants.UpdateField

            Case "RTEST"

                moiiaPartLot.Rtest = GetDate(Node)
                moiiaPartLot.RtestFlag = quameTo.SQLFlagConstants.UpdateField

            Case "CTEST"

                moiiaPartLot.Ctest = GetDate(Node)
                moiiaPartLot.CtestFlag = quameTo.SQLFlagConstants.UpdateField

            Case "RCPNT"

                moiiaPartLot.Rcpnt = GetDate(Node)
                moiiaPartLot.RcpntFlag = quameTo.SQLFlagConstants.UpdateField

            Case "CCPNT"

                moiiaPartLot.Ccpnt = GetDate(Node)
                moiiaPartLot.CcpntFlag = quameTo.SQLFlagConstants.UpdateField

            Case "CLOSED"

                moiiaPartLot.Closed = GetDate(Node)
                moiiaPartLot.ClosedFlag = quameTo.SQLFlagConstants.UpdateField

            Case "USER"

                moiiaPartLot.User = GetNumericLong(Node)
                moiiaPartLot.UserFlag = quameTo.SQLFlagConstants.UpdateField

            Case "DSBL"

                moiiaPartLot.Dsbl = GetNumericLong(Node)
                moiiaPartLot.DsblFlag = quameTo.SQLFlagConstants.UpdateField

            ' QUANTITY and UTYP come after DSBL here but are matched by name, so their order in
            ' the XML does not matter.
            Case "QUANTITY"

                moiiaPartLot.Quantity = GetNumericDouble(Node)
                moiiaPartLot.QuantityFlag = quameTo.SQLFlagConstants.UpdateField

            Case "UTYP"

                moiiaPartLot.Utyp = GetNumericLong(Node)
                moiiaPartLot.UtypFlag = quameTo.SQLFlagConstants.UpdateField

            Case Else

                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Unsupported field in XML document " & Node.OuterXml & " - Node Ignored!", False)

        End Select

    End Sub

    ''' <summary>
    ''' Fills the lot summary record; LTSM, LOT and TEST are write-once keys. The limits, counts,
    ''' statistics and start and finish times overwrite on each matching node.
    ''' </summary>
    Private Sub ParseLotSum(ByVal FieldName As String, ByVal Node As XmlNode)

        If moiiaLotSum Is Nothing Then

            moiiaLotSum = New quameTo.LotSum

        End If

        Select Case FieldName.ToUpper()

            ' With Ltsm at 0 and nodes LTSM=5 then LTSM=8, the stored value stays 5, because the
            ' second call sees a non-zero Ltsm and skips both the assignment and the flag.
            Case "LTSM"

                If moiiaLotSum.Ltsm = 0 Then

                    moiiaLotSum.Ltsm = GetNumericLong(Node)
                    moiiaLotSum.LtsmFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "LOT"

                If moiiaLotSum.Lot = 0 Then

                    moiiaLotSum.Lot = GetNumericLong(Node)
                    moiiaLotSum.LotFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "TEST"

                If moiiaLotSum.Test = 0 Then

                    moiiaLotSum.Test = GetNumericLong(Node)
                    moiiaLotSum.TestFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            ' The five limit fields USL, TAR, LSL, URL and LRL are read as Doubles. The code does
            ' not check that USL is above LSL, so values are stored as given.
            Case "USL"

                moiiaLotSum.Usl = GetNumericDouble(Node)
                moiiaLotSum.UslFlag = quameTo.SQLFlagConstants.UpdateField

            Case "TAR"

                moiiaLotSum.Tar = GetNumericDouble(Node)
                moiiaLotSum.TarFlag = quameTo.SQLFlagConstants.UpdateField

            Case "LSL"

                moiiaLotSum.Lsl = GetNumericDouble(Node)
                moiiaLotSum.LslFlag = quameTo.SQLFlagConstants.UpdateField

            Case "URL"

                moiiaLotSum.Url = GetNumericDouble(Node)
                moiiaLotSum.UrlFlag = quameTo.SQLFlagConstants.UpdateField

            Case "LRL"

                moiiaLotSum.Lrl = GetNumericDouble(Node)
                moiiaLotSum.LrlFlag = quameTo.SQLFlagConstants.UpdateField

            Case "EFLAG"

                moiiaLotSum.Eflag = GetNumericLong(Node)
                moiiaLotSum.EflagFlag = quameTo.SQLFlagConstants.UpdateField

            Case "CNT"

                moiiaLotSum.Cnt = GetNumericLong(Node)
                moiiaLotSum.CntFlag = quameTo.SQLFlagConstants.UpdateField

            Case "MEAN"

                moiiaLotSum.Mean = GetNumericDouble(Node)
                moiiaLotSum.MeanFlag = quameTo.SQLFlagConstants.UpdateField

            Case "SP"

                moiiaLotSum.Sp = GetNumericDouble(Node)
                moiiaLotSum.SpFlag = quameTo.SQLFlagConstants.UpdateField

            Case "MIN"

                moiiaLotSum.Min = GetNumericDouble(Node)
                moiiaLotSum.MinFlag = quameTo.SQLFlagConstants.UpdateField

            Case "MAX"

                moiiaLotSum.Max = GetNumericDouble(Node)
                moiiaLotSum.MaxFlag = quameTo.SQLFlagConstants.UpdateField

            ' OOS, OOR and EVCT are counts read as Longs, as is CNT, while MEAN, SP, MIN, MAX, PP
            ' and PPK are Doubles. No check ties the counts to CNT.
            Case "OOS"

                moiiaLotSum.Oos = GetNumericLong(Node)
                moiiaLotSum.OosFlag = quameTo.SQLFlagConstants.UpdateField

            Case "OOR"

                moiiaLotSum.Oor = GetNumericLong(Node)
                moiiaLotSum.OorFlag = quameTo.SQLFlagConstants.UpdateField

            Case "EVCT"

                moiiaLotSum.Evct = GetNumericLong(Node)
                moiiaLotSum.EvctFlag = quameTo.SQLFlagConstants.UpdateField

            Case "PP"

                moiiaLotSum.Pp = GetNumericDouble(Node)
                moiiaLotSum.PpFlag = quameTo.SQLFlagConstants.UpdateField

            Case "PPK"

                moiiaLotSum.Ppk = GetNumericDouble(Node)
                moiiaLotSum.PpkFlag = quameTo.SQLFlagConstants.UpdateField

            ' STTM and FNTM go through GetDate independently; no check is made that the finish
            ' time comes after the start time.
            Case "STTM"

                moiiaLotSum.Sttm = GetDate(Node)
                moiiaLotSum.SttmFlag = quameTo.SQLFlagConstants.UpdateField

            Case "FNTM"

                moiiaLotSum.Fntm = GetDate(Node)
                moiiaLotSum.FntmFlag = quameTo.SQLFlagConstants.UpdateField

            Case "USER"

                moiiaLotSum.User = GetNumericLong(Node)
                moiiaLotSum.UserFlag = quameTo.SQLFlagConstants.UpdateField

            Case "DSBL"

                moiiaLotSum.Dsbl = GetNumericLong(Node)
                moiiaLotSum.DsblFlag = quameTo.SQLFlagConstants.UpdateField

            ' Same warning-and-skip handling as the other parsers, so an unknown tag leaves the
            ' lot summary record as it was.
            Case Else

                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Unsupported field in XML document " & Node.OuterXml & " - Node Ignored!", False)

        End Select

    End Sub

#End Region

End Class
