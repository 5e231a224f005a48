' Reconciles one parsed JobDsc record with the database and reports the outcome through four
' instance fields. Process clears those fields, stamps Crtm, Edtm and User when SubType is
' "JobDsc", and then asks FindRecord to locate the stored row, either by Jbds or by the Job and
' Desc keys of the parent JobDat and DescDat records. The find result chooses the next step:
' insert through AddRecord, merge and update through MergeRecords and UpdateRecord, or skip when
' the record came from another table. Callers read Error, StatusCode, ErrorMessage and
' RetryDocument after Process returns and before calling it again, because each call clears them.
Imports System.Runtime.InteropServices
Imports BelviMex.Diagnostics.EventLogger
Imports BelviMex.Interop.quameTo
Imports BelviMex.IDEF.UDItoolkit.UDIToolkit

''' <summary>
''' Per-call results live in instance fields, so two overlapping Process calls on one instance would
''' overwrite each other's status and message.
''' </summary>
Friend Class UDIJobDsc

#Region "Private Members"

  ''' <summary>
  ''' Set on missing keys, on insert or update failures and on an unrecognized find result; a
  ''' foreign-SubType skip returns False with this still False, so callers also need RetryDocument
  ''' and StatusCode to tell the cases apart.
  ''' </summary>
  Private mblnError As Boolean = False
  ''' <summary>
  ''' Failure paths in the private methods put their new text ahead of the existing value, so one
  ''' message can carry the find message followed by the later failure.
  ''' </summary>
  Private mstrLastMessage As String = ""
  ''' <summary>
  ''' Set when a later attempt may succeed: the referenced row is not yet in the table, the find
  ''' threw, or an insert or update failed or threw.
  ''' </summary>
  Private mblnRetryDocument As Boolean

  ''' <summary>
  ''' Stays scNone on every successful path; each failure or skip branch sets a specific code.
  ''' </summary>
  Private meStatusCode As StatusCodes = StatusCodes.scNone

#End Region

  Friend ReadOnly Property [Error]() As Boolean
    Get
      [Error] = mblnError
    End Get
  End Property
  Friend ReadOnly Property StatusCode() As StatusCodes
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

