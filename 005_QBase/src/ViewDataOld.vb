''' <summary>
''' Stores a connection string, a view Guid and that view's row from TreeData.dtViewInfo; an empty
''' Guid leaves all three unset.
''' </summary>
Public Class ViewDataOld
    Public MyConnStr As String
    Public MyViewGuid As Guid
    Public MyViewInfoRow As DataRow
    Public Sub New(constr As String, viewGuid As Guid, feedAllYN As Boolean)
        If viewGuid = Guid.Empty Then Exit Sub
        MyConnStr = constr
        MyViewGuid = viewGuid
        MyViewInfoRow = TreeData.dtViewInfo.Rows.Find(viewGuid)
        If feedAllYN Then FeedAll()
    End Sub

    Public Sub FeedAll()

    End Sub


End Class
