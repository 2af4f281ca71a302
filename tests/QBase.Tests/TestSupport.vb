''' <summary>
''' The common ground of QBase's tests: the component licence gates opened as a test may (each part's
''' LicOK set by reflection; every SetLicence check stays in force), the main window as the program
''' makes it, and an answerer for the modal dialogs a job opens (Mono's message boxes and file
''' dialogs are forms of its own), which it answers as a person would.
''' </summary>
Public Module TestSupport

    Public Sub OpenGates()
        For Each t As Type In {GetType(qbInteraction.BizInteractionInfo), GetType(BizSqlHelpers.SqlCeHelperInfo),
                               GetType(DocListView.DocListViewInfo), GetType(BizImpExp.ImpExpInfo)}
            t.GetField("LicOK", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, True)
        Next
    End Sub

    ''' <summary>
    ''' The program's main window, made and shown once for all tests, behind the opened gates.
    ''' </summary>
    Public Function MainWindow() As MainWindow
        OpenGates()
        Dim w As MainWindow = QBase.My.MyProject.Forms.MainWindow
        If Not w.Visible Then
            w.Show()
            ' Disposed before the test domain unloads: left to the finalizers, Mono's tool strip
            ' hosts dispose their controls off the UI thread, which throws and ends the run.
            AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() w.Dispose()
            ' The program has one main window; a test that ends it (a fatal error's Application.Exit
            ' disposes every form) leaves the next test a new one. The old one's WithEvents hot keys
            ' would still take the Shared HotKeyPressed, so it lets go of them when disposed.
            AddHandler w.Disposed, Sub() w.hotkeys = Nothing
        End If
        Application.DoEvents()
        Return w
    End Function

    ''' <summary>
    ''' Makes a database at file through the program's Create path, its save dialog answered, after
    ''' the user's data folder is set up and the recent files read from it, as a start does.
    ''' </summary>
    Public Sub CreateDatabase(file As String)
        AppDataHelper.Initialize()
        FileScreensEngine.FeedRecent()
        Using New DialogAnswerer(Sub(d) ChooseFile(d, file))
            DbManager.CreateDbFile(QBase.My.Resources.Empty_Database, True)
        End Using
    End Sub

    ''' <summary>
    ''' A fresh folder under the system's temporary folder.
    ''' </summary>
    Public Function NewFolder() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "qbase-test-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    Public Sub PressButton(dlg As Form, text As String)
        AllControls(dlg).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = text).PerformClick()
    End Sub

    ''' <summary>
    ''' Types a file name into Mono's open or save dialog and confirms it.
    ''' </summary>
    Public Sub ChooseFile(dlg As Form, fileName As String)
        AllControls(dlg).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
        Dim ok As Button = dlg.AcceptButton
        ok.PerformClick()
    End Sub

    Public Function AllControls(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>
    ''' Clicks a strip's item as the mouse does: the strip's ItemClicked, then the item's Click.
    ''' </summary>
    Public Sub ClickItem(item As ToolStripItem)
        CommonFunctionsHelper.PerformItemClick(item)
        item.PerformClick()
    End Sub

End Module

''' <summary>
''' Answers, in turn, the modal dialogs that open while it lives: each expected reply is given the
''' dialog; a dialog nobody expects is closed, so no test waits on it, unless it was open already when
''' the answerer was made (the reply of another answerer is running in it). Replies run on the UI
''' thread, from a timer that keeps ticking inside the dialogs' own message loops.
''' </summary>
Public Class DialogAnswerer
    Implements IDisposable

    Private WithEvents watch As New Timer With {.Interval = 100}
    Private ReadOnly replies As New Queue(Of Action(Of Form))
    Private ReadOnly answered As New HashSet(Of Form)
    Private ReadOnly openBefore As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form)())
    ''' <summary>The titles and texts of the dialogs answered, in order.</summary>
    Public ReadOnly Seen As New List(Of String)

    Public Sub New(ParamArray expected As Action(Of Form)())
        For Each r As Action(Of Form) In expected
            replies.Enqueue(r)
        Next
        watch.Start()
    End Sub

    Public Sub Expect(reply As Action(Of Form))
        replies.Enqueue(reply)
    End Sub

    Private Sub watch_Tick(sender As Object, e As EventArgs) Handles watch.Tick
        Dim dlg As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not answered.Contains(f))
        If dlg Is Nothing OrElse (replies.Count = 0 AndAlso openBefore.Contains(dlg)) Then Exit Sub
        answered.Add(dlg)
        Seen.Add(dlg.Text & ": " & String.Join(" ", AllControls(dlg).OfType(Of Label)().Select(Function(l) l.Text)))
        If replies.Count > 0 Then replies.Dequeue()(dlg) Else dlg.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        watch.Dispose()
    End Sub
End Class
