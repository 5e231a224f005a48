Imports System.IO.Stream
Imports System.Text

Imports BelviMex.Diagnostics
Imports BelviMex.Interop

Partial Public Class UDIReader

#Region "Member Variables"

#End Region 'Member Variables

#Region "Private Methods"

#Region "AddResolvedNames"

#Region "NetInf"

    'This method is called in lieu of passing in a record counter. Assume that a count should only
    ' be done with a keyed or looping read of records.
    Private Function AddResolvedNames(ByVal NodeToAddTo As Xml.XmlNode, ByVal NetInf As quameTo.NetInf, ByVal Net As Integer, ByVal Required As Boolean) As Boolean

        'Add the name to the specific node which was provided
        Dim blnResolved As Boolean = True
        ' Looks up NetInf by its Net key and adds NetInf_Name under NodeToAddTo. It returns True
        ' on success or on a tolerated empty key, and False on a lost connection, a missing record
        ' or an exception.
        Dim blnIsEmpty As Boolean = False
        Dim blnIsConnected As Boolean = True
        Dim strKeys As New StringBuilder
        Dim blnRetVal As Boolean
        Try
            With NetInf
                .Net = Net
                ' WhereEqual makes Find match the key exactly.
                .NetFlag = quameTo.SQLFlagConstants.WhereEqual
                ' The keys are recorded before Find so that every log entry below, including the
                ' one in the exception handler, can show them. If the exception comes earlier,
                ' that text is empty.
                strKeys.Append("PrimaryKey [NetInf.Net] '" & Net.ToString & "'" & vbNewLine)
                If Net = 0 Then blnIsEmpty = True
            End With
            ' FormatXml serializes the whole in-progress node, so this entry is built only at
            ' CycleOperations level or higher.
            If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Finding NetInf record..." & vbNewLine & _
                                       "KEYS USED TO LOCATE RECORD" & vbNewLine & strKeys.ToString & vbNewLine & _
                                       "DOCUMENT(INPROCESS)" & vbNewLine & FormatXml(NodeToAddTo))
            End If
            ' Find fills the record's fields. The name read after the Try block comes from here.
            If Not NetInf.Find(moDatabase) Then
                blnResolved = False
                ' A zero key means there is no reference. Unless Required, a failed lookup on it
                ' is accepted silently and the method goes on to return True. A nonzero key, or
                ' any Required key, that is not found is treated as an error.
                If blnIsEmpty = False Or Required Then
                    ' The connection check separates a lost connection, which the warning says
                    ' will be retried, from a record that is missing while the database is up.
                    blnIsConnected = moDatabase.CheckConnection(False)
                    If blnIsConnected = False Then
                        ' mblnFailure stays True to mark the loss. The False return is passed up
                        ' through each nested caller unchanged.
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Lost"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & " - Will keep retrying" & vbNewLine & _
                                                "KEYS USED TO LOCATE RECORD" & vbNewLine & strKeys.ToString & vbNewLine & _
                                                "DOCUMENT(INPROCESS)" & vbNewLine & FormatXml(NodeToAddTo))
                        blnRetVal = False
                        GoTo FunctionExit
                    Else
                        'Database is obviously connected. Sounds like there may be
                        ' a corrupted object, so just report it and let it go by
                        ' the wayside!
                        mblnFailure = False
                        ' mblnFailure is cleared so callers can tell this case from a lost
                        ' connection. The False return still makes every enclosing overload return
                        ' False, so the rest of the chain is skipped.
                        mstrErrorMessage = "Corrupted Record - Skipped!"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & _
                                                "Database connection is good and all primary keys present." & vbNewLine & _
                                                "KEYS USED TO LOCATE RECORD" & vbNewLine & strKeys.ToString & vbNewLine & _
                                                "DOCUMENT(INPROCESS)" & vbNewLine & FormatXml(NodeToAddTo))
                        blnRetVal = False
                        GoTo FunctionExit
                    End If
                End If
            End If
        Catch ex As Exception
            mblnFailure = True
            mstrErrorMessage = "Failure resolving NetInf record!"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & _
                                    "KEYS USED TO LOCATE RECORD" & vbNewLine & strKeys.ToString & vbNewLine & _
                                    "DOCUMENT(INPROCESS)" & vbNewLine & FormatXml(NodeToAddTo))
            ' Only the exception path reports to the status engine, and only when one was
            ' supplied.
            If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage)
            blnRetVal = False
            GoTo FunctionExit
        End Try

        'Create the name node and store the NetInf value
        AddNode(NodeToAddTo, "NetInf_Name", NetInf.Name)

        ' blnResolved is False here only when a zero, non-required key was not found. In that case
        ' the name node holds whatever the unfound record carried, and no further lookups run.
        If blnResolved = False Then
            'Leave, no need to keep nesting
            Return True
        End If

        'Get all of the PrevElem.Prev resolved names...
        'Do not pass the passed in counter from "this" record.

        'No referenced records that we need to resolve at this level


        Return True

