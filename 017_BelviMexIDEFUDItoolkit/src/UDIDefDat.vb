' Reconciles one DefDat record parsed from an XML document with its matching database row: it
' inserts the record when no row exists and updates changed fields when one does. Process is the
' entry point. It stamps times and the user, builds an empty DefDat COM object as a search
' template, and calls FindRecord. Depending on the find result and SubType, it then calls
' AddRecord, or MergeRecords followed by UpdateRecord. Every helper writes its outcome into the
' four shared result fields, which the caller reads through the read-only properties once Process
' returns. On each record, the per-field SQLFlagConstants flags mark a field as a search key
' (WhereEqual) or as a value supplied for writing (UpdateField).
Imports System.Runtime.InteropServices
Imports BelviMex.IDEF
Imports BelviMex.Interop.quameTo

''' <summary>
''' An instance can be reused across documents because Process clears all four result fields before
''' doing any work, so the properties always describe the most recent call only.
''' </summary>
Friend Class UDIDefDat
    ''' <summary>
    ''' Set True on missing keys, insert or update failures, exceptions while adding or updating,
    ''' and an unrecognised find result. A find exception requests a retry but leaves this False.
    ''' </summary>
    Private mblnError As Boolean = False
    ''' <summary>
    ''' Holds progress text or failure text. Failure paths build the new text first and append the
    ''' previous message at the end, so one value can carry a chain of messages from a single call.
    ''' </summary>
    Private mstrLastMessage As String = ""
    ''' <summary>
    ''' True when the document should be processed again later. This happens on a find exception, on
    ''' insert or update failure or exception, and when a non-DefDat SubType refers to a row that
    ''' does not exist yet.
    ''' </summary>
    Private mblnRetryDocument As Boolean
    ''' <summary>
    ''' Gives the specific reason for the outcome. Most paths set it inside FindRecord, AddRecord or
    ''' UpdateRecord, and Process overwrites it on the insert and update paths before calling them.
    ''' </summary>
    Private meStatusCode As UDIToolkit.StatusCodes = UDIToolkit.StatusCodes.scNone

    '************************************************************************************
    ' Exposed Properites
    '************************************************************************************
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

    ''' <summary>
    ''' Read it together with Error. A failed Process call with RetryDocument False, such as a
    ''' missing required key, will fail the same way when repeated.
    ''' </summary>
    Friend ReadOnly Property RetryDocument() As Boolean
        Get
            Return mblnRetryDocument
        End Get
    End Property

    '************************************************************************************
    '************************************************************************************
    Public Sub New()

    End Sub
    '************************************************************************************
    '************************************************************************************
    Friend Function Process(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                            ByRef Database As Database, _
                            ByRef IDEFDefDat As DefDat, _
                            ByRef DBDefGrp As DefGrp, _
                            ByVal UpdateFields As Boolean, _
                            ByVal SubType As String, _
                            ByRef DBUser As EmplInf, _
                            ByVal Crtm As DateTime, _
                            ByVal Edtm As DateTime) As Boolean

        Dim DBDefDat As DefDat                  ' instance of Database Measurement record corresponding to the one in the XML document
        Dim eFindResult As Integer              ' result of the attempt to find a Database Measurement record corresponding to the instance from the XML Document
        Dim blnResult As Boolean

        ' Per-call results, meStatusCode included, are cleared here.
        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = UDIToolkit.StatusCodes.scNone

        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Processing DefDat record!", False)

        'cancel processing if the Measurement record is not defined
        If IDEFDefDat Is Nothing Then
            ' A document with no DefDat element is not an error. Process returns True and leaves
            ' every result field at its cleared value.
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefDat record not available", False)
            Return True
        End If

        ' The caller's times and user are applied only when SubType equals "DefDat", compared
        ' case-insensitively. Times are converted to UTC and flagged UpdateField, which makes
        ' MergeRecords keep them and UpdateRecord compare them. For example, a Crtm of 1/1/0001
        ' has year 1970 or earlier, so IsDefaultDate returns True and the parsed Crtm is left
        ' untouched.
        If (StrComp(SubType, "DefDat", CompareMethod.Text) = 0) Then
            If Not IsDefaultDate(Crtm) Then
                IDEFDefDat.Crtm = Crtm.ToUniversalTime
                IDEFDefDat.CrtmFlag = SQLFlagConstants.UpdateField
            End If
            If Not IsDefaultDate(Edtm) Then
                IDEFDefDat.Edtm = Edtm.ToUniversalTime
                IDEFDefDat.EdtmFlag = SQLFlagConstants.UpdateField
            End If
            If (Not DBUser Is Nothing) Then
                ' The test masks the UpdateField bit, so a user already supplied by the XML wins.
                ' DBUser.Empl fills the field only when the XML gave no user.
                If (IDEFDefDat.UserFlag And SQLFlagConstants.UpdateField) <> SQLFlagConstants.UpdateField Then
                    IDEFDefDat.User = DBUser.Empl
                    IDEFDefDat.UserFlag = SQLFlagConstants.UpdateField
                End If
            End If
        End If

        ' Creates an empty DefDat COM object of the class registered under this identifier.
        ' FindRecord fills it as the search template, and after a successful find Process reads
        ' the stored row's values from it.
        Dim guidALVILIXDefDat6 As New Guid("CB6E88F4-3C71-4E24-82C7-863C61A8A985")
        DBDefDat = CType(Activator.CreateInstance(System.Type.GetTypeFromCLSID(guidALVILIXDefDat6)), DefDat)

        'find the record corresponding to this instance in the Database
        eFindResult = FindRecord(EventLogger, Database, IDEFDefDat, DBDefDat, DBDefGrp, SubType, DBUser)

        ' FindRecord has already set meStatusCode and mstrLastMessage for the not-found,
        ' missing-key and exception outcomes, so the branches below only add to that state.
        Select Case eFindResult

            Case UDIToolkit.FindResults.MissingRequiredKey
                mblnError = True
                mstrLastMessage = "Missing Required Keys for DefDat record"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
                blnResult = False

            ' For a non-empty SubType other than "DefDat", the DefDat is only referenced, so it is
            ' not inserted. The status becomes scReferenceNotFound and a retry is requested, so
            ' the document can be processed again once the row exists. An empty SubType or
            ' "DefDat" leads to an insert.
            Case UDIToolkit.FindResults.RecordNotFound
                ' if this was not EDEF, 
                If SubType.Length > 0 _
                And Not (StrComp(SubType, "DefDat", CompareMethod.Text) = 0) Then
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Add Record Skipped for DefDat because it was sourced from " + SubType + " table", False)
                    meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    blnResult = False
                Else
                    mstrLastMessage = "Performing Insert of DefDat record."
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    blnResult = AddRecord(EventLogger, Database, IDEFDefDat, DBDefDat, SubType, DBDefGrp, DBUser)
                End If

            ' For a record sourced from another table, the found database object is attached to
            ' the parsed record through AddRec and nothing is written. Otherwise MergeRecords
            ' fills the parsed record's unsupplied fields from the database first. Its flags are
            ' untouched, so UpdateRecord still compares only the values the XML or caller
            ' supplied.
            Case UDIToolkit.FindResults.Success
                ' if this was not EDEF, 
                If SubType.Length > 0 _
                And Not (StrComp(SubType, "DefDat", CompareMethod.Text) = 0) Then
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Update Record Skipped for DefDat because it was sourced from " + SubType + " table", False)
                    IDEFDefDat.AddRec(DBDefDat)
                    blnResult = True
                Else
                    mstrLastMessage = "Performing Update on DefDat record"
                    MergeRecords(IDEFDefDat, DBDefDat)
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    blnResult = UpdateRecord(EventLogger, Database, IDEFDefDat, DBDefDat, DBDefGrp, UpdateFields, DBUser)
                End If

            ' mblnError stays False here. The message and scFindRecordException status come from
            ' FindRecord's exception handler.
            Case UDIToolkit.FindResults.FindException
                mblnRetryDocument = True
                blnResult = False
                'do nothing - just abort - we will attempt to re-process the XML document later 
            Case Else
                ' Any other find result is logged as a failure, with Error set, no retry and a
                ' find-exception status. mstrLastMessage keeps whatever FindRecord last wrote.
                mblnError = True
                mblnRetryDocument = False
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
                meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
                blnResult = False
        End Select

        ' The template created above is released once here, after every branch of the Select. The
        ' caller-owned IDEFDefDat is not released.
        Marshal.ReleaseComObject(DBDefDat)
        Return blnResult

    End Function

    '************************************************************************************
    '************************************************************************************
    Private Function FindRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                                ByRef Database As Database, _
                                ByRef IDEFDefDat As DefDat, _
                                ByRef DBDefDat As DefDat, _
                                ByRef DBDefGrp As DefGrp, _
                                ByRef SubType As String, _
                                ByRef DBUser As EmplInf) As UDIToolkit.FindResults

        ' Key selection works in three steps. A nonzero Def searches by primary key alone.
        ' Otherwise the parent group's Dfgp is required and is combined with Name. An empty Name
        ' is accepted only for records sourced from another table.
        Try
            If IDEFDefDat.Def <> 0 Then
                DBDefDat.Def = IDEFDefDat.Def
                DBDefDat.DefFlag = SQLFlagConstants.WhereEqual
            Else
                'defdat is optional, so skip if no record is declared for it
                'IDEF SPC - if ddd.Dfgp IS PASSED TO US FROM THE CALLER
                If (DBDefGrp Is Nothing) OrElse (DBDefGrp.Dfgp = 0) Then
                    mstrLastMessage = "Missing Required key DefDat.Dfgp"
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage + vbCrLf + "Parsed " + GetRecordDetail("DefDat.FindRecord", "Parsed from XML", IDEFDefDat) + vbCrLf + "Search " + GetRecordDetail("DefDat.FindRecord", "Parsed from XML", DBDefDat), False)
                    meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
                    Return UDIToolkit.FindResults.MissingRequiredKey
                Else
                    DBDefDat.Dfgp = DBDefGrp.Dfgp
                    DBDefDat.DfgpFlag = SQLFlagConstants.WhereEqual
                    'IF THE DEFDAT SYNONYM IS EMPTY, USE THE NAME TO SELECT THE DEFDAT RECORD
                    If (IDEFDefDat.Name.Length > 0) Then
                        DBDefDat.Name = IDEFDefDat.Name
                        DBDefDat.NameFlag = SQLFlagConstants.WhereEqual
                        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Setting DefDat.Name = '" + IDEFDefDat.Name.ToString + "'", False)
                    Else
                        DBDefDat.Name = ""
                        DBDefDat.NameFlag = SQLFlagConstants.WhereEqual
                        'DefDat is not required to be unique if it was sourced
                        'from another table (eg. SMSNV or EDEF)
                        If (SubType.Length > 0) _
                        And Not (StrComp(SubType, "DefDat", CompareMethod.Text) = 0) Then
                            Return UDIToolkit.FindResults.Success
                        End If
                        'DefDat is required to be unique if it is
                        'defined as a child of DefGrp
                        mstrLastMessage = "Missing unique key DefDat.Name"
                        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage + vbCrLf + "Parsed " + GetRecordDetail("DefDat.FindRecord", "Parsed from XML", IDEFDefDat) + vbCrLf + "Search " + GetRecordDetail("DefDat.FindRecord", "Parsed from XML", DBDefDat), False)
                        meStatusCode = UDIToolkit.StatusCodes.scMissingUniqueKey
                        Return UDIToolkit.FindResults.MissingRequiredKey
                    End If
                End If
            End If

            'Get the matching record from the database
            If Not DBDefDat.Find(Database, 0) Then
                mstrLastMessage = "Record not found in DefDat table"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage + vbCrLf + "Parsed " + GetRecordDetail("DefDat.FindRecord", "Parsed from XML", IDEFDefDat) + vbCrLf + "Search " + GetRecordDetail("DefDat.FindRecord", "Parsed from XML", DBDefDat), False)
                meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
                Return UDIToolkit.FindResults.RecordNotFound
            Else
                'SUCCESS:  Found a Matching Record in the database
                mstrLastMessage = "Record found in DefDat table"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
                Return UDIToolkit.FindResults.Success
            End If

        Catch exErr As Exception
            ' Any exception in key setup or Find requests a retry without setting Error. The
            ' message places both records' details and the exception text before the prior
            ' message.
            mblnRetryDocument = True
            mstrLastMessage = "Exception during DefDat Find" + vbCrLf + GetRecordDetail("DefDat.FindRecord", "Parsed from XML", IDEFDefDat) + vbCrLf + GetRecordDetail("DefDat.FindRecord", "Database", DBDefDat) + vbCrLf + exErr.Message + vbCrLf + mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return UDIToolkit.FindResults.FindException
        End Try

    End Function
    '************************************************************************************
    '************************************************************************************
    Private Function AddRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                               ByRef Database As Database, _
                               ByRef IDEFDefDat As DefDat, _
                               ByRef DBDefDat As DefDat, _
                               ByRef SubType As String, _
                               ByRef DBDefGrp As DefGrp, _
                               ByRef DBUser As EmplInf) As Boolean
        Try

            'MAKE SURE THAT THE FOREIGN KEY OF THE PARENT GROUP IS USED IF SPECIFIED
            If Not DBDefGrp Is Nothing Then
                ' When a parent group is supplied, its key replaces any Dfgp parsed from the XML,
                ' so the new row is tied to the group that was processed with it.
                IDEFDefDat.Dfgp = DBDefGrp.Dfgp
                IDEFDefDat.DfgpFlag = SQLFlagConstants.UpdateField
            End If

            ' Any SubType other than "DefDat", including an empty one, gets both times stamped
            ' with the current UTC time. For "DefDat", the times set in Process or parsed from the
            ' XML are kept. For example, SubType "" makes StrComp return nonzero, so both times
            ' become the current UTC time.
            If (StrComp(SubType, "DefDat", CompareMethod.Text) <> 0) Then
                IDEFDefDat.Crtm = Now.ToUniversalTime
                IDEFDefDat.CrtmFlag = SQLFlagConstants.UpdateField

                IDEFDefDat.Edtm = Now.ToUniversalTime
                IDEFDefDat.EdtmFlag = SQLFlagConstants.UpdateField
            End If

            If IDEFDefDat.Def <> 0 Then     'Add and preserve primary key and timestamp values
                If Not IDEFDefDat.Add(Database, DatabaseAddConstants.NoAutomaticID Or DatabaseAddConstants.NoAutomaticDate) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding DefDat record.  Will Retry." + vbCrLf + GetRecordDetail("DefDat.AddRecord", "Parsed from XML", IDEFDefDat) + vbCrLf + mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefDat record successfully added to database", False)
            Else
                ' Without a Def value, only NoAutomaticDate is passed. The key is left to the Add
                ' call, while the times prepared above are still written as given.
                If Not IDEFDefDat.Add(Database, DatabaseAddConstants.NoAutomaticDate) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding DefDat record." + vbCrLf + GetRecordDetail("DefDat.AddRecord", "Parsed from XML", IDEFDefDat) + vbCrLf + mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
            End If
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Record successfully saved to DefDat table.", False)
            Return True

        Catch exErr As Exception
            ' An exception during insert sets Error and requests a retry. ErrorMessage
            ' keeps the earlier message, appended after the record detail and the exception text.
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding DefDat record" + vbCrLf + GetRecordDetail("DefDat.AddRecord", "Parsed from XML", IDEFDefDat) + vbCrLf + exErr.Message + vbCrLf + mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return False
        End Try
    End Function
    '************************************************************************************
    '************************************************************************************
    Private Function UpdateRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                                  ByRef Database As Database, _
                                  ByRef IDEFDefDat As DefDat, _
                                  ByRef DBDefDat As DefDat, _
                                  ByRef DBDefGrp As DefGrp, _
                                  ByVal UpdateFields As Boolean, _
                                  ByRef DBUser As EmplInf) As Boolean
        Dim blnRecordChanged As Boolean

        ' The stale check runs only when Edtm was supplied. If the incoming edit time is not later
        ' than the stored one, nothing is written and True is returned without an error. For
        ' example, IDEF 10:00 against DB 10:00 counts as stale. MergeRecords changes only
        ' unflagged fields, so a flagged Edtm here is still the supplied value.
        If (IDEFDefDat.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
            If (IDEFDefDat.Edtm <= DBDefDat.Edtm) Then
                mstrLastMessage = "Stale DefDat data detected - Update Aborted"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage + vbCrLf + "Edit Times: IDEF[" + IDEFDefDat.Edtm.ToString + "] <= DB[" + DBDefDat.Edtm.ToString + "]", False)
                Return True
            End If
        End If

        'make sure updating of records table is enabled before processing updates
        If Not UpdateFields Then
            mstrLastMessage = "DefDat record found - Updates Disabled!"
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return True
        End If

        Try

            'MAKE SURE THAT THE FOREIGN KEY OF THE PARENT GROUP IS USED IF SPECIFIED
            If Not DBDefGrp Is Nothing Then
                IDEFDefDat.Dfgp = DBDefGrp.Dfgp
                IDEFDefDat.DfgpFlag = SQLFlagConstants.UpdateField
            End If


            'Update The Created and Edit Times, if it was sourced from DefDat, if NOT from another table (SMSNV, EDEF, etc)
            If (IDEFDefDat.CrtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBDefDat.Crtm <> IDEFDefDat.Crtm Then
                    blnRecordChanged = True
                    DBDefDat.Crtm = IDEFDefDat.Crtm
                    DBDefDat.CrtmFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefDat.Crtm field updated!", False)
                End If
            End If

            If (IDEFDefDat.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBDefDat.Edtm <> IDEFDefDat.Edtm Then
                    blnRecordChanged = True
                    DBDefDat.Edtm = IDEFDefDat.Edtm
                    DBDefDat.EdtmFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefDat.Edtm field updated!", False)
                End If
            End If

            If (IDEFDefDat.TextFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBDefDat.Text <> IDEFDefDat.Text Then
                    blnRecordChanged = True
                    DBDefDat.Text = IDEFDefDat.Text
                    DBDefDat.TextFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefDat.Text field updated!", False)
                End If
            End If

            If (IDEFDefDat.AbbrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBDefDat.Abbr <> IDEFDefDat.Abbr Then
                    blnRecordChanged = True
                    DBDefDat.Abbr = IDEFDefDat.Abbr
                    DBDefDat.AbbrFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefDat.Abbr field updated!", False)
                End If
            End If

            If (IDEFDefDat.ValFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBDefDat.Val <> IDEFDefDat.Val Then
                    blnRecordChanged = True
                    DBDefDat.Val = IDEFDefDat.Val
                    DBDefDat.ValFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefDat.Val field updated!", False)
                End If
            End If

            If (IDEFDefDat.FctrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBDefDat.Fctr <> IDEFDefDat.Fctr Then
                    blnRecordChanged = True
                    DBDefDat.Fctr = IDEFDefDat.Fctr
                    DBDefDat.FctrFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefDat.Fctr field updated!", False)
                End If
            End If

            If (IDEFDefDat.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBDefDat.User <> IDEFDefDat.User Then
                    blnRecordChanged = True
                    DBDefDat.User = IDEFDefDat.User
                    DBDefDat.UserFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefDat.User field updated!", False)
                End If
            End If

            If (IDEFDefDat.DsblFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBDefDat.Dsbl <> IDEFDefDat.Dsbl Then
                    blnRecordChanged = True
                    DBDefDat.Dsbl = IDEFDefDat.Dsbl
                    DBDefDat.DsblFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefDat.Dsbl field updated!", False)
                End If
            End If

            If (IDEFDefDat.RfcFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBDefDat.Rfc <> IDEFDefDat.Rfc Then
                    blnRecordChanged = True
                    DBDefDat.Rfc = IDEFDefDat.Rfc
                    DBDefDat.RfcFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefDat.Rfc field updated!", False)
                End If
            End If

            If (IDEFDefDat.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBDefDat.User <> IDEFDefDat.User Then
                    blnRecordChanged = True
                    DBDefDat.User = IDEFDefDat.User
                    DBDefDat.UserFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefDat.User field updated!", False)
                End If
            End If


            'save changes if any
            If Not blnRecordChanged Then
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The DefDat record matches the record in the database - no update performed", False)
                Return True
            End If
            If Not UpdateFields Then
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The DefDat table not updated - UpdateFields Flag is False", False)
                Return True
            End If

            ' Edit writes only the DBDefDat fields flagged above. A False return sets Error,
            ' requests a retry and records the database-side record detail ahead of the previous
            ' message.
            If Not DBDefDat.Edit(Database) Then
                mblnError = True
                mblnRetryDocument = True 'Database may be temporatily locked
                mstrLastMessage = "Unable to edit DefDat record.  Edit Failed!  Will Retry in 5 seconds." + vbCrLf + GetRecordDetail("DefDat.UpdateRecord", "Database", DBDefDat) + vbCrLf + mstrLastMessage
                meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
                Return False
            End If

            'SUCCESS:  The DefDat Record was updated successfully
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefDat record successfully updated", False)
            Return True

        Catch exErr As Exception
            ' An exception while comparing or editing sets Error and requests a retry. The message
            ' keeps the database record detail, the exception text and the previous message, in
            ' that order.
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Excepion updating DefDat record" + vbCrLf + GetRecordDetail("DefDat.UpdateRecord", "Database", DBDefDat) + vbCrLf + exErr.Message + vbCrLf + mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
            Return False
        End Try
    End Function

    '************************************************************************************
    '************************************************************************************
    Private Sub MergeRecords(ByRef IDEFDefDat As DefDat, ByVal DBDefDat As DefDat)
        ' For every field the parsed record did not flag UpdateField, the stored value is copied
        ' in, so supplied values always win. For example, if the XML supplied only Text, the
        ' parsed Text stays while Def, Abbr, Val and the others take the database values. Flags
        ' are not changed, and Name and Dfgp are not merged.
        If (IDEFDefDat.DefFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDefDat.Def = DBDefDat.Def
        End If
        If (IDEFDefDat.CrtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDefDat.Crtm = DBDefDat.Crtm
        End If
        If (IDEFDefDat.EdtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDefDat.Edtm = DBDefDat.Edtm
        End If
        If (IDEFDefDat.TextFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDefDat.Text = DBDefDat.Text
        End If
        If (IDEFDefDat.AbbrFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDefDat.Abbr = DBDefDat.Abbr
        End If
        If (IDEFDefDat.ValFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDefDat.Val = DBDefDat.Val
        End If
        If (IDEFDefDat.FctrFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDefDat.Fctr = DBDefDat.Fctr
        End If
        If (IDEFDefDat.UserFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDefDat.User = DBDefDat.User
        End If
        If (IDEFDefDat.DsblFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDefDat.Dsbl = DBDefDat.Dsbl
        End If
        If (IDEFDefDat.RfcFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDefDat.Rfc = DBDefDat.Rfc
        End If
        If (IDEFDefDat.TrtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDefDat.Trtm = DBDefDat.Trtm
        End If
    End Sub
    '************************************************************************************
    '************************************************************************************
    Private Function IsDefaultDate(ByVal value As DateTime) As Boolean
        ' Year 1970 or earlier means unset, and so do these two end-of-year values. Examples:
        ' 1/1/1970 and 12/31/1969 11:59:59 PM return True and the caller's time is ignored;
        ' any date in 1971 returns False.
        If value = #12/31/1960 11:59:59 PM# Then Return True
        If value = #12/31/1969 11:59:59 PM# Then Return True
        If value.Year <= 1970 Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Returns 1/1/1970, a value that IsDefaultDate reports as unset because its year is 1970.
    ''' </summary>
    Private Function DefaultDate() As DateTime
        Return DateSerial(1970, 1, 1)
    End Function

    '************************************************************************************
    '************************************************************************************
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal DefDat As DefDat) As String
        ' A Nothing record yields only the header line and an empty marker, so the failure paths
        ' can build messages without checking for Nothing first.
        If DefDat Is Nothing Then Return "Reported From: " + Section + " [" + Source + "]" + vbCrLf + _
                                         "<record empty>"
        ' Lists every column, one per line, each value quoted so that empty strings remain
        ' visible. The header runs straight into the start marker without a line break.
        Return "Reported From: " + Section + " [" + Source + "]" + "--- start of DefDat record ---" + vbCrLf + _
                "  DefDat.Def: '" + DefDat.Def.ToString + "'" + vbCrLf + _
                "  DefDat.Crtm: '" + DefDat.Crtm.ToString + "'" + vbCrLf + _
                "  DefDat.Edtm: '" + DefDat.Edtm.ToString + "'" + vbCrLf + _
                "  DefDat.Dfgp: '" + DefDat.Dfgp.ToString + "'" + vbCrLf + _
                "  DefDat.Name: '" + DefDat.Name.ToString + "'" + vbCrLf + _
                "  DefDat.Text: '" + DefDat.Text.ToString + "'" + vbCrLf + _
                "  DefDat.Abbr: '" + DefDat.Abbr.ToString + "'" + vbCrLf + _
                "  DefDat.Val: '" + DefDat.Val.ToString + "'" + vbCrLf + _
                "  DefDat.Fctr: '" + DefDat.Fctr.ToString + "'" + vbCrLf + _
                "  DefDat.User: '" + DefDat.User.ToString + "'" + vbCrLf + _
                "  DefDat.Dsbl: '" + DefDat.Dsbl.ToString + "'" + vbCrLf + _
                "  DefDat.Rfc: '" + DefDat.Rfc.ToString + "'" + vbCrLf + _
                "  DefDat.Trtm: '" + DefDat.Trtm.ToString + "'" + vbCrLf + _
                "--- end of DefDat record ---" + vbCrLf
    End Function

End Class
