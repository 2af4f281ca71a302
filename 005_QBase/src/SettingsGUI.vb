''' <summary>
''' A settings form tied to the TreeStyle parameter. Load shows the stored index, or 0 when it is
''' missing or not numeric. EventLock stays set until then, so that first selection is not written
''' back.
''' </summary>
Public Class SettingsGUI
    Dim EventLock As Boolean = True
    Private Sub SettingsGUI_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = Color.White
        TreeData.UpdateMasterData()
        Dim selIdx As Integer = 0
        Integer.TryParse(TreeData.GetDbParamAsString("TreeStyle"), selIdx)
        cbTreeStyle.SelectedIndex = selIdx
        EventLock = False
    End Sub


    Private Sub cbTreeStyle_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbTreeStyle.SelectedIndexChanged
        If EventLock Then Exit Sub
        TreeData.SetDbParam("TreeStyle", cbTreeStyle.SelectedIndex.ToString, False)
    End Sub
End Class
