' Imports one parsed PartRev record into the database, or reconciles it with an existing row.
' Process is the entry point: it resets the result fields, may stamp the creation time, edit time
' and user, then calls FindRecord to look the row up by Ptrv or by Part plus Name. It then
' branches to AddRecord, or to MergeRecords followed by UpdateRecord. All methods share the error
' flag, last message, retry flag and status code fields, which callers read through the properties
' after Process returns. SubType names the source table; any non-empty value other than PartRev
' makes Process skip inserts and updates.
Option Strict On
Option Explicit On
Imports BelviMex.Diagnostics
Imports BelviMex.Interop.quameTo
Imports BelviMex

''' <summary>
''' Results of a Process call stay readable through the properties until the next call on the same
''' instance overwrites them.
''' </summary>
Friend Class UDIPartRev
    Private mblnError As Boolean = False
    Private mstrLastMessage As String = ""
    ''' <summary>
    ''' Set when a later attempt may succeed, such as a missing referenced row, a find exception or
    ''' a failed insert or update; missing keys leave it False.
    ''' </summary>
    Private mblnRetryDocument As Boolean
    ''' <summary>
    ''' Starts at scNone. FindRecord may set it, and Process sets it back to scNone before the
    ''' insert and update branches, where AddRecord or UpdateRecord can replace it on failure.
    ''' </summary>
    Private meStatusCode As UDIToolkit.StatusCodes = UDIToolkit.StatusCodes.scNone

