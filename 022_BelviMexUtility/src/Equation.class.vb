' Evaluates arithmetic, comparison and function expressions given as text and returns a Double,
' keeping error details in three fields instead of throwing from GetResult. GetResult normalises
' the text and passes it to ProcessValue, which calls ProcessOperations. That method splits the
' text at the loosest-binding operators found outside parentheses, evaluates each piece
' recursively, and otherwise falls through to tighter levels, then to ProcessFunction or a plain
' number. ProcessFunction sends named calls to helper methods, which split their own comma lists
' and evaluate each argument through ProcessValue again, and it raises ProcessCustomFunction for
' names it does not know. The error fields are cleared at the start of GetResult and Validate,
' written by the nested methods on failure, and finally given the error number, description and
' whole input by GetResult's catch.
Imports System.Globalization

#If NOT_VBA = 0 Then
#End If

Public Class Equation
    ' -----------------------------------------------------------------------------
    ' ** CLASS: Equation
    ' -----------------------------------------------------------------------------
    ' *
    ' * Description: Equation class provides the ability to perform simple
    ' *              mathematical equations.
    ' *
    ' -----------------------------------------------------------------------------

    ' -----------------------------------------------------------------------------
    ' ** STRUCTURES
    ' -----------------------------------------------------------------------------
    Private Structure DATAITEM
        ''' <summary>
        ''' Value is the result of one piece of the text. OperatorType is the operator that followed
        ''' that piece, empty for the last piece, and it is applied between this value and the next
        ''' one.
        ''' </summary>
        Dim Value As Double
        Dim OperatorType As String
    End Structure
    ' -----------------------------------------------------------------------------
    ' ** ENUMERATIONS
    ' -----------------------------------------------------------------------------
    Private Enum OperationOrder
        ''' <summary>
        ''' Precedence levels, loosest first. ProcessOperations starts at Evaluate (comparisons) and
        ''' moves to the next number when a level finds nothing to split, so E binds tightest. For
        ''' example, 1+2&gt;2 compares 3 with 2 and gives 1.
        ''' </summary>
        Evaluate = 0
        AddSubtract = 1
        MultipleDivide = 2
        Power = 3
        Exponent = 4
    End Enum
    ' -----------------------------------------------------------------------------
    ' ** VARIABLES
    ' -----------------------------------------------------------------------------
    Public dorverioDocument As String = "Equation2"

    ''' <summary>
    ''' Raised by ProcessFunction for a name it has no case for, with Arguments as the raw,
    ''' unevaluated text inside the parentheses. The last three arguments are this object's own
    ''' error fields passed ByRef, so a handler reports either by setting ReturnData or by setting a
    ''' non-zero ErrorCode with a description.
    ''' </summary>
    Public Event ProcessCustomFunction(ByVal Name As String, ByVal Arguments As String, ByRef ReturnData As Object, ByRef ErrorCode As Integer, ByRef ErrorDescription As String, ByRef ErrorDetails As String)

    ''' <summary>
    ''' Every operator character. An operator that comes directly after one of these is read as the
    ''' sign of the next operand rather than split on, so 2*-3 and 1E-5 keep their signs. E is
    ''' listed so the exponent's sign survives the + and - level.
    ''' </summary>
    Private Const ALLOPERATIONS = "><=+-*/^E"

    ''' <summary>
    ''' Last error number, 0 when nothing failed. It is set by the nested methods, read through
    ''' ErrorCode, and handed ByRef to ProcessCustomFunction handlers.
    ''' </summary>
    Private mlngErrorCode As Integer
    Private mstrErrorDesc As String
    ''' <summary>
    ''' Text of the expression or function call that failed, stored together with the code and
    ''' description.
    ''' </summary>
    Private mstrErrorData As String
    ' ====================================================================================
    ' ** METHODS
    ' ====================================================================================

    Public Function GetResult(ByVal Data As String) As Double
        ' On any error the catch stores the error number, description and the whole input, and the
        ' function then returns 0. Callers must therefore check ErrorCode to tell a failure from a
        ' real zero.
        Dim dblAnswer As Double
        mlngErrorCode = 0
        mstrErrorDesc = ""
        mstrErrorData = ""
        Try
            Dim strWork As String = Data
            ' Spaces are removed and letters uppercased once here, so later steps can match names
            ' and operators in upper case without skipping blanks; "sin( 0 )" becomes "SIN(0)".
            strWork = UCase(Replace(strWork, " ", ""))
            dblAnswer = ProcessValue(strWork)
            Dim s As String
            ' The round trip through the invariant G8 format keeps 8 significant digits. For
            ' example, 2/3 becomes "0.66666667" and then 0.66666667, and 0.1+0.2 comes back as
            ' exactly 0.3.
            s = dblAnswer.ToString("G8", System.Globalization.CultureInfo.InvariantCulture)
            dblAnswer = Convert.ToDouble(s, System.Globalization.CultureInfo.InvariantCulture)
            Return dblAnswer
        Catch ex As Exception
            mlngErrorCode = Err.Number
            mstrErrorDesc = Err.Description
            mstrErrorData = Data
        End Try
    End Function


    ''' <summary>
    ''' Checks only that the counts of "(" and ")" match, after the same space stripping and
    ''' uppercasing as GetResult. It returns True when they match; otherwise it records "Parenthesis
    ''' Mismatch" and returns False. Only the net count at the end is compared, and the expression
    ''' is never evaluated.
    ''' </summary>
    Public Function Validate(ByVal Data As String) As Boolean
        Dim lngLoop As Integer

        mlngErrorCode = 0
        mstrErrorDesc = ""
        mstrErrorData = ""

        Try

            Data = UCase(Replace(Data, " ", ""))

            ' Test for the number of open and closing parenthesis
            Dim dblDepth As Integer
            For lngLoop = 1 To Len(Data)
                Dim s As String
                s = Mid(Data, lngLoop, 1)
                If s = "(" Then
                    dblDepth = dblDepth + 1
                ElseIf s = ")" Then
                    dblDepth = dblDepth - 1
                End If
            Next
            If dblDepth <> 0 Then
                mlngErrorCode = vbObjectError + 1
                mstrErrorDesc = "Parenthesis Mismatch"
                mstrErrorData = Data
            Else
                Return True
            End If

        Catch ex As Exception
            ' Re-raises with dorverioDocument and the method name prefixed to Err.Source, the same
            ' chaining the private methods use.
            Err.Raise(Err.Number, dorverioDocument & ".Validate|" & Err.Source, Err.Description)
        End Try
    End Function

    ' ====================================================================================
    ' ** PRIVATE METHODS
    ' ====================================================================================

    Private Function ProcessValue(ByVal Data As String) As Object
        ' Every sub-expression, operand piece and function argument is evaluated through here, so
        ' each one restarts at the loosest level. On failure the source gains a
        ' "dorverioDocument.ProcessValue|" prefix, building an outermost-first path such as
        ' ProcessValue|ProcessOperations|... .
        Try
            Return ProcessOperations(Data, OperationOrder.Evaluate)
        Catch ex As Exception
            Err.Raise(Err.Number, dorverioDocument & ".ProcessValue|" & Err.Source, Err.Description)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Evaluates Data at one precedence level. It scans left to right, splits at this level's
    ''' operators found outside parentheses, evaluates each piece through ProcessValue, and then
    ''' folds the pieces left to right. For example, 8-3-2 at the + and - level gives the pieces 8
    ''' '-', 3 '-', 2 and the result (8-3)-2 = 3; 2^3^2 likewise gives (2^3)^2 = 64.
    ''' </summary>
    Private Function ProcessOperations(ByVal Data As String, ByVal Operations As OperationOrder) As Object
        Dim blnProcess As Boolean
        Dim dblAnswer As Double
        Dim Values() As DATAITEM
        Dim strOperators As String = ""
        Dim strValidOperators As String
        Dim lngIndex As Integer
        Dim lngDataPtr As Integer
        Dim lngLength As Integer
        Dim intTotalItems As Integer
        Dim intUpperBound As Integer
        Dim intDepth As Integer

        Try
            strValidOperators = GetOperations(Operations)
            ' Values starts with upper bound 10 (11 slots) and grows by 10 whenever the item count
            ' passes the bound.
            intUpperBound = 10
            ReDim Values(intUpperBound)

            ' lngDataPtr is the 1-based start of the current piece, and lngIndex is the character
            ' being examined.
            lngDataPtr = 1
            lngLength = Len(Data)
            Do
                lngIndex = lngIndex + 1
                ' One step past the end, the rest of the text becomes the last piece, with no
                ' operator, but only if an operator has already split the text. Otherwise this
                ' level found nothing and the fallback below takes over. Open parentheses left at
                ' this point raise an error.
                If lngIndex > lngLength Then
                    strOperators = ""
                    If intDepth Then Err.Raise(vbObjectError, , "Parenthesis Mismatch")
                    blnProcess = intTotalItems > 0
                ElseIf lngIndex < lngDataPtr Then
                    ' Do nothing
                Else
                    ' A split needs depth 0, a position after the start of the piece, and a
                    ' preceding character that is not an operator. So the leading minus of -3+2
                    ' and the minus of 2*-3 stay with their numbers, and operators inside brackets
                    ' wait for the recursive call on the bracketed text.
                    strOperators = Mid(Data, lngIndex, 1)
                    Select Case strOperators
                        Case "("
                            intDepth = intDepth + 1
                        Case ")"
                            intDepth = intDepth - 1
                        Case Else
                            ' To handle negative numbers
                            If intDepth = 0 And lngIndex > lngDataPtr AndAlso _
                               InStr(strValidOperators, strOperators) AndAlso _
                               InStr(ALLOPERATIONS, Mid(Data, lngIndex - 1, 1)) = 0 Then
                                ' At the comparison level, a second comparison character right
                                ' after the first forms a two-character operator such as >= or <>.
                                If Operations = OperationOrder.Evaluate AndAlso _
                                        InStr(strValidOperators, Mid(Data, lngIndex + 1, 1)) Then
                                    strOperators = Mid(Data, lngIndex, 2)
                                End If
                                ' E splits only when a digit or sign follows it. So 1E5 and 1E-5
                                ' become 1 times 10 to the power 5 or -5, while the E in
                                ' DEGREES(90) is left alone because a letter follows it.
                                If Operations = OperationOrder.Exponent Then
                                    blnProcess = InStr("0123456789+-", Mid(Data, lngIndex + 1, 1))
                                Else
                                    blnProcess = True
                                End If
                            End If
                    End Select
                End If

                If blnProcess Then
                    ' Grow before writing: the 12th piece (intTotalItems = 11) raises the upper
                    ' bound from 10 to 20 with ReDim Preserve.
                    If intTotalItems > intUpperBound Then
                        intUpperBound = intUpperBound + 10
                        ReDim Preserve Values(intUpperBound)
                    End If
                    ' The piece is the text from lngDataPtr up to the operator, fully evaluated on
                    ' its own. So in 1+2*3, the piece 2*3 is worked out before the sum.
                    Values(intTotalItems).Value = ProcessValue(Mid(Data, lngDataPtr, lngIndex - lngDataPtr))
                    Values(intTotalItems).OperatorType = strOperators
                    ' Moves the piece start past the one- or two-character operator. The ElseIf
                    ' above then leaves the second character of a two-character operator
                    ' unexamined.
                    lngDataPtr = lngIndex + Len(strOperators)
                    intTotalItems = intTotalItems + 1
                    blnProcess = False
                End If
            Loop While lngIndex <= lngLength

            ' Nothing split at this level. Up to Power, the same text is tried at the next level.
            ' At the E level, text ending in ")" is a function call or bracketed group such as
            ' (1+2) or SIN(0). Anything else must parse as an invariant-culture number such as -3
            ' or 2.5, or the conversion throws.
            If intTotalItems = 0 Then
                If Operations < OperationOrder.Exponent Then
                    Return ProcessOperations(Data, Operations + 1)
                ElseIf Mid(Data, lngLength, 1) = ")" Then
                    Return ProcessFunction(Data)
                Else
                    Return Convert.ToDouble(Data, System.Globalization.CultureInfo.InvariantCulture)
                End If
            End If

            ' Fold left to right: the operator stored with item i-1 joins the running answer with
            ' item i. Comparisons yield 1 or 0, so 1<2<3 first gives 1 and then compares that 1
            ' with 3, giving 1.
            dblAnswer = Values(0).Value

            For lngIndex = 1 To intTotalItems - 1
                Select Case Values(lngIndex - 1).OperatorType
                    Case "+"
                        dblAnswer = dblAnswer + Values(lngIndex).Value
                    Case "-"
                        dblAnswer = dblAnswer - Values(lngIndex).Value
                    Case "*"
                        dblAnswer = dblAnswer * Values(lngIndex).Value
                    Case "/"
                        dblAnswer = dblAnswer / Values(lngIndex).Value
                    Case "^"
                        dblAnswer = dblAnswer ^ Values(lngIndex).Value
                    Case "E"
                        dblAnswer = dblAnswer * (10 ^ Values(lngIndex).Value)
                    Case ">"
                        dblAnswer = IIf((dblAnswer > Values(lngIndex).Value), 1, 0)
                    Case "<"
                        dblAnswer = IIf((dblAnswer < Values(lngIndex).Value), 1, 0)
                    Case "="
                        dblAnswer = IIf((dblAnswer = Values(lngIndex).Value), 1, 0)
                    Case ">=", "=>"
                        dblAnswer = IIf((dblAnswer >= Values(lngIndex).Value), 1, 0)
                    Case "<=", "=<"
                        dblAnswer = IIf((dblAnswer <= Values(lngIndex).Value), 1, 0)
                    Case "<>", "><"
                        dblAnswer = IIf((dblAnswer <> Values(lngIndex).Value), 1, 0)
                End Select
            Next

            Return dblAnswer

        Catch ex As Exception

            ' Only the innermost failure is recorded, because outer levels find the code already
            ' set; every level still re-raises with its name added to the source.
            If mlngErrorCode = 0 Then
                mlngErrorCode = Err.Number
                mstrErrorDesc = Err.Description
                mstrErrorData = Data
            End If

            Err.Raise(Err.Number, dorverioDocument & ".ProcessOperations|" & Err.Source, Err.Description)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Maps a precedence level to the operator characters it splits on; ProcessOperations tests
    ''' each character against this string with InStr. An unlisted level gives an empty string,
    ''' which matches no character.
    ''' </summary>
    Private Function GetOperations(ByVal Operation As OperationOrder) As String
        Select Case Operation
            Case OperationOrder.Exponent
                Return "E"
            Case OperationOrder.Power
                Return "^"
            Case OperationOrder.MultipleDivide
                Return "*/"
            Case OperationOrder.AddSubtract
                Return "+-"
            Case OperationOrder.Evaluate
                Return "><="
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Handles text that ends in ")" after no operator split it. The name is everything before the
    ''' first "(", and the argument text runs from after that "(" up to but not including the last
    ''' character. SIN(0) gives name SIN and argument 0, while PI() gives an argument length of 0,
    ''' which selects the no-argument branch below.
    ''' </summary>
    Private Function ProcessFunction(ByVal Data As String) As Object
        Dim lngPosition As Integer
        Dim lngFirstPtr As Integer
        Dim lngLength As Integer
        Dim varReturnData As Object = Nothing
        Dim strFunctionName As String


        lngPosition = InStr(Data, "(")
        lngFirstPtr = lngPosition + 1
        lngLength = Len(Data) - lngFirstPtr

        Try
            If lngLength > 0 Then
                'Which Event passes the pure function name minus the "(".
                strFunctionName = Mid(Data, 1, lngPosition - 1)
                Select Case strFunctionName

                    Case "IF"
                        ' IF, AND and OR receive the raw argument text so they can evaluate only
                        ' the arguments they need.
                        Return ProcessIF(Mid(Data, lngFirstPtr, lngLength))

                    Case "AND"
                        Return ProcessAND(Mid(Data, lngFirstPtr, lngLength))

                    Case "OR"
                        Return ProcessOR(Mid(Data, lngFirstPtr, lngLength))

                    Case "COUNT", "AVERAGE", "AVG", _
                         "MAXIMUM", "MAX", _
                         "MEDIAN", "MED", _
                         "MINIMUM", "MIN", _
                         "RANGE", _
                         "SD", _
                         "SUM", "AVEDEV"
                        ' The statistics functions also take the raw list and split it themselves.
                        Return ProcessBasicStatisticsFunction(Mid(Data, 1, lngPosition - 1), Mid(Data, lngFirstPtr, lngLength))

                    Case "ABS", "ACOS", "COS", "ACOSH", _
                         "ASIN", "SIN", "ASINH", "ATAN", _
                         "TAN", "ATANH", "EXP", "SQR", "SQRT", _
                         "LOG", "LN", "CINT", "INT", "FIX", "RND", _
                         "SIGN", "DEGREES", "RADIANS"
                        ' These single-argument functions evaluate the whole argument text as one
                        ' expression before dispatch.
                        Return ProcessGeneralFunction(Mid(Data, 1, lngPosition - 1), ProcessValue(Mid(Data, lngFirstPtr, lngLength)))

                    Case "CEILING", "FLOOR"
                        Return ProcessGeneralFunction2(Mid(Data, 1, lngPosition - 1), Mid(Data, lngFirstPtr, lngLength))

                    Case "A2", "A3", "B3", "B4", "C4", "D_2", "D_3", "D3", "D4"
                        ' The names are upper case here because the whole input was uppercased in
                        ' GetResult.
                        Return ProcessFactors(Mid(Data, 1, lngPosition - 1), ProcessValue(Mid(Data, lngFirstPtr, lngLength)))

                    Case "-"
                        ' A sign directly before a bracket, as in -(2+3), leaves - as the name;
                        ' the group is evaluated and negated, giving -5.
                        Return -ProcessValue(Mid(Data, lngFirstPtr, lngLength))

                    Case "+"
                        Return ProcessValue(Mid(Data, lngFirstPtr, lngLength))

                    Case ""
                        ' An empty name is a plain bracketed group such as (1+2).
                        Return ProcessValue(Mid(Data, lngFirstPtr, lngLength))

                    Case Else

                        ' Unknown names go to the event with this object's error fields passed
                        ' ByRef. A non-zero code set by the handler is raised. A result left as
                        ' Nothing, including when no handler is attached, raises "Unable to
                        ' process function".
                        RaiseEvent ProcessCustomFunction(Mid(Data, 1, lngPosition - 1), Mid(Data, lngFirstPtr, lngLength), varReturnData, mlngErrorCode, mstrErrorDesc, mstrErrorData)

                        If mlngErrorCode Then Err.Raise(mlngErrorCode, , mstrErrorDesc)
                        If IsNothing(varReturnData) Then Err.Raise(vbObjectError, , "Unable to process function")
                        Return varReturnData

                End Select '// Function List is handled below.
            Else

                'Function list is handled here.
                Select Case Mid(Data, 1, lngPosition - 1)
                    ' With empty parentheses, only PI and RND are built in: RND() returns the next
                    ' Rnd value, while RND(x) goes through ProcessGeneralFunction.
                    Case "PI"
                        Return dorverioMathInternal.GetPI()
                    Case "RND"
                        Return Rnd()
                    Case Else
                        ' Other names with empty parentheses reach the handler with an empty
                        ' Arguments string.
                        RaiseEvent ProcessCustomFunction(Mid(Data, 1, lngPosition - 1), Mid(Data, lngFirstPtr, lngLength), varReturnData, mlngErrorCode, mstrErrorDesc, mstrErrorData)

                        If mlngErrorCode Then Err.Raise(mlngErrorCode, , mstrErrorDesc)
                        If IsNothing(varReturnData) Then Err.Raise(vbObjectError, , "Unable to process function")
                        Return varReturnData
                End Select
            End If

        Catch ex As Exception

            ' Records the failing call text if nothing deeper already did, then re-raises.
            If mlngErrorCode = 0 Then
                mlngErrorCode = Err.Number
                mstrErrorDesc = Err.Description
                mstrErrorData = Data
            End If

            Err.Raise(Err.Number, dorverioDocument & ".ProcessFunction|" & Err.Source, Err.Description)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Evaluates IF(condition, whenTrue, whenFalse) lazily, splitting at commas outside parentheses
    ''' and evaluating each part only when it is reached. For IF(1&gt;2,5,7) the condition gives 0,
    ''' so 5 is never evaluated and 7 is returned. IF(1,5) returns 5, but a false condition with
    ''' only two arguments runs out of text and raises the parameter-count error.
    ''' </summary>
    Private Function ProcessIF(ByVal Data As String) As Double
        Dim lngStrLen As Integer
        Dim lngStart As Integer
        Dim intDepth As Integer
        Dim intParamNumber As Integer
        Dim lngIndex As Integer
        Dim blnConditionResult As Boolean
        Dim dblReturn As Double

        'Check for Brackets and commas
        Try
            lngStrLen = Len(Data)
            lngStart = 1

            ' The loop runs one step past the end, where Mid returns "". The Case treats that like
            ' a comma, so the last argument is handled too.
            Do While lngIndex <= lngStrLen
                lngIndex = lngIndex + 1
                Select Case Mid(Data, lngIndex, 1)
                    Case "("
                        intDepth = intDepth + 1
                    Case ")"
                        intDepth = intDepth - 1
                    Case ",", ""
                        If intDepth = 0 Then
                            intParamNumber = intParamNumber + 1
                            Select Case intParamNumber
                                Case 1
                                    blnConditionResult = ProcessValue(Mid(Data, lngStart, lngIndex - lngStart)) <> 0
                                Case 2
                                    If blnConditionResult Then
                                        dblReturn = ProcessValue(Mid(Data, lngStart, lngIndex - lngStart))
                                        ' GoTo leaves the loop and the Try at once, so arguments
                                        ' after the chosen one are never evaluated.
                                        GoTo ExitPoint
                                    End If
                                Case 3
                                    dblReturn = ProcessValue(Mid(Data, lngStart, lngIndex - lngStart))
                                    GoTo ExitPoint
                            End Select
                            lngStart = lngIndex + 1
                        End If
                End Select
            Loop

            Err.Raise(vbObjectError + 2, , "Invalid Number of Paremeters: IF(" & Data & ")")
        Catch ex As Exception
            ' Overwrites the error fields with this IF call's text, even if a deeper level already
            ' set them, then re-raises.
            mlngErrorCode = Err.Number
            mstrErrorDesc = Err.Description
            mstrErrorData = "IF(" & Data & ")"
            Err.Raise(Err.Number, dorverioDocument & ".ProcessIF|" & Err.Source, Err.Description)
        End Try

