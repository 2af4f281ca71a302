' A modal editor for one column's formula text. The caller passes column metadata, the edited
' column's guid and the current formula to ShowDialog, which stores them before the form loads. On
' load, eligible columns become buttons that insert a bracketed column reference at the caret. On
' shown, help entries become links that insert their name. Closing copies the edited text back
' into myFormula for the caller to read.
Imports System.Data.SqlClient

Public Class FormulaEditorForm
    Dim dtColInfo As DataTable
    Private colChooserRenderer As New RibbonStripRenderer
    Public myFormula As String
    Public myfGuid As Guid

    ''' <summary>
    ''' Use this overload rather than the base ShowDialog, because Load reads dtColInfo.Rows and
    ''' throws if dtColInfo is Nothing.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal dtColInfo As DataTable, ByVal fGuid As Guid, ByVal formulaTxt As String) As System.Windows.Forms.DialogResult
        Me.dtColInfo = dtColInfo
        Me.myfGuid = fGuid
        Me.myFormula = formulaTxt

        Return MyBase.ShowDialog(Me.Owner)
    End Function

    Private Sub FormulaEditorForm_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        tsColumns.RenderMode = ToolStripRenderMode.ManagerRenderMode
        tsColumns.Renderer = colChooserRenderer
        With colChooserRenderer
            .BackColor = Color.GhostWhite
            .TabSelBackColor = Color.LightSalmon
            .SelOutlinePen = Pens.LightPink
            .TabOutlinePen = Pens.SteelBlue
        End With
        rtbFormula.Text = myFormula

        tsColumns.Items.Clear()
        For Each dRow As DataRow In dtColInfo.Rows
            ' Deleted rows are skipped because reading their fields would throw.
            If dRow.RowState <> DataRowState.Deleted Then
                Dim uct As ColTypesEnum = CType(dRow("ColType"), ColTypesEnum)
                ' Only calculation, date-time, Int4 and money columns are offered.
                If uct = ColTypesEnum.Calculation OrElse uct = ColTypesEnum.DateTime OrElse uct = ColTypesEnum.Int4 OrElse uct = ColTypesEnum.Money Then
                    Dim targetfGuid As Guid = CType(dRow("ColGuid"), Guid)
                    ' The column being edited is left out, so it cannot be inserted into its own
                    ' formula.
                    If targetfGuid <> Me.myfGuid Then
                        Dim btn As New System.Windows.Forms.ToolStripButton()
                        With btn
                            .Name = dRow("ColGuid").ToString
                            .Text = dRow("ColName").ToString
                            .Tag = "M"
                            .BackColor = Color.LightSteelBlue
                            .Padding = New Padding(3)
                            .Margin = New Padding(3)
                            If uct = ColTypesEnum.Calculation Then
                                ' Italic marks calculated columns.
                                .Font = New Font(.Font, FontStyle.Italic)
                            End If
                        End With
                        tsColumns.Items.Add(btn)
                    End If
                End If
            End If
        Next

    End Sub

    Private Sub FormulaEditorForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' HelpStr is split on "|" into entries, and each entry is split on "\" into the inserted
        ' token (part 0) and the label (part 1). An entry without "\" makes hParts(1) throw.
        Dim helps() As String = ComputedColumnHelper.HelpStr.Split("|"c)
        For Each h As String In helps
            Dim hParts() As String = h.Split("\"c)
            Dim btn As New System.Windows.Forms.ToolStripLabel()
            btn.Name = hParts(0).Trim
            btn.Text = hParts(1).Trim
            btn.IsLink = True
            btn.LinkBehavior = Windows.Forms.LinkBehavior.AlwaysUnderline
            tsHelp.Items.Add(btn)
        Next
        rtbFormula.Focus()
    End Sub

    Private Sub tsColumns_ItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsColumns.ItemClicked
        ' Replaces the selection, or inserts at the caret. For example, a column named Total
        ' inserts "[Total]".
        rtbFormula.SelectedText = String.Format("[{0}]", e.ClickedItem.Text)
    End Sub

    Private Sub tsHelp_ItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsHelp.ItemClicked
        rtbFormula.SelectedText = String.Format("{0}", e.ClickedItem.Name)
    End Sub

    Private Sub FormulaEditorForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close, including cancel, so myFormula holds the edited text whatever the
        ' dialog result.
        myFormula = rtbFormula.Text
    End Sub

    Private Sub FormulaEditorForm_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub

End Class
