#Region " Imports "

Option Strict On
Option Explicit On 
Option Compare Binary
Imports System.Math
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Xml.Schema
Imports System.Xml.Serialization
Imports BelviMex.Diagnostics
Imports BelviMex.Interop
Imports BelviMex.Interop.quameTo
Imports System.Windows.Forms
Imports System.Collections.Generic

#End Region

''' <summary>
''' Handles one incoming ShftDat record per Process call. The Error, ErrorMessage, StatusCode and
''' RetryDocument properties report on the most recent call, so read them before the next call.
''' </summary>
Friend Class UDIShftDat

#Region " Class data "

    Private mblnError As Boolean = False                                ' Non-Fatal Error Encountered
    Private mstrLastMessage As String = ""                              ' Non-Fatal Last Error Message encountered
    Private mblnRetryDocument As Boolean                                ' Instructs UDIProcessor to put document on retry queue
    Private meStatusCode As UDIToolkit.StatusCodes = UDIToolkit.StatusCodes.scNone ' Status Code reported back to IDEF

#End Region

#Region " Property accessors to objects internal class data "

    Friend ReadOnly Property [Error]() As Boolean

        Get
            Return (mblnError)
        End Get
    End Property

    Friend ReadOnly Property StatusCode() As UDIToolkit.StatusCodes

        Get
            Return (meStatusCode)
        End Get
    End Property

    Friend ReadOnly Property ErrorMessage() As String

        Get
            Return (mstrLastMessage)
        End Get
    End Property

    Friend ReadOnly Property RetryDocument() As Boolean

        Get
            Return (mblnRetryDocument)
        End Get
    End Property

#End Region

#Region " Constructor "

    Public Sub New()
        ' no data to initialize at this time.
    End Sub

#End Region

