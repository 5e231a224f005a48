Option Strict On
Option Explicit On
Imports System.Windows.Forms
Imports BelviMex.Diagnostics
Imports BelviMex.Interop
''' <summary>
''' Handles one NccLim record per Process call: finds it by Nccl, or by its part, test and the
''' optional revision, process, job, lot and limit type, then inserts it or updates the changed
''' fields. Results are read afterwards from Error, StatusCode, ErrorMessage and RetryDocument.
''' </summary>
Friend Class UDINccLim

    ''' <summary>
    ''' Set to True by the failure paths in Process, AddRecord and UpdateRecord; a find exception or
    ''' a reference-not-found skip leaves it False while RetryDocument becomes True.
    ''' </summary>
    Private mblnError As Boolean = False
    ''' <summary>
    ''' Holds the latest message; failure paths build their text by appending the previous value, so
    ''' after a failed insert the message ends with the "Performing Insert of NccLim record." text
    ''' that Process set just before calling AddRecord.
    ''' </summary>
    Private mstrLastMessage As String = ""
    ''' <summary>
    ''' Set True for find exceptions, insert, update and edit failures, and for a record that
    ''' another table refers to but that is not in the NccLim table.
    ''' </summary>
    Private mblnRetryDocument As Boolean
    ''' <summary>
    ''' Status of the last Process call; FindRecord sets it for missing keys, not-found rows and
    ''' exceptions, and Process puts it back to scNone before an insert or update.
    ''' </summary>
    Private meStatusCode As UDIToolkit.StatusCodes = UDIToolkit.StatusCodes.scNone

