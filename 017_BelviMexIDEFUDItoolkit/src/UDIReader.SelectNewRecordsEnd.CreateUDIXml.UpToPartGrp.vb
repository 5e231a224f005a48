' Polls the PrcsStateLog and DetLim tables for records whose Trtm is newer than a saved last date,
' and turns each record into a UDI XML document that is written to disk. The CreateUDIXml
' overloads build that kind of document for several hierarchy and group tables. Each
' SelectNewRecords overload reads its last date with GetLastDate and queries oldest first. It
' hands every record to the CreateUDIXml overload for its type and passes the XML to
' moFileHandler.CreateIDEFDocument. The members mblnFailure and mstrErrorMessage carry errors
' between these calls: the builders set the flag and the pollers check it after each build.
' SetLastDate only moves forward after every record of one Trtm value has been written, so an
' interrupted poll resumes at that time group.
Imports System.Xml
Imports BelviMex.Interop
Imports BelviMex.Diagnostics

Partial Public Class UDIReader

    ' Member variable to hold a database reference
#Region "File Handling Members"

#End Region

#Region "Error Handling Members"
#End Region

#Region "Polling SELECT Functions (All Tables)"
    ''' <summary>
    ''' Polls PrcsStateLog for records after the saved last date and writes one UDI document
    ''' per record. Returns True when there is nothing to do or the table is switched off. Returns
    ''' False on any failure and leaves the last date where it was, so the same records are read
    ''' again on the next poll.
    ''' </summary>
    Private Function SelectNewRecords(ByVal PrcsStateLog As quameTo.PrcsStateLog) As Boolean

        ' Both error members are cleared on entry, because the builders called below report
        ' through them and the checks after each build must not see a flag left over from another
        ' table's poll.
        mblnFailure = False             'Reset the global error flag.
        mstrErrorMessage = ""           'Clear the global error message.

        ' When GetState reports this table as off, the poll counts as a success and nothing is
        ' read or saved.
        If Not GetState("PrcsStateLog") Then Return True

        ' The mblnEnabled check here covers the start of the poll. The loop checks it again at
        ' every new time group, so a running poll can also stop part way through.
        If Not mblnEnabled Then Return True

        ' dtTempTime holds the raw Trtm of the time group now being processed. The default value
        ' means no group has started yet, and in that state the loop and the final step skip
        ' SetLastDate.
        Dim dtTempTime As Date = Me.DefaultDate
        ' The default date from GetLastDate marks the first poll for this table. Any other value
        ' is the local time of the last fully written time group.
        Dim datPrevious As Date = Me.GetLastDate("PrcsStateLog")

        ' If datPrevious is not set, then we're just starting up
        If Me.IsDefaultDate(datPrevious) Then
            ' set next poll time to be the current time
            Try
                ' Now is saved as the last date before the lookup. If the lookup throws or the
                ' connection is down, the next poll finds a non-default date and runs the normal
                ' query from this time instead of repeating startup.
                datPrevious = Now
                Me.SetLastDate("PrcsStateLog", datPrevious)
                ' The lookup below reads only its first row through FirstRec, so Buffer is set to
                ' 1 here and to 30000 for the main query.
                PrcsStateLog.Buffer = 1
                PrcsStateLog.Trtm = datPrevious
                ' When PFVersion45 is set, Trtm is sent to the query in UTC, and values read back
                ' are converted to local time. This keeps the saved last date and the comparison
                ' with mdatQueryTime in local time.
                If Me.PFVersion45 Then PrcsStateLog.Trtm = PrcsStateLog.Trtm.ToUniversalTime
                ' Looks up the newest record at or before Now. Its Trtm replaces Now, so the start
                ' point comes from the database clock rather than this machine's clock.
                PrcsStateLog.TrtmFlag = quameTo.SQLFlagConstants.WhereLess Or quameTo.SQLFlagConstants.WhereEqual Or quameTo.SQLFlagConstants.OrderByDescending

                ' If no row is found but the connection is up, the table has nothing at or before
                ' Now. In that case datPrevious stays Now, and that value is saved below.
                If PrcsStateLog.Find(moDatabase) Then
                    PrcsStateLog.FirstRec()
                    ' We want the server's current time not our local time here.
                    datPrevious = PrcsStateLog.Trtm
                    If Me.PFVersion45 Then datPrevious = datPrevious.ToLocalTime
                ElseIf Not moDatabase.CheckConnection Then
                    '---------------------------------------------------------------------------
                    'HANDLE A CONNECTION OUTAGE HERE.
                    '---------------------------------------------------------------------------
                    mblnFailure = True
                    ' The last date is already Now at this point, so the next poll queries forward
                    ' from Now even though the database time could not be read.
                    mstrErrorMessage = "Database Connection Down"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & "Unable to find last transaction time from PrcsStateLog.  Using current time as start!")
                    Return False
                End If

                ' This return is reached only if the database row carried a default Trtm. Now
                ' stays saved as the last date, and no query is run on this poll.
                If Me.IsDefaultDate(datPrevious) Then Return True

                ' After startup the code falls through to the normal query. That query takes only
                ' later times, so the record just found is not selected.
                Me.SetLastDate("PrcsStateLog", datPrevious)

            Catch ex As Exception
                '---------------------------------------------------------------------------
                'HANDLE THE ERROR OR MESSAGE HERE.
                '---------------------------------------------------------------------------
                mblnFailure = True
                ' The message promises a retry. The normal path on the next poll does that retry,
                ' from the Now value saved at the start of the Try.
                mstrErrorMessage = "Error retrieving starting date from PrcsStateLog.  Will retry."
                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & ex.Message)
                If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)

                'Next Poll time is set to be the next poll time.
                Return False
            End Try
        End If

        Try
            ' This is the main query: every row strictly after datPrevious, in ascending Trtm
            ' order, so records are written oldest first and the last date only moves forward.
            PrcsStateLog.Buffer = 30000
            PrcsStateLog.Trtm = datPrevious
            If Me.PFVersion45 Then PrcsStateLog.Trtm = PrcsStateLog.Trtm.ToUniversalTime
            ' Only times after the saved last date, oldest first. The date is saved only once
            ' every record of its time has been written, so none of them is selected again.
            PrcsStateLog.TrtmFlag = quameTo.SQLFlagConstants.WhereGreater Or quameTo.SQLFlagConstants.OrderByAscending
            ' The log text says GE, but the flag set above asks for times greater than the saved
            ' date.
            If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Select PrcsStateLog GE '" & PrcsStateLog.Trtm.ToString() & "'")
            ' An empty result is a success as long as the connection still answers. A lost
            ' connection returns False and leaves the last date unchanged.
            If Not PrcsStateLog.Find(moDatabase) Then
                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Query PrcsStateLog Transaction time GE '" & datPrevious.ToString() & "' returned no results.")
                If Not moDatabase.CheckConnection Then
                    '---------------------------------------------------------------------------
                    'HANDLE A CONNECTION OUTAGE HERE.
                    '---------------------------------------------------------------------------
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage)
                    Return False
                End If
                ' No rows and a working connection means there is simply nothing new yet.
                Return True
            End If

            ' FirstRec moves to the oldest returned row. Loop While NextRec then walks the rest in
            ' Trtm order.
            PrcsStateLog.FirstRec()

            If moStatusEngine IsNot Nothing Then moStatusEngine.SetStatusMessage("Processing PrcsStateLog table...")

            ' Each pass handles one record. A failure returns at once, without saving the current
            ' record's time group, so that whole group is selected again on the next poll. Records
            ' of that group written earlier in this pass are selected again as well.
            Do
                'Reset all error related information.
                ResetErrors()

                'Load local time for the current PrcsStateLog record.
                Dim datCurrent As Date = PrcsStateLog.Trtm
                ' datCurrent is the local-time value used for the mdatQueryTime check and, after a
                ' successful write, for datPrevious.
                If Me.PFVersion45 Then datCurrent = datCurrent.ToLocalTime

                ' tmpDate keeps the raw Trtm, as returned by the query, so that time groups are
                ' detected on the stored value.
                Dim tmpDate As Date = PrcsStateLog.Trtm
                ' A change in Trtm marks a new time group. For example, with rows at 10:00, 10:00
                ' and 10:05, the first row only starts the group. The third row saves 10:00, the
                ' time of the last written row, and the step after the loop saves 10:05.
                If dtTempTime <> tmpDate Then
                    'check if still enabled
                    If Not mblnEnabled Then Exit Do
                    ' If WaitForQueue returns False, the loop stops at a group boundary. The step
                    ' after the loop then saves the time of the last complete group.
                    If Not WaitForQueue("PrcsStateLog") Then
                        Exit Do
                    End If
                    'Save the previous date.
                    If Not IsDefaultDate(dtTempTime) Then SetLastDate("PrcsStateLog", datPrevious)
                    ' dtTempTime is updated only after the save, so the comparison above sees the
                    ' previous group's time on the next row.
                    dtTempTime = PrcsStateLog.Trtm
                End If

                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "PrcsStateLog record retrieved for processing.  " & vbNewLine & datCurrent.ToString() & vbNewLine & GetRecordDetail(PrcsStateLog))

                '---------------------------------------------------------------------------
                ' See if record is same or newer than the date we saved prior to doing
                ' the original query.  This indicates that this event was logged 
                ' after polling started.  If that is the case, skip the rest
                ' of the loop and try again on the next poll.
                '---------------------------------------------------------------------------
                If datCurrent >= mdatQueryTime Then
                    If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next query" & "PrcsStateLog.Trtm(local): " & _
                    datCurrent.ToString() & "Query Time(local): " & mdatQueryTime.ToString())
                    ' Exit Do leaves mblnFailure as it is, so the final SetLastDate still runs
                    ' with the last written record's time.
                    Exit Do
                End If

                '---------------------------------------------------------------------------
                ' CREATE UDI XML HERE
                '---------------------------------------------------------------------------
                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Creating PrcsStateLog UDI XML document!" & vbNewLine & GetRecordDetail(PrcsStateLog))

                ' The overload of CreateUDIXml is picked by the record's type. It returns Nothing
                ' when building fails, and may also have set mblnFailure.
                Dim xnUDINode As XmlNode = CreateUDIXml(PrcsStateLog)

                ' This check comes before the Nothing check, so a failure the builder flagged is
                ' reported with its own message prefixed.
                If mblnFailure Then
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & GetRecordDetail(PrcsStateLog))
                    Return False
                End If

                ' A Nothing result without the failure flag set is treated as a bad record. The
                ' flag is set here so the caller sees the poll fail and retries the same time
                ' group later.
                If xnUDINode Is Nothing Then
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & GetRecordDetail(PrcsStateLog))
                    Return False
                End If

                ' The status engine gets SetDocumentRetrieved only after the XML was built, and
                ' SetDocumentSaved only after the file was written.
                If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentRetrieved()
                '---------------------------------------------------------------------------
                'SAVE UDI DOCUMENT TO DISK HERE
                '---------------------------------------------------------------------------

                If Not moFileHandler.CreateIDEFDocument(xnUDINode.OuterXml, "PrcsStateLog", "UDI", 0) Then
                    ' The document is written from the node's OuterXml with the table name and the
                    ' "UDI" type. If the write fails, the poll stops and this record's group is
                    ' selected again on the next poll.
                    mblnFailure = True                                                               'Set the global error flag.
                    mstrErrorMessage = "Error saving PrcsStateLog IDEF document to disk - Aborting!"  'Set the global error message.
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage)    'Log the error message.
                    If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    Return False
                End If

                ' This point is reached only after the write succeeded, so datPrevious below
                ' always names a record that is on disk.
                If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentSaved()

                ' datPrevious advances only after a successful write. A record that was skipped or
                ' failed never becomes the saved last date.
                datPrevious = datCurrent
            Loop While PrcsStateLog.NextRec

            'We have finished all polling actions.  Set the last poll time to the last record processed.
            If mblnFailure Then Return False

            ' With no row processed, dtTempTime is still the default and the saved date stays as
            ' it was. Otherwise the last written record's time is saved. For rows ending at 10:05,
            ' the last date becomes 10:05, and the strict-greater query skips them next time.
            If Not IsDefaultDate(dtTempTime) Then
                SetLastDate("PrcsStateLog", datPrevious)
            End If
            Return True

        Catch ex As Exception
            '--------------------------------
            'Log any error messages here
            '--------------------------------
            mblnFailure = True
            ' Any exception in the main query or the loop lands here. The last date keeps the
            ' value from the most recent group boundary, so the unfinished group is read again.
            mstrErrorMessage = "Error selecting data from table [PrcsStateLog]"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Polls DetLim the same way the PrcsStateLog overload polls its table: the same startup
    ''' lookup, strict-greater ascending query, time-group saving and failure handling, with DetLim
    ''' as the table name.
    ''' </summary>
    Private Function SelectNewRecords(ByVal DetLim As quameTo.DetLim) As Boolean

        mblnFailure = False             'Reset the global error flag.
        mstrErrorMessage = ""           'Clear the global error message.

        If Not GetState("DetLim") Then Return True

        If Not mblnEnabled Then Return True

        ' dtTempTime holds the raw Trtm of the current DetLim time group. The default means no
        ' group has started, so no save is made.
        Dim dtTempTime As Date = Me.DefaultDate
        Dim datPrevious As Date = Me.GetLastDate("DetLim")

        ' If datPrevious is not set, then we're just starting up
        If Me.IsDefaultDate(datPrevious) Then
            ' set next poll time to be the current time
            Try
                ' Now is saved before the lookup, so a failing lookup still leaves a non-default
                ' start date and the next poll uses the normal query.
                datPrevious = Now
                Me.SetLastDate("DetLim", datPrevious)
                DetLim.Buffer = 1
                DetLim.Trtm = datPrevious
                If Me.PFVersion45 Then DetLim.Trtm = DetLim.Trtm.ToUniversalTime
                ' The newest row at or before Now, in descending order, gives the start date in
                ' database time rather than this machine's time.
                DetLim.TrtmFlag = quameTo.SQLFlagConstants.WhereLess Or quameTo.SQLFlagConstants.WhereEqual Or quameTo.SQLFlagConstants.OrderByDescending

                If DetLim.Find(moDatabase) Then
                    DetLim.FirstRec()
                    ' We want the server's current time not our local time here.
                    datPrevious = DetLim.Trtm
                    If Me.PFVersion45 Then datPrevious = datPrevious.ToLocalTime
                ElseIf Not moDatabase.CheckConnection Then
                    '---------------------------------------------------------------------------
                    'HANDLE A CONNECTION OUTAGE HERE.
                    '---------------------------------------------------------------------------
                    mblnFailure = True
                    mstrErrorMessage = "Database Connection Down"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & "Unable to find last transaction time from DetLim.  Using current time as start!")
                    Return False
                End If

                ' A default Trtm from the database leaves Now as the saved date and ends this poll
                ' as a success.
                If Me.IsDefaultDate(datPrevious) Then Return True

                ' Saving the found time means the normal query below, which takes only later
                ' times, does not select the row just found.
                Me.SetLastDate("DetLim", datPrevious)

            Catch ex As Exception
                '---------------------------------------------------------------------------
                'HANDLE THE ERROR OR MESSAGE HERE.
                '---------------------------------------------------------------------------
                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from DetLim.  Will retry."
                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & ex.Message)
                If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)

                'Next Poll time is set to be the next poll time.
                Return False
            End Try
        End If

        Try
            DetLim.Buffer = 30000
            DetLim.Trtm = datPrevious
            If Me.PFVersion45 Then DetLim.Trtm = DetLim.Trtm.ToUniversalTime
            ' Only times after the saved date are selected, oldest first. A group is saved only
            ' when fully written, so its rows are not selected twice.
            DetLim.TrtmFlag = quameTo.SQLFlagConstants.WhereGreater Or quameTo.SQLFlagConstants.OrderByAscending
            If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Select DetLim GE '" & DetLim.Trtm.ToString() & "'")
            ' As in the other overload, an empty result is a success unless the connection check
            ' fails.
            If Not DetLim.Find(moDatabase) Then
                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Query DetLim Transaction time GE '" & datPrevious.ToString() & "' returned no results.")
                If Not moDatabase.CheckConnection Then
                    '---------------------------------------------------------------------------
                    'HANDLE A CONNECTION OUTAGE HERE.
                    '---------------------------------------------------------------------------
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage)
                    Return False
                End If
                Return True
            End If

            DetLim.FirstRec()

            If moStatusEngine IsNot Nothing Then moStatusEngine.SetStatusMessage("Processing DetLim table...")

            Do
                'Reset all error related information.
                ResetErrors()

                'Load local time for the current DetLim record.
                Dim datCurrent As Date = DetLim.Trtm
                ' With PFVersion45 set, the stored time is converted to local time before it is
                ' compared with mdatQueryTime or saved.
                If Me.PFVersion45 Then datCurrent = datCurrent.ToLocalTime

                Dim tmpDate As Date = DetLim.Trtm
                ' Grouping uses the raw Trtm in tmpDate. A new value saves the previous group's
                ' time, which is datPrevious, after the mblnEnabled and WaitForQueue checks.
                If dtTempTime <> tmpDate Then
                    'check if still enabled
                    If Not mblnEnabled Then Exit Do
                    If Not WaitForQueue("DetLim") Then
                        Exit Do
                    End If
                    'Save the previous date.
                    If Not IsDefaultDate(dtTempTime) Then SetLastDate("DetLim", datPrevious)
                    dtTempTime = DetLim.Trtm
                End If

                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "DetLim record retrieved for processing.  " & vbNewLine & datCurrent.ToString() & vbNewLine & GetRecordDetail(DetLim))

                '---------------------------------------------------------------------------
                ' See if record is same or newer than the date we saved prior to doing
                ' the original query.  This indicates that this event was logged 
                ' after polling started.  If that is the case, skip the rest
                ' of the loop and try again on the next poll.
                '---------------------------------------------------------------------------
                If datCurrent >= mdatQueryTime Then
                    If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next query" & "DetLim.Trtm(local): " & _
                    datCurrent.ToString() & "Query Time(local): " & mdatQueryTime.ToString())
                    Exit Do
                End If

                '---------------------------------------------------------------------------
                ' CREATE UDI XML HERE
                '---------------------------------------------------------------------------
                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Creating DetLim UDI XML document!" & vbNewLine & GetRecordDetail(DetLim))

                ' This calls the DetLim overload of CreateUDIXml. Its failure is reported through
                ' mblnFailure, or by returning Nothing.
                Dim xnUDINode As XmlNode = CreateUDIXml(DetLim)

                If mblnFailure Then
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & GetRecordDetail(DetLim))
                    Return False
                End If

                If xnUDINode Is Nothing Then
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & GetRecordDetail(DetLim))
                    Return False
                End If

                If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentRetrieved()
                '---------------------------------------------------------------------------
                'SAVE UDI DOCUMENT TO DISK HERE
                '---------------------------------------------------------------------------

                If Not moFileHandler.CreateIDEFDocument(xnUDINode.OuterXml, "DetLim", "UDI", 0) Then
                    mblnFailure = True                                                               'Set the global error flag.
                    mstrErrorMessage = "Error saving DetLim IDEF document to disk - Aborting!"  'Set the global error message.
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage)    'Log the error message.
                    If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    Return False
                End If

                If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentSaved()

                ' Only successfully written records move datPrevious forward.
                datPrevious = datCurrent
            Loop While DetLim.NextRec

            'We have finished all polling actions.  Set the last poll time to the last record processed.
            If mblnFailure Then Return False

            ' The time of the last written record is saved. If no group was started, the previous
            ' last date is kept.
            If Not IsDefaultDate(dtTempTime) Then
                SetLastDate("DetLim", datPrevious)
            End If
            Return True

        Catch ex As Exception
            '--------------------------------
            'Log any error messages here
            '--------------------------------
            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [DetLim]"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & ex.Message)
            Return False
        End Try
    End Function
#End Region

#Region "Event Action Related Functions"

#End Region

#Region "UDI Creation Functions (All Tables)"


#Region "Accept Methods"

#Region "Table Accept Methods"
    ''' <summary>
    ''' Each CreateUDIXml overload builds one UDI document with the same pattern. GetXMLHeader
    ''' receives the "UDI" type, the table name, the user resolved by ResolveUserName, and the Crtm
    ''' and Edtm values converted to local time; the table's fields are then added as child nodes
    ''' named table_field.
    ''' </summary>
    Private Function CreateUDIXml(ByVal CoInf As quameTo.CoInf) As XmlNode
        Dim xnAccept As XmlNode
        xnAccept = Me.GetXMLHeader("UDI", "CoInf", Me.ResolveUserName(CoInf.User), CoInf.Crtm.ToLocalTime, CoInf.Edtm.ToLocalTime)

        ' The record's own key is added only when mblnRouteByID is set. Otherwise the document
        ' carries just the descriptive fields.
        If mblnRouteByID Then AddNode(xnAccept, "CoInf_Co", CoInf.Co)

        AddNode(xnAccept, "CoInf_Name", CoInf.Name)
        AddNode(xnAccept, "CoInf_Text", CoInf.Text)
        AddNode(xnAccept, "CoInf_Abbr", CoInf.Abbr)
        AddNode(xnAccept, "CoInf_Fctr", CoInf.Fctr)
        AddNode(xnAccept, "CoInf_Dsbl", CoInf.Dsbl)

        ' mblnFailure is checked once after every node has been added. A failure flagged during
        ' any call above turns the whole document into Nothing, and the caller's flag check
        ' reports it.
        If Not mblnFailure Then Return xnAccept
        Return Nothing
    End Function

    Private Function CreateUDIXml(ByVal DivInf As quameTo.DivInf) As XmlNode
        Dim xnAccept As XmlNode
        xnAccept = Me.GetXMLHeader("UDI", "DivInf", Me.ResolveUserName(DivInf.User), DivInf.Crtm.ToLocalTime, DivInf.Edtm.ToLocalTime)

        If mblnRouteByID Then AddNode(xnAccept, "DivInf_Div", DivInf.Div)

        AddNode(xnAccept, "DivInf_Name", DivInf.Name)
        AddNode(xnAccept, "DivInf_Text", DivInf.Text)
        AddNode(xnAccept, "DivInf_Abbr", DivInf.Abbr)
        AddNode(xnAccept, "DivInf_Fctr", DivInf.Fctr)
        AddNode(xnAccept, "DivInf_Dsbl", DivInf.Dsbl)

        ' AddResolvedNames gets an empty CoInf record and the Co key of this row. A False result
        ' ends the build at once with Nothing, before the flag check below.
        If Not AddResolvedNames(xnAccept, New quameTo.CoInf, DivInf.Co, True) Then Return Nothing

        If Not mblnFailure Then Return xnAccept
        Return Nothing
    End Function

    Private Function CreateUDIXml(ByVal SiteInf As quameTo.SiteInf) As XmlNode
        Dim xnAccept As XmlNode
        xnAccept = Me.GetXMLHeader("UDI", "SiteInf", Me.ResolveUserName(SiteInf.User), SiteInf.Crtm.ToLocalTime, SiteInf.Edtm.ToLocalTime)

        If mblnRouteByID Then AddNode(xnAccept, "SiteInf_Site", SiteInf.Site)

        AddNode(xnAccept, "SiteInf_Name", SiteInf.Name)
        AddNode(xnAccept, "SiteInf_Text", SiteInf.Text)
        AddNode(xnAccept, "SiteInf_Abbr", SiteInf.Abbr)
        AddNode(xnAccept, "SiteInf_Fctr", SiteInf.Fctr)
        AddNode(xnAccept, "SiteInf_Dsbl", SiteInf.Dsbl)

        ' The parent lookup for a site row uses DivInf and the Div key. A failed lookup returns
        ' Nothing.
        If Not AddResolvedNames(xnAccept, New quameTo.DivInf, SiteInf.Div, True) Then Return Nothing

        If Not mblnFailure Then Return xnAccept
        Return Nothing
    End Function

    Private Function CreateUDIXml(ByVal DeptInf As quameTo.DeptInf) As XmlNode
        Dim xnAccept As XmlNode
        xnAccept = Me.GetXMLHeader("UDI", "DeptInf", Me.ResolveUserName(DeptInf.User), DeptInf.Crtm.ToLocalTime, DeptInf.Edtm.ToLocalTime)

        If mblnRouteByID Then AddNode(xnAccept, "DeptInf_Dept", DeptInf.Dept)

        AddNode(xnAccept, "DeptInf_Name", DeptInf.Name)
        AddNode(xnAccept, "DeptInf_Text", DeptInf.Text)
        AddNode(xnAccept, "DeptInf_Abbr", DeptInf.Abbr)
        AddNode(xnAccept, "DeptInf_Fctr", DeptInf.Fctr)
        AddNode(xnAccept, "DeptInf_Dsbl", DeptInf.Dsbl)

        ' Department rows resolve their SiteInf parent through the Site key, in the same way as
        ' the other lookups.
        If Not AddResolvedNames(xnAccept, New quameTo.SiteInf, DeptInf.Site, True) Then Return Nothing

        If Not mblnFailure Then Return xnAccept
        Return Nothing
    End Function


    Private Function CreateUDIXml(ByVal EmplInf As quameTo.EmplInf) As XmlNode
        Dim xnAccept As XmlNode
        xnAccept = Me.GetXMLHeader("UDI", "EmplInf", Me.ResolveUserName(EmplInf.User), EmplInf.Crtm.ToLocalTime, EmplInf.Edtm.ToLocalTime)

        If mblnRouteByID Then AddNode(xnAccept, "EmplInf_Empl", EmplInf.Empl)

        AddNode(xnAccept, "EmplInf_Name", EmplInf.Name)
        AddNode(xnAccept, "EmplInf_Epid", EmplInf.Epid)
        AddNode(xnAccept, "EmplInf_Email", EmplInf.Email)
        AddNode(xnAccept, "EmplInf_Stat", EmplInf.Stat)
        AddNode(xnAccept, "EmplInf_Fctr", EmplInf.Fctr)
        AddNode(xnAccept, "EmplInf_Dsbl", EmplInf.Dsbl)

        ' Employee rows resolve their DeptInf parent through the Dept key. This call passes False
        ' as the last argument, where the division, site, department and area builders pass True.
        If Not AddResolvedNames(xnAccept, New quameTo.DeptInf, EmplInf.Dept, False) Then Return Nothing

        If Not mblnFailure Then Return xnAccept
        Return Nothing
    End Function

    Private Function CreateUDIXml(ByVal AreaInf As quameTo.AreaInf) As XmlNode
        Dim xnAccept As XmlNode
        xnAccept = Me.GetXMLHeader("UDI", "AreaInf", Me.ResolveUserName(AreaInf.User), AreaInf.Crtm.ToLocalTime, AreaInf.Edtm.ToLocalTime)

        If mblnRouteByID Then AddNode(xnAccept, "AreaInf_Area", AreaInf.Area)

        AddNode(xnAccept, "AreaInf_Name", AreaInf.Name)
        AddNode(xnAccept, "AreaInf_Text", AreaInf.Text)
        AddNode(xnAccept, "AreaInf_Abbr", AreaInf.Abbr)
        AddNode(xnAccept, "AreaInf_Fctr", AreaInf.Fctr)
        AddNode(xnAccept, "AreaInf_Dsbl", AreaInf.Dsbl)

        ' Area rows also resolve DeptInf, through the Dept key, but pass True, unlike the employee
        ' builder.
        If Not AddResolvedNames(xnAccept, New quameTo.DeptInf, AreaInf.Dept, True) Then Return Nothing

        If Not mblnFailure Then Return xnAccept
        Return Nothing
    End Function

    Private Function CreateUDIXml(ByVal PrcsUnt As quameTo.PrcsUnt) As XmlNode
        Dim xnAccept As XmlNode
        xnAccept = Me.GetXMLHeader("UDI", "PrcsUnt", Me.ResolveUserName(PrcsUnt.User), PrcsUnt.Crtm.ToLocalTime, PrcsUnt.Edtm.ToLocalTime)

        If mblnRouteByID Then AddNode(xnAccept, "PrcsUnt_Prut", PrcsUnt.Prut)

        AddNode(xnAccept, "PrcsUnt_Name", PrcsUnt.Name)
        AddNode(xnAccept, "PrcsUnt_Text", PrcsUnt.Text)
        AddNode(xnAccept, "PrcsUnt_Abbr", PrcsUnt.Abbr)
        AddNode(xnAccept, "PrcsUnt_Fctr", PrcsUnt.Fctr)
        AddNode(xnAccept, "PrcsUnt_Dsbl", PrcsUnt.Dsbl)

        ' Process unit rows resolve their AreaInf parent through the Area key. A failed lookup
        ' returns Nothing.
        If Not AddResolvedNames(xnAccept, New quameTo.AreaInf, PrcsUnt.Area, True) Then Return Nothing

        If Not mblnFailure Then Return xnAccept
        Return Nothing
    End Function

    Private Function CreateUDIXml(ByVal UnitTyp As quameTo.UnitTyp) As XmlNode
        Dim xnAccept As XmlNode
        xnAccept = Me.GetXMLHeader("UDI", "UnitTyp", Me.ResolveUserName(UnitTyp.User), UnitTyp.Crtm.ToLocalTime, UnitTyp.Edtm.ToLocalTime)

        If mblnRouteByID Then AddNode(xnAccept, "UnitTyp_Utyp", UnitTyp.Utyp)

        AddNode(xnAccept, "UnitTyp_Name", UnitTyp.Name)
        AddNode(xnAccept, "UnitTyp_Text", UnitTyp.Text)
        AddNode(xnAccept, "UnitTyp_Abbr", UnitTyp.Abbr)
        AddNode(xnAccept, "UnitTyp_Fctr", UnitTyp.Fctr)
        AddNode(xnAccept, "UnitTyp_Dsbl", UnitTyp.Dsbl)

        ' Unit type documents carry no parent lookup, so only the header, the optional key and the
        ' field nodes decide the result.
        If Not mblnFailure Then Return xnAccept
        Return Nothing
    End Function

    Private Function CreateUDIXml(ByVal TestGrp As quameTo.TestGrp) As XmlNode
        Dim xnAccept As XmlNode
        xnAccept = Me.GetXMLHeader("UDI", "TestGrp", Me.ResolveUserName(TestGrp.User), TestGrp.Crtm.ToLocalTime, TestGrp.Edtm.ToLocalTime)

        If mblnRouteByID Then AddNode(xnAccept, "TestGrp_Tsgp", TestGrp.Tsgp)

        AddNode(xnAccept, "TestGrp_Name", TestGrp.Name)
        AddNode(xnAccept, "TestGrp_Text", TestGrp.Text)
        AddNode(xnAccept, "TestGrp_Abbr", TestGrp.Abbr)
        AddNode(xnAccept, "TestGrp_Fctr", TestGrp.Fctr)
        AddNode(xnAccept, "TestGrp_Dsbl", TestGrp.Dsbl)

        If Not mblnFailure Then Return xnAccept
        Return Nothing
    End Function


    Private Function CreateUDIXml(ByVal ShftGrp As quameTo.ShftGrp) As XmlNode
        Dim xnAccept As XmlNode
        xnAccept = Me.GetXMLHeader("UDI", "ShftGrp", Me.ResolveUserName(ShftGrp.User), ShftGrp.Crtm.ToLocalTime, ShftGrp.Edtm.ToLocalTime)

        If mblnRouteByID Then AddNode(xnAccept, "ShftGrp_Shgp", ShftGrp.Shgp)

        AddNode(xnAccept, "ShftGrp_Name", ShftGrp.Name)
        AddNode(xnAccept, "ShftGrp_Text", ShftGrp.Text)
        AddNode(xnAccept, "ShftGrp_Abbr", ShftGrp.Abbr)
        AddNode(xnAccept, "ShftGrp_Fctr", ShftGrp.Fctr)
        AddNode(xnAccept, "ShftGrp_Dsbl", ShftGrp.Dsbl)

        ' Shift group documents have no parent lookup. They are themselves the parent that ShftDat
        ' rows resolve.
        If Not mblnFailure Then Return xnAccept
        Return Nothing
    End Function

    Private Function CreateUDIXml(ByVal ShftDat As quameTo.ShftDat) As XmlNode
        Dim xnAccept As XmlNode
        xnAccept = Me.GetXMLHeader("UDI", "ShftDat", Me.ResolveUserName(ShftDat.User), ShftDat.Crtm.ToLocalTime, ShftDat.Edtm.ToLocalTime)

        If mblnRouteByID Then AddNode(xnAccept, "ShftDat_Shft", ShftDat.Shft)

        AddNode(xnAccept, "ShftDat_Name", ShftDat.Name)
        AddNode(xnAccept, "ShftDat_Text", ShftDat.Text)
        AddNode(xnAccept, "ShftDat_Abbr", ShftDat.Abbr)
        AddNode(xnAccept, "ShftDat_Fctr", ShftDat.Fctr)
        AddNode(xnAccept, "ShftDat_Dsbl", ShftDat.Dsbl)

        ' Shift data rows resolve their ShftGrp parent through the Shgp key, passing False like
        ' the employee builder.
        If Not AddResolvedNames(xnAccept, New quameTo.ShftGrp, ShftDat.Shgp, False) Then Return Nothing

        If Not mblnFailure Then Return xnAccept
        Return Nothing
    End Function

    Private Function CreateUDIXml(ByVal PrcsGrp As quameTo.PrcsGrp) As XmlNode
        Dim xnAccept As XmlNode
        xnAccept = Me.GetXMLHeader("UDI", "PrcsGrp", Me.ResolveUserName(PrcsGrp.User), PrcsGrp.Crtm.ToLocalTime, PrcsGrp.Edtm.ToLocalTime)

        If mblnRouteByID Then AddNode(xnAccept, "PrcsGrp_Prgp", PrcsGrp.Prgp)

        AddNode(xnAccept, "PrcsGrp_Name", PrcsGrp.Name)
        AddNode(xnAccept, "PrcsGrp_Text", PrcsGrp.Text)
        AddNode(xnAccept, "PrcsGrp_Abbr", PrcsGrp.Abbr)
        AddNode(xnAccept, "PrcsGrp_Fctr", PrcsGrp.Fctr)
        AddNode(xnAccept, "PrcsGrp_Dsbl", PrcsGrp.Dsbl)

        ' Process group documents have no parent lookup. Only the failure flag decides whether the
        ' node is returned.
        If Not mblnFailure Then Return xnAccept
        Return Nothing
    End Function

    Private Function CreateUDIXml(ByVal PartGrp As quameTo.PartGrp) As XmlNode
        Dim xnAccept As XmlNode
        xnAccept = Me.GetXMLHeader("UDI", "PartGrp", Me.ResolveUserName(PartGrp.User), PartGrp.Crtm.ToLocalTime, PartGrp.Edtm.ToLocalTime)

        If mblnRouteByID Then AddNode(xnAccept, "PartGrp_Ptgp", PartGrp.Ptgp)

        AddNode(xnAccept, "PartGrp_Name", PartGrp.Name)
        AddNode(xnAccept, "PartGrp_Text", PartGrp.Text)
        AddNode(xnAccept, "PartGrp_Abbr", PartGrp.Abbr)
        AddNode(xnAccept, "PartGrp_Fctr", PartGrp.Fctr)
        AddNode(xnAccept, "PartGrp_Dsbl", PartGrp.Dsbl)

        ' Part group documents also skip the parent lookup. They return Nothing only when
        ' mblnFailure was set while the nodes were added.
        If Not mblnFailure Then Return xnAccept
        Return Nothing
    End Function

#End Region

#End Region

#End Region

End Class
