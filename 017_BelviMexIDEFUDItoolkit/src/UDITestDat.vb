Imports iidb = BelviMex.Interop.quameTo
Imports Diag = BelviMex.Diagnostics

''' <summary>
''' Processes one TestDat record per Process call. Error, ErrorMessage, RetryDocument and StatusCode
''' describe the outcome of the most recent call, so read them before the next call.
''' </summary>
Friend Class UDITestDat
    Private mblnError As Boolean = False
    Private mstrLastMessage As String = ""
    Private mblnRetryDocument As Boolean
    Private meStatusCode As UDIToolkit.StatusCodes = UDIToolkit.StatusCodes.scNone
    '**************************************************************************************************************************************************
    'Error is set to False if the object succesfully processes the UDI Reading Queue Record
    'else, Error is set to True and the ErrorMessage will contain an explanation of the faulure.
    '**************************************************************************************************************************************************
    Friend ReadOnly Property [Error]() As Boolean
        Get
            Return mblnError
        End Get
    End Property

    ''' <summary>
    ''' Set on most failure paths, and to scNone just before an insert or update. Process also
    ''' clears it when it starts, so a path that never sets it reports scNone.
    ''' </summary>
    Friend ReadOnly Property StatusCode() As UDIToolkit.StatusCodes
        Get
            Return meStatusCode
        End Get
    End Property

    '**************************************************************************************************************************************************
    'Contains a brief description of the Error condition.  
    '**************************************************************************************************************************************************
    Friend ReadOnly Property ErrorMessage() As String
        Get
            Return mstrLastMessage
        End Get
    End Property

    '**************************************************************************************************************************************************
    'RetryDocument is set to True if an error is encountered and the document is not permanently bad due to global exceptions to the NullReferenceException
    '**************************************************************************************************************************************************
    Friend ReadOnly Property RetryDocument() As Boolean
        Get
            ' Independent of Error. RetryDocument can be True while Error is False, for example
            ' after ReferenceNotFound or a lookup exception, so callers need to check both.
            Return mblnRetryDocument
        End Get
    End Property


    '**************************************************************************************************************************************************
    'Process handles the processing for a TestDat record from the UDI Reading Queue.  This is the Parent procedure that calls other Child procedures within the class
    '
    'UDIReadingQueue supplies the following fields to the processing procedure
    '   ILR - The UDIReaderSetup.ILR in the External Database for the Customer.  Used to determine which UDI Interface Id the record is assigned to
    '   URQI - A 32 Bit optional unique ID assigned by the Reader.  New Readers will make this the next sequential identify (Max+1) within the reading table
    '   STRUC - The XML Document for the Table.  Does not include <Customer>, <IDEFGenerator>...</IDEFGenerator> or <TableName>...</TableName> Tags
    '   SubType - Contains the Source of the Data for the record.  For Measurement Data, the SubType is set to Measurement, for Test Data, the SubType
    '       is set to "Result, TestGoal, CntlLim or TestSpec.  The AddRecord and UpdateRecord procedures use the SubType to determine how update the data.
    '   DBUser - A reference to the UDIUser.DBUser object.  Initialized in the SystemSetup table in the UDIParameters record and represents an 
    '       employee defined as a domain user that is assigned rights to create and update new records.  Any records created by the Interface processing
    '       are identified as being created by this user.
    '   Crtm - When SubType is not set to TestDat, the value represents the DBDate when the reading was created.  If SubType = TestDat, the 
    '      value will be DefaultValue (Set to 1960-12-31).
    '   Edtm - When SubType is not set to TestDat, the value represents the DBDate when the reading was edited.  If SubType = TestDat, the 
    '      value will be DefaultValue (Set to 1960-12-31)
    '
    '   Process uses the FindRecord Procedure to update a structure containing the TestDat Record being processed.  The FindRecord procedure
    '       will return True if a unique record is identified, False if not.  If False, Process immediately exits after setting StatusCode to 
    '       a value and returns False.  StatusCode is used to determine when a Document will be retried.  If Process encounters a valid 
    '       record in the XML record that represents a Parent table which is not yet processed, the status code is set to ReferenceNotFound 
    '       and process will eventually attempt to process the document several more times.  After several tries, the error will be removed 
    '       from the UDIReadingQueue and set to a processed state.  This will prevent old Results from being updated during POST RCM days and
    '       perhaps, other situations as well.
    '   If process returns a valid Test Number, the record is sent to UpdateRecord procedure for updating.  If process can not identify a 
    '       unique record, process will forward the request to AddRecord.  After processing an insert, a sucessful return value will 
    '       presumably result in a new Test Number for the test being added to DBTestDat.Test
    Friend Function Process(ByRef EventLogger As Diag.EventLogger, ByRef Database As iidb.Database, ByRef IDEFTestDat As iidb.TestDat, _
                                ByRef DBTestGrp As iidb.TestGrp, ByRef DBMeasTyp As iidb.MeasTyp, ByRef DBUnitTyp As iidb.UnitTyp, ByRef DBDefGrp As iidb.DefGrp, _
                                ByVal UpdateFields As Boolean, ByVal SubType As String, ByRef DBUser As iidb.EmplInf, ByVal Crtm As Date, ByVal Edtm As Date) As Boolean

        ' Clear the outcome of the previous call before any early return, so a reused instance
        ' does not report stale results.
        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = UDIToolkit.StatusCodes.scNone
        EventLogger.LogEvent(Diag.EventLogger.EventSeverity.Information, "Processing TestDat record!", False)
        ' A document with no TestDat element is not a failure. The call returns True with Error
        ' False so the caller can carry on with the rest of the document.
        If IDEFTestDat Is Nothing Then
            EventLogger.LogEvent(Diag.EventLogger.EventSeverity.Information, "TestDat record not available", False)
            Return True
        End If

        ' Reading times and the interface user are applied only when the record comes from its own
        ' TestDat table. Records sourced from Result, TestGoal, CntlLim or TestSpec keep Crtm,
        ' Edtm and User exactly as parsed.
        If StrComp(SubType, "TestDat", CompareMethod.Text) = 0 Then
            If Not IsDefaultDate(Crtm) Then
                ' Times are stored as UTC, and setting the UpdateField flag makes them take part
                ' in the stale check and the update.
                IDEFTestDat.Crtm = Crtm.ToUniversalTime
                IDEFTestDat.CrtmFlag = iidb.SQLFlagConstants.UpdateField
            End If
            If Not IsDefaultDate(Edtm) Then
                IDEFTestDat.Edtm = Edtm.ToUniversalTime
                IDEFTestDat.EdtmFlag = iidb.SQLFlagConstants.UpdateField
            End If
            If Not (DBUser Is Nothing) Then
                ' A User supplied in the document takes precedence. DBUser only fills the field
                ' when the parsed record has not already flagged User for update.
                If (IDEFTestDat.UserFlag And iidb.SQLFlagConstants.UpdateField) <> iidb.SQLFlagConstants.UpdateField Then
                    IDEFTestDat.User = DBUser.Empl
                    IDEFTestDat.UserFlag = iidb.SQLFlagConstants.UpdateField
                End If
            End If
        End If

        ' Starts as an empty search template for FindRecord. After a successful Find it holds the
        ' stored row, and it is released as a COM object at the end of Process.
        Dim DBTestDat As iidb.TestDat
        DBTestDat = New iidb.TestDat

        Select Case FindRecord(EventLogger, Database, IDEFTestDat, DBTestDat, SubType, DBUser)
            Case UDIToolkit.FindResults.MissingRequiredKey
                mblnError = True
                mstrLastMessage = "Missing Required Keys for TestDat record"
                EventLogger.LogEvent(Diag.EventLogger.EventSeverity.Information, mstrLastMessage, False)
                Process = False
            Case UDIToolkit.FindResults.RecordNotFound
                ' A TestDat that is referenced only from a child table is never inserted here. The
                ' document is marked for retry with ReferenceNotFound so the parent TestDat can be
                ' processed first. An empty SubType is treated the same as TestDat.
                If (SubType.Length > 0) And (StrComp(SubType, "TestDat", CompareMethod.Text) <> 0) Then
                    EventLogger.LogEvent(Diag.EventLogger.EventSeverity.Information, "Add Record Skipped for TestDat because it was sourced from " & SubType & " table", False)
                    meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    Process = False
                Else
                    mstrLastMessage = "Performing Insert of TestDat record."
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    Process = AddRecord(EventLogger, Database, IDEFTestDat, DBTestDat, SubType, DBTestGrp, DBMeasTyp, DBUnitTyp, DBDefGrp, DBUser)
                End If
            Case UDIToolkit.FindResults.Success
                ' Child-sourced data does not edit the existing TestDat row. Instead the found
                ' database record is passed to IDEFTestDat.AddRec.
                If (SubType.Length > 0) And (StrComp(SubType, "TestDat", CompareMethod.Text) <> 0) Then
                    EventLogger.LogEvent(Diag.EventLogger.EventSeverity.Information, "Update Record Skipped for TestDat because it was sourced from " & SubType & " table", False)
                    IDEFTestDat.AddRec(DBTestDat)
                    Process = True
                Else
                    mstrLastMessage = "Performing Update on TestDat record"
                    ' Fills every field the document did not flag with its stored value, including
                    ' Test, so IDEFTestDat describes the complete record. The flags are left
                    ' untouched, so UpdateRecord still writes only the fields the document
                    ' supplied.
                    MergeRecords(IDEFTestDat, DBTestDat)
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    Process = UpdateRecord(EventLogger, Database, IDEFTestDat, DBTestDat, DBTestGrp, DBMeasTyp, DBUnitTyp, DBDefGrp, UpdateFields, DBUser)
                End If
            Case UDIToolkit.FindResults.FindException
                'This typically happens during a connection error to the database server - retry the document
                mblnRetryDocument = True
                Process = False
            Case Else
                mblnError = True
                mblnRetryDocument = False
                EventLogger.LogEvent(Diag.EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
                meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
                Process = False
        End Select
        ' Releases the COM reference held by DBTestDat, so it must not be used after this line.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(DBTestDat)
    End Function


    '**************************************************************************************************************************************************
    'FindRecord is responsible for updating a TestDat Record from DBTestDat (external database) to the structure defined in the IDEFTestDat object
    '
    'If the Test Column is set, FindRecord uses the Test Number in the Read() statement to locate the record
    'else, If the Name is set, FindRecord uses the Name in the Read() statement to locate the record
    'else, the keys are assumed missing.  If the SubType is greater than zero and is NOT TestDat, the status code is set to scSuccess so the document can be processed
    'else, the status code is set to scMissingUniqueKey and FindRecord returns false - reporting the missing keys in the ErrorMessage
    '**************************************************************************************************************************************************
    Private Function FindRecord(ByRef EventLogger As Diag.EventLogger, ByRef Database As iidb.Database, ByRef IDEFTestDat As iidb.TestDat, _
                                    ByRef DBTestDat As iidb.TestDat, ByRef SubType As String, ByRef DBUser As iidb.EmplInf) As UDIToolkit.FindResults
        ' Lookup order is the Test number when it is nonzero, otherwise Name. Only one key is
        ' placed on the search object with WhereEqual, so Name is ignored whenever Test is set.
        Try
            If IDEFTestDat.Test <> 0 Then
                'Perform KeySearch
                DBTestDat.Test = IDEFTestDat.Test
                DBTestDat.TestFlag = iidb.SQLFlagConstants.WhereEqual
            ElseIf IDEFTestDat.Name.Length > 0 Then
                'Test Number not set, use Name
                DBTestDat.Name = IDEFTestDat.Name
                DBTestDat.NameFlag = iidb.SQLFlagConstants.WhereEqual
                EventLogger.LogEvent(Diag.EventLogger.EventSeverity.Information, "Setting TestDat.Name = '" & IDEFTestDat.Name.ToString & "'", False)
            Else
                'Name not set, data error - Unique Key not supplied
                DBTestDat.Name = ""
                DBTestDat.NameFlag = iidb.SQLFlagConstants.WhereEqual
                'Check the SubType - if it is empty or set to TestDat, then flag it as an error.  Otherwise, the TestDat record is expected
                'to be loaded by other child records in the same document
                If (SubType.Length > 0) And (StrComp(SubType, "TestDat", CompareMethod.Text) <> 0) Then
                    ' No Find is run here, so DBTestDat remains the empty template when Success is
                    ' returned.
                    Return UDIToolkit.FindResults.Success
                End If
                mstrLastMessage = "Missing unique key TestDat.Name"
                EventLogger.LogEvent(Diag.EventLogger.EventSeverity.Information, mstrLastMessage & vbNewLine & "Parsed " & GetRecordDetail("TestDat.FindRecord", "Parsed from XML", IDEFTestDat) & vbNewLine & _
                                     "Search " & GetRecordDetail("TestDat.FindRecord", "Parsed from XML", DBTestDat), False)
                meStatusCode = UDIToolkit.StatusCodes.scMissingUniqueKey
                Return UDIToolkit.FindResults.MissingRequiredKey
            End If

            ' A miss sets scRecordNotFound. Process then decides between inserting the record and
            ' deferring it, based on SubType.
            If Not DBTestDat.Find(Database, 0) Then
                mstrLastMessage = "Record not found in TestDat table"
                EventLogger.LogEvent(Diag.EventLogger.EventSeverity.Information, mstrLastMessage & vbNewLine & "Parsed " & GetRecordDetail("TestDat.FindRecord", "Parsed from XML", IDEFTestDat) & _
                                     vbNewLine & "Search " & GetRecordDetail("TestDat.FindRecord", "Parsed from XML", DBTestDat), False)
                meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
                Return UDIToolkit.FindResults.RecordNotFound
            End If
            mstrLastMessage = "Record found in TestDat table"
            EventLogger.LogEvent(Diag.EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return UDIToolkit.FindResults.Success

        Catch ex As Exception
            ' Any exception during the lookup, including a lost database connection, is treated as
            ' transient. A retry is requested and Error is left False. The earlier message is
            ' appended after the exception text.
            mblnRetryDocument = True
            mstrLastMessage = "Exception during TestDat Find" & vbNewLine & GetRecordDetail("TestDat.FindRecord", "Parsed from XML", IDEFTestDat) & vbNewLine & _
                GetRecordDetail("TestDat.FindRecord", "Database", DBTestDat) & vbNewLine & ex.Message & vbNewLine & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return UDIToolkit.FindResults.FindException
        End Try
    End Function


    '**************************************************************************************************************************************************
    'AddRecord inserts a new record into the customer's TestDat table given the content of the supplied XML document 
    'for the table that was processed by the Parent class.
    '   DBTestDat is supplied for reference and set to the new test number if the function is successful
    '**************************************************************************************************************************************************
    Private Function AddRecord(ByRef EventLogger As Diag.EventLogger, ByRef Database As iidb.Database, ByRef IDEFTestDat As iidb.TestDat, _
                                ByRef DBTestDat As iidb.TestDat, ByRef SubType As String, ByRef DBTestGrp As iidb.TestGrp, ByRef DBMeasTyp As iidb.MeasTyp, _
                                ByRef DBUnitTyp As iidb.UnitTyp, ByRef DBDefGrp As iidb.DefGrp, ByRef DBUser As iidb.EmplInf) As Boolean
        ' Inserts IDEFTestDat as parsed and completed here. Foreign keys taken from resolved
        ' parent rows overwrite the parsed values. A parent passed as Nothing leaves the parsed
        ' key unchanged.
        Try
            'Update any test type fields with data from related tables
            If Not (DBTestGrp Is Nothing) Then
                IDEFTestDat.Tsgp = DBTestGrp.Tsgp
                IDEFTestDat.TsgpFlag = iidb.SQLFlagConstants.UpdateField
            End If
            If Not (DBMeasTyp Is Nothing) Then
                IDEFTestDat.Mtyp = DBMeasTyp.Mtyp
                IDEFTestDat.MtypFlag = iidb.SQLFlagConstants.UpdateField
            End If
            If Not (DBUnitTyp Is Nothing) Then
                IDEFTestDat.Utyp = DBUnitTyp.Utyp
                IDEFTestDat.UtypFlag = iidb.SQLFlagConstants.UpdateField
            End If
            If Not (DBDefGrp Is Nothing) Then
                IDEFTestDat.Dfgp = DBDefGrp.Dfgp
                IDEFTestDat.DfgpFlag = iidb.SQLFlagConstants.UpdateField
            End If

            'Check to see if all required data is present
            If IDEFTestDat.Tsgp = 0 Then
                mblnError = True
                mstrLastMessage = "Record Missing Required TestDat.Tsgp Key." & vbNewLine & _
                                    GetRecordDetail("TestDat.AddRecord", "Parsed from XML", IDEFTestDat) & vbNewLine & mstrLastMessage
                meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
                Return False
            End If

            'This test is used to prevent the addition of a new test from a Test XML Document if the data (Result, CntlLim, TestGoal or TestSpec)
            'fields have been sourced from another XML table.  
            'The TestDat record will eventually be added if the Document is retried and the Test Parent record is successfully processed
            If StrComp(SubType, "TestDat", CompareMethod.Text) <> 0 Then
                'Do not update the Crtm and Edtm fields if the TestDat record was not explicitly updated in the document being processed
                IDEFTestDat.Crtm = Now.ToUniversalTime
                IDEFTestDat.CrtmFlag = iidb.SQLFlagConstants.UpdateField
                IDEFTestDat.Edtm = Now.ToUniversalTime
                IDEFTestDat.EdtmFlag = iidb.SQLFlagConstants.UpdateField
            End If


            ' With an explicit Test number the plain Add is used. Without one, Add is called with
            ' NoAutomaticDate, so Crtm and Edtm come only from the fields set above or from the
            ' document.
            If IDEFTestDat.Test <> 0 Then
                If Not (IDEFTestDat.Add(Database)) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding TestDat record.  Will Retry." & vbNewLine & GetRecordDetail("TestDat.AddRecord", "Parsed from XML", IDEFTestDat) & vbNewLine & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
                EventLogger.LogEvent(Diag.EventLogger.EventSeverity.Information, "TestDat record successfully added to database", False)
            Else
                If Not (IDEFTestDat.Add(Database, iidb.DatabaseAddConstants.NoAutomaticDate)) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding TestDat record." & vbNewLine & GetRecordDetail("TestDat.AddRecord", "Parsed from XML", IDEFTestDat) & vbNewLine & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
            End If
            EventLogger.LogEvent(Diag.EventLogger.EventSeverity.Information, "Record successfully saved to TestDat table.", False)

            Return True
        Catch ex As Exception
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding TestDat record" & vbNewLine & GetRecordDetail("TestDat.AddRecord", "Parsed from XML", _
                              IDEFTestDat) & vbNewLine & ex.Message & vbNewLine & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return False
        End Try
    End Function

    '**************************************************************************************************************************************************
    'UpdateRecord updates an existing record in the customer's TestDat for the table data defined in the XML Document 
    '   DBTestDat is supplied as a reference for updating the values
    '**************************************************************************************************************************************************
    Private Function UpdateRecord(ByRef EventLogger As Diag.EventLogger, ByRef Database As iidb.Database, ByRef IDEFTestDat As iidb.TestDat, _
                                ByRef DBTestDat As iidb.TestDat, ByRef DBTestGrp As iidb.TestGrp, ByRef DBMeasTyp As iidb.MeasTyp, _
                                ByRef DBUnitTyp As iidb.UnitTyp, ByRef DBDefGrp As iidb.DefGrp, ByVal UpdateFields As Boolean, ByRef DBUser As iidb.EmplInf) As Boolean
        ' Set only when at least one flagged field differs from the stored row. It decides whether
        ' Edit is called at all.
        Dim blnRecordsChanged As Boolean

        'Determine if a stale document is being processed
        If ((IDEFTestDat.EdtmFlag And iidb.SQLFlagConstants.UpdateField) = iidb.SQLFlagConstants.UpdateField) AndAlso (IDEFTestDat.Edtm <= DBTestDat.Edtm) Then
            mstrLastMessage = "Stale TestDat data detected - Update Aborted"
            EventLogger.LogEvent(Diag.EventLogger.EventSeverity.Information, mstrLastMessage & vbNewLine & "Edit Times: IDEF[" & IDEFTestDat.Edtm.ToString & "] <= DB[" & DBTestDat.Edtm.ToString & "]", False)
            Return True 'Skip the update and return without error
        End If

        'If UpdateFields was disabled, just exit the procedure
        If UpdateFields = False Then
            mstrLastMessage = "TestDat record found - Updates Disabled!"
            EventLogger.LogEvent(Diag.EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return True
        End If
        Try
            'Update any test type fields with data from related tables
            If Not (DBTestGrp Is Nothing) Then
                ' Parent keys resolved by the caller replace the parsed keys before the
                ' comparison, the same way as in AddRecord.
                IDEFTestDat.Tsgp = DBTestGrp.Tsgp
                IDEFTestDat.TsgpFlag = iidb.SQLFlagConstants.UpdateField
            End If
            If Not (DBMeasTyp Is Nothing) Then
                IDEFTestDat.Mtyp = DBMeasTyp.Mtyp
                IDEFTestDat.MtypFlag = iidb.SQLFlagConstants.UpdateField
            End If
            If Not (DBUnitTyp Is Nothing) Then
                IDEFTestDat.Utyp = DBUnitTyp.Utyp
                IDEFTestDat.UtypFlag = iidb.SQLFlagConstants.UpdateField
            End If
            If Not (DBDefGrp Is Nothing) Then
                IDEFTestDat.Dfgp = DBDefGrp.Dfgp
                IDEFTestDat.DfgpFlag = iidb.SQLFlagConstants.UpdateField
            End If

            'The TestDat table dimension does not report on existing records from all data sources.  For example,
            'only the CntrLim table is guaranteed to report a complete CELT record.  This is a "gotcha" situation presented
            'by this ugly DMI because it is unable to distinguish the test that is being reported on when the Trtm is not set.
            'In this case, a new record will be processed that does reference the existing table and record ID.  To be safe here,
            'a numeric field is always checked (one that a user should not have any control over.) 
            If ((IDEFTestDat.CrtmFlag And iidb.SQLFlagConstants.UpdateField) = iidb.SQLFlagConstants.UpdateField) AndAlso (DBTestDat.Crtm <> IDEFTestDat.Crtm) Then
                blnRecordsChanged = True
                DBTestDat.Crtm = IDEFTestDat.Crtm
                DBTestDat.CrtmFlag = iidb.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(Diag.EventLogger.EventSeverity.Information, "TestDat.Crtm field updated!", False)
            End If
            If ((IDEFTestDat.EdtmFlag And iidb.SQLFlagConstants.UpdateField) = iidb.SQLFlagConstants.UpdateField) AndAlso (DBTestDat.Edtm <> IDEFTestDat.Edtm) Then
                blnRecordsChanged = True
                DBTestDat.Edtm = IDEFTestDat.Edtm
                DBTestDat.EdtmFlag = iidb.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(Diag.EventLogger.EventSeverity.Information, "TestDat.Edtm field updated!", False)
            End If
            If ((IDEFTestDat.TsgpFlag And iidb.SQLFlagConstants.UpdateField) = iidb.SQLFlagConstants.UpdateField) AndAlso (DBTestDat.Tsgp <> IDEFTestDat.Tsgp) Then
                blnRecordsChanged = True
                DBTestDat.Tsgp = IDEFTestDat.Tsgp
                DBTestDat.TsgpFlag = iidb.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(Diag.EventLogger.EventSeverity.Information, "TestDat.Tsgp field updated!", False)
            End If
            ' A type change is applied only when DBSupport.AllowTestTypeChange permits it. A
            ' refused change is dropped without an error and does not count as a change.
            If ((IDEFTestDat.TypFlag And iidb.SQLFlagConstants.UpdateField) = iidb.SQLFlagConstants.UpdateField) AndAlso (DBTestDat.Typ <> IDEFTestDat.Typ) Then
                'Use DBSupport to check for the presence of an OPER or TARG record
                Dim objDBSupport As DBSupport = New DBSupport
                If objDBSupport.AllowTestTypeChange(Database, DBTestDat) Then
                    blnRecordsChanged = True
                    DBTestDat.Typ = IDEFTestDat.Typ
                    DBTestDat.TypFlag = iidb.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(Diag.EventLogger.EventSeverity.Information, "TestDat.Typ field updated!", False)
                End If
                objDBSupport = Nothing
            End If
            If ((IDEFTestDat.TextFlag And iidb.SQLFlagConstants.UpdateField) = iidb.SQLFlagConstants.UpdateField) AndAlso (DBTestDat.Text <> IDEFTestDat.Text) Then
                blnRecordsChanged = True
                DBTestDat.Text = IDEFTestDat.Text
                DBTestDat.TextFlag = iidb.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(Diag.EventLogger.EventSeverity.Information, "TestDat.Text field updated!", False)
            End If
            If ((IDEFTestDat.AbbrFlag And iidb.SQLFlagConstants.UpdateField) = iidb.SQLFlagConstants.UpdateField) AndAlso (DBTestDat.Abbr <> IDEFTestDat.Abbr) Then
                blnRecordsChanged = True
                DBTestDat.Abbr = IDEFTestDat.Abbr
                DBTestDat.AbbrFlag = iidb.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(Diag.EventLogger.EventSeverity.Information, "TestDat.Abbr field updated!", False)
            End If
            If ((IDEFTestDat.MtypFlag And iidb.SQLFlagConstants.UpdateField) = iidb.SQLFlagConstants.UpdateField) AndAlso (DBTestDat.Mtyp <> IDEFTestDat.Mtyp) Then
                blnRecordsChanged = True
                DBTestDat.Mtyp = IDEFTestDat.Mtyp
                DBTestDat.MtypFlag = iidb.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(Diag.EventLogger.EventSeverity.Information, "TestDat.Mtyp field updated!", False)
            End If
            If ((IDEFTestDat.UtypFlag And iidb.SQLFlagConstants.UpdateField) = iidb.SQLFlagConstants.UpdateField) AndAlso (DBTestDat.Utyp <> IDEFTestDat.Utyp) Then
                blnRecordsChanged = True
                DBTestDat.Utyp = IDEFTestDat.Utyp
                DBTestDat.UtypFlag = iidb.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(Diag.EventLogger.EventSeverity.Information, "TestDat.Utyp field updated!", False)
            End If
            If ((IDEFTestDat.DfgpFlag And iidb.SQLFlagConstants.UpdateField) = iidb.SQLFlagConstants.UpdateField) AndAlso (DBTestDat.Dfgp <> IDEFTestDat.Dfgp) Then
                blnRecordsChanged = True
                DBTestDat.Dfgp = IDEFTestDat.Dfgp
                DBTestDat.DfgpFlag = iidb.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(Diag.EventLogger.EventSeverity.Information, "TestDat.Dfgp field updated!", False)
            End If
            If ((IDEFTestDat.FctrFlag And iidb.SQLFlagConstants.UpdateField) = iidb.SQLFlagConstants.UpdateField) AndAlso (DBTestDat.Fctr <> IDEFTestDat.Fctr) Then
                blnRecordsChanged = True
                DBTestDat.Fctr = IDEFTestDat.Fctr
                DBTestDat.FctrFlag = iidb.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(Diag.EventLogger.EventSeverity.Information, "TestDat.Fctr field updated!", False)
            End If
            'The Name field is NOT undated as it is the unique ID for the TestDat record
            If ((IDEFTestDat.UserFlag And iidb.SQLFlagConstants.UpdateField) = iidb.SQLFlagConstants.UpdateField) AndAlso (DBTestDat.User <> IDEFTestDat.User) Then
                blnRecordsChanged = True
                DBTestDat.User = IDEFTestDat.User
                DBTestDat.UserFlag = iidb.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(Diag.EventLogger.EventSeverity.Information, "TestDat.User field updated!", False)
            End If
            If ((IDEFTestDat.DsblFlag And iidb.SQLFlagConstants.UpdateField) = iidb.SQLFlagConstants.UpdateField) AndAlso (DBTestDat.Dsbl <> IDEFTestDat.Dsbl) Then
                blnRecordsChanged = True
                DBTestDat.Dsbl = IDEFTestDat.Dsbl
                DBTestDat.DsblFlag = iidb.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(Diag.EventLogger.EventSeverity.Information, "TestDat.Dsbl field updated!", False)
            End If
            If ((IDEFTestDat.RfcFlag And iidb.SQLFlagConstants.UpdateField) = iidb.SQLFlagConstants.UpdateField) AndAlso (DBTestDat.Rfc <> IDEFTestDat.Rfc) Then
                blnRecordsChanged = True
                DBTestDat.Rfc = IDEFTestDat.Rfc
                DBTestDat.RfcFlag = iidb.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(Diag.EventLogger.EventSeverity.Information, "TestDat.Rfc field updated!", False)
            End If
            If ((IDEFTestDat.UserFlag And iidb.SQLFlagConstants.UpdateField) = iidb.SQLFlagConstants.UpdateField) AndAlso (DBTestDat.User <> IDEFTestDat.User) Then
                blnRecordsChanged = True
                DBTestDat.User = IDEFTestDat.User
                DBTestDat.UserFlag = iidb.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(Diag.EventLogger.EventSeverity.Information, "TestDat.User field updated!", False)
            End If

            'If the Customer Record fields exactly, no buts or ifs, then just return
            If Not blnRecordsChanged Then
                EventLogger.LogEvent(Diag.EventLogger.EventSeverity.Information, "The TestDat record matches the record in the database - no update performed", False)
                Return True
            End If

            If UpdateFields = False Then
                EventLogger.LogEvent(Diag.EventLogger.EventSeverity.Information, "The TestDat table not updated - UpdateFields Flag is False", False)
                Return True
            End If


            ' A failed Edit marks the document for retry with scUpdateFailure, and Error is set.
            If Not (DBTestDat.Edit(Database)) Then
                mblnError = True
                mblnRetryDocument = True
                mstrLastMessage = "Unable to edit TestDat record.  Edit Failed!  Will Retry in 5 seconds." & vbNewLine & GetRecordDetail("TestDat.UpdateRecord", "Database", DBTestDat) & _
                                        vbNewLine & mstrLastMessage
                meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
                Return False
            End If
            EventLogger.LogEvent(Diag.EventLogger.EventSeverity.Information, "TestDat record successfully updated", False)
            Return True
        Catch ex As Exception
            ' Unlike FindRecord and AddRecord, an exception here sets Error to True as well as
            ' requesting a retry.
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Excepion updating TestDat record" & vbNewLine & GetRecordDetail("TestDat.UpdateRecord", "Database", DBTestDat) & vbNewLine & ex.Message & vbNewLine & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
            Return False
        End Try
    End Function

    '**************************************************************************************************************************************************
    'MergeRecords copies the top level field values in the DBTestDat record to the IDEFTestDat Record if they do not have thier UpdateField flag set.
    'This allows the processing procedure to insert or update a record and ensure that all fields in the record are properly updates, set to defaults
    'or are not updated (to avoid setting null values) into the database.
    '**************************************************************************************************************************************************
    Private Sub MergeRecords(ByRef IDEFTestDat As iidb.TestDat, ByVal DBTestDat As iidb.TestDat)
        ' A flag without the UpdateField bit means the document did not supply that field, so the
        ' stored value is taken. Flags are not changed here, so merged fields are still skipped by
        ' the update comparisons. Trtm is merged even though UpdateRecord does not compare it.
        If (IDEFTestDat.TestFlag And iidb.SQLFlagConstants.UpdateField) = 0 Then IDEFTestDat.Test = DBTestDat.Test
        If (IDEFTestDat.CrtmFlag And iidb.SQLFlagConstants.UpdateField) = 0 Then IDEFTestDat.Crtm = DBTestDat.Crtm
        If (IDEFTestDat.EdtmFlag And iidb.SQLFlagConstants.UpdateField) = 0 Then IDEFTestDat.Edtm = DBTestDat.Edtm
        If (IDEFTestDat.TsgpFlag And iidb.SQLFlagConstants.UpdateField) = 0 Then IDEFTestDat.Tsgp = DBTestDat.Tsgp
        If (IDEFTestDat.TypFlag And iidb.SQLFlagConstants.UpdateField) = 0 Then IDEFTestDat.Typ = DBTestDat.Typ
        If (IDEFTestDat.TextFlag And iidb.SQLFlagConstants.UpdateField) = 0 Then IDEFTestDat.Text = DBTestDat.Text
        If (IDEFTestDat.AbbrFlag And iidb.SQLFlagConstants.UpdateField) = 0 Then IDEFTestDat.Abbr = DBTestDat.Abbr
        If (IDEFTestDat.MtypFlag And iidb.SQLFlagConstants.UpdateField) = 0 Then IDEFTestDat.Mtyp = DBTestDat.Mtyp
        If (IDEFTestDat.UtypFlag And iidb.SQLFlagConstants.UpdateField) = 0 Then IDEFTestDat.Utyp = DBTestDat.Utyp
        If (IDEFTestDat.DfgpFlag And iidb.SQLFlagConstants.UpdateField) = 0 Then IDEFTestDat.Dfgp = DBTestDat.Dfgp
        If (IDEFTestDat.FctrFlag And iidb.SQLFlagConstants.UpdateField) = 0 Then IDEFTestDat.Fctr = DBTestDat.Fctr
        If (IDEFTestDat.UserFlag And iidb.SQLFlagConstants.UpdateField) = 0 Then IDEFTestDat.User = DBTestDat.User
        If (IDEFTestDat.DsblFlag And iidb.SQLFlagConstants.UpdateField) = 0 Then IDEFTestDat.Dsbl = DBTestDat.Dsbl
        If (IDEFTestDat.RfcFlag And iidb.SQLFlagConstants.UpdateField) = 0 Then IDEFTestDat.Rfc = DBTestDat.Rfc
        If (IDEFTestDat.TrtmFlag And iidb.SQLFlagConstants.UpdateField) = 0 Then IDEFTestDat.Trtm = DBTestDat.Trtm
    End Sub

    Private Function IsDefaultDate(ByVal value As Date) As Boolean
        Dim DefaultDate As New Date(1960, 12, 31, 23, 59, 59)
        Dim IDEFDefaultDate As New Date(1969, 12, 31, 23, 59, 59)

        If value = DefaultDate Then Return True
        If value = IDEFDefaultDate Then Return True
        If value.Year <= 1970 Then Return True
        Return False
    End Function

    Private Function DefaultDate() As Date
        Return DateSerial(1970, 1, 1)
    End Function

    ''' <summary>
    ''' Builds a multi-line dump of the record for log and error text. A Nothing record produces a
    ''' short placeholder instead of a dump.
    ''' </summary>
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal TestDat As iidb.TestDat) As String
        If TestDat Is Nothing Then Return "Reported From: " & Section & " [" & Source & "]" & vbNewLine & "<record empty>"

        Return "Reported From: " & Section & " [" & Source & "]" & _
            "--- start of TestDat record ---" & vbNewLine & _
            "  TestDat.Test: '" & TestDat.Test.ToString & "'" & vbNewLine & _
            "  TestDat.Crtm: '" & TestDat.Crtm.ToString & "'" & vbNewLine & _
            "  TestDat.Edtm: '" & TestDat.Edtm.ToString & "'" & vbNewLine & _
            "  TestDat.Tsgp: '" & TestDat.Tsgp.ToString & "'" & vbNewLine & _
            "  TestDat.Typ: '" & TestDat.Typ.ToString & "'" & vbNewLine & _
            "  TestDat.Name: '" & TestDat.Name.ToString & "'" & vbNewLine & _
            "  TestDat.Text: '" & TestDat.Text.ToString & "'" & vbNewLine & _
            "  TestDat.Abbr: '" & TestDat.Abbr.ToString & "'" & vbNewLine & _
            "  TestDat.Mtyp: '" & TestDat.Mtyp.ToString & "'" & vbNewLine & _
            "  TestDat.Utyp: '" & TestDat.Utyp.ToString & "'" & vbNewLine & _
            "  TestDat.Dfgp: '" & TestDat.Dfgp.ToString & "'" & vbNewLine & _
            "  TestDat.Fctr: '" & TestDat.Fctr.ToString & "'" & vbNewLine & _
            "  TestDat.User: '" & TestDat.User.ToString & "'" & vbNewLine & _
            "  TestDat.Dsbl: '" & TestDat.Dsbl.ToString & "'" & vbNewLine & _
            "  TestDat.Rfc: '" & TestDat.Rfc.ToString & "'" & vbNewLine & _
            "  TestDat.Trtm: '" & TestDat.Trtm.ToString & "'" & vbNewLine & _
            "--- end of TestDat record ---" & vbNewLine
    End Function

End Class
