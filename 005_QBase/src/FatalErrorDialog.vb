''' <summary>
''' Reports an error that ends the program: its message and details, which can be selected and copied.
''' </summary>
Public Class FatalErrorDialog

    ''' <summary>
    ''' With canContinue the user may go on working (Continue returns OK); otherwise only Close is
    ''' offered and the caller ends the program.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal ex As Exception, ByVal canContinue As Boolean) As DialogResult
        Me.Text = My.Application.Info.Title & " - Error"
        lblMessage.Text = "An unexpected error occurred: " & ex.Message
        tbDetails.Text = ex.ToString
        btnContinue.Visible = canContinue
        Return Me.ShowDialog()
    End Function

End Class
