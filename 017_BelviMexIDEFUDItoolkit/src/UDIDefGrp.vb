' Imports one DefGrp record from a parsed document into the database. Process first clears the
' per-call status. When the subtype is DefGrp it stamps the record with the supplied times and
' user. It then asks FindRecord to look up a matching row and, based on the result and the
' subtype, inserts through AddRecord, merges and updates through MergeRecords and UpdateRecord, or
' skips the write. Every step reports through four shared fields that callers read through the
' read-only properties after Process returns. A field takes part in a write only when its flag
' property carries UpdateField.
Option Strict On
Option Explicit On

Friend Class UDIDefGrp

    '' Object local storage

    Private mblnError As Boolean = False                        '' Toolkit.Error Flag
    ''' <summary>
    ''' Failure paths put new text in front of the existing value, so one call can build up context.
    ''' For example, "Performing Insert of DefGrp record." ends up at the tail of an insert failure
    ''' message.
    ''' </summary>
    Private mstrLastMessage As String = ""                      '' Toolkit.ErrorMessage
    ''' <summary>
    ''' Set True for a missing reference row, any find exception and every insert or update failure,
    ''' so the caller can resubmit the document later.
    ''' </summary>
    Private mblnRetryDocument As Boolean                        '' Was Processing aborted with the expectation that repeats may succeed
    ''' <summary>
    ''' Left at scNone on success paths. Each failure branch sets its own code before returning.
    ''' </summary>
    Private meStatusCode As UDIToolkit.StatusCodes = UDIToolkit.StatusCodes.scNone

    '' Object Public Interface (Internal)

    Friend ReadOnly Property [Error]() As Boolean
        Get
            [Error] = mblnError
        End Get
    End Property

    Friend ReadOnly Property StatusCode() As UDIToolkit.StatusCodes
        Get
            StatusCode = meStatusCode
        End Get
    End Property

    Friend ReadOnly Property ErrorMessage() As String
        Get
            ErrorMessage = mstrLastMessage
        End Get
    End Property

    Friend ReadOnly Property RetryDocument() As Boolean
        Get
            Return mblnRetryDocument
        End Get
    End Property

    ''' <summary>
    ''' Returns True when there is nothing more to do. That includes a null record, a skipped
    ''' update, stale data and disabled updates. False means the caller should check Error,
    ''' RetryDocument and StatusCode. The reference parameters are never reassigned here.
    ''' </summary>
    Friend Function Process(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As BelviMex.Interop.quameTo.Database, ByRef IDEFDefGrp As BelviMex.Interop.quameTo.DefGrp, ByVal UpdateFields As Boolean, ByVal SubType As String, ByRef DBUser As BelviMex.Interop.quameTo.EmplInf, ByVal Crtm As Date, ByVal Edtm As Date) As Boolean

        '' Verify needed data obtained

        mblnError = False
        ' All four status fields are reset at the start so that values from an earlier record
        ' handled by the same instance cannot leak into this result.
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = UDIToolkit.StatusCodes.scNone

        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Processing DefGrp record!", False)

        ' A missing record counts as success with status scNone, because there is nothing to
        ' import.
        If IDEFDefGrp Is Nothing Then
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefGrp record not available", False)
            Return True
        End If

        ' Times and user are applied only when the record comes from its own DefGrp source.
        ' CompareMethod.Text makes the match case-insensitive, so "defgrp" also qualifies.
        If StrComp(SubType, "DefGrp", CompareMethod.Text) = 0 Then

            '' CRTM
            If Not IsDefaultDate(Crtm) Then
                ' IsDefaultDate rejects any date in or before 1970, so such a Crtm leaves both the
                ' field and its flag untouched. A real date is converted to UTC and flagged so
                ' that later writes include it.
                IDEFDefGrp.Crtm = Crtm.ToUniversalTime()
                IDEFDefGrp.CrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If

            '' EDTM
            If Not IsDefaultDate(Edtm) Then
                IDEFDefGrp.Edtm = Edtm.ToUniversalTime()
                IDEFDefGrp.EdtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If

            '' USER
            If Not DBUser Is Nothing Then
                ' The logged-in user is applied only if the document did not already flag a User
                ' value, so a user given in the document wins.
                If Not ((IDEFDefGrp.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) Then
                    IDEFDefGrp.User = DBUser.Empl
                    IDEFDefGrp.UserFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                End If
            End If
        End If

        '' Look for an existing Record in DefGrp

        Dim blnResult As Boolean
        ' Serves first as the search criteria object and, after a successful Find, as the holder
        ' of the database row that the update compares against. It is released after the Select.
        Dim DBDefGrp As New BelviMex.Interop.quameTo.DefGrp
        Select Case FindRecord(EventLogger, Database, IDEFDefGrp, DBDefGrp, SubType, DBUser)
            Case UDIToolkit.FindResults.MissingRequiredKey
                mblnError = True
                mstrLastMessage = "Missing Required Keys for DefGrp record"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
                blnResult = False
            Case UDIToolkit.FindResults.RecordNotFound
                ' A non-empty subtype other than DefGrp means this record is only a reference from
                ' another table. A missing row is then reported as scReferenceNotFound with retry,
                ' in the hope that another document creates it first. An empty subtype falls
                ' through to an insert.
                If SubType.Length > 0 And StrComp(SubType, "DefGrp", CompareMethod.Text) <> 0 Then
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Add Record Skipped for DefGrp because it was sourced from " + SubType + " table", False)
                    Me.meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    blnResult = False
                Else
                    '' Add This Record to DefGrp
                    mstrLastMessage = "Performing Insert of DefGrp record."
                    ' FindRecord left scRecordNotFound here, so the code is cleared before the
                    ' insert decides the final status.
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    blnResult = AddRecord(EventLogger, Database, IDEFDefGrp, DBDefGrp, SubType, DBUser)
                End If
            Case UDIToolkit.FindResults.Success
                ' The same subtype rule as above. Only DefGrp-sourced or subtype-less records may
                ' overwrite an existing row.
                If SubType.Length > 0 And StrComp(SubType, "DefGrp", CompareMethod.Text) <> 0 Then
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Update Record Skipped for DefGrp because it was sourced from " + SubType + " table", False)

                    '' skip update, but add the dbdefgrp parent values, because other records may depend on this data for foreign keys
                    IDEFDefGrp.AddRec(DBDefGrp)
                    blnResult = True
                Else
                    '' Update existing record in DefGrp
                    mstrLastMessage = "Performing Update on DefGrp record"

                    '' copy data from database to fill in mising fields
                    MergeRecords(IDEFDefGrp, DBDefGrp)

                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    ' MergeRecords runs first so the document object carries database values for
                    ' unspecified fields. Those merged fields keep a flag without UpdateField, so
                    ' UpdateRecord neither compares nor writes them. If Edtm was not flagged, the
                    ' stale-data check is also skipped.
                    blnResult = UpdateRecord(EventLogger, Database, IDEFDefGrp, DBDefGrp, UpdateFields, DBUser)
                End If
            ' FindRecord's catch has already filled the message and set scFindRecordException.
            ' Error is not set on this path.
            Case UDIToolkit.FindResults.FindException
                mblnRetryDocument = True
                blnResult = False
            Case Else
                '' This should never happen
                mblnError = True
                mblnRetryDocument = False
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
                meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
                blnResult = False
        End Select

        ' The interop object created above is released explicitly instead of being left for the
        ' garbage collector.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(DBDefGrp)

        Return blnResult

    End Function

    '' Internal Module Functions

    Private Function FindRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As BelviMex.Interop.quameTo.Database, ByRef IDEFDefGrp As BelviMex.Interop.quameTo.DefGrp, ByRef DBDefGrp As BelviMex.Interop.quameTo.DefGrp, ByRef SubType As String, ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As UDIToolkit.FindResults

        ' Dfgp takes precedence over Name. A non-zero Dfgp is the only search term, even when Name
        ' is also filled. Name is used only when Dfgp is 0.
        Try
            '' Determine the search parameters to use for
            '' locating the record in the database
            '' Search using DfgrpID if provided

            If IDEFDefGrp.Dfgp <> 0 Then
                DBDefGrp.Dfgp = IDEFDefGrp.Dfgp
                DBDefGrp.DfgpFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual

            ElseIf IDEFDefGrp.Name.Length > 0 Then
                DBDefGrp.Name = IDEFDefGrp.Name
                DBDefGrp.NameFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Setting DefGrp.Name = '" + IDEFDefGrp.Name.ToString() + "'", False)

            Else
                ' With no key at all, a non-DefGrp subtype returns Success without calling Find.
                ' Process then passes this unfilled search object to IDEFDefGrp.AddRec. A DefGrp
                ' or empty subtype gets scMissingUniqueKey instead.
                DBDefGrp.Name = ""
                DBDefGrp.NameFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual

                If SubType.Length > 0 And (StrComp(SubType, "DefGrp", CompareMethod.Text) <> 0) Then
                    '' accept empty name if it comes from a data source other than DefGrp
                    '' because we only need the matching PK value, which may have been previously imported
                    Return UDIToolkit.FindResults.Success

                Else
                    mstrLastMessage = "Missing unique key DefGrp.Name"
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage + ControlChars.NewLine + "Parsed " + GetRecordDetail("DefGrp.FindRecord", "Parsed from XML", IDEFDefGrp) + ControlChars.NewLine + "Search " + GetRecordDetail("DefGrp.FindRecord", "Parsed from XML", DBDefGrp), False)
                    meStatusCode = UDIToolkit.StatusCodes.scMissingUniqueKey
                    Return UDIToolkit.FindResults.MissingRequiredKey

                End If
            End If

            ' On success DBDefGrp holds the matched row, which UpdateRecord and MergeRecords read
            ' field by field.
            If Not DBDefGrp.Find(Database, 0) Then
                mstrLastMessage = "Record not found in DefGrp table"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage + ControlChars.NewLine + "Parsed " + GetRecordDetail("DefGrp.FindRecord", "Parsed from XML", IDEFDefGrp) + ControlChars.NewLine + "Search " + GetRecordDetail("DefGrp.FindRecord", "Parsed from XML", DBDefGrp), False)
                meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
                Return UDIToolkit.FindResults.RecordNotFound
            Else
                mstrLastMessage = "Record found in DefGrp table"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
                Return UDIToolkit.FindResults.Success
            End If
        Catch Ex As Exception
            ' Sets retry and scFindRecordException but not Error. The message puts both record
            ' dumps and the exception text in front of any earlier message.
            mblnRetryDocument = True
            mstrLastMessage = "Exception during DefGrp Find" + ControlChars.NewLine + GetRecordDetail("DefGrp.FindRecord", "Parsed from XML", IDEFDefGrp) + ControlChars.NewLine + GetRecordDetail("DefGrp.FindRecord", "Database", DBDefGrp) + ControlChars.NewLine + Ex.Message + ControlChars.NewLine + mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return UDIToolkit.FindResults.FindException
        End Try

    End Function

    ''' <summary>
    ''' Inserts the document record itself rather than DBDefGrp, choosing the Add option by whether
    ''' Dfgp is supplied.
    ''' </summary>
    Private Function AddRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As BelviMex.Interop.quameTo.Database, ByRef IDEFDefGrp As BelviMex.Interop.quameTo.DefGrp, ByRef DBDefGrp As BelviMex.Interop.quameTo.DefGrp, ByRef SubType As String, ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As Boolean
        Try

            ' Process reaches this method only with an empty or DefGrp subtype, so this branch
            ' runs for an empty subtype. The Crtm and Edtm set in Process are then replaced by the
            ' current UTC time.
            If StrComp(SubType, "DefGrp", CompareMethod.Text) <> 0 Then
                '' Insert when DefGrp is a Sub Process is a forced insert... Overwrites these values
                IDEFDefGrp.Crtm = Now.ToUniversalTime()
                IDEFDefGrp.CrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                IDEFDefGrp.Edtm = Now.ToUniversalTime()
                IDEFDefGrp.EdtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField

            End If

            '' save the record to the database

            If IDEFDefGrp.Dfgp <> 0 Then
                '' DefGrp record contains Dfgp field (IDEF data source might not have used this field)
                If Not IDEFDefGrp.Add(Database, CType(1610612736, BelviMex.Interop.quameTo.DatabaseAddConstants)) Then
                    '' problem saving record
                    mblnError = True
                    ' Both Add failure branches set Error, retry and scInsertFailure, then return
                    ' False with the record dump in front of the prior message.
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding DefGrp record.  Will Retry." + ControlChars.NewLine + GetRecordDetail("DefGrp.AddRecord", "Parsed from XML", IDEFDefGrp) + ControlChars.NewLine + mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                Else
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefGrp record successfully added to database", False)
                End If
            Else
                '' DefGrp record does not contain Dfgp field (IDEF data source is something like VC-Factor)
                If Not IDEFDefGrp.Add(Database, BelviMex.Interop.quameTo.DatabaseAddConstants.NoAutomaticDate) Then
                    '' problem saving record
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding DefGrp record." + ControlChars.NewLine + GetRecordDetail("DefGrp.AddRecord", "Parsed from XML", IDEFDefGrp) + ControlChars.NewLine + mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
            End If

            '' The record has been successfully inserted
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Record successfully saved to DefGrp table.", False)
            ' Reached only after one of the two Add calls returned True.
            Return True

        Catch Ex As Exception
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding DefGrp record" + ControlChars.NewLine + GetRecordDetail("DefGrp.AddRecord", "Parsed from XML", IDEFDefGrp) + ControlChars.NewLine + Ex.Message + ControlChars.NewLine + mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Order matters: stale check, then the UpdateFields gate, then per-field comparison, then one
    ''' Edit call. The first two return True without writing, so they are not treated as errors.
    ''' </summary>
    Private Function UpdateRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As BelviMex.Interop.quameTo.Database, ByRef IDEFDefGrp As BelviMex.Interop.quameTo.DefGrp, ByRef DBDefGrp As BelviMex.Interop.quameTo.DefGrp, ByVal UpdateFields As Boolean, ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As Boolean

        '' Ensure the IDEF record is newer then the Database record

        If (IDEFDefGrp.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then

            '' The edit time of the IDEF record has been specified

            If IDEFDefGrp.Edtm <= DBDefGrp.Edtm Then

                '' The record in the idef document is not newer than the record
                '' in the database and therefore we should not alter the record.

                mstrLastMessage = "Stale DefGrp data detected - Update Aborted"
                ' The test is <=, so a document Edtm equal to the database Edtm also counts as
                ' stale and stops the update.
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage + ControlChars.NewLine + "Edit Times: IDEF[" + IDEFDefGrp.Edtm.ToString + "] <= DB[" + DBDefGrp.Edtm.ToString + "]", False)
                Return True

            End If
        End If

        '' See if we are allowed to update the fields
        '' We do this late since we wanted to make sure our records
        '' are in sync even if we can't save new values.

        If Not UpdateFields Then
            ' Disabled updates are a normal outcome. The record was found and merged, so True is
            ' returned.
            mstrLastMessage = "DefGrp record found - Updates Disabled!"
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return True
        End If

        ' Starts False and becomes True only when a flagged document field differs from the
        ' database value. This decides whether Edit is called at all.
        Dim blnFound As Boolean
        Try
            '' Only Update Fields that have been specified in the IDEF Document
            '' Any fields not specified will contain a 0 in the Flag property
            '' which will prevent an update.

            '' CRTM
            If (IDEFDefGrp.CrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                ' Only changed fields get UpdateField on DBDefGrp. DBDefGrp still carries the
                ' search flag set in FindRecord. Name, the search field, is not among the compared
                ' fields.
                If DBDefGrp.Crtm <> IDEFDefGrp.Crtm Then
                    blnFound = True
                    DBDefGrp.Crtm = IDEFDefGrp.Crtm
                    DBDefGrp.CrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefGrp.Crtm field updated!", False)
                End If
            End If

            '' EDTM
            If (IDEFDefGrp.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBDefGrp.Edtm <> IDEFDefGrp.Edtm Then
                    blnFound = True
                    DBDefGrp.Edtm = IDEFDefGrp.Edtm
                    DBDefGrp.EdtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefGrp.Edtm field updated!", False)
                End If
            End If

            '' TEXT
            If (IDEFDefGrp.TextFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBDefGrp.Text <> IDEFDefGrp.Text Then
                    blnFound = True
                    DBDefGrp.Text = IDEFDefGrp.Text
                    DBDefGrp.TextFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefGrp.Text field updated!", False)
                End If
            End If

            '' ABBR
            If (IDEFDefGrp.AbbrFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBDefGrp.Abbr <> IDEFDefGrp.Abbr Then
                    blnFound = True
                    DBDefGrp.Abbr = IDEFDefGrp.Abbr
                    DBDefGrp.AbbrFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefGrp.Abbr field updated!", False)
                End If
            End If

            '' FCTR
            If (IDEFDefGrp.FctrFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBDefGrp.Fctr <> IDEFDefGrp.Fctr Then
                    blnFound = True
                    DBDefGrp.Fctr = IDEFDefGrp.Fctr
                    DBDefGrp.FctrFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefGrp.Fctr field updated!", False)
                End If
            End If

            '' USER
            If (IDEFDefGrp.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBDefGrp.User <> IDEFDefGrp.User Then
                    blnFound = True
                    DBDefGrp.User = IDEFDefGrp.User
                    DBDefGrp.UserFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefGrp.User field updated!", False)
                End If
            End If

            '' DSBL
            If (IDEFDefGrp.DsblFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBDefGrp.Dsbl <> IDEFDefGrp.Dsbl Then
                    blnFound = True
                    DBDefGrp.Dsbl = IDEFDefGrp.Dsbl
                    DBDefGrp.DsblFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefGrp.Dsbl field updated!", False)
                End If
            End If

            '' RFC
            If (IDEFDefGrp.RfcFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBDefGrp.Rfc <> IDEFDefGrp.Rfc Then
                    blnFound = True
                    DBDefGrp.Rfc = IDEFDefGrp.Rfc
                    DBDefGrp.RfcFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefGrp.Rfc field updated!", False)
                End If
            End If

            '' USER
            If (IDEFDefGrp.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                If DBDefGrp.User <> IDEFDefGrp.User Then
                    blnFound = True
                    DBDefGrp.User = IDEFDefGrp.User
                    DBDefGrp.UserFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefGrp.User field updated!", False)
                End If
            End If


            ' Only perform the update if something has actually changed

            If Not blnFound Then
                ''The IDEF Document contained no Fields that we wish to update
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The DefGrp record matches the record in the database - no update performed", False)
                ' Nothing differs, so no Edit call is made and the result is success.
                Return True
            Else
                '' Check Fields Update Flag
                If Not (UpdateFields) Then
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The DefGrp table not updated - UpdateFields Flag is False", False)
                    '' No problem here, So the return type should be true
                    Return True
                Else
                    ' Edit is called on the database copy, which now holds the changed values and
                    ' their flags. A False return sets Error, retry and scUpdateFailure.
                    If Not DBDefGrp.Edit(Database) Then
                        '' No need to check DirtyReads - Update of Master Record
                        '' We need to end current transaction and try again later
                        mblnError = True
                        mblnRetryDocument = True
                        mstrLastMessage = "Unable to edit DefGrp record.  Edit Failed!  Will Retry in 5 seconds." + ControlChars.NewLine + GetRecordDetail("DefGrp.UpdateRecord", "Database", DBDefGrp) + ControlChars.NewLine + mstrLastMessage
                        meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
                        Return False
                    End If
                End If
            End If

            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DefGrp record successfully updated", False)
            '' If we get to this point the record was updated
            Return True

        Catch Ex As Exception
            ' Any exception while comparing or editing is reported as scUpdateRecordException with
            ' retry. The dump shows the database copy as modified so far.
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Excepion updating DefGrp record" + ControlChars.NewLine + GetRecordDetail("DefGrp.UpdateRecord", "Database", DBDefGrp) + ControlChars.NewLine + Ex.Message + ControlChars.NewLine + mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
            Return False
        End Try

    End Function

    ''' <summary>
    ''' For each listed field whose flag lacks UpdateField, the value is copied from the database
    ''' row into the document record. Flags are not changed, so merged values are never marked for
    ''' writing. Name is not merged. For example, if the document flags only Text, Text is kept and
    ''' the other listed fields take the database values.
    ''' </summary>
    Private Sub MergeRecords(ByRef IDEFDefGrp As BelviMex.Interop.quameTo.DefGrp, ByVal DBDefGrp As BelviMex.Interop.quameTo.DefGrp)
        '' Use the database values for fields that are not defined by the import file

        '' DFGP
        If (IDEFDefGrp.DfgpFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            ' This gives the document record the stored key value even when the row was found by
            ' Name.
            IDEFDefGrp.Dfgp = DBDefGrp.Dfgp
        End If

        '' CRTM
        If (IDEFDefGrp.CrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFDefGrp.Crtm = DBDefGrp.Crtm
        End If

        '' EDTM
        If (IDEFDefGrp.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFDefGrp.Edtm = DBDefGrp.Edtm
        End If

        '' TEXT
        If (IDEFDefGrp.TextFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFDefGrp.Text = DBDefGrp.Text
        End If

        '' ABBR
        If (IDEFDefGrp.AbbrFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFDefGrp.Abbr = DBDefGrp.Abbr
        End If

        '' FCTR
        If (IDEFDefGrp.FctrFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFDefGrp.Fctr = DBDefGrp.Fctr
        End If

        '' USER
        If (IDEFDefGrp.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFDefGrp.User = DBDefGrp.User
        End If

        '' DSBL
        If (IDEFDefGrp.DsblFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFDefGrp.Dsbl = DBDefGrp.Dsbl
        End If

        '' RFC
        If (IDEFDefGrp.RfcFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFDefGrp.Rfc = DBDefGrp.Rfc
        End If

        '' TRTM
        If (IDEFDefGrp.TrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFDefGrp.Trtm = DBDefGrp.Trtm
        End If

    End Sub

    ''' <summary>
    ''' Returns True for either exact value below, and for any date whose year is 1970 or earlier.
    ''' For example, a year of 1970 gives True and 1971 gives False, so only later dates are written
    ''' by Process.
    ''' </summary>
    Private Function IsDefaultDate(ByVal value As Date) As Boolean

        '' There are two possible default dates based on timezone
        Dim defaultDate As New Date(1960, 12, 31, 23, 59, 59)
        Dim defaultDate2 As New Date(1969, 12, 31, 23, 59, 59)

        If (value = defaultDate) Then Return True
        If (value = defaultDate2) Then Return True

        '' Do not enter timezone Syncing into the database.

        If value.Year <= 1970 Then Return True

        Return False
    End Function

    Private Function DefaultDate() As Date
        Return DateSerial(1970, 1, 1)
    End Function

    ''' <summary>
    ''' Builds a multi-line text dump of every field for log entries and error messages. A null
    ''' record produces a short "&lt;record empty&gt;" block instead of failing on field access.
    ''' </summary>
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal DefGrp As BelviMex.Interop.quameTo.DefGrp) As String
        If DefGrp Is Nothing Then
            Return "Reported From: " & Section & " [" & Source & "]" & ControlChars.NewLine & "<record empty>"
        End If

        ' The header and the start marker share one line. Each field then follows on its own line,
        ' quoted, from its ToString value.
        Return "Reported From: " & Section & " [" & Source & "]" & "--- start of DefGrp record ---" & ControlChars.NewLine & "  DefGrp.Dfgp: " + "'" & DefGrp.Dfgp.ToString() + "'" & ControlChars.NewLine & "  DefGrp.Crtm: " + "'" & DefGrp.Crtm.ToString() + "'" & ControlChars.NewLine & "  DefGrp.Edtm: " + "'" & DefGrp.Edtm.ToString() + "'" & ControlChars.NewLine & "  DefGrp.Name: " + "'" & DefGrp.Name.ToString() + "'" & ControlChars.NewLine & "  DefGrp.Text: " + "'" & DefGrp.Text.ToString() + "'" & ControlChars.NewLine & "  DefGrp.Abbr: " + "'" & DefGrp.Abbr.ToString() + "'" & ControlChars.NewLine & "  DefGrp.Fctr: " + "'" & DefGrp.Fctr.ToString() + "'" & ControlChars.NewLine & "  DefGrp.User: " + "'" & DefGrp.User.ToString() + "'" & ControlChars.NewLine & "  DefGrp.Dsbl: " + "'" & DefGrp.Dsbl.ToString() + "'" & ControlChars.NewLine & "  DefGrp.Rfc: " + "'" & DefGrp.Rfc.ToString() + "'" & ControlChars.NewLine & "  DefGrp.Trtm: " + "'" & DefGrp.Trtm.ToString() + "'" & ControlChars.NewLine & "--- end of DefGrp record ---" & ControlChars.NewLine

    End Function

End Class
