' Reconciles one incoming PartSn record, parsed from XML, with the PartSn table. Process looks the
' row up, then inserts it, updates it or skips it, and stores the outcome in fields that callers
' read through the Error, StatusCode, ErrorMessage and RetryDocument properties. FindRecord builds
' a search record keyed either by Sn alone or by the parent PartDat's Part plus Name, and its
' result picks the branch in Process. When SubType names another table, the record is only a
' reference and is never inserted or edited. Before an update, MergeRecords fills in the unflagged
' incoming fields from the database row, and UpdateRecord writes back only the flagged fields that
' differ.
Option Explicit On

Imports System.Xml

''' <summary>
''' The outcome fields below are instance state, so each call to Process overwrites the outcome of
''' the call before it.
''' </summary>
Friend Class UDIPartSn
    Dim mblnError As Boolean = False
    Dim mstrLastMessage As String = ""
    ''' <summary>
    ''' No initializer; as a Boolean field it starts False until Process resets it.
    ''' </summary>
    Dim mblnRetryDocument As Boolean
    Dim meStatusCode As UDIToolkit.StatusCodes = UDIToolkit.StatusCodes.scNone

    ''' <summary>
    ''' Set on missing keys, insert or edit failures and unrecognized find results. A find exception
    ''' or a reference that is not found leaves this False, even though Process returns False.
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

    ''' <summary>
    ''' Holds the latest progress text as well as error text, for example "Record found in PartSn
    ''' table" after a successful lookup, so a non-empty value does not by itself mean failure.
    ''' </summary>
    Friend ReadOnly Property ErrorMessage() As String
        Get
            Return mstrLastMessage
        End Get
    End Property

    ''' <summary>
    ''' True when the caller should process the document again later: after a find exception, a
    ''' referenced record that is not found, or a failed or throwing insert or edit.
    ''' </summary>
    Friend ReadOnly Property RetryDocument() As Boolean
        Get
            Return mblnRetryDocument
        End Get
    End Property

    ''' <summary>
    ''' Returns True when nothing needs doing (no record, a stale or unchanged row, updates
    ''' disabled) or when the insert or update succeeds. IDEFPartSn is updated in place with
    ''' timestamps, user, Part and merged database values.
    ''' </summary>
    Friend Overloads Function Process( _
     ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
     ByRef Database As BelviMex.Interop.quameTo.Database, _
     ByRef IDEFPartSn As BelviMex.Interop.quameTo.PartSn, _
     ByRef DBPartDat As BelviMex.Interop.quameTo.PartDat, _
     ByVal UpdateFields As Boolean, _
     ByVal SubType As String, _
     ByRef DBUser As BelviMex.Interop.quameTo.EmplInf, _
     ByVal Crtm As Date, _
     ByVal Edtm As Date) As Boolean

        Dim mtkFind As UDIToolkit.FindResults

        ' The outcome fields are cleared on every call because the same instance can process
        ' several records in turn. StatusCode is cleared too.
        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = UDIToolkit.StatusCodes.scNone

        EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Processing PartSn record!")

        ' A missing incoming record counts as success, with every outcome field left in its
        ' cleared state.
        If IDEFPartSn Is Nothing Then
            EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "PartSn record not available")
            Return True
        End If
        ' The Crtm, Edtm and User arguments apply only when the record is processed as its own
        ' table. For an empty SubType the comparison is non-zero, so they are ignored here, and
        ' AddRecord stamps the current time instead.
        If StrComp(SubType, "PartSn", CompareMethod.Text) = 0 Then
            ' Dates in 1970 or earlier count as unset and leave the parsed value and its flag
            ' untouched. The conversion assumes that a Date of unspecified kind holds local time.
            If Not IsDefaultDate(Crtm) Then
                IDEFPartSn.Crtm = Crtm.ToUniversalTime
                IDEFPartSn.CrtmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
            End If
            If Not IsDefaultDate(Edtm) Then
                IDEFPartSn.Edtm = Edtm.ToUniversalTime
                IDEFPartSn.EdtmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
            End If
            If DBUser IsNot Nothing Then
                ' DBUser fills User only when the parsed record has not already flagged User for
                ' update, so a user taken from the XML takes precedence.
                If (IDEFPartSn.UserFlag And Interop.quameTo.SQLFlagConstants.UpdateField) <> Interop.quameTo.SQLFlagConstants.UpdateField Then
                    IDEFPartSn.User = DBUser.Empl
                    IDEFPartSn.UserFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                End If
            End If
        End If
        Dim blnResult As Boolean
        ' A fresh search record for each call. FindRecord sets its keys, and a successful Find
        ' loads the database row into it.
        Dim DBPartSn As New Interop.quameTo.PartSn

        mtkFind = FindRecord(EventLogger, Database, IDEFPartSn, DBPartSn, DBPartDat, SubType, DBUser)
        Select Case mtkFind
            Case UDIToolkit.FindResults.FindException
                mblnRetryDocument = True
                blnResult = False
            Case UDIToolkit.FindResults.MissingRequiredKey
                mblnError = True
                mstrLastMessage = "Missing Required Keys for PartSn record"
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage)
                blnResult = False
            ' A non-empty SubType other than "PartSn" means the record was reached through another
            ' table. An empty SubType fails the Length test and is handled like "PartSn".
            Case UDIToolkit.FindResults.RecordNotFound
                If SubType.Length > 0 _
                 And StrComp(SubType, "PartSn", CompareMethod.Text) <> 0 Then
                    ' no add for referenced records
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Add Record Skipped for PartSn because it was sourced from " & SubType & " table")
                    ' The missing parent is reported as retryable, not as an error, so the
                    ' document can be processed again once the referenced row exists.
                    meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    blnResult = False
                Else
                    mstrLastMessage = "Performing Insert of PartSn record."
                    ' FindRecord left scRecordNotFound here, so the status is cleared and a
                    ' successful insert reports scNone.
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    blnResult = AddRecord(EventLogger, Database, IDEFPartSn, DBPartSn, SubType, DBPartDat, DBUser)
                End If
            ' Success also comes back, without any query, when a referenced record has no Name. In
            ' that case DBPartSn holds only the Part and empty Name search keys.
            Case UDIToolkit.FindResults.Success
                If SubType.Length > 0 _
                 And StrComp(SubType, "PartSn", CompareMethod.Text) <> 0 Then
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Update Record Skipped for PartSn because it was sourced from " & SubType & " table")
                    ' Referenced records are handed over unchanged, and the table is not edited.
                    IDEFPartSn.AddRec(DBPartSn)
                    blnResult = True
                Else
                    mstrLastMessage = "Performing Update on PartSn record"
                    ' Merging must come before UpdateRecord, so that the fields the XML did not
                    ' flag already carry database values.
                    MergeRecords(IDEFPartSn, DBPartSn)
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    blnResult = UpdateRecord(EventLogger, Database, IDEFPartSn, DBPartSn, DBPartDat, UpdateFields, DBUser)
                End If
            ' Reached only if FindRecord returns a value not listed above. Unlike FindException,
            ' this is marked as a non-retryable error.
            Case Else
                mblnError = True
                mblnRetryDocument = False
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!")
                meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
                blnResult = False
        End Select
        ' release() DBPartSn 
        Runtime.InteropServices.Marshal.ReleaseComObject(DBPartSn)
        Return blnResult
    End Function

    ''' <summary>
    ''' Fills DBPartSn with search keys and runs Find. It sets mstrLastMessage and meStatusCode to
    ''' match the result it returns, and it turns any exception into FindException.
    ''' </summary>
    Private Function FindRecord( _
     ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
     ByRef Database As BelviMex.Interop.quameTo.Database, _
     ByRef IDEFPartSn As BelviMex.Interop.quameTo.PartSn, _
     ByRef DBPartSn As BelviMex.Interop.quameTo.PartSn, _
     ByRef DBPartDat As BelviMex.Interop.quameTo.PartDat, _
     ByRef SubType As String, _
     ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As UDIToolkit.FindResults

        Try
            With DBPartSn
                ' A non-zero Sn is the whole key. In that case Part and Name are ignored, and
                ' DBPartDat may be Nothing.
                If IDEFPartSn.Sn <> 0 Then
                    .Sn = IDEFPartSn.Sn
                    .SnFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
                Else
                    ' OrElse keeps a null DBPartDat from being read. With Sn 0, a parent Part is
                    ' required, and a zero Part gives scMissingForeignKey.
                    If DBPartDat Is Nothing OrElse DBPartDat.Part = 0 Then
                        mstrLastMessage = "Missing Required key PartSn.Part"
                        EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("PartSn.FindRecord", "Parsed from XML", IDEFPartSn) & vbCrLf & "Search " & GetRecordDetail("PartSn.FindRecord", "Parsed from XML", DBPartSn))
                        meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
                        Return UDIToolkit.FindResults.MissingRequiredKey
                    Else
                        .Part = DBPartDat.Part
                        .PartFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
                        ' For example, with Sn 0, Part 42 and Name "A1", the search is Part = 42
                        ' and Name = 'A1'.
                        If IDEFPartSn.Name.Length > 0 Then
                            .Name = IDEFPartSn.Name
                            .NameFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
                            EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Setting PartSn.Name = '" & IDEFPartSn.Name.ToString & "'")
                        Else
                            .Name = ""
                            .NameFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
                            ' With Name empty, a referenced record returns Success at once,
                            ' without calling Find. A record processed as its own table (SubType
                            ' "PartSn" or empty) is rejected with scMissingUniqueKey.
                            If SubType.Length > 0 _
                             And StrComp(SubType, "PartSn", CompareMethod.Text) <> 0 Then
                                Return UDIToolkit.FindResults.Success
                            Else
                                mstrLastMessage = "Missing unique key PartSn.Name"
                                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("PartSn.FindRecord", "Parsed from XML", IDEFPartSn) & vbCrLf & "Search " & GetRecordDetail("PartSn.FindRecord", "Parsed from XML", DBPartSn))
                                meStatusCode = UDIToolkit.StatusCodes.scMissingUniqueKey
                                Return UDIToolkit.FindResults.MissingRequiredKey
                            End If

                        End If
                    End If
                End If
                ' Find runs on the search record itself, so on success DBPartSn holds the matching
                ' row that MergeRecords and UpdateRecord read.
                If Not .Find(Database) Then
                    mstrLastMessage = "Record not found in PartSn table"
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("PartSn.FindRecord", "Parsed from XML", IDEFPartSn) & vbCrLf & "Search " & GetRecordDetail("PartSn.FindRecord", "Parsed from XML", DBPartSn))
                    meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
                    Return UDIToolkit.FindResults.RecordNotFound
                End If
                mstrLastMessage = "Record found in PartSn table"
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage)
                Return UDIToolkit.FindResults.Success
            End With
        Catch ex As Exception
            mblnRetryDocument = True
            ' Any earlier text in mstrLastMessage is kept at the end. This text is stored for
            ' ErrorMessage and is not written to EventLogger here.
            mstrLastMessage = "Exception during PartSn Find" & vbCrLf & GetRecordDetail("PartSn.FindRecord", "Parsed from XML", IDEFPartSn) & vbCrLf & GetRecordDetail("PartSn.FindRecord", "Database", DBPartSn) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return UDIToolkit.FindResults.FindException
        End Try
    End Function

    ''' <summary>
    ''' Inserts the incoming record itself, not DBPartSn. The Part comes from the parent when one is
    ''' given. It returns False, with Error and RetryDocument set, on a failed Add or an exception.
    ''' </summary>
    Private Function AddRecord( _
     ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
     ByRef Database As BelviMex.Interop.quameTo.Database, _
     ByRef IDEFPartSn As BelviMex.Interop.quameTo.PartSn, _
     ByRef DBPartSn As BelviMex.Interop.quameTo.PartSn, _
     ByRef SubType As String, _
     ByRef DBPartDat As BelviMex.Interop.quameTo.PartDat, _
     ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As Boolean
        Try
            If Not DBPartDat Is Nothing Then
                IDEFPartSn.Part = DBPartDat.Part
                IDEFPartSn.PartFlag = Interop.quameTo.SQLFlagConstants.UpdateField
            End If
            ' Only the empty SubType reaches this in practice, because Process skips the insert
            ' for referenced subtypes. With SubType "PartSn", the times set in Process, or those
            ' parsed from the XML, are kept.
            If StrComp(SubType, "PartSn", CompareMethod.Text) <> 0 Then
                IDEFPartSn.Crtm = Now.ToUniversalTime
                IDEFPartSn.CrtmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                IDEFPartSn.Edtm = Now.ToUniversalTime
                IDEFPartSn.EdtmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
            End If

            ' When Sn is supplied, Add gets a numeric options value cast to DatabaseAddConstants.
            ' Otherwise it gets NoAutomaticDate. Both failure paths set RetryDocument.
            If IDEFPartSn.Sn <> 0 Then
                If Not IDEFPartSn.Add(Database, CType(1610612736, BelviMex.Interop.quameTo.DatabaseAddConstants)) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding PartSn record.  Will Retry." & vbCrLf & GetRecordDetail("PartSn.AddRecord", "Parsed from XML", IDEFPartSn) & vbCrLf & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                Else
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "PartSn record successfully added to database")
                End If
            Else
                If Not IDEFPartSn.Add(Database, BelviMex.Interop.quameTo.DatabaseAddConstants.NoAutomaticDate) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding PartSn record." & vbCrLf & GetRecordDetail("PartSn.AddRecord", "Parsed from XML", IDEFPartSn) & vbCrLf & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
            End If
            EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Record successfully saved to PartSn table.")
            Return True
        Catch ex As Exception
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding PartSn record" & vbCrLf & GetRecordDetail("PartSn.AddRecord", "Parsed from XML", IDEFPartSn) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Called only after a successful Find and MergeRecords. It copies the flagged, changed fields
    ''' onto the loaded DBPartSn and calls Edit. Stale data, disabled updates and no changes all
    ''' return True without writing.
    ''' </summary>
    Private Function UpdateRecord( _
     ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
     ByRef Database As BelviMex.Interop.quameTo.Database, _
     ByRef IDEFPartSn As BelviMex.Interop.quameTo.PartSn, _
     ByRef DBPartSn As BelviMex.Interop.quameTo.PartSn, _
     ByRef DBPartDat As BelviMex.Interop.quameTo.PartDat, _
     ByVal UpdateFields As Boolean, _
     ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As Boolean

        Dim blnUpdated As Boolean

        ' Staleness is checked only when the incoming Edtm is flagged. For example, incoming 10:00
        ' against database 10:05, or equal times, ends the update. This check runs before the
        ' UpdateFields check, so stale data is logged even when updates are disabled.
        If (IDEFPartSn.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField _
         AndAlso IDEFPartSn.Edtm <= DBPartSn.Edtm Then
            mstrLastMessage = "Stale PartSn data detected - Update Aborted"
            EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Edit Times: IDEF[" & IDEFPartSn.Edtm.ToString & "] <= DB[" & DBPartSn.Edtm.ToString & "]")
            Return True
        End If
        If Not UpdateFields Then
            mstrLastMessage = "PartSn record found - Updates Disabled!"
            EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage)
            Return True
        End If

        Try
            ' Part is set on the incoming record only. The copy below covers Crtm, Edtm, Flag,
            ' User, Dsbl and Rfc, and leaves Part and Name on DBPartSn as loaded.
            If Not DBPartDat Is Nothing Then
                IDEFPartSn.Part = DBPartDat.Part
                IDEFPartSn.PartFlag = Interop.quameTo.SQLFlagConstants.UpdateField
            End If
            With DBPartSn
                ' UPDATE :: PartSn.Crtm
                If (IDEFPartSn.CrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField _
                         AndAlso .Crtm <> IDEFPartSn.Crtm Then
                    blnUpdated = True
                    .Crtm = IDEFPartSn.Crtm
                    .CrtmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "PartSn.Crtm field updated!")
                End If
                ' UPDATE :: PartSn.Edtm
                If (IDEFPartSn.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField _
                         AndAlso .Edtm <> IDEFPartSn.Edtm Then
                    blnUpdated = True
                    .Edtm = IDEFPartSn.Edtm
                    .EdtmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "PartSn.Edtm field updated!")
                End If
                ' UPDATE :: PartSn.Flag
                If (IDEFPartSn.FlagFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField _
                         AndAlso .Flag <> IDEFPartSn.Flag Then
                    blnUpdated = True
                    .Flag = IDEFPartSn.Flag
                    .FlagFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "PartSn.Flag field updated!")
                End If
                ' UPDATE :: PartSn.User
                If (IDEFPartSn.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField _
                 AndAlso .User <> IDEFPartSn.User Then
                    blnUpdated = True
                    .User = IDEFPartSn.User
                    .UserFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "PartSn.User field updated!")
                End If
                ' UPDATE :: PartSn.Dsbl
                If (IDEFPartSn.DsblFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField _
                 AndAlso .Dsbl <> IDEFPartSn.Dsbl Then
                    blnUpdated = True
                    .Dsbl = IDEFPartSn.Dsbl
                    .DsblFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "PartSn.Dsbl field updated!")
                End If
                ' UPDATE :: PartSn.Rfc
                If (IDEFPartSn.RfcFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField _
                 AndAlso .Rfc <> IDEFPartSn.Rfc Then
                    blnUpdated = True
                    .Rfc = IDEFPartSn.Rfc
                    .RfcFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "PartSn.Rfc field updated!")
                End If
                ' UPDATE :: PartSn.User
                If (IDEFPartSn.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField _
                 AndAlso .User <> IDEFPartSn.User Then
                    blnUpdated = True
                    .User = IDEFPartSn.User
                    .UserFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "PartSn.User field updated!")
                End If

                ' When nothing differs, Edit is never called and the call still succeeds.
                If Not blnUpdated Then
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "The PartSn record matches the record in the database - no update performed")
                    Return True
                ElseIf Not UpdateFields Then
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "The PartSn table not updated - UpdateFields Flag is False")
                    Return True
                ElseIf Not .Edit(Database) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Unable to edit PartSn record.  Edit Failed!  Will Retry in 5 seconds." & vbCrLf & GetRecordDetail("PartSn.UpdateRecord", "Database", DBPartSn) & vbCrLf & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
                    Return False
                End If
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "PartSn record successfully updated")
                Return True
            End With
        Catch ex As Exception
            mblnError = True
            mblnRetryDocument = True
            ' The message uses DBPartSn, the row being edited, and appends any earlier text in
            ' mstrLastMessage.
            mstrLastMessage = "Excepion updating PartSn record" & vbCrLf & GetRecordDetail("PartSn.UpdateRecord", "Database", DBPartSn) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills each incoming field whose UpdateField bit is clear with the database value. Flagged
    ''' values are kept, so that UpdateRecord compares only what the XML supplied. Part and Name are
    ''' not merged.
    ''' </summary>
    Private Sub MergeRecords( _
     ByRef IDEFPartSn As BelviMex.Interop.quameTo.PartSn, _
     ByVal DBPartSn As BelviMex.Interop.quameTo.PartSn)
        With IDEFPartSn
            ' Masking with UpdateField tests only that bit. Other flag bits, such as WhereEqual,
            ' do not stop the merge.
            If (.SnFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
                .Sn = DBPartSn.Sn
            End If
            If (.CrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
                .Crtm = DBPartSn.Crtm
            End If
            If (.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
                .Edtm = DBPartSn.Edtm
            End If
            If (.FlagFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
                .Flag = DBPartSn.Flag
            End If
            If (.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
                .User = DBPartSn.User
            End If
            If (.DsblFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
                .Dsbl = DBPartSn.Dsbl
            End If
            If (.RfcFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
                .Rfc = DBPartSn.Rfc
            End If
            If (.TrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
                .Trtm = DBPartSn.Trtm
            End If
        End With
    End Sub

    ''' <summary>
    ''' Returns True, meaning "treat as unset", for any year up to 1970 and for the two end-of-year
    ''' timestamps below. For example, 1970-01-01 and 1969-12-31 23:59:59 give True.
    ''' </summary>
    Private Function IsDefaultDate(ByVal value As Date) As Boolean
        Dim dt As Date = New DateTime(1960, 12, 31, 23, 59, 59)
        '>>---These dates are deprecated but could potentially 
        '>>---be returned from an IDEF record
        Dim dt2 As Date = New DateTime(1969, 12, 31, 23, 59, 59)
        If value = dt Then
            Return True
        End If
        If value = dt2 Then
            Return True
        End If
        '<<---End of Deprecated Checks
        If value.Year <= 1970 Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Midnight on 1 January 1970, a date that IsDefaultDate treats as unset.
    ''' </summary>
    Private Function DefaultDate() As Date
        Return DateSerial(1970, 1, 1)
    End Function

    ''' <summary>
    ''' Builds the multi-line dump used in the find, insert and update log and error messages. Each
    ''' field's ToString is used, and Section and Source label where the dump came from.
    ''' </summary>
    Friend Function GetRecordDetail _
     (ByVal Section As String, _
      ByVal Source As String, _
      ByVal PartSn As BelviMex.Interop.quameTo.PartSn) As String

        ' A null record still produces the header, so callers can pass a record that may not exist
        ' without checking it first.
        If PartSn Is Nothing Then
            Return "Reported From: " & Section & " [" & Source & "]" & ControlChars.CrLf & "<record empty>"
        End If
        Return "Reported From: " & Section & " [" & Source & "]" & _
               "--- start of PartSn record ---" & ControlChars.CrLf & _
               "  PartSn.Sn: '" & PartSn.Sn.ToString & "'" & ControlChars.CrLf & _
               "  PartSn.Crtm: '" & PartSn.Crtm.ToString & "'" & ControlChars.CrLf & _
               "  PartSn.Edtm: '" & PartSn.Edtm.ToString & "'" & ControlChars.CrLf & _
               "  PartSn.Part: '" & PartSn.Part.ToString & "'" & ControlChars.CrLf & _
               "  PartSn.Name: '" & PartSn.Name.ToString & "'" & ControlChars.CrLf & _
               "  PartSn.Flag: '" & PartSn.Flag.ToString & "'" & ControlChars.CrLf & _
               "  PartSn.User: '" & PartSn.User.ToString & "'" & ControlChars.CrLf & _
               "  PartSn.Dsbl: '" & PartSn.Dsbl.ToString & "'" & ControlChars.CrLf & _
               "  PartSn.Rfc: '" & PartSn.Rfc.ToString & "'" & ControlChars.CrLf & _
               "  PartSn.Trtm: '" & PartSn.Trtm.ToString & "'" & ControlChars.CrLf & _
               "--- end of PartSn record ---" & ControlChars.CrLf
    End Function

    ''' <summary>
    ''' Nothing to set up, because every outcome field has a default and Process resets them at the
    ''' start of each call.
    ''' </summary>
    Public Sub New()

    End Sub
End Class
