' Stand-in for the outside spreadsheet library: writes a workbook to a real .xlsx or .xls file through NPOI.

Friend Module NpoiWriter

    Friend Sub Save(file As ExcelFile, path As String, xls As Boolean)
        Dim wb As IWorkbook = If(xls, CType(New HSSFWorkbook, IWorkbook), New XSSFWorkbook)
        Dim styles As New Dictionary(Of String, ICellStyle)
        Dim fonts As New Dictionary(Of String, IFont)

        For Each ws As ExcelWorksheet In file.Worksheets.Items
            Dim sh As ISheet = wb.CreateSheet(WorkbookUtil.CreateSafeSheetName(ws.Name))
            sh.DisplayGridlines = ws.ViewOptions.ShowGridLines
            With ws.PrintOptions
                If .FitWorksheetWidthToPages > 0 Then
                    sh.FitToPage = True
                    sh.PrintSetup.FitWidth = CShort(.FitWorksheetWidthToPages)
                    ' 0 pages high: as many as the rows need.
                    sh.PrintSetup.FitHeight = 0
                End If
                sh.SetMargin(MarginType.LeftMargin, .LeftMargin)
                sh.SetMargin(MarginType.RightMargin, .RightMargin)
                sh.SetMargin(MarginType.BottomMargin, .BottomMargin)
                sh.PrintSetup.Landscape = Not .Portrait
            End With

            For Each col As KeyValuePair(Of Integer, ExcelColumn) In ws.ColumnMap
                ' A column holds at most 255 characters.
                If col.Value.Width > 0 Then sh.SetColumnWidth(col.Key, Math.Min(col.Value.Width, 255 * 256))
            Next

            Dim drawing As IDrawing = Nothing
            For Each row As KeyValuePair(Of Integer, ExcelRow) In ws.RowMap
                Dim r As IRow = sh.CreateRow(row.Key)
                ' A row is at most 409 points high.
                If row.Value.Height > 0 Then r.Height = CShort(Math.Min(row.Value.Height, 409 * 20))

                For Each cell As KeyValuePair(Of Integer, ExcelCell) In row.Value.CellMap
                    Dim col As ExcelColumn = Nothing
                    ws.ColumnMap.TryGetValue(cell.Key, col)
                    Dim style As CellStyle = CellStyle.Resolve(cell.Value.Style, row.Value.Style, If(col Is Nothing, Nothing, col.Style))
                    Dim c As ICell = r.CreateCell(cell.Key)
                    Dim v As Object = cell.Value.Value

                    Select Case Convert.GetTypeCode(v)
                        Case TypeCode.Empty, TypeCode.DBNull
                        Case TypeCode.String
                            c.SetCellValue(CStr(v))
                        Case TypeCode.Boolean
                            c.SetCellValue(CBool(v))
                        Case TypeCode.DateTime
                            c.SetCellValue(CDate(v))
                            ' A date without a format would show as its serial number.
                            style.Format = If(style.Format, "yyyy-mm-dd")
                        Case TypeCode.SByte, TypeCode.Byte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32,
                             TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                            c.SetCellValue(Convert.ToDouble(v))
                        Case Else
                            c.SetCellValue(v.ToString)
                    End Select

                    Dim cs As ICellStyle = Nothing
                    If Not styles.TryGetValue(style.Key, cs) Then
                        cs = MakeStyle(wb, style, fonts)
                        styles.Add(style.Key, cs)
                    End If
                    c.CellStyle = cs

                    If Not String.IsNullOrEmpty(cell.Value.CommentText) Then
                        If drawing Is Nothing Then drawing = sh.CreateDrawingPatriarch
                        Dim anchor As IClientAnchor = wb.GetCreationHelper.CreateClientAnchor
                        anchor.Col1 = cell.Key + 1
                        anchor.Col2 = cell.Key + 3
                        anchor.Row1 = row.Key
                        anchor.Row2 = row.Key + 3
                        Dim comment As IComment = drawing.CreateCellComment(anchor)
                        comment.String = wb.GetCreationHelper.CreateRichTextString(cell.Value.CommentText)
                        c.CellComment = comment
                    End If
                Next
            Next
        Next

        Using fs As New IO.FileStream(path, IO.FileMode.Create, IO.FileAccess.Write)
            wb.Write(fs)
        End Using
    End Sub

    Private Function MakeStyle(wb As IWorkbook, style As CellStyle, fonts As Dictionary(Of String, IFont)) As ICellStyle
        Dim cs As ICellStyle = wb.CreateCellStyle
        If style.HAlign.HasValue Then cs.Alignment = CType([Enum].Parse(GetType(HorizontalAlignment), style.HAlign.ToString), HorizontalAlignment)
        If style.VAlign.HasValue Then cs.VerticalAlignment = CType([Enum].Parse(GetType(VerticalAlignment), style.VAlign.ToString), VerticalAlignment)
        If style.Wrap.HasValue Then cs.WrapText = style.Wrap.Value
        If style.Format IsNot Nothing Then cs.DataFormat = wb.CreateDataFormat.GetFormat(style.Format)

        If style.Font.IsSet Then
            Dim f As IFont = Nothing
            If Not fonts.TryGetValue(style.Font.Key, f) Then
                f = wb.CreateFont
                If style.Font.FontName IsNot Nothing Then f.FontName = style.Font.FontName
                ' Set even when left unset: a new NPOI 2.4.1 xlsx font would otherwise be 0.55 pt.
                f.FontHeight = style.Font.Size
                If style.Font.FontWeight.HasValue Then f.IsBold = style.Font.FontWeight.Value >= ExcelFont.BoldWeight
                If style.Font.FontColor.HasValue Then
                    If TypeOf f Is XSSFFont Then
                        DirectCast(f, XSSFFont).SetColor(Rgb(style.Font.FontColor.Value))
                    Else
                        f.Color = PaletteIndex(wb, style.Font.FontColor.Value)
                    End If
                End If
                fonts.Add(style.Font.Key, f)
            End If
            cs.SetFont(f)
        End If

        If style.FillPattern.SolidColor.HasValue Then
            cs.FillPattern = FillPattern.SolidForeground
            If TypeOf cs Is XSSFCellStyle Then
                DirectCast(cs, XSSFCellStyle).SetFillForegroundColor(Rgb(style.FillPattern.SolidColor.Value))
            Else
                cs.FillForegroundColor = PaletteIndex(wb, style.FillPattern.SolidColor.Value)
            End If
        End If

        Dim sides = style.Borders.Sides
        If sides(0).HasValue Then
            cs.BorderTop = BorderKind(sides(0).Value)
            If TypeOf cs Is XSSFCellStyle Then DirectCast(cs, XSSFCellStyle).SetTopBorderColor(Rgb(sides(0).Value.Color)) Else cs.TopBorderColor = PaletteIndex(wb, sides(0).Value.Color)
        End If
        If sides(1).HasValue Then
            cs.BorderRight = BorderKind(sides(1).Value)
            If TypeOf cs Is XSSFCellStyle Then DirectCast(cs, XSSFCellStyle).SetRightBorderColor(Rgb(sides(1).Value.Color)) Else cs.RightBorderColor = PaletteIndex(wb, sides(1).Value.Color)
        End If
        If sides(2).HasValue Then
            cs.BorderBottom = BorderKind(sides(2).Value)
            If TypeOf cs Is XSSFCellStyle Then DirectCast(cs, XSSFCellStyle).SetBottomBorderColor(Rgb(sides(2).Value.Color)) Else cs.BottomBorderColor = PaletteIndex(wb, sides(2).Value.Color)
        End If
        If sides(3).HasValue Then
            cs.BorderLeft = BorderKind(sides(3).Value)
            If TypeOf cs Is XSSFCellStyle Then DirectCast(cs, XSSFCellStyle).SetLeftBorderColor(Rgb(sides(3).Value.Color)) Else cs.LeftBorderColor = PaletteIndex(wb, sides(3).Value.Color)
        End If
        Return cs
    End Function

    Private Function BorderKind(b As BorderLine) As BorderStyle
        Return CType([Enum].Parse(GetType(BorderStyle), b.Line.ToString), BorderStyle)
    End Function

    Private Function Rgb(c As Color) As XSSFColor
        Return New XSSFColor(New Byte() {c.R, c.G, c.B})
    End Function

    ''' <summary>
    ''' An .xls file knows only the colours of its palette, so the nearest one is taken.
    ''' </summary>
    Private Function PaletteIndex(wb As IWorkbook, c As Color) As Short
        Return DirectCast(wb, HSSFWorkbook).GetCustomPalette.FindSimilarColor(c.R, c.G, c.B).Indexed
    End Function

End Module
