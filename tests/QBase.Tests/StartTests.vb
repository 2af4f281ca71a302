Public Class StartTests

    <Fact>
    Public Sub MainWindowShowsTheFileScreens()
        Dim w As MainWindow = TestSupport.MainWindow()
        Assert.True(w.OpenDbScr.Visible)
    End Sub

End Class
