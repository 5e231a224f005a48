Imports System.IO
Imports System.Xml
Imports BelviMex
Imports BelviMex.Interop
Imports BelviMex.Diagnostics

''' <summary>
''' This class imports one LimTyp record per Process call. The outcome is read afterwards from
''' Error, StatusCode, ErrorMessage and RetryDocument, which hold state from the last call only.
''' </summary>
Friend Class UDILimTyp

   Private mblnError As Boolean = False
   Private mstrLastMessage As String = ""
   Private mblnRetryDocument As Boolean
   Private meStatusCode As UDIToolkit.StatusCodes = UDIToolkit.StatusCodes.scNone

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
   ''' True asks the caller to process the document again; it is set independently of Error.
   ''' </summary>
   Friend ReadOnly Property RetryDocument() As Boolean
      Get
         Return mblnRetryDocument
      End Get
   End Property

   ''' <summary>
   ''' Returns True when there is nothing to do, when the row is skipped, or when the add or update
   ''' succeeds. Error, ErrorMessage, RetryDocument and StatusCode are reset on entry. SubType must
   ''' not be Nothing, because its Length is read. An empty SubType is handled like "LimTyp" for
   ''' add and update, but time stamps are restored only when it equals "LimTyp", ignoring case.
   ''' </summary>
   Friend Function Process(ByRef EventLogger As EventLogger, _
                           ByRef Database As quameTo.Database, _
                           ByRef IDEFLimTyp As quameTo.LimTyp, _
                           ByVal UpdateFields As Boolean, _
                           ByVal SubType As String, _
                           ByRef DBUser As quameTo.EmplInf, _
                           ByVal Crtm As DateTime, _
                           ByVal Edtm As DateTime) _
                           As Boolean

      ' default values
      mblnError = False
      mstrLastMessage = ""
      mblnRetryDocument = False
      meStatusCode = UDIToolkit.StatusCodes.scNone

      EventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                           "Processing LimTyp record!", False)

      ' A document without LimTyp data counts as success, and nothing is written.
      If IDEFLimTyp Is Nothing Then

         ' The XML does not specify any LimTyp data

         EventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                              "LimTyp record not available", False)

         Return True

      End If

      ' restore time stamps at the parent level.
      ' This will be required when called from Var see A-TK-048
      If StrComp(SubType, "LimTyp", CompareMethod.Text) = 0 Then

         ' restore time stamp if we could find them
         ' this code should be able to run multimple times
         ' without a problem
         If Not IsDefaultDate(Crtm) Then

            ' The flag marks the field as supplied by the document. MergeRecords then leaves it
            ' alone, and UpdateRecord compares it against the database. Rerunning gives the same
            ' result because the value comes from the argument, not from the record.
            IDEFLimTyp.Crtm = Crtm.ToUniversalTime()
            IDEFLimTyp.CrtmFlag = quameTo.SQLFlagConstants.UpdateField

         End If

         If Not IsDefaultDate(Edtm) Then

            IDEFLimTyp.Edtm = Edtm.ToUniversalTime()
            IDEFLimTyp.EdtmFlag = quameTo.SQLFlagConstants.UpdateField

         End If

         ' A user already flagged on the record wins over DBUser; DBUser only fills the gap. The
         ' AND test is True only when the UpdateField bit is set.
         If Not DBUser Is Nothing AndAlso (IDEFLimTyp.UserFlag And quameTo.SQLFlagConstants.UpdateField) <> quameTo.SQLFlagConstants.UpdateField Then

            'we only want to set this if we have a record
            'for the user

            IDEFLimTyp.User = DBUser.Empl
            IDEFLimTyp.UserFlag = quameTo.SQLFlagConstants.UpdateField

         End If

      End If

      ' This object carries the search keys into FindRecord and, on success, the stored row. It is
      ' released once the Select completes.
      Dim IIDBLimTyp As New quameTo.LimTyp

      Select Case FindRecord(EventLogger, Database, IDEFLimTyp, IIDBLimTyp, SubType, DBUser)

         Case UDIToolkit.FindResults.MissingRequiredKey

            mblnError = True
            mstrLastMessage = "Missing Required Keys for LimTyp record"
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)

            ' Process is assigned here rather than returned, as in the other branches, so that
            ' execution falls through to the ReleaseComObject call after the Select.
            Process = False

         Case UDIToolkit.FindResults.RecordNotFound

            ' Record Not In Db, must add record.

            If SubType.Length > 0 And StrComp(SubType, "LimTyp", CompareMethod.Text) <> 0 Then

               'We don't want to add this parent record because we should have just sourced the
               '  LimTypid from LimTyp. No sense in sourcing it and then adding a new record
               '  with a brand new LimTypID

               EventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                                    "Add Record Skipped for LimTyp because it was sourced from " & _
                                    SubType & " table", False)

               ' The row is sourced from another table, so a missing row is not created here.
               ' Retrying lets a later document that loads the LimTyp row satisfy the reference.
               meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
 
               ' Sometimes LimTyp.Ltyp exists before LimTyp is loaded.
               '    Retry because we should find it in the LimTyp next time around.

               mblnRetryDocument = True

               Process = False

            Else

               'Set the last message to indicate what has occurred so it can be
               'logged if necessary

               mstrLastMessage = "Performing Insert of LimTyp record."

               ' This clears the scRecordNotFound set by FindRecord, so a successful insert
               ' reports no status.
               meStatusCode = UDIToolkit.StatusCodes.scNone

               Process = AddRecord(EventLogger, Database, _
                                   IDEFLimTyp, IIDBLimTyp, _
                                   SubType, DBUser)

            End If

         Case UDIToolkit.FindResults.Success

            'See if we are supposed to add/update a record

            If SubType.Length > 0 And StrComp(SubType, "LimTyp", CompareMethod.Text) <> 0 Then

               'We don't want to update this parent record because we should have just sourced the
               '  LimTypid from LimTyp. No sense in sourcing it and then updating the record
               'based on the information sourced from some other table

               EventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                                    "Update Record Skipped for LimTyp because it was sourced from " & _
                                    SubType & " table", False)

               ' we are not updating so set the local pointer to the datbase pointer
               ' then release the datbase pointer

               IDEFLimTyp.AddRec(IIDBLimTyp)

               ' The row is left unchanged, yet the call still counts as success.
               Process = True

            Else

               mstrLastMessage = "Performing Update on LimTyp record"

               ' Merging first fills every unflagged field from the stored row. UpdateRecord only
               ' compares flagged fields, so merged values never count as a change. The Ltyp copy
               ' gives the caller the stored key when the document did not flag one.
               MergeRecords(IDEFLimTyp, IIDBLimTyp)

               ' This clears any status FindRecord may have set before the update runs.
               meStatusCode = UDIToolkit.StatusCodes.scNone

               Process = UpdateRecord(EventLogger, Database, _
                                       IDEFLimTyp, IIDBLimTyp, _
                                       UpdateFields, DBUser)

            End If

         Case UDIToolkit.FindResults.FindException

            ' Something went wrong in the FindRecord Logic, we already added to
            ' the error message but we will retry to see if things 
            ' heal themselves

            mblnRetryDocument = True

            ' FindRecord has already set the message and scFindRecordException. Error stays False
            ' on this path, so only RetryDocument signals the failure.
            Process = False

         Case Else

            ' Invalid Find Result!

            mblnError = True
            mblnRetryDocument = False

            EventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)

            meStatusCode = UDIToolkit.StatusCodes.scFindRecordException

            Process = False

      End Select

      'We have completed add/update - release the DB Ptr
      System.Runtime.InteropServices.Marshal.ReleaseComObject(IIDBLimTyp)

   End Function

   ''' <summary>
   ''' Ltyp is the preferred key and is used whenever it is non-zero. Otherwise a non-empty Name is
   ''' used. With neither, the result is MissingRequiredKey, unless the call is sourced from another
   ''' table. Name must not be Nothing, because its Length is read.
   ''' </summary>
   Private Function FindRecord(ByRef EventLogger As EventLogger, _
                               ByRef Database As quameTo.Database, _
                               ByRef IDEFLimTyp As quameTo.LimTyp, _
                               ByRef DBLimTyp As quameTo.LimTyp, _
                               ByRef SubType As String, _
                               ByRef DBUser As quameTo.EmplInf) _
                               As UDIToolkit.FindResults

      Try

         'Walk through the required keys looking for the data
         'needed to locate the requested record.
         'We specify the default values because we are using
         'the Fields Present feature

         'To support our stream lined search logic, we will ALWAYS 
         'include the Ltyp as part of the key search criteria
         'The Ltyp should never be a conflict - we will 
         '  always have a default value in the IDEF

         'Handling Missing LimTyp.Ltyp Key
         If IDEFLimTyp.Ltyp <> 0 Then 'Key Not Null

            'Set the search data
            DBLimTyp.Ltyp = IDEFLimTyp.Ltyp

            'We are always searching on LimTyp.Ltyp
            DBLimTyp.LtypFlag = quameTo.SQLFlagConstants.WhereEqual

         ElseIf IDEFLimTyp.Name.Length > 0 Then 'At least 1 of the alt key is present.

            'Set the search data
            DBLimTyp.Name = IDEFLimTyp.Name

            'We are searching on LimTyp.Name
            DBLimTyp.NameFlag = quameTo.SQLFlagConstants.WhereEqual

            EventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                                 "Setting LimTyp.Name = '" & _
                                 IDEFLimTyp.Name.ToString & "'", False)

         Else ' no values present

            DBLimTyp.Name = ""

            'We are searching on LimTyp.Name
            DBLimTyp.NameFlag = quameTo.SQLFlagConstants.WhereEqual

            ' Success is returned here without running Find. Process then takes its
            ' sourced-from-another-table branch and hands over a search object that holds only the
            ' empty Name.
            If SubType.Length > 0 And StrComp(SubType, "LimTyp", CompareMethod.Text) <> 0 Then

               'We don't want to add this parent record because we should have just sourced the
               'LimTypID from LimTyp. No sense in sourcing it and then adding a new record
               'with a brand new LimTypID

               Return UDIToolkit.FindResults.Success

            End If

            mstrLastMessage = "Missing unique key LimTyp.Name"

            EventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                                 mstrLastMessage & vbNewLine & _
                                 "Parsed " & GetRecordDetail("LimTyp.FindRecord", "Parsed from XML", IDEFLimTyp) & vbNewLine & _
                                 "Search " & GetRecordDetail("LimTyp.FindRecord", "Parsed from XML", DBLimTyp), False)

            meStatusCode = UDIToolkit.StatusCodes.scMissingUniqueKey

            Return UDIToolkit.FindResults.MissingRequiredKey

         End If

         ' When Find succeeds, the later merge and field comparisons read the stored values from
         ' this same DBLimTyp object.
         If CType(DBLimTyp, quameTo._LimTyp).Find(Database, 0) Then

            'record found

            mstrLastMessage = "Record found in LimTyp table"

            EventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                                 mstrLastMessage, False)

            Return UDIToolkit.FindResults.Success

         Else

            'record not found

            mstrLastMessage = "Record not found in LimTyp table"

            EventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                                 mstrLastMessage & vbNewLine & _
                                 "Parsed " & GetRecordDetail("LimTyp.FindRecord", "Parsed from XML", IDEFLimTyp) & vbNewLine & _
                                 "Search " & GetRecordDetail("LimTyp.FindRecord", "Parsed from XML", DBLimTyp), False)

            meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound

            Return UDIToolkit.FindResults.RecordNotFound

         End If

      Catch ex As Exception

         ' Error is not set on a Find exception; the caller sees FindException and RetryDocument.
         mblnRetryDocument = True

         ' The previous message is appended last, so context from earlier steps stays in the
         ' report.
         mstrLastMessage = "Exception during LimTyp Find" & vbNewLine & _
                           GetRecordDetail("LimTyp.FindRecord", "Parsed from XML", IDEFLimTyp) & vbNewLine & _
                           GetRecordDetail("LimTyp.FindRecord", "Database", DBLimTyp) & vbNewLine & _
                           ex.Message & vbNewLine & _
                           mstrLastMessage

         meStatusCode = UDIToolkit.StatusCodes.scFindRecordException

         Return UDIToolkit.FindResults.FindException

      End Try

   End Function

   ''' <summary>
   ''' Any SubType other than "LimTyp", including an empty one, replaces Crtm and Edtm with the
   ''' current UTC time before the insert.
   ''' </summary>
   Private Function AddRecord(ByRef EventLogger As EventLogger, _
                              ByRef Database As quameTo.Database, _
                              ByRef IDEFLimTyp As quameTo.LimTyp, _
                              ByRef DBLimTyp As quameTo.LimTyp, _
                              ByRef SubType As String, _
                              ByRef DBUser As quameTo.EmplInf) _
                              As Boolean

      Try

         If StrComp(SubType, "LimTyp", CompareMethod.Text) <> 0 Then

            ' necessary because the LimGrp is a leaf node for many entities and does not have
            ' enough information so we use other information such as date stamps and fields
            ' create this record have information from the parent entities.

            ' Set the default current times

            IDEFLimTyp.Crtm = Now.ToUniversalTime()
            IDEFLimTyp.CrtmFlag = quameTo.SQLFlagConstants.UpdateField

            IDEFLimTyp.Edtm = Now.ToUniversalTime()
            IDEFLimTyp.EdtmFlag = quameTo.SQLFlagConstants.UpdateField

         End If

         'if no value is specified or a new key value was set - use the automatic value
         'the add method does this for us if we call it properly
         If IDEFLimTyp.Ltyp <> 0 Then

            ' Both Add branches treat a False result the same way: Error, RetryDocument and
            ' scInsertFailure are set and False is returned. Only the add options and the message
            ' text differ.
            If Not CType(IDEFLimTyp, quameTo._LimTyp).Add(Database, CType(&H60000000, quameTo.DatabaseAddConstants)) Then

               'Failure adding record
               mblnError = True
               mblnRetryDocument = True

               mstrLastMessage = "Failure adding LimTyp record.  Will Retry." & vbNewLine & _
                                 GetRecordDetail("LimTyp.AddRecord", "Parsed from XML", IDEFLimTyp) & vbNewLine & _
                                 mstrLastMessage

               meStatusCode = UDIToolkit.StatusCodes.scInsertFailure

               Return False

            Else

               EventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                               "LimTyp record successfully added to database", False)

            End If

         Else

            If Not CType(IDEFLimTyp, quameTo._LimTyp).Add(Database, quameTo.DatabaseAddConstants.NoAutomaticDate) Then

               'Failure adding record
               mblnError = True
               mblnRetryDocument = True

               mstrLastMessage = "Failure adding LimTyp record." & vbNewLine & _
                                 GetRecordDetail("LimTyp.AddRecord", "Parsed from XML", IDEFLimTyp) & vbNewLine & _
                                 mstrLastMessage

               meStatusCode = UDIToolkit.StatusCodes.scInsertFailure

               Return False

            End If

         End If

         EventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                              "Record successfully saved to LimTyp table.", False)
         Return True

      Catch ex As Exception

         'Exception during add - Failure

         mblnError = True
         mblnRetryDocument = True

         mstrLastMessage = "Exception adding LimTyp record" & vbNewLine & _
                           GetRecordDetail("LimTyp.AddRecord", "Parsed from XML", IDEFLimTyp) & vbNewLine & _
                           ex.Message & vbNewLine & _
                           mstrLastMessage

         meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException

         Return False

      End Try

   End Function

   Private Function UpdateRecord(ByRef EventLogger As EventLogger, _
                                 ByRef Database As quameTo.Database, _
                                 ByRef IDEFLimTyp As quameTo.LimTyp, _
                                 ByRef DBLimTyp As quameTo.LimTyp, _
                                 ByVal UpdateFields As Boolean, _
                                 ByRef DBUser As quameTo.EmplInf) _
                                 As Boolean

      ' always check field updates first and set flag
      ' inside this code don't exit this function until after the field update
      ' code has been run.

      Dim blnFieldUpdated As Boolean

      ' Check Edit Times First

      If _
         (IDEFLimTyp.EdtmFlag And quameTo.SQLFlagConstants.UpdateField) = _
         quameTo.SQLFlagConstants.UpdateField AndAlso _
         IDEFLimTyp.Edtm <= DBLimTyp.Edtm _
      Then

         ' This is reached only when the document supplies Edtm. An Edtm equal to the stored one
         ' also counts as stale, so importing the same document twice writes nothing the second
         ' time. For example, 10:00:00 in the document against 10:00:00 in the database stops
         ' here, while 10:00:01 against 10:00:00 goes on. Returning True leaves Error False, so
         ' the caller treats the skip as success.
         mstrLastMessage = "Stale LimTyp data detected - Update Aborted"

         EventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                                mstrLastMessage & vbNewLine & _
                                "Edit Times: IDEF[" & IDEFLimTyp.Edtm.ToString & _
                                "] <= DB[" & DBLimTyp.Edtm.ToString & "]", False)

         ' this is not an error so mblnError Remains FALSE
         Return True

         ' If UpdateField is set to false then exit because there is no need to add.
      ElseIf Not UpdateFields Then

         mstrLastMessage = "LimTyp record found - Updates Disabled!"

         EventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                              mstrLastMessage, False)

         ' this is not an error we simply want to exit as if nothing has happened
         Return True

      End If

      Try

         ' Time to see if anything has changed
         ' first try the DateTime Stamps - Do not update create date

         If _
            (IDEFLimTyp.CrtmFlag And quameTo.SQLFlagConstants.UpdateField) = _
               quameTo.SQLFlagConstants.UpdateField AndAlso _
            DBLimTyp.Crtm <> IDEFLimTyp.Crtm _
         Then

            ' Each field is compared only when the document flagged it. A changed value is copied
            ' to the database object and flagged so that the Edit call writes it.
            blnFieldUpdated = True

            DBLimTyp.Crtm = IDEFLimTyp.Crtm
            DBLimTyp.CrtmFlag = quameTo.SQLFlagConstants.UpdateField

            EventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                                 "LimTyp.Crtm field updated!", False)

         End If


         ' See if date stamps have changed

         If _
            (IDEFLimTyp.EdtmFlag And quameTo.SQLFlagConstants.UpdateField) = _
               quameTo.SQLFlagConstants.UpdateField AndAlso _
            DBLimTyp.Edtm <> IDEFLimTyp.Edtm _
         Then

            blnFieldUpdated = True

            DBLimTyp.Edtm = IDEFLimTyp.Edtm
            DBLimTyp.EdtmFlag = quameTo.SQLFlagConstants.UpdateField

            EventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                                 "LimTyp.Edtm field updated!", False)

         End If

         ' LimTyp.Text field is a unique SubType Key so always check for change

         If _
            (IDEFLimTyp.TextFlag And quameTo.SQLFlagConstants.UpdateField) = _
               quameTo.SQLFlagConstants.UpdateField AndAlso _
            DBLimTyp.Text <> IDEFLimTyp.Text _
         Then
         
            blnFieldUpdated = True
            
            DBLimTyp.Text = IDEFLimTyp.Text
            DBLimTyp.TextFlag = quameTo.SQLFlagConstants.UpdateField
            
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                                 "LimTyp.Text field updated!", False)
         
         End If

         ' LimTyp.Abbr field is a unique SubType Key so always check for change

         If _
            (IDEFLimTyp.AbbrFlag And quameTo.SQLFlagConstants.UpdateField) = _
               quameTo.SQLFlagConstants.UpdateField AndAlso _
            DBLimTyp.Abbr <> IDEFLimTyp.Abbr _
         Then

            blnFieldUpdated = True

            DBLimTyp.Abbr = IDEFLimTyp.Abbr
            DBLimTyp.AbbrFlag = quameTo.SQLFlagConstants.UpdateField

            EventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                                 "LimTyp.Abbr field updated!", False)

         End If

         ' LimTyp.Fctr field is a unique SubType Key so always check for change

         If _
            (IDEFLimTyp.FctrFlag And quameTo.SQLFlagConstants.UpdateField) = _
               quameTo.SQLFlagConstants.UpdateField AndAlso _
            DBLimTyp.Fctr <> IDEFLimTyp.Fctr _
         Then

            blnFieldUpdated = True

            DBLimTyp.Fctr = IDEFLimTyp.Fctr
            DBLimTyp.FctrFlag = quameTo.SQLFlagConstants.UpdateField

            EventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                            "LimTyp.Fctr field updated!", False)

         End If

         ' LimTyp.User field is a unique SubType Key so always check for change

         If _
            (IDEFLimTyp.UserFlag And quameTo.SQLFlagConstants.UpdateField) = _
               quameTo.SQLFlagConstants.UpdateField AndAlso _
            DBLimTyp.User <> IDEFLimTyp.User _
         Then

            blnFieldUpdated = True

            DBLimTyp.User = IDEFLimTyp.User
            DBLimTyp.UserFlag = quameTo.SQLFlagConstants.UpdateField

            EventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                            "LimTyp.User field updated!", False)

         End If

         ' LimTyp.Dsbl field is a unique SubType Key so always check for change

         If _
            (IDEFLimTyp.DsblFlag And quameTo.SQLFlagConstants.UpdateField) = _
               quameTo.SQLFlagConstants.UpdateField AndAlso _
            DBLimTyp.Dsbl <> IDEFLimTyp.Dsbl _
         Then

            blnFieldUpdated = True

            DBLimTyp.Dsbl = IDEFLimTyp.Dsbl
            DBLimTyp.DsblFlag = quameTo.SQLFlagConstants.UpdateField

            EventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                            "LimTyp.Dsbl field updated!", False)

         End If

         ' LimTyp.Rfc field is a unique SubType Key so always check for change

         If _
            (IDEFLimTyp.RfcFlag And quameTo.SQLFlagConstants.UpdateField) = _
               quameTo.SQLFlagConstants.UpdateField AndAlso _
            DBLimTyp.Rfc <> IDEFLimTyp.Rfc _
         Then

            blnFieldUpdated = True

            DBLimTyp.Rfc = IDEFLimTyp.Rfc
            DBLimTyp.RfcFlag = quameTo.SQLFlagConstants.UpdateField

            EventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                            "LimTyp.Rfc field updated!", False)

         End If

         ' LimTyp.User field is a unique Child key so always check for change

         If _
            (IDEFLimTyp.UserFlag And quameTo.SQLFlagConstants.UpdateField) = _
               quameTo.SQLFlagConstants.UpdateField AndAlso _
            DBLimTyp.User <> IDEFLimTyp.User _
            Then

            blnFieldUpdated = True

            DBLimTyp.User = IDEFLimTyp.User
            DBLimTyp.UserFlag = quameTo.SQLFlagConstants.UpdateField

            EventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                               "LimTyp.User field updated!", False)

         End If

         ' blnFieldUpdated starts False, so it stays False when no flagged field differs.
         If Not blnFieldUpdated Then

            ' after checking everything there are no changes exit

            EventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                                 "The LimTyp record matches the record in the database - no update performed", False)

            ' this is not an error. 
            ' even though we are not changing the database
            ' we are setting the local LimTypID.  The local datbase
            ' pointer will released by the calling function

            Return True

         ElseIf Not UpdateFields Then

            ' if the UpdateFields Flag is false we don't want to update
            ' the database

            EventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                                 "The LimTyp table not updated - UpdateFields Flag is False", False)

            ' this is not an error. 
            ' even though we are not changing the database
            ' we are setting the Local LimTypID.  The local datbase
            ' pointer will released by the calling function

            Return True

         End If

         ' we have made changes to the record - update needed

         If Not DBLimTyp.Edit(Database) Then

            'Failure editing LimTyp record

            mblnError = True
            ' A failed Edit sets both Error and RetryDocument, so the document is flagged for
            ' another attempt.
            mblnRetryDocument = True

            mstrLastMessage = "Unable to edit LimTyp record.  Edit Failed!  Will Retry in 5 seconds." & vbNewLine & _
                              GetRecordDetail("LimTyp.UpdateRecord", "Database", DBLimTyp) & vbNewLine & _
                               mstrLastMessage

            meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure

            Return False

         End If

         'Record updated
         EventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                              "LimTyp record successfully updated", False)

         'this is not an error we are setting the local LimTypID
         'because the pointer will be released by the calling function

         Return True

      Catch ex As Exception

         ' An exception during the update counts both as an error and as retryable.
         mblnError = True
         mblnRetryDocument = True

         mstrLastMessage = "Excepion updating LimTyp record" & vbNewLine & _
                           GetRecordDetail("LimTyp.UpdateRecord", "Database", DBLimTyp) & vbNewLine & _
                           ex.Message & vbNewLine & _
                            mstrLastMessage

         meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException

         Return False

      End Try

   End Function


   ' Used in the Find/Update Processing for a Record
   Private Sub MergeRecords(ByRef IDEFLimTyp As quameTo.LimTyp, _
                             ByVal DBLimTyp As quameTo.LimTyp)

      ' take any required data from the database and place 
      '  it in the IDEFLimTyp object before updating

      ' Merge the required key
      If (IDEFLimTyp.LtypFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then

         ' The field is copied only when its UpdateField bit is clear, and the flags themselves
         ' are left unchanged. Name is not merged here.
         IDEFLimTyp.Ltyp = DBLimTyp.Ltyp

      End If

      ' Merge regular fields

      ' Do we want to update the create date?

      '   Should we take the older create date if one exists

      If _
         (IDEFLimTyp.CrtmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 _
      Then

         IDEFLimTyp.Crtm = DBLimTyp.Crtm

      End If

      If _
         (IDEFLimTyp.EdtmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 _
      Then

         IDEFLimTyp.Edtm = DBLimTyp.Edtm

      End If

      If _
         (IDEFLimTyp.TextFlag And quameTo.SQLFlagConstants.UpdateField) = 0 _
      Then

         ' LimTyp.Text is a required key so always copy equal.  If the
         ' XML doesn't provide a value then it better exist already in the DB
         ' otherwise it will fail on the unique keys on a new insert. The required keys
         ' should've been checked earlier in the process

         IDEFLimTyp.Text = DBLimTyp.Text
         
      End If

      If _
         (IDEFLimTyp.AbbrFlag And quameTo.SQLFlagConstants.UpdateField) = 0 _
      Then

         ' LimTyp.Abbr is a required key so always copy equal.  If the
         ' XML doesn't provide a value then it better exist already in the DB
         ' otherwise it will fail on the unique keys on a new insert. The required keys
         ' should've been checked earlier in the process

         IDEFLimTyp.Abbr = DBLimTyp.Abbr

      End If

      If _
         (IDEFLimTyp.FctrFlag And quameTo.SQLFlagConstants.UpdateField) = 0 _
      Then

         ' LimTyp.Fctr is a required key so always copy equal.  If the
         ' XML doesn't provide a value then it better exist already in the DB
         ' otherwise it will fail on the unique keys on a new insert. The required keys
         ' should've been checked earlier in the process

         IDEFLimTyp.Fctr = DBLimTyp.Fctr

      End If

      If _
         (IDEFLimTyp.UserFlag And quameTo.SQLFlagConstants.UpdateField) = 0 _
      Then

         ' LimTyp.User is a required key so always copy equal.  If the
         ' XML doesn't provide a value then it better exist already in the DB
         ' otherwise it will fail on the unique keys on a new insert. The required keys
         ' should've been checked earlier in the process

         IDEFLimTyp.User = DBLimTyp.User

      End If

      If _
         (IDEFLimTyp.DsblFlag And quameTo.SQLFlagConstants.UpdateField) = 0 _
      Then

         ' LimTyp.Dsbl is a required key so always copy equal.  If the
         ' XML doesn't provide a value then it better exist already in the DB
         ' otherwise it will fail on the unique keys on a new insert. The required keys
         ' should've been checked earlier in the process

         IDEFLimTyp.Dsbl = DBLimTyp.Dsbl

      End If

      If _
         (IDEFLimTyp.RfcFlag And quameTo.SQLFlagConstants.UpdateField) = 0 _
      Then

         ' LimTyp.Rfc is a required key so always copy equal.  If the
         ' XML doesn't provide a value then it better exist already in the DB
         ' otherwise it will fail on the unique keys on a new insert. The required keys
         ' should've been checked earlier in the process

         IDEFLimTyp.Rfc = DBLimTyp.Rfc

      End If

      If _
         (IDEFLimTyp.TrtmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 _
      Then

         ' LimTyp.Trtm is a required key so always copy equal.  
         ' This field is set by the InterMapper automatically or should be set

         IDEFLimTyp.Trtm = DBLimTyp.Trtm

      End If

   End Sub

   ''' <summary>
   ''' Any date in or before 1970 counts as unset, including the two exact values built below, which
   ''' count as default dates. The equality tests come ahead of the year test and both values
   ''' fall in that range. An uninitialised Date (year 1) returns True, so Process keeps the
   ''' record's parsed time stamp; any date in 1971 or later returns False.
   ''' </summary>
   Private Function IsDefaultDate(ByVal value As Date) As Boolean

      ' checks for a default date
      ' or a date set to the iiabase default date

      Dim Year_1960 As New Date(1960, 12, 31, 23, 59, 59)

      ' alvilixDatabase Default Date
      Dim Year_1969_DB As New Date(1969, 12, 31, 23, 59, 59)

      If value = Year_1960 Then Return True
      If value = Year_1969_DB Then Return True
      If value.Year <= 1970 Then Return True

      Return False

   End Function


   Private Function DefaultDate() As Date

      ' return midnight January 1, 1970.

      Return DateSerial(1970, 1, 1)

   End Function

   ''' <summary>
   ''' Each value is quoted, so an empty field appears as ''. A Nothing record yields a short
   ''' placeholder instead of throwing.
   ''' </summary>
   Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal LimTyp As quameTo.LimTyp) As String

      ' converts the entire record to a string

      'If No Record
      If LimTyp Is Nothing Then Return "Reported From: " & Section & " [" & Source & "]" & vbNewLine & _
                                       "<record empty>"

      ' with a record
      Return "Reported From: " & Section & " [" & Source & "]" & _
             "--- start of LimTyp record ---" & vbNewLine & _
             "  LimTyp.Ltyp: '" & LimTyp.Ltyp.ToString & "'" & vbNewLine & _
             "  LimTyp.Crtm: '" & LimTyp.Crtm.ToString & "'" & vbNewLine & _
             "  LimTyp.Edtm: '" & LimTyp.Edtm.ToString & "'" & vbNewLine & _
             "  LimTyp.Name: '" & LimTyp.Name.ToString & "'" & vbNewLine & _
             "  LimTyp.Text: '" & LimTyp.Text.ToString & "'" & vbNewLine & _
             "  LimTyp.Abbr: '" & LimTyp.Abbr.ToString & "'" & vbNewLine & _
             "  LimTyp.Fctr: '" & LimTyp.Fctr.ToString & "'" & vbNewLine & _
             "  LimTyp.User: '" & LimTyp.User.ToString & "'" & vbNewLine & _
             "  LimTyp.Dsbl: '" & LimTyp.Dsbl.ToString & "'" & vbNewLine & _
             "  LimTyp.Rfc: '" & LimTyp.Rfc.ToString & "'" & vbNewLine & _
             "  LimTyp.Trtm: '" & LimTyp.Trtm.ToString & "'" & vbNewLine & _
             "--- end of LimTyp record ---" & vbNewLine

   End Function

End Class
