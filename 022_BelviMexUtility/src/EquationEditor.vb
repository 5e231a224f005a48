Option Strict On
Option Explicit On

Imports BelviMex.Globalization
Imports BelviMex.Globalization.Conversion

''' <summary>
''' Wraps dlgEquationEditor. It builds the function-type and function catalogues, hands them and the
''' current equation to the dialog, and keeps the edited equation only when the user confirms with
''' OK.
''' </summary>
Public Class EquationEditor

#Region " Full Source Attributes "

    Private Const dorverioDOCUMENT As String = "EquationEditor"

#End Region

#Region " Local Storage "

    Private mstrEquation As String
    Private moLanguage As Language
    Private WithEvents moDialog As dlgEquationEditor
    ''' <summary>
    ''' Keyed by EquationFunctionType.Key. A Collection rejects a second item with the same key, and
    ''' its keys compare case-insensitively, so each type key can be added only once per instance.
    ''' </summary>
    Private moFunctionTypes As New Collection()
    ''' <summary>
    ''' Keyed by FunctionName, with the same one-entry-per-key rule.
    ''' </summary>
    Private moFunctions As New Collection()
    Private mstrHeaderDescription As String
    Private mstrHeaderTitle As String
    Private mblnCataloguesLoaded As Boolean

#End Region

