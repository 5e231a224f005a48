' Reconciles one measurement-type record parsed from a document (IDEFMeasTyp) with its row in the
' database. Process first stamps supplied times and user when the subtype is MeasTyp. FindRecord
' then looks the row up by Mtyp or Name, and its result picks insert, update, skip or failure. For
' an existing row, MergeRecords fills the parsed record's unsupplied fields from the database
' copy, then UpdateRecord copies changed, supplied fields onto that copy and calls Edit. Every
' path reports through four shared result fields that Process clears on entry, so callers read the
' properties after each call.
Imports System.Diagnostics
Imports System.Xml

''' <summary>
''' The fields below hold only the outcome of the most recent Process call and are overwritten by
''' the next one, so read the properties before calling Process again.
''' </summary>
Friend Class UDIMeasTyp
  Dim mblnError As Boolean = False
  Dim mstrLastMessage As String = ""
  ''' <summary>
  ''' True after a find exception, an insert or update failure, or a subtype-sourced record that is
  ''' absent; it stays False for missing keys and for an unrecognized find result.
  ''' </summary>
  Dim mblnRetryDocument As Boolean
  Dim meStatusCode As UDIToolkit.StatusCodes = UDIToolkit.StatusCodes.scNone


  ''' <summary>
  ''' Set for missing keys, insert or update failures and exceptions, and an unrecognized find
  ''' result; a find exception sets only RetryDocument, so Error stays False then.
  ''' </summary>
  Friend ReadOnly Property [Error]() As Boolean
    Get
      Return Me.mblnError
    End Get
  End Property

  Friend ReadOnly Property StatusCode() As UDIToolkit.StatusCodes
    Get
      Return Me.meStatusCode
    End Get
  End Property

  ''' <summary>
  ''' Holds progress text as well as errors, such as "Record found in MeasTyp table" followed by
  ''' "Performing Update on MeasTyp record", so a non-empty value alone does not mean failure.
  ''' </summary>
  Friend ReadOnly Property ErrorMessage() As String
    Get
      Return Me.mstrLastMessage
    End Get
  End Property

  Friend ReadOnly Property RetryDocument() As Boolean
    Get
      Return Me.mblnRetryDocument
    End Get
  End Property

  ''' <summary>
  ''' Returns True when the record is absent, added, updated, unchanged, stale, or skipped because
  ''' it was found for another subtype; returns False for missing keys, a subtype-sourced record not
  ''' found, a find exception, or any failure. SubType must be a string rather than Nothing, because
  ''' its Length is read below.
  ''' </summary>
  Friend Shadows Function Process( _
              ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
              ByRef Database As BelviMex.Interop.quameTo.Database, _
              ByRef IDEFMeasTyp As BelviMex.Interop.quameTo.MeasTyp, _
              ByVal UpdateFields As Boolean, _
              ByVal SubType As String, _
              ByRef DBUser As BelviMex.Interop.quameTo.EmplInf, _
              ByVal Crtm As Date, _
              ByVal Edtm As Date _
          ) As Boolean

    Dim DBMeasTyp As BelviMex.Interop.quameTo.MeasTyp

    ' StatusCode is cleared with the other results, so paths that end early or skip, such as an
    ' absent record or a found foreign record, do not report a value an earlier call set.
    meStatusCode = UDIToolkit.StatusCodes.scNone
    mblnError = False
    mstrLastMessage = ""
    mblnRetryDocument = False

    EventLogger.LogEvent( _
      BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
      "Processing MeasTyp record!" _
      )

    ' Nothing to reconcile counts as success with status scNone; the search record is not yet
    ' created, so nothing needs releasing.
    If IDEFMeasTyp Is Nothing Then
      EventLogger.LogEvent( _
        BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
        "MeasTyp record not available" _
        )
      Process = True
      Exit Function
    End If

    ' StrComp with CompareMethod.Text ignores case, so "meastyp" also matches. Dates are converted
    ' to UTC and flagged UpdateField so UpdateRecord treats them as supplied; IsDefaultDate skips
    ' unset values, for example a Crtm in 1965 leaves the parsed Crtm untouched.
    If StrComp(SubType, "MeasTyp", CompareMethod.Text) = 0 Then
      If IsDefaultDate(Crtm) = False Then
        IDEFMeasTyp.Crtm = Crtm.ToUniversalTime
        IDEFMeasTyp.CrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
      End If
      If IsDefaultDate(Edtm) = False Then
        IDEFMeasTyp.Edtm = Edtm.ToUniversalTime
        IDEFMeasTyp.EdtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
      End If
      If DBUser IsNot Nothing Then
        ' DBUser fills User only when the parsed record has not already flagged its own User, so a
        ' User taken from the document wins over the caller's user.
        If (IDEFMeasTyp.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) <> BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
          IDEFMeasTyp.User = DBUser.Empl
          IDEFMeasTyp.UserFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
        End If
      End If
    End If
    ' Search record used by FindRecord and the branches below; it is released after the Select,
    ' which every branch falls through to.
    DBMeasTyp = New BelviMex.Interop.quameTo.MeasTyp

    Process = False
    ' FindRecord sets the search key on DBMeasTyp, runs the lookup and sets message and status;
    ' the Select may then overwrite the status.
    Select Case FindRecord(EventLogger, Database, IDEFMeasTyp, DBMeasTyp, SubType, DBUser)

      Case UDIToolkit.FindResults.MissingRequiredKey
        'Can't find record due to missing required keys
        mblnError = True
        mstrLastMessage = "Missing Required Keys for MeasTyp record"
        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage)
        Process = False

      Case UDIToolkit.FindResults.RecordNotFound
        'Write a new MeasTyp record
        If SubType.Length > 0 And (StrComp(SubType, "MeasTyp", CompareMethod.Text) <> 0) Then
          EventLogger.LogEvent( _
            BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
            "Add Record Skipped for MeasTyp because it was sourced from " & SubType & " table" _
            )
          ' Replaces the scRecordNotFound that FindRecord set.
          meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
          mblnRetryDocument = True
          Process = False
        Else
          mstrLastMessage = "Performing Insert of MeasTyp record."
          meStatusCode = UDIToolkit.StatusCodes.scNone
          Process = AddRecord(EventLogger, Database, IDEFMeasTyp, DBMeasTyp, SubType, DBUser)
        End If

      Case UDIToolkit.FindResults.Success
        If SubType.Length > 0 And (StrComp(SubType, "MeasTyp", CompareMethod.Text) <> 0) Then
          EventLogger.LogEvent( _
            BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
            "Update Record Skipped for MeasTyp because it was sourced from " & SubType & " table" _
            )
          ' No Add or Edit is issued on this path. It is also reached when FindRecord returned
          ' Success for a subtype-sourced record that had no key, in which case Find never ran and
          ' DBMeasTyp holds only an empty Name search key.
          IDEFMeasTyp.AddRec(DBMeasTyp)
          Process = True
        Else
          mstrLastMessage = "Performing Update on MeasTyp record"
          ' After the merge the parsed record carries the database values for every field it did
          ' not supply; UpdateRecord still copies only the flagged fields.
          MergeRecords(IDEFMeasTyp, DBMeasTyp)
          meStatusCode = UDIToolkit.StatusCodes.scNone
          Process = UpdateRecord(EventLogger, Database, IDEFMeasTyp, DBMeasTyp, UpdateFields, DBUser)
        End If

      ' FindRecord has already set the message and scFindRecordException; Error stays False here.
      Case UDIToolkit.FindResults.FindException
        mblnRetryDocument = True
        Process = False

      Case Else
        mblnError = True
        mblnRetryDocument = False
        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!")
        meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
        Process = False
    End Select

    ' Releases the COM object created above.
    System.Runtime.InteropServices.Marshal.ReleaseComObject(DBMeasTyp)

  End Function

  ''' <summary>
  ''' Key priority is Mtyp when it is set to a non-default value, otherwise Name; with neither, the
  ''' result depends on the subtype. On the two keyed paths Find runs and sets RecordNotFound or
  ''' Success.
  ''' </summary>
  Private Function FindRecord( _
                 ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                 ByRef Database As BelviMex.Interop.quameTo.Database, _
                 ByRef IDEFMeasTyp As BelviMex.Interop.quameTo.MeasTyp, _
                 ByRef DBMeasTyp As BelviMex.Interop.quameTo.MeasTyp, _
                 ByRef SubType As String, _
                 ByRef DBUser As BelviMex.Interop.quameTo.EmplInf _
    ) As UDIToolkit.FindResults

    Try
      'Try to find the existing record in the database
      With IDEFMeasTyp

        If .Mtyp <> Nothing Then

          DBMeasTyp.Mtyp = .Mtyp
          DBMeasTyp.MtypFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual

        ' Name must not be Nothing, because its Length is read.
        ElseIf .Name.Length > 0 Then 'MeasTyp.Name

          DBMeasTyp.Name = .Name
          DBMeasTyp.NameFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
          EventLogger.LogEvent( _
            BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
            "Setting MeasTyp.Name = '" & .Name.ToString & "'" _
            )

        Else

          'Not enough information to locate an existing entry

          DBMeasTyp.Name = ""
          DBMeasTyp.NameFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual

          ' A subtype-sourced record without keys returns Success without running Find, so Process
          ' takes its skip branch instead of failing; a MeasTyp or empty subtype gets
          ' scMissingUniqueKey and MissingRequiredKey.
          If SubType.Length > 0 And (StrComp(SubType, "MeasTyp", CompareMethod.Text) <> 0) Then
            FindRecord = UDIToolkit.FindResults.Success
          Else
            mstrLastMessage = "Missing unique key MeasTyp.Name"
            EventLogger.LogEvent( _
              BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
              mstrLastMessage & vbCrLf & _
              "Parsed " & GetRecordDetail("MeasTyp.FindRecord", "Parsed from XML", IDEFMeasTyp) & vbCrLf & _
              "Search " & GetRecordDetail("MeasTyp.FindRecord", "Parsed from XML", DBMeasTyp) _
                                )
            meStatusCode = UDIToolkit.StatusCodes.scMissingUniqueKey
            FindRecord = UDIToolkit.FindResults.MissingRequiredKey
          End If

          ' Leaves before the Find below; the search key above was set only so the log shows an
          ' empty Name.
          Exit Function

        End If

        ' Runs the lookup using the key set above on DBMeasTyp.
        If Not DBMeasTyp.Find(Database, 0) Then

          mstrLastMessage = "Record not found in MeasTyp table"
          EventLogger.LogEvent( _
            BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
            mstrLastMessage & vbCrLf & _
            "Parsed " & GetRecordDetail("MeasTyp.FindRecord", "Parsed from XML", IDEFMeasTyp) & vbCrLf & _
            "Search " & GetRecordDetail("MeasTyp.FindRecord", "Parsed from XML", DBMeasTyp) _
                              )
          ' Process replaces this status with scNone before an insert, or with scReferenceNotFound
          ' for a subtype-sourced record.
          meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
          FindRecord = UDIToolkit.FindResults.RecordNotFound

        Else
          mstrLastMessage = "Record found in MeasTyp table"
          EventLogger.LogEvent( _
            BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
            mstrLastMessage _
            )
          FindRecord = UDIToolkit.FindResults.Success
        End If

      End With

    Catch ex As Exception
      ' The earlier message is appended after the exception text, so the last step reached before
      ' the failure remains in ErrorMessage.
      mblnRetryDocument = True
      mstrLastMessage = _
        "Exception during MeasTyp Find" & vbCrLf & _
        GetRecordDetail("MeasTyp.FindRecord", "Parsed from XML", IDEFMeasTyp) & vbCrLf & _
        GetRecordDetail("MeasTyp.FindRecord", "Database", DBMeasTyp) & vbCrLf & _
        ex.Message & vbCrLf & _
        mstrLastMessage
      meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
      FindRecord = UDIToolkit.FindResults.FindException
    End Try

  End Function


  ''' <summary>
  ''' Inserts the parsed record itself; Process calls this only when SubType is empty or "MeasTyp",
  ''' and it returns False with Error and retry set on failure.
  ''' </summary>
  Private Function AddRecord( _
                     ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                     ByRef Database As BelviMex.Interop.quameTo.Database, _
                     ByRef IDEFMeasTyp As BelviMex.Interop.quameTo.MeasTyp, _
                     ByRef DBMeasTyp As BelviMex.Interop.quameTo.MeasTyp, _
                     ByRef SubType As String, _
                     ByRef DBUser As BelviMex.Interop.quameTo.EmplInf _
    ) As Boolean

    Try
      ' Because foreign subtypes never reach this method, this condition holds only for an empty
      ' SubType, and both times become the current UTC time, replacing any parsed values.
      If StrComp(SubType, "MeasTyp", CompareMethod.Text) <> 0 Then
        IDEFMeasTyp.Crtm = Now().ToUniversalTime
        IDEFMeasTyp.CrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
        IDEFMeasTyp.Edtm = Now().ToUniversalTime
        IDEFMeasTyp.EdtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
      End If
      ' The two Add calls differ only in the option value passed and in the failure text; the
      ' branch with Mtyp logs success twice, once here and once below.
      If IDEFMeasTyp.Mtyp <> Nothing Then
        If Not IDEFMeasTyp.Add(Database, CType(1610612736, BelviMex.Interop.quameTo.DatabaseAddConstants)) Then
          mblnError = True
          mblnRetryDocument = True
          mstrLastMessage = _
            "Failure adding MeasTyp record.  Will Retry." & vbCrLf & _
            GetRecordDetail("MeasTyp.AddRecord", "Parsed from XML", IDEFMeasTyp) & vbCrLf & _
            mstrLastMessage
          meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
          Return (False)
        End If

        EventLogger.LogEvent( _
          BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
          "MeasTyp record successfully added to database" _
          )
      Else
        If Not IDEFMeasTyp.Add(Database, BelviMex.Interop.quameTo.DatabaseAddConstants.NoAutomaticDate) Then
          mblnError = True
          mblnRetryDocument = True
          mstrLastMessage = _
            "Failure adding MeasTyp record." & vbCrLf & _
            GetRecordDetail("MeasTyp.AddRecord", "Parsed from XML", IDEFMeasTyp) & vbCrLf & _
            mstrLastMessage
          meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
          Return (False)
        End If
      End If
      ' Reached from both Add branches after a successful insert.
      EventLogger.LogEvent( _
        BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
        "Record successfully saved to MeasTyp table." _
        )
      Return (True)

    Catch ex As Exception
      ' As in FindRecord, the earlier message is kept at the end of the new one.
      mblnError = True
      mblnRetryDocument = True
      mstrLastMessage = _
        "Exception adding MeasTyp record" & vbCrLf & _
        GetRecordDetail("MeasTyp.AddRecord", "Parsed from XML", IDEFMeasTyp) & vbCrLf & _
        ex.Message & vbCrLf & _
        mstrLastMessage
      meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
      Return (False)
    End Try

  End Function


  ''' <summary>
  ''' Returns True for stale data, disabled updates, no changes and a successful Edit, and False
  ''' only when Edit fails or throws. Mtyp, Name and Trtm are not compared, so this method never
  ''' changes them.
  ''' </summary>
  Private Function UpdateRecord( _
                 ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                 ByRef Database As BelviMex.Interop.quameTo.Database, _
                 ByRef IDEFMeasTyp As BelviMex.Interop.quameTo.MeasTyp, _
                 ByRef DBMeasTyp As BelviMex.Interop.quameTo.MeasTyp, _
                 ByVal UpdateFields As Boolean, _
                 ByRef DBUser As BelviMex.Interop.quameTo.EmplInf _
    ) As Boolean

    Dim blnNewData As Boolean

    'Check the edit time and skip record if old data
    If (IDEFMeasTyp.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
      ' Equal times count as stale. Example: parsed Edtm 10:00 UTC and database Edtm 10:00 UTC
      ' abort the update but still return True.
      If IDEFMeasTyp.Edtm <= DBMeasTyp.Edtm Then
        mstrLastMessage = "Stale MeasTyp data detected - Update Aborted"
        EventLogger.LogEvent( _
          BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
          mstrLastMessage & vbCrLf & _
          "Edit Times: IDEF[" & IDEFMeasTyp.Edtm.ToString & "] <= DB[" & DBMeasTyp.Edtm.ToString & "]" _
          )
        Return (True)
      End If
    End If

    ' With updates disabled, no field is compared and the database copy is left as found.
    If UpdateFields = False Then
      mstrLastMessage = "MeasTyp record found - Updates Disabled!"
      EventLogger.LogEvent( _
        BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
        mstrLastMessage _
        )
      Return (True)
    End If

    Try
      ' Each block below follows the same rule: a field supplied by the document that differs from
      ' the database copy is copied onto it, flagged UpdateField, and sets blnNewData.
      If (IDEFMeasTyp.CrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
        If DBMeasTyp.Crtm <> IDEFMeasTyp.Crtm Then
          blnNewData = True
          DBMeasTyp.Crtm = IDEFMeasTyp.Crtm
          DBMeasTyp.CrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
          EventLogger.LogEvent( _
            BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
            "MeasTyp.Crtm field updated!" _
            )
        End If
      End If
      If (IDEFMeasTyp.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
        If DBMeasTyp.Edtm <> IDEFMeasTyp.Edtm Then
          blnNewData = True
          DBMeasTyp.Edtm = IDEFMeasTyp.Edtm
          DBMeasTyp.EdtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
          EventLogger.LogEvent( _
            BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
            "MeasTyp.Edtm field updated!" _
            )
        End If
      End If
      If (IDEFMeasTyp.TextFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
        If DBMeasTyp.Text <> IDEFMeasTyp.Text Then
          blnNewData = True
          DBMeasTyp.Text = IDEFMeasTyp.Text
          DBMeasTyp.TextFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
          EventLogger.LogEvent( _
            BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
            "MeasTyp.Text field updated!" _
            )
        End If
      End If
      If (IDEFMeasTyp.AbbrFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
        If DBMeasTyp.Abbr <> IDEFMeasTyp.Abbr Then
          blnNewData = True
          DBMeasTyp.Abbr = IDEFMeasTyp.Abbr
          DBMeasTyp.AbbrFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
          EventLogger.LogEvent( _
            BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
            "MeasTyp.Abbr field updated!" _
            )
        End If
      End If
      If (IDEFMeasTyp.FctrFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
        If DBMeasTyp.Fctr <> IDEFMeasTyp.Fctr Then
          blnNewData = True
          DBMeasTyp.Fctr = IDEFMeasTyp.Fctr
          DBMeasTyp.FctrFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
          EventLogger.LogEvent( _
            BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
            "MeasTyp.Fctr field updated!" _
            )
        End If
      End If
      If (IDEFMeasTyp.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
        If DBMeasTyp.User <> IDEFMeasTyp.User Then
          blnNewData = True
          DBMeasTyp.User = IDEFMeasTyp.User
          DBMeasTyp.UserFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
          EventLogger.LogEvent( _
            BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
            "MeasTyp.User field updated!" _
            )
        End If
      End If
      If (IDEFMeasTyp.DsblFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
        If DBMeasTyp.Dsbl <> IDEFMeasTyp.Dsbl Then
          blnNewData = True
          DBMeasTyp.Dsbl = IDEFMeasTyp.Dsbl
          DBMeasTyp.DsblFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
          EventLogger.LogEvent( _
            BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
            "MeasTyp.Dsbl field updated!" _
            )
        End If
      End If
      If (IDEFMeasTyp.RfcFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
        If DBMeasTyp.Rfc <> IDEFMeasTyp.Rfc Then
          blnNewData = True
          DBMeasTyp.Rfc = IDEFMeasTyp.Rfc
          DBMeasTyp.RfcFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
          EventLogger.LogEvent( _
            BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
            "MeasTyp.Rfc field updated!" _
            )
        End If
      End If
      If (IDEFMeasTyp.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
        If DBMeasTyp.User <> IDEFMeasTyp.User Then
          blnNewData = True
          DBMeasTyp.User = IDEFMeasTyp.User
          DBMeasTyp.UserFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
          EventLogger.LogEvent( _
            BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
            "MeasTyp.User field updated!" _
            )
        End If
      End If

      ' When no supplied field differs, no Edit is issued and the call still succeeds.
      If blnNewData = False Then
        EventLogger.LogEvent( _
          BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
          "The MeasTyp record matches the record in the database - no update performed" _
          )
        Return (True)
      End If

      If UpdateFields = False Then
        EventLogger.LogEvent( _
          BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
          "The MeasTyp table not updated - UpdateFields Flag is False" _
          )
        Return (True)
      End If

      ' Edit writes the database copy, which now carries the changed fields and their flags; a
      ' failure keeps the earlier message after the new text.
      If Not DBMeasTyp.Edit(Database) Then
        mblnError = True
        mblnRetryDocument = True
        mstrLastMessage = _
          "Unable to edit MeasTyp record.  Edit Failed!  Will Retry in 5 seconds." & vbCrLf & _
          GetRecordDetail("MeasTyp.UpdateRecord", "Database", DBMeasTyp) & vbCrLf & _
          mstrLastMessage
        meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
        Return (False)
      End If

      EventLogger.LogEvent( _
        BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
        "MeasTyp record successfully updated" _
        )

      Return (True)

    Catch ex As Exception
      ' Reports the database copy, not the parsed record, in the exception message.
      mblnError = True
      mblnRetryDocument = True
      mstrLastMessage = _
        "Excepion updating MeasTyp record" & vbCrLf & _
        GetRecordDetail("MeasTyp.UpdateRecord", "Database", DBMeasTyp) & vbCrLf & _
        ex.Message & vbCrLf & _
        mstrLastMessage
      meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
      Return (False)

    End Try

  End Function

  ''' <summary>
  ''' For each field whose UpdateField bit is clear in the parsed record, takes the database value.
  ''' Flags are not changed, so copied values stay unflagged and UpdateRecord will not treat them as
  ''' changes. Name is not merged.
  ''' </summary>
  Private Sub MergeRecords(ByRef IDEFMeasTyp As BelviMex.Interop.quameTo.MeasTyp, ByVal DBMeasTyp As BelviMex.Interop.quameTo.MeasTyp)
    With IDEFMeasTyp

      If (.MtypFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
        .Mtyp = DBMeasTyp.Mtyp
      End If

      If (.CrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
        .Crtm = DBMeasTyp.Crtm
      End If

      If (.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
        .Edtm = DBMeasTyp.Edtm
      End If

      If (.TextFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
        .Text = DBMeasTyp.Text
      End If

      If (.AbbrFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
        .Abbr = DBMeasTyp.Abbr
      End If

      If (.FctrFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
        .Fctr = DBMeasTyp.Fctr
      End If

      If (.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
        .User = DBMeasTyp.User
      End If

      If (.DsblFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
        .Dsbl = DBMeasTyp.Dsbl
      End If

      If (.RfcFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
        .Rfc = DBMeasTyp.Rfc
      End If

      If (.TrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
        .Trtm = DBMeasTyp.Trtm
      End If

    End With
  End Sub

  ''' <summary>
  ''' Years up to 1970 count as unset, as do the two exact sentinel values below. For example,
  ''' 1965-06-01 and 1960-12-31 23:59:59 give True, and any date from 1971 on gives False.
  ''' </summary>
  Private Function IsDefaultDate(ByVal value As Date) As Boolean
    Dim datDefaultDateServer As New Date(1960, 12, 31, 23, 59, 59)
    Dim datDefaultDateServerConverted As New Date(1969, 12, 31, 23, 59, 59)

    If value = datDefaultDateServer Then Return (True)
    If value = datDefaultDateServerConverted Then Return (True)
    ' The test uses the year alone, so 1970-12-31 also counts as unset.
    If value.Year <= 1970 Then Return (True)

    Return (False)
  End Function

  ''' <summary>
  ''' Returns 1970-01-01, a date that IsDefaultDate treats as unset.
  ''' </summary>
  Private Function DefaultDate() As Date
    Return (DateSerial(1970, 1, 1))
  End Function

  ''' <summary>
  ''' Builds a multi-line dump for the log messages; a Nothing record gives a short marker. The
  ''' header and the start marker share one line because no line break separates them, and each
  ''' field then follows on its own line.
  ''' </summary>
  Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, MeasTyp As BelviMex.Interop.quameTo.MeasTyp) As String
    If MeasTyp Is Nothing Then
      Return ("Reported From: " & Section & " [" & Source & "]" & vbCrLf & _
      "<record empty>")
    Else
      Return ("Reported From: " & Section & " [" & Source & "]" & _
      "--- start of MeasTyp record ---" & vbCrLf & _
      "  MeasTyp.Mtyp: '" & MeasTyp.Mtyp.ToString() & "'" & vbCrLf & _
      "  MeasTyp.Crtm: '" & MeasTyp.Crtm.ToString() & "'" & vbCrLf & _
      "  MeasTyp.Edtm: '" & MeasTyp.Edtm.ToString() & "'" & vbCrLf & _
      "  MeasTyp.Name: '" & MeasTyp.Name.ToString() & "'" & vbCrLf & _
      "  MeasTyp.Text: '" & MeasTyp.Text.ToString() & "'" & vbCrLf & _
      "  MeasTyp.Abbr: '" & MeasTyp.Abbr.ToString() & "'" & vbCrLf & _
      "  MeasTyp.Fctr: '" & MeasTyp.Fctr.ToString() & "'" & vbCrLf & _
      "  MeasTyp.User: '" & MeasTyp.User.ToString() & "'" & vbCrLf & _
      "  MeasTyp.Dsbl: '" & MeasTyp.Dsbl.ToString() & "'" & vbCrLf & _
      "  MeasTyp.Rfc: '" & MeasTyp.Rfc.ToString() & "'" & vbCrLf & _
      "  MeasTyp.Trtm: '" & MeasTyp.Trtm.ToString() & "'" & vbCrLf & _
      "--- end of MeasTyp record ---" & vbCrLf)
    End If
  End Function

End Class
