Imports System.Runtime.InteropServices
Imports BelviMex.IDEF
Imports BelviMex.Interop.quameTo

''' <summary>
''' Handles one CacDat record per Process call: finds it by Cac, or by its CacGrp and Name, then
''' inserts it or updates the changed fields. Results are read afterwards from Error, StatusCode,
''' ErrorMessage and RetryDocument.
''' </summary>
Friend Class UDICacDat
    ''' <summary>
    ''' Result state for the most recent Process call. Process clears all four at its start, so
    ''' nothing carries over from one record to the next. Error and RetryDocument move
    ''' independently: a find exception sets RetryDocument and StatusCode but leaves Error False,
    ''' while a missing key sets Error and asks for no retry.
    ''' </summary>
    Private mblnError As Boolean = False
    Private mstrLastMessage As String = ""
    Private mblnRetryDocument As Boolean
    ''' <summary>
    ''' Starts at scNone and stays there on a plain success. FindRecord, AddRecord and UpdateRecord
    ''' each overwrite it with the code of the failure they meet.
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
    ''' Returns whatever was last written to mstrLastMessage. On success this is a progress note
    ''' such as "Record found in CacDat table" or "Performing Update on CacDat record", not an empty
    ''' string.
    ''' </summary>
    Friend ReadOnly Property ErrorMessage() As String
        Get
            Return mstrLastMessage
        End Get
    End Property

    ''' <summary>
    ''' True when the failure may clear on a later attempt: a find exception, an Add or Edit that
    ''' failed or threw, or a reference record that is not yet in the table.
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
                            ByRef IDEFCacDat As CacDat, _
                            ByRef DBCacGrp As CacGrp, _
                            ByVal UpdateFields As Boolean, _
                            ByVal SubType As String, _
                            ByRef DBUser As EmplInf, _
                            ByVal Crtm As DateTime, _
                            ByVal Edtm As DateTime) As Boolean

        Dim DBCacDat As CacDat                  ' the database record corresponding to the one in the XML document
        Dim eFindResult As Integer              ' result of the attempt to find that database record
        Dim blnResult As Boolean

        ' Process resets the result state, may stamp times and user, then looks the record up and
        ' branches. If the record is not found, it is inserted, or reported as a retryable missing
        ' reference when it came from another sub type. If it is found, it is merged and updated,
        ' or just handed on for another sub type. The return is True on success and on deliberate
        ' skips.
        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = UDIToolkit.StatusCodes.scNone

        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Processing CacDat record!", False)

        ' A missing parsed record counts as success, so a document without this record passes
        ' straight through with the result state still cleared.
        If IDEFCacDat Is Nothing Then
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "CacDat record not available", False)
            Return True
        End If

        ' Document-level times and user apply only when SubType is "CacDat". CompareMethod.Text
        ' makes the match case-insensitive, so "cacdat" counts too. An empty SubType does not
        ' match here, although the later branches treat it like "CacDat".
        If (StrComp(SubType, "CacDat", CompareMethod.Text) = 0) Then
            ' A time that IsDefaultDate rejects (any year up to 1970) leaves the parsed Crtm or
            ' Edtm and its flag as the document set them. An accepted time is converted to UTC and
            ' flagged for writing.
            If Not IsDefaultDate(Crtm) Then
                IDEFCacDat.Crtm = Crtm.ToUniversalTime
                IDEFCacDat.CrtmFlag = SQLFlagConstants.UpdateField
            End If
            If Not IsDefaultDate(Edtm) Then
                IDEFCacDat.Edtm = Edtm.ToUniversalTime
                IDEFCacDat.EdtmFlag = SQLFlagConstants.UpdateField
            End If
            If (Not DBUser Is Nothing) Then
                ' The account's Empl is used only when the document did not already flag User. The
                ' bitwise And tests the UpdateField bit alone, so other bits in UserFlag do not
                ' affect the test.
                If (IDEFCacDat.UserFlag And SQLFlagConstants.UpdateField) <> SQLFlagConstants.UpdateField Then
                    IDEFCacDat.User = DBUser.Empl
                    IDEFCacDat.UserFlag = SQLFlagConstants.UpdateField
                End If
            End If
        End If
        ' Empty record that FindRecord fills with WhereEqual search values. After a successful
        ' Find it is the stored row that MergeRecords and UpdateRecord compare against. It is
        ' released at the end of Process on every branch.
        DBCacDat = New CacDat

        eFindResult = FindRecord(EventLogger, Database, IDEFCacDat, DBCacDat, DBCacGrp, SubType, DBUser)

        Select Case eFindResult

            ' FindRecord has already set its detailed message and StatusCode (scMissingForeignKey
            ' or scMissingUniqueKey). This replaces only the message with a generic one. No retry
            ' is requested, because the document itself lacks the key.
            Case UDIToolkit.FindResults.MissingRequiredKey
                mblnError = True
                mstrLastMessage = "Missing Required Keys for CacDat record"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
                blnResult = False

            Case UDIToolkit.FindResults.RecordNotFound
                ' A record named from another table's sub type (SubType non-empty and not
                ' "CacDat") is a reference, not something to create. Its absence is reported as
                ' scReferenceNotFound with a retry, so the document can pass once the row exists.
                ' An empty SubType falls to the insert branch.
                If SubType.Length > 0 _
                And Not (StrComp(SubType, "CacDat", CompareMethod.Text) = 0) Then
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Add Record Skipped for CacDat because it was sourced from " + SubType + " table", False)
                    meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    blnResult = False
                Else
                    mstrLastMessage = "Performing Insert of CacDat record."
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    blnResult = AddRecord(EventLogger, Database, IDEFCacDat, DBCacDat, SubType, DBCacGrp, DBUser)
                End If

            Case UDIToolkit.FindResults.Success
                ' For a reference from another sub type, the found record is passed to
                ' IDEFCacDat.AddRec and nothing is written back. This branch is also reached when
                ' FindRecord returned Success without querying because Name was empty; in that
                ' case DBCacDat holds only the search values.
                If SubType.Length > 0 _
                And Not (StrComp(SubType, "CacDat", CompareMethod.Text) = 0) Then
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Update Record Skipped for CacDat because it was sourced from " + SubType + " table", False)
                    IDEFCacDat.AddRec(DBCacDat)
                    blnResult = True
                Else
                    mstrLastMessage = "Performing Update on CacDat record"
                    ' MergeRecords must run before UpdateRecord so that the unflagged fields of
                    ' the parsed record carry the stored values.
                    MergeRecords(IDEFCacDat, DBCacDat)
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    blnResult = UpdateRecord(EventLogger, Database, IDEFCacDat, DBCacDat, DBCacGrp, UpdateFields, DBUser)
                End If

            ' FindRecord already set scFindRecordException and the exception text. Error stays
            ' False and only RetryDocument is raised.
            Case UDIToolkit.FindResults.FindException
                mblnRetryDocument = True
                blnResult = False
            ' eFindResult is an Integer, so any value outside the four cases above lands here. It
            ' is treated as a hard error with no retry.
            Case Else
                mblnError = True
                mblnRetryDocument = False
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
                meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
                blnResult = False
        End Select

        ' DBCacDat is a COM object. ReleaseComObject drops the runtime wrapper's reference now
        ' instead of at garbage collection. It sits after the Select so every branch reaches it.
        ' Only the search record is released, not IDEFCacDat, which the caller passed in.
        Marshal.ReleaseComObject(DBCacDat)
        Return blnResult

    End Function

    '************************************************************************************
    '************************************************************************************
    Private Function FindRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                                ByRef Database As Database, _
                                ByRef IDEFCacDat As CacDat, _
                                ByRef DBCacDat As CacDat, _
                                ByRef DBCacGrp As CacGrp, _
                                ByRef SubType As String, _
                                ByRef DBUser As EmplInf) As UDIToolkit.FindResults

        Try
            ' A non-zero Cac is searched on alone; in that case Cagp and Name play no part in the
            ' lookup.
            If IDEFCacDat.Cac <> 0 Then
                DBCacDat.Cac = IDEFCacDat.Cac
                DBCacDat.CacFlag = SQLFlagConstants.WhereEqual
            Else
                ' Without a Cac the lookup needs a group, so a missing group or one with Cagp 0
                ' fails with scMissingForeignKey before any query. OrElse keeps DBCacGrp.Cagp from
                ' being read when DBCacGrp is Nothing.
                If (DBCacGrp Is Nothing) OrElse (DBCacGrp.Cagp = 0) Then
                    mstrLastMessage = "Missing Required key CacDat.Cagp"
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage + vbCrLf + "Parsed " + GetRecordDetail("CacDat.FindRecord", "Parsed from XML", IDEFCacDat) + vbCrLf + "Search " + GetRecordDetail("CacDat.FindRecord", "Parsed from XML", DBCacDat), False)
                    meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
                    Return UDIToolkit.FindResults.MissingRequiredKey
                Else
                    DBCacDat.Cagp = DBCacGrp.Cagp
                    DBCacDat.CagpFlag = SQLFlagConstants.WhereEqual
                    ' A non-empty Name becomes a second equality condition beside Cagp.
                    If (IDEFCacDat.Name.Length > 0) Then
                        DBCacDat.Name = IDEFCacDat.Name
                        DBCacDat.NameFlag = SQLFlagConstants.WhereEqual
                        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Setting CacDat.Name = '" + IDEFCacDat.Name.ToString + "'", False)
                    Else
                        ' An empty Name is still set as a search value. For a record from another
                        ' sub type this returns Success without calling Find, leaving DBCacDat
                        ' unloaded. For "CacDat" or an empty SubType it is a missing unique key.
                        DBCacDat.Name = ""
                        DBCacDat.NameFlag = SQLFlagConstants.WhereEqual
                        If (SubType.Length > 0) _
                        And Not (StrComp(SubType, "CacDat", CompareMethod.Text) = 0) Then
                            Return UDIToolkit.FindResults.Success
                        End If
                        mstrLastMessage = "Missing unique key CacDat.Name"
                        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage + vbCrLf + "Parsed " + GetRecordDetail("CacDat.FindRecord", "Parsed from XML", IDEFCacDat) + vbCrLf + "Search " + GetRecordDetail("CacDat.FindRecord", "Parsed from XML", DBCacDat), False)
                        meStatusCode = UDIToolkit.StatusCodes.scMissingUniqueKey
                        Return UDIToolkit.FindResults.MissingRequiredKey
                    End If
                End If
            End If

            ' Find runs the query built from the WhereEqual fields. False means no row matched;
            ' Process turns that into an insert or a retryable reference miss.
            If Not DBCacDat.Find(Database, 0) Then
                mstrLastMessage = "Record not found in CacDat table"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage + vbCrLf + "Parsed " + GetRecordDetail("CacDat.FindRecord", "Parsed from XML", IDEFCacDat) + vbCrLf + "Search " + GetRecordDetail("CacDat.FindRecord", "Parsed from XML", DBCacDat), False)
                meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
                Return UDIToolkit.FindResults.RecordNotFound
            Else
                mstrLastMessage = "Record found in CacDat table"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
                Return UDIToolkit.FindResults.Success
            End If

        Catch exErr As Exception
            ' The new message puts both records' details and the exception text in front of the
            ' earlier message, so the log keeps the step that was running when the exception
            ' occurred.
            mblnRetryDocument = True
            mstrLastMessage = "Exception during CacDat Find" + vbCrLf + GetRecordDetail("CacDat.FindRecord", "Parsed from XML", IDEFCacDat) + vbCrLf + GetRecordDetail("CacDat.FindRecord", "Database", DBCacDat) + vbCrLf + exErr.Message + vbCrLf + mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return UDIToolkit.FindResults.FindException
        End Try

    End Function
    '************************************************************************************
    '************************************************************************************
    Private Function AddRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                               ByRef Database As Database, _
                               ByRef IDEFCacDat As CacDat, _
                               ByRef DBCacDat As CacDat, _
                               ByRef SubType As String, _
                               ByRef DBCacGrp As CacGrp, _
                               ByRef DBUser As EmplInf) As Boolean
        Try

            ' The parsed record itself is inserted, after it gets the resolved group. A Nothing
            ' group leaves whatever Cagp the document gave.
            If Not DBCacGrp Is Nothing Then
                IDEFCacDat.Cagp = DBCacGrp.Cagp
                IDEFCacDat.CagpFlag = SQLFlagConstants.UpdateField
            End If

            ' For any SubType other than "CacDat", including an empty one, both times are set to
            ' the current UTC time, replacing document values. For "CacDat" the times that Process
            ' stamped, or the document's own, are kept.
            If (StrComp(SubType, "CacDat", CompareMethod.Text) <> 0) Then
                IDEFCacDat.Crtm = Now.ToUniversalTime
                IDEFCacDat.CrtmFlag = SQLFlagConstants.UpdateField

                IDEFCacDat.Edtm = Now.ToUniversalTime
                IDEFCacDat.EdtmFlag = SQLFlagConstants.UpdateField
            End If

            ' The two Add calls differ only in their options; here the two constants are combined
            ' with Or as bit flags. A False result returns before the success logs with Error,
            ' RetryDocument and scInsertFailure set.
            If IDEFCacDat.Cac <> 0 Then     'Add and preserve primary key and timestamp values
                If Not IDEFCacDat.Add(Database, DatabaseAddConstants.NoAutomaticID Or DatabaseAddConstants.NoAutomaticDate) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding CacDat record.  Will Retry." + vbCrLf + GetRecordDetail("CacDat.AddRecord", "Parsed from XML", IDEFCacDat) + vbCrLf + mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "CacDat record successfully added to database", False)
            Else
                If Not IDEFCacDat.Add(Database, DatabaseAddConstants.NoAutomaticDate) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding CacDat record." + vbCrLf + GetRecordDetail("CacDat.AddRecord", "Parsed from XML", IDEFCacDat) + vbCrLf + mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
            End If
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Record successfully saved to CacDat table.", False)
            Return True

        Catch exErr As Exception
            ' Same outcome as a failed Add, but with scInsertRecordException, so a thrown error
            ' can be told apart from an Add that returned False.
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding CacDat record" + vbCrLf + GetRecordDetail("CacDat.AddRecord", "Parsed from XML", IDEFCacDat) + vbCrLf + exErr.Message + vbCrLf + mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return False
        End Try
    End Function
    '************************************************************************************
    '************************************************************************************
    Private Function UpdateRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                                  ByRef Database As Database, _
                                  ByRef IDEFCacDat As CacDat, _
                                  ByRef DBCacDat As CacDat, _
                                  ByRef DBCacGrp As CacGrp, _
                                  ByVal UpdateFields As Boolean, _
                                  ByRef DBUser As EmplInf) As Boolean
        ' Starts False and is set by any compared field that differs; it decides whether Edit is
        ' called at all.
        Dim blnRecordChanged As Boolean

        ' The staleness check runs first. When the document carries Edtm and it is not later than
        ' the stored one, the update is skipped and True is returned. For example, a document at
        ' 10:00 UTC against a stored 10:05, or both at 10:05, is skipped, while 10:06 goes on.
        ' Without a flagged Edtm there is no staleness check.
        If (IDEFCacDat.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
            If (IDEFCacDat.Edtm <= DBCacDat.Edtm) Then
                mstrLastMessage = "Stale CacDat data detected - Update Aborted"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage + vbCrLf + "Edit Times: IDEF[" + IDEFCacDat.Edtm.ToString + "] <= DB[" + DBCacDat.Edtm.ToString + "]", False)
                Return True
            End If
        End If

        ' With updates disabled, a found record is left as stored and the call still succeeds.
        If Not UpdateFields Then
            mstrLastMessage = "CacDat record found - Updates Disabled!"
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return True
        End If

        Try

            If Not DBCacGrp Is Nothing Then
                IDEFCacDat.Cagp = DBCacGrp.Cagp
                IDEFCacDat.CagpFlag = SQLFlagConstants.UpdateField
            End If

            ' Each field below follows one pattern. It is compared only if the document flagged
            ' it, and only a differing value is copied onto DBCacDat with UpdateField, so only
            ' changed columns are flagged for Edit. Cac, Cagp, Name and Trtm are not compared.
            If (IDEFCacDat.CrtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBCacDat.Crtm <> IDEFCacDat.Crtm Then
                    blnRecordChanged = True
                    DBCacDat.Crtm = IDEFCacDat.Crtm
                    DBCacDat.CrtmFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "CacDat.Crtm field updated!", False)
                End If
            End If

            If (IDEFCacDat.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBCacDat.Edtm <> IDEFCacDat.Edtm Then
                    blnRecordChanged = True
                    DBCacDat.Edtm = IDEFCacDat.Edtm
                    DBCacDat.EdtmFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "CacDat.Edtm field updated!", False)
                End If
            End If

            If (IDEFCacDat.TextFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBCacDat.Text <> IDEFCacDat.Text Then
                    blnRecordChanged = True
                    DBCacDat.Text = IDEFCacDat.Text
                    DBCacDat.TextFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "CacDat.Text field updated!", False)
                End If
            End If

            If (IDEFCacDat.AbbrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBCacDat.Abbr <> IDEFCacDat.Abbr Then
                    blnRecordChanged = True
                    DBCacDat.Abbr = IDEFCacDat.Abbr
                    DBCacDat.AbbrFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "CacDat.Abbr field updated!", False)
                End If
            End If

            If (IDEFCacDat.FctrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBCacDat.Fctr <> IDEFCacDat.Fctr Then
                    blnRecordChanged = True
                    DBCacDat.Fctr = IDEFCacDat.Fctr
                    DBCacDat.FctrFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "CacDat.Fctr field updated!", False)
                End If
            End If

            If (IDEFCacDat.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBCacDat.User <> IDEFCacDat.User Then
                    blnRecordChanged = True
                    DBCacDat.User = IDEFCacDat.User
                    DBCacDat.UserFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "CacDat.User field updated!", False)
                End If
            End If

            If (IDEFCacDat.DsblFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBCacDat.Dsbl <> IDEFCacDat.Dsbl Then
                    blnRecordChanged = True
                    DBCacDat.Dsbl = IDEFCacDat.Dsbl
                    DBCacDat.DsblFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "CacDat.Dsbl field updated!", False)
                End If
            End If

            If (IDEFCacDat.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBCacDat.User <> IDEFCacDat.User Then
                    blnRecordChanged = True
                    DBCacDat.User = IDEFCacDat.User
                    DBCacDat.UserFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "CacDat.User field updated!", False)
                End If
            End If

            ' If nothing differs, Edit is never called and the result is success, so resending an
            ' unchanged document causes no database write.
            If Not blnRecordChanged Then
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The CacDat record matches the record in the database - no update performed", False)
                Return True
            End If
            If Not UpdateFields Then
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The CacDat table not updated - UpdateFields Flag is False", False)
                Return True
            End If

            ' A False result from Edit sets Error, RetryDocument and scUpdateFailure and prefixes
            ' the stored record's details to the message.
            If Not DBCacDat.Edit(Database) Then
                mblnError = True
                mblnRetryDocument = True 'Database may be temporatily locked
                mstrLastMessage = "Unable to edit CacDat record.  Edit Failed!  Will Retry in 5 seconds." + vbCrLf + GetRecordDetail("CacDat.UpdateRecord", "Database", DBCacDat) + vbCrLf + mstrLastMessage
                meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
                Return False
            End If

            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "CacDat record successfully updated", False)
            Return True

        Catch exErr As Exception
            ' A thrown error is reported as scUpdateRecordException with a retry, distinct from an
            ' Edit that returned False.
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Excepion updating CacDat record" + vbCrLf + GetRecordDetail("CacDat.UpdateRecord", "Database", DBCacDat) + vbCrLf + exErr.Message + vbCrLf + mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
            Return False
        End Try
    End Function

    '************************************************************************************
    '************************************************************************************
    Private Sub MergeRecords(ByRef IDEFCacDat As CacDat, ByVal DBCacDat As CacDat)
        ' Each field the document did not flag with UpdateField gets the stored value, so the
        ' parsed record becomes the stored row overlaid with the document's flagged fields. For
        ' example, if only Text is flagged, Cac, Abbr, Fctr and the rest come from the database.
        ' Flags are left unchanged, so UpdateRecord still compares only flagged fields.
        If (IDEFCacDat.CacFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFCacDat.Cac = DBCacDat.Cac
        End If
        If (IDEFCacDat.CrtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFCacDat.Crtm = DBCacDat.Crtm
        End If
        If (IDEFCacDat.EdtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFCacDat.Edtm = DBCacDat.Edtm
        End If
        If (IDEFCacDat.TextFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFCacDat.Text = DBCacDat.Text
        End If
        If (IDEFCacDat.AbbrFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFCacDat.Abbr = DBCacDat.Abbr
        End If
        If (IDEFCacDat.FctrFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFCacDat.Fctr = DBCacDat.Fctr
        End If
        If (IDEFCacDat.UserFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFCacDat.User = DBCacDat.User
        End If
        If (IDEFCacDat.DsblFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFCacDat.Dsbl = DBCacDat.Dsbl
        End If
        ' Trtm is merged in, but UpdateRecord never compares it, so an update does not write it
        ' from the document.
        If (IDEFCacDat.TrtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFCacDat.Trtm = DBCacDat.Trtm
        End If
    End Sub
    '************************************************************************************
    '************************************************************************************
    Private Function IsDefaultDate(ByVal value As DateTime) As Boolean
        ' Any DateTime whose year is 1970 or earlier counts as unset; for example, 1965-03-01 is
        ' ignored by Process. The two exact end-of-year values are matched before the year test.
        If value = #12/31/1960 11:59:59 PM# Then Return True
        If value = #12/31/1969 11:59:59 PM# Then Return True
        If value.Year <= 1970 Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Returns 1 January 1970, which IsDefaultDate itself classifies as default because its year is
    ''' 1970.
    ''' </summary>
    Private Function DefaultDate() As DateTime
        Return DateSerial(1970, 1, 1)
    End Function

    '************************************************************************************
    '************************************************************************************
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal CacDat As CacDat) As String
        ' A Nothing record yields only the header and "<record empty>", so callers can pass a
        ' record that was never loaded.
        If CacDat Is Nothing Then Return "Reported From: " + Section + " [" + Source + "]" + vbCrLf + _
                                         "<record empty>"
        ' Multi-line dump used in log and error messages: a header naming section and source, then
        ' one quoted line per field from Cac to Trtm. The start marker follows the header on the
        ' same line.
        Return "Reported From: " + Section + " [" + Source + "]" + "--- start of CacDat record ---" + vbCrLf + _
                "  CacDat.Cac: '" + CacDat.Cac.ToString + "'" + vbCrLf + _
                "  CacDat.Crtm: '" + CacDat.Crtm.ToString + "'" + vbCrLf + _
                "  CacDat.Edtm: '" + CacDat.Edtm.ToString + "'" + vbCrLf + _
                "  CacDat.Cagp: '" + CacDat.Cagp.ToString + "'" + vbCrLf + _
                "  CacDat.Name: '" + CacDat.Name.ToString + "'" + vbCrLf + _
                "  CacDat.Text: '" + CacDat.Text.ToString + "'" + vbCrLf + _
                "  CacDat.Abbr: '" + CacDat.Abbr.ToString + "'" + vbCrLf + _
                "  CacDat.Fctr: '" + CacDat.Fctr.ToString + "'" + vbCrLf + _
                "  CacDat.User: '" + CacDat.User.ToString + "'" + vbCrLf + _
                "  CacDat.Dsbl: '" + CacDat.Dsbl.ToString + "'" + vbCrLf + _
                "  CacDat.Trtm: '" + CacDat.Trtm.ToString + "'" + vbCrLf + _
                "--- end of CacDat record ---" + vbCrLf
    End Function

End Class
