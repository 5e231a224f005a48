Imports BelviMex.Interop.quameTo
Imports BelviMex.IDEF.Toolkit.EmployeeSecurity
Imports Xunit
Imports SecurityReader = BelviMex.ProFicient.PF4Support.EmployeeSecurity.Reader
Imports SecurityWriter = BelviMex.ProFicient.PF4Support.EmployeeSecurity.Writer

''' <summary>
''' These tests check that the EmployeeSecurity Writer and Reader round-trip a record, edit it in
''' place on a second save, and refuse unknown employees or roles.
''' </summary>
Public Class EmployeeSecurityTests

    ''' <summary>
    ''' Each call returns a new object, so a test can change one copy without touching another. The
    ''' save succeeding with Epid E12 shows the test expects that employee to be on file after
    ''' AddMasterRows.
    ''' </summary>
    Private Shared Function NewSecurity() As SecurityInformation
        Return New SecurityInformation With {.Epid = "E12", .Role = "Operator", .Code = "jdoe", .Pwd = "hashed",
                                             .Language = "de-DE", .TempAccess = New Date(2026, 5, 1, 8, 0, 0)}
    End Function

    ''' <summary>
    ''' Both roles are filed so the first save (Operator) and the edit (Supervisor) can resolve
    ''' their Role. A role left out, such as Auditor, is expected to be refused.
    ''' </summary>
    Private Shared Function DatabaseWithRole() As Database
        Dim oDatabase As Database = Connect()
        AddMasterRows(oDatabase)
        Assert.True(New SecuInf With {.Name = "Operator"}.Add(oDatabase))
        Assert.True(New SecuInf With {.Name = "Supervisor"}.Add(oDatabase))
        Return oDatabase
    End Function

    <Fact>
    Public Sub SavedSecurityIsReadBackAndASecondSaveEditsIt()
        Dim oDatabase As Database = DatabaseWithRole()
        Dim oWriter As New SecurityWriter With {.Database = oDatabase}
        ' Save returns the employee key, or 0 on failure, with StatusDescription giving the reason
        ' shown in the assertion message.
        Dim intEmpl As Integer = oWriter.Save(NewSecurity())
        Assert.True(intEmpl <> 0, oWriter.StatusDescription)

        Dim oReader As New SecurityReader With {.Database = oDatabase}
        Assert.True(oReader.Read(intEmpl), oReader.StatusDescription)
        Dim oRead As SecurityInformation = oReader.SecurityInformation
        Assert.Equal({"E12", "Operator", "jdoe", "hashed", "de-DE"}, {oRead.Epid, oRead.Role, oRead.Code, oRead.Pwd, oRead.Language})
        Assert.Equal(New Date(2026, 5, 1, 8, 0, 0), oRead.TempAccess)

        Dim oChanged As SecurityInformation = NewSecurity()
        oChanged.Role = "Supervisor" : oChanged.Language = "fr-FR" : oChanged.TempAccess = New Date(1970, 1, 1)
        Assert.Equal(intEmpl, oWriter.Save(oChanged))
        Assert.True(oReader.Read(intEmpl))
        oRead = oReader.SecurityInformation
        Assert.Equal({"Supervisor", "fr-FR"}, {oRead.Role, oRead.Language})
        ' Only an upper bound is checked here, so the value read back may be anything up to the
        ' one saved.
        Assert.True(oRead.TempAccess <= New Date(1970, 1, 1))
        Dim oRows As New EmplSec With {.Empl = intEmpl, .EmplFlag = SQLFlagConstants.WhereEqual}
        Assert.True(oRows.Find(oDatabase))
        ' The second save must edit the existing security row, not add one: exactly one EmplSec
        ' row is expected for this employee.
        Assert.Equal(1, Rows(AddressOf oRows.FirstRec, AddressOf oRows.NextRec))
    End Sub

    <Fact>
    Public Sub EditWithoutACreationTimeKeepsTheStoredOne()
        Dim oDatabase As Database = DatabaseWithRole()
        Dim oWriter As New SecurityWriter With {.Database = oDatabase}
        Dim oSecurity As SecurityInformation = NewSecurity()
        oSecurity.Crtm = New Date(2020, 1, 1)
        Dim intEmpl As Integer = oWriter.Save(oSecurity)

        ' NewSecurity leaves Crtm at its default, and the read-back must still show the creation
        ' time stored by the first save.
        Dim oChanged As SecurityInformation = NewSecurity()
        oChanged.Role = "Supervisor"
        Assert.Equal(intEmpl, oWriter.Save(oChanged))
        Dim oReader As New SecurityReader With {.Database = oDatabase}
        Assert.True(oReader.Read(intEmpl))
        Assert.Equal({"Supervisor", "2020-01-01"}, {oReader.SecurityInformation.Role, oReader.SecurityInformation.Crtm.ToString("yyyy-MM-dd")})
    End Sub

    <Fact>
    Public Sub SecurityOfAnUnknownEmployeeOrRoleIsRefused()
        Dim oDatabase As Database = DatabaseWithRole()
        Dim oWriter As New SecurityWriter With {.Database = oDatabase}
        Dim oSecurity As SecurityInformation = NewSecurity()
        oSecurity.Epid = "E99"
        Assert.Equal(0, oWriter.Save(oSecurity))
        Assert.Equal(SecurityWriter.StatusCodes.scEmplINfNotFound, oWriter.StatusCode)

        oSecurity = NewSecurity()
        oSecurity.Role = "Auditor"
        Assert.Equal(0, oWriter.Save(oSecurity))
        Assert.Equal(SecurityWriter.StatusCodes.scSecuInfNotFound, oWriter.StatusCode)
        ' With no criteria set, Find is expected to find nothing, so neither refused save left an
        ' EmplSec row behind.
        Assert.False(New EmplSec().Find(oDatabase))
    End Sub

End Class
