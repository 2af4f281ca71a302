' Stand-in for the outside expression evaluator Eval3, which can't be had here. It reads an infix formula of
' numbers (with a "." decimal point), 'quoted' or "quoted" strings, True and False, + - * / with brackets and
' unary minus, and calls of the public methods of the objects given to AddEnvironmentFunctions. Operators work
' as Visual Basic's do on the values. A formula it can't read or evaluate throws.

Public Enum eParserSyntax
    Infix_Extended
End Enum

''' <summary>
''' What Evaluator.Parse returns: the formula's value.
''' </summary>
Public Class ParsedFormula
    Public ReadOnly value As Object

    Friend Sub New(ByVal value As Object)
        Me.value = value
    End Sub
End Class

Public Class Evaluator
    Private ReadOnly caseSensitive As Boolean
    Private ReadOnly environment As New List(Of Object)

    ''' <summary>
    ''' Only the infix syntax is read. caseSensitive tells whether function names must match in case.
    ''' </summary>
    Public Sub New(ByVal syntax As eParserSyntax, ByVal caseSensitive As Boolean)
        Me.caseSensitive = caseSensitive
    End Sub

    ''' <summary>
    ''' The public methods of obj become functions of the formulas.
    ''' </summary>
    Public Sub AddEnvironmentFunctions(ByVal obj As Object)
        environment.Add(obj)
    End Sub

    Public Function Parse(ByVal text As String) As ParsedFormula
        Dim reader As New FormulaReader(Me, text)
        Dim result As Object = reader.ReadSum()
        If reader.Peek() <> "" Then Throw New FormatException(String.Format("Unexpected '{0}' in the formula.", reader.Peek()))
        Return New ParsedFormula(result)
    End Function

    ''' <summary>
    ''' Calls the environment method of that name and argument count, converting each argument to its
    ''' parameter's type.
    ''' </summary>
    Private Function CallFunction(ByVal name As String, ByVal args As List(Of Object)) As Object
        Dim cmp As StringComparison = If(caseSensitive, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
        For Each env As Object In environment
            For Each m As Reflection.MethodInfo In env.GetType.GetMethods(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.DeclaredOnly)
                Dim ps As Reflection.ParameterInfo() = m.GetParameters
                If String.Equals(m.Name, name, cmp) AndAlso ps.Length = args.Count Then
                    Dim values(ps.Length - 1) As Object
                    For i As Integer = 0 To ps.Length - 1
                        If TypeOf args(i) Is Date AndAlso ps(i).ParameterType Is GetType(String) Then
                            ' A date handed to a text parameter is written yyyy/MM/dd, the form the
                            ' formulas' date columns are given in and the date functions read.
                            values(i) = CDate(args(i)).ToString("yyyy/MM/dd")
                        Else
                            values(i) = CTypeDynamic(args(i), ps(i).ParameterType)
                        End If
                    Next
                    Return m.Invoke(env, values)
                End If
            Next
        Next
        Throw New MissingMethodException(String.Format("No function {0} with {1} argument(s).", name, args.Count))
    End Function

    ''' <summary>
    ''' Reads one formula from left to right, evaluating as it goes.
    ''' </summary>
    Private Class FormulaReader
        Private ReadOnly ev As Evaluator
        Private ReadOnly text As String
        Private pos As Integer

        Public Sub New(ByVal ev As Evaluator, ByVal text As String)
            Me.ev = ev
            Me.text = text
        End Sub

        ''' <summary>
        ''' The next token without taking it: a number, a quoted string, a name, a one-character sign, or "" at the end.
        ''' </summary>
        Public Function Peek() As String
            While pos < text.Length AndAlso Char.IsWhiteSpace(text(pos))
                pos += 1
            End While
            If pos >= text.Length Then Return ""
            Dim c As Char = text(pos)
            Dim e As Integer = pos + 1
            If Char.IsDigit(c) OrElse c = "."c Then
                While e < text.Length AndAlso (Char.IsDigit(text(e)) OrElse text(e) = "."c)
                    e += 1
                End While
            ElseIf Char.IsLetter(c) OrElse c = "_"c Then
                While e < text.Length AndAlso (Char.IsLetterOrDigit(text(e)) OrElse text(e) = "_"c)
                    e += 1
                End While
            ElseIf c = "'"c OrElse c = """"c Then
                ' A doubled quote inside the string stands for one.
                Do
                    e = text.IndexOf(c, e)
                    If e < 0 Then Throw New FormatException("A string in the formula is not closed.")
                    e += 1
                    If e < text.Length AndAlso text(e) = c Then e += 1 Else Exit Do
                Loop
            End If
            Return text.Substring(pos, e - pos)
        End Function

        Private Function TakeToken() As String
            Dim t As String = Peek()
            pos += t.Length
            Return t
        End Function

        Private Sub Expect(ByVal t As String)
            If TakeToken() <> t Then Throw New FormatException(String.Format("'{0}' expected in the formula.", t))
        End Sub

        ' sum := product { (+|-) product }
        Public Function ReadSum() As Object
            Dim result As Object = ReadProduct()
            Do
                Select Case Peek()
                    Case "+"
                        TakeToken()
                        result = result + ReadProduct()
                    Case "-"
                        TakeToken()
                        result = result - ReadProduct()
                    Case Else
                        Return result
                End Select
            Loop
        End Function

        ' product := unary { (*|/) unary }
        Private Function ReadProduct() As Object
            Dim result As Object = ReadUnary()
            Do
                Select Case Peek()
                    Case "*"
                        TakeToken()
                        result = result * ReadUnary()
                    Case "/"
                        TakeToken()
                        result = result / ReadUnary()
                    Case Else
                        Return result
                End Select
            Loop
        End Function

        ' unary := (-|+) unary | primary
        Private Function ReadUnary() As Object
            Select Case Peek()
                Case "-"
                    TakeToken()
                    Return -ReadUnary()
                Case "+"
                    TakeToken()
                    Return +ReadUnary()
                Case Else
                    Return ReadPrimary()
            End Select
        End Function

        ' primary := number | string | True | False | name [ ( [sum {, sum}] ) ] | ( sum )
        Private Function ReadPrimary() As Object
            Dim t As String = TakeToken()
            If t = "" Then Throw New FormatException("The formula ends too early.")
            Dim c As Char = t(0)
            If t = "(" Then
                Dim result As Object = ReadSum()
                Expect(")")
                Return result
            ElseIf Char.IsDigit(c) OrElse c = "."c Then
                ' Whole numbers are Integer (Long when large), others Decimal.
                Dim i As Long
                If Long.TryParse(t, Globalization.NumberStyles.None, Globalization.CultureInfo.InvariantCulture, i) Then
                    If i <= Integer.MaxValue Then Return CInt(i) Else Return i
                End If
                Return Decimal.Parse(t, Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.InvariantCulture)
            ElseIf c = "'"c OrElse c = """"c Then
                Return t.Substring(1, t.Length - 2).Replace(c & c, c)
            ElseIf Char.IsLetter(c) OrElse c = "_"c Then
                If String.Equals(t, "True", StringComparison.OrdinalIgnoreCase) Then Return True
                If String.Equals(t, "False", StringComparison.OrdinalIgnoreCase) Then Return False
                Dim args As New List(Of Object)
                If Peek() = "(" Then
                    TakeToken()
                    If Peek() <> ")" Then
                        args.Add(ReadSum())
                        While Peek() = ","
                            TakeToken()
                            args.Add(ReadSum())
                        End While
                    End If
                    Expect(")")
                End If
                Return ev.CallFunction(t, args)
            End If
            Throw New FormatException(String.Format("Unexpected '{0}' in the formula.", t))
        End Function
    End Class
End Class
