' Reconciles one parsed AccGrp record with the AccGrp table. Process clears the result state,
' optionally stamps times and user, then calls FindRecord to look up a stored row by Acgp or Name.
' Depending on the result, it inserts through AddRecord, merges and updates through MergeRecords
' and UpdateRecord, or skips the write. The four private fields are the shared result state: every
' private method writes them, and callers read them through the read-only properties after Process
' returns. A SubType that is non-empty and not "AccGrp" marks a record sourced from another table,
' and such a record is never inserted or updated here.
Imports BelviMex.Interop.quameTo
Imports BelviMex.Diagnostics
Friend Class UDIAccGrp

    Private mblnError As Boolean = False
    Private mstrLastMessage As String = ""
    ''' <summary>
    ''' Set True by the failure paths of FindRecord, AddRecord and UpdateRecord, and by the
    ''' skipped-insert case in Process, so the caller can try the same document again.
    ''' </summary>
    Private mblnRetryDocument As Boolean
    ''' <summary>
    ''' Stays scNone on every successful path; each failure path sets its own code, for example
    ''' scInsertFailure, scUpdateFailure or scReferenceNotFound.
    ''' </summary>
    Private meStatusCode As UDIToolkit.StatusCodes = UDIToolkit.StatusCodes.scNone

    ''' <summary>
    ''' True after a missing key, an unrecognized find result, or an insert or update failure or
    ''' exception; it stays False for a find exception or a skipped reference insert.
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

    ''' <summary>
    ''' Read this together with Error, because a find exception and a skipped reference insert leave
    ''' RetryDocument True while Error stays False.
    ''' </summary>
    Friend ReadOnly Property RetryDocument() As Boolean
        Get
            RetryDocument = mblnRetryDocument
        End Get
    End Property

    Friend Function Process(ByRef EventLogger As EventLogger, ByRef Database As Database, ByRef IDEFAccGrp As AccGrp, ByVal UpdateFields As Boolean, _
      ByVal SubType As String, ByRef DBUser As EmplInf, ByVal Crtm As Date, ByVal Edtm As Date) As Boolean


        ' Error, message, retry and status are cleared per call, so the properties describe only
        ' the latest Process.
        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = UDIToolkit.StatusCodes.scNone

        ' This logging and the null check below run after the reset, so a Nothing record leaves
        ' all four results at their cleared values.
        EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Processing AccGrp record!", False)
        '-------------------
        'Validate the record
        '-------------------
        If IDEFAccGrp Is Nothing Then
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "AccGrp record not available", False)
            Return True
        End If


        ' The comparison is case-insensitive (CompareMethod.Text), so "accgrp" also matches, while
        ' an empty SubType does not. Caller times at or before 1970 count as unset through
        ' IsDefaultDate and are not applied.
        If StrComp(SubType, "AccGrp", CompareMethod.Text) = 0 Then
            If Not (IsDefaultDate(Crtm)) Then
                ' Supplied times are stored in UTC and flagged UpdateField, so MergeRecords keeps
                ' them and UpdateRecord compares them with the stored row.
                IDEFAccGrp.Crtm = Crtm.ToUniversalTime
                IDEFAccGrp.CrtmFlag = SQLFlagConstants.UpdateField
            End If
            If Not (IsDefaultDate(Edtm)) Then
                IDEFAccGrp.Edtm = Edtm.ToUniversalTime
                IDEFAccGrp.EdtmFlag = SQLFlagConstants.UpdateField
            End If
            If Not (DBUser Is Nothing) Then
                ' The caller's user fills the record only when the parsed record has no user
                ' already flagged for update, so a user parsed from the document takes precedence.
                If (IDEFAccGrp.UserFlag And SQLFlagConstants.UpdateField) <> SQLFlagConstants.UpdateField Then
                    IDEFAccGrp.User = DBUser.Empl
                    IDEFAccGrp.UserFlag = SQLFlagConstants.UpdateField
                End If
            End If
        End If

        ' Serves as the search template in FindRecord, and on a hit the later code reads its
        ' fields as the stored row.
        Dim DBAccGrp As AccGrp = New AccGrp

        ' The Select assigns Process on every path, so the release below
        ' runs on all of them.
        Select Case FindRecord(EventLogger, Database, IDEFAccGrp, DBAccGrp, SubType, DBUser)
            Case UDIToolkit.FindResults.MissingRequiredKey
                mblnError = True
                mstrLastMessage = "Missing Required Keys for AccGrp record"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
                Process = False

            Case UDIToolkit.FindResults.RecordNotFound
                ' Because VB's And evaluates both sides, an empty SubType falls through to the
                ' insert exactly as "AccGrp" does. A foreign SubType with no matching row is
                ' reported as scReferenceNotFound and flagged for retry instead of being added.
                If SubType.Length > 0 And Not (StrComp(SubType, "AccGrp", CompareMethod.Text) = 0) Then
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Add Record Skipped for AccGrp because it was sourced from " & SubType & " table", False)
                    meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    Process = False
                Else
                    mstrLastMessage = "Performing Insert of AccGrp record."
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    ' Error, retry and status for the insert come from AddRecord; the message set
                    ' above is kept at the end of any failure text AddRecord builds.
                    Process = AddRecord(EventLogger, Database, IDEFAccGrp, DBAccGrp, SubType, DBUser)
                End If

            Case UDIToolkit.FindResults.Success
                ' This branch is also reached when FindRecord finds no key but has a foreign
                ' SubType. In that case it returns Success without querying, so DBAccGrp holds
                ' only the empty Name set as the search value.
                If SubType.Length > 0 And Not (StrComp(SubType, "AccGrp", CompareMethod.Text) = 0) Then
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Update Record Skipped for AccGrp because it was sourced from " & SubType & " table", False)
                    ' A found reference row is handed to the parsed record through AddRec, and no
                    ' table write occurs on this path.
                    IDEFAccGrp.AddRec(DBAccGrp)
                    Process = True
                Else
                    mstrLastMessage = "Performing Update on AccGrp record"
                    ' The merge fills only unflagged fields of the parsed record, while
                    ' UpdateRecord compares only flagged fields. The merge therefore leaves the
                    ' parsed record holding the full row without changing what gets written.
                    MergeRecords(IDEFAccGrp, DBAccGrp)
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    Process = UpdateRecord(EventLogger, Database, IDEFAccGrp, DBAccGrp, UpdateFields, DBUser)
                End If

            ' FindRecord has already set the status to scFindRecordException and put the exception
            ' text in the message.
            Case UDIToolkit.FindResults.FindException
                mblnRetryDocument = True
                Process = False

            ' The FindRecord shown returns only the four values handled above, so this branch runs
            ' only if that set grows.
            Case Else
                mblnError = True
                mblnRetryDocument = False
                EventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
                meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
                Process = False
        End Select
        ' DBAccGrp is created here and released once on every path; IDEFAccGrp belongs to the
        ' caller and is not released.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(DBAccGrp)
    End Function

    ''' <summary>
    ''' Returns one of four FindResults and writes the status and message that Process later
    ''' exposes.
    ''' </summary>
    Private Function FindRecord(ByRef EventLogger As EventLogger, ByRef Database As Database, ByRef IDEFAccGrp As AccGrp, ByRef DBAccGrp As AccGrp, _
      ByRef SubType As String, ByRef DBUser As EmplInf) As UDIToolkit.FindResults
        Try
            ' Key precedence is a nonzero Acgp, then a non-empty Name. For example, Acgp 0 with
            ' Name "Sales" searches by Name only, and Acgp 7 ignores Name entirely.
            If (IDEFAccGrp.Acgp <> 0) Then
                DBAccGrp.Acgp = IDEFAccGrp.Acgp
                DBAccGrp.AcgpFlag = SQLFlagConstants.WhereEqual
            ElseIf IDEFAccGrp.Name.Length > 0 Then
                DBAccGrp.Name = IDEFAccGrp.Name
                DBAccGrp.NameFlag = SQLFlagConstants.WhereEqual
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Setting AccGrp.Name = '" & IDEFAccGrp.Name.ToString() & "'", False)
            Else
                ' With neither key, a foreign SubType is treated as found without a query, while
                ' "AccGrp" or an empty SubType is reported as a missing unique key.
                DBAccGrp.Name = ""
                DBAccGrp.NameFlag = SQLFlagConstants.WhereEqual
                If SubType.Length > 0 And Not (StrComp(SubType, "AccGrp", CompareMethod.Text) = 0) Then
                    Return UDIToolkit.FindResults.Success
                End If

                mstrLastMessage = "Missing unique key AccGrp.Name"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbNewLine & "Parsed " & GetRecordDetail("AccGrp.FindRecord", "Parsed from XML", IDEFAccGrp) & vbNewLine & "Search " & GetRecordDetail("AccGrp.FindRecord", "Parsed from XML", DBAccGrp), False)
                meStatusCode = UDIToolkit.StatusCodes.scMissingUniqueKey
                Return UDIToolkit.FindResults.MissingRequiredKey
            End If

            ' Both the not-found and the found outcomes are logged, and the not-found log includes
            ' the parsed record and the search template for diagnosis.
            If Not DBAccGrp.Find(Database, 0) Then
                mstrLastMessage = "Record not found in AccGrp table"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbNewLine & "Parsed " & GetRecordDetail("AccGrp.FindRecord", "Parsed from XML", IDEFAccGrp) & vbNewLine & "Search " & GetRecordDetail("AccGrp.FindRecord", "Parsed from XML", DBAccGrp), False)
                meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
                Return UDIToolkit.FindResults.RecordNotFound
            End If

            mstrLastMessage = "Record found in AccGrp table"
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return UDIToolkit.FindResults.Success
        Catch ex As Exception
            ' This path sets the retry flag but leaves Error False. Process returns False
            ' for it.
            mblnRetryDocument = True
            ' The new text is prepended, so any earlier message stays at the end of the combined
            ' text.
            mstrLastMessage = "Exception during AccGrp Find" & vbNewLine & GetRecordDetail("AccGrp.FindRecord", "Parsed from XML", IDEFAccGrp) & vbNewLine & GetRecordDetail("AccGrp.FindRecord", "Database", DBAccGrp) & vbNewLine & ex.Message & vbNewLine & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return UDIToolkit.FindResults.FindException
        End Try
    End Function

    ''' <summary>
    ''' Processes only records whose SubType is empty or "AccGrp", since Process skips the insert
    ''' for any other SubType.
    ''' </summary>
    Private Function AddRecord(ByRef EventLogger As EventLogger, ByRef Database As Database, ByRef IDEFAccGrp As AccGrp, ByRef DBAccGrp As AccGrp, _
      ByRef SubType As String, ByRef DBUser As EmplInf) As Boolean
        Try

            ' An empty SubType also takes this path, so its record gets the current UTC time for
            ' both create and edit times. An "AccGrp" record keeps the times applied in Process or
            ' parsed from the document.
            If Not (StrComp(SubType, "AccGrp", CompareMethod.Text) = 0) Then
                IDEFAccGrp.Crtm = Now().ToUniversalTime()
                IDEFAccGrp.CrtmFlag = SQLFlagConstants.UpdateField
                IDEFAccGrp.Edtm = Now().ToUniversalTime()
                IDEFAccGrp.EdtmFlag = SQLFlagConstants.UpdateField
            End If


            ' A nonzero Acgp uses the add mode given by the constant cast below, while a zero Acgp
            ' uses NoAutomaticDate. Both failures set Error, RetryDocument and scInsertFailure.
            If IDEFAccGrp.Acgp <> 0 Then
                'Specific AccGrp group indicated.  Add with specific acc group
                If Not IDEFAccGrp.Add(Database, CType(&H60000000, DatabaseAddConstants)) Then
                    mblnError = True
                    mblnRetryDocument = True
                    ' The message set in Process ("Performing Insert of AccGrp record.") is
                    ' appended after the record dump.
                    mstrLastMessage = "Failure adding AccGrp record.  Will Retry." & vbNewLine & GetRecordDetail("AccGrp.AddRecord", "Parsed from XML", IDEFAccGrp) & vbNewLine & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                Else
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "AccGrp record successfully added to database", False)
                End If
            Else
                If Not IDEFAccGrp.Add(Database, DatabaseAddConstants.NoAutomaticDate) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding AccGrp record." & vbNewLine & GetRecordDetail("AccGrp.AddRecord", "Parsed from XML", IDEFAccGrp) & vbNewLine & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
            End If

            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Record successfully saved to AccGrp table.", False)
            Return True

        Catch ex As Exception
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding AccGrp record" & vbNewLine & GetRecordDetail("AccGrp.AddRecord", "Parsed from XML", IDEFAccGrp) & vbNewLine & ex.Message & vbNewLine & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True for a stale record, disabled updates, no changes or a successful edit; it
    ''' returns False only when Edit fails or an exception is thrown.
    ''' </summary>
    Private Function UpdateRecord(ByRef EventLogger As EventLogger, ByRef Database As Database, ByRef IDEFAccGrp As AccGrp, ByRef DBAccGrp As AccGrp, _
      ByVal UpdateFields As Boolean, ByRef DBUser As EmplInf) As Boolean

        Dim Dirty As Boolean

        'Make sure the update parameters are ok
        If (IDEFAccGrp.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
            If IDEFAccGrp.Edtm <= DBAccGrp.Edtm Then
                mstrLastMessage = "Stale AccGrp data detected - Update Aborted"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbNewLine & "Edit Times: IDEF[" & IDEFAccGrp.Edtm.ToString & "] <= DB[" & DBAccGrp.Edtm.ToString & "]", False)
                Return True
            End If
        End If

        ' With updates disabled, a found record is accepted unchanged and counted as success.
        If Not UpdateFields Then
            mstrLastMessage = "AccGrp record found - Updates Disabled!"
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return True
        End If

        Try
            'Save the database record if it is changed
            If (IDEFAccGrp.CrtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBAccGrp.Crtm <> IDEFAccGrp.Crtm Then
                    Dirty = True
                    DBAccGrp.Crtm = IDEFAccGrp.Crtm
                    DBAccGrp.CrtmFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "AccGrp.Crtm field updated!", False)
                End If
            End If


            If (IDEFAccGrp.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBAccGrp.Edtm <> IDEFAccGrp.Edtm Then
                    Dirty = True
                    DBAccGrp.Edtm = IDEFAccGrp.Edtm
                    DBAccGrp.EdtmFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "AccGrp.Edtm field updated!", False)
                End If
            End If


            If (IDEFAccGrp.TextFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBAccGrp.Text <> IDEFAccGrp.Text Then
                    Dirty = True
                    DBAccGrp.Text = IDEFAccGrp.Text
                    DBAccGrp.TextFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "AccGrp.Text field updated!", False)
                End If
            End If

            If (IDEFAccGrp.AbbrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBAccGrp.Abbr <> IDEFAccGrp.Abbr Then
                    Dirty = True
                    DBAccGrp.Abbr = IDEFAccGrp.Abbr
                    DBAccGrp.AbbrFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "AccGrp.Abbr field updated!", False)
                End If
            End If


            If (IDEFAccGrp.FctrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBAccGrp.Fctr <> IDEFAccGrp.Fctr Then
                    Dirty = True
                    DBAccGrp.Fctr = IDEFAccGrp.Fctr
                    DBAccGrp.FctrFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "AccGrp.Fctr field updated!", False)
                End If
            End If

            If (IDEFAccGrp.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBAccGrp.User <> IDEFAccGrp.User Then
                    Dirty = True
                    DBAccGrp.User = IDEFAccGrp.User
                    DBAccGrp.UserFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "AccGrp.User field updated!", False)
                End If
            End If

            If (IDEFAccGrp.DsblFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBAccGrp.Dsbl <> IDEFAccGrp.Dsbl Then
                    Dirty = True
                    DBAccGrp.Dsbl = IDEFAccGrp.Dsbl
                    DBAccGrp.DsblFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "AccGrp.Dsbl field updated!", False)
                End If
            End If


            If (IDEFAccGrp.RfcFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBAccGrp.Rfc <> IDEFAccGrp.Rfc Then
                    Dirty = True
                    DBAccGrp.Rfc = IDEFAccGrp.Rfc
                    DBAccGrp.RfcFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "AccGrp.Rfc field updated!", False)
                End If
            End If

            If (IDEFAccGrp.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBAccGrp.User <> IDEFAccGrp.User Then
                    Dirty = True
                    DBAccGrp.User = IDEFAccGrp.User
                    DBAccGrp.UserFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "AccGrp.User field updated!", False)
                End If
            End If

            ' When nothing differs, Edit is never called and the status stays scNone.
            If Not Dirty Then
                'No change to the DB record; do not update
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The AccGrp record matches the record in the database - no update performed", False)
                Return True
            End If

            'Save the record
            If Not UpdateFields Then
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The AccGrp table not updated - UpdateFields Flag is False", False)
                Return True
            End If
            ' A failed Edit sets Error and RetryDocument with scUpdateFailure, and the earlier
            ' "Performing Update" message is kept at the end.
            If Not (DBAccGrp.Edit(Database)) Then
                mblnError = True
                mblnRetryDocument = True
                mstrLastMessage = "Unable to edit AccGrp record.  Edit Failed!  Will Retry in 5 seconds." & vbNewLine & GetRecordDetail("AccGrp.UpdateRecord", "Database", DBAccGrp) & vbNewLine & mstrLastMessage
                meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
                Return False
            Else
                'more logging
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "AccGrp record successfully updated", False)
            End If

            Return True

        Catch ex As Exception
            ' Any exception during comparison or Edit is reported as scUpdateRecordException with
            ' a dump of the row as built so far.
            mblnError = True
            mblnRetryDocument = True

            mstrLastMessage = "Excepion updating AccGrp record" & vbNewLine & GetRecordDetail("AccGrp.UpdateRecord", "Database", DBAccGrp) & vbNewLine & ex.Message & vbNewLine & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies each stored value into the parsed record wherever the parsed field lacks UpdateField.
    ''' For example, a flagged parsed Text "A" stays "A", while an unflagged Abbr takes the stored
    ''' value. When the row was found by Name, an unflagged Acgp receives the stored key.
    ''' </summary>
    Private Sub MergeRecords(ByRef IDEFAccGrp As AccGrp, ByVal DBAccGrp As AccGrp)
        If (IDEFAccGrp.AcgpFlag And SQLFlagConstants.UpdateField) = 0 Then IDEFAccGrp.Acgp = DBAccGrp.Acgp
        If (IDEFAccGrp.CrtmFlag And SQLFlagConstants.UpdateField) = 0 Then IDEFAccGrp.Crtm = DBAccGrp.Crtm
        If (IDEFAccGrp.EdtmFlag And SQLFlagConstants.UpdateField) = 0 Then IDEFAccGrp.Edtm = DBAccGrp.Edtm
        If (IDEFAccGrp.TextFlag And SQLFlagConstants.UpdateField) = 0 Then IDEFAccGrp.Text = DBAccGrp.Text
        If (IDEFAccGrp.AbbrFlag And SQLFlagConstants.UpdateField) = 0 Then IDEFAccGrp.Abbr = DBAccGrp.Abbr
        If (IDEFAccGrp.FctrFlag And SQLFlagConstants.UpdateField) = 0 Then IDEFAccGrp.Fctr = DBAccGrp.Fctr
        If (IDEFAccGrp.UserFlag And SQLFlagConstants.UpdateField) = 0 Then IDEFAccGrp.User = DBAccGrp.User
        If (IDEFAccGrp.DsblFlag And SQLFlagConstants.UpdateField) = 0 Then IDEFAccGrp.Dsbl = DBAccGrp.Dsbl
        If (IDEFAccGrp.RfcFlag And SQLFlagConstants.UpdateField) = 0 Then IDEFAccGrp.Rfc = DBAccGrp.Rfc
        If (IDEFAccGrp.TrtmFlag And SQLFlagConstants.UpdateField) = 0 Then IDEFAccGrp.Trtm = DBAccGrp.Trtm
    End Sub

    ''' <summary>
    ''' Both sentinel times count as unset, as does any other time in 1970 or earlier. For
    ''' example, 1960-12-31 23:59:59 returns True, 1970-06-01 returns True, and 1971-01-01
    ''' returns False.
    ''' </summary>
    Private Function IsDefaultDate(ByVal value As Date) As Boolean
        Dim CreatesDefaultCrtm As Date = New Date(1960, 12, 31, 23, 59, 59)
        Dim CreatesDefaultEdtm As Date = New Date(1969, 12, 31, 23, 59, 59)

        If value = CreatesDefaultCrtm Then Return True
        If value = CreatesDefaultEdtm Then Return True

        If value.Year <= 1970 Then Return True

        Return False
    End Function

    ''' <summary>
    ''' IsDefaultDate treats this value as unset, since its year is 1970.
    ''' </summary>
    Private Function DefaultDate() As Date
        Return DateSerial(1970, 1, 1)
    End Function

    ''' <summary>
    ''' Builds a multi-line text dump of every AccGrp field for log entries and error messages.
    ''' Section and Source only label the output, and a Nothing record yields a short "&lt;record
    ''' empty&gt;" text instead of the field list.
    ''' </summary>
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal AccGrp As AccGrp) As String
        If AccGrp Is Nothing Then
            Return ("Reported From: " & Section & " [" & Source & "]" & vbNewLine & "<record empty>")
        End If

        Return "Reported From: " & Section & " [" & Source & "]" & _
          "--- start of AccGrp record ---" & vbNewLine & _
          "  AccGrp.Acgp: '" & AccGrp.Acgp.ToString & "'" & vbNewLine & _
          "  AccGrp.Crtm: '" & AccGrp.Crtm.ToString & "'" & vbNewLine & _
          "  AccGrp.Edtm: '" & AccGrp.Edtm.ToString & "'" & vbNewLine & _
          "  AccGrp.Name: '" & AccGrp.Name.ToString & "'" & vbNewLine & _
          "  AccGrp.Text: '" & AccGrp.Text.ToString & "'" & vbNewLine & _
          "  AccGrp.Abbr: '" & AccGrp.Abbr.ToString & "'" & vbNewLine & _
          "  AccGrp.Fctr: '" & AccGrp.Fctr.ToString & "'" & vbNewLine & _
          "  AccGrp.User: '" & AccGrp.User.ToString & "'" & vbNewLine & _
          "  AccGrp.Dsbl: '" & AccGrp.Dsbl.ToString & "'" & vbNewLine & _
          "  AccGrp.Rfc: '" & AccGrp.Rfc.ToString & "'" & vbNewLine & _
          "  AccGrp.Trtm: '" & AccGrp.Trtm.ToString & "'" & vbNewLine & _
          "--- end of AccGrp record ---" & vbNewLine
    End Function

End Class