' Every jump here has set blnRetVal to False. Success returns True directly above.
FunctionExit:
        Return blnRetVal

    End Function

#End Region 'NetInf

#Region "WkstInf"

    'This method is called in lieu of passing in a record counter. Assume that a count should only
    ' be done with a keyed or looping read of records.
    Private Function AddResolvedNames(ByVal NodeToAddTo As Xml.XmlNode, ByVal WkstInf As quameTo.WkstInf, ByVal Wkst As Integer, ByVal Required As Boolean) As Boolean

        'Add the name to the specific node which was provided
        Dim blnResolved As Boolean = True
        ' Same flow as the NetInf overload, keyed on Wkst. It adds WkstInf_Name, then resolves the
        ' workstation's Net reference.
        Dim blnIsEmpty As Boolean = False
        Dim blnIsConnected As Boolean = True
        Dim strKeys As New StringBuilder
        Dim blnRetVal As Boolean
        Try
            With WkstInf
                .Wkst = Wkst
                .WkstFlag = quameTo.SQLFlagConstants.WhereEqual
                strKeys.Append("PrimaryKey [WkstInf.Wkst] '" & Wkst.ToString & "'" & vbNewLine)
                If Wkst = 0 Then blnIsEmpty = True
            End With
            If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Finding WkstInf record..." & vbNewLine & _
                                       "KEYS USED TO LOCATE RECORD" & vbNewLine & strKeys.ToString & vbNewLine & _
                                       "DOCUMENT(INPROCESS)" & vbNewLine & FormatXml(NodeToAddTo))
            End If
            ' As in the NetInf overload, a failed Find is judged by whether the key was zero and
            ' whether it was Required.
            If Not WkstInf.Find(moDatabase) Then
                blnResolved = False
                If blnIsEmpty = False Or Required Then
                    blnIsConnected = moDatabase.CheckConnection(False)
                    If blnIsConnected = False Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Lost"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & " - Will keep retrying" & vbNewLine & _
                                                "KEYS USED TO LOCATE RECORD" & vbNewLine & strKeys.ToString & vbNewLine & _
                                                "DOCUMENT(INPROCESS)" & vbNewLine & FormatXml(NodeToAddTo))
                        blnRetVal = False
                        GoTo FunctionExit
                    Else
                        'Database is obviously connected. Sounds like there may be
                        ' a corrupted object, so just report it and let it go by
                        ' the wayside!
                        mblnFailure = False
                        mstrErrorMessage = "Corrupted Record - Skipped!"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & _
                                                "Database connection is good and all primary keys present." & vbNewLine & _
                                                "KEYS USED TO LOCATE RECORD" & vbNewLine & strKeys.ToString & vbNewLine & _
                                                "DOCUMENT(INPROCESS)" & vbNewLine & FormatXml(NodeToAddTo))
                        blnRetVal = False
                        GoTo FunctionExit
                    End If
                End If
            End If
        Catch ex As Exception
            mblnFailure = True
            mstrErrorMessage = "Failure resolving WkstInf record!"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & _
                                    "KEYS USED TO LOCATE RECORD" & vbNewLine & strKeys.ToString & vbNewLine & _
                                    "DOCUMENT(INPROCESS)" & vbNewLine & FormatXml(NodeToAddTo))
            ' Only the exception path sets a document error on the status engine.
            If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage)
            blnRetVal = False
            GoTo FunctionExit
        End Try

        'Create the name node and store the WkstInf value
        AddNode(NodeToAddTo, "WkstInf_Name", WkstInf.Name)

        ' Past this point the WkstInf record was found. Its Net reference is resolved with
        ' Required True, so a zero Net there is logged as a corrupted record and makes this method
        ' return False.
        If blnResolved = False Then
            'Leave, no need to keep nesting
            Return True
        End If

        'Get all of the PrevElem.Prev resolved names...
        'Do not pass the passed in counter from "this" record.

        'Referenced records that we need to resolve at this level
        If Me.AddResolvedNames(NodeToAddTo, New quameTo.NetInf, WkstInf.Net, True) = False Then Return False


        Return True

