Imports System.Data.Common
Imports BelviMex.Data.DBSupport.DatabaseEnums
Imports BelviMex.Enumerations
Imports BelviMex.Security.Tokens

Namespace Data

    ''' <summary>
    ''' Finds the saved database a token names, checks it, and creates or upgrades its tables
    ''' from a package (a DataSet whose tables and columns are the schema the code needs).
    ''' </summary>
    Public Class DatabaseManager

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The database saved under the token's connection string name.
        ''' </summary>
        Public Shared Function GetDatabase(ByVal token As UserToken) As Database
            Return GetDatabase(token.DatabaseScope, token.ConnectionStringName)
        End Function

        Friend Shared Function GetDatabase(ByVal scope As DatabaseScope, ByVal connectionStringName As String) As Database
            Dim connection As Utilities.ConnectionInfo = Utilities.MasterDb.FindSaved(scope, connectionStringName)
            If connection Is Nothing Then
                Throw New OpenDatabaseException("No data source named [" & connectionStringName & "] is saved.")
            End If
            Return New Database(connection)
        End Function

        ''' <summary>
        ''' Opens a connection to the database; one that cannot be opened raises OpenDatabaseException.
        ''' </summary>
        Public Shared Function CheckDatabaseConnection(ByVal db As Database, ByRef connection As Database.ConnectionWrapper) As Boolean
            connection = db.Connect()
            Return connection.IsOpen
        End Function

        ''' <summary>
        ''' Compares the database's tables with the package's, then closes the connection.
        ''' </summary>
        Public Shared Function CheckDatabaseVersion(ByVal db As Database, ByVal connection As Database.ConnectionWrapper, ByVal package As DataSet) As DatabaseVersion
            Try
                Dim found As Integer = 0
                Dim complete As Boolean = True
                For Each table As DataTable In package.Tables
                    Dim columns As List(Of String) = connection.ColumnsOf(table.TableName)
                    If columns Is Nothing Then
                        complete = False
                        Continue For
                    End If
                    found += 1
                    For Each column As DataColumn In table.Columns
                        If Not columns.Contains(column.ColumnName.ToUpperInvariant()) Then complete = False
                    Next
                Next
                If found = 0 Then Return DatabaseVersion.NotAnBelviMexDB
                Return If(complete, DatabaseVersion.CurrentDbVersion, DatabaseVersion.OldDbVersion)
            Finally
                connection.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' Creates each table of the package that the database lacks.
        ''' </summary>
        Public Shared Sub CreateDatabasePackage(ByVal scope As DatabaseScope, ByVal connectionStringName As String, ByVal dataBasePackage As DataSet)
            ApplyPackage(scope, connectionStringName, dataBasePackage, False)
        End Sub

        ''' <summary>
        ''' Creates each table of the package that the database lacks and adds the columns its
        ''' older tables lack.
        ''' </summary>
        Public Shared Sub UpdateDatabasePackage(ByVal scope As DatabaseScope, ByVal connectionStringName As String, ByVal dataBasePackage As DataSet)
            ApplyPackage(scope, connectionStringName, dataBasePackage, True)
        End Sub

        Private Shared Sub ApplyPackage(ByVal scope As DatabaseScope, ByVal connectionStringName As String, ByVal package As DataSet, ByVal addColumns As Boolean)
            Using connection As Database.ConnectionWrapper = GetDatabase(scope, connectionStringName).Connect()
                For Each table As DataTable In package.Tables
                    Dim columns As List(Of String) = connection.ColumnsOf(table.TableName)
                    Dim statements As New List(Of String)
                    If columns Is Nothing Then
                        Dim definitions As List(Of String) = (From c As DataColumn In table.Columns Select ColumnDefinition(c)).ToList()
                        statements.Add("CREATE TABLE " & table.TableName & " (" & String.Join(", ", definitions) & ")")
                    ElseIf addColumns Then
                        For Each column As DataColumn In table.Columns
                            If Not columns.Contains(column.ColumnName.ToUpperInvariant()) Then
                                statements.Add("ALTER TABLE " & table.TableName & " ADD COLUMN " & ColumnDefinition(column))
                            End If
                        Next
                    End If
                    For Each sql As String In statements
                        Using command As DbCommand = connection.CreateCommand(sql)
                            command.ExecuteNonQuery()
                        End Using
                    Next
                Next
            End Using
        End Sub

        ''' <summary>
        ''' An automatic key is SQLite's INTEGER PRIMARY KEY AUTOINCREMENT; other columns hold
        ''' 0 or an empty text until a value is written. Texts compare without regard to case,
        ''' as sign-in names do.
        ''' </summary>
        Private Shared Function ColumnDefinition(ByVal column As DataColumn) As String
            If column.AutoIncrement Then
                Return column.ColumnName & " INTEGER PRIMARY KEY AUTOINCREMENT"
            ElseIf column.DataType Is GetType(String) Then
                Return column.ColumnName & " VARCHAR(" & column.MaxLength & ") COLLATE NOCASE NOT NULL DEFAULT ''"
            End If
            Return column.ColumnName & " INTEGER NOT NULL DEFAULT 0"
        End Function

    End Class

End Namespace
