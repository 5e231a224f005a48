Imports BelviMex.Interop.quameTo
Imports BelviMex.IDEF.Toolkit.MDI
Imports BelviMex.ProFicient.PF4Support
Imports Xunit

' The stand-in gives its COM classes their creation callbacks once, as it loads; a record created
' on another thread meanwhile goes to COM (ole32), so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test works on a data source of its own on the database stand-in (stubs/quameTo), listed in
''' the stand-in's odbc.ini in a data folder of this test run, and connects as the IDEF writer
''' engine connects (user IDEF, the clock in minutes since 1980, options 4096).
''' </summary>
Friend Module TestDatabase

    Private ReadOnly mstrDataFolder As String = CreateDataFolder()

    Private Function CreateDataFolder() As String
        Dim strFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), "pf4support-tests-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(strFolder)
        Environment.SetEnvironmentVariable("QUAMETO_DATA_DIR", strFolder)
        Return strFolder
    End Function

    Friend Function Connect(Optional ByVal DSN As String = Nothing) As Database
        If DSN Is Nothing Then
            DSN = "PF4Support " & Guid.NewGuid().ToString("N")
            SyncLock mstrDataFolder
                IO.File.AppendAllText(IO.Path.Combine(mstrDataFolder, "odbc.ini"), "[" & DSN & "]" & vbLf)
            End SyncLock
        End If
        Dim oDatabase As New Database
        oDatabase.DSN = DSN
        oDatabase.UserName = "IDEF"
        oDatabase.Authenticate(CInt(DateDiff(DateInterval.Minute, DateSerial(1980, 1, 1), Now)))
        Assert.True(oDatabase.Connect(4096, 0))
        Return oDatabase
    End Function

    ''' <summary>
    ''' The number of rows a record found, walked as the readers walk them (the stand-in's records
    ''' take typed calls only, hence the two methods).
    ''' </summary>
    Friend Function Rows(ByVal FirstRec As Func(Of Boolean), ByVal NextRec As Func(Of Boolean)) As Integer
        Dim intRows As Integer = 0
        If FirstRec() Then
            Do
                intRows += 1
            Loop While NextRec()
        End If
        Return intRows
    End Function

    ''' <summary>
    ''' A subgroup of two measured characteristics on one piece, with job, lot, shift, employee, a
    ''' subgroup descriptor and a comment on the first characteristic.
    ''' </summary>
    Friend Function NewSubgroup(Optional ByVal Part As String = "H-100") As MDISubgroup
        Dim oSubgroup As New MDISubgroup
        oSubgroup.PartGroup = "Housings" : oSubgroup.Part = Part
        oSubgroup.ProcessGroup = "Machining" : oSubgroup.Process = "Lathe 3"
        oSubgroup.JobGroup = "Orders" : oSubgroup.Job = "J-77"
        oSubgroup.Lot = "L-5"
        oSubgroup.ShiftGroup = "Shifts" : oSubgroup.Shift = "Day"
        oSubgroup.Employee = "E12"
        oSubgroup.DateTimeLocal = New Date(2026, 3, 4, 10, 30, 0)
        Dim oDiameter As MDICharacteristic = oSubgroup.Characteristics.Add("Dimensions", "Diameter", MDIMeasurementTypes.Variable)
        Dim oLength As MDICharacteristic = oSubgroup.Characteristics.Add("Dimensions", "Length", MDIMeasurementTypes.Variable)
        Dim oRow As MDIRow = oSubgroup.Rows.Add()
        oRow.Measurements.Add(oDiameter, 10.1)
        oRow.Measurements.Add(oLength, 20.2)
        oSubgroup.Descriptors.Add("Color", "Red")
        oSubgroup.Comments.Add(oDiameter, oRow, "Chipped edge", New Date(2026, 3, 4, 10, 31, 0), "E12")
        Return oSubgroup
    End Function

    ''' <summary>Saves NewSubgroup, which creates the part, process, tests and employee it names.</summary>
    Friend Function SaveSubgroup(ByVal Database As Database, Optional ByVal Part As String = "H-100") As Integer
        Dim oWriter As New SubgroupWriter With {.Database = Database}
        Assert.True(oWriter.Save(NewSubgroup(Part)), oWriter.ErrorDescription)
        Return CType(oWriter.SgrpInf, SgrpInf).Sgrp
    End Function

    ''' <summary>
    ''' The master rows that events, requirements, requests and security documents name, as earlier
    ''' work leaves them in the database: parts H-100 and H-200 (lot L-5 of H-100), process Lathe 3,
    ''' test Diameter, job J-77 and employee E12.
    ''' </summary>
    Friend Sub AddMasterRows(ByVal Database As Database)
        Dim oPartGroup As New PartGrp With {.Name = "Housings"}
        Dim oProcessGroup As New PrcsGrp With {.Name = "Machining"}
        Dim oTestGroup As New TestGrp With {.Name = "Dimensions"}
        Dim oJobGroup As New JobGrp With {.Name = "Orders"}
        Assert.True(oPartGroup.Add(Database) And oProcessGroup.Add(Database) And oTestGroup.Add(Database) And oJobGroup.Add(Database))
        Dim oPart As New PartDat With {.Name = "H-100", .Ptgp = oPartGroup.Ptgp}
        Assert.True(oPart.Add(Database))
        Assert.True(New PartDat With {.Name = "H-200", .Ptgp = oPartGroup.Ptgp}.Add(Database))
        Assert.True(New PartLot With {.Name = "L-5", .Part = oPart.Part}.Add(Database))
        Assert.True(New PrcsDat With {.Name = "Lathe 3", .Prgp = oProcessGroup.Prgp}.Add(Database))
        Assert.True(New TestDat With {.Name = "Diameter", .Tsgp = oTestGroup.Tsgp, .Typ = 1}.Add(Database))
        Assert.True(New JobDat With {.Name = "J-77", .Jbgp = oJobGroup.Jbgp}.Add(Database))
        Assert.True(New EmplInf With {.Name = "E12", .Epid = "E12"}.Add(Database))
    End Sub

End Module