FunctionExit:
        Return blnRetVal

    End Function

#End Region 'WkstInf

#Region "NccLim"

    'This method is called in lieu of passing in a record counter. Assume that a count should only
    ' be done with a keyed or looping read of records.
    Private Function AddResolvedNames(ByVal NodeToAddTo As Xml.XmlNode, ByVal NccLim As quameTo.NccLim, ByVal Nccl As Integer, ByVal Required As Boolean) As Boolean

        'Add the name to the specific node which was provided
        Dim blnResolved As Boolean = True
        ' Same flow keyed on Nccl. It copies five limit fields into the node, then resolves the
        ' Part and Test references.
        Dim blnIsEmpty As Boolean = False
        Dim blnIsConnected As Boolean = True
        Dim strKeys As New StringBuilder
        Dim blnRetVal As Boolean
        Try
            With NccLim
                .Nccl = Nccl
                .NcclFlag = quameTo.SQLFlagConstants.WhereEqual
                strKeys.Append("PrimaryKey [NccLim.Nccl] '" & Nccl.ToString & "'" & vbNewLine)
                If Nccl = 0 Then blnIsEmpty = True
            End With
            If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Finding NccLim record..." & vbNewLine & _
                                       "KEYS USED TO LOCATE RECORD" & vbNewLine & strKeys.ToString & vbNewLine & _
                                       "DOCUMENT(INPROCESS)" & vbNewLine & FormatXml(NodeToAddTo))
            End If
            ' The failure handling below matches the NetInf overload. Only the log text names
            ' NccLim.
            If Not NccLim.Find(moDatabase) Then
                blnResolved = False
                If blnIsEmpty = False Or Required Then
                    blnIsConnected = moDatabase.CheckConnection(False)
                    If blnIsConnected = False Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Lost"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & " - Will keep retrying" & vbNewLine & _
                                                "KEYS USED TO LOCATE RECORD" & vbNewLine & strKeys.ToString & vbNewLine & _
                                                "DOCUMENT(INPROCESS)" & vbNewLine & FormatXml(NodeToAddTo))
                        blnRetVal = False
                        GoTo FunctionExit
                    Else
                        'Database is obviously connected. Sounds like there may be
                        ' a corrupted object, so just report it and let it go by
                        ' the wayside!
                        mblnFailure = False
                        mstrErrorMessage = "Corrupted Record - Skipped!"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & _
                                                "Database connection is good and all primary keys present." & vbNewLine & _
                                                "KEYS USED TO LOCATE RECORD" & vbNewLine & strKeys.ToString & vbNewLine & _
                                                "DOCUMENT(INPROCESS)" & vbNewLine & FormatXml(NodeToAddTo))
                        blnRetVal = False
                        GoTo FunctionExit
                    End If
                End If
            End If
        Catch ex As Exception
            mblnFailure = True
            mstrErrorMessage = "Failure resolving NccLim record!"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & _
                                    "KEYS USED TO LOCATE RECORD" & vbNewLine & strKeys.ToString & vbNewLine & _
                                    "DOCUMENT(INPROCESS)" & vbNewLine & FormatXml(NodeToAddTo))
            ' Only the exception path sets a document error on the status engine.
            If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage)
            blnRetVal = False
            GoTo FunctionExit
        End Try

        'Create the name node and store the NccLim value
        AddNode(NodeToAddTo, "NccLim_Ptrv", NccLim.Ptrv)
        ' The node names are the record name and field name joined by an underscore, as in the
        ' other overloads.
        AddNode(NodeToAddTo, "NccLim_Prcs", NccLim.Prcs)
        AddNode(NodeToAddTo, "NccLim_Job", NccLim.Job)
        AddNode(NodeToAddTo, "NccLim_Lot", NccLim.Lot)
        AddNode(NodeToAddTo, "NccLim_Ltyp", NccLim.Ltyp)

        ' Once the limit record is found, Part is resolved before Test, both as Required. If Part
        ' fails, Test is never looked up.
        If blnResolved = False Then
            'Leave, no need to keep nesting
            Return True
        End If

        'Get all of the PrevElem.Prev resolved names...
        'Do not pass the passed in counter from "this" record.

        'Referenced records that we need to resolve at this level
        If Me.AddResolvedNames(NodeToAddTo, New quameTo.PartDat, NccLim.Part, True) = False Then Return False
        If Me.AddResolvedNames(NodeToAddTo, New quameTo.TestDat, NccLim.Test, True) = False Then Return False


        Return True

