Namespace ProFicient.Database

    ''' <summary>
    ''' The BelviMex security tables: typed tables for the company tree, roles, employees and
    ''' accounts, and plain tables for password history (EMPL_PCH), role table rights (SECU_XTR)
    ''' and policy settings (DB_INF). Its tables and columns are the schema that
    ''' Create/UpdateDatabasePackage write to the database. Times are seconds since 1970 (UTC).
    ''' </summary>
    Public Class ProFicientDataSet
        Inherits DataSet

        ''' <summary>
        ''' Adds the tables in the order that ApplyPackage walks package.Tables, so CREATE TABLE
        ''' statements run in this order. Each name passed here must match the strings used by the
        ''' properties below and by CreateCriteria.
        ''' </summary>
        Public Sub New()
            MyBase.New("ProFicientDataSet")
            Tables.Add(New CO_INFDataTable())
            Tables.Add(New DIV_INFDataTable())
            Tables.Add(New SITE_INFDataTable())
            Tables.Add(New DEPT_INFDataTable())
            Tables.Add(New SECU_INFDataTable())
            Tables.Add(New EMPL_INFDataTable())
            Tables.Add(New EMPL_SECDataTable())
            ' These three tables are built from specs alone, with no key and no typed row.
            ' "F_PWD/31" becomes a text column with MaxLength 31, and every other spec becomes an
            ' integer column with default 0.
            Tables.Add(New ProFicientDataTable("EMPL_PCH", False, "F_EMPL", "F_CHTM", "F_CRTM", "F_EDTM", "F_PWD/31", "F_USER", "F_DSBL"))
            Tables.Add(New ProFicientDataTable("SECU_XTR", False, "F_SECU", "F_VAR1", "F_VAR2", "F_VAR3", "F_VAR4"))
            Tables.Add(New ProFicientDataTable("DB_INF", False, "F_TYPE", "F_VAR1", "F_VAR2", "F_VAR3", "F_VAR4"))
        End Sub

        ''' <summary>
        ''' Looks the table up by name and casts it. If the constructor's name changes, the indexer
        ''' finds nothing and this returns Nothing.
        ''' </summary>
        Public ReadOnly Property CO_INF As CO_INFDataTable
            Get
                Return CType(Tables("CO_INF"), CO_INFDataTable)
            End Get
        End Property

        Public ReadOnly Property DIV_INF As DIV_INFDataTable
            Get
                Return CType(Tables("DIV_INF"), DIV_INFDataTable)
            End Get
        End Property

        Public ReadOnly Property SITE_INF As SITE_INFDataTable
            Get
                Return CType(Tables("SITE_INF"), SITE_INFDataTable)
            End Get
        End Property

        Public ReadOnly Property DEPT_INF As DEPT_INFDataTable
            Get
                Return CType(Tables("DEPT_INF"), DEPT_INFDataTable)
            End Get
        End Property

        Public ReadOnly Property SECU_INF As SECU_INFDataTable
            Get
                Return CType(Tables("SECU_INF"), SECU_INFDataTable)
            End Get
        End Property

        Public ReadOnly Property EMPL_INF As EMPL_INFDataTable
            Get
                Return CType(Tables("EMPL_INF"), EMPL_INFDataTable)
            End Get
        End Property

        Public ReadOnly Property EMPL_SEC As EMPL_SECDataTable
            Get
                Return CType(Tables("EMPL_SEC"), EMPL_SECDataTable)
            End Get
        End Property

#Region " Tables "

        ''' <summary>
        ''' A table whose columns are given as "NAME" (integer, 0 until set) or "NAME/length"
        ''' (text, empty until set). With autoKey the first column is the key the database
        ''' numbers; new rows hold negative numbers until inserted.
        ''' </summary>
        Public Class ProFicientDataTable
            Inherits DataTable

            ''' <summary>
            ''' Leaves a table with no name and no columns. CreateCriteria on such a table falls
            ''' through to the plain TableCriteria.
            ''' </summary>
            Public Sub New()
            End Sub

            Public Sub New(ByVal name As String, ByVal autoKey As Boolean, ByVal ParamArray columns() As String)
                MyBase.New(name)
                For Each spec As String In columns
                    ' "F_NAME/50" splits into two parts and becomes text with MaxLength 50. "F_CO"
                    ' gives one part and becomes an integer. A spec with two slashes also lands in
                    ' the integer branch, named by its first part.
                    Dim parts() As String = spec.Split("/"c)
                    If parts.Length = 2 Then
                        ' CInt throws when the part after the slash is not a number. MaxLength
                        ' makes a too-long value fail when it is set on a row, and
                        ' ColumnDefinition reuses it as the VARCHAR length.
                        Me.Columns.Add(parts(0), GetType(String)).MaxLength = CInt(parts(1))
                        ' Defaults of "" and 0 give new rows a value in every column, in line with
                        ' ColumnDefinition's NOT NULL DEFAULT clauses. ReadRows skips database
                        ' NULLs, so those columns keep these defaults.
                        Me.Columns(parts(0)).DefaultValue = String.Empty
                    Else
                        Me.Columns.Add(parts(0), GetType(Integer)).DefaultValue = 0
                    End If
                Next
                ' The key must be the first spec, because only Columns(0) is made the key.
                If autoKey Then
                    Dim key As DataColumn = Me.Columns(0)
                    ' The integer branch above gave this column a default of 0. A DataColumn
                    ' rejects AutoIncrement while it holds a default, so the default is cleared
                    ' first.
                    key.DefaultValue = DBNull.Value
                    key.AutoIncrement = True
                    ' Seed -1 and step -1 number new rows -1, -2, -3 and so on. Those numbers stay
                    ' apart from the keys read back from the database. AutoIncrement also makes
                    ' ColumnDefinition emit INTEGER PRIMARY KEY AUTOINCREMENT.
                    key.AutoIncrementSeed = -1
                    key.AutoIncrementStep = -1
                    ' The primary key adds a unique constraint and lets callers look rows up with
                    ' Rows.Find. Setting a key value that is already in the table throws.
                    Me.PrimaryKey = {key}
                End If
            End Sub

            ''' <summary>
            ''' The choice is made by table name, so each typed table gets the criteria class whose
            ''' enum lists its columns. EMPL_PCH, SECU_XTR, DB_INF and unnamed tables get the base
            ''' class. Its AddWhereEqual is Protected, so no conditions can be added from outside,
            ''' and WhereText returns an empty string.
            ''' </summary>
            Public Function CreateCriteria() As TableCriteria
                Select Case TableName
                    Case "CO_INF" : Return New CO_INFCriteria()
                    Case "DIV_INF" : Return New DIV_INFCriteria()
                    Case "SITE_INF" : Return New SITE_INFCriteria()
                    Case "DEPT_INF" : Return New DEPT_INFCriteria()
                    Case "SECU_INF" : Return New SECU_INFCriteria()
                    Case "EMPL_INF" : Return New EMPL_INFCriteria()
                    Case "EMPL_SEC" : Return New EMPL_SECCriteria()
                End Select
                Return New TableCriteria()
            End Function
        End Class

        ''' <summary>
        ''' Each typed table pairs a fixed column list with its own row class. The overrides below
        ''' make NewRow build that class.
        ''' </summary>
        Public Class CO_INFDataTable
            Inherits ProFicientDataTable

            Public Sub New()
                ' The key is F_CO, followed by a 50-character name.
                MyBase.New("CO_INF", True, "F_CO", "F_NAME/50")
            End Sub

            Public Function NewCO_INFRow() As CO_INFRow
                ' This cast succeeds only because NewRowFromBuilder returns CO_INFRow. Without
                ' that override, NewRow would build a plain DataRow and the cast would throw.
                Return CType(NewRow(), CO_INFRow)
            End Function

            Public Sub AddCO_INFRow(ByVal row As CO_INFRow)
                ' An added row has RowState Added, which is the state Database.Insert looks for.
                Rows.Add(row)
            End Sub

            Protected Overrides Function GetRowType() As Type
                Return GetType(CO_INFRow)
            End Function

            ''' <summary>
            ''' DataTable calls this for every row it creates, including rows built by ReadRows
            ''' during a find.
            ''' </summary>
            Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
                Return New CO_INFRow(builder)
            End Function
        End Class

        Public Class DIV_INFDataTable
            Inherits ProFicientDataTable

            Public Sub New()
                ' F_CO here holds the key of a CO_INF row. The DataSet declares no relation
                ' between the two tables, so nothing here checks the value.
                MyBase.New("DIV_INF", True, "F_DIV", "F_NAME/50", "F_CO")
            End Sub

            Public Function NewDIV_INFRow() As DIV_INFRow
                Return CType(NewRow(), DIV_INFRow)
            End Function

            Public Sub AddDIV_INFRow(ByVal row As DIV_INFRow)
                Rows.Add(row)
            End Sub

            Protected Overrides Function GetRowType() As Type
                Return GetType(DIV_INFRow)
            End Function

            Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
                Return New DIV_INFRow(builder)
            End Function
        End Class

        Public Class SITE_INFDataTable
            Inherits ProFicientDataTable

            Public Sub New()
                ' F_DIV links a site to a DIV_INF key, again with no declared relation.
                MyBase.New("SITE_INF", True, "F_SITE", "F_NAME/50", "F_DIV")
            End Sub

            Public Function NewSITE_INFRow() As SITE_INFRow
                Return CType(NewRow(), SITE_INFRow)
            End Function

            Public Sub AddSITE_INFRow(ByVal row As SITE_INFRow)
                Rows.Add(row)
            End Sub

            Protected Overrides Function GetRowType() As Type
                Return GetType(SITE_INFRow)
            End Function

            Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
                Return New SITE_INFRow(builder)
            End Function
        End Class

        Public Class DEPT_INFDataTable
            Inherits ProFicientDataTable

            Public Sub New()
                ' F_SITE links a department to a SITE_INF key, with no declared relation.
                MyBase.New("DEPT_INF", True, "F_DEPT", "F_NAME/50", "F_SITE")
            End Sub

            Public Function NewDEPT_INFRow() As DEPT_INFRow
                Return CType(NewRow(), DEPT_INFRow)
            End Function

            Public Sub AddDEPT_INFRow(ByVal row As DEPT_INFRow)
                Rows.Add(row)
            End Sub

            Protected Overrides Function GetRowType() As Type
                Return GetType(DEPT_INFRow)
            End Function

            Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
                Return New DEPT_INFRow(builder)
            End Function
        End Class

        ''' <summary>
        ''' Roles: F_ADMN 1 makes an administrator; F_ACLV is the access level; F_SYS, F_SPC,
        ''' F_GTS and F_MSA hold the permission bits of the system and of each product.
        ''' </summary>
        Public Class SECU_INFDataTable
            Inherits ProFicientDataTable

            Public Sub New()
                ' Every column after F_NAME is an integer with default 0. SECU_INFRow has typed
                ' properties only for F_SECU, F_NAME and F_ADMN, so the other columns are read
                ' through the row's indexer.
                MyBase.New("SECU_INF", True, "F_SECU", "F_NAME/50", "F_ADMN", "F_ACLV", "F_SYS", "F_SPC", "F_GTS", "F_MSA")
            End Sub

            Public Function NewSECU_INFRow() As SECU_INFRow
                Return CType(NewRow(), SECU_INFRow)
            End Function

            Public Sub AddSECU_INFRow(ByVal row As SECU_INFRow)
                Rows.Add(row)
            End Sub

            Protected Overrides Function GetRowType() As Type
                Return GetType(SECU_INFRow)
            End Function

            Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
                Return New SECU_INFRow(builder)
            End Function
        End Class

        Public Class EMPL_INFDataTable
            Inherits ProFicientDataTable

            Public Sub New()
                ' F_EMPL is the numbered key. F_EPID is a separate 50-character text column, and
                ' it is the one EMPL_INFCriteria filters on.
                MyBase.New("EMPL_INF", True, "F_EMPL", "F_NAME/50", "F_EPID/50", "F_EMAIL/100", "F_DEPT")
            End Sub

            Public Function NewEMPL_INFRow() As EMPL_INFRow
                Return CType(NewRow(), EMPL_INFRow)
            End Function

            Public Sub AddEMPL_INFRow(ByVal row As EMPL_INFRow)
                Rows.Add(row)
            End Sub

            Protected Overrides Function GetRowType() As Type
                Return GetType(EMPL_INFRow)
            End Function

            Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
                Return New EMPL_INFRow(builder)
            End Function
        End Class

        ''' <summary>
        ''' Accounts: sign-in name (F_CODE), password hash (F_PWD), role, and the times and
        ''' counters of the sign-in policy (password change, last access, retries, lock-out).
        ''' </summary>
        Public Class EMPL_SECDataTable
            Inherits ProFicientDataTable

            Public Sub New()
                ' autoKey is False here, so F_EMPL is neither numbered nor a primary key. The
                ' table has no unique constraint, and Rows.Find cannot be used on it. F_PWD has
                ' the same 31-character limit as in EMPL_PCH.
                MyBase.New("EMPL_SEC", False, "F_EMPL", "F_SECU", "F_CRTM", "F_EDTM", "F_RFC", "F_USER", "F_CODE/50", "F_PWD/31",
                           "F_CHTM", "F_ACTM", "F_RTRY", "F_RTTM", "F_LOCK", "F_DSBL")
            End Sub

            Public Function NewEMPL_SECRow() As EMPL_SECRow
                Return CType(NewRow(), EMPL_SECRow)
            End Function

            Public Sub AddEMPL_SECRow(ByVal row As EMPL_SECRow)
                Rows.Add(row)
            End Sub

            Protected Overrides Function GetRowType() As Type
                Return GetType(EMPL_SECRow)
            End Function

            Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
                Return New EMPL_SECRow(builder)
            End Function
        End Class

