' Reconciles one TestGrp record parsed from an incoming document with the TestGrp table. Process
' clears the result state, can stamp supplied times and a user onto the parsed record, then asks
' FindRecord to look it up by Tsgp or Name; the find result chooses between AddRecord,
' MergeRecords followed by UpdateRecord, or skipping the write. A record whose SubType names
' another table is never inserted or updated by this class, only attached or flagged for retry.
' All four private fields are reset at the start of each Process call, so callers must read Error,
' StatusCode, ErrorMessage and RetryDocument before calling Process again.
Option Strict On
Imports BelviMex.Diagnostics.EventLogger

Friend Class UDITestGrp
    ''' <summary>
    ''' Set to True when the record could not be handled (missing key, insert or edit failure, an
    ''' exception, an unknown find result); a skipped update or a stale record leaves it False.
    ''' </summary>
    Private mblnError As Boolean = False
    ''' <summary>
    ''' Messages are built newest first: a failure message puts the new text in front and appends
    ''' the previous value, so "Performing Insert of TestGrp record." ends up as the tail of an
    ''' insert failure message.
    ''' </summary>
    Private mstrLastMessage As String = ""
    ''' <summary>
    ''' True when the caller should resubmit the document later, for example when a record from
    ''' another table's section refers to a TestGrp row that does not exist yet.
    ''' </summary>
    Private mblnRetryDocument As Boolean
    Private meStatusCode As UDIToolkit.StatusCodes = UDIToolkit.StatusCodes.scNone

    Friend ReadOnly Property [Error]() As Boolean
        Get
            Return mblnError
        End Get
    End Property

    ''' <summary>
    ''' This is reset at the start of Process, so a path that never assigns it reports scNone.
    ''' </summary>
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
    ''' Returns True when the record was added, updated, found unchanged, skipped as stale or
    ''' disabled, attached from another section, or absent (Nothing); returns False for a missing
    ''' key, a reference that is not yet in the table, a find exception or a failed write. The ByRef
    ''' IDEFTestGrp is changed in place by timestamp stamping and MergeRecords, so the caller sees
    ''' the merged values.
    ''' </summary>
    Friend Function Process(ByRef EventLogger As Diagnostics.EventLogger, ByRef Database As Interop.quameTo.Database, ByRef IDEFTestGrp As Interop.quameTo.TestGrp, ByVal UpdateFields As Boolean, ByVal SubType As String, ByRef DBUser As Interop.quameTo.EmplInf, ByVal Crtm As Date, ByVal Edtm As Date) As Boolean

        Dim DBTestGrp As Interop.quameTo.TestGrp

        ' Reset before anything else so nothing from the previous record leaks into this one,
        ' including when the method returns early for a Nothing record.
        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = UDIToolkit.StatusCodes.scNone

        EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Processing TestGrp record!", False)

        'Get Out if there is nothing to do
        If IDEFTestGrp Is Nothing Then
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "TestGrp record not available", False)
            Return True
        End If

        'If the record came from the TestGrp node, apply the supplied timestamps and user
        If StrComp(SubType, "TestGrp", CompareMethod.Text) = 0 Then

            ' Dates in or before 1970 are treated as unset and not applied. For example, a Crtm of
            ' 1970-01-01 leaves the parsed Crtm and its flag untouched, while 2015-03-02 10:00
            ' local is stored converted to UTC and flagged UpdateField.
            If Not Me.IsDefaultDate(Crtm) Then
                IDEFTestGrp.Crtm = Crtm.ToUniversalTime()
                IDEFTestGrp.CrtmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
            End If

            If Not Me.IsDefaultDate(Edtm) Then
                IDEFTestGrp.Edtm = Edtm.ToUniversalTime()
                IDEFTestGrp.EdtmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
            End If

            If Not DBUser Is Nothing Then
                ' The flags are bit masks, so the UpdateField bit is tested alone; a User already
                ' flagged from the document wins over DBUser and is not overwritten.
                If (IDEFTestGrp.UserFlag And Interop.quameTo.SQLFlagConstants.UpdateField) <> Interop.quameTo.SQLFlagConstants.UpdateField Then
                    IDEFTestGrp.User = DBUser.Empl
                    IDEFTestGrp.UserFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                End If
            End If
        End If

        Dim success As Boolean
        ' A fresh object serves as the search criteria for FindRecord and, on a match, holds the
        ' database row used by MergeRecords and UpdateRecord; it is released at the end of
        ' Process.
        DBTestGrp = New Interop.quameTo.TestGrp

        Dim result As UDIToolkit.FindResults = Me.FindRecord(EventLogger, Database, IDEFTestGrp, DBTestGrp, SubType, DBUser)
        Select Case result
            ' No retry is flagged: resubmitting the same document would still lack the key.
            Case UDIToolkit.FindResults.MissingRequiredKey
                mblnError = True
                mstrLastMessage = "Missing Required Keys for TestGrp record"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
                success = False

            Case UDIToolkit.FindResults.RecordNotFound
                ' An empty SubType is treated like "TestGrp" here, so only a record named by
                ' another table's section is kept from being inserted. It is marked for retry so
                ' the document can be reprocessed once the referenced TestGrp row exists.
                If SubType.Length > 0 And Not (StrComp(SubType, "TestGrp", CompareMethod.Text) = 0) Then
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Add Record Skipped for TestGrp because it was sourced from " & SubType & " table", False)
                    meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    success = False
                Else

                    mstrLastMessage = "Performing Insert of TestGrp record."

                    ' Cleared again because FindRecord set scRecordNotFound on this path; a
                    ' successful insert should report scNone, and AddRecord sets its own code on
                    ' failure.
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    success = Me.AddRecord(EventLogger, Database, IDEFTestGrp, DBTestGrp, SubType, DBUser)
                End If
            Case UDIToolkit.FindResults.Success
                ' A record sourced from another table's section is only attached to the database
                ' row through AddRec rather than written. This branch is also reached when
                ' FindRecord returned Success without searching because such a record had neither
                ' Tsgp nor Name.
                If SubType.Length > 0 And Not (StrComp(SubType, "TestGrp", CompareMethod.Text) = 0) Then
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Update Record Skipped for TestGrp because it was sourced from " & SubType & " table", False)
                    IDEFTestGrp.AddRec(DBTestGrp)
                    success = True
                Else

                    'Since we did a match lets see the data we might compare
                    mstrLastMessage = "Performing Update on TestGrp record"

                    ' Merge must come before UpdateRecord so that fields the document did not
                    ' supply are filled from the database row before any comparison.
                    Me.MergeRecords(IDEFTestGrp, DBTestGrp)

                    ' Cleared because FindRecord left no code on a match, but the reset keeps this
                    ' branch independent of it; UpdateRecord sets its own code on failure.
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    success = Me.UpdateRecord(EventLogger, Database, IDEFTestGrp, DBTestGrp, UpdateFields, DBUser)
                End If

            Case UDIToolkit.FindResults.FindException
                ' FindRecord has already set the message and status code, so only the retry
                ' flag and the result are set here.
                mblnRetryDocument = True
                success = False

            ' Any FindResults value not handled above is treated as an error without retry.
            Case Else
                mblnError = True
                mblnRetryDocument = False
                EventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
                meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
                success = False

        End Select

        ' Released after whichever branch ran, because DBTestGrp was created in this method;
        ' FindRecord, AddRecord and UpdateRecord catch their own exceptions so these paths reach
        ' this line.
        Runtime.InteropServices.Marshal.ReleaseComObject(DBTestGrp)

        Return success

    End Function
    ''' <summary>
    ''' Builds the search criteria on DBTestGrp with Tsgp taking priority over Name. For example,
    ''' Tsgp 42 searches by Tsgp alone even if Name is set; Tsgp 0 with Name "Hematology" searches
    ''' by Name. Returns RecordNotFound or Success after a search, MissingRequiredKey when neither
    ''' key is present on a TestGrp-sourced record, and FindException when the search throws.
    ''' </summary>
    Private Function FindRecord(ByRef EventLogger As Diagnostics.EventLogger, ByRef Database As Interop.quameTo.Database, ByRef IDEFTestGrp As Interop.quameTo.TestGrp, ByRef DBTestGrp As Interop.quameTo.TestGrp, ByRef SubType As String, ByRef DBUser As Interop.quameTo.EmplInf) As UDIToolkit.FindResults


        Try

            'Setup the search criteria
            If IDEFTestGrp.Tsgp <> 0 Then
                DBTestGrp.Tsgp = IDEFTestGrp.Tsgp
                DBTestGrp.TsgpFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
            ElseIf IDEFTestGrp.Name.Length > 0 Then
                DBTestGrp.Name = IDEFTestGrp.Name
                DBTestGrp.NameFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Setting TestGrp.Name = '" & IDEFTestGrp.Name.ToString & "'", False)
            Else
                ' With no key at all the criteria still get an empty Name, so DBTestGrp holds
                ' defined search values when it is attached or logged by the caller.
                DBTestGrp.Name = ""
                DBTestGrp.NameFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
                ' A record from another table's section without any key skips the search and
                ' reports Success, which sends Process down the attach-only branch.
                If SubType.Length > 0 And Not (StrComp(SubType, "TestGrp", CompareMethod.Text) = 0) Then
                    Return UDIToolkit.FindResults.Success
                Else
                    mstrLastMessage = "Missing unique key TestGrp.Name"
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, String.Concat(mstrLastMessage, vbNewLine, "Parsed ", Me.GetRecordDetail("TestGrp.FindRecord", "Parsed from XML", IDEFTestGrp), vbNewLine, "Search ", Me.GetRecordDetail("TestGrp.FindRecord", "Parsed from XML", DBTestGrp)), False)
                    meStatusCode = UDIToolkit.StatusCodes.scMissingUniqueKey
                    Return UDIToolkit.FindResults.MissingRequiredKey
                End If
            End If


            '========================================================================
            'Try to Find it
            If Not DBTestGrp.Find(Database, 0) Then
                mstrLastMessage = "Record not found in TestGrp table"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, String.Concat(mstrLastMessage, vbNewLine, "Parsed ", Me.GetRecordDetail("TestGrp.FindRecord", "Parsed from XML", IDEFTestGrp), vbNewLine, "Search ", Me.GetRecordDetail("TestGrp.FindRecord", "Parsed from XML", DBTestGrp)), False)
                meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
                Return UDIToolkit.FindResults.RecordNotFound
            Else
                mstrLastMessage = "Record found in TestGrp table"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
                Return UDIToolkit.FindResults.Success
            End If

        Catch ex As Exception
            ' Only the retry flag is set here, not Error, so a failed find is reported as
            ' retryable rather than as a bad record; the dump includes both the parsed record and
            ' the search criteria.
            mblnRetryDocument = True
            mstrLastMessage = "Exception during TestGrp Find" & vbNewLine & Me.GetRecordDetail("TestGrp.FindRecord", "Parsed from XML", IDEFTestGrp) & vbNewLine & Me.GetRecordDetail("TestGrp.FindRecord", "Database", DBTestGrp) & vbNewLine & ex.Message & vbNewLine & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return UDIToolkit.FindResults.FindException
        End Try

    End Function

    ''' <summary>
    ''' Inserts the parsed record itself (IDEFTestGrp), not DBTestGrp. Every failure sets Error and
    ''' RetryDocument and returns False with scInsertFailure, or scInsertRecordException when Add
    ''' throws.
    ''' </summary>
    Private Function AddRecord(ByRef EventLogger As Diagnostics.EventLogger, ByRef Database As Interop.quameTo.Database, ByRef IDEFTestGrp As Interop.quameTo.TestGrp, ByRef DBTestGrp As Interop.quameTo.TestGrp, ByRef SubType As String, ByRef DBUser As Interop.quameTo.EmplInf) As Boolean
        Try

            'since we are adding the data let set the modified date to now
            If StrComp(SubType, "TestGrp", CompareMethod.Text) <> 0 Then
                IDEFTestGrp.Crtm = Now.ToUniversalTime()
                IDEFTestGrp.CrtmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                IDEFTestGrp.Edtm = Now.ToUniversalTime()
                IDEFTestGrp.EdtmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
            End If

            ' Tsgp 0 means the parsed record has no Tsgp key (it was found by Name or not at all),
            ' and it is added with NoAutomaticDate; a record that carries its own Tsgp is added
            ' with the numeric option on the next line instead.
            If IDEFTestGrp.Tsgp <> 0 Then
                If Not IDEFTestGrp.Add(Database, CType(1610612736, Interop.quameTo.DatabaseAddConstants)) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding TestGrp record.  Will Retry." & vbNewLine & Me.GetRecordDetail("TestGrp.AddRecord", "Parsed from XML", IDEFTestGrp) & vbNewLine & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                Else
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "TestGrp record successfully added to database", False)
                End If
            Else
                If Not IDEFTestGrp.Add(Database, Interop.quameTo.DatabaseAddConstants.NoAutomaticDate) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding TestGrp record." & vbNewLine & Me.GetRecordDetail("TestGrp.AddRecord", "Parsed from XML", IDEFTestGrp) & vbNewLine & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
            End If
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Record successfully saved to TestGrp table.", False)

            Return True

        Catch ex As Exception
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding TestGrp record" & vbNewLine & Me.GetRecordDetail("TestGrp.AddRecord", "Parsed from XML", IDEFTestGrp) & vbNewLine & ex.Message & vbNewLine & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Writes the document's changes into the found database row. Returns True without writing when
    ''' the document is stale, updates are disabled, or no flagged field differs; returns False only
    ''' when Edit fails or an exception is thrown, setting Error, RetryDocument and an update status
    ''' code.
    ''' </summary>
    Private Function UpdateRecord(ByRef EventLogger As Diagnostics.EventLogger, ByRef Database As Interop.quameTo.Database, ByRef IDEFTestGrp As Interop.quameTo.TestGrp, ByRef DBTestGrp As Interop.quameTo.TestGrp, ByVal UpdateFields As Boolean, ByRef DBUser As Interop.quameTo.EmplInf) As Boolean
        Dim changed As Boolean

        'Check the editdate to see if they are wanting to 
        'overwrite the data we have in the database. Skip if newer
        If (IDEFTestGrp.EdtmFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField Then
            If (IDEFTestGrp.Edtm <= DBTestGrp.Edtm) Then
                mstrLastMessage = "Stale TestGrp data detected - Update Aborted"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, String.Concat(mstrLastMessage, vbNewLine, "Edit Times: IDEF[", IDEFTestGrp.Edtm.ToString, "] <= DB[", DBTestGrp.Edtm.ToString, "]"), False)
                Return True
            End If
        End If

        'If updates are disabled do nothing
        If Not UpdateFields Then
            mstrLastMessage = "TestGrp record found - Updates Disabled!"
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return True
        End If

        'Now we can update the database record
        Try

            'Compare the individual members of the item to see if any are different
            '======================================================================

            If (IDEFTestGrp.CrtmFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBTestGrp.Crtm <> IDEFTestGrp.Crtm Then
                    'It is going to change, so set our changed flag to true
                    changed = True

                    DBTestGrp.Crtm = IDEFTestGrp.Crtm
                    DBTestGrp.CrtmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "TestGrp.Crtm field updated!", False)
                End If
            End If

            '======================================================================
            If (IDEFTestGrp.EdtmFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBTestGrp.Edtm <> IDEFTestGrp.Edtm Then
                    'It is going to change, so set our changed flag to true
                    changed = True

                    DBTestGrp.Edtm = IDEFTestGrp.Edtm
                    DBTestGrp.EdtmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "TestGrp.Edtm field updated!", False)
                End If
            End If

            '======================================================================
            If (IDEFTestGrp.TextFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBTestGrp.Text <> IDEFTestGrp.Text Then
                    'It is going to change, so set our changed flag to true
                    changed = True

                    DBTestGrp.Text = IDEFTestGrp.Text
                    DBTestGrp.TextFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "TestGrp.Text field updated!", False)
                End If
            End If

            '======================================================================
            If (IDEFTestGrp.AbbrFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBTestGrp.Abbr <> IDEFTestGrp.Abbr Then
                    'It is going to change, so set our changed flag to true
                    changed = True

                    DBTestGrp.Abbr = IDEFTestGrp.Abbr
                    DBTestGrp.AbbrFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "TestGrp.Abbr field updated!", False)
                End If
            End If

            '======================================================================
            If (IDEFTestGrp.FctrFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBTestGrp.Fctr <> IDEFTestGrp.Fctr Then
                    'It is going to change, so set our changed flag to true
                    changed = True

                    DBTestGrp.Fctr = IDEFTestGrp.Fctr
                    DBTestGrp.FctrFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "TestGrp.Fctr field updated!", False)
                End If
            End If

            '======================================================================
            If (IDEFTestGrp.UserFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBTestGrp.User <> IDEFTestGrp.User Then
                    'It is going to change, so set our changed flag to true
                    changed = True

                    DBTestGrp.User = IDEFTestGrp.User
                    DBTestGrp.UserFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "TestGrp.User field updated!", False)
                End If
            End If

            '======================================================================
            If (IDEFTestGrp.DsblFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBTestGrp.Dsbl <> IDEFTestGrp.Dsbl Then
                    'It is going to change, so set our changed flag to true
                    changed = True

                    DBTestGrp.Dsbl = IDEFTestGrp.Dsbl
                    DBTestGrp.DsblFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "TestGrp.Dsbl field updated!", False)
                End If
            End If

            '======================================================================
            If (IDEFTestGrp.RfcFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBTestGrp.Rfc <> IDEFTestGrp.Rfc Then
                    'It is going to change, so set our changed flag to true
                    changed = True

                    DBTestGrp.Rfc = IDEFTestGrp.Rfc
                    DBTestGrp.RfcFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "TestGrp.Rfc field updated!", False)
                End If
            End If

            '======================================================================
            If (IDEFTestGrp.UserFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBTestGrp.User <> IDEFTestGrp.User Then
                    'It is going to change, so set our changed flag to true
                    changed = True

                    DBTestGrp.User = IDEFTestGrp.User
                    DBTestGrp.UserFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "TestGrp.User field updated!", False)
                End If
            End If


            'Nothing differs, so there is nothing to save
            If Not changed Then
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The TestGrp record matches the record in the database - no update performed", False)
                Return True
            End If


            'If we didn't bail already, just check that we don't want to update
            If Not UpdateFields Then
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The TestGrp table not updated - UpdateFields Flag is False", False)
                Return True
            End If

            'Save the data base record back
            If Not DBTestGrp.Edit(Database) Then
                mblnError = True
                mblnRetryDocument = True
                mstrLastMessage = "Unable to edit TestGrp record.  Edit Failed!  Will Retry in 5 seconds." & vbNewLine & Me.GetRecordDetail("TestGrp.UpdateRecord", "Database", DBTestGrp) & vbNewLine & mstrLastMessage
                meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
                Return False
            End If


            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "TestGrp record successfully updated", False)

            Return True

        Catch ex As Exception
            mblnError = True
            mblnRetryDocument = True
            ' The dump shows DBTestGrp after the field copies above, so it reflects the values
            ' that were about to be written.
            mstrLastMessage = "Excepion updating TestGrp record" & vbNewLine & Me.GetRecordDetail("TestGrp.UpdateRecord", "Database", DBTestGrp) & vbNewLine & ex.Message & vbNewLine & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Fills every field of the parsed record whose UpdateField bit is clear with the value from
    ''' the database row, so after this call IDEFTestGrp describes the complete merged record. For
    ''' example, a document with only Text set keeps its Text and takes Tsgp, Crtm, Edtm, Abbr,
    ''' Fctr, User, Dsbl, Rfc and Trtm from the database; Name is not copied.
    ''' </summary>
    Private Sub MergeRecords(ByRef IDEFTestGrp As Interop.quameTo.TestGrp, ByVal DBTestGrp As Interop.quameTo.TestGrp)
        'Copy the parts that were not specified in the XML
        If (IDEFTestGrp.TsgpFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFTestGrp.Tsgp = DBTestGrp.Tsgp
        End If
        If (IDEFTestGrp.CrtmFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFTestGrp.Crtm = DBTestGrp.Crtm
        End If
        If (IDEFTestGrp.EdtmFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFTestGrp.Edtm = DBTestGrp.Edtm
        End If
        If (IDEFTestGrp.TextFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFTestGrp.Text = DBTestGrp.Text
        End If
        If (IDEFTestGrp.AbbrFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFTestGrp.Abbr = DBTestGrp.Abbr
        End If
        If (IDEFTestGrp.FctrFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFTestGrp.Fctr = DBTestGrp.Fctr
        End If
        If (IDEFTestGrp.UserFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFTestGrp.User = DBTestGrp.User
        End If
        If (IDEFTestGrp.DsblFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFTestGrp.Dsbl = DBTestGrp.Dsbl
        End If
        If (IDEFTestGrp.RfcFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFTestGrp.Rfc = DBTestGrp.Rfc
        End If
        If (IDEFTestGrp.TrtmFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFTestGrp.Trtm = DBTestGrp.Trtm
        End If
    End Sub

    ''' <summary>
    ''' Any date in or before 1970 counts as unset, as do the two exact values below. For example,
    ''' 1970-06-01 and 1969-12-31 23:59:59 give True and are ignored, and 1971-01-01 gives False.
    ''' </summary>
    Private Function IsDefaultDate(ByVal value As Date) As Boolean
        Dim aDate As New Date(1960, 12, 31, 23, 59, 59)
        Dim bDate As New Date(1969, 12, 31, 23, 59, 59)
        ' Exact matches are checked first; any value that passes them is then judged by its year
        ' alone.
        If value = aDate Then
            Return True
        End If

        If value = bDate Then
            Return True
        End If

        If value.Year <= 1970 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns midnight on 1970-01-01, a value that IsDefaultDate reports as unset because its year
    ''' is 1970.
    ''' </summary>
    Private Function DefaultDate() As Date
        Dim thisTime As New Date
        thisTime = DateSerial(1970, 1, 1)

        Return thisTime
    End Function
    ''' <summary>
    ''' Builds a multi-line text dump of a record for log and error messages, with each field in
    ''' quotes on its own line between start and end markers. A Nothing record yields the section
    ''' header followed by "&lt;record empty&gt;", so callers can pass DBTestGrp or IDEFTestGrp
    ''' without checking them first.
    ''' </summary>
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, _
     ByVal TestGrp As Interop.quameTo.TestGrp) As String
        Dim Temp As String
        If TestGrp Is Nothing Then
            Return String.Concat("Reported From: ", Section, " [", Source, "]", vbNewLine, "<record empty>")
        End If
        'return the record details
        Temp = String.Concat("Reported From: ", Section, " [", Source, "]--- start of TestGrp record ---" & vbNewLine, "  TestGrp.Tsgp: '", TestGrp.Tsgp.ToString, _
         "'" & vbNewLine, "  TestGrp.Crtm: '", TestGrp.Crtm.ToString, _
         "'" & vbNewLine, "  TestGrp.Edtm: '", TestGrp.Edtm.ToString, _
         "'" & vbNewLine, "  TestGrp.Name: '", TestGrp.Name.ToString, _
         "'" & vbNewLine, "  TestGrp.Text: '", TestGrp.Text.ToString, _
         "'" & vbNewLine, "  TestGrp.Abbr: '", TestGrp.Abbr.ToString, _
         "'" & vbNewLine, "  TestGrp.Fctr: '", TestGrp.Fctr.ToString, _
         "'" & vbNewLine, "  TestGrp.User: '", TestGrp.User.ToString, _
         "'" & vbNewLine, "  TestGrp.Dsbl: '", TestGrp.Dsbl.ToString, _
         "'" & vbNewLine, "  TestGrp.Rfc: '", TestGrp.Rfc.ToString, _
         "'" & vbNewLine, "  TestGrp.Trtm: '", TestGrp.Trtm.ToString, _
         "'" & vbNewLine, "--- end of TestGrp record ---" & vbNewLine)
        Return Temp
    End Function

End Class