#Region "Properties"
    ''' <summary>
    ''' True after a missing key, an unrecognised find result or a failed insert or update. A find
    ''' exception and a skipped insert both leave it False.
    ''' </summary>
    Friend ReadOnly Property [Error]() As Boolean
        Get
            Return mblnError
        End Get
    End Property

    Friend ReadOnly Property [StatusCode]() As UDIToolkit.StatusCodes
        Get
            Return meStatusCode
        End Get
    End Property

    ''' <summary>
    ''' Holds the latest progress or failure text, not only errors. After a successful update it
    ''' reads "Performing Update on PartRev record" unless UpdateRecord replaced it with a
    ''' stale-data or updates-disabled notice.
    ''' </summary>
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

#Region "Primary Methods"
    ''' <summary>
    ''' Returns True when the record is Nothing, inserted, updated, unchanged, stale or found and
    ''' skipped. It returns False on missing keys, a skipped insert, a find exception, an
    ''' unrecognised find result or any insert or update failure.
    ''' </summary>
    Friend Function Process(ByRef EventLogger As EventLogger, _
                            ByRef Database As Database, _
                            ByRef IDEFPartRev As PartRev, _
                            ByRef DBPartDat As PartDat, _
                            ByVal UpdateFields As Boolean, _
                            ByVal SubType As String, _
                            ByRef DBUser As EmplInf, _
                            ByVal Crtm As Date, _
                            ByVal Edtm As Date) As Boolean

        ' StatusCode is reset here with the other results.
        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = UDIToolkit.StatusCodes.scNone

        EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Processing PartRev record!", False)

        ' A Nothing record is not an error: Process returns True with every result field at its
        ' reset value.
        If IDEFPartRev Is Nothing Then
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartRev record not available", False)
            Return True
        End If

        ' Only records sourced from the PartRev table take the supplied times and user. StrComp
        ' with CompareMethod.Text ignores case, so "partrev" matches too. A date that
        ' IsDefaultDate counts as unset leaves the parsed value and its flag as they were.
        If StrComp(SubType, "PartRev", CompareMethod.Text) = 0 Then
            If Not IsDefaultDate(Crtm) Then
                ' ToUniversalTime treats a Local or Unspecified value as local time and returns a
                ' Utc value unchanged. The stored times are therefore UTC, and UpdateRecord
                ' compares them with the database Edtm.
                IDEFPartRev.Crtm = Crtm.ToUniversalTime
                IDEFPartRev.CrtmFlag = SQLFlagConstants.UpdateField
            End If
            If Not IsDefaultDate(Edtm) Then
                IDEFPartRev.Edtm = Edtm.ToUniversalTime
                IDEFPartRev.EdtmFlag = SQLFlagConstants.UpdateField
            End If
            If DBUser IsNot Nothing Then
                ' The DBUser employee is applied only when the parsed record did not already flag
                ' its own User value.
                If (IDEFPartRev.UserFlag And SQLFlagConstants.UpdateField) <> SQLFlagConstants.UpdateField Then
                    IDEFPartRev.User = DBUser.Empl
                    IDEFPartRev.UserFlag = SQLFlagConstants.UpdateField
                End If
            End If
        End If
        Dim blnResult As Boolean
        ' A fresh PartRev serves as the search template. FindRecord fills its key fields, Process
        ' hands it to AddRec, MergeRecords or UpdateRecord, and it is released before returning.
        Dim ALVILIXPartRev As New PartRev
        Dim FindResult As UDIToolkit.FindResults = Me.FindRecord(EventLogger, Database, IDEFPartRev, ALVILIXPartRev, DBPartDat, SubType, DBUser)
        Select Case FindResult

            ' The status code FindRecord chose (scMissingForeignKey or scMissingUniqueKey) is
            ' kept. Its more specific message is replaced here, and RetryDocument stays False.
            Case UDIToolkit.FindResults.MissingRequiredKey  'The XML Import File is missing a required key value
                mblnError = True
                mstrLastMessage = "Missing Required Keys for PartRev record"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
                blnResult = False

            Case UDIToolkit.FindResults.RecordNotFound      'Could not find record using supplied values - Assume we need to Add it!
                ' Any other non-empty SubType means the record came from another table's data. The
                ' insert is skipped and the missing row is reported as scReferenceNotFound with a
                ' retry requested, while Error stays False.
                If SubType.Length > 0 And Not StrComp(SubType, "PartRev", CompareMethod.Text) = 0 Then
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Add Record Skipped for PartRev because it was sourced from " & SubType & " table", False)
                    meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    blnResult = False
                Else
                    mstrLastMessage = "Performing Insert of PartRev record."
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    blnResult = AddRecord(EventLogger, Database, IDEFPartRev, ALVILIXPartRev, SubType, DBPartDat, DBUser)
                End If

            Case UDIToolkit.FindResults.Success                 'We Found the record - Need to check the DirectLoad flag and update fields
                If SubType.Length > 0 And Not StrComp(SubType, "PartRev", CompareMethod.Text) = 0 Then
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Update Record Skipped for PartRev because it was sourced from " & SubType & " table", False)
                    ' The found row is handed to AddRec as is, and nothing is written to the
                    ' database.
                    IDEFPartRev.AddRec(ALVILIXPartRev)     'Needed for PartRev Index.
                    blnResult = True
                Else
                    mstrLastMessage = "Performing Update on PartRev record"
                    ' MergeRecords must run before UpdateRecord. It fills every unflagged field of
                    ' the parsed record from the found row, so values absent from the XML compare
                    ' equal and are not written.
                    MergeRecords(IDEFPartRev, ALVILIXPartRev)
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    blnResult = UpdateRecord(EventLogger, Database, IDEFPartRev, ALVILIXPartRev, DBPartDat, UpdateFields, DBUser)
                End If

            ' Returns False, with RetryDocument set and Error left as FindRecord set it.
            Case UDIToolkit.FindResults.FindException
                mblnRetryDocument = True
                blnResult = False

            Case Else                                               'Unrecognized Response...Error
                ' Any other FindResult is a hard failure: Error is set, the retry is cleared and
                ' the status becomes scFindRecordException.
                mblnError = True
                mblnRetryDocument = False
                EventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
                meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
                blnResult = False

        End Select

        ' Releases the COM record object created for the lookup. ALVILIXPartRev must not be used after
        ' this line.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(ALVILIXPartRev)
        ' Every Select branch assigns blnResult, so the matched case alone decides the return
        ' value.
        Return blnResult

    End Function
