''' <summary>
''' Reconciles one CacGrp record parsed from an incoming document with the CacGrp table. Process
''' optionally stamps Crtm, Edtm and User, asks FindRecord to look the row up by Cagp or else Name,
''' and then inserts through AddRecord, updates through MergeRecords and UpdateRecord, or skips the
''' write. The four private fields hold the outcome of the latest Process call, and the caller reads
''' them through the read-only properties after Process returns. Process clears them at its start
''' and the helpers only set them. A non-empty SubType other than "CacGrp" marks the record as a
''' reference from another table, and such a record is never inserted or updated.
''' </summary>
Friend Class UDICacGrp

    'local variable(s) to hold property value(s)
    Private mblnError As Boolean = False
    ''' <summary>
    ''' On failure paths the helpers put their new text in front of the current value, so one call
    ''' can build up a chain. For example, a failed insert ends with "Performing Insert of CacGrp
    ''' record." because Process stored that text before calling AddRecord.
    ''' </summary>
    Private mstrLastMessage As String = ""
    ''' <summary>
    ''' Set True when the failure should lead to the document being tried again: find exceptions,
    ''' failed or excepted inserts and edits, and references whose row is not found yet.
    ''' </summary>
    Private mblnRetryDocument As Boolean
    ''' <summary>
    ''' Stays scNone when the record is absent, skipped, stale, unchanged or written, unless
    ''' FindRecord already set a not-found code before a skip.
    ''' </summary>
    Private meStatusCode As UDIToolkit.StatusCodes = UDIToolkit.StatusCodes.scNone
    ''' <summary>
    ''' True only for missing keys, failed or excepted inserts and edits, and an unrecognized find
    ''' result. A find exception or a missing reference leaves it False and signals through
    ''' RetryDocument instead.
    ''' </summary>
    Friend ReadOnly Property [Error]() As Boolean
        Get
            [Error] = mblnError
        End Get
    End Property

    Friend ReadOnly Property StatusCode() As UDIToolkit.StatusCodes
        Get
            StatusCode = meStatusCode
        End Get
    End Property
    Friend ReadOnly Property ErrorMessage() As String
        Get
            ErrorMessage = mstrLastMessage
        End Get
    End Property

    Friend ReadOnly Property RetryDocument() As Boolean
        Get
            RetryDocument = mblnRetryDocument
        End Get
    End Property

    ''' <summary>
    ''' Returns True when there is no record, when the write is skipped as stale, unchanged,
    ''' disabled or a found reference, and when the write succeeds. It returns False for missing
    ''' keys, a missing reference, a find exception or a failed write. Crtm and Edtm are applied
    ''' only for SubType "CacGrp", and only when they are later than 1970.
    ''' </summary>
    Friend Function Process(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
    ByRef Database As BelviMex.Interop.quameTo.Database, _
    ByRef IDEFCacGrp As BelviMex.Interop.quameTo.CacGrp, _
    ByVal UpdateFields As Boolean, ByVal SubType As String, _
    ByRef DBUser As BelviMex.Interop.quameTo.EmplInf, _
    ByVal Crtm As Date, ByVal Edtm As Date) As Boolean

        Dim DBCacGrp As BelviMex.Interop.quameTo.CacGrp
        ' Error, message, retry flag and status are cleared per call so a previous record's
        ' outcome does not leak into this one.
        mblnError = False
        mstrLastMessage = ""

        mblnRetryDocument = False
        meStatusCode = UDIToolkit.StatusCodes.scNone

        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Processing CacGrp record!", False)

        ' A Nothing record counts as success with nothing to do. Status stays scNone, and DBCacGrp
        ' is never created, so there is nothing to release.
        If IDEFCacGrp Is Nothing Then
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "CacGrp record not available", False)
            Return True
        End If

        ' The caller's dates are used only for records sourced from the CacGrp table itself. They
        ' are converted to UTC and flagged so that UpdateRecord compares them. A date in 1970 or
        ' earlier counts as not supplied; for example, Crtm = #1965-03-01# leaves the parsed Crtm
        ' and its flag as they were.
        If StrComp(SubType, "CacGrp", vbTextCompare) = 0 Then
            If Not IsDefaultDate(Crtm) Then
                IDEFCacGrp.Crtm = Crtm.ToUniversalTime
                IDEFCacGrp.CrtmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
            End If
            If Not IsDefaultDate(Edtm) Then
                IDEFCacGrp.Edtm = Edtm.ToUniversalTime
                IDEFCacGrp.EdtmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
            End If
            If DBUser IsNot Nothing Then
                ' DBUser fills User only when the document did not already flag User for update,
                ' so a value given in the document wins over the caller's user.
                If Not (IDEFCacGrp.UserFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField Then
                    IDEFCacGrp.User = DBUser.Empl
                    IDEFCacGrp.UserFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                End If
            End If
        End If
        ' This fresh object receives the search criteria in FindRecord. After a successful find,
        ' the code uses it as the stored row for merging, comparing and editing.
        DBCacGrp = New Interop.quameTo.CacGrp
        Select Case FindRecord(EventLogger, Database, IDEFCacGrp, DBCacGrp, SubType, DBUser)

            Case UDIToolkit.FindResults.MissingRequiredKey
                mblnError = True
                mstrLastMessage = "Missing Required Keys for CacGrp record"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
                Process = False
            Case UDIToolkit.FindResults.RecordNotFound
                ' A reference from another table whose CacGrp row does not exist yet is not
                ' inserted here. The scReferenceNotFound code and the retry flag hand it back to
                ' the caller. The message keeps the not-found text set by FindRecord.
                If SubType.Length > 0 And Not StrComp(SubType, "CacGrp", vbTextCompare) = 0 Then
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Add Record Skipped for CacGrp because it was sourced from " & SubType & " table", False)
                    meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    Process = False
                Else
                    ' The message is set before AddRecord so that any failure text it builds ends
                    ' with this line.
                    mstrLastMessage = "Performing Insert of CacGrp record."
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    Process = AddRecord(EventLogger, Database, IDEFCacGrp, DBCacGrp, SubType, DBUser)
                End If
            Case UDIToolkit.FindResults.Success
                ' A found reference is never edited. The row is passed to IDEFCacGrp.AddRec
                ' instead. This branch is also reached when a reference had no key at all, because
                ' FindRecord returns Success for it without querying the database.
                If SubType.Length > 0 And Not StrComp(SubType, "CacGrp", vbTextCompare) = 0 Then
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Update Record Skipped for CacGrp because it was sourced from " & SubType & " table", False)
                    IDEFCacGrp.AddRec(DBCacGrp)
                    Process = True
                Else
                    mstrLastMessage = "Performing Update on CacGrp record"
                    ' Merging first copies stored values into every field the document did not
                    ' flag. The flags themselves are unchanged, so UpdateRecord still considers
                    ' only the fields the document supplied.
                    MergeRecords(IDEFCacGrp, DBCacGrp)
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    Process = UpdateRecord(EventLogger, Database, IDEFCacGrp, DBCacGrp, UpdateFields, DBUser)
                End If
            ' The exception text is already in mstrLastMessage from FindRecord but is not logged
            ' here. Error stays False and only the retry flag is raised.
            Case UDIToolkit.FindResults.FindException
                mblnRetryDocument = True
                Process = False
            Case Else
                'Not supposed to be here
                mblnError = True
                ' An unknown find result is reported as a find exception that is not retried.
                mblnRetryDocument = False
                EventLogger.LogEvent(diagnostics.EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
                meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
                Process = False
        End Select
        ' No Select case returns early, so every case reaches this release of the search object
        ' created above.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(DBCacGrp)
    End Function

    ''' <summary>
    ''' Builds a search on exactly one key, in a fixed order: a non-zero Cagp is used alone;
    ''' otherwise a non-empty Name is used. For example, Cagp = 0 with Name = "A1" searches by Name
    ''' only. It returns a FindResults value and also sets the message and status.
    ''' </summary>
    Private Function FindRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
    ByRef Database As BelviMex.Interop.quameTo.Database, _
    ByRef IDEFCacGrp As BelviMex.Interop.quameTo.CacGrp, _
    ByRef DBCacGrp As BelviMex.Interop.quameTo.CacGrp, _
    ByRef SubType As String, _
    ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As UDIToolkit.FindResults

        Try
            If IDEFCacGrp.Cagp <> 0 Then
                DBCacGrp.Cagp = IDEFCacGrp.Cagp
                DBCacGrp.CagpFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
            ElseIf IDEFCacGrp.Name.Length > 0 Then
                DBCacGrp.Name = IDEFCacGrp.Name
                DBCacGrp.NameFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Setting CacGrp.Name = '" & IDEFCacGrp.Name.ToString & "'", False)
            Else
                ' With neither key present, DBCacGrp still gets an empty Name criterion, which
                ' then shows in the logged search detail. A reference record reports Success
                ' without a lookup. A CacGrp-sourced record stops with scMissingUniqueKey.
                DBCacGrp.Name = ""
                DBCacGrp.NameFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
                If SubType.Length > 0 And Not StrComp(SubType, "CacGrp", vbTextCompare) = 0 Then
                    Return UDIToolkit.FindResults.Success
                Else
                    mstrLastMessage = "Missing unique key CacGrp.Name"
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbNewLine & "Parsed " & Me.GetRecordDetail("CacGrp.FindRecord", "Parsed from XML", IDEFCacGrp) & vbNewLine & "Search " & Me.GetRecordDetail("CacGrp.FindRecord", "Parsed from XML", DBCacGrp), False)
                    meStatusCode = UDIToolkit.StatusCodes.scMissingUniqueKey
                    Return UDIToolkit.FindResults.MissingRequiredKey
                End If
            End If
            ' Find is reached through the _CacGrp interface. Its False result becomes
            ' RecordNotFound with scRecordNotFound, which Process turns into either an insert or a
            ' reference retry.
            If Not CType(DBCacGrp, Interop.quameTo._CacGrp).Find(Database, 0) Then
                mstrLastMessage = "Record not found in CacGrp table"
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbNewLine & "Parsed " & Me.GetRecordDetail("CacGrp.FindRecord", "Parsed from XML", IDEFCacGrp) & vbNewLine & "Search " & Me.GetRecordDetail("CacGrp.FindRecord", "Parsed from XML", DBCacGrp), False)
                meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
                Return UDIToolkit.FindResults.RecordNotFound
            Else
                mstrLastMessage = "Record found in CacGrp table"
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
                Return UDIToolkit.FindResults.Success
            End If
        Catch ex As Exception
            ' Any exception in the search becomes FindException. The message holds both objects,
            ' the exception text and the earlier message, but Error is not set.
            mblnRetryDocument = True
            mstrLastMessage = "Exception during CacGrp Find" & vbNewLine & Me.GetRecordDetail("CacGrp.FindRecord", "Parsed from XML", IDEFCacGrp) & vbNewLine & Me.GetRecordDetail("CacGrp.FindRecord", "Database", DBCacGrp) & vbNewLine & ex.Message & vbNewLine & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return UDIToolkit.FindResults.FindException
        End Try

    End Function

    ''' <summary>
    ''' Called by Process only when SubType is empty or "CacGrp". It inserts the parsed object
    ''' itself, not DBCacGrp.
    ''' </summary>
    Private Function AddRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
    ByRef Database As BelviMex.Interop.quameTo.Database, _
    ByRef IDEFCacGrp As BelviMex.Interop.quameTo.CacGrp, _
    ByRef DBCacGrp As BelviMex.Interop.quameTo.CacGrp, _
    ByRef SubType As String, _
    ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As Boolean

        Try
            ' Given the callers, this branch runs only for an empty SubType. Both Crtm and Edtm
            ' are then set to the current UTC time, replacing any parsed values. For "CacGrp", the
            ' dates stamped by Process are kept.
            If StrComp(SubType, "CacGrp", vbTextCompare) <> 0 Then
                IDEFCacGrp.Crtm = Now.ToUniversalTime
                IDEFCacGrp.CrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                IDEFCacGrp.Edtm = Now.ToUniversalTime
                IDEFCacGrp.EdtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If
            ' A record with a non-zero Cagp is added with the default Add. With Cagp = 0 the
            ' insert passes the NoAutomaticDate option. Both paths treat a False result as
            ' scInsertFailure with retry.
            If IDEFCacGrp.Cagp <> 0 Then
                If Not CType(IDEFCacGrp, Interop.quameTo._CacGrp).Add(Database) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding CacGrp record.  Will Retry." & vbNewLine & Me.GetRecordDetail("CacGrp.AddRecord", "Parsed from XML", IDEFCacGrp) & vbNewLine & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                Else
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "CacGrp record successfully added to database", False)
                End If
            Else
                If Not CType(IDEFCacGrp, Interop.quameTo._CacGrp).Add(Database, Interop.quameTo.DatabaseAddConstants.NoAutomaticDate) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding CacGrp record." & vbNewLine & Me.GetRecordDetail("CacGrp.AddRecord", "Parsed from XML", IDEFCacGrp) & vbNewLine & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
            End If
            ' Both successful Add branches reach this line, so a record with a non-zero Cagp logs
            ' two success lines.
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Record successfully saved to CacGrp table.", False)
            Return True
        Catch ex As Exception
            ' Exceptions are told apart from a False Add result by scInsertRecordException; both
            ' set Error and retry.
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding CacGrp record" & vbNewLine & Me.GetRecordDetail("CacGrp.AddRecord", "Parsed from XML", IDEFCacGrp) & vbNewLine & ex.Message & vbNewLine & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Copies changed fields from the parsed object onto DBCacGrp and writes DBCacGrp with Edit. It
    ''' compares only Crtm, Edtm, Text, Abbr, Fctr, User, Dsbl and Rfc, so Cagp, Name and Trtm are
    ''' never written here. Every skip path returns True.
    ''' </summary>
    Private Function UpdateRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
    ByRef Database As BelviMex.Interop.quameTo.Database, _
    ByRef IDEFCacGrp As BelviMex.Interop.quameTo.CacGrp, _
    ByRef DBCacGrp As BelviMex.Interop.quameTo.CacGrp, _
    ByVal UpdateFields As Boolean, ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As Boolean

        Dim blnUpdateThisTable As Boolean

        ' The stale check runs before the UpdateFields test and outside the Try. It fires only
        ' when the document flagged Edtm and that time is not later than the stored one. For
        ' example, document 10:00 UTC against stored 10:00 UTC aborts the update and returns True
        ' with status scNone.
        If (IDEFCacGrp.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField AndAlso _
            IDEFCacGrp.Edtm <= DBCacGrp.Edtm Then
            mstrLastMessage = "Stale CacGrp data detected - Update Aborted"
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbNewLine & "Edit Times: IDEF[" & IDEFCacGrp.Edtm.ToString & "] <= DB[" & DBCacGrp.Edtm.ToString & "]", False)
            Return True
        End If

        ' With updates disabled, a found record is acknowledged without any comparison or write.
        If Not UpdateFields Then
            mstrLastMessage = "CacGrp record found - Updates Disabled!"
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return True
        End If

        Try

            ' Each block follows the same rule. A field is copied only when the document flagged
            ' it and its value differs from the stored one. It is then flagged UpdateField on
            ' DBCacGrp, and blnUpdateThisTable notes that at least one field changed.
            If (IDEFCacGrp.CrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField AndAlso _
                  DBCacGrp.Crtm <> IDEFCacGrp.Crtm Then

                blnUpdateThisTable = True
                DBCacGrp.Crtm = IDEFCacGrp.Crtm
                DBCacGrp.CrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "CacGrp.Crtm field updated!", False)
            End If

            If (IDEFCacGrp.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField AndAlso _
                  DBCacGrp.Edtm <> IDEFCacGrp.Edtm Then

                blnUpdateThisTable = True
                DBCacGrp.Edtm = IDEFCacGrp.Edtm
                DBCacGrp.EdtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "CacGrp.Edtm field updated!", False)
            End If

            If (IDEFCacGrp.TextFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField AndAlso _
                  DBCacGrp.Text <> IDEFCacGrp.Text Then

                blnUpdateThisTable = True
                DBCacGrp.Text = IDEFCacGrp.Text
                DBCacGrp.TextFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "CacGrp.Text field updated!", False)
            End If

            If (IDEFCacGrp.AbbrFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField AndAlso _
                  DBCacGrp.Abbr <> IDEFCacGrp.Abbr Then

                blnUpdateThisTable = True
                DBCacGrp.Abbr = IDEFCacGrp.Abbr
                DBCacGrp.AbbrFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "CacGrp.Abbr field updated!", False)
            End If

            If (IDEFCacGrp.FctrFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField AndAlso _
                  DBCacGrp.Fctr <> IDEFCacGrp.Fctr Then

                blnUpdateThisTable = True
                DBCacGrp.Fctr = IDEFCacGrp.Fctr
                DBCacGrp.FctrFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "CacGrp.Fctr field updated!", False)
            End If

            If (IDEFCacGrp.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField AndAlso _
                  DBCacGrp.User <> IDEFCacGrp.User Then

                blnUpdateThisTable = True
                DBCacGrp.User = IDEFCacGrp.User
                DBCacGrp.UserFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "CacGrp.User field updated!", False)
            End If

            If (IDEFCacGrp.DsblFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField AndAlso _
                  DBCacGrp.Dsbl <> IDEFCacGrp.Dsbl Then

                blnUpdateThisTable = True
                DBCacGrp.Dsbl = IDEFCacGrp.Dsbl
                DBCacGrp.DsblFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "CacGrp.Dsbl field updated!", False)
            End If

            If (IDEFCacGrp.RfcFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField AndAlso _
                  DBCacGrp.Rfc <> IDEFCacGrp.Rfc Then

                blnUpdateThisTable = True
                DBCacGrp.Rfc = IDEFCacGrp.Rfc
                DBCacGrp.RfcFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "CacGrp.Rfc field updated!", False)
            End If

            ' By this point the earlier User block has already copied any differing value, so this
            ' comparison finds the two equal.
            If (IDEFCacGrp.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField AndAlso _
                DBCacGrp.User <> IDEFCacGrp.User Then

                blnUpdateThisTable = True
                DBCacGrp.User = IDEFCacGrp.User
                DBCacGrp.UserFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "CacGrp.User field updated!", False)
            End If


            ' When no flagged field differs, the row is left untouched and the call counts as
            ' success.
            If Not blnUpdateThisTable Then
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The CacGrp record matches the record in the database - no update performed", False)
                Return True
            End If
            If Not UpdateFields Then
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The CacGrp table not updated - UpdateFields Flag is False", False)
                Return True
            End If
            ' A False result from Edit sets scUpdateFailure, Error and the retry flag, with the
            ' stored-row detail placed ahead of the earlier message.
            If Not DBCacGrp.Edit(Database) Then
                mblnError = True
                mblnRetryDocument = True
                mstrLastMessage = "Unable to edit CacGrp record.  Edit Failed!  Will Retry in 5 seconds." & vbNewLine & Me.GetRecordDetail("CacGrp.UpdateRecord", "Database", DBCacGrp) & vbNewLine & mstrLastMessage
                meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
                Return False
            Else
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "CacGrp record successfully updated", False)
            End If

            Return True
        Catch ex As Exception
            ' Exceptions thrown while comparing or editing are reported as
            ' scUpdateRecordException, also with retry.
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Excepion updating CacGrp record" & vbNewLine & Me.GetRecordDetail("CacGrp.UpdateRecord", "Database", DBCacGrp) & vbNewLine & ex.Message & vbNewLine & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
            Return False
        End Try

    End Function


    ''' <summary>
    ''' A field counts as missing when its UpdateField bit is clear. Name is not merged. For
    ''' example, when only Text is flagged, every other listed field takes the stored value, so only
    ''' Text can differ in UpdateRecord. Cagp is also taken from the row, which fills it in when the
    ''' lookup used Name.
    ''' </summary>
    Private Sub MergeRecords(ByRef IDEFCacGrp As BelviMex.Interop.quameTo.CacGrp, _
    ByVal DBCacGrp As BelviMex.Interop.quameTo.CacGrp)

        'Updates the IDEF Object with whatever field values from the Database object needed
        'Before we update the database we want to make sure that the IDEF and DB objects reflect the same values.
        'So if the DB contains values for fields not in the IDEF document they will be update in IDEF object before Updating database.

        If (IDEFCacGrp.CagpFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCacGrp.Cagp = DBCacGrp.Cagp
        End If
        If (IDEFCacGrp.CrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCacGrp.Crtm = DBCacGrp.Crtm
        End If
        If (IDEFCacGrp.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCacGrp.Edtm = DBCacGrp.Edtm
        End If
        If (IDEFCacGrp.TextFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCacGrp.Text = DBCacGrp.Text
        End If
        If (IDEFCacGrp.AbbrFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCacGrp.Abbr = DBCacGrp.Abbr
        End If
        If (IDEFCacGrp.FctrFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCacGrp.Fctr = DBCacGrp.Fctr
        End If
        If (IDEFCacGrp.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCacGrp.User = DBCacGrp.User
        End If
        If (IDEFCacGrp.DsblFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCacGrp.Dsbl = DBCacGrp.Dsbl
        End If
        If (IDEFCacGrp.RfcFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCacGrp.Rfc = DBCacGrp.Rfc
        End If
        If (IDEFCacGrp.TrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCacGrp.Trtm = DBCacGrp.Trtm
        End If


    End Sub

    ''' <summary>
    ''' Returns True for every date whose year is 1970 or earlier, including the two exact constant
    ''' values. Example: #1970-06-01# and #1969-12-31 23:59:59# give True, and #1971-01-01# gives
    ''' False.
    ''' </summary>
    Private Function IsDefaultDate(ByVal value As Date) As Boolean
        Const DefaultDateLow As Date = #1969-12-31 23:59:59#
        Const DefaultDateHigh As Date = #1960-12-31 23:59:59#

        If value = DefaultDateHigh Then
            Return True
        End If
        If value = DefaultDateLow Then
            Return True
        End If
        If value.Year <= 1970 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns 1970-01-01, which IsDefaultDate classifies as a default date because its year is
    ''' 1970.
    ''' </summary>
    Private Function DefaultDate() As Date
        Return DateSerial(1970, 1, 1)
    End Function


    ''' <summary>
    ''' Builds a multi-line dump of every field for log and error messages. A Nothing record yields
    ''' only the header and an empty marker. Section and Source label the header.
    ''' </summary>
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal CacGrp As BelviMex.Interop.quameTo.CacGrp) As String


        If CacGrp Is Nothing Then
            Return "Reported From: " & Section & " [" & Source & "]" & vbNewLine & _
                        "<record empty>"
        End If

        ' The header ends in "]-" and runs straight into the start marker, giving one line such as
        ' "Reported From: CacGrp.AddRecord [Parsed from XML]--- start of CacGrp record ---",
        ' followed by one quoted line per field.
        Return "Reported From: " & Section & " [" & Source & "]-" & _
                        "-- start of CacGrp record ---" & vbNewLine & _
                            "  CacGrp.Cagp: '" & CacGrp.Cagp.ToString & "'" & vbNewLine & _
                            "  CacGrp.Crtm: '" & CacGrp.Crtm.ToString & "'" & vbNewLine & _
                            "  CacGrp.Edtm: '" & CacGrp.Edtm.ToString & "'" & vbNewLine & _
                            "  CacGrp.Name: '" & CacGrp.Name.ToString & "'" & vbNewLine & _
                            "  CacGrp.Text: '" & CacGrp.Text.ToString & "'" & vbNewLine & _
                            "  CacGrp.Abbr: '" & CacGrp.Abbr.ToString & "'" & vbNewLine & _
                            "  CacGrp.Fctr: '" & CacGrp.Fctr.ToString & "'" & vbNewLine & _
                            "  CacGrp.User: '" & CacGrp.User.ToString & "'" & vbNewLine & _
                            "  CacGrp.Dsbl: '" & CacGrp.Dsbl.ToString & "'" & vbNewLine & _
                            "  CacGrp.Rfc: '" & CacGrp.Rfc.ToString & "'" & vbNewLine & _
                            "  CacGrp.Trtm: '" & CacGrp.Trtm.ToString & "'" & vbNewLine & _
                        "--- end of CacGrp record ---" & vbNewLine

    End Function


End Class
