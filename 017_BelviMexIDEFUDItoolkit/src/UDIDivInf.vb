' Reconciles one incoming division record, parsed from an XML document, against its database
' table. Process resets the status fields and stamps create/edit times and the user, then asks
' FindRecord to locate the matching row by division number or by company plus name. Depending on
' the result and on SubType, it takes one of three paths: it inserts the record through AddRecord;
' it fills the record's gaps with MergeRecords and writes changed fields through UpdateRecord; or,
' when the record came from another table, it only links the stored row. Each step writes its
' outcome into the shared error, message, retry and status fields, which callers read through the
' read-only properties after Process returns.
Imports BelviMex.Diagnostics
Imports BelviMex.Interop.quameTo

Friend Class UDIDivInf
    ''' <summary>
    ''' Set only for outcomes the caller must treat as errors; a missing reference or a find
    ''' exception leaves it False while still requesting a retry.
    ''' </summary>
    Private mblnError As Boolean = False
    ''' <summary>
    ''' Latest status text. Failure paths append the previous value, so within one Process call it
    ''' can grow into a chain of messages.
    ''' </summary>
    Private mstrLastMessage As String = ""
    ''' <summary>
    ''' Asks the caller to reprocess the document later. It is set on find exceptions, on insert or
    ''' edit failures, and when a referenced division is not stored yet.
    ''' </summary>
    Private mblnRetryDocument As Boolean
    ''' <summary>
    ''' Detailed outcome code. It stays scNone on success and on paths that skip the write without
    ''' failing.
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
    ''' Returns True when the record was handled or needs no work, and False when the caller should
    ''' inspect Error and RetryDocument. A SubType of "DivInf" (any case) means the record came from
    ''' its own table. Any other non-empty value means it was referenced from that table and may
    ''' only be looked up. An empty SubType is treated like its own table for add and update, but it
    ''' skips the time and user stamping below.
    ''' </summary>
    Friend Function Process(ByRef EventLogger As EventLogger, ByRef Database As Database, ByRef IDEFDivInf As DivInf, ByRef DBCoInf As CoInf, ByVal UpdateFields As Boolean, ByVal SubType As String, ByRef DBUser As EmplInf, ByVal Crtm As Date, ByVal Edtm As Date) As Boolean

        ' clear status information
        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        ' All four status fields are reset on each call, so one instance can process many records
        ' in sequence without carrying over old results.
        meStatusCode = UDIToolkit.StatusCodes.scNone

        EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Processing DivInf record!", False)

        ' --- Ensure we have a record to process ---
        If IDEFDivInf Is Nothing Then
            ' A missing record is not an error; Process returns True with the status left cleared.
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DivInf record not available", False)
            Return True
        End If

        ' Caller-supplied times are stored as UTC and flagged only for the record's own table. Any
        ' time in 1970 or earlier, including an unset Date (0001-01-01), is ignored by
        ' IsDefaultDate.
        If StrComp(SubType, "DivInf", vbTextCompare) = 0 Then
            If Not IsDefaultDate(Crtm) Then
                IDEFDivInf.Crtm = Crtm.ToUniversalTime
                IDEFDivInf.CrtmFlag = SQLFlagConstants.UpdateField
            End If

            If Not IsDefaultDate(Edtm) Then
                IDEFDivInf.Edtm = Edtm.ToUniversalTime
                IDEFDivInf.EdtmFlag = SQLFlagConstants.UpdateField
            End If

            If DBUser IsNot Nothing Then
                ' UpdateField is tested as a bit, so a user already set by the document is kept
                ' and DBUser fills only an unflagged user.
                If (IDEFDivInf.UserFlag And SQLFlagConstants.UpdateField) <> SQLFlagConstants.UpdateField Then
                    IDEFDivInf.User = DBUser.Empl
                    IDEFDivInf.UserFlag = SQLFlagConstants.UpdateField
                End If
            End If
        End If

        ' --- Look for record in database ---
        Dim DBDivInf As New BelviMex.Interop.quameTo.DivInf
        ' FindRecord fills DBDivInf with search keys and, when found, the stored row. It may also
        ' set meStatusCode and mstrLastMessage, which the cases below keep or overwrite.
        Select Case FindRecord(EventLogger, Database, IDEFDivInf, DBDivInf, DBCoInf, SubType, DBUser)
            Case UDIToolkit.FindResults.MissingRequiredKey
                mblnError = True
                mstrLastMessage = "Missing Required Keys for DivInf record"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
                Process = False
            Case UDIToolkit.FindResults.RecordNotFound
                ' SubType must not be Nothing here because Length is read, and VB's And evaluates
                ' both sides. A division referenced from another table is never created; the
                ' document gets scReferenceNotFound and a retry request, while Error stays False.
                If SubType.Length > 0 And StrComp(SubType, "DivInf", vbTextCompare) <> 0 Then
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Add Record Skipped for DivInf because it was sourced from " & SubType & " table", False)
                    meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    Process = False
                Else
                    mstrLastMessage = "Performing Insert of DivInf record."
                    meStatusCode = UDIToolkit.StatusCodes.scNone

                    '   --- record not in database -- add it ---
                    Process = AddRecord(EventLogger, Database, IDEFDivInf, DBDivInf, SubType, DBCoInf, DBUser)
                End If
            Case UDIToolkit.FindResults.Success
                If SubType.Length > 0 And StrComp(SubType, "DivInf", vbTextCompare) <> 0 Then
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Update Record Skipped for DivInf because it was sourced from " & SubType & " table", False)
                    ' A referenced record only hands the stored row to IDEFDivInf.AddRec, and
                    ' nothing is written to the database. When FindRecord skipped the lookup
                    ' because Name was empty, DBDivInf here holds only its search keys.
                    IDEFDivInf.AddRec(DBDivInf)
                    Process = True
                Else

                    ' --- check to see if update required -- only update if incoming record has a newer edit time ---
                    mstrLastMessage = "Performing Update on DivInf record"
                    ' MergeRecords must run before UpdateRecord. It fills unflagged incoming
                    ' fields from the stored row without flagging them, so UpdateRecord's
                    ' comparisons still consider only fields the document set.
                    MergeRecords(IDEFDivInf, DBDivInf)
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    Process = UpdateRecord(EventLogger, Database, IDEFDivInf, DBDivInf, DBCoInf, UpdateFields, DBUser)
                End If
            ' FindRecord has already built the message and status. This case sets retry but leaves
            ' Error False and logs nothing.
            Case UDIToolkit.FindResults.FindException
                mblnRetryDocument = True
                Process = False
            Case Else
                '      --- Should not be possible ---
                mblnError = True
                mblnRetryDocument = False
                EventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
                meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
                Process = False
        End Select

        '   --- free created DBDivInf object ---
        System.Runtime.InteropServices.Marshal.ReleaseComObject(DBDivInf)

        Exit Function

    End Function

    ''' <summary>
    ''' Builds equality criteria on DBDivInf and runs Find. A nonzero incoming Div is the only key
    ''' used; otherwise company and name together form the key. For example, Div=12 searches on
    ''' Div=12 alone, while Div=0 with company 3 and Name "North" searches on Co=3 and Name="North".
    ''' Any exception becomes FindException with retry set.
    ''' </summary>
    Private Function FindRecord(ByRef EventLogger As EventLogger, ByRef Database As Database, ByRef IDEFDivInf As DivInf,
                                  ByRef DBDivInf As DivInf, ByRef DBCoInf As CoInf, ByRef SubType As String, ByRef DBUser As EmplInf) As UDIToolkit.FindResults

        ' --- Set the DIV SearchKeys ---
        Try
            If IDEFDivInf.Div <> 0 Then
                DBDivInf.Div = IDEFDivInf.Div
                DBDivInf.DivFlag = SQLFlagConstants.WhereEqual
            Else
                ' Without a division number, the parent company's number is mandatory. A missing
                ' or zero Co yields scMissingForeignKey before any query runs.
                If DBCoInf Is Nothing OrElse DBCoInf.Co = 0 Then
                    mstrLastMessage = "Missing Required key DivInf.Co"
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("DivInf.FindRecord", "Parsed from XML", IDEFDivInf) & vbCrLf & "Search " & GetRecordDetail("DivInf.FindRecord", "Parsed from XML", DBDivInf), False)
                    meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
                    FindRecord = UDIToolkit.FindResults.MissingRequiredKey
                    Exit Function
                End If
                DBDivInf.Co = DBCoInf.Co
                DBDivInf.CoFlag = SQLFlagConstants.WhereEqual

                ' --- Name is the unique key if not specified ---
                If IDEFDivInf.Name.Length > 0 Then
                    DBDivInf.Name = IDEFDivInf.Name
                    DBDivInf.NameFlag = SQLFlagConstants.WhereEqual
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Setting DivInf.Name = '" & IDEFDivInf.Name.ToString & "'", False)
                Else
                    DBDivInf.Name = ""
                    DBDivInf.NameFlag = SQLFlagConstants.WhereEqual
                    ' For a record referenced from another table, an empty name is reported as
                    ' Success without running Find, so the caller takes its link-only path with an
                    ' unloaded DBDivInf. For the record's own table, an empty name is a missing
                    ' unique key.
                    If SubType.Length > 0 And StrComp(SubType, "DivInf", vbTextCompare) <> 0 Then
                        FindRecord = UDIToolkit.FindResults.Success
                        Exit Function
                    Else
                        mstrLastMessage = "Missing unique key DivInf.Name"
                        EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("DivInf.FindRecord", "Parsed from XML", IDEFDivInf) & vbCrLf & "Search " & GetRecordDetail("DivInf.FindRecord", "Parsed from XML", DBDivInf), False)
                        meStatusCode = UDIToolkit.StatusCodes.scMissingUniqueKey
                        FindRecord = UDIToolkit.FindResults.MissingRequiredKey
                        Exit Function
                    End If
                End If
            End If

            ' --- find the record ---
            If Not DBDivInf.Find(Database, 0) Then
                mstrLastMessage = "Record not found in DivInf table"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("DivInf.FindRecord", "Parsed from XML", IDEFDivInf) & vbCrLf & "Search " & GetRecordDetail("DivInf.FindRecord", "Parsed from XML", DBDivInf), False)
                meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
                Return UDIToolkit.FindResults.RecordNotFound
            Else
                mstrLastMessage = "Record found in DivInf table"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
                Return UDIToolkit.FindResults.Success
            End If

        Catch ex As Exception
            mblnRetryDocument = True
            ' The previous message is appended last, so the log keeps the text of the last step
            ' that ran before the exception.
            mstrLastMessage = "Exception during DivInf Find" & vbCrLf & GetRecordDetail("DivInf.FindRecord", "Parsed from XML", IDEFDivInf) & vbCrLf & GetRecordDetail("DivInf.FindRecord", "Database", DBDivInf) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return UDIToolkit.FindResults.FindException
        End Try

    End Function

    ''' <summary>
    ''' Inserts the incoming object itself, not DBDivInf, after attaching the parent company's
    ''' number. Returns True only when Add succeeds. Every failure sets Error and RetryDocument with
    ''' an insert status code and appends the prior message for context.
    ''' </summary>
    Private Function AddRecord(ByRef EventLogger As EventLogger, ByRef Database As Database, ByRef IDEFDivInf As DivInf,
                                 ByRef DBDivInf As DivInf, ByRef SubType As String, ByRef DBCoInf As CoInf, ByRef DBUser As EmplInf) As Boolean

        ' --- Insert a new record into the database ---

        '   --- initialize flags ---
        Try
            If Not DBCoInf Is Nothing Then
                IDEFDivInf.Co = DBCoInf.Co
                IDEFDivInf.CoFlag = SQLFlagConstants.UpdateField
            End If

            ' Records that Process did not stamp (any SubType other than "DivInf", including
            ' empty) get the current UTC time as both create and edit time. A "DivInf" record
            ' keeps the times set earlier.
            If StrComp(SubType, "DivInf", vbTextCompare) <> 0 Then

                '  --- set modified date/time fields of record ---
                IDEFDivInf.Crtm = Now.ToUniversalTime
                IDEFDivInf.CrtmFlag = SQLFlagConstants.UpdateField

                IDEFDivInf.Edtm = Now.ToUniversalTime
                IDEFDivInf.EdtmFlag = SQLFlagConstants.UpdateField
            End If

            '   --- add the record ---
            If IDEFDivInf.Div <> 0 Then
                If Not IDEFDivInf.Add(Database, CType(&H60000000, DatabaseAddConstants)) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding DivInf record.  Will Retry." & vbCrLf & GetRecordDetail("DivInf.AddRecord", "Parsed from XML", IDEFDivInf) & vbCrLf & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                Else
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DivInf record successfully added to database", False)
                End If
            Else
                If Not IDEFDivInf.Add(Database, DatabaseAddConstants.NoAutomaticDate) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding DivInf record." & vbCrLf & GetRecordDetail("DivInf.AddRecord", "Parsed from XML", IDEFDivInf) & vbCrLf & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
            End If
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Record successfully saved to DivInf table.", False)

            Return True

        Catch ex As Exception
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding DivInf record" & vbCrLf & GetRecordDetail("DivInf.AddRecord", "Parsed from XML", IDEFDivInf) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Copies each field that the document flagged and that differs from the stored row onto
    ''' DBDivInf, flags it there, and calls Edit once if anything changed. Stale data and disabled
    ''' updates return True without writing, so they are not reported as errors.
    ''' </summary>
    Private Function UpdateRecord(ByRef EventLogger As EventLogger, ByRef Database As Database, ByRef IDEFDivInf As DivInf,
                                    ByRef DBDivInf As DivInf, ByRef DBCoInf As CoInf, ByVal UpdateFields As Boolean,
                                    ByRef DBUser As EmplInf) As Boolean

        ' --- Check for a stale record ---
        If (IDEFDivInf.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
            If IDEFDivInf.Edtm <= DBDivInf.Edtm Then
                mstrLastMessage = "Stale DivInf data detected - Update Aborted"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Edit Times: IDEF[" & IDEFDivInf.Edtm.ToString & "] <= DB[" & DBDivInf.Edtm.ToString & "]", False)
                Return True
            End If
        End If

        '  --- Check for editing disallowed ---
        If Not UpdateFields Then
            mstrLastMessage = "DivInf record found - Updates Disabled!"
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return True
        End If

        Try
            ' Co is set only on the incoming object. It is not among the compared fields, so a
            ' change of company alone does not trigger Edit.
            If Not DBCoInf Is Nothing Then
                IDEFDivInf.Co = DBCoInf.Co
                IDEFDivInf.CoFlag = SQLFlagConstants.UpdateField
            End If

            ' --- Update fields ---
            Dim fUpdated As Boolean

            ' Each block follows the same rule: skip unflagged fields, skip equal values, and
            ' otherwise copy the value and flag the field on DBDivInf so Edit treats it as
            ' changed.
            If (IDEFDivInf.CrtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBDivInf.Crtm <> IDEFDivInf.Crtm Then
                    fUpdated = True
                    DBDivInf.Crtm = IDEFDivInf.Crtm
                    DBDivInf.CrtmFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DivInf.Crtm field updated!", False)
                End If
            End If

            If (IDEFDivInf.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBDivInf.Edtm <> IDEFDivInf.Edtm Then
                    fUpdated = True
                    DBDivInf.Edtm = IDEFDivInf.Edtm
                    DBDivInf.EdtmFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DivInf.Edtm field updated!", False)
                End If
            End If

            If (IDEFDivInf.TextFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBDivInf.Text <> IDEFDivInf.Text Then
                    fUpdated = True
                    DBDivInf.Text = IDEFDivInf.Text
                    DBDivInf.TextFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DivInf.Text field updated!", False)
                End If
            End If

            If (IDEFDivInf.AbbrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBDivInf.Abbr <> IDEFDivInf.Abbr Then
                    fUpdated = True
                    DBDivInf.Abbr = IDEFDivInf.Abbr
                    DBDivInf.AbbrFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DivInf.Abbr field updated!", False)
                End If
            End If

            If (IDEFDivInf.FctrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBDivInf.Fctr <> IDEFDivInf.Fctr Then
                    fUpdated = True
                    DBDivInf.Fctr = IDEFDivInf.Fctr
                    DBDivInf.FctrFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DivInf.Fctr field updated!", False)
                End If
            End If

            If (IDEFDivInf.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBDivInf.User <> IDEFDivInf.User Then
                    fUpdated = True
                    DBDivInf.User = IDEFDivInf.User
                    DBDivInf.UserFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DivInf.User field updated!", False)
                End If
            End If

            If (IDEFDivInf.DsblFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBDivInf.Dsbl <> IDEFDivInf.Dsbl Then
                    fUpdated = True
                    DBDivInf.Dsbl = IDEFDivInf.Dsbl
                    DBDivInf.DsblFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DivInf.Dsbl field updated!", False)
                End If
            End If

            If (IDEFDivInf.RfcFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBDivInf.Rfc <> IDEFDivInf.Rfc Then
                    fUpdated = True
                    DBDivInf.Rfc = IDEFDivInf.Rfc
                    DBDivInf.RfcFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DivInf.Rfc field updated!", False)
                End If
            End If

            If (IDEFDivInf.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBDivInf.User <> IDEFDivInf.User Then
                    fUpdated = True
                    DBDivInf.User = IDEFDivInf.User
                    DBDivInf.UserFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DivInf.User field updated!", False)
                End If
            End If


            ' --- perform the database update ---
            If Not fUpdated Then
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The DivInf record matches the record in the database - no update performed", False)
                Return True
            ElseIf Not UpdateFields Then
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The DivInf table not updated - UpdateFields Flag is False", False)
                Return True
            ElseIf Not DBDivInf.Edit(Database) Then
                mblnError = True
                mblnRetryDocument = True
                mstrLastMessage = "Unable to edit DivInf record.  Edit Failed!  Will Retry in 5 seconds." & vbCrLf & GetRecordDetail("DivInf.UpdateRecord", "Database", DBDivInf) & vbCrLf & mstrLastMessage
                meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
                Return False
            Else
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DivInf record successfully updated", False)
                Return True
            End If

        Catch ex As Exception
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Excepion updating DivInf record" & vbCrLf & GetRecordDetail("DivInf.UpdateRecord", "Database", DBDivInf) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills each field the document left unflagged with the stored value and leaves the flags
    ''' untouched, so later logging and AddRec see a complete record. Name and Co are not copied.
    ''' For example, when the row was found by company and name, Div is filled from the stored row
    ''' here.
    ''' </summary>
    Private Sub MergeRecords(ByRef IDEFDivInf As DivInf, ByVal DBDivInf As DivInf)

        ' --- Updates any missing incoming IDEF data with values from the database record ---

        ' --- Keys should already be merged ---

        ' --- Update all unset fields ---

        '   --- if a required field is not set in the source data, but is in the database, load it
        If (IDEFDivInf.DivFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDivInf.Div = DBDivInf.Div
        End If

        '   --- fields that will probably never be set in an IDEF document, but may be in a DB record ---
        If (IDEFDivInf.CrtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDivInf.Crtm = DBDivInf.Crtm
        End If

        If (IDEFDivInf.EdtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDivInf.Edtm = DBDivInf.Edtm
        End If

        If (IDEFDivInf.TextFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDivInf.Text = DBDivInf.Text
        End If

        If (IDEFDivInf.AbbrFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDivInf.Abbr = DBDivInf.Abbr
        End If
        If (IDEFDivInf.FctrFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDivInf.Fctr = DBDivInf.Fctr
        End If

        If (IDEFDivInf.UserFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDivInf.User = DBDivInf.User
        End If

        If (IDEFDivInf.DsblFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDivInf.Dsbl = DBDivInf.Dsbl
        End If

        If (IDEFDivInf.RfcFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDivInf.Rfc = DBDivInf.Rfc
        End If

        If (IDEFDivInf.TrtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDivInf.Trtm = DBDivInf.Trtm
        End If

    End Sub

    ''' <summary>
    ''' Process uses this to ignore time arguments the caller left unset. An uninitialised Date
    ''' (0001-01-01) falls under the year rule.
    ''' </summary>
    Private Function IsDefaultDate(ByVal value As Date) As Boolean
        ' Any date in or before 1970 counts as unset, as do these two exact end-of-year
        ' values. For example, 1970-06-01 and 1969-12-31 23:59:59 are unset, and 1971-01-01
        ' is kept.
        If value = New DateTime(1960, 12, 31, 23, 59, 59) Then Return True
        If value = New DateTime(1969, 12, 31, 23, 59, 59) Then Return True
        If value.Year <= 1970 Then Return True

        Return False
    End Function

    ''' <summary>
    ''' Returns 1970-01-01, a value that IsDefaultDate classifies as unset.
    ''' </summary>
    Private Function DefaultDate() As DateTime
        Return DateSerial(1970, 1, 1)
    End Function


    ''' <summary>
    ''' Builds a multi-line dump of every DivInf field for log messages, labelled with the reporting
    ''' section and the data source. A Nothing record produces a short placeholder instead.
    ''' </summary>
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal DivInf As DivInf) As String
        If DivInf Is Nothing Then
            Return "Reported From: " & Section & " [" & Source & "]" & vbCrLf & "<record empty>"
        Else
            Return "Reported From: " & Section & " [" & Source & "]" &
            "--- start of DivInf record ---" & vbCrLf &
            "  DivInf.Div: '" & DivInf.Div.ToString & "'" & vbCrLf &
            "  DivInf.Crtm: '" & DivInf.Crtm.ToString & "'" & vbCrLf &
            "  DivInf.Edtm: '" & DivInf.Edtm.ToString & "'" & vbCrLf &
            "  DivInf.Co: '" & DivInf.Co.ToString & "'" & vbCrLf &
            "  DivInf.Name: '" & DivInf.Name.ToString & "'" & vbCrLf &
            "  DivInf.Text: '" & DivInf.Text.ToString & "'" & vbCrLf &
            "  DivInf.Abbr: '" & DivInf.Abbr.ToString & "'" & vbCrLf &
            "  DivInf.Fctr: '" & DivInf.Fctr.ToString & "'" & vbCrLf &
            "  DivInf.User: '" & DivInf.User.ToString & "'" & vbCrLf &
            "  DivInf.Dsbl: '" & DivInf.Dsbl.ToString & "'" & vbCrLf &
            "  DivInf.Rfc: '" & DivInf.Rfc.ToString & "'" & vbCrLf &
            "  DivInf.Trtm: '" & DivInf.Trtm.ToString & "'" & vbCrLf &
            "--- end of DivInf record ---" & vbCrLf
        End If
    End Function

End Class
