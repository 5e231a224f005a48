Imports System.Configuration
Imports System.Data.Common
Imports System.IO
Imports BelviMex
Imports BelviMex.Enumerations
Imports BelviMex.ProFicient.Database
Imports BelviMex.Security.Cryptography
Imports Xunit

' The tests share the DataDirectory setting of the app domain, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The saved data source "Test Plant" (App.config) is an SQLite file under DataDirectory; each
''' test points DataDirectory at a new folder, so it starts from a database of its own.
''' </summary>
Friend Module TestDatabase

    Friend Const Source As String = "Test Plant"
    Friend Const Scope As DatabaseScope = DatabaseScope.PrivateMDB
    Private Const SecondsInDay As Integer = 86400

    Friend Sub UseEmptyDatabase()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "signin-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        AppDomain.CurrentDomain.SetData("DataDirectory", folder)
    End Sub

    ''' <summary>A database with the BelviMex tables and one company, division, site and department.</summary>
    Friend Sub UseNewDatabase()
        UseEmptyDatabase()
        SystemManager.CreateDatabasePackage(Scope, Source, New ProFicientDataSet())
        Execute("INSERT INTO CO_INF (F_CO, F_NAME) VALUES (1, @p0)", "Acme")
        Execute("INSERT INTO DIV_INF (F_DIV, F_NAME, F_CO) VALUES (1, @p0, 1)", "Tools")
        Execute("INSERT INTO SITE_INF (F_SITE, F_NAME, F_DIV) VALUES (1, @p0, 1)", "Plant 7")
        Execute("INSERT INTO DEPT_INF (F_DEPT, F_NAME, F_SITE) VALUES (1, @p0, 1)", "Quality")
    End Sub

    ''' <summary>
    ''' Adds a role, an employee and the employee's account; the password was last changed the
    ''' given number of days ago.
    ''' </summary>
    Friend Sub AddAccount(ByVal employee As Integer, ByVal signInName As String, ByVal password As String,
                          Optional ByVal admin As Integer = 1, Optional ByVal systemBits As Integer = 0,
                          Optional ByVal spcBits As Integer = 0, Optional ByVal changedDaysAgo As Integer = 0)
        Execute("INSERT INTO SECU_INF (F_SECU, F_NAME, F_ADMN, F_SYS, F_SPC) VALUES (@p0, @p1, @p2, @p3, @p4)",
                employee, If(admin = 1, "Administrator", "Operator"), admin, systemBits, spcBits)
        Execute("INSERT INTO EMPL_INF (F_EMPL, F_NAME, F_EPID, F_DEPT) VALUES (@p0, @p1, @p2, 1)", employee, "Employee " & employee, "E" & employee)
        Execute("INSERT INTO EMPL_SEC (F_EMPL, F_SECU, F_CODE, F_PWD, F_CHTM, F_ACTM) VALUES (@p0, @p0, @p1, @p2, @p3, @p4)",
                employee, signInName, New CryptoUtility().HashString(password), Now() - changedDaysAgo * SecondsInDay, Now())
    End Sub

    ''' <summary>An earlier password of the employee, set the given number of days ago.</summary>
    Friend Sub AddHistory(ByVal employee As Integer, ByVal password As String, ByVal daysAgo As Integer)
        Execute("INSERT INTO EMPL_PCH (F_EMPL, F_CHTM, F_PWD) VALUES (@p0, @p1, @p2)",
                employee, Now() - daysAgo * SecondsInDay, New CryptoUtility().HashString(password))
    End Sub

    ''' <summary>A DB_INF policy row (10001 password, 10002 password change, 10003 lock-out).</summary>
    Friend Sub SetPolicy(ByVal type As Integer, ByVal var1 As Integer, ByVal var2 As Integer, ByVal var3 As Integer, ByVal var4 As Integer)
        Execute("INSERT INTO DB_INF (F_TYPE, F_VAR1, F_VAR2, F_VAR3, F_VAR4) VALUES (@p0, @p1, @p2, @p3, @p4)", type, var1, var2, var3, var4)
    End Sub

    Friend Sub Execute(ByVal sql As String, ByVal ParamArray values() As Object)
        Using connection As DbConnection = DbProviderFactories.GetFactory("Mono.Data.Sqlite").CreateConnection()
            connection.ConnectionString = ConfigurationManager.ConnectionStrings(Source).ConnectionString
            connection.Open()
            Using command As DbCommand = connection.CreateCommand()
                command.CommandText = sql
                For i As Integer = 0 To values.Length - 1
                    Dim parameter As DbParameter = command.CreateParameter()
                    parameter.ParameterName = "@p" & i
                    parameter.Value = values(i)
                    command.Parameters.Add(parameter)
                Next
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Function Now() As Integer
        Return CInt((DateTime.UtcNow - New DateTime(1970, 1, 1)).TotalSeconds)
    End Function

End Module
