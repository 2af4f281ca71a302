''' <summary>
''' Global hot keys (001): a press reaching HotKeyPressed,
''' the copy of a selection through the clipboard, and the licence gate in front of them.
''' </summary>
Public Class HotKeysHelperTests

    Private Shared Sub SetLicOK(ByVal value As Boolean)
        GetType(BizInteractionInfo).GetField("LicOK", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, value)
    End Sub

    ''' <summary>
    ''' Raises the press as HotKeysForm does and returns the names HotKeyPressed reported.
    ''' </summary>
    Private Shared Function Press(ByVal hotKeyName As String) As List(Of String)
        Dim names As New List(Of String)
        Dim handler As HotKeysHelper.HotKeyPressedEventHandler = Sub(ByRef sender As Object, ByRef e As HotKeysHelper.HotKeyEventArgs) names.Add(e.HotKeyName)
        AddHandler HotKeysHelper.HotKeyPressed, handler
        Try
            GetType(HotKeysHelper).GetMethod("InformAboutHotKeyEvent", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, {hotKeyName})
        Finally
            RemoveHandler HotKeysHelper.HotKeyPressed, handler
        End Try
        Return names
    End Function

    <Fact>
    Public Sub HotKeyPress_RaisesHotKeyPressedWithItsName()
        SetLicOK(True)
        Assert.Equal({"screenCapture"}, Press("screenCapture"))
    End Sub

    <Fact>
    Public Sub PerformCopyPasteAnySelection_PastesWhatCtrlCCopied()
        SetLicOK(True)
        Clipboard.SetText("copied selection")
        Using rtb As New RichTextBox
            Assert.True(HotKeysHelper.PerformCopyPasteAnySelection(rtb))
            Assert.Equal("copied selection", rtb.Text)
        End Using
    End Sub

    <Fact>
    Public Sub RefusedLicence_DropsThePressAndRefusesCopyAndCapture()
        SetLicOK(False)
        Dim img As Image = Nothing
        Assert.Empty(Press("selection"))
        Using rtb As New RichTextBox
            Assert.False(HotKeysHelper.PerformCopyPasteAnySelection(rtb))
        End Using
        Assert.False(HotKeysHelper.PerformScreenCapture(img))
    End Sub

End Class
