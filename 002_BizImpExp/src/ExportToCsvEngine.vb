' Exports the rows of dtSource to a user-chosen text file, one line per row with fields joined by
' a comma and a space, and then opens the file. DoExport asks for the path, disables the owner
' form, shows a progress form and calls ExportToFile, which writes a header line followed by the
' rows. Only String, Int32, Decimal, DateTime and Boolean columns are written. If any columns were
' registered through AddColumnProperties, only those columns are exported, and the header uses
' their target names. dtSource must be set before either public method is called.
Imports System.Data
Imports System.Data.OleDb
Imports System.IO

Public Class ExportToCsvEngine
    Public SeparatorChr As String = ","
    Public DateTimeFormats() As String = {"dd/MM/yy", "yy/MM/dd", "MM/dd/yy"}
    Public OpenFileDialogFilter As String = "Text Files (*.txt)|*.txt|Comma Delimited Files (*.csv)|*.csv|All Files (*.*)|*.*"
    Public dtSource As DataTable
    Public RowGuidColName As String = "RowGuid"
#Region "Internal Classes"
    Private Class ColumnInfo
        Public ColGuid As Guid
        Public ColName As String
        Public ColHeaderText As String
        Public ColRequired As Boolean
        Public ColTargetHeaderName As String
        Public ColTargetHeaderIndex As Integer
    End Class
