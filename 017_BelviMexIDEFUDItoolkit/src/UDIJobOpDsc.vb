Imports BelviMex.Interop.quameTo
''' <summary>
''' Imports one JobOpDsc record from the document, then reports the outcome through Error,
''' StatusCode, ErrorMessage and RetryDocument. These properties hold the result of the last Process
''' call only, because Process resets the error, message and retry fields at the start.
''' </summary>
Friend Class UDIJobOpDsc
    Private mblnError As Boolean
    Private mstrLastMessage As String
    Private mblnRetryDocument As Boolean
    Private meStatusCode As UDIToolkit.StatusCodes
    ''' <summary>
    ''' mblnRetryDocument is not set here and starts False by the Boolean default.
    ''' </summary>
    Public Sub New()
        mblnError = False
        mstrLastMessage = ""
        meStatusCode = UDIToolkit.StatusCodes.scNone
    End Sub
    ''' <summary>
    ''' Set for missing keys, failed adds or edits, add or update exceptions and unknown find results. A
    ''' failed Find alone does not set it.
    ''' </summary>
    Friend ReadOnly Property [Error]() As Boolean
        Get
            'returns true if an error was encountered and processing is to be aborted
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
            'returns a detailed error message describing the error
            Return mstrLastMessage
        End Get
    End Property
    ''' <summary>
    ''' Can be True while Error is False, as after a failed Find or a missing reference from an
    ''' extended table.
    ''' </summary>
    Friend ReadOnly Property RetryDocument() As Boolean
        Get
            'returns true if the document processing should be re-attempted
            Return mblnRetryDocument
        End Get
    End Property
    Friend Function Process(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As BelviMex.Interop.quameTo.Database, ByRef IDEFJobOpDsc As BelviMex.Interop.quameTo.JobOpDsc, ByRef DBJobOp As BelviMex.Interop.quameTo.JobOp, ByRef DBDescDat As BelviMex.Interop.quameTo.DescDat, ByVal UpdateFields As Boolean, ByVal SubType As String, ByRef DBUser As BelviMex.Interop.quameTo.EmplInf, ByVal Crtm As DateTime, ByVal Edtm As DateTime) As Boolean
        Dim DBJobOpDsc As JobOpDsc

        Dim blnRetVal As Boolean

        'Initialize:
        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = UDIToolkit.StatusCodes.scNone

        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Processing JobOpDsc record!", False)
        ' A missing document record is not an error. Process returns True with no error or retry
        ' flag set.
        If IDEFJobOpDsc Is Nothing Then
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "JobOpDsc record not available", False)
            Return True
        End If

        'If reading from an _extended_ table, use the UpdateDate value
        'to store the Create and Last Edit times!
        If StrComp(SubType, "JobOpDsc", CompareMethod.Text) = 0 Then
            If Not IsDefaultDate(Crtm) Then
                IDEFJobOpDsc.Crtm = Crtm.ToUniversalTime
                IDEFJobOpDsc.CrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If

            If Not IsDefaultDate(Edtm) Then
                IDEFJobOpDsc.Edtm = Edtm.ToUniversalTime
                IDEFJobOpDsc.EdtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If

            'If The User tag was not found in the import document, then set it to 
            'the record of the user who imported this document.  In this fashion,
            'subrecords from the document can still be attributed somehow to
            'the importer:
            If Not DBUser Is Nothing Then
                ' This leaves a user that the document explicitly flagged untouched. The importing
                ' user only fills in when the document supplied none.
                If Not (IDEFJobOpDsc.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                    IDEFJobOpDsc.User = DBUser.Empl
                    IDEFJobOpDsc.UserFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                End If
            End If
        End If

        'Does a JobOpDsc .Find to check for the existance of this JobOpDsc record...
        'DBJobOpDsc contains the resultant object

        DBJobOpDsc = New JobOpDsc()
        ' FindRecord fills DBJobOpDsc in place with the search keys and, on success, the stored
        ' values. It also sets mstrLastMessage and meStatusCode.
        Select Case FindRecord(EventLogger, Database, IDEFJobOpDsc, DBJobOpDsc, DBJobOp, DBDescDat, SubType, DBUser)
            ' mblnError is set with no retry, because the required keys will still be missing on
            ' another attempt.
            Case UDIToolkit.FindResults.MissingRequiredKey
                mblnError = True
                mstrLastMessage = "Missing Required Keys for JobOpDsc record"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
                blnRetVal = False
            Case UDIToolkit.FindResults.RecordNotFound
                'If not found from the .Find, then see if we have a SubType.  We don't get a SubType
                'if reading from the XML import doc, but we do if checking fields in an extended table
                'for code and reference tables...
                If SubType.Length > 0 And Not (StrComp(SubType, "JobOpDsc", CompareMethod.Text) = 0) Then
                    'This was presumably found (elsewhere)... return an error because we
                    'have no way to .Add to this sub-table!
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Add Record Skipped for JobOpDsc because it was sourced from " & SubType & " table", False)
                    ' A missing reference from an extended table is not treated as fatal.
                    ' mblnError stays False and the retry flag is set, so a later pass can find
                    ' the record once it exists.
                    meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    blnRetVal = False
                Else
                    'If not found, then attempt to .Add the record.
                    mstrLastMessage = "Performing Insert of JobOpDsc record."
                    ' The status is cleared before adding, so a failed Add leaves only its own
                    ' status code.
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    blnRetVal = AddRecord(EventLogger, Database, IDEFJobOpDsc, DBJobOpDsc, SubType, DBJobOp, DBDescDat, DBUser)
                End If
            Case UDIToolkit.FindResults.Success
                'If found, then we determine if we want to update the DB copy based on Update Date,
                'which is only available if the source is not an extended table...
                'Note that the element has already been retrieved by the FindRecord code...
                If SubType.Length > 0 And Not (StrComp(SubType, "JobOpDsc", CompareMethod.Text) = 0) Then
                    'This was presumably found (elsewhere)... we have no way
                    'to update this sub-table!
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Update Record Skipped for JobOpDsc because it was sourced from " & SubType & " table", False)
                    'However, we have found a record!  This way all the other sub-commands get
                    'into the act...
                    IDEFJobOpDsc.AddRec(DBJobOpDsc)
                    blnRetVal = True
                Else
                    'Compare the IDEF DBJobOpDsc with the Database JobOpDsc record:
                    mstrLastMessage = "Performing Update on JobOpDsc record"

                    'First, merge all the records update flags so if only a few items are changed
                    'then the current value of the UpdateFlag is used to change only those specifically
                    'set in the XML/udi records:
                    MergeRecords(IDEFJobOpDsc, DBJobOpDsc)
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    blnRetVal = UpdateRecord(EventLogger, Database, IDEFJobOpDsc, DBJobOpDsc, DBJobOp, DBDescDat, UpdateFields, DBUser)
                End If
            ' A failed Find sets the retry flag but leaves mblnError False, so the document can be
            ' tried again. Any other FindResults value falls to Case Else, which aborts without
            ' retry.
            Case UDIToolkit.FindResults.FindException
                'retry on a find record exception, in case it was some temporary DB problem
                mblnRetryDocument = True
                blnRetVal = False
            ' Any result not listed above aborts the document without retry.
            Case Else
                'just in case they invent a new FindResults type and forget to update this module:
                mblnError = True
                mblnRetryDocument = False
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
                meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
                blnRetVal = False
        End Select
        ' This releases only the COM search object created in this method. The EventLogger,
        ' Database and parent record objects belong to the caller and are never released here.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(DBJobOpDsc)
        Return blnRetVal
    End Function
    Private Function FindRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As BelviMex.Interop.quameTo.Database, ByRef IDEFJobOpDsc As BelviMex.Interop.quameTo.JobOpDsc, ByRef DBJobOpDsc As BelviMex.Interop.quameTo.JobOpDsc, ByRef DBJobOp As BelviMex.Interop.quameTo.JobOp, ByRef DBDescDat As BelviMex.Interop.quameTo.DescDat, ByRef SubType As String, ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As UDIToolkit.FindResults
        'If not found, then return RecordNotFound.
        Try
            'Check for the Primary Key field In the record:
            If IDEFJobOpDsc.Jods <> 0 Then
                '  Do the find on the Primary Key
                DBJobOpDsc.Jods = IDEFJobOpDsc.Jods
                ' WhereEqual marks the field as a search criterion for Find rather than a value to
                ' write.
                DBJobOpDsc.JodsFlag = SQLFlagConstants.WhereEqual
            Else
                'See if the record can be found based on the Jbop and Desc values...
                If DBJobOp Is Nothing OrElse DBJobOp.Jbop = 0 Then
                    mstrLastMessage = "Missing Required key JobOpDsc.Jbop"
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & _
                            "Parsed " & Me.GetRecordDetail("JobOpDsc.FindRecord", "Parsed from XML", IDEFJobOpDsc) & vbCrLf & _
                            "Search " & GetRecordDetail("JobOpDsc.FindRecord", "Parsed from XML", DBJobOpDsc), False)
                    ' A missing parent key is reported as scMissingForeignKey.
                    meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
                    Return UDIToolkit.FindResults.MissingRequiredKey
                End If
                DBJobOpDsc.Jbop = DBJobOp.Jbop
                DBJobOpDsc.JbopFlag = SQLFlagConstants.WhereEqual

                If DBDescDat Is Nothing OrElse DBDescDat.Desc = 0 Then
                    mstrLastMessage = "Missing Required key JobOpDsc.Desc"
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & _
                            "Parsed " & GetRecordDetail("JobOpDsc.FindRecord", "Parsed from XML", IDEFJobOpDsc) & vbCrLf & _
                            "Search " & GetRecordDetail("JobOpDsc.FindRecord", "Parsed from XML", DBJobOpDsc), False)
                    meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
                    Return UDIToolkit.FindResults.MissingRequiredKey
                End If
                DBJobOpDsc.Desc = DBDescDat.Desc
                DBJobOpDsc.DescFlag = SQLFlagConstants.WhereEqual
            End If
            If DBJobOpDsc.Find(Database, 0) Then
                mstrLastMessage = "Record found in JobOpDsc table"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
                Return UDIToolkit.FindResults.Success
            End If

            mstrLastMessage = "Record not found in JobOpDsc table"
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & _
                    "Parsed " & GetRecordDetail("JobOpDsc.FindRecord", "Parsed from XML", IDEFJobOpDsc) & vbCrLf & _
                    "Search " & GetRecordDetail("JobOpDsc.FindRecord", "Parsed from XML", DBJobOpDsc), False)
            meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
            Return UDIToolkit.FindResults.RecordNotFound
        Catch ex As Exception
            ' The earlier mstrLastMessage is appended after the exception text, so the last step
            ' reached before the failure is kept in the message.
            mblnRetryDocument = True
            mstrLastMessage = "Exception during JobOpDsc Find" & vbCrLf & _
                GetRecordDetail("JobOpDsc.FindRecord", "Parsed from XML", IDEFJobOpDsc) & vbCrLf & _
                GetRecordDetail("JobOpDsc.FindRecord", "Database", DBJobOpDsc) & vbCrLf & _
                ex.Message & vbCrLf & _
                mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return UDIToolkit.FindResults.FindException
        End Try
    End Function
    Private Function AddRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As BelviMex.Interop.quameTo.Database, ByRef IDEFJobOpDsc As BelviMex.Interop.quameTo.JobOpDsc, ByRef DBJobOpDsc As BelviMex.Interop.quameTo.JobOpDsc, ByRef SubType As String, ByRef DBJobOp As BelviMex.Interop.quameTo.JobOp, ByRef DBDescDat As BelviMex.Interop.quameTo.DescDat, ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As Boolean

        Try
            'Add the record...
            'Set the foreign key fields in the record from the Jbop and Desc table objects:
            If DBJobOp IsNot Nothing Then
                IDEFJobOpDsc.Jbop = DBJobOp.Jbop
                IDEFJobOpDsc.JbopFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If
            If DBDescDat IsNot Nothing Then
                IDEFJobOpDsc.Desc = DBDescDat.Desc
                IDEFJobOpDsc.DescFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If

            ' This branch is taken for every SubType other than JobOpDsc, including an empty one.
            ' Any create and edit times from the document are replaced with the current UTC time.
            If StrComp(SubType, "JobOpDsc", CompareMethod.Text) <> 0 Then
                'If not reading from the actual extended table,
                'then set the update date to force the change:
                IDEFJobOpDsc.Crtm = Now.ToUniversalTime
                IDEFJobOpDsc.CrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                IDEFJobOpDsc.Edtm = Now.ToUniversalTime
                IDEFJobOpDsc.EdtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If

            ' When the document supplies Jods, the record is added with that explicit key.
            ' Otherwise the second Add call is used, with NoAutomaticDate.
            If IDEFJobOpDsc.Jods <> 0 Then
                'The primary key was supplied: add the record using the explicit key
                If Not IDEFJobOpDsc.Add(Database, CType(1610612736, BelviMex.Interop.quameTo.DatabaseAddConstants)) Then
                    ' Both Add failures set mblnError and the retry flag together. The caller sees
                    ' an error, but the document is still marked for another attempt.
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding JobOpDsc record.  Will Retry." & vbCrLf & _
                            GetRecordDetail("JobOpDsc.AddRecord", "Parsed from XML", IDEFJobOpDsc) & vbCrLf & _
                            mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "JobOpDsc record successfully added to database", False)
            Else
                'Add the record without applying automatic Create and Edit times
                If Not IDEFJobOpDsc.Add(Database, BelviMex.Interop.quameTo.DatabaseAddConstants.NoAutomaticDate) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding JobOpDsc record." & vbCrLf & _
                            GetRecordDetail("JobOpDsc.AddRecord", "Parsed from XML", IDEFJobOpDsc) & vbCrLf & _
                            mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
            End If
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Record successfully saved to JobOpDsc table.", False)
            Return True
        Catch ex As Exception
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding JobOpDsc record" & vbCrLf & _
                    GetRecordDetail("JobOpDsc.AddRecord", "Parsed from XML", IDEFJobOpDsc) & vbCrLf & _
                    ex.Message & vbCrLf & _
                    mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return False
        End Try
    End Function
    Private Function UpdateRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As BelviMex.Interop.quameTo.Database, ByRef IDEFJobOpDsc As BelviMex.Interop.quameTo.JobOpDsc, ByRef DBJobOpDsc As BelviMex.Interop.quameTo.JobOpDsc, ByRef DBJobOp As BelviMex.Interop.quameTo.JobOp, ByRef DBDescDat As BelviMex.Interop.quameTo.DescDat, ByVal UpdateFields As Boolean, ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As Boolean
        Dim blnUpdateRequired As Boolean
        'If found, check the UpdateDate,
        'Update only if "newer" according to the UpdateDate field in DB 
        If (IDEFJobOpDsc.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
            If IDEFJobOpDsc.Edtm <= DBJobOpDsc.Edtm Then
                mstrLastMessage = "Stale JobOpDsc data detected - Update Aborted"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & _
                        vbCrLf & "Edit Times: IDEF[" & IDEFJobOpDsc.Edtm.ToString & "] <= DB[" & DBJobOpDsc.Edtm.ToString & "]", False)
                ' Stale data is reported as success, so the caller carries on with the rest of the
                ' document.
                Return True                 'return true - no update required and no decrement of reference count
            End If
        End If

        ' This check runs after the stale test, so stale records are logged as stale even when
        ' updates are disabled.
        If UpdateFields = False Then
            mstrLastMessage = "JobOpDsc record found - Updates Disabled!"
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return True
        End If

        'If we find that we have a newer record, then set the fields that were in the 
        'IDEF record of the XML file into the DB record and do the Edit...
        Try
            'set the Jbop value in the record based on the Jbop table object
            If DBJobOp IsNot Nothing Then
                IDEFJobOpDsc.Jbop = DBJobOp.Jbop
                IDEFJobOpDsc.JbopFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If
            'set the Desc value in the record based on the Desc table object
            If DBDescDat IsNot Nothing Then
                IDEFJobOpDsc.Desc = DBDescDat.Desc
                IDEFJobOpDsc.DescFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If

            ' check each of the record fields for a change before copying
            ' the data from the record specified in the XML file into the 
            ' copy in the database

            If (IDEFJobOpDsc.CrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBJobOpDsc.Crtm <> IDEFJobOpDsc.Crtm Then
                    blnUpdateRequired = True
                    DBJobOpDsc.Crtm = IDEFJobOpDsc.Crtm
                    DBJobOpDsc.CrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "JobOpDsc.Crtm field updated!", False)
                End If
            End If

            If (IDEFJobOpDsc.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBJobOpDsc.Edtm <> IDEFJobOpDsc.Edtm Then
                    blnUpdateRequired = True
                    DBJobOpDsc.Edtm = IDEFJobOpDsc.Edtm
                    DBJobOpDsc.EdtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "JobOpDsc.Edtm field updated!", False)
                End If
            End If

            If (IDEFJobOpDsc.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBJobOpDsc.User <> IDEFJobOpDsc.User Then
                    blnUpdateRequired = True
                    DBJobOpDsc.User = IDEFJobOpDsc.User
                    DBJobOpDsc.UserFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "JobOpDsc.User field updated!", False)
                End If
            End If

            If (IDEFJobOpDsc.DsblFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBJobOpDsc.Dsbl <> IDEFJobOpDsc.Dsbl Then
                    blnUpdateRequired = True
                    DBJobOpDsc.Dsbl = IDEFJobOpDsc.Dsbl
                    DBJobOpDsc.DsblFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "JobOpDsc.Dsbl field updated!", False)
                End If
            End If

            If (IDEFJobOpDsc.RfcFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBJobOpDsc.Rfc <> IDEFJobOpDsc.Rfc Then
                    blnUpdateRequired = True
                    DBJobOpDsc.Rfc = IDEFJobOpDsc.Rfc
                    DBJobOpDsc.RfcFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "JobOpDsc.Rfc field updated!", False)
                End If
            End If

            If (IDEFJobOpDsc.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBJobOpDsc.User <> IDEFJobOpDsc.User Then
                    blnUpdateRequired = True
                    DBJobOpDsc.User = IDEFJobOpDsc.User
                    DBJobOpDsc.UserFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "JobOpDsc.User field updated!", False)
                End If
            End If

            ' see if any data fields have changed if no fields
            ' were changed then just return true

            ' Does the record need updating (are there any changes)
            If blnUpdateRequired = False Then
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The JobOpDsc record matches the record in the database - no update performed", False)
                Return True
            End If

            ' any updating of the record will be diallowed if
            ' the UpdateFields option is false

            If Not UpdateFields Then
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The JobOpDsc table not updated - UpdateFields Flag is False", False)
                Return True
            End If

            'Perform the Edit:
            If Not (DBJobOpDsc.Edit(Database)) Then
                ' A failed Edit sets both the error flag and the retry flag, with status
                ' scUpdateFailure.
                mblnError = True
                mblnRetryDocument = True
                mstrLastMessage = "Unable to edit JobOpDsc record.  Edit Failed!  Will Retry in 5 seconds." & vbCrLf & _
                        GetRecordDetail("JobOpDsc.UpdateRecord", "Database", DBJobOpDsc) & vbCrLf & _
                        mstrLastMessage
                meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
                Return False
            End If
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "JobOpDsc record successfully updated", False)
            Return True
        Catch ex As Exception
            ' An exception during update is handled like a failed Edit, but the exception text is
            ' included and the status is scUpdateRecordException.
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Excepion updating JobOpDsc record" & vbCrLf & _
                    GetRecordDetail("JobOpDsc.UpdateRecord", "Database", DBJobOpDsc) & vbCrLf & _
                    ex.Message & vbCrLf & _
                    mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Copies the database value into every field the document did not flag, including Jods and
    ''' Trtm. Flags are not changed, so those fields still count as not supplied.
    ''' </summary>
    Private Sub MergeRecords(ByRef IDEFJobOpDsc As BelviMex.Interop.quameTo.JobOpDsc, ByVal DBJobOpDsc As BelviMex.Interop.quameTo.JobOpDsc)
        If (IDEFJobOpDsc.JodsFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobOpDsc.Jods = DBJobOpDsc.Jods
        End If
        If (IDEFJobOpDsc.CrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobOpDsc.Crtm = DBJobOpDsc.Crtm
        End If
        If (IDEFJobOpDsc.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobOpDsc.Edtm = DBJobOpDsc.Edtm
        End If
        If (IDEFJobOpDsc.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobOpDsc.User = DBJobOpDsc.User
        End If
        If (IDEFJobOpDsc.DsblFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobOpDsc.Dsbl = DBJobOpDsc.Dsbl
        End If
        If (IDEFJobOpDsc.RfcFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobOpDsc.Rfc = DBJobOpDsc.Rfc
        End If
        If (IDEFJobOpDsc.TrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobOpDsc.Trtm = DBJobOpDsc.Trtm
        End If
    End Sub
    ''' <summary>
    ''' Treats any date in or before 1970 as a default time. For example, 1970-06-01 gives
    ''' True, 1969-12-31 23:59:59 gives True, and 1971-01-01 gives False.
    ''' </summary>
    Private Function IsDefaultDate(ByVal value As DateTime) As Boolean

        'Dates in or before 1970 denote the default times for the
        'database Create/EditTime fields, as do the two flag
        'dates below.

        Dim dtmEarlyFlag As DateTime
        Dim dtmLateFlag As DateTime

        dtmEarlyFlag = New DateTime(1960, 12, 31, 23, 59, 59)
        dtmLateFlag = New DateTime(1969, 12, 31, 23, 59, 59)
        If value = dtmEarlyFlag Then
            Return True
        End If

        If value = dtmLateFlag Then
            Return True
        End If

        ' The whole of 1970 counts here, not only 1970-01-01.
        If value.Year <= 1970 Then
            Return True
        End If

        Return False

    End Function

    Private Function DefaultDate() As DateTime

        Return DateSerial(1970, 1, 1)

    End Function
    ''' <summary>
    ''' Builds a multi-line dump of the record for log and error messages. It accepts Nothing and
    ''' then reports the record as empty.
    ''' </summary>
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal JobOpDsc As BelviMex.Interop.quameTo.JobOpDsc) As String
        If JobOpDsc Is Nothing Then
            Return "Reported From: " & Section & " [" & Source & "]" & vbCrLf & _
                   "<record empty>"
        End If
        Return "Reported From: " & Section & " [" & Source & "]--- start of JobOpDsc record ---" & vbCrLf & _
                "  JobOpDsc.Jods: '" & JobOpDsc.Jods.ToString & "'" & vbCrLf & _
                "  JobOpDsc.Crtm: '" & JobOpDsc.Crtm.ToString & "'" & vbCrLf & _
                "  JobOpDsc.Edtm: '" & JobOpDsc.Edtm.ToString & "'" & vbCrLf & _
                "  JobOpDsc.Jbop: '" & JobOpDsc.Jbop.ToString & "'" & vbCrLf & _
                "  JobOpDsc.Desc: '" & JobOpDsc.Desc.ToString & "'" & vbCrLf & _
                "  JobOpDsc.User: '" & JobOpDsc.User.ToString & "'" & vbCrLf & _
                "  JobOpDsc.Dsbl: '" & JobOpDsc.Dsbl.ToString & "'" & vbCrLf & _
                "  JobOpDsc.Rfc: '" & JobOpDsc.Rfc.ToString & "'" & vbCrLf & _
                "  JobOpDsc.Trtm: '" & JobOpDsc.Trtm.ToString & "'" & vbCrLf & _
                "--- end of JobOpDsc record ---" & vbCrLf

    End Function
End Class
