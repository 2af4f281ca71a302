''' <summary>
''' Shows the properties of one list and saves the changed name to its ListInfo row on OK.
''' </summary>
Public Class ListPropertiesDialog

    Private MyListInfoRow As DataRow

    ''' <summary>
    ''' A GUID with no ListInfo row returns Cancel without showing the dialog.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal listGuid As Guid) As DialogResult
        MyListInfoRow = TreeData.dtListInfo.Rows.Find(listGuid)
        If MyListInfoRow Is Nothing Then Return Windows.Forms.DialogResult.Cancel
        tbListName.Text = MyListInfoRow("ListName").ToString
        Return MyBase.ShowDialog(MainWindow)
    End Function

    Private Sub ListPropertiesDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Me.DialogResult <> Windows.Forms.DialogResult.OK Then Exit Sub
        ' An empty name is refused and the dialog stays open.
        If tbListName.Text.Trim = String.Empty Then
            e.Cancel = True
            tbListName.Focus()
            Exit Sub
        End If
        MyListInfoRow("ListName") = tbListName.Text
        TreeData.UpdateMasterData()
    End Sub

End Class
