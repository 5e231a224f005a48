' Reconciles one parsed DefOpp record against the database. Process first stamps supplied creation
' and edit times and the user onto the parsed record when SubType names DefOpp. FindRecord then
' looks up the stored row, either by the Dfop key or by the Part and Test keys of the parent
' records. Depending on that result, Process inserts through AddRecord, skips or defers when
' another table sourced the record, or runs MergeRecords and then UpdateRecord. Field flags drive
' every step: WhereEqual marks search keys and UpdateField marks values to write or compare.
' Results surface through four properties that each Process call resets and the helpers overwrite
' as they go.
Imports System.Xml
Imports BelviMex.Interop


Friend Class UDIDefOpp

    ''' <summary>
    ''' Set True on insert, update and key failures and on unrecognized find results; a find
    ''' exception or a deferred skip requests a retry without setting it.
    ''' </summary>
    Private mblnError As Boolean = False
    ''' <summary>
    ''' Holds the latest message; failure paths append the previous value after the new text, so a
    ''' failed insert also carries "Performing Insert of DefOpp record." set by Process.
    ''' </summary>
    Private mstrLastMessage As String = ""
    ''' <summary>
    ''' Tells the caller to resubmit the document later; set on deferred skips, find exceptions and
    ''' failed or thrown inserts and updates.
    ''' </summary>
    Private mblnRetryDocument As Boolean
    ''' <summary>
    ''' Starts at scNone and ends holding the code of the last step that set one, so a successful
    ''' insert or update leaves scNone.
    ''' </summary>
    Private meStatusCode As UDIToolkit.StatusCodes = UDIToolkit.StatusCodes.scNone


    Friend ReadOnly Property [Error]() As Boolean
        Get
            Return mblnError
        End Get
    End Property
    Friend ReadOnly Property StatusCode() As UDIToolkit.StatusCodes
        Get
            Return meStatusCode
        End Get
    End Property
    Friend ReadOnly Property ErrorMessage() As String
        Get
            Return mstrLastMessage
        End Get
    End Property
    Friend ReadOnly Property RetryDocument() As Boolean
        Get
            Return mblnRetryDocument
        End Get
    End Property

    ''' <summary>
    ''' Returns True when the parsed record is absent, inserted, updated, unchanged, stale, blocked
    ''' by UpdateFields, or found but sourced from another table; otherwise False, with the
    ''' properties saying why. IDEFDefOpp is changed in place, so the caller sees stamped times,
    ''' merged values and parent keys afterwards. SubType must not be Nothing, because both result
    ''' branches read its Length.
    ''' </summary>
    Friend Function Process(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                            ByRef Database As BelviMex.Interop.quameTo.Database, _
                            ByRef IDEFDefOpp As BelviMex.Interop.quameTo.DefOpp, _
                            ByRef DBPartDat As BelviMex.Interop.quameTo.PartDat, _
                            ByRef DBTestDat As BelviMex.Interop.quameTo.TestDat, _
                            ByVal UpdateFields As Boolean,
                            ByVal SubType As String, _
                            ByRef DBUser As BelviMex.Interop.quameTo.EmplInf, _
                            ByVal Crtm As Date, ByVal Edtm As Date) As Boolean

        ' Error, message, retry and status code are cleared on every call so one instance can be
        ' reused.
        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = UDIToolkit.StatusCodes.scNone

        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Processing DefOpp record!", False)

        ' A missing parsed record counts as success with nothing done and status left at scNone.
        If IDEFDefOpp Is Nothing Then
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefOpp record not available", False)
            Return True
        End If

        ' CompareMethod.Text ignores case, so "defopp" or "DEFOPP" also take this branch, here and
        ' at every other StrComp in the class.
        If StrComp(SubType, "DefOpp", CompareMethod.Text) = 0 Then
            ' Only dates after 1970 are copied. Times are stored as UTC, so the staleness check in UpdateRecord compares
            ' converted values.
            If IsDefaultDate(Crtm) = False Then
                ' ToUniversalTime treats a Date of unspecified kind as local time and shifts it by
                ' the machine's offset before storing.
                IDEFDefOpp.Crtm = Crtm.ToUniversalTime
                IDEFDefOpp.CrtmFlag = quameTo.SQLFlagConstants.UpdateField
            End If

            If IsDefaultDate(Edtm) = False Then
                IDEFDefOpp.Edtm = Edtm.ToUniversalTime
                IDEFDefOpp.EdtmFlag = quameTo.SQLFlagConstants.UpdateField
            End If
            If Not DBUser Is Nothing Then
                ' A user sent in the XML wins: the employee number is filled in only when UserFlag
                ' lacks the UpdateField bit. For example, UserFlag already holding UpdateField
                ' keeps the parsed User untouched.
                If Not (IDEFDefOpp.UserFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                    IDEFDefOpp.User = DBUser.Empl
                    IDEFDefOpp.UserFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            End If
        End If

        ' Fresh search object that FindRecord fills with key fields; the merge and update steps
        ' then treat it as the stored row.
        Dim DBDefOpp As New quameTo.DefOpp
        Select Case FindRecord(EventLogger, Database, IDEFDefOpp, DBDefOpp, DBPartDat, DBTestDat, SubType, DBUser)
            Case UDIToolkit.FindResults.MissingRequiredKey
                mblnError = True
                mstrLastMessage = "Missing Required Keys for DefOpp record"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
                Process = False
            Case UDIToolkit.FindResults.RecordNotFound
                'if record doesn't exist and the subtype isn't null,
                'then don't add the record.  The record exists
                'in the hierarchy of tables and only needs to be updated.

                If SubType.Length > 0 And Not StrComp(SubType, "DefOpp", CompareMethod.Text) = 0 Then
                    ' Example: SubType "PartDat" with no stored row returns False with
                    ' scReferenceNotFound and a retry request but no Error, so the document can be
                    ' tried again after the referenced row exists. An empty SubType or "DefOpp"
                    ' goes to the insert instead.
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Add Record Skipped for DefOpp because it was sourced from " & SubType & " table", False)
                    meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    Process = False
                Else
                    ' This message stays in place on success and becomes the tail of any failure
                    ' message built by AddRecord.
                    mstrLastMessage = "Performing Insert of DefOpp record."
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    Process = AddRecord(EventLogger, Database, IDEFDefOpp, DBDefOpp, SubType, DBPartDat, DBTestDat, DBUser)
                End If

            Case UDIToolkit.FindResults.Success
                'record found should be updated
                If SubType.Length > 0 And Not StrComp(SubType, "DefOpp", CompareMethod.Text) = 0 Then
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Update Record Skipped for DefOpp because it was sourced from " & SubType & " table", False)
                    ' The stored row is handed to the parsed record's AddRec and no write happens;
                    ' success is reported even though the XML values are not applied.
                    IDEFDefOpp.AddRec(DBDefOpp)
                    Process = True
                Else
                    mstrLastMessage = "Performing Update on DefOpp record"
                    ' Leaves the parsed record holding stored values for every field the XML did
                    ' not flag; flags stay unchanged, so UpdateRecord still compares only the
                    ' fields the XML sent.
                    MergeRecords(IDEFDefOpp, DBDefOpp)

                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    Process = UpdateRecord(EventLogger, Database, IDEFDefOpp, DBDefOpp, DBPartDat, DBTestDat, UpdateFields, DBUser)
                End If

            ' Message and status were already set by FindRecord's Catch; Error stays False, so
            ' only a retry is signalled.
            Case UDIToolkit.FindResults.FindException
                mblnRetryDocument = True
                Process = False

            ' Covers any FindResults value not handled above; it is treated as a hard failure with
            ' no retry.
            Case Else
                mblnError = True
                mblnRetryDocument = False
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
                meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
                Process = False
        End Select

        ' Every case falls through to here rather than returning, so the COM search object is
        ' released on each path through the Select.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(DBDefOpp)
    End Function

    ''' <summary>
    ''' Builds the search on DBDefOpp. A nonzero Dfop alone is the key; otherwise Part and Test from
    ''' the parent records are both required. Example: Dfop 0, Part 12 and no test parent returns
    ''' MissingRequiredKey with scMissingForeignKey, and Process then sets Error. Error and retry
    ''' are not set here except in the Catch.
    ''' </summary>
    Private Function FindRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As BelviMex.Interop.quameTo.Database, ByRef IDEFDefOpp As BelviMex.Interop.quameTo.DefOpp, ByRef DBDefOpp As BelviMex.Interop.quameTo.DefOpp, ByRef DBPartDat As BelviMex.Interop.quameTo.PartDat, ByRef DBTestDat As BelviMex.Interop.quameTo.TestDat, ByRef SubType As String, ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As UDIToolkit.FindResults
        Try
            ' A zero Dfop means the XML carried no primary key, so the parent keys are used
            ' instead.
            If Not IDEFDefOpp.Dfop = 0 Then
                DBDefOpp.Dfop = IDEFDefOpp.Dfop
                DBDefOpp.DfopFlag = quameTo.SQLFlagConstants.WhereEqual
            Else
                'find by known keys
                'Part
                If DBPartDat Is Nothing OrElse DBPartDat.Part = 0 Then
                    mstrLastMessage = "Missing Required key DefOpp.Part"
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                                         mstrLastMessage & vbCrLf & _
                                         "Parsed " & GetRecordDetail("DefOpp.FindRecord", "Parsed from XML", IDEFDefOpp) & vbCrLf & _
                                         "Search " & GetRecordDetail("DefOpp.FindRecord", "Parsed from XML", DBDefOpp), _
                                         False)
                    meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
                    Return UDIToolkit.FindResults.MissingRequiredKey
                End If
                DBDefOpp.Part = DBPartDat.Part
                DBDefOpp.PartFlag = quameTo.SQLFlagConstants.WhereEqual

                'Test
                If DBTestDat Is Nothing OrElse DBTestDat.Test = 0 Then
                    mstrLastMessage = "Missing Required key DefOpp.Test"
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                                         mstrLastMessage & vbCrLf & _
                                         "Parsed " & GetRecordDetail("DefOpp.FindRecord", "Parsed from XML", IDEFDefOpp) & vbCrLf & _
                                         "Search " & GetRecordDetail("DefOpp.FindRecord", "Parsed from XML", DBDefOpp), _
                                         False)
                    meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
                    Return UDIToolkit.FindResults.MissingRequiredKey
                End If
                DBDefOpp.Test = DBTestDat.Test
                DBDefOpp.TestFlag = quameTo.SQLFlagConstants.WhereEqual
            End If

            ' A False result maps to RecordNotFound with scRecordNotFound; Process decides whether
            ' that means insert or defer.
            If DBDefOpp.Find(Database, 0) = False Then
                mstrLastMessage = "Record not found in DefOpp table"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                                     mstrLastMessage & vbCrLf & _
                                     "Parsed " & GetRecordDetail("DefOpp.FindRecord", "Parsed from XML", IDEFDefOpp) & vbCrLf & _
                                     "Search " & GetRecordDetail("DefOpp.FindRecord", "Parsed from XML", DBDefOpp), _
                                     False)
                meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
                Return UDIToolkit.FindResults.RecordNotFound
            End If

            'found the record
            mstrLastMessage = "Record found in DefOpp table"
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return UDIToolkit.FindResults.Success

        Catch ex As Exception
            ' Any exception, including one raised while reading the parent keys, becomes
            ' FindException. The text is stored with the previous message appended, but it is not
            ' logged here.
            mblnRetryDocument = True

            mstrLastMessage = "Exception during DefOpp Find" & vbCrLf & _
                               GetRecordDetail("DefOpp.FindRecord", "Parsed from XML", IDEFDefOpp) & vbCrLf & _
                               GetRecordDetail("DefOpp.FindRecord", "Database", DBDefOpp) & vbCrLf & _
                               ex.Message & vbCrLf & _
                               mstrLastMessage

            meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return UDIToolkit.FindResults.FindException
        End Try

    End Function

    ''' <summary>
    ''' Copies Part and Test from whichever parents exist onto the parsed record, then inserts the
    ''' parsed record itself rather than DBDefOpp. Process reaches this only with SubType empty or
    ''' naming DefOpp.
    ''' </summary>
    Private Function AddRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As BelviMex.Interop.quameTo.Database, ByRef IDEFDefOpp As BelviMex.Interop.quameTo.DefOpp, ByRef DBDefOpp As BelviMex.Interop.quameTo.DefOpp, ByRef SubType As String, ByRef DBPartDat As BelviMex.Interop.quameTo.PartDat, ByRef DBTestDat As BelviMex.Interop.quameTo.TestDat, ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As Boolean

        Try
            If Not DBPartDat Is Nothing Then
                IDEFDefOpp.Part = DBPartDat.Part
                IDEFDefOpp.PartFlag = quameTo.SQLFlagConstants.UpdateField
            End If

            If Not DBTestDat Is Nothing Then
                IDEFDefOpp.Test = DBTestDat.Test
                IDEFDefOpp.TestFlag = quameTo.SQLFlagConstants.UpdateField
            End If

            ' From Process this branch runs only for an empty SubType. Example: SubType "" makes
            ' StrComp nonzero, so both times become the current UTC time. With "DefOpp" the times
            ' stamped by Process, if any, are kept.
            If Not StrComp(SubType, "DefOpp", CompareMethod.Text) = 0 Then
                IDEFDefOpp.Crtm = Now.ToUniversalTime
                IDEFDefOpp.CrtmFlag = quameTo.SQLFlagConstants.UpdateField

                IDEFDefOpp.Edtm = Now.ToUniversalTime
                IDEFDefOpp.EdtmFlag = quameTo.SQLFlagConstants.UpdateField
            End If

            ' The Add option is chosen by whether a key was supplied: a nonzero Dfop uses the
            ' combined flag value, and zero uses NoAutomaticDate.
            If Not IDEFDefOpp.Dfop = 0 Then
                'the sys dfop can be set, so use the add option to force the input
                If IDEFDefOpp.Add(Database, CType(&H60000000, quameTo.DatabaseAddConstants)) = False Then
                    mblnError = True
                    mblnRetryDocument = True

                    mstrLastMessage = "Failure adding DefOpp record.  Will Retry." & vbCrLf & _
                        GetRecordDetail("DefOpp.AddRecord", "Parsed from XML", IDEFDefOpp) & vbCrLf & _
                        mstrLastMessage

                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                Else
                    ' On this path both this event and the general success event below are logged.
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefOpp record successfully added to database", False)
                End If
            Else
                If IDEFDefOpp.Add(Database, quameTo.DatabaseAddConstants.NoAutomaticDate) = False Then
                    mblnError = True
                    mblnRetryDocument = True

                    mstrLastMessage = "Failure adding DefOpp record." & vbCrLf & _
                        GetRecordDetail("DefOpp.AddRecord", "Parsed from XML", IDEFDefOpp) & vbCrLf & _
                        mstrLastMessage

                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
            End If

            ' Reached only after one of the two Add calls succeeded.
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Record successfully saved to DefOpp table.", False)

            Return True

        Catch ex As Exception
            ' An exception here sets Error and marks the document for retry with
            ' scInsertRecordException.
            mblnError = True
            mblnRetryDocument = True

            mstrLastMessage = "Exception adding DefOpp record" & vbCrLf & _
                               GetRecordDetail("DefOpp.AddRecord", "Parsed from XML", IDEFDefOpp) & vbCrLf & _
                               ex.Message & vbCrLf & _
                               mstrLastMessage

            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Runs three gates in order: the staleness check on Edtm, then the UpdateFields switch, then a
    ''' field-by-field comparison. Only fields flagged in the parsed record are copied onto
    ''' DBDefOpp, and DBDefOpp is written only if at least one differed. Stale and disabled cases
    ''' return True, so they are not errors.
    ''' </summary>
    Private Function UpdateRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As BelviMex.Interop.quameTo.Database, _
                                  ByRef IDEFDefOpp As BelviMex.Interop.quameTo.DefOpp, _
                                  ByRef DBDefOpp As BelviMex.Interop.quameTo.DefOpp, _
                                  ByRef DBPartDat As BelviMex.Interop.quameTo.PartDat, _
                                  ByRef DBTestDat As BelviMex.Interop.quameTo.TestDat, _
                                  ByVal UpdateFields As Boolean, ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As Boolean

        ' The staleness check applies only when the XML sent Edtm; without it any flagged change
        ' is written regardless of age.
        If (IDEFDefOpp.EdtmFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
            'this field was sent through - test for timestamp
            If IDEFDefOpp.Edtm <= DBDefOpp.Edtm Then
                'not newer data - don't do the updates
                mstrLastMessage = "Stale DefOpp data detected - Update Aborted"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                                     mstrLastMessage & vbCrLf & _
                                     "Edit Times: IDEF[" & IDEFDefOpp.Edtm.ToString & "] <= DB[" & DBDefOpp.Edtm.ToString & "]", _
                                     False)
                Return True
            End If
        End If

        ' Placed after the staleness check, so stale data is reported as stale even when updates
        ' are disabled.
        If Not UpdateFields Then
            'not supposed to update this record - exit
            mstrLastMessage = "DefOpp record found - Updates Disabled!"
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return True
        End If

        Try
            ' These set Part and Test on the parsed record only. The Edit below writes DBDefOpp,
            ' whose fields change only through the comparisons that follow.
            If Not DBPartDat Is Nothing Then
                IDEFDefOpp.Part = DBPartDat.Part
                IDEFDefOpp.PartFlag = quameTo.SQLFlagConstants.UpdateField
            End If

            If Not DBTestDat Is Nothing Then
                IDEFDefOpp.Test = DBTestDat.Test
                IDEFDefOpp.TestFlag = quameTo.SQLFlagConstants.UpdateField
            End If

            'update the data elements
            Dim blnUpdateRec As Boolean

            ' Each block follows one pattern: act only if the XML flagged the field, then copy it
            ' and mark it UpdateField on DBDefOpp only when the values differ. Date.Compare needs
            ' exact equality down to the tick.
            If (IDEFDefOpp.CrtmFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If Not Date.Compare(DBDefOpp.Crtm, IDEFDefOpp.Crtm) = 0 Then
                    blnUpdateRec = True
                    DBDefOpp.Crtm = IDEFDefOpp.Crtm
                    DBDefOpp.CrtmFlag = quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefOpp.Crtm field updated!", False)
                End If
            End If

            If (IDEFDefOpp.EdtmFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If Not Date.Compare(DBDefOpp.Edtm, IDEFDefOpp.Edtm) = 0 Then
                    blnUpdateRec = True
                    DBDefOpp.Edtm = IDEFDefOpp.Edtm
                    DBDefOpp.EdtmFlag = quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefOpp.Edtm field updated!", False)
                End If
            End If

            If (IDEFDefOpp.OppsFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If Not DBDefOpp.Opps = IDEFDefOpp.Opps Then
                    blnUpdateRec = True
                    DBDefOpp.Opps = IDEFDefOpp.Opps
                    DBDefOpp.OppsFlag = quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefOpp.Opps field updated!", False)
                End If
            End If

            If (IDEFDefOpp.UserFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If Not DBDefOpp.User = IDEFDefOpp.User Then
                    blnUpdateRec = True
                    DBDefOpp.User = IDEFDefOpp.User
                    DBDefOpp.UserFlag = quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefOpp.User field updated!", False)
                End If
            End If

            If (IDEFDefOpp.DsblFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If Not DBDefOpp.Dsbl = IDEFDefOpp.Dsbl Then
                    blnUpdateRec = True
                    DBDefOpp.Dsbl = IDEFDefOpp.Dsbl
                    DBDefOpp.DsblFlag = quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefOpp.Dsbl field updated!", False)
                End If
            End If

            If (IDEFDefOpp.RfcFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If Not DBDefOpp.Rfc = IDEFDefOpp.Rfc Then
                    blnUpdateRec = True
                    DBDefOpp.Rfc = IDEFDefOpp.Rfc
                    DBDefOpp.RfcFlag = quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefOpp.Rfc field updated!", False)
                End If
            End If

            If (IDEFDefOpp.UserFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If Not DBDefOpp.User = IDEFDefOpp.User Then
                    blnUpdateRec = True
                    DBDefOpp.User = IDEFDefOpp.User
                    DBDefOpp.UserFlag = quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefOpp.User field updated!", False)
                End If
            End If

            ' When no flagged field differs, True is returned without touching the database.
            If blnUpdateRec = False Then
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The DefOpp record matches the record in the database - no update performed", False)
                Return True
            Else
                If UpdateFields = False Then
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The DefOpp table not updated - UpdateFields Flag is False", False)
                    Return True
                Else
                    ' A False return from Edit yields scUpdateFailure with Error and retry set.
                    ' The stored message ends with "Performing Update on DefOpp record" from
                    ' Process.
                    If DBDefOpp.Edit(Database) = False Then
                        mblnError = True
                        mblnRetryDocument = True

                        mstrLastMessage = "Unable to edit DefOpp record.  Edit Failed!  Will Retry in 5 seconds." & vbCrLf & _
                            GetRecordDetail("DefOpp.UpdateRecord", "Database", DBDefOpp) & vbCrLf & _
                            mstrLastMessage

                        meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
                        Return False
                    Else
                        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefOpp record successfully updated", False)
                        Return True
                    End If

                End If
            End If

        Catch ex As Exception
            ' Any exception from the parent reads, comparisons or Edit lands here as
            ' scUpdateRecordException with a retry.
            mblnError = True
            mblnRetryDocument = True

            mstrLastMessage = "Excepion updating DefOpp record" & vbCrLf & _
                               GetRecordDetail("DefOpp.UpdateRecord", "Database", DBDefOpp) & vbCrLf & _
                               ex.Message & vbCrLf & _
                               mstrLastMessage

            meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
            Return False
        End Try


    End Function

    ''' <summary>
    ''' For each field whose flag lacks the UpdateField bit, copies the stored value into the parsed
    ''' record and leaves the flag as it is. Example: OppsFlag of 0 makes Opps take the database
    ''' value, while a flagged Opps keeps the XML value. Dfop and Trtm are merged as well, but Part
    ''' and Test are not.
    ''' </summary>
    Private Sub MergeRecords(ByRef IDEFDefOpp As BelviMex.Interop.quameTo.DefOpp, ByVal DBDefOpp As BelviMex.Interop.quameTo.DefOpp)

        ' Testing the bit against zero means a flag holding only other bits, such as WhereEqual,
        ' still counts as not sent.
        If (IDEFDefOpp.DfopFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFDefOpp.Dfop = DBDefOpp.Dfop
        End If
        If (IDEFDefOpp.CrtmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFDefOpp.Crtm = DBDefOpp.Crtm
        End If
        If (IDEFDefOpp.EdtmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFDefOpp.Edtm = DBDefOpp.Edtm
        End If
        If (IDEFDefOpp.OppsFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFDefOpp.Opps = DBDefOpp.Opps
        End If
        If (IDEFDefOpp.UserFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFDefOpp.User = DBDefOpp.User
        End If
        If (IDEFDefOpp.DsblFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFDefOpp.Dsbl = DBDefOpp.Dsbl
        End If
        If (IDEFDefOpp.RfcFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFDefOpp.Rfc = DBDefOpp.Rfc
        End If
        If (IDEFDefOpp.TrtmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFDefOpp.Trtm = DBDefOpp.Trtm
        End If
    End Sub
    ''' <summary>
    ''' This returns True for any year up to 1970, including two exact placeholder values.
    ''' For example, 1/1/1970 and 12/31/1969 11:59:59 PM return True and are ignored.
    ''' </summary>
    Private Function IsDefaultDate(ByVal value As Date) As Boolean
        If Date.Compare(value, #12/31/1960 11:59:59 PM#) = 0 Then
            Return True
        End If
        If Date.Compare(value, #12/31/1969 11:59:59 PM#) = 0 Then
            Return True
        End If
        ' Compares the year only. Any time in 1970 returns True, so Process skips it, while any
        ' time in 1971 returns False.
        If value.Year <= 1970 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns midnight on the first day of 1970, a value IsDefaultDate classes as a default.
    ''' </summary>
    Private Function DefaultDate() As Date
        Return DateSerial(1970, 1, 1)
    End Function

    ''' <summary>
    ''' Formats every DefOpp field into a multi-line block for log and error text, and is Friend so
    ''' other classes can call it. A Nothing record gives a two-line placeholder instead of
    ''' throwing. Values go through ToString, so dates follow the current culture's format.
    ''' </summary>
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal DefOpp As BelviMex.Interop.quameTo.DefOpp) As String

        If DefOpp Is Nothing Then
            Return "Reported From: " & Section & " [" & Source & "]" & vbCrLf & _
                   "<record empty>"
        End If

        Return "Reported From: " & Section & " [" & Source & "]" & _
               "--- start of DefOpp record ---" & vbCrLf & _
               "  DefOpp.Dfop: '" & DefOpp.Dfop.ToString & "'" & vbCrLf & _
               "  DefOpp.Crtm: '" & DefOpp.Crtm.ToString & "'" & vbCrLf & _
               "  DefOpp.Edtm: '" & DefOpp.Edtm.ToString & "'" & vbCrLf & _
               "  DefOpp.Part: '" & DefOpp.Part.ToString & "'" & vbCrLf & _
               "  DefOpp.Test: '" & DefOpp.Test.ToString & "'" & vbCrLf & _
               "  DefOpp.Opps: '" & DefOpp.Opps.ToString & "'" & vbCrLf & _
               "  DefOpp.User: '" & DefOpp.User.ToString & "'" & vbCrLf & _
               "  DefOpp.Dsbl: '" & DefOpp.Dsbl.ToString & "'" & vbCrLf & _
               "  DefOpp.Rfc: '" & DefOpp.Rfc.ToString & "'" & vbCrLf & _
               "  DefOpp.Trtm: '" & DefOpp.Trtm.ToString & "'" & vbCrLf & _
               "--- end of DefOpp record ---" & vbCrLf
    End Function

End Class