#End Region

#Region "Private Supporting Methods"
    ''' <summary>
    ''' Builds the search by setting WhereEqual flags on DBPartRev, then runs Find. Missing keys
    ''' return MissingRequiredKey before any database call, and any exception becomes FindException.
    ''' </summary>
    Private Function FindRecord(ByRef EventLogger As EventLogger, _
                                ByRef Database As Database, _
                                ByRef IDEFPartRev As PartRev, _
                                ByRef DBPartRev As PartRev, _
                                ByRef DBPartDat As PartDat, _
                                ByRef SubType As String, _
                                ByRef DBUser As EmplInf) As UDIToolkit.FindResults
        Try
            ' A non-zero Ptrv is the only search key; for example, Ptrv 42 searches on Ptrv = 42
            ' alone and ignores Part and Name. Otherwise the search uses Part from DBPartDat
            ' together with Name.
            If IDEFPartRev.Ptrv <> 0 Then
                DBPartRev.Ptrv = IDEFPartRev.Ptrv
                DBPartRev.PtrvFlag = SQLFlagConstants.WhereEqual
            Else
                ' Without a parent PartDat key there is nothing to search on, so the result is
                ' MissingRequiredKey with scMissingForeignKey and no retry.
                If DBPartDat Is Nothing OrElse DBPartDat.Part = 0 Then
                    mstrLastMessage = "Missing Required key PartRev.Part"
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbNewLine & "Parsed " & GetRecordDetail("PartRev.FindRecord", _
                                         "Parsed from XML", IDEFPartRev) & vbNewLine & "Search " & GetRecordDetail("PartRev.FindRecord", "Parsed from XML", DBPartRev), False)
                    meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
                    Return UDIToolkit.FindResults.MissingRequiredKey
                End If

                DBPartRev.Part = DBPartDat.Part
                DBPartRev.PartFlag = SQLFlagConstants.WhereEqual

                If IDEFPartRev.Name.Length > 0 Then         'We shouldn't get to this level without a PartRev.PartName
                    DBPartRev.Name = IDEFPartRev.Name
                    DBPartRev.NameFlag = SQLFlagConstants.WhereEqual
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Setting PartRev.Name = '" & IDEFPartRev.Name.ToString & "'", False)
                Else
                    ' An empty Name from another SubType returns Success without calling Find. The
                    ' caller's row then holds only the Part and the empty Name set here.
                    DBPartRev.Name = ""
                    DBPartRev.NameFlag = SQLFlagConstants.WhereEqual
                    If SubType.Length > 0 And Not StrComp(SubType, "PartRev", CompareMethod.Text) = 0 Then
                        Return UDIToolkit.FindResults.Success
                    End If

                    ' A record with no Name is refused with scMissingUniqueKey when its SubType is
                    ' empty or PartRev.
                    mstrLastMessage = "Missing unique key PartRev.Name"
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbNewLine & "Parsed " & GetRecordDetail("PartRev.FindRecord", _
                                         "Parsed from XML", IDEFPartRev) & vbNewLine & "Search " & GetRecordDetail("PartRev.FindRecord", "Parsed from XML", DBPartRev), False)
                    meStatusCode = UDIToolkit.StatusCodes.scMissingUniqueKey
                    Return UDIToolkit.FindResults.MissingRequiredKey
                End If
            End If

            ' Find runs with 0 as its second argument. On True, Process treats DBPartRev as the
            ' stored row that MergeRecords and UpdateRecord compare against.
            If DBPartRev.Find(Database, 0) Then
                mstrLastMessage = "Record found in PartRev table"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
                Return UDIToolkit.FindResults.Success
            Else
                mstrLastMessage = "Record not found in PartRev table"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbNewLine & "Parsed " & GetRecordDetail("PartRev.FindRecord", _
                      "Parsed from XML", IDEFPartRev) & vbNewLine & "Search " & GetRecordDetail("PartRev.FindRecord", "Parsed from XML", DBPartRev), False)
                meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
                Return UDIToolkit.FindResults.RecordNotFound
            End If

        Catch ex As Exception
            ' Any exception becomes FindException with a retry requested, and mblnError is not
            ' set. The earlier message is appended to the end of the new one.
            mblnRetryDocument = True
            mstrLastMessage = "Exception during PartRev Find" & vbNewLine & GetRecordDetail("PartRev.FindRecord", _
                            "Parsed from XML", IDEFPartRev) & vbNewLine & GetRecordDetail("PartRev.FindRecord", _
                            "Database", DBPartRev) & vbNewLine & ex.Message & vbNewLine & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return UDIToolkit.FindResults.FindException
        End Try

    End Function

    ''' <summary>
    ''' Inserts the parsed record itself. Every failure sets Error and RetryDocument and returns
    ''' False with scInsertFailure or scInsertRecordException.
    ''' </summary>
    Private Function AddRecord(ByRef EventLogger As EventLogger, _
                               ByRef Database As Database, _
                               ByRef IDEFPartRev As PartRev, _
                               ByRef DBPartRev As PartRev, _
                               ByRef SubType As String, _
                               ByRef DBPartDat As PartDat, _
                               ByRef DBUser As EmplInf) As Boolean
        Try
            If DBPartDat IsNot Nothing Then
                ' Links the new row to its parent part whenever a PartDat is given. With no
                ' PartDat, the Part value parsed from XML stays as it is.
                IDEFPartRev.Part = DBPartDat.Part                           'Assign Part index to PartRev RecordID
                IDEFPartRev.PartFlag = SQLFlagConstants.UpdateField
            End If

            ' Process reaches here only when SubType is empty or PartRev, so this stamping happens
            ' for an empty SubType. It overwrites any parsed times with the current UTC time,
            ' while a PartRev SubType keeps the times already on the record.
            If StrComp(SubType, "PartRev", CompareMethod.Text) <> 0 Then
                IDEFPartRev.Crtm = Now.ToUniversalTime
                IDEFPartRev.CrtmFlag = SQLFlagConstants.UpdateField
                IDEFPartRev.Edtm = Now.ToUniversalTime
                IDEFPartRev.EdtmFlag = SQLFlagConstants.UpdateField
            End If

            If IDEFPartRev.Ptrv <> 0 Then   'User supplied their own Ptrv value
                ' The options are combined with Or, so this branch adds NoAutomaticID on top of
                ' the NoAutomaticDate option used by the other branch.
                If Not IDEFPartRev.Add(Database, DatabaseAddConstants.NoAutomaticDate Or DatabaseAddConstants.NoAutomaticID) Then
                    mblnError = True
                    mblnRetryDocument = True
                    ' The earlier message is appended at the end; after Process it ends with
                    ' "Performing Insert of PartRev record.".
                    mstrLastMessage = "Failure adding PartRev record.  Will Retry." & vbNewLine & _
                                        GetRecordDetail("PartRev.AddRecord", "Parsed from XML", IDEFPartRev) & vbNewLine & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                Else
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartRev record successfully added to database", False)
                End If
            Else
                If Not IDEFPartRev.Add(Database, DatabaseAddConstants.NoAutomaticDate) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding PartRev record." & vbNewLine & _
                                        GetRecordDetail("PartRev.AddRecord", "Parsed from XML", IDEFPartRev) & vbNewLine & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
            End If
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Record successfully saved to PartRev table.", False)
            Return True
        Catch ex As Exception
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding PartRev record" & vbNewLine & GetRecordDetail("PartRev.AddRecord", _
                               "Parsed from XML", IDEFPartRev) & vbNewLine & ex.Message & vbNewLine & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns True for stale data, disabled updates, no differences or a successful Edit. Only a
    ''' failed Edit or an exception returns False.
    ''' </summary>
    Private Function UpdateRecord(ByRef EventLogger As EventLogger, _
                                  ByRef Database As Database, _
                                  ByRef IDEFPartRev As PartRev, _
                                  ByRef DBPartRev As PartRev, _
                                  ByRef DBPartDat As PartDat, _
                                  ByVal UpdateFields As Boolean, _
                                  ByRef DBUser As EmplInf) As Boolean
        Dim blnUpdateRequired As Boolean 'Local variable used to track update state.

        ' The stale check runs only when the parsed Edtm was flagged, because an unflagged Edtm
        ' was already copied from the database by MergeRecords. For example, parsed 10:00 UTC
        ' against stored 10:05 stops here and returns True without writing; equal times stop too.
        If (IDEFPartRev.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso _
            IDEFPartRev.Edtm <= DBPartRev.Edtm Then
            'Our XML data being imported is older than what is currently in the database - Ignoring!
            mstrLastMessage = "Stale PartRev data detected - Update Aborted"
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbNewLine & _
                                 "Edit Times: IDEF[" & IDEFPartRev.Edtm.ToString & "] <= DB[" & DBPartRev.Edtm.ToString & "]", False)
            Return True
        End If

        ' The found row is left untouched and True is returned before any field comparison, with
        ' Error still False.
        If UpdateFields = False Then                'If DirectLoad is enabled, we do not want to overwrite user modifications.
            mstrLastMessage = "PartRev record found - Updates Disabled!"
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return True
        End If

        Try
            If DBPartDat IsNot Nothing Then
                IDEFPartRev.Part = DBPartDat.Part                           'Assign Part index to PartRev RecordID
                IDEFPartRev.PartFlag = SQLFlagConstants.UpdateField
            End If

            ' Each block below copies one flagged, differing field from the parsed record into the
            ' found row and flags it for the edit, so only changed columns are sent. For example,
            ' a flagged parsed Text "B" against a stored "A" sets Text to "B" and marks an update;
            ' an unflagged field was merged from the row and compares equal.
            If ((IDEFPartRev.CrtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso _
                (DBPartRev.Crtm <> IDEFPartRev.Crtm) Then
                blnUpdateRequired = True
                DBPartRev.Crtm = IDEFPartRev.Crtm
                DBPartRev.CrtmFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartRev.Crtm field updated!", False)
            End If

            If ((IDEFPartRev.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso _
                (DBPartRev.Edtm <> IDEFPartRev.Edtm) Then
                blnUpdateRequired = True
                DBPartRev.Edtm = IDEFPartRev.Edtm
                DBPartRev.EdtmFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartRev.Edtm field updated!", False)
            End If

            If ((IDEFPartRev.TextFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso _
                    (DBPartRev.Text <> IDEFPartRev.Text) Then
                blnUpdateRequired = True
                DBPartRev.Text = IDEFPartRev.Text
                DBPartRev.TextFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartRev.Text field updated!", False)
            End If

            If ((IDEFPartRev.AbbrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso _
                    (DBPartRev.Abbr <> IDEFPartRev.Abbr) Then
                blnUpdateRequired = True
                DBPartRev.Abbr = IDEFPartRev.Abbr
                DBPartRev.AbbrFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartRev.Abbr field updated!", False)
            End If

            If ((IDEFPartRev.SttmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso _
                (DBPartRev.Sttm <> IDEFPartRev.Sttm) Then
                blnUpdateRequired = True
                DBPartRev.Sttm = IDEFPartRev.Sttm
                DBPartRev.SttmFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartRev.Sttm field updated!", False)
            End If

            If ((IDEFPartRev.FntmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso _
                (DBPartRev.Fntm <> IDEFPartRev.Fntm) Then
                blnUpdateRequired = True
                DBPartRev.Fntm = IDEFPartRev.Fntm
                DBPartRev.FntmFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartRev.Fntm field updated!", False)
            End If

            If ((IDEFPartRev.FctrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso _
                (DBPartRev.Fctr <> IDEFPartRev.Fctr) Then
                blnUpdateRequired = True
                DBPartRev.Fctr = IDEFPartRev.Fctr
                DBPartRev.FctrFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartRev.Fctr field updated!", False)
            End If

            If ((IDEFPartRev.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso _
                (DBPartRev.User <> IDEFPartRev.User) Then
                blnUpdateRequired = True
                DBPartRev.User = IDEFPartRev.User
                DBPartRev.UserFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartRev.User field updated!", False)
            End If

            If ((IDEFPartRev.DsblFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso _
                (DBPartRev.Dsbl <> IDEFPartRev.Dsbl) Then
                blnUpdateRequired = True
                DBPartRev.Dsbl = IDEFPartRev.Dsbl
                DBPartRev.DsblFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartRev.Dsbl field updated!", False)
            End If

            If ((IDEFPartRev.RfcFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso _
                (DBPartRev.Rfc <> IDEFPartRev.Rfc) Then
                blnUpdateRequired = True
                DBPartRev.Rfc = IDEFPartRev.Rfc
                DBPartRev.RfcFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartRev.Rfc field updated!", False)
            End If

            If ((IDEFPartRev.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso _
                (DBPartRev.User <> IDEFPartRev.User) Then
                blnUpdateRequired = True
                DBPartRev.User = IDEFPartRev.User
                DBPartRev.UserFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartRev.User field updated!", False)
            End If

            ' With no differences, Edit is never called and the result is True.
            If Not blnUpdateRequired Then
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The PartRev record matches the record in the database - no update performed", False)
                Return True
            Else
                If UpdateFields = False Then
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The PartRev table not updated - UpdateFields Flag is False", False)
                    Return True
                End If
                ' Edit writes the found row with its newly flagged fields. On failure the earlier
                ' message is kept at the end of the new one.
                If Not DBPartRev.Edit(Database) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Unable to edit PartRev record.  Edit Failed!  Will Retry in 5 seconds." & vbNewLine & _
                                        GetRecordDetail("PartRev.UpdateRecord", "Database", DBPartRev) & vbNewLine & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
                    Return False
                Else
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartRev record successfully updated", False)
                    Return True
                End If
            End If
        Catch ex As Exception
            ' Any exception during comparison or Edit sets Error and RetryDocument and reports
            ' scUpdateRecordException, with the message dumping the database-side record.
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Excepion updating PartRev record" & vbNewLine & GetRecordDetail("PartRev.UpdateRecord", _
                               "Database", DBPartRev) & vbNewLine & ex.Message & vbNewLine & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Copies database values into every field the parsed record did not flag for update, leaving
    ''' the flags unchanged. Name and Part are not merged here; FindRecord used them as search keys.
    ''' </summary>
    Private Sub MergeRecords(ByRef IDEFPartRev As PartRev, ByVal DBPartRev As PartRev)
        ' The test is a bitwise mask, so a flag holding UpdateField alongside other bits still
        ' counts as flagged and keeps the parsed value.
        If (IDEFPartRev.PtrvFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartRev.Ptrv = DBPartRev.Ptrv
        End If
        If (IDEFPartRev.CrtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartRev.Crtm = DBPartRev.Crtm
        End If
        If (IDEFPartRev.EdtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartRev.Edtm = DBPartRev.Edtm
        End If
        If (IDEFPartRev.TextFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartRev.Text = DBPartRev.Text
        End If
        If (IDEFPartRev.AbbrFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartRev.Abbr = DBPartRev.Abbr
        End If
        If (IDEFPartRev.SttmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartRev.Sttm = DBPartRev.Sttm
        End If
        If (IDEFPartRev.FntmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartRev.Fntm = DBPartRev.Fntm
        End If
        If (IDEFPartRev.FctrFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartRev.Fctr = DBPartRev.Fctr
        End If
        If (IDEFPartRev.UserFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartRev.User = DBPartRev.User
        End If
        If (IDEFPartRev.DsblFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartRev.Dsbl = DBPartRev.Dsbl
        End If
        If (IDEFPartRev.RfcFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartRev.Rfc = DBPartRev.Rfc
        End If
        If (IDEFPartRev.TrtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartRev.Trtm = DBPartRev.Trtm
        End If
    End Sub
    ''' <summary>
    ''' Any date in 1970 or earlier counts as unset, as do the two exact values below. For example,
    ''' 1970-06-01, an uninitialised Date (year 1) and 1969-12-31 23:59:59 return True.
    ''' </summary>
    Private Function IsDefaultDate(ByVal value As Date) As Boolean
        Dim tmpUpperDate As New Date(1960, 12, 31, 23, 59, 59)
        Dim tmpLowerDate As New Date(1969, 12, 31, 23, 59, 59)
        If value = tmpUpperDate Then Return True
        If value = tmpLowerDate Then Return True
        If value.Year <= 1970 Then Return True

        Return False
    End Function

    ''' <summary>
    ''' Returns midnight on 1970-01-01, which IsDefaultDate also counts as unset because its year is
    ''' 1970.
    ''' </summary>
    Private Function DefaultDate() As Date
        Return DateSerial(1970, 1, 1)
    End Function
#End Region

#Region "Reporting Methods"
    ''' <summary>
    ''' Builds a multi-line dump of the PartRev fields for log and error messages, with one
    ''' "PartRev.Field: 'value'" line per field between start and end markers.
    ''' </summary>
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal PartRev As PartRev) As String
        ' A Nothing record yields only the header line plus "<record empty>", so the field reads
        ' below never run on it.
        If PartRev Is Nothing Then
            Return "Reported From: " & Section & " [" & Source & "]" & vbNewLine & "<record empty>"
        End If

        ' Each value is wrapped in quotes, so an empty string stays visible; for example, an empty
        ' Name prints as PartRev.Name: ''.
        Return "Reported From: " & Section & " [" & Source & "]--- start of PartRev record ---" & vbNewLine & _
                "  " & "PartRev.Ptrv: '" & PartRev.Ptrv.ToString & "'" & vbNewLine & _
                "  " & "PartRev.Crtm: '" & PartRev.Crtm.ToString & "'" & vbNewLine & _
                "  " & "PartRev.Edtm: '" & PartRev.Edtm.ToString & "'" & vbNewLine & _
                "  " & "PartRev.Part: '" & PartRev.Part.ToString & "'" & vbNewLine & _
                "  " & "PartRev.Name: '" & PartRev.Name.ToString & "'" & vbNewLine & _
                "  " & "PartRev.Text: '" & PartRev.Text.ToString & "'" & vbNewLine & _
                "  " & "PartRev.Abbr: '" & PartRev.Abbr.ToString & "'" & vbNewLine & _
                "  " & "PartRev.Sttm: '" & PartRev.Sttm.ToString & "'" & vbNewLine & _
                "  " & "PartRev.Fntm: '" & PartRev.Fntm.ToString & "'" & vbNewLine & _
                "  " & "PartRev.Fctr: '" & PartRev.Fctr.ToString & "'" & vbNewLine & _
                "  " & "PartRev.User: '" & PartRev.User.ToString & "'" & vbNewLine & _
                "  " & "PartRev.Dsbl: '" & PartRev.Dsbl.ToString & "'" & vbNewLine & _
                "  " & "PartRev.Rfc: '" & PartRev.Rfc.ToString & "'" & vbNewLine & _
                "  " & "PartRev.Trtm: '" & PartRev.Trtm.ToString & "'" & vbNewLine & _
                "--- end of PartRev record ---" & vbNewLine
    End Function
#End Region

End Class
