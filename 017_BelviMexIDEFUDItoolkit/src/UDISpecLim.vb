' Reconciles one parsed SpecLim record, described in its own messages as parsed from XML, with the
' SpecLim table, choosing between insert, update and a skip. Process drives each call: it clears
' the outcome state, may stamp creation time, edit time and user onto the parsed record, then
' calls FindRecord to build a search record from the key objects passed in. The find result
' decides whether AddRecord inserts the parsed record or MergeRecords and UpdateRecord copy
' changed fields onto the loaded row. Four private fields carry the outcome of the last call, and
' the caller reads them through the read-only properties, so they are only meaningful after
' Process returns.
Option Strict On
Option Explicit On
Imports System.Windows.Forms
Imports BelviMex.Diagnostics
Imports BelviMex.Interop
''' <summary>
''' Holds no database objects of its own between calls; everything it writes comes in through
''' Process's arguments, and only the outcome of the most recent call survives in the fields below.
''' </summary>
Friend Class UDISpecLim


    ''' <summary>
    ''' Set on missing required keys, insert or update failures and an unrecognized find result, but
    ''' not on a find exception or a skipped insert, which only ask for a retry.
    ''' </summary>
    Private mblnError As Boolean = False
    ''' <summary>
    ''' Failure texts are built as new text plus the previous value of this field, so after a
    ''' failure the message ends with whatever the last step had stored, such as "Performing Insert
    ''' of SpecLim record.".
    ''' </summary>
    Private mstrLastMessage As String = ""
    ''' <summary>
    ''' True when the caller should try the same document again later: a find exception, a missing
    ''' referenced record under another subtype, or a failed insert or update.
    ''' </summary>
    Private mblnRetryDocument As Boolean
    ''' <summary>
    ''' Left at scNone on success; each failure path stores its own code, and FindRecord stores
    ''' codes that Process keeps when it acts on the result.
    ''' </summary>
    Private meStatusCode As UDIToolkit.StatusCodes = UDIToolkit.StatusCodes.scNone

#Region "Properties"
    ''' <summary>
    ''' Reports the flag as the last Process call left it; Process clears it first, so a value from
    ''' an earlier record never leaks into the next one.
    ''' </summary>
    Friend ReadOnly Property [Error]() As Boolean
        Get
            Return mblnError
        End Get
    End Property
    ''' <summary>
    ''' FindRecord can set this before Process picks a branch, so on a not-found insert Process
    ''' resets it to scNone before calling AddRecord.
    ''' </summary>
    Friend ReadOnly Property StatusCode() As UDIToolkit.StatusCodes
        Get
            Return meStatusCode
        End Get
    End Property
    ''' <summary>
    ''' May hold an informational text even on success, since steps such as a found record or a
    ''' stale update overwrite it without being errors.
    ''' </summary>
    Friend ReadOnly Property ErrorMessage() As String
        Get
            Return mstrLastMessage
        End Get
    End Property
    ''' <summary>
    ''' Read by the caller to decide whether to queue the document again rather than discard it.
    ''' </summary>
    Friend ReadOnly Property RetryDocument() As Boolean
        Get
            Return mblnRetryDocument
        End Get
    End Property
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Returns True when there is no record, when a found record came from another subtype, or when
    ''' the add or update path succeeds or decides no write is needed; it returns False for missing
    ''' keys, a skipped insert, a find exception, an unknown result or a failed write. The outcome
    ''' details are left in the fields for the properties.
    ''' </summary>
    Friend Function Process(ByRef EventLogger As EventLogger, ByRef Database As quameTo.Database, ByRef IDEFSpecLim As quameTo.SpecLim, ByRef DBPartDat As quameTo.PartDat, ByRef DBTestDat As quameTo.TestDat, ByRef DBPartRev As quameTo.PartRev, ByRef DBPrcsDat As quameTo.PrcsDat, ByRef DBJobDat As quameTo.JobDat, ByRef DBPartLot As quameTo.PartLot, ByRef DBLimTyp As quameTo.LimTyp, ByVal UpdateFields As Boolean, ByVal EFlagMask As Int32, ByVal EFlagBits As Int32, ByVal AFlagMask As Int32, ByVal AFlagBits As Int32, ByVal SubType As String, ByRef DBUser As quameTo.EmplInf, ByVal Crtm As DateTime, ByVal Edtm As DateTime) As Boolean

        ' Clearing all four outcome fields first makes the properties describe only this call,
        ' whatever the previous record did.
        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = UDIToolkit.StatusCodes.scNone

        EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Processing SpecLim record!")

        ' An absent parsed record is treated as nothing to do and returns True without touching
        ' the database or the error flags.
        If IDEFSpecLim Is Nothing = True Then
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim record not available")
            Return True
        End If

        ' Only a SubType of "SpecLim", compared without regard to case, lets the Crtm, Edtm and
        ' user arguments overwrite the parsed record. A date IsDefaultDate rejects, one with a
        ' year of 1970 or earlier, is ignored, so the parsed value and its flag stay as they were.
        ' Accepted dates are converted to UTC before they are stored, and the UpdateField flag
        ' marks them for writing.
        If StrComp(SubType, "SpecLim", CompareMethod.Text) = 0 Then
            If Not IsDefaultDate(Crtm) Then
                IDEFSpecLim.Crtm = Crtm.ToUniversalTime()
                IDEFSpecLim.CrtmFlag = quameTo.SQLFlagConstants.UpdateField
            End If

            If Not IsDefaultDate(Edtm) Then
                IDEFSpecLim.Edtm = Edtm.ToUniversalTime()
                IDEFSpecLim.EdtmFlag = quameTo.SQLFlagConstants.UpdateField
            End If

            ' The user from DBUser is applied only when the parsed record has not already flagged
            ' its own User, so a user carried in the document takes precedence over the argument.
            If DBUser Is Nothing = False Then
                If (CType(IDEFSpecLim.UserFlag, quameTo.SQLFlagConstants) And quameTo.SQLFlagConstants.UpdateField) <> quameTo.SQLFlagConstants.UpdateField Then
                    IDEFSpecLim.User = DBUser.Empl
                    IDEFSpecLim.UserFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            End If
        End If

        ' A new, empty record that FindRecord fills with search keys; after the find, MergeRecords
        ' and UpdateRecord read and change it as the stored row.
        Dim DBSpecLim As quameTo.SpecLim
        DBSpecLim = New quameTo.SpecLim

        ' FindRecord also sets mstrLastMessage and meStatusCode on every non-exception path, so
        ' each branch below starts with that state already in place.
        Select Case FindRecord(EventLogger, Database, IDEFSpecLim, DBSpecLim, DBPartDat, DBTestDat, DBPartRev, DBPrcsDat, DBJobDat, DBPartLot, DBLimTyp, SubType, DBUser)
            ' Missing keys mark an error but do not ask for a retry, because sending the same
            ' document again would miss the same keys; the status stays scMissingForeignKey from
            ' FindRecord.
            Case UDIToolkit.FindResults.MissingRequiredKey : mblnError = True : mstrLastMessage = "Missing Required Keys for SpecLim record" : EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage) : Process = False
            Case UDIToolkit.FindResults.RecordNotFound
                ' A record that is only referenced from another table's document is never created
                ' here. For example, SubType "" or "speclim" goes on to insert, while any other
                ' non-empty name sets scReferenceNotFound and asks for a retry, leaving Error
                ' False.
                If SubType.Length > 0 And (StrComp(SubType, "SpecLim", CompareMethod.Text) <> 0) Then
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Add Record Skipped for SpecLim because it was sourced from " & SubType & " table")
                    meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    Process = False

                Else
                    ' The message is stored before AddRecord runs so that an add failure message
                    ' ends with it, and the not-found status from FindRecord is cleared because an
                    ' insert is the expected outcome.
                    mstrLastMessage = "Performing Insert of SpecLim record." : meStatusCode = UDIToolkit.StatusCodes.scNone : Process = AddRecord(EventLogger, Database, IDEFSpecLim, DBSpecLim, SubType, DBPartDat, DBTestDat, DBPartRev, DBPrcsDat, DBJobDat, DBPartLot, DBLimTyp, EFlagMask, EFlagBits, AFlagMask, AFlagBits, DBUser)
                End If
            Case UDIToolkit.FindResults.Success
                ' When the record exists but this document came from another table, the loaded row
                ' is handed to IDEFSpecLim.AddRec and nothing is written, and the call counts as a
                ' success.
                If SubType.Length > 0 And (StrComp(SubType, "SpecLim", CompareMethod.Text) <> 0) Then
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Update Record Skipped for SpecLim because it was sourced from " & SubType & " table")
                    IDEFSpecLim.AddRec(DBSpecLim)
                    Process = True
                Else
                    ' MergeRecords must run before UpdateRecord so that every field the parsed
                    ' record did not flag holds the stored value; the flags themselves stay
                    ' unchanged, so only flagged fields are compared and written.
                    mstrLastMessage = "Performing Update on SpecLim record" : MergeRecords(IDEFSpecLim, DBSpecLim) : meStatusCode = UDIToolkit.StatusCodes.scNone : Process = UpdateRecord(EventLogger, Database, IDEFSpecLim, DBSpecLim, DBPartDat, DBTestDat, DBPartRev, DBPrcsDat, DBJobDat, DBPartLot, DBLimTyp, EFlagMask, EFlagBits, AFlagMask, AFlagBits, UpdateFields, DBUser)
                End If
            ' A find exception asks for a retry without setting Error; FindRecord has already
            ' stored scFindRecordException and the exception text.
            Case UDIToolkit.FindResults.FindException : mblnRetryDocument = True : Process = False
            ' Reached only for a FindResults value this Select does not list, which is logged as a
            ' failure and ends the call without a retry.
            Case Else : mblnError = True : mblnRetryDocument = False : EventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!") : meStatusCode = UDIToolkit.StatusCodes.scFindRecordException : Process = False
        End Select

        ' The search record is a COM object, so its reference is released here once every branch
        ' above has finished using it.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(DBSpecLim)

    End Function
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Builds the search criteria on DBSpecLim in one of two ways and lets Find decide the result.
    ''' A nonzero Spec alone is the key; otherwise Part and Test are required, and Rev, Prcs, Job,
    ''' Lot and Ltyp each narrow the search only when their object is passed in. Each field used in
    ''' the search gets the WhereEqual flag.
    ''' </summary>
    Private Function FindRecord(ByRef EventLogger As EventLogger, ByRef Database As quameTo.Database, ByRef IDEFSpecLim As quameTo.SpecLim, ByRef DBSpecLim As quameTo.SpecLim, ByRef DBPartDat As quameTo.PartDat, ByRef DBTestDat As quameTo.TestDat, ByRef DBPartRev As quameTo.PartRev, ByRef DBPrcsDat As quameTo.PrcsDat, ByRef DBJobDat As quameTo.JobDat, ByRef DBPartLot As quameTo.PartLot, ByRef DBLimTyp As quameTo.LimTyp, ByRef SubType As String, ByRef DBUser As quameTo.EmplInf) As UDIToolkit.FindResults

        Try
            ' With a nonzero Spec the related objects are not consulted at all, so a missing Part
            ' or Test object cannot fail this path.
            If IDEFSpecLim.Spec <> 0 Then
                With DBSpecLim
                    .Spec = IDEFSpecLim.Spec
                    .SpecFlag = quameTo.SQLFlagConstants.WhereEqual
                End With
            Else
                ' OrElse keeps DBPartDat.Part from being read when the object is Nothing; a Part
                ' of 0 is treated the same as a missing object.
                If DBPartDat Is Nothing = True OrElse DBPartDat.Part = 0 Then
                    mstrLastMessage = "Missing Required key SpecLim.Part"
                    ' The log shows the parsed record and the partly built search record together,
                    ' so a reader can see which keys had been filled when the search stopped.
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbNewLine & "Parsed " & GetRecordDetail("SpecLim.FindRecord", "Parsed from XML", IDEFSpecLim) & vbNewLine & "Search " & GetRecordDetail("SpecLim.FindRecord", "Parsed from XML", DBSpecLim))
                    meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey : Return (UDIToolkit.FindResults.MissingRequiredKey)
                End If

                With DBSpecLim
                    .Part = DBPartDat.Part
                    .PartFlag = quameTo.SQLFlagConstants.WhereEqual
                End With

                ' Test is checked only after Part has been placed on the search record, so when
                ' Test is missing the logged search record already shows the Part value.
                If DBTestDat Is Nothing = True OrElse DBTestDat.Test = 0 Then
                    mstrLastMessage = "Missing Required key SpecLim.Test"
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbNewLine & "Parsed " & GetRecordDetail("SpecLim.FindRecord", "Parsed from XML", IDEFSpecLim) & vbNewLine & "Search " & GetRecordDetail("SpecLim.FindRecord", "Parsed from XML", DBSpecLim))
                    meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey : Return (UDIToolkit.FindResults.MissingRequiredKey)
                End If

                With DBSpecLim
                    .Test = DBTestDat.Test
                    .TestFlag = quameTo.SQLFlagConstants.WhereEqual

                    ' These optional filters differ from Part and Test: a missing object just
                    ' drops the filter, but a present object is always applied, even with a zero
                    ' value, so a DBPartRev whose Ptrv is 0 still adds Rev = 0 to the search.
                    If DBPartRev Is Nothing = False Then
                        .Rev = DBPartRev.Ptrv
                        .RevFlag = quameTo.SQLFlagConstants.WhereEqual
                    End If

                    If DBPrcsDat Is Nothing = False Then
                        .Prcs = DBPrcsDat.Prcs
                        .PrcsFlag = quameTo.SQLFlagConstants.WhereEqual
                    End If

                    If DBJobDat Is Nothing = False Then
                        .Job = DBJobDat.Job
                        .JobFlag = quameTo.SQLFlagConstants.WhereEqual
                    End If

                    If DBPartLot Is Nothing = False Then
                        .Lot = DBPartLot.Lot
                        .LotFlag = quameTo.SQLFlagConstants.WhereEqual
                    End If

                    If DBLimTyp Is Nothing = False Then
                        .Ltyp = DBLimTyp.Ltyp
                        .LtypFlag = quameTo.SQLFlagConstants.WhereEqual
                    End If

                End With

            End If

            ' Find is reached through the _SpecLim interface. Its Boolean result alone picks
            ' between RecordNotFound and Success, and only the not-found path sets a status code,
            ' scRecordNotFound.
            If CType(DBSpecLim, quameTo._SpecLim).Find(Database) = False Then
                mstrLastMessage = "Record not found in SpecLim table"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbNewLine & "Parsed " & GetRecordDetail("SpecLim.FindRecord", "Parsed from XML", IDEFSpecLim) & vbNewLine & "Search " & GetRecordDetail("SpecLim.FindRecord", "Parsed from XML", DBSpecLim))
                meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound : Return (UDIToolkit.FindResults.RecordNotFound)
            Else
                mstrLastMessage = "Record found in SpecLim table"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage)
                Return (UDIToolkit.FindResults.Success)
            End If
        Catch Ex As Exception
            ' Asks for a retry without setting Error. The new message puts the parsed record, the
            ' search record and the exception text first, and the earlier message last.
            mblnRetryDocument = True
            mstrLastMessage = "Exception during SpecLim Find" & vbNewLine & GetRecordDetail("SpecLim.FindRecord", "Parsed from XML", IDEFSpecLim) & vbNewLine & GetRecordDetail("SpecLim.FindRecord", "Database", DBSpecLim) & vbNewLine & Ex.Message & vbNewLine & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return (UDIToolkit.FindResults.FindException)
        End Try
    End Function

    ''' <summary>
    ''' Completes the parsed record before inserting it: each resolved key object present is copied
    ''' onto the record, Eflag and Aflag are set to the bit arguments and, for any SubType other
    ''' than "SpecLim", both timestamps are set to the current UTC time. Every value set here also
    ''' gets the UpdateField flag. The choice of Add options depends on whether the record already
    ''' carries a Spec.
    ''' </summary>
    Private Function AddRecord(ByRef EventLogger As EventLogger, ByRef Database As quameTo.Database, ByRef IDEFSpecLim As quameTo.SpecLim, ByRef DBSpecLim As quameTo.SpecLim, ByRef SubType As String, ByRef DBPartDat As quameTo.PartDat, ByRef DBTestDat As quameTo.TestDat, ByRef DBPartRev As quameTo.PartRev, ByRef DBPrcsDat As quameTo.PrcsDat, ByRef DBJobDat As quameTo.JobDat, ByRef DBPartLot As quameTo.PartLot, ByRef DBLimTyp As quameTo.LimTyp, ByVal EFlagMask As Int32, ByVal EFlagBits As Int32, ByVal AFlagMask As Int32, ByVal AFlagBits As Int32, ByRef DBUser As quameTo.EmplInf) As Boolean

        Try
            With IDEFSpecLim
                ' On a single-line If every statement after Then belongs to the condition, so both
                ' the key and its flag are set only when the object exists; otherwise the parsed
                ' record keeps its own value.
                If DBPartDat Is Nothing = False Then .Part = DBPartDat.Part : .PartFlag = quameTo.SQLFlagConstants.UpdateField
                If DBTestDat Is Nothing = False Then .Test = DBTestDat.Test : .TestFlag = quameTo.SQLFlagConstants.UpdateField
                If DBPartRev Is Nothing = False Then .Rev = DBPartRev.Ptrv : .RevFlag = quameTo.SQLFlagConstants.UpdateField
                If DBPrcsDat Is Nothing = False Then .Prcs = DBPrcsDat.Prcs : .PrcsFlag = quameTo.SQLFlagConstants.UpdateField
                If DBJobDat Is Nothing = False Then .Job = DBJobDat.Job : .JobFlag = quameTo.SQLFlagConstants.UpdateField
                If DBPartLot Is Nothing = False Then .Lot = DBPartLot.Lot : .LotFlag = quameTo.SQLFlagConstants.UpdateField
                If DBLimTyp Is Nothing = False Then .Ltyp = DBLimTyp.Ltyp : .LtypFlag = quameTo.SQLFlagConstants.UpdateField

                ' A new row gets exactly EFlagBits and AFlagBits; the mask arguments are not used
                ' here, whereas UpdateRecord merges the bits into the stored value.
                .Eflag = EFlagBits : .EflagFlag = quameTo.SQLFlagConstants.UpdateField
                .Aflag = AFlagBits : .AflagFlag = quameTo.SQLFlagConstants.UpdateField

                ' Process only gets here with SubType empty or equal to "SpecLim" ignoring case,
                ' so in practice an empty SubType is stamped with the current time, while
                ' "SpecLim" keeps the times Process may have applied.
                If StrComp(SubType, "SpecLim", CompareMethod.Text) <> 0 Then
                    .Crtm = Now.ToUniversalTime() : .CrtmFlag = quameTo.SQLFlagConstants.UpdateField
                    .Edtm = Now.ToUniversalTime() : .EdtmFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            End With

            ' A parsed record that already has a Spec is added with NoAutomaticDate and
            ' NoAutomaticID combined by Or; one without a Spec is added with NoAutomaticDate only.
            If IDEFSpecLim.Spec <> 0 Then
                If CType(IDEFSpecLim, quameTo._SpecLim).Add(Database, CType(quameTo.DatabaseAddConstants.NoAutomaticDate Or quameTo.DatabaseAddConstants.NoAutomaticID Or quameTo.DatabaseAddConstants.NoAutomaticID, quameTo.DatabaseAddConstants)) = False Then
                    ' This failure sets Error and asks for a retry, and its message puts the
                    ' parsed record before the earlier message.
                    mblnError = True : mblnRetryDocument = True : mstrLastMessage = "Failure adding SpecLim record.  Will Retry." & vbNewLine & GetRecordDetail("SpecLim.AddRecord", "Parsed from XML", IDEFSpecLim) & vbNewLine & mstrLastMessage : meStatusCode = UDIToolkit.StatusCodes.scInsertFailure : Return (False)
                Else
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim record successfully added to database")
                End If
            Else
                If CType(IDEFSpecLim, quameTo._SpecLim).Add(Database, quameTo.DatabaseAddConstants.NoAutomaticDate) = False Then
                    mblnError = True : mblnRetryDocument = True : mstrLastMessage = "Failure adding SpecLim record." & vbNewLine & GetRecordDetail("SpecLim.AddRecord", "Parsed from XML", IDEFSpecLim) & vbNewLine & mstrLastMessage : meStatusCode = UDIToolkit.StatusCodes.scInsertFailure : Return (False)
                End If
            End If

            ' Reached after either Add branch succeeds, so a record with a Spec logs two success
            ' lines.
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Record successfully saved to SpecLim table.")
            Return (True)
        Catch Ex As Exception
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding SpecLim record" & vbNewLine & GetRecordDetail("SpecLim.AddRecord", "Parsed from XML", IDEFSpecLim) & vbNewLine & Ex.Message & vbNewLine & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return (False)
        End Try
    End Function

    ''' <summary>
    ''' Runs its checks in a fixed order: a stale edit time or UpdateFields set to False returns
    ''' True before anything changes. After that each data field the parsed record flags is compared
    ''' with the loaded row and copied across when different, and Edit is called only if at least
    ''' one field changed. Returning True for these no-op cases keeps Process from reporting them as
    ''' failures.
    ''' </summary>
    Private Function UpdateRecord(ByRef EventLogger As EventLogger, ByRef Database As quameTo.Database, ByRef IDEFSpecLim As quameTo.SpecLim, ByRef DBSpecLim As quameTo.SpecLim, ByRef DBPartDat As quameTo.PartDat, ByRef DBTestDat As quameTo.TestDat, ByRef DBPartRev As quameTo.PartRev, ByRef DBPrcsDat As quameTo.PrcsDat, ByRef DBJobDat As quameTo.JobDat, ByRef DBPartLot As quameTo.PartLot, ByRef DBLimTyp As quameTo.LimTyp, ByVal EFlagMask As Int32, ByVal EFlagBits As Int32, ByVal AFlagMask As Int32, ByVal AFlagBits As Int32, ByVal UpdateFields As Boolean, ByRef DBUser As quameTo.EmplInf) As Boolean
        Dim blnUpdateFlag As Boolean
        Dim intEflag As Int32, intAflag As Int32

        ' Only an edit time the parsed record actually flagged is checked, and equal times also
        ' count as stale. For example, a document whose Edtm equals the stored Edtm aborts with
        ' True and no error, while an unflagged Edtm, filled in by MergeRecords, skips the check.
        If (IDEFSpecLim.EdtmFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField AndAlso IDEFSpecLim.Edtm <= DBSpecLim.Edtm Then
            mstrLastMessage = "Stale SpecLim data detected - Update Aborted"
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbNewLine & "Edit Times: IDEF[" & IDEFSpecLim.Edtm.ToString() & "] <= DB[" & DBSpecLim.Edtm.ToString() & "]")
            Return (True)
        End If

        ' Checked before the Try block, so when updates are disabled no field of either record is
        ' modified.
        If UpdateFields = False Then
            mstrLastMessage = "SpecLim record found - Updates Disabled!"
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage)
            Return (True)
        End If

        Try

            ' These key assignments go onto IDEFSpecLim with UpdateField flags; the field-by-field
            ' pass below copies only data fields into DBSpecLim, which is the record that Edit
            ' receives.
            With IDEFSpecLim
                If DBPartDat Is Nothing = False Then .Part = DBPartDat.Part : .PartFlag = quameTo.SQLFlagConstants.UpdateField
                If DBTestDat Is Nothing = False Then .Test = DBTestDat.Test : .TestFlag = quameTo.SQLFlagConstants.UpdateField
                If DBPartRev Is Nothing = False Then .Rev = DBPartRev.Ptrv : .RevFlag = quameTo.SQLFlagConstants.UpdateField
                If DBPrcsDat Is Nothing = False Then .Prcs = DBPrcsDat.Prcs : .PrcsFlag = quameTo.SQLFlagConstants.UpdateField
                If DBJobDat Is Nothing = False Then .Job = DBJobDat.Job : .JobFlag = quameTo.SQLFlagConstants.UpdateField
                If DBPartLot Is Nothing = False Then .Lot = DBPartLot.Lot : .LotFlag = quameTo.SQLFlagConstants.UpdateField
                If DBLimTyp Is Nothing = False Then .Ltyp = DBLimTyp.Ltyp : .LtypFlag = quameTo.SQLFlagConstants.UpdateField
            End With

            ' Every block below follows one pattern: the parsed record's flag must contain
            ' UpdateField, the values must differ, and then the value is copied to DBSpecLim,
            ' DBSpecLim's flag is set to UpdateField and blnUpdateFlag, which starts False,
            ' becomes True.
            If (IDEFSpecLim.CrtmFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBSpecLim.Crtm <> IDEFSpecLim.Crtm Then blnUpdateFlag = True : DBSpecLim.Crtm = IDEFSpecLim.Crtm : DBSpecLim.CrtmFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim.Crtm field updated!")
            End If
            If (IDEFSpecLim.EdtmFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBSpecLim.Edtm <> IDEFSpecLim.Edtm Then blnUpdateFlag = True : DBSpecLim.Edtm = IDEFSpecLim.Edtm : DBSpecLim.EdtmFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim.Edtm field updated!")
            End If
            If (IDEFSpecLim.TextFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBSpecLim.Text <> IDEFSpecLim.Text Then blnUpdateFlag = True : DBSpecLim.Text = IDEFSpecLim.Text : DBSpecLim.TextFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim.Text field updated!")
            End If
            If (IDEFSpecLim.FitFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBSpecLim.Fit <> IDEFSpecLim.Fit Then blnUpdateFlag = True : DBSpecLim.Fit = IDEFSpecLim.Fit : DBSpecLim.FitFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim.Fit field updated!")
            End If
            If (IDEFSpecLim.ScalFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBSpecLim.Scal <> IDEFSpecLim.Scal Then blnUpdateFlag = True : DBSpecLim.Scal = IDEFSpecLim.Scal : DBSpecLim.ScalFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim.Scal field updated!")
            End If
            If (IDEFSpecLim.UslFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBSpecLim.Usl <> IDEFSpecLim.Usl Then blnUpdateFlag = True : DBSpecLim.Usl = IDEFSpecLim.Usl : DBSpecLim.UslFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim.Usl field updated!")
            End If
            If (IDEFSpecLim.TarFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBSpecLim.Tar <> IDEFSpecLim.Tar Then blnUpdateFlag = True : DBSpecLim.Tar = IDEFSpecLim.Tar : DBSpecLim.TarFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim.Tar field updated!")
            End If
            If (IDEFSpecLim.LslFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBSpecLim.Lsl <> IDEFSpecLim.Lsl Then blnUpdateFlag = True : DBSpecLim.Lsl = IDEFSpecLim.Lsl : DBSpecLim.LslFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim.Lsl field updated!")
            End If
            If (IDEFSpecLim.UgbFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBSpecLim.Ugb <> IDEFSpecLim.Ugb Then blnUpdateFlag = True : DBSpecLim.Ugb = IDEFSpecLim.Ugb : DBSpecLim.UgbFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim.Ugb field updated!")
            End If
            If (IDEFSpecLim.LgbFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBSpecLim.Lgb <> IDEFSpecLim.Lgb Then blnUpdateFlag = True : DBSpecLim.Lgb = IDEFSpecLim.Lgb : DBSpecLim.LgbFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim.Lgb field updated!")
            End If
            If (IDEFSpecLim.UrlFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBSpecLim.Url <> IDEFSpecLim.Url Then blnUpdateFlag = True : DBSpecLim.Url = IDEFSpecLim.Url : DBSpecLim.UrlFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim.Url field updated!")
            End If
            If (IDEFSpecLim.LrlFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBSpecLim.Lrl <> IDEFSpecLim.Lrl Then blnUpdateFlag = True : DBSpecLim.Lrl = IDEFSpecLim.Lrl : DBSpecLim.LrlFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim.Lrl field updated!")
            End If
            If (IDEFSpecLim.UwpFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBSpecLim.Uwp <> IDEFSpecLim.Uwp Then blnUpdateFlag = True : DBSpecLim.Uwp = IDEFSpecLim.Uwp : DBSpecLim.UwpFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim.Uwp field updated!")
            End If
            If (IDEFSpecLim.LwpFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBSpecLim.Lwp <> IDEFSpecLim.Lwp Then blnUpdateFlag = True : DBSpecLim.Lwp = IDEFSpecLim.Lwp : DBSpecLim.LwpFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim.Lwp field updated!")
            End If
            If (IDEFSpecLim.UsgFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBSpecLim.Usg <> IDEFSpecLim.Usg Then blnUpdateFlag = True : DBSpecLim.Usg = IDEFSpecLim.Usg : DBSpecLim.UsgFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim.Usg field updated!")
            End If
            If (IDEFSpecLim.LsgFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBSpecLim.Lsg <> IDEFSpecLim.Lsg Then blnUpdateFlag = True : DBSpecLim.Lsg = IDEFSpecLim.Lsg : DBSpecLim.LsgFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim.Lsg field updated!")
            End If
            If (IDEFSpecLim.UdsFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBSpecLim.Uds <> IDEFSpecLim.Uds Then blnUpdateFlag = True : DBSpecLim.Uds = IDEFSpecLim.Uds : DBSpecLim.UdsFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim.Uds field updated!")
            End If
            If (IDEFSpecLim.LdsFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBSpecLim.Lds <> IDEFSpecLim.Lds Then blnUpdateFlag = True : DBSpecLim.Lds = IDEFSpecLim.Lds : DBSpecLim.LdsFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim.Lds field updated!")
            End If
            If (IDEFSpecLim.CpFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBSpecLim.Cp <> IDEFSpecLim.Cp Then blnUpdateFlag = True : DBSpecLim.Cp = IDEFSpecLim.Cp : DBSpecLim.CpFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim.Cp field updated!")
            End If
            If (IDEFSpecLim.CpkFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBSpecLim.Cpk <> IDEFSpecLim.Cpk Then blnUpdateFlag = True : DBSpecLim.Cpk = IDEFSpecLim.Cpk : DBSpecLim.CpkFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim.Cpk field updated!")
            End If
            If (IDEFSpecLim.PpFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBSpecLim.Pp <> IDEFSpecLim.Pp Then blnUpdateFlag = True : DBSpecLim.Pp = IDEFSpecLim.Pp : DBSpecLim.PpFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim.Pp field updated!")
            End If
            If (IDEFSpecLim.PpkFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBSpecLim.Ppk <> IDEFSpecLim.Ppk Then blnUpdateFlag = True : DBSpecLim.Ppk = IDEFSpecLim.Ppk : DBSpecLim.PpkFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim.Ppk field updated!")
            End If
            If (IDEFSpecLim.RrmarFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBSpecLim.Rrmar <> IDEFSpecLim.Rrmar Then blnUpdateFlag = True : DBSpecLim.Rrmar = IDEFSpecLim.Rrmar : DBSpecLim.RrmarFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim.Rrmar field updated!")
            End If
            If (IDEFSpecLim.RrmaxFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBSpecLim.Rrmax <> IDEFSpecLim.Rrmax Then blnUpdateFlag = True : DBSpecLim.Rrmax = IDEFSpecLim.Rrmax : DBSpecLim.RrmaxFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim.Rrmax field updated!")
            End If
            If (IDEFSpecLim.FctrFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBSpecLim.Fctr <> IDEFSpecLim.Fctr Then blnUpdateFlag = True : DBSpecLim.Fctr = IDEFSpecLim.Fctr : DBSpecLim.FctrFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim.Fctr field updated!")
            End If
            If (IDEFSpecLim.EflagFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                ' The new Eflag keeps the stored bits outside EFlagMask and takes EFlagBits inside
                ' it; the parsed Eflag value is ignored and only its flag gates the step. For
                ' example, stored 10 (1010), mask 3 (0011) and bits 1 give (10 And Not 3) Or 1 = 8
                ' Or 1 = 9, which differs from 10, so the field is written.
                intEflag = (DBSpecLim.Eflag And Not EFlagMask) Or EFlagBits
                If DBSpecLim.Eflag <> intEflag Then blnUpdateFlag = True : DBSpecLim.Eflag = intEflag : DBSpecLim.EflagFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim.Eflag field updated!")
            End If
            If (IDEFSpecLim.AflagFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                ' Same merge for Aflag: stored 6 (0110), mask 4 (0100) and bits 0 give (6 And Not
                ' 4) Or 0 = 2, so bit 4 is cleared and the field is written; bits of 4 would give
                ' 6 again, and no change would be recorded.
                intAflag = (DBSpecLim.Aflag And Not AFlagMask) Or AFlagBits
                If DBSpecLim.Aflag <> intAflag Then blnUpdateFlag = True : DBSpecLim.Aflag = intAflag : DBSpecLim.AflagFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim.Aflag field updated!")
            End If

            If (IDEFSpecLim.UserFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBSpecLim.User <> IDEFSpecLim.User Then blnUpdateFlag = True : DBSpecLim.User = IDEFSpecLim.User : DBSpecLim.UserFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim.User field updated!")
            End If

            If (IDEFSpecLim.DsblFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBSpecLim.Dsbl <> IDEFSpecLim.Dsbl Then blnUpdateFlag = True : DBSpecLim.Dsbl = IDEFSpecLim.Dsbl : DBSpecLim.DsblFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim.Dsbl field updated!")
            End If

            If (IDEFSpecLim.RfcFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBSpecLim.Rfc <> IDEFSpecLim.Rfc Then blnUpdateFlag = True : DBSpecLim.Rfc = IDEFSpecLim.Rfc : DBSpecLim.RfcFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim.Rfc field updated!")
            End If

            If (IDEFSpecLim.UserFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBSpecLim.User <> IDEFSpecLim.User Then blnUpdateFlag = True : DBSpecLim.User = IDEFSpecLim.User : DBSpecLim.UserFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim.User field updated!")
            End If

            ' When no flagged field differs, the database is left untouched and the call still
            ' counts as a success.
            If blnUpdateFlag = False Then
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The SpecLim record matches the record in the database - no update performed")
                Return (True)
            End If

            If UpdateFields = False Then
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The SpecLim table not updated - UpdateFields Flag is False")
                Return (True)
            End If

            ' A failed Edit sets Error, asks for a retry and stores scUpdateFailure; the logged
            ' record is the database side, since that is what was being written.
            If DBSpecLim.Edit(Database) = False Then
                mblnError = True : mblnRetryDocument = True : mstrLastMessage = "Unable to edit SpecLim record.  Edit Failed!  Will Retry in 5 seconds." & vbNewLine & GetRecordDetail("SpecLim.UpdateRecord", "Database", DBSpecLim) & vbNewLine & mstrLastMessage : meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure : Return (False)
            Else
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim record successfully updated")
            End If

            Return (True)
        Catch Ex As Exception
            ' An update exception sets both Error and RetryDocument, like an insert exception and
            ' unlike a find exception.
            mblnError = True : mblnRetryDocument = True : mstrLastMessage = "Excepion updating SpecLim record" & vbNewLine & GetRecordDetail("SpecLim.UpdateRecord", "Database", DBSpecLim) & vbNewLine & Ex.Message & vbNewLine & mstrLastMessage : meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException : Return (False)
        End Try
    End Function

    ''' <summary>
    ''' Fills every field the parsed record has not flagged with the value from the loaded row, so
    ''' IDEFSpecLim ends up describing the full stored record plus the document's own changes. Flags
    ''' are left as they are, so UpdateRecord still treats the copied values as unflagged and never
    ''' writes them back. Spec and Trtm are merged here even though UpdateRecord does not compare
    ''' them.
    ''' </summary>
    Private Sub MergeRecords(ByRef IDEFSpecLim As quameTo.SpecLim, ByVal DBSpecLim As quameTo.SpecLim)
        ' When the search used Part and Test, the parsed Spec is normally 0 and unflagged, so it
        ' takes the stored Spec here, which links the parsed record to the existing row.
        If (IDEFSpecLim.SpecFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFSpecLim.Spec = DBSpecLim.Spec
        If (IDEFSpecLim.CrtmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFSpecLim.Crtm = DBSpecLim.Crtm
        If (IDEFSpecLim.EdtmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFSpecLim.Edtm = DBSpecLim.Edtm
        If (IDEFSpecLim.TextFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFSpecLim.Text = DBSpecLim.Text
        If (IDEFSpecLim.FitFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFSpecLim.Fit = DBSpecLim.Fit
        If (IDEFSpecLim.ScalFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFSpecLim.Scal = DBSpecLim.Scal
        If (IDEFSpecLim.UslFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFSpecLim.Usl = DBSpecLim.Usl
        If (IDEFSpecLim.TarFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFSpecLim.Tar = DBSpecLim.Tar
        If (IDEFSpecLim.LslFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFSpecLim.Lsl = DBSpecLim.Lsl
        If (IDEFSpecLim.UgbFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFSpecLim.Ugb = DBSpecLim.Ugb
        If (IDEFSpecLim.LgbFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFSpecLim.Lgb = DBSpecLim.Lgb
        If (IDEFSpecLim.UrlFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFSpecLim.Url = DBSpecLim.Url
        If (IDEFSpecLim.LrlFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFSpecLim.Lrl = DBSpecLim.Lrl
        If (IDEFSpecLim.UwpFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFSpecLim.Uwp = DBSpecLim.Uwp
        If (IDEFSpecLim.LwpFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFSpecLim.Lwp = DBSpecLim.Lwp
        If (IDEFSpecLim.UsgFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFSpecLim.Usg = DBSpecLim.Usg
        If (IDEFSpecLim.LsgFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFSpecLim.Lsg = DBSpecLim.Lsg
        If (IDEFSpecLim.UdsFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFSpecLim.Uds = DBSpecLim.Uds
        If (IDEFSpecLim.LdsFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFSpecLim.Lds = DBSpecLim.Lds
        If (IDEFSpecLim.CpFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFSpecLim.Cp = DBSpecLim.Cp
        If (IDEFSpecLim.CpkFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFSpecLim.Cpk = DBSpecLim.Cpk
        If (IDEFSpecLim.PpFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFSpecLim.Pp = DBSpecLim.Pp
        If (IDEFSpecLim.PpkFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFSpecLim.Ppk = DBSpecLim.Ppk
        If (IDEFSpecLim.RrmarFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFSpecLim.Rrmar = DBSpecLim.Rrmar
        If (IDEFSpecLim.RrmaxFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFSpecLim.Rrmax = DBSpecLim.Rrmax
        If (IDEFSpecLim.FctrFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFSpecLim.Fctr = DBSpecLim.Fctr
        ' Merging Eflag and Aflag here only matters when they are unflagged, which is also exactly
        ' when UpdateRecord skips its mask merge for them.
        If (IDEFSpecLim.EflagFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFSpecLim.Eflag = DBSpecLim.Eflag
        If (IDEFSpecLim.AflagFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFSpecLim.Aflag = DBSpecLim.Aflag
        If (IDEFSpecLim.UserFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFSpecLim.User = DBSpecLim.User
        If (IDEFSpecLim.DsblFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFSpecLim.Dsbl = DBSpecLim.Dsbl
        If (IDEFSpecLim.RfcFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFSpecLim.Rfc = DBSpecLim.Rfc
        If (IDEFSpecLim.TrtmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFSpecLim.Trtm = DBSpecLim.Trtm
    End Sub

    ''' <summary>
    ''' Returns True for any date in or before the year 1970, including the two placeholder values
    ''' below. For example, 1970-06-01 gives True, 1971-01-01 gives False, and
    ''' 1969-12-31 23:59:59 exactly gives True.
    ''' </summary>
    Private Function IsDefaultDate(ByVal value As DateTime) As Boolean

        ' These two exact instants are placeholder defaults and are never treated as real dates.
        Dim datDefaultSQLServer As DateTime = New DateTime(1960, 12, 31, 23, 59, 59)
        ' Process calls this on the Crtm and Edtm arguments before converting them to UTC, so
        ' these comparisons and the year test below see the values as passed in.
        Dim datDefaultFromIDEF As DateTime = New DateTime(1969, 12, 31, 23, 59, 59)

        ' Added because SQL server DateTime Mininum value is 01/01/1753
        If (DateTime.Compare(value, datDefaultSQLServer) = 0) Then
            Return True
        End If

        If (DateTime.Compare(value, datDefaultFromIDEF) = 0) Then
            Return True
        End If

        ' Only the calendar year is tested, so every instant from the first to the last moment of
        ' 1970 counts as a default, along with every earlier date.
        If value.Year <= 1970 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' DateSerial gives midnight at the start of 1970, a value that IsDefaultDate reports as True.
    ''' </summary>
    Private Function DefaultDate() As DateTime
        Return DateSerial(1970, 1, 1)
    End Function

    ''' <summary>
    ''' Formats every field of a SpecLim record, one per line with its name and quoted value, after
    ''' a header naming the reporting method and the source label. The failure and log messages
    ''' above embed this text. A Nothing record gives a short "&lt;record empty&gt;" text instead of
    ''' the field list.
    ''' </summary>
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal SpecLim As quameTo.SpecLim) As String
        If SpecLim Is Nothing Then Return ("Reported From: " & Section & " [" & Source & "]" & vbNewLine & "<record empty>")
        ' The header is not followed by a line break, so the start marker sits on the same line as
        ' the source label; each field value goes through ToString, and Text is formatted the same
        ' way as the numeric fields.
        Return ("Reported From: " & Section & " [" & Source & "]" & "--- start of SpecLim record ---" & vbNewLine & "  SpecLim.Spec: '" & SpecLim.Spec.ToString() & "'" & vbNewLine & "  SpecLim.Crtm: '" & SpecLim.Crtm.ToString() & "'" & vbNewLine & "  SpecLim.Edtm: '" & SpecLim.Edtm.ToString() & "'" & vbNewLine & "  SpecLim.Part: '" & SpecLim.Part.ToString() & "'" & vbNewLine & "  SpecLim.Test: '" & SpecLim.Test.ToString() & "'" & vbNewLine & "  SpecLim.Rev: '" & SpecLim.Rev.ToString() & "'" & vbNewLine & "  SpecLim.Prcs: '" & SpecLim.Prcs.ToString() & "'" & vbNewLine & "  SpecLim.Job: '" & SpecLim.Job.ToString() & "'" & vbNewLine & "  SpecLim.Lot: '" & SpecLim.Lot.ToString() & "'" & vbNewLine & "  SpecLim.Ltyp: '" & SpecLim.Ltyp.ToString() & "'" & vbNewLine & "  SpecLim.Text: '" & SpecLim.Text.ToString() & "'" & vbNewLine & "  SpecLim.Fit: '" & SpecLim.Fit.ToString() & "'" & vbNewLine & "  SpecLim.Scal: '" & SpecLim.Scal.ToString() & "'" & vbNewLine & "  SpecLim.Usl: '" & SpecLim.Usl.ToString() & "'" & vbNewLine & "  SpecLim.Tar: '" & SpecLim.Tar.ToString() & "'" & vbNewLine & "  SpecLim.Lsl: '" & SpecLim.Lsl.ToString() & "'" & vbNewLine & "  SpecLim.Ugb: '" & SpecLim.Ugb.ToString() & "'" & vbNewLine & "  SpecLim.Lgb: '" & SpecLim.Lgb.ToString() & "'" & vbNewLine & "  SpecLim.Url: '" & SpecLim.Url.ToString() & "'" & vbNewLine & "  SpecLim.Lrl: '" & SpecLim.Lrl.ToString() & "'" & vbNewLine & "  SpecLim.Uwp: '" & SpecLim.Uwp.ToString() & "'" & vbNewLine & "  SpecLim.Lwp: '" & SpecLim.Lwp.ToString() & "'" & vbNewLine & "  SpecLim.Usg: '" & SpecLim.Usg.ToString() & "'" & vbNewLine & "  SpecLim.Lsg: '" & SpecLim.Lsg.ToString() & "'" & vbNewLine & "  SpecLim.Uds: '" & SpecLim.Uds.ToString() & "'" & vbNewLine & "  SpecLim.Lds: '" & SpecLim.Lds.ToString() & "'" & vbNewLine & "  SpecLim.Cp: '" & SpecLim.Cp.ToString() & "'" & vbNewLine & "  SpecLim.Cpk: '" & SpecLim.Cpk.ToString() & "'" & vbNewLine & "  SpecLim.Pp: '" & SpecLim.Pp.ToString() & "'" & vbNewLine & "  SpecLim.Ppk: '" & SpecLim.Ppk.ToString() & "'" & vbNewLine & "  SpecLim.Rrmar: '" & SpecLim.Rrmar.ToString() & "'" & vbNewLine & "  SpecLim.Rrmax: '" & SpecLim.Rrmax.ToString() & "'" & vbNewLine & "  SpecLim.Fctr: '" & SpecLim.Fctr.ToString() & "'" & vbNewLine & "  SpecLim.Eflag: '" & SpecLim.Eflag.ToString() & "'" & vbNewLine & "  SpecLim.Aflag: '" & SpecLim.Aflag.ToString() & "'" & vbNewLine & "  SpecLim.User: '" & SpecLim.User.ToString() & "'" & vbNewLine & "  SpecLim.Dsbl: '" & SpecLim.Dsbl.ToString() & "'" & vbNewLine & "  SpecLim.Rfc: '" & SpecLim.Rfc.ToString() & "'" & vbNewLine & "  SpecLim.Trtm: '" & SpecLim.Trtm.ToString() & "'" & vbNewLine & "--- end of SpecLim record ---" & vbNewLine)
    End Function

#End Region

End Class