FunctionExit:
        Return blnRetVal

    End Function

#End Region 'NccLim

#Region "PrcsStateDef"

    'This method is called in lieu of passing in a record counter. Assume that a count should only
    ' be done with a keyed or looping read of records.
    Private Function AddResolvedNames(ByVal NodeToAddTo As Xml.XmlNode, ByVal PrcsStateDef As quameTo.PrcsStateDef, ByVal State As Integer, ByVal Required As Boolean) As Boolean

        'Add the name to the specific node which was provided
        Dim blnResolved As Boolean = True
        ' Same flow keyed on State. It adds PrcsStateDef_Name and has no references to follow.
        Dim blnIsEmpty As Boolean = False
        Dim blnIsConnected As Boolean = True
        Dim strKeys As New StringBuilder
        Dim blnRetVal As Boolean
        Try
            With PrcsStateDef
                .State = State
                .StateFlag = quameTo.SQLFlagConstants.WhereEqual
                strKeys.Append("PrimaryKey [PrcsStateDef.State] '" & State.ToString & "'" & vbNewLine)
                If State = 0 Then blnIsEmpty = True
            End With
            If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Finding PrcsStateDef record..." & vbNewLine & _
                                       "KEYS USED TO LOCATE RECORD" & vbNewLine & strKeys.ToString & vbNewLine & _
                                       "DOCUMENT(INPROCESS)" & vbNewLine & FormatXml(NodeToAddTo))
            End If
            ' The failure handling below matches the NetInf overload, keyed on State.
            If Not PrcsStateDef.Find(moDatabase) Then
                blnResolved = False
                If blnIsEmpty = False Or Required Then
                    blnIsConnected = moDatabase.CheckConnection(False)
                    If blnIsConnected = False Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Lost"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & " - Will keep retrying" & vbNewLine & _
                                                "KEYS USED TO LOCATE RECORD" & vbNewLine & strKeys.ToString & vbNewLine & _
                                                "DOCUMENT(INPROCESS)" & vbNewLine & FormatXml(NodeToAddTo))
                        blnRetVal = False
                        GoTo FunctionExit
                    Else
                        'Database is obviously connected. Sounds like there may be
                        ' a corrupted object, so just report it and let it go by
                        ' the wayside!
                        mblnFailure = False
                        mstrErrorMessage = "Corrupted Record - Skipped!"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & _
                                                "Database connection is good and all primary keys present." & vbNewLine & _
                                                "KEYS USED TO LOCATE RECORD" & vbNewLine & strKeys.ToString & vbNewLine & _
                                                "DOCUMENT(INPROCESS)" & vbNewLine & FormatXml(NodeToAddTo))
                        blnRetVal = False
                        GoTo FunctionExit
                    End If
                End If
            End If
        Catch ex As Exception
            mblnFailure = True
            mstrErrorMessage = "Failure resolving PrcsStateDef record!"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & _
                                    "KEYS USED TO LOCATE RECORD" & vbNewLine & strKeys.ToString & vbNewLine & _
                                    "DOCUMENT(INPROCESS)" & vbNewLine & FormatXml(NodeToAddTo))
            ' Only the exception path sets a document error on the status engine.
            If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage)
            blnRetVal = False
            GoTo FunctionExit
        End Try

        'Create the name node and store the PrcsStateDef value
        AddNode(NodeToAddTo, "PrcsStateDef_Name", PrcsStateDef.Name)

        If blnResolved = False Then
            'Leave, no need to keep nesting
            Return True
        End If

        'Get all of the PrevElem.Prev resolved names...
        'Do not pass the passed in counter from "this" record.

        'No referenced records that we need to resolve at this level


        Return True

FunctionExit:
        Return blnRetVal

    End Function

#End Region 'PrcsStateDef

