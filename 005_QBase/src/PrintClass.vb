' Copies a DataGridView's visible columns and rows, with their widths, alignment, fonts, colours
' and number formats, into a GemBox worksheet, then either prints the workbook or saves it as
' .xlsx or .xls and opens it. PublishToExcelClass keeps all its settings and its target in shared
' fields, and AnyDgvToExcel reads them, so callers must set myDGV and sheet before calling it.
' PublishToExcel creates its own workbook, fills it, asks for a file name, saves and opens the
' file. PrintClass.Print makes a workbook, overwrites several shared settings, lets AnyDgvToExcel
' fill the sheet and sends the workbook to the printer picked in a PrintDialog.
Imports GemBox.Spreadsheet

Public Class PrintClass

    ''' <summary>
    ''' Holds the workbook built by the latest Print call; each call replaces it.
    ''' </summary>
    Private Shared WithEvents myWbk As ExcelFile
    Private Shared WithEvents mySheet As ExcelWorksheet

    ''' <summary>
    ''' Does nothing when the grid is Nothing; otherwise it builds a fresh one-sheet workbook from
    ''' the grid and prints it if the user confirms the dialog.
    ''' </summary>
    Public Shared Sub Print(myDgv As DataGridView, reportName As String)
        If myDgv Is Nothing Then

        Else

            myWbk = Nothing
            myWbk = New ExcelFile

            ' Left keeps at most 31 characters, the longest worksheet name Excel accepts.
            mySheet = myWbk.Worksheets.Add(Left(reportName, 31))

            ' These shared values stay set after Print returns, so a later PublishToExcel sees
            ' them too. Title " " counts as non-empty, so with the empty SubTitle the header row
            ' lands two rows below StartRowIx (row 3 for the default 1).
            PublishToExcelClass.ReportName = "Temp"
            PublishToExcelClass.Title = " "
            PublishToExcelClass.SubTitle = ""
            PublishToExcelClass.myDGV = myDgv
            ' False selects the 16384-column cap in AnyDgvToExcel.
            PublishToExcelClass.InXlsFormat = False
            PublishToExcelClass.sheet = mySheet
            ' Fills mySheet in place; the workbook that owns it is what gets printed below.
            PublishToExcelClass.AnyDgvToExcel()

            ' Presets the dialog to one copy and a page range of 1 to 100.
            Dim dlg1 As New PrintDialog
            With dlg1.PrinterSettings
                .Copies = 1
                .MinimumPage = 1
                .MaximumPage = 100
                .FromPage = 1
                .ToPage = 100

            End With

            If dlg1.ShowDialog = Windows.Forms.DialogResult.OK Then

                Dim options As New PrintOptions()
                options.CopyCount = dlg1.PrinterSettings.Copies
                options.SelectionType = SelectionType.EntireFile

                options.FromPage = dlg1.PrinterSettings.FromPage - 1 ' Gembox printing starts with 0
                ' A ToPage of 0 from the dialog is treated as no upper page limit.
                If dlg1.PrinterSettings.ToPage = 0 Then
                    options.ToPage = Int32.MaxValue
                Else
                    options.ToPage = dlg1.PrinterSettings.ToPage - 1 ' Gembox printing starts with 0
                End If

                options.ToPage = Int32.MaxValue

                options.PagesPerSheet = 1
                Try
                    ' Any exception while printing is caught and reported in a message box, and
                    ' the method carries on normally.
                    myWbk.Print(dlg1.PrinterSettings.PrinterName, options)
                Catch ex As Exception
                    MsgBox("Błąd drukowania.")
                End Try

            End If

            ' Only the sheet reference is cleared; the workbook stays in myWbk until the next call
            ' replaces it.
            mySheet = Nothing
        End If
    End Sub


End Class

''' <summary>
''' Shared settings and helpers that turn a DataGridView into worksheet content, and optionally save
''' and open it; every member is Shared, so one configuration is in effect at a time.
''' </summary>
Public Class PublishToExcelClass
    Public Shared ShowColumnHeaders As Boolean = True
    ''' <summary>
    ''' Zero-based sheet row where output begins; the title goes here and the subtitle one row
    ''' below.
    ''' </summary>
    Public Shared StartRowIx As Integer = 1
    ''' <summary>
    ''' Zero-based sheet column of the first output; the column to its left becomes a fixed-width
    ''' margin.
    ''' </summary>
    Public Shared StartColumnIx As Integer = 1
    Public Shared ShowTableGrid As Boolean = True
    Public Shared ShowGridLines As Boolean = False
    Public Shared ShowToolTips As Boolean = True
    Public Shared Title As String
    Public Shared SubTitle As String
    Public Shared CommonScenStr As String = String.Empty
    Public Shared InitialDir As String
    Public Shared ReportName As String = "Temp"
    Public Shared FilePath As String
    ''' <summary>
    ''' Selects the column cap in AnyDgvToExcel and the save format; SaveWorkbook resets it from the
    ''' chosen file extension.
    ''' </summary>
    Public Shared InXlsFormat As Boolean = False
    ''' <summary>
    ''' Grid pixel widths are multiplied by this to give sheet column widths, e.g. a 100-pixel
    ''' column becomes 3600.
    ''' </summary>
    Public Shared ColWidthMultiplier As Integer = 36
    ''' <summary>
    ''' Grid row heights are multiplied by this, e.g. a 22-pixel row becomes 308.
    ''' </summary>
    Public Shared RowHeightMultiplier As Integer = 14
    Public Shared SaveFailedMsg As String = "Could not save the file."
    Public Shared LimitReachedMsg As String = "This feature is currently limited to 150 rows."
    Public Shared myDGV As DataGridView
    Private Shared WithEvents myWbk As ExcelFile
    ''' <summary>
    ''' The worksheet AnyDgvToExcel writes into; set by PublishToExcel or directly by a caller such
    ''' as PrintClass.
    ''' </summary>
    Public Shared WithEvents sheet As ExcelWorksheet

    ''' <summary>
    ''' Runs in a fixed order: new workbook, sheet filled from myDGV, save dialog, then open the
    ''' saved path. The cap on columns used while filling comes from InXlsFormat as it stood before
    ''' the save dialog sets it.
    ''' </summary>
    Public Shared Sub PublishToExcel()
        If myDGV Is Nothing Then

        Else

            'Create new workbook

            myWbk = New ExcelFile

            sheet = myWbk.Worksheets.Add(Left(ReportName, 31))

            AnyDgvToExcel()

            SaveWorkbook()

            CommonFunctionsHelper.OpenExcelProcess(FilePath)
            ' Drops the workbook once it has been saved and handed to the opener.
            myWbk = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Asks for a target path and saves myWbk there in the format its extension implies, leaving
    ''' the path in FilePath for PublishToExcel.
    ''' </summary>
    Private Shared Sub SaveWorkbook()
        Dim dlg1 As New SaveFileDialog
        With dlg1
            ' In Visual Basic a Nothing string equals "", so an unset InitialDir also falls back
            ' to My Documents.
            If InitialDir = "" Then
                .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            Else
                .InitialDirectory = InitialDir
            End If
            .Filter = "Excel Workbook (*.xlsx)|*.xlsx|Excel 97-2003 Workbook (*.xls)|*.xls|All Files (*.*)|*.*"
            .CheckPathExists = True
            .OverwritePrompt = True
            .FileName = ReportName
            .DefaultExt = "xlsx"
            .AddExtension = True
            .ValidateNames = True
        End With

        If dlg1.ShowDialog = Windows.Forms.DialogResult.OK Then
            'Check whether user wants to save in xls format
            Dim fi As New System.IO.FileInfo(dlg1.FileName)
            ' The comparison is case-sensitive, so only a lowercase .xls extension picks the
            ' 97-2003 format; any other extension saves as .xlsx.
            If fi.Extension.TrimStart(".") = "xls" Then
                InXlsFormat = True
            Else
                InXlsFormat = False
            End If
            'Save the file
            FilePath = dlg1.FileName
        Else
            ' On cancel FilePath is emptied and nothing is saved.
            FilePath = ""
            Exit Sub
        End If

        Try
            If InXlsFormat Then
                myWbk.Save(FilePath, SaveOptions.XlsDefault)
            Else
                myWbk.Save(FilePath, SaveOptions.XlsxDefault)
            End If
            ' Waits 200 ms before control returns to PublishToExcel, which next opens the file.
            Threading.Thread.Sleep(200)

        Catch ex As Exception
            ' Any save failure shows SaveFailedMsg and is swallowed; FilePath still holds the
            ' chosen name.
            MsgBox(SaveFailedMsg, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' Writes myDGV into sheet and returns quietly when either is Nothing or the grid has no rows.
    ''' It walks the visible columns twice: first for widths, column styles and header cells, then
    ''' for body cells, with a pass over rows in between for heights.
    ''' </summary>
    Public Shared Sub AnyDgvToExcel()
        If myDGV Is Nothing Then
            Exit Sub
        End If
        If sheet Is Nothing Then
            Exit Sub
        End If

        Dim cl As DataGridViewCell
        Dim col As DataGridViewColumn
        Dim row As DataGridViewRow

        Dim totalCols As Integer
        If InXlsFormat Then
            ' 256 and 16384 are the column counts of the .xls and .xlsx formats; columns past the
            ' cap are not written.
            totalCols = 256
        Else
            totalCols = 16384
        End If
        Dim totalRows As Integer = myDGV.Rows.Count
        ' The visible columns in display order. Mono's GetFirstColumn, GetNextColumn and
        ' GetLastColumn always return Nothing, so the walks below step through this list instead.
        Dim visibleCols As List(Of DataGridViewColumn) = myDGV.Columns.Cast(Of DataGridViewColumn)().Where(Function(x) x.Visible).OrderBy(Function(x) x.DisplayIndex).ToList
        ' With no rows nothing is written, not even headers or page setup.
        If totalRows = 0 Then
            Exit Sub
        End If

        ' Setup advice if guest; the handler is taken off first so that it runs once, not once
        ' for every sheet built before.
        RemoveHandler SpreadsheetInfo.FreeLimitReached, AddressOf LimitReached
        ' GemBox raises FreeLimitReached when its free limit is hit; LimitReached then handles it.
        AddHandler SpreadsheetInfo.FreeLimitReached, New EventHandler(Of FreeLimitEventArgs)(AddressOf LimitReached)

        With sheet
            .ViewOptions.ShowGridLines = ShowGridLines
            ' Prints landscape, scaled so the full width fits one page.
            .PrintOptions.FitWorksheetWidthToPages = 1
            .PrintOptions.LeftMargin = 0.5
            .PrintOptions.RightMargin = 0.5
            .PrintOptions.BottomMargin = 0.5
            .PrintOptions.Portrait = False

            ' Write Title and Sub Title
            Dim intTitle, intColHeader As Integer
            ' Header row offset from StartRowIx: no title and no subtitle gives 0, title with
            ' subtitle gives 3 (title, subtitle, blank row), title without subtitle gives 2.
            If Title = String.Empty Then
                intTitle = 0
                intColHeader = intTitle + 1
            Else
                intTitle = 0
                intColHeader = intTitle + 3
            End If
            If SubTitle = "" Then intColHeader = intColHeader - 1

            ' Adjust the size of column that holds column header text
            If StartColumnIx > 0 Then .Columns(StartColumnIx - 1).Width = 10 * ColWidthMultiplier


            Dim r, c As Integer
            ' Headers
                ' Visible columns only, walked in display order; the sheet column advances by one
                ' per visible column, so hidden columns leave no gaps.
                col = visibleCols(0)
                ' c is the column counter for Excel
                c = intTitle + StartColumnIx - 1
                While True
                    c += 1
                    ' Stops once c reaches the format's column cap.
                    If c > totalCols - 1 Then
                        Exit While
                    End If
                    With .Columns(c)
                        .Width = ColWidthMultiplier * col.Width
                        If col.DefaultCellStyle.WrapMode = DataGridViewTriState.True Then .Style.WrapText = True
                        .Style.VerticalAlignment = GetExcelVerticalAllignment(col.DefaultCellStyle.Alignment)
                        .Style.HorizontalAlignment = GetExcelHorizontalAllignment(col.DefaultCellStyle.Alignment)
                        ' Set number formats colDGV to Excel
                        Select Case col.ValueType
                            ' Column-level formats; body cells later get their own date format,
                            ' which takes precedence over this one for written cells.
                            Case Type.GetType("System.DateTime")
                                .Style.NumberFormat = "dd/mm/yy"
                            Case Type.GetType("System.Decimal")
                                .Style.NumberFormat = "#,##0.00"
                        End Select
                    End With

                    If ShowColumnHeaders Then
                        With .Cells(StartRowIx + intColHeader, c)
                            .Value = col.HeaderText
                            If ShowToolTips AndAlso col.HeaderCell.ToolTipText <> "" Then
                                .Comment.Text = col.HeaderCell.ToolTipText
                            End If
                            ' A header alignment of NotSet (0) leaves the cell alone, so the
                            ' header row style applied later governs it.
                            If col.HeaderCell.Style.Alignment <> 0 Then
                                .Style.VerticalAlignment = GetExcelVerticalAllignment(col.HeaderCell.Style.Alignment)
                                .Style.HorizontalAlignment = GetExcelHorizontalAllignment(col.HeaderCell.Style.Alignment)
                            End If
                            .Style.FillPattern.SetSolid(col.HeaderCell.InheritedStyle.BackColor)
                            If col.HeaderCell.InheritedStyle.Font.Bold Then .Style.Font.Weight = ExcelFont.BoldWeight
                            .Style.Font.Color = col.HeaderCell.InheritedStyle.ForeColor
                            Dim myColor As Integer = System.Drawing.Color.LightGray.ToArgb
                            .Style.Borders.SetBorders(MultipleBorders.Outside, SpreadsheetColor.FromArgb(myColor), LineStyle.Thin)
                            If col.HeaderCell.Style.WrapMode = DataGridViewTriState.True Then
                                .Style.WrapText = True
                            End If
                        End With
                    End If

                    ' Stops at the last visible column, before the next step runs past the end.
                    If col Is visibleCols.Last Then
                        Exit While
                    End If
                    col = visibleCols(visibleCols.IndexOf(col) + 1)
                End While
                ' The column after the last one written gets the same margin width as the one
                ' before the first.
                .Columns(c + 1).Width = 10 * ColWidthMultiplier

            ' Title
            If Title <> String.Empty Then
                .Rows(StartRowIx).Style.HorizontalAlignment = HorizontalAlignmentStyle.Left
                With .Cells(StartRowIx, StartColumnIx)
                    .Value = Title
                    ' GemBox font sizes are in twentieths of a point here, as the body cells' size
                    ' times 20 shows: 240 is 12 pt, 180 is 9 pt.
                    .Style.Font.Size = 240
                    .Style.Font.Weight = 700
                    .Style.HorizontalAlignment = HorizontalAlignmentStyle.Left
                    .Style.VerticalAlignment = VerticalAlignmentStyle.Center
                End With
            End If

            ' Sub Title
            If SubTitle <> String.Empty Then
                With .Cells(StartRowIx + 1, StartColumnIx)
                    .Value = SubTitle
                    .Style.Font.Size = 180
                    .Style.Font.Weight = 700
                    .Style.HorizontalAlignment = HorizontalAlignmentStyle.Left
                    .Style.VerticalAlignment = VerticalAlignmentStyle.Center
                End With
            End If


            ' Body of DGV
            If ShowColumnHeaders Then
                With .Rows(StartRowIx + intColHeader)
                    .Style.VerticalAlignment = GetExcelVerticalAllignment(myDGV.ColumnHeadersDefaultCellStyle.Alignment)
                    .Style.HorizontalAlignment = GetExcelHorizontalAllignment(myDGV.ColumnHeadersDefaultCellStyle.Alignment)
                    If myDGV.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.True Then .Style.WrapText = True
                End With
            End If

            ' r starts at the header row and is advanced before each write, so data begins just
            ' below the headers, or on the header row itself when headers are hidden.
            If ShowColumnHeaders Then
                r = StartRowIx + intColHeader
            Else
                r = StartRowIx + intColHeader - 1
            End If
            ' First pass over rows sets only height and alignment; hidden rows do not advance r,
            ' so visible rows stay contiguous.
            For rowCounter As Integer = 0 To totalRows - 1
                row = myDGV.Rows(rowCounter)
                ' Only visible rows
                If row.Visible = True Then
                    r = r + 1
                    With .Rows(r)
                        .Height = row.Height * RowHeightMultiplier
                        If row.DefaultCellStyle.Alignment <> 0 Then
                            .Style.VerticalAlignment = GetExcelVerticalAllignment(row.DefaultCellStyle.Alignment)
                            .Style.HorizontalAlignment = GetExcelHorizontalAllignment(row.DefaultCellStyle.Alignment)
                        End If
                    End With
                End If
            Next

            ' Second column walk writes values, restarting r for each column with the same
            ' visibility test, so each cell lines up with the row sized in the first pass.
            col = visibleCols(0)
            c = intTitle + StartColumnIx - 1
            While True
                c += 1
                If c > totalCols - 1 Then
                    Exit While
                End If
                If ShowColumnHeaders Then
                    r = StartRowIx + intColHeader

                Else
                    r = StartRowIx + intColHeader - 1
                End If
                For rowCounter As Integer = 0 To totalRows - 1
                    ' Only visible rows
                    If myDGV.Rows(rowCounter).Visible = True Then
                        r = r + 1
                        With .Cells(r, c)
                            ' Looks the cell up by column name and the grid's own row index, not
                            ' the sheet row.
                            cl = myDGV(col.Name, rowCounter)
                            ' Set value styles
                            Select Case cl.ValueType.Name
                                Case "Byte[]", "Image"
                                    If Not cl.Value Is Nothing AndAlso Not IsDBNull(cl.Value) Then
                                        .Value = "(Image)"
                                    End If

                                Case "Boolean"
                                    If cl.Value Is Nothing OrElse cl.Value Is DBNull.Value OrElse Not CType(cl.Value, Boolean) Then
                                        .Value = 0
                                    Else
                                        .Value = 1
                                    End If

                                Case "Guid"
                                    .Value = cl.FormattedValue

                                Case Else
                                    .Value = cl.Value

                            End Select

                            If ShowToolTips AndAlso cl.ToolTipText <> "" Then .Comment.Text = cl.ToolTipText
                            .Style.Font.Color = cl.InheritedStyle.ForeColor
                            If cl.InheritedStyle.Font.Bold Then .Style.Font.Weight = ExcelFont.BoldWeight
                            ' Converts points to the twentieths GemBox uses, e.g. 8.25 pt gives
                            ' 165.
                            .Style.Font.Size = CInt(cl.InheritedStyle.Font.Size * 20)

                            .Style.Font.Name = cl.InheritedStyle.Font.Name
                            ' The default window background is written as plain white; other
                            ' colours are copied as they are.
                            If cl.InheritedStyle.BackColor = SystemColors.Window Then
                                .Style.FillPattern.SetSolid(Color.White)
                            Else
                                .Style.FillPattern.SetSolid(cl.InheritedStyle.BackColor)
                            End If
                            If ShowTableGrid Then
                                Dim myColor As Integer = System.Drawing.Color.LightGray.ToArgb
                                .Style.Borders.SetBorders(MultipleBorders.Outside, SpreadsheetColor.FromArgb(myColor), LineStyle.Thin)
                            End If
                            ' Set number formats colDGV to Excel
                            Select Case col.ValueType
                                Case Type.GetType("System.DateTime")
                                    .Style.NumberFormat = "dd/MM/yyyy"
                                Case Type.GetType("System.Decimal")
                                    .Style.NumberFormat = "#,##0.00"
                            End Select

                        End With
                    End If
                Next

                If col Is visibleCols.Last Then
                    Exit While
                End If
                col = visibleCols(visibleCols.IndexOf(col) + 1)
            End While

        End With

    End Sub

    ''' <summary>
    ''' Maps the vertical part of a grid alignment; NotSet and any other value fall back to Center.
    ''' </summary>
    Private Shared Function GetExcelVerticalAllignment(ByVal allign As System.Windows.Forms.DataGridViewContentAlignment) As VerticalAlignmentStyle

        Select Case allign
            Case DataGridViewContentAlignment.BottomLeft, DataGridViewContentAlignment.BottomCenter, DataGridViewContentAlignment.BottomRight
                Return VerticalAlignmentStyle.Bottom

            Case DataGridViewContentAlignment.MiddleLeft, DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.MiddleRight
                Return VerticalAlignmentStyle.Center

            Case DataGridViewContentAlignment.TopLeft, DataGridViewContentAlignment.TopCenter, DataGridViewContentAlignment.TopRight
                Return VerticalAlignmentStyle.Top

            Case Else
                Return VerticalAlignmentStyle.Center

        End Select

    End Function

    ''' <summary>
    ''' Maps the horizontal part of a grid alignment; NotSet and any other value fall back to
    ''' General.
    ''' </summary>
    Private Shared Function GetExcelHorizontalAllignment(ByVal allign As System.Windows.Forms.DataGridViewContentAlignment) As HorizontalAlignmentStyle

        Select Case allign
            Case DataGridViewContentAlignment.TopCenter, DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.BottomCenter
                Return HorizontalAlignmentStyle.Center

            Case DataGridViewContentAlignment.TopLeft, DataGridViewContentAlignment.MiddleLeft, DataGridViewContentAlignment.BottomLeft
                Return HorizontalAlignmentStyle.Left

            Case DataGridViewContentAlignment.TopRight, DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.BottomRight
                Return HorizontalAlignmentStyle.Right

            Case Else
                Return HorizontalAlignmentStyle.General

        End Select

    End Function

    ''' <summary>
    ''' Stops the current load at the free limit and tells the user with LimitReachedMsg.
    ''' </summary>
    Private Shared Sub LimitReached(ByVal sender As Object, ByVal e As FreeLimitEventArgs)
        e.FreeLimitReachedAction = FreeLimitReachedAction.StopLoadingFile
        MsgBox(LimitReachedMsg, MsgBoxStyle.Information, My.Application.Info.Title)
    End Sub
End Class