#Region "Properties"
    ''' <summary>
    ''' Process resets this together with the other three result fields at its start, so each
    ''' property describes only the most recent call.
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
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Runs the find-then-insert-or-update sequence for one parsed record. IDEFNccLim carries the
    ''' parsed values, with per-field Flag properties whose UpdateField bit marks a value to write.
    ''' The DB* objects supply key values for Part, Test and the optional keys, and any of them may
    ''' be Nothing. SubType names where the record came from: empty or "NccLim" allows inserts and
    ''' updates, while any other value allows only a lookup. Returns True on success or a deliberate
    ''' skip, and False when the record failed or was deferred.
    ''' </summary>
    Friend Function Process(ByRef EventLogger As EventLogger, ByRef Database As quameTo.Database, ByRef IDEFNccLim As quameTo.NccLim, ByRef DBPartDat As quameTo.PartDat, ByRef DBTestDat As quameTo.TestDat, ByRef DBPartRev As quameTo.PartRev, ByRef DBPrcsDat As quameTo.PrcsDat, ByRef DBJobDat As quameTo.JobDat, ByRef DBPartLot As quameTo.PartLot, ByRef DBLimTyp As quameTo.LimTyp, ByVal UpdateFields As Boolean, ByVal SubType As String, ByRef DBUser As quameTo.EmplInf, ByVal Crtm As DateTime, ByVal Edtm As DateTime) As Boolean

        ' The class keeps its results in fields between calls, so without this reset a retry flag
        ' or error from an earlier record would carry over into this one.
        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = UDIToolkit.StatusCodes.scNone

        EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Processing NccLim record!")

        ' A missing record counts as success: True is returned without touching the status fields,
        ' which keep the values just reset.
        If IDEFNccLim Is Nothing = True Then
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NccLim record not available")
            Return True
        End If

        ' The caller's Crtm, Edtm and DBUser are applied only when SubType matches "NccLim"
        ' ignoring case; for any other SubType the parsed record is not changed here.
        If StrComp(SubType, "NccLim", CompareMethod.Text) = 0 Then
            ' IsDefaultDate treats any year up to 1970 as unset, so such a Crtm leaves the parsed
            ' time and flag as they were, while a later value is converted to UTC and flagged for
            ' writing.
            If Not IsDefaultDate(Crtm) Then
                ' ToUniversalTime converts Local or Unspecified kinds as local time; a value
                ' already of Kind Utc comes back unchanged.
                IDEFNccLim.Crtm = Crtm.ToUniversalTime()
                IDEFNccLim.CrtmFlag = quameTo.SQLFlagConstants.UpdateField
            End If

            ' Edtm follows the same rule; when it is flagged here it also arms the stale-data
            ' check in UpdateRecord.
            If Not IsDefaultDate(Edtm) Then
                IDEFNccLim.Edtm = Edtm.ToUniversalTime()
                IDEFNccLim.EdtmFlag = quameTo.SQLFlagConstants.UpdateField
            End If

            ' The user from DBUser fills the field only when the parsed record has not already
            ' flagged User for writing, so a user supplied in the document takes precedence.
            If DBUser Is Nothing = False Then
                If (CType(IDEFNccLim.UserFlag, quameTo.SQLFlagConstants) And quameTo.SQLFlagConstants.UpdateField) <> quameTo.SQLFlagConstants.UpdateField Then
                    IDEFNccLim.User = DBUser.Empl
                    IDEFNccLim.UserFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            End If
        End If

        ' One object serves twice: FindRecord loads it with search criteria, and after a
        ' successful find the rest of Process treats it as the stored row.
        Dim DBNccLim As quameTo.NccLim
        DBNccLim = New quameTo.NccLim

        ' FindRecord sets mstrLastMessage for every outcome and meStatusCode for every outcome
        ' except Success, where the status stays at the scNone set above.
        Select Case FindRecord(EventLogger, Database, IDEFNccLim, DBNccLim, DBPartDat, DBTestDat, DBPartRev, DBPrcsDat, DBJobDat, DBPartLot, DBLimTyp, SubType, DBUser)
            ' Missing keys are a hard error: Error is set, and RetryDocument stays False from the
            ' reset.
            Case UDIToolkit.FindResults.MissingRequiredKey : mblnError = True : mstrLastMessage = "Missing Required Keys for NccLim record" : EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage) : Process = False
            Case UDIToolkit.FindResults.RecordNotFound
                ' A record reached from another table is not created here; it is reported with
                ' scReferenceNotFound and RetryDocument set. For example, SubType "PartDat" with
                ' no match returns False while Error stays False.
                If SubType.Length > 0 And (StrComp(SubType, "NccLim", CompareMethod.Text) <> 0) Then
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Add Record Skipped for NccLim because it was sourced from " & SubType & " table")
                    meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    Process = False

                Else
                    ' This replaces FindRecord's "Record not found" message, so an AddRecord
                    ' failure message ends with this text instead. The status is cleared so that a
                    ' successful insert reports scNone rather than scRecordNotFound.
                    mstrLastMessage = "Performing Insert of NccLim record." : meStatusCode = UDIToolkit.StatusCodes.scNone : Process = AddRecord(EventLogger, Database, IDEFNccLim, DBNccLim, SubType, DBPartDat, DBTestDat, DBPartRev, DBPrcsDat, DBJobDat, DBPartLot, DBLimTyp, DBUser)
                End If
            Case UDIToolkit.FindResults.Success
                ' A match found through another table is not modified: the stored row is passed to
                ' IDEFNccLim.AddRec and the call succeeds.
                If SubType.Length > 0 And (StrComp(SubType, "NccLim", CompareMethod.Text) <> 0) Then
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Update Record Skipped for NccLim because it was sourced from " & SubType & " table")
                    IDEFNccLim.AddRec(DBNccLim)
                    Process = True
                Else
                    ' MergeRecords runs before UpdateRecord so that every field the document did
                    ' not supply holds the stored value on IDEFNccLim; UpdateRecord itself still
                    ' compares only the flagged fields.
                    mstrLastMessage = "Performing Update on NccLim record" : MergeRecords(IDEFNccLim, DBNccLim) : meStatusCode = UDIToolkit.StatusCodes.scNone : Process = UpdateRecord(EventLogger, Database, IDEFNccLim, DBNccLim, DBPartDat, DBTestDat, DBPartRev, DBPrcsDat, DBJobDat, DBPartLot, DBLimTyp, UpdateFields, DBUser)
                End If
            ' FindRecord has already set the message, scFindRecordException and RetryDocument;
            ' Error stays False, so this outcome is reported as retryable rather than failed.
            Case UDIToolkit.FindResults.FindException : mblnRetryDocument = True : Process = False
            ' Reached for any FindResults value other than the four handled above; it is marked as
            ' an error without retry.
            Case Else : mblnError = True : mblnRetryDocument = False : EventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!") : meStatusCode = UDIToolkit.StatusCodes.scFindRecordException : Process = False
        End Select

        ' Frees the COM wrapper of the search object once every branch has finished with it,
        ' including UpdateRecord's Edit call, which writes through DBNccLim.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(DBNccLim)

    End Function
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Builds the search on DBNccLim in one of two ways: by Nccl alone when the parsed record has a
    ''' non-zero Nccl, or else by Part and Test, which are required, plus Ptrv, Prcs, Job, Lot and
    ''' Ltyp from whichever of their objects were passed. Any exception is turned into FindException
    ''' instead of propagating.
    ''' </summary>
    Private Function FindRecord(ByRef EventLogger As EventLogger, ByRef Database As quameTo.Database, ByRef IDEFNccLim As quameTo.NccLim, ByRef DBNccLim As quameTo.NccLim, ByRef DBPartDat As quameTo.PartDat, ByRef DBTestDat As quameTo.TestDat, ByRef DBPartRev As quameTo.PartRev, ByRef DBPrcsDat As quameTo.PrcsDat, ByRef DBJobDat As quameTo.JobDat, ByRef DBPartLot As quameTo.PartLot, ByRef DBLimTyp As quameTo.LimTyp, ByRef SubType As String, ByRef DBUser As quameTo.EmplInf) As UDIToolkit.FindResults

        Try
            ' With a non-zero Nccl the parent objects are ignored, so a record that names its Nccl
            ' is found even when DBPartDat or DBTestDat is Nothing.
            If IDEFNccLim.Nccl <> 0 Then
                With DBNccLim
                    .Nccl = IDEFNccLim.Nccl
                    .NcclFlag = quameTo.SQLFlagConstants.WhereEqual
                End With
            Else
                ' A Part of 0 counts as missing, just like a Nothing object; the log shows the
                ' parsed record and the search criteria, which hold none of the composite key yet.
                If DBPartDat Is Nothing = True OrElse DBPartDat.Part = 0 Then
                    mstrLastMessage = "Missing Required key NccLim.Part"
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbNewLine & "Parsed " & GetRecordDetail("NccLim.FindRecord", "Parsed from XML", IDEFNccLim) & vbNewLine & "Search " & GetRecordDetail("NccLim.FindRecord", "Parsed from XML", DBNccLim))
                    meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey : Return (UDIToolkit.FindResults.MissingRequiredKey)
                End If

                With DBNccLim
                    .Part = DBPartDat.Part
                    .PartFlag = quameTo.SQLFlagConstants.WhereEqual
                End With

                ' Test is checked after Part has been added, so this log's search dump already
                ' shows Part filled in.
                If DBTestDat Is Nothing = True OrElse DBTestDat.Test = 0 Then
                    mstrLastMessage = "Missing Required key NccLim.Test"
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbNewLine & "Parsed " & GetRecordDetail("NccLim.FindRecord", "Parsed from XML", IDEFNccLim) & vbNewLine & "Search " & GetRecordDetail("NccLim.FindRecord", "Parsed from XML", DBNccLim))
                    meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey : Return (UDIToolkit.FindResults.MissingRequiredKey)
                End If

                With DBNccLim
                    .Test = DBTestDat.Test
                    .TestFlag = quameTo.SQLFlagConstants.WhereEqual

                    ' An optional key narrows the search only when its object is passed; a passed
                    ' object whose value is 0 still sets that 0 and flags it WhereEqual, as with a
                    ' DBPartRev whose Ptrv is 0.
                    If DBPartRev Is Nothing = False Then
                        .Ptrv = DBPartRev.Ptrv
                        .PtrvFlag = quameTo.SQLFlagConstants.WhereEqual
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

            ' Find runs through the _NccLim interface; the rest of the class reads DBNccLim's
            ' fields afterwards as the stored row, including the Edtm used by the stale check in
            ' UpdateRecord.
            If CType(DBNccLim, quameTo._NccLim).Find(Database) = False Then
                mstrLastMessage = "Record not found in NccLim table"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbNewLine & "Parsed " & GetRecordDetail("NccLim.FindRecord", "Parsed from XML", IDEFNccLim) & vbNewLine & "Search " & GetRecordDetail("NccLim.FindRecord", "Parsed from XML", DBNccLim))
                meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound : Return (UDIToolkit.FindResults.RecordNotFound)
            Else
                mstrLastMessage = "Record found in NccLim table"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage)
                Return (UDIToolkit.FindResults.Success)
            End If
        Catch Ex As Exception
            ' An exception while searching is retryable rather than an error: mblnError stays
            ' False, and the message keeps the criteria, the exception text and the prior message.
            mblnRetryDocument = True
            mstrLastMessage = "Exception during NccLim Find" & vbNewLine & GetRecordDetail("NccLim.FindRecord", "Parsed from XML", IDEFNccLim) & vbNewLine & GetRecordDetail("NccLim.FindRecord", "Database", DBNccLim) & vbNewLine & Ex.Message & vbNewLine & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return (UDIToolkit.FindResults.FindException)
        End Try
    End Function

    ''' <summary>
    ''' Fills the parsed record with key values from whichever parent objects were passed, stamps
    ''' times when needed, and inserts IDEFNccLim itself; DBNccLim, which holds only the criteria of
    ''' the unsuccessful search, is not used.
    ''' </summary>
    Private Function AddRecord(ByRef EventLogger As EventLogger, ByRef Database As quameTo.Database, ByRef IDEFNccLim As quameTo.NccLim, ByRef DBNccLim As quameTo.NccLim, ByRef SubType As String, ByRef DBPartDat As quameTo.PartDat, ByRef DBTestDat As quameTo.TestDat, ByRef DBPartRev As quameTo.PartRev, ByRef DBPrcsDat As quameTo.PrcsDat, ByRef DBJobDat As quameTo.JobDat, ByRef DBPartLot As quameTo.PartLot, ByRef DBLimTyp As quameTo.LimTyp, ByRef DBUser As quameTo.EmplInf) As Boolean

        Try
            With IDEFNccLim
                ' Each key is copied and flagged UpdateField so the insert includes it; a key
                ' whose object is Nothing keeps its parsed value and flag.
                If DBPartDat Is Nothing = False Then .Part = DBPartDat.Part : .PartFlag = quameTo.SQLFlagConstants.UpdateField
                If DBTestDat Is Nothing = False Then .Test = DBTestDat.Test : .TestFlag = quameTo.SQLFlagConstants.UpdateField
                If DBPartRev Is Nothing = False Then .Ptrv = DBPartRev.Ptrv : .PtrvFlag = quameTo.SQLFlagConstants.UpdateField
                If DBPrcsDat Is Nothing = False Then .Prcs = DBPrcsDat.Prcs : .PrcsFlag = quameTo.SQLFlagConstants.UpdateField
                If DBJobDat Is Nothing = False Then .Job = DBJobDat.Job : .JobFlag = quameTo.SQLFlagConstants.UpdateField
                If DBPartLot Is Nothing = False Then .Lot = DBPartLot.Lot : .LotFlag = quameTo.SQLFlagConstants.UpdateField
                If DBLimTyp Is Nothing = False Then .Ltyp = DBLimTyp.Ltyp : .LtypFlag = quameTo.SQLFlagConstants.UpdateField

                ' Times are stamped with the current UTC moment for every SubType except "NccLim",
                ' which relies on the caller's times set in Process or on the parsed ones. Process
                ' calls this only for an empty SubType or "NccLim", so in practice the stamping
                ' happens for an empty SubType.
                If StrComp(SubType, "NccLim", CompareMethod.Text) <> 0 Then
                    .Crtm = Now.ToUniversalTime() : .CrtmFlag = quameTo.SQLFlagConstants.UpdateField
                    .Edtm = Now.ToUniversalTime() : .EdtmFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            End With

            ' A non-zero Nccl is inserted as given, with NoAutomaticID combined with
            ' NoAutomaticDate; with Nccl 0 only NoAutomaticDate is passed, which leaves the
            ' identifier to Add.
            If IDEFNccLim.Nccl <> 0 Then
                If CType(IDEFNccLim, quameTo._NccLim).Add(Database, CType(quameTo.DatabaseAddConstants.NoAutomaticDate Or quameTo.DatabaseAddConstants.NoAutomaticID, quameTo.DatabaseAddConstants)) = False Then
                    ' The message appends the earlier "Performing Insert" text; both insert
                    ' failures set Error and RetryDocument together with scInsertFailure.
                    mblnError = True : mblnRetryDocument = True : mstrLastMessage = "Failure adding NccLim record.  Will Retry." & vbNewLine & GetRecordDetail("NccLim.AddRecord", "Parsed from XML", IDEFNccLim) & vbNewLine & mstrLastMessage : meStatusCode = UDIToolkit.StatusCodes.scInsertFailure : Return (False)
                Else
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NccLim record successfully added to database")
                End If
            Else
                If CType(IDEFNccLim, quameTo._NccLim).Add(Database, quameTo.DatabaseAddConstants.NoAutomaticDate) = False Then
                    mblnError = True : mblnRetryDocument = True : mstrLastMessage = "Failure adding NccLim record." & vbNewLine & GetRecordDetail("NccLim.AddRecord", "Parsed from XML", IDEFNccLim) & vbNewLine & mstrLastMessage : meStatusCode = UDIToolkit.StatusCodes.scInsertFailure : Return (False)
                End If
            End If

            ' Reached after either branch's Add succeeds, so a record with a given Nccl logs two
            ' success lines.
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Record successfully saved to NccLim table.")
            Return (True)
        Catch Ex As Exception
            ' An exception during the copy or the insert is reported as scInsertRecordException,
            ' which is distinct from Add returning False.
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding NccLim record" & vbNewLine & GetRecordDetail("NccLim.AddRecord", "Parsed from XML", IDEFNccLim) & vbNewLine & Ex.Message & vbNewLine & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return (False)
        End Try
    End Function

    ''' <summary>
    ''' Writes changes from the merged parsed record into the stored row held by DBNccLim. The steps
    ''' run in a fixed order: reject stale data, honour UpdateFields, copy parent keys, then compare
    ''' each flagged field and call Edit only if at least one differs. Every early exit returns
    ''' True, so only a failed or throwing Edit returns False.
    ''' </summary>
    Private Function UpdateRecord(ByRef EventLogger As EventLogger, ByRef Database As quameTo.Database, ByRef IDEFNccLim As quameTo.NccLim, ByRef DBNccLim As quameTo.NccLim, ByRef DBPartDat As quameTo.PartDat, ByRef DBTestDat As quameTo.TestDat, ByRef DBPartRev As quameTo.PartRev, ByRef DBPrcsDat As quameTo.PrcsDat, ByRef DBJobDat As quameTo.JobDat, ByRef DBPartLot As quameTo.PartLot, ByRef DBLimTyp As quameTo.LimTyp, ByVal UpdateFields As Boolean, ByRef DBUser As quameTo.EmplInf) As Boolean
        Dim blnUpdateFlag As Boolean

        ' Applies only when the document flagged Edtm; an incoming edit time equal to or earlier
        ' than the stored one aborts without an error. Without the flag test, the Edtm that
        ' MergeRecords just copied from the stored row would equal it and abort every update.
        If (IDEFNccLim.EdtmFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField AndAlso IDEFNccLim.Edtm <= DBNccLim.Edtm Then
            mstrLastMessage = "Stale NccLim data detected - Update Aborted"
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbNewLine & "Edit Times: IDEF[" & IDEFNccLim.Edtm.ToString() & "] <= DB[" & DBNccLim.Edtm.ToString() & "]")
            Return (True)
        End If

        ' When updates are disabled this returns True before anything is copied or compared, so
        ' the stored row is left untouched.
        If UpdateFields = False Then
            mstrLastMessage = "NccLim record found - Updates Disabled!"
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage)
            Return (True)
        End If

        Try

            ' These keys go onto IDEFNccLim, not DBNccLim; the comparisons below carry over only
            ' the fields they list, and Part, Test, Ptrv, Prcs, Job, Lot and Ltyp are not among
            ' them.
            With IDEFNccLim
                If DBPartDat Is Nothing = False Then .Part = DBPartDat.Part : .PartFlag = quameTo.SQLFlagConstants.UpdateField
                If DBTestDat Is Nothing = False Then .Test = DBTestDat.Test : .TestFlag = quameTo.SQLFlagConstants.UpdateField
                If DBPartRev Is Nothing = False Then .Ptrv = DBPartRev.Ptrv : .PtrvFlag = quameTo.SQLFlagConstants.UpdateField
                If DBPrcsDat Is Nothing = False Then .Prcs = DBPrcsDat.Prcs : .PrcsFlag = quameTo.SQLFlagConstants.UpdateField
                If DBJobDat Is Nothing = False Then .Job = DBJobDat.Job : .JobFlag = quameTo.SQLFlagConstants.UpdateField
                If DBPartLot Is Nothing = False Then .Lot = DBPartLot.Lot : .LotFlag = quameTo.SQLFlagConstants.UpdateField
                If DBLimTyp Is Nothing = False Then .Ltyp = DBLimTyp.Ltyp : .LtypFlag = quameTo.SQLFlagConstants.UpdateField
            End With

            ' Each block follows one pattern: a field is considered only if the document flagged
            ' it, and only a differing value is copied into DBNccLim and flagged UpdateField. For
            ' example, a flagged Text "B" against a stored "A" is copied and logged, while a
            ' flagged "A" leaves the row alone.
            If (IDEFNccLim.CrtmFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBNccLim.Crtm <> IDEFNccLim.Crtm Then blnUpdateFlag = True : DBNccLim.Crtm = IDEFNccLim.Crtm : DBNccLim.CrtmFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NccLim.Crtm field updated!")
            End If
            If (IDEFNccLim.EdtmFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBNccLim.Edtm <> IDEFNccLim.Edtm Then blnUpdateFlag = True : DBNccLim.Edtm = IDEFNccLim.Edtm : DBNccLim.EdtmFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NccLim.Edtm field updated!")
            End If
            If (IDEFNccLim.TextFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBNccLim.Text <> IDEFNccLim.Text Then blnUpdateFlag = True : DBNccLim.Text = IDEFNccLim.Text : DBNccLim.TextFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NccLim.Text field updated!")
            End If
            If (IDEFNccLim.LscFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBNccLim.Lsc <> IDEFNccLim.Lsc Then blnUpdateFlag = True : DBNccLim.Lsc = IDEFNccLim.Lsc : DBNccLim.LscFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NccLim.Lsc field updated!")
            End If
            If (IDEFNccLim.MavuFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBNccLim.Mavu <> IDEFNccLim.Mavu Then blnUpdateFlag = True : DBNccLim.Mavu = IDEFNccLim.Mavu : DBNccLim.MavuFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NccLim.Mavu field updated!")
            End If
            If (IDEFNccLim.MavupFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBNccLim.Mavup <> IDEFNccLim.Mavup Then blnUpdateFlag = True : DBNccLim.Mavup = IDEFNccLim.Mavup : DBNccLim.MavupFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NccLim.Mavup field updated!")
            End If
            If (IDEFNccLim.MavlFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBNccLim.Mavl <> IDEFNccLim.Mavl Then blnUpdateFlag = True : DBNccLim.Mavl = IDEFNccLim.Mavl : DBNccLim.MavlFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NccLim.Mavl field updated!")
            End If
            If (IDEFNccLim.MavlpFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBNccLim.Mavlp <> IDEFNccLim.Mavlp Then blnUpdateFlag = True : DBNccLim.Mavlp = IDEFNccLim.Mavlp : DBNccLim.MavlpFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NccLim.Mavlp field updated!")
            End If
            If (IDEFNccLim.T2uFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBNccLim.T2u <> IDEFNccLim.T2u Then blnUpdateFlag = True : DBNccLim.T2u = IDEFNccLim.T2u : DBNccLim.T2uFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NccLim.T2u field updated!")
            End If
            If (IDEFNccLim.T2upFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBNccLim.T2up <> IDEFNccLim.T2up Then blnUpdateFlag = True : DBNccLim.T2up = IDEFNccLim.T2up : DBNccLim.T2upFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NccLim.T2up field updated!")
            End If
            If (IDEFNccLim.T2lFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBNccLim.T2l <> IDEFNccLim.T2l Then blnUpdateFlag = True : DBNccLim.T2l = IDEFNccLim.T2l : DBNccLim.T2lFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NccLim.T2l field updated!")
            End If
            If (IDEFNccLim.T2lpFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBNccLim.T2lp <> IDEFNccLim.T2lp Then blnUpdateFlag = True : DBNccLim.T2lp = IDEFNccLim.T2lp : DBNccLim.T2lpFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NccLim.T2lp field updated!")
            End If
            If (IDEFNccLim.T1uFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBNccLim.T1u <> IDEFNccLim.T1u Then blnUpdateFlag = True : DBNccLim.T1u = IDEFNccLim.T1u : DBNccLim.T1uFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NccLim.T1u field updated!")
            End If
            If (IDEFNccLim.T1upFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBNccLim.T1up <> IDEFNccLim.T1up Then blnUpdateFlag = True : DBNccLim.T1up = IDEFNccLim.T1up : DBNccLim.T1upFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NccLim.T1up field updated!")
            End If
            If (IDEFNccLim.T1lFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBNccLim.T1l <> IDEFNccLim.T1l Then blnUpdateFlag = True : DBNccLim.T1l = IDEFNccLim.T1l : DBNccLim.T1lFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NccLim.T1l field updated!")
            End If
            If (IDEFNccLim.T1lpFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBNccLim.T1lp <> IDEFNccLim.T1lp Then blnUpdateFlag = True : DBNccLim.T1lp = IDEFNccLim.T1lp : DBNccLim.T1lpFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NccLim.T1lp field updated!")
            End If
            If (IDEFNccLim.FctrFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBNccLim.Fctr <> IDEFNccLim.Fctr Then blnUpdateFlag = True : DBNccLim.Fctr = IDEFNccLim.Fctr : DBNccLim.FctrFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NccLim.Fctr field updated!")
            End If
            If (IDEFNccLim.EflagFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBNccLim.Eflag <> IDEFNccLim.Eflag Then blnUpdateFlag = True : DBNccLim.Eflag = IDEFNccLim.Eflag : DBNccLim.EflagFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NccLim.Eflag field updated!")
            End If
            If (IDEFNccLim.AflagFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBNccLim.Aflag <> IDEFNccLim.Aflag Then blnUpdateFlag = True : DBNccLim.Aflag = IDEFNccLim.Aflag : DBNccLim.AflagFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NccLim.Aflag field updated!")
            End If
            ' When Process filled User from DBUser it also flagged it, so a changed user alone is
            ' enough to trigger an Edit.
            If (IDEFNccLim.UserFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBNccLim.User <> IDEFNccLim.User Then blnUpdateFlag = True : DBNccLim.User = IDEFNccLim.User : DBNccLim.UserFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NccLim.User field updated!")
            End If
            ' Dsbl is the last field compared; Nccl and Trtm are merged by MergeRecords but not
            ' compared, so a change to either does not reach the stored row through this method.
            If (IDEFNccLim.DsblFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBNccLim.Dsbl <> IDEFNccLim.Dsbl Then blnUpdateFlag = True : DBNccLim.Dsbl = IDEFNccLim.Dsbl : DBNccLim.DsblFlag = quameTo.SQLFlagConstants.UpdateField : EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NccLim.Dsbl field updated!")
            End If
            ' With no differing field the method succeeds without calling Edit, so an identical
            ' resend costs only the find.
            If blnUpdateFlag = False Then
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The NccLim record matches the record in the database - no update performed")
                Return (True)
            End If

            If UpdateFields = False Then
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The NccLim table not updated - UpdateFields Flag is False")
                Return (True)
            End If

            ' Edit writes DBNccLim, which holds the stored values plus the fields flagged above; a
            ' False result sets Error and RetryDocument with scUpdateFailure.
            If DBNccLim.Edit(Database) = False Then
                mblnError = True : mblnRetryDocument = True : mstrLastMessage = "Unable to edit NccLim record.  Edit Failed!  Will Retry in 5 seconds." & vbNewLine & GetRecordDetail("NccLim.UpdateRecord", "Database", DBNccLim) & vbNewLine & mstrLastMessage : meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure : Return (False)
            Else
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NccLim record successfully updated")
            End If

            Return (True)
        Catch Ex As Exception
            ' An exception while copying, comparing or editing is reported as
            ' scUpdateRecordException, and the dump shows DBNccLim as it stood when the exception
            ' occurred.
            mblnError = True : mblnRetryDocument = True : mstrLastMessage = "Excepion updating NccLim record" & vbNewLine & GetRecordDetail("NccLim.UpdateRecord", "Database", DBNccLim) & vbNewLine & Ex.Message & vbNewLine & mstrLastMessage : meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException : Return (False)
        End Try
    End Function

    ''' <summary>
    ''' For every listed field the parsed record did not flag UpdateField, copies the stored value
    ''' from DBNccLim, so IDEFNccLim holds the full row with the document's values laid over it.
    ''' Flags are read but not changed, so UpdateRecord still sees which values came from the
    ''' document. Part, Test, Ptrv, Prcs, Job, Lot and Ltyp are not merged here.
    ''' </summary>
    Private Sub MergeRecords(ByRef IDEFNccLim As quameTo.NccLim, ByVal DBNccLim As quameTo.NccLim)
        ' A record found by Part and Test with Nccl 0 and no flag takes the stored Nccl, while a
        ' flagged Nccl is kept as parsed.
        If (IDEFNccLim.NcclFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFNccLim.Nccl = DBNccLim.Nccl
        If (IDEFNccLim.CrtmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFNccLim.Crtm = DBNccLim.Crtm
        If (IDEFNccLim.EdtmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFNccLim.Edtm = DBNccLim.Edtm
        If (IDEFNccLim.TextFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFNccLim.Text = DBNccLim.Text
        If (IDEFNccLim.LscFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFNccLim.Lsc = DBNccLim.Lsc
        If (IDEFNccLim.MavuFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFNccLim.Mavu = DBNccLim.Mavu
        If (IDEFNccLim.MavupFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFNccLim.Mavup = DBNccLim.Mavup
        If (IDEFNccLim.MavlFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFNccLim.Mavl = DBNccLim.Mavl
        If (IDEFNccLim.MavlpFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFNccLim.Mavlp = DBNccLim.Mavlp
        If (IDEFNccLim.T2uFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFNccLim.T2u = DBNccLim.T2u
        If (IDEFNccLim.T2upFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFNccLim.T2up = DBNccLim.T2up
        If (IDEFNccLim.T2lFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFNccLim.T2l = DBNccLim.T2l
        If (IDEFNccLim.T2lpFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFNccLim.T2lp = DBNccLim.T2lp
        If (IDEFNccLim.T1uFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFNccLim.T1u = DBNccLim.T1u
        If (IDEFNccLim.T1upFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFNccLim.T1up = DBNccLim.T1up
        If (IDEFNccLim.T1lFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFNccLim.T1l = DBNccLim.T1l
        If (IDEFNccLim.T1lpFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFNccLim.T1lp = DBNccLim.T1lp
        If (IDEFNccLim.FctrFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFNccLim.Fctr = DBNccLim.Fctr
        If (IDEFNccLim.EflagFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFNccLim.Eflag = DBNccLim.Eflag
        If (IDEFNccLim.AflagFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFNccLim.Aflag = DBNccLim.Aflag
        If (IDEFNccLim.UserFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFNccLim.User = DBNccLim.User
        If (IDEFNccLim.DsblFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFNccLim.Dsbl = DBNccLim.Dsbl
        If (IDEFNccLim.TrtmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFNccLim.Trtm = DBNccLim.Trtm
    End Sub

    ''' <summary>
    ''' Treats a value as unset when it equals either sentinel or falls in any year up to and
    ''' including 1970. The 1969 sentinel matches the second comparison, a time in mid-1970 matches
    ''' neither but passes the year test and returns True, and any moment in 1971 returns False.
    ''' DateTime.Compare compares ticks only, so the Kind of value does not affect the match.
    ''' </summary>
    Private Function IsDefaultDate(ByVal value As DateTime) As Boolean

        Dim datDefaultSQLServer As DateTime = New DateTime(1960, 12, 31, 23, 59, 59)
        Dim datDefaultFromIDEF As DateTime = New DateTime(1969, 12, 31, 23, 59, 59)

        If (DateTime.Compare(value, datDefaultSQLServer) = 0) Then
            Return True
        End If

        If (DateTime.Compare(value, datDefaultFromIDEF) = 0) Then
            Return True
        End If

        If value.Year <= 1970 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Returns midnight at the start of 1970; under IsDefaultDate's year rule that value itself
    ''' counts as default.
    ''' </summary>
    Private Function DefaultDate() As DateTime
        Return DateSerial(1970, 1, 1)
    End Function

    ''' <summary>
    ''' Builds the multi-line dump used in log and error messages: a header naming Section and
    ''' Source, then each field as Name: 'value' on its own line between start and end markers. A
    ''' Nothing record yields the header and "&lt;record empty&gt;". No line break separates the
    ''' header from the start marker, so the two share a line.
    ''' </summary>
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal NccLim As quameTo.NccLim) As String
        If NccLim Is Nothing Then Return ("Reported From: " & Section & " [" & Source & "]" & vbNewLine & "<record empty>")
        Return ("Reported From: " & Section & " [" & Source & "]" & "--- start of NccLim record ---" & vbNewLine & "  NccLim.Nccl: '" & NccLim.Nccl.ToString() & "'" & vbNewLine & "  NccLim.Crtm: '" & NccLim.Crtm.ToString() & "'" & vbNewLine & "  NccLim.Edtm: '" & NccLim.Edtm.ToString() & "'" & vbNewLine & "  NccLim.Part: '" & NccLim.Part.ToString() & "'" & vbNewLine & "  NccLim.Test: '" & NccLim.Test.ToString() & "'" & vbNewLine & "  NccLim.Ptrv: '" & NccLim.Ptrv.ToString() & "'" & vbNewLine & "  NccLim.Prcs: '" & NccLim.Prcs.ToString() & "'" & vbNewLine & "  NccLim.Job: '" & NccLim.Job.ToString() & "'" & vbNewLine & "  NccLim.Lot: '" & NccLim.Lot.ToString() & "'" & vbNewLine & "  NccLim.Ltyp: '" & NccLim.Ltyp.ToString() & "'" & vbNewLine & "  NccLim.Text: '" & NccLim.Text.ToString() & "'" & vbNewLine & "  NccLim.Lsc: '" & NccLim.Lsc.ToString() & "'" & vbNewLine & "  NccLim.Mavu: '" & NccLim.Mavu.ToString() & "'" & vbNewLine & "  NccLim.Mavup: '" & NccLim.Mavup.ToString() & "'" & vbNewLine & "  NccLim.Mavl: '" & NccLim.Mavl.ToString() & "'" & vbNewLine & "  NccLim.Mavlp: '" & NccLim.Mavlp.ToString() & "'" & vbNewLine & "  NccLim.T2u: '" & NccLim.T2u.ToString() & "'" & vbNewLine & "  NccLim.T2up: '" & NccLim.T2up.ToString() & "'" & vbNewLine & "  NccLim.T2l: '" & NccLim.T2l.ToString() & "'" & vbNewLine & "  NccLim.T2lp: '" & NccLim.T2lp.ToString() & "'" & vbNewLine & "  NccLim.T1u: '" & NccLim.T1u.ToString() & "'" & vbNewLine & "  NccLim.T1up: '" & NccLim.T1up.ToString() & "'" & vbNewLine & "  NccLim.T1l: '" & NccLim.T1l.ToString() & "'" & vbNewLine & "  NccLim.T1lp: '" & NccLim.T1lp.ToString() & "'" & vbNewLine & "  NccLim.Fctr: '" & NccLim.Fctr.ToString() & "'" & vbNewLine & "  NccLim.Eflag: '" & NccLim.Eflag.ToString() & "'" & vbNewLine & "  NccLim.Aflag: '" & NccLim.Aflag.ToString() & "'" & vbNewLine & "  NccLim.User: '" & NccLim.User.ToString() & "'" & vbNewLine & "  NccLim.Dsbl: '" & NccLim.Dsbl.ToString() & "'" & vbNewLine & "  NccLim.Trtm: '" & NccLim.Trtm.ToString() & "'" & vbNewLine & "--- end of NccLim record ---" & vbNewLine)
    End Function

#End Region

End Class
