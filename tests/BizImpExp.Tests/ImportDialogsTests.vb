''' <summary>
''' Rules of 002's import dialogs that the import jobs rest on, tried on the dialogs alone: a CSV
''' line with another number of fields ends the preview with a structure error, and a source column
''' of a type the target can't take is reported and keeps Import off.
''' </summary>
Public Class ImportDialogsTests

    Private Shared Function Ctl(Of T As Control)(dlg As Form, name As String) As T
        Return CType(dlg.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>
    ''' Shows the dialog with target columns Name (text) and Qty (whole number), then types the
    ''' file's path into it and presses Refresh.
    ''' </summary>
    Private Shared Sub ShowWith(dlg As Form, target As DataTable, addColumn As Action(Of String, String, Boolean), file As String)
        target.Columns.Add("Name", GetType(String))
        target.Columns.Add("Qty", GetType(Integer))
        addColumn("Name", "Name", False)
        addColumn("Qty", "Qty", False)
        dlg.Show()
        Ctl(Of TextBox)(dlg, "tbFilePath").Text = file
        Ctl(Of Button)(dlg, "btnRefresh").PerformClick()
    End Sub

    Private Shared Function Errors(dlg As Form) As DataTable
        Return CType(Ctl(Of DataGridView)(dlg, "dgvErrors").DataSource, DataTable)
    End Function

    <Fact>
    Public Sub CsvPreview_LineWithAnotherFieldCount_StopsWithAStructureError()
        Dim file As String = IO.Path.GetTempFileName
        IO.File.WriteAllText(file, "Name,Qty" & vbLf & "a,1" & vbLf & "b,2,3" & vbLf & "c,4" & vbLf)
        Using dlg As New ImportCsvDialog With {.dtTarget = New DataTable}
            ShowWith(dlg, dlg.dtTarget, AddressOf dlg.AddColumnProperties, file)
            Ctl(Of TabControl)(dlg, "TabControl1").SelectedIndex = 2
            Assert.Equal(1, CType(Ctl(Of DataGridView)(dlg, "dgvPreview").DataSource, DataTable).Rows.Count)
            Assert.Equal({CInt(ImportCsvDialog.ImportErrorsEnum.BadFileStructure), CInt(ImportCsvDialog.ImportErrorsEnum.ErrorsFound)},
                         Errors(dlg).AsEnumerable.Select(Function(r) CInt(r("ErrorID"))))
            Assert.Equal(2, Errors(dlg).Rows(0)("RowIx"))
        End Using
    End Sub

    <Fact>
    Public Sub SqlCeMapping_SourceOfAnotherType_IsReportedAndImportStaysOff()
        GetType(BizSqlHelpers.SqlCeHelperInfo).GetField("LicOK", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, True)
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath, Guid.NewGuid.ToString & ".sdf")
        Dim sql As New BizSqlHelpers.SqlCeHelper("Data Source=" & file, True)
        sql.CreateDatabase(file, "")
        sql.CreateDatabaseObjects("CREATE TABLE [Src] ([Name] nvarchar(50), [Qty] datetime)")
        Using dlg As New ImportSqlCeDialog With {.dtTarget = New DataTable}
            ShowWith(dlg, dlg.dtTarget, AddressOf dlg.AddColumnProperties, file)
            Assert.False(Ctl(Of Button)(dlg, "btnImport").Enabled)
            Assert.Equal({CInt(ImportSqlCeDialog.ImportErrorsEnum.IncompatibleTypes)}, Errors(dlg).AsEnumerable.Select(Function(r) CInt(r("ErrorID"))))
            Assert.Contains("[Qty]", Errors(dlg).Rows(0)("ErrorText").ToString)
        End Using
    End Sub

End Class
