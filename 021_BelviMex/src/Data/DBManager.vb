Imports System.Data.Common
Imports BelviMex.ProFicient.Database
Imports BelviMex.Security.Tokens

Namespace Data

    ''' <summary>
    ''' Reads and writes the typed tables of a ProFicientDataSet in the database a token names.
    ''' </summary>
    Public Class DBManager

        Private ReadOnly _database As Database

        Public Sub New(ByVal token As UserToken)
            _database = DatabaseManager.GetDatabase(token)
        End Sub

        ''' <summary>
        ''' Fills the table with the rows the criteria select (at most MaxRecords when that is
        ''' above 0) and returns their count.
        ''' </summary>
        Public Function ExecuteFind(ByVal table As DataTable, ByVal criteria As ProFicientDataSet.TableCriteria) As Integer
            Dim values As New List(Of Object)
            Dim sql As String = "SELECT " & String.Join(", ", From c As DataColumn In table.Columns Select c.ColumnName) &
                                " FROM " & table.TableName & criteria.WhereText(values)
            If criteria.MaxRecords > 0 Then sql &= " LIMIT " & criteria.MaxRecords
            Using connection As Database.ConnectionWrapper = _database.Connect(),
                  command As DbCommand = connection.CreateCommand(sql, values),
                  reader As DbDataReader = command.ExecuteReader()
                Return Database.ReadRows(reader, table)
            End Using
        End Function

        ''' <summary>
        ''' Inserts the table's added rows and returns their count. An automatic key takes the
        ''' value the database gave it (SQLite's last_insert_rowid).
        ''' </summary>
        Public Function ExecuteInsert(ByVal table As DataTable) As Integer
            Dim count As Integer = 0
            Dim key As DataColumn = table.Columns.Cast(Of DataColumn).FirstOrDefault(Function(c) c.AutoIncrement)
            Dim columns As List(Of DataColumn) = table.Columns.Cast(Of DataColumn).Where(Function(c) c IsNot key).ToList()
            Dim sql As String = "INSERT INTO " & table.TableName & " (" & String.Join(", ", columns.Select(Function(c) c.ColumnName)) &
                                ") VALUES (" & String.Join(", ", columns.Select(Function(c, i) "@p" & i)) & ")"
            Using connection As Database.ConnectionWrapper = _database.Connect()
                For Each row As DataRow In table.Rows
                    If row.RowState <> DataRowState.Added Then Continue For
                    Dim values As List(Of Object) = columns.Select(Function(c) row(c)).ToList()
                    Using command As DbCommand = connection.CreateCommand(sql, values)
                        count += command.ExecuteNonQuery()
                    End Using
                    If key IsNot Nothing Then
                        Using command As DbCommand = connection.CreateCommand("SELECT last_insert_rowid()")
                            row(key) = Convert.ToInt32(command.ExecuteScalar())
                        End Using
                    End If
                    row.AcceptChanges()
                Next
            End Using
            Return count
        End Function

    End Class

End Namespace
