''' <summary>
''' Dialog for editing a validation string as a list of items, one per line. The caller sets
''' ValidationStr in its pipe-separated form and CIR before showing it, and Load splits the string
''' onto separate lines. Closing with OK checks the text with
''' CommonFunctionsHelper.GetMachineValidationStr against CIR, keeps the dialog open on "Parsing
''' Error!", and otherwise joins the lines back into ValidationStr; the Test button runs the same
''' check without closing.
''' </summary>
Public Class ValidationStrEditorForm
    Public ValidationStr As String
    Public MyOwner As ListColumnsAndFieldsForm
    Public CIR As DataRow
    Private Sub ValidationStrEditorForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The longest patterns go first, so "a | b" becomes the lines "a" and "b"; replacing the
        ' bare "|" first would leave "a " and " b".
        ValidationStr = ValidationStr.Replace(" | ", Environment.NewLine)
        ValidationStr = ValidationStr.Replace(" |", Environment.NewLine)
        ValidationStr = ValidationStr.Replace("| ", Environment.NewLine)
        ValidationStr = ValidationStr.Replace("|", Environment.NewLine)

        tbValidationStr.Text = ValidationStr
        MyOwner = Me.Owner
    End Sub

    Private Sub ValidationStrEditorForm_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        tbValidationStr.Focus()
        tbValidationStr.SelectionLength = 0
    End Sub

    Private Sub ValidationStrEditorForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only an OK close is checked; any other close skips the check and leaves ValidationStr in
        ' the line-separated form it was given in Load.
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            If CommonFunctionsHelper.GetMachineValidationStr(tbValidationStr.Text, CIR) = "Parsing Error!" Then
                MsgBox("The list items have invalid format.")
                e.Cancel = True
                Exit Sub
            End If
            ' Each line becomes one item, e.g. the lines "a" and "b" give "a | b".
            ValidationStr = tbValidationStr.Text.Replace(Environment.NewLine, " | ")
            e.Cancel = False
        End If
    End Sub

    Private Sub ValidationStrEditorForm_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    Private Sub btnTest_Click(sender As System.Object, e As System.EventArgs) Handles btnTest.Click
        If CommonFunctionsHelper.GetMachineValidationStr(tbValidationStr.Text, CIR) = "Parsing Error!" Then
            MsgBox("The list items have invalid format.")
        Else
            MsgBox("OK")
        End If
    End Sub

    Private Sub tbValidationStr_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tbValidationStr.KeyDown
        If e.Control AndAlso e.KeyCode = Keys.A Then
            Me.tbValidationStr.SelectAll()
        End If
    End Sub
End Class
