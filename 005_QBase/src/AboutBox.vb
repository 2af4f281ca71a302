''' <summary>
''' The program's name, version, copyright and edition, from the assembly's information.
''' </summary>
Public NotInheritable Class AboutBox

    Private Sub AboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "About " & My.Application.Info.Title
        lblProductName.Text = My.Application.Info.ProductName
        lblVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)
        lblCopyright.Text = My.Application.Info.Copyright
        lblEdition.Text = String.Format("{0} edition", AppVars.AppEdition.ToString)
    End Sub

    ''' <summary>
    ''' The edition, licence holder and expiry, where a key can be entered.
    ''' </summary>
    Private Sub btnRegistration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegistration.Click
        RegistrationInfoForm.ShowDialog(Me)
        ' After a key change the main window closes for the restart, which Mono refuses while this
        ' box keeps it disabled; the box closes first.
        If AppVars.AppRestarting Then Me.Close()
    End Sub

End Class
