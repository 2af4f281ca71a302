' Loads and saves rows of the CellLinks table through one table helper and exposes that helper's
' DataTable for binding. Each feed method loads a selection into that table, and UpdateCellLinks
' writes edits back. A failure in any of them shows a message box instead of passing the exception
' on.
Imports BizSqlHelpers

Public Class EditDetailsData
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


    Public Sub FeedCellLinksByLinkedRowGuid(ByVal ColGuidPar As Guid, ByVal RowGuidPar As Guid, ByVal ListGuidPar As Guid)
        Try
            ' Selects links that match the column, RowGUID and list. Each id is formatted into
            ' quoted SQL text in Guid's default hyphenated form.
            Dim msSQL As String = String.Format("SELECT * FROM CellLinks WHERE ([ColGUID] = '{0}') AND ([RowGUID] = '{1}') AND ([ListGUID] = '{2}')", ColGuidPar, RowGuidPar, ListGuidPar)
            thCellLinks.ExecuteSelectSql(msSQL, True)
        Catch ex As Exception
            MsgBox("Loading data from database failed !", MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub


    Public Sub FeedCellLinksByParentRowGuid(ByVal ColGuidPar As Guid, ByVal ListGuidPar As Guid, ByVal LinkedRowGuidPar As Guid)
        Try
            ' Same as the method above, but matches on LinkedRowGUID in place of RowGUID.
            Dim msSQL As String = String.Format("SELECT * FROM CellLinks WHERE ([ColGUID] = '{0}') AND ([LinkedRowGUID] = '{1}') AND ([ListGUID] = '{2}')", ColGuidPar, LinkedRowGuidPar, ListGuidPar)
            thCellLinks.ExecuteSelectSql(msSQL, True)
        Catch ex As Exception
            MsgBox("Loading data from database failed !", MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub


    Public Sub UpdateCellLinks()
        Try
            thCellLinks.Update()
        Catch ex As Exception
            MsgBox("Internal sql error:" & ex.ToString)
            Exit Sub
        End Try
    End Sub


End Class
