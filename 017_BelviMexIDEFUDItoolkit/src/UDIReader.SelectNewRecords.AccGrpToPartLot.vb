Imports BelviMex.Interop
Imports BelviMex.Diagnostics

Imports System.Xml

Partial Public Class UDIReader
#Region "Member Variables"
    ' Shared objects needed by all tables in database

#End Region

#Region "Transaction Read Methods"

    '''''''''''''''''''''''''''''''''''''''''
    ' Methods for reading transactions from
    ' each table.
    '''''''''''''''''''''''''''''''''''''''''
    Private Function SelectNewRecords(ByVal AccGrp As quameTo.AccGrp) As Boolean
        ' Reads every AccGrp record from the saved progress time onward, writes one UDI XML
        ' document per record, and saves progress as it goes. It returns True when there is
        ' nothing to do or the pass completed. It returns False on any failure, with
        ' mstrErrorMessage set and progress left at the last saved commit-time boundary.
        mblnFailure = False
        mstrErrorMessage = ""

        ' A table that is turned off, or a disabled reader, is not an error, so these return True.
        If GetState("AccGrp") = False Then Return True
        If mblnEnabled = False Then Return True

        ' datDefault holds the raw commit time of the current group. It starts at the default date
        ' so the first record opens a group without saving any progress.
        Dim datDefault As DateTime = DefaultDate()
        Dim lastDate As DateTime = GetLastDate("AccGrp")
        Dim datDate As DateTime

        ' A default last date means no progress was ever saved. The start is seeded from the
        ' newest transaction at or before now, so the first pass does not replay the whole table.
        If IsDefaultDate(lastDate) Then
            Try
                '  We have to find the last Transaction time in masaccgrp and init our variables with that
                '  If that returns failure we have to reset last date before and return failure
                '  So remember to set lastDate in table properties for AccGrp with registry helper
                lastDate = Now
                ' Now is stored before the lookup. If the lookup fails or throws, the stored start
                ' is already the current time rather than the default date.
                SetLastDate("AccGrp", lastDate)

                ' Only the first matching row is read here, so a buffer of one is enough.
                AccGrp.Buffer = 1
                AccGrp.Trtm = lastDate
                If PFVersion45() Then AccGrp.Trtm = AccGrp.Trtm.ToUniversalTime()
                AccGrp.TrtmFlag = quameTo.SQLFlagConstants.WhereLess Or _
                    quameTo.SQLFlagConstants.WhereEqual Or quameTo.SQLFlagConstants.OrderByDescending
                If AccGrp.Find(moDatabase, 0) Then
                    AccGrp.FirstRec()
                    lastDate = AccGrp.Trtm
                    ' Under PFVersion45 the query side converts to UTC and the read side converts
                    ' back to local, so the stored last date is always local time.
                    If PFVersion45() Then lastDate = lastDate.ToLocalTime()
                Else
                    ' Find failed.  
                    ' If DB problem, abort
                    ' else set date to current sys time
                    If moDatabase.CheckConnection(False) = False Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Down"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & "Unable to find last transaction time from AccGrp.  Using current time as start!", False)
                        Return False
                    End If
                End If
                ' If the found record has a default commit time, Now stays as the start and this
                ' call ends with nothing read.
                If IsDefaultDate(lastDate) Then Return True

                ' Save commit time of last record we logged
                SetLastDate("AccGrp", lastDate)

            Catch Excpt As Exception
                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from AccGrp.  Will retry."
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & Excpt.Message, False)
                If moStatusEngine Is Nothing = False Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                Return False
            End Try
        End If

        Try
            AccGrp.Buffer = 30000
            ' Example: with a saved last date of 10:00 local, the query is Trtm > 10:00,
            ' converted to UTC under PFVersion45, oldest first. The saved time is always that of
            ' a group of equal times written in full, so records at it are not read again.
            AccGrp.Trtm = lastDate
            If PFVersion45() Then
                AccGrp.Trtm = AccGrp.Trtm.ToUniversalTime()
            End If
            AccGrp.TrtmFlag = quameTo.SQLFlagConstants.WhereGreater Or quameTo.SQLFlagConstants.OrderByAscending

            If Me.mintLoggingLevel >= 4 Then _
                moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Select AccGrp GE '" & AccGrp.Trtm.ToString & "'", False)

            ' False from Find has two meanings. With a live connection it means there are no new
            ' rows, and the call returns True. Otherwise the connection is lost, and the call
            ' returns False.
            If AccGrp.Find(moDatabase, 0) = False Then
                ' No transactions found 
                If Me.mintLoggingLevel >= 4 Then _
                  moEventLogger.LogEvent( _
                  EventLogger.EventSeverity.Information, _
                  "Query AccGrp Transaction time GE '" & lastDate.ToString & "' returned no results.", False)
                If moDatabase.CheckConnection(False) Then Return True

                mblnFailure = True
                mstrErrorMessage = "Database connection lost!"
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                Return False
            End If

            AccGrp.FirstRec()
            If moStatusEngine Is Nothing = False Then moStatusEngine.SetStatusMessage("Processing AccGrp table...")
            Do
                Dim logDate As DateTime ' Fix date comparision problem
                ResetErrors()

                logDate = AccGrp.Trtm
                If PFVersion45() Then logDate = logDate.ToLocalTime()

                ' Groups are compared on raw Trtm values, not on the converted logDate, so time
                ' conversion never splits or merges a group.
                datDate = AccGrp.Trtm
                ' Progress is saved only when the commit time changes, so a stored time means
                ' every record with that time has been written. Example: for records at t1, t1,
                ' t2, reaching t2 saves t1, and the end of the loop saves t2.
                If datDefault <> datDate Then
                    ' Number of commit times has exassed buffer.  
                    ' Flush records written since last commit
                    ' Save timestamp of last successfully queued record
                    If mblnEnabled = False Then Exit Do
                    ' Leaving here happens before any record of the new group is written, so
                    ' lastDate still holds the last record of the finished group.
                    If WaitForQueue("AccGrp") = False Then Exit Do
                    ' The first group has no finished group before it, so nothing is saved for it
                    ' here.
                    If IsDefaultDate(datDefault) = False Then
                        SetLastDate("AccGrp", lastDate)
                    End If
                    datDefault = AccGrp.Trtm
                End If


                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                    "AccGrp record retrieved for processing.  " & vbNewLine & _
                    logDate.ToString & vbNewLine & _
                    GetRecordDetail(AccGrp), False)

                ' Test to see if record was completed after query was kicked off (skip, write during next query)
                If logDate >= mdatQueryTime Then
                    ' This ends the whole pass, not just this record. The record and those after
                    ' it are read again next pass from the saved time.
                    If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                        "Transacted after query already started - Skipped until next query" & _
                        "AccGrp.Trtm(local): " & logDate.ToString & _
                        "Query Time(local): " & mdatQueryTime.ToString(), False)
                    Exit Do
                End If

                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Creating AccGrp UDI XML document!" & vbNewLine & GetRecordDetail(AccGrp), False)

                Dim docread As XmlNode = CreateUDIXml(AccGrp)

                ' A failure flagged during CreateUDIXml is treated as a configuration error and is
                ' checked before the null document. Both paths return without saving progress, so
                ' the next pass restarts from the last saved boundary.
                If mblnFailure Then
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & GetRecordDetail(AccGrp), False)
                    Return False    ' Bad configuration.  UDI reader can not continue
                End If

                ' A null document without the flag is treated as a record read while it was still
                ' being written. Progress is not advanced, so the record is read again.
                If docread Is Nothing Then
                    ' Some situations reader may get corrputed record
                    ' Usually when reader is reading what is being written
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & GetRecordDetail(AccGrp), False)
                    Return False    ' Bad configuration or bad record.  UDI reader is not in a good state!
                End If
                If moStatusEngine Is Nothing = False Then moStatusEngine.SetDocumentRetrieved()

                ' A record counts as done only after its file is written. lastDate advances after
                ' this point, never before.
                If moFileHandler.CreateIDEFDocument(docread.OuterXml, "AccGrp", "UDI", 0) = False Then
                    mblnFailure = True
                    mstrErrorMessage = "Error saving AccGrp IDEF document to disk - Aborting!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    If moStatusEngine Is Nothing = False Then _
                        moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    Return False
                End If
                If moStatusEngine Is Nothing = False Then moStatusEngine.SetDocumentSaved()


                ' Save timestamp of last successfully queued record
                lastDate = logDate
            Loop Until AccGrp.NextRec() = False
            ' If mblnFailure = True then break before commit time placed in table management
            ' Failure to queue, do not record time of last successful queue
            If mblnFailure = True Then Return False

            ' datDefault stays default only when the loop left at the first record before any
            ' group started. In that case lastDate is unchanged and nothing is saved.
            If IsDefaultDate(datDefault) = False Then
                ' No failure, record last saved time.
                SetLastDate("AccGrp", lastDate)
            End If

            Return True
        Catch DbExcpt As Exception
            ' Error selecting data from the database.  
            ' DO NOT SAVE THE TIME for lastTime, to preserve last state.
            ' We are at the mercy of iiSMs db connecitons
            mblnFailure = True
            ' Progress is not saved here, so the next pass resumes from the last boundary saved
            ' inside the loop.
            mstrErrorMessage = "Error selecting data from table [AccGrp]"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & DbExcpt.Message, False)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Same steps and progress rules as the AccGrp overload, applied to AccLink with its own saved
    ''' last date.
    ''' </summary>
    Private Function SelectNewRecords(ByVal AccLink As quameTo.AccLink) As Boolean
        mblnFailure = False
        mstrErrorMessage = ""

        If GetState("AccLink") = False Then Return True
        If mblnEnabled = False Then Return True

        Dim datDefault As DateTime = DefaultDate()
        Dim lastDate As DateTime = GetLastDate("AccLink")
        Dim datDate As DateTime

        If IsDefaultDate(lastDate) Then
            Try
                '  We have to find the last Transaction time in masaccgrp and init our variables with that
                '  If that returns failure we have to reset last date before and return failure
                '  So remember to set lastDate in table properties for AccLink with registry helper
                lastDate = Now
                ' Now is stored before the lookup, so a failed or throwing lookup leaves the
                ' current time as the start.
                SetLastDate("AccLink", lastDate)

                AccLink.Buffer = 1
                AccLink.Trtm = lastDate
                If PFVersion45() Then AccLink.Trtm = AccLink.Trtm.ToUniversalTime()
                AccLink.TrtmFlag = quameTo.SQLFlagConstants.WhereLess Or _
                    quameTo.SQLFlagConstants.WhereEqual Or quameTo.SQLFlagConstants.OrderByDescending
                If AccLink.Find(moDatabase, 0) Then
                    AccLink.FirstRec()
                    lastDate = AccLink.Trtm
                    If PFVersion45() Then lastDate = lastDate.ToLocalTime()
                Else
                    ' Find failed.  
                    ' If DB problem, abort
                    ' else set date to current sys time
                    If moDatabase.CheckConnection(False) = False Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Down"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & "Unable to find last transaction time from AccLink.  Using current time as start!", False)
                        Return False
                    End If
                End If
                If IsDefaultDate(lastDate) Then Return True

                ' Save commit time of last record we logged
                SetLastDate("AccLink", lastDate)

            Catch Excpt As Exception
                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from AccLink.  Will retry."
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & Excpt.Message, False)
                If moStatusEngine Is Nothing = False Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                Return False
            End Try
        End If

        Try
            AccLink.Buffer = 30000
            ' Only times after the saved one, oldest first, as for AccGrp.
            AccLink.Trtm = lastDate
            If PFVersion45() Then
                AccLink.Trtm = AccLink.Trtm.ToUniversalTime()
            End If
            AccLink.TrtmFlag = quameTo.SQLFlagConstants.WhereGreater Or quameTo.SQLFlagConstants.OrderByAscending

            If Me.mintLoggingLevel >= 4 Then _
                moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Select AccLink GE '" & AccLink.Trtm.ToString & "'", False)

            If AccLink.Find(moDatabase, 0) = False Then
                ' No transactions found 
                If Me.mintLoggingLevel >= 4 Then _
                  moEventLogger.LogEvent( _
                  EventLogger.EventSeverity.Information, _
                  "Query AccLink Transaction time GE '" & lastDate.ToString & "' returned no results.", False)
                If moDatabase.CheckConnection(False) Then Return True

                mblnFailure = True
                mstrErrorMessage = "Database connection lost!"
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                Return False
            End If

            AccLink.FirstRec()
            If moStatusEngine Is Nothing = False Then moStatusEngine.SetStatusMessage("Processing AccLink table...")
            Do
                Dim logDate As DateTime ' Fix date comparision problem
                ResetErrors()

                logDate = AccLink.Trtm
                If PFVersion45() Then logDate = logDate.ToLocalTime()

                datDate = AccLink.Trtm
                ' Progress is saved only when the raw commit time changes, so a saved time always
                ' covers a complete group.
                If datDefault <> datDate Then
                    ' Number of commit times has exassed buffer.  
                    ' Flush records written since last commit
                    ' Save timestamp of last successfully queued record
                    If mblnEnabled = False Then Exit Do
                    If WaitForQueue("AccLink") = False Then Exit Do
                    If IsDefaultDate(datDefault) = False Then
                        SetLastDate("AccLink", lastDate)
                    End If
                    datDefault = AccLink.Trtm
                End If


                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                    "AccLink record retrieved for processing.  " & vbNewLine & _
                    logDate.ToString & vbNewLine & _
                    GetRecordDetail(AccLink), False)

                ' Test to see if record was completed after query was kicked off (skip, write during next query)
                If logDate >= mdatQueryTime Then
                    ' This ends the pass. This record and later ones are read next pass from the
                    ' saved time.
                    If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                        "Transacted after query already started - Skipped until next query" & _
                        "AccLink.Trtm(local): " & logDate.ToString & _
                        "Query Time(local): " & mdatQueryTime.ToString(), False)
                    Exit Do
                End If

                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Creating AccLink UDI XML document!" & vbNewLine & GetRecordDetail(AccLink), False)

                Dim docread As XmlNode = CreateUDIXml(AccLink)

                ' A failure flagged during CreateUDIXml is checked before the null document, and
                ' both paths return without advancing progress.
                If mblnFailure Then
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & GetRecordDetail(AccLink), False)
                    Return False    ' Bad configuration.  UDI reader can not continue
                End If

                If docread Is Nothing Then
                    ' Some situations reader may get corrputed record
                    ' Usually when reader is reading what is being written
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & GetRecordDetail(AccLink), False)
                    Return False    ' Bad configuration or bad record.  UDI reader is not in a good state!
                End If
                If moStatusEngine Is Nothing = False Then moStatusEngine.SetDocumentRetrieved()

                If moFileHandler.CreateIDEFDocument(docread.OuterXml, "AccLink", "UDI", 0) = False Then
                    mblnFailure = True
                    mstrErrorMessage = "Error saving AccLink IDEF document to disk - Aborting!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    If moStatusEngine Is Nothing = False Then _
                        moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    Return False
                End If
                If moStatusEngine Is Nothing = False Then moStatusEngine.SetDocumentSaved()


                ' Save timestamp of last successfully queued record
                lastDate = logDate
            Loop Until AccLink.NextRec() = False
            ' If mblnFailure = True then break before commit time placed in table management
            ' Failure to queue, do not record time of last successful queue
            If mblnFailure = True Then Return False

            ' Nothing is saved when the loop left before any group started.
            If IsDefaultDate(datDefault) = False Then
                ' No failure, record last saved time.
                SetLastDate("AccLink", lastDate)
            End If

            Return True
        Catch DbExcpt As Exception
            ' Error selecting data from the database.  
            ' DO NOT SAVE THE TIME for lastTime, to preserve last state.
            ' We are at the mercy of iiSMs db connecitons
            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [AccLink]"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & DbExcpt.Message, False)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Same steps and progress rules as the AccGrp overload, applied to AccDat with its own saved
    ''' last date.
    ''' </summary>
    Private Function SelectNewRecords(ByVal AccDat As quameTo.AccDat) As Boolean
        mblnFailure = False
        mstrErrorMessage = ""

        If GetState("AccDat") = False Then Return True
        If mblnEnabled = False Then Return True

        Dim datDefault As DateTime = DefaultDate()
        Dim lastDate As DateTime = GetLastDate("AccDat")
        Dim datDate As DateTime

        If IsDefaultDate(lastDate) Then
            Try
                '  We have to find the last Transaction time in masaccgrp and init our variables with that
                '  If that returns failure we have to reset last date before and return failure
                '  So remember to set lastDate in table properties for AccDat with registry helper
                lastDate = Now
                ' Now is stored before the lookup, so a failed or throwing lookup leaves the
                ' current time as the start.
                SetLastDate("AccDat", lastDate)

                AccDat.Buffer = 1
                AccDat.Trtm = lastDate
                If PFVersion45() Then AccDat.Trtm = AccDat.Trtm.ToUniversalTime()
                AccDat.TrtmFlag = quameTo.SQLFlagConstants.WhereLess Or _
                    quameTo.SQLFlagConstants.WhereEqual Or quameTo.SQLFlagConstants.OrderByDescending
                If AccDat.Find(moDatabase, 0) Then
                    AccDat.FirstRec()
                    lastDate = AccDat.Trtm
                    If PFVersion45() Then lastDate = lastDate.ToLocalTime()
                Else
                    ' Find failed.  
                    ' If DB problem, abort
                    ' else set date to current sys time
                    If moDatabase.CheckConnection(False) = False Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Down"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & "Unable to find last transaction time from AccDat.  Using current time as start!", False)
                        Return False
                    End If
                End If
                If IsDefaultDate(lastDate) Then Return True

                ' Save commit time of last record we logged
                SetLastDate("AccDat", lastDate)

            Catch Excpt As Exception
                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from AccDat.  Will retry."
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & Excpt.Message, False)
                If moStatusEngine Is Nothing = False Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                Return False
            End Try
        End If

        Try
            AccDat.Buffer = 30000
            ' Only times after the saved one, oldest first, as for AccGrp.
            AccDat.Trtm = lastDate
            If PFVersion45() Then
                AccDat.Trtm = AccDat.Trtm.ToUniversalTime()
            End If
            AccDat.TrtmFlag = quameTo.SQLFlagConstants.WhereGreater Or quameTo.SQLFlagConstants.OrderByAscending

            If Me.mintLoggingLevel >= 4 Then _
                moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Select AccDat GE '" & AccDat.Trtm.ToString & "'", False)

            If AccDat.Find(moDatabase, 0) = False Then
                ' No transactions found 
                If Me.mintLoggingLevel >= 4 Then _
                  moEventLogger.LogEvent( _
                  EventLogger.EventSeverity.Information, _
                  "Query AccDat Transaction time GE '" & lastDate.ToString & "' returned no results.", False)
                If moDatabase.CheckConnection(False) Then Return True

                mblnFailure = True
                mstrErrorMessage = "Database connection lost!"
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                Return False
            End If

            AccDat.FirstRec()
            If moStatusEngine Is Nothing = False Then moStatusEngine.SetStatusMessage("Processing AccDat table...")
            Do
                Dim logDate As DateTime ' Fix date comparision problem
                ResetErrors()

                logDate = AccDat.Trtm
                If PFVersion45() Then logDate = logDate.ToLocalTime()

                datDate = AccDat.Trtm
                ' Progress is saved only when the raw commit time changes, so a saved time always
                ' covers a complete group.
                If datDefault <> datDate Then
                    ' Number of commit times has exassed buffer.  
                    ' Flush records written since last commit
                    ' Save timestamp of last successfully queued record
                    If mblnEnabled = False Then Exit Do
                    If WaitForQueue("AccDat") = False Then Exit Do
                    If IsDefaultDate(datDefault) = False Then
                        SetLastDate("AccDat", lastDate)
                    End If
                    datDefault = AccDat.Trtm
                End If


                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                    "AccDat record retrieved for processing.  " & vbNewLine & _
                    logDate.ToString & vbNewLine & _
                    GetRecordDetail(AccDat), False)

                ' Test to see if record was completed after query was kicked off (skip, write during next query)
                If logDate >= mdatQueryTime Then
                    ' This ends the pass. This record and later ones are read next pass from the
                    ' saved time.
                    If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                        "Transacted after query already started - Skipped until next query" & _
                        "AccDat.Trtm(local): " & logDate.ToString & _
                        "Query Time(local): " & mdatQueryTime.ToString(), False)
                    Exit Do
                End If

                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Creating AccDat UDI XML document!" & vbNewLine & GetRecordDetail(AccDat), False)

                Dim docread As XmlNode = CreateUDIXml(AccDat)

                ' A failure flagged during CreateUDIXml is checked before the null document, and
                ' both paths return without advancing progress.
                If mblnFailure Then
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & GetRecordDetail(AccDat), False)
                    Return False    ' Bad configuration.  UDI reader can not continue
                End If

                If docread Is Nothing Then
                    ' Some situations reader may get corrputed record
                    ' Usually when reader is reading what is being written
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & GetRecordDetail(AccDat), False)
                    Return False    ' Bad configuration or bad record.  UDI reader is not in a good state!
                End If
                If moStatusEngine Is Nothing = False Then moStatusEngine.SetDocumentRetrieved()

                If moFileHandler.CreateIDEFDocument(docread.OuterXml, "AccDat", "UDI", 0) = False Then
                    mblnFailure = True
                    mstrErrorMessage = "Error saving AccDat IDEF document to disk - Aborting!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    If moStatusEngine Is Nothing = False Then _
                        moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    Return False
                End If
                If moStatusEngine Is Nothing = False Then moStatusEngine.SetDocumentSaved()


                ' Save timestamp of last successfully queued record
                lastDate = logDate
            Loop Until AccDat.NextRec() = False
            ' If mblnFailure = True then break before commit time placed in table management
            ' Failure to queue, do not record time of last successful queue
            If mblnFailure = True Then Return False

            ' Nothing is saved when the loop left before any group started.
            If IsDefaultDate(datDefault) = False Then
                ' No failure, record last saved time.
                SetLastDate("AccDat", lastDate)
            End If

            Return True
        Catch DbExcpt As Exception
            ' Error selecting data from the database.  
            ' DO NOT SAVE THE TIME for lastTime, to preserve last state.
            ' We are at the mercy of iiSMs db connecitons
            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [AccDat]"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & DbExcpt.Message, False)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Same steps and progress rules as the AccGrp overload, applied to PartLot with its own saved
    ''' last date.
    ''' </summary>
    Private Function SelectNewRecords(ByVal PartLot As quameTo.PartLot) As Boolean
        mblnFailure = False
        mstrErrorMessage = ""

        If GetState("PartLot") = False Then Return True
        If mblnEnabled = False Then Return True

        Dim datDefault As DateTime = DefaultDate()
        Dim lastDate As DateTime = GetLastDate("PartLot")
        Dim datDate As DateTime

        If IsDefaultDate(lastDate) Then
            Try
                '  We have to find the last Transaction time in masaccgrp and init our variables with that
                '  If that returns failure we have to reset last date before and return failure
                '  So remember to set lastDate in table properties for PartLot with registry helper
                lastDate = Now
                ' Now is stored before the lookup, so a failed or throwing lookup leaves the
                ' current time as the start.
                SetLastDate("PartLot", lastDate)

                PartLot.Buffer = 1
                PartLot.Trtm = lastDate
                If PFVersion45() Then PartLot.Trtm = PartLot.Trtm.ToUniversalTime()
                PartLot.TrtmFlag = quameTo.SQLFlagConstants.WhereLess Or _
                    quameTo.SQLFlagConstants.WhereEqual Or quameTo.SQLFlagConstants.OrderByDescending
                If PartLot.Find(moDatabase, 0) Then
                    PartLot.FirstRec()
                    lastDate = PartLot.Trtm
                    If PFVersion45() Then lastDate = lastDate.ToLocalTime()
                Else
                    ' Find failed.  
                    ' If DB problem, abort
                    ' else set date to current sys time
                    If moDatabase.CheckConnection(False) = False Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Down"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & "Unable to find last transaction time from PartLot.  Using current time as start!", False)
                        Return False
                    End If
                End If
                If IsDefaultDate(lastDate) Then Return True

                ' Save commit time of last record we logged
                SetLastDate("PartLot", lastDate)

            Catch Excpt As Exception
                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from PartLot.  Will retry."
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & Excpt.Message, False)
                If moStatusEngine Is Nothing = False Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                Return False
            End Try
        End If

        Try
            PartLot.Buffer = 30000
            ' Only times after the saved one, oldest first, as for AccGrp.
            PartLot.Trtm = lastDate
            If PFVersion45() Then
                PartLot.Trtm = PartLot.Trtm.ToUniversalTime()
            End If
            PartLot.TrtmFlag = quameTo.SQLFlagConstants.WhereGreater Or quameTo.SQLFlagConstants.OrderByAscending

            If Me.mintLoggingLevel >= 4 Then _
                moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Select PartLot GE '" & PartLot.Trtm.ToString & "'", False)

            If PartLot.Find(moDatabase, 0) = False Then
                ' No transactions found 
                If Me.mintLoggingLevel >= 4 Then _
                  moEventLogger.LogEvent( _
                  EventLogger.EventSeverity.Information, _
                  "Query PartLot Transaction time GE '" & lastDate.ToString & "' returned no results.", False)
                If moDatabase.CheckConnection(False) Then Return True

                mblnFailure = True
                mstrErrorMessage = "Database connection lost!"
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                Return False
            End If

            PartLot.FirstRec()
            If moStatusEngine Is Nothing = False Then moStatusEngine.SetStatusMessage("Processing PartLot table...")
            Do
                Dim logDate As DateTime ' Fix date comparision problem
                ResetErrors()

                logDate = PartLot.Trtm
                If PFVersion45() Then logDate = logDate.ToLocalTime()

                datDate = PartLot.Trtm
                ' Progress is saved only when the raw commit time changes, so a saved time always
                ' covers a complete group.
                If datDefault <> datDate Then
                    ' Number of commit times has exassed buffer.  
                    ' Flush records written since last commit
                    ' Save timestamp of last successfully queued record
                    If mblnEnabled = False Then Exit Do
                    If WaitForQueue("PartLot") = False Then Exit Do
                    If IsDefaultDate(datDefault) = False Then
                        SetLastDate("PartLot", lastDate)
                    End If
                    datDefault = PartLot.Trtm
                End If


                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                    "PartLot record retrieved for processing.  " & vbNewLine & _
                    logDate.ToString & vbNewLine & _
                    GetRecordDetail(PartLot), False)

                ' Test to see if record was completed after query was kicked off (skip, write during next query)
                If logDate >= mdatQueryTime Then
                    ' This ends the pass. This record and later ones are read next pass from the
                    ' saved time.
                    If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                        "Transacted after query already started - Skipped until next query" & _
                        "PartLot.Trtm(local): " & logDate.ToString & _
                        "Query Time(local): " & mdatQueryTime.ToString(), False)
                    Exit Do
                End If

                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Creating PartLot UDI XML document!" & vbNewLine & GetRecordDetail(PartLot), False)

                Dim docread As XmlNode = CreateUDIXml(PartLot)

                ' A failure flagged during CreateUDIXml is checked before the null document, and
                ' both paths return without advancing progress.
                If mblnFailure Then
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & GetRecordDetail(PartLot), False)
                    Return False    ' Bad configuration.  UDI reader can not continue
                End If

                If docread Is Nothing Then
                    ' Some situations reader may get corrputed record
                    ' Usually when reader is reading what is being written
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & GetRecordDetail(PartLot), False)
                    Return False    ' Bad configuration or bad record.  UDI reader is not in a good state!
                End If
                If moStatusEngine Is Nothing = False Then moStatusEngine.SetDocumentRetrieved()

                If moFileHandler.CreateIDEFDocument(docread.OuterXml, "PartLot", "UDI", 0) = False Then
                    mblnFailure = True
                    mstrErrorMessage = "Error saving PartLot IDEF document to disk - Aborting!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    If moStatusEngine Is Nothing = False Then _
                        moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    Return False
                End If
                If moStatusEngine Is Nothing = False Then moStatusEngine.SetDocumentSaved()


                ' Save timestamp of last successfully queued record
                lastDate = logDate
            Loop Until PartLot.NextRec() = False
            ' If mblnFailure = True then break before commit time placed in table management
            ' Failure to queue, do not record time of last successful queue
            If mblnFailure = True Then Return False

            ' Nothing is saved when the loop left before any group started.
            If IsDefaultDate(datDefault) = False Then
                ' No failure, record last saved time.
                SetLastDate("PartLot", lastDate)
            End If

            Return True
        Catch DbExcpt As Exception
            ' Error selecting data from the database.  
            ' DO NOT SAVE THE TIME for lastTime, to preserve last state.
            ' We are at the mercy of iiSMs db connecitons
            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [PartLot]"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & DbExcpt.Message, False)
            Return False
        End Try

    End Function


#End Region

End Class
