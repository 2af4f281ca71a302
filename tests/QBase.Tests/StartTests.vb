''' <summary>
''' The start and the file screens: each through the main window the program makes, its
''' screens, ribbons and dialogs, with the user's data folder set up as the start sets it up.
''' </summary>
Public Class StartTests
    Implements IDisposable

    ''' <summary>
    ''' The program's main window. Every test in this class drives the UI through it, and
    ''' TestSupport opens the component gates before handing it over.
    ''' </summary>
    Private ReadOnly w As MainWindow

    Public Sub New()
        ' TestSupport.MainWindow shows the window only if it is not visible already. The tests
        ' therefore share one window, unless an earlier test's fatal-error exit disposed it and a
        ' new default instance is made.
        w = TestSupport.MainWindow()
        ' The build makes DbTemplates beside QBase.exe; here the program's folder is the tests'.
        Directory.CreateDirectory(Path.Combine(AppDir, AppDataHelper.AppTemplatesSubdir))
        ' The templates folder beside the program exists before Initialize runs, so Initialize
        ' finds the same layout a built install has.
        AppDataHelper.Initialize()
        ' The window fed its screens before the data folder existed; they are fed again as on a start.
        FileScreensEngine.FeedRecent()
        ' Each Feed call refills a shared table: dtRecent or dtTemplates. LoadRecent and
        ' LoadTemplates then rebuild the screens' tiles from those tables, so the loads must come
        ' after the feeds.
        FileScreensEngine.FeedTemplates()
        w.OpenDbScr.LoadRecent()
        w.CreateDbScr.LoadTemplates()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Loading an empty path closes whatever database the test left open. The next test then
        ' starts with none, and DbFullPath is empty.
        DbManager.LoadDatabase("")
    End Sub

    Private Shared ReadOnly Property AppDir As String
        Get
            ' This is the folder of the running program's assembly. A file written into its
            ' templates subfolder is what the start finds there.
            Return QBase.My.MyProject.Application.Info.DirectoryPath
        End Get
    End Property

    Private Shared ReadOnly Property Settings As QBase.My.MySettings
        Get
            ' This is the very settings object the program reads, so a value set here is what the
            ' code under test sees. Nothing reaches the settings file until Save is called.
            Return QBase.My.MySettingsProperty.Settings
        End Get
    End Property

    ''' <summary>Runs one of MyApplication's event handlers, as the application framework does.</summary>
    Private Shared Sub RaiseAppEvent(handler As String, e As EventArgs)
        ' The handler is looked up by name among MyApplication's non-public instance methods. It
        ' is invoked on the running application with a Nothing sender. A misspelt name makes
        ' GetMethod return Nothing and the test fails on the Invoke.
        GetType(QBase.My.MyApplication).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).
            Invoke(QBase.My.MyProject.Application, {Nothing, e})
    End Sub

    ''' <summary>A new database from the Create screen's empty-database tile; it is open afterwards.</summary>
    Private Function NewDb(name As String) As String
        ' Each call uses a new empty folder, so no file of that name can already be there.
        Dim db As String = Path.Combine(NewFolder(), name)
        ' The empty-database tile opens a save dialog, and this reply types db into it. The
        ' answerer stops once the click has returned and the database is open.
        Using New DialogAnswerer(Sub(d) ChooseFile(d, db))
            ClickItem(w.CreateDbScr.tsTemplates.Items(CreateDbScreen.EmptyDbName))
        End Using
        ' The full path is returned. It is also the key of the database's recent tile and recent
        ' row.
        Return db
    End Function

    ''' <summary>A template as the program takes one: a database of its own in a .qbt file, imported.</summary>
    Private Function ImportedTemplate(name As String, tileColor As Color) As String
        ' For example, "Imported" first becomes Imported.qbd, made and opened through the Create
        ' screen in a fresh folder.
        Dim db As String = NewDb(name & ".qbd")
        ' The tile colour is stored as its ARGB integer written as text. That is the value the
        ' template's tile and any database made from it carry.
        TreeData.SetDbParam(TreeData.DbParamsEnum.DbColor, tileColor.ToArgb.ToString, True)
        ' The database is closed before the copy, so the .qbt is taken from a file the program no
        ' longer has open.
        DbManager.LoadDatabase("")
        Dim tpl As String = Path.ChangeExtension(db, ".qbt")
        File.Copy(db, tpl)
        ' The answerer has no replies, so any dialog the import opens is closed. The assert looks
        ' only at the import's result.
        Using New DialogAnswerer()
            Assert.True(TempFileManager.ImportTemplate(tpl))
        End Using
        ' The bare file name, e.g. "Imported.qbt", is what the Create screen keys the template's
        ' tile by.
        Return name & ".qbt"
    End Function

    Private Function RecentTile(db As String) As RecentTileUserControl
        ' Recent tiles are keyed by the database's full path. Each strip item is a host whose Tile
        ' holds the pin and remove buttons.
        Return CType(w.OpenDbScr.tsRecent.Items(db), RecentTileControlHost).Tile
    End Function

    ''' <summary>The recent list read again from the settings file, as on the next start.</summary>
    Private Function ReloadedRecent(db As String) As DataRow
        ' Feeding again rebuilds dtRecent from what was stored. A pin or removal therefore shows
        ' here only if it was saved, not merely drawn.
        FileScreensEngine.FeedRecent()
        w.OpenDbScr.LoadRecent()
        Application.DoEvents()
        ' Find searches by the table's key, the path. It returns Nothing once the entry is gone,
        ' which is what the removal check relies on.
        Return FileScreensEngine.dtRecent.Rows.Find(db)
    End Function

    <Fact>
    Public Sub MainWindowShowsTheFileScreens()
        Assert.True(w.OpenDbScr.Visible)
        ' tsbtnOpen is the strip's Browse item. It sits among the recent tiles.
        Assert.NotNull(w.OpenDbScr.tsRecent.Items("tsbtnOpen"))
        Assert.NotNull(w.CreateDbScr.tsTemplates.Items(CreateDbScreen.EmptyDbName))
    End Sub

    <Fact>
    Public Sub StartCopiesTheDataFilesAndRunsAsTheFreeEdition()
        Dim userTemplates As String = Path.Combine(AppDataHelper.AppDataFolderPath(), AppDataHelper.AppTemplatesSubdir)
        ' The user's templates folder is deleted, so the start must make it again. Start.txt,
        ' written beside the program, then proves the folder's contents were copied from there.
        Directory.Delete(userTemplates, True)
        File.WriteAllText(Path.Combine(AppDir, AppDataHelper.AppTemplatesSubdir, "Start.txt"), "")
        ' An empty holder and key are what an unregistered copy has. The start is expected to
        ' settle on the Free edition from them.
        Settings.AppLicHolder = ""
        Settings.AppLicKey = ""
        ' The start is given no command-line arguments: an empty read-only collection.
        Dim e As New Microsoft.VisualBasic.ApplicationServices.StartupEventArgs(New ObjectModel.ReadOnlyCollection(Of String)({}))
        RaiseAppEvent("MyApplication_Startup", e)
        ' The startup handler installs the program's exception handlers. They are taken off right
        ' away, so they do not act on the rest of the run.
        QBase.My.MyApplication.UnregisterExceptionHandlers()
        ' Cancel still False means the startup went on rather than stopping the program.
        Assert.False(e.Cancel)
        Assert.Equal(AppVars.AppEditionEnum.Free, AppVars.AppEdition)
        Assert.True(File.Exists(Path.Combine(userTemplates, "Start.txt")))
        Assert.True(File.Exists(Path.Combine(AppDataHelper.AppDataFolderPath(), "DbSettings", "AppSettings.sdf")))
    End Sub

    <Fact>
    Public Sub EmptyDatabaseTileCreatesAndOpensADatabase()
        Dim db As String = NewDb("Empty.qbd")
        Assert.True(File.Exists(db))
        Assert.Equal(db, DbManager.DbFullPath)
        ' A non-empty DbGuid shows the new file was given its own identity when it was created.
        Assert.NotEqual("", TreeData.GetDbParamAsString(TreeData.DbParamsEnum.DbGuid))
        ' The Design button is shown only while a database is open. The Close test checks it
        ' hidden again afterwards.
        Assert.True(w.tsbtnDesign.Visible)
    End Sub

    <Fact>
    Public Sub ImportedTemplateIsCopiedAndShownAsATileInItsColour()
        Dim tpl As String = ImportedTemplate("Imported", Color.Gold)
        Assert.True(File.Exists(Path.Combine(AppDataHelper.AppDataFolderPath(), AppDataHelper.AppTemplatesSubdir, tpl)))
        ' The colours are compared by ARGB value. A named Color never equals the same colour
        ' rebuilt from a stored integer, because Color equality also compares names.
        Assert.Equal(Color.Gold.ToArgb, w.CreateDbScr.tsTemplates.Items(tpl).BackColor.ToArgb)
    End Sub

    <Fact>
    Public Sub ImportingAMissingTemplateIsRefused()
        Using a As New DialogAnswerer()
            ' The path lies in a new, empty folder, so the file cannot exist. Exactly one dialog,
            ' the refusal message, is expected and closed.
            Assert.False(TempFileManager.ImportTemplate(Path.Combine(NewFolder(), "Missing.qbt")))
            Assert.Single(a.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub TemplateTileCreatesADatabaseFromTheTemplate()
        Dim tpl As String = ImportedTemplate("Tasks", Color.Teal)
        Dim db As String = Path.Combine(NewFolder(), "FromTasks.qbd")
        ' The template tile opens a save dialog like the empty tile does, and db is typed into it.
        Using New DialogAnswerer(Sub(d) ChooseFile(d, db))
            ClickItem(w.CreateDbScr.tsTemplates.Items(tpl))
        End Using
        Assert.Equal(db, DbManager.DbFullPath)
        ' The new database carries the template's Teal, which the empty database would not have.
        ' This shows it was made from the template's contents.
        Assert.Equal(Color.Teal.ToArgb.ToString, TreeData.GetDbParamAsString(TreeData.DbParamsEnum.DbColor))
    End Sub

    <Fact>
    Public Sub TemplateDeletedFromItsFolderLeavesTheCreateScreen()
        Dim tpl As String = ImportedTemplate("Gone", Color.Olive)
        ' Only the template's copy in the user folder is deleted. The .qbt beside the source
        ' database stays.
        File.Delete(Path.Combine(AppDataHelper.AppDataFolderPath(), AppDataHelper.AppTemplatesSubdir, tpl))
        ' The screen's template info is refreshed before the tiles are reloaded, so the reload
        ' works from what is now on disk.
        w.CreateDbScr.RefreshTemplateInfo()
        w.CreateDbScr.LoadTemplates()
        Assert.Null(w.CreateDbScr.tsTemplates.Items(tpl))
        ' A fresh feed must not list the name either. This proves the removal comes from the
        ' folder itself and not only from the screen.
        FileScreensEngine.FeedTemplates()
        Assert.DoesNotContain(FileScreensEngine.dtTemplates.Rows.Cast(Of DataRow), Function(r) r("Name").ToString = tpl)
    End Sub

    <Fact>
    Public Sub BrowseAndTheRecentTileOpenADatabase()
        Dim db As String = NewDb("Browse.qbd")
        DbManager.LoadDatabase("")
        ' Browse opens an open dialog, and the reply types db into it.
        Using New DialogAnswerer(Sub(d) ChooseFile(d, db))
            ClickItem(w.OpenDbScr.tsRecent.Items("tsbtnOpen"))
        End Using
        Assert.Equal(db, DbManager.DbFullPath)
        DbManager.LoadDatabase("")
        ' With nothing open, the recent tile keyed by db opens the database directly; no dialog is
        ' expected.
        ClickItem(w.OpenDbScr.tsRecent.Items(db))
        Assert.Equal(db, DbManager.DbFullPath)
        ' The recent row's Name is the file name without its extension: Browse.qbd gives "Browse".
        Assert.Equal("Browse", FileScreensEngine.dtRecent.Rows.Find(db)("Name"))
    End Sub

    <Fact>
    Public Sub OpeningAMovedFileIsRefused()
        Using a As New DialogAnswerer()
            Assert.False(DbManager.LoadDatabase(Path.Combine(NewFolder(), "Moved.qbd")))
            ' The refusal is the only dialog, and it is closed unanswered. Afterwards no database
            ' is open.
            Assert.Single(a.Seen)
        End Using
        Assert.Equal("", DbManager.DbFullPath)
    End Sub

    <Fact>
    Public Sub OpeningAnOlderFileAddsTheTablesItLacks()
        Dim db As String = NewDb("Older.qbd")
        ' The connection string is kept before closing. It is used to edit the file directly while
        ' the program has it closed.
        Dim cs As String = DbManager.DbConnStr
        DbManager.LoadDatabase("")
        Using con As New System.Data.SqlServerCe.SqlCeConnection With {.ConnectionString = cs}
            con.Open()
            Dim cmd As Common.DbCommand = con.CreateCommand()
            ' CellLinks is dropped and DbVer set to 0. The file then looks like one made before
            ' that table existed.
            cmd.CommandText = "DROP TABLE [CellLinks]"
            cmd.ExecuteNonQuery()
            cmd.CommandText = "UPDATE [DBInfo] SET [Value] = 0 WHERE [Key] = @key"
            cmd.Parameters.Add(New System.Data.SqlServerCe.SqlCeParameter With {.ParameterName = "@key", .Value = "DbVer"})
            cmd.ExecuteNonQuery()
        End Using
        ' Opening must succeed and, seeing the low version, add the table back.
        Assert.True(DbManager.LoadDatabase(db))
        Using con As New System.Data.SqlServerCe.SqlCeConnection With {.ConnectionString = cs}
            con.Open()
            Dim cmd As Common.DbCommand = con.CreateCommand()
            cmd.CommandText = "SELECT COUNT(*) FROM [CellLinks]"
            ' A count of 0 shows CellLinks exists again and is empty. Without the table, the
            ' SELECT would throw instead.
            Assert.Equal(0, CInt(cmd.ExecuteScalar()))
        End Using
    End Sub

    <Fact>
    Public Sub RecentTileIsPinnedUnpinnedAndRemovedAndStaysSoOnTheNextStart()
        Dim db As String = NewDb("Pinned.qbd")
        ' btnPinOff is the button a tile shows while unpinned, and clicking it pins the entry.
        ' Each state is checked on a reload, so it must have been saved.
        RecentTile(db).btnPinOff.PerformClick()
        Assert.True(CBool(ReloadedRecent(db)("Pinned")))
        RecentTile(db).btnPinOn.PerformClick()
        Assert.False(CBool(ReloadedRecent(db)("Pinned")))
        ' btnX takes the entry out of the strip and out of the stored list alike.
        RecentTile(db).btnX.PerformClick()
        Assert.Null(w.OpenDbScr.tsRecent.Items(db))
        Assert.Null(ReloadedRecent(db))
    End Sub

    <Fact>
    Public Sub CloseReturnsToTheFileScreens()
        NewDb("Close.qbd")
        ClickItem(w.Ribbons.tsbtnClose)
        Assert.Equal("", DbManager.DbFullPath)
        ' After Close, the File tab becomes the current ribbon tab and the Design button is
        ' hidden.
        Assert.Same(w.tsbtnFile, w.CurMenuTab)
        Assert.False(w.tsbtnDesign.Visible)
    End Sub

    <Fact>
    Public Sub SettingsAreKeptForTheProgramTheDatabaseAndItsTile()
        Dim db As String = NewDb("Settings.qbd")
        ' The current choice is kept, so the test can set its opposite and check that the opposite
        ' was saved.
        Dim autoLoad As Boolean = Settings.AppAutoLoadLastDb
        ' An 8 by 8 PNG in a fresh folder serves as the tile image the Browse button picks.
        Dim icon As String = Path.Combine(NewFolder(), "icon.png")
        Using b As New Bitmap(8, 8)
            b.Save(icon, Imaging.ImageFormat.Png)
        End Using
        ' Hot key 1 is set to F9, so Restore Defaults has something to reset: the later assert
        ' expects Insert.
        Settings.HotKey1KeyCode = "F9"
        ClickItem(w.tsbtnDesign)
        Using New DialogAnswerer(Sub(d)
                                     Dim f As SettingsForm = CType(d, SettingsForm)
                                     f.PageGeneral.chkAutoloadLastDb.Checked = Not autoLoad
                                     ' Tree style index 2 is a database setting. It is read back
                                     ' as "2" from the database's parameters after reopening.
                                     f.PageGUI.cbTreeStyle.SelectedIndex = 2
                                     ' A dialog opened from a reply needs an answerer of its own.
                                     Using New DialogAnswerer(Sub(o) ChooseFile(o, icon))
                                         PressButton(f, "Browse...")
                                     End Using
                                     ' Restore Defaults is pressed after the autoload box was
                                     ' changed. The autoload check below shows that change
                                     ' survives it, while hot key 1 and the outline colour return
                                     ' to their defaults.
                                     PressButton(f, "Restore Defaults")
                                     PressButton(f, "OK")
                                 End Sub)
            w.tsbtnSettings.PerformClick()
        End Using
        ' Pressing OK in the dialog has already written the choice into the in-memory settings.
        Assert.Equal(Not autoLoad, Settings.AppAutoLoadLastDb)
        ' What the next start reads back: the saved settings, their unchanged defaults included.
        Settings.Save()
        Settings.Reload()
        Assert.Equal(Not autoLoad, Settings.AppAutoLoadLastDb)
        ' DimGray is the outline colour Restore Defaults leaves. It must come back from the saved
        ' file too.
        Assert.Equal(Color.DimGray.ToArgb, Settings.ThemeOutlineColor.ToArgb)
        ' The original autoload choice is put back in memory once its saved value has been
        ' checked.
        Settings.AppAutoLoadLastDb = autoLoad
        Assert.Equal("Insert", Settings.HotKey1KeyCode)
        ' The icon picked with Browse is kept in the recent list as bytes for the database's tile.
        Assert.IsType(Of Byte())(ReloadedRecent(db)("Image"))
        DbManager.LoadDatabase(db)
        Assert.Equal("2", TreeData.GetDbParamAsString("TreeStyle"))
    End Sub

    <Fact>
    Public Sub EachHotKeyTakesItsOwnKeyFromTheSettings()
        Settings.HotKey1KeyCode = "F9"
        Settings.HotKey2KeyCode = "F10"
        ' "C" as hot key 2's modifiers is read as Ctrl. Hot key 1 has no modifiers set here.
        Settings.HotKey2Modifiers = "C"
        ' LoadHotKeys reads both key codes and modifiers from the settings. Each hot key must get
        ' its own key, F9 and F10, not the other's.
        DbManager.LoadHotKeys()
        Assert.Equal(Keys.F9, qbInteraction.HotKeysHelper.HotKey1.Key)
        Assert.Equal(Keys.F10, qbInteraction.HotKeysHelper.HotKey2.Key)
        Assert.True(qbInteraction.HotKeysHelper.HotKey2.KeyModCtrl)
    End Sub

    ''' <summary>
    ''' HELP › About, its Registration button, Change Licence Key, a wrong key typed and refused.
    ''' </summary>
    <Fact>
    Public Sub AboutShowsTheFreeEditionAndOpensTheRegistrationWhichRefusesAWrongKey()
        ' The reply chain runs About, then Registration..., then the information dialog's Change
        ' Licence Key, then the registration form. Each reply opens the next dialog from inside
        ' its own answerer.
        Dim edition As String = Nothing
        Dim keptOpen As Boolean
        Using New DialogAnswerer(Sub(d)
                                     edition = CType(d, AboutBox).lblEdition.Text
                                     Using New DialogAnswerer(Sub(info)
                                                                  Using New DialogAnswerer(Sub(r)
                                                                                               ' This key uses a character outside the key
                                                                                               ' alphabet, so it must be refused.
                                                                                               CType(r, RegistrationForm).tbKey.Text = "VVVVV-VVVVV-VVVVV-VVVVV-VVVV"
                                                                                               ' The refusal message is closed by this answerer,
                                                                                               ' which has no replies.
                                                                                               Using New DialogAnswerer()
                                                                                                   PressButton(r, "OK")
                                                                                               End Using
                                                                                               ' The form still visible after OK shows the wrong
                                                                                               ' key was refused and the form kept open.
                                                                                               keptOpen = r.Visible
                                                                                               PressButton(r, "Cancel")
                                                                                           End Sub)
                                                                      PressButton(info, "Change Licence Key")
                                                                  End Using
                                                                  PressButton(info, "Close")
                                                              End Sub)
                                         PressButton(d, "Registration...")
                                     End Using
                                     ' About is closed by hand: its reply is still running inside
                                     ' About's own modal loop.
                                     d.Close()
                                 End Sub)
            ClickItem(w.Ribbons.tsbtnAbout)
        End Using
        Assert.Equal("Free edition", edition)
        Assert.True(keptOpen)
        Assert.Equal(AppVars.AppEditionEnum.Free, AppVars.AppEdition)
    End Sub

    <Fact>
    Public Sub RegistrationRefusesAWrongKeyAndAnEmptyOneGivesTheFreeEdition()
        ' A holder and a wrong stored key are set, so the evaluation below opens the registration
        ' form, and the empty key has a holder to clear.
        Settings.AppLicHolder = "Test Holder"
        Settings.AppLicKey = "ZZZZZ-ZZZZZ-ZZZZZ-ZZZZZ-ZZZZ"
        Dim keptOpen As Boolean
        Using New DialogAnswerer(Sub(d)
                                          Dim f As RegistrationForm = CType(d, RegistrationForm)
                                          ' V is outside the key alphabet.
                                          f.tbKey.Text = "VVVVV-VVVVV-VVVVV-VVVVV-VVVV"
                                          Using New DialogAnswerer()
                                              PressButton(f, "OK")
                                          End Using
                                          keptOpen = f.Visible
                                          ' An empty key is accepted. It gives the Free edition
                                          ' and clears the holder.
                                          f.tbKey.Text = ""
                                          PressButton(f, "OK")
                                      End Sub)
            ' The evaluation opens the registration form that the reply answers. It returns True
            ' once the empty key has been taken.
            Assert.True(LicEvaluator.LicEvaluated())
        End Using
        Assert.True(keptOpen)
        Assert.Equal(AppVars.AppEditionEnum.Free, AppVars.AppEdition)
        Assert.Equal("", Settings.AppLicHolder)
    End Sub

    <Fact>
    Public Sub TouchFullScreenAndLeftPanelModesGoOnAndOff()
        ' Touch mode switches the window's font to the large theme font, and a second click
        ' switches back to the small one.
        w.tsbtnTouch.PerformClick()
        Assert.Equal(Settings.ThemeFontLarge.Size, w.Font.Size)
        w.tsbtnTouch.PerformClick()
        Assert.Equal(Settings.ThemeFontSmall.Size, w.Font.Size)
        w.tsbtnFullScreen.PerformClick()
        ' Full screen hides the ribbons, the status bar and the left-panel button together.
        ' Leaving full screen brings back the ribbons and the status bar.
        Assert.False(w.Ribbons.Visible OrElse w.StatusBar.Visible OrElse w.tsbtnLeftPanel.Visible)
        w.tsbtnFullScreen.PerformClick()
        Assert.True(w.Ribbons.Visible AndAlso w.StatusBar.Visible)
        w.tsbtnLeftPanel.PerformClick()
        Assert.True(w.SplitContainerMain.Panel1Collapsed)
        ' Turning the left panel off is also written to the settings, so it is remembered.
        Assert.False(Settings.AppLeftPanelOnOff)
        w.tsbtnLeftPanel.PerformClick()
        Assert.False(w.SplitContainerMain.Panel1Collapsed)
    End Sub

    <Fact>
    Public Sub DetailsPanelGoesBottomRightAndOff()
        NewDb("Panel.qbd")
        ' The bottom button opens the details panel below the list: a horizontal split.
        ClickItem(w.Ribbons.tsbtnPanelBottom)
        Assert.False(w.SplitContainerRight.Panel2Collapsed)
        Assert.Equal(Orientation.Horizontal, w.SplitContainerRight.Orientation)
        ClickItem(w.Ribbons.tsbtnPanelRight)
        Assert.Equal(Orientation.Vertical, w.SplitContainerRight.Orientation)
        ' The right button turns the split vertical and unchecks the bottom button. Clicking right
        ' a second time closes the panel.
        Assert.False(w.Ribbons.tsbtnPanelBottom.Checked)
        ClickItem(w.Ribbons.tsbtnPanelRight)
        Assert.True(w.SplitContainerRight.Panel2Collapsed)
    End Sub

    <Fact>
    Public Sub PowerModeAndDesignLockGoOnAndOff()
        NewDb("Lock.qbd")
        ' Setting PowerMode also shows its status label and stores the mode in the settings.
        ' Clicking the label turns both off.
        AppVars.PowerMode = True
        Assert.True(w.tsslblPowerMode.Visible AndAlso Settings.AppPowerMode)
        w.tsslblPowerMode.PerformClick()
        Assert.False(AppVars.PowerMode OrElse Settings.AppPowerMode)
        ' The lock state is made known first, so the Unlocked button's click is a lock.
        AppVars.DesignLock = False
        w.tsbtnUnlocked.PerformClick()
        Assert.True(w.SplitContainerLeft.Panel2Collapsed)
        Assert.False(w.tsbtnDesign.Visible)
        ' Locking hides the design side of the left split and the Design button. It also stores
        ' "True" as the database's DesignLock parameter.
        Assert.Equal("True", TreeData.GetDbParamAsString("DesignLock"))
        w.tsbtnLocked.PerformClick()
        Assert.False(AppVars.DesignLock)
        Assert.True(w.tsbtnDesign.Visible)
    End Sub

    ''' <summary>
    ''' An error inside a dialog reaches the fatal error dialog through the application framework
    ''' (its OnUnhandledException, as for an error in a click); after Close the program's main loop,
    ''' run on the framework's context around a stand-in main form, ends.
    ''' </summary>
    <Fact>
    Public Sub AnErrorInsideADialogShowsTheFatalErrorDialogAndEndsTheProgram()
        Dim message As String = Nothing
        ' canGoOn starts True, so only the dialog's hidden Continue button can make the final
        ' assert pass.
        Dim canGoOn As Boolean = True
        Dim stuck As Boolean
        Dim app As QBase.My.MyApplication = QBase.My.MyProject.Application
        ' The event arguments ask for the application to exit, and carry an index error whose
        ' message the dialog must show.
        Dim e As New Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs(True, New IndexOutOfRangeException("Cannot find column 0"))
        ' The watchdog allows ten seconds. If it fires, stuck is set and the final assert fails.
        Using main As New Form, dialog As New Form, watchdog As New Timer With {.Interval = 10000}
            ' Ends a loop left running, so the test does not wait forever.
            AddHandler watchdog.Tick, Sub()
                                          stuck = True
                                          watchdog.Stop()
                                          ' The main form is cleared before ExitThread. This lets
                                          ' the loop end from the watchdog without the framework
                                          ' treating it as the main form closing.
                                          app.ApplicationContext.MainForm = Nothing
                                          Application.ExitThread()
                                      End Sub
            ' The dialog opens modally only once main is shown. The error is therefore raised from
            ' inside a second message loop, as in a real dialog.
            AddHandler main.Shown, Sub() dialog.ShowDialog(main)
            Using New DialogAnswerer(Sub(d)
                                         Using New DialogAnswerer(Sub(f)
                                                                      message = CType(f, FatalErrorDialog).lblMessage.Text
                                                                      canGoOn = CType(f, FatalErrorDialog).btnContinue.Visible
                                                                      PressButton(f, "Close")
                                                                  End Sub)
                                             ' The base class's OnUnhandledException is invoked by
                                             ' reflection on the running application, which is the
                                             ' path a real unhandled error takes. The fatal error
                                             ' dialog that follows is answered by the inner reply.
                                             GetType(ApplicationServices.WindowsFormsApplicationBase).GetMethod("OnUnhandledException", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, {e})
                                         End Using
                                     End Sub)
                app.ApplicationContext.MainForm = main
                watchdog.Start()
                ' Run returns only when the program's exit, or the watchdog, ends the loop on the
                ' framework's context.
                Application.Run(app.ApplicationContext)
            End Using
        End Using
        ' The exit closed the program's window too; the tests go on with a new one.
        TestSupport.MainWindow()
        ' The dialog must show the error's message, and must not offer Continue for this error.
        Assert.Contains("Cannot find column 0", message)
        Assert.False(canGoOn)
        Assert.False(stuck)
    End Sub

End Class