#Region " Friend Routines "

    ' This method is called by the UDIProcessor to lookup the corresponding 
    ' BelviMex objects from which tags and properties will be extracted and placed into the XML output message.
    Friend Function Process(ByRef EventLogger As EventLogger, ByRef Database As quameTo.Database, ByRef IDEFShftDat As quameTo.ShftDat, ByRef DBShftGrp As quameTo.ShftGrp, ByVal UpdateFields As Boolean, ByVal SubType As String, ByRef DBUser As EmplInf, ByVal Crtm As Date, ByVal Edtm As Date) As Boolean

        ' Error, message, retry state and status code are reset at the start of each call.
        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = UDIToolkit.StatusCodes.scNone
        EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Processing ShftDat record!", False)

        ' A missing record counts as success with nothing to do.
        If IDEFShftDat Is Nothing Then
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "ShftDat record not available", False)
            Return (True)
        ElseIf StrComp(SubType, "ShftDat", CompareMethod.Text) = 0 Then

            ' Set Audit and Control field - if necessary
            If Not IsDefaultDate(Crtm) Then
                ' Stored in UTC. A Date with unspecified kind is treated as local time when
                ' converted.
                IDEFShftDat.Crtm = Crtm.ToUniversalTime
                IDEFShftDat.CrtmFlag = SQLFlagConstants.UpdateField
            End If

            ' Set Audit and Control field - if necessary
            If Not IsDefaultDate(Edtm) Then
                IDEFShftDat.Edtm = Edtm.ToUniversalTime
                IDEFShftDat.EdtmFlag = SQLFlagConstants.UpdateField
            End If

            ' Set Audit and Control field - if necessary
            If Not DBUser Is Nothing Then
                ' A user already flagged in the incoming record wins over DBUser. DBUser only
                ' fills the field when the message left it unset.
                If (IDEFShftDat.UserFlag And SQLFlagConstants.UpdateField) <> SQLFlagConstants.UpdateField Then
                    IDEFShftDat.User = DBUser.Empl
                    IDEFShftDat.UserFlag = SQLFlagConstants.UpdateField
                End If
            End If

        End If

        Dim blnResult As Boolean

        ' Create a new database object
        Dim clsClass As Type = Type.GetTypeFromCLSID(New Guid("0972B939-49BA-4FB4-A892-9AA48DC68108"))
        ' Creates the search target through COM from its class id. FindRecord fills it with the
        ' stored record when one is found.
        Dim DBShftDat As quameTo.ShftDat = CType(Activator.CreateInstance(clsClass), quameTo.ShftDat)

        ' Search database for matching record
        Select Case FindRecord(EventLogger, Database, IDEFShftDat, DBShftDat, SubType, DBUser)

            ' No retry is requested, because the same document would still lack its key.
            Case UDIToolkit.FindResults.MissingRequiredKey

                mblnError = True
                mstrLastMessage = "Missing Required Keys for ShftDat record"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
                blnResult = False

            Case UDIToolkit.FindResults.RecordNotFound

                ' Empty SubType counts as top level. A record that is missing while sourced from
                ' another table's subtype is not inserted. Instead the document is flagged for
                ' retry, so it can be processed again later.
                If SubType.Length > 0 And StrComp(SubType, "ShftDat", CompareMethod.Text) <> 0 Then

                    'Return False so that no update or insert is made when not a top level subtype
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Add Record Skipped for ShftDat because it was sourced from " & SubType & " table", False)
                    ' Replaces scRecordNotFound from FindRecord so the caller can tell a missing
                    ' reference from a missing top-level record.
                    meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    blnResult = False

                Else

                    'Perform insert for the top level table
                    mstrLastMessage = "Performing Insert of ShftDat record."
                    ' Clears the scRecordNotFound status that FindRecord just set. AddRecord sets
                    ' its own status only on failure, so a successful insert reports scNone.
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    blnResult = AddRecord(EventLogger, Database, IDEFShftDat, DBShftDat, SubType, DBShftGrp, DBUser)

                End If

            Case UDIToolkit.FindResults.Success

                If SubType.Length > 0 And StrComp(SubType, "ShftDat", CompareMethod.Text) <> 0 Then

                    'No update or insert is made when not a top level subtype
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Update Record Skipped for ShftDat because it was sourced from " & SubType & " table", False)
                    ' The found record is handed to the incoming object, and the call reports
                    ' success without writing anything.
                    IDEFShftDat.AddRec(DBShftDat)
                    blnResult = True

                Else

                    'Perform update for the top level table
                    mstrLastMessage = "Performing Update on ShftDat record"
                    ' Fills fields the message left out with the stored values. Their flags stay
                    ' unset, so UpdateRecord still compares and writes only the supplied fields.
                    MergeRecords(IDEFShftDat, DBShftDat)
                    ' Clears the status left by the successful find. UpdateRecord sets its own
                    ' status only on failure.
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    blnResult = UpdateRecord(EventLogger, Database, IDEFShftDat, DBShftDat, DBShftGrp, UpdateFields, DBUser)

                End If

            Case UDIToolkit.FindResults.FindException

                ' Lookup exceptions are treated as temporary, so the document is flagged for
                ' retry. FindRecord has already filled the message and status code.
                mblnRetryDocument = True
                blnResult = False

            ' FindRecord returns only the four results handled above, so this branch is not
            ' reached by the shown code.
            Case Else

                ' Should never get here
                mblnError = True
                mblnRetryDocument = False
                EventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
                meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
                blnResult = False

        End Select

        ' Frees the COM object created above for the search and for the add or update.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(DBShftDat)
        Return (blnResult)

    End Function

#End Region

