Imports BelviMex.Interop.quameTo
Imports BelviMex.Diagnostics

''' <summary>
''' This class syncs one NetInf record per Process call. The Error, StatusCode, ErrorMessage and
''' RetryDocument properties describe the last call and are overwritten by the next one, so read
''' them before calling Process again.
''' </summary>
Class UDINetInf

#Region "DataTable Properties"

    Private mblnError As Boolean = False
    Friend ReadOnly Property [Error]() As Boolean
        Get
            Return mblnError
        End Get
    End Property

    Private meStatusCode As UDIToolkit.StatusCodes = UDIToolkit.StatusCodes.scNone
    Friend ReadOnly Property StatusCode() As UDIToolkit.StatusCodes
        Get
            Return meStatusCode
        End Get
    End Property

    Private mstrLastMessage As String = ""
    Friend ReadOnly Property ErrorMessage() As String
        Get
            Return mstrLastMessage
        End Get
    End Property

    Private mblnRetryDocument As Boolean
    Friend ReadOnly Property RetryDocument() As Boolean
        Get
            Return mblnRetryDocument
        End Get
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' True means nothing more is needed: the record was absent, added, updated, unchanged, stale,
    ''' skipped, or updates were disabled. False with RetryDocument means try the document again.
    ''' False from a missing key sets Error without a retry.
    ''' </summary>
    Friend Function Process(ByRef EventLogger As EventLogger, ByRef Database As BelviMex.Interop.quameTo.Database, ByRef IDEFNetInf As NetInf, _
    ByVal UpdateFields As Boolean, ByVal SubType As String, ByRef DBUser As EmplInf, ByVal Crtm As Date, ByVal Edtm As Date) As Boolean

        ' These four fields are reset per call.
        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = UDIToolkit.StatusCodes.scNone

        EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Processing NetInf record!")

        ' Are there any NetInf records for this part?
        If IDEFNetInf Is Nothing Then
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NetInf record not available")
            ' A document without a NetInf record is not a failure.
            Return True
        End If

        ' Populate the user, crtm, edtm fields

        If StrComp(SubType, "NetInf", CompareMethod.Text) = 0 Then
            ' Record is being sourced from NetInf table
            If Not IsDefaultDate(Crtm) Then
                ' ToUniversalTime treats a Date whose Kind is Unspecified as local time. Only a
                ' Date marked Utc is left unchanged.
                IDEFNetInf.Crtm = Crtm.ToUniversalTime
                IDEFNetInf.CrtmFlag = SQLFlagConstants.UpdateField
            End If

            If Not IsDefaultDate(Edtm) Then
                IDEFNetInf.Edtm = Edtm.ToUniversalTime
                IDEFNetInf.EdtmFlag = SQLFlagConstants.UpdateField
            End If

            If Not DBUser Is Nothing Then
                ' A User already flagged in the incoming data wins. DBUser only fills the field
                ' when the document did not set it.
                If Not (IDEFNetInf.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                    ' 'User' has not been previously set
                    IDEFNetInf.User = DBUser.Empl
                    IDEFNetInf.UserFlag = SQLFlagConstants.UpdateField
                End If
            End If
        End If

        Dim blnResult As Boolean

        ' ok, lets create database objects to contain this records data
        Dim DBNetInf As New NetInf

        ' FindRecord also sets the status code and the last message. Each branch below may then
        ' override or add to them.
        Select Case FindRecord(EventLogger, Database, IDEFNetInf, DBNetInf, SubType, DBUser)
            Case UDIToolkit.FindResults.MissingRequiredKey
                ' Record failed missing unique key test    
                mblnError = True
                mstrLastMessage = "Missing Required Keys for NetInf record"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage)
                blnResult = False

            Case UDIToolkit.FindResults.RecordNotFound
                ' Add this asset!  But first, verify
                ' that the data is sourced from the NetInf
                ' table itself. Otherwise, we have a potential
                ' timing issue where we are moving data out
                ' of a different table into the NetInf table.

                If SubType.Length > 0 And Not (StrComp(SubType, "NetInf", CompareMethod.Text) = 0) Then
                    ' This record is being sourced from another table and CrTm is not set.
                    ' Therefore, we have not added the origin record yet.  Skip this record for now.
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Add Record Skipped for NetInf because it was sourced from " + SubType + " table")
                    ' This is a retry, not an error. Error stays False and RetryDocument is set,
                    ' because the source row in the other table may not have been added yet.
                    meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    blnResult = False
                Else
                    ' This is reached only when SubType is empty or "NetInf", compared without
                    ' regard to case.
                    mstrLastMessage = "Performing Insert of NetInf record."
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    blnResult = AddRecord(EventLogger, Database, IDEFNetInf, DBNetInf, SubType, DBUser)
                End If
            Case UDIToolkit.FindResults.Success
                ' Update this record.  Make sure that the source timestamp is 
                ' greater than than the target timestamp.

                ' Then make sure that we're not stepping on newer data.
                ' This can happen if the IDEF record is a setup, then
                ' the data gets updated at the RT, then the second IDEF 
                ' record gets processed

                If SubType.Length > 0 And Not (StrComp(SubType, "NetInf", CompareMethod.Text) = 0) Then
                    ' This record is being sourced from another table and CrTm is not set.
                    ' Therefore, update will be overridden.
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Update Record Skipped for NetInf because it was sourced from " + SubType + " table")
                    ' Nothing is written to the database on this path. Process returns True, so
                    ' the document is not retried for this record.
                    IDEFNetInf.AddRec(DBNetInf)
                    blnResult = True
                Else
                    mstrLastMessage = "Performing Update on NetInf record"
                    ' This merge writes into IDEFNetInf, which the caller passed ByRef. The caller
                    ' therefore sees the merged values after Process returns.
                    Call MergeRecords(IDEFNetInf, DBNetInf)
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    blnResult = UpdateRecord(EventLogger, Database, IDEFNetInf, DBNetInf, UpdateFields, DBUser)
                End If
            ' FindRecord has already set the message, the status scFindRecordException and the
            ' retry flag. Error stays False on this path.
            Case UDIToolkit.FindResults.FindException
                mblnRetryDocument = True
                blnResult = False
            ' This guards against a FindResults value this method does not handle. Such a value is
            ' logged as critical and not retried.
            Case Else
                mblnError = True
                mblnRetryDocument = False
                EventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!")
                meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
                blnResult = False
        End Select

        ' The search object is released on every path that reaches here. Nothing may use DBNetInf
        ' after this line.
        Runtime.InteropServices.Marshal.ReleaseComObject(DBNetInf)

        Return blnResult

    End Function

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Builds a single-key search on DBNetInf and runs Find. The return value drives the Select in
    ''' Process. Any exception becomes FindException with a retry.
    ''' </summary>
    Private Function FindRecord(ByRef EventLogger As EventLogger, ByRef Database As BelviMex.Interop.quameTo.Database, ByRef IDEFNetInf As NetInf, _
    ByRef DBNetInf As NetInf, ByRef SubType As String, ByRef DBUser As EmplInf) As UDIToolkit.FindResults

        Try
            ' test to see if there is a unique key to use in locating the record
            ' Either a number OR a name must be present to locate a part id for which to
            ' add or update data
            '
            If Not IDEFNetInf.Net = 0 Then
                DBNetInf.Net = IDEFNetInf.Net
                DBNetInf.NetFlag = SQLFlagConstants.WhereEqual

            ElseIf Not IDEFNetInf.Name.Length = 0 Then
                DBNetInf.Name = IDEFNetInf.Name
                DBNetInf.NameFlag = SQLFlagConstants.WhereEqual
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Setting NetInf.Name = '" & IDEFNetInf.Name.ToString & "'")

            Else
                DBNetInf.Name = ""
                DBNetInf.NameFlag = SQLFlagConstants.WhereEqual
                ' What if data is not viable yet (YAA)?
                If SubType.Length > 0 And Not (StrComp(SubType, "NetInf", CompareMethod.Text) = 0) Then
                    ' This returns Success without searching the database. Process repeats the
                    ' same SubType test in its Success branch and takes the skip path, so this
                    ' unsearched DBNetInf is never edited.
                    Return UDIToolkit.FindResults.Success
                Else
                    mstrLastMessage = "Missing unique key NetInf.Name"
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & ControlChars.CrLf & "Parsed " & GetRecordDetail("NetInf.FindRecord", "Parsed from XML", IDEFNetInf) & ControlChars.CrLf & "Search " & GetRecordDetail("NetInf.FindRecord", "Parsed from XML", DBNetInf))
                    meStatusCode = UDIToolkit.StatusCodes.scMissingUniqueKey
                    Return UDIToolkit.FindResults.MissingRequiredKey
                End If

            End If

            ' Find returning False means no match. An exception from Find goes to the Catch below
            ' instead.
            If DBNetInf.Find(Database) = False Then
                mstrLastMessage = "Record not found in NetInf table"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & ControlChars.CrLf & "Parsed " & GetRecordDetail("NetInf.FindRecord", "Parsed from XML", IDEFNetInf) & ControlChars.CrLf & "Search " & GetRecordDetail("NetInf.FindRecord", "Parsed from XML", DBNetInf))
                meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
                Return UDIToolkit.FindResults.RecordNotFound
            End If

            mstrLastMessage = "Record found in NetInf table"
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage)
            Return UDIToolkit.FindResults.Success

        Catch ex As Exception
            mblnRetryDocument = True
            mstrLastMessage = "Exception during NetInf Find" & ControlChars.CrLf & GetRecordDetail("NetInf.FindRecord", "Parsed from XML", IDEFNetInf) & ControlChars.CrLf & GetRecordDetail("NetInf.FindRecord", "Database", DBNetInf) & ControlChars.CrLf & ex.Message & ControlChars.CrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return UDIToolkit.FindResults.FindException
        End Try

    End Function

    ''' <summary>
    ''' Inserts the incoming record. A failed Add or an exception sets RetryDocument, so the insert
    ''' is attempted again on the next pass.
    ''' </summary>
    Private Function AddRecord(ByRef EventLogger As EventLogger, ByRef Database As BelviMex.Interop.quameTo.Database, ByRef IDEFNetInf As NetInf, _
        ByRef DBNetInf As NetInf, ByRef SubType As String, ByRef DBUser As EmplInf) As Boolean

        Try

            ' Process only calls AddRecord when SubType is empty or "NetInf", so in practice this
            ' branch runs only for an empty SubType. Such rows get the current UTC time as both
            ' Crtm and Edtm.
            If StrComp(SubType, "NetInf", CompareMethod.Text) <> 0 Then
                ' Record is being sourced from another table.
                ' Therefore, update the crtm and edtm fields

                IDEFNetInf.Crtm = Now.ToUniversalTime
                IDEFNetInf.CrtmFlag = SQLFlagConstants.UpdateField

                ' This is a second read of Now, so Crtm and Edtm can differ by a few ticks.
                IDEFNetInf.Edtm = Now.ToUniversalTime
                IDEFNetInf.EdtmFlag = SQLFlagConstants.UpdateField
            End If

            If Not IDEFNetInf.Net = 0 Then
                ' If user has specifed the part number
                ' (NetInf.Net) then let's not have alvilixDatabase 
                ' automatically insert the CrTm and the EdTm 
                ' values.  But if user has not specified the 
                ' part number, then let's let alvilixDatabase Add( ) 
                ' method automatically insert the CrTm and the EdTm 
                ' values.

                If Not IDEFNetInf.Add(Database, CType(&H60000000, DatabaseAddConstants)) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding NetInf record.  Will Retry." & ControlChars.CrLf & GetRecordDetail("NetInf.AddRecord", "Parsed from XML", IDEFNetInf) & ControlChars.CrLf & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NetInf record successfully added to database")
            Else
                'set the NetInf.Crtm and the NetInf.Edtm
                If Not IDEFNetInf.Add(Database, DatabaseAddConstants.NoAutomaticDate) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding NetInf record." & ControlChars.CrLf & GetRecordDetail("NetInf.AddRecord", "Parsed from XML", IDEFNetInf) & ControlChars.CrLf & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
            End If

            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Record successfully saved to NetInf table.")
            Return True

        Catch ex As Exception
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding NetInf record" & ControlChars.CrLf & GetRecordDetail("NetInf.AddRecord", "Parsed from XML", IDEFNetInf) & ControlChars.CrLf & ex.Message & ControlChars.CrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Copies each flagged field that differs into DBNetInf and writes it with Edit. It returns
    ''' True for stale data, disabled updates and unchanged records. Only a failed Edit or an
    ''' exception returns False with a retry.
    ''' </summary>
    Private Function UpdateRecord(ByRef EventLogger As EventLogger, ByRef Database As BelviMex.Interop.quameTo.Database, ByRef IDEFNetInf As NetInf, _
        ByRef DBNetInf As NetInf, ByVal UpdateFields As Boolean, ByRef DBUser As EmplInf) As Boolean

        Dim mblnRecordChanged As Boolean

        ' Check to see if IDEFAssets data is newer than DBAsset data
        ' Don't process records with edtm older than the database.
        ' This should not happen for setups and asset updates, however
        ' it could happen to a datacollection rec.  So, if we get an
        ' older record with newer data, this logic will ensure we do
        ' record the most recent data.
        ' Also note that the DataCollectionDetail records will not
        ' necessarly be unique.  We could be updating an existing record
        ' with newer characteristic data.

        If (IDEFNetInf.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
            ' Equal edit times count as stale. For example, incoming 10:00:00 against database
            ' 10:00:00 aborts the update. It still returns True, so the document is not retried.
            ' The check only runs when the incoming Edtm was flagged.
            If IDEFNetInf.Edtm <= DBNetInf.Edtm Then
                mstrLastMessage = "Stale NetInf data detected - Update Aborted"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & ControlChars.CrLf & "Edit Times: IDEF[" & IDEFNetInf.Edtm.ToString & "] <= DB[" & DBNetInf.Edtm.ToString & "]")
                Return True
            End If
        End If

        ' Perform the comparision of database to idef values.
        ' only the fields with "UpdateField" are examined for changes
        If UpdateFields = False Then
            ' exit here if not to update existing records
            mstrLastMessage = "NetInf record found - Updates Disabled!"
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage)
            Return True
        End If

        Try
            If (IDEFNetInf.CrtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If Not DBNetInf.Crtm = IDEFNetInf.Crtm Then
                    mblnRecordChanged = True
                    DBNetInf.Crtm = IDEFNetInf.Crtm
                    ' The flag on the database side marks this column as changed for the Edit
                    ' call. The same pattern repeats for each field below.
                    DBNetInf.CrtmFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NetInf.Crtm field updated!")
                End If
            End If

            If (IDEFNetInf.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If Not DBNetInf.Edtm = IDEFNetInf.Edtm Then
                    mblnRecordChanged = True
                    DBNetInf.Edtm = IDEFNetInf.Edtm
                    DBNetInf.EdtmFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NetInf.Edtm field updated!")
                End If
            End If

            If (IDEFNetInf.TextFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If Not DBNetInf.Text = IDEFNetInf.Text Then
                    mblnRecordChanged = True
                    DBNetInf.Text = IDEFNetInf.Text
                    DBNetInf.TextFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NetInf.Text field updated!")
                End If
            End If

            If (IDEFNetInf.AbbrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If Not DBNetInf.Abbr = IDEFNetInf.Abbr Then
                    mblnRecordChanged = True
                    DBNetInf.Abbr = IDEFNetInf.Abbr
                    DBNetInf.AbbrFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NetInf.Abbr field updated!")
                End If
            End If

            If (IDEFNetInf.FctrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If Not DBNetInf.Fctr = IDEFNetInf.Fctr Then
                    mblnRecordChanged = True
                    DBNetInf.Fctr = IDEFNetInf.Fctr
                    DBNetInf.FctrFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NetInf.Fctr field updated!")
                End If
            End If

            If (IDEFNetInf.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                '
                ' Update the 'User' field only when it has been set
                '
                If Not DBNetInf.User = IDEFNetInf.User Then
                    mblnRecordChanged = True
                    DBNetInf.User = IDEFNetInf.User
                    DBNetInf.UserFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NetInf.User field updated!")
                End If
            End If

            If (IDEFNetInf.DsblFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If Not DBNetInf.Dsbl = IDEFNetInf.Dsbl Then
                    mblnRecordChanged = True
                    DBNetInf.Dsbl = IDEFNetInf.Dsbl
                    DBNetInf.DsblFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NetInf.Dsbl field updated!")
                End If
            End If

            If (IDEFNetInf.RfcFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If Not DBNetInf.Rfc = IDEFNetInf.Rfc Then
                    mblnRecordChanged = True
                    DBNetInf.Rfc = IDEFNetInf.Rfc
                    DBNetInf.RfcFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NetInf.Rfc field updated!")
                End If
            End If

            If (IDEFNetInf.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                '
                ' Update the 'User' field only when it has been set
                '
                If Not DBNetInf.User = IDEFNetInf.User Then
                    mblnRecordChanged = True
                    DBNetInf.User = IDEFNetInf.User
                    DBNetInf.UserFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NetInf.User field updated!")
                End If
            End If

            ' The database is not touched when no flagged field differs.
            If Not mblnRecordChanged Then
                ' No changes found to write back to the database.
                ' Don't force the update.
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The NetInf record matches the record in the database - no update performed")
                Return True
            End If

            If UpdateFields = False Then
                ' Changes required while ovveride is set.  Do not update if ovveride is set.
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The NetInf table not updated - UpdateFields Flag is False")
                Return True
            End If

            ' Finally, update the NetInf record!
            If Not DBNetInf.Edit(Database) Then
                mblnError = True
                mblnRetryDocument = True
                mstrLastMessage = "Unable to edit NetInf record.  Edit Failed!  Will Retry in 5 seconds." & ControlChars.CrLf & GetRecordDetail("NetInf.UpdateRecord", "Database", DBNetInf) & ControlChars.CrLf & mstrLastMessage
                meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
                Return False
            End If

            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "NetInf record successfully updated")
            Return True

        Catch ex As Exception
            mblnError = True
            mblnRetryDocument = True
            ' Process the last known error and send to the log file...
            mstrLastMessage = "Excepion updating NetInf record" & ControlChars.CrLf & GetRecordDetail("NetInf.UpdateRecord", "Database", DBNetInf) & ControlChars.CrLf & ex.Message & ControlChars.CrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
            Return False
        End Try

    End Function

    ''' <summary>
    ''' This fills every field the incoming record did not flag with the database value, so the
    ''' caller's record holds a full image afterwards. No flags are set here, so merged values never
    ''' count as changes in UpdateRecord, which only compares flagged fields.
    ''' </summary>
    Private Sub MergeRecords(ByRef IDEFNetInf As NetInf, ByVal DBNetInf As NetInf)
        'This Merge method merges the current for records in the two NetInf ADOR datasets

        If (IDEFNetInf.NetFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFNetInf.Net = DBNetInf.Net
        End If

        If (IDEFNetInf.CrtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFNetInf.Crtm = DBNetInf.Crtm
        End If

        If (IDEFNetInf.EdtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFNetInf.Edtm = DBNetInf.Edtm
        End If


        If (IDEFNetInf.TextFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFNetInf.Text = DBNetInf.Text
        End If

        If (IDEFNetInf.AbbrFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFNetInf.Abbr = DBNetInf.Abbr
        End If

        If (IDEFNetInf.FctrFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFNetInf.Fctr = DBNetInf.Fctr
        End If

        If (IDEFNetInf.UserFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFNetInf.User = DBNetInf.User
        End If

        If (IDEFNetInf.DsblFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFNetInf.Dsbl = DBNetInf.Dsbl
        End If

        If (IDEFNetInf.RfcFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFNetInf.Rfc = DBNetInf.Rfc
        End If

        If (IDEFNetInf.TrtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFNetInf.Trtm = DBNetInf.Trtm
        End If
    End Sub
    Private Function IsDefaultDate(ByVal value As Date) As Boolean
        ' The two exact instants below and any other date in or before 1970 count as unset, so
        ' Process does not copy them. For example, 1970-01-01 and 1960-12-31 23:59:59 give True,
        ' and 1971-03-01 gives False.
        Dim datDate1960 As Date = #12/31/1960 11:59:59 PM#
        Dim datDate1969 As Date = #12/31/1969 11:59:59 PM#

        If value = datDate1960 Then Return True
        If value = datDate1969 Then Return True

        ' This covers every year up to and including 1970, not only a single sentinel.
        If value.Year <= 1970 Then Return True

        Return False
    End Function
    Private Function DefaultDate() As Date
        Return DateSerial(1970, 1, 1)
    End Function

#End Region

#Region "Friend Functions"

    ''' <summary>
    ''' A Nothing record is reported as empty rather than throwing. This output is used in the log
    ''' and error messages above.
    ''' </summary>
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal NetInf As NetInf) As String

        If NetInf Is Nothing Then Return "Reported From: " & Section & " [" & Source & "]" & ControlChars.CrLf & "<record empty>"

        Return "Reported From: " & Section & " [" & Source & "]" & _
            "--- start of NetInf record ---" & ControlChars.CrLf & _
            "  NetInf.Net: '" & NetInf.Net.ToString & "'" & ControlChars.CrLf & _
            "  NetInf.Crtm: '" & NetInf.Crtm.ToString & "'" & ControlChars.CrLf & _
            "  NetInf.Edtm: '" & NetInf.Edtm.ToString & "'" & ControlChars.CrLf & _
            "  NetInf.Name: '" & NetInf.Name.ToString & "'" & ControlChars.CrLf & _
            "  NetInf.Text: '" & NetInf.Text.ToString & "'" & ControlChars.CrLf & _
            "  NetInf.Abbr: '" & NetInf.Abbr.ToString & "'" & ControlChars.CrLf & _
            "  NetInf.Fctr: '" & NetInf.Fctr.ToString & "'" & ControlChars.CrLf & _
            "  NetInf.User: '" & NetInf.User.ToString & "'" & ControlChars.CrLf & _
            "  NetInf.Dsbl: '" & NetInf.Dsbl.ToString & "'" & ControlChars.CrLf & _
            "  NetInf.Rfc: '" & NetInf.Rfc.ToString & "'" & ControlChars.CrLf & _
            "  NetInf.Trtm: '" & NetInf.Trtm.ToString & "'" & ControlChars.CrLf & _
            "--- end of NetInf record ---" & ControlChars.CrLf

    End Function

#End Region

End Class
