' Loads image thumbnails for a grid's attachment columns in the background, one cell at a time.
' RegisterImageRequest marks a cell as pending in CellStore. A 200 ms timer then scans the pending
' cells, drops any far from the visible rows, and starts the BackgroundWorker for one unloaded
' cell. The worker reads the cell's first attachment and scales it to the row height. On
' completion the image is stored and the cell repainted, or the cell is marked failed so it is not
' retried. LoadGeneration lets results from before a clear be discarded.
Imports System.Collections.Concurrent
Imports BizSqlHelpers
Imports BizImpExpLib
Imports System.IO
Imports System.Data.OleDb

Public Class ListImageColumnHelper
  Public MyLVC As ListViewControl
  Public WithEvents MyDGV As DataGridView
  Public MyDT As DataTable
  Public WithEvents BW As New System.ComponentModel.BackgroundWorker
  Private WithEvents Tmr As New Timer
#Disable Warning BC40008 ' Type or member is obsolete
  ''' <summary>
  ''' Keyed by (row index, column index). The value stays Nothing until a thumbnail has loaded.
  ''' </summary>
  Public CellStore As New Dictionary(Of Tuple(Of Integer, Integer), Drawing.Image)
#Enable Warning BC40008 ' Type or member is obsolete
  Private thAttachments As New SqlCeTableHelper(DbManager.DbConnStr, "Attachments", False, Not AppVars.PowerMode)
  Private dtAttachments As DataTable = thAttachments.DataTable
  Private drAttachments As DataRow
  Private ReqHeight As Integer
  ''' <summary>
  ''' Cells whose load errored or produced no image. The timer skips them until a reset or a clear
  ''' removes them.
  ''' </summary>
  Private FailedCells As New HashSet(Of Tuple(Of Integer, Integer))
  Private LoadGeneration As Integer
  Private RunGeneration As Integer
  ''' <summary>
  ''' Only one worker runs at a time, so this single key identifies the cell being loaded.
  ''' </summary>
  Private RunKey As Tuple(Of Integer, Integer)
  Public Sub New(ByVal lvc As ListViewControl)
    MyLVC = lvc
    MyDGV = lvc.MyDGV
    BW.WorkerReportsProgress = False
    BW.WorkerSupportsCancellation = False
    ' Thumbnails are 4 pixels shorter than the row template, never below zero. For example, a row
    ' height of 24 gives 20.
    ReqHeight = Math.Max(MyLVC.MyDGV.RowTemplate.Height - 4, 0)
    ' The three-part key lets BW_DoWork find an attachment by column, row and index with
    ' Rows.Find.
    thAttachments.SetPrimaryKey(New String() {"AttColGuid", "AttRowGuid", "AttIndex"}, True)
    MyDT = MyLVC.MyEngine.myDataTable
    Tmr.Interval = 200
    Tmr.Start()
  End Sub

  Public Sub RegisterImageRequest(rowIx As Integer, colIx As Integer, ByRef imgObj As Object, Optional reset As Boolean = False)
    'find rowguid
    'find attachment guid
    Dim mimg As System.Drawing.Image = Nothing
    ' A cached image is handed back through imgObj. With reset, the cached image and failure mark
    ' are cleared so the cell loads again.
    If CellStore.ContainsKey(Tuple.Create(rowIx, colIx)) Then
      If reset Then
        CellStore.Item(Tuple.Create(rowIx, colIx)) = Nothing
        FailedCells.Remove(Tuple.Create(rowIx, colIx))
        mimg = Nothing
      Else
        mimg = CellStore.Item(Tuple.Create(rowIx, colIx))
        If mimg IsNot Nothing Then
          imgObj = mimg
        End If
      End If
    Else
      CellStore.Add(Tuple.Create(rowIx, colIx), Nothing)
      FailedCells.Remove(Tuple.Create(rowIx, colIx))
    End If

    ' While no image is cached, imgObj gets the raw cell value from the data table, with DBNull
    ' becoming Nothing. The timer is restarted to pick up the request. Column names must parse as
    ' GUIDs.
    If mimg Is Nothing Then
      Dim rowGuid As Guid = MyLVC.MyDGV.Item("RowGuid", rowIx).Value
      Dim attcolguid As Guid = Guid.Parse(MyLVC.MyDGV.Columns(colIx).Name)
      Dim x = MyDT.Rows.Find(rowGuid)(attcolguid.ToString)
      If IsDBNull(x) Then
        imgObj = Nothing
      Else
        imgObj = x
      End If
      Tmr.Start()
    End If
  End Sub
  ''' <summary>
  ''' Any load still running is dropped when it completes, because it belongs to an earlier load.
  ''' </summary>
  Public Sub ClearImageRequests()
    Tmr.Stop()
    CellStore.Clear()
    FailedCells.Clear()
    LoadGeneration += 1
  End Sub

  Private Sub Tmr_Tick(sender As Object, e As EventArgs) Handles Tmr.Tick
    Tmr.Stop()
    If MyLVC.IsDisposed OrElse MyLVC.Disposing Then Exit Sub
    Dim mCount As Integer = CellStore.Count
    If mCount = 0 Then Exit Sub

    Dim blnRestart As Boolean = False
    ' Entries are taken by position and removed inside the loop, so the scan runs from the last
    ' index down.
    For ix As Integer = mCount - 1 To 0 Step -1
      Dim kvp As KeyValuePair(Of Tuple(Of Integer, Integer), Drawing.Image) = CellStore.ElementAt(ix)
      Dim rowIx As Integer = kvp.Key.Item1
      Dim colIx As Integer = kvp.Key.Item2
      Dim firstRowOfCurView As Integer = MyDGV.FirstDisplayedScrollingRowIndex
      Dim rowCount As Integer = MyDGV.Rows.Count
      ' A stored row index past the grid's end means the rows changed. Every request is dropped
      ' and the generation bumped. The timer stays stopped until a new request arrives.
      If rowIx > rowCount - 1 Then
        CellStore.Clear()
        FailedCells.Clear()
        LoadGeneration += 1
        blnRestart = False
        Exit For
      End If

      ' Keeps cells that are shown or near the top visible row. With a first row of 100, rows 81
      ' to 159 qualify.
      If MyDGV.Item(colIx, rowIx).Displayed OrElse (rowIx > firstRowOfCurView - 20 AndAlso rowIx < firstRowOfCurView + 60) Then
        ' A pending cell keeps the timer polling. A new load starts only when the worker is idle.
        If kvp.Value Is Nothing AndAlso Not FailedCells.Contains(kvp.Key) Then
          blnRestart = True
          If Not BW.IsBusy Then
            Dim rowGuid As Guid = MyLVC.MyDGV.Item("RowGuid", rowIx).Value
            Dim attcolguid As Guid = Guid.Parse(MyLVC.MyDGV.Columns(colIx).Name)
            RunKey = kvp.Key
            RunGeneration = LoadGeneration
            BW.RunWorkerAsync(Tuple.Create(rowIx, colIx, rowGuid, attcolguid))
          End If
        End If
      Else
        ' Cells out of range are forgotten and must be requested again.
        CellStore.Remove(Tuple.Create(rowIx, colIx))
        FailedCells.Remove(Tuple.Create(rowIx, colIx))
      End If
    Next
    If blnRestart Then Tmr.Start()
  End Sub

  Private Sub BW_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BW.DoWork
    'read attachment (image)
    Dim thumbnail As Drawing.Image = Nothing
    Dim args As Tuple(Of Integer, Integer, Guid, Guid) = e.Argument
    thAttachments.FillByParams("SELECT * FROM [Attachments] WHERE ([AttColGuid] = @p1 AND [AttRowGuid] = @p2)",
                           New Object() {args.Item4, args.Item3}, True)

    ' Only the attachment with index 0 is used for the thumbnail.
    drAttachments = dtAttachments.Rows.Find(New Object() {args.Item4, args.Item3, 0})
    If drAttachments IsNot Nothing Then
      If thumbnail Is Nothing OrElse (thumbnail.Height < ReqHeight - 1) Then
        If Not IsDBNull(drAttachments("AttContentBytes")) Then
          Dim imgdat As Byte() = CType(drAttachments("AttContentBytes"), Byte())
          If imgdat.Length > 0 Then
            Dim img = StreamConvertHelper.BytesToImage(imgdat)
            If img IsNot Nothing Then
              ' Width keeps the aspect ratio. A 400×200 image at a required height of 20 becomes
              ' 40×20.
              Dim w As Integer = ReqHeight * (img.Width / img.Height)
              thumbnail = img.GetThumbnailImage(w, ReqHeight, Nothing, IntPtr.Zero)
              img.Dispose()
            End If
          End If
        End If
      End If
    End If
      e.Result = Tuple.Create(Of Integer, Integer, Drawing.Image)(args.Item1, args.Item2, thumbnail)
  End Sub
  Private Sub BW_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW.RunWorkerCompleted
    If MyLVC.IsDisposed OrElse MyLVC.Disposing Then Exit Sub
    ' Results started before a clear belong to an older generation and are ignored.
    If RunGeneration <> LoadGeneration Then Exit Sub
    If e.Error IsNot Nothing OrElse e.Result Is Nothing Then
      FailedCells.Add(RunKey)
      Exit Sub
    End If

    Dim args As Tuple(Of Integer, Integer, Drawing.Image) = e.Result
    If e.Error Is Nothing Then
      If args.Item3 IsNot Nothing Then
        ' If the timer removed the cell while it loaded, the image is dropped.
        If CellStore.ContainsKey(Tuple.Create(args.Item1, args.Item2)) Then
          CellStore.Item(Tuple.Create(args.Item1, args.Item2)) = args.Item3
          MyLVC.MyDGV.UpdateCellValue(args.Item2, args.Item1)
        End If
      Else
        FailedCells.Add(RunKey)
      End If
    End If
  End Sub
  Public Function ThumbnailCallback() As Boolean
    Return False
  End Function
End Class
