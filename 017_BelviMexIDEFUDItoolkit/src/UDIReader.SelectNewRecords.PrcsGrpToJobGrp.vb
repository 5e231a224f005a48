Option Strict Off
Option Explicit On

Imports System.Xml
Imports System.Collections.Generic
Imports BelviMex
Imports BelviMex.Interop.quameTo

Partial Public Class UDIReader

#Region " Member Variables "

#End Region 'Member Variables

   ''' <summary>
   ''' Reads PrcsGrp records whose Trtm is at or after the stored checkpoint and writes one UDI
   ''' document per record. Returns True when the table is switched off, the reader is disabled,
   ''' nothing new is found or the pass completes. Returns False with mblnFailure and
   ''' mstrErrorMessage set on any failure, and then the checkpoint stays at its last stored value.
   ''' </summary>
   Private Function SelectNewRecords(ByVal PrcsGrp As BelviMex.Interop.quameTo.PrcsGrp) As Boolean
      Dim datLastTransactionOfSourceData As Date

      Dim datCurrentTransaction As Date
      Dim datLastTransaction As Date
      Dim docUDI As XmlNode

      Dim datToId As Date

      mblnFailure = False
      mstrErrorMessage = ""

      ' Check to see if we're supposed to process this table...
      If Not GetState("PrcsGrp") Then Return True

      ' Okay... we've either never looked into this table before, or are
      ' looking at it again.

      ' Has the object been disabled?
      If Not mblnEnabled Then Return True

      ' Get the Last Date that was associated with this table.  If
      ' it's empty, then we'll need to find the last transaction in
      ' the table.
      datToId = DefaultDate()
      datLastTransaction = GetLastDate("PrcsGrp")

      If IsDefaultDate(datLastTransaction) Then
         Try
            ' First pass for this table. The checkpoint is written as Now before the lookup, so if
            ' the lookup throws or the connection is down, the next pass already has a date and
            ' does not come back here.
            datLastTransaction = Now()
            ' Set the last date as Now.... this will make sure that future selects 
            ' will at least have a date associated with this table
            SetLastDate("PrcsGrp", datLastTransaction)
            ' Only the first row of the result is used; its Trtm becomes the starting checkpoint.
            PrcsGrp.Buffer = 1
            PrcsGrp.Trtm = datLastTransaction
            ' since the connection is set to UTC
            If PFVersion45() Then PrcsGrp.Trtm = PrcsGrp.Trtm.ToUniversalTime()
            PrcsGrp.TrtmFlag = SQLFlagConstants.WhereGreaterEqual
            If PrcsGrp.Find(moDatabase, 0) Then
               PrcsGrp.firstRec()
               datLastTransaction = PrcsGrp.Trtm
               ' since the connection is set to UTC
               If PFVersion45() Then
                  ' Stored checkpoints are in local time, the same as datCurrentTransaction in the
                  ' loop.
                  datLastTransaction = datLastTransaction.ToLocalTime()
               End If
            Else
               ' No row with the connection up is normal: datLastTransaction stays at Now and is
               ' stored again below. With the connection down the pass fails, but the Now written
               ' above remains as the checkpoint.
               If Not moDatabase.CheckConnection(False) Then
                  mblnFailure = True
                  mstrErrorMessage = "Database Connection Down"
                  moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage + "Unable to find last transaction time from PrcsGrp.  Using current time as start!", False)
                  Return False
               End If
            End If

            ' Only a found row carrying a default Trtm gets here. The Now checkpoint stays, and no
            ' records are read this pass.
            If IsDefaultDate(datLastTransaction) Then
               Return True
            End If

            ' We have a date... set it as our LastDate!
            SetLastDate("PrcsGrp", datLastTransaction)
         Catch ex As Exception
            ' The checkpoint may already hold Now from the write above. In that case the next pass
            ' skips this block and queries from Now.
            mblnFailure = True
            mstrErrorMessage = "Error retrieving starting date from PrcsGrp.  Will retry."
            moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage + vbNewLine + ex.Message, False)

            If moStatusEngine IsNot Nothing Then
               moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            End If

            Return False
         End Try
      End If

      Try
         ' When we run a UDI query, it stops recording on a BuildIDEF on the
         ' first failure.  We shouldn't run into a failure here because it 
         ' should select in record order

         ' OK... we have a date.  Let's query for the last transaction... this
         ' process will give us some resumability on startup problems
         ' The save of any XML Document is a feat of nature... will it :
         ' Save it RIGHT (Perfect Record!?)
         ' Save it CORRUPTED (Records without Details)
         ' Not Save the Record at all (Big Oops!)
         '
         ' The easiest answer is to chunck the records by transaction time,
         ' ensure all records have been 'EndTransacted', then allow your
         ' application to receive the detail

         ' What we want to do here is select the last transaction
         ' so we can re-query from that point, instead of selecting the
         ' whole table and going through all the current records
         '
         PrcsGrp.Buffer = 30000
         ' Only times after the checkpoint, oldest first. The checkpoint is saved only once
         ' every record of its Trtm has been written, so none of them is written again.
         PrcsGrp.Trtm = datLastTransaction
         ' since the connection is set to UTC
         If PFVersion45() Then
            ' The checkpoint is held in local time, and on the UTC connection it is turned back
            ' into UTC before the query. ToUniversalTime treats a value of unspecified kind as
            ' local, so 16:00 in a UTC+2 zone becomes 14:00.
            PrcsGrp.Trtm = PrcsGrp.Trtm.ToUniversalTime()
         End If
         PrcsGrp.TrtmFlag = SQLFlagConstants.WhereGreater Or SQLFlagConstants.OrderByAscending

         If (mintLoggingLevel >= 4) Then
            moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Select PrcsGrp GE '" + PrcsGrp.Trtm.ToString() + "'", False)
         End If

         ' No rows is a normal result and leaves the checkpoint unchanged. It is a failure only
         ' when the connection check also fails, since that check is what tells the two cases
         ' apart.
         If Not PrcsGrp.Find(moDatabase, 0) Then
            If (mintLoggingLevel >= 4) Then
               moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Query PrcsGrp Transaction time GE '" + datLastTransaction.ToString() + "' returned no results.", False)
            End If

            If Not moDatabase.CheckConnection(False) Then
               mblnFailure = True
               mstrErrorMessage = "Database connection lost!"
               moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
               Return False
            End If

            Return True
         End If

         ' The loop relies on rows coming back in Trtm order. Grouping, the query-time cutoff and
         ' the checkpoint value all assume each record is no earlier than the one before it.
         PrcsGrp.firstRec()

         If moStatusEngine IsNot Nothing Then moStatusEngine.SetStatusMessage("Processing PrcsGrp table...")

         Do
            ResetErrors()

            ' Converted to local time so it can be compared with mdatQueryTime and stored as the
            ' checkpoint. ToLocalTime treats a value of unspecified kind as UTC, so a Trtm of
            ' 14:00 becomes 16:00 in a UTC+2 zone.
            datCurrentTransaction = PrcsGrp.Trtm
            ' since the connection is set to UTC
            If PFVersion45() Then
               datCurrentTransaction = datCurrentTransaction.ToLocalTime()
            End If
            ' datLastTransactionOfSourceData keeps the raw Trtm, unlike datCurrentTransaction, and
            ' datToId is also set from the raw Trtm. So the group test below compares times in the
            ' database's own clock. A change of Trtm starts a new group, and datToId begins as the
            ' default date, so the first record always starts one. At each later group start,
            ' after the queue wait passes, the checkpoint is stored as datLastTransaction, the
            ' local time of the last saved record. Example: for records at 10:00, 10:00 and 10:05,
            ' 10:00 is stored when the 10:05 record is reached.
            datLastTransactionOfSourceData = PrcsGrp.Trtm

            ' Is there a new lowest time? If so, is it a default date? If it isn't,
            ' then record it, but wait for your triggered events to arrive
            If datToId <> datLastTransactionOfSourceData Then
               ' Are we shutting down, or is the reader disabled?
               If Not mblnEnabled Then
                  ' Disabling is checked only at a group boundary, so this check never stops
                  ' partway through a run of equal Trtm values. Leaving here still runs the
                  ' checkpoint write after the loop, unless this is the first record.
                  Exit Do
               End If

               ' Wait for the lowest time to be emptied from internal queue
               ' of PrcsGrp data
               If Not WaitForQueue("PrcsGrp") Then
                  ' A False result ends the pass the same way as disabling. No failure is raised,
                  ' and the checkpoint still advances to the last saved record if a group was
                  ' already open.
                  Exit Do
               End If

               ' Now that we have the lowest time, record it
               If Not IsDefaultDate(datToId) Then
                  ' When we are not tracking the current record
                  ' being processed, updating the destination
                  ' control state is enough to skip records because
                  ' any records deleted have been dequeued, all
                  ' in front of the datLastTransactionOfSourceData
                  ' that indicated the lowest time are have been
                  ' triggered and are being written to files

                  SetLastDate("PrcsGrp", datLastTransaction)
               End If

               ' And declare the time of queued triggered events
               datToId = PrcsGrp.Trtm
            End If

            If (mintLoggingLevel >= 4) Then
               moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
               "PrcsGrp record retrieved for processing.  " + vbNewLine + datCurrentTransaction.ToString() + vbNewLine + GetRecordDetail(PrcsGrp), False)
            End If

            ' Is the Current Record AFTER our start time?
            ' If not, then we are done.  We will be inside our starting time
            ' Remember... We are looking for anything after our PREVIOUS START TIME.
            ' There may be multiple records with the same transaction time.
            ' It is important that we do not miss any.
            If DateTime.Compare(datCurrentTransaction, mdatQueryTime) >= 0 Then
               ' Current time is GE time of query.  We've transacted a record after
               ' we started this query!  Dangerous!  Skip until next query!
               If (mintLoggingLevel >= 4) Then
                  moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next query" + "PrcsGrp.Trtm(local): " + datCurrentTransaction.ToString() + "Query Time(local): " + mdatQueryTime.ToString(), False)
               End If
               ' Records stamped at or after mdatQueryTime are left for a later pass, and because
               ' the rows are taken in Trtm order, so is everything after this one. The checkpoint
               ' written after the loop is no later than the last saved record, so the next query
               ' still reaches them.
               Exit Do
            End If

            If (mintLoggingLevel >= 4) Then
               moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
               "Creating PrcsGrp UDI XML document!" + vbNewLine + GetRecordDetail(PrcsGrp), False)
            End If

            ' CreateUDIXml reports failure in two ways: by setting mblnFailure, which is checked
            ' first, or by returning Nothing. Both cases return at once and skip the checkpoint
            ' write after the loop, so the next pass starts again from the last stored checkpoint.
            docUDI = CreateUDIXml(PrcsGrp)

            If mblnFailure Then
               mstrErrorMessage = "Cannot create UDI Document. " + mstrErrorMessage
               moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage + vbNewLine + GetRecordDetail(PrcsGrp), False)
               Return False
            End If

            If docUDI Is Nothing Then
               mblnFailure = True
               mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
               moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage + vbNewLine + GetRecordDetail(PrcsGrp), False)
               Return False
            End If

            If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentRetrieved()

            ' A save failure also returns before the checkpoint write. This record, and any after
            ' the last stored checkpoint, are read again on the next pass, so documents already
            ' saved in this pass may be written a second time.
            If moFileHandler.CreateIDEFDocument(docUDI.OuterXml, "PrcsGrp", "UDI", 0) = False Then
               mblnFailure = True
               mstrErrorMessage = "Error saving PrcsGrp IDEF document to disk - Aborting!"
               moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage, False)

               If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, True)
               Return False
            End If

            If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentSaved()

            ' Let's record our last TRANSACTION TIME... So if we die, we are starting at the appropriate datLastTransaction
            datLastTransaction = datCurrentTransaction

            If PrcsGrp.NextRec() = False Then Exit Do

         Loop

         ' if we left the loop because of a failure count, record our failure, then exit
         If mblnFailure Then Return False

         ' we've commited ALL the data... Update our PrcsGrp Time to the maximum record time
         ' This is true only when the queue is empty of PrcsGrp data
         If Not IsDefaultDate(datToId) Then
            ' Reached after every Exit Do: end of data, the query-time cutoff, disabling, or a
            ' False from WaitForQueue. Stores the local time of the last saved record. datToId is
            ' still the default date only when the loop left on the first record before a group
            ' was opened, and then nothing is written.
            SetLastDate("PrcsGrp", datLastTransaction)
         End If

         Return True

      Catch ex As Exception
         mblnFailure = True
         mstrErrorMessage = "Error selecting data from table [PrcsGrp]"
         moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage + vbNewLine + ex.Message, False)
         Return False
      End Try

   End Function

   ''' <summary>
   ''' Same steps as the PrcsGrp overload, against PartGrp and the "PartGrp" checkpoint key. Change
   ''' all four overloads together so that checkpoint and grouping behaviour stay alike.
   ''' </summary>
   Private Function SelectNewRecords(ByVal PartGrp As BelviMex.Interop.quameTo.PartGrp) As Boolean
      Dim datLastTransactionOfSourceData As Date

      Dim datCurrentTransaction As Date
      Dim datLastTransaction As Date
      Dim docUDI As XmlNode

      Dim datToId As Date

      mblnFailure = False
      mstrErrorMessage = ""

      ' Check to see if we're supposed to process this table...
      If Not GetState("PartGrp") Then Return True

      ' Okay... we've either never looked into this table before, or are
      ' looking at it again.

      ' Has the object been disabled?
      If Not mblnEnabled Then Return True

      ' Get the Last Date that was associated with this table.  If
      ' it's empty, then we'll need to find the last transaction in
      ' the table.
      datToId = DefaultDate()
      datLastTransaction = GetLastDate("PartGrp")

      If IsDefaultDate(datLastTransaction) Then
         Try
            ' First pass for this table: Now is stored before the lookup, so a failed lookup does
            ' not send the next pass back here.
            datLastTransaction = Now()
            ' Set the last date as Now.... this will make sure that future selects 
            ' will at least have a date associated with this table
            SetLastDate("PartGrp", datLastTransaction)
            PartGrp.Buffer = 1
            PartGrp.Trtm = datLastTransaction
            If PFVersion45() Then PartGrp.Trtm = PartGrp.Trtm.ToUniversalTime()
            PartGrp.TrtmFlag = SQLFlagConstants.WhereGreaterEqual
            If PartGrp.Find(moDatabase, 0) Then
               PartGrp.firstRec()
               datLastTransaction = PartGrp.Trtm
               ' since the connection is set to UTC
               If PFVersion45() Then
                  datLastTransaction = datLastTransaction.ToLocalTime()
               End If
            Else
               If Not moDatabase.CheckConnection(False) Then
                  mblnFailure = True
                  mstrErrorMessage = "Database Connection Down"
                  moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage + "Unable to find last transaction time from PartGrp.  Using current time as start!", False)
                  Return False
               End If
            End If

            If IsDefaultDate(datLastTransaction) Then
               Return True
            End If

            ' We have a date... set it as our LastDate!
            SetLastDate("PartGrp", datLastTransaction)
         Catch ex As Exception
            mblnFailure = True
            mstrErrorMessage = "Error retrieving starting date from PartGrp.  Will retry."
            moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage + vbNewLine + ex.Message, False)

            If moStatusEngine IsNot Nothing Then
               moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            End If

            Return False
         End Try
      End If

      Try
         ' When we run a UDI query, it stops recording on a BuildIDEF on the
         ' first failure.  We shouldn't run into a failure here because it 
         ' should select in record order

         ' OK... we have a date.  Let's query for the last transaction... this
         ' process will give us some resumability on startup problems
         ' The save of any XML Document is a feat of nature... will it :
         ' Save it RIGHT (Perfect Record!?)
         ' Save it CORRUPTED (Records without Details)
         ' Not Save the Record at all (Big Oops!)
         '
         ' The easiest answer is to chunck the records by transaction time,
         ' ensure all records have been 'EndTransacted', then allow your
         ' application to receive the detail

         ' What we want to do here is select the last transaction
         ' so we can re-query from that point, instead of selecting the
         ' whole table and going through all the current records
         '
         PartGrp.Buffer = 30000
         ' Only times after the checkpoint, oldest first, as for PrcsGrp.
         PartGrp.Trtm = datLastTransaction
         ' since the connection is set to UTC
         If PFVersion45() Then
            PartGrp.Trtm = PartGrp.Trtm.ToUniversalTime()
         End If
         PartGrp.TrtmFlag = SQLFlagConstants.WhereGreater Or SQLFlagConstants.OrderByAscending

         If (mintLoggingLevel >= 4) Then
            moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Select PartGrp GE '" + PartGrp.Trtm.ToString() + "'", False)
         End If

         If Not PartGrp.Find(moDatabase, 0) Then
            If (mintLoggingLevel >= 4) Then
               moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Query PartGrp Transaction time GE '" + datLastTransaction.ToString() + "' returned no results.", False)
            End If

            If Not moDatabase.CheckConnection(False) Then
               mblnFailure = True
               mstrErrorMessage = "Database connection lost!"
               moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
               Return False
            End If

            Return True
         End If

         PartGrp.firstRec()

         If moStatusEngine IsNot Nothing Then moStatusEngine.SetStatusMessage("Processing PartGrp table...")

         Do
            ResetErrors()

            datCurrentTransaction = PartGrp.Trtm
            ' since the connection is set to UTC
            If PFVersion45() Then
               datCurrentTransaction = datCurrentTransaction.ToLocalTime()
            End If
            ' Raw Trtm, not the local copy, is what datToId is compared with and set from.
            datLastTransactionOfSourceData = PartGrp.Trtm

            ' Is there a new lowest time? If so, is it a default date? If it isn't,
            ' then record it, but wait for your triggered events to arrive
            If datToId <> datLastTransactionOfSourceData Then
               ' Are we shutting down, or is the reader disabled?
               If Not mblnEnabled Then
                  Exit Do
               End If

               ' Wait for the lowest time to be emptied from internal queue
               ' of PartGrp data
               If Not WaitForQueue("PartGrp") Then
                  Exit Do
               End If

               ' Now that we have the lowest time, record it
               If Not IsDefaultDate(datToId) Then
                  ' When we are not tracking the current record
                  ' being processed, updating the destination
                  ' control state is enough to skip records because
                  ' any records deleted have been dequeued, all
                  ' in front of the datLastTransactionOfSourceData
                  ' that indicated the lowest time are have been
                  ' triggered and are being written to files

                  SetLastDate("PartGrp", datLastTransaction)
               End If

               ' And declare the time of queued triggered events
               datToId = PartGrp.Trtm
            End If

            If (mintLoggingLevel >= 4) Then
               moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
               "PartGrp record retrieved for processing.  " + vbNewLine + datCurrentTransaction.ToString() + vbNewLine + GetRecordDetail(PartGrp), False)
            End If

            ' Is the Current Record AFTER our start time?
            ' If not, then we are done.  We will be inside our starting time
            ' Remember... We are looking for anything after our PREVIOUS START TIME.
            ' There may be multiple records with the same transaction time.
            ' It is important that we do not miss any.
            If DateTime.Compare(datCurrentTransaction, mdatQueryTime) >= 0 Then
               ' Current time is GE time of query.  We've transacted a record after
               ' we started this query!  Dangerous!  Skip until next query!
               If (mintLoggingLevel >= 4) Then
                  moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next query" + "PartGrp.Trtm(local): " + datCurrentTransaction.ToString() + "Query Time(local): " + mdatQueryTime.ToString(), False)
               End If
               ' The rest of the rows are left for a later pass; the checkpoint written below does
               ' not pass them.
               Exit Do
            End If

            If (mintLoggingLevel >= 4) Then
               moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
               "Creating PartGrp UDI XML document!" + vbNewLine + GetRecordDetail(PartGrp), False)
            End If

            ' Either failure signal returns before any checkpoint write after the loop.
            docUDI = CreateUDIXml(PartGrp)

            If mblnFailure Then
               mstrErrorMessage = "Cannot create UDI Document. " + mstrErrorMessage
               moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage + vbNewLine + GetRecordDetail(PartGrp), False)
               Return False
            End If

            If docUDI Is Nothing Then
               mblnFailure = True
               mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
               moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage + vbNewLine + GetRecordDetail(PartGrp), False)
               Return False
            End If

            If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentRetrieved()

            If moFileHandler.CreateIDEFDocument(docUDI.OuterXml, "PartGrp", "UDI", 0) = False Then
               mblnFailure = True
               mstrErrorMessage = "Error saving PartGrp IDEF document to disk - Aborting!"
               moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage, False)

               If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, True)
               Return False
            End If

            If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentSaved()

            ' Let's record our last TRANSACTION TIME... So if we die, we are starting at the appropriate datLastTransaction
            datLastTransaction = datCurrentTransaction

            If PartGrp.NextRec() = False Then Exit Do

         Loop

         ' if we left the loop because of a failure count, record our failure, then exit
         If mblnFailure Then Return False

         ' we've commited ALL the data... Update our PartGrp Time to the maximum record time
         ' This is true only when the queue is empty of PartGrp data
         If Not IsDefaultDate(datToId) Then
            ' Runs after every Exit Do and stores the local time of the last saved PartGrp record.
            SetLastDate("PartGrp", datLastTransaction)
         End If

         Return True

      Catch ex As Exception
         mblnFailure = True
         mstrErrorMessage = "Error selecting data from table [PartGrp]"
         moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage + vbNewLine + ex.Message, False)
         Return False
      End Try

   End Function

   ''' <summary>
   ''' Same steps as the PrcsGrp overload, against MeasTyp and the "MeasTyp" checkpoint key. Change
   ''' all four overloads together so that checkpoint and grouping behaviour stay alike.
   ''' </summary>
   Private Function SelectNewRecords(ByVal MeasTyp As BelviMex.Interop.quameTo.MeasTyp) As Boolean
      Dim datLastTransactionOfSourceData As Date

      Dim datCurrentTransaction As Date
      Dim datLastTransaction As Date
      Dim docUDI As XmlNode

      Dim datToId As Date

      mblnFailure = False
      mstrErrorMessage = ""

      ' Check to see if we're supposed to process this table...
      If Not GetState("MeasTyp") Then Return True

      ' Okay... we've either never looked into this table before, or are
      ' looking at it again.

      ' Has the object been disabled?
      If Not mblnEnabled Then Return True

      ' Get the Last Date that was associated with this table.  If
      ' it's empty, then we'll need to find the last transaction in
      ' the table.
      datToId = DefaultDate()
      datLastTransaction = GetLastDate("MeasTyp")

      If IsDefaultDate(datLastTransaction) Then
         Try
            ' First pass for this table: Now is stored before the lookup, so a failed lookup does
            ' not send the next pass back here.
            datLastTransaction = Now()
            ' Set the last date as Now.... this will make sure that future selects 
            ' will at least have a date associated with this table
            SetLastDate("MeasTyp", datLastTransaction)
            MeasTyp.Buffer = 1
            MeasTyp.Trtm = datLastTransaction
            If PFVersion45() Then MeasTyp.Trtm = MeasTyp.Trtm.ToUniversalTime()
            MeasTyp.TrtmFlag = SQLFlagConstants.WhereGreaterEqual
            If MeasTyp.Find(moDatabase, 0) Then
               MeasTyp.firstRec()
               datLastTransaction = MeasTyp.Trtm
               ' since the connection is set to UTC
               If PFVersion45() Then
                  datLastTransaction = datLastTransaction.ToLocalTime()
               End If
            Else
               If Not moDatabase.CheckConnection(False) Then
                  mblnFailure = True
                  mstrErrorMessage = "Database Connection Down"
                  moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage + "Unable to find last transaction time from MeasTyp.  Using current time as start!", False)
                  Return False
               End If
            End If

            If IsDefaultDate(datLastTransaction) Then
               Return True
            End If

            ' We have a date... set it as our LastDate!
            SetLastDate("MeasTyp", datLastTransaction)
         Catch ex As Exception
            mblnFailure = True
            mstrErrorMessage = "Error retrieving starting date from MeasTyp.  Will retry."
            moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage + vbNewLine + ex.Message, False)

            If moStatusEngine IsNot Nothing Then
               moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            End If

            Return False
         End Try
      End If

      Try
         ' When we run a UDI query, it stops recording on a BuildIDEF on the
         ' first failure.  We shouldn't run into a failure here because it 
         ' should select in record order

         ' OK... we have a date.  Let's query for the last transaction... this
         ' process will give us some resumability on startup problems
         ' The save of any XML Document is a feat of nature... will it :
         ' Save it RIGHT (Perfect Record!?)
         ' Save it CORRUPTED (Records without Details)
         ' Not Save the Record at all (Big Oops!)
         '
         ' The easiest answer is to chunck the records by transaction time,
         ' ensure all records have been 'EndTransacted', then allow your
         ' application to receive the detail

         ' What we want to do here is select the last transaction
         ' so we can re-query from that point, instead of selecting the
         ' whole table and going through all the current records
         '
         MeasTyp.Buffer = 30000
         ' Only times after the checkpoint, oldest first, as for PrcsGrp.
         MeasTyp.Trtm = datLastTransaction
         ' since the connection is set to UTC
         If PFVersion45() Then
            MeasTyp.Trtm = MeasTyp.Trtm.ToUniversalTime()
         End If
         MeasTyp.TrtmFlag = SQLFlagConstants.WhereGreater Or SQLFlagConstants.OrderByAscending

         If (mintLoggingLevel >= 4) Then
            moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Select MeasTyp GE '" + MeasTyp.Trtm.ToString() + "'", False)
         End If

         If Not MeasTyp.Find(moDatabase, 0) Then
            If (mintLoggingLevel >= 4) Then
               moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Query MeasTyp Transaction time GE '" + datLastTransaction.ToString() + "' returned no results.", False)
            End If

            If Not moDatabase.CheckConnection(False) Then
               mblnFailure = True
               mstrErrorMessage = "Database connection lost!"
               moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
               Return False
            End If

            Return True
         End If

         MeasTyp.firstRec()

         If moStatusEngine IsNot Nothing Then moStatusEngine.SetStatusMessage("Processing MeasTyp table...")

         Do
            ResetErrors()

            datCurrentTransaction = MeasTyp.Trtm
            ' since the connection is set to UTC
            If PFVersion45() Then
               datCurrentTransaction = datCurrentTransaction.ToLocalTime()
            End If
            ' Raw Trtm, not the local copy, is what datToId is compared with and set from.
            datLastTransactionOfSourceData = MeasTyp.Trtm

            ' Is there a new lowest time? If so, is it a default date? If it isn't,
            ' then record it, but wait for your triggered events to arrive
            If datToId <> datLastTransactionOfSourceData Then
               ' Are we shutting down, or is the reader disabled?
               If Not mblnEnabled Then
                  Exit Do
               End If

               ' Wait for the lowest time to be emptied from internal queue
               ' of MeasTyp data
               If Not WaitForQueue("MeasTyp") Then
                  Exit Do
               End If

               ' Now that we have the lowest time, record it
               If Not IsDefaultDate(datToId) Then
                  ' When we are not tracking the current record
                  ' being processed, updating the destination
                  ' control state is enough to skip records because
                  ' any records deleted have been dequeued, all
                  ' in front of the datLastTransactionOfSourceData
                  ' that indicated the lowest time are have been
                  ' triggered and are being written to files

                  SetLastDate("MeasTyp", datLastTransaction)
               End If

               ' And declare the time of queued triggered events
               datToId = MeasTyp.Trtm
            End If

            If (mintLoggingLevel >= 4) Then
               moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
               "MeasTyp record retrieved for processing.  " + vbNewLine + datCurrentTransaction.ToString() + vbNewLine + GetRecordDetail(MeasTyp), False)
            End If

            ' Is the Current Record AFTER our start time?
            ' If not, then we are done.  We will be inside our starting time
            ' Remember... We are looking for anything after our PREVIOUS START TIME.
            ' There may be multiple records with the same transaction time.
            ' It is important that we do not miss any.
            If DateTime.Compare(datCurrentTransaction, mdatQueryTime) >= 0 Then
               ' Current time is GE time of query.  We've transacted a record after
               ' we started this query!  Dangerous!  Skip until next query!
               If (mintLoggingLevel >= 4) Then
                  moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next query" + "MeasTyp.Trtm(local): " + datCurrentTransaction.ToString() + "Query Time(local): " + mdatQueryTime.ToString(), False)
               End If
               ' The rest of the rows are left for a later pass; the checkpoint written below does
               ' not pass them.
               Exit Do
            End If

            If (mintLoggingLevel >= 4) Then
               moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
               "Creating MeasTyp UDI XML document!" + vbNewLine + GetRecordDetail(MeasTyp), False)
            End If

            ' Either failure signal returns before any checkpoint write after the loop.
            docUDI = CreateUDIXml(MeasTyp)

            If mblnFailure Then
               mstrErrorMessage = "Cannot create UDI Document. " + mstrErrorMessage
               moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage + vbNewLine + GetRecordDetail(MeasTyp), False)
               Return False
            End If

            If docUDI Is Nothing Then
               mblnFailure = True
               mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
               moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage + vbNewLine + GetRecordDetail(MeasTyp), False)
               Return False
            End If

            If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentRetrieved()

            If moFileHandler.CreateIDEFDocument(docUDI.OuterXml, "MeasTyp", "UDI", 0) = False Then
               mblnFailure = True
               mstrErrorMessage = "Error saving MeasTyp IDEF document to disk - Aborting!"
               moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage, False)

               If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, True)
               Return False
            End If

            If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentSaved()

            ' Let's record our last TRANSACTION TIME... So if we die, we are starting at the appropriate datLastTransaction
            datLastTransaction = datCurrentTransaction

            If MeasTyp.NextRec() = False Then Exit Do

         Loop

         ' if we left the loop because of a failure count, record our failure, then exit
         If mblnFailure Then Return False

         ' we've commited ALL the data... Update our MeasTyp Time to the maximum record time
         ' This is true only when the queue is empty of MeasTyp data
         If Not IsDefaultDate(datToId) Then
            ' Runs after every Exit Do and stores the local time of the last saved MeasTyp record.
            SetLastDate("MeasTyp", datLastTransaction)
         End If

         Return True

      Catch ex As Exception
         mblnFailure = True
         mstrErrorMessage = "Error selecting data from table [MeasTyp]"
         moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage + vbNewLine + ex.Message, False)
         Return False
      End Try

   End Function

   ''' <summary>
   ''' Same steps as the PrcsGrp overload, against JobGrp and the "JobGrp" checkpoint key. Change
   ''' all four overloads together so that checkpoint and grouping behaviour stay alike.
   ''' </summary>
   Private Function SelectNewRecords(ByVal JobGrp As BelviMex.Interop.quameTo.JobGrp) As Boolean
      Dim datLastTransactionOfSourceData As Date

      Dim datCurrentTransaction As Date
      Dim datLastTransaction As Date
      Dim docUDI As XmlNode

      Dim datToId As Date

      mblnFailure = False
      mstrErrorMessage = ""

      ' Check to see if we're supposed to process this table...
      If Not GetState("JobGrp") Then Return True

      ' Okay... we've either never looked into this table before, or are
      ' looking at it again.

      ' Has the object been disabled?
      If Not mblnEnabled Then Return True

      ' Get the Last Date that was associated with this table.  If
      ' it's empty, then we'll need to find the last transaction in
      ' the table.
      datToId = DefaultDate()
      datLastTransaction = GetLastDate("JobGrp")

      If IsDefaultDate(datLastTransaction) Then
         Try
            ' First pass for this table: Now is stored before the lookup, so a failed lookup does
            ' not send the next pass back here.
            datLastTransaction = Now()
            ' Set the last date as Now.... this will make sure that future selects 
            ' will at least have a date associated with this table
            SetLastDate("JobGrp", datLastTransaction)
            JobGrp.Buffer = 1
            JobGrp.Trtm = datLastTransaction
            If PFVersion45() Then JobGrp.Trtm = JobGrp.Trtm.ToUniversalTime()
            JobGrp.TrtmFlag = SQLFlagConstants.WhereGreaterEqual
            If JobGrp.Find(moDatabase, 0) Then
               JobGrp.firstRec()
               datLastTransaction = JobGrp.Trtm
               ' since the connection is set to UTC
               If PFVersion45() Then
                  datLastTransaction = datLastTransaction.ToLocalTime()
               End If
            Else
               If Not moDatabase.CheckConnection(False) Then
                  mblnFailure = True
                  mstrErrorMessage = "Database Connection Down"
                  moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage + "Unable to find last transaction time from JobGrp.  Using current time as start!", False)
                  Return False
               End If
            End If

            If IsDefaultDate(datLastTransaction) Then
               Return True
            End If

            ' We have a date... set it as our LastDate!
            SetLastDate("JobGrp", datLastTransaction)
         Catch ex As Exception
            mblnFailure = True
            mstrErrorMessage = "Error retrieving starting date from JobGrp.  Will retry."
            moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage + vbNewLine + ex.Message, False)

            If moStatusEngine IsNot Nothing Then
               moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            End If

            Return False
         End Try
      End If

      Try
         ' When we run a UDI query, it stops recording on a BuildIDEF on the
         ' first failure.  We shouldn't run into a failure here because it 
         ' should select in record order

         ' OK... we have a date.  Let's query for the last transaction... this
         ' process will give us some resumability on startup problems
         ' The save of any XML Document is a feat of nature... will it :
         ' Save it RIGHT (Perfect Record!?)
         ' Save it CORRUPTED (Records without Details)
         ' Not Save the Record at all (Big Oops!)
         '
         ' The easiest answer is to chunck the records by transaction time,
         ' ensure all records have been 'EndTransacted', then allow your
         ' application to receive the detail

         ' What we want to do here is select the last transaction
         ' so we can re-query from that point, instead of selecting the
         ' whole table and going through all the current records
         '
         JobGrp.Buffer = 30000
         ' Only times after the checkpoint, oldest first, as for PrcsGrp.
         JobGrp.Trtm = datLastTransaction
         ' since the connection is set to UTC
         If PFVersion45() Then
            JobGrp.Trtm = JobGrp.Trtm.ToUniversalTime()
         End If
         JobGrp.TrtmFlag = SQLFlagConstants.WhereGreater Or SQLFlagConstants.OrderByAscending

         If (mintLoggingLevel >= 4) Then
            moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Select JobGrp GE '" + JobGrp.Trtm.ToString() + "'", False)
         End If

         If Not JobGrp.Find(moDatabase, 0) Then
            If (mintLoggingLevel >= 4) Then
               moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Query JobGrp Transaction time GE '" + datLastTransaction.ToString() + "' returned no results.", False)
            End If

            If Not moDatabase.CheckConnection(False) Then
               mblnFailure = True
               mstrErrorMessage = "Database connection lost!"
               moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
               Return False
            End If

            Return True
         End If

         JobGrp.firstRec()

         If moStatusEngine IsNot Nothing Then moStatusEngine.SetStatusMessage("Processing JobGrp table...")

         Do
            ResetErrors()

            datCurrentTransaction = JobGrp.Trtm
            ' since the connection is set to UTC
            If PFVersion45() Then
               datCurrentTransaction = datCurrentTransaction.ToLocalTime()
            End If
            ' Raw Trtm, not the local copy, is what datToId is compared with and set from.
            datLastTransactionOfSourceData = JobGrp.Trtm

            ' Is there a new lowest time? If so, is it a default date? If it isn't,
            ' then record it, but wait for your triggered events to arrive
            If datToId <> datLastTransactionOfSourceData Then
               ' Are we shutting down, or is the reader disabled?
               If Not mblnEnabled Then
                  Exit Do
               End If

               ' Wait for the lowest time to be emptied from internal queue
               ' of JobGrp data
               If Not WaitForQueue("JobGrp") Then
                  Exit Do
               End If

               ' Now that we have the lowest time, record it
               If Not IsDefaultDate(datToId) Then
                  ' When we are not tracking the current record
                  ' being processed, updating the destination
                  ' control state is enough to skip records because
                  ' any records deleted have been dequeued, all
                  ' in front of the datLastTransactionOfSourceData
                  ' that indicated the lowest time are have been
                  ' triggered and are being written to files

                  SetLastDate("JobGrp", datLastTransaction)
               End If

               ' And declare the time of queued triggered events
               datToId = JobGrp.Trtm
            End If

            If (mintLoggingLevel >= 4) Then
               moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
               "JobGrp record retrieved for processing.  " + vbNewLine + datCurrentTransaction.ToString() + vbNewLine + GetRecordDetail(JobGrp), False)
            End If

            ' Is the Current Record AFTER our start time?
            ' If not, then we are done.  We will be inside our starting time
            ' Remember... We are looking for anything after our PREVIOUS START TIME.
            ' There may be multiple records with the same transaction time.
            ' It is important that we do not miss any.
            If DateTime.Compare(datCurrentTransaction, mdatQueryTime) >= 0 Then
               ' Current time is GE time of query.  We've transacted a record after
               ' we started this query!  Dangerous!  Skip until next query!
               If (mintLoggingLevel >= 4) Then
                  moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next query" + "JobGrp.Trtm(local): " + datCurrentTransaction.ToString() + "Query Time(local): " + mdatQueryTime.ToString(), False)
               End If
               ' The rest of the rows are left for a later pass; the checkpoint written below does
               ' not pass them.
               Exit Do
            End If

            If (mintLoggingLevel >= 4) Then
               moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
               "Creating JobGrp UDI XML document!" + vbNewLine + GetRecordDetail(JobGrp), False)
            End If

            ' Either failure signal returns before any checkpoint write after the loop.
            docUDI = CreateUDIXml(JobGrp)

            If mblnFailure Then
               mstrErrorMessage = "Cannot create UDI Document. " + mstrErrorMessage
               moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage + vbNewLine + GetRecordDetail(JobGrp), False)
               Return False
            End If

            If docUDI Is Nothing Then
               mblnFailure = True
               mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
               moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage + vbNewLine + GetRecordDetail(JobGrp), False)
               Return False
            End If

            If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentRetrieved()

            If moFileHandler.CreateIDEFDocument(docUDI.OuterXml, "JobGrp", "UDI", 0) = False Then
               mblnFailure = True
               mstrErrorMessage = "Error saving JobGrp IDEF document to disk - Aborting!"
               moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage, False)

               If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, True)
               Return False
            End If

            If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentSaved()

            ' Let's record our last TRANSACTION TIME... So if we die, we are starting at the appropriate datLastTransaction
            datLastTransaction = datCurrentTransaction

            If JobGrp.NextRec() = False Then Exit Do

         Loop

         ' if we left the loop because of a failure count, record our failure, then exit
         If mblnFailure Then Return False

         ' we've commited ALL the data... Update our JobGrp Time to the maximum record time
         ' This is true only when the queue is empty of JobGrp data
         If Not IsDefaultDate(datToId) Then
            ' Runs after every Exit Do and stores the local time of the last saved JobGrp record.
            SetLastDate("JobGrp", datLastTransaction)
         End If

         Return True

      Catch ex As Exception
         mblnFailure = True
         mstrErrorMessage = "Error selecting data from table [JobGrp]"
         moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage + vbNewLine + ex.Message, False)
         Return False
      End Try

   End Function

End Class
