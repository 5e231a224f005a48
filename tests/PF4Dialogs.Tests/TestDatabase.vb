Imports System.IO
Imports BelviMex.Interop

''' <summary>The stand-in database the dialogs run on: one DSN in a data folder of the tests' own.</summary>
Friend Module TestDatabase

    Friend Const DSN As String = "PF4DialogsTests"

    Sub New()
        ' The stand-in reads its data folder from QUAMETO_DATA_DIR and accepts the DSNs its odbc.ini lists.
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), "PF4DialogsTests")
        Directory.CreateDirectory(strFolder)
        File.WriteAllText(Path.Combine(strFolder, "odbc.ini"), "[" & DSN & "]" & vbLf)
        File.Delete(Path.Combine(strFolder, DSN & ".xml"))
        Environment.SetEnvironmentVariable("QUAMETO_DATA_DIR", strFolder)
    End Sub

    ''' <summary>Connects as the programs do (Prompter.ConnectDatabase).</summary>
    Friend Function Connect() As quameTo.Database
        Dim oDatabase As quameTo.Database = New quameTo.Database
        oDatabase.DSN = DSN
        oDatabase.UserName = "IDEF"
        oDatabase.Authenticate(CInt(DateDiff(DateInterval.Minute, DateSerial(1980, 1, 1), Now())))
        If Not oDatabase.Connect(4096, 0) Then Throw New InvalidOperationException("The stand-in refused DSN " & DSN)
        Return oDatabase
    End Function

    ''' <summary>Makes the names of one test apart from another's.</summary>
    Friend Function RunTag() As String
        Return Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    ''' <summary>
    ''' A field of a record, read through its interface: the stand-in's records are COM objects,
    ''' which take no late-bound calls on Mono.
    ''' </summary>
    Friend Function Field(ByVal Record As Object, ByVal RecordType As Type, ByVal Name As String) As Object
        Return Member(RecordType, Name).GetValue(Record, Nothing)
    End Function

    ' The record interfaces (PartDat) declare their members on the interface they extend (_PartDat).
    Private Function Member(ByVal RecordType As Type, ByVal Name As String) As Reflection.PropertyInfo
        Return {RecordType}.Concat(RecordType.GetInterfaces()).Select(Function(t) t.GetProperty(Name)).First(Function(p) p IsNot Nothing)
    End Function

    ''' <summary>A new record of the type found by name, as the dialogs' own lookups do.</summary>
    Friend Function FindByName(ByVal RecordType As Type, ByVal Database As quameTo.Database, ByVal Name As String) As Object
        Dim oRecord As Object = Activator.CreateInstance(DirectCast(RecordType.GetCustomAttributes(GetType(Runtime.InteropServices.CoClassAttribute), False)(0), Runtime.InteropServices.CoClassAttribute).CoClass)
        Member(RecordType, "Name").SetValue(oRecord, Name, Nothing)
        Member(RecordType, "NameFlag").SetValue(oRecord, quameTo.SQLFlagConstants.WhereEqual, Nothing)
        Dim oFind As Reflection.MethodInfo = {RecordType}.Concat(RecordType.GetInterfaces()).Select(Function(t) t.GetMethod("Find")).First(Function(m) m IsNot Nothing)
        If Not CBool(oFind.Invoke(oRecord, New Object() {Database, 0})) Then Throw New Xunit.Sdk.XunitException("No record named " & Name)
        Return oRecord
    End Function
End Module
