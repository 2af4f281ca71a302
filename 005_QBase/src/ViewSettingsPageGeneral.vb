' Loads one view's settings row into form controls and writes edits back into that same DataRow.
' Initialize must run first: it stores the row, fills two separate copies of the list's column
' table, binds each copy to a category combo box, and sets the controls from the row. EventLock
' starts True so the change handlers ignore events raised while the controls are being filled, and
' Initialize clears it at the end. After that, the combo and checkbox handlers write the colour
' and icon column choices straight into the row, while Save copies only the name and the entry
' pane flags.
Imports BizSqlHelpers

Public Class ViewSettingsPageGeneral
    Public myViewGuid As Guid
    Public myViewInfoRow As DataRow
    Private thColInfo As SqlCeTableHelper
    Public dtColInfo As DataTable
    ''' <summary>
    ''' Stays True until Initialize has finished setting the controls, and every handler below does
    ''' nothing while it is True.
    ''' </summary>
    Private EventLock As Boolean = True
    ''' <summary>
    ''' Two helpers on the same table give each combo box its own DataTable and DefaultView, so each
    ''' list keeps its own filter and selection.
    ''' </summary>
    Private thColInfo1 As SqlCeTableHelper = New SqlCeTableHelper(DbConnStr, "ColInfo", False, Not PowerMode)
    Public dtColInfo1 As DataTable = thColInfo1.DataTable
    Private thColInfo2 As SqlCeTableHelper = New SqlCeTableHelper(DbConnStr, "ColInfo", False, Not PowerMode)
    Public dtColInfo2 As DataTable = thColInfo2.DataTable
    Private thCatItems As SqlCeTableHelper = New SqlCeTableHelper(DbConnStr, "CategoriesAndChecklists", False, Not PowerMode)
    Private dtCatItems As DataTable = thCatItems.DataTable
    Public Sub Initialize(ByVal ViewInfoRow As DataRow, _
                          ByVal thColInfo As SqlCeTableHelper)

        myViewInfoRow = ViewInfoRow
        myViewGuid = CType(ViewInfoRow("ViewGUID"), Guid)
        Me.thColInfo = thColInfo
        dtColInfo = thColInfo.DataTable
        tbViewName.Text = myViewInfoRow("ViewName").ToString
        ' The right pane is tested first, so if both flags are True the right pane wins. DBNull in
        ' either field counts as False, and if neither flag is True the Off button is selected.
        If Not IsDBNull(myViewInfoRow("ViewRightPaneYN")) AndAlso CBool(myViewInfoRow("ViewRightPaneYN")) = True Then
            rbtnEntryPaneOff.Checked = False
            rbtnEntryPaneRight.Checked = True
            rbtnEntryPaneBottom.Checked = False
        ElseIf Not IsDBNull(myViewInfoRow("ViewBottomPaneYN")) AndAlso CBool(myViewInfoRow("ViewBottomPaneYN")) = True Then
            rbtnEntryPaneOff.Checked = False
            rbtnEntryPaneRight.Checked = False
            rbtnEntryPaneBottom.Checked = True
        Else
            rbtnEntryPaneOff.Checked = True
            rbtnEntryPaneRight.Checked = False
            rbtnEntryPaneBottom.Checked = False
        End If

        ' Both copies load the columns of the view's list, ordered by ColOrder, and are then keyed
        ' by ColGuid.
        thColInfo1.FillByParamAndOrder("ColListGuid", ViewInfoRow("ListGUID"), "ColOrder", False, True)
        thColInfo2.FillByParamAndOrder("ColListGuid", ViewInfoRow("ListGUID"), "ColOrder", False, True)
        thColInfo1.SetPrimaryKey(New String() {"ColGuid"}, True)
        thColInfo2.SetPrimaryKey(New String() {"ColGuid"}, True)

        ' Only columns whose ColType equals 8 are offered as colour sources, and the icon list
        ' below uses the same filter.
        dtColInfo1.DefaultView.RowFilter = String.Format("ColType = {0}", (8).ToString)

        With cbColorCategoryCol
            .DataSource = dtColInfo1.DefaultView
            .ValueMember = "ColGuid"
            .DisplayMember = "ColName"
            ' With SelectedIndex -1 the combo starts with nothing chosen until the stored value is
            ' applied below.
            .SelectedIndex = -1
        End With

        dtColInfo2.DefaultView.RowFilter = String.Format("ColType = {0}", (8).ToString)

        With cbIconCategoryCol
            .DataSource = dtColInfo2.DefaultView
            .ValueMember = "ColGuid"
            .DisplayMember = "ColName"
            .SelectedIndex = -1
        End With

        ' A stored Guid ticks the checkbox and selects that column, while DBNull leaves the box
        ' unticked and the combo disabled. EventLock is still True here, so the handlers these
        ' changes raise leave the row alone.
        If Not IsDBNull(myViewInfoRow("ViewRowColorByColGuid")) Then
            chkColorCategoryCol.Checked = True
            cbColorCategoryCol.Enabled = True
            cbColorCategoryCol.SelectedValue = CType(myViewInfoRow("ViewRowColorByColGuid"), Guid)
        Else
            chkColorCategoryCol.Checked = False
            cbColorCategoryCol.Enabled = False
            cbColorCategoryCol.SelectedValue = Guid.Empty
        End If

        If Not IsDBNull(myViewInfoRow("ViewRowIconByColGuid")) Then
            chkIconCategoryCol.Checked = True
            cbIconCategoryCol.Enabled = True
            cbIconCategoryCol.SelectedValue = CType(myViewInfoRow("ViewRowIconByColGuid"), Guid)
        Else
            chkIconCategoryCol.Checked = False
            cbIconCategoryCol.Enabled = False
            cbIconCategoryCol.SelectedValue = Guid.Empty
        End If
        EventLock = False
    End Sub

    Private Sub cbColorCategoryCol_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbColorCategoryCol.SelectedIndexChanged
        ' Writes the chosen ColGuid into the row at once, so this setting takes effect without
        ' Save. A Nothing SelectedValue leaves the row unchanged.
        If Not EventLock AndAlso cbColorCategoryCol.SelectedValue IsNot Nothing Then
            myViewInfoRow("ViewRowColorByColGuid") = cbColorCategoryCol.SelectedValue
        End If

    End Sub

    Private Sub cbIconCategoryCol_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbIconCategoryCol.SelectedIndexChanged
        If Not EventLock AndAlso cbIconCategoryCol.SelectedValue IsNot Nothing Then
            myViewInfoRow("ViewRowIconByColGuid") = cbIconCategoryCol.SelectedValue
        End If

    End Sub

    ''' <summary>
    ''' Choosing Off stores False in both pane flags. The colour and icon columns are not written
    ''' here because the handlers have already stored them.
    ''' </summary>
    Public Sub Save()
        myViewInfoRow("ViewName") = tbViewName.Text.Trim
        myViewInfoRow("ViewRightPaneYN") = rbtnEntryPaneRight.Checked
        myViewInfoRow("ViewBottomPaneYN") = rbtnEntryPaneBottom.Checked
    End Sub

    ''' <summary>
    ''' Ticking only enables the combo, and the row changes when a column is picked. Unticking
    ''' disables the combo and sets the row field to DBNull, which removes the colour setting.
    ''' </summary>
    Private Sub chkColorCategoryCol_CheckedChanged(sender As Object, e As EventArgs) Handles chkColorCategoryCol.CheckedChanged
        If Not EventLock Then
            cbColorCategoryCol.Enabled = chkColorCategoryCol.Checked
            If Not chkColorCategoryCol.Checked Then
                cbColorCategoryCol.SelectedValue = DBNull.Value
                myViewInfoRow("ViewRowColorByColGuid") = DBNull.Value
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the colour checkbox, acting on the icon column field.
    ''' </summary>
    Private Sub chkIconCategoryCol_CheckedChanged(sender As Object, e As EventArgs) Handles chkIconCategoryCol.CheckedChanged
        If Not EventLock Then
            cbIconCategoryCol.Enabled = chkIconCategoryCol.Checked
            If Not chkIconCategoryCol.Checked Then
                cbIconCategoryCol.SelectedValue = DBNull.Value
                myViewInfoRow("ViewRowIconByColGuid") = DBNull.Value
            End If
        End If

    End Sub
End Class
