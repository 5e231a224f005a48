' Reconciles one parsed CoInf record with the CoInf table through the quameTo interop layer and
' reports the outcome through four read-only properties. Process resets that state, fills in dates
' and the user when SubType is "CoInf", and asks FindRecord to locate the stored row by Co or else
' by Name in a fresh key record. Depending on the find result it inserts through AddRecord, merges
' stored values in with MergeRecords before UpdateRecord writes the changed fields, or skips the
' write. Every helper writes the same message, status, error and retry fields, so callers should
' read the properties after each Process call and before the next one. GetRecordDetail formats a
' record for the log text built on failures.
Imports System.Xml
Imports BelviMex.IDEF.UDItoolkit.UDIToolkit

Friend Class UDICoInf

#Region " Private Structures "

#End Region

#Region " Private Enumerations "

#End Region

#Region " Private Data Members "
    'Define member variables matching class properties. Set any default values (if necessary).
    Private mblnError As Boolean = False
    ''' <summary>
    ''' Holds the latest progress or failure text; failure messages in AddRecord and UpdateRecord
    ''' append the previous value, so the step that was running before the failure stays at the end
    ''' of the text.
    ''' </summary>
    Private mstrLastMessage As String = ""
    ''' <summary>
    ''' Visual Basic starts a Boolean field as False, and Process clears it before any work, so the
    ''' missing initializer makes no difference.
    ''' </summary>
    Private mblnRetryDocument As Boolean 'not initialized
    ''' <summary>
    ''' Written by FindRecord, AddRecord and UpdateRecord, and reset to scNone by Process before an
    ''' insert or update starts.
    ''' </summary>
    Private meStatusCode As StatusCodes = StatusCodes.scNone
#End Region

#Region " Class Properties "
    'Define property Getters/Setters
    ''' <summary>Returns the "Error" flag.  If True, processing stopped due to error condition</summary>
    Friend ReadOnly Property [Error]() As Boolean
        Get
            Return mblnError
        End Get
    End Property
    ''' <summary>Returns the current status code.</summary>
    Friend ReadOnly Property StatusCode() As StatusCodes
        Get
            Return meStatusCode
        End Get
    End Property
    ''' <summary>Returns the message associated with the current status code</summary>
    Friend ReadOnly Property ErrorMessage() As String
        Get
            Return mstrLastMessage
        End Get
    End Property
    ''' <summary>Returns the state of RetryDocument</summary>
    Friend ReadOnly Property RetryDocument() As Boolean
        Get
            ' Can be True while Error is False, for example when the record is only referenced
            ' from another table or when Find threw.
            Return mblnRetryDocument
        End Get
    End Property

#End Region

#Region " Public Interfaces "

#End Region

#Region " Class Methods "

    ''' <summary>
    ''' Returns True when there is no record, or the record was inserted, updated, unchanged, stale,
    ''' skipped, or left alone because updates are disabled. It returns False otherwise; the
    ''' properties say why. IDEFCoInf is changed in place by the date and user defaults, by
    ''' MergeRecords, and by AddRec when a referenced row is found.
    ''' </summary>
    Friend Function Process(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                            ByRef Database As BelviMex.Interop.quameTo.Database, _
                            ByRef IDEFCoInf As BelviMex.Interop.quameTo.CoInf, _
                            ByVal UpdateFields As Boolean, _
                            ByVal SubType As String, _
                            ByRef DBUser As BelviMex.Interop.quameTo.EmplInf, _
                            ByVal Crtm As Date, _
                            ByVal Edtm As Date) As Boolean

        'initialize
        mblnError = False
        ' The four state fields are reset here, so the properties describe only the latest call
        ' and not earlier documents.
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = StatusCodes.scNone

        EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Processing CoInf record!", False)
        'check there is a CoInf record to process
        If IDEFCoInf Is Nothing Then
            EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "CoInf record not available", False)
            ' No record counts as success. Error and retry stay False and the status code stays
            ' scNone.
            Return True
        End If

        'Process
        'Translate CoInf fields as appropriate
        If StrComp(SubType, "CoInf", CompareMethod.Text) = 0 Then
            ' These defaults apply only when SubType equals "CoInf", ignoring case. A Crtm of
            ' 1970-03-01 counts as a default date, so the parsed Crtm and its flag are left as
            ' they are.
            If Not IsDefaultDate(Crtm) Then    'exclude null "default" dates
                'Must be UTC
                IDEFCoInf.Crtm = Crtm.ToUniversalTime()
                ' Assigning the flag replaces any other bits it held. UpdateField marks the field
                ' as supplied, so MergeRecords keeps it and UpdateRecord compares it against the
                ' database.
                IDEFCoInf.CrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If
            If Not IsDefaultDate(Edtm) Then
                'Must be UTC
                IDEFCoInf.Edtm = Edtm.ToUniversalTime()
                IDEFCoInf.EdtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If

            'Apply Start Up User value to the User field
            If DBUser IsNot Nothing Then
                ' A user given in the parsed record already carries UpdateField and wins; the
                ' start-up user only fills the field when it was not supplied.
                If (IDEFCoInf.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) <> BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                    IDEFCoInf.User = DBUser.Empl
                    IDEFCoInf.UserFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                End If
            End If
        End If
        'Define a record to track the database values to be retrieved. As a record, it will appropriately set the fields
        'to be referenced as key fields, which will automatically flow into the Find method.
        Dim blnResult As Boolean
        ' Empty COM record that FindRecord fills with the search keys; a successful Find loads the
        ' stored values into it for MergeRecords and UpdateRecord. It is released after the
        ' Select.
        Dim IDEFCoInfKey As New BelviMex.Interop.quameTo.CoInf

        ' FindRecord sets the message and the status code for the missing-key, not-found and
        ' exception results; the branches below add the error and retry flags.
        Select Case FindRecord(EventLogger, Database, IDEFCoInf, IDEFCoInfKey, SubType, DBUser)
            Case FindResults.MissingRequiredKey
                mblnError = True
                mstrLastMessage = "Missing Required Keys for CoInf record"
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
                blnResult = False
            Case FindResults.RecordNotFound
                ' An empty SubType is handled like "CoInf". For SubType "EmplInf" no row is added:
                ' Error stays False, RetryDocument becomes True and Process returns False.
                If SubType.Length > 0 And StrComp(SubType, "CoInf", CompareMethod.Text) <> 0 Then
                    'if this record is sourced from another table, do not insert a new record
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                                         "Add Record Skipped for CoInf because it was sourced from " & SubType & " table", False)
                    meStatusCode = StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    blnResult = False
                Else
                    ' This text ends up at the end of the message if AddRecord fails, since its
                    ' failure messages append the earlier value.
                    mstrLastMessage = "Performing Insert of CoInf record."
                    'initialize the status to a non-error state
                    meStatusCode = StatusCodes.scNone
                    blnResult = AddRecord(EventLogger, Database, IDEFCoInf, IDEFCoInfKey, SubType, DBUser)
                End If
            Case FindResults.Success
                If SubType.Length > 0 And StrComp(SubType, "CoInf", CompareMethod.Text) <> 0 Then
                    'if this record is sourced from another table, do not update the record
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                                         "Update Record Skipped for CoInf because it was sourced from " & SubType & " table", False)
                    ' The referenced row was found, so it is passed to IDEFCoInf through AddRec
                    ' instead of being updated, and the call counts as a success.
                    IDEFCoInf.AddRec(IDEFCoInfKey)
                    blnResult = True
                Else
                    ' Kept as the trailing text of any failure message built in UpdateRecord.
                    mstrLastMessage = "Performing Update on CoInf record"
                    'Merge Database fields into IDEFCoInf where UpdateField flag is not set  (preserve database values)
                    MergeRecords(IDEFCoInf, IDEFCoInfKey)
                    'database values restored, initialize the status to a non-error state
                    meStatusCode = StatusCodes.scNone
                    blnResult = UpdateRecord(EventLogger, Database, IDEFCoInf, IDEFCoInfKey, UpdateFields, DBUser)
                End If
            ' A Find exception asks for a retry but leaves Error False; FindRecord has already set
            ' scFindRecordException and the message.
            Case FindResults.FindException
                'Retry
                mblnRetryDocument = True
                blnResult = False
            ' Reached only if FindRecord returns a FindResults value other than the four handled
            ' above.
            Case Else
                'initialize
                mblnError = True
                mblnRetryDocument = False
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
                meStatusCode = StatusCodes.scFindRecordException
                blnResult = False
        End Select

        ' Decrements the runtime wrapper's reference count on the COM key record once its values
        ' are no longer needed.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(IDEFCoInfKey)
        Return blnResult

    End Function

    ''' <summary>
    ''' Returns one of four results and sets mstrLastMessage and meStatusCode along the way. Co
    ''' takes priority over Name: a record with Co 17 and Name "North" is searched by Co only. A Co
    ''' of zero counts as absent.
    ''' </summary>
    Private Function FindRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                               ByRef Database As BelviMex.Interop.quameTo.Database, _
                               ByRef IDEFCoInf As BelviMex.Interop.quameTo.CoInf, _
                               ByRef DBCoInf As BelviMex.Interop.quameTo.CoInf, _
                               ByRef SubType As String, _
                               ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As FindResults

        'This method searches for a record using the keys defined by the passed in record. When a record
        'is found, the data in the database is returned in the DBCoInf record. If a record is not found 
        'No changes to the DBCoInf record are made.
        Try
            'Compile search criteria, returning on success when found.  When not found return scRecordNotFound
            'If search record contains unique key 1 then use it,
            '    else if unique key 2 then use it,
            '    else no Required unique key - warn and don't process

            'First search - Co
            If IDEFCoInf.Co <> 0 Then
                ' Only the chosen key is copied and flagged WhereEqual, so Find matches on that
                ' single field.
                DBCoInf.Co = IDEFCoInf.Co
                DBCoInf.CoFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
                '2nd search - Name
            ElseIf IDEFCoInf.Name.Length > 0 Then
                ' Name is the fallback key, used only when Co is zero.
                DBCoInf.Name = IDEFCoInf.Name
                DBCoInf.NameFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                                     "Setting CoInf.Name = '" & IDEFCoInf.Name.ToString() & "'", False)
            Else
                'Reset Name to blank
                DBCoInf.Name = ""
                ' A blank Name is set as the criterion, but no Find runs on this path.
                DBCoInf.NameFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
                ' With no key and a foreign SubType the method reports Success without searching.
                ' Process then calls AddRec with a key record that holds only the blank Name. An
                ' empty SubType or "CoInf" falls through to MissingRequiredKey.
                If SubType.Length > 0 And StrComp(SubType, "CoInf", CompareMethod.Text) <> 0 Then
                    'if this record is sourced from another table, the CoInf record may not have a name
                    Return FindResults.Success
                End If

                mstrLastMessage = "Missing unique key CoInf.Name"
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & _
                                     "Parsed " & GetRecordDetail("CoInf.FindRecord", "Parsed from XML", IDEFCoInf) & vbCrLf & _
                                     "Search " & GetRecordDetail("CoInf.FindRecord", "Parsed from XML", DBCoInf), False)
                meStatusCode = StatusCodes.scMissingUniqueKey
                Return FindResults.MissingRequiredKey
            End If

            'Find the record using the specified keys in DBCoInf
            If Not DBCoInf.Find(Database, 0) Then
                mstrLastMessage = "Record not found in CoInf table"
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & _
                                     "Parsed " & GetRecordDetail("CoInf.FindRecord", "Parsed from XML", IDEFCoInf) & vbCrLf & _
                                     "Search " & GetRecordDetail("CoInf.FindRecord", "Parsed from XML", DBCoInf), False)
                meStatusCode = StatusCodes.scRecordNotFound
                Return FindResults.RecordNotFound
            Else
                mstrLastMessage = "Record found in CoInf table"
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
            End If
            Return FindResults.Success
        Catch ex As Exception
            ' Sets retry but not Error. The details of both records and the exception text come
            ' before the earlier message.
            mblnRetryDocument = True
            mstrLastMessage = "Exception during CoInf Find" & vbCrLf & _
                GetRecordDetail("CoInf.FindRecord", "Parsed from XML", IDEFCoInf) & vbCrLf & _
                GetRecordDetail("CoInf.FindRecord", "Database", DBCoInf) & vbCrLf & _
                ex.Message() & vbCrLf & _
                mstrLastMessage
            meStatusCode = StatusCodes.scFindRecordException
            Return FindResults.FindException
        End Try

    End Function

    ''' <summary>
    ''' Only reached from Process when SubType is empty or equals "CoInf". Returns False, with
    ''' Error, retry and an insert status set, when Add fails or throws.
    ''' </summary>
    Private Function AddRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                                ByRef Database As BelviMex.Interop.quameTo.Database, _
                                ByRef IDEFCoInf As BelviMex.Interop.quameTo.CoInf, _
                                ByRef DBCoInf As BelviMex.Interop.quameTo.CoInf, _
                                ByRef SubType As String, _
                                ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As Boolean
        'Add a new CoInf record.
        Try

            'Translate CoInf fields as appropriate
            If StrComp(SubType, "CoInf", CompareMethod.Text) <> 0 Then
                ' With an empty SubType, StrComp("", "CoInf") is not zero, so both times are
                ' overwritten with the current UTC time. With SubType "CoInf" the parsed or
                ' defaulted times are kept.
                IDEFCoInf.Crtm = Now().ToUniversalTime
                IDEFCoInf.CrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                IDEFCoInf.Edtm = Now().ToUniversalTime()
                IDEFCoInf.EdtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If

            ' A nonzero Co is inserted as given because NoAutomaticID is passed; with Co 0 only
            ' NoAutomaticDate is passed and the database assigns Co. Both calls keep the record's
            ' own dates.
            If IDEFCoInf.Co <> 0 Then
                'Seed specified, use it to create the new record
                If Not IDEFCoInf.Add(Database, BelviMex.Interop.quameTo.DatabaseAddConstants.NoAutomaticDate Or BelviMex.Interop.quameTo.DatabaseAddConstants.NoAutomaticID) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding CoInf record.  Will Retry." & vbCrLf & _
                        GetRecordDetail("CoInf.AddRecord", "Parsed from XML", IDEFCoInf) & vbCrLf & _
                        mstrLastMessage
                    meStatusCode = StatusCodes.scInsertFailure
                    Return False
                Else
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "CoInf record successfully added to database", False)
                End If

            Else
                'No seed, Add record and Database adds Co
                If Not IDEFCoInf.Add(Database, BelviMex.Interop.quameTo.DatabaseAddConstants.NoAutomaticDate) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding CoInf record." & vbCrLf & _
                        GetRecordDetail("CoInf.AddRecord", "Parsed from XML", IDEFCoInf) & vbCrLf & _
                        mstrLastMessage
                    meStatusCode = StatusCodes.scInsertFailure
                    Return False
                End If
            End If
            ' On the path with a supplied Co, this follows the earlier success log line, so a
            ' seeded insert logs twice.
            EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Record successfully saved to CoInf table.", False)
            Return True
        Catch ex As Exception
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding CoInf record" & vbCrLf & _
                GetRecordDetail("CoInf.AddRecord", "Parsed from XML", IDEFCoInf) & vbCrLf & _
                ex.Message & vbCrLf & _
                mstrLastMessage
            ' Unlike the Find exception path, an insert exception also sets Error.
            meStatusCode = StatusCodes.scInsertRecordException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs after MergeRecords, so unsupplied fields in IDEFCoInf already hold the stored values.
    ''' Supplied fields that differ are copied into DBCoInf, the row that Find loaded, flagged
    ''' UpdateField, and written back with Edit. Co and Name are never compared because they
    ''' identify the row.
    ''' </summary>
    Private Function UpdateRecord(ByRef EventLogger As Diagnostics.EventLogger, _
                                  ByRef Database As BelviMex.Interop.quameTo.Database, _
                                    ByRef IDEFCoInf As BelviMex.Interop.quameTo.CoInf, _
                                    ByRef DBCoInf As BelviMex.Interop.quameTo.CoInf, _
                                    ByVal UpdateFields As Boolean, _
                                    ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As Boolean

        'This method updates a CoInf record that has already been identified by it's keys 
        Dim blnFieldChanged As Boolean = False

        If (IDEFCoInf.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
            ' Equal edit times count as stale too. With an incoming Edtm of 10:00 and a stored
            ' 10:05 nothing is written, the result is True and Error stays False. Without a
            ' supplied Edtm this check is skipped.
            If IDEFCoInf.Edtm <= DBCoInf.Edtm Then
                mstrLastMessage = "Stale CoInf data detected - Update Aborted"
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & _
                                     "Edit Times: IDEF[" & IDEFCoInf.Edtm.ToString & "] <= DB[" & DBCoInf.Edtm.ToString & "]", False)
                Return True
            End If
        End If

        ' When updates are disabled, the method returns True before any comparison, so no field is
        ' checked or logged.
        If Not UpdateFields Then
            'Record already exists and updates disabled by indicator paramter
            mstrLastMessage = "CoInf record found - Updates Disabled!"
            EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return True
        End If

        Try
            ' Each block below follows the same pattern: only fields supplied with UpdateField are
            ' compared, and blnFieldChanged records whether Edit is needed.
            If (IDEFCoInf.CrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBCoInf.Crtm <> IDEFCoInf.Crtm Then
                    blnFieldChanged = True
                    DBCoInf.Crtm = IDEFCoInf.Crtm
                    DBCoInf.CrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "CoInf.Crtm field updated!", False)
                End If
            End If

            If (IDEFCoInf.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBCoInf.Edtm <> IDEFCoInf.Edtm Then
                    blnFieldChanged = True
                    DBCoInf.Edtm = IDEFCoInf.Edtm
                    DBCoInf.EdtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "CoInf.Edtm field updated!", False)
                End If
            End If

            If (IDEFCoInf.TextFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBCoInf.Text <> IDEFCoInf.Text Then
                    blnFieldChanged = True
                    DBCoInf.Text = IDEFCoInf.Text
                    DBCoInf.TextFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "CoInf.Text field updated!", False)
                End If
            End If
            If (IDEFCoInf.AbbrFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBCoInf.Abbr <> IDEFCoInf.Abbr Then
                    blnFieldChanged = True
                    DBCoInf.Abbr = IDEFCoInf.Abbr
                    DBCoInf.AbbrFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "CoInf.Abbr field updated!", False)
                End If
            End If
            If (IDEFCoInf.FctrFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBCoInf.Fctr <> IDEFCoInf.Fctr Then
                    blnFieldChanged = True
                    DBCoInf.Fctr = IDEFCoInf.Fctr
                    DBCoInf.FctrFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "CoInf.Fctr field updated!", False)
                End If
            End If
            If (IDEFCoInf.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBCoInf.User <> IDEFCoInf.User Then
                    blnFieldChanged = True
                    DBCoInf.User = IDEFCoInf.User
                    DBCoInf.UserFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "CoInf.User field updated!", False)
                End If
            End If
            If (IDEFCoInf.DsblFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBCoInf.Dsbl <> IDEFCoInf.Dsbl Then
                    blnFieldChanged = True
                    DBCoInf.Dsbl = IDEFCoInf.Dsbl
                    DBCoInf.DsblFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "CoInf.Dsbl field updated!", False)
                End If
            End If
            If (IDEFCoInf.RfcFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBCoInf.Rfc <> IDEFCoInf.Rfc Then
                    blnFieldChanged = True
                    DBCoInf.Rfc = IDEFCoInf.Rfc
                    DBCoInf.RfcFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "CoInf.Rfc field updated!", False)
                End If
            End If

            If (IDEFCoInf.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBCoInf.User <> IDEFCoInf.User Then
                    blnFieldChanged = True
                    DBCoInf.User = IDEFCoInf.User
                    DBCoInf.UserFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "CoInf.User field updated!", False)
                End If
            End If


            ' If no supplied field differs from the database, Edit is not called and the result is
            ' True.
            If Not blnFieldChanged Then
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "The CoInf record matches the record in the database - no update performed", False)
                Return True
            End If
            If Not UpdateFields Then
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "The CoInf table not updated - UpdateFields Flag is False", False)
                Return True
            End If
            ' Edit is called on DBCoInf rather than on IDEFCoInf, so the write targets the row
            ' that Find located, with only the changed fields flagged.
            If Not DBCoInf.Edit(Database) Then
                mblnError = True
                mblnRetryDocument = True
                mstrLastMessage = "Unable to edit CoInf record.  Edit Failed!  Will Retry in 5 seconds." & vbCrLf & _
                     GetRecordDetail("CoInf.UpdateRecord", "Database", DBCoInf) & vbCrLf & _
                    mstrLastMessage

                ' An edit failure sets Error and retry together, like an insert failure.
                meStatusCode = StatusCodes.scUpdateFailure
                Return False
            Else
                EventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "CoInf record successfully updated", False)
                Return True
            End If
        Catch ex As Exception
            ' An exception during update sets Error as well as retry, like the Add exception path
            ' and unlike the Find exception path.
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Excepion updating CoInf record" & vbCrLf & _
                GetRecordDetail("CoInf.UpdateRecord", "Database", DBCoInf) & vbCrLf & _
                ex.Message & vbCrLf & _
                mstrLastMessage
            meStatusCode = StatusCodes.scUpdateRecordException
            Return False
        End Try


    End Function

    ''' <summary>
    ''' DBCoInf must hold the row loaded by Find. Every field of IDEFCoInf without the UpdateField
    ''' bit takes the stored value. For example, if only Text was supplied, all other listed fields
    ''' are copied from the database. Name is not merged, and Trtm is merged but not compared by
    ''' UpdateRecord.
    ''' </summary>
    Private Sub MergeRecords(ByRef IDEFCoInf As BelviMex.Interop.quameTo.CoInf, _
                             ByVal DBCoInf As BelviMex.Interop.quameTo.CoInf)

        'Replace CoInf.UpdateField-cleared properties with the DBCoInf values

        'If IDEF CoInf record property flag is UpdateField, the record property already has an expected value.
        'If IDEF CoInf record property flag is not UpdateField, move the value from the DBCoInf to CoInf
        ' to preserve the database value 
        If (IDEFCoInf.CoFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCoInf.Co = DBCoInf.Co
        End If
        If (IDEFCoInf.CrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCoInf.Crtm = DBCoInf.Crtm
        End If
        If (IDEFCoInf.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCoInf.Edtm = DBCoInf.Edtm
        End If
        If (IDEFCoInf.TextFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCoInf.Text = DBCoInf.Text
        End If
        If (IDEFCoInf.AbbrFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCoInf.Abbr = DBCoInf.Abbr
        End If
        If (IDEFCoInf.FctrFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCoInf.Fctr = DBCoInf.Fctr
        End If
        If (IDEFCoInf.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCoInf.User = DBCoInf.User
        End If
        If (IDEFCoInf.DsblFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCoInf.Dsbl = DBCoInf.Dsbl
        End If
        If (IDEFCoInf.RfcFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCoInf.Rfc = DBCoInf.Rfc
        End If
        If (IDEFCoInf.TrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCoInf.Trtm = DBCoInf.Trtm
        End If

    End Sub


    ''' <summary>
    ''' Returns True for any date in 1970 or earlier, meaning "no real date". The two exact values
    ''' 1960-12-31 23:59:59 and 1969-12-31 23:59:59 also return True, so they are not applied.
    ''' For example, 1970-06-01 returns True and is skipped, as is 1969-12-31 23:59:59.
    ''' </summary>
    Private Function IsDefaultDate(ByVal value As Date) As Boolean
        Dim dtDefaultOldLastMod As New Date(1960, 12, 31, 23, 59, 59)
        Dim dtDefaultNewLastMod As New Date(1969, 12, 31, 23, 59, 59)
        If value = dtDefaultOldLastMod Then Return True
        If value = dtDefaultNewLastMod Then Return True
        'return true if value is 1970 or earlier
        If value.Year <= 1970 Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Returns midnight on 1970-01-01, which IsDefaultDate reports as a default because its year is
    ''' 1970.
    ''' </summary>
    Private Function DefaultDate() As Date
        'Return a date to set as the default date
        Return DateSerial(1970, 1, 1)
    End Function

    ''' <summary>
    ''' Builds the multi-line dump used in the failure messages and find logs. A Nothing record
    ''' gives only the header line and "&lt;record empty&gt;". Otherwise the header runs straight
    ''' into the start marker on the same line, followed by one quoted line per field, converted
    ''' with ToString.
    ''' </summary>
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal CoInf As BelviMex.Interop.quameTo.CoInf) As String
        'Format the CoInf record fields
        If CoInf Is Nothing Then Return "Reported From: " & Section & " [" & Source & "]" & vbCrLf & "<record empty>"
        Return "Reported From: " & Section & " [" & Source & "]" & "--- start of CoInf record ---" & vbCrLf & _
                        "  CoInf.Co: '" & CoInf.Co.ToString() & "'" & vbCrLf & _
                        "  CoInf.Crtm: '" & CoInf.Crtm.ToString() & "'" & vbCrLf & _
                        "  CoInf.Edtm: '" & CoInf.Edtm.ToString() & "'" & vbCrLf & _
                        "  CoInf.Name: '" & CoInf.Name.ToString() & "'" & vbCrLf & _
                        "  CoInf.Text: '" & CoInf.Text.ToString() & "'" & vbCrLf & _
                        "  CoInf.Abbr: '" & CoInf.Abbr.ToString() & "'" & vbCrLf & _
                        "  CoInf.Fctr: '" & CoInf.Fctr.ToString() & "'" & vbCrLf & _
                        "  CoInf.User: '" & CoInf.User.ToString() & "'" & vbCrLf & _
                        "  CoInf.Dsbl: '" & CoInf.Dsbl.ToString() & "'" & vbCrLf & _
                        "  CoInf.Rfc: '" & CoInf.Rfc.ToString() & "'" & vbCrLf & _
                        "  CoInf.Trtm: '" & CoInf.Trtm.ToString() & "'" & vbCrLf & _
                        "--- end of CoInf record ---" & vbCrLf

    End Function

#End Region

End Class
