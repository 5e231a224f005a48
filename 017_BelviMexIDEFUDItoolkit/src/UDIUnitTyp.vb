' Reconciles one UnitTyp record parsed from a document with the UnitTyp table, using quameTo
' record objects. Process resets the per-call state and, at the primary save level, stamps dates
' and user onto the document record. FindRecord then looks the row up by Utyp, or else by Name.
' The result picks one path: insert through AddRecord, merge then update through MergeRecords and
' UpdateRecord, or a skip when the call comes from another table's SubType. Every step writes the
' same four fields, which the read-only properties expose after Process returns, and
' GetRecordDetail formats records for log and error text.
Imports BelviMex.Interop

''' <summary>
''' A class used to process document data into a quameTo database object, pertaining to the UnitTyp table
''' </summary>
''' <remarks></remarks>
Friend Class UDIUnitTyp
#Region "Class Declarations:  Attributes, Events, Fields, Structures"
    'Class Level Variables
    Private mblnError As Boolean = False
    ''' <summary>
    ''' Failure paths build a new message and append the previous one. For example, a failed insert
    ''' yields "Failure adding UnitTyp record..." followed by "Performing Insert of UnitTyp
    ''' record.", which Process set just before.
    ''' </summary>
    Private mstrLastMessage As String = ""
    ''' <summary>
    ''' Set True on find exceptions, on insert and update failures, and when a subtable reference is
    ''' not found. Process clears it at the start of each call.
    ''' </summary>
    Private mblnRetryDocument As Boolean
    ''' <summary>
    ''' Holds the most recent status. FindRecord may set scRecordNotFound, and Process resets it to
    ''' scNone before inserting or updating, so a successful primary save ends at scNone.
    ''' </summary>
    Private meStatusCode As UDIToolkit.StatusCodes = UDIToolkit.StatusCodes.scNone
#End Region

#Region "Public Interface"
    ''' <summary>
    ''' True after a missing key, an insert or update failure, or an unrecognized find result. A
    ''' find exception or a missing subtable reference fails Process while this stays False.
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
    ''' Returns True when the document record is absent or was handled. Update skips for stale data
    ''' or disabled updates also count as success. The four state fields describe only the most
    ''' recent call.
    ''' </summary>
    Friend Function Process(ByRef EventLogger As BelviMex.Diagnostics.EventLogger _
            , ByRef Database As quameTo.Database _
            , ByRef IDEFUnitTyp As quameTo.UnitTyp _
            , ByVal UpdateFields As Boolean _
            , ByVal SubType As String _
            , ByRef DBUser As quameTo.EmplInf _
            , ByVal Crtm As Date _
            , ByVal Edtm As Date) As Boolean
        Dim blnSuccess As Boolean
        Dim DBUnitTyp As quameTo.UnitTyp
        Dim eResult As UDIToolkit.FindResults

        ' Resets all state first, so the properties never carry results from an earlier call into
        ' this one.
        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = UDIToolkit.StatusCodes.scNone

        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Processing UnitTyp record!", False)

        ' An absent document record is treated as success, without any lookup and with the status
        ' left at scNone.
        If IDEFUnitTyp Is Nothing Then
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "UnitTyp record not available", False)
            Return True 'Success
        End If

        'If this is the primary save level, then update the user flags and dates with the values in the document
        If StrComp(SubType, "UnitTyp", CompareMethod.Text) = 0 Then 'this is not CInt operating as a bitmask or anything, it's a string compare
            'Default the date flags if necessary
            If IsDefaultDate(Crtm) = False Then
                ' IsDefaultDate tests the value before the conversion to UTC. For example, Crtm
                ' 1970-12-31 is ignored, while 1971-01-01 is converted and flagged for update.
                IDEFUnitTyp.Crtm = Crtm.ToUniversalTime
                IDEFUnitTyp.CrtmFlag = quameTo.SQLFlagConstants.UpdateField
            End If
            If IsDefaultDate(Edtm) = False Then
                IDEFUnitTyp.Edtm = Edtm.ToUniversalTime
                IDEFUnitTyp.EdtmFlag = quameTo.SQLFlagConstants.UpdateField
            End If
            If Not DBUser Is Nothing Then
                ' The DBUser employee is used only when the document has not already flagged User
                ' for update, so a user given in the document takes precedence.
                If (IDEFUnitTyp.UserFlag And quameTo.SQLFlagConstants.UpdateField) <> quameTo.SQLFlagConstants.UpdateField Then
                    IDEFUnitTyp.User = DBUser.Empl
                    IDEFUnitTyp.UserFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            End If
        End If

        ' This fresh object carries the search criteria into FindRecord and receives the found
        ' row. It is released once the result has been handled.
        DBUnitTyp = New quameTo.UnitTyp
        eResult = FindRecord(EventLogger, Database, IDEFUnitTyp, DBUnitTyp, SubType, DBUser)
        Select Case eResult
            ' FindRecord has already set scMissingUniqueKey. No retry is requested, because
            ' resending the same document would lack the key again.
            Case UDIToolkit.FindResults.MissingRequiredKey
                mblnError = True
                mstrLastMessage = "Missing Required Keys for UnitTyp record"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
                blnSuccess = False
            Case UDIToolkit.FindResults.RecordNotFound
                If SubType.Length > 0 And Not StrComp(SubType, "UnitTyp", CompareMethod.Text) = 0 Then 'If not primary Then Just return successful because we can never update from a subtable under UnitTyp
                    ' This case fails with RetryDocument True and scReferenceNotFound, and leaves
                    ' Error False.
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Add Record Skipped for UnitTyp because it was sourced from " & SubType & " table", False)
                    meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    blnSuccess = False
                Else
                    mstrLastMessage = "Performing Insert of UnitTyp record."
                    ' Clears the scRecordNotFound set by FindRecord, so a successful insert ends
                    ' with scNone.
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    blnSuccess = AddRecord(EventLogger, Database, IDEFUnitTyp, DBUnitTyp, SubType, DBUser)
                End If
            Case UDIToolkit.FindResults.Success
                If SubType.Length > 0 And Not StrComp(SubType, "UnitTyp", CompareMethod.Text) = 0 Then 'If not primary Then Just return successful because we can never update from a subtable under UnitTyp
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Update Record Skipped for UnitTyp because it was sourced from " & SubType & " table", False)
                    ' No database write happens here. FindRecord can also return Success for a
                    ' subtable call that has no key and never ran Find, and that unsearched object
                    ' reaches this line too.
                    IDEFUnitTyp.AddRec(DBUnitTyp)
                    blnSuccess = True
                Else
                    mstrLastMessage = "Performing Update on UnitTyp record"
                    ' Merging first fills every field the document did not flag with the database
                    ' value. UpdateRecord then compares only the flagged fields.
                    MergeRecords(IDEFUnitTyp, DBUnitTyp)
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    blnSuccess = UpdateRecord(EventLogger, Database, IDEFUnitTyp, DBUnitTyp, UpdateFields, DBUser)
                End If
            Case UDIToolkit.FindResults.FindException
                ' FindRecord's catch has already set the message and scFindRecordException. Error
                ' stays False here.
                mblnRetryDocument = True
                blnSuccess = False
            Case Else
                mblnError = True
                mblnRetryDocument = False
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
                meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
                blnSuccess = False
        End Select

        ' DBUnitTyp was created within this call, so its COM reference is released once the
        ' outcome has been decided.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(DBUnitTyp)

        Return blnSuccess
    End Function
