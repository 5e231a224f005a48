' Reconciles one parsed PrcsUnt record with the PrcsUnt table, either inserting it, updating the
' matching stored row, or skipping it. Process resets the per-record state and may stamp create
' time, edit time and user onto the parsed record. It then has FindRecord build a search record
' keyed by Prut, or else by Area plus Name, and uses the find result to choose AddRecord,
' MergeRecords followed by UpdateRecord, a skip, or a retry. Field flags drive every step:
' WhereEqual marks search criteria and UpdateField marks values meant to be written. The outcome
' is left in four private fields that callers read through the read-only properties after Process
' returns.
Imports System.Runtime.InteropServices

Friend Class UDIPrcsUnt
    Private mblnError As Boolean = False
    ''' <summary>
    ''' Holds the last message for the current record. Failure paths put new text ahead of the
    ''' previous value, so after a failure it can hold a chain of messages from the same record.
    ''' </summary>
    Private mstrLastMessage As String = ""
    ''' <summary>
    ''' Asks the caller to resubmit the document. It is set on find exceptions, insert or edit
    ''' failures, and when an unmatched record came from another table. The unrecognised-result
    ''' branch clears it explicitly.
    ''' </summary>
    Private mblnRetryDocument As Boolean
    ''' <summary>
    ''' Finer-grained outcome than Error. For example, scReferenceNotFound is reported while Error
    ''' stays False.
    ''' </summary>
    Private meStatusCode As UDIToolkit.StatusCodes = UDIToolkit.StatusCodes.scNone

    ''' <summary>
    ''' True for missing keys, failed inserts or edits, insert or update exceptions and
    ''' unrecognised find results. A record skipped because it came from another table does not
    ''' set it.
    ''' </summary>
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
    ''' Returns True when the record is absent, inserted, updated, left unchanged, found stale, or
    ''' skipped as an update. It returns False on missing keys, find exceptions, insert or edit
    ''' failures, and skipped inserts. Callers must check Error, RetryDocument and StatusCode to
    ''' tell these False cases apart.
    ''' </summary>
    Friend Function Process( _
            ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
            ByRef Database As BelviMex.Interop.quameTo.Database, _
            ByRef IDEFPrcsUnt As BelviMex.Interop.quameTo.PrcsUnt, _
            ByRef DBAreaInf As BelviMex.Interop.quameTo.AreaInf, _
            ByVal UpdateFields As Boolean, _
            ByVal SubType As String, _
            ByRef DBUser As BelviMex.Interop.quameTo.EmplInf, _
            ByVal Crtm As Date, _
            ByVal Edtm As Date) As Boolean

        Dim DBPrcsUnt As BelviMex.Interop.quameTo.PrcsUnt
        ' Error, message, retry state and StatusCode are reset for each record.
        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = UDIToolkit.StatusCodes.scNone

        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Processing PrcsUnt record!", False)

        ' A missing parsed record counts as success with nothing to do. The search record is not
        ' created yet, so nothing needs releasing.
        If IDEFPrcsUnt Is Nothing Then
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsUnt record not available", False)
            Return True
        End If

        ' Supplied times and user are applied only when SubType is "PrcsUnt", compared without
        ' regard to case. Records sourced from other tables keep whatever times and user they were
        ' parsed with.
        If StrComp(SubType, "PrcsUnt", CompareMethod.Text) = 0 Then
            ' IsDefaultDate treats any date in 1970 or earlier as unset, so such a Crtm leaves the
            ' parsed value and its flag alone. Accepted dates are converted to UTC before being
            ' stored.
            If Not IsDefaultDate(Crtm) Then
                IDEFPrcsUnt.Crtm = Crtm.ToUniversalTime
                IDEFPrcsUnt.CrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If
            If Not IsDefaultDate(Edtm) Then
                IDEFPrcsUnt.Edtm = Edtm.ToUniversalTime
                IDEFPrcsUnt.EdtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If
            ' The bitwise test keeps a user already flagged for update in the parsed data. DBUser
            ' only fills the field when the parsed record did not set it.
            If Not DBUser Is Nothing AndAlso (IDEFPrcsUnt.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) <> BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                IDEFPrcsUnt.User = DBUser.Empl
                IDEFPrcsUnt.UserFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If
        End If

        ' This is a fresh record that FindRecord fills with search criteria and, on a match, with
        ' the stored values. It is released after the Select, so the caller must not keep it.
        DBPrcsUnt = New BelviMex.Interop.quameTo.PrcsUnt

        ' Example: Prut 0, Area 12, Name "Mix" and SubType "PrcsUnt" with no matching row gives
        ' RecordNotFound, which leads to an insert. The same input with SubType "Lot" leads to a
        ' skip and a retry.
        Select Case FindRecord(EventLogger, Database, IDEFPrcsUnt, DBPrcsUnt, DBAreaInf, SubType, DBUser)
            Case UDIToolkit.FindResults.MissingRequiredKey
                mblnError = True
                mstrLastMessage = "Missing Required Keys for PrcsUnt record"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
                Process = False

            Case UDIToolkit.FindResults.RecordNotFound
                ' An empty SubType is handled like "PrcsUnt", so it reaches the insert. Any other
                ' non-empty SubType only marks the document for retry and leaves Error False.
                If SubType.Length > 0 And StrComp(SubType, "PrcsUnt", CompareMethod.Text) <> 0 Then
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Add Record Skipped for PrcsUnt because it was sourced from " & SubType & " table", False)
                    meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    Process = False
                Else
                    mstrLastMessage = "Performing Insert of PrcsUnt record."
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    Process = AddRecord(EventLogger, Database, IDEFPrcsUnt, DBPrcsUnt, SubType, DBAreaInf, DBUser)
                End If

            Case UDIToolkit.FindResults.Success
                ' When FindRecord returned Success without running a search, this branch is also
                ' reached. That happens when Name is empty and SubType names another table.
                If SubType.Length > 0 And StrComp(SubType, "PrcsUnt", CompareMethod.Text) <> 0 Then
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Update Record Skipped for PrcsUnt because it was sourced from " & SubType & " table", False)
                    ' Instead of updating, the found record is handed to the parsed record through
                    ' AddRec, and the result counts as success.
                    IDEFPrcsUnt.AddRec(DBPrcsUnt)
                    Process = True
                Else
                    mstrLastMessage = "Performing Update on PrcsUnt record"
                    ' Merge must run before UpdateRecord, so that fields absent from the parsed
                    ' data carry stored values rather than defaults into the comparison.
                    MergeRecords(IDEFPrcsUnt, DBPrcsUnt)
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    Process = UpdateRecord(EventLogger, Database, IDEFPrcsUnt, DBPrcsUnt, DBAreaInf, UpdateFields, DBUser)
                End If

            ' FindRecord has already set the message and status code. Here only the retry request
            ' is added, and Error stays False.
            Case UDIToolkit.FindResults.FindException
                mblnRetryDocument = True
                Process = False

            Case Else
                mblnError = True
                mblnRetryDocument = False
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
                meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
                Process = False

        End Select

        ' No branch of the Select returns early, so the search record is released on every path
        ' that created it.
        Marshal.ReleaseComObject(DBPrcsUnt)

    End Function

    ''' <summary>
    ''' Chooses the search key and runs the lookup. The status code and message are set on every
    ''' outcome except a successful early return for another table's record.
    ''' </summary>
    Private Function FindRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
            ByRef Database As BelviMex.Interop.quameTo.Database, _
            ByRef IDEFPrcsUnt As BelviMex.Interop.quameTo.PrcsUnt, _
            ByRef DBPrcsUnt As BelviMex.Interop.quameTo.PrcsUnt, _
            ByRef DBAreaInf As BelviMex.Interop.quameTo.AreaInf, _
                            ByRef SubType As String, _
                ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As UDIToolkit.FindResults

        Try

            ' A non-zero Prut is the only criterion used. Area and Name are consulted only when
            ' Prut is 0.
            If IDEFPrcsUnt.Prut <> 0 Then
                DBPrcsUnt.Prut = IDEFPrcsUnt.Prut
                DBPrcsUnt.PrutFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual

            Else

                'search by key/non-unique fields
                If DBAreaInf Is Nothing OrElse DBAreaInf.Area = 0 Then
                    ' The OrElse check avoids reading Area from a missing area record. An Area of
                    ' 0 counts as missing.
                    mstrLastMessage = "Missing Required key PrcsUnt.Area"
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("PrcsUnt.FindRecord", "Parsed from XML", IDEFPrcsUnt) & vbCrLf & "Search " & GetRecordDetail("PrcsUnt.FindRecord", "Parsed from XML", DBPrcsUnt), False)
                    meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
                    Return UDIToolkit.FindResults.MissingRequiredKey
                End If

                DBPrcsUnt.Area = DBAreaInf.Area
                DBPrcsUnt.AreaFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual

                ' Name must be non-empty for a lookup. An empty Name is still set as an equality
                ' criterion on the search record before the checks below.
                If IDEFPrcsUnt.Name.Length > 0 Then
                    DBPrcsUnt.Name = IDEFPrcsUnt.Name
                    DBPrcsUnt.NameFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Setting PrcsUnt.Name = '" & IDEFPrcsUnt.Name.ToString & "'", False)
                Else
                    DBPrcsUnt.Name = ""
                    DBPrcsUnt.NameFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
                    ' For a record sourced from another table, an empty Name is not an error.
                    ' Success is returned without calling Find, so Process takes its
                    ' update-skipped branch.
                    If SubType.Length > 0 And StrComp(SubType, "PrcsUnt", CompareMethod.Text) <> 0 Then
                        Return UDIToolkit.FindResults.Success
                    End If
                    mstrLastMessage = "Missing unique key PrcsUnt.Name"
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("PrcsUnt.FindRecord", "Parsed from XML", IDEFPrcsUnt) & vbCrLf & "Search " & GetRecordDetail("PrcsUnt.FindRecord", "Parsed from XML", DBPrcsUnt), False)
                    meStatusCode = UDIToolkit.StatusCodes.scMissingUniqueKey
                    Return UDIToolkit.FindResults.MissingRequiredKey
                End If

            End If

            ' Find uses the WhereEqual-flagged fields as criteria. On a match, MergeRecords and
            ' UpdateRecord read this record's fields as the stored row.
            If Not DBPrcsUnt.Find(Database, 0) Then
                mstrLastMessage = "Record not found in PrcsUnt table"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("PrcsUnt.FindRecord", "Parsed from XML", IDEFPrcsUnt) & vbCrLf & "Search " & GetRecordDetail("PrcsUnt.FindRecord", "Parsed from XML", DBPrcsUnt), False)
                meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
                Return UDIToolkit.FindResults.RecordNotFound
            End If

            mstrLastMessage = "Record found in PrcsUnt table"
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)

            Return UDIToolkit.FindResults.Success

        Catch ex As Exception
            ' On an exception the document is retried, but Error is left False. The earlier
            ' message is appended after the record details and the exception text.
            mblnRetryDocument = True
            mstrLastMessage = "Exception during PrcsUnt Find" & vbCrLf & _
                GetRecordDetail("PrcsUnt.FindRecord", "Parsed from XML", IDEFPrcsUnt) & vbCrLf & _
                GetRecordDetail("PrcsUnt.FindRecord", "Database", DBPrcsUnt) & vbCrLf & _
                ex.Message & vbCrLf & _
                mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return UDIToolkit.FindResults.FindException
        End Try

    End Function

    ''' <summary>
    ''' Copies the area onto the parsed record and inserts it. On failure it returns False with
    ''' Error, RetryDocument and the insert status set.
    ''' </summary>
    Private Function AddRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As BelviMex.Interop.quameTo.Database, ByRef IDEFPrcsUnt As BelviMex.Interop.quameTo.PrcsUnt, ByRef DBPrcsUnt As BelviMex.Interop.quameTo.PrcsUnt, ByRef SubType As String, ByRef DBAreaInf As BelviMex.Interop.quameTo.AreaInf, ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As Boolean
        Try
            If Not DBAreaInf Is Nothing Then
                IDEFPrcsUnt.Area = DBAreaInf.Area
                IDEFPrcsUnt.AreaFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If

            ' Here an empty SubType differs from "PrcsUnt" and gets current UTC create and edit
            ' times. Only an explicit "PrcsUnt" keeps the times applied in Process.
            If StrComp(SubType, "PrcsUnt", CompareMethod.Text) <> 0 Then
                IDEFPrcsUnt.Crtm = Now.ToUniversalTime
                IDEFPrcsUnt.CrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                IDEFPrcsUnt.Edtm = Now.ToUniversalTime
                IDEFPrcsUnt.EdtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If

            ' The two Add calls differ only by NoAutomaticID. That flag is passed only when the
            ' parsed record already carries a non-zero Prut.
            If IDEFPrcsUnt.Prut <> 0 Then
                If Not IDEFPrcsUnt.Add(Database, (BelviMex.Interop.quameTo.DatabaseAddConstants.NoAutomaticID Or BelviMex.Interop.quameTo.DatabaseAddConstants.NoAutomaticDate)) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding PrcsUnt record.  Will Retry." & vbCrLf & GetRecordDetail("PrcsUnt.AddRecord", "Parsed from XML", IDEFPrcsUnt) & vbCrLf & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                Else
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsUnt record successfully added to database", False)
                End If
            Else
                'add release situations
                If Not IDEFPrcsUnt.Add(Database, (BelviMex.Interop.quameTo.DatabaseAddConstants.NoAutomaticDate)) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding PrcsUnt record." & vbCrLf & GetRecordDetail("PrcsUnt.AddRecord", "Parsed from XML", IDEFPrcsUnt) & vbCrLf & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
            End If

            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Record successfully saved to PrcsUnt table.", False)
            Return True

        Catch ex As Exception
            ' Any exception from Add or from reading the area becomes an insert exception. The
            ' earlier message is kept at the end of the new one.
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding PrcsUnt record" & vbCrLf & GetRecordDetail("PrcsUnt.AddRecord", "Parsed from XML", IDEFPrcsUnt) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies each flagged, differing field from the merged parsed record onto the found record and
    ''' calls Edit only when at least one changed. Stale data and disabled updates both return True
    ''' without an Edit.
    ''' </summary>
    Private Function UpdateRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As BelviMex.Interop.quameTo.Database, ByRef IDEFPrcsUnt As BelviMex.Interop.quameTo.PrcsUnt, ByRef DBPrcsUnt As BelviMex.Interop.quameTo.PrcsUnt, ByRef DBAreaInf As BelviMex.Interop.quameTo.AreaInf, ByVal UpdateFields As Boolean, ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As Boolean
        Dim blnIsUpdated As Boolean

        ' The staleness check applies only when the edit time is flagged. Example: an incoming
        ' Edtm of 10:00 against a stored 10:00 aborts, while 10:01 proceeds. A flagged Edtm of
        ' 1970 or earlier was never stamped by Process, so it keeps its parsed value.
        If (IDEFPrcsUnt.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
            If IDEFPrcsUnt.Edtm <= DBPrcsUnt.Edtm Then
                mstrLastMessage = "Stale PrcsUnt data detected - Update Aborted"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Edit Times: IDEF[" & IDEFPrcsUnt.Edtm.ToString & "] <= DB[" & DBPrcsUnt.Edtm.ToString & "]", False)
                Return True
            End If
        End If

        ' With updates disabled, a found record is reported as success and left untouched.
        If Not UpdateFields Then
            mstrLastMessage = "PrcsUnt record found - Updates Disabled!"
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return True
        End If

        Try
            If Not DBAreaInf Is Nothing Then
                IDEFPrcsUnt.Area = DBAreaInf.Area
                IDEFPrcsUnt.AreaFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If

            'Compare field values
            If (IDEFPrcsUnt.CrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBPrcsUnt.Crtm <> IDEFPrcsUnt.Crtm Then
                    blnIsUpdated = True
                    DBPrcsUnt.Crtm = IDEFPrcsUnt.Crtm
                    DBPrcsUnt.CrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsUnt.Crtm field updated!", False)
                End If
            End If
            If (IDEFPrcsUnt.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBPrcsUnt.Edtm <> IDEFPrcsUnt.Edtm Then
                    blnIsUpdated = True
                    DBPrcsUnt.Edtm = IDEFPrcsUnt.Edtm
                    DBPrcsUnt.EdtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsUnt.Edtm field updated!", False)
                End If
            End If
            If (IDEFPrcsUnt.TextFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBPrcsUnt.Text <> IDEFPrcsUnt.Text Then
                    blnIsUpdated = True
                    DBPrcsUnt.Text = IDEFPrcsUnt.Text
                    DBPrcsUnt.TextFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsUnt.Text field updated!", False)
                End If
            End If
            If (IDEFPrcsUnt.AbbrFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBPrcsUnt.Abbr <> IDEFPrcsUnt.Abbr Then
                    blnIsUpdated = True
                    DBPrcsUnt.Abbr = IDEFPrcsUnt.Abbr
                    DBPrcsUnt.AbbrFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsUnt.Abbr field updated!", False)
                End If
            End If
            If (IDEFPrcsUnt.FctrFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBPrcsUnt.Fctr <> IDEFPrcsUnt.Fctr Then
                    blnIsUpdated = True
                    DBPrcsUnt.Fctr = IDEFPrcsUnt.Fctr
                    DBPrcsUnt.FctrFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsUnt.Fctr field updated!", False)
                End If
            End If
            If (IDEFPrcsUnt.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBPrcsUnt.User <> IDEFPrcsUnt.User Then
                    blnIsUpdated = True
                    DBPrcsUnt.User = IDEFPrcsUnt.User
                    DBPrcsUnt.UserFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsUnt.User field updated!", False)
                End If
            End If
            If (IDEFPrcsUnt.DsblFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBPrcsUnt.Dsbl <> IDEFPrcsUnt.Dsbl Then
                    blnIsUpdated = True
                    DBPrcsUnt.Dsbl = IDEFPrcsUnt.Dsbl
                    DBPrcsUnt.DsblFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsUnt.Dsbl field updated!", False)
                End If
            End If
            If (IDEFPrcsUnt.RfcFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBPrcsUnt.Rfc <> IDEFPrcsUnt.Rfc Then
                    blnIsUpdated = True
                    DBPrcsUnt.Rfc = IDEFPrcsUnt.Rfc
                    DBPrcsUnt.RfcFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsUnt.Rfc field updated!", False)
                End If
            End If
            If (IDEFPrcsUnt.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBPrcsUnt.User <> IDEFPrcsUnt.User Then
                    blnIsUpdated = True
                    DBPrcsUnt.User = IDEFPrcsUnt.User
                    DBPrcsUnt.UserFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsUnt.User field updated!", False)
                End If
            End If

            ' blnIsUpdated starts False and becomes True only in the blocks above. A record with
            ' no differences returns True without touching the database.
            If Not blnIsUpdated Then
                'Nothing needs updating
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The PrcsUnt record matches the record in the database - no update performed", False)
                Return True
            ElseIf Not UpdateFields Then
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The PrcsUnt table not updated - UpdateFields Flag is False", False)
                Return True

            ElseIf Not DBPrcsUnt.Edit(Database) Then
                ' A failed Edit sets Error and RetryDocument. The found record's contents are
                ' placed ahead of the earlier message.
                mblnError = True
                mblnRetryDocument = True
                mstrLastMessage = "Unable to edit PrcsUnt record.  Edit Failed!  Will Retry in 5 seconds." & vbCrLf & GetRecordDetail("PrcsUnt.UpdateRecord", "Database", DBPrcsUnt) & vbCrLf & mstrLastMessage
                meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
                Return False
            End If

            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsUnt record successfully updated", False)
            Return True

        Catch ex As Exception
            ' Exceptions from the comparisons or from Edit report scUpdateRecordException and
            ' request a retry.
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Excepion updating PrcsUnt record" & vbCrLf & _
                GetRecordDetail("PrcsUnt.UpdateRecord", "Database", DBPrcsUnt) & vbCrLf & _
                ex.Message & vbCrLf & _
                mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
            Return False
        End Try

    End Function

    ''' <summary>
    ''' A field counts as absent from the parsed data when its flag lacks the UpdateField bit. Area
    ''' and Name are not touched here.
    ''' </summary>
    Private Sub MergeRecords( _
            ByRef IDEFPrcsUnt As BelviMex.Interop.quameTo.PrcsUnt, _
            ByVal DBPrcsUnt As BelviMex.Interop.quameTo.PrcsUnt)

        ' Purpose of this function is to take values from the database for fields not in IDEF
        ' Idea being that only field in IDEF and DB will be altered.

        If (IDEFPrcsUnt.PrutFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            ' Example: a record found by Area and Name with Prut 0 and an unflagged Prut picks up
            ' the stored Prut here.
            IDEFPrcsUnt.Prut = DBPrcsUnt.Prut
        End If
        If (IDEFPrcsUnt.CrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFPrcsUnt.Crtm = DBPrcsUnt.Crtm
        End If
        If (IDEFPrcsUnt.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFPrcsUnt.Edtm = DBPrcsUnt.Edtm
        End If

        If (IDEFPrcsUnt.TextFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFPrcsUnt.Text = DBPrcsUnt.Text
        End If
        If (IDEFPrcsUnt.AbbrFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFPrcsUnt.Abbr = DBPrcsUnt.Abbr
        End If
        If (IDEFPrcsUnt.FctrFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFPrcsUnt.Fctr = DBPrcsUnt.Fctr
        End If
        If (IDEFPrcsUnt.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFPrcsUnt.User = DBPrcsUnt.User
        End If
        If (IDEFPrcsUnt.DsblFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFPrcsUnt.Dsbl = DBPrcsUnt.Dsbl
        End If
        If (IDEFPrcsUnt.RfcFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFPrcsUnt.Rfc = DBPrcsUnt.Rfc
        End If
        ' Trtm is filled from the stored row here, but UpdateRecord has no comparison for it.
        If (IDEFPrcsUnt.TrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFPrcsUnt.Trtm = DBPrcsUnt.Trtm
        End If

    End Sub

    ''' <summary>
    ''' Any date whose year is 1970 or earlier counts as default. For example, 1 January 1970
    ''' returns True and 1 January 1971 returns False. The two exact dates above fall in that range
    ''' too.
    ''' </summary>
    Private Function IsDefaultDate(ByVal value As Date) As Boolean
        Dim DefaultValue As Date = #12/31/1960 11:59:59 PM#
        Dim AlternateValue As Date = #12/31/1969 11:59:59 PM#

        If DateTime.Compare(value, DefaultValue) = 0 Then Return True
        If DateTime.Compare(value, AlternateValue) = 0 Then Return True
        Return (value.Year <= 1970)

    End Function

    Private Function DefaultDate() As Date
        Return DateSerial(1970, 1, 1)
    End Function

    ''' <summary>
    ''' Builds a multi-line log block with one line per field, or an "&lt;record empty&gt;" marker
    ''' for Nothing. The Section and Source labels show which step and which copy of the record
    ''' produced it.
    ''' </summary>
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal PrcsUnt As BelviMex.Interop.quameTo.PrcsUnt) As String
        If PrcsUnt Is Nothing Then
            Return "Reported From: " & Section & " [" & Source & "]" & vbCrLf & _
                "<record empty>"
        Else
            ' The start marker follows the source label on the same line. Each field value is
            ' quoted so that empty strings stay visible in the log.
            Return "Reported From: " & Section & " [" & Source & "]--- start of PrcsUnt record ---" & vbCrLf & _
                "  PrcsUnt.Prut: '" & PrcsUnt.Prut.ToString & "'" & vbCrLf & _
                "  PrcsUnt.Crtm: '" & PrcsUnt.Crtm.ToString & "'" & vbCrLf & _
                "  PrcsUnt.Edtm: '" & PrcsUnt.Edtm.ToString & "'" & vbCrLf & _
                "  PrcsUnt.Area: '" & PrcsUnt.Area.ToString & "'" & vbCrLf & _
                "  PrcsUnt.Name: '" & PrcsUnt.Name.ToString & "'" & vbCrLf & _
                "  PrcsUnt.Text: '" & PrcsUnt.Text.ToString & "'" & vbCrLf & _
                "  PrcsUnt.Abbr: '" & PrcsUnt.Abbr.ToString & "'" & vbCrLf & _
                "  PrcsUnt.Fctr: '" & PrcsUnt.Fctr.ToString & "'" & vbCrLf & _
                "  PrcsUnt.User: '" & PrcsUnt.User.ToString & "'" & vbCrLf & _
                "  PrcsUnt.Dsbl: '" & PrcsUnt.Dsbl.ToString & "'" & vbCrLf & _
                "  PrcsUnt.Rfc: '" & PrcsUnt.Rfc.ToString & "'" & vbCrLf & _
                "  PrcsUnt.Trtm: '" & PrcsUnt.Trtm.ToString & "'" & vbCrLf & _
                "--- end of PrcsUnt record ---" & vbCrLf
        End If
    End Function

End Class
