Imports BelviMex.Diagnostics
Imports BelviMex.IDEF.UDItoolkit.UDIToolkit
Imports BelviMex.Interop.quameTo
Friend Class UDIDetLim
    Private mblnError As Boolean = False
    Private mstrLastMessage As String = ""
    Private mblnRetryDocument As Boolean
    Private meStatusCode As UDIToolkit.StatusCodes = StatusCodes.scNone
#Region "Public Properties"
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

    '----------------------------------------------------------------'
    ' Name:
    '       Process
    '
    ' Description: 
    '       Performs the primary state processing for this object
    '----------------------------------------------------------------'
    Friend Function Process( _
            ByRef EventLogger As EventLogger, _
            ByRef Database As Database, _
            ByRef IDEFDetLim As DetLim, _
            ByRef DBPartDat As PartDat, _
            ByRef DBTestDat As TestDat, _
            ByVal UpdateFields As Boolean, _
            ByVal SubType As String, _
            ByRef DBUser As EmplInf, _
            ByVal Crtm As DateTime, _
            ByVal Edtm As DateTime) _
            As Boolean

        Dim DBDetLim As DetLim
        Dim FindResult As FindResults

        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = StatusCodes.scNone

        EventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                "Processing DetLim record!")

        ' Upon entry to this Process Method, the structure exists within the XML
        ' data file.  If the IDEFDetLim object is Nothing we know that the 
        ' DetLim object was not defined within the XML data file and therefore
        ' is not available to process.
        If (Not (IDEFDetLim Is Nothing)) Then
            If StrComp(SubType, "DetLim", CompareMethod.Text) = 0 Then

                ' Special meaning here
                ' For a standalone DetLim record, the Crtm Field is the first alta test detail result date and time
                ' For a standalone DetLim record, the Edtm Field is the last alta test detail result date and time

                ' Only set the DetLim crtm when a real date was passed in
                If Not IsDefaultDate(Crtm) Then
                    IDEFDetLim.Crtm = Crtm.ToUniversalTime
                    IDEFDetLim.CrtmFlag = SQLFlagConstants.UpdateField
                End If

                ' Only set the DetLim Edtm when a real date was passed in
                If Not IsDefaultDate(Edtm) Then
                    IDEFDetLim.Edtm = Edtm.ToUniversalTime
                    IDEFDetLim.EdtmFlag = SQLFlagConstants.UpdateField
                End If

                ' Check to see if the user field in the xml file is already set
                ' and only update the DetLim user if not already set
                If (DBUser IsNot Nothing) Then
                    If (IDEFDetLim.UserFlag And SQLFlagConstants.UpdateField) <> SQLFlagConstants.UpdateField Then
                        IDEFDetLim.User = DBUser.Empl
                        IDEFDetLim.UserFlag = SQLFlagConstants.UpdateField
                    End If
                End If
            End If

            ' Create a new DetLim object
            DBDetLim = New DetLim

            FindResult = FindRecord(EventLogger, _
                    Database, _
                    IDEFDetLim, _
                    DBDetLim, _
                    DBPartDat, _
                    DBTestDat, _
                    SubType, _
                    DBUser)

            Select Case FindResult

                Case FindResults.MissingRequiredKey
                    mblnError = True
                    mstrLastMessage = "Missing Required Keys for DetLim record"
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage)
                    Process = False

                Case FindResults.RecordNotFound
                    If SubType.Length > 0 And (StrComp(SubType, "DetLim", CompareMethod.Text) <> 0) Then
                        ' if a subtype was passed to this document runner, and the subtype is 
                        ' not a Detlim subtype, skip this detail
                        EventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                                "Add Record Skipped for DetLim because it was sourced from " + SubType + " table")
                        meStatusCode = StatusCodes.scReferenceNotFound
                        mblnRetryDocument = True
                        Process = False
                    Else
                        ' if a subtype was not passed to this document runner, or the subtype is
                        ' indeed a DetLim subtype, process this record as the parent DetLim 
                        mstrLastMessage = "Performing Insert of DetLim record."
                        meStatusCode = StatusCodes.scNone
                        Process = AddRecord(EventLogger, _
                                Database, _
                                IDEFDetLim, _
                                DBDetLim, _
                                SubType, _
                                DBPartDat, _
                                DBTestDat, _
                                DBUser _
                                )
                    End If

                Case FindResults.Success
                    If SubType.Length > 0 And (StrComp(SubType, "DetLim", CompareMethod.Text) <> 0) Then
                        ' if a subtype was passed to this document runner, and the subtype is 
                        ' not a DetLim subtype, skip this detail
                        EventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                                "Update Record Skipped for DetLim because it was sourced from " + SubType + " table")

                        ' Copy the resultant DBDetLim record into the object
                        ' within the IDEFDocument.  IDEFDocument object will 
                        ' contain the database record for reference by other objects
                        ' within the document.
                        IDEFDetLim.AddRec(DBDetLim)
                        Process = True
                    Else
                        ' if a subtype was not passed to this document runner, or the subtype is
                        ' indeed a DetLim subtype, process this record as the parent DetLim 
                        mstrLastMessage = "Performing Update on DetLim record"
                        MergeRecords(IDEFDetLim, DBDetLim)
                        meStatusCode = StatusCodes.scNone
                        Process = UpdateRecord(EventLogger, _
                                 Database, _
                                 IDEFDetLim, _
                                 DBDetLim, _
                                 DBPartDat, _
                                 DBTestDat, _
                                 UpdateFields, _
                                 DBUser)

                    End If
                Case FindResults.FindException
                    ' Set the Retry Document Flag
                    mblnRetryDocument = True
                    Process = False

                Case Else
                    ' unable to process this record
                    mblnError = True
                    mblnRetryDocument = False
                    EventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!")
                    meStatusCode = StatusCodes.scFindRecordException
                    Process = False
            End Select

            Runtime.InteropServices.Marshal.ReleaseComObject(DBDetLim)

        Else
            ' no detlist record available
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DetLim record not available")
            Process = True
        End If

    End Function

    Private Function FindRecord( _
                ByRef EventLogger As EventLogger, _
                ByRef Database As Database, _
                ByRef IDEFDetLim As DetLim, _
                ByRef DBDetLim As DetLim, _
                ByRef DBPartDat As PartDat, _
                ByRef DBTestDat As TestDat, _
                ByRef SubType As String, _
                ByRef DBUser As EmplInf) _
                As FindResults
        Dim objException As Exception
        Try


            ' Prepare Database Find Request
            ' For this type of record we expect that the aria key data exists
            ' All of the key information is normally present in the module 
            ' level variables, but just to be safe the routine confirms that 
            ' they are present and if not, aborts the process since proper 
            ' identification is critical to the synchronization process.

            If (IDEFDetLim.Id <> 0) Then
                ' primary key data is present
                DBDetLim.Id = IDEFDetLim.Id
                DBDetLim.IdFlag = SQLFlagConstants.WhereEqual

            Else
                ' no primary key present, check alta keys
                If (DBPartDat Is Nothing OrElse DBPartDat.Part = 0) Then
                    mstrLastMessage = "Missing Required key DetLim.Part"
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage + vbCrLf + "Parsed " + _
                            GetRecordDetail("DetLim.FindRecord", _
                                    "Parsed from XML", _
                                    IDEFDetLim) + vbCrLf + "Search " + _
                            GetRecordDetail("DetLim.FindRecord", _
                                    "Parsed from XML", _
                                    DBDetLim))
                    meStatusCode = StatusCodes.scMissingForeignKey
                    Return FindResults.MissingRequiredKey
                End If

                DBDetLim.Part = DBPartDat.Part
                DBDetLim.PartFlag = SQLFlagConstants.WhereEqual

                If (DBTestDat Is Nothing OrElse DBTestDat.Test = 0) Then
                    mstrLastMessage = "Missing Required key DetLim.Test"
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage + vbCrLf + "Parsed " + _
                            GetRecordDetail("DetLim.FindRecord", _
                                    "Parsed from XML", _
                                    IDEFDetLim) + vbCrLf + "Search " + _
                            GetRecordDetail("DetLim.FindRecord", _
                                    "Parsed from XML", _
                                    DBDetLim))

                    meStatusCode = StatusCodes.scMissingForeignKey
                    Return FindResults.MissingRequiredKey
                End If

                DBDetLim.Test = DBTestDat.Test
                DBDetLim.TestFlag = SQLFlagConstants.WhereEqual

            End If

            ' attempt to load the DetLim record passing in the 
            ' populated StructId object, the database handle,,
            If Not DBDetLim.Find(Database) Then
                ' No recordset found
                mstrLastMessage = "Record not found in DetLim table"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage + vbCrLf + "Parsed " + _
                        GetRecordDetail("DetLim.FindRecord", _
                                "Parsed from XML", _
                                IDEFDetLim) + vbCrLf + "Search " + _
                        GetRecordDetail("DetLim.FindRecord", _
                                "Parsed from XML", _
                                DBDetLim))
                meStatusCode = StatusCodes.scRecordNotFound
                Return FindResults.RecordNotFound
            Else
                mstrLastMessage = "Record found in DetLim table"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage)
                Return FindResults.Success
            End If


        Catch objException
            mblnRetryDocument = True
            mstrLastMessage = "Exception during DetLim Find" + vbCrLf + _
                    GetRecordDetail("DetLim.FindRecord", _
                            "Parsed from XML", _
                            IDEFDetLim) + vbCrLf + _
                    GetRecordDetail("DetLim.FindRecord", _
                            "Database", _
                            DBDetLim) + vbCrLf + _
                    objException.Message + vbCrLf + mstrLastMessage
            meStatusCode = StatusCodes.scFindRecordException
            Return FindResults.FindException

        End Try

    End Function

    Private Function AddRecord( _
                ByRef EventLogger As EventLogger, _
                ByRef Database As Database, _
                ByRef IDEFDetLim As DetLim, _
                ByRef DBDetLim As DetLim, _
                ByRef SubType As String, _
                ByRef DBPartDat As PartDat, _
                ByRef DBTestDat As TestDat, _
                ByRef DBUser As EmplInf _
                ) As Boolean
        Dim objException As Exception

        Try
            ' Adding the SubType Record, therefore we loaded the
            ' IDEFXtra information into the IDEFSubType object directly
            ' Therefore we know that we cannot possibly have information
            ' for any related objects.  Since we added the information via the
            ' XML file, the assumption is that we provide a legitimate Add.

            If (Not DBPartDat Is Nothing) Then
                IDEFDetLim.Part = DBPartDat.Part
                IDEFDetLim.PartFlag = SQLFlagConstants.UpdateField
            End If

            If (Not DBTestDat Is Nothing) Then
                IDEFDetLim.Test = DBTestDat.Test
                IDEFDetLim.TestFlag = SQLFlagConstants.UpdateField
            End If

            If (StrComp(SubType, "DetLim", CompareMethod.Text) <> 0) Then
                ' set the create and modify times of the underlying sub table record because it is created via the parent.
                IDEFDetLim.Crtm = Now.ToUniversalTime
                IDEFDetLim.CrtmFlag = SQLFlagConstants.UpdateField

                IDEFDetLim.Edtm = Now.ToUniversalTime
                IDEFDetLim.EdtmFlag = SQLFlagConstants.UpdateField
            End If

            ' You do not want a mismatch of Crtm Fields between the parent
            ' record and the child record of the alta missing value type table

            ' This Add UDIToolkit.UDIToolkit assumes that the Parent Record already has the desired
            ' Createtime inherent to the parent record
            ' Therefore, we disable the automatic generation of 
            ' of timefields and force the Crtm Field into the database for this record.  
            ' This to keep the file consistant between the parent and child

            If (IDEFDetLim.Id <> 0) Then
                ' In this case we have an XMLID and therefore need to force the
                ' ID column to accept the value we provide.
                If (Not (IDEFDetLim.Add(Database, CType(&H60000000, DatabaseAddConstants)))) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding DetLim record.  Will Retry." + vbCrLf + _
                            GetRecordDetail("DetLim.AddRecord", _
                                    "Parsed from XML", _
                                    IDEFDetLim) + vbCrLf + _
                            mstrLastMessage
                    meStatusCode = StatusCodes.scInsertFailure
                    Return False
                Else
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DetLim record successfully added to database")
                End If

            Else
                ' No ID column exists in XML
                ' In this case we expect that the crtm, and edtm fields exist in the XML
                ' and therefore we set the NoAutomaticDate flag to leave the crtm and edtm
                ' fields untouched.
                If (Not (IDEFDetLim.Add(Database, DatabaseAddConstants.NoAutomaticDate))) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding DetLim record." + vbCrLf + _
                            GetRecordDetail("DetLim.AddRecord", _
                                    "Parsed from XML", _
                                    IDEFDetLim) + vbCrLf + _
                            mstrLastMessage
                    meStatusCode = StatusCodes.scInsertFailure
                    Return False
                End If
            End If
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Record successfully saved to DetLim table.")
            Return True

        Catch objException
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding DetLim record" + vbCrLf + _
                    GetRecordDetail("DetLim.AddRecord", _
                            "Parsed from XML", _
                            IDEFDetLim) + vbCrLf + _
                    objException.Message + vbCrLf + _
                    mstrLastMessage
            meStatusCode = StatusCodes.scInsertRecordException
            Return False

        End Try

    End Function

    Private Function UpdateRecord( _
                ByRef EventLogger As EventLogger, _
                ByRef Database As Database, _
                ByRef IDEFDetLim As DetLim, _
                ByRef DBDetLim As DetLim, _
                ByRef DBPartDat As PartDat, _
                ByRef DBTestDat As TestDat, _
                ByVal UpdateFields As Boolean, _
                ByRef DBUser As EmplInf) _
                As Boolean

        Dim Dirty As Boolean

        ' We increment the UDIDetLim.Edtm column only when we know that we 
        ' have a source record from the MES data
        ' This field is used to indicate that the record being added or updated in 
        ' the alta database is from a system of record source. 

        If ((IDEFDetLim.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) Then
            ' We only support setting UDIDetLim.Edtm when IDEFDetLim.Edtm exists
            ' In the process of adding the UDIDetLim record, an ID is added.
            ' We need to test to see if the IDEFDetLim.Edtm exists in the 
            ' XML file before we do an update.  An update should not occur if the
            ' file being processed is older than or equal to the date and time of the 
            ' last update from MES.  That information is held in the Edtm column
            ' of IDEFDetLim

            If IDEFDetLim.Edtm <= DBDetLim.Edtm Then
                ' Reset our last message to indicate that the MES data we have is stale
                ' and therefore can not be put in the database
                mstrLastMessage = "Stale DetLim data detected - Update Aborted"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                        mstrLastMessage + _
                        vbCrLf + _
                        "Edit Times: IDEF[" + IDEFDetLim.Edtm.ToString + "] <= DB[" + DBDetLim.Edtm.ToString + "]")

                ' Since the XML data from MES is older
                ' than the data already in alta, we know that we do not 
                ' want to update this particular nested parent with the values within the XML
                ' However we still want to process the nested child records so set the return value to
                ' true
                Return True
            End If
        End If

        If (Not UpdateFields) Then
            mstrLastMessage = "DetLim record found - Updates Disabled!"
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage)
            Return True
        End If

        Try

            If (Not (DBPartDat Is Nothing)) Then
                IDEFDetLim.Part = DBPartDat.Part
                IDEFDetLim.PartFlag = SQLFlagConstants.UpdateField
            End If

            If (Not (DBTestDat Is Nothing)) Then
                IDEFDetLim.Test = DBTestDat.Test
                IDEFDetLim.TestFlag = SQLFlagConstants.UpdateField
            End If

            If ((IDEFDetLim.CrtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) Then
                ' We only support setting UDIDetLim.Crtm when IDEFDetLim.Crtm exists

                If DBDetLim.Crtm <> IDEFDetLim.Crtm Then
                    Dirty = True
                    ' Sync the Crtm column in the database with the Crtm column
                    ' in the XML database
                    DBDetLim.Crtm = IDEFDetLim.Crtm
                    DBDetLim.CrtmFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DetLim.Crtm field updated!")
                End If
            End If

            ' We increment the UDIDetLim.Edtm column only when we know that we 
            ' have a source record from the MES data
            ' This field is used to indicate that the record being added or updated in 
            ' the alta database is from a system of record source. 
            If ((IDEFDetLim.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) Then
                ' We only support setting UDIDetLim.Edtm when IDEFDetLim.Edtm exists
                If (DBDetLim.Edtm <> IDEFDetLim.Edtm) Then
                    Dirty = True
                    ' Sync the Edtm column in the database with the Edtm column
                    ' in the XML database
                    DBDetLim.Edtm = IDEFDetLim.Edtm
                    DBDetLim.EdtmFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DetLim.Edtm field updated!")

                End If
            End If

            ' Check for changes and update as required the status of the LdlFlag
            If ((IDEFDetLim.LdlFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) Then
                If DBDetLim.Ldl <> IDEFDetLim.Ldl Then
                    Dirty = True
                    DBDetLim.Ldl = IDEFDetLim.Ldl
                    DBDetLim.LdlFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DetLim.Ldl field updated!")
                End If
            End If

            ' Check for changes and update as required the status of the UdlFlag
            If ((IDEFDetLim.UdlFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) Then
                If DBDetLim.Udl <> IDEFDetLim.Udl Then
                    Dirty = True
                    DBDetLim.Udl = IDEFDetLim.Udl
                    DBDetLim.UdlFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DetLim.Udl field updated!")
                End If
            End If

            ' Check for changes and update as required the status of the EflagFlag
            If ((IDEFDetLim.EflagFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) Then
                If DBDetLim.Eflag <> IDEFDetLim.Eflag Then
                    Dirty = True
                    DBDetLim.Eflag = IDEFDetLim.Eflag
                    DBDetLim.EflagFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DetLim.Eflag field updated!")
                End If
            End If

            ' Check for changes and update as required the status of the AflagFlag
            If ((IDEFDetLim.AflagFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) Then
                If DBDetLim.Aflag <> IDEFDetLim.Aflag Then
                    Dirty = True
                    DBDetLim.Aflag = IDEFDetLim.Aflag
                    DBDetLim.AflagFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DetLim.Aflag field updated!")
                End If
            End If

            ' Check for changes and update as required old platform usage field in DetLim.Userflag
            If ((IDEFDetLim.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) Then
                If DBDetLim.User <> IDEFDetLim.User Then
                    Dirty = True
                    DBDetLim.User = IDEFDetLim.User
                    DBDetLim.UserFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DetLim.User field updated!")
                End If
            End If

            ' Check for changes and update as required the status of the DsblFlag
            If ((IDEFDetLim.DsblFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) Then
                If DBDetLim.Dsbl <> IDEFDetLim.Dsbl Then
                    Dirty = True
                    DBDetLim.Dsbl = IDEFDetLim.Dsbl
                    DBDetLim.DsblFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DetLim.Dsbl field updated!")
                End If
            End If

            ' Check for changes and update as required the status of the RfcFlag
            If ((IDEFDetLim.RfcFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) Then
                If DBDetLim.Rfc <> IDEFDetLim.Rfc Then
                    Dirty = True
                    DBDetLim.Rfc = IDEFDetLim.Rfc
                    DBDetLim.RfcFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DetLim.Rfc field updated!")
                End If
            End If

            ' update the DetLim.User field 
            If ((IDEFDetLim.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) Then
                If DBDetLim.User <> IDEFDetLim.User Then
                    Dirty = True
                    DBDetLim.User = IDEFDetLim.User
                    DBDetLim.UserFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DetLim.User field updated!")
                End If
            End If

            ' Check to see if we have identified any modification to an existing record
            If Not Dirty _
                    Then
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                        "The DetLim record matches the record in the database - no update performed")
                Return True

            Else
                ' Since the record has been modified, we know that we want to commit the update
                ' to the database
                If Not UpdateFields Then
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                            "The DetLim table not updated - UpdateFields Flag is False")
                    Return True

                Else
                    If Not DBDetLim.Edit(Database) Then
                        mblnError = True
                        ' Since we have a parent record, and we are editing this 
                        ' record, we can retry to process this file later since the database is
                        ' available.  We know that this is not a fatal error and that, given the
                        ' right circumstances this file can be successfully processed in a subsequent
                        ' retry.
                        mblnRetryDocument = True
                        mstrLastMessage = "Unable to edit DetLim record.  Edit Failed!  Will Retry in 5 seconds." + _
                                vbCrLf + _
                                GetRecordDetail("DetLim.UpdateRecord", _
                                        "Database", _
                                        DBDetLim) + vbCrLf + _
                                mstrLastMessage
                        meStatusCode = StatusCodes.scUpdateFailure
                        Return False
                    End If
                End If
            End If

            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DetLim record successfully updated")
            Return True

        Catch ex As Exception
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Excepion updating DetLim record" + vbCrLf + _
                    GetRecordDetail("DetLim.UpdateRecord", _
                            "Database", _
                            DBDetLim) + vbCrLf + _
                    ex.Message + vbCrLf + mstrLastMessage
            meStatusCode = StatusCodes.scUpdateRecordException
            Return False

        End Try
    End Function

    Private Sub MergeRecords(ByRef IDEFDetLim As DetLim, _
            ByVal DBDetLim As DetLim)

        If (IDEFDetLim.IdFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDetLim.Id = DBDetLim.Id
        End If


        If (IDEFDetLim.CrtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDetLim.Crtm = DBDetLim.Crtm
        End If

        If (IDEFDetLim.EdtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDetLim.Edtm = DBDetLim.Edtm
        End If

        If (IDEFDetLim.LdlFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDetLim.Ldl = DBDetLim.Ldl
        End If

        If (IDEFDetLim.UdlFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDetLim.Udl = DBDetLim.Udl
        End If

        If (IDEFDetLim.EflagFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDetLim.Eflag = DBDetLim.Eflag
        End If


        If (IDEFDetLim.AflagFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDetLim.Aflag = DBDetLim.Aflag
        End If

        If (IDEFDetLim.UserFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDetLim.User = DBDetLim.User
        End If

        If (IDEFDetLim.DsblFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDetLim.Dsbl = DBDetLim.Dsbl
        End If

        If (IDEFDetLim.RfcFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDetLim.Rfc = DBDetLim.Rfc
        End If

        If (IDEFDetLim.TrtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDetLim.Trtm = DBDetLim.Trtm
        End If

    End Sub

    Private Function IsDefaultDate(ByVal value As DateTime) As Boolean
        Dim testvalue As DateTime = New DateTime(1960, 12, 31, 23, 59, 59)
        Dim INTestValue As DateTime = New DateTime(1969, 12, 31, 23, 59, 59)

        If value = testvalue Then
            Return True
        End If
        If value = INTestValue Then
            Return True
        End If
        If value.Year <= 1970 Then
            Return True
        End If

        Return False
    End Function

    Private Function DefaultDate() As DateTime
        Return DateSerial(1970, 1, 1)
    End Function

    Friend Function GetRecordDetail(ByVal Section As String, _
     ByVal Source As String, _
     ByVal DetLim As DetLim) As String

        Dim strMessage As String

        If (DetLim Is Nothing) Then
            strMessage = "Reported From: " + Section + " [" + Source + "]" + vbCrLf + "<record empty>"
            Return strMessage
        End If

        strMessage = "Reported From: " + Section + " [" + Source + "]" + _
            "--- start of DetLim record ---" + vbCrLf + _
            "  DetLim.Id: '" + DetLim.Id.ToString + "'" + vbCrLf + _
            "  DetLim.Crtm: '" + DetLim.Crtm.ToString + "'" + vbCrLf + _
            "  DetLim.Edtm: '" + DetLim.Edtm.ToString + "'" + vbCrLf + _
            "  DetLim.Part: '" + DetLim.Part.ToString + "'" + vbCrLf + _
            "  DetLim.Test: '" + DetLim.Test.ToString + "'" + vbCrLf + _
            "  DetLim.Ldl: '" + DetLim.Ldl.ToString + "'" + vbCrLf + _
            "  DetLim.Udl: '" + DetLim.Udl.ToString + "'" + vbCrLf + _
            "  DetLim.Eflag: '" + DetLim.Eflag.ToString + "'" + vbCrLf + _
            "  DetLim.Aflag: '" + DetLim.Aflag.ToString + "'" + vbCrLf + _
            "  DetLim.User: '" + DetLim.User.ToString + "'" + vbCrLf + _
            "  DetLim.Dsbl: '" + DetLim.Dsbl.ToString + "'" + vbCrLf + _
            "  DetLim.Rfc: '" + DetLim.Rfc.ToString + "'" + vbCrLf + _
            "  DetLim.Trtm: '" + DetLim.Trtm.ToString + "'" + vbCrLf + _
            "--- end of DetLim record ---" + vbCrLf

        Return strMessage
    End Function

End Class
