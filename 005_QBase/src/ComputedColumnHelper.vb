' Works out a computed column's value for one data row. Each "[column guid]" reference in the
' formula is replaced by that row's value as text. The resulting expression is evaluated by an
' Eval3 Evaluator, and the value is converted to the computed column's type and written back into
' the row. The evaluator is built once per helper with CustomComputedFunctions added, and HelpStr
' lists those functions. Result keeps the raw value of the last evaluation, or Nothing when
' Compute failed before evaluating.
Imports System.Globalization
Imports Eval3

Public Class ComputedColumnHelper
    Public Result As Object

    ''' <summary>
    ''' Entries are separated by " | ", each a display name followed, after "\", by its argument
    ''' template.
    ''' </summary>
    Public Shared HelpStr As String = _
        "Today() \ Today() | TodayPlus() \ TodayPlus( [Days] ) | " & _
        "DDays( , ) \ DDays( [Date1] , [Date2] ) | " & _
        "AddDays( , ) \ AddDays( [Date] , [Days] )"

    Public Class CustomComputedFunctions
        Private dfi As DateTimeFormatInfo

        Public Function Today() As DateTime
            Return DateTime.Today
        End Function
        ''' <summary>
        ''' Both dates must be 'yyyy/MM/dd' text, the form Compute substitutes for date columns. The
        ''' result is d2 minus d1 in days: d2 ten days after d1 gives 10, swapped gives -10, and
        ''' unparsable input gives 0.
        ''' </summary>
        Public Function DDays(ByVal d1 As String, ByVal d2 As String) As Integer
            Try
                Return CInt(DateDiff(DateInterval.Day, DateTime.ParseExact(d1, "yyyy/MM/dd", dfi).Date, DateTime.ParseExact(d2, "yyyy/MM/dd", dfi).Date))
            Catch ex As Exception
                Return 0
            End Try
        End Function
        Public Function TodayPlus(ByVal n As String) As DateTime
            Try
                ' A non-numeric n falls back to the year-1900 date, the same date Compute writes
                ' on failure.
                Return DateTime.Today.AddDays(Double.Parse(n))
            Catch ex As Exception
                Return New DateTime(1900, 1, 1)
            End Try
        End Function
        Public Function AddDays(ByVal d As String, ByVal n As String) As DateTime
            Dim dt As DateTime
            If DateTime.TryParseExact(d, "yyyy/MM/dd", dfi, DateTimeStyles.None, dt) Then
                Try
                    Return dt.Date.AddDays(Double.Parse(n))
                Catch ex As Exception
                    Return New DateTime(1900, 1, 1)
                End Try
            Else
                Return New DateTime(1900, 1, 1)
            End If
        End Function
    End Class

    Private ev As Evaluator = New Evaluator(eParserSyntax.Infix_Extended, False)
    Private dfi As DateTimeFormatInfo

    Public Sub New()
        ev.AddEnvironmentFunctions(New CustomComputedFunctions)
    End Sub

    Public Function Compute(ByVal dr As DataRow, ByVal dtColInfo As DataTable, ByVal compColGuid As Guid, ByVal compFormula As String) As ComputeResultEnum
        Dim dt As DataTable = dr.Table
        For Each cir As DataRow In dtColInfo.Rows
            If cir.RowState = DataRowState.Deleted Then Continue For
            If Not dt.Columns.Contains(cir("ColGuid").ToString) Then Continue For

            ' References are matched literally as "[guid]" in the guid's default text form.
            Dim computedStr As String = String.Format("[{0}]", cir("ColGuid").ToString)
            Dim compStrRep As String

            Dim colType As ColTypesEnum = CType(cir("ColType"), ColTypesEnum)

            ' A null value leaves its reference in place, which later makes the whole formula
            ' fail.
            If IsDBNull(dr(cir("ColGuid").ToString)) Then Continue For

            Select Case colType
                Case ColTypesEnum.Int4
                    compStrRep = dr(cir("ColGuid").ToString).ToString
                Case ColTypesEnum.Money
                    compStrRep = dr(cir("ColGuid").ToString).ToString
                Case ColTypesEnum.DateTime
                    ' Dates go in quoted in yyyy/MM/dd form, which the custom date functions
                    ' parse; other types go in as their plain ToString text.
                    compStrRep = String.Format("'{0}'", CDate(dr(cir("ColGuid").ToString)).ToString("yyyy/MM/dd", dfi))
                Case ColTypesEnum.CheckBox
                    compStrRep = dr(cir("ColGuid").ToString).ToString
                Case Else
                    compStrRep = dr(cir("ColGuid").ToString).ToString
            End Select

            compFormula = compFormula.Replace(computedStr, compStrRep)
        Next

        ' A bracket left over means a reference to a null value or to a column missing from the
        ' row's table.
        If compFormula.Contains("[") Then compFormula = "Null!"


        Dim colTN As Type = dt.Columns.Item(compColGuid.ToString).DataType

        Result = Nothing
        Try
            If compFormula = "Null!" Then Throw New ArgumentException("Argument Null!")

            Result = ev.Parse(compFormula).value

            ' Int32 results go through CInt, which rounds; a column of any other type is left
            ' unchanged yet still reports OK.
            Select Case colTN.Name
                Case "Int32"
                    dr(compColGuid.ToString) = CInt(Result)
                Case "Decimal"
                    dr(compColGuid.ToString) = CDec(Result)
                Case "DateTime"
                    dr(compColGuid.ToString) = CDate(Result)
                Case "String"
                    dr(compColGuid.ToString) = Result.ToString
            End Select

            Return ComputeResultEnum.OK
        Catch ex As Exception
            ' On failure the column gets a type-specific marker: DBNull for numbers, the year-1900
            ' date for dates, or "Error!" for text.
            Select Case colTN.Name
                Case "Int32", "Decimal"
                    dr(compColGuid.ToString) = DBNull.Value
                Case "DateTime"
                    dr(compColGuid.ToString) = New DateTime(1900, 1, 1)
                Case "String"
                    dr(compColGuid.ToString) = "Error!"
            End Select

            Return ComputeResultEnum.Err1
        End Try


    End Function


End Class