#Region "PrcsStateLog"

    'This method is called in lieu of passing in a record counter. Assume that a count should only
    ' be done with a keyed or looping read of records.
    Private Function AddResolvedNames(ByVal NodeToAddTo As Xml.XmlNode, ByVal PrcsStateLog As quameTo.PrcsStateLog, ByVal Id As Integer, ByVal Required As Boolean) As Boolean

        'Add the name to the specific node which was provided
        Dim blnResolved As Boolean = True
        ' Same flow keyed on Id. It copies the log's Part and Time, then resolves its Prcs
        ' reference.
        Dim blnIsEmpty As Boolean = False
        Dim blnIsConnected As Boolean = True
        Dim strKeys As New StringBuilder
        Dim blnRetVal As Boolean
        Try
            With PrcsStateLog
                .Id = Id
                .IdFlag = quameTo.SQLFlagConstants.WhereEqual
                strKeys.Append("PrimaryKey [PrcsStateLog.Id] '" & Id.ToString & "'" & vbNewLine)
                If Id = 0 Then blnIsEmpty = True
            End With
            If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Finding PrcsStateLog record..." & vbNewLine & _
                                       "KEYS USED TO LOCATE RECORD" & vbNewLine & strKeys.ToString & vbNewLine & _
                                       "DOCUMENT(INPROCESS)" & vbNewLine & FormatXml(NodeToAddTo))
            End If
            ' The failure handling below matches the NetInf overload, keyed on Id.
            If Not PrcsStateLog.Find(moDatabase) Then
                blnResolved = False
                If blnIsEmpty = False Or Required Then
                    blnIsConnected = moDatabase.CheckConnection(False)
                    If blnIsConnected = False Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Lost"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & " - Will keep retrying" & vbNewLine & _
                                                "KEYS USED TO LOCATE RECORD" & vbNewLine & strKeys.ToString & vbNewLine & _
                                                "DOCUMENT(INPROCESS)" & vbNewLine & FormatXml(NodeToAddTo))
                        blnRetVal = False
                        GoTo FunctionExit
                    Else
                        'Database is obviously connected. Sounds like there may be
                        ' a corrupted object, so just report it and let it go by
                        ' the wayside!
                        mblnFailure = False
                        mstrErrorMessage = "Corrupted Record - Skipped!"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & _
                                                "Database connection is good and all primary keys present." & vbNewLine & _
                                                "KEYS USED TO LOCATE RECORD" & vbNewLine & strKeys.ToString & vbNewLine & _
                                                "DOCUMENT(INPROCESS)" & vbNewLine & FormatXml(NodeToAddTo))
                        blnRetVal = False
                        GoTo FunctionExit
                    End If
                End If
            End If
        Catch ex As Exception
            mblnFailure = True
            mstrErrorMessage = "Failure resolving PrcsStateLog record!"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & _
                                    "KEYS USED TO LOCATE RECORD" & vbNewLine & strKeys.ToString & vbNewLine & _
                                    "DOCUMENT(INPROCESS)" & vbNewLine & FormatXml(NodeToAddTo))
            ' Only the exception path sets a document error on the status engine.
            If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage)
            blnRetVal = False
            GoTo FunctionExit
        End Try

        'Create the name node and store the PrcsStateLog value
        AddNode(NodeToAddTo, "PrcsStateLog_Part", PrcsStateLog.Part)
        AddNode(NodeToAddTo, "PrcsStateLog_Time", PrcsStateLog.Time)

        ' The PrcsDat lookup runs only for a log record that was found, and it runs with Required
        ' True.
        If blnResolved = False Then
            'Leave, no need to keep nesting
            Return True
        End If

        'Get all of the PrevElem.Prev resolved names...
        'Do not pass the passed in counter from "this" record.

        'Referenced records that we need to resolve at this level
        If Me.AddResolvedNames(NodeToAddTo, New quameTo.PrcsDat, PrcsStateLog.Prcs, True) = False Then Return False


        Return True

FunctionExit:
        Return blnRetVal

    End Function

#End Region 'PrcsStateLog

#End Region 'AddResolvedNames

