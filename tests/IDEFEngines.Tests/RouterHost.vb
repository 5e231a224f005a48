Imports System.IO
Imports System.Threading
Imports BelviMex.IDEF
Imports BelviMex.IDEF.Inputs
Imports BelviMex.IDEF.Outputs
Imports BelviMex.Interop

''' <summary>
''' The engines joined as the IDEF router (and examples/IDEFRouterExample) joins them, on two data
''' sources of the quameTo stand-in in a folder of their own: Plant (read) and Central (written).
''' </summary>
Public Class RouterHost
    Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "IDEFEngines_" & Guid.NewGuid().ToString("N"))
    Public ReadOnly ReaderConfiguration As Inputs.PFReader.Configuration
    Public ReadOnly WriterConfiguration As Outputs.Configuration
    Public Reader As PF4MDIReaderEngine
    Public Writer As PFIDEFWriterEngine

    Public Sub New()
        Directory.CreateDirectory(Folder)
        File.WriteAllText(Path.Combine(Folder, "odbc.ini"), "[ODBC Data Sources]" & vbLf & "Plant=quameTo" & vbLf & "Central=quameTo" & vbLf & "[Plant]" & vbLf & "[Central]" & vbLf)
        Environment.SetEnvironmentVariable("QUAMETO_DATA_DIR", Folder)
        Dim lstrName As String = Path.GetFileName(Folder)
        ReaderConfiguration = New Inputs.PFReader.Configuration(lstrName & " Reader")
        ReaderConfiguration.DSN = "Plant"
        ReaderConfiguration.StorePath = Path.Combine(Folder, "Store")
        ReaderConfiguration.FrequencyInterval = 1
        ReaderConfiguration.FrequencyUnit = Inputs.PFReader.Configuration.TimeUnits.Seconds
        ReaderConfiguration.UDIEnabled = False
        ReaderConfiguration.MDIEnabled = False
        ReaderConfiguration.ProcessEventEnabled = False
        ReaderConfiguration.SamplingRequirementEnabled = False
        ReaderConfiguration.EmployeeSecurityEnabled = False
        WriterConfiguration = New Outputs.Configuration(lstrName & " Writer")
        WriterConfiguration.DSN = "Central"
    End Sub

    ''' <summary>Creates and joins the engines (not yet enabled).</summary>
    Public Sub Wire()
        Writer = New PFIDEFWriterEngine
        Writer.Configuration = WriterConfiguration
        Writer.SetLanguage(New BelviMex.Globalization.Language(True))
        Reader = New PF4MDIReaderEngine
        Reader.Configuration = ReaderConfiguration
        Reader.SetParent(Writer)
        Writer.RouterInputEngine(Reader)
    End Sub

    ''' <summary>
    ''' Runs both engines for at least Seconds and, with UntilEmpty, until the store is empty (at
    ''' most a minute).
    ''' </summary>
    Public Sub Run(ByVal Seconds As Integer, Optional ByVal UntilEmpty As Boolean = True)
        Writer.Enable = True
        Dim loWatch As Stopwatch = Stopwatch.StartNew()
        Do
            Thread.Sleep(500)
        Loop While loWatch.Elapsed.TotalSeconds < 60 AndAlso (loWatch.Elapsed.TotalSeconds < Seconds OrElse (UntilEmpty AndAlso Reader.Count > 0))
        Writer.Enable = False
    End Sub

    ''' <summary>The documents in a folder of the store (Error, Archive).</summary>
    Public Function Documents(ByVal Folder As String) As String()
        Dim lstrFolder As String = Path.Combine(ReaderConfiguration.StorePath, Folder)
        If Not Directory.Exists(lstrFolder) Then Return New String() {}
        Return Directory.GetFiles(lstrFolder, "*.IDEF.*")
    End Function

    ''' <summary>The reasons of the Error entries in a document's history.</summary>
    Public Shared Function ErrorReasons(ByVal DocumentFile As String) As String()
        Dim loHistory As New Xml.XmlDocument
        loHistory.Load(Path.Combine(Path.GetDirectoryName(DocumentFile), "History", Path.GetFileName(DocumentFile)))
        Return (From loError As Xml.XmlElement In loHistory.SelectNodes("IDEFProcessHistory/Error") Select loError.GetAttribute("Reason")).ToArray()
    End Function

    ''' <summary>A connected database object on a data source.</summary>
    Public Shared Function Connect(ByVal DSN As String) As quameTo.Database
        Dim loDatabase As New quameTo.Database
        loDatabase.DSN = DSN
        loDatabase.UserName = "IDEF"
        loDatabase.Authenticate(CInt(DateDiff(DateInterval.Minute, DateSerial(1980, 1, 1), Now)))
        If Not loDatabase.Connect(4096, 0) Then Throw New InvalidOperationException("No connection to " & DSN)
        Return loDatabase
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Writer IsNot Nothing Then Writer.ShutDown()
        If Reader IsNot Nothing Then Reader.Enable = False
        ' A reader pass under way stops at its next check of Enable.
        Thread.Sleep(1500)
        BelviMex.Utility.INI.IniFile.DeleteKey(BelviMex.Utility.INI.HiveConstants.LocalMachine, "EIS\PFReader\" & ReaderConfiguration.ConfigurationName)
        BelviMex.Utility.INI.IniFile.DeleteKey(BelviMex.Utility.INI.HiveConstants.LocalMachine, "EIS\Engines\PFWriter\" & WriterConfiguration.ConfigurationName)
        Try
            Directory.Delete(Folder, True)
        Catch ex As IOException
        End Try
    End Sub

End Class
