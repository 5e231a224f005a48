' Resolves numeric keys for several lookup record types into their names and appends those names
' to an XML node that is being built. One AddResolvedNames overload exists per record type, and
' the type of the record argument picks which one runs. Each overload sets the key on the passed
' record with an equality flag, calls Find against moDatabase, and on a match appends a child
' named after the type plus "_Name". A failed lookup with a zero key that is not Required is let
' through. Any other failure checks the database connection, so a lost connection (mblnFailure
' True) can be told apart from a missing record (mblnFailure False). The DescDat overload chains
' into the DescGrp overload, using the group key of the DescDat record it found.
Imports System.Xml

Imports BelviMex.Diagnostics
Imports BelviMex.Interop


Partial Public Class UDIReader

#Region " Private Declarations "
#End Region


    ''' <summary>
    ''' Looks up the PrcsGrp record whose Prgp equals the given key and appends its name to
    ''' NodeToAddTo. Returns True when the name element was added, and False when the lookup failed
    ''' in a way the caller must handle; the reason is left in mblnFailure and mstrErrorMessage. The
    ''' PrcsGrp instance is filled in by Find, so the caller's object holds the matched record
    ''' afterwards.
    ''' </summary>
    Private Function AddResolvedNames(ByVal NodeToAddTo As XmlNode, _
                                      ByVal PrcsGrp As quameTo.PrcsGrp, _
                                      ByVal Prgp As Integer, _
                                      ByVal Required As Boolean) As Boolean

        ' Records whether Find matched. It stays True on the Catch path, because that path returns
        ' before it is read.
        Dim blnSuccess As Boolean = True
        ' Marks a zero key as one whose missing record may be tolerated, unless Required overrides
        ' it.
        Dim blnSkipConFail As Boolean = False
        Dim blnConnected As Boolean = True
        ' Built once and repeated in every log entry this call writes, so each entry shows exactly
        ' which key was searched.
        Dim strFindKeys As New System.Text.StringBuilder()

        Try
            'Find record primary keys
            PrcsGrp.Prgp = Prgp
            ' The key value and this WhereEqual flag must both be set before Find, which then
            ' selects the row whose Prgp equals the key.
            PrcsGrp.PrgpFlag = quameTo.SQLFlagConstants.WhereEqual
            strFindKeys.Append("PrimaryKey [PrcsGrp.Prgp] '" & Prgp.ToString & "'" & vbNewLine)

            ' Example: with Prgp 0, Required False and no matching row, the failure block is
            ' skipped, the name element is still added, and the call returns True. With Prgp 0 and
            ' Required True, the same miss is handled like a nonzero key.
            If Prgp = 0 Then blnSkipConFail = True
            ' At logging level 4 and above, the key and the whole in-process document are logged
            ' before the lookup. FormatXml therefore only runs for this entry at those levels.
            If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Finding PrcsGrp record..." & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strFindKeys.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & Me.FormatXml(NodeToAddTo), False)
            'Attempt to find primary key record
            If Not PrcsGrp.Find(moDatabase, 0) Then
                ' Read only after the Try block, where a miss and a hit both lead to True. The
                ' condition below decides whether a miss is instead an error.
                blnSuccess = False
                ' Not binds tighter than Or, so this reads (Not blnSkipConFail) Or Required. Every
                ' nonzero key enters the block, and a zero key enters it only when Required is
                ' True.
                If Not (blnSkipConFail) Or Required Then
                    ' A failed Find can mean either no row or no database. This check separates
                    ' the two so the caller gets a different failure flag for each.
                    blnConnected = moDatabase.CheckConnection(False)
                    If Not blnConnected Then
                        ' Connection lost: mblnFailure is set True, the same flag the Catch path
                        ' sets, and the message tells the log reader retrying continues.
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Lost"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & " - Will keep retrying" & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strFindKeys.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & Me.FormatXml(NodeToAddTo), False)
                        ' Returning here skips AddNode, so no name element is appended for this
                        ' key.
                        Return False
                    Else
                        ' Connection is fine, so the row itself is absent. mblnFailure is cleared
                        ' so the caller can tell this skip apart from a connection or exception
                        ' failure.
                        mblnFailure = False
                        mstrErrorMessage = ("Corrupted Record - Skipped!")
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & "Database connection is good and all primary keys present." & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strFindKeys.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & Me.FormatXml(NodeToAddTo), False)
                        ' Returns False without appending a name, the same result as the
                        ' connection-lost case. Only mblnFailure differs between the two.
                        Return False
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception from Find, the logger or the key setup lands here and is treated as a
            ' hard failure.
            mblnFailure = True
            mstrErrorMessage = "Failure resolving PrcsGrp record!"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strFindKeys.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & Me.FormatXml(NodeToAddTo), False)
            ' The status engine is optional and is told only on this exception path; the two
            ' lookup-failure paths above only log.
            If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            Return False
        End Try

        ' Reached on a match and on a tolerated zero-key miss. In the miss case the element holds
        ' whatever Name the record carries after the unmatched Find.
        Me.AddNode(NodeToAddTo, ("PrcsGrp_Name"), PrcsGrp.Name)
        ' Both branches return True here, so a tolerated miss and a match give the caller the same
        ' result.
        If Not blnSuccess Then Return True

        Return True

    End Function

    ''' <summary>
    ''' Same lookup as the PrcsGrp overload, for a PartGrp record keyed by Ptgp. It appends
    ''' PartGrp_Name and follows the same True and False rules and shared-field updates.
    ''' </summary>
    Private Function AddResolvedNames(ByVal NodeToAddTo As XmlNode, _
                                      ByVal PartGrp As quameTo.PartGrp, _
                                      ByVal Ptgp As Integer, _
                                      ByVal Required As Boolean) As Boolean

        Dim blnSuccess As Boolean = True
        Dim blnSkipConFail As Boolean = False
        Dim blnConnected As Boolean = True
        Dim strFindKeys As New System.Text.StringBuilder()

        Try
            'Find record primary keys
            PartGrp.Ptgp = Ptgp
            ' Ptgp and this flag together form the only filter Find uses here.
            PartGrp.PtgpFlag = quameTo.SQLFlagConstants.WhereEqual
            strFindKeys.Append("PrimaryKey [PartGrp.Ptgp] '" & Ptgp.ToString & "'" & vbNewLine)

            ' A zero Ptgp lets a missing PartGrp row pass when Required is False.
            If Ptgp = 0 Then blnSkipConFail = True
            If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Finding PartGrp record..." & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strFindKeys.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & Me.FormatXml(NodeToAddTo), False)
            'Attempt to find primary key record
            If Not PartGrp.Find(moDatabase, 0) Then
                blnSuccess = False
                ' Every nonzero Ptgp, or a zero Ptgp with Required True, makes a miss an error
                ' here.
                If Not (blnSkipConFail) Or Required Then
                    blnConnected = moDatabase.CheckConnection(False)
                    If Not blnConnected Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Lost"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & " - Will keep retrying" & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strFindKeys.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & Me.FormatXml(NodeToAddTo), False)
                        Return False
                    Else
                        ' The row is absent while the database answers. mblnFailure False marks
                        ' this as a skip rather than a connection failure.
                        mblnFailure = False
                        mstrErrorMessage = ("Corrupted Record - Skipped!")
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & "Database connection is good and all primary keys present." & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strFindKeys.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & Me.FormatXml(NodeToAddTo), False)
                        Return False
                    End If
                End If
            End If
        Catch ex As Exception
            mblnFailure = True
            mstrErrorMessage = "Failure resolving PartGrp record!"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strFindKeys.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & Me.FormatXml(NodeToAddTo), False)
            ' Only this exception path reports to the status engine.
            If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            Return False
        End Try

        ' Runs for a match or a tolerated zero-key miss; both then return True.
        Me.AddNode(NodeToAddTo, ("PartGrp_Name"), PartGrp.Name)
        If Not blnSuccess Then Return True

        Return True

    End Function

    ''' <summary>
    ''' Resolves a MeasTyp record by Mtyp and appends MeasTyp_Name, with the same error handling as
    ''' the other overloads.
    ''' </summary>
    Private Function AddResolvedNames(ByVal NodeToAddTo As XmlNode, _
                                      ByVal MeasTyp As quameTo.MeasTyp, _
                                      ByVal Mtyp As Integer, _
                                      ByVal Required As Boolean) As Boolean

        Dim blnSuccess As Boolean = True
        Dim blnSkipConFail As Boolean = False
        Dim blnConnected As Boolean = True
        Dim strFindKeys As New System.Text.StringBuilder()

        Try
            'Find record primary keys
            MeasTyp.Mtyp = Mtyp
            MeasTyp.MtypFlag = quameTo.SQLFlagConstants.WhereEqual
            strFindKeys.Append("PrimaryKey [MeasTyp.Mtyp] '" & Mtyp.ToString & "'" & vbNewLine)

            ' Example: Mtyp 0 with Required False turns a miss into a True result with the name
            ' element still added. Mtyp 5 with no row and a live connection returns False with
            ' mblnFailure False.
            If Mtyp = 0 Then blnSkipConFail = True
            If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Finding MeasTyp record..." & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strFindKeys.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & Me.FormatXml(NodeToAddTo), False)
            'Attempt to find primary key record
            If Not MeasTyp.Find(moDatabase, 0) Then
                blnSuccess = False
                ' The Required argument is the only way to make a zero Mtyp miss count as an
                ' error.
                If Not (blnSkipConFail) Or Required Then
                    blnConnected = moDatabase.CheckConnection(False)
                    If Not blnConnected Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Lost"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & " - Will keep retrying" & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strFindKeys.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & Me.FormatXml(NodeToAddTo), False)
                        Return False
                    Else
                        ' mblnFailure False here distinguishes a missing MeasTyp row from a lost
                        ' connection.
                        mblnFailure = False
                        mstrErrorMessage = ("Corrupted Record - Skipped!")
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & "Database connection is good and all primary keys present." & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strFindKeys.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & Me.FormatXml(NodeToAddTo), False)
                        Return False
                    End If
                End If
            End If
        Catch ex As Exception
            mblnFailure = True
            mstrErrorMessage = "Failure resolving MeasTyp record!"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strFindKeys.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & Me.FormatXml(NodeToAddTo), False)
            If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            Return False
        End Try

        ' Both a match and a tolerated miss reach this line.
        Me.AddNode(NodeToAddTo, ("MeasTyp_Name"), MeasTyp.Name)
        If Not blnSuccess Then Return True

        Return True

    End Function

    ''' <summary>
    ''' Resolves a JobGrp record by Jbgp and appends JobGrp_Name. It follows the same rules for zero
    ''' keys, Required, connection checks and shared fields.
    ''' </summary>
    Private Function AddResolvedNames(ByVal NodeToAddTo As XmlNode, _
                                      ByVal JobGrp As quameTo.JobGrp, _
                                      ByVal Jbgp As Integer, _
                                      ByVal Required As Boolean) As Boolean

        Dim blnSuccess As Boolean = True
        Dim blnSkipConFail As Boolean = False
        Dim blnConnected As Boolean = True
        Dim strFindKeys As New System.Text.StringBuilder()

        Try
            'Find record primary keys
            JobGrp.Jbgp = Jbgp
            JobGrp.JbgpFlag = quameTo.SQLFlagConstants.WhereEqual
            strFindKeys.Append("PrimaryKey [JobGrp.Jbgp] '" & Jbgp.ToString & "'" & vbNewLine)

            ' Zero Jbgp is the only key value whose miss can be let through.
            If Jbgp = 0 Then blnSkipConFail = True
            If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Finding JobGrp record..." & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strFindKeys.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & Me.FormatXml(NodeToAddTo), False)
            'Attempt to find primary key record
            If Not JobGrp.Find(moDatabase, 0) Then
                blnSuccess = False
                If Not (blnSkipConFail) Or Required Then
                    ' Checked only after a miss that counts as an error, so a successful Find
                    ' never pays for this call.
                    blnConnected = moDatabase.CheckConnection(False)
                    If Not blnConnected Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Lost"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & " - Will keep retrying" & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strFindKeys.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & Me.FormatXml(NodeToAddTo), False)
                        Return False
                    Else
                        ' Row missing with a good connection: logged as a skipped corrupted
                        ' record, with mblnFailure cleared.
                        mblnFailure = False
                        mstrErrorMessage = ("Corrupted Record - Skipped!")
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & "Database connection is good and all primary keys present." & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strFindKeys.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & Me.FormatXml(NodeToAddTo), False)
                        Return False
                    End If
                End If
            End If
        Catch ex As Exception
            mblnFailure = True
            mstrErrorMessage = "Failure resolving JobGrp record!"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strFindKeys.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & Me.FormatXml(NodeToAddTo), False)
            ' Only this exception path reports to the status engine.
            If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            Return False
        End Try

        ' Added after any tolerated outcome; both paths below then return True.
        Me.AddNode(NodeToAddTo, ("JobGrp_Name"), JobGrp.Name)
        If Not blnSuccess Then Return True

        Return True

    End Function

    ''' <summary>
    ''' Resolves a DescGrp record by Dsgp and appends DescGrp_Name. The DescDat overload also calls
    ''' it with Required True, so a zero group key there is treated as an error.
    ''' </summary>
    Private Function AddResolvedNames(ByVal NodeToAddTo As XmlNode, _
                                      ByVal DescGrp As quameTo.DescGrp, _
                                      ByVal Dsgp As Integer, _
                                      ByVal Required As Boolean) As Boolean

        Dim blnSuccess As Boolean = True
        Dim blnSkipConFail As Boolean = False
        Dim blnConnected As Boolean = True
        Dim strFindKeys As New System.Text.StringBuilder()

        Try
            'Find record primary keys
            DescGrp.Dsgp = Dsgp
            DescGrp.DsgpFlag = quameTo.SQLFlagConstants.WhereEqual
            strFindKeys.Append("PrimaryKey [DescGrp.Dsgp] '" & Dsgp.ToString & "'" & vbNewLine)

            ' When reached from the DescDat overload, this flag has no effect, because Required is
            ' True on that call.
            If Dsgp = 0 Then blnSkipConFail = True
            If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Finding DescGrp record..." & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strFindKeys.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & Me.FormatXml(NodeToAddTo), False)
            'Attempt to find primary key record
            If Not DescGrp.Find(moDatabase, 0) Then
                blnSuccess = False
                If Not (blnSkipConFail) Or Required Then
                    blnConnected = moDatabase.CheckConnection(False)
                    If Not blnConnected Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Lost"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & " - Will keep retrying" & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strFindKeys.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & Me.FormatXml(NodeToAddTo), False)
                        Return False
                    Else
                        ' mblnFailure False marks a missing DescGrp row that was skipped, not a
                        ' connection failure.
                        mblnFailure = False
                        mstrErrorMessage = ("Corrupted Record - Skipped!")
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & "Database connection is good and all primary keys present." & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strFindKeys.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & Me.FormatXml(NodeToAddTo), False)
                        Return False
                    End If
                End If
            End If
        Catch ex As Exception
            mblnFailure = True
            mstrErrorMessage = "Failure resolving DescGrp record!"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strFindKeys.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & Me.FormatXml(NodeToAddTo), False)
            If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            Return False
        End Try

        ' Added for a match or a tolerated zero-key miss.
        Me.AddNode(NodeToAddTo, ("DescGrp_Name"), DescGrp.Name)
        If Not blnSuccess Then Return True

        Return True

    End Function

    ''' <summary>
    ''' Resolves a DescDat record by Desc and appends DescDat_Name. When the row is found, it also
    ''' resolves the DescGrp named by the record's Dsgp, so the node gains both names in that order.
    ''' Only this overload chains into another lookup.
    ''' </summary>
    Private Function AddResolvedNames(ByVal NodeToAddTo As XmlNode, _
                                      ByVal DescDat As quameTo.DescDat, _
                                      ByVal Desc As Integer, _
                                      ByVal Required As Boolean) As Boolean

        Dim blnSuccess As Boolean = True
        Dim blnSkipConFail As Boolean = False
        Dim blnConnected As Boolean = True
        Dim strFindKeys As New System.Text.StringBuilder()

        Try
            'Find record primary keys
            DescDat.Desc = Desc
            DescDat.DescFlag = quameTo.SQLFlagConstants.WhereEqual
            strFindKeys.Append("PrimaryKey [DescDat.Desc] '" & Desc.ToString & "'" & vbNewLine)

            ' A zero Desc with Required False tolerates the miss and returns before the group
            ' lookup below is tried.
            If Desc = 0 Then blnSkipConFail = True
            If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Finding DescDat record..." & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strFindKeys.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & Me.FormatXml(NodeToAddTo), False)
            'Attempt to find primary key record
            If Not DescDat.Find(moDatabase, 0) Then
                blnSuccess = False
                ' Every nonzero Desc miss, or a zero Desc with Required True, is handled as an
                ' error before any group lookup.
                If Not (blnSkipConFail) Or Required Then
                    blnConnected = moDatabase.CheckConnection(False)
                    If Not blnConnected Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Lost"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & " - Will keep retrying" & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strFindKeys.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & Me.FormatXml(NodeToAddTo), False)
                        Return False
                    Else
                        ' A missing DescDat row with a live connection clears mblnFailure, and no
                        ' name or group element is added.
                        mblnFailure = False
                        mstrErrorMessage = ("Corrupted Record - Skipped!")
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & "Database connection is good and all primary keys present." & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strFindKeys.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & Me.FormatXml(NodeToAddTo), False)
                        Return False
                    End If
                End If
            End If
        Catch ex As Exception
            mblnFailure = True
            mstrErrorMessage = "Failure resolving DescDat record!"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strFindKeys.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & Me.FormatXml(NodeToAddTo), False)
            If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            Return False
        End Try

        Me.AddNode(NodeToAddTo, ("DescDat_Name"), DescDat.Name)
        ' Here the early return matters: on a tolerated miss it skips the DescGrp lookup, since no
        ' found record exists to supply Dsgp.
        If Not blnSuccess Then Return True

        ' Uses the Dsgp read from the found DescDat row on a fresh DescGrp instance, with Required
        ' True, so even a zero group key that finds nothing returns False. A False from the nested
        ' call passes straight up, and its mblnFailure and mstrErrorMessage values stay in place.
        If Not Me.AddResolvedNames(NodeToAddTo, New quameTo.DescGrp, DescDat.Dsgp, True) Then Return False

        Return True

    End Function

    ''' <summary>
    ''' Resolves a DefGrp record by Dfgp and appends DefGrp_Name, with the same rules for zero keys,
    ''' Required, connection checks and shared fields as the other overloads.
    ''' </summary>
    Private Function AddResolvedNames(ByVal NodeToAddTo As XmlNode, _
                                      ByVal DefGrp As quameTo.DefGrp, _
                                      ByVal Dfgp As Integer, _
                                      ByVal Required As Boolean) As Boolean

        Dim blnSuccess As Boolean = True
        Dim blnSkipConFail As Boolean = False
        Dim blnConnected As Boolean = True
        Dim strFindKeys As New System.Text.StringBuilder()

        Try
            'Find record primary keys
            DefGrp.Dfgp = Dfgp
            DefGrp.DfgpFlag = quameTo.SQLFlagConstants.WhereEqual
            strFindKeys.Append("PrimaryKey [DefGrp.Dfgp] '" & Dfgp.ToString & "'" & vbNewLine)

            ' A zero Dfgp lets a missing DefGrp row pass only when Required is False.
            If Dfgp = 0 Then blnSkipConFail = True
            If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Finding DefGrp record..." & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strFindKeys.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & Me.FormatXml(NodeToAddTo), False)
            'Attempt to find primary key record
            If Not DefGrp.Find(moDatabase, 0) Then
                blnSuccess = False
                If Not (blnSkipConFail) Or Required Then
                    blnConnected = moDatabase.CheckConnection(False)
                    If Not blnConnected Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Lost"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & " - Will keep retrying" & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strFindKeys.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & Me.FormatXml(NodeToAddTo), False)
                        Return False
                    Else
                        ' A missing row with a good connection clears mblnFailure and returns
                        ' False without adding a name.
                        mblnFailure = False
                        mstrErrorMessage = ("Corrupted Record - Skipped!")
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & "Database connection is good and all primary keys present." & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strFindKeys.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & Me.FormatXml(NodeToAddTo), False)
                        Return False
                    End If
                End If
            End If
        Catch ex As Exception
            mblnFailure = True
            mstrErrorMessage = "Failure resolving DefGrp record!"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strFindKeys.ToString & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & Me.FormatXml(NodeToAddTo), False)
            ' The status engine is optional and is notified only on this exception path.
            If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            Return False
        End Try

        ' Added after a match or a tolerated zero-key miss, and both then return True.
        Me.AddNode(NodeToAddTo, ("DefGrp_Name"), DefGrp.Name)
        If Not blnSuccess Then Return True

        Return True

    End Function


End Class
