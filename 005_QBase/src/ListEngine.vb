' Loads rows of a SQL CE table into a DataTable on a BackgroundWorker and binds the result to a
' BindingSource. Initialize must run first to create the table helper. The Load overloads set
' private flags choosing a full fill, a filtered select or per-guid fills, and then call
' StartAsyncLoad, whose worker reads those flags. A request made while the worker is busy sets
' RepeatRequest, and the completion handler then reruns the load with the latest settings instead
' of binding the stale result.
Imports BizSqlHelpers
Imports System.ComponentModel

Public Class ListEngine

    ''' <summary>
    ''' RowGuidColName is both the parameter column for per-guid fills and the primary key set after
    ''' loading.
    ''' </summary>
    Public Const RowSpecialSortOrderColName As String = "RowSpecialSort"

    Public Const RowFlagColName As String = "RowFlag"
    Public Const RowGuidColName As String = "RowGuid"
    Public Const RowColorColName As String = "RowColorInt"
    Public Const RowIconColName As String = "RowIconKey"

    Public WithEvents Binding As New BindingSource
    Public WithEvents BW As New BackgroundWorker

    Public myTableHelper As SqlCeTableHelper
    Public myDataTable As DataTable
    Public rowGuids As Guid() ' Rowid's of the table rows using which a list should be filled
    Private LVC As ListViewControl

    Public Sub New(ownerLVC As ListViewControl)
        LVC = ownerLVC
        ' Cancellation is not supported, so CancellationPending in DoWork stays False.
        BW.WorkerReportsProgress = False
        BW.WorkerSupportsCancellation = False
    End Sub

    Public Sub Initialize(connStr As String, tableName As String, powerMode As Boolean)
        ' Initialize used to set the MyTableHelper
        myTableHelper = New SqlCeTableHelper(connStr, tableName, False, powerMode)
        myDataTable = myTableHelper.DataTable
    End Sub

    ''' <summary>
    ''' Mode flags written on the calling thread before RunWorkerAsync and read by BW_DoWork.
    ''' </summary>
    Private RepeatRequest As Boolean
    Private SelectiveFill As Boolean
    Private ViewFilterYN As Boolean
    Private ViewFilterExpr As String
    Private DoClearBeforeFill As Boolean

    Public Sub Load()
        SelectiveFill = False
        ViewFilterYN = False
        StartAsyncLoad()
    End Sub

    ''' <summary>
    ''' The filter text is placed verbatim inside the WHERE clause of the select.
    ''' </summary>
    Public Sub Load(filterExpr As String)
        SelectiveFill = False
        ViewFilterYN = True
        DoClearBeforeFill = DoClearBeforeFill
        ViewFilterExpr = filterExpr
        StartAsyncLoad()
    End Sub

    ''' <summary>
    ''' Loads only the rows whose RowGuid is in the array, optionally clearing the table first.
    ''' </summary>
    Public Sub Load(ByVal rowGuids As Guid(), ByVal clearBeforeFill As Boolean)
        SelectiveFill = True
        ViewFilterYN = False
        DoClearBeforeFill = clearBeforeFill
        Me.rowGuids = rowGuids
        StartAsyncLoad()
    End Sub

    Public Sub StartAsyncLoad()
        If myTableHelper Is Nothing Then
            MsgBox("ListEngine not initialized")
            Exit Sub
        End If

        If BW.IsBusy Then
            RepeatRequest = True
            Exit Sub
        Else
            RepeatRequest = False
        End If

        ' The binding is detached, with its filter and sort reset, before the worker changes the
        ' table on another thread, so bound controls do not react to background row changes.
        Binding.RemoveFilter()
        Binding.Sort = ""
        Binding.DataSource = Nothing
        BW.RunWorkerAsync(Me)

    End Sub

    Private Sub BW_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BW.DoWork

        Dim bgw As BackgroundWorker = CType(sender, BackgroundWorker)
        ' The engine passes itself as the argument, so mi is this instance.
        Dim mi As ListEngine = CType(e.Argument, ListEngine)

        Dim result As Boolean

        If mi.ViewFilterYN Then
            ' For example, table Items with filter "Qty > 5" gives SELECT * FROM [Items] WHERE
            ' (Qty > 5).
            Dim selectSql = String.Format("SELECT * FROM [{0}] WHERE ({1})", mi.myDataTable.TableName, mi.ViewFilterExpr)
            result = mi.myTableHelper.ExecuteSelectSql(selectSql, True)
        ElseIf mi.SelectiveFill Then
            ' Guids are filled one at a time and the loop stops at the first failure. An empty
            ' array leaves the result True with the table as is, or cleared if requested.
            result = True ' assume success
            If mi.DoClearBeforeFill Then
                mi.myDataTable.Rows.Clear()
            End If
            If mi.rowGuids.Length > 0 Then
                For Each rowGuid As Guid In mi.rowGuids
                    If Not mi.myTableHelper.FillByParam(RowGuidColName, rowGuid, False) Then
                        result = False
                        Exit For
                    End If
                Next
            End If
        Else
            result = mi.myTableHelper.Fill()
        End If

        ' A Nothing result tells the completion handler the load failed.
        If result Then
            e.Result = mi.myDataTable
        Else
            e.Result = Nothing
        End If

        If bgw.CancellationPending Then
            e.Cancel = True
        End If
    End Sub


    Private Sub BW_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BW.ProgressChanged

    End Sub


    Private Sub BW_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW.RunWorkerCompleted

        ' A pending termination request closes the main window before the result is handled.
        If MainWindow.ReqTermination Then MainWindow.Close()

        If e.Cancelled Then

        ElseIf e.Error IsNot Nothing Then
            If AppVars.PowerMode Then
                MsgBox("LE BW Error: " & e.Error.ToString)
            End If
            ' After an error the load is retried only if another request arrived meanwhile.
            If RepeatRequest Then StartAsyncLoad()

        Else
            Dim dt As DataTable = e.Result
            If dt Is Nothing Then
                MsgBox("Async Loading failed")
                If myTableHelper Is Nothing Then
                    MsgBox("nothing")
                End If
                If RepeatRequest Then StartAsyncLoad()
            Else
                If RepeatRequest Then
                    StartAsyncLoad()
                Else

                    ' The RowGuid column becomes the primary key before binding so rows can be
                    ' located by their guid.
                    dt.PrimaryKey = New DataColumn() {dt.Columns(ListEngine.RowGuidColName)}

                    Binding.DataSource = e.Result

                End If
            End If
        End If
    End Sub

End Class
