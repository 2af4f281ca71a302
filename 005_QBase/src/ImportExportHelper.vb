' Connects the main window's list data table to the BizImpExp CSV and SQL CE import dialogs and
' the CSV export engine. Each method walks the list's column-info rows and passes on the
' non-deleted ones that have a type and name and whose type is in the matching allowed list, keyed
' by ColGuid. Imports write into the live data table and save through the table helper only when
' the dialog returns OK. Exports accept Calculation columns, which imports do not.
Imports BizSqlHelpers

Public Class ImportExportHelper

    ''' <summary>
    ''' Column types that may receive imported data; Calculation is absent.
    ''' </summary>
    Friend Shared allowedImportColTypes As ColTypesEnum() = _
        New ColTypesEnum() {ColTypesEnum.Text, _
                            ColTypesEnum.CheckBox, _
                            ColTypesEnum.DateTime, _
                            ColTypesEnum.Int4, _
                            ColTypesEnum.Money}

    ''' <summary>
    ''' Export adds Calculation to the import types.
    ''' </summary>
    Friend Shared allowedexportColTypes As ColTypesEnum() = _
        New ColTypesEnum() {ColTypesEnum.Text, _
                            ColTypesEnum.CheckBox, _
                            ColTypesEnum.DateTime, _
                            ColTypesEnum.Int4, _
                            ColTypesEnum.Money, _
                            ColTypesEnum.Calculation}

    Public Shared Function ImportCsv() As Boolean

        Dim olv = MainWindow.myListViewCtrl
        Using dlg As New BizImpExp.ImportCsvDialog
            With dlg
                .dtTarget = olv.myEngine.myDataTable
                For Each colrow As DataRow In olv.dtColInfo.Rows
                    If colrow.RowState <> DataRowState.Deleted AndAlso _
                        Not IsDBNull(colrow("ColType")) AndAlso _
                        Not IsDBNull(colrow("ColName")) AndAlso _
                        allowedImportColTypes.Contains(CType(colrow("ColType"), ColTypesEnum)) Then
                        ' A null required flag is written back into the column-info row as False
                        ' before the Boolean cast, which would fail on DBNull, so this loop edits
                        ' that table.
                        If IsDBNull(colrow("ColRequiredYN")) Then
                            colrow("ColRequiredYN") = False
                        End If
                        .AddColumnProperties(colrow("ColGuid").ToString, _
                                             colrow("ColName").ToString, _
                                             CType(colrow("ColRequiredYN"), Boolean))
                    End If
                Next colrow
                ' The dialog fills dtTarget, the live table, and the table helper persists it only
                ' on OK.
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    olv.myEngine.myTableHelper.Update()
                    Return True
                Else
                    Return False
                End If
            End With
        End Using
    End Function

    Public Shared Function ExportCsv() As Boolean
        Dim olv = MainWindow.myListViewCtrl
        ' dataTable to export to Csv
        Dim ExportDataTable As DataTable = olv.myEngine.myDataTable
        Dim ExportCsvEngine As New BizImpExp.ExportToCsvEngine(MainWindow)
        ' Exports a copy of the table's default view, so that view's row filter and sort order
        ' decide which rows are written and in what order.
        ExportCsvEngine.dtSource = ExportDataTable.DefaultView.ToTable
        For Each colrow As DataRow In olv.dtColInfo.Rows
            If colrow.RowState <> DataRowState.Deleted AndAlso _
                Not IsDBNull(colrow("ColType")) AndAlso _
                Not IsDBNull(colrow("ColName")) AndAlso _
                allowedexportColTypes.Contains(CType(colrow("ColType"), ColTypesEnum)) Then
                ' The flag is normalised as in the imports even though the export engine is not
                ' given it.
                If IsDBNull(colrow("ColRequiredYN")) Then
                    colrow("ColRequiredYN") = False
                End If
                ExportCsvEngine.AddColumnProperties(colrow("ColGuid").ToString, _
                                                    colrow("ColName").ToString)
            End If
        Next colrow
        ExportCsvEngine.DoExport()
    End Function

    ''' <summary>
    ''' Same flow as ImportCsv, using the SQL CE import dialog.
    ''' </summary>
    Public Shared Function ImportSql() As Boolean

        Dim olv = MainWindow.myListViewCtrl
        Using dlg As New BizImpExp.ImportSqlCeDialog
            With dlg
                .dtTarget = olv.myEngine.myDataTable
                For Each colrow As DataRow In olv.dtColInfo.Rows
                    If colrow.RowState <> DataRowState.Deleted AndAlso _
                        Not IsDBNull(colrow("ColType")) AndAlso _
                        Not IsDBNull(colrow("ColName")) AndAlso _
                        allowedImportColTypes.Contains(CType(colrow("ColType"), ColTypesEnum)) Then
                        If IsDBNull(colrow("ColRequiredYN")) Then
                            colrow("ColRequiredYN") = False
                        End If
                        .AddColumnProperties(colrow("ColGuid").ToString, _
                                             colrow("ColName").ToString, _
                                             CType(colrow("ColRequiredYN"), Boolean))
                    End If
                Next colrow
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    olv.myEngine.myTableHelper.Update()
                    Return True
                Else
                    Return False
                End If
            End With
        End Using
    End Function

End Class
