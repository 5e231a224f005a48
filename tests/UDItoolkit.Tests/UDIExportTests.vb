Imports System.IO
Imports BelviMex.IDEF
Imports BelviMex.IDEF.UDItoolkit
Imports BelviMex.Interop
Imports BelviMex.Utility.INI
Imports Xunit

''' <summary>
''' UDI export: a reader engine's UDIReader on a data source of the stand-in, writing into a
''' document store that a writer takes the documents from.
''' </summary>
Public Class UDIExportTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets a data source of its own, so rows added by one test never show up in
    ''' another test's export.
    ''' </summary>
    Private ReadOnly mstrDSN As String = NewDataSource()
    ''' <summary>
    ''' Field initializers run in declaration order, so mstrDSN is set before Connect uses it;
    ''' Connect asserts success, so a failed connection fails the test while the instance is being
    ''' built.
    ''' </summary>
    Private ReadOnly moDatabase As quameTo.Database = Connect(mstrDSN)
    ''' <summary>
    ''' The configuration name carries a new GUID, so the saved dates and table switches kept under
    ''' that name belong to this instance alone.
    ''' </summary>
    Private ReadOnly moConfiguration As New ReaderConfiguration(mstrDSN)
    ''' <summary>
    ''' The reader writes its documents into this folder, and the constructor points the writer
    ''' handler at the same path, which is how Export gets the documents back.
    ''' </summary>
    Private ReadOnly mstrStore As String = Path.Combine(Folder, "Store" & Guid.NewGuid().ToString("N"))
    Private ReadOnly moReader As UDIReader
    Private ReadOnly moWriterStore As New FileHandler("Writer")

    ''' <summary>
    ''' The reader gets a status engine and is enabled before any export runs; tests that need a
    ''' different setup replace these afterwards.
    ''' </summary>
    Public Sub New()
        moReader = New UDIReader(moConfiguration, mstrStore)
        moReader.StatusEngine = New StatusEngine(moConfiguration, StatusEngine.RouterType.Reader)
        moReader.Enabled = True
        moWriterStore.Configuration.StorePath = mstrStore
        ' ResetDates reloads moReader.Settings, so it can only run after moReader is assigned; it
        ' makes the first Export of every test send the whole database.
        ResetDates()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Only the store folder is removed; the data source entry and the settings under the
        ' configuration name stay behind, each tied to this instance by its GUID.
        If Directory.Exists(mstrStore) Then Directory.Delete(mstrStore, True)
    End Sub

    ''' <summary>The next export sends the whole database, as the engine does after a reset.</summary>
    Private Sub ResetDates()
        ' Commit writes the reset under this configuration's name; Reload makes the existing
        ' reader pick up the new values before its next export.
        Call New ResetUDIDates(moConfiguration.ConfigurationName).Commit(ResetUDIDates.ResetTypes.ReadEntireDatabase, True, False)
        moReader.Settings.Reload()
    End Sub

    ''' <summary>The documents the writer finds in the store after the export, oldest first.</summary>
    Private Function Export(Optional ByVal ProcessState As Boolean = False) As List(Of IDEFDocument)
        ' ProcessState picks the process state pass or the database pass; the reader's
        ' ErrorMessage becomes the assertion message if the pass fails.
        If ProcessState Then
            Assert.True(moReader.CreateUDIXml_ForProcessState(Now), moReader.ErrorMessage)
        Else
            Assert.True(moReader.CreateUDIXml_ForDatabase(Now), moReader.ErrorMessage)
        End If
        ' The loop ends only when GetIDEFDocument returns Nothing, so each document must be moved
        ' forward after it is read; for example, two exported documents mean three reads.
        Dim loDocuments As New List(Of IDEFDocument)
        Dim loDocument As IDEFDocument = moWriterStore.GetIDEFDocument()
        Do Until loDocument Is Nothing
            ' Every document the reader writes is expected to be of IDEF type UDI.
            Assert.Equal("UDI", loDocument.IDEFType)
            loDocuments.Add(loDocument)
            moWriterStore.MoveIDEFForward(loDocument, True)
            loDocument = moWriterStore.GetIDEFDocument()
        Loop
        Return loDocuments
    End Function

    Private Shared Function SubTypes(ByVal Documents As List(Of IDEFDocument)) As String
        ' Joins the subtypes in store order, so a group followed by its descriptor gives
        ' "DescGrp,DescDat", and an empty list gives an empty string.
        Return String.Join(",", Documents.Select(Function(loDocument) loDocument.SubType))
    End Function

    ''' <summary>Adds Record named Name, as the database stamps a row written MinutesAgo.</summary>
    Private Function AddRow(ByVal Record As quameTo.CoInf, ByVal Name As String, ByVal MinutesAgo As Integer) As quameTo.CoInf
        Record.Name = Name
        Record.Text = Name & " text"
        ' Trtm is UTC now minus MinutesAgo, so MinutesAgo 10 stamps the row ten minutes back;
        ' these stamps set the export order and decide whether a row is newer than the saved time.
        Record.Trtm = Date.UtcNow.AddMinutes(-MinutesAgo)
        ' Add must succeed, because later steps use the keys it fills in, such as Co, Ptgp and
        ' Dsgp.
        Assert.True(Record.Add(moDatabase, quameTo.DatabaseAddConstants.databaseAddConstantsDefault))
        Return Record
    End Function

    Private Function AddRow(ByVal Record As quameTo.DivInf, ByVal Name As String, ByVal MinutesAgo As Integer) As quameTo.DivInf
        Record.Name = Name
        Record.Text = Name & " text"
        Record.Trtm = Date.UtcNow.AddMinutes(-MinutesAgo)
        Assert.True(Record.Add(moDatabase, quameTo.DatabaseAddConstants.databaseAddConstantsDefault))
        Return Record
    End Function

    Private Function AddRow(ByVal Record As quameTo.PartGrp, ByVal Name As String, ByVal MinutesAgo As Integer) As quameTo.PartGrp
        Record.Name = Name
        Record.Text = Name & " text"
        Record.Trtm = Date.UtcNow.AddMinutes(-MinutesAgo)
        Assert.True(Record.Add(moDatabase, quameTo.DatabaseAddConstants.databaseAddConstantsDefault))
        Return Record
    End Function

    Private Function AddRow(ByVal Record As quameTo.PartDat, ByVal Name As String, ByVal MinutesAgo As Integer) As quameTo.PartDat
        Record.Name = Name
        Record.Text = Name & " text"
        Record.Trtm = Date.UtcNow.AddMinutes(-MinutesAgo)
        Assert.True(Record.Add(moDatabase, quameTo.DatabaseAddConstants.databaseAddConstantsDefault))
        Return Record
    End Function

    Private Function AddRow(ByVal Record As quameTo.DescGrp, ByVal Name As String, ByVal MinutesAgo As Integer) As quameTo.DescGrp
        Record.Name = Name
        Record.Text = Name & " text"
        Record.Trtm = Date.UtcNow.AddMinutes(-MinutesAgo)
        Assert.True(Record.Add(moDatabase, quameTo.DatabaseAddConstants.databaseAddConstantsDefault))
        Return Record
    End Function

    Private Function AddRow(ByVal Record As quameTo.DescDat, ByVal Name As String, ByVal MinutesAgo As Integer) As quameTo.DescDat
        Record.Name = Name
        Record.Text = Name & " text"
        Record.Trtm = Date.UtcNow.AddMinutes(-MinutesAgo)
        Assert.True(Record.Add(moDatabase, quameTo.DatabaseAddConstants.databaseAddConstantsDefault))
        Return Record
    End Function

    ''' <summary>
    ''' PrcsStateDef rows are what the process state pass sends.
    ''' </summary>
    Private Function AddRow(ByVal Record As quameTo.PrcsStateDef, ByVal Name As String, ByVal MinutesAgo As Integer) As quameTo.PrcsStateDef
        Record.Name = Name
        Record.Text = Name & " text"
        Record.Trtm = Date.UtcNow.AddMinutes(-MinutesAgo)
        Assert.True(Record.Add(moDatabase, quameTo.DatabaseAddConstants.databaseAddConstantsDefault))
        Return Record
    End Function

    Private Function AddDescriptor(ByVal Group As quameTo.DescGrp, ByVal Name As String, ByVal MinutesAgo As Integer) As quameTo.DescDat
        Dim loDescriptor As New quameTo.DescDat
        ' The group must come from AddRow or FindByName, so that Dsgp already holds its key.
        loDescriptor.Dsgp = Group.Dsgp
        Return AddRow(loDescriptor, Name, MinutesAgo)
    End Function

    <Fact>
    Public Sub CreateUDIXml_ForDatabase_SendsTheRowsChangedSinceTheLastEditTime()
        ' The group is stamped 10 minutes back and the descriptor 9, so the group is sent first.
        AddDescriptor(AddRow(New quameTo.DescGrp, "Shift", 10), "Night", 9)
        Assert.Equal("DescGrp,DescDat", SubTypes(Export()))

        ' The last-edit times moved on: nothing is sent again, only what changed since.
        Assert.Empty(Export())
        ' The group is looked up again by name so that a second descriptor, stamped 1 minute back,
        ' can hang under it after the first export has saved its times.
        Dim loGroup As New quameTo.DescGrp
        Assert.True(FindByName(loGroup, moDatabase, "Shift"))
        AddDescriptor(loGroup, "Day", 1)
        Dim loDocuments As List(Of IDEFDocument) = Export()
        Assert.Equal("DescDat", SubTypes(loDocuments))
        ' The only document is the new descriptor, not the Night descriptor that was already sent.
        Assert.Contains("<DescDat_Name>Day</DescDat_Name>", loDocuments(0).Document)

        ' After a reset of the dates the whole database is sent again.
        ResetDates()
        ' After the reset, the group and both of its descriptors are sent, the group first by its
        ' earlier stamp.
        Assert.Equal("DescGrp,DescDat,DescDat", SubTypes(Export()))
    End Sub

    <Fact>
    Public Sub CreateUDIXml_ForDatabase_SendsRowsWithNoStatusEngineAttached()
        ' With no status engine attached, the export still has to succeed and send the same rows.
        moReader.StatusEngine = Nothing
        AddDescriptor(AddRow(New quameTo.DescGrp, "Shift", 10), "Night", 9)
        Assert.Equal("DescGrp,DescDat", SubTypes(Export()))
    End Sub

    <Fact>
    Public Sub CreateUDIXml_ForDatabase_SkipsSuppressedTables()
        AddDescriptor(AddRow(New quameTo.DescGrp, "Shift", 10), "Night", 9)
        ' Switching the DescDat entry off keeps that table out of the export, while its group is
        ' still sent.
        moReader.TableSuppressions.Item("DescDat").Enabled = False
        Assert.Equal("DescGrp", SubTypes(Export()))
    End Sub

    <Fact>
    Public Sub CreateUDIXml_ForProcessState_SendsProcessStates()
        AddRow(New quameTo.PrcsStateDef, "Running", 5)
        Dim loDocuments As List(Of IDEFDocument) = Export(ProcessState:=True)
        Assert.Equal("PrcsStateDef", SubTypes(loDocuments))
        Assert.Contains("<PrcsStateDef_Name>Running</PrcsStateDef_Name>", loDocuments(0).Document)
    End Sub

    <Fact>
    Public Sub CreateUDIXml_ForProcessState_DoesNotSendTheLastExportedRowAgain()
        AddRow(New quameTo.PrcsStateDef, "Running", 5)
        ' The first pass sends the single row; the empty second pass shows the saved time moved up
        ' to that row.
        Assert.Equal("PrcsStateDef", SubTypes(Export(ProcessState:=True)))
        ' The saved time is that of the last row sent: the next pass finds nothing new.
        Assert.Empty(Export(ProcessState:=True))
    End Sub

    <Fact>
    Public Sub CreateUDIXml_ForDatabase_TakesRowsInTimeOrderSoAnEarlierStoredRowIsNotSentTwice()
        ' Stored first but stamped later, as a row edited after the second was written.
        AddRow(New quameTo.DescGrp, "Late", 5)
        ' Early is stored second but stamped 10 minutes back against Late's 5, so it is sent
        ' first; the empty export that follows shows Late is not sent a second time.
        AddRow(New quameTo.DescGrp, "Early", 10)
        Dim loDocuments As List(Of IDEFDocument) = Export()
        Assert.Equal("DescGrp,DescGrp", SubTypes(loDocuments))
        Assert.Contains("<DescGrp_Name>Early</DescGrp_Name>", loDocuments(0).Document)
        Assert.Empty(Export())
    End Sub

    ''' <summary>No saved times: the next pass is a first one.</summary>
    Private Sub ForgetDates()
        ' OnlyNewValues drops the saved times, unlike ReadEntireDatabase; the tests that use it
        ' show that rows present before the next pass are not sent.
        Call New ResetUDIDates(moConfiguration.ConfigurationName).Commit(ResetUDIDates.ResetTypes.OnlyNewValues, True, False)
        moReader.Settings.Reload()
    End Sub

    <Fact>
    Public Sub CreateUDIXml_ForProcessState_FirstPassSendsNoHistory()
        ' One process stamped 20 minutes back, with two state log entries stamped 10 and 5 minutes
        ' back, makes the history that the first pass must leave out.
        Dim loProcess As New quameTo.PrcsDat
        loProcess.Name = "Lathe"
        loProcess.Trtm = Date.UtcNow.AddMinutes(-20)
        Assert.True(loProcess.Add(moDatabase, quameTo.DatabaseAddConstants.databaseAddConstantsDefault))
        For Each lintMinutesAgo As Integer In {10, 5}
            Dim loLog As New quameTo.PrcsStateLog
            loLog.Prcs = loProcess.Prcs
            loLog.Trtm = Date.UtcNow.AddMinutes(-lintMinutesAgo)
            Assert.True(loLog.Add(moDatabase, quameTo.DatabaseAddConstants.databaseAddConstantsDefault))
        Next
        ForgetDates()
        Assert.Empty(Export(ProcessState:=True))
    End Sub

    <Fact>
    Public Sub CreateUDIXml_ForDatabase_FirstPassSendsNoHistory()
        AddRow(New quameTo.PartDat, "P-1", 10)
        AddRow(New quameTo.PartDat, "P-2", 5)
        ForgetDates()
        ' Neither P-1 nor P-2 is sent; only P-3, added after this pass, goes out on the next one.
        Assert.Empty(Export())
        AddRow(New quameTo.PartDat, "P-3", 1)
        Assert.Equal("PartDat", SubTypes(Export()))
    End Sub

    <Fact>
    Public Sub CreateUDIXml_KeepsTheStateAndLastEditTimeTakenFromTheOldReaderKeys()
        ' A configuration whose reader values are still in the old keys.
        Dim lstrOldKeys As String = "IDEF\" & moConfiguration.ConfigurationName & "\Reader"
        ' Writes the table switch under the old per-configuration Reader key in the local machine
        ' hive; if the value is read, the process state pass sends nothing.
        IniFile.SetValue(HiveConstants.LocalMachine, lstrOldKeys, "PrcsStateDef", "Disabled")
        AddRow(New quameTo.PrcsStateDef, "Running", 5)
        Assert.Empty(Export(ProcessState:=True))
        ' A new reader on the same configuration, as after a restart, keeps the table switched off.
        Dim loRestarted As New UDIReader(moConfiguration, mstrStore)
        loRestarted.Enabled = True
        Assert.True(loRestarted.CreateUDIXml_ForProcessState(Now), loRestarted.ErrorMessage)
        ' The writer store is read directly: Nothing means the restarted reader wrote no document.
        Assert.Null(moWriterStore.GetIDEFDocument())

        ' The old last edit time is kept although the first pass after it finds nothing new.
        ForgetDates()
        ' An old last edit time 30 minutes back: P-1, stamped 40 minutes back, is older and stays
        ' unsent, while P-2, stamped 1 minute back, is newer and is sent.
        IniFile.SetValue(HiveConstants.LocalMachine, lstrOldKeys, "PartDatLastEditTime", Now.AddMinutes(-30).ToString("yyyy-MM-dd HH:mm:ss"))
        AddRow(New quameTo.PartDat, "P-1", 40)
        Assert.Empty(Export())
        AddRow(New quameTo.PartDat, "P-2", 1)
        Assert.Equal("PartDat", SubTypes(Export()))
    End Sub

    <Fact>
    Public Sub CreateUDIXml_ForDatabase_FailsWhenTheDataSourceRefusesTheUser()
        Dim lstrDSN As String = NewDataSource()
        ' The new data source takes only jdoe, so the component refuses the reader's IDEF user.
        File.AppendAllText(Path.Combine(Folder, "odbc.ini"), "Users = jdoe" & vbLf)
        Dim loReader As New UDIReader(New ReaderConfiguration(lstrDSN), mstrStore)
        loReader.Enabled = True
        ' The failure shows only through the return value and the exact text of ErrorMessage; the
        ' shared store receives nothing.
        Assert.False(loReader.CreateUDIXml_ForDatabase(Now))
        Assert.Equal("Error authentication database - Connection aborted!", loReader.ErrorMessage)
    End Sub

    <Fact>
    Public Sub ExportFromOneDataSourceThenImportIntoAnotherGivesTheSameRows()
        Dim loDivision As New quameTo.DivInf
        ' Parents are stamped earlier than their children (13 down to 7 minutes back), so the
        ' export sends each parent row ahead of the rows that refer to it.
        loDivision.Co = AddRow(New quameTo.CoInf, "Acme", 13).Co
        AddRow(loDivision, "Glassworks", 12)
        Dim loPart As New quameTo.PartDat
        loPart.Div = loDivision.Div
        loPart.Ptgp = AddRow(New quameTo.PartGrp, "Bottles", 11).Ptgp
        AddRow(loPart, "B-100", 10)
        AddRow(New quameTo.PartGrp, "Cans", 9)
        AddDescriptor(AddRow(New quameTo.DescGrp, "Shift", 8), "Night", 7)

        ' A second, empty data source receives the import.
        Dim loTarget As quameTo.Database = Connect(NewDataSource())
        Dim loToolkit As New UDIToolkit()
        loToolkit.Database = loTarget
        ' Documents are imported one at a time in the order the store returns them, and
        ' ErrorReason explains any failure.
        For Each loDocument As IDEFDocument In Export()
            Assert.True(loToolkit.ProcessUDIs(loDocument), loToolkit.ErrorReason)
        Next

        Dim loGroup As New quameTo.PartGrp
        Assert.True(FindByName(loGroup, loTarget, "Bottles"))
        Assert.Equal("Bottles text", loGroup.Text)
        Assert.True(FindByName(New quameTo.PartGrp, loTarget, "Cans"))
        Dim loImportedPart As New quameTo.PartDat
        Assert.True(FindByName(loImportedPart, loTarget, "B-100"))
        Assert.Equal("B-100 text", loImportedPart.Text)
        ' Keys are compared inside the target database: the imported part must refer to the
        ' imported group's key, not to the key of the source row.
        Assert.Equal(loGroup.Ptgp, loImportedPart.Ptgp)
        Dim loImportedDivision As New quameTo.DivInf
        Assert.True(FindByName(loImportedDivision, loTarget, "Glassworks"))
        Assert.Equal(loImportedDivision.Div, loImportedPart.Div)
        Dim loImportedGroup As New quameTo.DescGrp
        Assert.True(FindByName(loImportedGroup, loTarget, "Shift"))
        Dim loImported As New quameTo.DescDat
        Assert.True(FindByName(loImported, loTarget, "Night"))
        Assert.Equal("Night text", loImported.Text)
        ' The descriptor is linked to the descriptor group created in the target, which shows the
        ' reference was rebuilt from the group's name.
        Assert.Equal(loImportedGroup.Dsgp, loImported.Dsgp)
    End Sub

End Class
