' Resolves integer keys from a UDI document into the Name fields of the matching database records
' and writes those names into the XML node being built. Each AddResolvedNames overload handles one
' record type: it sets the record's key with an equality search flag and runs Find against the
' shared moDatabase. TestDat, JobDat and PartDat then add a "<Type>_Name" node. DefDat adds its
' name and then follows a group key, while JobDsc, JobSum and DefOpp add no name of their own and
' call other overloads with keys read from the row they found. Failures are reported through the
' shared mblnFailure, mstrErrorMessage and moEventLogger, and a False result from any nested call
' is passed straight up.
Imports System
Imports System.Xml


Partial Public Class UDIReader

#Region " Methods "

#Region " Add Resolved Names "
    'add the name fields into the document
    Private Function AddResolvedNames(ByVal NodeToAddTo As Xml.XmlNode, _
                                       ByVal TestDat As BelviMex.Interop.quameTo.TestDat, _
                                       ByVal Test As Integer, _
                                       ByVal Required As Boolean) As Boolean
        ' Looks up one TestDat row by its Test key and adds TestDat_Name. The method returns False
        ' only when the lookup is reported: the connection was lost, the row is absent under a
        ' nonzero or required key, or an exception occurred. In every other case it returns True.
        ' blnRetVal records whether Find succeeded, blnRecordMissing records whether the key was
        ' zero, and sbKeyLog holds the key text that every log message below reuses.
        Dim blnRetVal As Boolean = True
        Dim blnRecordMissing As Boolean = False
        Dim blnDbConnected As Boolean = True
        Dim sbKeyLog As New System.Text.StringBuilder

        Try
            ' The key and its whereEqual flag are set on the object the caller passed in, so Find
            ' fills that same object, and its Name is read after the Try block.
            TestDat.Test = Test
            TestDat.TestFlag = BelviMex.Interop.quameTo.SQLFlagConstants.whereEqual
            sbKeyLog.Append("PrimaryKey [TestDat.Test] '" & Test.ToString & "'" & vbNewLine)
            ' A zero key is treated as "no reference" rather than a broken one. For example, with
            ' Test = 0, Required = False and a failed Find, nothing is reported and the method
            ' still returns True.
            If Test = 0 Then
                blnRecordMissing = True
            End If

            ' The lookup trace runs only at logging level 4 or above. It includes the formatted
            ' document so far, so names added by earlier calls show up in it.
            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                                       "Finding TestDat record..." & vbNewLine & _
                                       "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                                       sbKeyLog.ToString & vbNewLine & _
                                       "DOCUMENT(INPROCESS)" & vbNewLine & _
                                       FormatXml(NodeToAddTo), _
                                       False)
            End If

            ' When Find fails, the outcome depends on the key and on Required. Key 7 with Required
            ' False is reported, key 0 with Required True is reported, and key 0 with Required
            ' False is not reported.
            If Not TestDat.Find(moDatabase, 0) Then
                blnRetVal = False

                ' Not applies only to blnRecordMissing, so the condition reads (Test <> 0) Or
                ' Required.
                If Not blnRecordMissing Or Required Then
                    'check to see if we have lost the database connection
                    blnDbConnected = moDatabase.CheckConnection(False)
                    ' A lost connection sets mblnFailure to True and logs "Will keep retrying".
                    ' The skipped-record path below clears mblnFailure instead, so that field
                    ' tells callers which case occurred even though both return False.
                    If Not blnDbConnected Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Lost"
                        moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                                               mstrErrorMessage & " - Will keep retrying" & vbNewLine & _
                                               "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                                               sbKeyLog.ToString & vbNewLine & _
                                               "DOCUMENT(INPROCESS)" & vbNewLine & _
                                               FormatXml(NodeToAddTo), _
                                               False)

                        Return False
                    End If

                    ' Once the connection is confirmed good, the absent row is logged as a
                    ' corrupted record, mblnFailure is cleared, and the document is marked as
                    ' skipped rather than failed.
                    mblnFailure = False
                    mstrErrorMessage = "Corrupted Record - Skipped!"
                    moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                                           mstrErrorMessage & vbNewLine & _
                                           "Database connection is good and all primary keys present." & vbNewLine & _
                                           "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                                           sbKeyLog.ToString & vbNewLine & _
                                           "DOCUMENT(INPROCESS)" & vbNewLine & _
                                           FormatXml(NodeToAddTo), _
                                           False)
                    Return False
                End If
            End If

        Catch ex As Exception
            ' Any exception from setting the key, logging or Find lands here. This is the only
            ' path in the method that also reports to moStatusEngine, and it does so only when
            ' that engine is set.
            mblnFailure = True
            mstrErrorMessage = "Failure resolving TestDat record!"
            moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                                   mstrErrorMessage & vbNewLine & _
                                   "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                                   sbKeyLog.ToString & vbNewLine & _
                                   "DOCUMENT(INPROCESS)" & vbNewLine & _
                                   FormatXml(NodeToAddTo), _
                                   False)
            If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            Return False
        End Try

        'add the node
        AddNode(NodeToAddTo, "TestDat_Name", TestDat.Name)
        'there are no associated names needed from this table
        If Not blnRetVal Then Return True
        ' Both a found row and an unreported missing row end here with True, after TestDat_Name
        ' has been written from the object's Name. AddNode runs outside the Try, so an exception
        ' it raises reaches the caller unhandled.
        Return True
    End Function

    'add the name fields into the document
    Private Function AddResolvedNames(ByVal NodeToAddTo As Xml.XmlNode, _
                                       ByVal DefDat As BelviMex.Interop.quameTo.DefDat, _
                                       ByVal Def As Integer, _
                                       ByVal Required As Boolean) As Boolean
        ' Resolves a DefDat row by its Def key, adds DefDat_Name, and then calls the DefGrp
        ' overload with the Dfgp value from the found row. The lookup, the zero-key rule and the
        ' three failure paths follow the same steps as the TestDat overload.
        Dim blnRetVal As Boolean = True
        Dim blnRecordMissing As Boolean = False
        Dim blnDbConnected As Boolean = True
        Dim sbKeyLog As New System.Text.StringBuilder

        Try
            ' Find uses the Def key set here. Any Dfgp value read later comes from the row that
            ' Find loaded into this object.
            DefDat.Def = Def
            DefDat.DefFlag = BelviMex.Interop.quameTo.SQLFlagConstants.whereEqual
            sbKeyLog.Append("PrimaryKey [DefDat.Def] '" & Def.ToString & "'" & vbNewLine)
            ' A zero Def marks the reference as absent. A failed Find with this key is reported
            ' only when Required is True.
            If Def = 0 Then
                blnRecordMissing = True
            End If

            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                                       "Finding DefDat record..." & vbNewLine & _
                                       "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                                       sbKeyLog.ToString & vbNewLine & _
                                       "DOCUMENT(INPROCESS)" & vbNewLine & _
                                       FormatXml(NodeToAddTo), _
                                       False)
            End If

            ' The second argument to Find is 0 in every overload here and is passed unchanged.
            If Not DefDat.Find(moDatabase, 0) Then
                blnRetVal = False

                ' The condition equals (Def <> 0) Or Required. VB's Or evaluates both sides, which
                ' has no effect here because both are plain variables.
                If Not blnRecordMissing Or Required Then
                    'check to see if we have lost the database connection
                    blnDbConnected = moDatabase.CheckConnection(False)
                    ' On a lost connection, the method returns before the "Corrupted Record" path,
                    ' so mstrErrorMessage holds the connection message for the caller.
                    If Not blnDbConnected Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Lost"
                        moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                                               mstrErrorMessage & " - Will keep retrying" & vbNewLine & _
                                               "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                                               sbKeyLog.ToString & vbNewLine & _
                                               "DOCUMENT(INPROCESS)" & vbNewLine & _
                                               FormatXml(NodeToAddTo), _
                                               False)

                        Return False
                    End If

                    ' Reaching this line means the connection is good and a nonzero or required
                    ' key found no row.
                    mblnFailure = False
                    mstrErrorMessage = "Corrupted Record - Skipped!"
                    moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                                           mstrErrorMessage & vbNewLine & _
                                           "Database connection is good and all primary keys present." & vbNewLine & _
                                           "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                                           sbKeyLog.ToString & vbNewLine & _
                                           "DOCUMENT(INPROCESS)" & vbNewLine & _
                                           FormatXml(NodeToAddTo), _
                                           False)
                    Return False
                End If
            End If

        Catch ex As Exception
            ' The message names DefDat, so the log shows which level of a nested lookup threw.
            mblnFailure = True
            mstrErrorMessage = "Failure resolving DefDat record!"
            moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                                   mstrErrorMessage & vbNewLine & _
                                   "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                                   sbKeyLog.ToString & vbNewLine & _
                                   "DOCUMENT(INPROCESS)" & vbNewLine & _
                                   FormatXml(NodeToAddTo), _
                                   False)
            ' A document error is raised only for exceptions. The not-found paths log the problem
            ' but never call moStatusEngine.
            If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            Return False
        End Try

        'add the node
        AddNode(NodeToAddTo, "DefDat_Name", DefDat.Name)
        ' If Find failed with an unreported zero key, DefDat_Name has already been written, but
        ' the DefGrp lookup is skipped because there is no loaded Dfgp to follow.
        If Not blnRetVal Then Return True
        ' The group lookup always uses Required True, so a zero or unknown Dfgp on a found DefDat
        ' still goes through the connection check and is reported. Its False result becomes this
        ' method's result.
        If Not AddResolvedNames(NodeToAddTo, New BelviMex.Interop.quameTo.DefGrp, DefDat.Dfgp, True) Then
            Return False
        End If

        Return True
    End Function

    'add the name fields into the document
    Private Function AddResolvedNames(ByVal NodeToAddTo As Xml.XmlNode, _
                                       ByVal JobDat As BelviMex.Interop.quameTo.JobDat, _
                                       ByVal Job As Integer, _
                                       ByVal Required As Boolean) As Boolean
        ' Resolves a JobDat row by its Job key and adds JobDat_Name, with nothing further to
        ' resolve. The JobDsc and JobSum overloads also reach it, and both pass Required True, so
        ' a zero Job coming from either of them is reported.
        Dim blnRetVal As Boolean = True
        Dim blnRecordMissing As Boolean = False
        Dim blnDbConnected As Boolean = True
        Dim sbKeyLog As New System.Text.StringBuilder

        Try
            JobDat.Job = Job
            JobDat.JobFlag = BelviMex.Interop.quameTo.SQLFlagConstants.whereEqual
            ' Each overload locates its record by a single key, so sbKeyLog holds exactly one line
            ' before it is logged.
            sbKeyLog.Append("PrimaryKey [JobDat.Job] '" & Job.ToString & "'" & vbNewLine)
            If Job = 0 Then
                blnRecordMissing = True
            End If

            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                                       "Finding JobDat record..." & vbNewLine & _
                                       "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                                       sbKeyLog.ToString & vbNewLine & _
                                       "DOCUMENT(INPROCESS)" & vbNewLine & _
                                       FormatXml(NodeToAddTo), _
                                       False)
            End If

            ' If Find succeeds, JobDat.Name holds the value written below.
            If Not JobDat.Find(moDatabase, 0) Then
                blnRetVal = False

                ' Equivalent to (Job <> 0) Or Required. Only a zero key with Required False passes
                ' a failed Find silently.
                If Not blnRecordMissing Or Required Then
                    'check to see if we have lost the database connection
                    blnDbConnected = moDatabase.CheckConnection(False)
                    ' With the connection down, the method returns False at once, and callers
                    ' nested above pass that False up without running their later lookups.
                    If Not blnDbConnected Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Lost"
                        moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                                               mstrErrorMessage & " - Will keep retrying" & vbNewLine & _
                                               "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                                               sbKeyLog.ToString & vbNewLine & _
                                               "DOCUMENT(INPROCESS)" & vbNewLine & _
                                               FormatXml(NodeToAddTo), _
                                               False)

                        Return False
                    End If

                    ' mblnFailure is set False explicitly because an earlier failure in the same
                    ' run may have left it True.
                    mblnFailure = False
                    mstrErrorMessage = "Corrupted Record - Skipped!"
                    moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                                           mstrErrorMessage & vbNewLine & _
                                           "Database connection is good and all primary keys present." & vbNewLine & _
                                           "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                                           sbKeyLog.ToString & vbNewLine & _
                                           "DOCUMENT(INPROCESS)" & vbNewLine & _
                                           FormatXml(NodeToAddTo), _
                                           False)
                    Return False
                End If
            End If

        Catch ex As Exception
            ' The exception object is not included in the log, which records only the message, the
            ' key line and the document.
            mblnFailure = True
            mstrErrorMessage = "Failure resolving JobDat record!"
            moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                                   mstrErrorMessage & vbNewLine & _
                                   "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                                   sbKeyLog.ToString & vbNewLine & _
                                   "DOCUMENT(INPROCESS)" & vbNewLine & _
                                   FormatXml(NodeToAddTo), _
                                   False)
            If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            Return False
        End Try

        'add the node
        AddNode(NodeToAddTo, "JobDat_Name", JobDat.Name)
        'there are no associated names needed from this table
        If Not blnRetVal Then Return True
        ' A JobDat lookup ends with True whether or not the row was found, as long as no failure
        ' was reported.
        Return True
    End Function

    'add the name fields into the document
    Private Function AddResolvedNames(ByVal NodeToAddTo As Xml.XmlNode, _
                                       ByVal JobDsc As BelviMex.Interop.quameTo.JobDsc, _
                                       ByVal Jbds As Integer, _
                                       ByVal Required As Boolean) As Boolean
        ' Resolves a JobDsc row by its Jbds key but writes no JobDsc name. Its nodes come only
        ' from the JobDat and DescDat lookups, which use the Job and Desc fields of the found row.
        Dim blnRetVal As Boolean = True
        Dim blnRecordMissing As Boolean = False
        Dim blnDbConnected As Boolean = True
        Dim sbKeyLog As New System.Text.StringBuilder

        Try
            ' The found row supplies the Job and Desc values read after the Try block, so these
            ' keys must be set before Find runs.
            JobDsc.Jbds = Jbds
            JobDsc.JbdsFlag = BelviMex.Interop.quameTo.SQLFlagConstants.whereEqual
            sbKeyLog.Append("PrimaryKey [JobDsc.Jbds] '" & Jbds.ToString & "'" & vbNewLine)
            ' A zero Jbds with Required False lets a failed Find fall through to the early True
            ' return below, without adding any node.
            If Jbds = 0 Then
                blnRecordMissing = True
            End If

            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                                       "Finding JobDsc record..." & vbNewLine & _
                                       "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                                       sbKeyLog.ToString & vbNewLine & _
                                       "DOCUMENT(INPROCESS)" & vbNewLine & _
                                       FormatXml(NodeToAddTo), _
                                       False)
            End If

            ' Up to here, nothing has been written into the document by this overload.
            If Not JobDsc.Find(moDatabase, 0) Then
                blnRetVal = False

                ' The test reads (Jbds <> 0) Or Required. Any other failed lookup leads to a
                ' connection check and a reported False.
                If Not blnRecordMissing Or Required Then
                    'check to see if we have lost the database connection
                    blnDbConnected = moDatabase.CheckConnection(False)
                    ' This check has to come before the corrupted-record message, so a network
                    ' drop is not logged as bad data.
                    If Not blnDbConnected Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Lost"
                        moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                                               mstrErrorMessage & " - Will keep retrying" & vbNewLine & _
                                               "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                                               sbKeyLog.ToString & vbNewLine & _
                                               "DOCUMENT(INPROCESS)" & vbNewLine & _
                                               FormatXml(NodeToAddTo), _
                                               False)

                        Return False
                    End If

                    ' The skipped record is reported without touching the document, and the False
                    ' result stops the JobDat and DescDat lookups from running.
                    mblnFailure = False
                    mstrErrorMessage = "Corrupted Record - Skipped!"
                    moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                                           mstrErrorMessage & vbNewLine & _
                                           "Database connection is good and all primary keys present." & vbNewLine & _
                                           "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                                           sbKeyLog.ToString & vbNewLine & _
                                           "DOCUMENT(INPROCESS)" & vbNewLine & _
                                           FormatXml(NodeToAddTo), _
                                           False)
                    Return False
                End If
            End If

        Catch ex As Exception
            mblnFailure = True
            ' Only the exception path names JobDsc in mstrErrorMessage. The not-found paths use
            ' generic messages plus the key line.
            mstrErrorMessage = "Failure resolving JobDsc record!"
            moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                                   mstrErrorMessage & vbNewLine & _
                                   "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                                   sbKeyLog.ToString & vbNewLine & _
                                   "DOCUMENT(INPROCESS)" & vbNewLine & _
                                   FormatXml(NodeToAddTo), _
                                   False)
            If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            Return False
        End Try

        ' Without a found row there are no Job or Desc keys to follow, so the method returns True
        ' with no node added.
        If Not blnRetVal Then Return True
        ' The order matters. JobDat_Name is added before the DescDat lookup, so if that lookup
        ' fails, the job name stays in the document and this method returns False.
        If Not AddResolvedNames(NodeToAddTo, New BelviMex.Interop.quameTo.JobDat, JobDsc.Job, True) Then
            Return False
        End If

        ' The Desc key is looked up with Required True, and a False result from that call becomes
        ' this method's result.
        If Not AddResolvedNames(NodeToAddTo, New BelviMex.Interop.quameTo.DescDat, JobDsc.Desc, True) Then
            Return False
        End If

        Return True
    End Function

    'add the name fields into the document
    Private Function AddResolvedNames(ByVal NodeToAddTo As Xml.XmlNode, _
                                       ByVal PartDat As BelviMex.Interop.quameTo.PartDat, _
                                       ByVal Part As Integer, _
                                       ByVal Required As Boolean) As Boolean
        ' Resolves a PartDat row by its Part key and adds PartDat_Name, with no further lookups.
        ' The JobSum and DefOpp overloads call it with Required True, so a zero Part on their
        ' found rows is reported.
        Dim blnRetVal As Boolean = True
        Dim blnRecordMissing As Boolean = False
        Dim blnDbConnected As Boolean = True
        Dim sbKeyLog As New System.Text.StringBuilder

        Try
            ' Part and PartFlag together make Find match the row whose Part equals the given
            ' value.
            PartDat.Part = Part
            PartDat.PartFlag = BelviMex.Interop.quameTo.SQLFlagConstants.whereEqual
            sbKeyLog.Append("PrimaryKey [PartDat.Part] '" & Part.ToString & "'" & vbNewLine)
            ' Zero is the only key value treated as an absent reference. Any nonzero value that
            ' fails to match is treated as a broken one.
            If Part = 0 Then
                blnRecordMissing = True
            End If

            ' Like the other traces, this one formats the whole node, and its cost grows as more
            ' names are added.
            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                                       "Finding PartDat record..." & vbNewLine & _
                                       "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                                       sbKeyLog.ToString & vbNewLine & _
                                       "DOCUMENT(INPROCESS)" & vbNewLine & _
                                       FormatXml(NodeToAddTo), _
                                       False)
            End If

            ' A found row leaves PartDat.Name ready for the node added after the Try block.
            If Not PartDat.Find(moDatabase, 0) Then
                blnRetVal = False

                ' Same rule as in the other overloads: a failed Find is reported unless Part is 0
                ' and Required is False.
                If Not blnRecordMissing Or Required Then
                    'check to see if we have lost the database connection
                    blnDbConnected = moDatabase.CheckConnection(False)
                    ' The "Will keep retrying" text is written to the log only; this method itself
                    ' makes no further attempt.
                    If Not blnDbConnected Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Lost"
                        moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                                               mstrErrorMessage & " - Will keep retrying" & vbNewLine & _
                                               "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                                               sbKeyLog.ToString & vbNewLine & _
                                               "DOCUMENT(INPROCESS)" & vbNewLine & _
                                               FormatXml(NodeToAddTo), _
                                               False)

                        Return False
                    End If

                    ' The log text states that all primary keys were present. That holds here
                    ' because either the key is nonzero or the caller required it.
                    mblnFailure = False
                    mstrErrorMessage = "Corrupted Record - Skipped!"
                    moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                                           mstrErrorMessage & vbNewLine & _
                                           "Database connection is good and all primary keys present." & vbNewLine & _
                                           "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                                           sbKeyLog.ToString & vbNewLine & _
                                           "DOCUMENT(INPROCESS)" & vbNewLine & _
                                           FormatXml(NodeToAddTo), _
                                           False)
                    Return False
                End If
            End If

        Catch ex As Exception
            ' An exception sets mblnFailure True like a lost connection does, but it also raises a
            ' document error on moStatusEngine.
            mblnFailure = True
            mstrErrorMessage = "Failure resolving PartDat record!"
            moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                                   mstrErrorMessage & vbNewLine & _
                                   "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                                   sbKeyLog.ToString & vbNewLine & _
                                   "DOCUMENT(INPROCESS)" & vbNewLine & _
                                   FormatXml(NodeToAddTo), _
                                   False)
            If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            Return False
        End Try

        'add the node
        AddNode(NodeToAddTo, "PartDat_Name", PartDat.Name)
        'there are no associated names needed from this table
        If Not blnRetVal Then Return True
        ' The method reaches True only after PartDat_Name has been added.
        Return True
    End Function

    'add the name fields into the document
    Private Function AddResolvedNames(ByVal NodeToAddTo As Xml.XmlNode, _
                                       ByVal JobSum As BelviMex.Interop.quameTo.JobSum, _
                                       ByVal Jbsm As Integer, _
                                       ByVal Required As Boolean) As Boolean
        ' Resolves a JobSum row by its Jbsm key and fans out into three required lookups, JobDat,
        ' PartDat and TestDat, using the Job, Part and Test fields of the found row. It adds no
        ' JobSum name of its own.
        Dim blnRetVal As Boolean = True
        Dim blnRecordMissing As Boolean = False
        Dim blnDbConnected As Boolean = True
        Dim sbKeyLog As New System.Text.StringBuilder

        Try
            ' The Job, Part and Test values used later come from the row that Find loads into this
            ' object after this key is set.
            JobSum.Jbsm = Jbsm
            JobSum.JbsmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.whereEqual
            sbKeyLog.Append("PrimaryKey [JobSum.Jbsm] '" & Jbsm.ToString & "'" & vbNewLine)
            ' A zero Jbsm with Required False lets a failed Find pass, and the method then returns
            ' True with no names added.
            If Jbsm = 0 Then
                blnRecordMissing = True
            End If

            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                                       "Finding JobSum record..." & vbNewLine & _
                                       "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                                       sbKeyLog.ToString & vbNewLine & _
                                       "DOCUMENT(INPROCESS)" & vbNewLine & _
                                       FormatXml(NodeToAddTo), _
                                       False)
            End If

            ' Every later lookup depends on this Find succeeding.
            If Not JobSum.Find(moDatabase, 0) Then
                blnRetVal = False

                ' Equivalent to (Jbsm <> 0) Or Required.
                If Not blnRecordMissing Or Required Then
                    'check to see if we have lost the database connection
                    blnDbConnected = moDatabase.CheckConnection(False)
                    ' A lost connection here stops all three nested lookups.
                    If Not blnDbConnected Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Lost"
                        moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                                               mstrErrorMessage & " - Will keep retrying" & vbNewLine & _
                                               "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                                               sbKeyLog.ToString & vbNewLine & _
                                               "DOCUMENT(INPROCESS)" & vbNewLine & _
                                               FormatXml(NodeToAddTo), _
                                               False)

                        Return False
                    End If

                    ' The document is skipped before any name has been added for this JobSum.
                    mblnFailure = False
                    mstrErrorMessage = "Corrupted Record - Skipped!"
                    moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                                           mstrErrorMessage & vbNewLine & _
                                           "Database connection is good and all primary keys present." & vbNewLine & _
                                           "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                                           sbKeyLog.ToString & vbNewLine & _
                                           "DOCUMENT(INPROCESS)" & vbNewLine & _
                                           FormatXml(NodeToAddTo), _
                                           False)
                    Return False
                End If
            End If

        Catch ex As Exception
            ' Exceptions thrown inside the nested calls below are outside this Try and are handled
            ' by those calls' own Try blocks.
            mblnFailure = True
            mstrErrorMessage = "Failure resolving JobSum record!"
            moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                                   mstrErrorMessage & vbNewLine & _
                                   "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                                   sbKeyLog.ToString & vbNewLine & _
                                   "DOCUMENT(INPROCESS)" & vbNewLine & _
                                   FormatXml(NodeToAddTo), _
                                   False)
            If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            Return False
        End Try

        ' Without a found row there are no Job, Part or Test keys to resolve, so the method
        ' returns True.
        If Not blnRetVal Then Return True
        ' For example, if Jbsm 12 is found with Job 3 and Part 0, JobDat_Name is added first. Part
        ' 0 then fails with Required True, which leads to the connection check and "Corrupted
        ' Record - Skipped!". False is returned, and the TestDat lookup never runs.
        If Not AddResolvedNames(NodeToAddTo, New BelviMex.Interop.quameTo.JobDat, JobSum.Job, True) Then
            Return False
        End If

        ' PartDat_Name is added only after the JobDat name has succeeded.
        If Not AddResolvedNames(NodeToAddTo, New BelviMex.Interop.quameTo.PartDat, JobSum.Part, True) Then
            Return False
        End If

        ' TestDat is resolved last, so its name appears after the job and part names in the
        ' document.
        If Not AddResolvedNames(NodeToAddTo, New BelviMex.Interop.quameTo.TestDat, JobSum.Test, True) Then
            Return False
        End If

        ' True here means all three names were added.
        Return True
    End Function

    'add the name fields into the document
    Private Function AddResolvedNames(ByVal NodeToAddTo As Xml.XmlNode, _
                                       ByVal DefOpp As BelviMex.Interop.quameTo.DefOpp, _
                                       ByVal Dfop As Integer, _
                                       ByVal Required As Boolean) As Boolean
        ' Resolves a DefOpp row by its Dfop key and then runs required PartDat and TestDat lookups
        ' using the Part and Test fields of the found row. It adds no DefOpp name.
        Dim blnRetVal As Boolean = True
        Dim blnRecordMissing As Boolean = False
        Dim blnDbConnected As Boolean = True
        Dim sbKeyLog As New System.Text.StringBuilder

        Try
            ' This key selects the row whose Part and Test values drive the nested lookups.
            DefOpp.Dfop = Dfop
            DefOpp.DfopFlag = BelviMex.Interop.quameTo.SQLFlagConstants.whereEqual
            sbKeyLog.Append("PrimaryKey [DefOpp.Dfop] '" & Dfop.ToString & "'" & vbNewLine)
            ' Zero is the only Dfop value that, with Required False, allows a failed Find to pass
            ' without a report.
            If Dfop = 0 Then
                blnRecordMissing = True
            End If

            ' At logging level 4 or above, the key and the document so far are logged before each
            ' search.
            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                                       "Finding DefOpp record..." & vbNewLine & _
                                       "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                                       sbKeyLog.ToString & vbNewLine & _
                                       "DOCUMENT(INPROCESS)" & vbNewLine & _
                                       FormatXml(NodeToAddTo), _
                                       False)
            End If

            ' A failed Find clears blnRetVal, which is used below to skip the nested lookups.
            If Not DefOpp.Find(moDatabase, 0) Then
                blnRetVal = False

                ' The test is (Dfop <> 0) Or Required.
                If Not blnRecordMissing Or Required Then
                    'check to see if we have lost the database connection
                    blnDbConnected = moDatabase.CheckConnection(False)
                    ' A lost connection is reported with mblnFailure True and ends this lookup
                    ' along with every lookup above it.
                    If Not blnDbConnected Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Lost"
                        moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                                               mstrErrorMessage & " - Will keep retrying" & vbNewLine & _
                                               "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                                               sbKeyLog.ToString & vbNewLine & _
                                               "DOCUMENT(INPROCESS)" & vbNewLine & _
                                               FormatXml(NodeToAddTo), _
                                               False)

                        Return False
                    End If

                    ' With the connection good, the missing row is logged as corrupted,
                    ' mblnFailure is cleared, and False is returned.
                    mblnFailure = False
                    mstrErrorMessage = "Corrupted Record - Skipped!"
                    moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                                           mstrErrorMessage & vbNewLine & _
                                           "Database connection is good and all primary keys present." & vbNewLine & _
                                           "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                                           sbKeyLog.ToString & vbNewLine & _
                                           "DOCUMENT(INPROCESS)" & vbNewLine & _
                                           FormatXml(NodeToAddTo), _
                                           False)
                    Return False
                End If
            End If

        Catch ex As Exception
            ' The exception path sets both the failure flag and, when moStatusEngine is present,
            ' the document error.
            mblnFailure = True
            mstrErrorMessage = "Failure resolving DefOpp record!"
            moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                                   mstrErrorMessage & vbNewLine & _
                                   "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                                   sbKeyLog.ToString & vbNewLine & _
                                   "DOCUMENT(INPROCESS)" & vbNewLine & _
                                   FormatXml(NodeToAddTo), _
                                   False)
            ' SetDocumentError receives the same text that was just logged.
            If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            Return False
        End Try

        ' If no row was found under an unreported zero key, the method returns True with no Part
        ' or Test to follow.
        If Not blnRetVal Then Return True
        ' PartDat is resolved first, so a failure here leaves the document with no names from this
        ' DefOpp.
        If Not AddResolvedNames(NodeToAddTo, New BelviMex.Interop.quameTo.PartDat, DefOpp.Part, True) Then
            Return False
        End If

        ' If this call fails, PartDat_Name has already been added, yet the method still returns
        ' False.
        If Not AddResolvedNames(NodeToAddTo, New BelviMex.Interop.quameTo.TestDat, DefOpp.Test, True) Then
            Return False
        End If

        ' True here means both PartDat_Name and TestDat_Name were added.
        Return True
    End Function
#End Region
#End Region
End Class
