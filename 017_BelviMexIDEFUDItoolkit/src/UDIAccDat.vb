Option Strict On
Option Explicit On

Friend Class UDIAccDat

    ''' <summary>
    ''' Error is True only for missing keys, a failed Add or Edit, an insert or update exception or
    ''' an unrecognised find result. A find exception and a skipped derived insert request a retry
    ''' without setting it.
    ''' </summary>
    Private mblnError As Boolean = False
    Private mstrLastMessage As String = ""
    ''' <summary>
    ''' True means the failure may clear on a later attempt, so the document should be resent
    ''' rather than discarded.
    ''' </summary>
    Private mblnRetryDocument As Boolean
    ''' <summary>
    ''' Reset to scNone at the start of each Process call and set by the paths that assign it.
    ''' </summary>
    Private meStatusCode As UDIToolkit.StatusCodes = UDIToolkit.StatusCodes.scNone

    '********************************************************************************
    '* Property Name:    Error                                                      *
    '* Property Set:     Set from within Module                                     *
    '* Property Get:     External, read-only                                        *
    '* Property Returns: (Boolean) True or false                                    *
    '********************************************************************************
    Friend ReadOnly Property [Error]() As Boolean
        Get
            [Error] = Me.mblnError
        End Get
    End Property

    Friend ReadOnly Property StatusCode() As UDIToolkit.StatusCodes
        Get
            Return Me.meStatusCode
        End Get
    End Property


    '********************************************************************************
    '* Property Name:    ErrorMessage                                               *
    '* Property Set:     None                                                       *
    '* Property Get:     External, read-only                                        *
    '* Property Returns: (String)                                                   *
    '********************************************************************************
    Friend ReadOnly Property ErrorMessage() As String
        Get
            ErrorMessage = Me.mstrLastMessage
        End Get
    End Property

    '********************************************************************************
    '* Property Name:    RetryDocument                                              *
    '* Property Set:     Set from within Module                                     *
    '* Property Get:     External, read-only                                        *
    '* Property Returns: (Boolean) True or false                                    *
    '********************************************************************************
    Friend ReadOnly Property RetryDocument() As Boolean
        Get
            RetryDocument = Me.mblnRetryDocument
        End Get
    End Property

    '********************************************************************************
    '* Function Name:    Process                                                    *
    '* Parameters:       IDEFAccDat (Interop.quameTo.AccDat)                   *
    '*                   Database (Interop.quameTo.Database)                   *
    '*                   DBAccGrp (Interop.quameTo.AccGrp)                   *
    '*                   DBCacGrp (Interop.quameTo.CacGrp)                   *
    '*                   UpdateFields (boolean)                                    *
    '*                   EventLogger (BelviMex.Diagnostics.EventLogger)          *
    '* Returns:          (Boolean)                                                  *
    '* Description:      Handles the inserting or updating of the AccDat           *
    '*                   table based on existence of records in the database. The  *
    '*                   table is updated if the record is found and the update    *
    '*                   fields is True.  A record is added of the record is not   *
    '*                   found.
    '*
    '*                   Calender and Accompanying groups are part of the
    '*                   resolution process that may be done. If they are non
    '*                   nothing then they have been either found in the
    '*                   database or added. If nothing then the fields
    '*                   can be ignored otherwise, they can be substituded in
    '*                   place of the XML fields. This allows the application
    '*                   to run in both UCL or not.
    '********************************************************************************
    Friend Function Process(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As Interop.quameTo.Database, ByRef IDEFAccDat As Interop.quameTo.AccDat, ByRef DBAccGrp As Interop.quameTo.AccGrp, ByRef DBCacGrp As Interop.quameTo.CacGrp, ByVal UpdateFields As Boolean, ByVal SubType As String, ByRef DBUser As Interop.quameTo.EmplInf, ByVal Crtm As Date, ByVal Edtm As Date) As Boolean

        ' Process returns True when the record is absent, inserted, updated, skipped as stale
        ' or disabled, or found for a derived SubType. It returns False for missing keys, a
        ' missing row under a derived SubType, find errors and failed writes; RetryDocument
        ' tells the caller whether to resend.
        Dim oFR As UDIToolkit.FindResults
        Dim DBAccDat As BelviMex.Interop.quameTo.AccDat
        ' Error, message, retry and status are reset on every call so they describe only this
        ' record.
        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = UDIToolkit.StatusCodes.scNone

        '* Log the start of processing for the record.
        EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Processing AccDat record!", False)

        ' A document without this record counts as success, with no error and no retry.
        If IDEFAccDat Is Nothing Then
            EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "AccDat record not available", False)
            Return True
        End If

        '* If the SubType is AccDat then process the rest of the stuff from the IDEFDoc_Parsed event else leave it alone
        If StrComp(SubType, "AccDat", CompareMethod.Text) = 0 Then

            '* Set Crtm and Edtm if specified
            If IsDefaultDate(Crtm) = False Then
                ' Dates in or before 1970 are treated as unset by IsDefaultDate and never
                ' reach the record. Later dates are stored in UTC.
                IDEFAccDat.Crtm = Crtm.ToUniversalTime
                IDEFAccDat.CrtmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
            End If

            If IsDefaultDate(Edtm) = False Then
                IDEFAccDat.Edtm = Edtm.ToUniversalTime
                IDEFAccDat.EdtmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
            End If

            If DBUser IsNot Nothing Then
                ' A User the XML already flagged for update wins; DBUser only fills it when
                ' the XML left it unflagged.
                If (IDEFAccDat.UserFlag And Interop.quameTo.SQLFlagConstants.UpdateField) <> Interop.quameTo.SQLFlagConstants.UpdateField Then
                    IDEFAccDat.User = DBUser.Empl
                    IDEFAccDat.UserFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                End If
            End If

        End If

        '* Allocate the memory for the database record
        DBAccDat = New BelviMex.Interop.quameTo.AccDat

        '* Search for the record in the collection
        oFR = FindRecord(EventLogger, Database, IDEFAccDat, DBAccDat, DBAccGrp, SubType, DBUser)
        ' SubType selects the mode. Exactly AccDat (case-insensitive) applies the dates and
        ' user above and may insert or update. Empty may also insert or update but skips that
        ' step. Any other value is a derived source and never writes this table.
        Select Case oFR
            Case UDIToolkit.FindResults.MissingRequiredKey
                '* Set Error to True because missing the Primary Key AccDat.Acgp
                mblnError = True
                mstrLastMessage = "Missing Required Keys for AccDat record"

                '* Log the error message
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
                '* Cannot process this record don't try again
                Process = False

            Case UDIToolkit.FindResults.RecordNotFound
                '* don't add if sourced from another table
                If SubType.Length > 0 And StrComp(SubType, "AccDat", CompareMethod.Text) <> 0 Then
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Add Record Skipped for AccDat because it was sourced from " & SubType & " table", False)
                    meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                    ' Not an error, since mblnError stays False. The retry flag and
                    ' scReferenceNotFound let the caller resend the document, because a
                    ' derived source never creates the AccDat row itself.
                    mblnRetryDocument = True
                    Process = False
                Else
                    '* Log the error message
                    mstrLastMessage = "Performing Insert of AccDat record."
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    Process = AddRecord(EventLogger, Database, IDEFAccDat, DBAccDat, SubType, DBAccGrp, DBCacGrp, DBUser)
                End If

            Case UDIToolkit.FindResults.Success
                '* don't update if sourced from another table
                If SubType.Length > 0 And StrComp(SubType, "AccDat", CompareMethod.Text) <> 0 Then
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Update Record Skipped for AccDat because it was sourced from " & SubType & " table", False)
                    '* don't overwrite existing AccDat after rolling up values from derived tables
                    IDEFAccDat.AddRec(DBAccDat)
                    Process = True
                Else
                    '* Log the error message
                    mstrLastMessage = "Performing Update on AccDat record"
                    '* Record found merge the required fields and then do the update
                    MergeRecords(IDEFAccDat, DBAccDat)
                    ' MergeRecords must run before UpdateRecord so that unflagged XML fields
                    ' hold database values. Those fields are left unflagged and are therefore
                    ' not counted as changes.
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    Process = UpdateRecord(EventLogger, Database, IDEFAccDat, DBAccDat, DBAccGrp, DBCacGrp, UpdateFields, DBUser)
                End If

            ' FindRecord has already set the message, status and retry flag. Error stays
            ' False.
            Case UDIToolkit.FindResults.FindException
                mblnRetryDocument = True
                Process = False

            Case Else
                ' Guards against FindResults values added later. This path is treated as
                ' permanent, so no retry is requested.
                mblnError = True
                mblnRetryDocument = False
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
                meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
                Process = False

        End Select

        '* Release the temporary reference
        Runtime.InteropServices.Marshal.ReleaseComObject(DBAccDat)

    End Function

    '********************************************************************************
    '* Function Name:    FindRecord                                                 *
    '* Parameters:       Database (Interop.quameTo.Database)                   *
    '*                   IDEFAccDat (Interop.quameTo.AccDat)                   *
    '*                   DBAccDat (Interop.quameTo.AccDat)                   *
    '*                   DBAccGrp (Interop.quameTo.AccGrp)                   *
    '*                   EventLogger (BelviMex.Diagnostics.EventLogger)          *
    '* Returns:          (FindResults)                                              *
    '* Description:      Private helper function used to search for a record
    '*                   in the AccDat table. It returns the result of the
    '*                   search.
    '********************************************************************************
    Private Function FindRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As Interop.quameTo.Database, ByRef IDEFAccDat As Interop.quameTo.AccDat, ByRef DBAccDat As Interop.quameTo.AccDat, ByRef DBAccGrp As Interop.quameTo.AccGrp, ByRef SubType As String, ByRef DBUser As Interop.quameTo.EmplInf) As UDIToolkit.FindResults

        Try
            ' A nonzero Acc is searched on directly. Otherwise the row is identified by the
            ' pair Acgp from the resolved group and Name from the XML.
            If IDEFAccDat.Acc <> 0 Then
                DBAccDat.Acc = IDEFAccDat.Acc
                DBAccDat.AccFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
            Else
                ' Acgp 0 counts as missing, the same as having no resolved group, and gives
                ' scMissingForeignKey.
                If DBAccGrp Is Nothing OrElse DBAccGrp.Acgp = 0 Then
                    mstrLastMessage = "Missing Required key AccDat.Acgp"
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & Me.GetRecordDetail("AccDat.FindRecord", "Parsed from XML", IDEFAccDat) & vbCrLf & "Search " & Me.GetRecordDetail("AccDat.FindRecord", "Parsed from XML", DBAccDat), False)
                    meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
                    Return UDIToolkit.FindResults.MissingRequiredKey
                Else
                    DBAccDat.Acgp = DBAccGrp.Acgp
                    DBAccDat.AcgpFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
                    '* Set the name into the Name field
                    If IDEFAccDat.Name.Length > 0 Then
                        DBAccDat.Name = IDEFAccDat.Name
                        DBAccDat.NameFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
                        EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Setting AccDat.Name = '" & IDEFAccDat.Name.ToString & "'", False)
                    Else
                        ' An empty Name is still used as an equality key, so a search for the
                        ' own type would match only a row with an empty name.
                        DBAccDat.Name = ""
                        DBAccDat.NameFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
                        If SubType.Length > 0 And StrComp(SubType, "AccDat", CompareMethod.Text) <> 0 Then
                            ' Success is returned here without calling Find, so nothing has
                            ' been loaded from the database into DBAccDat.
                            Return UDIToolkit.FindResults.Success
                        Else
                            mstrLastMessage = "Missing unique key AccDat.Name"
                            EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & Me.GetRecordDetail("AccDat.FindRecord", "Parsed from XML", IDEFAccDat) & vbCrLf & "Search " & Me.GetRecordDetail("AccDat.FindRecord", "Parsed from XML", DBAccDat), False)
                            ' For the own type or an empty SubType, an empty Name is a missing
                            ' unique key and the record is not processed.
                            meStatusCode = UDIToolkit.StatusCodes.scMissingUniqueKey
                            Return UDIToolkit.FindResults.MissingRequiredKey
                        End If
                    End If
                End If
            End If

            '* Search for the record within the database
            If DBAccDat.Find(Database, 0) = False Then
                '* Log the error message
                mstrLastMessage = "Record not found in AccDat table"
                ' Both the parsed record and the search record are logged so the keys actually
                ' searched can be compared with the parsed ones.
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & Me.GetRecordDetail("AccDat.FindRecord", "Parsed from XML", IDEFAccDat) & vbCrLf & "Search " & Me.GetRecordDetail("AccDat.FindRecord", "Parsed from XML", DBAccDat), False)
                meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
                Return UDIToolkit.FindResults.RecordNotFound

            Else
                '* Log the success message
                mstrLastMessage = "Record found in AccDat table"
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
                Return UDIToolkit.FindResults.Success
            End If

        Catch ex As Exception
            '* An error occurred during the find operation...assume that it's due to
            '* a locking issue and schedule a retry
            mblnRetryDocument = True
            ' Any exception from the key checks or from Find ends up here. The earlier message
            ' is kept at the end so its context is not lost.
            mstrLastMessage = "Exception during AccDat Find" & vbCrLf & Me.GetRecordDetail("AccDat.FindRecord", "Parsed from XML", IDEFAccDat) & vbCrLf & Me.GetRecordDetail("AccDat.FindRecord", "Database", DBAccDat) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return UDIToolkit.FindResults.FindException
        End Try
    End Function

    '********************************************************************************
    '* Function Name:    AddRecord                                                  *
    '* Parameters:       Database (Interop.quameTo.Database)                   *
    '*                   IDEFAccDat (Interop.quameTo.AccDat)                   *
    '*                   DBAccDat (Interop.quameTo.AccDat)                   *
    '*                   DBAccGrp (Interop.quameTo.AccGrp)                   *
    '*                   DBCacGrp (Interop.quameTo.CacGrp)                   *
    '*                   SubType  (string)                   *
    '*                   EventLogger (BelviMex.Diagnostics.EventLogger)          *
    '* Returns:          (Boolean)                                                  *
    '* Description:      Private helper function used to add the record to the      *
    '*                   AccDat table. It will return true if the record is added   *
    '*                   or false if it's not.
    '*
    '*                   Calender and Accompanying groups are part of the
    '*                   resolution process that may be done. If they are non
    '*                   nothing then they have been either found in the
    '*                   database or added. If nothing then the fields
    '*                   can be ignored otherwise, they can be substituded in
    '*                   place of the XML fields. This allows the application
    '*                   to run in both UCL or not.
    '********************************************************************************
    Private Function AddRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As Interop.quameTo.Database, ByRef IDEFAccDat As Interop.quameTo.AccDat, ByRef DBAccDat As Interop.quameTo.AccDat, ByRef SubType As String, ByRef DBAccGrp As Interop.quameTo.AccGrp, ByRef DBCacGrp As Interop.quameTo.CacGrp, ByRef DBUser As Interop.quameTo.EmplInf) As Boolean

        Try
            '* Set the fields in the accompanying group
            If DBAccGrp IsNot Nothing Then
                ' The resolved groups override whatever the XML held for Acgp and Cagp, and
                ' they are flagged for the insert.
                IDEFAccDat.Acgp = DBAccGrp.Acgp
                IDEFAccDat.AcgpFlag = Interop.quameTo.SQLFlagConstants.UpdateField
            End If

            '* Set the fields in the calendar group
            If DBCacGrp IsNot Nothing Then
                IDEFAccDat.Cagp = DBCacGrp.Cagp
                IDEFAccDat.CagpFlag = Interop.quameTo.SQLFlagConstants.UpdateField
            End If

            '* Set Crtm and Edtm if not being added by a derived table which is responsible 
            If StrComp(SubType, "AccDat", CompareMethod.Text) <> 0 Then
                IDEFAccDat.Crtm = Now.ToUniversalTime
                IDEFAccDat.CrtmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                IDEFAccDat.Edtm = Now.ToUniversalTime
                IDEFAccDat.EdtmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
            End If

            '* We must supress the audit trail and let the ADO insert writing reduce the amount of
            '* contention and locking within the SQL Server database.
            If IDEFAccDat.Acc <> 0 Then    'this record may have been added if the parent type was accdat otherwise add it here
                ' A nonzero Acc is added with a different add option from the NoAutomaticDate
                ' used below. Both branches fail the same way, with error, retry and
                ' scInsertFailure.
                If IDEFAccDat.Add(Database, CType(1610612736, Interop.quameTo.DatabaseAddConstants)) = False Then
                    mblnError = True
                    mblnRetryDocument = True
                    '* Set the error to signal the event handler that the transaction failed.
                    '* due to a locking issue and should be retried
                    mstrLastMessage = "Failure adding AccDat record.  Will Retry." & vbCrLf & Me.GetRecordDetail("AccDat.AddRecord", "Parsed from XML", IDEFAccDat) & vbCrLf & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                Else
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "AccDat record successfully added to database", False)
                End If
            ElseIf IDEFAccDat.Add(Database, Interop.quameTo.DatabaseAddConstants.NoAutomaticDate) = False Then
                ' The retry is requested because a failed Add is treated as a transient lock
                ' conflict, not as bad data.
                mblnError = True
                mblnRetryDocument = True
                '* Set the error to signal the event handler that the transaction failed.
                '* due to a locking issue and should be retried
                mstrLastMessage = "Failure adding AccDat record." & vbCrLf & Me.GetRecordDetail("AccDat.AddRecord", "Parsed from XML", IDEFAccDat) & vbCrLf & mstrLastMessage
                meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                Return False
            End If

            EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Record successfully saved to AccDat table.", False)
            Return True

        Catch ex As Exception
            '* Some kind of error occurred while trying to add the record.  Probably,
            '* a SQL error due to locking within the database.  Flag the error so that
            '* the record is resent at a future date!
            '*
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding AccDat record" & vbCrLf & Me.GetRecordDetail("AccDat.AddRecord", "Parsed from XML", IDEFAccDat) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return False
        End Try

    End Function

    '********************************************************************************
    '* Function Name:    UpdateRecord                                               *
    '* Parameters:       Database (Interop.quameTo.Database)                   *
    '*                   IDEFAccDat (Interop.quameTo.AccDat)                   *
    '*                   DBAccDat (Interop.quameTo.AccDat)                   *
    '*                   DBAccGrp (Interop.quameTo.AccGrp)                   *
    '*                   DBCacGrp (Interop.quameTo.CacGrp)                   *
    '*                   UpdateFields (bookean)                                     *
    '*                   EventLogger (BelviMex.Diagnostics.EventLogger)          *
    '* Returns:          (Boolean)                                                  *
    '* Description:      Causes the update method to be invoked on the underlying
    '*                   record if the record has changed.
    '*
    '*                   Calender and Accompanying groups are part of the
    '*                   resolution process that may be done. If they are non
    '*                   nothing then they have been either found in the
    '*                   database or added. If nothing then the fields
    '*                   can be ignored otherwise, they can be substituded in
    '*                   place of the XML fields. This allows the application
    '*                   to run in both UCL or not.
    '********************************************************************************
    Private Function UpdateRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As Interop.quameTo.Database, ByRef IDEFAccDat As Interop.quameTo.AccDat, ByRef DBAccDat As Interop.quameTo.AccDat, ByRef DBAccGrp As Interop.quameTo.AccGrp, ByRef DBCacGrp As Interop.quameTo.CacGrp, ByVal UpdateFields As Boolean, ByRef DBUser As Interop.quameTo.EmplInf) As Boolean

        ' Starts False; any single differing flagged field below sets it.
        Dim blnChanges As Boolean
        '* Make sure the timestamp in the XML is later than the 
        '* one in the database
        '* This should ensure that updates to xml recieved out of order
        '* won't be applied
        If (IDEFAccDat.EdtmFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField Then
            ' Equal times count as stale: XML 10:05 against DB 10:05 aborts. True is returned
            ' with no error and no retry, so an out-of-order document is dropped rather than
            ' resent.
            If IDEFAccDat.Edtm <= DBAccDat.Edtm Then
                mstrLastMessage = "Stale AccDat data detected - Update Aborted"
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Edit Times: IDEF[" & IDEFAccDat.Edtm.ToString & "] <= DB[" & DBAccDat.Edtm.ToString & "]", False)
                Return True
            End If
        End If

        '* If not update fields - do nothing at this point
        If UpdateFields = False Then
            ' Checked after the stale test, so a stale document is reported as stale even when
            ' updates are disabled.
            mstrLastMessage = "AccDat record found - Updates Disabled!"
            EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return True
        End If

        Try
            '* Set the fields in the accompanyingg group
            If DBAccGrp IsNot Nothing Then
                IDEFAccDat.Acgp = DBAccGrp.Acgp
                IDEFAccDat.AcgpFlag = Interop.quameTo.SQLFlagConstants.UpdateField
            End If

            '* Set the fields in the calendar group
            If DBCacGrp IsNot Nothing Then
                ' Cagp is flagged here, so the Cagp comparison below treats the resolved
                ' calendar group as supplied by the XML.
                IDEFAccDat.Cagp = DBCacGrp.Cagp
                IDEFAccDat.CagpFlag = Interop.quameTo.SQLFlagConstants.UpdateField
            End If

            '* Check the time field to see if changes should be applied to the record
            If (IDEFAccDat.CrtmFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField Then
                ' Only fields flagged UpdateField on the XML record and different from the
                ' database value are copied to DBAccDat and flagged there. Name and Trtm are
                ' not compared, so changes to them are never applied here.
                If DBAccDat.Crtm <> IDEFAccDat.Crtm Then
                    blnChanges = True
                    DBAccDat.Crtm = IDEFAccDat.Crtm
                    DBAccDat.CrtmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "AccDat.Crtm field updated!", False)
                End If
            End If

            If (IDEFAccDat.EdtmFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField Then
                ' A flagged Edtm that passed the stale check is strictly later than the
                ' database value, so it always counts as a change.
                If DBAccDat.Edtm <> IDEFAccDat.Edtm Then
                    blnChanges = True
                    DBAccDat.Edtm = IDEFAccDat.Edtm
                    DBAccDat.EdtmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "AccDat.Edtm field updated!", False)
                End If
            End If

            '* Check to see if the Text should be updated
            If (IDEFAccDat.TextFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBAccDat.Text <> IDEFAccDat.Text Then
                    blnChanges = True
                    DBAccDat.Text = IDEFAccDat.Text
                    DBAccDat.TextFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "AccDat.Text field updated!", False)
                End If
            End If

            '* Check to see if the Abbr should be updated
            If (IDEFAccDat.AbbrFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBAccDat.Abbr <> IDEFAccDat.Abbr Then
                    blnChanges = True
                    DBAccDat.Abbr = IDEFAccDat.Abbr
                    DBAccDat.AbbrFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "AccDat.Abbr field updated!", False)
                End If
            End If

            '* Check to see if the Cagp should be updated
            If (IDEFAccDat.CagpFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBAccDat.Cagp <> IDEFAccDat.Cagp Then
                    blnChanges = True
                    DBAccDat.Cagp = IDEFAccDat.Cagp
                    DBAccDat.CagpFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "AccDat.Cagp field updated!", False)
                End If
            End If

            '* Check to see if the Fctr should be updated
            If (IDEFAccDat.FctrFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBAccDat.Fctr <> IDEFAccDat.Fctr Then
                    blnChanges = True
                    DBAccDat.Fctr = IDEFAccDat.Fctr
                    DBAccDat.FctrFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "AccDat.Fctr field updated!", False)
                End If
            End If

            '* Check to see if the User should be updated
            If (IDEFAccDat.UserFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBAccDat.User <> IDEFAccDat.User Then
                    blnChanges = True
                    DBAccDat.User = IDEFAccDat.User
                    DBAccDat.UserFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "AccDat.User field updated!", False)
                End If
            End If

            '* Check to see if the Dsbl should be updated
            If (IDEFAccDat.DsblFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBAccDat.Dsbl <> IDEFAccDat.Dsbl Then
                    blnChanges = True
                    DBAccDat.Dsbl = IDEFAccDat.Dsbl
                    DBAccDat.DsblFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "AccDat.Dsbl field updated!", False)
                End If
            End If


            '* Check to see if the Rfc should be updated
            If (IDEFAccDat.RfcFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBAccDat.Rfc <> IDEFAccDat.Rfc Then
                    blnChanges = True
                    DBAccDat.Rfc = IDEFAccDat.Rfc
                    DBAccDat.RfcFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "AccDat.Rfc field updated!", False)
                End If
            End If

            '* Set the fields in the user group
            If (IDEFAccDat.UserFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBAccDat.User <> IDEFAccDat.User Then
                    blnChanges = True
                    DBAccDat.User = IDEFAccDat.User
                    DBAccDat.UserFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "AccDat.User field updated!", False)
                End If
            End If

            '* Did we find any updatable fields?
            If blnChanges = False Then
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "The AccDat record matches the record in the database - no update performed", False)
                Return True
            End If

            '* Attempt to update the values in the database
            If UpdateFields = False Then
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "The AccDat table not updated - UpdateFields Flag is False", False)
                Return True
            End If

            ' Edit runs on the database-loaded record, so only the fields flagged on DBAccDat
            ' above are meant to change.
            If DBAccDat.Edit(Database) = False Then
                mblnError = True
                mblnRetryDocument = True
                '* Set the error to signal the event handler that the transaction failed.
                '* due to a locking issue and should be retried
                mstrLastMessage = "Unable to edit AccDat record.  Edit Failed!  Will Retry in 5 seconds." & vbCrLf & Me.GetRecordDetail("AccDat.UpdateRecord", "Database", DBAccDat) & vbCrLf & mstrLastMessage
                meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
                Return False
            End If

            '* Successfully applied updates
            EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "AccDat record successfully updated", False)
            Return True

        Catch ex As Exception

            '. Some kind of error occurred while trying to update the record.  Probably,
            '. a SQL error due to locking within the database.  Flag the error so that
            '. the record is resent at a future date!
            mblnError = True
            ' Like the insert exception path, an update exception sets both Error and retry.
            mblnRetryDocument = True
            mstrLastMessage = "Excepion updating AccDat record" & vbCrLf & Me.GetRecordDetail("AccDat.UpdateRecord", "Database", DBAccDat) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Fills every field the XML did not flag with the value from the database, so the XML
    ''' record holds a full row. The flags are left unchanged. Acgp and Name are not merged
    ''' because they are search keys already equal to the found row.
    ''' </summary>
    Private Sub MergeRecords(ByRef IDEFAccDat As Interop.quameTo.AccDat, ByVal DBAccDat As Interop.quameTo.AccDat)

        '* Transfer the values from the database into the record from the XML if
        '* the same value was not specified by the XML 

        '* Copy all the fields
        If (IDEFAccDat.AccFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Nothing Then
            ' Nothing compares here as zero, so a value is copied only when the UpdateField
            ' bit is clear.
            IDEFAccDat.Acc = DBAccDat.Acc
        End If
        If (IDEFAccDat.CrtmFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Nothing Then
            IDEFAccDat.Crtm = DBAccDat.Crtm
        End If
        If (IDEFAccDat.EdtmFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Nothing Then
            IDEFAccDat.Edtm = DBAccDat.Edtm
        End If
        If (IDEFAccDat.TextFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Nothing Then
            IDEFAccDat.Text = DBAccDat.Text
        End If
        If (IDEFAccDat.AbbrFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Nothing Then
            IDEFAccDat.Abbr = DBAccDat.Abbr
        End If
        If (IDEFAccDat.CagpFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Nothing Then
            IDEFAccDat.Cagp = DBAccDat.Cagp
        End If
        If (IDEFAccDat.FctrFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Nothing Then
            IDEFAccDat.Fctr = DBAccDat.Fctr
        End If
        If (IDEFAccDat.UserFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Nothing Then
            IDEFAccDat.User = DBAccDat.User
        End If
        If (IDEFAccDat.DsblFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Nothing Then
            IDEFAccDat.Dsbl = DBAccDat.Dsbl
        End If
        If (IDEFAccDat.RfcFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Nothing Then
            IDEFAccDat.Rfc = DBAccDat.Rfc
        End If
        If (IDEFAccDat.TrtmFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Nothing Then
            IDEFAccDat.Trtm = DBAccDat.Trtm
        End If
    End Sub

    ''' <summary>
    ''' Any date in or before 1970 counts as default. For example, 1970-12-31 returns True and
    ''' 1971-01-01 returns False, so such Crtm or Edtm values passed to Process are ignored.
    ''' </summary>
    Private Function IsDefaultDate(ByVal value As Date) As Boolean
        '* This function returns true if the passed date value
        '* consists of either the default date in the database
        '* or the default date for visual basic.
        Dim vbNetDefault As Date = #12/31/1960 11:59:59 PM#
        Dim dbDefault As Date = #12/31/1969 11:59:59 PM#

        If value = vbNetDefault Then IsDefaultDate = True : Exit Function
        If value = dbDefault Then IsDefaultDate = True : Exit Function

        '* The entire time range is invalid if the year is less than 1970
        If value.Year <= 1970 Then
            IsDefaultDate = True
        Else
            IsDefaultDate = False
        End If

    End Function

    ''' <summary>
    ''' The same 1970-01-01 boundary that IsDefaultDate treats as unset.
    ''' </summary>
    Private Function DefaultDate() As Date
        Return DateSerial(1970, 1, 1)
    End Function


    '********************************************************************************
    '* Function Name:    GetRecordDetail                                            *
    '* Parameters:       Section (string), Source (string)                          *
    '*                   AccDat (Interop.quameTo.AccDat)                   *
    '* Returns:          (string)                                                   *
    '* Description:      Private helper function used to obtain the AccDat record   *
    '*                   in the form of a string.
    '********************************************************************************
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal AccDat As Interop.quameTo.AccDat) As String

        '* Check the parameters
        If AccDat Is Nothing Then GetRecordDetail = "Reported From: " & Section & " [" & Source & "]" & vbCrLf & "<record empty>" : Exit Function

        '* Return the record info
        GetRecordDetail = "Reported From: " & Section & " [" & Source & "]--- start of AccDat record ---" & vbCrLf & "  AccDat.Acc: '" & AccDat.Acc.ToString & "'" & vbCrLf & "  AccDat.Crtm: '" & AccDat.Crtm.ToString & "'" & vbCrLf & "  AccDat.Edtm: '" & AccDat.Edtm.ToString & "'" & vbCrLf & "  AccDat.Acgp: '" & AccDat.Acgp.ToString & "'" & vbCrLf & "  AccDat.Name: '" & AccDat.Name.ToString & "'" & vbCrLf & "  AccDat.Text: '" & AccDat.Text.ToString & "'" & vbCrLf & "  AccDat.Abbr: '" & AccDat.Abbr.ToString & "'" & vbCrLf & "  AccDat.Cagp: '" & AccDat.Cagp.ToString & "'" & vbCrLf & "  AccDat.Fctr: '" & AccDat.Fctr.ToString & "'" & vbCrLf & "  AccDat.User: '" & AccDat.User.ToString & "'" & vbCrLf & "  AccDat.Dsbl: '" & AccDat.Dsbl.ToString & "'" & vbCrLf & "  AccDat.Rfc: '" & AccDat.Rfc.ToString & "'" & vbCrLf & "  AccDat.Trtm: '" & AccDat.Trtm.ToString & "'" & vbCrLf & "--- end of AccDat record ---" & vbCrLf

    End Function

End Class
