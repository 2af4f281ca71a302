' Deletes a list, a category list, a list view, or a data row's linked records from the local
' database, one table at a time, through a SqlCeHelper created for each call. List and view
' deletions are wrapped in BeforeRemoval and AfterRemoval, which refresh the tree master data.
' Category-list and row deletions skip those steps.
Imports System.Data.SqlClient

Public Class DataRemovalHelper
  Public Shared Sub DeleteList(listGuid As Guid)
    Dim sch As New BizSqlHelpers.SqlCeHelper(DbManager.DbConnStr, AppVars.PowerMode)

    ' Runs the tree and table-helper updates before anything is dropped, while the list's rows
    ' still exist.
    BeforeRemoval()
    ' The list's own data sits in a table named by its GUID string, so the whole table is dropped
    ' rather than its rows deleted.
    sch.DropTable(listGuid.ToString)
    sch.DeleteDataRows("TreeInfo", "NodeObjectGuid", listGuid)
    sch.DeleteDataRows("ListInfo", "ListGUID", listGuid)
    sch.DeleteDataRows("ListViewInfo", "ListGUID", listGuid)
    sch.DeleteDataRows("ColInfo", "ColListGuid", listGuid)
    sch.DeleteDataRows("ColViewInfo", "ListGUID", listGuid)
    sch.DeleteDataRows("FieldViewInfo", "ListGUID", listGuid)
    sch.DeleteDataRows("CardInfo", "ListGUID", listGuid)
    ' Links are cleared from both sides: rows where this list holds the link and rows where it is
    ' the linked target.
    sch.DeleteDataRows("CellLinks", "ListGUID", listGuid)
    sch.DeleteDataRows("CellLinks", "LinkedListGuid", listGuid)
    sch.DeleteDataRows("Attachments", "AttListGuid", listGuid)
    AfterRemoval()
  End Sub
  Public Shared Sub DeleteCatList(catListGuid As Guid)
    Dim sch As New BizSqlHelpers.SqlCeHelper(DbManager.DbConnStr, AppVars.PowerMode)
    sch.DeleteDataRows("CategoriesAndChecklists", "CatListGUID", catListGuid)
    sch.DeleteDataRows("CatListInfo", "CatListGUID", catListGuid)
    sch.DeleteDataRows("TreeInfo", "NodeObjectGuid", catListGuid)
  End Sub

  Public Shared Sub DeleteListView(viewGuid As Guid)
    Dim sch As New BizSqlHelpers.SqlCeHelper(DbManager.DbConnStr, AppVars.PowerMode)
    BeforeRemoval()
    sch.DeleteDataRows("TreeInfo", "NodeGUID", viewGuid)
    sch.DeleteDataRows("ListViewInfo", "ViewGUID", viewGuid)
    sch.DeleteDataRows("ColViewInfo", "ViewGuid", viewGuid)
    sch.DeleteDataRows("FieldViewInfo", "ViewGuid", viewGuid)
    sch.DeleteDataRows("CardInfo", "ViewGUID", viewGuid)
    AfterRemoval()
  End Sub

  Public Shared Sub DeleteDataRowLinkedInfo(rowGuid As Guid)
    Dim sch As New BizSqlHelpers.SqlCeHelper(DbManager.DbConnStr, AppVars.PowerMode)
    ' As in DeleteList, links are removed whether the row is the source or the linked row.
    sch.DeleteDataRows("CellLinks", "RowGUID", rowGuid)
    sch.DeleteDataRows("CellLinks", "LinkedRowGuid", rowGuid)
    sch.DeleteDataRows("Attachments", "AttRowGuid", rowGuid)
  End Sub

  Private Shared Sub BeforeRemoval()
    TreeData.UpdateMasterData()
    My.Forms.MainWindow.MyListViewCtrl.MyEngine.myTableHelper.Update()
  End Sub
  Private Shared Sub AfterRemoval()
    TreeData.UpdateMasterData()
  End Sub
End Class
