Imports BelviMex
Imports BelviMex.Interop

''' <summary>
''' Holds the outcome of the last Process call: Error, ErrorMessage, RetryDocument and StatusCode
''' are read by the caller afterwards. One instance keeps only one result at a time, so read these
''' before calling Process again.
''' </summary>
Friend Class UDIWkstInf
    Private mblnError As Boolean = False
    Private mstrLastMessage As String = ""
    Private mblnRetryDocument As Boolean
    Private meStatusCode As UDIToolkit.StatusCodes = UDIToolkit.StatusCodes.scNone

#Region "Properties"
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


    ' Purpose: This calss handles the processing of the UDI WkstInf records. 
    '          it serves as a container for creating and maintening the details
    '          within the WkstInf record. The processing done here will includes
    '          searching for WkstInf record in the appropriate table, 
    '          Inserting a WkstInf record where one wasnt previously found, 
    '          verifying the data within the XML doucment matches the record 
    '          taken straight from the database and peforming the update if there
    '          are any discrepencies.
    ' Inputs:  IDEFWkstInf - WkstInf record within XML Document
    '          DBNetInf - NetInf record created or serach via a UDI processor that success
    '          UpdateFields - Should a record be updating or left to match the record
    '                         in the database only(General do not update!!!)
    ' Outputs: Result -  The return values will be any of the FindResults enumeration valus
    '                     i.e RecordNotFound, Success during finds . Found via DBWkstInf, 
    '                     also our inserts will return false if any failures occure,
    '                     i.e. if we dont find DBNetInf to insert the DBWkstInf root
    '                     on.
    Friend Function Process(ByRef EventLogger As Diagnostics.EventLogger, _
                     ByRef Database As Interop.quameTo.Database, _
                     ByRef IDEFWkstInf As Interop.quameTo.WkstInf, _
                     ByRef DBNetInf As Interop.quameTo.NetInf, _
                     ByVal UpdateFields As Boolean, _
                     ByVal SubType As String, _
                     ByRef DBUser As BelviMex.Interop.quameTo.EmplInf, _
                     ByVal Crtm As Date, _
                     ByVal Edtm As Date) As Boolean

        ' These are reset on every call, meStatusCode included.
        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = UDIToolkit.StatusCodes.scNone

        EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Processing WkstInf record!", False)

        If (IDEFWkstInf Is Nothing) Then
            EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "WkstInf record not available", False)
            ' A missing WkstInf element is not an error. The caller gets True and nothing is
            ' searched or written.
            Return True
        End If

        ' If this record sourced from a different record type, then set the create and edit
        ' times to the parent-level values.
        If (StrComp(SubType, "WkstInf", CompareMethod.Text) = 0) Then
            ' Any date with year 1970 or earlier counts as unset and is not applied, as do the two
            ' exact placeholder values in IsDefaultDate. Applied times are stored as UTC.
            If Not IsDefaultDate(Crtm) Then
                IDEFWkstInf.Crtm = Crtm.ToUniversalTime
                IDEFWkstInf.CrtmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
            End If

            If Not IsDefaultDate(Edtm) Then
                IDEFWkstInf.Edtm = Edtm.ToUniversalTime
                IDEFWkstInf.EdtmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
            End If

            If Not (DBUser Is Nothing) Then
                ' A user already supplied in the XML wins. DBUser only fills the user when the
                ' UserFlag has no UpdateField bit set.
                If (IDEFWkstInf.UserFlag And Interop.quameTo.SQLFlagConstants.UpdateField) <> Interop.quameTo.SQLFlagConstants.UpdateField Then
                    IDEFWkstInf.User = DBUser.Empl
                    IDEFWkstInf.UserFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                End If
            End If
        End If

        Dim blnResult As Boolean
        Dim RtnValue As UDIToolkit.FindResults

        ' CREATE A DB REC HERE, PASS IT BY REFERENCE, 
        Dim DBWkstInf As New Interop.quameTo.WkstInf

        '----- ----- ----- ----- ----- ----- ----- ----- ----- ----- ----- ----- ----- -----
        ' Step 1:
        ' ----- ----- ----- ----- ----- ----- ----- ----- ----- ----- ----- ----- ----- -----
        ' Try to find the record in the database from the data in the XML element
        '
        RtnValue = FindRecord(EventLogger, Database, IDEFWkstInf, DBWkstInf, DBNetInf, SubType, DBUser)

        Select Case RtnValue

            Case UDIToolkit.FindResults.MissingRequiredKey
                mblnError = True
                mstrLastMessage = "Missing Required Keys for WkstInf record"
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
                blnResult = False

            Case UDIToolkit.FindResults.RecordNotFound
                ' Add Record Only if we are Constructing this Record if no record
                ' is found matching the XML Node
                '
                If (SubType.Length > 0) And (StrComp(SubType, "WkstInf", CompareMethod.Text) <> 0) Then
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                                         "Add Record Skipped for WkstInf because it was sourced from " & SubType & " table", False)
                    meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    blnResult = False
                Else
                    mstrLastMessage = "Performing Insert of WkstInf record."
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    blnResult = AddRecord(EventLogger, Database, IDEFWkstInf, DBWkstInf, SubType, DBNetInf, DBUser)
                End If

            Case UDIToolkit.FindResults.Success
                ' Update the record if one found or Skip it if Creating it
                ' is not necessary.
                '   - We are updating currently Only if the DBWkstInf.Edtm is 
                'less than the IDEFWkstInf.Edtm
                '
                If (SubType.Length > 0) And (StrComp(SubType, "WkstInf", CompareMethod.Text) <> 0) Then
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                                         "Update Record Skipped for WkstInf because it was sourced from " & SubType & " table", False)

                    IDEFWkstInf.AddRec(DBWkstInf)
                    blnResult = True
                Else
                    mstrLastMessage = "Performing Update on WkstInf record"

                    ' The UpdateRecord needs to represent What is in the database as well as What
                    ' also resides on the XML.
                    '
                    MergeRecords(IDEFWkstInf, DBWkstInf)
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    blnResult = UpdateRecord(EventLogger, Database, IDEFWkstInf, DBWkstInf, DBNetInf, UpdateFields, DBUser)
                End If

            Case UDIToolkit.FindResults.FindException
                ' If mblnRetryDocument in FindRecord is true, return false from the 
                ' parent method to prevent IdefEvents from entering, and retry the import.
                mblnRetryDocument = True
                blnResult = False

            Case Else
                mblnError = True
                ' An unknown find result is an error, but the document is not retried.
                mblnRetryDocument = False
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Caution, "Unrecognized FindResult Processed!", False)
                meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
                blnResult = False
        End Select

        ' Released only after every callee has finished with DBWkstInf.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(DBWkstInf)
        Return blnResult
    End Function

    '
    Private Function FindRecord(ByRef EventLogger As Diagnostics.EventLogger, _
                 ByRef Database As Interop.quameTo.Database, _
                 ByRef IDEFWkstInf As Interop.quameTo.WkstInf, _
                 ByRef DBWkstInf As Interop.quameTo.WkstInf, _
                 ByRef DBNetInf As Interop.quameTo.NetInf, _
                 ByRef SubType As String, _
                 ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As UDIToolkit.FindResults
        ' Any exception below is turned into FindException, which makes Process flag the document
        ' for retry.
        Try
            '#############################################
            'WARNING USING SIMILAR NAMES AS COLUMNS WILL CAUSE Problems 
            ' Since WkstInf has basically its unique key as the parent
            ' ID, it makes sense to just check if it they match if not
            ' then try a name.
            ' Although edits must come from a Producer Level
            '#############################################
            ' Test Wkst Serial for Finds
            If (IDEFWkstInf.Wkst <> 0) Then
                DBWkstInf.Wkst = IDEFWkstInf.Wkst
                DBWkstInf.WkstFlag = Interop.quameTo.SQLFlagConstants.WhereEqual

            Else
                ' Test by Netserial/name
                ' Make sure we have a foreign key i.e. parents tie for this
                ' record.  If we dont we currently exit.
                '
                If DBNetInf Is Nothing OrElse (DBNetInf.Net = 0) Then
                    mstrLastMessage = "Missing Required key WkstInf.Net"
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & _
                                         vbNewLine & "Parsed " & GetRecordDetail("WkstInf.FindRecord", "Parsed from XML", IDEFWkstInf) & _
                                         vbNewLine & "Search " & GetRecordDetail("WkstInf.FindRecord", "Parsed from XML", DBWkstInf), False)
                    meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
                    Return UDIToolkit.FindResults.MissingRequiredKey
                Else
                    DBWkstInf.Net = DBNetInf.Net ' Add the parent Key
                    DBWkstInf.NetFlag = Interop.quameTo.SQLFlagConstants.WhereEqual

                    ' Net plus Name together identify the workstation when no serial is given.
                    If IDEFWkstInf.Name.Length > 0 Then
                        DBWkstInf.Name = IDEFWkstInf.Name
                        DBWkstInf.NameFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
                        EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Setting WkstInf.Name = '" & IDEFWkstInf.Name.ToString & "'", False)

                    Else
                        'Empty Name set up to find the major key
                        'MUST set to emtpy string.  A NULL value used in a Find
                        ' will cause problem if attempting to add
                        ' duplicate non named So, System automatically supplies
                        'by adding a Name #??, for quick finds by Key, Since wkst only has a parent key.
                        DBWkstInf.Name = "" ' Find for named record NULL was invalid
                        DBWkstInf.NameFlag = Interop.quameTo.SQLFlagConstants.WhereEqual

                        ' Note when adding automatic Names are supplied.
                        ' When updating we should skip the record if no name is supplied.
                        ' Need to test by serial number.
                        If (SubType.Length > 0) And (StrComp(SubType, "WkstInf", CompareMethod.Text) <> 0) Then
                            Return UDIToolkit.FindResults.Success

                        Else
                            ' A WkstInf-owned record with neither serial nor name cannot be looked
                            ' up. It fails with scMissingUniqueKey and is not retried.
                            mstrLastMessage = "Missing unique key WkstInf.Name"
                            EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & _
                                                 vbNewLine & "Parsed " & GetRecordDetail("WkstInf.FindRecord", "Parsed from XML", IDEFWkstInf) & _
                                                 vbNewLine & "Search " & GetRecordDetail("WkstInf.FindRecord", "Parsed from XML", DBWkstInf), False)
                            meStatusCode = UDIToolkit.StatusCodes.scMissingUniqueKey
                            Return UDIToolkit.FindResults.MissingRequiredKey
                        End If
                    End If
                End If
            End If

            ' A False result means no matching row and leads Process to the insert branch. Process
            ' then treats DBWkstInf as the stored row.
            If Not DBWkstInf.Find(Database, 0) Then
                mstrLastMessage = "Record not found in WkstInf table"
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & _
                                     vbNewLine & "Parsed " & GetRecordDetail("WkstInf.FindRecord", "Parsed from XML", IDEFWkstInf) & _
                                     vbNewLine & "Search " & GetRecordDetail("WkstInf.FindRecord", "Parsed from XML", DBWkstInf), False)
                meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
                Return UDIToolkit.FindResults.RecordNotFound
            Else
                mstrLastMessage = "Record found in WkstInf table"
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
                Return UDIToolkit.FindResults.Success
            End If

        Catch myException As Exception
            ' The new text is placed in front of the earlier message, so the reason logged before
            ' the exception is kept.
            mblnRetryDocument = True
            mstrLastMessage = "Exception during WkstInf Find" & vbNewLine & _
                              GetRecordDetail("WkstInf.FindRecord", "Parsed from XML", IDEFWkstInf) & vbNewLine & _
                              GetRecordDetail("WkstInf.FindRecord", "Database", DBWkstInf) & vbNewLine & _
                              myException.Message & vbNewLine & _
                              mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return UDIToolkit.FindResults.FindException
        End Try
    End Function

    Private Function AddRecord(ByRef EventLogger As Diagnostics.EventLogger, _
                              ByRef Database As Interop.quameTo.Database, _
                              ByRef IDEFWkstInf As Interop.quameTo.WkstInf, _
                              ByRef DBWkstInf As Interop.quameTo.WkstInf, _
                              ByRef SubType As String, _
                              ByRef DBNetInf As Interop.quameTo.NetInf, _
                              ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As Boolean
        Try
            ' IdefNetInf record whether or not it is a new record
            '
            If DBNetInf Is Nothing = False Then
                IDEFWkstInf.Net = DBNetInf.Net
                IDEFWkstInf.NetFlag = Interop.quameTo.SQLFlagConstants.UpdateField
            End If


            ' If this record sourced from a different record type, then set the create and edit
            ' times to the parent-level values.
            If (StrComp(SubType, "WkstInf", CompareMethod.Text) <> 0) Then
                IDEFWkstInf.Crtm = Now.ToUniversalTime
                IDEFWkstInf.CrtmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                IDEFWkstInf.Edtm = Now.ToUniversalTime
                IDEFWkstInf.EdtmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
            End If

            '#############################################
            'WARNING USING SIMILAR NAMES AS COLUMNS WILL CAUSE Problems 
            ' Since WkstInf has basically its unique key as the parent
            ' ID, it makes sense to just check if it they match if not
            ' then try a name.
            'Although edits must come from a Producer Level
            '#############################################

            ' Test Wkst Serial for Finds
            ' Since there is only a wkst, the assumption here is that this is 
            ' 'original or first record and might contain data description data
            ' name or text. Make sure they arent pasword then, use a regular add.
            If (IDEFWkstInf.Wkst <> 0) Then
                If Not (IDEFWkstInf.Add(Database, Interop.quameTo.DatabaseAddConstants.NoAutomaticDate Or
                                        Interop.quameTo.DatabaseAddConstants.NoAutomaticDate)) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding WkstInf record.  Will Retry." & vbNewLine & _
                                      GetRecordDetail("WkstInf.AddRecord", "Parsed from XML", IDEFWkstInf) & vbNewLine & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                Else
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "WkstInf record successfully added to database", False)
                End If
            Else
                ' Add the record
                If Not (IDEFWkstInf.Add(Database, Interop.quameTo.DatabaseAddConstants.NoAutomaticDate)) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding WkstInf record." & vbNewLine & _
                                      GetRecordDetail("WkstInf.AddRecord", "Parsed from XML", IDEFWkstInf) & vbNewLine & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
            End If

            EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Record successfully saved to WkstInf table.", False)

            Return True

        Catch myException As Exception
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding WkstInf record" & vbNewLine & _
                              GetRecordDetail("WkstInf.AddRecord", "Parsed from XML", IDEFWkstInf) & vbNewLine & myException.Message & vbNewLine & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return False
        End Try
    End Function

    Private Function UpdateRecord(ByRef EventLogger As Diagnostics.EventLogger, _
                              ByRef Database As Interop.quameTo.Database, _
                              ByRef IDEFWkstInf As Interop.quameTo.WkstInf, _
                              ByRef DBWkstInf As Interop.quameTo.WkstInf, _
                              ByRef DBNetInf As Interop.quameTo.NetInf, _
                              ByVal UpdateFields As Boolean, _
                              ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As Boolean
        Dim blnChanges As Boolean

        ' Compare the last time the record is changed.  If they identically the same when likely
        ' nothing has changed.
        '
        If ((IDEFWkstInf.EdtmFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField) _
                    AndAlso (IDEFWkstInf.Edtm <= DBWkstInf.Edtm) Then
            mstrLastMessage = "Stale WkstInf data detected - Update Aborted"
            EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & _
                                 vbNewLine & "Edit Times: IDEF[" & IDEFWkstInf.Edtm.ToString & "] <= DB[" & DBWkstInf.Edtm.ToString & "]", False)
            ' Jump out of this attempt stale or no changes have been made since the last time the node was edited.
            Return True
        End If

        ' Dont redo the update if the user doesnt allow
        If UpdateFields = False Then
            ' but scrap the changes and go to next node
            mstrLastMessage = "WkstInf record found - Updates Disabled!"
            EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return True
        End If

        Try
            ' IdefNetInf record whether or not it is a new record
            ' 
            If DBNetInf Is Nothing = False Then
                IDEFWkstInf.Net = DBNetInf.Net
                IDEFWkstInf.NetFlag = Interop.quameTo.SQLFlagConstants.UpdateField
            End If

            ' Compare each field in database to what is on the wire
            ' and build the Blah.Edit statenment
            '

            ' COMPARE CRTM
            ' -----------------------------------------------------------------------
            ' -----------------------------------------------------------------------
            If (IDEFWkstInf.CrtmFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField _
               AndAlso DBWkstInf.Crtm <> IDEFWkstInf.Crtm Then
                blnChanges = True
                DBWkstInf.Crtm = IDEFWkstInf.Crtm
                DBWkstInf.CrtmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "WkstInf.Crtm field updated!", False)
            End If

            ' COMPARE EDTM
            ' -----------------------------------------------------------------------
            ' -----------------------------------------------------------------------
            If (IDEFWkstInf.EdtmFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField _
               AndAlso DBWkstInf.Edtm <> IDEFWkstInf.Edtm Then
                blnChanges = True
                DBWkstInf.Edtm = IDEFWkstInf.Edtm
                DBWkstInf.EdtmFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "WkstInf.Edtm field updated!", False)
            End If

            ' COMPARE TEXT, ABBR
            ' -----------------------------------------------------------------------
            ' -----------------------------------------------------------------------
            If (IDEFWkstInf.TextFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField _
               AndAlso DBWkstInf.Text <> IDEFWkstInf.Text Then
                blnChanges = True
                DBWkstInf.Text = IDEFWkstInf.Text
                DBWkstInf.TextFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "WkstInf.Text field updated!", False)
            End If
            If (IDEFWkstInf.AbbrFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField _
               AndAlso DBWkstInf.Abbr <> IDEFWkstInf.Abbr Then
                blnChanges = True
                DBWkstInf.Abbr = IDEFWkstInf.Abbr
                DBWkstInf.AbbrFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "WkstInf.Abbr field updated!", False)
            End If

            ' COMPARE FCTR, USER....added dsbl, rfc
            '
            ' -----------------------------------------------------------------------
            ' -----------------------------------------------------------------------
            If (IDEFWkstInf.FctrFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField _
               AndAlso DBWkstInf.Fctr <> IDEFWkstInf.Fctr Then
                blnChanges = True
                DBWkstInf.Fctr = IDEFWkstInf.Fctr
                DBWkstInf.FctrFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "WkstInf.Fctr field updated!", False)
            End If
            If (IDEFWkstInf.UserFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField _
               AndAlso DBWkstInf.User <> IDEFWkstInf.User Then
                blnChanges = True
                DBWkstInf.User = IDEFWkstInf.User
                DBWkstInf.UserFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "WkstInf.User field updated!", False)
            End If
            If (IDEFWkstInf.DsblFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField _
               AndAlso DBWkstInf.Dsbl <> IDEFWkstInf.Dsbl Then
                blnChanges = True
                DBWkstInf.Dsbl = IDEFWkstInf.Dsbl
                DBWkstInf.DsblFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "WkstInf.Dsbl field updated!", False)
            End If
            If (IDEFWkstInf.RfcFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField _
               AndAlso DBWkstInf.Rfc <> IDEFWkstInf.Rfc Then
                blnChanges = True
                DBWkstInf.Rfc = IDEFWkstInf.Rfc
                DBWkstInf.RfcFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "WkstInf.Rfc field updated!", False)
            End If
            If (IDEFWkstInf.UserFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = Interop.quameTo.SQLFlagConstants.UpdateField _
               AndAlso DBWkstInf.User <> IDEFWkstInf.User Then
                blnChanges = True
                DBWkstInf.User = IDEFWkstInf.User
                DBWkstInf.UserFlag = Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "WkstInf.User field updated!", False)
            End If

            ' No differing field means True with no call to Edit, so an identical document can be
            ' re-imported without a write.
            If blnChanges = False Then
                ' Now Exits Stop past History!
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "The WkstInf record matches the record in the database - no update performed", False)
                Return True
            ElseIf UpdateFields = False Then
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "The WkstInf table not updated - UpdateFields Flag is False", False)
                Return True
            Else
                ' Edit is reached only after at least one field was flagged. A False result flags
                ' the document for retry with scUpdateFailure.
                If DBWkstInf.Edit(Database) = False Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Unable to edit WkstInf record.  Edit Failed!  Will Retry in 5 seconds." & vbNewLine &
                                      GetRecordDetail("WkstInf.UpdateRecord", "Database", DBWkstInf) & vbNewLine & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
                    Return False
                Else
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "WkstInf record successfully updated", False)
                    Return True
                End If
            End If


        Catch myException As Exception
            ' Any exception during comparison or Edit sets both Error and RetryDocument, and keeps
            ' the earlier message after the new text.
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Excepion updating WkstInf record" & vbNewLine & _
                              GetRecordDetail("WkstInf.UpdateRecord", "Database", DBWkstInf) & vbNewLine & _
                              myException.Message & vbNewLine & _
                              mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies stored values into every IDEFWkstInf field that lacks the UpdateField bit. Flags are
    ''' left unchanged, so these copied values are never treated as changes by UpdateRecord. Name
    ''' and Net are not merged.
    ''' </summary>
    Private Sub MergeRecords(ByRef IDEFWkstInf As Interop.quameTo.WkstInf, _
                             ByVal DBWkstInf As Interop.quameTo.WkstInf)

        ' Any fields not supplied in IDEFWkstInf should be sent to the database 
        ' with default values so that they wont be caught by the change detection
        ' code during updates and the default values will be replaced with what is in the
        ' xml document
        ' -----------------------------------------------------------------------
        ' -----------------------------------------------------------------------

        If (IDEFWkstInf.WkstFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFWkstInf.Wkst = DBWkstInf.Wkst
        End If
        If (IDEFWkstInf.CrtmFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFWkstInf.Crtm = DBWkstInf.Crtm
        End If
        If (IDEFWkstInf.EdtmFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFWkstInf.Edtm = DBWkstInf.Edtm
        End If
        If (IDEFWkstInf.TextFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFWkstInf.Text = DBWkstInf.Text
        End If
        If (IDEFWkstInf.AbbrFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFWkstInf.Abbr = DBWkstInf.Abbr
        End If
        If (IDEFWkstInf.FctrFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFWkstInf.Fctr = DBWkstInf.Fctr
        End If
        If (IDEFWkstInf.UserFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFWkstInf.User = DBWkstInf.User
        End If
        If (IDEFWkstInf.DsblFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFWkstInf.Dsbl = DBWkstInf.Dsbl
        End If
        If (IDEFWkstInf.RfcFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFWkstInf.Rfc = DBWkstInf.Rfc
        End If
        If (IDEFWkstInf.TrtmFlag And Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFWkstInf.Trtm = DBWkstInf.Trtm
        End If

    End Sub

    ' Purpose: The purpose of this method is to determine whether a date value represents
    '          a null (or set to N/A) value.
    '
    '          NOTE:  If a date value such as 1970-01-01 00:00:00 ends up being passed here
    '          from QDDE, then what will happen is that the value will be assumed to represent
    '          nothing - the recalculation will follow whatever the system default is for the 
    '          interval.
    Private Function IsDefaultDate(ByVal value As Date) As Boolean
        ' These two exact values, like any other date up to 1970, count as unset. For example,
        ' 1969-12-31 23:59:59, 1969-12-31 23:59:58 and 1970-06-15 count as unset.
        ' Any year from 1971 on is never treated as unset.
        If value = New Date(1960, 12, 31, 23, 59, 59) Then Return True
        If value = New Date(1969, 12, 31, 23, 59, 59) Then Return True
        If value.Year <= 1970 Then
            Return True
        End If
        Return False
    End Function

    Private Function DefaultDate() As Date
        Return DateSerial(1970, 1, 1)
    End Function

    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, _
                ByVal WkstInf As Interop.quameTo.WkstInf) As String
        ' A Nothing record still yields a labelled line, so the log always shows which section
        ' reported.
        If WkstInf Is Nothing Then
            Return "Reported From: " & Section & " [" & Source & "]" & vbNewLine & _
                   "<record empty>"
        Else
            ' The header runs directly into the start marker on the same line. Each field follows
            ' on its own line.
            Return "Reported From: " & Section & " [" & Source & "]" & _
            "--- start of WkstInf record ---" & vbNewLine & _
            "  WkstInf.Wkst: '" & WkstInf.Wkst.ToString & "'" & vbNewLine & _
            "  WkstInf.Crtm: '" & WkstInf.Crtm.ToString & "'" & vbNewLine & _
            "  WkstInf.Edtm: '" & WkstInf.Edtm.ToString & "'" & vbNewLine & _
            "  WkstInf.Net: '" & WkstInf.Net.ToString & "'" & vbNewLine & _
            "  WkstInf.Name: '" & WkstInf.Name.ToString & "'" & vbNewLine & _
            "  WkstInf.Text: '" & WkstInf.Text.ToString & "'" & vbNewLine & _
            "  WkstInf.Abbr: '" & WkstInf.Abbr.ToString & "'" & vbNewLine & _
            "  WkstInf.Fctr: '" & WkstInf.Fctr.ToString & "'" & vbNewLine & _
            "  WkstInf.User: '" & WkstInf.User.ToString & "'" & vbNewLine & _
            "  WkstInf.Dsbl: '" & WkstInf.Dsbl.ToString & "'" & vbNewLine & _
            "  WkstInf.Rfc: '" & WkstInf.Rfc.ToString & "'" & vbNewLine & _
            "  WkstInf.Trtm: '" & WkstInf.Trtm.ToString & "'" & vbNewLine & _
            "--- end of WkstInf record ---" & vbNewLine
        End If
    End Function

End Class
