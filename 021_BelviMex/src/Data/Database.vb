Imports System.Data.Common
Imports BelviMex.Data.DBSupport

Namespace Data

    ''' <summary>
    ''' One saved database, reached through the ADO.NET provider its connection names (the
    ''' machine's DbProviderFactories, e.g. Mono.Data.Sqlite). Every call opens its own connection
    ''' and closes it again.
    ''' </summary>
    Public Class Database
        Implements IDatastoreDatabase

        Private ReadOnly _factory As DbProviderFactory
        Private ReadOnly _connectionString As String

        Friend Sub New(ByVal connection As Utilities.ConnectionInfo)
            Try
                _factory = DbProviderFactories.GetFactory(connection.ProviderName)
            Catch ex As Exception
                Throw New OpenDatabaseException("The data provider [" & connection.ProviderName & "] of [" & connection.CompanyName & "] cannot be loaded: " & ex.Message, ex)
            End Try
            _connectionString = connection.ConnectionString
        End Sub

        ''' <summary>
        ''' An open connection to the database; disposing it closes the connection.
        ''' </summary>
        Public Class ConnectionWrapper
            Implements IDisposable

            Private ReadOnly _connection As DbConnection

            Friend Sub New(ByVal connection As DbConnection)
                _connection = connection
            End Sub

            Public ReadOnly Property IsOpen As Boolean
                Get
                    Return _connection.State = ConnectionState.Open
                End Get
            End Property

            ''' <summary>
            ''' A command whose @p0, @p1, ... take the given values in order.
            ''' </summary>
            Friend Function CreateCommand(ByVal sql As String, Optional ByVal values As List(Of Object) = Nothing) As DbCommand
                Dim command As DbCommand = _connection.CreateCommand()
                command.CommandText = sql
                If values IsNot Nothing Then
                    For i As Integer = 0 To values.Count - 1
                        Dim parameter As DbParameter = command.CreateParameter()
                        parameter.ParameterName = "@p" & i
                        parameter.Value = If(values(i), DBNull.Value)
                        command.Parameters.Add(parameter)
                    Next
                End If
                Return command
            End Function

            ''' <summary>
            ''' The column names of a table, or Nothing when the table is not there.
            ''' </summary>
            Friend Function ColumnsOf(ByVal table As String) As List(Of String)
                Try
                    Using command As DbCommand = CreateCommand("SELECT * FROM " & table & " WHERE 1 = 0"),
                          reader As DbDataReader = command.ExecuteReader()
                        Dim names As New List(Of String)
                        For i As Integer = 0 To reader.FieldCount - 1
                            names.Add(reader.GetName(i).ToUpperInvariant())
                        Next
                        Return names
                    End Using
                Catch ex As DbException
                    Return Nothing
                End Try
            End Function

            Public Sub Dispose() Implements IDisposable.Dispose
                _connection.Dispose()
            End Sub
        End Class

        ''' <summary>
        ''' Opens a connection; a database that cannot be opened raises OpenDatabaseException.
        ''' </summary>
        Friend Function Connect() As ConnectionWrapper
            Dim connection As DbConnection = _factory.CreateConnection()
            Try
                connection.ConnectionString = _connectionString
                connection.Open()
            Catch ex As Exception
                connection.Dispose()
                Throw New OpenDatabaseException(ex.Message, ex)
            End Try
            Return New ConnectionWrapper(connection)
        End Function

        ''' <summary>
        ''' Reads the reader's rows into the table, each value into the column of its name.
        ''' </summary>
        Friend Shared Function ReadRows(ByVal reader As DbDataReader, ByVal table As DataTable) As Integer
            table.Clear()
            Do While reader.Read()
                Dim row As DataRow = table.NewRow()
                For i As Integer = 0 To reader.FieldCount - 1
                    Dim column As DataColumn = table.Columns(reader.GetName(i))
                    If column IsNot Nothing AndAlso Not reader.IsDBNull(i) Then
                        row(column) = Convert.ChangeType(reader.GetValue(i), column.DataType)
                    End If
                Next
                table.Rows.Add(row)
            Loop
            table.AcceptChanges()
            Return table.Rows.Count
        End Function

        Public Function Find(ByVal datastore As SQLDatastore) As Integer Implements IDatastoreDatabase.Find
            Dim values As New List(Of Object)
            Dim sql As String = datastore.SelectText(values)
            Try
                Using connection As ConnectionWrapper = Connect(),
                      command As DbCommand = connection.CreateCommand(sql, values),
                      reader As DbDataReader = command.ExecuteReader()
                    Return ReadRows(reader, datastore.Records)
                End Using
            Catch ex As Exception
                datastore.AddError(ex.Message, sql)
                Return -1
            End Try
        End Function

        ''' <summary>
        ''' Writes each changed row of Records to the rows the conditions select.
        ''' </summary>
        Public Function Update(ByVal datastore As SQLDatastore) As Integer Implements IDatastoreDatabase.Update
            Return Write(datastore, DataRowState.Modified)
        End Function

        ''' <summary>
        ''' Inserts each added row of Records.
        ''' </summary>
        Public Function Insert(ByVal datastore As SQLDatastore) As Integer Implements IDatastoreDatabase.Insert
            Return Write(datastore, DataRowState.Added)
        End Function

        Private Function Write(ByVal datastore As SQLDatastore, ByVal state As DataRowState) As Integer
            Dim sql As String = Nothing
            Dim count As Integer = 0
            Try
                Using connection As ConnectionWrapper = Connect()
                    For Each row As DataRow In datastore.Records.Rows
                        If row.RowState <> state Then Continue For
                        Dim values As New List(Of Object)
                        sql = If(state = DataRowState.Added, datastore.InsertText(row, values), datastore.UpdateText(row, values))
                        Using command As DbCommand = connection.CreateCommand(sql, values)
                            count += command.ExecuteNonQuery()
                        End Using
                    Next
                End Using
                datastore.Records.AcceptChanges()
                Return count
            Catch ex As Exception
                datastore.AddError(ex.Message, sql)
                Return -1
            End Try
        End Function

    End Class

    ''' <summary>
    ''' An error of one SQL statement.
    ''' </summary>
    Public Class ErrorInformation
        Public Sub New(ByVal message As String, ByVal sql As String)
            Me.Message = message
            Me.SQL = sql
        End Sub

        Public ReadOnly Property Message As String
        Public ReadOnly Property SQL As String
    End Class

    ''' <summary>
    ''' The saved database cannot be found or opened.
    ''' </summary>
    Public Class OpenDatabaseException
        Inherits Exception

        Public Sub New(ByVal message As String, Optional ByVal innerException As Exception = Nothing)
            MyBase.New(message, innerException)
        End Sub
    End Class

    ''' <summary>
    ''' The database holds none of the BelviMex tables.
    ''' </summary>
    Public Class NotBelviMexDatabaseException
        Inherits Exception

        Public Sub New()
            MyBase.New("The database does not hold the BelviMex tables.")
        End Sub
    End Class

    ''' <summary>
    ''' The database holds an older version of the BelviMex tables.
    ''' </summary>
    Public Class OldBelviMexDatabaseException
        Inherits Exception

        Public Sub New()
            MyBase.New("The database holds an older version of the BelviMex tables.")
        End Sub
    End Class

End Namespace