#Region " Private "

    ' This method performs the DB lookup on objects.  The passed in Database and EventLogger objects give access to the Database connection and the event logger
    ' The IDEFShftDat object is used to get the key fields to search for the object in the database
    ' The DBShftDat will contain the record if one is found in the database
    Private Function FindRecord(ByRef EventLogger As EventLogger, _
                                ByRef Database As quameTo.Database, _
                                ByRef IDEFShftDat As quameTo.ShftDat, _
                                ByRef DBShftDat As quameTo.ShftDat, _
                                ByRef SubType As String, _
                                ByRef DBUser As EmplInf) As UDIToolkit.FindResults

        ' Description: This method searches the database for a corresponding ShftDat record 
        ' to the one manifested by the IDEFShftDat parameter. If it exists, it initializes the
        ' DBShftDat to the database record retrieved. If it does not find the record, any
        ' class level variables are set to reflect the error. The returned FindResults value
        ' tells the caller whether a record was found, was missing, lacked a key or raised an exception.

        Try


            ' Try By ShftDat.Shft
            If (IDEFShftDat.Shft <> Nothing) Then

                ' Shft takes precedence over Name as the search key. Comparing with Nothing means
                ' the type's default value, such as 0, counts as not supplied.
                DBShftDat.Shft = IDEFShftDat.Shft
                DBShftDat.ShftFlag = SQLFlagConstants.WhereEqual

                ' Try by ShftDat.Name
            ElseIf IDEFShftDat.Name.Length > 0 Then

                DBShftDat.Name = IDEFShftDat.Name
                DBShftDat.NameFlag = SQLFlagConstants.WhereEqual
                ' Logged because a Name lookup is the fallback when Shft is absent.
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Setting ShftDat.Name = '" & IDEFShftDat.Name.ToString & "'", False)

            Else
                ' With no Shft and no Name there is nothing to search on. Under a child subtype
                ' this still returns Success without calling Find. Process then takes the Success
                ' branch, which skips the update.
                DBShftDat.Name = ""
                DBShftDat.NameFlag = SQLFlagConstants.WhereEqual

                ' If the Lookup has the childtype, we will continue to process child records
                If SubType.Length > 0 And StrComp(SubType, "ShftDat", CompareMethod.Text) <> 0 Then
                    'do nothing successfully and continue processing
                    Return (UDIToolkit.FindResults.Success)
                Else  'Else subtype not shftdat

                    mstrLastMessage = "Missing unique key ShftDat.Name"
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & _
                        vbCrLf & "Parsed " & GetRecordDetail("ShftDat.FindRecord", "Parsed from XML", IDEFShftDat) & _
                        vbCrLf & "Search " & GetRecordDetail("ShftDat.FindRecord", "Parsed from XML", DBShftDat), False)
                    meStatusCode = UDIToolkit.StatusCodes.scMissingUniqueKey
                    Return (UDIToolkit.FindResults.MissingRequiredKey)

                End If 'SubType.Length > 0 and not shftdat

            End If

            ' Attempt to locate existing record based on requested key
            If Not DBShftDat.Find(Database, 0) Then
                ' Reaching this point means a key was supplied but no row matched it.
                mstrLastMessage = "Record not found in ShftDat table"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & _
                    vbCrLf & "Parsed " & GetRecordDetail("ShftDat.FindRecord", "Parsed from XML", IDEFShftDat) & _
                    vbCrLf & "Search " & GetRecordDetail("ShftDat.FindRecord", "Parsed from XML", DBShftDat), False)
                meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
                Return (UDIToolkit.FindResults.RecordNotFound)
            End If

            mstrLastMessage = "Record found in ShftDat table"
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return (UDIToolkit.FindResults.Success)

        Catch ExceptionError As Exception

            ' Set common error objects and return result
            mblnRetryDocument = True
            ' The earlier mstrLastMessage is appended after the exception text, so the step
            ' reached before the failure stays visible.
            mstrLastMessage = "Exception during ShftDat Find" & vbCrLf & GetRecordDetail("ShftDat.FindRecord", "Parsed from XML", IDEFShftDat) & _
                vbCrLf & GetRecordDetail("ShftDat.FindRecord", "Database", DBShftDat) & vbCrLf & ExceptionError.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return (UDIToolkit.FindResults.FindException)

        End Try

    End Function

    ' This method inserts the object into the database
    Private Function AddRecord(ByRef EventLogger As EventLogger, _
                               ByRef Database As quameTo.Database, _
                               ByRef IDEFShftDat As quameTo.ShftDat, _
                               ByRef DBShftDat As quameTo.ShftDat, _
                               ByRef SubType As String, _
                               ByRef DBShftGrp As quameTo.ShftGrp, _
                               ByRef DBUser As EmplInf) As Boolean

        ' Description: This method adds the ShftDat record described by the
        ' IDEFShftDat argument to the database. The class level 
        ' variables are set to reflect any errors during the process and false is 
        ' returned. Otherwise, upon a successful add, true is returned.

        Try

            ' Set Foreign key to parent record if parent record was created by lookup
            If Not DBShftGrp Is Nothing Then
                ' A parent found by lookup overrides any Shgp key carried in the message.
                IDEFShftDat.Shgp = DBShftGrp.Shgp
                IDEFShftDat.ShgpFlag = SQLFlagConstants.UpdateField
            End If

            ' Check for missing required foreign keys
            If IDEFShftDat.Shgp = 0 Then
                mblnError = True
                ' Record details go first and the prior message last, the same layout as the other
                ' failure texts.
                mstrLastMessage = "Record Missing Required ShftDat.Shgp Key." & _
                      vbCrLf & GetRecordDetail("ShftDat.AddRecord", "Parsed from XML", IDEFShftDat) & _
                      vbCrLf & mstrLastMessage
                meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
                Return (False)
            End If

            ' Set Audit and Control field - if necessary
            If StrComp(SubType, "ShftDat", CompareMethod.Text) <> 0 Then
                IDEFShftDat.Crtm = Now.ToUniversalTime
                IDEFShftDat.CrtmFlag = SQLFlagConstants.UpdateField
                IDEFShftDat.Edtm = Now.ToUniversalTime
                IDEFShftDat.EdtmFlag = SQLFlagConstants.UpdateField
            End If

            ' Insert record
            If IDEFShftDat.Shft <> Nothing Then
                If Not (IDEFShftDat.Add(Database, CType(&H60000000, quameTo.DatabaseAddConstants))) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding ShftDat record.  Will Retry." & _
                        vbCrLf & GetRecordDetail("ShftDat.AddRecord", "Parsed from XML", IDEFShftDat) & _
                        vbCrLf & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return (False)
                End If

                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "ShftDat record successfully added to database", False)
            Else
                If Not (IDEFShftDat.Add(Database, quameTo.DatabaseAddConstants.NoAutomaticDate)) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding ShftDat record." & _
                        vbCrLf & GetRecordDetail("ShftDat.AddRecord", "Parsed from XML", IDEFShftDat) & _
                        vbCrLf & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return (False)
                End If
            End If

            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Record successfully saved to ShftDat table.", False)
            Return (True)

        Catch ExceptionError As Exception

            ' Set common error objects and return result
            mblnError = True
            mblnRetryDocument = True
            ' The previous message is kept at the end for context.
            mstrLastMessage = "Exception adding ShftDat record" & vbCrLf & GetRecordDetail("ShftDat.AddRecord", "Parsed from XML", IDEFShftDat) & _
                vbCrLf & ExceptionError.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return (False)

        End Try

    End Function

    ' This method updates the record if it has changed between what exists in the DB and what was supplied from IDEF
    Private Function UpdateRecord(ByRef EventLogger As EventLogger, _
                                  ByRef Database As quameTo.Database, _
                                  ByRef IDEFShftDat As quameTo.ShftDat, _
                                  ByRef DBShftDat As quameTo.ShftDat, _
                                  ByRef DBShftGrp As quameTo.ShftGrp, _
                                  ByVal UpdateFields As Boolean, _
                                  ByRef DBUser As EmplInf) As Boolean

        ' Description: Given a database ShftDat record, this method compares the 
        ' IDEFShftDat values and updates them accordingly if the timestamp from IDEF is newer.
        ' If IDEFShftDat is not newer than the record in the database, no update is made.
        ' This method routine detects any differences and, if detected, updates the database
        ' with the contents of the record contained in the IDEFShftDat parameter. 
        ' 
        ' If an error occurs, the class error object variables will be set and false is returned.
        ' If the IDEFShftDat values exactly match the values in the database record then no update
        ' is performed and true is returned. Any changes are made to the DBShftDat parameter.

        Dim blnChanged As Boolean

        ' Check existing version for same record time (meaning we have the record) or newer time (meaning out of sequence data)
        If (IDEFShftDat.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then

            ' An incoming edit time equal to the stored one also counts as stale. For example,
            ' 10:00:05 in both means the update is aborted. It still returns True, so the caller
            ' neither retries nor reports an error. The check runs only when Edtm was supplied or
            ' set from the Edtm argument.
            If IDEFShftDat.Edtm <= DBShftDat.Edtm Then
                mstrLastMessage = "Stale ShftDat data detected - Update Aborted"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & _
                                     vbCrLf & "Edit Times: IDEF[" & IDEFShftDat.Edtm.ToString & "] <= DB[" & DBShftDat.Edtm.ToString & "]", False)
                Return (True)
            End If

        End If

        ' This check comes after the stale check, so stale data is still logged as stale. With
        ' updates disabled the call succeeds and nothing is written.
        If Not UpdateFields Then
            mstrLastMessage = "ShftDat record found - Updates Disabled!"
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return (True)
        End If

        Try

            ' Set Foreign keys to parent record if parent record was created by lookup
            If Not DBShftGrp Is Nothing Then
                IDEFShftDat.Shgp = DBShftGrp.Shgp
                IDEFShftDat.ShgpFlag = SQLFlagConstants.UpdateField
            End If

            ' Update values in existing record.

            ' Set Audit and Control field - if necessary
            If (IDEFShftDat.CrtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                ' Each field block copies a value only when the message supplied it and it differs
                ' from the stored value. Only the copied fields get UpdateField on DBShftDat, so
                ' Edit receives just the changed columns.
                If DBShftDat.Crtm <> IDEFShftDat.Crtm Then
                    blnChanged = True
                    DBShftDat.Crtm = IDEFShftDat.Crtm
                    DBShftDat.CrtmFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "ShftDat.Crtm field updated!", False)
                End If
            End If

            ' Set Audit and Control field - if necessary
            If (IDEFShftDat.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBShftDat.Edtm <> IDEFShftDat.Edtm Then
                    blnChanged = True
                    DBShftDat.Edtm = IDEFShftDat.Edtm
                    DBShftDat.EdtmFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "ShftDat.Edtm field updated!", False)
                End If
            End If

            ' Set ShftDat.Shgp - if necessary
            If (IDEFShftDat.ShgpFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBShftDat.Shgp <> IDEFShftDat.Shgp Then
                    blnChanged = True
                    DBShftDat.Shgp = IDEFShftDat.Shgp
                    DBShftDat.ShgpFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "ShftDat.Shgp field updated!", False)
                End If
            End If

            ' Set ShftDat.Text - if necessary
            If (IDEFShftDat.TextFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then

                If DBShftDat.Text <> IDEFShftDat.Text Then
                    blnChanged = True
                    DBShftDat.Text = IDEFShftDat.Text
                    DBShftDat.TextFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "ShftDat.Text field updated!", False)
                End If

            End If

            ' Set ShftDat.Abbr - if necessary
            If (IDEFShftDat.AbbrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then

                If DBShftDat.Abbr <> IDEFShftDat.Abbr Then
                    blnChanged = True
                    DBShftDat.Abbr = IDEFShftDat.Abbr
                    DBShftDat.AbbrFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "ShftDat.Abbr field updated!", False)
                End If

            End If

            ' Set ShftDat.Fctr - if necessary
            If (IDEFShftDat.FctrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBShftDat.Fctr <> IDEFShftDat.Fctr Then

                    blnChanged = True
                    DBShftDat.Fctr = IDEFShftDat.Fctr
                    DBShftDat.FctrFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "ShftDat.Fctr field updated!", False)

                End If
            End If

            ' Set Audit and Control field - if necessary
            If (IDEFShftDat.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then

                If DBShftDat.User <> IDEFShftDat.User Then

                    blnChanged = True
                    DBShftDat.User = IDEFShftDat.User
                    DBShftDat.UserFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "ShftDat.User field updated!", False)

                End If
            End If

            ' Set ShftDat.Dsbl - if necessary
            If (IDEFShftDat.DsblFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBShftDat.Dsbl <> IDEFShftDat.Dsbl Then
                    blnChanged = True
                    DBShftDat.Dsbl = IDEFShftDat.Dsbl
                    DBShftDat.DsblFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "ShftDat.Dsbl field updated!", False)
                End If
            End If

            ' Set ShftDat.Rfc - if necessary
            If (IDEFShftDat.RfcFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBShftDat.Rfc <> IDEFShftDat.Rfc Then
                    blnChanged = True
                    DBShftDat.Rfc = IDEFShftDat.Rfc
                    DBShftDat.RfcFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "ShftDat.Rfc field updated!", False)
                End If
            End If

            ' Set Audit and Control field - if necessary
            If (IDEFShftDat.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then

                If DBShftDat.User <> IDEFShftDat.User Then

                    blnChanged = True
                    DBShftDat.User = IDEFShftDat.User
                    DBShftDat.UserFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "ShftDat.User field updated!", False)

                End If
            End If

            ' Check for changes
            If Not blnChanged Then
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The ShftDat record matches the record in the database - no update performed", False)
                Return (True)
            End If

            If Not UpdateFields Then
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The ShftDat table not updated - UpdateFields Flag is False", False)
                Return (True)
            End If

            ' An Edit failure is treated as temporary, so the document is flagged for retry.
            If Not DBShftDat.Edit(Database) Then
                mblnError = True
                mblnRetryDocument = True
                ' DBShftDat already carries the merged changes at this point, so the logged detail
                ' shows the values that were being written.
                mstrLastMessage = "Unable to edit ShftDat record.  Edit Failed!  Will Retry in 5 seconds." & _
                        vbCrLf & GetRecordDetail("ShftDat.UpdateRecord", "Database", DBShftDat) & _
                        vbCrLf & mstrLastMessage
                meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
                Return (False)
            End If

            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "ShftDat record successfully updated", False)
            Return (True)

        Catch ExceptionError As Exception

            ' Set common error objects and return result
            mblnError = True
            mblnRetryDocument = True
            ' The log shows the database record, not the incoming one, because changes are copied
            ' onto DBShftDat before Edit.
            mstrLastMessage = "Excepion updating ShftDat record" & vbCrLf & GetRecordDetail("ShftDat.UpdateRecord", "Database", DBShftDat) & _
                vbCrLf & ExceptionError.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
            Return (False)

        End Try

    End Function

    ' Merge fields in the processing ShftDat record with the fields in the database record
    ' This is to fill in any fields which may not be specified in the XML message
    Private Sub MergeRecords(ByRef IDEFShftDat As quameTo.ShftDat, _
                             ByVal DBShftDat As quameTo.ShftDat)

        ' If Shft was not supplied in XML - get it from database record
        If (IDEFShftDat.ShftFlag And SQLFlagConstants.UpdateField) = 0 Then IDEFShftDat.Shft = DBShftDat.Shft
        ' If Crtm was not supplied in XML - get it from database record
        If (IDEFShftDat.CrtmFlag And SQLFlagConstants.UpdateField) = 0 Then IDEFShftDat.Crtm = DBShftDat.Crtm
        ' If Edtm was not supplied in XML - get it from database record
        If (IDEFShftDat.EdtmFlag And SQLFlagConstants.UpdateField) = 0 Then IDEFShftDat.Edtm = DBShftDat.Edtm
        ' If Shgp was not supplied in XML - get it from database record
        If (IDEFShftDat.ShgpFlag And SQLFlagConstants.UpdateField) = 0 Then IDEFShftDat.Shgp = DBShftDat.Shgp
        ' If Text was not supplied in XML - get it from database record
        If (IDEFShftDat.TextFlag And SQLFlagConstants.UpdateField) = 0 Then IDEFShftDat.Text = DBShftDat.Text
        ' If Abbr was not supplied in XML - get it from database record
        If (IDEFShftDat.AbbrFlag And SQLFlagConstants.UpdateField) = 0 Then IDEFShftDat.Abbr = DBShftDat.Abbr
        ' If Fctr was not supplied in XML - get it from database record
        If (IDEFShftDat.FctrFlag And SQLFlagConstants.UpdateField) = 0 Then IDEFShftDat.Fctr = DBShftDat.Fctr
        ' If User was not supplied in XML - get it from database record
        If (IDEFShftDat.UserFlag And SQLFlagConstants.UpdateField) = 0 Then IDEFShftDat.User = DBShftDat.User
        ' If Dsbl was not supplied in XML - get it from database record
        If (IDEFShftDat.DsblFlag And SQLFlagConstants.UpdateField) = 0 Then IDEFShftDat.Dsbl = DBShftDat.Dsbl
        ' If Rfc was not supplied in XML - get it from database record
        If (IDEFShftDat.RfcFlag And SQLFlagConstants.UpdateField) = 0 Then IDEFShftDat.Rfc = DBShftDat.Rfc
        ' If Trtm was not supplied in XML - get it from database record
        If (IDEFShftDat.TrtmFlag And SQLFlagConstants.UpdateField) = 0 Then IDEFShftDat.Trtm = DBShftDat.Trtm

    End Sub

    Private Function IsDefaultDate(ByVal value As Date) As Boolean

        ' These two exact values are checked before the year rule below.
        Dim defaultDate As New Date(1960, 12, 31, 23, 59, 59)
        Dim defaultDateVB6 As New Date(1969, 12, 31, 23, 59, 59)

        'Return True if value equals the last second of 1960 or 1969

        If value = defaultDate Then Return (True)
        If value = defaultDateVB6 Then Return (True)

        ' Return True if year is 1970 or earlier
        If value.Year <= 1970 Then Return (True)

        ' Return False if not
        Return (False)

    End Function

    Private Function DefaultDate() As Date
        Return (DateSerial(1970, 1, 1))
    End Function

    ' Used for debug
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal ShftDat As quameTo.ShftDat) As String

        ' Lets the logging calls pass an unset record without an exception.
        If ShftDat Is Nothing Then
            Return ("Reported From: " & Section & " [" & Source & "]" & vbCrLf & "<record empty>")
        End If

        ' Every field is listed, including Name and Trtm, so a lookup failure can be compared
        ' field by field with the stored record.
        Return ("Reported From: " & Section & " [" & Source & _
                "]--- start of ShftDat record ---" & _
                vbCrLf & "  ShftDat.Shft: '" & ShftDat.Shft.ToString & _
                "'" & vbCrLf & "  ShftDat.Crtm: '" & ShftDat.Crtm.ToString & _
                "'" & vbCrLf & "  ShftDat.Edtm: '" & ShftDat.Edtm.ToString & _
                "'" & vbCrLf & "  ShftDat.Shgp: '" & ShftDat.Shgp.ToString & _
                "'" & vbCrLf & "  ShftDat.Name: '" & ShftDat.Name.ToString & _
                "'" & vbCrLf & "  ShftDat.Text: '" & ShftDat.Text.ToString & _
                "'" & vbCrLf & "  ShftDat.Abbr: '" & ShftDat.Abbr.ToString & _
                "'" & vbCrLf & "  ShftDat.Fctr: '" & ShftDat.Fctr.ToString & _
                "'" & vbCrLf & "  ShftDat.User: '" & ShftDat.User.ToString & _
                "'" & vbCrLf & "  ShftDat.Dsbl: '" & ShftDat.Dsbl.ToString & _
                "'" & vbCrLf & "  ShftDat.Rfc: '" & ShftDat.Rfc.ToString & _
                "'" & vbCrLf & "  ShftDat.Trtm: '" & ShftDat.Trtm.ToString & _
                "'" & vbCrLf & "--- end of ShftDat record ---" & vbCrLf)

    End Function

#End Region 'Private

End Class