#End Region
    ''' <summary>
    ''' Keyed by column name, so registering the same name twice makes Dictionary.Add throw; any
    ''' entry at all switches the export into custom-columns mode.
    ''' </summary>
    Private ColInfo As New Dictionary(Of String, ColumnInfo)
    Private progressBar As New ProgressBar
    Private myOwner As Form
    Private filePath As String
    Private CustomColumnsMode As Boolean
    Sub New(owner As Form)
        myOwner = owner
    End Sub
    Public Sub AddColumnProperties(name As String, targetHeader As String)
        ' An unknown column name only raises a message box, and the entry is still added; it then
        ' matches no column and is never written.
        If Not dtSource.Columns.Contains(name) Then MsgBox("Column name property not valid!")
        Dim GuidVal As New Guid
        Dim success As Boolean = Guid.TryParse(name, GuidVal)
        Dim newCol As New ColumnInfo
        With newCol
            ' ColGuid stays Guid.Empty unless the column name itself parses as a GUID.
            If success Then .ColGuid = GuidVal Else .ColGuid = Guid.Empty
            .ColName = name
            .ColTargetHeaderName = targetHeader
        End With
        ColInfo.Add(name, newCol)
    End Sub
    Public Sub DoExport()
        Using SaveDlg As New System.Windows.Forms.SaveFileDialog
            With SaveDlg
                .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                .Filter = OpenFileDialogFilter
                .CheckPathExists = True
                .DefaultExt = "csv"
                .ValidateNames = True
                .Title = "Export Table to Text File"
                .AddExtension = True
                .OverwritePrompt = True
                If .ShowDialog = DialogResult.OK Then filePath = .FileName Else Exit Sub
            End With
        End Using
        ' The export runs on the UI thread, so the owner is disabled to block input, and the
        ' DoEvents call below lets the progress form paint before the blocking loop starts.
        myOwner.Enabled = False
        ' A closed progress form is disposed, so a later export makes a new one.
        If progressBar.IsDisposed Then progressBar = New ProgressBar
        With progressBar
            .myProgressBar.Minimum = 0
            .myProgressBar.Maximum = dtSource.Rows.Count
            .StartPosition = FormStartPosition.Manual
            ' Centres the form on the owner, using the progress form's size before it is resized
            ' to 400 by 60, and clamps negative positions to 0.
            .Left = Math.Max(myOwner.Left + CInt(myOwner.Width / 2) - CInt(progressBar.Width / 2), 0)
            .Top = Math.Max(myOwner.Top + CInt(myOwner.Height / 2) - CInt(progressBar.Height / 2), 0)
            .Width = 400
            .Height = 60
            .Show(myOwner)
        End With
        Application.DoEvents()
        Dim exported As Boolean = ExportToFile(dtSource, filePath)
        progressBar.Close()
        myOwner.Enabled = True
        If exported Then OpenNotepadProcess(filePath)
    End Sub
    Private Function ExportToFile(ByRef DT As DataTable, filePath As String) As Boolean
        ' Recomputed on every call, so the mode always follows the current ColInfo contents.
        If ColInfo.Count > 0 Then CustomColumnsMode = True Else CustomColumnsMode = False
        Dim types() As Type = {Type.GetType("System.String"), Type.GetType("System.Int32"), Type.GetType("System.Decimal"), Type.GetType("System.DateTime"), Type.GetType("System.Boolean")}
        Dim SepChr As String = ", "
        Dim writer As StreamWriter = Nothing
        Dim myLine, myTemp As String
        Dim i, j, RowCount As Integer
        Dim counter As Integer = 0
        Dim total As Integer = 0
        Try
            writer = New StreamWriter(filePath, False, System.Text.Encoding.Unicode)
            myLine = ""
            ' write column names
            For Each col As DataColumn In DT.Columns
                If CustomColumnsMode Then
                    ' Header order follows DT.Columns, not the order in which columns were
                    ' registered.
                    If ColInfo.Keys.Contains(col.ColumnName) AndAlso types.Contains(col.DataType) Then
                        If types.Contains(col.DataType) Then
                            If myLine = "" Then myLine &= ColInfo(col.ColumnName).ColTargetHeaderName Else myLine &= SepChr & ColInfo(col.ColumnName).ColTargetHeaderName
                        End If
                    End If
                Else
                    If types.Contains(col.DataType) Then
                        If myLine = "" Then myLine &= col.ColumnName Else myLine &= SepChr & col.ColumnName
                    End If
                End If
            Next

            writer.WriteLine(myLine)
            ' output rows
            If DT.Rows.Count > 0 Then

                RowCount = DT.Rows.Count
                For j = 0 To RowCount - 1
                    myLine = ""
                    For i = 0 To DT.Columns.Count - 1
                        If types.Contains(DT.Columns(i).DataType) Then

                            ' Uses the same type and column tests as the header loop, so each
                            ' field lines up under its header.
                            If (CustomColumnsMode = False) OrElse ColInfo.Keys.Contains(DT.Columns(i).ColumnName) Then
                                If Not IsDBNull(DT(j)(i)) Then
                                    Select Case DT.Columns(i).DataType.ToString
                                        Case "System.String", "System.Decimal", "System.Int32"
                                            myTemp = Trim(DT(j)(i).ToString)
                                        Case "System.Boolean"
                                            ' Booleans are written as 1 or 0.
                                            myTemp = Convert.ToByte(DT(j)(i)).ToString
                                        Case "System.DateTime"
                                            ' Keeps minutes and drops seconds; "/" in a custom
                                            ' format is replaced by the current culture's date
                                            ' separator.
                                            myTemp = CDate(DT(j)(i)).ToString("yyyy/MM/dd HH:mm")
                                        Case Else
                                            myTemp = "???"
                                    End Select
                                    ' Turns "Smith, John" into "Smith: John", so the value cannot
                                    ' be mistaken for two fields; a comma without a following
                                    ' space is kept.
                                    myTemp = myTemp.Replace(SepChr, ": ")
                                Else
                                    ' A null value yields an empty field, which keeps the
                                    ' following fields in position.
                                    myTemp = ""
                                End If
                                If myLine = "" Then myLine = myTemp Else myLine &= SepChr & myTemp
                            End If
                        End If

                    Next
                    writer.WriteLine(myLine)
                    counter += 1
                    ' Updates only on every tenth row, showing that row's index, so after 10 rows
                    ' it shows 9; the last few rows are never shown.
                    If counter = 10 Then counter = 0 : progressBar.myProgressBar.Value = j

                Next

            End If
            MsgBox("Export completed successfully.", MsgBoxStyle.Information, My.Application.Info.Title)

        Catch ex As Exception
            ' Returning False stops DoExport from opening the file, and the Finally block still
            ' closes the writer, so a partly written file stays on disk.
            MsgBox("Export procedure internal error!" & vbCrLf & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
            Return False

        Finally
            If Not writer Is Nothing Then
                writer.Close()
                writer.Dispose()
            End If
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Hands the path to the shell, which opens it with the program associated with its extension;
    ''' any failure returns False instead of throwing.
    ''' </summary>
    Public Function OpenNotepadProcess(ByVal FilePath As String) As Boolean
        Try
            Process.Start(FilePath)
            Return True
        Catch
            Return False
        End Try
    End Function
End Class
