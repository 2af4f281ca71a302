' Runs a delayed, cancellable text search over the notes of a list's rows, and marks each matching
' row by setting its RowFlag column to True. BeginSearchAsync shows the progress UI and restarts a
' two-second timer. When the timer fires, all flags are cleared and the BackgroundWorker gets a
' snapshot of the table, the column info and the search text. DoWork reports progress and each
' match's RowGuid. ProgressChanged turns those into flags. RunWorkerCompleted hides the progress
' bar and starts the search again when the run was cancelled or RepeatRequest is set.
Imports System.ComponentModel
Public Class ListSearchEngine
    Const TmrIntervalSecs As Byte = 2
    Private WithEvents Tmr As New Timer
    Public WithEvents Binding As New BindingSource
    Public WithEvents BW As New BackgroundWorker
    Public myDataTable As DataTable
    Public myDataHelper As BizSqlHelpers.SqlCeDataHelper
    Private LVC As ListViewControl
    ''' <summary>
    ''' Set when a search is requested while the worker is still scanning; the completion handler
    ''' clears it and runs one more search.
    ''' </summary>
    Private RepeatRequest As Boolean
    Public SearchText As String

    Public Sub New(ownerLVC As ListViewControl)
        LVC = ownerLVC
        BW.WorkerReportsProgress = True
        BW.WorkerSupportsCancellation = True
        myDataTable = ownerLVC.MyEngine.myDataTable
    End Sub

    ''' <summary>
    ''' Called with no argument, it keeps the previous SearchText, so the completion handler can
    ''' rerun the last search. The parameter hides the field of the same name, hence Me.
    ''' </summary>
    Public Sub BeginSearchAsync(Optional searchText As String = "|||")
        ' Passing exactly "|||" also keeps the previous text, the same as passing nothing.
        If searchText <> "|||" Then Me.SearchText = searchText
        'Turn on progress bar
        With MainWindow.tsProgressBar
            .Visible = True
            .Minimum = 0
            .Maximum = 100
        End With
        With MainWindow.tsslStatus
            .Visible = True
            .Text = "Searching..."
        End With
        ' Stopping and restarting resets the countdown, so calls that come within two seconds of
        ' each other, such as one per keystroke, lead to a single scan two seconds after the last
        ' call.
        Tmr.Interval = TmrIntervalSecs * 1000
        Tmr.Stop()
        Tmr.Start()
        ' A running scan is told to cancel; its completion handler then calls BeginSearchAsync
        ' again so the latest SearchText is searched.
        If BW.IsBusy Then
            BW.CancelAsync()
            RepeatRequest = True
        End If
    End Sub

    Private Sub Tmr_Tick(sender As Object, e As EventArgs) Handles Tmr.Tick
        Tmr.Stop()
        Tmr.Enabled = False
        Dim args As New arg
        args.dt = myDataTable
        args.dtci = LVC.dtColInfo
        args.t = SearchText
        ' Flags are cleared before the new scan starts, so only rows found by this scan end up
        ' flagged.
        For Each dr As DataRow In LVC.MyEngine.myDataTable.Rows
            dr("RowFlag") = False
        Next
        ' If the previous worker is still winding down, nothing starts here; the rerun comes from
        ' RunWorkerCompleted.
        If Not BW.IsBusy Then BW.RunWorkerAsync(args)
    End Sub

    ''' <summary>
    ''' Carries the inputs given to RunWorkerAsync into DoWork: the data table, the column info
    ''' table and the search text.
    ''' </summary>
    Private Class arg
        Public dt As DataTable
        Public dtci As DataTable
        Public t As String
    End Class
    Private Sub BW_DoWork(sender As Object, e As DoWorkEventArgs) Handles BW.DoWork
        'Worker thread
        Dim w As BackgroundWorker = sender
        Dim p As arg = CType(e.Argument, arg)
        Dim c As Integer
        ' An empty table gives -1, so the scan loop is skipped.
        Dim last As Integer = p.dt.Rows.Count - 1
        If last >= 0 Then
            For i As Integer = 0 To last
                Dim row As DataRow = p.dt(i)
                c += 1
                ' Progress is reported every 10 rows as 100 * i \ last with integer division; for
                ' 250 rows (last = 249), i = 9 gives 900 \ 249 = 3. Math.Max keeps the divisor at
                ' 1 or more when last is 0.
                If c = 10 Then
                    c = 0
                    w.ReportProgress(100 * i \ Math.Max(last, 1))
                End If
                For Each crow As DataRow In p.dtci.Rows
                    ' Only columns whose ColType is Note are searched, and only when the cell is
                    ' not null; the column name is the info row's ColGuid.
                    If Not IsDBNull(crow("ColType")) AndAlso CInt(crow("ColType")) = ColTypesEnum.Note AndAlso Not IsDBNull(row(crow("ColGuid").ToString)) Then
                        ' The cell holds the note's text preview; RTF bytes are read as RTF.
                        Dim cell As Object = row(crow("ColGuid").ToString)
                        Dim s As String = If(TypeOf cell Is Byte(), GrabNoteText(CType(cell, Byte())), cell.ToString)
                        If s.Length > 0 Then
                            ' CompareMethod.Text makes the match case-insensitive; InStr returns 0
                            ' when the text is absent, and an empty search text matches every
                            ' non-empty note.
                            If InStr(s, p.t, CompareMethod.Text) > 0 Then
                                'found 
                                w.ReportProgress(100 * i \ Math.Max(last, 1), CType(row("RowGuid"), Guid))
                            End If
                        End If
                    End If
                Next
                ' Cancellation is checked once per row, after all of that row's note columns.
                If w.CancellationPending Then
                    e.Cancel = True
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Loads the RTF bytes into a temporary RichTextBox to get plain text; an empty array or any
    ''' load error returns an empty string, which the caller then skips.
    ''' </summary>
    Private Function GrabNoteText(bt As Byte()) As String
        If bt.Length = 0 Then Return String.Empty
        Dim s As System.IO.MemoryStream
        Dim rt As New RichTextBox
        Try
            s = New System.IO.MemoryStream(bt)
            rt.LoadFile(s, RichTextBoxStreamType.RichText)
            Return rt.Text
        Catch ex As Exception
            Return ""
        Finally
            rt = Nothing
            s = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Called for both the every-10-rows reports and the matches; only matches carry a Guid in
    ''' UserState.
    ''' </summary>
    Private Sub BW_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles BW.ProgressChanged
        MainWindow.tsProgressBar.Value = e.ProgressPercentage
        If e.UserState IsNot Nothing Then
            'One row was found
            Dim row As DataRow = LVC.MyEngine.myDataTable.Rows.Find(CType(e.UserState, Guid))
            If row IsNot Nothing Then
                row("RowFlag") = True
            End If
        End If
    End Sub

    Private Sub BW_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BW.RunWorkerCompleted
        Tmr.Stop()
        Tmr.Enabled = False
        MainWindow.tsProgressBar.Visible = False
        With MainWindow.tsslStatus
            .Visible = True
            .Text = "Ready"
        End With
        ' A close requested while a search was running is carried out here, once the worker has
        ' finished.
        If MainWindow.ReqTermination Then MainWindow.Close()
        ' A cancelled run restarts the search; an error is shown only in PowerMode.
        If e.Cancelled Then
            BeginSearchAsync()
        ElseIf e.Error IsNot Nothing Then
            If AppVars.PowerMode Then MsgBox("LE BW Error: " & e.Error.ToString)
        ElseIf RepeatRequest Then
            RepeatRequest = False
            BeginSearchAsync()
        End If
    End Sub
End Class