#End Region

#Region "Methods"
    ''' <summary>
    ''' Fills DBUnitTyp with a single equality criterion and runs Find. Status and message are set
    ''' for every outcome except an unkeyed subtable call, which returns Success without searching.
    ''' </summary>
    Private Function FindRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger _
            , ByRef Database As quameTo.Database _
            , ByRef IDEFUnitTyp As quameTo.UnitTyp _
            , ByRef DBUnitTyp As quameTo.UnitTyp _
            , ByRef SubType As String _
            , ByRef DBUser As quameTo.EmplInf) As UDIToolkit.FindResults

        Try
            'Search in UnitTyp on UnitTyp if it is provided
            If IDEFUnitTyp.Utyp <> 0 Then
                ' A nonzero Utyp takes precedence. Name is searched only when Utyp is 0, and when
                ' both are given the Name is ignored.
                DBUnitTyp.Utyp = IDEFUnitTyp.Utyp
                DBUnitTyp.UtypFlag = quameTo.SQLFlagConstants.WhereEqual

                'or lookup on unique key if provided
            ElseIf IDEFUnitTyp.Name.Length > 0 Then
                DBUnitTyp.Name = IDEFUnitTyp.Name
                DBUnitTyp.NameFlag = quameTo.SQLFlagConstants.WhereEqual
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Setting UnitTyp.Name = '" & IDEFUnitTyp.Name.ToString & "'", False)

            Else
                ' The Name criterion is set even though no Find follows, so the "Search" detail
                ' logged below shows what would have been searched.
                DBUnitTyp.Name = ""
                DBUnitTyp.NameFlag = quameTo.SQLFlagConstants.WhereEqual

                'If the subtype is not the primary save level and we don't have the primary key because it came from the subtype then just return success
                If SubType.Length > 0 And Not StrComp(SubType, "UnitTyp", CompareMethod.Text) = 0 Then 'If not primary Then Just return successful because we can never update from a subtable under UnitTyp
                    ' A subtable reference without a key is not an error. Process's Success branch
                    ' then skips any write for it.
                    Return UDIToolkit.FindResults.Success
                End If

                mstrLastMessage = "Missing unique key UnitTyp.Name"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("UnitTyp.FindRecord", "Parsed from XML", IDEFUnitTyp) & vbCrLf & "Search " & GetRecordDetail("UnitTyp.FindRecord", "Parsed from XML", DBUnitTyp), False)
                meStatusCode = UDIToolkit.StatusCodes.scMissingUniqueKey
                Return UDIToolkit.FindResults.MissingRequiredKey
            End If

            ' Find reports its outcome as a value converted with CBool, and False means no row
            ' matched the single criterion set above.
            If CBool(DBUnitTyp.Find(Database, 0)) = False Then
                mstrLastMessage = "Record not found in UnitTyp table"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("UnitTyp.FindRecord", "Parsed from XML", IDEFUnitTyp) & vbCrLf & "Search " & GetRecordDetail("UnitTyp.FindRecord", "Parsed from XML", DBUnitTyp), False)
                meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
                Return UDIToolkit.FindResults.RecordNotFound
            End If

            mstrLastMessage = "Record found in UnitTyp table"
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return UDIToolkit.FindResults.Success

        Catch ex As Exception
            ' Any exception from the key tests or from Find becomes FindException with a retry
            ' request. The message keeps whatever message preceded it.
            mblnRetryDocument = True
            mstrLastMessage = "Exception during UnitTyp Find" & vbCrLf & GetRecordDetail("UnitTyp.FindRecord", "Parsed from XML", IDEFUnitTyp) & vbCrLf & GetRecordDetail("UnitTyp.FindRecord", "Database", DBUnitTyp) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return UDIToolkit.FindResults.FindException
        End Try

    End Function

    ''' <summary>
    ''' Inserts the document record itself, not DBUnitTyp. Failures and exceptions both set Error
    ''' and RetryDocument, and differ only in status code.
    ''' </summary>
    Private Function AddRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger _
            , ByRef Database As quameTo.Database _
            , ByRef IDEFUnitTyp As quameTo.UnitTyp _
            , ByRef DBUnitTyp As quameTo.UnitTyp _
            , ByRef SubType As String _
            , ByRef DBUser As quameTo.EmplInf) As Boolean

        Try

            ' Process reaches this method only with an empty SubType or "UnitTyp". In practice
            ' both times are therefore stamped with the current UTC only for an empty SubType, and
            ' any parsed Crtm and Edtm are overwritten.
            If StrComp(SubType, "UnitTyp", CompareMethod.Text) <> 0 Then
                IDEFUnitTyp.Crtm = Now.ToUniversalTime
                IDEFUnitTyp.CrtmFlag = quameTo.SQLFlagConstants.UpdateField
                IDEFUnitTyp.Edtm = Now.ToUniversalTime
                IDEFUnitTyp.EdtmFlag = quameTo.SQLFlagConstants.UpdateField
            End If

            If IDEFUnitTyp.Utyp <> 0 Then
                ' The two branches differ in the add option passed and in the failure message. A
                ' document that supplies its own Utyp uses this branch.
                If CBool(IDEFUnitTyp.Add(Database, CType(&H60000000, quameTo.DatabaseAddConstants))) = False Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding UnitTyp record.  Will Retry." & vbCrLf & GetRecordDetail("UnitTyp.AddRecord", "Parsed from XML", IDEFUnitTyp) & vbCrLf & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "UnitTyp record successfully added to database", False)
            Else
                ' When the document has no Utyp, the add uses NoAutomaticDate, so the dates
                ' already on the record are the ones written.
                If CBool(IDEFUnitTyp.Add(Database, quameTo.DatabaseAddConstants.NoAutomaticDate)) = False Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding UnitTyp record." & vbCrLf & GetRecordDetail("UnitTyp.AddRecord", "Parsed from XML", IDEFUnitTyp) & vbCrLf & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
            End If

            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Record successfully saved to UnitTyp table.", False)
            Return True

        Catch ex As Exception
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding UnitTyp record" & vbCrLf & GetRecordDetail("UnitTyp.AddRecord", "Parsed from XML", IDEFUnitTyp) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies flagged, differing fields from the merged document record onto DBUnitTyp, then calls
    ''' Edit on it. DBUnitTyp still carries the WhereEqual key flag set by FindRecord. Utyp, Name
    ''' and Trtm are not compared here.
    ''' </summary>
    Private Function UpdateRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger _
            , ByRef Database As quameTo.Database _
            , ByRef IDEFUnitTyp As quameTo.UnitTyp _
            , ByRef DBUnitTyp As quameTo.UnitTyp _
            , ByVal UpdateFields As Boolean _
            , ByRef DBUser As quameTo.EmplInf) As Boolean

        Dim IsDirty As Boolean
        Dim blnSuccess As Boolean
        IsDirty = False

        ' Stale data counts as success. For example, a document Edtm of 10:00 UTC against a
        ' database Edtm of 10:05 aborts the update, and so do equal times.
        If ((IDEFUnitTyp.EdtmFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField) AndAlso IDEFUnitTyp.Edtm <= DBUnitTyp.Edtm Then
            mstrLastMessage = "Stale UnitTyp data detected - Update Aborted"
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Edit Times: IDEF[" & IDEFUnitTyp.Edtm.ToString & "] <= DB[" & DBUnitTyp.Edtm.ToString & "]", False)
            Return True
        End If

        ' Both the stale check and this check return True before any field is touched, so
        ' StatusCode stays scNone.
        If UpdateFields = False Then
            mstrLastMessage = "UnitTyp record found - Updates Disabled!"
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return True
        End If

        Try

            ' Each field has the same pattern. It is written only when the document flagged it and
            ' its value differs, and each write sets that field's UpdateField flag on DBUnitTyp
            ' and marks the record dirty.
            If (((IDEFUnitTyp.CrtmFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField) AndAlso (DBUnitTyp.Crtm <> IDEFUnitTyp.Crtm)) Then
                IsDirty = True
                DBUnitTyp.Crtm = IDEFUnitTyp.Crtm
                DBUnitTyp.CrtmFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "UnitTyp.Crtm field updated!", False)
            End If
            If (((IDEFUnitTyp.EdtmFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField) AndAlso (DBUnitTyp.Edtm <> IDEFUnitTyp.Edtm)) Then
                IsDirty = True
                DBUnitTyp.Edtm = IDEFUnitTyp.Edtm
                DBUnitTyp.EdtmFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "UnitTyp.Edtm field updated!", False)
            End If
            If (((IDEFUnitTyp.TextFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField) AndAlso (DBUnitTyp.Text <> IDEFUnitTyp.Text)) Then
                IsDirty = True
                DBUnitTyp.Text = IDEFUnitTyp.Text
                DBUnitTyp.TextFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "UnitTyp.Text field updated!", False)
            End If
            If (((IDEFUnitTyp.AbbrFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField) AndAlso (DBUnitTyp.Abbr <> IDEFUnitTyp.Abbr)) Then
                IsDirty = True
                DBUnitTyp.Abbr = IDEFUnitTyp.Abbr
                DBUnitTyp.AbbrFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "UnitTyp.Abbr field updated!", False)
            End If
            If (((IDEFUnitTyp.FctrFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField) AndAlso (DBUnitTyp.Fctr <> IDEFUnitTyp.Fctr)) Then
                IsDirty = True
                DBUnitTyp.Fctr = IDEFUnitTyp.Fctr
                DBUnitTyp.FctrFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "UnitTyp.Fctr field updated!", False)
            End If
            If (((IDEFUnitTyp.UserFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField) AndAlso (DBUnitTyp.User <> IDEFUnitTyp.User)) Then
                IsDirty = True
                DBUnitTyp.User = IDEFUnitTyp.User
                DBUnitTyp.UserFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "UnitTyp.User field updated!", False)
            End If
            If (((IDEFUnitTyp.DsblFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField) AndAlso (DBUnitTyp.Dsbl <> IDEFUnitTyp.Dsbl)) Then
                IsDirty = True
                DBUnitTyp.Dsbl = IDEFUnitTyp.Dsbl
                DBUnitTyp.DsblFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "UnitTyp.Dsbl field updated!", False)
            End If
            If (((IDEFUnitTyp.RfcFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField) AndAlso (DBUnitTyp.Rfc <> IDEFUnitTyp.Rfc)) Then
                IsDirty = True
                DBUnitTyp.Rfc = IDEFUnitTyp.Rfc
                DBUnitTyp.RfcFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "UnitTyp.Rfc field updated!", False)
            End If
            If (((IDEFUnitTyp.UserFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField) AndAlso (DBUnitTyp.User <> IDEFUnitTyp.User)) Then
                IsDirty = True
                DBUnitTyp.User = IDEFUnitTyp.User
                DBUnitTyp.UserFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "UnitTyp.User field updated!", False)
            End If

            ' When no flagged field differs, Edit is never called, so an identical resend succeeds
            ' without a database write.
            If IsDirty = False Then
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The UnitTyp record matches the record in the database - no update performed", False)
                Return True
            End If

            If UpdateFields = False Then
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The UnitTyp table not updated - UpdateFields Flag is False", False)
                Return True
            End If

            ' Edit is called only on this path. It uses the CBool-converted result the same way
            ' Find and Add do.
            If CBool(DBUnitTyp.Edit(Database)) = False Then
                mblnError = True
                mblnRetryDocument = True
                mstrLastMessage = "Unable to edit UnitTyp record.  Edit Failed!  Will Retry in 5 seconds." & vbCrLf & GetRecordDetail("UnitTyp.UpdateRecord", "Database", DBUnitTyp) & vbCrLf & mstrLastMessage
                meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
                blnSuccess = False
            Else
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "UnitTyp record successfully updated", False)
                blnSuccess = True
            End If
        Catch ex As Exception
            ' Exceptions from the comparisons or from Edit land here. The status code separates
            ' them from an Edit that returned False.
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Excepion updating UnitTyp record" & vbCrLf & GetRecordDetail("UnitTyp.UpdateRecord", "Database", DBUnitTyp) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
            blnSuccess = False
        End Try

        Return blnSuccess

    End Function

    ''' <summary>
    ''' Runs only before an update. For each field the document did not flag, the database value is
    ''' copied in, so the document record becomes a complete picture. Flagged fields keep the
    ''' document's values. Name is not copied.
    ''' </summary>
    Private Sub MergeRecords(ByRef IDEFUnitTyp As quameTo.UnitTyp, ByVal DBUnitTyp As quameTo.UnitTyp)

        ' The test is "no UpdateField bit present". UpdateRecord instead requires all UpdateField
        ' bits, so the two complement each other field by field.
        If (IDEFUnitTyp.UtypFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFUnitTyp.Utyp = DBUnitTyp.Utyp
        End If
        If (IDEFUnitTyp.CrtmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFUnitTyp.Crtm = DBUnitTyp.Crtm
        End If
        If (IDEFUnitTyp.EdtmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFUnitTyp.Edtm = DBUnitTyp.Edtm
        End If
        If (IDEFUnitTyp.TextFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFUnitTyp.Text = DBUnitTyp.Text
        End If
        If (IDEFUnitTyp.AbbrFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFUnitTyp.Abbr = DBUnitTyp.Abbr
        End If
        If (IDEFUnitTyp.FctrFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFUnitTyp.Fctr = DBUnitTyp.Fctr
        End If
        If (IDEFUnitTyp.UserFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFUnitTyp.User = DBUnitTyp.User
        End If
        If (IDEFUnitTyp.DsblFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFUnitTyp.Dsbl = DBUnitTyp.Dsbl
        End If
        If (IDEFUnitTyp.RfcFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFUnitTyp.Rfc = DBUnitTyp.Rfc
        End If
        ' Trtm is merged here but never compared in UpdateRecord, so it affects only the merged
        ' document record and the detail text.
        If (IDEFUnitTyp.TrtmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFUnitTyp.Trtm = DBUnitTyp.Trtm
        End If

    End Sub
    ''' <summary>
    ''' Returns True only for a value that stands for "no date": any time in 1970 or earlier,
    ''' including the two exact values below. For example, 1970-06-01 and 1969-12-31 23:59:59 are
    ''' treated as default and ignored, and 1971-01-01 is used.
    ''' </summary>
    Private Function IsDefaultDate(ByVal value As DateTime) As Boolean
        ' Because IDEF pads with 'spaces' in some cases and null in other cases, several dates are possible representing "not a date"
        Dim EndOfFile As DateTime = New DateTime(1960, 12, 31, 23, 59, 59)
        Dim TandemNullDate As DateTime = New DateTime(1969, 12, 31, 23, 59, 59)
        If value = EndOfFile Then
            Return True
        End If
        If value = TandemNullDate Then
            Return True
        End If
        ' The year check alone covers both exact values above. Any year up to 1970 counts, so
        ' 1970-01-01 and earlier dates are all treated as default.
        If value.Year <= 1970 Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Returns midnight on 1970-01-01, which IsDefaultDate classifies as a default date because its
    ''' year is 1970.
    ''' </summary>
    Private Function DefaultDate() As Date
        Return DateSerial(1970, 1, 1)
    End Function
    ''' <summary>
    ''' Builds the multi-line record text used in log entries and ErrorMessage. The header and the
    ''' start marker share one line, and each field follows on its own line inside single quotes.
    ''' </summary>
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal [UnitTyp] As quameTo.UnitTyp) As String
        ' A Nothing record yields only the header plus "<record empty>", so the field reads below
        ' never run on it.
        If [UnitTyp] Is Nothing = True Then
            Return "Reported From: " & Section & " [" & Source & "]" & vbCrLf & "<record empty>"
        End If
        Return "Reported From: " & Section & " [" & Source & "]" & "--- start of UnitTyp record ---" & vbCrLf & "  UnitTyp.Utyp: '" & [UnitTyp].Utyp.ToString & "'" & vbCrLf & "  UnitTyp.Crtm: '" & [UnitTyp].Crtm.ToString & "'" & vbCrLf & "  UnitTyp.Edtm: '" & [UnitTyp].Edtm.ToString & "'" & vbCrLf & "  UnitTyp.Name: '" & [UnitTyp].Name.ToString & "'" & vbCrLf & "  UnitTyp.Text: '" & [UnitTyp].Text.ToString & "'" & vbCrLf & "  UnitTyp.Abbr: '" & [UnitTyp].Abbr.ToString & "'" & vbCrLf & "  UnitTyp.Fctr: '" & [UnitTyp].Fctr.ToString & "'" & vbCrLf & "  UnitTyp.User: '" & [UnitTyp].User.ToString & "'" & vbCrLf & "  UnitTyp.Dsbl: '" & [UnitTyp].Dsbl.ToString & "'" & vbCrLf & "  UnitTyp.Rfc: '" & [UnitTyp].Rfc.ToString & "'" & vbCrLf & "  UnitTyp.Trtm: '" & [UnitTyp].Trtm.ToString & "'" & vbCrLf & "--- end of UnitTyp record ---" & vbCrLf
    End Function
#End Region
End Class