#Region "DetLim"

    'This method is called in lieu of passing in a record counter. Assume that a count should only
    ' be done with a keyed or looping read of records.
    Private Function AddResolvedNames(ByVal NodeToAddTo As Xml.XmlNode, ByVal DetLim As quameTo.DetLim, ByVal Id As Integer, ByVal Required As Boolean) As Boolean

        'Add the name to the specific node which was provided
        Dim blnResolved As Boolean = True
        ' Same flow keyed on Id. It only resolves the Part and Test references of the detail
        ' limit.
        Dim blnIsEmpty As Boolean = False
        Dim blnIsConnected As Boolean = True
        Dim strKeys As New StringBuilder
        Dim blnRetVal As Boolean
        Try
            With DetLim
                .Id = Id
                .IdFlag = quameTo.SQLFlagConstants.WhereEqual
                strKeys.Append("PrimaryKey [DetLim.Id] '" & Id.ToString & "'" & vbNewLine)
                If Id = 0 Then blnIsEmpty = True
            End With
            If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Finding DetLim record..." & vbNewLine & _
                                       "KEYS USED TO LOCATE RECORD" & vbNewLine & strKeys.ToString & vbNewLine & _
                                       "DOCUMENT(INPROCESS)" & vbNewLine & FormatXml(NodeToAddTo))
            End If
            ' The failure handling below matches the NetInf overload, keyed on Id.
            If Not DetLim.Find(moDatabase) Then
                blnResolved = False
                If blnIsEmpty = False Or Required Then
                    blnIsConnected = moDatabase.CheckConnection(False)
                    If blnIsConnected = False Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Lost"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & " - Will keep retrying" & vbNewLine & _
                                                "KEYS USED TO LOCATE RECORD" & vbNewLine & strKeys.ToString & vbNewLine & _
                                                "DOCUMENT(INPROCESS)" & vbNewLine & FormatXml(NodeToAddTo))
                        blnRetVal = False
                        GoTo FunctionExit
                    Else
                        'Database is obviously connected. Sounds like there may be
                        ' a corrupted object, so just report it and let it go by
                        ' the wayside!
                        mblnFailure = False
                        mstrErrorMessage = "Corrupted Record - Skipped!"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & _
                                                "Database connection is good and all primary keys present." & vbNewLine & _
                                                "KEYS USED TO LOCATE RECORD" & vbNewLine & strKeys.ToString & vbNewLine & _
                                                "DOCUMENT(INPROCESS)" & vbNewLine & FormatXml(NodeToAddTo))
                        blnRetVal = False
                        GoTo FunctionExit
                    End If
                End If
            End If
        Catch ex As Exception
            mblnFailure = True
            mstrErrorMessage = "Failure resolving DetLim record!"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & _
                                    "KEYS USED TO LOCATE RECORD" & vbNewLine & strKeys.ToString & vbNewLine & _
                                    "DOCUMENT(INPROCESS)" & vbNewLine & FormatXml(NodeToAddTo))
            ' Only the exception path sets a document error on the status engine.
            If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage)
            blnRetVal = False
            GoTo FunctionExit
        End Try

        ' DetLim adds no node of its own. A zero, non-required Id that is not found therefore
        ' leaves NodeToAddTo unchanged and still returns True.
        If blnResolved = False Then
            'Leave, no need to keep nesting
            Return True
        End If

        'Get all of the PrevElem.Prev resolved names...
        'Do not pass the passed in counter from "this" record.

        'Referenced records that we need to resolve at this level
        If Me.AddResolvedNames(NodeToAddTo, New quameTo.PartDat, DetLim.Part, True) = False Then Return False
        If Me.AddResolvedNames(NodeToAddTo, New quameTo.TestDat, DetLim.Test, True) = False Then Return False


        Return True

FunctionExit:
        Return blnRetVal

    End Function

#End Region 'DetLim

    'This method returns a string with all record data
    Private Function GetRecordDetail(ByVal CoInf As quameTo.CoInf) As String

        ' A missing record yields a placeholder instead of an exception.
        If CoInf Is Nothing Then Return "<record empty>"

        Dim strRecInfo As String

        ' Each value is quoted so that empty or space-padded fields stay visible in the log text.
        strRecInfo = "--- start of CoInf record ---" & vbNewLine & _
                        "  CoInf.Co: '" & CoInf.Co.ToString & "'" & vbNewLine & _
                        "  CoInf.Crtm: '" & CoInf.Crtm.ToString & "'" & vbNewLine & _
                        "  CoInf.Edtm: '" & CoInf.Edtm.ToString & "'" & vbNewLine & _
                        "  CoInf.Name: '" & CoInf.Name.ToString & "'" & vbNewLine & _
                        "  CoInf.Text: '" & CoInf.Text.ToString & "'" & vbNewLine & _
                        "  CoInf.Abbr: '" & CoInf.Abbr.ToString & "'" & vbNewLine & _
                        "  CoInf.Fctr: '" & CoInf.Fctr.ToString & "'" & vbNewLine & _
                        "  CoInf.User: '" & CoInf.User.ToString & "'" & vbNewLine & _
                        "  CoInf.Dsbl: '" & CoInf.Dsbl.ToString & "'" & vbNewLine & _
                        "  CoInf.Rfc: '" & CoInf.Rfc.ToString & "'" & vbNewLine & _
                        "  CoInf.Trtm: '" & CoInf.Trtm.ToString & "'" & vbNewLine & _
                        "--- end of CoInf record ---" & vbNewLine

        Return strRecInfo

    End Function

#End Region 'Private Methods


End Class
