Option Strict On
Option Explicit On

Imports System.IO
Imports System.IO.File
Imports System.Xml
Imports System.Xml.XPath

Imports BelviMex
Imports BelviMex.Interop
Imports BelviMex.Diagnostics.EventLogger.EventSeverity
Imports BelviMex.Interop.quameTo
Imports BelviMex.IDEF

Partial Public Class UDIReader

#Region " Class Variables "

#End Region

#Region " User Defined Field Selection Methods "

    '   DescGrp
    Private Function SelectNewRecords(ByVal DescGrp As quameTo.DescGrp) As Boolean
        '---------------------------------------------------------------------------
        ' Checks the specified Type 9 Function to determine if data collection 
        '	is enabled.  All records that have been transacted since 
        '	since the last select were returned. 
        '   
        ' Arguments:      DescGrp As quameTo.DescGrp, table object
        ' Returns:        Boolean, True if successfull
        ' Exceptions:     Exceptions are handled internally
        ' Dependencies:   quameTo.DescGrp 
        '---------------------------------------------------------------------------

        mblnFailure = False
        mstrErrorMessage = ""

        ' A table whose state is off counts as success. Nothing is read and its saved time is left
        ' unchanged.
        If Not Me.GetState("DescGrp") Then
            Return True
        End If

        ' Collection turned off is also reported as success rather than failure, so the caller
        ' does not treat it as an error.
        If mblnEnabled = False Then
            Return True
        End If

        '---------------------------------------------------------------------------
        ' Wrapped in try block to return start date.   
        '---------------------------------------------------------------------------
        Dim datCurrRecord As DateTime
        Dim datPrevRecord As DateTime
        Dim datStartDate As DateTime = Me.DefaultDate
        Dim datLastDate As DateTime = Me.GetLastDate("DescGrp")

        If Me.IsDefaultDate(datLastDate) Then

            '------------------------------------------------------------------
            ' Key has just been added to registry or state has been reset.  
            ' Go to last record in table and return Trtm as start date.  
            '-----------------------------------------------------------------
            Try

                ' Now is saved before the lookup. If no record exists at or after this moment, the
                ' table's history is never exported and collection starts from the current time.
                datLastDate = Now
                Me.SetLastDate("DescGrp", datLastDate)
                ' This is a one-record probe for a record stamped at or after the current time.
                ' Its Trtm, if one is found, replaces Now as the starting point.
                DescGrp.Buffer = 1
                DescGrp.Trtm = datLastDate
                If PFVersion45() Then DescGrp.Trtm = DescGrp.Trtm.ToUniversalTime
                DescGrp.TrtmFlag = quameTo.SQLFlagConstants.WhereGreaterEqual


                If DescGrp.Find(moDatabase, 0) Then
                    DescGrp.FirstRec()
                    datLastDate = DescGrp.Trtm
                    ' When PFVersion45 is true, Trtm is treated as UTC. The saved state is always
                    ' kept in local time.
                    If PFVersion45() Then datLastDate = datLastDate.ToLocalTime
                ElseIf Not moDatabase.CheckConnection(False) Then
                    mblnFailure = True
                    mstrErrorMessage = "Database Connection Down"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & _
                     "Unable to find last transaction time from DescGrp.  Using current time as start!", False)
                    ' Now was already saved above, so the next call skips this seeding and queries
                    ' from that saved time.
                    Return False
                End If

                ' If the probed record carries the default date, the Now saved above stays as the
                ' starting point.
                If Me.IsDefaultDate(datLastDate) Then Return True

                Me.SetLastDate("DescGrp", datLastDate)

            Catch e As Exception

                ' If the exception came after the save above, the next call does not seed again
                ' and starts from that saved time.
                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from DescGrp.  Will retry."
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & e.Message, False)
                If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                Return False

            End Try

        End If

        '---------------------------------------------------------------------------
        ' For this implementation, we will assume that the start date has
        ' been initialized thru some other means and collect all records that 
        ' have been transacted since the last date in the table.  
        '---------------------------------------------------------------------------

        Try

            DescGrp.Buffer = 30000
            DescGrp.Trtm = datLastDate
            ' The saved time is local, so it is converted back to UTC for the query whenever
            ' PFVersion45 is true. A mismatch here would shift the window by the UTC offset and
            ' skip or repeat records.
            If PFVersion45() Then DescGrp.Trtm = DescGrp.Trtm.ToUniversalTime
            ' GT excludes records stamped exactly at the saved time. That is why the saved time
            ' may only advance after every record sharing one Trtm has been written, and why the
            ' records are taken oldest first.
            DescGrp.TrtmFlag = quameTo.SQLFlagConstants.WhereGreater Or quameTo.SQLFlagConstants.OrderByAscending

            If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Select DescGrp GE '" & DescGrp.Trtm.ToString & "'", False)
            End If

            ' Find returns False both for no rows and for a dropped link, and CheckConnection
            ' separates the two cases.
            If Not DescGrp.Find(moDatabase, 0) Then

                If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Query DescGrp Transaction time GE '" & datLastDate.ToString & "' returned no results.", False)
                End If

                If Not moDatabase.CheckConnection(False) Then
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    Return False
                End If

                Return True

            End If

            DescGrp.FirstRec()

            If moStatusEngine IsNot Nothing Then moStatusEngine.SetStatusMessage("Processing DescGrp table...")

            Do

                ' The mblnFailure check after CreateUDIXml must reflect only this record, not one
                ' handled earlier.
                Me.ResetErrors()
                datCurrRecord = DescGrp.Trtm
                If PFVersion45() Then datCurrRecord = datCurrRecord.ToLocalTime

                ' This comparison uses the raw Trtm, before any local conversion, and datStartDate
                ' holds the raw value as well.
                datPrevRecord = DescGrp.Trtm
                If Not (datStartDate = datPrevRecord) Then

                    ' A new transaction time has been reached, so
                    ' save state and reset start date.

                    If Not mblnEnabled Then Exit Do
                    ' Leaving at a boundary is clean: datLastDate is the last record of a fully
                    ' written group, and the save after the loop records it.
                    If Not Me.WaitForQueue("DescGrp") Then Exit Do

                    ' On the first record datStartDate is still the default, so nothing is saved
                    ' before anything has been written.
                    If Me.IsDefaultDate(datStartDate) = False Then
                        ' Example: records A and B at 10:00 and C at 10:01. Reaching C saves
                        ' 10:00. If writing B had failed, the older saved time stays and A is
                        ' exported again on the next poll.
                        Me.SetLastDate("DescGrp", datLastDate)
                    End If

                    datStartDate = DescGrp.Trtm

                End If

                If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "DescGrp record retrieved for processing.  " & vbNewLine & _
                                           datCurrRecord.ToString & vbNewLine & GetRecordDetail(DescGrp), False)
                End If

                '---------------------------------------------------------------------------
                ' If the current record's transaction time is greater than the
                '	query time, skip.
                '   
                '	Due to the possibility of having multiple posts for one record within
                '	the same minute, there is a flaw for the SQL server hack that will allow
                '	for the posting of very rapid posts with the slight possibility of 
                '	extremely rapid posts being transacted AFTER the retrieval query is 
                '	started.  
                '   
                '	Because of this possibility, we must skip records with a transaction
                '	timestamp greater or equal to the selected transtion time and make 
                '	another pass at our next interval.
                ' ---------------------------------------------------------------------------

                If datCurrRecord >= mdatQueryTime Then

                    If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next query" & _
                                               "DescGrp.Trtm(local): " & datCurrRecord.ToString & _
                                               "Query Time(local): " & mdatQueryTime.ToString, False)
                    End If

                    ' This ends the whole pass, not just this record. datLastDate still holds the
                    ' last written record, so the next GT query picks this one up again.
                    Exit Do

                End If

                If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Creating DescGrp UDI XML document!" & vbNewLine & _
                                            GetRecordDetail(DescGrp), False)
                End If

                Dim oXmlDoc As XmlNode = Me.CreateUDIXml(DescGrp)

                ' This returns without saving state, so every record of the current Trtm group
                ' already written is exported again on the next poll.
                If mblnFailure Then
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & GetRecordDetail(DescGrp), False)
                    Return False
                End If

                If oXmlDoc Is Nothing Then
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & GetRecordDetail(DescGrp), False)
                    Return False
                End If

                '---------------------------------------------------------------------------
                'Determine if we have a successful save of the IDEF doc to the 
                '	file system before updating the state.
                '-----------------------------------------------------------------
                If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentRetrieved()

                ' The document must reach disk before datLastDate advances, so the saved time
                ' never moves past an unwritten record.
                If Not moFileHandler.CreateIDEFDocument(oXmlDoc.OuterXml, "DescGrp", "UDI", 0) Then
                    mblnFailure = True
                    mstrErrorMessage = "Error saving DescGrp IDEF document to disk - Aborting!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    Return False
                End If

                If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentSaved()

                ' This holds local time, which matches what GetLastDate and SetLastDate expect.
                datLastDate = datCurrRecord

            Loop Until Not DescGrp.NextRec

            If mblnFailure Then Return False
            ' Saving happens only if at least one record reached the boundary logic, so an
            ' immediate skip leaves the stored time untouched.
            If Me.IsDefaultDate(datStartDate) = False Then Me.SetLastDate("DescGrp", datLastDate)

            'Return success
            Return True

        Catch e As Exception

            ' No state is saved here either, so records written since the last boundary are
            ' exported again on the next poll.
            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [DescGrp]"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & e.Message, False)
            Return False

        End Try

    End Function

    '   DescDat
    Private Function SelectNewRecords(ByVal DescDat As quameTo.DescDat) As Boolean
        '---------------------------------------------------------------------------
        ' Checks the specified Type 9 Function to determine if data collection 
        '	is enabled.  All records that have been transacted since 
        '	since the last select were returned. 
        '   
        ' Arguments:      DescDat As quameTo.DescDat, table object
        ' Returns:        Boolean, True if successfull
        ' Exceptions:     Exceptions are handled internally
        ' Dependencies:   quameTo.DescDat 
        '---------------------------------------------------------------------------

        mblnFailure = False
        mstrErrorMessage = ""

        ' Same rules as the DescGrp overload: a disabled table or disabled collection returns True
        ' without touching state.
        If Not Me.GetState("DescDat") Then
            Return True
        End If

        If mblnEnabled = False Then
            Return True
        End If

        '---------------------------------------------------------------------------
        ' Wrapped in try block to return start date.   
        '---------------------------------------------------------------------------
        Dim datCurrRecord As DateTime
        Dim datPrevRecord As DateTime
        Dim datStartDate As DateTime = Me.DefaultDate
        Dim datLastDate As DateTime = Me.GetLastDate("DescDat")

        If Me.IsDefaultDate(datLastDate) Then

            '------------------------------------------------------------------
            ' Key has just been added to registry or state has been reset.  
            ' Go to last record in table and return Trtm as start date.  
            '-----------------------------------------------------------------
            Try

                ' Now is saved first, so if no record is found at or after it, DescDat history is
                ' not exported.
                datLastDate = Now
                Me.SetLastDate("DescDat", datLastDate)
                DescDat.Buffer = 1
                DescDat.Trtm = datLastDate
                If PFVersion45() Then DescDat.Trtm = DescDat.Trtm.ToUniversalTime
                DescDat.TrtmFlag = quameTo.SQLFlagConstants.WhereGreaterEqual


                If DescDat.Find(moDatabase, 0) Then
                    DescDat.FirstRec()
                    datLastDate = DescDat.Trtm
                    If PFVersion45() Then datLastDate = datLastDate.ToLocalTime
                ElseIf Not moDatabase.CheckConnection(False) Then
                    mblnFailure = True
                    mstrErrorMessage = "Database Connection Down"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & _
                     "Unable to find last transaction time from DescDat.  Using current time as start!", False)
                    Return False
                End If

                If Me.IsDefaultDate(datLastDate) Then Return True

                Me.SetLastDate("DescDat", datLastDate)

            Catch e As Exception

                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from DescDat.  Will retry."
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & e.Message, False)
                If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                Return False

            End Try

        End If

        '---------------------------------------------------------------------------
        ' For this implementation, we will assume that the start date has
        ' been initialized thru some other means and collect all records that 
        ' have been transacted since the last date in the table.  
        '---------------------------------------------------------------------------

        Try

            DescDat.Buffer = 30000
            DescDat.Trtm = datLastDate
            ' The saved time is local, so it is converted back to UTC for the query when
            ' PFVersion45 is true.
            If PFVersion45() Then DescDat.Trtm = DescDat.Trtm.ToUniversalTime
            DescDat.TrtmFlag = quameTo.SQLFlagConstants.WhereGreater Or quameTo.SQLFlagConstants.OrderByAscending

            If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Select DescDat GE '" & DescDat.Trtm.ToString & "'", False)
            End If

            If Not DescDat.Find(moDatabase, 0) Then

                If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Query DescDat Transaction time GE '" & datLastDate.ToString & "' returned no results.", False)
                End If

                If Not moDatabase.CheckConnection(False) Then
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    Return False
                End If

                Return True

            End If

            DescDat.FirstRec()

            If moStatusEngine IsNot Nothing Then moStatusEngine.SetStatusMessage("Processing DescDat table...")

            Do

                Me.ResetErrors()
                datCurrRecord = DescDat.Trtm
                If PFVersion45() Then datCurrRecord = datCurrRecord.ToLocalTime

                datPrevRecord = DescDat.Trtm
                ' Boundary detection compares raw Trtm values. The saved time advances only when a
                ' new Trtm group starts.
                If Not (datStartDate = datPrevRecord) Then

                    ' A new transaction time has been reached, so
                    ' save state and reset start date.

                    If Not mblnEnabled Then Exit Do
                    If Not Me.WaitForQueue("DescDat") Then Exit Do

                    If Me.IsDefaultDate(datStartDate) = False Then
                        Me.SetLastDate("DescDat", datLastDate)
                    End If

                    datStartDate = DescDat.Trtm

                End If

                If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "DescDat record retrieved for processing.  " & vbNewLine & _
                                           datCurrRecord.ToString & vbNewLine & GetRecordDetail(DescDat), False)
                End If

                '---------------------------------------------------------------------------
                ' If the current record's transaction time is greater than the
                '	query time, skip.
                '   
                '	Due to the possibility of having multiple posts for one record within
                '	the same minute, there is a flaw for the SQL server hack that will allow
                '	for the posting of very rapid posts with the slight possibility of 
                '	extremely rapid posts being transacted AFTER the retrieval query is 
                '	started.  
                '   
                '	Because of this possibility, we must skip records with a transaction
                '	timestamp greater or equal to the selected transtion time and make 
                '	another pass at our next interval.
                ' ---------------------------------------------------------------------------

                If datCurrRecord >= mdatQueryTime Then

                    If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next query" & _
                                               "DescDat.Trtm(local): " & datCurrRecord.ToString & _
                                               "Query Time(local): " & mdatQueryTime.ToString, False)
                    End If

                    ' This stops the pass; the next GT query resumes after datLastDate and reads
                    ' this record again.
                    Exit Do

                End If

                If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Creating DescDat UDI XML document!" & vbNewLine & _
                                            GetRecordDetail(DescDat), False)
                End If

                Dim oXmlDoc As XmlNode = Me.CreateUDIXml(DescDat)

                ' Returning here leaves the last boundary as the saved time, so part of the
                ' current group may be written twice.
                If mblnFailure Then
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & GetRecordDetail(DescDat), False)
                    Return False
                End If

                If oXmlDoc Is Nothing Then
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & GetRecordDetail(DescDat), False)
                    Return False
                End If

                '---------------------------------------------------------------------------
                'Determine if we have a successful save of the IDEF doc to the 
                '	file system before updating the state.
                '-----------------------------------------------------------------
                If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentRetrieved()

                ' The write must succeed before datLastDate moves forward.
                If Not moFileHandler.CreateIDEFDocument(oXmlDoc.OuterXml, "DescDat", "UDI", 0) Then
                    mblnFailure = True
                    mstrErrorMessage = "Error saving DescDat IDEF document to disk - Aborting!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    Return False
                End If

                If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentSaved()

                datLastDate = datCurrRecord

            Loop Until Not DescDat.NextRec

            If mblnFailure Then Return False
            ' The final save is made only if at least one record was processed.
            If Me.IsDefaultDate(datStartDate) = False Then Me.SetLastDate("DescDat", datLastDate)

            'Return success
            Return True

        Catch e As Exception

            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [DescDat]"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & e.Message, False)
            Return False

        End Try

    End Function

    '   DefGrp
    Private Function SelectNewRecords(ByVal DefGrp As quameTo.DefGrp) As Boolean
        '---------------------------------------------------------------------------
        ' Checks the specified Type 9 Function to determine if data collection 
        '	is enabled.  All records that have been transacted since 
        '	since the last select were returned. 
        '   
        ' Arguments:      DefGrp As quameTo.DefGrp, table object
        ' Returns:        Boolean, True if successfull
        ' Exceptions:     Exceptions are handled internally
        ' Dependencies:   quameTo.DefGrp 
        '---------------------------------------------------------------------------

        mblnFailure = False
        mstrErrorMessage = ""

        ' Same rules as the DescGrp overload: a disabled table or disabled collection returns True
        ' without touching state.
        If Not Me.GetState("DefGrp") Then
            Return True
        End If

        If mblnEnabled = False Then
            Return True
        End If

        '---------------------------------------------------------------------------
        ' Wrapped in try block to return start date.   
        '---------------------------------------------------------------------------
        Dim datCurrRecord As DateTime
        Dim datPrevRecord As DateTime
        Dim datStartDate As DateTime = Me.DefaultDate
        Dim datLastDate As DateTime = Me.GetLastDate("DefGrp")

        If Me.IsDefaultDate(datLastDate) Then

            '------------------------------------------------------------------
            ' Key has just been added to registry or state has been reset.  
            ' Go to last record in table and return Trtm as start date.  
            '-----------------------------------------------------------------
            Try

                ' Now is saved first, so if no record is found at or after it, DefGrp history is
                ' not exported.
                datLastDate = Now
                Me.SetLastDate("DefGrp", datLastDate)
                DefGrp.Buffer = 1
                DefGrp.Trtm = datLastDate
                If PFVersion45() Then DefGrp.Trtm = DefGrp.Trtm.ToUniversalTime
                DefGrp.TrtmFlag = quameTo.SQLFlagConstants.WhereGreaterEqual


                If DefGrp.Find(moDatabase, 0) Then
                    DefGrp.FirstRec()
                    datLastDate = DefGrp.Trtm
                    If PFVersion45() Then datLastDate = datLastDate.ToLocalTime
                ElseIf Not moDatabase.CheckConnection(False) Then
                    mblnFailure = True
                    mstrErrorMessage = "Database Connection Down"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & _
                     "Unable to find last transaction time from DefGrp.  Using current time as start!", False)
                    Return False
                End If

                If Me.IsDefaultDate(datLastDate) Then Return True

                Me.SetLastDate("DefGrp", datLastDate)

            Catch e As Exception

                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from DefGrp.  Will retry."
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & e.Message, False)
                If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                Return False

            End Try

        End If

        '---------------------------------------------------------------------------
        ' For this implementation, we will assume that the start date has
        ' been initialized thru some other means and collect all records that 
        ' have been transacted since the last date in the table.  
        '---------------------------------------------------------------------------

        Try

            DefGrp.Buffer = 30000
            DefGrp.Trtm = datLastDate
            ' The saved time is local, so it is converted back to UTC for the query when
            ' PFVersion45 is true.
            If PFVersion45() Then DefGrp.Trtm = DefGrp.Trtm.ToUniversalTime
            DefGrp.TrtmFlag = quameTo.SQLFlagConstants.WhereGreater Or quameTo.SQLFlagConstants.OrderByAscending

            If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Select DefGrp GE '" & DefGrp.Trtm.ToString & "'", False)
            End If

            If Not DefGrp.Find(moDatabase, 0) Then

                If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Query DefGrp Transaction time GE '" & datLastDate.ToString & "' returned no results.", False)
                End If

                If Not moDatabase.CheckConnection(False) Then
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    Return False
                End If

                Return True

            End If

            DefGrp.FirstRec()

            If moStatusEngine IsNot Nothing Then moStatusEngine.SetStatusMessage("Processing DefGrp table...")

            Do

                Me.ResetErrors()
                datCurrRecord = DefGrp.Trtm
                If PFVersion45() Then datCurrRecord = datCurrRecord.ToLocalTime

                datPrevRecord = DefGrp.Trtm
                ' Boundary detection compares raw Trtm values. The saved time advances only when a
                ' new Trtm group starts.
                If Not (datStartDate = datPrevRecord) Then

                    ' A new transaction time has been reached, so
                    ' save state and reset start date.

                    If Not mblnEnabled Then Exit Do
                    If Not Me.WaitForQueue("DefGrp") Then Exit Do

                    If Me.IsDefaultDate(datStartDate) = False Then
                        Me.SetLastDate("DefGrp", datLastDate)
                    End If

                    datStartDate = DefGrp.Trtm

                End If

                If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "DefGrp record retrieved for processing.  " & vbNewLine & _
                                           datCurrRecord.ToString & vbNewLine & GetRecordDetail(DefGrp), False)
                End If

                '---------------------------------------------------------------------------
                ' If the current record's transaction time is greater than the
                '	query time, skip.
                '   
                '	Due to the possibility of having multiple posts for one record within
                '	the same minute, there is a flaw for the SQL server hack that will allow
                '	for the posting of very rapid posts with the slight possibility of 
                '	extremely rapid posts being transacted AFTER the retrieval query is 
                '	started.  
                '   
                '	Because of this possibility, we must skip records with a transaction
                '	timestamp greater or equal to the selected transtion time and make 
                '	another pass at our next interval.
                ' ---------------------------------------------------------------------------

                If datCurrRecord >= mdatQueryTime Then

                    If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next query" & _
                                               "DefGrp.Trtm(local): " & datCurrRecord.ToString & _
                                               "Query Time(local): " & mdatQueryTime.ToString, False)
                    End If

                    ' This stops the pass; the next GT query resumes after datLastDate and reads
                    ' this record again.
                    Exit Do

                End If

                If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Creating DefGrp UDI XML document!" & vbNewLine & _
                                            GetRecordDetail(DefGrp), False)
                End If

                Dim oXmlDoc As XmlNode = Me.CreateUDIXml(DefGrp)

                ' Returning here leaves the last boundary as the saved time, so part of the
                ' current group may be written twice.
                If mblnFailure Then
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & GetRecordDetail(DefGrp), False)
                    Return False
                End If

                If oXmlDoc Is Nothing Then
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & GetRecordDetail(DefGrp), False)
                    Return False
                End If

                '---------------------------------------------------------------------------
                'Determine if we have a successful save of the IDEF doc to the 
                '	file system before updating the state.
                '-----------------------------------------------------------------
                If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentRetrieved()

                ' The write must succeed before datLastDate moves forward.
                If Not moFileHandler.CreateIDEFDocument(oXmlDoc.OuterXml, "DefGrp", "UDI", 0) Then
                    mblnFailure = True
                    mstrErrorMessage = "Error saving DefGrp IDEF document to disk - Aborting!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    Return False
                End If

                If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentSaved()

                datLastDate = datCurrRecord

            Loop Until Not DefGrp.NextRec

            If mblnFailure Then Return False
            ' The final save is made only if at least one record was processed.
            If Me.IsDefaultDate(datStartDate) = False Then Me.SetLastDate("DefGrp", datLastDate)

            'Return success
            Return True

        Catch e As Exception

            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [DefGrp]"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & e.Message, False)
            Return False

        End Try

    End Function

    '   TestDat
    Private Function SelectNewRecords(ByVal TestDat As quameTo.TestDat) As Boolean
        '---------------------------------------------------------------------------
        ' Checks the specified Type 9 Function to determine if data collection 
        '	is enabled.  All records that have been transacted since 
        '	since the last select were returned. 
        '   
        ' Arguments:      TestDat As quameTo.TestDat, table object
        ' Returns:        Boolean, True if successfull
        ' Exceptions:     Exceptions are handled internally
        ' Dependencies:   quameTo.TestDat 
        '---------------------------------------------------------------------------

        mblnFailure = False
        mstrErrorMessage = ""

        ' Same rules as the DescGrp overload: a disabled table or disabled collection returns True
        ' without touching state.
        If Not Me.GetState("TestDat") Then
            Return True
        End If

        If mblnEnabled = False Then
            Return True
        End If

        '---------------------------------------------------------------------------
        ' Wrapped in try block to return start date.   
        '---------------------------------------------------------------------------
        Dim datCurrRecord As DateTime
        Dim datPrevRecord As DateTime
        Dim datStartDate As DateTime = Me.DefaultDate
        Dim datLastDate As DateTime = Me.GetLastDate("TestDat")

        If Me.IsDefaultDate(datLastDate) Then

            '------------------------------------------------------------------
            ' Key has just been added to registry or state has been reset.  
            ' Go to last record in table and return Trtm as start date.  
            '-----------------------------------------------------------------
            Try

                ' Now is saved first, so if no record is found at or after it, TestDat history is
                ' not exported.
                datLastDate = Now
                Me.SetLastDate("TestDat", datLastDate)
                TestDat.Buffer = 1
                TestDat.Trtm = datLastDate
                If PFVersion45() Then TestDat.Trtm = TestDat.Trtm.ToUniversalTime
                TestDat.TrtmFlag = quameTo.SQLFlagConstants.WhereGreaterEqual


                If TestDat.Find(moDatabase, 0) Then
                    TestDat.FirstRec()
                    datLastDate = TestDat.Trtm
                    If PFVersion45() Then datLastDate = datLastDate.ToLocalTime
                ElseIf Not moDatabase.CheckConnection(False) Then
                    mblnFailure = True
                    mstrErrorMessage = "Database Connection Down"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & _
                     "Unable to find last transaction time from TestDat.  Using current time as start!", False)
                    Return False
                End If

                If Me.IsDefaultDate(datLastDate) Then Return True

                Me.SetLastDate("TestDat", datLastDate)

            Catch e As Exception

                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from TestDat.  Will retry."
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & e.Message, False)
                If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                Return False

            End Try

        End If

        '---------------------------------------------------------------------------
        ' For this implementation, we will assume that the start date has
        ' been initialized thru some other means and collect all records that 
        ' have been transacted since the last date in the table.  
        '---------------------------------------------------------------------------

        Try

            TestDat.Buffer = 30000
            TestDat.Trtm = datLastDate
            ' The saved time is local, so it is converted back to UTC for the query when
            ' PFVersion45 is true.
            If PFVersion45() Then TestDat.Trtm = TestDat.Trtm.ToUniversalTime
            TestDat.TrtmFlag = quameTo.SQLFlagConstants.WhereGreater Or quameTo.SQLFlagConstants.OrderByAscending

            If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Select TestDat GE '" & TestDat.Trtm.ToString & "'", False)
            End If

            If Not TestDat.Find(moDatabase, 0) Then

                If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Query TestDat Transaction time GE '" & datLastDate.ToString & "' returned no results.", False)
                End If

                If Not moDatabase.CheckConnection(False) Then
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    Return False
                End If

                Return True

            End If

            TestDat.FirstRec()

            If moStatusEngine IsNot Nothing Then moStatusEngine.SetStatusMessage("Processing TestDat table...")

            Do

                Me.ResetErrors()
                datCurrRecord = TestDat.Trtm
                If PFVersion45() Then datCurrRecord = datCurrRecord.ToLocalTime

                datPrevRecord = TestDat.Trtm
                ' Boundary detection compares raw Trtm values. The saved time advances only when a
                ' new Trtm group starts.
                If Not (datStartDate = datPrevRecord) Then

                    ' A new transaction time has been reached, so
                    ' save state and reset start date.

                    If Not mblnEnabled Then Exit Do
                    If Not Me.WaitForQueue("TestDat") Then Exit Do

                    If Me.IsDefaultDate(datStartDate) = False Then
                        Me.SetLastDate("TestDat", datLastDate)
                    End If

                    datStartDate = TestDat.Trtm

                End If

                If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "TestDat record retrieved for processing.  " & vbNewLine & _
                                           datCurrRecord.ToString & vbNewLine & GetRecordDetail(TestDat), False)
                End If

                '---------------------------------------------------------------------------
                ' If the current record's transaction time is greater than the
                '	query time, skip.
                '   
                '	Due to the possibility of having multiple posts for one record within
                '	the same minute, there is a flaw for the SQL server hack that will allow
                '	for the posting of very rapid posts with the slight possibility of 
                '	extremely rapid posts being transacted AFTER the retrieval query is 
                '	started.  
                '   
                '	Because of this possibility, we must skip records with a transaction
                '	timestamp greater or equal to the selected transtion time and make 
                '	another pass at our next interval.
                ' ---------------------------------------------------------------------------

                If datCurrRecord >= mdatQueryTime Then

                    If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next query" & _
                                               "TestDat.Trtm(local): " & datCurrRecord.ToString & _
                                               "Query Time(local): " & mdatQueryTime.ToString, False)
                    End If

                    ' This stops the pass; the next GT query resumes after datLastDate and reads
                    ' this record again.
                    Exit Do

                End If

                If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Creating TestDat UDI XML document!" & vbNewLine & _
                                            GetRecordDetail(TestDat), False)
                End If

                Dim oXmlDoc As XmlNode = Me.CreateUDIXml(TestDat)

                ' Returning here leaves the last boundary as the saved time, so part of the
                ' current group may be written twice.
                If mblnFailure Then
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & GetRecordDetail(TestDat), False)
                    Return False
                End If

                If oXmlDoc Is Nothing Then
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & GetRecordDetail(TestDat), False)
                    Return False
                End If

                '---------------------------------------------------------------------------
                'Determine if we have a successful save of the IDEF doc to the 
                '	file system before updating the state.
                '-----------------------------------------------------------------
                If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentRetrieved()

                ' The write must succeed before datLastDate moves forward.
                If Not moFileHandler.CreateIDEFDocument(oXmlDoc.OuterXml, "TestDat", "UDI", 0) Then
                    mblnFailure = True
                    mstrErrorMessage = "Error saving TestDat IDEF document to disk - Aborting!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    Return False
                End If

                If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentSaved()

                datLastDate = datCurrRecord

            Loop Until Not TestDat.NextRec

            If mblnFailure Then Return False
            ' The final save is made only if at least one record was processed.
            If Me.IsDefaultDate(datStartDate) = False Then Me.SetLastDate("TestDat", datLastDate)

            'Return success
            Return True

        Catch e As Exception

            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [TestDat]"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & e.Message, False)
            Return False

        End Try

    End Function

#End Region

End Class
