' Reads, saves and deletes rows of the CellLinks table for one list column. Rows are found either
' by the row that holds the link (RowGUID) or by the row it points to (LinkedRowGUID). Both reads
' refill dtCellLinks through the table helper, and UpdateCellLinks writes that table back. Deletes
' go straight to the database through a second helper. Each public method makes up to two attempts
' and returns False only when both throw; error boxes appear only when AppVars.PowerMode is set.
Imports BizSqlHelpers

Public Class CellLinksData
    Public MyConnStr As String
    Private thCellLinks As SqlCeTableHelper
    Public dtCellLinks As DataTable
    Private sqlCehelper As SqlCeHelper

    Public Sub New(ByVal constr As String)
        MyConnStr = constr
        thCellLinks = New SqlCeTableHelper(constr, "CellLinks", False, Not AppVars.PowerMode)
        dtCellLinks = thCellLinks.DataTable
        sqlCehelper = New SqlCeHelper(constr, Not AppVars.PowerMode)
    End Sub

    ''' <summary>
    ''' Example: if attempt 1 throws, a box naming "Attempt: 1" may appear and Continue For moves on
    ''' to i = 1. If that attempt succeeds, success becomes True and Exit For ends the loop; if it
    ''' also throws, the loop ends and False is returned.
    ''' </summary>
    Public Function FeedCellLinksByLinkedEntries(ByVal listGuid As Guid, ByVal colGuid As Guid, ByVal rowGuid As Guid) As Boolean
        Dim success As Boolean = False
        For i As Integer = 0 To 1
            Try
                Dim sql As String = String.Format("SELECT * FROM CellLinks WHERE ([ColGUID] = '{0}') AND ([RowGUID] = '{1}') AND ([ListGUID] = '{2}')", colGuid, rowGuid, listGuid)
                thCellLinks.ExecuteSelectSql(sql, True)
                success = True
            Catch e As Exception
                If AppVars.PowerMode Then
                    MsgBox("Loading data from database failed ! (Error: CellLinks1, Attempt: " + (i + 1).ToString + ")" & vbCrLf & e.ToString, MsgBoxStyle.Critical, My.Application.Info.Title)
                End If
                Continue For
            End Try
            ' Reached only when the Try block finished without an exception, so a success skips
            ' the second attempt.
            Exit For
        Next
        Return success
    End Function

    Public Function FeedCellLinksByParents(ByVal sourceListGuid As Guid, ByVal colGuid As Guid, ByVal linkedrowGuid As Guid) As Boolean
        Dim success As Boolean = False
        For i As Integer = 0 To 1
            Try
                ' Uses the same filter as FeedCellLinksByLinkedEntries, except that it matches
                ' LinkedRowGUID, so it finds links whose target is the given row.
                Dim sql As String = String.Format("SELECT * FROM CellLinks WHERE ([ColGUID] = '{0}') AND ([LinkedRowGUID] = '{1}') AND ([ListGUID] = '{2}')", colGuid, linkedrowGuid, sourceListGuid)
                thCellLinks.ExecuteSelectSql(sql, True)
                success = True
            Catch e As Exception
                If AppVars.PowerMode Then
                    MsgBox("Loading data from database failed ! (Error: CellLinks2, Attempt: " + (i + 1).ToString + ")" & vbCrLf & e.ToString, MsgBoxStyle.Critical, My.Application.Info.Title)
                End If
                Continue For
            End Try
            Exit For
        Next
        Return success
    End Function

    Public Function UpdateCellLinks() As Boolean
        Dim success As Boolean = False
        For i As Integer = 0 To 1
            Try
                ' Saves the pending changes in dtCellLinks, whether they came from either feed
                ' method or from edits by callers.
                thCellLinks.Update()
                success = True
            Catch e As Exception
                If AppVars.PowerMode Then
                    MsgBox("Saving data to database failed ! (Error: 1, Attempt: " + (i + 1).ToString + ")", MsgBoxStyle.Critical, My.Application.Info.Title)
                End If
                Continue For
            End Try
            Exit For
        Next
        Return success
    End Function

    Public Function DeleteCellLinks(ByVal listGuid As Guid, ByVal colGuid As Guid, ByVal rowGuid As Guid) As Boolean
        Dim success As Boolean = False
        For i As Integer = 0 To 1
            Try
                Dim sql As String = String.Format("DELETE FROM CellLinks WHERE ([ColGUID] = '{0}') AND ([RowGUID] = '{1}') AND ([ListGUID] = '{2}')", colGuid, rowGuid, listGuid)
                ' Runs directly against the database and leaves dtCellLinks untouched, so rows
                ' already loaded there stay until the next feed.
                sqlCehelper.ExecuteNonQuerySql(sql)
                success = True
            Catch e As Exception
                If AppVars.PowerMode Then
                    MsgBox("Delete data from database failed ! (Error: CellLinks4, Attempt: " + (i + 1).ToString + ")" & vbCrLf & e.ToString, MsgBoxStyle.Critical, My.Application.Info.Title)
                End If
                Continue For
            End Try
            Exit For
        Next
        Return success
    End Function
End Class