#End Region

#Region " Rows "

        Public Class CO_INFRow
            Inherits DataRow

            Friend Sub New(ByVal builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property F_CO As Integer
                Get
                    ' CInt throws if the value is DBNull. Rows made by NewRow already hold a
                    ' negative number from AutoIncrement, so they never reach that case.
                    Return CInt(Me("F_CO"))
                End Get
                Set(ByVal value As Integer)
                    ' Setting a key already present in the table breaks the primary-key constraint
                    ' and throws.
                    Me("F_CO") = value
                End Set
            End Property

            Public Property F_NAME As String
                Get
                    Return CStr(Me("F_NAME"))
                End Get
                Set(ByVal value As String)
                    ' A text longer than the column's MaxLength of 50 is rejected when it is set.
                    Me("F_NAME") = value
                End Set
            End Property
        End Class

        Public Class DIV_INFRow
            Inherits DataRow

            Friend Sub New(ByVal builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property F_DIV As Integer
                Get
                    Return CInt(Me("F_DIV"))
                End Get
                Set(ByVal value As Integer)
                    Me("F_DIV") = value
                End Set
            End Property

            Public Property F_NAME As String
                Get
                    Return CStr(Me("F_NAME"))
                End Get
                Set(ByVal value As String)
                    Me("F_NAME") = value
                End Set
            End Property

            Public Property F_CO As Integer
                Get
                    ' CInt converts the stored Integer back. The default 0 is returned until a
                    ' value is set.
                    Return CInt(Me("F_CO"))
                End Get
                Set(ByVal value As Integer)
                    Me("F_CO") = value
                End Set
            End Property
        End Class

        Public Class SITE_INFRow
            Inherits DataRow

            Friend Sub New(ByVal builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property F_SITE As Integer
                Get
                    Return CInt(Me("F_SITE"))
                End Get
                Set(ByVal value As Integer)
                    Me("F_SITE") = value
                End Set
            End Property

            Public Property F_NAME As String
                Get
                    Return CStr(Me("F_NAME"))
                End Get
                Set(ByVal value As String)
                    Me("F_NAME") = value
                End Set
            End Property

            Public Property F_DIV As Integer
                Get
                    Return CInt(Me("F_DIV"))
                End Get
                Set(ByVal value As Integer)
                    Me("F_DIV") = value
                End Set
            End Property
        End Class

        Public Class DEPT_INFRow
            Inherits DataRow

            Friend Sub New(ByVal builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property F_DEPT As Integer
                Get
                    Return CInt(Me("F_DEPT"))
                End Get
                Set(ByVal value As Integer)
                    Me("F_DEPT") = value
                End Set
            End Property

            Public Property F_NAME As String
                Get
                    Return CStr(Me("F_NAME"))
                End Get
                Set(ByVal value As String)
                    Me("F_NAME") = value
                End Set
            End Property

            Public Property F_SITE As Integer
                Get
                    Return CInt(Me("F_SITE"))
                End Get
                Set(ByVal value As Integer)
                    Me("F_SITE") = value
                End Set
            End Property
        End Class

        Public Class SECU_INFRow
            Inherits DataRow

            Friend Sub New(ByVal builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property F_SECU As Integer
                Get
                    Return CInt(Me("F_SECU"))
                End Get
                Set(ByVal value As Integer)
                    Me("F_SECU") = value
                End Set
            End Property

            Public Property F_NAME As String
                Get
                    Return CStr(Me("F_NAME"))
                End Get
                Set(ByVal value As String)
                    Me("F_NAME") = value
                End Set
            End Property

            Public Property F_ADMN As Integer
                Get
                    ' Returns the integer exactly as stored. Reading it as administrator status is
                    ' left to the callers.
                    Return CInt(Me("F_ADMN"))
                End Get
                Set(ByVal value As Integer)
                    Me("F_ADMN") = value
                End Set
            End Property
        End Class

        Public Class EMPL_INFRow
            Inherits DataRow

            Friend Sub New(ByVal builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property F_EMPL As Integer
                Get
                    Return CInt(Me("F_EMPL"))
                End Get
                Set(ByVal value As Integer)
                    Me("F_EMPL") = value
                End Set
            End Property

            Public Property F_NAME As String
                Get
                    Return CStr(Me("F_NAME"))
                End Get
                Set(ByVal value As String)
                    Me("F_NAME") = value
                End Set
            End Property

            Public Property F_EPID As String
                Get
                    Return CStr(Me("F_EPID"))
                End Get
                Set(ByVal value As String)
                    ' A value over 50 characters fails here because of the column's MaxLength.
                    Me("F_EPID") = value
                End Set
            End Property

            Public Property F_EMAIL As String
                Get
                    Return CStr(Me("F_EMAIL"))
                End Get
                Set(ByVal value As String)
                    ' The 100-character limit comes from the "F_EMAIL/100" spec.
                    Me("F_EMAIL") = value
                End Set
            End Property

            Public Property F_DEPT As Integer
                Get
                    Return CInt(Me("F_DEPT"))
                End Get
                Set(ByVal value As Integer)
                    Me("F_DEPT") = value
                End Set
            End Property
        End Class

        Public Class EMPL_SECRow
            Inherits DataRow

            Friend Sub New(ByVal builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property F_EMPL As Integer
                Get
                    Return CInt(Me("F_EMPL"))
                End Get
                Set(ByVal value As Integer)
                    Me("F_EMPL") = value
                End Set
            End Property

            Public Property F_SECU As Integer
                Get
                    Return CInt(Me("F_SECU"))
                End Get
                Set(ByVal value As Integer)
                    Me("F_SECU") = value
                End Set
            End Property

            Public Property F_CODE As String
                Get
                    Return CStr(Me("F_CODE"))
                End Get
                Set(ByVal value As String)
                    ' Limited to 50 characters. ColumnDefinition gives this column COLLATE NOCASE,
                    ' so the database compares it without regard to case.
                    Me("F_CODE") = value
                End Set
            End Property

            Public Property F_PWD As String
                Get
                    Return CStr(Me("F_PWD"))
                End Get
                Set(ByVal value As String)
                    ' Limited to 31 characters by the "F_PWD/31" spec, the same limit as
                    ' EMPL_PCH's F_PWD.
                    Me("F_PWD") = value
                End Set
            End Property
        End Class

#End Region

#Region " Criteria "

        ''' <summary>
        ''' The conditions of a find: column = value, all of them; MaxRecords above 0 limits the rows.
        ''' </summary>
        Public Class TableCriteria

            ''' <summary>
            ''' Conditions keep the order they were added in, and duplicates stay. Adding the same
            ''' column twice yields two ANDed conditions on it.
            ''' </summary>
            Private ReadOnly _equals As New List(Of KeyValuePair(Of String, Object))

            Public Property MaxRecords As Integer

            Protected Sub AddWhereEqual(ByVal columnName As String, ByVal value As Object)
                _equals.Add(New KeyValuePair(Of String, Object)(columnName, value))
            End Sub

            Friend Function WhereText(ByVal values As List(Of Object)) As String
                ' With no conditions, no WHERE clause is returned, so a select built on this reads
                ' every row.
                If _equals.Count = 0 Then Return String.Empty
                Dim parts As New List(Of String)
                For Each condition As KeyValuePair(Of String, Object) In _equals
                    ' A Nothing value becomes DBNull in CreateCommand. In SQL, "= NULL" matches no
                    ' row.
                    values.Add(condition.Value)
                    ' For example, starting from an empty list, (F_NAME, "A") then (F_ADMN, 1)
                    ' produce " WHERE F_NAME = @p0 AND F_ADMN = @p1" and leave values as ["A", 1].
                    ' If the list already held two values, the first condition would use @p2.
                    parts.Add(condition.Key & " = @p" & (values.Count - 1))
                Next
                ' The leading space lets the clause be appended directly after a table name.
                Return " WHERE " & String.Join(" AND ", parts)
            End Function
        End Class

        Public Class CO_INFCriteria
            Inherits TableCriteria

            Public Enum CO_INFColumn
                NAME
            End Enum

            ''' <summary>
            ''' CO_INFColumn.NAME gives "F_NAME". Column names come only from enum members, so only
            ''' those columns can be filtered.
            ''' </summary>
            Public Overloads Sub AddWhereEqual(ByVal column As CO_INFColumn, ByVal value As Object)
                AddWhereEqual("F_" & column.ToString(), value)
            End Sub
        End Class

        Public Class DIV_INFCriteria
            Inherits TableCriteria

            Public Enum DIV_INFColumn
                NAME
            End Enum

            ''' <summary>
            ''' DIV_INFColumn.NAME maps to "F_NAME" in the same way.
            ''' </summary>
            Public Overloads Sub AddWhereEqual(ByVal column As DIV_INFColumn, ByVal value As Object)
                AddWhereEqual("F_" & column.ToString(), value)
            End Sub
        End Class

        Public Class SITE_INFCriteria
            Inherits TableCriteria

            Public Enum SITE_INFColumn
                NAME
            End Enum

            ''' <summary>
            ''' SITE_INFColumn.NAME maps to "F_NAME".
            ''' </summary>
            Public Overloads Sub AddWhereEqual(ByVal column As SITE_INFColumn, ByVal value As Object)
                AddWhereEqual("F_" & column.ToString(), value)
            End Sub
        End Class

        Public Class DEPT_INFCriteria
            Inherits TableCriteria

            Public Enum DEPT_INFColumn
                NAME
            End Enum

            ''' <summary>
            ''' DEPT_INFColumn.NAME maps to "F_NAME".
            ''' </summary>
            Public Overloads Sub AddWhereEqual(ByVal column As DEPT_INFColumn, ByVal value As Object)
                AddWhereEqual("F_" & column.ToString(), value)
            End Sub
        End Class

        Public Class SECU_INFCriteria
            Inherits TableCriteria

            Public Enum SECU_INFColumn
                NAME
                ADMN
            End Enum

            Public Overloads Sub AddWhereEqual(ByVal column As SECU_INFColumn, ByVal value As Object)
                AddWhereEqual("F_" & column.ToString(), value)
            End Sub
        End Class

        ''' <summary>
        ''' EMPL_ID is the employee's own identifier (F_EPID), not the numeric key.
        ''' </summary>
        Public Class EMPL_INFCriteria
            Inherits TableCriteria

            Public Enum EMPL_INFColumn
                EMPL_ID
            End Enum

            Public Overloads Sub AddWhereEqual(ByVal column As EMPL_INFColumn, ByVal value As Object)
                ' The column argument is not read. Whatever member is passed, the condition is on
                ' F_EPID.
                AddWhereEqual("F_EPID", value)
            End Sub
        End Class

        Public Class EMPL_SECCriteria
            Inherits TableCriteria

            Public Enum EMPL_SECColumn
                SECU
                ''' <summary>
                ''' SECU maps to "F_SECU" and CODE to "F_CODE". Because F_CODE is created with
                ''' COLLATE NOCASE, a CODE condition matches regardless of case in the database.
                ''' </summary>
                CODE
            End Enum

            Public Overloads Sub AddWhereEqual(ByVal column As EMPL_SECColumn, ByVal value As Object)
                AddWhereEqual("F_" & column.ToString(), value)
            End Sub
        End Class

#End Region

    End Class

End Namespace