ExitPoint:
        Return dblReturn
    End Function

    ''' <summary>
    ''' Returns 1 if every comma-separated argument evaluates to non-zero and 0 otherwise. It stops
    ''' at the first zero, so in AND(0,SQRT(4)) the second argument is never evaluated.
    ''' </summary>
    Private Function ProcessAND(ByVal Data As String) As Double
        Dim lngStrLen As Integer
        Dim lngStart As Integer
        Dim intDepth As Integer
        Dim lngIndex As Integer

        'Check for Brackets and commas
        Try
            lngStrLen = Len(Data)
            lngStart = 1

            Do While lngIndex <= lngStrLen
                lngIndex = lngIndex + 1
                Select Case Mid(Data, lngIndex, 1)
                    Case "("
                        intDepth = intDepth + 1
                    Case ")"
                        intDepth = intDepth - 1
                    Case ",", ""
                        If intDepth = 0 Then
                            If ProcessValue(Mid(Data, lngStart, lngIndex - lngStart)) = 0 Then
                                Return 0
                            End If
                            lngStart = lngIndex + 1
                        End If
                End Select
            Loop

            Return 1
        Catch ex As Exception
            mlngErrorCode = Err.Number
            mstrErrorDesc = Err.Description
            mstrErrorData = "AND(" & Data & ")"
            Err.Raise(Err.Number, dorverioDocument & ".ProcessAND|" & Err.Source, Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' Returns 1 at the first argument that evaluates to non-zero and skips the rest; if every
    ''' argument is zero, the function yields the Double default 0. lngStart is still 1 at the end
    ''' only if no argument was split off at depth 0, and that case raises the parameter-count
    ''' error.
    ''' </summary>
    Private Function ProcessOR(ByVal Data As String) As Double
        Dim lngStrLen As Integer
        Dim lngStart As Integer
        Dim intDepth As Integer
        Dim lngIndex As Integer

        'Check for Brackets and commas
        Try
            lngStrLen = Len(Data)
            lngStart = 1

            Do While lngIndex <= lngStrLen
                lngIndex = lngIndex + 1
                Select Case Mid(Data, lngIndex, 1)
                    Case "("
                        intDepth = intDepth + 1
                    Case ")"
                        intDepth = intDepth - 1
                    Case ",", ""
                        If intDepth = 0 Then
                            If ProcessValue(Mid(Data, lngStart, lngIndex - lngStart)) <> 0 Then
                                Return 1
                            End If
                            lngStart = lngIndex + 1
                        End If
                End Select
            Loop

            If lngStart = 1 Then
                Err.Raise(vbObjectError + 2, , "Invalid Number of Paremeters: OR(" & Data & ")")
            End If
        Catch ex As Exception
            mlngErrorCode = Err.Number
            mstrErrorDesc = Err.Description
            mstrErrorData = "OR(" & Data & ")"
            Err.Raise(Err.Number, dorverioDocument & ".ProcessOR|" & Err.Source, Err.Description)
        End Try
    End Function


    ''' <summary>
    ''' Applies one named function to an already-evaluated argument. LOG divides natural logs to get
    ''' base 10, so LOG(100) = 2. INT rounds down and FIX toward zero, so INT(-2.5) = -3 and
    ''' FIX(-2.5) = -2. CINT uses Convert.ToInt32, which rounds halves to even, so CINT(2.5) = 2.
    ''' SIN, COS and TAN take radians.
    ''' </summary>
    Private Function ProcessGeneralFunction(ByVal MathFunction As String, ByVal Value As Double) As Double
        Try
            Select Case MathFunction
                Case "ABS"
                    Return System.Math.Abs(Value)
                Case "ATAN"
                    Return System.Math.Atan(Value)
                Case "TAN"
                    Return System.Math.Tan(Value)
                Case "ATANH"
                    Return dorverioMathInternal.GetAtnh(Value)
                Case "COS"
                    Return System.Math.Cos(Value)
                Case "ACOS"
                    Return dorverioMathInternal.GetAcos(Value)
                Case "ACOSH"
                    Return dorverioMathInternal.GetAcosh(Value)
                Case "ASIN"
                    Return dorverioMathInternal.GetAsin(Value)
                Case "SIN"
                    Return System.Math.Sin(Value)
                Case "ASINH"
                    Return dorverioMathInternal.GetAsinh(Value)
                Case "EXP"
                    Return System.Math.Exp(Value)
                Case "SQR", "SQRT"
                    Return System.Math.Sqrt(Value)
                Case "LOG"
                    Return System.Math.Log(Value) / System.Math.Log(10)
                Case "LN"
                    Return System.Math.Log(Value)
                Case "CINT"
                    Return Convert.ToInt32(Value, System.Globalization.CultureInfo.InvariantCulture)
                Case "INT"
                    Return Int(Value)
                Case "FIX"
                    Return Fix(Value)
                Case "RND"
                    Return Rnd(Value)
                Case "SIGN"
                    Return dorverioMathInternal.GetSign(Value)
                Case "DEGREES"
                    Return dorverioMathInternal.GetDegrees(Value)
                Case "RADIANS"
                    Return dorverioMathInternal.GetRadians(Value)
            End Select
        Catch ex As Exception
            ' Errors here are recorded, first one only, but not re-raised, so the function returns
            ' 0 and evaluation carries on.
            If mlngErrorCode = 0 Then
                mlngErrorCode = Err.Number
                mstrErrorDesc = Err.Description
                mstrErrorData = MathFunction & "(" & Value & ")"
            End If
        End Try
    End Function

    ''' <summary>
    ''' Handles the two-argument functions. GetArguments evaluates the comma list, and any count
    ''' other than exactly two records "Invalid Number of Arguments" and returns 0 without raising.
    ''' For CEILING(7,5) the values 7 and 5 are passed on in that order.
    ''' </summary>
    Private Function ProcessGeneralFunction2(ByVal MathFunction As String, ByVal Data As String) As Double
        Dim lngArgCount As Integer
        Dim dblArgValues() As Double = Nothing
        Try
            lngArgCount = GetArguments(Data, dblArgValues)
            If lngArgCount <> 2 Then
                mlngErrorCode = vbObjectError + 2
                mstrErrorDesc = "Invalid Number of Arguments"
                mstrErrorData = MathFunction & "(" & Data & ")"
            Else
                Select Case MathFunction
                    Case "CEILING"
                        Return dorverioMathInternal.GetCeiling(dblArgValues(0), dblArgValues(1))
                    Case "FLOOR"
                        Return dorverioMathInternal.GetFloor(dblArgValues(0), dblArgValues(1))
                End Select
            End If
        Catch ex As Exception
            If mlngErrorCode = 0 Then
                mlngErrorCode = Err.Number
                mstrErrorDesc = Err.Description
                mstrErrorData = MathFunction & "(" & Data & ")"
            End If
        End Try
    End Function

    ''' <summary>
    ''' Evaluates each comma-separated argument, adds the results to a MathData collection, and
    ''' returns the requested statistic from it. An argument whose value is an array, as a custom
    ''' function may return, adds every element, so COUNT counts values rather than arguments:
    ''' COUNT(1,2,3) is 3. An empty collection raises the parameter-count error.
    ''' </summary>
    Private Function ProcessBasicStatisticsFunction(ByVal MathFunction As String, ByVal Data As String) As Double
        Dim lngStrLen As Integer
        Dim lngStart As Integer
        Dim lngIndex As Integer
        Dim intParentheseDepth As Integer
        Dim objMath As MathData
        Dim varProcessData As Object
        Dim lngItem As Integer
        Try
            lngStrLen = Len(Data)
            lngStart = 1
            objMath = New MathData

            Do While lngIndex <= lngStrLen
                lngIndex = lngIndex + 1
                Select Case Mid(Data, lngIndex, 1)
                    Case "("
                        intParentheseDepth = intParentheseDepth + 1
                    Case ")"
                        intParentheseDepth = intParentheseDepth - 1
                    Case ",", ""
                        If intParentheseDepth = 0 Then
                            varProcessData = ProcessValue(Mid(Data, lngStart, lngIndex - lngStart))
                            ' VarType sets an Array flag bit alongside the element type, so the
                            ' And matches an array of any element type.
                            If VarType(varProcessData) And VariantType.Array Then
                                For lngItem = LBound(varProcessData) To UBound(varProcessData)
                                    objMath.Add(Convert.ToDouble(varProcessData(lngItem), System.Globalization.CultureInfo.InvariantCulture))
                                Next
                            Else
                                objMath.Add(Convert.ToDouble(varProcessData, System.Globalization.CultureInfo.InvariantCulture))
                            End If
                            lngStart = lngIndex + 1
                        End If
                End Select
            Loop

            If objMath.Count <> 0 Then
                Select Case MathFunction
                    Case "AVERAGE", "AVG"
                        Return objMath.Average()

                    Case "MAXIMUM", "MAX"
                        Return objMath.Maximum()

                    Case "MEDIAN", "MED"
                        Return objMath.Median()

                    Case "MINIMUM", "MIN"
                        Return objMath.Minimum()

                    Case "RANGE"
                        Return objMath.Range()

                    Case "AVEDEV"
                        Return objMath.AverageDeviation()

                    Case "SD"
                        Return objMath.Sigma()

                    Case "SUM"
                        Return objMath.Sum()

                    Case "COUNT"
                        Return objMath.Count

                End Select
            Else
                Err.Raise(vbObjectError + 2, , "Invalid Number of Paremeters: " & MathFunction & "(" & Data & ")")
            End If
        Catch ex As Exception
            If mlngErrorCode = 0 Then
                mlngErrorCode = Err.Number
                mstrErrorDesc = Err.Description
                mstrErrorData = MathFunction & "(" & Data & ")"
            End If
            Err.Raise(Err.Number, dorverioDocument & ".ProcessBasicStatisticsFunction|" & Err.Source, Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' A2, A3, D_2, D_3, D3 and D4 receive the argument through CInt, which rounds halves to even
    ''' (4.5 becomes 4); B3, B4 and C4 receive the Double unchanged. Failures are recorded if
    ''' nothing deeper already did so, then re-raised.
    ''' </summary>
    Private Function ProcessFactors(ByVal MathFunction As String, ByVal Value As Double) As Object
        Try
            Select Case MathFunction
                Case "A2"
                    Return dorverioMathInternal.GetA2(CInt(Value))
                Case "A3"
                    Return dorverioMathInternal.GetA3(CInt(Value))
                Case "B3"
                    Return dorverioMathInternal.GetB3(Value)
                Case "B4"
                    Return dorverioMathInternal.GetB4(Value)
                Case "C4"
                    Return dorverioMathInternal.GetC4(Value)
                Case "D_2"
                    Return dorverioMathInternal.Getd_2(CInt(Value))
                Case "D_3"
                    Return dorverioMathInternal.Getd_3(CInt(Value))
                Case "D3"
                    Return dorverioMathInternal.GetD3(CInt(Value))
                Case "D4"
                    Return dorverioMathInternal.GetD4(CInt(Value))
            End Select
        Catch ex As Exception
            If mlngErrorCode = 0 Then
                mlngErrorCode = Err.Number
                mstrErrorDesc = Err.Description
                mstrErrorData = MathFunction & "(" & Value & ")"
            End If
            Err.Raise(Err.Number, dorverioDocument & ".ProcessFactors|" & Err.Source, Err.Description)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Splits Data at commas outside parentheses, evaluates each part into Values from index 0, and
    ''' returns the count. Values is re-dimensioned here, so the caller's array is replaced. For
    ''' "7,5" it returns 2, with Values(0)=7 and Values(1)=5. Unbalanced parentheses record
    ''' "Parethesis Mismatch" and raise.
    ''' </summary>
    Private Function GetArguments(ByVal Data As String, ByRef Values() As Double) As Integer
        ReDim Values(10)
        Dim lngStrLen As Integer
        Dim lngArgument As Integer
        Dim lngIndex As Integer
        Dim intDepth As Integer
        Dim lngStart As Integer
        Try
            lngStrLen = Len(Data)
            lngStart = 1

            Do While lngIndex <= lngStrLen
                lngIndex = lngIndex + 1
                Select Case Mid(Data, lngIndex, 1)
                    Case "("
                        intDepth = intDepth + 1
                    Case ")"
                        intDepth = intDepth - 1
                    Case ",", ""
                        If intDepth = 0 Then
                            ' The array starts with upper bound 10; the 12th argument raises the
                            ' bound to 21.
                            If lngArgument > UBound(Values) Then
                                ReDim Preserve Values(lngArgument + 10)
                            End If
                            Values(lngArgument) = ProcessValue(Mid(Data, lngStart, lngIndex - lngStart))
                            lngArgument = lngArgument + 1
                            lngStart = lngIndex + 1
                        End If
                End Select
            Loop

            If intDepth Then
                mlngErrorCode = vbObjectError + 1
                mstrErrorDesc = "Parethesis Mismatch"
                mstrErrorData = Data
                Err.Raise(vbObjectError, , mstrErrorDesc)
            End If

            Return lngArgument

        Catch ex As Exception
            Err.Raise(Err.Number, dorverioDocument & ".GetArguments|" & Err.Source, Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' Error number, 0 after a successful GetResult or Validate call. It can be non-zero even when
    ''' GetResult returned a value, because some function helpers record an error without raising.
    ''' </summary>
    Public ReadOnly Property ErrorCode() As Integer
        Get
            Return mlngErrorCode
        End Get
    End Property
    ''' <summary>
    ''' Description matching ErrorCode, empty when there was no error.
    ''' </summary>
    Public ReadOnly Property ErrorDescription() As String
        Get
            Return mstrErrorDesc
        End Get
    End Property
    ''' <summary>
    ''' Text that failed: the whole input after GetResult, or the normalised text after Validate.
    ''' </summary>
    Public ReadOnly Property ErrorData() As String
        Get
            Return mstrErrorData
        End Get
    End Property
End Class

#If NOT_VBA = 0 Then
#End If
