''' <summary>
''' Shows the licence terms on the first start of a network-deployed copy. Accept closes it with
''' OK, Decline with Cancel.
''' </summary>
Public Class TermsForm

    Private Sub TermsForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = My.Application.Info.Title & " - Licence terms"
        tbTerms.Text = My.Resources.TextFileLicenceTerms
    End Sub

    Private Sub btnAccept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        My.Settings.AppTermsAccepted = True
        My.Settings.Save()
    End Sub

End Class
