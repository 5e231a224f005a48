' Reconciles one LotSum record parsed from an incoming document with the matching database row,
' then inserts it, updates it, or leaves it alone. Process resets the shared status, stamps times
' and user when the subtype is LotSum, and calls FindRecord to locate the row. The find result and
' the subtype then decide between AddRecord and a MergeRecords plus UpdateRecord pair. Each field
' carries a flag: the WhereEqual bit builds the search, and the UpdateField bit marks values to
' copy and write. Outcomes come back as a Boolean plus the Error, StatusCode, ErrorMessage and
' RetryDocument fields, which each Process call overwrites.
Imports BelviMex.Interop.quameTo
Imports BelviMex.Diagnostics
Imports System.Runtime.InteropServices
''' <summary>
''' One instance can serve many records in turn, because Process clears every status field at its
''' start; callers should read the properties after each call and before the next one.
''' </summary>
Friend Class UDILotSum
  ''' <summary>
  ''' Set True on the failure paths of Process, AddRecord and UpdateRecord; a find exception sets
  ''' only the retry flag and status, leaving this False.
  ''' </summary>
  Private mblnError As Boolean = False
  ''' <summary>
  ''' Holds the most recent message text; the exception and failure paths append the earlier
  ''' message, so the text reads newest first with its earlier context below.
  ''' </summary>
  Private mstrLastMessage As String = ""
  ''' <summary>
  ''' True when a failure may succeed on a later attempt: missing references, find exceptions, and
  ''' insert or edit failures.
  ''' </summary>
  Private mblnRetryDocument As Boolean
  ''' <summary>
  ''' Starts at scNone on every Process call and keeps the code of the last step that set it.
  ''' </summary>
  Private meStatusCode As UDIToolkit.StatusCodes = UDIToolkit.StatusCodes.scNone


  ''' <summary>
  ''' These four read-only properties expose the outcome of the most recent Process call.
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
  ''' Returns True when the record was written, skipped on purpose, or needed no change, and False
  ''' when a key was missing, a lookup failed, a reference was absent, or a write failed. The
  ''' DBPartLot and DBTestDat rows supply the Lot and Test keys. A LotSum row is never inserted or
  ''' changed unless SubType is empty or equals "LotSum".
  ''' </summary>
  Friend Function Process(ByRef EventLogger As EventLogger,
                             ByRef Database As  Interop.quameTo.Database,
                             ByRef IDEFLotSum As LotSum,
                             ByRef DBPartLot As PartLot,
                             ByRef DBTestDat As TestDat,
                             ByVal UpdateFields As Boolean,
                             ByVal SubType As String,
                             ByRef DBUser As EmplInf,
                             ByVal Crtm As Date,
                             ByVal Edtm As Date
                            ) As Boolean

    ' Resetting here stops an error, message or retry flag from an earlier record leaking into
    ' this result.
    mblnError = False
    mstrLastMessage = ""
    mblnRetryDocument = False
    meStatusCode = UDIToolkit.StatusCodes.scNone

    ' Start marker in the log for this record's processing.
    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Processing LotSum record!", False)

    'No need to process LotSum set to null
    If IDEFLotSum Is Nothing Then
      ' A missing LotSum section counts as success and leaves the reset status untouched.
      EventLogger.LogEvent(EventLogger.EventSeverity.Information, "LotSum record not available", False)
      Return True
    End If

    'Make sure the Crtm and Edtm are set.
    If StrComp(SubType, "LotSum", CompareMethod.Text) = 0 Then
      ' Dates IsDefaultDate treats as unset, any year up to 1970, leave the parsed value and flag
      ' alone. Real dates are converted to UTC and flagged for writing.
      If Not IsDefaultDate(Crtm) Then
        IDEFLotSum.Crtm = Crtm.ToUniversalTime
        IDEFLotSum.CrtmFlag = SQLFlagConstants.UpdateField
      End If

      ' Same rule for the edit time. Once flagged, this value also drives the stale-data check in
      ' UpdateRecord.
      If Not IsDefaultDate(Edtm) Then
        IDEFLotSum.Edtm = Edtm.ToUniversalTime
        IDEFLotSum.EdtmFlag = SQLFlagConstants.UpdateField
      End If
      ' The user row fills in User only when the parsed record has not already flagged its own
      ' User for update, so a parsed value wins.
      If (Not DBUser Is Nothing) AndAlso ((IDEFLotSum.UserFlag And SQLFlagConstants.UpdateField) <> SQLFlagConstants.UpdateField) Then
        IDEFLotSum.User = DBUser.Empl
        IDEFLotSum.UserFlag = SQLFlagConstants.UpdateField
      End If
    End If

    ' Set by exactly one Select branch below and returned after the COM release.
    Dim blnSuccess As Boolean
    ' Serves as the search template built in FindRecord. After a successful find it holds the
    ' stored values that MergeRecords and UpdateRecord read.
    Dim DBLotSum As LotSum = New LotSum

    ' Each branch sets blnSuccess and falls through to the release below, with no early return
    ' inside the Select.
    Select Case FindRecord(EventLogger, Database, IDEFLotSum, DBLotSum, DBPartLot, DBTestDat, SubType, DBUser)

      ' FindRecord has already logged the detail and set scMissingForeignKey; this overwrites the
      ' message with a shorter one.
      Case UDIToolkit.FindResults.MissingRequiredKey
        mblnError = True
        mstrLastMessage = "Missing Required Keys for LotSum record"
        EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
        blnSuccess = False

      ' No stored row exists yet.
      Case UDIToolkit.FindResults.RecordNotFound
        ' do not try to add to the table if this goes against the concept of the table (ie TestDat passed in but the Subtype is not TestDat)
        If SubType.Length > 0 And StrComp(SubType, "LotSum", CompareMethod.Text) <> 0 Then
          EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Add Record Skipped for LotSum because it was sourced from " + SubType + " table", False)
          ' Marks the whole document for retry, since this LotSum row was expected to exist
          ' already.
          meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
          mblnRetryDocument = True
          blnSuccess = False
        Else
          mstrLastMessage = "Performing Insert of LotSum record."
          meStatusCode = UDIToolkit.StatusCodes.scNone
          blnSuccess = AddRecord(EventLogger, Database, IDEFLotSum, DBLotSum, SubType, DBPartLot, DBTestDat, DBUser)
        End If

      ' The row exists; what happens next depends on which section supplied the data.
      Case UDIToolkit.FindResults.Success
        ' do not update/add to the table if this goes against the concept of the table (ie TestDat passed in but the Subtype is not TestDat)
        If SubType.Length > 0 And StrComp(SubType, "LotSum", CompareMethod.Text) <> 0 Then
          EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Update Record Skipped for LotSum because it was sourced from " + SubType + " table", False)
          ' Under a foreign subtype the stored row is passed to the parsed record's AddRec, and
          ' the call reports success without any database write.
          IDEFLotSum.AddRec(DBLotSum)
          blnSuccess = True
        Else
          mstrLastMessage = "Performing Update on LotSum record"
          ' MergeRecords must run after the find has filled DBLotSum, so unflagged fields of the
          ' parsed record take the stored values.
          MergeRecords(IDEFLotSum, DBLotSum)
          meStatusCode = UDIToolkit.StatusCodes.scNone
          blnSuccess = UpdateRecord(EventLogger, Database, IDEFLotSum, DBLotSum, DBPartLot, DBTestDat, UpdateFields, DBUser)
        End If

      ' FindRecord has already set the message and scFindRecordException; this branch only asks
      ' for a retry.
      Case UDIToolkit.FindResults.FindException
        mblnRetryDocument = True
        blnSuccess = False

      ' Guards against any FindResults value not handled above; marked as an error with no retry.
      Case Else
        mblnError = True
        mblnRetryDocument = False
        EventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
        meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
        blnSuccess = False
    End Select

    ' Frees the COM wrapper for the search record on every branch. The parsed record and the other
    ' rows stay with the caller.
    Marshal.ReleaseComObject(DBLotSum)
    Return blnSuccess


  End Function


  ''' <summary>
  ''' Fills DBLotSum with WhereEqual criteria and calls Find. Returns Success when a row matches,
  ''' RecordNotFound when none does, MissingRequiredKey when the Lot or Test key is absent, and
  ''' FindException when the lookup throws. On Success, DBLotSum holds the stored values the later
  ''' steps compare against.
  ''' </summary>
  Private Function FindRecord(ByRef EventLogger As EventLogger,
                              ByRef Database As Interop.quameTo.Database,
                              ByRef IDEFLotSum As LotSum,
                              ByRef DBLotSum As LotSum,
                              ByRef DBPartLot As PartLot,
                              ByRef DBTestDat As TestDat,
                              ByRef SubType As String,
                              ByRef DBUser As EmplInf
                             ) As UDIToolkit.FindResults

    ' Any exception from building the criteria or from Find is turned into a FindException result
    ' rather than thrown.
    Try

      'build a composite index based on the values in the XML document

      ' the lot does not come from the Section Parsing so we must set it from the PartLot
      ' Order is important for efficiency of the Database
      ' Set in order

      'LotSum.Ltsm =?
      If IDEFLotSum.Ltsm <> 0 Then
        ' Only fields flagged WhereEqual become search criteria; the other fields stay unset.
        DBLotSum.Ltsm = IDEFLotSum.Ltsm
        DBLotSum.LtsmFlag = SQLFlagConstants.WhereEqual
      Else
        'LotSum.Lot=?
        If DBPartLot Is Nothing OrElse DBPartLot.Lot = 0 Then
          mstrLastMessage = "Missing Required key LotSum.Lot"
          ' The log shows both the parsed record and the search criteria built so far, so a
          ' missing key can be traced to its source.
          EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("LotSum.FindRecord", "Parsed from XML", IDEFLotSum) & vbCrLf & "Search " & GetRecordDetail("LotSum.FindRecord", "Parsed from XML", DBLotSum), False)
          meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
          Return UDIToolkit.FindResults.MissingRequiredKey
        End If

        ' Lot comes from the PartLot row, not from the parsed record.
        DBLotSum.Lot = DBPartLot.Lot
        DBLotSum.LotFlag = SQLFlagConstants.WhereEqual

        'LotSum.Test=?
        If DBTestDat Is Nothing OrElse DBTestDat.Test = 0 Then
          mstrLastMessage = "Missing Required key LotSum.Test"
          EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("LotSum.FindRecord", "Parsed from XML", IDEFLotSum) & vbCrLf & "Search " & GetRecordDetail("LotSum.FindRecord", "Parsed from XML", DBLotSum), False)
          meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
          Return UDIToolkit.FindResults.MissingRequiredKey
        End If
        ' Together with Lot this forms the composite criteria.
        DBLotSum.Test = DBTestDat.Test
        DBLotSum.TestFlag = SQLFlagConstants.WhereEqual
      End If

      ' False from Find means no matching row.
      If Not DBLotSum.Find(Database, 0) Then

        'Record not found - return the error
        mstrLastMessage = "Record not found in LotSum table"
        EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("LotSum.FindRecord", "Parsed from XML", IDEFLotSum) & vbCrLf & "Search " & GetRecordDetail("LotSum.FindRecord", "Parsed from XML", DBLotSum), False)
        ' Process decides from the subtype whether this leads to an insert or a retry.
        meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
        Return UDIToolkit.FindResults.RecordNotFound

      Else

        'Record is found -  set the actions to either Add or Update so the
        'calling program can carry-out the database operation
        mstrLastMessage = "Record found in LotSum table"
        ' Success leaves the found values in DBLotSum for Process to merge and update.
        EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
        Return UDIToolkit.FindResults.Success
      End If

    Catch ex As Exception

      ' The retry flag is set but mblnError is not; Process reads the FindException result
      ' instead.
      mblnRetryDocument = True
      mstrLastMessage = "Exception during LotSum Find" & vbCrLf & _
                        GetRecordDetail("LotSum.FindRecord", "Parsed from XML", IDEFLotSum) & vbCrLf & _
                        GetRecordDetail("LotSum.FindRecord", "Database", DBLotSum) & vbCrLf & _
                        ex.Message & vbCrLf & _
                        mstrLastMessage
      meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
      Return UDIToolkit.FindResults.FindException

    End Try

  End Function

  ''' <summary>
  ''' Inserts the parsed record and returns True on success. A failed Add or an exception sets the
  ''' error and retry flags and an insert status code, then returns False. Process only calls this
  ''' when SubType is empty or "LotSum".
  ''' </summary>
  Private Function AddRecord(ByRef EventLogger As EventLogger,
                                ByRef Database As Interop.quameTo.Database,
                                ByRef IDEFLotSum As LotSum,
                                ByRef DBLotSum As LotSum,
                                ByRef SubType As String,
                                ByRef DBPartLot As PartLot,
                                ByRef DBTestDat As TestDat,
                                ByRef DBUser as EmplInf
                               ) As Boolean

    Try

      'Set ALL thekeys - updatefield
      ' this includes the Required keys, and any other keys that you want to set
      ' also set any other keys that you want the database to set for you, such as Lot, and time stamps
      ' ALL Section Foreign Keys of the other Section into this Section, ie TestDat into LotSum
      ' want to set all foreign keys here since we already know that they exist, other than Hsmp, or time stamps (set in the find)

      If Not DBPartLot Is Nothing Then
        ' Foreign keys are copied from the related rows and flagged for writing, overriding any
        ' parsed values.
        IDEFLotSum.Lot = DBPartLot.Lot
        IDEFLotSum.LotFlag = SQLFlagConstants.UpdateField
      End If

      If Not DBTestDat Is Nothing Then
        IDEFLotSum.Test = DBTestDat.Test
        IDEFLotSum.TestFlag = SQLFlagConstants.UpdateField
      End If
      ' Runs when SubType is not "LotSum", which in practice means an empty SubType. Example:
      ' SubType "" stamps both Crtm and Edtm with the current UTC time, replacing values set by
      ' Process.
      If StrComp(SubType, "LotSum", CompareMethod.Text) <> 0 Then
        IDEFLotSum.Crtm = Now().ToUniversalTime
        IDEFLotSum.CrtmFlag = SQLFlagConstants.UpdateField
        IDEFLotSum.Edtm = Now().ToUniversalTime
        IDEFLotSum.EdtmFlag = SQLFlagConstants.UpdateField
      End If
      '!!!! PARENT SECTIONS !!!!!!!
      ' do not Update other orphan 'parent' sections, such as testsum
      ' unless you first set all foriegn keys, primary keys, and unique indexes to be updated on this record

      If IDEFLotSum.Ltsm = 0 Then
        'do not specify Ltsm since it is autokey
        If Not IDEFLotSum.Add(Database, DatabaseAddConstants.NoAutomaticDate) Then
          mblnError = True
          mblnRetryDocument = True
          mstrLastMessage = "Failure adding LotSum record." & vbCrLf & GetRecordDetail("LotSum.AddRecord", "Parsed from XML", IDEFLotSum) & vbCrLf & mstrLastMessage
          meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
          Return False
        End If
      Else
        ' A nonzero Ltsm takes this other Add option, given as a raw enum value.
        If Not IDEFLotSum.Add(Database, CType(1610612736, DatabaseAddConstants)) Then
          mblnError = True
          mblnRetryDocument = True
          mstrLastMessage = "Failure adding LotSum record.  Will Retry." & vbCrLf & GetRecordDetail("LotSum.AddRecord", "Parsed from XML", IDEFLotSum) & vbCrLf & mstrLastMessage
          meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
          Return False
        Else
          EventLogger.LogEvent(EventLogger.EventSeverity.Information, "LotSum record successfully added to database", False)
        End If
      End If
      ' Reached only after either Add branch succeeds.
      EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Record successfully saved to LotSum table.", False)
      Return True

    Catch ex As Exception

      'Record not updated
      mblnError = True
      mblnRetryDocument = True
      mstrLastMessage = "Exception adding LotSum record" & vbCrLf & GetRecordDetail("LotSum.AddRecord", "Parsed from XML", IDEFLotSum) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
      meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
      Return False

    End Try

  End Function

  ''' <summary>
  ''' Copies each parsed field flagged for update and differing from the stored value into DBLotSum,
  ''' flags it, and calls Edit only when something changed. Returns True when the edit succeeds or
  ''' nothing needs writing, including stale or disabled updates. Returns False only when Edit fails
  ''' or an exception is thrown.
  ''' </summary>
  Private Function UpdateRecord(ByRef EventLogger As EventLogger,
                                ByRef Database As Interop.quameTo.Database,
                                ByRef IDEFLotSum As LotSum,
                                ByRef DBLotSum As LotSum,
                                ByRef DBPartLot As PartLot,
                                ByRef DBTestDat As TestDat,
                                ByVal UpdateFields As Boolean,
                                ByRef DBUser as EmplInf
                               ) As Boolean

    'Description: Updates the LotSum record based on data in the IDEF
    '             If values have been provided in the IDEF for fields that
    '             should not be modified, the IDEF values are ignored
    '             (e.g. Lot, EmplInf Lineage)

    Dim blnFieldsUpdated As Boolean

    'Check the last edit time against the saved edit time

    If (IDEFLotSum.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
      If IDEFLotSum.Edtm <= DBLotSum.Edtm Then
        mstrLastMessage = "Stale LotSum data detected - Update Aborted"
        EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Edit Times: IDEF[" & IDEFLotSum.Edtm.ToString & "] <= DB[" & DBLotSum.Edtm.ToString & "]", False)
        Return True
      End If
    End If

    ' we have already told it to use it
    ' so just update the fields
    If Not UpdateFields Then
      mstrLastMessage = "LotSum record found - Updates Disabled!"
      EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
      Return True
    End If

    ' update all values in the Database from the XML values

    Try

      ' Set all values for keys that you want to update

      If Not DBPartLot Is Nothing Then
        ' Lot and Test are set on the parsed record only. No block below copies them into
        ' DBLotSum, so the stored keys stay unchanged.
        IDEFLotSum.Lot = DBPartLot.Lot
        IDEFLotSum.LotFlag = SQLFlagConstants.UpdateField
      End If

      If Not DBTestDat Is Nothing Then
        IDEFLotSum.Test = DBTestDat.Test
        IDEFLotSum.TestFlag = SQLFlagConstants.UpdateField
      End If

      ' Compare all values to see if there is a change
      ' then add them to the database record

      If (IDEFLotSum.CrtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
        If DBLotSum.Crtm <> IDEFLotSum.Crtm Then
          blnFieldsUpdated = True
          DBLotSum.Crtm = IDEFLotSum.Crtm
          DBLotSum.CrtmFlag = SQLFlagConstants.UpdateField
          EventLogger.LogEvent(EventLogger.EventSeverity.Information, "LotSum.Crtm field updated!", False)
        End If
      End If

      If (IDEFLotSum.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
        If DBLotSum.Edtm <> IDEFLotSum.Edtm Then
          blnFieldsUpdated = True
          DBLotSum.Edtm = IDEFLotSum.Edtm
          DBLotSum.EdtmFlag = SQLFlagConstants.UpdateField
          EventLogger.LogEvent(EventLogger.EventSeverity.Information, "LotSum.Edtm field updated!", False)
        End If
      End If

      ' Fields compared by this pattern run from Usl through Rfc, plus User. Trtm is not compared,
      ' so it never changes on update.
      If (IDEFLotSum.UslFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
        If DBLotSum.Usl <> IDEFLotSum.Usl Then
          blnFieldsUpdated = True
          DBLotSum.Usl = IDEFLotSum.Usl
          DBLotSum.UslFlag = SQLFlagConstants.UpdateField
          EventLogger.LogEvent(EventLogger.EventSeverity.Information, "LotSum.Usl field updated!", False)
        End If
      End If

      If (IDEFLotSum.TarFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
        If DBLotSum.Tar <> IDEFLotSum.Tar Then
          blnFieldsUpdated = True
          DBLotSum.Tar = IDEFLotSum.Tar
          DBLotSum.TarFlag = SQLFlagConstants.UpdateField
          EventLogger.LogEvent(EventLogger.EventSeverity.Information, "LotSum.Tar field updated!", False)
        End If
      End If

      If (IDEFLotSum.LslFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
        If DBLotSum.Lsl <> IDEFLotSum.Lsl Then
          blnFieldsUpdated = True
          DBLotSum.Lsl = IDEFLotSum.Lsl
          DBLotSum.LslFlag = SQLFlagConstants.UpdateField
          EventLogger.LogEvent(EventLogger.EventSeverity.Information, "LotSum.Lsl field updated!", False)
        End If
      End If

      If (IDEFLotSum.UrlFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
        If DBLotSum.Url <> IDEFLotSum.Url Then
          blnFieldsUpdated = True
          DBLotSum.Url = IDEFLotSum.Url
          DBLotSum.UrlFlag = SQLFlagConstants.UpdateField
          EventLogger.LogEvent(EventLogger.EventSeverity.Information, "LotSum.Url field updated!", False)
        End If
      End If

      If (IDEFLotSum.LrlFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
        If DBLotSum.Lrl <> IDEFLotSum.Lrl Then
          blnFieldsUpdated = True
          DBLotSum.Lrl = IDEFLotSum.Lrl
          DBLotSum.LrlFlag = SQLFlagConstants.UpdateField
          EventLogger.LogEvent(EventLogger.EventSeverity.Information, "LotSum.Lrl field updated!", False)
        End If
      End If

      If (IDEFLotSum.EflagFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
        If DBLotSum.Eflag <> IDEFLotSum.Eflag Then
          blnFieldsUpdated = True
          DBLotSum.Eflag = IDEFLotSum.Eflag
          DBLotSum.EflagFlag = SQLFlagConstants.UpdateField
          EventLogger.LogEvent(EventLogger.EventSeverity.Information, "LotSum.Eflag field updated!", False)
        End If
      End If

      If (IDEFLotSum.CntFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
        If DBLotSum.Cnt <> IDEFLotSum.Cnt Then
          blnFieldsUpdated = True
          DBLotSum.Cnt = IDEFLotSum.Cnt
          DBLotSum.CntFlag = SQLFlagConstants.UpdateField
          EventLogger.LogEvent(EventLogger.EventSeverity.Information, "LotSum.Cnt field updated!", False)
        End If
      End If

      If (IDEFLotSum.MeanFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
        If DBLotSum.Mean <> IDEFLotSum.Mean Then
          blnFieldsUpdated = True
          DBLotSum.Mean = IDEFLotSum.Mean
          DBLotSum.MeanFlag = SQLFlagConstants.UpdateField
          EventLogger.LogEvent(EventLogger.EventSeverity.Information, "LotSum.Mean field updated!", False)
        End If
      End If

      If (IDEFLotSum.SpFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
        If DBLotSum.Sp <> IDEFLotSum.Sp Then
          blnFieldsUpdated = True
          DBLotSum.Sp = IDEFLotSum.Sp
          DBLotSum.SpFlag = SQLFlagConstants.UpdateField
          EventLogger.LogEvent(EventLogger.EventSeverity.Information, "LotSum.Sp field updated!", False)
        End If
      End If

      If (IDEFLotSum.MinFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
        If DBLotSum.Min <> IDEFLotSum.Min Then
          blnFieldsUpdated = True
          DBLotSum.Min = IDEFLotSum.Min
          DBLotSum.MinFlag = SQLFlagConstants.UpdateField
          EventLogger.LogEvent(EventLogger.EventSeverity.Information, "LotSum.Min field updated!", False)
        End If
      End If

      If (IDEFLotSum.MaxFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
        If DBLotSum.Max <> IDEFLotSum.Max Then
          blnFieldsUpdated = True
          DBLotSum.Max = IDEFLotSum.Max
          DBLotSum.MaxFlag = SQLFlagConstants.UpdateField
          EventLogger.LogEvent(EventLogger.EventSeverity.Information, "LotSum.Max field updated!", False)
        End If
      End If

      If (IDEFLotSum.OosFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
        If DBLotSum.Oos <> IDEFLotSum.Oos Then
          blnFieldsUpdated = True
          DBLotSum.Oos = IDEFLotSum.Oos
          DBLotSum.OosFlag = SQLFlagConstants.UpdateField
          EventLogger.LogEvent(EventLogger.EventSeverity.Information, "LotSum.Oos field updated!", False)
        End If
      End If

      If (IDEFLotSum.OorFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
        If DBLotSum.Oor <> IDEFLotSum.Oor Then
          blnFieldsUpdated = True
          DBLotSum.Oor = IDEFLotSum.Oor
          DBLotSum.OorFlag = SQLFlagConstants.UpdateField
          EventLogger.LogEvent(EventLogger.EventSeverity.Information, "LotSum.Oor field updated!", False)
        End If
      End If

      If (IDEFLotSum.EvctFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
        If DBLotSum.Evct <> IDEFLotSum.Evct Then
          blnFieldsUpdated = True
          DBLotSum.Evct = IDEFLotSum.Evct
          DBLotSum.EvctFlag = SQLFlagConstants.UpdateField
          EventLogger.LogEvent(EventLogger.EventSeverity.Information, "LotSum.Evct field updated!", False)
        End If
      End If

      If (IDEFLotSum.PpFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
        If DBLotSum.Pp <> IDEFLotSum.Pp Then
          blnFieldsUpdated = True
          DBLotSum.Pp = IDEFLotSum.Pp
          DBLotSum.PpFlag = SQLFlagConstants.UpdateField
          EventLogger.LogEvent(EventLogger.EventSeverity.Information, "LotSum.Pp field updated!", False)
        End If
      End If

      If (IDEFLotSum.PpkFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
        If DBLotSum.Ppk <> IDEFLotSum.Ppk Then
          blnFieldsUpdated = True
          DBLotSum.Ppk = IDEFLotSum.Ppk
          DBLotSum.PpkFlag = SQLFlagConstants.UpdateField
          EventLogger.LogEvent(EventLogger.EventSeverity.Information, "LotSum.Ppk field updated!", False)
        End If
      End If

      If (IDEFLotSum.SttmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
        If DBLotSum.Sttm <> IDEFLotSum.Sttm Then
          blnFieldsUpdated = True
          DBLotSum.Sttm = IDEFLotSum.Sttm
          DBLotSum.SttmFlag = SQLFlagConstants.UpdateField
          EventLogger.LogEvent(EventLogger.EventSeverity.Information, "LotSum.Sttm field updated!", False)
        End If
      End If

      If (IDEFLotSum.FntmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
        If DBLotSum.Fntm <> IDEFLotSum.Fntm Then
          blnFieldsUpdated = True
          DBLotSum.Fntm = IDEFLotSum.Fntm
          DBLotSum.FntmFlag = SQLFlagConstants.UpdateField
          EventLogger.LogEvent(EventLogger.EventSeverity.Information, "LotSum.Fntm field updated!", False)
        End If
      End If

      ' A parsed User filled in from DBUser in Process reaches the database through this
      ' comparison.
      If (IDEFLotSum.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
        If DBLotSum.User <> IDEFLotSum.User Then
          blnFieldsUpdated = True
          DBLotSum.User = IDEFLotSum.User
          DBLotSum.UserFlag = SQLFlagConstants.UpdateField
          EventLogger.LogEvent(EventLogger.EventSeverity.Information, "LotSum.User field updated!", False)
        End If
      End If

      If (IDEFLotSum.DsblFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
        If DBLotSum.Dsbl <> IDEFLotSum.Dsbl Then
          blnFieldsUpdated = True
          DBLotSum.Dsbl = IDEFLotSum.Dsbl
          DBLotSum.DsblFlag = SQLFlagConstants.UpdateField
          EventLogger.LogEvent(EventLogger.EventSeverity.Information, "LotSum.Dsbl field updated!", False)
        End If
      End If

      If (IDEFLotSum.RfcFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
        If DBLotSum.Rfc <> IDEFLotSum.Rfc Then
          blnFieldsUpdated = True
          DBLotSum.Rfc = IDEFLotSum.Rfc
          DBLotSum.RfcFlag = SQLFlagConstants.UpdateField
          EventLogger.LogEvent(EventLogger.EventSeverity.Information, "LotSum.Rfc field updated!", False)
        End If
      End If

      If (IDEFLotSum.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
        If DBLotSum.User <> IDEFLotSum.User Then
          blnFieldsUpdated = True
          DBLotSum.User = IDEFLotSum.User
          DBLotSum.UserFlag = SQLFlagConstants.UpdateField
          EventLogger.LogEvent(EventLogger.EventSeverity.Information, "LotSum.User field updated!", False)
        End If
      End If

      'no need to update the database if we didn't change anything
      If Not blnFieldsUpdated Then
        EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The LotSum record matches the record in the database - no update performed", False)
        Return True
      End If

      If Not UpdateFields Then
        EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The LotSum table not updated - UpdateFields Flag is False", False)
        Return True
      End If

      ' DBLotSum is the found row, so Edit writes the stored record with only the changed fields
      ' flagged.
      If Not DBLotSum.Edit(Database) Then
        mblnError = True
        mblnRetryDocument = True
        ' The stored values, including the changes just applied, are logged with the failure.
        mstrLastMessage = "Unable to edit LotSum record.  Edit Failed!  Will Retry in 5 seconds." & vbCrLf & GetRecordDetail("LotSum.UpdateRecord", "Database", DBLotSum) & vbCrLf & mstrLastMessage
        meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
        Return False
      Else
        EventLogger.LogEvent(EventLogger.EventSeverity.Information, "LotSum record successfully updated", False)
      End If
      Return True

    Catch ex As Exception

      'A record was found but the edit failed
      mblnError = True
      mblnRetryDocument = True
      mstrLastMessage = "Excepion updating LotSum record" & vbCrLf & GetRecordDetail("LotSum.UpdateRecord", "Database", DBLotSum) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
      meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
      Return False

    End Try

  End Function

  ''' <summary>
  ''' For every field whose UpdateField bit is clear in the parsed record, copies the stored value
  ''' across, including Ltsm and Trtm. Flags are left unchanged, so UpdateRecord still sees only the
  ''' originally flagged fields as candidates. Example: an unflagged parsed Ltsm of 0 takes the
  ''' stored Ltsm.
  ''' </summary>
  Private Sub MergeRecords(ByRef IDEFLotSum As LotSum, ByVal DBLotSum As LotSum)
    ' if the updateflags are not set then set them
    ' by copying the values from the DB record to the IDEFRecord.
    ' the Idef Record is the one that will get written
    If (IDEFLotSum.LtsmFlag And  SQLFlagConstants.UpdateField) = 0 Then
      IDEFLotSum.Ltsm = DBLotSum.Ltsm
    End If
    If (IDEFLotSum.CrtmFlag And  SQLFlagConstants.UpdateField) = 0 Then
      IDEFLotSum.Crtm = DBLotSum.Crtm
    End If
    If (IDEFLotSum.EdtmFlag And  SQLFlagConstants.UpdateField) = 0 Then
      IDEFLotSum.Edtm = DBLotSum.Edtm
    End If
    If (IDEFLotSum.UslFlag And  SQLFlagConstants.UpdateField) = 0 Then
      IDEFLotSum.Usl = DBLotSum.Usl
    End If
    If (IDEFLotSum.TarFlag And  SQLFlagConstants.UpdateField) = 0 Then
      IDEFLotSum.Tar = DBLotSum.Tar
    End If
    If (IDEFLotSum.LslFlag And  SQLFlagConstants.UpdateField) = 0 Then
      IDEFLotSum.Lsl = DBLotSum.Lsl
    End If
    If (IDEFLotSum.UrlFlag And  SQLFlagConstants.UpdateField) = 0 Then
      IDEFLotSum.Url = DBLotSum.Url
    End If
    If (IDEFLotSum.LrlFlag And  SQLFlagConstants.UpdateField) = 0 Then
      IDEFLotSum.Lrl = DBLotSum.Lrl
    End If
    If (IDEFLotSum.EflagFlag And  SQLFlagConstants.UpdateField) = 0 Then
      IDEFLotSum.Eflag = DBLotSum.Eflag
    End If
    If (IDEFLotSum.CntFlag And  SQLFlagConstants.UpdateField) = 0 Then
      IDEFLotSum.Cnt = DBLotSum.Cnt
    End If
    If (IDEFLotSum.MeanFlag And  SQLFlagConstants.UpdateField) = 0 Then
      IDEFLotSum.Mean = DBLotSum.Mean
    End If
    If (IDEFLotSum.SpFlag And  SQLFlagConstants.UpdateField) = 0 Then
      IDEFLotSum.Sp = DBLotSum.Sp
    End If
    If (IDEFLotSum.MinFlag And  SQLFlagConstants.UpdateField) = 0 Then
      IDEFLotSum.Min = DBLotSum.Min
    End If
    If (IDEFLotSum.MaxFlag And  SQLFlagConstants.UpdateField) = 0 Then
      IDEFLotSum.Max = DBLotSum.Max
    End If
    If (IDEFLotSum.OosFlag And  SQLFlagConstants.UpdateField) = 0 Then
      IDEFLotSum.Oos = DBLotSum.Oos
    End If
    If (IDEFLotSum.OorFlag And  SQLFlagConstants.UpdateField) = 0 Then
      IDEFLotSum.Oor = DBLotSum.Oor
    End If
    If (IDEFLotSum.EvctFlag And  SQLFlagConstants.UpdateField) = 0 Then
      IDEFLotSum.Evct = DBLotSum.Evct
    End If
    If (IDEFLotSum.PpFlag And  SQLFlagConstants.UpdateField) = 0 Then
      IDEFLotSum.Pp = DBLotSum.Pp
    End If
    If (IDEFLotSum.PpkFlag And  SQLFlagConstants.UpdateField) = 0 Then
      IDEFLotSum.Ppk = DBLotSum.Ppk
    End If
    If (IDEFLotSum.SttmFlag And  SQLFlagConstants.UpdateField) = 0 Then
      IDEFLotSum.Sttm = DBLotSum.Sttm
    End If
    If (IDEFLotSum.FntmFlag And  SQLFlagConstants.UpdateField) = 0 Then
      IDEFLotSum.Fntm = DBLotSum.Fntm
    End If
    If (IDEFLotSum.UserFlag And  SQLFlagConstants.UpdateField) = 0 Then
      IDEFLotSum.User = DBLotSum.User
    End If
    If (IDEFLotSum.DsblFlag And  SQLFlagConstants.UpdateField) = 0 Then
      IDEFLotSum.Dsbl = DBLotSum.Dsbl
    End If
    If (IDEFLotSum.RfcFlag And  SQLFlagConstants.UpdateField) = 0 Then
      IDEFLotSum.Rfc = DBLotSum.Rfc
    End If
    If (IDEFLotSum.TrtmFlag And  SQLFlagConstants.UpdateField) = 0 Then
      IDEFLotSum.Trtm = DBLotSum.Trtm
    End If

  End Sub
  ''' <summary>
  ''' Returns True for the two listed timestamps and for any date whose year is 1970 or earlier,
  ''' including the Date default of year 1. Example: 1971-01-01 returns False, and 1969-12-31
  ''' 23:59:59 returns True.
  ''' </summary>
  Private Function IsDefaultDate(ByVal value As Date) As Boolean
    'All date fields should default to null.
    'Check for various date values in case date value was converted at some point.
    Dim datDefault As Date = New Date(1960, 12, 31, 23, 59, 59)
    Dim datDefault2 As Date = New Date(1969, 12, 31, 23, 59, 59)

    If value = datDefault Then Return True
    If value = datDefault2 Then Return True

    ' This year test covers every date up to the end of 1970, whatever its time.
    If value.Year <= 1970 Then Return True
    Return False


  End Function


  ''' <summary>
  ''' Returns 1970-01-01 at midnight, a date IsDefaultDate also classes as default, since its year
  ''' is 1970.
  ''' </summary>
  Private Function DefaultDate() As Date

    Return DateSerial(1970, 1, 1)

  End Function

  ''' <summary>
  ''' Builds a multi-line text dump of every LotSum field for the log and error messages. Section
  ''' names the calling step and Source tells parsed data from database data.
  ''' </summary>
  Friend Function GetRecordDetail( ByVal Section As String,
                               ByVal Source As String,
                               ByVal LotSum As Interop.quameTo.LotSum
                            ) As String

    ' A missing record gives a short marker instead of the field dump, so the failure paths can
    ' log without a null check.
    If LotSum Is Nothing Then Return "Reported From: " & Section & " [" & Source & "]" & vbCrLf & "<record empty>"

    ' Each field is shown through its ToString form between quotes, so empty values are still
    ' visible.
    Return "Reported From: " & Section & " [" & Source & "]" & "--- start of LotSum record ---" & vbCrLf &
           "  LotSum.Ltsm: '" & LotSum.Ltsm.ToString & "'" & vbCrLf &
           "  LotSum.Crtm: '" & LotSum.Crtm.ToString & "'" & vbCrLf &
           "  LotSum.Edtm: '" & LotSum.Edtm.ToString & "'" & vbCrLf &
           "  LotSum.Lot: '" & LotSum.Lot.ToString & "'" & vbCrLf &
           "  LotSum.Test: '" & LotSum.Test.ToString & "'" & vbCrLf &
           "  LotSum.Usl: '" & LotSum.Usl.ToString & "'" & vbCrLf &
           "  LotSum.Tar: '" & LotSum.Tar.ToString & "'" & vbCrLf &
           "  LotSum.Lsl: '" & LotSum.Lsl.ToString & "'" & vbCrLf &
           "  LotSum.Url: '" & LotSum.Url.ToString & "'" & vbCrLf &
           "  LotSum.Lrl: '" & LotSum.Lrl.ToString & "'" & vbCrLf &
           "  LotSum.Eflag: '" & LotSum.Eflag.ToString & "'" & vbCrLf &
           "  LotSum.Cnt: '" & LotSum.Cnt.ToString & "'" & vbCrLf &
           "  LotSum.Mean: '" & LotSum.Mean.ToString & "'" & vbCrLf &
           "  LotSum.Sp: '" & LotSum.Sp.ToString & "'" & vbCrLf &
           "  LotSum.Min: '" & LotSum.Min.ToString & "'" & vbCrLf &
           "  LotSum.Max: '" & LotSum.Max.ToString & "'" & vbCrLf &
           "  LotSum.Oos: '" & LotSum.Oos.ToString & "'" & vbCrLf &
           "  LotSum.Oor: '" & LotSum.Oor.ToString & "'" & vbCrLf &
           "  LotSum.Evct: '" & LotSum.Evct.ToString & "'" & vbCrLf &
           "  LotSum.Pp: '" & LotSum.Pp.ToString & "'" & vbCrLf &
           "  LotSum.Ppk: '" & LotSum.Ppk.ToString & "'" & vbCrLf &
           "  LotSum.Sttm: '" & LotSum.Sttm.ToString & "'" & vbCrLf &
           "  LotSum.Fntm: '" & LotSum.Fntm.ToString & "'" & vbCrLf &
           "  LotSum.User: '" & LotSum.User.ToString & "'" & vbCrLf &
           "  LotSum.Dsbl: '" & LotSum.Dsbl.ToString & "'" & vbCrLf &
           "  LotSum.Rfc: '" & LotSum.Rfc.ToString & "'" & vbCrLf &
           "  LotSum.Trtm: '" & LotSum.Trtm.ToString & "'" & vbCrLf &
           "--- end of LotSum record ---" & vbCrLf
  End Function

End Class