#Region " Private Subs "

    ''' <summary>
    ''' Adds a valid EquationFunctionType to the <see cref="moFunctionTypes">moFunctionTypes</see> collection.
    ''' </summary>
    ''' <param name="Key">A <see cref="String">string</see> value that is the unique key which must be
    ''' used to reference a particular EquationFunctionType in the collection.</param>
    ''' <param name="Value">A <see cref="String">string</see> value containing the key, and the Function
    ''' Type's  name.  It is passed to the <see cref="moFunctionTypes">moFunctionTypes</see>
    ''' as an EquationFunctionType object.</param>
    ''' <remarks>Adds a valid EquationFunctionType to the <see cref="moFunctionTypes">moFunctionTypes</see>
    ''' collection.
    ''' </remarks>
    Public Sub AddFunctionType(ByVal Key As String, ByVal Value As String)
        Try
            Dim NewEquationFunctionType As New EquationFunctionType

            NewEquationFunctionType.Key = Key
            NewEquationFunctionType.Name = Value
            ' Key is both stored on the item and used as the collection key, so a repeated key
            ' fails here and surfaces through the Catch below.
            moFunctionTypes.Add(NewEquationFunctionType, Key)
        Catch ex As Exception
            ' Inside a Catch block Err already describes the caught exception. Re-raising keeps
            ' its number and description and puts this method's name in front of Source, so Source
            ' reads as a "|"-separated chain of the calls the error passed through.
            Err.Raise(Err.Number, "EquationEditor.AddFunctionType|" & Err.Source, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a valid EquationFunction to the <see cref="moFunctions">moFunctions</see> collection.
    ''' An EquationFunction must be assigned a FunctionType that exists in the
    ''' <see cref="moFunctionTypes">moFunctionTypes</see> collection.
    ''' </summary>
    ''' <param name="FunctionType">Identifies the assigned <see cref="String">string</see> key value used in the
    ''' <see cref="moFunctionTypes">moFunctionTypes</see> collection.</param>
    ''' <param name="FunctionName">A <see cref="String">string</see> value equivalent to the unique key which is
    ''' used to reference the EquationFunction in the collection.</param>
    ''' <param name="ListedName">A <see cref="String">string</see> value equivalent to the demonstrated name of the EquationFunction.</param>
    ''' <param name="Description">A <see cref="String">string</see> value explaining the intended use
    ''' of the specified EquationFunction.</param>
    ''' <remarks>Adds a valid EquationFunction to the <see cref="moFunctions">moFunctions</see> collection.
    ''' An EquationFunction must be assigned a FunctionType that exists in the
    ''' <see cref="moFunctionTypes">moFunctionTypes</see> collection.
    ''' </remarks>
    Public Sub AddFunction(ByVal FunctionType As String, ByVal FunctionName As String, _
        ByVal ListedName As String, ByVal Description As String)
        Dim NewEquationFunction As New EquationFunction

        Try
            NewEquationFunction.FunctionType = FunctionType
            NewEquationFunction.FunctionName = FunctionName
            NewEquationFunction.ListedName = ListedName
            NewEquationFunction.Description = Description

            ' The collection key is FunctionName, not ListedName, so lookups use "RANGE" and not
            ' the listed text.
            moFunctions.Add(NewEquationFunction, FunctionName)
        Catch ex As Exception
            Err.Raise(Err.Number, "EquationEditor.AddFunction|" & Err.Source, Err.Description)
        End Try
    End Sub

#End Region

#Region " Load Methods "

    ''' <summary>
    ''' Loads function types into the <see cref="EquationEditor.moFunctionTypes">EquationEditor.moFunctionTypes</see> collection.
    ''' </summary>
    ''' <remarks>Loads function types into the <see cref="EquationEditor.moFunctionTypes">EquationEditor.moFunctionTypes</see> collection.</remarks>
    Private Sub LoadFunctionTypes()
        ' Type names use the same "number|text" form as the strings passed to moLanguage.Text in
        ' this class, and they are stored untranslated. The keys must match the FunctionType
        ' strings used when the functions are added.
        Try
            'Call the AddFunctionType method for each function type you need.
            Call AddFunctionType("STATISTICS", "281|Statistics")
            Call AddFunctionType("FACTORS", "5020|Factors")
            Call AddFunctionType("MATH", "5021|Math")
            Call AddFunctionType("LOGICAL", "5022|Logical")
        Catch ex As Exception
            Err.Raise(Err.Number, "EquationEditor.LoadFunctionTypes|" & Err.Source, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Loads functions into the <see cref="EquationEditor.moFunctions">EquationEditor.moFunctions</see> collection.
    ''' </summary>
    ''' <remarks>Loads functions into the <see cref="EquationEditor.moFunctions">EquationEditor.moFunctions</see> collection.</remarks>
    Private Sub LoadFunctions()
        ' The insertion order here (factors, logical, math, statistics) becomes the order of
        ' moFunctions handed to the dialog. It does not follow the order in which the types were
        ' added.
        Try
            'Call the function loading subs for each function type you need.
            LoadFactorFunctions()
            LoadLogicalFunctions()
            LoadMathFunctions()
            LoadStatisticFunctions()
        Catch ex As Exception
            Err.Raise(Err.Number, "EquationEditor.LoadFunctions|" & Err.Source, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the Factor functions into the <see cref="EquationEditor.moFunctions">EquationEditor.moFunctions</see> collection.
    ''' </summary>
    ''' <remarks>Loads the Factor functions into the <see cref="EquationEditor.moFunctions">EquationEditor.moFunctions</see> collection.</remarks>
    Private Sub LoadFactorFunctions()
        Try
            ' Built through moLanguage, so moLanguage must be set before this runs; Show ensures
            ' that by creating a default Language first. The trailing space separates this shared
            ' sentence from each function's own range note.
            Dim str As String = moLanguage.Text("5023|Returns a variable control chart factor value.") & " "

            'Define the Factor Functions.
            Call AddFunction("FACTORS", "A2", "A2(n)", str & moLanguage.Text("5024|Returns zero if n<2 or n>25."))
            Call AddFunction("FACTORS", "A3", "A3(n)", str & moLanguage.Text("5025|Returns zero if n<=1."))
            Call AddFunction("FACTORS", "B3", "B3(n)", str & moLanguage.Text("5025|Returns zero if n<=1."))
            Call AddFunction("FACTORS", "B4", "B4(n)", str & moLanguage.Text("5025|Returns zero if n<=1."))
            Call AddFunction("FACTORS", "C4", "C4(n)", str & moLanguage.Text("5025|Returns zero if n<=1."))
            Call AddFunction("FACTORS", "D_2", "D_2(n)", str & moLanguage.Text("5024|Returns zero if n<2 or n>25."))
            Call AddFunction("FACTORS", "D_3", "D_3(n)", str & moLanguage.Text("5024|Returns zero if n<2 or n>25."))
            Call AddFunction("FACTORS", "D3", "D3(n)", str & moLanguage.Text("5026|Returns zero if n<6 or n>25."))
            Call AddFunction("FACTORS", "D4", "D4(n)", str & moLanguage.Text("5024|Returns zero if n<2 or n>25."))
        Catch ex As Exception
            Err.Raise(Err.Number, "EquationEditor.LoadFactorFunctions|" & Err.Source, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the Statistic functions into the <see cref="EquationEditor.moFunctions">EquationEditor.moFunctions</see> collection.
    ''' </summary>
    ''' <remarks>Loads the Statistic functions into the <see cref="EquationEditor.moFunctions">EquationEditor.moFunctions</see> collection.</remarks>
    Private Sub LoadStatisticFunctions()
        Try
            'Define the Statistics Functions.
            Call AddFunction("STATISTICS", "AVG", "AVG(a, b, ...) or AVG(<dataset>)", "5027|Returns the average of a group of values.")
            Call AddFunction("STATISTICS", "MAX", "MAX(a, b, ...) or MAX(<dataset>)", "5028|Returns the maximum value of a group of values")
            Call AddFunction("STATISTICS", "MED", "MED(a, b, ...) or MED(<dataset>)", "5029|Returns the median of a group of values")
            Call AddFunction("STATISTICS", "MIN", "MIN(a, b, ...) or MIN(<dataset>)", "5030|Returns the minimum value of a group of values")
            Call AddFunction("STATISTICS", "RANGE", "RANGE(a, b, ...) or RNG(<dataset>)", "5031|Returns the range of a group of values")
            Call AddFunction("STATISTICS", "AVEDEV", "AVEDEV(a, b, ...) or AVEDEV(<dataset>)", "5032|Returns the average of the deviation of a group of values from their mean.")
            Call AddFunction("STATISTICS", "SD", "SD(a, b, ...) or SD(<dataset>)", "5033|Returns the standard deviation of a group of values")
            Call AddFunction("STATISTICS", "SUM", "SUM(a, b, ...) or SUM(<dataset>)", "5034|Returns the sum of a group of values")
            Call AddFunction("STATISTICS", "COUNT", "COUNT(a, b, ...) or COUNT(<dataset>)", "5035|Returns the count of a group of values")
        Catch ex As Exception
            Err.Raise(Err.Number, "EquationEditor.LoadStatisticsFunctions|" & Err.Source, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the Logical functions into the <see cref="EquationEditor.moFunctions">EquationEditor.moFunctions</see> collection.
    ''' </summary>
    ''' <remarks>Loads the Logical functions into the <see cref="EquationEditor.moFunctions">EquationEditor.moFunctions</see> collection.</remarks>
    Private Sub LoadLogicalFunctions()
        Try
            'Define the Logical Functions.
            Call AddFunction("LOGICAL", "IF", "IF(a,b,c)", "5036|Returns b if a is true (non-zero) otherwise returns c")
            Call AddFunction("LOGICAL", "AND", "AND(a,b,c,...)", "5037|Returns 1 if each argument is true (non-zero) otherwise returns 0")
            Call AddFunction("LOGICAL", "OR", "OR(a,b,c,...)", "5038|Returns 1 if any argument is true (non-zero) otherwise returns 0")
        Catch ex As Exception
            Err.Raise(Err.Number, "EquationEditor.LoadLogicalFunctions|" & Err.Source, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the Math functions into the <see cref="EquationEditor.moFunctions">EquationEditor.moFunctions</see> collection.
    ''' </summary>
    ''' <remarks>Loads the Math functions into the <see cref="EquationEditor.moFunctions">EquationEditor.moFunctions</see> collection.</remarks>
    Private Sub LoadMathFunctions()
        Try
            'Define the Math Functions.
            Call AddFunction("MATH", "ABS", "ABS(x)", "5039|Returns the absolute value of x.")
            Call AddFunction("MATH", "ACOS", "ACOS(x)", "5040|Returns the arccosine of x in radians. Returns 0 if x is less than -1 or greater than 1.")
            Call AddFunction("MATH", "ACOSH", "ACOSH(x)", "5041|Returns the inverse hyperbolic cosine of x in radians.")
            Call AddFunction("MATH", "COS", "COS(x)", "5042|Returns the cosine of x in radians.")
            Call AddFunction("MATH", "ATAN", "ATAN(x)", "5043|Returns the arctangent of x")
            Call AddFunction("MATH", "TAN", "TAN(x)", "5044|Returns the tangent of x")
            Call AddFunction("MATH", "ATANH", "ATANH(x)", "5045|Returns the inverse hyperbolic tangent of x")
            Call AddFunction("MATH", "ASIN", "ASIN(x)", "5046|Returns the arcsine of x")
            Call AddFunction("MATH", "ASINH", "ASINH(x)", "5047|Returns the inverse hyperbolic sine of x")
            Call AddFunction("MATH", "SIN", "SIN(x)", "5048|Returns the sine of x")
            Call AddFunction("MATH", "EXP", "EXP(x)", "5049|Returns e raised to the power of x: e^x")
            Call AddFunction("MATH", "SQR", "SQR(x)", "5050|Returns the square root of x")
            Call AddFunction("MATH", "LOG", "LOG(x)", "5051|Returns the base-10 logarithm of x")
            Call AddFunction("MATH", "LN", "LN(x)", "5052|Returns the natural logarithm of x")
            Call AddFunction("MATH", "CINT", "CINT(x)", "5053|rounds x to nearest whole number")
            Call AddFunction("MATH", "INT", "INT(x)", "5054|rounds x down to the nearest whole number")
            Call AddFunction("MATH", "FIX", "FIX(x)", "5055|rounds x towards zero to the nearest whole number ")
            Call AddFunction("MATH", "RND", "RND() or RND(x)", "5056|Returns a uniform random number between 0 and 1")
            Call AddFunction("MATH", "SIGN", "SIGN(x)", "5057|Returns 1 if the number is positive, zero (0) if the number is 0, and -1 if the number is negative.")
            Call AddFunction("MATH", "DEGREES", "DEGREES(x)", "5058|Returns degrees where x is a value in radians.")
            Call AddFunction("MATH", "RADIANS", "RADIANS(x)", "5059|Returns radians where x is a value in degrees.")
            Call AddFunction("MATH", "CEILING", "CEILING(x, s)", "5060|Returns x rounded away from zero to the nearest multiple of significance. x and s must be the same sign")
            Call AddFunction("MATH", "FLOOR", "FLOOR(x, s)", "5061|Returns x rounded toward zero to the nearest multiple of significance. x and s must be the same sign")
        Catch ex As Exception
            Err.Raise(Err.Number, "EquationEditor.LoadMathFunctions|" & Err.Source, Err.Description)
        End Try
    End Sub

#End Region

#Region " Public Methods "

    ''' <summary>Displays the EquationEditor dialog</summary>
    ''' <returns>Returns a value of True or False.</returns>
    ''' <remarks>Displays an EquationEditor dialog allowing the user to enter an Equation.</remarks>
    Public Function Show() As Boolean
        Try
            ' One converter serves both directions, so the text given to the dialog and the text
            ' taken back both pass through GetInvariantNumericString.
            Dim conv As New BelviMex.Globalization.Conversion.DataConverter()
            ' An unset equation becomes "" so the conversion always receives a string.
            If (Me.mstrEquation Is Nothing) Then
                Me.mstrEquation = ""
            End If
            ' A new dialog is built on every call, so no dialog state carries over from an earlier
            ' Show.
            Me.moDialog = New dlgEquationEditor()
            ' DirectCast needs the converter's result to be a String at run time. Any other type
            ' raises InvalidCastException, which the Catch re-raises.
            Me.moDialog.Equation = DirectCast(conv.GetInvariantNumericString(mstrEquation), String)
            ' Used when no Language was assigned. A default one is loaded from the system language
            ' path and kept for later calls.
            If (Me.moLanguage Is Nothing) Then
                Me.moLanguage = New BelviMex.Globalization.Language()
                Me.moLanguage.Import(Me.moLanguage.GetSystemLanguagePath())
            End If
            Me.moDialog.moLanguage = Me.moLanguage
            ' The caller's header texts replace the dialog's defaults only when they were set.
            If Me.mstrHeaderTitle IsNot Nothing Then
                Me.moDialog.HeaderTitle = Me.mstrHeaderTitle
            End If
            If Me.mstrHeaderDescription IsNot Nothing Then
                Me.moDialog.HeaderDescription = Me.mstrHeaderDescription
            End If
            ' Must follow the language setup above, because LoadFactorFunctions calls
            ' moLanguage.Text and would fail on Nothing. Both loads add to the instance
            ' collections, whose keys must be unique.
            If Not mblnCataloguesLoaded Then
                Call LoadFunctionTypes()
                Call LoadFunctions()
                mblnCataloguesLoaded = True
            End If
            Me.moDialog.FunctionTypes = moFunctionTypes
            Me.moDialog.Functions = moFunctions
            ' Modal, so execution resumes here only after the dialog closes.
            Me.moDialog.ShowDialog()
            'If the user pressed OK, then load the Equation.
            If moDialog.OKPressed Then
                ' The equation is replaced only on OK. On cancel, mstrEquation keeps its earlier
                ' value (or "" if it was Nothing) and Show returns the Boolean default, False.
                Me.mstrEquation = DirectCast(conv.GetInvariantNumericString(Me.moDialog.Equation), String)
                Show = True
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, "EquationEditor.Show|" & Err.Source, Err.Description)
        Finally
            If (Me.moDialog IsNot Nothing) Then
                Me.moDialog.Dispose()
                Me.moDialog = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Checks the equation the user confirmed with OK. An invalid one is refused with the
    ''' equation's error shown, and the dialog stays open.
    ''' </summary>
    Private Sub moDialog_ValidateEquation(ByVal Equation As String, ByRef Cancel As Boolean) Handles moDialog.ValidateEquation
        Dim oEquation As New Equation
        If Not oEquation.Validate(Equation) Then
            Cancel = True
            MessageBox.Show(moDialog, oEquation.ErrorDescription, moDialog.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' No conversion happens on set or get; only Show passes the text through the converter.
    ''' </summary>
    Public Property Equation() As String
        Get
            Return mstrEquation
        End Get
        Set(ByVal value As String)
            mstrEquation = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets a reference to a <see cref="Language">Language</see> object.
    ''' </summary>
    ''' <value>A reference to a <see cref="Language">Language</see> object.</value>
    ''' <returns>Returns a reference (<see cref="Object">Object</see>) to the current 
    ''' <see cref="Language">Language</see> object.</returns>
    Public Property Language() As Object
        Get
            Return moLanguage
        End Get
        Set(ByVal Value As Object)
            Try
                ' Accepts any object, but only a Language or Nothing converts; anything else
                ' raises InvalidCastException, re-raised with this property in Source. Setting
                ' Nothing makes Show build the default language.
                moLanguage = CType(Value, Language)
            Catch ex As Exception
                Err.Raise(Err.Number, "EquationEditor.Language|" & Err.Source, Err.Description)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the HeaderDescription of the <see cref="dlgEquationEditor">EquationEditor</see> dialog.
    ''' </summary>
    ''' <value>The HeaderDescription of the <see cref="dlgEquationEditor">EquationEditor</see> dialog.</value>
    ''' <returns>Returns the HeaderDescription property of the <see cref="dlgEquationEditor">EquationEditor</see> dialog.</returns>
    ''' <remarks>The header description text is displayed when the dialog is first shown. Its purpose
    ''' is to communicate the current quality characteristic being edited.  For example, "Control limits 
    ''' for the Voltage quality characteristic for the VIC10 part".</remarks>
    Public Property HeaderDescription() As String
        Get
            Return mstrHeaderDescription
        End Get
        Set(ByVal Value As String)
            mstrHeaderDescription = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the HeaderTitle of the <see cref="dlgEquationEditor">EquationEditor</see> dialog.
    ''' </summary>
    ''' <value>The HeaderTitle of the <see cref="dlgEquationEditor">EquationEditor</see> dialog.</value>
    ''' <returns>Returns the HeaderTitle property of the <see cref="dlgEquationEditor">EquationEditor</see> dialog.</returns>
    ''' <remarks>The header title is displayed in the ToolBar of the <see cref="dlgEquationEditor">EquationEditor</see> dialog.</remarks>
    Public Property HeaderTitle() As String
        Get
            Return mstrHeaderTitle
        End Get
        Set(ByVal Value As String)
            mstrHeaderTitle = Value
        End Set
    End Property

#End Region

End Class

#Region " EquationFunctionType Class (Internal) "

''' <summary>
''' Item stored in moFunctionTypes. Key is the collection key and the value matched by
''' EquationFunction.FunctionType, and Name keeps the untranslated "number|text" string.
''' </summary>
Friend Class EquationFunctionType
    Public Key As String 'Example: "STATISTICS"
    Public Name As String 'Example: "281|Statistics"
End Class

#End Region

#Region " EquationFunction Class (Internal) "

''' <summary>
''' Item stored in moFunctions, keyed by FunctionName. FunctionType refers to an
''' EquationFunctionType.Key.
''' </summary>
Friend Class EquationFunction
    Public FunctionType As String 'Example: "STATISTICS"
    Public FunctionName As String 'Example: "MAX"
    Public ListedName As String 'Example: "MAX(a, b, ...) or MAX(<dataset>)"
    Public Description As String 'Example: "5028|Returns the maximum value of a group of values"
End Class

#End Region
