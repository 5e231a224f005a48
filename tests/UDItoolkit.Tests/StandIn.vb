Imports System.IO
Imports BelviMex.IDEF
Imports BelviMex.Interop
Imports Xunit

' The tests share the machine's settings store and the stand-in's data folder.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Data sources of the database stand-in in a folder of this test run, and the small pieces the
''' IDEF router hands the UDI toolkit (a configuration, UDI documents).
''' </summary>
Friend Module StandIn

    Private ReadOnly mstrFolder As String = CreateFolder()

    Private Function CreateFolder() As String
        Dim lstrFolder As String = Path.Combine(Path.GetTempPath(), "UDItoolkitTests_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(lstrFolder)
        Environment.SetEnvironmentVariable("QUAMETO_DATA_DIR", lstrFolder)
        Return lstrFolder
    End Function

    Public ReadOnly Property Folder() As String
        Get
            Return mstrFolder
        End Get
    End Property

    ''' <summary>A new data source listed in the stand-in's odbc.ini.</summary>
    Public Function NewDataSource() As String
        Dim lstrDSN As String = "UDI" & Guid.NewGuid().ToString("N")
        SyncLock mstrFolder
            File.AppendAllText(Path.Combine(mstrFolder, "odbc.ini"), "[" & lstrDSN & "]" & vbLf)
        End SyncLock
        Return lstrDSN
    End Function

    ''' <summary>Connects as the programs do (user IDEF, authenticated by the clock).</summary>
    Public Function Connect(ByVal DSN As String) As quameTo.Database
        Dim loDatabase As New quameTo.Database
        loDatabase.DSN = DSN
        loDatabase.UserName = "IDEF"
        loDatabase.Authenticate(CInt(DateDiff(DateInterval.Minute, DateSerial(1980, 1, 1), Now)))
        Assert.True(loDatabase.Connect(4096, 0))
        Return loDatabase
    End Function

    ''' <summary>A UDI document as the UDI reader writes it: one record, its referenced names.</summary>
    Public Function UDI(ByVal SubType As String, ByVal Fields As String, Optional ByVal Edtm As String = "2026-01-05T10:00:00Z") As IDEFDocument
        Dim loDocument As New IDEFDocument
        loDocument.Document = "<IDEF Version=""1.0"" Type=""UDI"" SubType=""" & SubType & """ User="""" Crtm=""2026-01-05T10:00:00Z"" Edtm=""" & Edtm & """>" & Fields & "</IDEF>"
        Return loDocument
    End Function

    ''' <summary>Finds the rows of Record's table named Name (typed calls: the records are COM objects); Record shows the first.</summary>
    Public Function FindByName(ByVal Record As quameTo.CoInf, ByVal Database As quameTo.Database, ByVal Name As String) As Boolean
        Record.Name = Name
        Record.NameFlag = quameTo.SQLFlagConstants.WhereEqual
        Return Record.Find(Database, 0)
    End Function

    Public Function FindByName(ByVal Record As quameTo.DivInf, ByVal Database As quameTo.Database, ByVal Name As String) As Boolean
        Record.Name = Name
        Record.NameFlag = quameTo.SQLFlagConstants.WhereEqual
        Return Record.Find(Database, 0)
    End Function

    Public Function FindByName(ByVal Record As quameTo.PartGrp, ByVal Database As quameTo.Database, ByVal Name As String) As Boolean
        Record.Name = Name
        Record.NameFlag = quameTo.SQLFlagConstants.WhereEqual
        Return Record.Find(Database, 0)
    End Function

    Public Function FindByName(ByVal Record As quameTo.PartDat, ByVal Database As quameTo.Database, ByVal Name As String) As Boolean
        Record.Name = Name
        Record.NameFlag = quameTo.SQLFlagConstants.WhereEqual
        Return Record.Find(Database, 0)
    End Function

    Public Function FindByName(ByVal Record As quameTo.DescGrp, ByVal Database As quameTo.Database, ByVal Name As String) As Boolean
        Record.Name = Name
        Record.NameFlag = quameTo.SQLFlagConstants.WhereEqual
        Return Record.Find(Database, 0)
    End Function

    Public Function FindByName(ByVal Record As quameTo.DescDat, ByVal Database As quameTo.Database, ByVal Name As String) As Boolean
        Record.Name = Name
        Record.NameFlag = quameTo.SQLFlagConstants.WhereEqual
        Return Record.Find(Database, 0)
    End Function

    ''' <summary>The configuration of a reader engine on DSN.</summary>
    Public Class ReaderConfiguration
        Implements IIDEFRouterConfig

        Private ReadOnly mstrName As String = "UDItoolkitTests " & Guid.NewGuid().ToString("N")
        Private ReadOnly mstrDSN As String

        Public Sub New(ByVal DSN As String)
            mstrDSN = DSN
        End Sub

        Public ReadOnly Property ConfigurationName() As String Implements IIDEFRouterConfig.ConfigurationName
            Get
                Return mstrName
            End Get
        End Property

        Public ReadOnly Property Description() As String Implements IIDEFRouterConfig.Description
            Get
                Return "UDI export test"
            End Get
        End Property

        Public ReadOnly Property DSN() As String Implements IIDEFRouterConfig.DSN
            Get
                Return mstrDSN
            End Get
        End Property

        Public ReadOnly Property IDEFConfigurationType() As String Implements IIDEFRouterConfig.IDEFConfigurationType
            Get
                Return "PFReader"
            End Get
        End Property

        Public Property HandledDocumentTypes() As String = "" Implements IIDEFRouterConfig.HandledDocumentTypes
    End Class

End Module
