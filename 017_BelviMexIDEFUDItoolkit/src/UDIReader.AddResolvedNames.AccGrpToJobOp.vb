' Resolves integer keys into readable fields by looking up related records and appending their
' values as child nodes of an XML node being built. Each overload puts the key and a WhereEqual
' flag on a fresh record object, calls Find against the shared moDatabase, and on a miss calls
' CheckConnection to tell a lost connection from a missing row. Outcomes are reported through the
' shared fields mblnFailure and mstrErrorMessage and through moEventLogger. After a successful
' lookup, several overloads call the overload for a parent record, always with Required set to
' True. The chains are AccLink and AccDat to AccGrp, PartLot to PartDat, LotSum to PartLot and
' TestDat, and JobOp to JobDat, so one call can add fields from a whole chain.
#Region "Imports"

Imports System.Text
Imports System.Xml

#End Region

Partial Public Class UDIReader

#Region "Class Variables"

#End Region

    ''' <summary>
    ''' AccGrp lookup that adds only AccGrp_Name and calls nothing further, so it ends the AccLink
    ''' and AccDat chains. It returns True when the record is found, or when a zero key is missing
    ''' and Required is False; otherwise it returns False.
    ''' </summary>
    Private Function AddResolvedNames(ByVal NodeToAddTo As XmlNode, ByVal AccGrp As BelviMex.Interop.quameTo.AccGrp, ByVal Acgp As Integer, ByVal Required As Boolean) As Boolean

        ' Starts True and is set False only after a failed Find, so the code after the Try can
        ' tell a real hit from a tolerated miss.
        Dim blnFound As Boolean = True
        ' A zero key is the only case where a failed lookup can be accepted, and only when
        ' Required is False.
        Dim blnZero As Boolean = False
        Dim blnConnectionGood As Boolean = True

        ' Declared outside the Try so the Catch block can still log the key text. If the exception
        ' comes before the Append, that section of the log is empty.
        Dim oSql As New StringBuilder

        Try

            ' Find receives only the database and 0, so the search criteria must travel on the
            ' record object itself. Both the key and its WhereEqual flag have to be set before
            ' Find runs.
            AccGrp.Acgp = Acgp
            AccGrp.AcgpFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual

            ' This text is used only in log messages, where it shows which key was searched. It is
            ' never sent to the database.
            With oSql
                .Append("PrimaryKey [AccGrp.Acgp] '" & Acgp.ToString & "'" & vbCrLf)
            End With

            If Acgp = 0 Then
                blnZero = True
            End If

            ' FormatXml serializes the whole node in progress. The trace is built only when the
            ' logging level is 4 or higher, so normal runs avoid that cost.
            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                    "Finding AccGrp record..." & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & oSql.ToString & vbCrLf _
                    & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)
            End If

            If AccGrp.Find(moDatabase, 0) = False Then

                blnFound = False

                ' Decision on a miss: Acgp=0 with Required=False falls through silently; Acgp=0
                ' with Required=True is an error; Acgp=17 is an error whatever Required is. A
                ' nonzero key is therefore always expected to exist.
                If blnZero = False Or Required = True Then

                    ' Re-checking the connection after a failed Find separates a database outage
                    ' from a record that is truly absent. Both cases take the same Find=False
                    ' path.
                    blnConnectionGood = moDatabase.CheckConnection(False)

                    If blnConnectionGood = False Then

                        ' mblnFailure True together with the "Will keep retrying" text marks this
                        ' as a connection problem rather than a data problem, even though both
                        ' branches return False.
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Lost"

                        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                            mstrErrorMessage & " - Will keep retrying" & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & oSql.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)

                        Return False

                    Else

                        ' mblnFailure is cleared here, so a caller reading the shared fields sees
                        ' a skipped, corrupted record rather than a failure. The False return
                        ' still stops the document's resolution.
                        mblnFailure = False
                        mstrErrorMessage = "Corrupted Record - Skipped!"

                        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                            mstrErrorMessage & vbCrLf & "Database connection is good and all primary keys present." & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & oSql.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)

                        Return False

                    End If

                End If

            End If


        Catch ex As Exception

            ' Only the exception path also reports to moStatusEngine. The not-found paths just log
            ' and return, and the status engine is optional, hence the Nothing check.
            mblnFailure = True
            mstrErrorMessage = "Failure resolving AccGrp record!"

            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                mstrErrorMessage & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & oSql.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)

            If moStatusEngine Is Nothing = False Then
                moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            End If

            Return False

        End Try

        ' Reached on a hit, or on a tolerated zero-key miss. In the miss case the node receives
        ' whatever Name the record object holds without a successful Find.
        AddNode(NodeToAddTo, "AccGrp_Name", AccGrp.Name)

        If blnFound = False Then
            Return True
        End If


        Return True

    End Function

    ''' <summary>
    ''' AccLink lookup that copies six raw values into the node and then resolves the group named by
    ''' the link's Acgp through the AccGrp overload.
    ''' </summary>
    Private Function AddResolvedNames(ByVal NodeToAddTo As XmlNode, ByVal AccLink As BelviMex.Interop.quameTo.AccLink, ByVal Link As Integer, ByVal Required As Boolean) As Boolean

        Dim blnFound As Boolean = True
        Dim blnZero As Boolean = False
        Dim blnConnectionGood As Boolean = True

        Dim oSql As New StringBuilder

        Try

            ' The key and its flag must be set on the object before Find; see the AccGrp overload
            ' for the same pattern.
            AccLink.Link = Link
            AccLink.LinkFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual

            With oSql
                .Append("PrimaryKey [AccLink.Link] '" & Link.ToString & "'" & vbCrLf)
            End With

            If Link = 0 Then
                blnZero = True
            End If

            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                    "Finding AccLink record..." & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & oSql.ToString & vbCrLf _
                    & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)
            End If

            If AccLink.Find(moDatabase, 0) = False Then

                blnFound = False

                ' Same rule as the other overloads: Link=0 may be missing only when Required is
                ' False.
                If blnZero = False Or Required = True Then

                    blnConnectionGood = moDatabase.CheckConnection(False)

                    If blnConnectionGood = False Then

                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Lost"

                        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                            mstrErrorMessage & " - Will keep retrying" & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & oSql.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)

                        Return False

                    Else

                        mblnFailure = False
                        mstrErrorMessage = "Corrupted Record - Skipped!"

                        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                            mstrErrorMessage & vbCrLf & "Database connection is good and all primary keys present." & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & oSql.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)

                        Return False

                    End If

                End If

            End If


        Catch ex As Exception

            mblnFailure = True
            mstrErrorMessage = "Failure resolving AccLink record!"

            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                mstrErrorMessage & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & oSql.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)

            If moStatusEngine Is Nothing = False Then
                moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            End If

            Return False

        End Try

        ' These six values are added exactly as stored on the AccLink record, with no lookups of
        ' their own. Only Acgp is resolved further below.
        AddNode(NodeToAddTo, "AccLink_Ptgp", AccLink.Ptgp)
        AddNode(NodeToAddTo, "AccLink_Part", AccLink.Part)
        AddNode(NodeToAddTo, "AccLink_Prgp", AccLink.Prgp)
        AddNode(NodeToAddTo, "AccLink_Prcs", AccLink.Prcs)
        AddNode(NodeToAddTo, "AccLink_Tsgp", AccLink.Tsgp)
        AddNode(NodeToAddTo, "AccLink_Test", AccLink.Test)

        ' On a tolerated zero-key miss the record's Acgp does not come from a real row, so
        ' returning here avoids looking up a parent that was never read.
        If blnFound = False Then
            Return True
        End If


        ' Required=True means a zero Acgp must also resolve. When this inner call fails, it has
        ' already set mblnFailure and mstrErrorMessage, and the nodes added above stay in the
        ' document.
        If AddResolvedNames(NodeToAddTo, New BelviMex.Interop.quameTo.AccGrp, AccLink.Acgp, True) = False Then
            Return False
        End If


        Return True

    End Function

    ''' <summary>
    ''' AccDat lookup that adds AccDat_Name, then resolves its account group through the AccGrp
    ''' overload, like the AccLink overload.
    ''' </summary>
    Private Function AddResolvedNames(ByVal NodeToAddTo As XmlNode, ByVal AccDat As BelviMex.Interop.quameTo.AccDat, ByVal Acc As Integer, ByVal Required As Boolean) As Boolean

        Dim blnFound As Boolean = True
        Dim blnZero As Boolean = False
        Dim blnConnectionGood As Boolean = True

        Dim oSql As New StringBuilder

        Try

            AccDat.Acc = Acc
            AccDat.AccFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual

            With oSql
                .Append("PrimaryKey [AccDat.Acc] '" & Acc.ToString & "'" & vbCrLf)
            End With

            ' Acc=0 is the only key value that can miss without an error, and only when Required
            ' is False.
            If Acc = 0 Then
                blnZero = True
            End If

            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                    "Finding AccDat record..." & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & oSql.ToString & vbCrLf _
                    & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)
            End If

            ' Find reads its criteria from the Acc and AccFlag values set just above.
            If AccDat.Find(moDatabase, 0) = False Then

                blnFound = False

                If blnZero = False Or Required = True Then

                    blnConnectionGood = moDatabase.CheckConnection(False)

                    If blnConnectionGood = False Then

                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Lost"

                        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                            mstrErrorMessage & " - Will keep retrying" & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & oSql.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)

                        Return False

                    Else

                        mblnFailure = False
                        mstrErrorMessage = "Corrupted Record - Skipped!"

                        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                            mstrErrorMessage & vbCrLf & "Database connection is good and all primary keys present." & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & oSql.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)

                        Return False

                    End If

                End If

            End If


        Catch ex As Exception

            mblnFailure = True
            mstrErrorMessage = "Failure resolving AccDat record!"

            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                mstrErrorMessage & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & oSql.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)

            If moStatusEngine Is Nothing = False Then
                moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            End If

            Return False

        End Try

        ' Added before the parent lookup, so in the XML AccDat_Name comes before AccGrp_Name.
        AddNode(NodeToAddTo, "AccDat_Name", AccDat.Name)

        ' Skips the parent lookup when Find missed, since AccDat.Acgp was never loaded from a row.
        If blnFound = False Then
            Return True
        End If


        ' Failure in the AccGrp lookup is passed up unchanged; the error state it set stays in the
        ' shared fields.
        If AddResolvedNames(NodeToAddTo, New BelviMex.Interop.quameTo.AccGrp, AccDat.Acgp, True) = False Then
            Return False
        End If


        Return True

    End Function

    ''' <summary>
    ''' PartLot lookup that adds PartLot_Name, then resolves the part named by the lot through the
    ''' PartDat overload with Required set to True.
    ''' </summary>
    Private Function AddResolvedNames(ByVal NodeToAddTo As XmlNode, ByVal PartLot As BelviMex.Interop.quameTo.PartLot, ByVal Lot As Integer, ByVal Required As Boolean) As Boolean

        Dim blnFound As Boolean = True
        Dim blnZero As Boolean = False
        Dim blnConnectionGood As Boolean = True

        Dim oSql As New StringBuilder

        Try

            PartLot.Lot = Lot
            PartLot.LotFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual

            With oSql
                .Append("PrimaryKey [PartLot.Lot] '" & Lot.ToString & "'" & vbCrLf)
            End With

            ' Lot=0 with Required=False is the only miss that does not end in an error.
            If Lot = 0 Then
                blnZero = True
            End If

            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                    "Finding PartLot record..." & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & oSql.ToString & vbCrLf _
                    & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)
            End If

            If PartLot.Find(moDatabase, 0) = False Then

                blnFound = False

                ' A nonzero Lot that is not found is always treated as either a lost connection or
                ' a corrupted record.
                If blnZero = False Or Required = True Then

                    blnConnectionGood = moDatabase.CheckConnection(False)

                    If blnConnectionGood = False Then

                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Lost"

                        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                            mstrErrorMessage & " - Will keep retrying" & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & oSql.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)

                        Return False

                    Else

                        mblnFailure = False
                        mstrErrorMessage = "Corrupted Record - Skipped!"

                        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                            mstrErrorMessage & vbCrLf & "Database connection is good and all primary keys present." & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & oSql.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)

                        Return False

                    End If

                End If

            End If


        Catch ex As Exception

            mblnFailure = True
            mstrErrorMessage = "Failure resolving PartLot record!"

            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                mstrErrorMessage & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & oSql.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)

            If moStatusEngine Is Nothing = False Then
                moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            End If

            Return False

        End Try

        ' Written for hits and for tolerated zero-key misses alike; see the AccGrp overload for
        ' what the miss case adds.
        AddNode(NodeToAddTo, "PartLot_Name", PartLot.Name)

        ' No PartDat lookup on a miss, because PartLot.Part was never read from the database.
        If blnFound = False Then
            Return True
        End If


        ' Called by the LotSum overload as well, so a LotSum lookup can reach three levels:
        ' LotSum, PartLot, PartDat.
        If AddResolvedNames(NodeToAddTo, New BelviMex.Interop.quameTo.PartDat, PartLot.Part, True) = False Then
            Return False
        End If


        Return True

    End Function

    ''' <summary>
    ''' LotSum lookup that adds no node of its own and contributes only through its PartLot and
    ''' TestDat lookups.
    ''' </summary>
    Private Function AddResolvedNames(ByVal NodeToAddTo As XmlNode, ByVal LotSum As BelviMex.Interop.quameTo.LotSum, ByVal Ltsm As Integer, ByVal Required As Boolean) As Boolean

        Dim blnFound As Boolean = True
        Dim blnZero As Boolean = False
        Dim blnConnectionGood As Boolean = True

        Dim oSql As New StringBuilder

        Try

            LotSum.Ltsm = Ltsm
            LotSum.LtsmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual

            With oSql
                .Append("PrimaryKey [LotSum.Ltsm] '" & Ltsm.ToString & "'" & vbCrLf)
            End With

            ' As elsewhere, only Ltsm=0 with Required=False allows a silent miss. In that case
            ' this overload adds nothing at all to the node.
            If Ltsm = 0 Then
                blnZero = True
            End If

            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                    "Finding LotSum record..." & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & oSql.ToString & vbCrLf _
                    & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)
            End If

            If LotSum.Find(moDatabase, 0) = False Then

                blnFound = False

                If blnZero = False Or Required = True Then

                    blnConnectionGood = moDatabase.CheckConnection(False)

                    If blnConnectionGood = False Then

                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Lost"

                        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                            mstrErrorMessage & " - Will keep retrying" & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & oSql.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)

                        Return False

                    Else

                        mblnFailure = False
                        mstrErrorMessage = "Corrupted Record - Skipped!"

                        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                            mstrErrorMessage & vbCrLf & "Database connection is good and all primary keys present." & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & oSql.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)

                        Return False

                    End If

                End If

            End If


        Catch ex As Exception

            mblnFailure = True
            mstrErrorMessage = "Failure resolving LotSum record!"

            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                mstrErrorMessage & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & oSql.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)

            If moStatusEngine Is Nothing = False Then
                moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            End If

            Return False

        End Try

        ' Without a found LotSum row, Lot and Test were not read from the database, so neither
        ' parent is looked up.
        If blnFound = False Then
            Return True
        End If


        ' PartLot is resolved first, so its fields, and the PartDat fields it adds, come before
        ' the TestDat fields in the node. If it fails, TestDat is never tried.
        If AddResolvedNames(NodeToAddTo, New BelviMex.Interop.quameTo.PartLot, LotSum.Lot, True) = False Then
            Return False
        End If

        ' TestDat is also resolved with Required=True, so a zero LotSum.Test must match a record
        ' or the whole LotSum resolution returns False.
        If AddResolvedNames(NodeToAddTo, New BelviMex.Interop.quameTo.TestDat, LotSum.Test, True) = False Then
            Return False
        End If


        Return True

    End Function

    ''' <summary>
    ''' JobOp lookup that adds JobOp_Name, then resolves the job named by JobOp.Job through the
    ''' JobDat overload with Required set to True.
    ''' </summary>
    Private Function AddResolvedNames(ByVal NodeToAddTo As XmlNode, ByVal JobOp As BelviMex.Interop.quameTo.JobOp, ByVal Jbop As Integer, ByVal Required As Boolean) As Boolean

        Dim blnFound As Boolean = True
        Dim blnZero As Boolean = False
        Dim blnConnectionGood As Boolean = True

        Dim oSql As New StringBuilder

        Try

            JobOp.Jbop = Jbop
            JobOp.JbopFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual

            With oSql
                .Append("PrimaryKey [JobOp.Jbop] '" & Jbop.ToString & "'" & vbCrLf)
            End With

            ' Jbop=0 is the only key value that can miss without an error, and only when Required
            ' is False.
            If Jbop = 0 Then
                blnZero = True
            End If

            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                    "Finding JobOp record..." & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & oSql.ToString & vbCrLf _
                    & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)
            End If

            If JobOp.Find(moDatabase, 0) = False Then

                blnFound = False

                If blnZero = False Or Required = True Then

                    blnConnectionGood = moDatabase.CheckConnection(False)

                    If blnConnectionGood = False Then

                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Lost"

                        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                            mstrErrorMessage & " - Will keep retrying" & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & oSql.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)

                        Return False

                    Else

                        ' Cleared to show a skipped record rather than a connection failure,
                        ' matching the other overloads.
                        mblnFailure = False
                        mstrErrorMessage = "Corrupted Record - Skipped!"

                        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                            mstrErrorMessage & vbCrLf & "Database connection is good and all primary keys present." & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & oSql.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)

                        Return False

                    End If

                End If

            End If


        Catch ex As Exception

            mblnFailure = True
            mstrErrorMessage = "Failure resolving JobOp record!"

            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                mstrErrorMessage & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & oSql.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)

            If moStatusEngine Is Nothing = False Then
                moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            End If

            Return False

        End Try

        ' Written before the JobDat lookup, so JobOp_Name comes before any JobDat fields in the
        ' node.
        AddNode(NodeToAddTo, "JobOp_Name", JobOp.Name)

        ' A tolerated miss returns here, because JobOp.Job was never loaded from a row.
        If blnFound = False Then
            Return True
        End If


        ' A False from the JobDat lookup is passed straight up; its error message replaces any
        ' earlier value in mstrErrorMessage.
        If AddResolvedNames(NodeToAddTo, New BelviMex.Interop.quameTo.JobDat, JobOp.Job, True) = False Then
            Return False
        End If


        Return True

    End Function

End Class
