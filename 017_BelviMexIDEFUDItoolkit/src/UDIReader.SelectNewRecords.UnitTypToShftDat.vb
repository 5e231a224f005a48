Imports System.Xml
Imports Microsoft.VisualBasic
Imports BelviMex.Interop.quameTo
Imports BelviMex.Diagnostics

Partial Public Class UDIReader

#Region " Private Variables "


    ''' <summary>
    ''' Processes new UnitTyp records for one cycle. The method seeds a stored date if there is
    ''' none, selects records from that date, writes one UDI document per record, and saves the
    ''' date at each new transaction time. It returns True when the table is turned off, the
    ''' system is disabled, or there is nothing to send. It returns False on any failure, with
    ''' mstrErrorMessage set.
    ''' </summary>
    Private Function SelectNewRecords(ByVal UnitTyp As UnitTyp) As Boolean

        Dim docErrorXML As XmlNode
        Dim datLocalTrtm As Date
        Dim datPrevTrtm As Date
        Dim datLastDate As Date
        Dim datNewDate As Date

        mblnFailure = False
        mstrErrorMessage = ""           ' clear the previous error message

        ' A table turned off counts as success, not as a failure.
        If Not (GetState("UnitTyp")) Then
            Return (True)
        End If
        ' Checked before any database work, so a shutdown leaves the stored date as it is.
        If mblnEnabled = False Then  ' ETS_Service probably shutting down.
            Return (True)
        End If

        datPrevTrtm = DefaultDate()                     'Previous Transaction time must be reset every time you run an ETS.
        datLastDate = GetLastDate("UnitTyp")
        If IsDefaultDate(datLastDate) Then

            Try

                datLastDate = DateTime.Now
                ' The current time is stored before the lookup. Any later return or exception
                ' in this block then leaves Now as the starting date, not the default, so the
                ' next run does not repeat this seeding.
                SetLastDate("UnitTyp", datLastDate)   'Save the last date for future ETS cycles
                ' Only the first record's Trtm is read during seeding, so one record is
                ' enough.
                UnitTyp.Buffer = 1
                UnitTyp.Trtm = datLastDate
                If Me.PFVersion45() = True Then UnitTyp.Trtm = UnitTyp.Trtm.ToUniversalTime
                UnitTyp.TrtmFlag = CType(514, SQLFlagConstants)

                If UnitTyp.Find(moDatabase, 0) = True Then
                    UnitTyp.FirstRec()
                    datLastDate = UnitTyp.Trtm  'Get the last tranasction time for this table.

                    If Me.PFVersion45() = True Then
                        'Convert the time to local time
                        datLastDate = datLastDate.ToLocalTime()
                    End If

                Else
                    If moDatabase.CheckConnection(False) = False Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Down"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrErrorMessage + "Unable to find last transaction time from UnitTyp.  Using current time as start!", False)
                        Return (False)
                    End If
                End If

                If IsDefaultDate(datLastDate) = True Then  'Transaction time for this record indicates that a time could not be found.
                    Return True                            'There was probably no column in the record, so skip it.  If no data to send, we can wrong an invalid XML UDI for this type.
                Else
                    SetLastDate("UnitTyp", datLastDate)     'Save the last date for future ETS cycles
                End If

            Catch ex As Exception

                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from UnitTyp.  Will retry."
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & ex.Message, False)

                If moStatusEngine IsNot Nothing Then
                    moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                End If

                Return (False)

            End Try

        End If  'IsDefaultDate(datLastDate)

        Try
            ' The main query reuses the same object, so Buffer, Trtm and TrtmFlag must all be
            ' set again here. Otherwise the values from the seeding lookup would carry over.
            UnitTyp.Buffer = 30000
            UnitTyp.Trtm = datLastDate
            If Me.PFVersion45() = True Then
                UnitTyp.Trtm = UnitTyp.Trtm.ToUniversalTime
            End If
            UnitTyp.TrtmFlag = CType(258, SQLFlagConstants)

            'Logging information.
            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Select UnitTyp GE '" + UnitTyp.Trtm.ToString & "'", False)
            End If

            If UnitTyp.Find(moDatabase, 0) <> True Then

                'Logging information.
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Query UnitTyp Transaction time GE '" + datLastDate.ToString() + "' returned no results.", False)
                End If

                ' A failed Find can mean either an empty result or a lost connection. Only a
                ' lost connection counts as a failure. No new records returns True and leaves
                ' the stored date unchanged.
                If moDatabase.CheckConnection(False) = False Then
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    Return (False)
                Else
                    Return (True)
                End If

            End If

            UnitTyp.FirstRec()

            If (moStatusEngine IsNot Nothing) Then
                moStatusEngine.SetStatusMessage("Processing UnitTyp table...")
            End If

            While True

                ' Called for every record so that the error state from the previous record
                ' does not affect this one.
                ResetErrors()

                'Get the transaction time from the current record
                datLocalTrtm = UnitTyp.Trtm

                If Me.PFVersion45 = True Then
                    'Convert the time to local time
                    datLocalTrtm = datLocalTrtm.ToLocalTime()
                End If

                datNewDate = UnitTyp.Trtm
                ' Both sides hold the raw Trtm as read from the database, so the PFVersion45
                ' conversion does not affect how records are grouped by transaction time.
                If datPrevTrtm <> datNewDate Then
                    If mblnEnabled = False Then
                        Exit While                               ' if the system is shutting down then exit now
                    End If

                    ' Checked only when the transaction time changes, so records that share
                    ' one time are never split by a queue wait. Leaving here still reaches the
                    ' final save, as long as mblnFailure is False.
                    If WaitForQueue("UnitTyp") = False Then
                        Exit While                               ' if the queue isn't cleared out then wait until it does
                    End If

                    If IsDefaultDate(datPrevTrtm) = False Then
                        SetLastDate("UnitTyp", datLastDate)     'Save the last date for future ETS cycles
                    End If

                    datPrevTrtm = UnitTyp.Trtm                   ' update our previous transaction time
                End If

                'Logging information.
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "UnitTyp record retrieved for processing.  " + ControlChars.NewLine + datLocalTrtm.ToString & ControlChars.NewLine + GetRecordDetail(UnitTyp), False)
                End If

                ' mdatQueryTime and datLocalTrtm are both local times, so this compares like
                ' with like. A record stamped at or after the query time ends the loop. That
                ' record and any after it wait for the next run, and datLastDate still holds
                ' the last record actually written.
                If datLocalTrtm >= mdatQueryTime Then
                    'Logging information.
                    If mintLoggingLevel >= 4 Then
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next query" + "UnitTyp.Trtm(local): " + datLocalTrtm.ToString + "Query Time(local): " + mdatQueryTime.ToString, False)
                    End If
                    Exit While
                End If

                'Logging information.
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Creating UnitTyp UDI XML document!" + ControlChars.NewLine + GetRecordDetail(UnitTyp), False)
                End If

                'Create the IDEF document.
                docErrorXML = CreateUDIXml(UnitTyp)

                ' mblnFailure was cleared at the start of the method, so a True value here
                ' comes from the document build for this record. The method returns without
                ' the final save.
                If mblnFailure = True Then
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrErrorMessage + ControlChars.NewLine + GetRecordDetail(UnitTyp), False)
                    Return (False)
                ElseIf docErrorXML Is Nothing Then
                    'No failure is wanted in the case of no results.  This is usually caused by trying to insert the prior record and a
                    '    locking database corruption.
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrErrorMessage + ControlChars.NewLine + GetRecordDetail(UnitTyp), False)
                    Return (False)
                End If

                If (moStatusEngine IsNot Nothing) Then
                    moStatusEngine.SetDocumentRetrieved()
                End If

                ' The document is saved before datLastDate is advanced. If the save fails, the
                ' record is selected again on a later run.
                If moFileHandler.CreateIDEFDocument(docErrorXML.OuterXml, "UnitTyp", "UDI", 0) = False Then

                    mblnFailure = True
                    mstrErrorMessage = "Error saving UnitTyp IDEF document to disk - Aborting!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)

                    If moStatusEngine IsNot Nothing Then
                        moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    End If

                    Return (False)

                End If

                If moStatusEngine IsNot Nothing Then
                    moStatusEngine.SetDocumentSaved()
                End If

                datLastDate = datLocalTrtm     'Update the transaction time for the record just processed.

                If UnitTyp.NextRec = False Then ' iterate to the next record
                    Exit While                     ' if there is no next record then exit
                End If

            End While

            ' A failure returns before the final save. The stored date stays at the last
            ' boundary saved inside the loop, and the next run selects again from there.
            If (mblnFailure) Then
                Return False
            End If

            ' A default datPrevTrtm means the loop left before reaching its first record's
            ' time, for example because WaitForQueue failed. Nothing was written, so nothing
            ' is saved. If the first record is already past mdatQueryTime, datLastDate is
            ' still the starting date and this save rewrites the same value.
            If IsDefaultDate(datPrevTrtm) = False Then
                SetLastDate("UnitTyp", datLastDate)     'Save the last date for future ETS cycles
            End If

            Return (True)

        Catch ex As Exception

            'Update the error message.
            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [UnitTyp]"

            'Log the event!
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + ControlChars.NewLine + ex.Message, False)

            Return (False)

        End Try

    End Function

    ''' <summary>
    ''' Same steps as the UnitTyp overload, for the TestGrp table and its stored date. The
    ''' reasons given there apply line for line.
    ''' </summary>
    Private Function SelectNewRecords(ByVal TestGrp As TestGrp) As Boolean

        Dim docErrorXML As XmlNode
        Dim datLocalTrtm As Date
        Dim datPrevTrtm As Date
        Dim datLastDate As Date
        Dim datNewDate As Date

        mblnFailure = False
        mstrErrorMessage = ""           ' clear the previous error message

        If Not (GetState("TestGrp")) Then
            Return (True)
        End If
        If mblnEnabled = False Then  ' ETS_Service probably shutting down.
            Return (True)
        End If

        datPrevTrtm = DefaultDate()                     'Previous Transaction time must be reset every time you run an ETS.
        datLastDate = GetLastDate("TestGrp")
        If IsDefaultDate(datLastDate) Then

            Try

                datLastDate = DateTime.Now
                ' The current time is stored first, so a failure below still leaves a starting
                ' date for the next run.
                SetLastDate("TestGrp", datLastDate)   'Save the last date for future ETS cycles
                TestGrp.Buffer = 1
                TestGrp.Trtm = datLastDate
                If Me.PFVersion45() = True Then TestGrp.Trtm = TestGrp.Trtm.ToUniversalTime
                TestGrp.TrtmFlag = CType(514, SQLFlagConstants)

                If TestGrp.Find(moDatabase, 0) = True Then
                    TestGrp.FirstRec()
                    datLastDate = TestGrp.Trtm  'Get the last tranasction time for this table.

                    If Me.PFVersion45() = True Then
                        'Convert the time to local time
                        datLastDate = datLastDate.ToLocalTime()
                    End If

                Else
                    If moDatabase.CheckConnection(False) = False Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Down"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrErrorMessage + "Unable to find last transaction time from TestGrp.  Using current time as start!", False)
                        Return (False)
                    End If
                End If

                If IsDefaultDate(datLastDate) = True Then  'Transaction time for this record indicates that a time could not be found.
                    Return True                            'There was probably no column in the record, so skip it.  If no data to send, we can wrong an invalid XML UDI for this type.
                Else
                    SetLastDate("TestGrp", datLastDate)     'Save the last date for future ETS cycles
                End If

            Catch ex As Exception

                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from TestGrp.  Will retry."
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & ex.Message, False)

                If moStatusEngine IsNot Nothing Then
                    moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                End If

                Return (False)

            End Try

        End If  'IsDefaultDate(datLastDate)

        Try
            TestGrp.Buffer = 30000
            TestGrp.Trtm = datLastDate
            If Me.PFVersion45() = True Then
                TestGrp.Trtm = TestGrp.Trtm.ToUniversalTime
            End If
            TestGrp.TrtmFlag = CType(258, SQLFlagConstants)

            'Logging information.
            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Select TestGrp GE '" + TestGrp.Trtm.ToString & "'", False)
            End If

            If TestGrp.Find(moDatabase, 0) <> True Then

                'Logging information.
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Query TestGrp Transaction time GE '" + datLastDate.ToString() + "' returned no results.", False)
                End If

                If moDatabase.CheckConnection(False) = False Then
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    Return (False)
                Else
                    Return (True)
                End If

            End If

            TestGrp.FirstRec()

            If (moStatusEngine IsNot Nothing) Then
                moStatusEngine.SetStatusMessage("Processing TestGrp table...")
            End If

            While True

                ResetErrors()

                'Get the transaction time from the current record
                datLocalTrtm = TestGrp.Trtm

                If Me.PFVersion45 = True Then
                    'Convert the time to local time 
                    datLocalTrtm = datLocalTrtm.ToLocalTime()
                End If

                datNewDate = TestGrp.Trtm
                If datPrevTrtm <> datNewDate Then
                    If mblnEnabled = False Then
                        Exit While                               ' if the system is shutting down then exit now
                    End If

                    If WaitForQueue("TestGrp") = False Then
                        Exit While                               ' if the queue isn't cleared out then wait until it does
                    End If

                    ' Saves the last written local time before datPrevTrtm is overwritten, so
                    ' the stored date moves only at a new transaction time.
                    If IsDefaultDate(datPrevTrtm) = False Then
                        SetLastDate("TestGrp", datLastDate)     'Save the last date for future ETS cycles
                    End If

                    datPrevTrtm = TestGrp.Trtm                   ' update our previous transaction time
                End If

                'Logging information.
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "TestGrp record retrieved for processing.  " + ControlChars.NewLine + datLocalTrtm.ToString & ControlChars.NewLine + GetRecordDetail(TestGrp), False)
                End If

                ' A record stamped at or after the query time ends the loop and waits for the
                ' next run.
                If datLocalTrtm >= mdatQueryTime Then
                    'Logging information.
                    If mintLoggingLevel >= 4 Then
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next query" + "TestGrp.Trtm(local): " + datLocalTrtm.ToString + "Query Time(local): " + mdatQueryTime.ToString, False)
                    End If
                    Exit While
                End If

                'Logging information.
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Creating TestGrp UDI XML document!" + ControlChars.NewLine + GetRecordDetail(TestGrp), False)
                End If

                'Create the IDEF document.
                docErrorXML = CreateUDIXml(TestGrp)

                If mblnFailure = True Then
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrErrorMessage + ControlChars.NewLine + GetRecordDetail(TestGrp), False)
                    Return (False)
                ElseIf docErrorXML Is Nothing Then
                    'No failure is wanted in the case of no results.  This is usually caused by trying to insert the prior record and a
                    '    locking database corruption.
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrErrorMessage + ControlChars.NewLine + GetRecordDetail(TestGrp), False)
                    Return (False)
                End If

                If (moStatusEngine IsNot Nothing) Then
                    moStatusEngine.SetDocumentRetrieved()
                End If

                If moFileHandler.CreateIDEFDocument(docErrorXML.OuterXml, "TestGrp", "UDI", 0) = False Then

                    mblnFailure = True
                    mstrErrorMessage = "Error saving TestGrp IDEF document to disk - Aborting!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)

                    If moStatusEngine IsNot Nothing Then
                        moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    End If

                    Return (False)

                End If

                If moStatusEngine IsNot Nothing Then
                    moStatusEngine.SetDocumentSaved()
                End If

                ' Advanced only after the file is saved, so the stored date never passes an
                ' unwritten record.
                datLastDate = datLocalTrtm     'Update the transaction time for the record just processed.

                If TestGrp.NextRec = False Then ' iterate to the next record
                    Exit While                     ' if there is no next record then exit
                End If

            End While

            If (mblnFailure) Then
                Return False
            End If

            If IsDefaultDate(datPrevTrtm) = False Then
                SetLastDate("TestGrp", datLastDate)     'Save the last date for future ETS cycles
            End If

            Return (True)

        Catch ex As Exception

            'Update the error message.
            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [TestGrp]"

            'Log the event!
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + ControlChars.NewLine + ex.Message, False)

            Return (False)

        End Try

    End Function

    ''' <summary>
    ''' Same steps as the UnitTyp overload, for the ShftGrp table and its stored date.
    ''' </summary>
    Private Function SelectNewRecords(ByVal ShftGrp As ShftGrp) As Boolean

        Dim docErrorXML As XmlNode
        Dim datLocalTrtm As Date
        Dim datPrevTrtm As Date
        Dim datLastDate As Date
        Dim datNewDate As Date

        mblnFailure = False
        mstrErrorMessage = ""           ' clear the previous error message

        If Not (GetState("ShftGrp")) Then
            Return (True)
        End If
        If mblnEnabled = False Then  ' ETS_Service probably shutting down.
            Return (True)
        End If

        datPrevTrtm = DefaultDate()                     'Previous Transaction time must be reset every time you run an ETS.
        datLastDate = GetLastDate("ShftGrp")
        If IsDefaultDate(datLastDate) Then

            Try

                datLastDate = DateTime.Now
                ' The current time is stored first, so a failure below still leaves a starting
                ' date.
                SetLastDate("ShftGrp", datLastDate)   'Save the last date for future ETS cycles
                ShftGrp.Buffer = 1
                ShftGrp.Trtm = datLastDate
                If Me.PFVersion45() = True Then ShftGrp.Trtm = ShftGrp.Trtm.ToUniversalTime
                ShftGrp.TrtmFlag = CType(514, SQLFlagConstants)

                If ShftGrp.Find(moDatabase, 0) = True Then
                    ShftGrp.FirstRec()
                    datLastDate = ShftGrp.Trtm  'Get the last tranasction time for this table.

                    If Me.PFVersion45() = True Then
                        'Convert the time to local time
                        datLastDate = datLastDate.ToLocalTime()
                    End If

                Else
                    If moDatabase.CheckConnection(False) = False Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Down"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrErrorMessage + "Unable to find last transaction time from ShftGrp.  Using current time as start!", False)
                        Return (False)
                    End If
                End If

                If IsDefaultDate(datLastDate) = True Then  'Transaction time for this record indicates that a time could not be found.
                    Return True                            'There was probably no column in the record, so skip it.  If no data to send, we can wrong an invalid XML UDI for this type.
                Else
                    SetLastDate("ShftGrp", datLastDate)     'Save the last date for future ETS cycles
                End If

            Catch ex As Exception

                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from ShftGrp.  Will retry."
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & ex.Message, False)

                If moStatusEngine IsNot Nothing Then
                    moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                End If

                Return (False)

            End Try

        End If  'IsDefaultDate(datLastDate)

        Try
            ShftGrp.Buffer = 30000
            ShftGrp.Trtm = datLastDate
            If Me.PFVersion45() = True Then
                ShftGrp.Trtm = ShftGrp.Trtm.ToUniversalTime
            End If
            ShftGrp.TrtmFlag = CType(258, SQLFlagConstants)

            'Logging information.
            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Select ShftGrp GE '" + ShftGrp.Trtm.ToString & "'", False)
            End If

            If ShftGrp.Find(moDatabase, 0) <> True Then

                'Logging information.
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Query ShftGrp Transaction time GE '" + datLastDate.ToString() + "' returned no results.", False)
                End If

                If moDatabase.CheckConnection(False) = False Then
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    Return (False)
                Else
                    Return (True)
                End If

            End If

            ShftGrp.FirstRec()

            If (moStatusEngine IsNot Nothing) Then
                moStatusEngine.SetStatusMessage("Processing ShftGrp table...")
            End If

            While True

                ResetErrors()

                'Get the transaction time from the current record
                datLocalTrtm = ShftGrp.Trtm

                If Me.PFVersion45 = True Then
                    'Convert the time to local time
                    datLocalTrtm = datLocalTrtm.ToLocalTime()
                End If

                datNewDate = ShftGrp.Trtm
                If datPrevTrtm <> datNewDate Then
                    If mblnEnabled = False Then
                        Exit While                               ' if the system is shutting down then exit now
                    End If

                    If WaitForQueue("ShftGrp") = False Then
                        Exit While                               ' if the queue isn't cleared out then wait until it does
                    End If

                    ' Saves the last written local time before datPrevTrtm is overwritten.
                    If IsDefaultDate(datPrevTrtm) = False Then
                        SetLastDate("ShftGrp", datLastDate)     'Save the last date for future ETS cycles
                    End If

                    datPrevTrtm = ShftGrp.Trtm                   ' update our previous transaction time
                End If

                'Logging information.
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "ShftGrp record retrieved for processing.  " + ControlChars.NewLine + datLocalTrtm.ToString & ControlChars.NewLine + GetRecordDetail(ShftGrp), False)
                End If

                ' A record stamped at or after the query time ends the loop and waits for the
                ' next run.
                If datLocalTrtm >= mdatQueryTime Then
                    'Logging information.
                    If mintLoggingLevel >= 4 Then
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next query" + "ShftGrp.Trtm(local): " + datLocalTrtm.ToString + "Query Time(local): " + mdatQueryTime.ToString, False)
                    End If
                    Exit While
                End If

                'Logging information.
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Creating ShftGrp UDI XML document!" + ControlChars.NewLine + GetRecordDetail(ShftGrp), False)
                End If

                'Create the IDEF document.
                docErrorXML = CreateUDIXml(ShftGrp)

                If mblnFailure = True Then
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrErrorMessage + ControlChars.NewLine + GetRecordDetail(ShftGrp), False)
                    Return (False)
                ElseIf docErrorXML Is Nothing Then
                    'No failure is wanted in the case of no results.  This is usually caused by trying to insert the prior record and a
                    '    locking database corruption.
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrErrorMessage + ControlChars.NewLine + GetRecordDetail(ShftGrp), False)
                    Return (False)
                End If

                If (moStatusEngine IsNot Nothing) Then
                    moStatusEngine.SetDocumentRetrieved()
                End If

                If moFileHandler.CreateIDEFDocument(docErrorXML.OuterXml, "ShftGrp", "UDI", 0) = False Then

                    mblnFailure = True
                    mstrErrorMessage = "Error saving ShftGrp IDEF document to disk - Aborting!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)

                    If moStatusEngine IsNot Nothing Then
                        moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    End If

                    Return (False)

                End If

                If moStatusEngine IsNot Nothing Then
                    moStatusEngine.SetDocumentSaved()
                End If

                ' Advanced only after the file is saved.
                datLastDate = datLocalTrtm     'Update the transaction time for the record just processed.

                If ShftGrp.NextRec = False Then ' iterate to the next record
                    Exit While                     ' if there is no next record then exit
                End If

            End While

            If (mblnFailure) Then
                Return False
            End If

            If IsDefaultDate(datPrevTrtm) = False Then
                SetLastDate("ShftGrp", datLastDate)     'Save the last date for future ETS cycles
            End If

            Return (True)

        Catch ex As Exception

            'Update the error message.
            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [ShftGrp]"

            'Log the event!
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + ControlChars.NewLine + ex.Message, False)

            Return (False)

        End Try

    End Function
    
    ''' <summary>
    ''' Same steps as the UnitTyp overload, for the ShftDat table and its stored date.
    ''' </summary>
    Private Function SelectNewRecords(ByVal ShftDat As ShftDat) As Boolean
        
        Dim docErrorXML As XmlNode
        Dim datLocalTrtm As Date
        Dim datPrevTrtm As Date
        Dim datLastDate As Date
        Dim datNewDate As Date
        
        mblnFailure = False
        mstrErrorMessage = ""           ' clear the previous error message

        If Not (GetState("ShftDat")) Then
            Return (True)
        End If
        If mblnEnabled = False Then  ' ETS_Service probably shutting down.
            Return (True)
        End If

        datPrevTrtm = DefaultDate()                     'Previous Transaction time must be reset every time you run an ETS.
        datLastDate = GetLastDate("ShftDat")
        If IsDefaultDate(datLastDate) Then

            Try

                datLastDate = DateTime.Now
                ' The current time is stored first, so a failure below still leaves a starting
                ' date.
                SetLastDate("ShftDat", datLastDate)   'Save the last date for future ETS cycles
                ShftDat.Buffer = 1
                ShftDat.Trtm = datLastDate
                If Me.PFVersion45() = True Then ShftDat.Trtm = ShftDat.Trtm.ToUniversalTime
                ShftDat.TrtmFlag = CType(514, SQLFlagConstants)

                If ShftDat.Find(moDatabase, 0) = True Then
                    ShftDat.FirstRec()
                    datLastDate = ShftDat.Trtm  'Get the last tranasction time for this table.

                    If Me.PFVersion45() = True Then
                        'Convert the time to local time
                        datLastDate = datLastDate.ToLocalTime()
                    End If

                Else
                    If moDatabase.CheckConnection(False) = False Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Down"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrErrorMessage + "Unable to find last transaction time from ShftDat.  Using current time as start!", False)
                        Return (False)
                    End If
                End If

                If IsDefaultDate(datLastDate) = True Then  'Transaction time for this record indicates that a time could not be found.
                    Return True                            'There was probably no column in the record, so skip it.  If no data to send, we can wrong an invalid XML UDI for this type.
                Else
                    SetLastDate("ShftDat", datLastDate)     'Save the last date for future ETS cycles
                End If

            Catch ex As Exception

                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from ShftDat.  Will retry."
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & ex.Message, False)

                If moStatusEngine IsNot Nothing Then
                    moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                End If

                Return (False)

            End Try

        End If  'IsDefaultDate(datLastDate)

        Try
            ShftDat.Buffer = 30000
            ShftDat.Trtm = datLastDate
            If Me.PFVersion45() = True Then
                ShftDat.Trtm = ShftDat.Trtm.ToUniversalTime
            End If
            ShftDat.TrtmFlag = CType(258, SQLFlagConstants)

            'Logging information.
            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Select ShftDat GE '" + ShftDat.Trtm.ToString & "'", False)
            End If

            If ShftDat.Find(moDatabase, 0) <> True Then

                'Logging information.
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Query ShftDat Transaction time GE '" + datLastDate.ToString() + "' returned no results.", False)
                End If

                If moDatabase.CheckConnection(False) = False Then
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    Return (False)
                Else
                    Return (True)
                End If

            End If

            ShftDat.FirstRec()

            If (moStatusEngine IsNot Nothing) Then
                moStatusEngine.SetStatusMessage("Processing ShftDat table...")
            End If

            While True

                ResetErrors()

                'Get the transaction time from the current record
                datLocalTrtm = ShftDat.Trtm

                If Me.PFVersion45 = True Then
                    'Convert the time to local time
                    datLocalTrtm = datLocalTrtm.ToLocalTime()
                End If

                datNewDate = ShftDat.Trtm
                If datPrevTrtm <> datNewDate Then
                    If mblnEnabled = False Then
                        Exit While                               ' if the system is shutting down then exit now
                    End If

                    If WaitForQueue("ShftDat") = False Then
                        Exit While                               ' if the queue isn't cleared out then wait until it does
                    End If

                    ' Saves the last written local time before datPrevTrtm is overwritten.
                    If IsDefaultDate(datPrevTrtm) = False Then
                        SetLastDate("ShftDat", datLastDate)     'Save the last date for future ETS cycles
                    End If

                    datPrevTrtm = ShftDat.Trtm                   ' update our previous transaction time
                End If

                'Logging information.
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "ShftDat record retrieved for processing.  " + ControlChars.NewLine + datLocalTrtm.ToString & ControlChars.NewLine + GetRecordDetail(ShftDat), False)
                End If

                ' A record stamped at or after the query time ends the loop and waits for the
                ' next run.
                If datLocalTrtm >= mdatQueryTime Then
                    'Logging information.
                    If mintLoggingLevel >= 4 Then
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next query" + "ShftDat.Trtm(local): " + datLocalTrtm.ToString + "Query Time(local): " + mdatQueryTime.ToString, False)
                    End If
                    Exit While
                End If

                'Logging information.
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Creating ShftDat UDI XML document!" + ControlChars.NewLine + GetRecordDetail(ShftDat), False)
                End If

                'Create the IDEF document.
                docErrorXML = CreateUDIXml(ShftDat)

                If mblnFailure = True Then
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrErrorMessage + ControlChars.NewLine + GetRecordDetail(ShftDat), False)
                    Return (False)
                ElseIf docErrorXML Is Nothing Then
                    'No failure is wanted in the case of no results.  This is usually caused by trying to insert the prior record and a
                    '    locking database corruption.
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrErrorMessage + ControlChars.NewLine + GetRecordDetail(ShftDat), False)
                    Return (False)
                End If

                If (moStatusEngine IsNot Nothing) Then
                    moStatusEngine.SetDocumentRetrieved()
                End If

                If moFileHandler.CreateIDEFDocument(docErrorXML.OuterXml, "ShftDat", "UDI", 0) = False Then

                    mblnFailure = True
                    mstrErrorMessage = "Error saving ShftDat IDEF document to disk - Aborting!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)

                    If moStatusEngine IsNot Nothing Then
                        moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    End If

                    Return (False)

                End If

                If moStatusEngine IsNot Nothing Then
                    moStatusEngine.SetDocumentSaved()
                End If

                ' Advanced only after the file is saved.
                datLastDate = datLocalTrtm     'Update the transaction time for the record just processed.

                If ShftDat.NextRec = False Then ' iterate to the next record
                    Exit While                     ' if there is no next record then exit
                End If

            End While                   'Keep moving to the next record.

            If (mblnFailure) Then
                Return False
            End If

            If IsDefaultDate(datPrevTrtm) = False Then
                SetLastDate("ShftDat", datLastDate)     'Save the last date for future ETS cycles
            End If

            Return (True)

        Catch ex As Exception

            'Update the error message.
            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [ShftDat]"

            'Log the event!
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + ControlChars.NewLine + ex.Message, False)

            Return (False)

        End Try

    End Function

#End Region

End Class
