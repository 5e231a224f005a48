' Runs one batch pass that collects changed rows from a fixed list of database tables by handing a
' new quameTo instance for each table to SelectNewRecords, one table at a time. Before any table
' is touched, the pass sets the shared query time from BatchTime, reads the logging level from the
' INI file, and stops with False if there is no database connection. The tables are visited in a
' set order, and the first table that fails ends the pass with False, so later tables are not
' processed in that batch. An exception inside the pass is logged, recorded in mblnFailure, and
' passed to the status engine when one is attached.
Option Explicit On
Option Strict On

Imports System.IO
Imports BelviMex.Utility
Imports BelviMex.Diagnostics
Imports BelviMex.Interop

Partial Public Class UDIReader

#Region " Public Functions "

  ''' <summary>
  ''' Iterates through the database tables and column looking for changes. Changes are gathered based on a specialized query.
  ''' Changes are written into the UDI Xmls Documents format and converted to UDI Documents for IDEF Transaction Files.
  ''' </summary>
  ''' <returns>Boolean [true/false] to state processing was/wasnot successful</returns>
  Public Function CreateUDIXml_ForDatabase(ByVal BatchTime As Date) As Boolean

    'Retrieve the Current BelviMex time if needed
    mdatQueryTime = CurrentTimeStamp(BatchTime)

    'Get Log Level from INI File
    mintLoggingLevel = INI.IniFile.GetValue(Of Integer)(INI.HiveConstants.LocalMachine, moEventLogger.ComponentName, "LoggingLevelFilter", 1)

    'First check to make sure there is a connection to the database.
    If Not DatabaseConnected() Then Return False

    ' Only the table pass is inside this Try. An exception from CurrentTimeStamp, the INI read or
    ' DatabaseConnected above goes to the caller and never reaches the Catch below.
    Try


      'Log: Starting Processing Batch
      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Starting Processing Batch!", False)

      'Adjust queried timestamp to better select for additions and updates to the database
      If mintSelectTimeOffset > 0 Then

        ' DateAdd with the negated offset moves the cut-off earlier. For example, a query time of
        ' 10:00:30 with mintSelectTimeOffset of 30 becomes 10:00:00. An offset of zero or less
        ' leaves the time exactly as CurrentTimeStamp returned it. The result is stored in the
        ' shared field mdatQueryTime, and it is set once before the first table step, so it keeps
        ' one value for the whole pass.
        mdatQueryTime = DateAdd(DateInterval.Second, -mintSelectTimeOffset, mdatQueryTime)

      End If

      'Get coinf Record

      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process CoInf table!", False)

      ' This is the first of forty-seven table steps. Each one passes a new instance of a quameTo
      ' type to SelectNewRecords and treats a False result as the end of the batch. The order
      ' matters when something fails. For example, if the twentieth step (DefDat) fails, nineteen
      ' tables have already been handled and the remaining twenty-seven are skipped.
      If Not SelectNewRecords(New quameTo.CoInf) Then
        ' Failure lines are logged whatever mintLoggingLevel is, unlike the progress lines, which
        ' appear only at Information level or above. Each failure line names the table in
        ' brackets, then adds a line break and whatever mstrErrorMessage holds at that moment.
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [CoInf] failed!" & vbCrLf & mstrErrorMessage, False)
        ' An early return like this one skips every remaining table. It does not set mblnFailure
        ' or notify moStatusEngine, because only the Catch path does those things. This method
        ' also does not undo anything from tables already processed.
        Return False
      End If


      ' get divInf record

      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process DivInf table!", False)

      ' This step runs only after CoInf returned True. Every step from here to the end repeats the
      ' same pattern: progress message, select, then log and return False on failure.
      If Not SelectNewRecords(New quameTo.DivInf) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [DivInf] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      ' get SiteInf 

      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process SiteInf table!", False)

      If Not SelectNewRecords(New quameTo.SiteInf) Then
        ' The table name in this message is a literal string typed separately from the type passed
        ' on the line above. When a block is copied to add a table, both must be changed together,
        ' or the log will name the wrong table.
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [SiteInf] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      ' get DeptInf

      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process DeptInf table!", False)

      If Not SelectNewRecords(New quameTo.DeptInf) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [DeptInf] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      'get EmplInf record
      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process EmplInf table!", False)
      ' This step runs after the four steps before it have all succeeded. Its behaviour is the
      ' same as the others; only the spacing around its progress message differs.
      If Not SelectNewRecords(New quameTo.EmplInf) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [EmplInf] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      ' get AreaInf record


      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process AreaInf table!", False)

      If Not SelectNewRecords(New quameTo.AreaInf) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [AreaInf] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If


      ' get PrcsUnt

      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process PrcsUnt table!", False)

      ' The order of the steps is fixed in the code and is not read from any setting. To add a
      ' table, insert a whole block (progress message, select, failure log and return) where it
      ' should fall in the sequence.
      If Not SelectNewRecords(New quameTo.PrcsUnt) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [PrcsUnt] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      ' get UnitTyp


      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process UnitTyp table!", False)

      If Not SelectNewRecords(New quameTo.UnitTyp) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [UnitTyp] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      ' get TestGrp
      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process TestGrp table!", False)

      ' Each step creates a new instance with New, so nothing from one step's object is carried
      ' into the next.
      If Not SelectNewRecords(New quameTo.TestGrp) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [TestGrp] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      ' get ShftGrp
      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process ShftGrp table!", False)

      If Not SelectNewRecords(New quameTo.ShftGrp) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [ShftGrp] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      ' get ShftDat
      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process ShftDat table!", False)

      If Not SelectNewRecords(New quameTo.ShftDat) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [ShftDat] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      'Get PrcsGrp 
      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process PrcsGrp table!", False)

      ' Steps in the middle of the list can only run when every step above them succeeded, so a
      ' repeated failure here will also stop all the later tables in each batch.
      If Not SelectNewRecords(New quameTo.PrcsGrp) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [PrcsGrp] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      ' get PartGrp
      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process PartGrp table!", False)

      If Not SelectNewRecords(New quameTo.PartGrp) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [PartGrp] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      ' get MeasTyp
      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process MeasTyp table!", False)

      If Not SelectNewRecords(New quameTo.MeasTyp) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [MeasTyp] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      ' get JobGrp
      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process JobGrp table!", False)

      If Not SelectNewRecords(New quameTo.JobGrp) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [JobGrp] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      ' get DescGrp
      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process DescGrp table!", False)

      ' The select for this table always receives the same mdatQueryTime that was adjusted once
      ' before CoInf.
      If Not SelectNewRecords(New quameTo.DescGrp) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [DescGrp] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      'Get DescDat 
      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process DescDat table!", False)

      If Not SelectNewRecords(New quameTo.DescDat) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [DescDat] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If


      ' get DefGrp
      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process DefGrp table!", False)

      If Not SelectNewRecords(New quameTo.DefGrp) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [DefGrp] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If


      ' get testDat
      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process TestDat table!", False)

      ' This failure return works like the ones above it. Earlier tables are not revisited, so the
      ' next batch starts again from CoInf.
      If Not SelectNewRecords(New quameTo.TestDat) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [TestDat] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If


      ' get DefDat
      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process DefDat table!", False)

      If Not SelectNewRecords(New quameTo.DefDat) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [DefDat] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If


      ' Get JobDat 
      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process JobDat table!", False)

      If Not SelectNewRecords(New quameTo.JobDat) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [JobDat] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      ' get JobDsc 
      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process JobDsc table!", False)

      If Not SelectNewRecords(New quameTo.JobDsc) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [JobDsc] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      'Get PartDat 
      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process PartDat table!", False)

      If Not SelectNewRecords(New quameTo.PartDat) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [PartDat] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If


      ' get JobSum
      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process JobSum table!", False)

      ' A False result here stops the pass with twenty-four tables already handled and
      ' twenty-three skipped.
      If Not SelectNewRecords(New quameTo.JobSum) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [JobSum] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      ' DefOpp
      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process DefOpp table!", False)

      If Not SelectNewRecords(New quameTo.DefOpp) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [DefOpp] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      ' get PartSn 
      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process PartSn table!", False)

      ' mstrErrorMessage in this log line is a field shared across the class. If SelectNewRecords
      ' leaves it unchanged on failure, the line may show text from an earlier error.
      If Not SelectNewRecords(New quameTo.PartSn) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [PartSn] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      'Get cacGrp 
      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process CacGrp table!", False)

      If Not SelectNewRecords(New quameTo.CacGrp) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [CacGrp] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If


      ' get CacDat 
      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process CacDat table!", False)

      If Not SelectNewRecords(New quameTo.CacDat) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [CacDat] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      'Get prcsDat table

      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process PrcsDat table!", False)

      ' This step runs only after every step from CoInf through CacDat succeeded in the same pass.
      If Not SelectNewRecords(New quameTo.PrcsDat) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [PrcsDat] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      'Get ctrlLim table

      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process CtrlLim table!", False)

      If Not SelectNewRecords(New quameTo.CtrlLim) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [CtrlLim] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      'Get spcMail table

      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process SpcMail table!", False)

      If Not SelectNewRecords(New quameTo.SpcMail) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [SpcMail] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If
      ' get AccGrp 

      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process AccGrp table!", False)

      ' The three steps that start here (AccGrp, AccLink, AccDat) run one after another. A failure
      ' at any one of them stops the later ones.
      If Not SelectNewRecords(New quameTo.AccGrp) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [AccGrp] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      'get AccLink

      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process AccLink table!", False)

      If Not SelectNewRecords(New quameTo.AccLink) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [AccLink] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If
      ' get acdat
      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process AccDat table!", False)

      If Not SelectNewRecords(New quameTo.AccDat) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [AccDat] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      ' get PartLot 
      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process PartLot table!", False)

      If Not SelectNewRecords(New quameTo.PartLot) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [PartLot] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      ' get LotSum
      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process LotSum table!", False)

      ' The failure message uses the same layout as every other step: the table name in brackets,
      ' a line break, then mstrErrorMessage.
      If Not SelectNewRecords(New quameTo.LotSum) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [LotSum] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      'Get JobOp table

      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process JobOp table!", False)

      If Not SelectNewRecords(New quameTo.JobOp) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [JobOp] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      ' get JobOpPrcs

      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process JobOpPrcs table!", False)

      If Not SelectNewRecords(New quameTo.JobOpPrcs) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [JobOpPrcs] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      ' get JobOpLot

      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process JobOpLot table!", False)

      ' JobOp, JobOpPrcs, JobOpLot and JobOpDsc run in that order. Changing their order changes
      ' which of them are already handled if one fails.
      If Not SelectNewRecords(New quameTo.JobOpLot) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [JobOpLot] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If
      'Get JOBOPDSC 

      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process JobOpDsc table!", False)

      If Not SelectNewRecords(New quameTo.JobOpDsc) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [JobOpDsc] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      'Get PartRev

      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process PartRev table!", False)

      ' Steps near the end of the list run only in batches where everything above them succeeded,
      ' so they are the first to be held back by an earlier failure.
      If Not SelectNewRecords(New quameTo.PartRev) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [PartRev] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If
      'Get limType 

      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process LimTyp table!", False)

      If Not SelectNewRecords(New quameTo.LimTyp) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [LimTyp] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      'Get SpecLim 

      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process SpecLim table!", False)

      ' This step has the same early-return rule as the rest: a False result ends the function
      ' here.
      If Not SelectNewRecords(New quameTo.SpecLim) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [SpecLim] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      ' get NetInf 
      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process NetInf table!", False)

      If Not SelectNewRecords(New quameTo.NetInf) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [NetInf] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      ' get WkstInf 
      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process WkstInf table!", False)

      ' Only NccLim and DetLim remain after this step.
      If Not SelectNewRecords(New quameTo.WkstInf) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [WkstInf] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If


      ' get NccLim
      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process NccLim table!", False)

      If Not SelectNewRecords(New quameTo.NccLim) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [NccLim] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If

      ' get DetLim
      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Beginning to process DetLim table!", False)

      ' DetLim is the last table. When it returns True, every listed table has been selected in
      ' this pass without a False result or an exception.
      If Not SelectNewRecords(New quameTo.DetLim) Then
        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Selecting data from table [DetLim] failed!" & vbCrLf & mstrErrorMessage, False)
        Return False
      End If


      'Completed Processing all UDI Transaction Documents
      If mintLoggingLevel >= EventLogger.EventSeverity.Information Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Processing of UDI Documents Completed", False)

      ' True is reached only when all forty-seven table steps returned True and no exception was
      ' raised.
      Return True

    Catch ex As Exception

      ' mblnFailure is set only on this exception path. A table whose select returns False leaves
      ' it as it was.
      mblnFailure = True

      ' This generic text replaces any message left by a table step. After this, the exception
      ' detail exists only in the event log line below.
      mstrErrorMessage = "Error creating new UDI Documents"
      ' This entry is logged at Failure severity whatever mintLoggingLevel is. With logging at
      ' Information or above, the last "Beginning to process" line before it shows which table was
      ' in progress when the exception was thrown.
      moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Error creating new UDI documents from changes in table" & vbCrLf & ex.Message, False)

      ' The status engine is optional. When moStatusEngine is Nothing, the error goes only to the
      ' event log. When it is present, it receives the generic mstrErrorMessage, not ex.Message.
      If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)

      ' This False is the same result as an ordinary table failure, so a caller cannot tell the
      ' two apart from the return value alone. mblnFailure being set is what marks the exception
      ' case.
      Return False

    End Try

  End Function

#End Region

End Class
