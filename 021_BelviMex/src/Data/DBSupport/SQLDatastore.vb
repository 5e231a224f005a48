Imports System.Text

Namespace Data.DBSupport.DatabaseTypes

    ''' <summary>
    ''' The SQL type of a datastore field; it also gives the type of the field's column in Records.
    ''' </summary>
    Public Enum DBDataTypes
        SQL_INTEGER
        SQL_CHAR
    End Enum

End Namespace

Namespace Data.DBSupport.DatabaseEnums

    ''' <summary>
    ''' How the tables of a database compare with the package of tables the code needs.
    ''' </summary>
    Public Enum DatabaseVersion
        ''' <summary>Every table and column of the package is there.</summary>
        CurrentDbVersion
        ''' <summary>Some tables of the package are there, but not all of them or not all their columns.</summary>
        OldDbVersion
        ''' <summary>None of the package's tables is there.</summary>
        NotAnBelviMexDB
    End Enum

End Namespace

Namespace Data.DBSupport

    Public Class SQLDatastoreEnums

        ''' <summary>
        ''' Joins a condition to the one before it.
        ''' </summary>
        Public Enum SQLConditionLogic
            [And]
            [Or]
        End Enum

        Public Enum SQLDSOperators
            SQL_DS_EQUAL
        End Enum

    End Class

    ''' <summary>
    ''' A database that runs the SQL a datastore describes. Each call returns the number of rows
    ''' found or written, or -1 when the statement failed (the error is kept on the datastore).
    ''' </summary>
    Public Interface IDatastoreDatabase
        Function Find(ByVal datastore As SQLDatastore) As Integer
        Function Update(ByVal datastore As SQLDatastore) As Integer
        Function Insert(ByVal datastore As SQLDatastore) As Integer
    End Interface

    ''' <summary>
    ''' Describes one query or write: its tables, fields (each read into the Records column named
    ''' by its alias), conditions and order. Values are always passed as parameters.
    ''' </summary>
    Public Class SQLDatastore

        Private _records As DataTable
        Private ReadOnly _errors As New List(Of ErrorInformation)

        Public ReadOnly Property Tables As New List(Of String)
        Public ReadOnly Property Fields As New SQLFields
        Public ReadOnly Property Conditions As New SQLConditions
        Public ReadOnly Property OrderBy As New SQLOrderBy

        ''' <summary>
        ''' The rows read by Find, or to be written by Update (changed rows) and Insert (added rows).
        ''' Its columns are the fields' aliases, made on first use.
        ''' </summary>
        Public ReadOnly Property Records As DataTable
            Get
                If _records Is Nothing Then
                    _records = New DataTable("Records")
                    For Each field As SQLField In Fields
                        If Not _records.Columns.Contains(field.Alias) Then
                            _records.Columns.Add(field.Alias, If(field.DataType = DatabaseTypes.DBDataTypes.SQL_INTEGER, GetType(Integer), GetType(String)))
                        End If
                    Next
                End If
                Return _records
            End Get
        End Property

        Public ReadOnly Property HasErrors As Boolean
            Get
                Return _errors.Count > 0
            End Get
        End Property

        Public Function GetErrorsInSQL() As List(Of ErrorInformation)
            Return New List(Of ErrorInformation)(_errors)
        End Function

        Friend Sub AddError(ByVal message As String, ByVal sql As String)
            _errors.Add(New ErrorInformation(message, sql))
        End Sub

        ''' <summary>
        ''' SELECT of every field from every table, joined and filtered by the conditions.
        ''' </summary>
        Friend Function SelectText(ByVal parameters As List(Of Object)) As String
            Dim sql As New StringBuilder("SELECT ")
            sql.Append(String.Join(", ", Fields.Select(Function(f) f.Table & "." & f.Name & " AS " & f.Alias)))
            sql.Append(" FROM ").Append(String.Join(", ", Tables))
            sql.Append(Conditions.WhereText(parameters))
            If OrderBy.Count > 0 Then
                sql.Append(" ORDER BY ").Append(String.Join(", ", OrderBy.Select(Function(o) o.Table & "." & o.Name & If(o.Descending, " DESC", ""))))
            End If
            Return sql.ToString()
        End Function

        ''' <summary>
        ''' UPDATE of the first table's fields that hold a value in the row, for the rows the
        ''' conditions select.
        ''' </summary>
        Friend Function UpdateText(ByVal row As DataRow, ByVal parameters As List(Of Object)) As String
            Dim sets As New List(Of String)
            For Each field As SQLField In Fields.Where(Function(f) f.Table = Tables(0))
                If row.IsNull(field.Alias) Then Continue For
                parameters.Add(row(field.Alias))
                sets.Add(field.Name & " = @p" & (parameters.Count - 1))
            Next
            Return "UPDATE " & Tables(0) & " SET " & String.Join(", ", sets) & Conditions.WhereText(parameters, False)
        End Function

        ''' <summary>
        ''' INSERT of the row's values into the first table's fields.
        ''' </summary>
        Friend Function InsertText(ByVal row As DataRow, ByVal parameters As List(Of Object)) As String
            Dim names As New List(Of String)
            Dim values As New List(Of String)
            For Each field As SQLField In Fields.Where(Function(f) f.Table = Tables(0))
                parameters.Add(row(field.Alias))
                names.Add(field.Name)
                values.Add("@p" & (parameters.Count - 1))
            Next
            Return "INSERT INTO " & Tables(0) & " (" & String.Join(", ", names) & ") VALUES (" & String.Join(", ", values) & ")"
        End Function

    End Class

    Public Class SQLField
        Public Property Name As String
        Public Property DataType As DatabaseTypes.DBDataTypes
        Public Property Size As Integer
        Public Property [Alias] As String
        Public Property Table As String
    End Class

    Public Class SQLFields
        Inherits List(Of SQLField)

        Public Overloads Sub Add(ByVal name As String, ByVal dataType As DatabaseTypes.DBDataTypes, ByVal size As Integer, ByVal [alias] As String, ByVal table As String)
            Add(New SQLField With {.Name = name, .DataType = dataType, .Size = size, .Alias = [alias], .Table = table})
        End Sub

        Public Overloads Sub Add(ByVal name As String, ByVal dataType As DatabaseTypes.DBDataTypes, ByVal [alias] As String, ByVal table As String)
            Add(name, dataType, 0, [alias], table)
        End Sub
    End Class

    Public Class SQLConditions

        Private ReadOnly _joins As New List(Of String)
        Private ReadOnly _values As New List(Of KeyValuePair(Of String, Object))
        Private ReadOnly _logic As New List(Of SQLDatastoreEnums.SQLConditionLogic)

        ''' <summary>
        ''' table.field = value; the logic joins it to the condition added before it.
        ''' </summary>
        Public Sub AddEqual(Of T)(ByVal field As String, ByVal dataType As DatabaseTypes.DBDataTypes, ByVal value As T, ByVal table As String, Optional ByVal logic As SQLDatastoreEnums.SQLConditionLogic = SQLDatastoreEnums.SQLConditionLogic.And)
            _values.Add(New KeyValuePair(Of String, Object)(table & "." & field, value))
            _logic.Add(logic)
        End Sub

        ''' <summary>
        ''' table1.field1 = table2.field2, always joined to the other conditions with AND.
        ''' </summary>
        Public Sub AddJoin(ByVal table1 As String, ByVal field1 As String, ByVal [operator] As SQLDatastoreEnums.SQLDSOperators, ByVal table2 As String, ByVal field2 As String, ByVal dataType As DatabaseTypes.DBDataTypes)
            _joins.Add(table1 & "." & field1 & " = " & table2 & "." & field2)
        End Sub

        Friend Function WhereText(ByVal parameters As List(Of Object), Optional ByVal qualified As Boolean = True) As String
            Dim parts As New List(Of String)(_joins)
            If _values.Count > 0 Then
                Dim values As New StringBuilder
                For i As Integer = 0 To _values.Count - 1
                    If i > 0 Then values.Append(If(_logic(i) = SQLDatastoreEnums.SQLConditionLogic.Or, " OR ", " AND "))
                    parameters.Add(_values(i).Value)
                    Dim name As String = _values(i).Key
                    If Not qualified Then name = name.Substring(name.IndexOf("."c) + 1)
                    values.Append(name).Append(" = @p").Append(parameters.Count - 1)
                Next
                parts.Add("(" & values.ToString() & ")")
            End If
            If parts.Count = 0 Then Return String.Empty
            Return " WHERE " & String.Join(" AND ", parts)
        End Function

    End Class

    Public Class SQLOrderField
        Public Property Name As String
        Public Property Descending As Boolean
        Public Property Table As String
    End Class

    Public Class SQLOrderBy
        Inherits List(Of SQLOrderField)

        Public Overloads Sub Add(ByVal name As String, ByVal descending As Boolean, ByVal table As String)
            Add(New SQLOrderField With {.Name = name, .Descending = descending, .Table = table})
        End Sub
    End Class

End Namespace