#Region "Public Methods"

  ''' <summary>
  ''' Returns True when there is no record, after a foreign-SubType skip on a found row, and after a
  ''' successful add or update, including the cases where UpdateRecord writes nothing. It returns
  ''' False for failures and for the not-found foreign skip, whose StatusCode is scReferenceNotFound
  ''' rather than an error.
  ''' </summary>
  Friend Function Process(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                          ByRef Database As BelviMex.Interop.quameTo.Database, _
                          ByRef IDEFJobDsc As BelviMex.Interop.quameTo.JobDsc, _
                          ByRef DBJobDat As BelviMex.Interop.quameTo.JobDat, _
                          ByRef DBDescDat As BelviMex.Interop.quameTo.DescDat, _
                          ByVal UpdateFields As Boolean, _
                          ByVal SubType As String, _
                          ByRef DBUser As BelviMex.Interop.quameTo.EmplInf, _
                          ByVal Crtm As Date, _
                          ByVal Edtm As Date) As Boolean
    ' These are reset on every call, the status code included.
    mblnError = False
    mstrLastMessage = ""
    mblnRetryDocument = False
    meStatusCode = StatusCodes.scNone

    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                         "Processing JobDsc record!", _
                         False)

    ' With no record, the call succeeds with all four fields left cleared and nothing searched.
    If IDEFJobDsc Is Nothing Then
      EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                           "JobDsc record not available", _
                           False)
      Return True
    End If

    ' vbTextCompare makes the match case-insensitive, so "jobdsc" also stamps the fields. Any date
    ' IsDefaultDate rejects, for example 1970-06-01, leaves that field and its flag as they were.
    If StrComp(SubType, "JobDsc", vbTextCompare) = 0 Then
      'set Crtm field.
      If IsDefaultDate(Crtm) = False Then
        ' ToUniversalTime treats a Date of Unspecified kind as local time before converting it.
        IDEFJobDsc.Crtm = Crtm.ToUniversalTime
        IDEFJobDsc.CrtmFlag = SQLFlagConstants.UpdateField
      End If

      'set Edtm field.
      If IsDefaultDate(Edtm) = False Then
        IDEFJobDsc.Edtm = Edtm.ToUniversalTime
        IDEFJobDsc.EdtmFlag = SQLFlagConstants.UpdateField
      End If

      'set User field. Check for null and set UpdateField flag in order not to override the SRO record if set
      If Not DBUser Is Nothing AndAlso (IDEFJobDsc.UserFlag And SQLFlagConstants.UpdateField) <> SQLFlagConstants.UpdateField Then
        IDEFJobDsc.User = DBUser.Empl
        IDEFJobDsc.UserFlag = SQLFlagConstants.UpdateField
      End If
    End If

    'find reference.
    Dim DBJobDsc As New BelviMex.Interop.quameTo.JobDsc
    ' DBJobDsc starts empty. FindRecord sets its search keys and flags, and on Success the later
    ' steps compare against it and update it.
    Select Case FindRecord(EventLogger, Database, IDEFJobDsc, DBJobDsc, DBJobDat, DBDescDat, SubType, DBUser)
      Case FindResults.MissingRequiredKey
        mblnError = True
        mstrLastMessage = "Missing Required Keys for JobDsc record"
        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                             mstrLastMessage, _
                             False)
        Process = False
      Case FindResults.RecordNotFound
        'If the SubType is a foreign table, then skip add.
        If SubType.Length > 0 And (StrComp(SubType, "JobDsc", vbTextCompare) <> 0) Then
          EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                               "Add Record Skipped for JobDsc because it was sourced from " & _
                               SubType & " table", _
                               False)

          ' A row that another table's document refers to is not inserted from that foreign data.
          ' The document is marked for retry so that it can succeed once the JobDsc row exists.
          meStatusCode = StatusCodes.scReferenceNotFound
          mblnRetryDocument = True
          Process = False
        Else 'it was not a foreign reference
          'Add record.
          mstrLastMessage = "Performing Insert of JobDsc record."
          ' Clears the scRecordNotFound code that FindRecord just set, because AddRecord changes
          ' the status only when it fails.
          meStatusCode = StatusCodes.scNone

          Process = AddRecord(EventLogger, Database, IDEFJobDsc, DBJobDsc, SubType, DBJobDat, DBDescDat, DBUser)
        End If
      Case FindResults.Success
        'If the SubType is ne JobDsc, then assume that no update is necessary.
        If SubType.Length > 0 And (StrComp(SubType, "JobDsc", vbTextCompare) <> 0) Then
          EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                               "Update Record Skipped for JobDsc because it was sourced from " & _
                               SubType & " table", _
                               False)
          'this record must be added to the IDEFJobDsc record in order for RecordSet to reset the document automatically.
          IDEFJobDsc.AddRec(DBJobDsc)
          Process = True
        Else
          'Update record.
          mstrLastMessage = "Performing Update on JobDsc record"

          'merge the found records with the input and pass it on the validation.
          MergeRecords(IDEFJobDsc, DBJobDsc)

          meStatusCode = StatusCodes.scNone
          Process = UpdateRecord(EventLogger, Database, IDEFJobDsc, DBJobDsc, DBJobDat, DBDescDat, UpdateFields, DBUser)
        End If
      ' FindRecord has already set the message and status. This path does not set the error flag
      ' and still reaches the release below.
      Case FindResults.FindException
        mblnRetryDocument = True
        'mstrLastMessage (Set in FindRecord)
        Process = False
      ' Any FindResults value beyond the four handled cases is marked as a non-retryable error.
      Case Else
        mblnError = True
        mblnRetryDocument = False
        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                             "Unrecognized FindResult Processed!", _
                             False)
        meStatusCode = StatusCodes.scFindRecordException
        Process = False
    End Select
    ' No branch of the Select returns early, so this release runs after every outcome that reaches
    ' the Select.
    Marshal.ReleaseComObject(DirectCast(DBJobDsc, Object))
  End Function

