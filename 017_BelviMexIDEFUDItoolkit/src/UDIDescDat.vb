Imports System.Runtime.InteropServices
Imports BelviMex.IDEF
Imports BelviMex.Interop.quameTo

''' <summary>
''' Handles one DescDat record per Process call: finds it by Desc, or by its DescGrp and Name, then
''' inserts it or updates the changed fields. Results are read afterwards from Error, StatusCode,
''' ErrorMessage and RetryDocument.
''' </summary>
Friend Class UDIDescDat
    ''' <summary>
    ''' Result state of the latest Process call, cleared at its start. Error and RetryDocument are
    ''' set separately: a lookup exception raises only RetryDocument, while a missing key raises
    ''' only Error.
    ''' </summary>
    Private mblnError As Boolean = False
    Private mstrLastMessage As String = ""
    Private mblnRetryDocument As Boolean
    ''' <summary>
    ''' Holds scNone on success; each failing step overwrites it with its own code.
    ''' </summary>
    Private meStatusCode As UDIToolkit.StatusCodes = UDIToolkit.StatusCodes.scNone

    '************************************************************************************
    '************************************************************************************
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

    ''' <summary>
    ''' Returns the last text stored in mstrLastMessage. After a success this is a progress note
    ''' such as "Record found in DescDat table", not empty text.
    ''' </summary>
    Friend ReadOnly Property ErrorMessage() As String
        Get
            Return mstrLastMessage
        End Get
    End Property

    ''' <summary>
    ''' Set for failures that may pass on another try: lookup exceptions, failed or throwing Add and
    ''' Edit, and a referenced record not yet present.
    ''' </summary>
    Friend ReadOnly Property RetryDocument() As Boolean
        Get
            Return mblnRetryDocument
        End Get
    End Property

    '************************************************************************************
    '************************************************************************************
    Public Sub New()

    End Sub
    '************************************************************************************
    '************************************************************************************
    Friend Function Process(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                            ByRef Database As Database, _
                            ByRef IDEFDescDat As DescDat, _
                            ByRef DBDescGrp As DescGrp, _
                            ByVal UpdateFields As Boolean, _
                            ByVal SubType As String, _
                            ByRef DBUser As EmplInf, _
                            ByVal Crtm As DateTime, _
                            ByVal Edtm As DateTime) As Boolean

        Dim DBDescDat As DescDat                  ' the database record corresponding to the one in the XML document
        Dim eFindResult As Integer              ' result of the attempt to find that database record
        Dim blnResult As Boolean

        ' Process clears its state, may stamp times and user, then finds the record and picks a
        ' path. A missing record is inserted, or treated as a retryable missing reference for
        ' another sub type. A found record is merged and updated, or handed on for another sub
        ' type. It returns True on success and on intended skips.
        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = UDIToolkit.StatusCodes.scNone

        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Processing DescDat record!", False)

        ' No parsed DescDat is not an error: the call returns True with every result field still
        ' cleared.
        If IDEFDescDat Is Nothing Then
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DescDat record not available", False)
            Return True
        End If

        ' Times and user from the document level are applied only for SubType "DescDat", matched
        ' case-insensitively by CompareMethod.Text. An empty SubType is not applied here, although
        ' later branches treat it like "DescDat".
        If (StrComp(SubType, "DescDat", CompareMethod.Text) = 0) Then
            ' Times that IsDefaultDate accepts as real (year after 1970) are converted to UTC and
            ' flagged. Others leave the parsed value and its flag untouched.
            If Not IsDefaultDate(Crtm) Then
                IDEFDescDat.Crtm = Crtm.ToUniversalTime
                IDEFDescDat.CrtmFlag = SQLFlagConstants.UpdateField
            End If
            If Not IsDefaultDate(Edtm) Then
                IDEFDescDat.Edtm = Edtm.ToUniversalTime
                IDEFDescDat.EdtmFlag = SQLFlagConstants.UpdateField
            End If
            If (Not DBUser Is Nothing) Then
                ' Only a bit test on UpdateField: a User the document already flagged wins over
                ' the database account's Empl.
                If (IDEFDescDat.UserFlag And SQLFlagConstants.UpdateField) <> SQLFlagConstants.UpdateField Then
                    IDEFDescDat.User = DBUser.Empl
                    IDEFDescDat.UserFlag = SQLFlagConstants.UpdateField
                End If
            End If
        End If
        ' Search record for FindRecord. After a successful Find it serves as the stored row for
        ' MergeRecords and UpdateRecord, and it is released after the Select whatever the branch.
        DBDescDat = New DescDat

        eFindResult = FindRecord(EventLogger, Database, IDEFDescDat, DBDescDat, DBDescGrp, SubType, DBUser)

        Select Case eFindResult

            ' The StatusCode that FindRecord chose (scMissingForeignKey or scMissingUniqueKey)
            ' stays, but its detailed message is replaced by this generic one. No retry is set,
            ' since the document itself lacks the key.
            Case UDIToolkit.FindResults.MissingRequiredKey
                mblnError = True
                mstrLastMessage = "Missing Required Keys for DescDat record"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
                blnResult = False

            Case UDIToolkit.FindResults.RecordNotFound
                ' With SubType non-empty and other than "DescDat", the DescDat is only referenced
                ' from another table and is not created. Its absence becomes scReferenceNotFound
                ' with a retry, so the document can succeed after the row appears. An empty
                ' SubType inserts.
                If SubType.Length > 0 _
                And Not (StrComp(SubType, "DescDat", CompareMethod.Text) = 0) Then
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Add Record Skipped for DescDat because it was sourced from " + SubType + " table", False)
                    meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    blnResult = False
                Else
                    mstrLastMessage = "Performing Insert of DescDat record."
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    blnResult = AddRecord(EventLogger, Database, IDEFDescDat, DBDescDat, SubType, DBDescGrp, DBUser)
                End If

            Case UDIToolkit.FindResults.Success
                ' For a reference, the found record goes to IDEFDescDat.AddRec and no write
                ' follows. This branch is also taken after FindRecord returned Success without a
                ' query for an empty Name; DBDescDat then holds only search values.
                If SubType.Length > 0 _
                And Not (StrComp(SubType, "DescDat", CompareMethod.Text) = 0) Then
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Update Record Skipped for DescDat because it was sourced from " + SubType + " table", False)
                    IDEFDescDat.AddRec(DBDescDat)
                    blnResult = True
                Else
                    mstrLastMessage = "Performing Update on DescDat record"
                    ' The merge has to come first: it fills the parsed record's unflagged fields
                    ' from the stored row before the comparison.
                    MergeRecords(IDEFDescDat, DBDescDat)
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    blnResult = UpdateRecord(EventLogger, Database, IDEFDescDat, DBDescDat, DBDescGrp, UpdateFields, DBUser)
                End If

            ' Status and message were set by FindRecord. Only RetryDocument is raised here, and
            ' Error stays False.
            Case UDIToolkit.FindResults.FindException
                mblnRetryDocument = True
                blnResult = False
            ' Because eFindResult is an Integer, any value other than the four handled results
            ' ends here as an error without retry.
            Case Else
                mblnError = True
                mblnRetryDocument = False
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
                meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
                blnResult = False
        End Select

        ' Releases the COM wrapper of the search record at once rather than at garbage collection.
        ' It is reached from every branch. IDEFDescDat, supplied by the caller, is not released.
        Marshal.ReleaseComObject(DBDescDat)
        Return blnResult

    End Function

    '************************************************************************************
    '************************************************************************************
    Private Function FindRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                                ByRef Database As Database, _
                                ByRef IDEFDescDat As DescDat, _
                                ByRef DBDescDat As DescDat, _
                                ByRef DBDescGrp As DescGrp, _
                                ByRef SubType As String, _
                                ByRef DBUser As EmplInf) As UDIToolkit.FindResults

        Try
            ' A non-zero Desc alone forms the search, and Dsgp and Name are not used.
            If IDEFDescDat.Desc <> 0 Then
                DBDescDat.Desc = IDEFDescDat.Desc
                DBDescDat.DescFlag = SQLFlagConstants.WhereEqual
            Else
                ' Lacking Desc, the search needs a group with a non-zero Dsgp; otherwise
                ' scMissingForeignKey is returned with no query. OrElse avoids reading Dsgp from a
                ' Nothing group.
                If (DBDescGrp Is Nothing) OrElse (DBDescGrp.Dsgp = 0) Then
                    mstrLastMessage = "Missing Required key DescDat.Dsgp"
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage + vbCrLf + "Parsed " + GetRecordDetail("DescDat.FindRecord", "Parsed from XML", IDEFDescDat) + vbCrLf + "Search " + GetRecordDetail("DescDat.FindRecord", "Parsed from XML", DBDescDat), False)
                    meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
                    Return UDIToolkit.FindResults.MissingRequiredKey
                Else
                    DBDescDat.Dsgp = DBDescGrp.Dsgp
                    DBDescDat.DsgpFlag = SQLFlagConstants.WhereEqual
                    ' The Name joins Dsgp as a second equality condition.
                    If (IDEFDescDat.Name.Length > 0) Then
                        DBDescDat.Name = IDEFDescDat.Name
                        DBDescDat.NameFlag = SQLFlagConstants.WhereEqual
                        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Setting DescDat.Name = '" + IDEFDescDat.Name.ToString + "'", False)
                    Else
                        ' An empty Name is set as the search value anyway. For another sub type,
                        ' Success is returned at once without Find, so DBDescDat is not loaded.
                        ' For "DescDat" or an empty SubType it is scMissingUniqueKey.
                        DBDescDat.Name = ""
                        DBDescDat.NameFlag = SQLFlagConstants.WhereEqual
                        If (SubType.Length > 0) _
                        And Not (StrComp(SubType, "DescDat", CompareMethod.Text) = 0) Then
                            Return UDIToolkit.FindResults.Success
                        End If
                        mstrLastMessage = "Missing unique key DescDat.Name"
                        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage + vbCrLf + "Parsed " + GetRecordDetail("DescDat.FindRecord", "Parsed from XML", IDEFDescDat) + vbCrLf + "Search " + GetRecordDetail("DescDat.FindRecord", "Parsed from XML", DBDescDat), False)
                        meStatusCode = UDIToolkit.StatusCodes.scMissingUniqueKey
                        Return UDIToolkit.FindResults.MissingRequiredKey
                    End If
                End If
            End If

            ' Find queries with the WhereEqual fields set above. A False result is
            ' scRecordNotFound, which Process turns into an insert or a retryable reference miss.
            If Not DBDescDat.Find(Database, 0) Then
                mstrLastMessage = "Record not found in DescDat table"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage + vbCrLf + "Parsed " + GetRecordDetail("DescDat.FindRecord", "Parsed from XML", IDEFDescDat) + vbCrLf + "Search " + GetRecordDetail("DescDat.FindRecord", "Parsed from XML", DBDescDat), False)
                meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
                Return UDIToolkit.FindResults.RecordNotFound
            Else
                mstrLastMessage = "Record found in DescDat table"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
                Return UDIToolkit.FindResults.Success
            End If

        Catch exErr As Exception
            ' Both records' details and the exception text are placed before the previous message,
            ' so the log shows which step was under way.
            mblnRetryDocument = True
            mstrLastMessage = "Exception during DescDat Find" + vbCrLf + GetRecordDetail("DescDat.FindRecord", "Parsed from XML", IDEFDescDat) + vbCrLf + GetRecordDetail("DescDat.FindRecord", "Database", DBDescDat) + vbCrLf + exErr.Message + vbCrLf + mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return UDIToolkit.FindResults.FindException
        End Try

    End Function
    '************************************************************************************
    '************************************************************************************
    Private Function AddRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                               ByRef Database As Database, _
                               ByRef IDEFDescDat As DescDat, _
                               ByRef DBDescDat As DescDat, _
                               ByRef SubType As String, _
                               ByRef DBDescGrp As DescGrp, _
                               ByRef DBUser As EmplInf) As Boolean
        Try

            ' The parsed record is what gets inserted, first given the resolved group's Dsgp.
            ' Without a group, the document's Dsgp stays.
            If Not DBDescGrp Is Nothing Then
                IDEFDescDat.Dsgp = DBDescGrp.Dsgp
                IDEFDescDat.DsgpFlag = SQLFlagConstants.UpdateField
            End If

            ' Any SubType other than "DescDat", even an empty one, gets both times set to the
            ' current UTC time, overriding document values. For "DescDat" the earlier stamped or
            ' document times remain.
            If (StrComp(SubType, "DescDat", CompareMethod.Text) <> 0) Then
                IDEFDescDat.Crtm = Now.ToUniversalTime
                IDEFDescDat.CrtmFlag = SQLFlagConstants.UpdateField

                IDEFDescDat.Edtm = Now.ToUniversalTime
                IDEFDescDat.EdtmFlag = SQLFlagConstants.UpdateField
            End If

            ' The two Add calls differ only in their options, here combined with Or as bit flags.
            ' On False, Error, RetryDocument and scInsertFailure are set and the function returns
            ' before logging success.
            If IDEFDescDat.Desc <> 0 Then     'Add and preserve primary key and timestamp values
                If Not IDEFDescDat.Add(Database, DatabaseAddConstants.NoAutomaticID Or DatabaseAddConstants.NoAutomaticDate) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding DescDat record.  Will Retry." + vbCrLf + GetRecordDetail("DescDat.AddRecord", "Parsed from XML", IDEFDescDat) + vbCrLf + mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DescDat record successfully added to database", False)
            Else
                If Not IDEFDescDat.Add(Database, DatabaseAddConstants.NoAutomaticDate) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding DescDat record." + vbCrLf + GetRecordDetail("DescDat.AddRecord", "Parsed from XML", IDEFDescDat) + vbCrLf + mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
            End If
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Record successfully saved to DescDat table.", False)
            Return True

        Catch exErr As Exception
            ' A thrown error here ends like a failed Add, but with scInsertRecordException to tell
            ' the two apart.
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding DescDat record" + vbCrLf + GetRecordDetail("DescDat.AddRecord", "Parsed from XML", IDEFDescDat) + vbCrLf + exErr.Message + vbCrLf + mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return False
        End Try
    End Function
    '************************************************************************************
    '************************************************************************************
    Private Function UpdateRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                                  ByRef Database As Database, _
                                  ByRef IDEFDescDat As DescDat, _
                                  ByRef DBDescDat As DescDat, _
                                  ByRef DBDescGrp As DescGrp, _
                                  ByVal UpdateFields As Boolean, _
                                  ByRef DBUser As EmplInf) As Boolean
        ' Becomes True as soon as one compared field differs; without it, Edit is not called.
        Dim blnRecordChanged As Boolean

        ' The staleness check comes before everything else. A flagged document Edtm that is equal
        ' to or earlier than the stored Edtm skips the update and returns True. For example, 09:30
        ' against a stored 09:30 is skipped, while 09:31 proceeds. An unflagged Edtm gets no
        ' staleness check.
        If (IDEFDescDat.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
            If (IDEFDescDat.Edtm <= DBDescDat.Edtm) Then
                mstrLastMessage = "Stale DescDat data detected - Update Aborted"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage + vbCrLf + "Edit Times: IDEF[" + IDEFDescDat.Edtm.ToString + "] <= DB[" + DBDescDat.Edtm.ToString + "]", False)
                Return True
            End If
        End If

        ' When updates are disabled, the found record stays as stored and the call counts as a
        ' success.
        If Not UpdateFields Then
            mstrLastMessage = "DescDat record found - Updates Disabled!"
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return True
        End If

        Try

            If Not DBDescGrp Is Nothing Then
                IDEFDescDat.Dsgp = DBDescGrp.Dsgp
                IDEFDescDat.DsgpFlag = SQLFlagConstants.UpdateField
            End If

            ' Every block below works the same way. A field the document flagged is compared with
            ' the stored value, and only a difference is copied onto DBDescDat with UpdateField,
            ' so Edit sees just the changed columns. Desc, Dsgp, Name and Trtm are not compared.
            If (IDEFDescDat.CrtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBDescDat.Crtm <> IDEFDescDat.Crtm Then
                    blnRecordChanged = True
                    DBDescDat.Crtm = IDEFDescDat.Crtm
                    DBDescDat.CrtmFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DescDat.Crtm field updated!", False)
                End If
            End If

            If (IDEFDescDat.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBDescDat.Edtm <> IDEFDescDat.Edtm Then
                    blnRecordChanged = True
                    DBDescDat.Edtm = IDEFDescDat.Edtm
                    DBDescDat.EdtmFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DescDat.Edtm field updated!", False)
                End If
            End If

            If (IDEFDescDat.TextFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBDescDat.Text <> IDEFDescDat.Text Then
                    blnRecordChanged = True
                    DBDescDat.Text = IDEFDescDat.Text
                    DBDescDat.TextFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DescDat.Text field updated!", False)
                End If
            End If

            If (IDEFDescDat.AbbrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBDescDat.Abbr <> IDEFDescDat.Abbr Then
                    blnRecordChanged = True
                    DBDescDat.Abbr = IDEFDescDat.Abbr
                    DBDescDat.AbbrFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DescDat.Abbr field updated!", False)
                End If
            End If

            If (IDEFDescDat.FctrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBDescDat.Fctr <> IDEFDescDat.Fctr Then
                    blnRecordChanged = True
                    DBDescDat.Fctr = IDEFDescDat.Fctr
                    DBDescDat.FctrFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DescDat.Fctr field updated!", False)
                End If
            End If

            If (IDEFDescDat.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBDescDat.User <> IDEFDescDat.User Then
                    blnRecordChanged = True
                    DBDescDat.User = IDEFDescDat.User
                    DBDescDat.UserFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DescDat.User field updated!", False)
                End If
            End If

            If (IDEFDescDat.DsblFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBDescDat.Dsbl <> IDEFDescDat.Dsbl Then
                    blnRecordChanged = True
                    DBDescDat.Dsbl = IDEFDescDat.Dsbl
                    DBDescDat.DsblFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DescDat.Dsbl field updated!", False)
                End If
            End If

            ' Rfc takes the same path as the other fields: it is compared only when flagged and
            ' copied only when it differs.
            If (IDEFDescDat.RfcFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBDescDat.Rfc <> IDEFDescDat.Rfc Then
                    blnRecordChanged = True
                    DBDescDat.Rfc = IDEFDescDat.Rfc
                    DBDescDat.RfcFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DescDat.Rfc field updated!", False)
                End If
            End If

            If (IDEFDescDat.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBDescDat.User <> IDEFDescDat.User Then
                    blnRecordChanged = True
                    DBDescDat.User = IDEFDescDat.User
                    DBDescDat.UserFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DescDat.User field updated!", False)
                End If
            End If

            ' An unchanged record returns success without calling Edit, so a repeated identical
            ' document does not write.
            If Not blnRecordChanged Then
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The DescDat record matches the record in the database - no update performed", False)
                Return True
            End If
            If Not UpdateFields Then
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The DescDat table not updated - UpdateFields Flag is False", False)
                Return True
            End If

            ' If Edit returns False, Error, RetryDocument and scUpdateFailure are set and the
            ' stored record's details lead the message.
            If Not DBDescDat.Edit(Database) Then
                mblnError = True
                mblnRetryDocument = True 'Database may be temporatily locked
                mstrLastMessage = "Unable to edit DescDat record.  Edit Failed!  Will Retry in 5 seconds." + vbCrLf + GetRecordDetail("DescDat.UpdateRecord", "Database", DBDescDat) + vbCrLf + mstrLastMessage
                meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
                Return False
            End If

            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DescDat record successfully updated", False)
            Return True

        Catch exErr As Exception
            ' A thrown error becomes scUpdateRecordException with a retry, separate from an Edit
            ' that returned False.
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Excepion updating DescDat record" + vbCrLf + GetRecordDetail("DescDat.UpdateRecord", "Database", DBDescDat) + vbCrLf + exErr.Message + vbCrLf + mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
            Return False
        End Try
    End Function

    '************************************************************************************
    '************************************************************************************
    Private Sub MergeRecords(ByRef IDEFDescDat As DescDat, ByVal DBDescDat As DescDat)
        ' Each field not flagged UpdateField by the document is filled from the stored row, so the
        ' parsed record becomes the stored row with the document's flagged values on top. For
        ' example, if only Rfc is flagged, Desc, Text, Abbr and the others come from the database.
        ' Flags stay as they were, so UpdateRecord compares only what the document flagged.
        If (IDEFDescDat.DescFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDescDat.Desc = DBDescDat.Desc
        End If
        If (IDEFDescDat.CrtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDescDat.Crtm = DBDescDat.Crtm
        End If
        If (IDEFDescDat.EdtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDescDat.Edtm = DBDescDat.Edtm
        End If
        If (IDEFDescDat.TextFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDescDat.Text = DBDescDat.Text
        End If
        If (IDEFDescDat.AbbrFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDescDat.Abbr = DBDescDat.Abbr
        End If
        If (IDEFDescDat.FctrFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDescDat.Fctr = DBDescDat.Fctr
        End If
        If (IDEFDescDat.UserFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDescDat.User = DBDescDat.User
        End If
        If (IDEFDescDat.DsblFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDescDat.Dsbl = DBDescDat.Dsbl
        End If
        If (IDEFDescDat.RfcFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDescDat.Rfc = DBDescDat.Rfc
        End If
        ' Trtm is merged, but it is not among the fields UpdateRecord compares, so an update never
        ' writes it from the document.
        If (IDEFDescDat.TrtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDescDat.Trtm = DBDescDat.Trtm
        End If
    End Sub
    '************************************************************************************
    '************************************************************************************
    Private Function IsDefaultDate(ByVal value As DateTime) As Boolean
        ' A DateTime in 1970 or any earlier year counts as unset; for example, 1969-07-20 is
        ' ignored by Process. The two exact values are tested before the year rule.
        If value = #12/31/1960 11:59:59 PM# Then Return True
        If value = #12/31/1969 11:59:59 PM# Then Return True
        If value.Year <= 1970 Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Gives 1 January 1970, which IsDefaultDate treats as default since its year is 1970.
    ''' </summary>
    Private Function DefaultDate() As DateTime
        Return DateSerial(1970, 1, 1)
    End Function

    '************************************************************************************
    '************************************************************************************
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal DescDat As DescDat) As String
        ' A Nothing record gives only the header line and "<record empty>", so a never-loaded
        ' record can still be logged.
        If DescDat Is Nothing Then Return "Reported From: " + Section + " [" + Source + "]" + vbCrLf + _
                                         "<record empty>"
        ' Builds the text dump used in logs and messages: a header with section and source, then
        ' one quoted line per field from Desc to Trtm. The start marker is joined to the header
        ' without a line break.
        Return "Reported From: " + Section + " [" + Source + "]" + "--- start of DescDat record ---" + vbCrLf + _
                "  DescDat.Desc: '" + DescDat.Desc.ToString + "'" + vbCrLf + _
                "  DescDat.Crtm: '" + DescDat.Crtm.ToString + "'" + vbCrLf + _
                "  DescDat.Edtm: '" + DescDat.Edtm.ToString + "'" + vbCrLf + _
                "  DescDat.Dsgp: '" + DescDat.Dsgp.ToString + "'" + vbCrLf + _
                "  DescDat.Name: '" + DescDat.Name.ToString + "'" + vbCrLf + _
                "  DescDat.Text: '" + DescDat.Text.ToString + "'" + vbCrLf + _
                "  DescDat.Abbr: '" + DescDat.Abbr.ToString + "'" + vbCrLf + _
                "  DescDat.Fctr: '" + DescDat.Fctr.ToString + "'" + vbCrLf + _
                "  DescDat.User: '" + DescDat.User.ToString + "'" + vbCrLf + _
                "  DescDat.Dsbl: '" + DescDat.Dsbl.ToString + "'" + vbCrLf + _
                "  DescDat.Rfc: '" + DescDat.Rfc.ToString + "'" + vbCrLf + _
                "  DescDat.Trtm: '" + DescDat.Trtm.ToString + "'" + vbCrLf + _
                "--- end of DescDat record ---" + vbCrLf
    End Function

End Class
