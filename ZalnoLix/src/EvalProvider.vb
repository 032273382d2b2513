Imports System.CodeDom.Compiler
Imports System.Reflection
Imports System.Text

''' <summary>
''' Offers three ways to evaluate text. Eval parses and computes arithmetic itself. Eval_1 and
''' Evaluate compile the text as Visual Basic source at run time and call the result through
''' reflection.
''' </summary>
Public Class EvalProvider
    'THIS IS THE CLASS THAT CAN EVALUATE STRINGS AS EXPRESSIONS INTO NUMBERS

    Private _operators As String() = New String() {"-", "+", "/", "*", "^"}
    Private _operations As Func(Of Double, Double, Double)() = New Func(Of Double, Double, Double)() {
        Function(a1, a2) a1 - a2,
        Function(a1, a2) a1 + a2,
        Function(a1, a2) a1 / a2,
        Function(a1, a2) a1 * a2,
        Function(a1, a2) a1 ^ a2}

    ''' <summary>
    ''' Evaluates with an operand stack and an operator stack. For "2*3+4" it pushes 2, * and 3;
    ''' then + reduces 2*3 to 6 before being pushed, and the final loop gives 6+4 = 10.
    ''' </summary>
    Public Function Eval(expression As String) As Double

        Dim tokens As List(Of String) = getTokens(expression)
        Dim operandStack As Stack(Of Double) = New Stack(Of Double)()


        Dim operatorStack As Stack(Of String) = New Stack(Of String)()
        Dim tokenIndex As Integer = 0

        Dim currentop As String = String.Empty
        Dim operandLeft As Double = 0
        Dim operandRight As Double = 0

        While (tokenIndex < tokens.Count)
            Dim token As String = tokens(tokenIndex)
            If token = "(" Then
                ' getSubExpression moves tokenIndex by reference past the matching ")", so this
                ' branch adds no 1. The inner text, such as "1+(2*3)" from "(1+(2*3))", is
                ' tokenized again and evaluated recursively, and its result is stacked as a single
                ' operand.
                Dim subExpr As String = getSubExpression(tokens, tokenIndex)
                operandStack.Push(Eval(subExpr))
            Else
                ' A ")" that reaches this point has no opening partner, because matched pairs are
                ' consumed by getSubExpression.
                If token = ")" Then
                    Throw New ArgumentException("Mis-matched parentheses in expression")
                End If
                If Array.IndexOf(_operators, token) >= 0 Then

                    ' Nothing is reduced when the incoming token is ^, so 2^3^2 groups to the
                    ' right as 2^9. The other operators reduce equal ranks first, so 8-3-2 is
                    ' (8-3)-2 = 3.
                    While ((operatorStack.Count > 0) AndAlso (token <> "^") AndAlso (Array.IndexOf(_operators, token) \ 2 <= Array.IndexOf(_operators, operatorStack.Peek) \ 2))

                        currentop = operatorStack.Pop
                        operandRight = operandStack.Pop

                        ' When there is no left operand, as with a leading minus, Stack.Pop throws
                        ' and 0 is used instead, so "-5" becomes 0-5.
                        Try
                            operandLeft = operandStack.Pop
                        Catch ex As Exception
                            operandLeft = 0
                        End Try

                        operandStack.Push(_operations(Array.IndexOf(_operators, currentop))(operandLeft, operandRight))
                    End While
                    operatorStack.Push(token)
                Else
                    ' Any other token must be a number. Double.Parse follows the current culture's
                    ' number format and throws on text it cannot read.
                    operandStack.Push(Double.Parse(token))
                End If
                tokenIndex += 1
            End If
        End While

        ' Remaining operators are applied from the top of the stack down, so higher-ranked
        ' operators pushed later are applied first.
        While (operatorStack.Count > 0)

            currentop = operatorStack.Pop
            operandRight = operandStack.Pop
            Try
                operandLeft = operandStack.Pop
            Catch ex As Exception
                operandLeft = 0
            End Try

            operandStack.Push(_operations(Array.IndexOf(_operators, currentop))(operandLeft, operandRight))
        End While

        ' An empty expression leaves the stack empty, and Pop then throws
        ' InvalidOperationException.
        Return operandStack.Pop
    End Function

    Private Function getSubExpression(tokens As List(Of String), ByRef index As Integer) As String

        Dim subExpr As StringBuilder = New StringBuilder
        Dim parenlevels As Integer = 1
        index += 1
        While ((index < tokens.Count) AndAlso (parenlevels > 0))

            Dim token As String = tokens(index)

            ' The level starts at 1 for the "(" already passed, and index starts just after it.
            If tokens(index) = "(" Then
                parenlevels += 1
            End If
            If tokens(index) = ")" Then
                parenlevels -= 1
            End If
            ' The ")" that drops the level to 0 is not appended, while nested parentheses are, so
            ' only the inside text is returned.
            If parenlevels > 0 Then
                subExpr.Append(token)
            End If

            index += 1
        End While
        ' The tokens ran out before the opening parenthesis was closed.
        If (parenlevels > 0) Then
            Throw New ArgumentException("Mis-matched parentheses in expression")
        End If

        Return subExpr.ToString
    End Function

    Private Function getTokens(expression As String) As List(Of String)
        Dim operators As String = "()^*/+-"
        Dim tokens As List(Of String) = New List(Of String)
        Dim sb As StringBuilder = New StringBuilder

        For Each c As Char In expression.Replace(" ", String.Empty)

            If (operators.IndexOf(c) >= 0) Then


                If (sb.Length > 0) Then

                    tokens.Add(sb.ToString)
                    sb.Length = 0
                End If
                tokens.Add(c)
            Else
                sb.Append(c)
            End If

        Next

        ' Adds the last number, which no operator follows.
        If (sb.Length > 0) Then

            tokens.Add(sb.ToString)

        End If

        Return tokens
    End Function


    ''' <summary>
    ''' Wraps vbCode as the body of PAB.PABLib.EvalCode, compiles it in memory as a library, creates
    ''' an instance and calls EvalCode through reflection. vbCode must therefore contain its own
    ''' Return statement, such as "Return 1 + 2".
    ''' </summary>
    Public Function Eval_1(ByVal vbCode As String) As Object
        Dim c As Microsoft.VisualBasic.VBCodeProvider
        c = New Microsoft.VisualBasic.VBCodeProvider()

        Dim cp As System.CodeDom.Compiler.CompilerParameters
        cp = New System.CodeDom.Compiler.CompilerParameters()

        cp.ReferencedAssemblies.Add("system.dll")
        cp.ReferencedAssemblies.Add("system.xml.dll")
        cp.ReferencedAssemblies.Add("system.data.dll")

        cp.CompilerOptions = "/t:library"
        cp.GenerateInMemory = True

        Dim sb As New StringBuilder("")
        sb.Append("Imports System" & ControlChars.CrLf)
        sb.Append("Imports System.Xml" & ControlChars.CrLf)
        sb.Append("Imports System.Data" & ControlChars.CrLf)
        sb.Append("Imports System.Data.SqlClient" & ControlChars.CrLf)

        sb.Append("Namespace PAB  " & ControlChars.CrLf)
        sb.Append("Class PABLib " & ControlChars.CrLf)

        sb.Append("public function  EvalCode() as Object " & ControlChars.CrLf)
        sb.Append(vbCode & ControlChars.CrLf)
        sb.Append("End Function " & ControlChars.CrLf)
        sb.Append("End Class " & ControlChars.CrLf)
        sb.Append("End Namespace" & ControlChars.CrLf)

        ' Debug.WriteLine runs only in builds with DEBUG defined.
        System.Diagnostics.Debug.WriteLine(sb.ToString)

        Dim cr As System.CodeDom.Compiler.CompilerResults
        cr = c.CompileAssemblyFromSource(cp, sb.ToString())

        Dim a As System.Reflection.Assembly
        a = cr.CompiledAssembly

        Dim o As [Object]
        o = a.CreateInstance("PAB.PABLib")

        Dim mi As MethodInfo
        Dim t As Type
        t = o.GetType()
        mi = t.GetMethod("EvalCode")

        Dim s As [Object]
        s = mi.Invoke(o, Nothing)

        Return s
    End Function
    ''' <summary>
    ''' Fills {n} placeholders from Args, compiles the text as the body of a Shared function
    ''' returning Double, and invokes it. Expression must therefore be a statement such as "Return
    ''' Sqrt({0})". An empty Expression returns 0 without compiling.
    ''' </summary>
    Public Function Evaluate(ByVal Expression As String, ByVal Args() As Object) As Object

        If Expression.Length > 0 Then
            Const pattern As String = "{(\d+)}"
            Dim reg As New System.Text.RegularExpressions.Regex(pattern)
            Dim matches As System.Text.RegularExpressions.MatchCollection = reg.Matches(Expression)
            If matches.Count > 0 Then
                ' The number of distinct placeholder texts must equal Args.Length. "Return
                ' {0}+{1}*{0}" with Args {2, 3} has two distinct placeholders, passes, and becomes
                ' "Return 2+3*2".
                If (From m As Object In matches Select m.Value).Distinct().Count() = Args.Length Then
                    For i As Integer = 0 To Args.Length - 1
                        Expression = Expression.Replace("{" & i & "}", Args(i))
                    Next
                Else
                    Throw New ArgumentException("Invalid number of parameters passed")
                End If
            End If
            ' The "N" format gives 32 hex digits without hyphens, so each call gets its own valid
            ' method name.
            Dim uniqueName As String = "Eval" & Guid.NewGuid.ToString("N")
            ' Imports System.Math lets functions such as Sqrt and Abs be written unqualified in
            ' Expression.
            Dim code As String =
                "Imports System.Math" & vbCrLf &
                "Namespace EvaluatorLibrary" & vbCrLf &
                "  Class Evaluators" & vbCrLf &
                "    Public Shared Function " & uniqueName & "() As Double" & vbCrLf &
                "      " & Expression & vbCrLf &
                "    End Function" & vbCrLf &
                "  End Class" & vbCrLf &
                "End Namespace"
            Dim cp As New CodeDom.Compiler.CompilerParameters
            With cp
                .ReferencedAssemblies.Add("System.dll")    'Add whatever references you want/need here
                .GenerateInMemory = True                   'We just want to execute. No need to write to disk
                ' Any compiler warning also fails the compilation and surfaces as the exception
                ' below.
                .TreatWarningsAsErrors = True
            End With
            Dim cr As CodeDom.Compiler.CompilerResults = CodeDom.Compiler.CodeDomProvider.CreateProvider("VB").CompileAssemblyFromSource(cp, {code})
            If cr.Errors.Count > 0 Then
                ' Only the first error's text is reported.
                Throw New ArgumentException(cr.Errors(0).ErrorText)
            Else
                Dim tp As Type = cr.CompiledAssembly.GetType("EvaluatorLibrary.Evaluators")
                Dim method As MethodInfo = tp.GetMethod(uniqueName)
                ' The method is Shared, so it is invoked with no instance, and its Double result
                ' comes back boxed as Object.
                Return method.Invoke(Nothing, Nothing)
            End If
        Else
            Return 0
        End If
        Return 0
    End Function
End Class