#End Region

#Region "Private Methods"

  ''' <summary>
  ''' A nonzero Jbds becomes the only search term. Otherwise Job and Desc must both be nonzero and
  ''' both become WhereEqual terms. For example, with Jbds 0, Job 42 and Desc 0, the result is
  ''' MissingRequiredKey with scMissingForeignKey and no query runs. Success leaves the status code
  ''' untouched.
  ''' </summary>
  Private Function FindRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                              ByRef Database As BelviMex.Interop.quameTo.Database, _
                              ByRef IDEFJobDsc As BelviMex.Interop.quameTo.JobDsc, _
                              ByRef DBJobDsc As BelviMex.Interop.quameTo.JobDsc, _
                              ByRef DBJobDat As BelviMex.Interop.quameTo.JobDat, _
                              ByRef DBDescDat As BelviMex.Interop.quameTo.DescDat, _
                              ByRef SubType As String, _
                              ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As FindResults
    Try
      'Set up search variables
      If IDEFJobDsc.Jbds <> 0 Then
        ' The WhereEqual flag marks this field as a search term for Find instead of a value to
        ' write.
        DBJobDsc.Jbds = IDEFJobDsc.Jbds
        DBJobDsc.JbdsFlag = SQLFlagConstants.WhereEqual
      Else
        'find the foreign key reference.
        If DBJobDat Is Nothing OrElse DBJobDat.Job = 0 Then
          mstrLastMessage = "Missing Required key JobDsc.Job"
          EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                               mstrLastMessage & vbCrLf & _
                               "Parsed " & GetRecordDetail("JobDsc.FindRecord", "Parsed from XML", IDEFJobDsc) & vbCrLf & _
                               "Search " & GetRecordDetail("JobDsc.FindRecord", "Parsed from XML", DBJobDsc), _
                               False)
          meStatusCode = StatusCodes.scMissingForeignKey
          Return FindResults.MissingRequiredKey
        End If

        ' Job is filled before Desc is checked, so a missing Desc is logged with a search record
        ' that already shows the Job value.
        DBJobDsc.Job = DBJobDat.Job
        DBJobDsc.JobFlag = SQLFlagConstants.WhereEqual

        If DBDescDat Is Nothing OrElse DBDescDat.Desc = 0 Then
          mstrLastMessage = "Missing Required key JobDsc.Desc"
          EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                               mstrLastMessage & vbCrLf & _
                               "Parsed " & GetRecordDetail("JobDsc.FindRecord", "Parsed from XML", IDEFJobDsc) & vbCrLf & _
                               "Search " & GetRecordDetail("JobDsc.FindRecord", "Parsed from XML", DBJobDsc), _
                               False)
          meStatusCode = StatusCodes.scMissingForeignKey
          Return FindResults.MissingRequiredKey
        End If

        DBJobDsc.Desc = DBDescDat.Desc
        DBJobDsc.DescFlag = SQLFlagConstants.WhereEqual
      End If

      'find the record.
      If Not DBJobDsc.Find(Database, 0) Then
        mstrLastMessage = "Record not found in JobDsc table"
        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                             mstrLastMessage & vbCrLf & _
                             "Parsed " & GetRecordDetail("JobDsc.FindRecord", "Parsed from XML", IDEFJobDsc) & vbCrLf & _
                             "Search " & GetRecordDetail("JobDsc.FindRecord", "Parsed from XML", DBJobDsc), _
                             False)
        meStatusCode = StatusCodes.scRecordNotFound
        Return FindResults.RecordNotFound
      Else
        mstrLastMessage = "Record found in JobDsc table"
        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                             mstrLastMessage, _
                             False)
        Return FindResults.Success
      End If

    Catch ex As Exception
      ' Any exception from key setup, Find or logging becomes FindException with retry requested.
      ' The new text is placed ahead of whatever mstrLastMessage held before.
      mblnRetryDocument = True
      mstrLastMessage = "Exception during JobDsc Find" & vbCrLf & _
                          GetRecordDetail("JobDsc.FindRecord", "Parsed from XML", IDEFJobDsc) & vbCrLf & _
                          GetRecordDetail("JobDsc.FindRecord", "Database", DBJobDsc) & vbCrLf & _
                          ex.Message & vbCrLf & mstrLastMessage
      meStatusCode = StatusCodes.scFindRecordException
      Return FindResults.FindException
    End Try
  End Function

  ''' <summary>
  ''' Inserts IDEFJobDsc itself after copying Job and Desc from the parent records. A parent passed
  ''' as Nothing leaves the matching field and flag as the input had them.
  ''' </summary>
  Private Function AddRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                             ByRef Database As BelviMex.Interop.quameTo.Database, _
                             ByRef IDEFJobDsc As BelviMex.Interop.quameTo.JobDsc, _
                             ByRef DBJobDsc As BelviMex.Interop.quameTo.JobDsc, _
                             ByRef SubType As String, _
                             ByRef DBJobDat As BelviMex.Interop.quameTo.JobDat, _
                             ByRef DBDescDat As BelviMex.Interop.quameTo.DescDat, _
                             ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As Boolean
    Try
      'link the foreign keys.
      If Not DBJobDat Is Nothing Then
        IDEFJobDsc.Job = DBJobDat.Job
        IDEFJobDsc.JobFlag = SQLFlagConstants.UpdateField
      End If

      If Not DBDescDat Is Nothing Then
        IDEFJobDsc.Desc = DBDescDat.Desc
        IDEFJobDsc.DescFlag = SQLFlagConstants.UpdateField
      End If

      ' Process only reaches here with SubType empty or "JobDsc". An empty SubType gets Crtm and
      ' Edtm set to the current UTC time, while "JobDsc" keeps any values Process stamped from the
      ' arguments.
      If StrComp(SubType, "JobDsc", vbTextCompare) <> 0 Then
        'Set the Crtm, and Edtm to now
        IDEFJobDsc.Crtm = Now.ToUniversalTime
        IDEFJobDsc.CrtmFlag = SQLFlagConstants.UpdateField

        IDEFJobDsc.Edtm = Now.ToUniversalTime
        IDEFJobDsc.EdtmFlag = SQLFlagConstants.UpdateField
      End If

      'add record.
      If Not IDEFJobDsc.Jbds = 0 Then
        If Not IDEFJobDsc.Add(Database, CType(&H60000000, BelviMex.Interop.quameTo.DatabaseAddConstants)) Then
          mblnError = True
          mblnRetryDocument = True
          mstrLastMessage = "Failure adding JobDsc record.  Will Retry." & vbCrLf & _
                            GetRecordDetail("JobDsc.AddRecord", "Parsed from XML", IDEFJobDsc) & vbCrLf & _
                            mstrLastMessage
          meStatusCode = StatusCodes.scInsertFailure
          Return False
        End If

        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                             "JobDsc record successfully added to database", _
                             False)
      Else
        If Not IDEFJobDsc.Add(Database, BelviMex.Interop.quameTo.DatabaseAddConstants.NoAutomaticDate) Then
          mblnError = True
          mblnRetryDocument = True
          mstrLastMessage = "Failure adding JobDsc record." & vbCrLf & _
                            GetRecordDetail("JobDsc.AddRecord", "Parsed from XML", IDEFJobDsc) & vbCrLf & _
                            mstrLastMessage
          meStatusCode = StatusCodes.scInsertFailure
          Return False
        End If
      End If

      ' Reached after either add branch, so a record with Jbds set logs two success lines.
      EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                           "Record successfully saved to JobDsc table.", _
                           False)
      Return True

    Catch ex As Exception
      ' Treated as retryable, like a failed Add, with scInsertRecordException to distinguish a
      ' thrown exception from a False result.
      mblnError = True
      mblnRetryDocument = True
      mstrLastMessage = "Exception adding JobDsc record" & vbCrLf & _
                         GetRecordDetail("JobDsc.AddRecord", "Parsed from XML", IDEFJobDsc) & vbCrLf & _
                         ex.Message & vbCrLf & _
                         mstrLastMessage
      meStatusCode = StatusCodes.scInsertRecordException
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Steps run in this order: stale check, the UpdateFields gate, foreign-key linking, field
  ''' comparison and then Edit. Stale, disabled and unchanged records all return True, so only an
  ''' Edit failure or an exception returns False.
  ''' </summary>
  Private Function UpdateRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                                ByRef Database As BelviMex.Interop.quameTo.Database, _
                                ByRef IDEFJobDsc As BelviMex.Interop.quameTo.JobDsc, _
                                ByRef DBJobDsc As BelviMex.Interop.quameTo.JobDsc, _
                                ByRef DBJobDat As BelviMex.Interop.quameTo.JobDat, _
                                ByRef DBDescDat As BelviMex.Interop.quameTo.DescDat, _
                                ByVal UpdateFields As Boolean, _
                                ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As Boolean
    Dim IsDirty As Boolean
    ' The check applies only when the input flagged Edtm, and equal times count as stale. For
    ' example, input 10:00 against a stored 10:00 aborts with True and writes nothing. An
    ' unflagged Edtm, even after MergeRecords copied the stored value, skips the check.
    If (IDEFJobDsc.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso IDEFJobDsc.Edtm <= DBJobDsc.Edtm Then
      mstrLastMessage = "Stale JobDsc data detected - Update Aborted"
      '-- this is a stale record, and should not be used to update the IDEF record.
      EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                           mstrLastMessage & vbCrLf & _
                           "Edit Times: IDEF[" & IDEFJobDsc.Edtm.ToString & "] <= DB[" & DBJobDsc.Edtm.ToString & "]", _
                           False)
      Return True
    End If

    'UpdateFields flag
    If UpdateFields = False Then
      mstrLastMessage = "JobDsc record found - Updates Disabled!"
      EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                           mstrLastMessage, _
                           False)
      Return True
    End If

    Try
      'link the foreign keys.
      If Not DBJobDat Is Nothing Then
        ' These links change IDEFJobDsc only. Edit below is called on DBJobDsc, whose changed
        ' fields come from the comparisons that follow.
        IDEFJobDsc.Job = DBJobDat.Job
        IDEFJobDsc.JobFlag = SQLFlagConstants.UpdateField
      End If

      If Not DBDescDat Is Nothing Then
        IDEFJobDsc.Desc = DBDescDat.Desc
        IDEFJobDsc.DescFlag = SQLFlagConstants.UpdateField
      End If

      'compare the fields.
      If (IDEFJobDsc.CrtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso DBJobDsc.Crtm <> IDEFJobDsc.Crtm Then
        IsDirty = True
        DBJobDsc.Crtm = IDEFJobDsc.Crtm
        DBJobDsc.CrtmFlag = SQLFlagConstants.UpdateField
        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                             "JobDsc.Crtm field updated!", _
                             False)
      End If

      If (IDEFJobDsc.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso DBJobDsc.Edtm <> IDEFJobDsc.Edtm Then
        IsDirty = True
        DBJobDsc.Edtm = IDEFJobDsc.Edtm
        DBJobDsc.EdtmFlag = SQLFlagConstants.UpdateField
        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                             "JobDsc.Edtm field updated!", _
                             False)
      End If

      If (IDEFJobDsc.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso DBJobDsc.User <> IDEFJobDsc.User Then
        IsDirty = True
        DBJobDsc.User = IDEFJobDsc.User
        DBJobDsc.UserFlag = SQLFlagConstants.UpdateField
        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                             "JobDsc.User field updated!", _
                             False)
      End If

      If (IDEFJobDsc.DsblFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso DBJobDsc.Dsbl <> IDEFJobDsc.Dsbl Then
        IsDirty = True
        DBJobDsc.Dsbl = IDEFJobDsc.Dsbl
        DBJobDsc.DsblFlag = SQLFlagConstants.UpdateField
        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                             "JobDsc.Dsbl field updated!", _
                             False)
      End If

      If (IDEFJobDsc.RfcFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso DBJobDsc.Rfc <> IDEFJobDsc.Rfc Then
        IsDirty = True
        DBJobDsc.Rfc = IDEFJobDsc.Rfc
        DBJobDsc.RfcFlag = SQLFlagConstants.UpdateField
        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                             "JobDsc.Rfc field updated!", _
                             False)
      End If

      If (IDEFJobDsc.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso DBJobDsc.User <> IDEFJobDsc.User Then
        IsDirty = True
        DBJobDsc.User = IDEFJobDsc.User
        DBJobDsc.UserFlag = SQLFlagConstants.UpdateField
        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                             "JobDsc.User field updated!", _
                             False)
      End If

      'Don't update if the record is not dirty.
      If Not IsDirty Then
        ' Returns True without calling Edit, so identical data costs no database write.
        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                             "The JobDsc record matches the record in the database - no update performed", _
                             False)
        Return True
      End If

      'don't update if the flag indicates we cannot do so.
      If Not UpdateFields Then
        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                             "The JobDsc table not updated - UpdateFields Flag is False", _
                             False)
        Return True
      End If

      ' DBJobDsc still holds the WhereEqual key flags from FindRecord alongside the UpdateField
      ' flags set above.
      If DBJobDsc.Edit(Database) = False Then
        mblnError = True
        mblnRetryDocument = True
        ' Retry is requested, and the prior message stays after the new detail.
        mstrLastMessage = "Unable to edit JobDsc record.  Edit Failed!  Will Retry in 5 seconds." & vbCrLf & _
                            GetRecordDetail("JobDsc.UpdateRecord", "Database", DBJobDsc) & vbCrLf & _
                            mstrLastMessage
        meStatusCode = StatusCodes.scUpdateFailure
        Return False
      End If

      EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                           "JobDsc record successfully updated", _
                           False)

      Return True
    Catch ex As Exception
      ' Catches exceptions from linking, comparison, logging or Edit. The record detail shown is
      ' the database copy, not the parsed input.
      mblnError = True
      mblnRetryDocument = True
      mstrLastMessage = "Excepion updating JobDsc record" & vbCrLf & _
                        GetRecordDetail("JobDsc.UpdateRecord", "Database", DBJobDsc) & vbCrLf & _
                         ex.Message & vbCrLf & mstrLastMessage
      meStatusCode = StatusCodes.scUpdateRecordException
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Covers Jbds, Crtm, Edtm, User, Dsbl, Rfc and Trtm but not Job or Desc. For example, input that
  ''' flagged only Dsbl ends with every other listed field equal to the stored value, and its flags
  ''' unchanged.
  ''' </summary>
  Private Sub MergeRecords(ByRef IDEFJobDsc As BelviMex.Interop.quameTo.JobDsc, _
                           ByVal DBJobDsc As BelviMex.Interop.quameTo.JobDsc)
    ' merge some fields that may be stale in the IDEFJobDsc with what was in the Database.
    ' get any fields not filled in by the IDEFJobDsc from the DB.

    If (IDEFJobDsc.JbdsFlag And SQLFlagConstants.UpdateField) = 0 Then IDEFJobDsc.Jbds = DBJobDsc.Jbds
    If (IDEFJobDsc.CrtmFlag And SQLFlagConstants.UpdateField) = 0 Then IDEFJobDsc.Crtm = DBJobDsc.Crtm
    If (IDEFJobDsc.EdtmFlag And SQLFlagConstants.UpdateField) = 0 Then IDEFJobDsc.Edtm = DBJobDsc.Edtm
    If (IDEFJobDsc.UserFlag And SQLFlagConstants.UpdateField) = 0 Then IDEFJobDsc.User = DBJobDsc.User
    If (IDEFJobDsc.DsblFlag And SQLFlagConstants.UpdateField) = 0 Then IDEFJobDsc.Dsbl = DBJobDsc.Dsbl
    If (IDEFJobDsc.RfcFlag And SQLFlagConstants.UpdateField) = 0 Then IDEFJobDsc.Rfc = DBJobDsc.Rfc
    If (IDEFJobDsc.TrtmFlag And SQLFlagConstants.UpdateField) = 0 Then IDEFJobDsc.Trtm = DBJobDsc.Trtm

  End Sub

  ''' <summary>
  ''' Any year up to and including 1970 counts as a default date, as do the two exact values below.
  ''' For example, 1970-06-01 and 1969-12-31 23:59:59 return True, so that time is not stamped on
  ''' the record. 1971-01-01 returns False.
  ''' </summary>
  Private Function IsDefaultDate(ByVal value As Date) As Boolean
    ' Only these two exact values and the year rule below are tested; the month, day and Kind of
    ' any other value play no part.
    Dim ldt As New Date(1960, 12, 31, 23, 59, 59)
    Dim hdt As New Date(1969, 12, 31, 23, 59, 59)

    If value = ldt OrElse _
       value = hdt Then
      Return True
    End If

    ' Only Year is compared, so 1970-12-31 23:59 still counts as default while 1971-01-01 00:00
    ' does not.
    If value.Year <= 1970 Then
      'dttm value is a default date - return true
      Return True
    End If

    'Otherwise, the dttm value is not a default date - return false
    Return False
  End Function

  ''' <summary>
  ''' Returns midnight on 1 January 1970, a value IsDefaultDate reports as a default date.
  ''' </summary>
  Private Function DefaultDate() As Date

    Dim dt As Date

    dt = DateSerial(1970, 1, 1)
    Return dt

  End Function

  ''' <summary>
  ''' Builds the multi-line dump that log and error messages embed, with each field value in single
  ''' quotes. Nothing yields a two-line placeholder, and in the other case the start marker follows
  ''' the header on the same line.
  ''' </summary>
  Friend Function GetRecordDetail(ByVal Section As String, _
                                  ByVal Source As String, _
                                  ByVal JobDsc As BelviMex.Interop.quameTo.JobDsc _
                                  ) As String
    ' Checked first so that a missing record does not throw while an error message is being built.
    If JobDsc Is Nothing Then
      Return "Reported From: " & Section & " [" & Source & "]" & _
        vbCrLf & "<record empty>"
    End If

    Return "Reported From: " & Section & " [" & Source & "]" & _
      "--- start of JobDsc record ---" & _
      vbCrLf & "  JobDsc.Jbds: '" & JobDsc.Jbds.ToString & "'" & _
      vbCrLf & "  JobDsc.Crtm: '" & JobDsc.Crtm.ToString & "'" & _
      vbCrLf & "  JobDsc.Edtm: '" & JobDsc.Edtm.ToString & "'" & _
      vbCrLf & "  JobDsc.Job: '" & JobDsc.Job.ToString & "'" & _
      vbCrLf & "  JobDsc.Desc: '" & JobDsc.Desc.ToString & "'" & _
      vbCrLf & "  JobDsc.User: '" & JobDsc.User.ToString & "'" & _
      vbCrLf & "  JobDsc.Dsbl: '" & JobDsc.Dsbl.ToString & "'" & _
      vbCrLf & "  JobDsc.Rfc: '" & JobDsc.Rfc.ToString & "'" & _
      vbCrLf & "  JobDsc.Trtm: '" & JobDsc.Trtm.ToString & "'" & _
      vbCrLf & "--- end of JobDsc record ---" & vbCrLf
  End Function

#End Region

End Class
