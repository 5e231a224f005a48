Imports System.IO
Imports System.Threading
Imports BelviMex.IDEF
Imports BelviMex.IDEF.Inputs
Imports BelviMex.IDEF.Outputs

''' <summary>
''' Does the IDEF router's part for the ProFicient engines: creates the writer (015) and the reader
''' (014) with their configurations, wires them as the router does, hands the IDEF document files
''' named on the command line to the reader, lets both run until the reader's store holds no document
''' of a type they handle, shuts them down and prints what was done and every document left. With
''' --configure=reader or --configure=writer it opens that engine's configuration dialog instead and
''' saves what is accepted.
'''
''' IDEFRouterExample [--reader-dsn=DSN] [--writer-dsn=DSN] [--store=FOLDER] [--read=TYPES]
'''                   [--seconds=N] [--timeout=N] [--configure=reader|writer] [FILE ...]
''' --read: the data the reader reads from its DSN (UDI, MDI, ProcessEvent, SamplingRequirement,
''' EmployeeSecurity, comma-separated, empty for none), with a pass every second; without it the
''' saved reader configuration applies. --seconds: the least run time; --timeout: the most
''' (default 120). Each option given is saved with the engine's configuration (INI).
''' </summary>
Module Program

    Private Const ReaderName As String = "IDEFRouterExample Reader"
    Private Const WriterName As String = "IDEFRouterExample Writer"

    Public Function Main(ByVal Arguments As String()) As Integer
        Dim loOptions As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim loFiles As New List(Of String)
        For Each lstrArgument As String In Arguments
            If lstrArgument.StartsWith("--") Then
                Dim lastrParts As String() = lstrArgument.Substring(2).Split(New Char() {"="c}, 2)
                loOptions(lastrParts(0)) = If(lastrParts.Length > 1, lastrParts(1), "")
            Else
                loFiles.Add(lstrArgument)
            End If
        Next

        Dim loLanguage As New BelviMex.Globalization.Language(True)
        Dim loWriterConfiguration As New Outputs.Configuration(WriterName)
        Dim loReaderConfiguration As New Inputs.PFReader.Configuration(ReaderName)
        If loOptions.ContainsKey("writer-dsn") Then loWriterConfiguration.DSN = loOptions("writer-dsn")
        If loOptions.ContainsKey("reader-dsn") Then loReaderConfiguration.DSN = loOptions("reader-dsn")
        If loOptions.ContainsKey("store") Then loReaderConfiguration.StorePath = Path.GetFullPath(loOptions("store"))
        If loOptions.ContainsKey("read") Then
            Dim lstrRead As String = "," & loOptions("read").ToUpperInvariant() & ","
            loReaderConfiguration.UDIEnabled = lstrRead.Contains(",UDI,")
            loReaderConfiguration.MDIEnabled = lstrRead.Contains(",MDI,")
            loReaderConfiguration.ProcessEventEnabled = lstrRead.Contains(",PROCESSEVENT,")
            loReaderConfiguration.SamplingRequirementEnabled = lstrRead.Contains(",SAMPLINGREQUIREMENT,")
            loReaderConfiguration.EmployeeSecurityEnabled = lstrRead.Contains(",EMPLOYEESECURITY,")
            ' A pass every second, so that a short run sees several.
            loReaderConfiguration.FrequencyInterval = 1
            loReaderConfiguration.FrequencyUnit = Inputs.PFReader.Configuration.TimeUnits.Seconds
            loReaderConfiguration.SyncDateEnabled = False
        End If
        loWriterConfiguration.Save()
        loReaderConfiguration.Save()

        If loOptions.ContainsKey("configure") Then
            Return Configure(loOptions("configure"), loLanguage, loReaderConfiguration, loWriterConfiguration)
        End If

        ' The writer prompts for MDI values over this form; the reader hands documents on on its
        ' thread (this one, which pumps the messages below), as in the router's window.
        Dim loParentForm As New Windows.Forms.Form With {.Text = "IDEF Router Example"}
        Dim loWindow As IntPtr = loParentForm.Handle

        Dim loWriter As New PFIDEFWriterEngine
        loWriter.Configuration = loWriterConfiguration
        loWriter.SetLanguage(loLanguage)
        loWriter.SetParentForm(loParentForm)

        Dim loReader As New PF4MDIReaderEngine
        loReader.Configuration = loReaderConfiguration
        loReader.SetLanguage(loLanguage)
        loReader.SetParentForm(loParentForm)
        loReader.SetParent(loWriter)
        loWriter.RouterInputEngine(loReader)

        Console.WriteLine("Reader '{0}' (DSN '{1}', store {2}), writer '{3}' (DSN '{4}')", ReaderName, loReaderConfiguration.DSN, _
                          loReaderConfiguration.StorePath, WriterName, loWriterConfiguration.DSN)
        For Each lstrFile As String In loFiles
            Dim lblnStored As Boolean = loReader.CreateIDEFDocument(File.ReadAllText(lstrFile), Path.GetFileNameWithoutExtension(lstrFile))
            Console.WriteLine("Handed {0} to the reader: {1}", lstrFile, If(lblnStored, "stored", "NOT stored"))
        Next

        loWriter.Enable = True

        Dim lintSeconds As Integer = If(loOptions.ContainsKey("seconds"), CInt(loOptions("seconds")), 0)
        Dim lintTimeout As Integer = If(loOptions.ContainsKey("timeout"), CInt(loOptions("timeout")), 120)
        Dim loWatch As Stopwatch = Stopwatch.StartNew()
        Do
            Windows.Forms.Application.DoEvents()
            Thread.Sleep(100)
        Loop While loWatch.Elapsed.TotalSeconds < lintTimeout AndAlso _
                   (loWatch.Elapsed.TotalSeconds < lintSeconds OrElse loReader.Count > 0)

        loReader.Enable = False
        loWriter.ShutDown()

        ' Every document left, also those of a type that no engine handles (bad XML is stored as "XML").
        Dim loLeft As New List(Of String)
        If Directory.Exists(loReaderConfiguration.StorePath) Then
            For Each lstrFile As String In Directory.GetFiles(loReaderConfiguration.StorePath, "*.IDEF.*")
                If Not lstrFile.EndsWith(".tmp", StringComparison.OrdinalIgnoreCase) Then loLeft.Add(Path.GetFileName(lstrFile))
            Next
        End If
        loLeft.Sort(StringComparer.Ordinal)
        Console.WriteLine("Ran {0:0} s; documents left in the store: {1}", loWatch.Elapsed.TotalSeconds, loLeft.Count)
        For Each lstrFile As String In loLeft
            Console.WriteLine("Left in the store: {0}", lstrFile)
        Next
        Dim lstrErrors As String = Path.Combine(loReaderConfiguration.StorePath, "Error")
        If Directory.Exists(lstrErrors) Then
            For Each lstrFile As String In Directory.GetFiles(lstrErrors, "*.IDEF.*")
                Dim loHistory As New Xml.XmlDocument
                loHistory.Load(Path.Combine(lstrErrors, "History", Path.GetFileName(lstrFile)))
                Dim loErrors As Xml.XmlNodeList = loHistory.SelectNodes("IDEFProcessHistory/Error")
                Console.WriteLine("In errors: {0} ({1} errors; last: {2})", Path.GetFileName(lstrFile), loErrors.Count, _
                                  loErrors(loErrors.Count - 1).Attributes("Reason").Value)
            Next
        End If
        Return If(loLeft.Count = 0, 0, 1)
    End Function

    ''' <summary>Shows an engine's configuration dialog as the router does; OK saves it.</summary>
    Private Function Configure(ByVal Engine As String, ByVal Language As BelviMex.Globalization.Language, _
                               ByVal ReaderConfiguration As Inputs.PFReader.Configuration, _
                               ByVal WriterConfiguration As Outputs.Configuration) As Integer
        Dim loDialog As IIDEFRouterDialog
        If Engine.Equals("writer", StringComparison.OrdinalIgnoreCase) Then
            loDialog = New frmEngineConfiguration
            loDialog.Configuration = WriterConfiguration
        Else
            loDialog = New PFReaderDialog
            loDialog.Configuration = ReaderConfiguration
        End If
        loDialog.SetLanguage(Language)
        loDialog.ShowDialog(Nothing, Language)
        Console.WriteLine("{0} dialog closed: {1}", Engine, loDialog.Result)
        If loDialog.Result <> Windows.Forms.DialogResult.OK Then Return 1
        If TypeOf loDialog.Configuration Is Outputs.Configuration Then
            Dim loWriterConfiguration As Outputs.Configuration = CType(loDialog.Configuration, Outputs.Configuration)
            loWriterConfiguration.Save()
            Console.WriteLine("Saved writer '{0}': DSN '{1}', RequireSignatures {2}", loWriterConfiguration.ConfigurationName, _
                              loWriterConfiguration.DSN, loWriterConfiguration.RequireSignatures)
        Else
            Dim loReaderConfiguration As Inputs.PFReader.Configuration = CType(loDialog.Configuration, Inputs.PFReader.Configuration)
            loReaderConfiguration.Save()
            Console.WriteLine("Saved reader '{0}': DSN '{1}', every {2} x unit {3}, UDI {4}, MDI {5}, ProcessEvent {6}, SamplingRequirement {7}, EmployeeSecurity {8}", _
                              loReaderConfiguration.ConfigurationName, loReaderConfiguration.DSN, loReaderConfiguration.FrequencyInterval, _
                              loReaderConfiguration.FrequencyUnit, loReaderConfiguration.UDIEnabled, loReaderConfiguration.MDIEnabled, _
                              loReaderConfiguration.ProcessEventEnabled, loReaderConfiguration.SamplingRequirementEnabled, _
                              loReaderConfiguration.EmployeeSecurityEnabled)
        End If
        Return 0
    End Function

End Module
