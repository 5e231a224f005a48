' Synchronizes one parsed PartLot record with its matching database row through a COM-created
' PartLot object. Process drives each call: it stamps caller-supplied times and user onto the
' incoming record, creates the database-side object, and asks FindRecord which path to take. That
' path is AddRecord for a missing row, MergeRecords followed by UpdateRecord for an existing one,
' or a logged skip. Every method writes the same four outcome fields, which Process resets at the
' start and callers read afterwards through the read-only properties. SubType separates a record
' that arrived as PartLot itself from one reached through another table, and that choice decides
' whether inserts, updates and fresh timestamps are allowed.
Imports BelviMex
Imports BelviMex.IDEF
Imports BelviMex.Interop.quameTo
Imports BelviMex.Diagnostics.EventLogger.EventSeverity


''' <summary>
''' Keeps the outcome of the most recent Process call in instance fields, so the properties must be
''' read before the same instance processes the next record.
''' </summary>
Friend Class UDIPartLot
    '+-----------------------------------------------------------------------------+
    '| Module-level Variable Declarations                                          |
    '+-----------------------------------------------------------------------------+
    Private mblnError As Boolean = False
    ''' <summary>
    ''' Failure paths put their own text in front and keep the previous message after it. So a
    ''' failed insert reads "Failure adding PartLot record..." followed by the record detail and
    ''' then "Performing Insert of PartLot record.".
    ''' </summary>
    Private mstrLastMessage As String = ""
    ''' <summary>
    ''' Set on find, add and edit exceptions, on add or edit failures, and when a record reached
    ''' through another table has no row yet.
    ''' </summary>
    Private mblnRetryDocument As Boolean
    ''' <summary>
    ''' Stays scNone on success. Each failure path stores its own code, and Process resets it to
    ''' scNone before it adds or updates, which replaces whatever FindRecord left there.
    ''' </summary>
    Private meStatusCode As StatusCodes = StatusCodes.scNone

    '+-----------------------------------------------------------------------------+
    '| Public Properties                                                           |
    '+-----------------------------------------------------------------------------+
    Friend ReadOnly Property [Error]() As Boolean
        Get
            ' Set by missing keys, an unrecognized find result, and add or edit failures or
            ' exceptions. A find exception leaves it False and only requests a retry.
            [Error] = mblnError
        End Get
    End Property

    Friend ReadOnly Property StatusCode() As StatusCodes
        Get
            ' Holds the specific reason, which can differ from the message, for example
            ' scMissingUniqueKey when the lot name is empty.
            StatusCode = meStatusCode
        End Get
    End Property

    Friend ReadOnly Property ErrorMessage() As String
        Get
            ' Can be non-empty after a successful call, for example "Record found in PartLot
            ' table" or "Performing Update on PartLot record", so test Error rather than whether
            ' this is empty.
            ErrorMessage = mstrLastMessage
        End Get
    End Property

    Friend ReadOnly Property RetryDocument() As Boolean
        Get
            ' Tells the caller the document may succeed on a later pass. A missing required key
            ' sets Error but leaves this False.
            RetryDocument = mblnRetryDocument
        End Get
    End Property

    '+-----------------------------------------------------------------------------+
    '| Process the IDEF record                                                     |
    '+-----------------------------------------------------------------------------+
    Friend Function Process(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As Database, ByRef IDEFPartLot As PartLot, ByRef DBSiteInf As SiteInf, ByRef DBPartDat As PartDat, ByRef DBPrcsDat As PrcsDat, ByRef DBUnitTyp As UnitTyp, ByVal UpdateFields As Boolean, ByVal SubType As String, ByRef DBUser As EmplInf, ByVal Crtm As Date, ByVal Edtm As Date) As Boolean

        '+-----------------------------------------------------------------------------+
        '| Initialize the error handler
        '+-----------------------------------------------------------------------------+
        mblnError = False
        ' Error, message, retry and StatusCode are cleared on every call.
        ' Returns True when the record is added, updated, already current, stale, has updates
        ' disabled, or was reached from another table and already exists; returns False otherwise.
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = StatusCodes.scNone

        ' All progress messages in this class use Information severity; only the unrecognized find
        ' result uses Failure.
        EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Processing PartLot record!", False)
        ' A missing record counts as success: nothing is created or queried, and the status stays
        ' scNone.
        If (IDEFPartLot Is Nothing) Then
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartLot record not available", False)
            Return True
        End If

        ' The comparison ignores case, so "partlot" also qualifies. Records reached through
        ' another table keep whatever times and user they were parsed with.
        If StrComp(SubType, "PartLot", CompareMethod.Text) = 0 Then
            ' set create and update times for PartLot record
            If (Not IsDefaultDate(Crtm)) Then
                ' ToUniversalTime treats a Local or Unspecified value as local time and shifts it,
                ' and leaves a Utc value unchanged. Setting UpdateField here is what later feeds
                ' Edtm into UpdateRecord's stale check.
                IDEFPartLot.Crtm = Crtm.ToUniversalTime
                IDEFPartLot.CrtmFlag = SQLFlagConstants.UpdateField
            End If
            If (Not IsDefaultDate(Edtm)) Then
                IDEFPartLot.Edtm = Edtm.ToUniversalTime
                IDEFPartLot.EdtmFlag = SQLFlagConstants.UpdateField
            End If
            ' set user field from the DBUser object if available
            If (Not DBUser Is Nothing) Then
                ' A user already flagged by the parsed record wins; DBUser only fills the field
                ' when the record does not carry one.
                If (IDEFPartLot.UserFlag And SQLFlagConstants.UpdateField) <> SQLFlagConstants.UpdateField Then
                    IDEFPartLot.User = DBUser.Empl
                    IDEFPartLot.UserFlag = SQLFlagConstants.UpdateField
                End If
            End If
        End If

        '+-----------------------------------------------------------------------------+
        '| Use Guid to force load from com object.                                     |
        '+-----------------------------------------------------------------------------+
        Dim DBPartLot As Interop.quameTo.PartLot = System.Activator.CreateInstance(System.Type.GetTypeFromCLSID(New Guid("F99AB0EF-09A8-4CB8-9D17-E7A74DDA23A2")))

        '+-----------------------------------------------------------------------------+
        '| Attempt to locate this record in the existing database                      |
        '+-----------------------------------------------------------------------------+
        Select Case FindRecord(EventLogger, Database, IDEFPartLot, DBPartLot, DBPartDat, SubType, DBUser)
            ' By the time FindRecord returns, it has loaded search keys into the new COM object
            ' and, on success, the stored row. For a missing key it has already chosen
            ' scMissingForeignKey or scMissingUniqueKey and left retry False.
            Case FindResults.MissingRequiredKey
                '+-----------------------------------------------------------------------------+
                '| Indicate an Error                                                           |
                '+-----------------------------------------------------------------------------+
                mblnError = True
                ' This replaces the more detailed message FindRecord built, but the detail is
                ' still in the event log entry FindRecord wrote.
                mstrLastMessage = "Missing Required Keys for PartLot record"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
                Process = False
            Case FindResults.RecordNotFound
                '+-----------------------------------------------------------------------------+
                '| If this record was sourced fromn another table - do not add it!             |
                '+-----------------------------------------------------------------------------+
                If SubType.Length > 0 And StrComp(SubType, "PartLot", CompareMethod.Text) <> 0 Then
                    ' A row is never inserted on behalf of another table. The document is flagged
                    ' for retry with scReferenceNotFound while Error stays False, so the caller
                    ' sees a retryable outcome rather than a failure.
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Add Record Skipped for PartLot because it was sourced from " & SubType & " table", False)
                    meStatusCode = StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    Process = False

                    '+-----------------------------------------------------------------------------+
                    '| Otherwise - Add New Record!                                                 |
                    '+-----------------------------------------------------------------------------+
                Else
                    ' Reached when SubType is empty or PartLot, so AddRecord only ever sees those
                    ' two values. Resetting to scNone drops the scRecordNotFound that FindRecord
                    ' stored.
                    mstrLastMessage = "Performing Insert of PartLot record."
                    meStatusCode = StatusCodes.scNone
                    Process = AddRecord(EventLogger, Database, IDEFPartLot, DBPartLot, SubType, DBSiteInf, DBPartDat, DBPrcsDat, DBUnitTyp, DBUser)
                End If
            Case FindResults.Success
                '+-----------------------------------------------------------------------------+
                '|  If this record was sourced from another table - do not Update it!          |
                '+-----------------------------------------------------------------------------+
                If SubType.Length > 0 And StrComp(SubType, "PartLot", CompareMethod.Text) <> 0 Then
                    ' Also reached without any query when FindRecord took its quick exit for an
                    ' empty name. In that case DBPartLot holds only the Part and Name search keys.
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Update Record Skipped for PartLot because it was sourced from " & SubType & " table", False)

                    '+-----------------------------------------------------------------------------+
                    '| Add VisionPQ PartLot and TimeStamp to RecordSet                             |
                    '+-----------------------------------------------------------------------------+
                    IDEFPartLot.AddRec(DBPartLot)
                    Process = True

                    '+-----------------------------------------------------------------------------+
                    '| Otherwise - Update Existing Record!                                         |
                    '+-----------------------------------------------------------------------------+
                Else
                    ' MergeRecords must run before UpdateRecord. It fills every field the XML did
                    ' not flag from the stored row, so IDEFPartLot describes the whole row while
                    ' UpdateRecord still compares only the flagged fields.
                    mstrLastMessage = "Performing Update on PartLot record"
                    MergeRecords(IDEFPartLot, DBPartLot)
                    meStatusCode = StatusCodes.scNone
                    Process = UpdateRecord(EventLogger, Database, IDEFPartLot, DBPartLot, DBSiteInf, DBPartDat, DBPrcsDat, DBUnitTyp, UpdateFields, DBUser)
                End If

            ' FindRecord has already stored the exception text and scFindRecordException. Nothing
            ' is logged on this path, so ErrorMessage is the only place the exception message
            ' appears.
            Case FindResults.FindException
                mblnRetryDocument = True
                Process = False

            ' FindRecord as written returns only the four values handled above. Every branch
            ' assigns Process instead of returning, so control always falls through to the
            ' ReleaseComObject call after the Select.
            Case Else
                mblnError = True
                mblnRetryDocument = False
                EventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
                meStatusCode = StatusCodes.scFindRecordException
                Process = False
        End Select

        '+-----------------------------------------------------------------------------+
        '| Release the DBPartLot object                                                |
        '+-----------------------------------------------------------------------------+
        System.Runtime.InteropServices.Marshal.ReleaseComObject(DBPartLot)

    End Function

    '+-----------------------------------------------------------------------------+
    '| Locate the PartLot record                                                   |
    '+-----------------------------------------------------------------------------+
    Private Function FindRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As Database, ByRef IDEFPartLot As PartLot, ByRef DBPartLot As PartLot, ByRef DBPartDat As PartDat, ByRef SubType As String, ByRef DBUser As EmplInf) As FindResults

        ' Two search forms exist. A nonzero Lot searches on Lot alone and ignores Part and Name.
        ' Otherwise Part and Name are both required, so Lot=0, DBPartDat.Part=42 and Name "A"
        ' search for Part=42 and Name="A".
        Try
            ' must specify lot or part, but part has unique key of name,
            ' so can locate a partlot with part or part and lot
            If IDEFPartLot.Lot <> 0 Then
                ' load the dbpartlot object, show that the record was
                ' located with the lot name
                DBPartLot.Lot = IDEFPartLot.Lot
                ' WhereEqual marks the field as a search criterion for the Find call below, as
                ' opposed to UpdateField, which marks a value to write.
                DBPartLot.LotFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
            Else
                ' The part always comes from the PartDat object and never from the parsed record's
                ' own Part value.
                If Not DBPartDat Is Nothing Then
                    If DBPartDat.Part = 0 Then
                        ' a part must be specified in order for
                        ' the lot name to be resolved
                        mstrLastMessage = "Missing Required key PartLot.Part"
                        EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & _
                            "Parsed " & GetRecordDetail("PartLot.FindRecord", "Parsed from XML", IDEFPartLot) & vbCrLf & _
                            "Search " & GetRecordDetail("PartLot.FindRecord", "Parsed from XML", DBPartLot), False)
                        meStatusCode = StatusCodes.scMissingForeignKey
                        Return FindResults.MissingRequiredKey
                    Else
                        ' A zero part counts as missing, so Part=0 returns MissingRequiredKey with
                        ' scMissingForeignKey before any query runs.
                        DBPartLot.Part = DBPartDat.Part
                        DBPartLot.PartFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
                        ' An empty name still adds an equality criterion on the empty string, but
                        ' a query only runs when SubType is empty or PartLot, and then it is
                        ' rejected just below.
                        If IDEFPartLot.Name.Length > 0 Then
                            ' to find the lot, compare the name
                            DBPartLot.Name = IDEFPartLot.Name
                            DBPartLot.NameFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
                            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Setting PartLot.Name = '" & IDEFPartLot.Name.ToString & "'", False)
                        Else
                            DBPartLot.Name = ""
                            DBPartLot.NameFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
                            ' look for a quick exit here
                            If SubType.Length > 0 And StrComp(SubType, "PartLot", CompareMethod.Text) <> 0 Then
                                ' this should probably be an insert, but nothing in here
                                ' that we can add.
                                ' but, perhaps, the table does exist
                                Return FindResults.Success
                            End If
                            ' For a top-level or untyped record, an empty name is a hard failure
                            ' with scMissingUniqueKey, and retry stays False.
                            mstrLastMessage = "Missing unique key PartLot.Name"
                            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & _
                                "Parsed " & GetRecordDetail("PartLot.FindRecord", "Parsed from XML", IDEFPartLot) & vbCrLf & _
                                "Search " & GetRecordDetail("PartLot.FindRecord", "Parsed from XML", DBPartLot), False)
                            meStatusCode = StatusCodes.scMissingUniqueKey
                            Return FindResults.MissingRequiredKey
                        End If
                    End If
                Else
                    ' no part dat? it's a required field!
                    mstrLastMessage = "Missing Required key PartLot.Part"
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & _
                        "Parsed " & GetRecordDetail("PartLot.FindRecord", "Parsed from XML", IDEFPartLot) & vbCrLf & _
                        "Search " & GetRecordDetail("PartLot.FindRecord", "Parsed from XML", DBPartLot), False)
                    meStatusCode = StatusCodes.scMissingForeignKey
                    Return FindResults.MissingRequiredKey
                End If
            End If
            ' A True result means DBPartLot now carries the stored row's values, which
            ' MergeRecords, UpdateRecord's comparisons and the stale check all read.
            If Not DBPartLot.Find(Database, 0) Then
                '+-----------------------------------------------------------------------------+
                '| Record was not found in the datanase                                    |
                '+-----------------------------------------------------------------------------+
                mstrLastMessage = "Record not found in PartLot table"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & _
                    "Parsed " & GetRecordDetail("PartLot.FindRecord", "Parsed from XML", IDEFPartLot) & vbCrLf & _
                    "Search " & GetRecordDetail("PartLot.FindRecord", "Parsed from XML", DBPartLot), False)
                ' The caller uses this result to choose between inserting and a retry. For the
                ' insert path Process replaces this code with scNone.
                meStatusCode = StatusCodes.scRecordNotFound
                Return FindResults.RecordNotFound

                '+-----------------------------------------------------------------------------+
                '| The record was located                                                      |
                '+-----------------------------------------------------------------------------+
            Else
                mstrLastMessage = "Record found in PartLot table"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
                Return FindResults.Success
            End If
        Catch exc As System.Exception

            '+-----------------------------------------------------------------------------+
            '| We have an internal error!                                                  |
            '+-----------------------------------------------------------------------------+
            mblnRetryDocument = True
            mstrLastMessage = "Exception during PartLot Find" & vbCrLf & _
                GetRecordDetail("PartLot.FindRecord", "Parsed from XML", IDEFPartLot) & vbCrLf & GetRecordDetail("PartLot.FindRecord", "Database", DBPartLot) & vbCrLf & exc.Message & vbCrLf & mstrLastMessage
            meStatusCode = StatusCodes.scFindRecordException
            Return FindResults.FindException
        End Try
    End Function

    '+-----------------------------------------------------------------------------+
    '| Add a new record to the database                                           |
    '+-----------------------------------------------------------------------------+
    Private Function AddRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As Database, ByRef IDEFPartLot As PartLot, ByRef DBPartLot As PartLot,
         ByRef SubType As String, ByRef DBSiteInf As SiteInf, ByRef DBPartDat As PartDat, ByRef DBPrcsDat As PrcsDat, ByRef DBUnitTyp As UnitTyp, ByRef DBUser As EmplInf) As Boolean

        ' The reference objects override any Part, Site, Prcs or Utyp the XML carried and mark
        ' each one for writing, so Add stores the resolved keys.
        Try
            ' see if there's a partdat record to use for
            ' looking up the part for our lot record.
            ' if it's not already set or the wrong value, replace it.
            If Not DBPartDat Is Nothing Then
                IDEFPartLot.Part = DBPartDat.Part
                IDEFPartLot.PartFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If
            If Not DBSiteInf Is Nothing Then
                IDEFPartLot.Site = DBSiteInf.Site
                IDEFPartLot.SiteFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If
            If Not DBPrcsDat Is Nothing Then
                IDEFPartLot.Prcs = DBPrcsDat.Prcs
                IDEFPartLot.PrcsFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If
            If Not DBUnitTyp Is Nothing Then
                IDEFPartLot.Utyp = DBUnitTyp.Utyp
                IDEFPartLot.UtypFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If

            '+-----------------------------------------------------------------------------+
            '| Validate this record has all of the required items
            '+-----------------------------------------------------------------------------+
            If IDEFPartLot.Site = 0 Then
                mblnError = True
                mstrLastMessage = "Record Missing Required PartLot.Site Key." & vbCrLf & GetRecordDetail("PartLot.AddRecord", "Parsed from XML", IDEFPartLot) & vbCrLf & mstrLastMessage
                ' helps the initial "top level" sources, which arent as likely to have alternate sources come later.
                ' if the required ref value comes out of nowhere at a child level, instead of the top level ("PartLot"), 
                ' then the "reason" can be changed back to "retry", since we have no more time to find the missing reference
                If SubType.Length > 0 Then
                    meStatusCode = StatusCodes.scMissingForeignKey
                    Return False
                End If
            End If

            ' set create and update times for new records,
            ' if the new record did not come from a parent table
            If Not (StrComp(SubType, "PartLot", CompareMethod.Text) = 0) Then
                IDEFPartLot.Crtm = Now.ToUniversalTime
                IDEFPartLot.CrtmFlag = SQLFlagConstants.UpdateField
                IDEFPartLot.Edtm = Now.ToUniversalTime
                IDEFPartLot.EdtmFlag = SQLFlagConstants.UpdateField
            End If

            ' The add option depends on whether the lot key is already known: a nonzero Lot passes
            ' a numeric option value, while a zero Lot passes NoAutomaticDate. Both failure paths
            ' set retry and scInsertFailure and differ only in message text.
            If IDEFPartLot.Lot <> 0 Then

                If Not IDEFPartLot.Add(Database, CType(&H60000000, DatabaseAddConstants)) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding PartLot record.  Will Retry." & vbCrLf & GetRecordDetail("PartLot.AddRecord", "Parsed from XML", IDEFPartLot) & vbCrLf & mstrLastMessage
                    meStatusCode = StatusCodes.scInsertFailure
                    Return False
                Else
                    ' A successful add with a known Lot writes this line as well as the general
                    ' success line below.
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartLot record successfully added to database", False)
                End If
            Else
                If Not IDEFPartLot.Add(Database, DatabaseAddConstants.NoAutomaticDate) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding PartLot record." & vbCrLf & GetRecordDetail("PartLot.AddRecord", "Parsed from XML", IDEFPartLot) & vbCrLf & mstrLastMessage
                    meStatusCode = StatusCodes.scInsertFailure
                    Return False
                End If
            End If

            'the record has been successfully saved to the database
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Record successfully saved to PartLot table.", False)

            ' Can return True while Error is still set from the missing-site check on an untyped
            ' record.
            Return True

        Catch exc As Exception
            '+-----------------------------------------------------------------------------+
            '| An error has occurred trying to insert the new record                      |
            '+-----------------------------------------------------------------------------+
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding PartLot record" & vbCrLf & GetRecordDetail("PartLot.AddRecord", "Parsed from XML", IDEFPartLot) & vbCrLf & exc.Message & vbCrLf & mstrLastMessage
            meStatusCode = StatusCodes.scInsertRecordException
            Return False
        End Try
    End Function

    '+-----------------------------------------------------------------------------+
    '| Update the data in the database with the information from the IDEF          |
    '+-----------------------------------------------------------------------------+
    Private Function UpdateRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As Database, ByRef IDEFPartLot As PartLot, ByRef DBPartLot As PartLot,
        ByRef DBSiteInf As SiteInf, ByRef DBPartDat As PartDat,
        ByRef DBPrcsDat As PrcsDat, ByRef DBUnitTyp As UnitTyp, ByVal UpdateFields As Boolean, ByRef DBUser As EmplInf) As Boolean

        ' Assigning Nothing to a Boolean gives False. The first flagged field whose value differs
        ' from the stored row turns it True, and only that triggers Edit.
        Dim blnRecordDifferences As Boolean = Nothing

        '+-----------------------------------------------------------------------------+
        '| Check for stale dta before executing a table update
        '+-----------------------------------------------------------------------------+
        If ((IDEFPartLot.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso (IDEFPartLot.Edtm <= DBPartLot.Edtm) Then
            mstrLastMessage = "Stale PartLot data detected - Update Aborted"
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & _
                "Edit Times: IDEF[" & IDEFPartLot.Edtm.ToString & "] <= DB[" & DBPartLot.Edtm.ToString & "]", False)
            Return True
        Else
            '+-----------------------------------------------------------------------------+
            '| Check the UpdateFields parameter prior to updating the data                         |
            '+-----------------------------------------------------------------------------+
            If Not UpdateFields Then
                mstrLastMessage = "PartLot record found - Updates Disabled!"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
                Return True
            End If
        End If
        Try
            ' These overrides match AddRecord's. Site, Prcs and Utyp have comparison blocks below;
            ' Part is set on the incoming record only.
            If Not DBPartDat Is Nothing Then
                IDEFPartLot.Part = DBPartDat.Part
                IDEFPartLot.PartFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If
            If Not DBSiteInf Is Nothing Then
                IDEFPartLot.Site = DBSiteInf.Site
                IDEFPartLot.SiteFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If
            If Not DBPrcsDat Is Nothing Then
                IDEFPartLot.Prcs = DBPrcsDat.Prcs
                IDEFPartLot.PrcsFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If
            If Not DBUnitTyp Is Nothing Then
                IDEFPartLot.Utyp = DBUnitTyp.Utyp
                IDEFPartLot.UtypFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If
            '+-----------------------------------------------------------------------------+
            '| Perform an update of the database with the new information                  |
            '+-----------------------------------------------------------------------------+
            If ((IDEFPartLot.CrtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) Then
                If (DateTime.Compare(DBPartLot.Crtm, IDEFPartLot.Crtm) <> 0) Then
                    blnRecordDifferences = True
                    DBPartLot.Crtm = IDEFPartLot.Crtm
                    DBPartLot.CrtmFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartLot.Crtm field updated!", False)
                End If
            End If
            ' Once the stale check has passed, a flagged Edtm is strictly newer than the stored
            ' one. So this block always fires, and a newer edit time alone is enough to cause an
            ' Edit.
            If ((IDEFPartLot.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) Then
                If (DateTime.Compare(DBPartLot.Edtm, IDEFPartLot.Edtm) <> 0) Then
                    blnRecordDifferences = True
                    DBPartLot.Edtm = IDEFPartLot.Edtm
                    DBPartLot.EdtmFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartLot.Edtm field updated!", False)
                End If
            End If
            ' After the SiteInf override above, this compares the resolved site, not the raw XML
            ' value.
            If ((IDEFPartLot.SiteFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) Then
                If (DBPartLot.Site <> IDEFPartLot.Site) Then
                    blnRecordDifferences = True
                    DBPartLot.Site = IDEFPartLot.Site
                    DBPartLot.SiteFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartLot.Site field updated!", False)
                End If
            End If
            ' Text, Abbr and other non-date fields use the <> operator, so equal values leave the
            ' stored row untouched even when flagged.
            If ((IDEFPartLot.TextFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) Then
                If (DBPartLot.Text <> IDEFPartLot.Text) Then
                    blnRecordDifferences = True
                    DBPartLot.Text = IDEFPartLot.Text
                    DBPartLot.TextFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartLot.Text field updated!", False)
                End If
            End If
            If ((IDEFPartLot.AbbrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) Then
                If (DBPartLot.Abbr <> IDEFPartLot.Abbr) Then
                    blnRecordDifferences = True
                    DBPartLot.Abbr = IDEFPartLot.Abbr
                    DBPartLot.AbbrFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartLot.Abbr field updated!", False)
                End If
            End If
            If ((IDEFPartLot.FctrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) Then
                If (DBPartLot.Fctr <> IDEFPartLot.Fctr) Then
                    blnRecordDifferences = True
                    DBPartLot.Fctr = IDEFPartLot.Fctr
                    DBPartLot.FctrFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartLot.Fctr field updated!", False)
                End If
            End If
            If ((IDEFPartLot.PrcsFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) Then
                If (DBPartLot.Prcs <> IDEFPartLot.Prcs) Then
                    blnRecordDifferences = True
                    DBPartLot.Prcs = IDEFPartLot.Prcs
                    DBPartLot.PrcsFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartLot.Prcs field updated!", False)
                End If
            End If
            If ((IDEFPartLot.SizeFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) Then
                If (DBPartLot.Size <> IDEFPartLot.Size) Then
                    blnRecordDifferences = True
                    DBPartLot.Size = IDEFPartLot.Size
                    DBPartLot.SizeFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartLot.Size field updated!", False)
                End If
            End If
            If ((IDEFPartLot.CostFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) Then
                If (DBPartLot.Cost <> IDEFPartLot.Cost) Then
                    blnRecordDifferences = True
                    DBPartLot.Cost = IDEFPartLot.Cost
                    DBPartLot.CostFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartLot.Cost field updated!", False)
                End If
            End If
            ' Hold, Rtest, Ctest, Rcpnt, Ccpnt and Closed are all date fields and use the same
            ' tick comparison as Crtm and Edtm.
            If ((IDEFPartLot.HoldFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) Then
                If (DateTime.Compare(DBPartLot.Hold, IDEFPartLot.Hold) <> 0) Then
                    blnRecordDifferences = True
                    DBPartLot.Hold = IDEFPartLot.Hold
                    DBPartLot.HoldFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartLot.Hold field updated!", False)
                End If
            End If
            If ((IDEFPartLot.RtestFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) Then
                If (DateTime.Compare(DBPartLot.Rtest, IDEFPartLot.Rtest) <> 0) Then
                    blnRecordDifferences = True
                    DBPartLot.Rtest = IDEFPartLot.Rtest
                    DBPartLot.RtestFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartLot.Rtest field updated!", False)
                End If
            End If
            If ((IDEFPartLot.CtestFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) Then
                If (DateTime.Compare(DBPartLot.Ctest, IDEFPartLot.Ctest) <> 0) Then
                    blnRecordDifferences = True
                    DBPartLot.Ctest = IDEFPartLot.Ctest
                    DBPartLot.CtestFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartLot.Ctest field updated!", False)
                End If
            End If
            If ((IDEFPartLot.RcpntFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) Then
                If (DateTime.Compare(DBPartLot.Rcpnt, IDEFPartLot.Rcpnt) <> 0) Then
                    blnRecordDifferences = True
                    DBPartLot.Rcpnt = IDEFPartLot.Rcpnt
                    DBPartLot.RcpntFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartLot.Rcpnt field updated!", False)
                End If
            End If
            If ((IDEFPartLot.CcpntFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) Then
                If (DateTime.Compare(DBPartLot.Ccpnt, IDEFPartLot.Ccpnt) <> 0) Then
                    blnRecordDifferences = True
                    DBPartLot.Ccpnt = IDEFPartLot.Ccpnt
                    DBPartLot.CcpntFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartLot.Ccpnt field updated!", False)
                End If
            End If
            If ((IDEFPartLot.ClosedFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) Then
                If (DateTime.Compare(DBPartLot.Closed, IDEFPartLot.Closed) <> 0) Then
                    blnRecordDifferences = True
                    DBPartLot.Closed = IDEFPartLot.Closed
                    DBPartLot.ClosedFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartLot.Closed field updated!", False)
                End If
            End If
            ' The user flag can come from the XML or from DBUser in Process. Either way the user
            ' is only written when it differs from the stored user.
            If ((IDEFPartLot.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) Then
                If (DBPartLot.User <> IDEFPartLot.User) Then
                    blnRecordDifferences = True
                    DBPartLot.User = IDEFPartLot.User
                    DBPartLot.UserFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartLot.User field updated!", False)
                End If
            End If
            If ((IDEFPartLot.DsblFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) Then
                If (DBPartLot.Dsbl <> IDEFPartLot.Dsbl) Then
                    blnRecordDifferences = True
                    DBPartLot.Dsbl = IDEFPartLot.Dsbl
                    DBPartLot.DsblFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartLot.Dsbl field updated!", False)
                End If
            End If
            If ((IDEFPartLot.RfcFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) Then
                If (DBPartLot.Rfc <> IDEFPartLot.Rfc) Then
                    blnRecordDifferences = True
                    DBPartLot.Rfc = IDEFPartLot.Rfc
                    DBPartLot.RfcFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartLot.Rfc field updated!", False)
                End If
            End If
            If ((IDEFPartLot.QuantityFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) Then
                If (DBPartLot.Quantity <> IDEFPartLot.Quantity) Then
                    blnRecordDifferences = True
                    DBPartLot.Quantity = IDEFPartLot.Quantity
                    DBPartLot.QuantityFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartLot.Quantity field updated!", False)
                End If
            End If
            ' Utyp is flagged whenever a UnitTyp object was supplied, so that object's value
            ' replaces the stored one if they differ.
            If ((IDEFPartLot.UtypFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) Then
                If (DBPartLot.Utyp <> IDEFPartLot.Utyp) Then
                    blnRecordDifferences = True
                    DBPartLot.Utyp = IDEFPartLot.Utyp
                    DBPartLot.UtypFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartLot.Utyp field updated!", False)
                End If
            End If
            If ((IDEFPartLot.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) Then
                If (DBPartLot.User <> IDEFPartLot.User) Then
                    blnRecordDifferences = True
                    DBPartLot.User = IDEFPartLot.User
                    DBPartLot.UserFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartLot.User field updated!", False)
                End If
            End If


            ' No differing flagged field means no database call; the stored row is already current
            ' and the call succeeds.
            If Not blnRecordDifferences Then
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The PartLot record matches the record in the database - no update performed", False)
                Return True
            Else
                If Not UpdateFields Then
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The PartLot table not updated - UpdateFields Flag is False", False)
                    Return True
                Else
                    ' Edit writes the database object that was loaded by Find, carrying
                    ' UpdateField flags only on the fields changed above. A False result requests
                    ' a retry with scUpdateFailure.
                    If Not DBPartLot.Edit(Database) Then
                        mblnError = True
                        mblnRetryDocument = True
                        mstrLastMessage = "Unable to edit PartLot record.  Edit Failed!  Will Retry in 5 seconds." & vbCrLf & _
                            GetRecordDetail("PartLot.UpdateRecord", "Database", DBPartLot) & vbCrLf & mstrLastMessage
                        meStatusCode = StatusCodes.scUpdateFailure
                        Return False
                    Else
                        '+-----------------------------------------------------------------------------+
                        '| The record has been successfully updated in the Database                    |
                        '+-----------------------------------------------------------------------------+
                        EventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartLot record successfully updated", False)
                        Return True
                    End If
                End If
            End If
        Catch exc As System.Exception
            '+-----------------------------------------------------------------------------+
            '| An error has occurred trying to update the existing record                  |
            '+-----------------------------------------------------------------------------+
            mblnError = True
            ' Retry is requested for any exception in the overrides, the comparisons or Edit. The
            ' detail shows the database object as it stood when the exception occurred.
            mblnRetryDocument = True
            mstrLastMessage = "Excepion updating PartLot record" & vbCrLf & GetRecordDetail("PartLot.UpdateRecord", "Database", DBPartLot) & vbCrLf & exc.Message & vbCrLf & mstrLastMessage
            meStatusCode = StatusCodes.scUpdateRecordException
            Return False
        End Try
    End Function

    '+-----------------------------------------------------------------------------+
    '| Merge the XML record with the DB record                                     |
    '+-----------------------------------------------------------------------------+
    Private Sub MergeRecords(ByRef IDEFPartLot As PartLot, ByVal DBPartLot As PartLot)
        ' Fills each field that the XML did not flag with the stored value. The flags themselves
        ' are untouched, so merged fields stay out of UpdateRecord's comparisons and are never
        ' written back. Part and Name are not merged.
        If (IDEFPartLot.LotFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartLot.Lot = DBPartLot.Lot
        End If
        If (IDEFPartLot.CrtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartLot.Crtm = DBPartLot.Crtm
        End If
        ' An unflagged Edtm takes the stored time here, but the stale check still skips it because
        ' that check requires the flag.
        If (IDEFPartLot.EdtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartLot.Edtm = DBPartLot.Edtm
        End If
        If (IDEFPartLot.SiteFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartLot.Site = DBPartLot.Site
        End If
        If (IDEFPartLot.TextFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartLot.Text = DBPartLot.Text
        End If
        If (IDEFPartLot.AbbrFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartLot.Abbr = DBPartLot.Abbr
        End If
        If (IDEFPartLot.FctrFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartLot.Fctr = DBPartLot.Fctr
        End If
        If (IDEFPartLot.PrcsFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartLot.Prcs = DBPartLot.Prcs
        End If
        If (IDEFPartLot.SizeFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartLot.Size = DBPartLot.Size
        End If
        If (IDEFPartLot.CostFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartLot.Cost = DBPartLot.Cost
        End If
        If (IDEFPartLot.HoldFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartLot.Hold = DBPartLot.Hold
        End If
        If (IDEFPartLot.RtestFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartLot.Rtest = DBPartLot.Rtest
        End If
        If (IDEFPartLot.CtestFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartLot.Ctest = DBPartLot.Ctest
        End If
        If (IDEFPartLot.RcpntFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartLot.Rcpnt = DBPartLot.Rcpnt
        End If
        If (IDEFPartLot.CcpntFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartLot.Ccpnt = DBPartLot.Ccpnt
        End If
        If (IDEFPartLot.ClosedFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartLot.Closed = DBPartLot.Closed
        End If
        If (IDEFPartLot.UserFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartLot.User = DBPartLot.User
        End If
        If (IDEFPartLot.DsblFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartLot.Dsbl = DBPartLot.Dsbl
        End If
        If (IDEFPartLot.RfcFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartLot.Rfc = DBPartLot.Rfc
        End If
        If (IDEFPartLot.QuantityFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartLot.Quantity = DBPartLot.Quantity
        End If
        If (IDEFPartLot.UtypFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartLot.Utyp = DBPartLot.Utyp
        End If
        ' Trtm is merged and printed in record details, but UpdateRecord has no comparison block
        ' for it.
        If (IDEFPartLot.TrtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFPartLot.Trtm = DBPartLot.Trtm
        End If
    End Sub

    '+-----------------------------------------------------------------------------+
    '| Is the record date / time value the default "NoDateTime" value?             |
    '+-----------------------------------------------------------------------------+
    Private Function IsDefaultDate(ByVal value As Date) As Boolean
        ' Any date in or before 1970 counts as default, including these two exact instants. For
        ' example, 1970-01-01 00:00:00, 1965-06-01 and 1969-12-31 23:59:59 return True and
        ' are ignored by Process. Any date in 1971 or later returns False and is applied.
        ' Equality uses ticks only, so Kind does not matter.
        Dim DateDbNoDateTime As Date = New Date(1960, 12, 31, 23, 59, 59)
        ' Either exact value, or any value in a year up to 1970, makes Process ignore the caller's
        ' time and keep the record's own.
        Dim DateDbNoDateTime2 As Date = New Date(1969, 12, 31, 23, 59, 59)

        If value = DateDbNoDateTime Then Return True
        If value = DateDbNoDateTime2 Then Return True
        If value.Year <= 1970 Then Return True

        Return False
    End Function

    '+-----------------------------------------------------------------------------+
    '| Return the default date                      |
    '+-----------------------------------------------------------------------------+
    Private Function DefaultDate() As Date
        ' DateSerial gives midnight with no time part, and IsDefaultDate reports this value as
        ' default.
        DefaultDate = DateSerial(1970, 1, 1)
    End Function

    '+-----------------------------------------------------------------------------+
    '| Get the record information in a string                                      |
    '+-----------------------------------------------------------------------------+
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal PartLot As PartLot) As String

        ' check the passed record
        If (PartLot Is Nothing) Then
            ' Callers can pass a record they have not yet checked, so a missing record still
            ' yields a labeled line instead of an exception.
            Return "Reported From: " & Section & " [" & Source & "]" & vbCrLf & "<record empty>"
        End If

        ' record was available
        Return "Reported From: " & Section & " [" & Source & "]" & _
            "--- start of PartLot record ---" & vbCrLf & _
            "  PartLot.Lot: '" & PartLot.Lot.ToString & "'" & vbCrLf & _
            "  PartLot.Crtm: '" & PartLot.Crtm.ToString & "'" & vbCrLf & _
            "  PartLot.Edtm: '" & PartLot.Edtm.ToString & "'" & vbCrLf & _
            "  PartLot.Site: '" & PartLot.Site.ToString & "'" & vbCrLf & _
            "  PartLot.Part: '" & PartLot.Part.ToString & "'" & vbCrLf & _
            "  PartLot.Name: '" & PartLot.Name.ToString & "'" & vbCrLf & _
            "  PartLot.Text: '" & PartLot.Text.ToString & "'" & vbCrLf & _
            "  PartLot.Abbr: '" & PartLot.Abbr.ToString & "'" & vbCrLf & _
            "  PartLot.Fctr: '" & PartLot.Fctr.ToString & "'" & vbCrLf & _
            "  PartLot.Prcs: '" & PartLot.Prcs.ToString & "'" & vbCrLf & _
            "  PartLot.Size: '" & PartLot.Size.ToString & "'" & vbCrLf & _
            "  PartLot.Cost: '" & PartLot.Cost.ToString & "'" & vbCrLf & _
            "  PartLot.Hold: '" & PartLot.Hold.ToString & "'" & vbCrLf & _
            "  PartLot.Rtest: '" & PartLot.Rtest.ToString & "'" & vbCrLf & _
            "  PartLot.Ctest: '" & PartLot.Ctest.ToString & "'" & vbCrLf & _
            "  PartLot.Rcpnt: '" & PartLot.Rcpnt.ToString & "'" & vbCrLf & _
            "  PartLot.Ccpnt: '" & PartLot.Ccpnt.ToString & "'" & vbCrLf & _
            "  PartLot.Closed: '" & PartLot.Closed.ToString & "'" & vbCrLf & _
            "  PartLot.User: '" & PartLot.User.ToString & "'" & vbCrLf & _
            "  PartLot.Dsbl: '" & PartLot.Dsbl.ToString & "'" & vbCrLf & _
            "  PartLot.Rfc: '" & PartLot.Rfc.ToString & "'" & vbCrLf & _
            "  PartLot.Quantity: '" & PartLot.Quantity.ToString & "'" & vbCrLf & _
            "  PartLot.Utyp: '" & PartLot.Utyp.ToString & "'" & vbCrLf & _
            "  PartLot.Trtm: '" & PartLot.Trtm.ToString & "'" & vbCrLf & _
            "--- end of PartLot record ---" & vbCrLf
    End Function
End Class
