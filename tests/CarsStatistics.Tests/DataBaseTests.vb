''' <summary>
''' Tests how the main form opens, restores, upgrades and reads its database file cs.bd, each run
''' inside OnUi on the form that Start returns. A test that reopens the base first closes Main.ODC
''' and changes cs.bd on disk. It then queues, with WhenModal and in order, the answers the expected
''' boxes get, and calls ConnectionOpen or NewStartLoad. Last, it checks NoBase, the files and the
''' rows. The upgrade test makes the open base look older and drives fConvertDB through butGo, while
''' the section tests work the tssbCars drop-down.
''' </summary>
Public Class DataBaseTests

    <Fact>
    Public Sub AMissingDataBaseIsRestoredFromItsBackup()
        OnUi(Sub()
                 Dim Main = Start()
                 ' Closing ODC first releases cs.bd so it can be moved; the move leaves only
                 ' cs.bd.back, the same name the upgrade test checks for as its backup.
                 Main.ODC.Close()
                 File.Move("cs.bd", "cs.bd.back")
                 ' The answers are taken in order: Yes for the first box shown, then OK for the
                 ' second.
                 WhenModal(Reply(DialogResult.Yes), Reply(DialogResult.OK))
                 Main.ConnectionOpen()
                 ' NoBase false with cs.bd present again shows the base was brought back from
                 ' cs.bd.back.
                 Assert.False(Main.NoBase)
                 Assert.True(File.Exists("cs.bd"))
             End Sub)
    End Sub

    <Fact>
    Public Sub ADamagedDataBaseWithNoBackupLeavesNoBase()
        OnUi(Sub()
                 Dim Main = Start()
                 Main.ODC.Close()
                 ' Plain text in place of the database makes cs.bd unreadable when ConnectionOpen
                 ' tries it.
                 File.WriteAllText("cs.bd", "not a database")
                 ' Emptying Shown leaves only what this reopen records.
                 Shown.Clear()
                 WhenModal(Reply(DialogResult.Yes), Reply(DialogResult.OK))
                 Main.ConnectionOpen()
                 Assert.True(Main.NoBase)
                 ' The error log cs.err beside the program, read in the system default encoding as
                 ' every log check here reads it, must hold the code 00x02x03.
                 Assert.Contains("00x02x03", File.ReadAllText(Path.Combine(Application.StartupPath, "cs.err"), System.Text.Encoding.Default))
             End Sub)
    End Sub

    <Fact>
    Public Sub AnOlderDataBaseIsUpgraded()
        OnUi(Sub()
                 Dim Main = Start()
                 NewSection("Ауди")
                 ' Removing the Settings rows numbered 20 and up and dropping LRP1 makes the base
                 ' look older; the upgrade must bring back 24 rows, row 23 holding "1,9", and an
                 ' empty LRP1.
                 Main.ODUC.CommandText = "DELETE FROM Settings WHERE NSettings >= 20"
                 Main.ODUC.ExecuteNonQuery()
                 Main.ODUC.CommandText = "DROP TABLE LRP1"
                 Main.ODUC.ExecuteNonQuery()
                 ' Upgrade runs twice below, once on a base with no version row and once on one
                 ' whose version row is older, so its checks are kept in one lambda.
                 Dim Upgrade = Sub()
                                   WhenModal(Sub(Dialog)
                                                 Dim Convert = DirectCast(Dialog, fConvertDB)
                                                 ' The first click converts; the button then reads
                                                 ' "Запустить программу", and the second click closes
                                                 ' the dialog so start-up goes on.
                                                 Convert.butGo.PerformClick()
                                                 Assert.Equal("Запустить программу", Convert.butGo.Text)
                                                 Convert.butGo.PerformClick()
                                             End Sub)
                                   ' As mfMain_Load runs it: the dialog sits under the splash.
                                   Cars_Statistics.My.MyProject.Forms.fSplash.Show()
                                   ' NewStartLoad is expected to raise fConvertDB here, which the
                                   ' handler queued above answers.
                                   Main.NewStartLoad()
                                   Cars_Statistics.My.MyProject.Forms.fSplash.Dispose()
                                   ' Once the dialog is closed, the main form must be enabled
                                   ' again and a backup must exist at cs.bd.back.
                                   Assert.True(Main.Enabled)
                                   Assert.True(File.Exists("cs.bd.back"))
                                   Assert.Equal(24, Rows("SELECT * FROM Settings").Count)
                                   Assert.Equal("1,9", Rows("SELECT * FROM Settings WHERE NSettings = 23")(0)("ValueSettings"))
                                   Assert.Equal(0, Rows("SELECT * FROM LRP1").Count)
                               End Sub
                 ' A backup that cannot be written (a folder stands in its way) fails the upgrade
                 ' and leaves the database open.
                 Directory.CreateDirectory(Path.Combine("cs.bd.back", "cs.bd"))
                 ' One click of butGo against the blocked backup must leave ConvertDB false,
                 ' Settings still readable through the open connection, and butCancel enabled;
                 ' setting DialogResult to Cancel then closes the dialog.
                 WhenModal(Sub(Dialog)
                               Dim Convert = DirectCast(Dialog, fConvertDB)
                               Convert.butGo.PerformClick()
                               Assert.False(Main.ConvertDB)
                               Assert.NotEmpty(Rows("SELECT * FROM Settings"))
                               Assert.True(Convert.butCancel.Enabled)
                               Convert.DialogResult = DialogResult.Cancel
                           End Sub)
                 ' The start path is repeated by hand for this failure, with ConvertDB set and the
                 ' splash under the dialog, instead of going through NewStartLoad.
                 Main.ConvertDB = True
                 Cars_Statistics.My.MyProject.Forms.fSplash.Show()
                 Cars_Statistics.My.MyProject.Forms.fConvertDB.ShowDialog()
                 ' Disposing the My.Forms default instances makes the next access in Upgrade
                 ' create fresh forms.
                 Cars_Statistics.My.MyProject.Forms.fConvertDB.Dispose()
                 Cars_Statistics.My.MyProject.Forms.fSplash.Dispose()
                 ' Removing the folder, with its inner cs.bd folder, lets the next Upgrade write
                 ' its backup.
                 Directory.Delete("cs.bd.back", True)
                 Upgrade()
                 ' A database that has the version row, of an older version.
                 Main.ODUC.CommandText = "UPDATE Settings SET ValueSettings = '1,8' WHERE NSettings = 23"
                 Main.ODUC.ExecuteNonQuery()
                 ' Dropping LRP1 again lets the second Upgrade check that the table is made anew
                 ' and empty.
                 Main.ODUC.CommandText = "DROP TABLE LRP1"
                 Main.ODUC.ExecuteNonQuery()
                 Upgrade()
             End Sub)
    End Sub

    <Fact>
    Public Sub SettingsAreSavedAndReadBack()
        OnUi(Sub()
                 Dim Main = Start()
                 ' These values differ from the start-up ones (MainWindowTests expects
                 ' LightSalmon), so reading them back proves SaveSettings stored them.
                 Main.MiniKMData = "Расход топлива"
                 Main.CloseOrNot = False
                 Main.cPenForOil = Color.Red
                 Main.SaveSettings()
                 ' Blanking the fields before NewStartLoad means the checks pass only if the
                 ' values come back from the saved settings, not from memory.
                 Main.MiniKMData = "" : Main.CloseOrNot = True : Main.cPenForOil = Color.Empty
                 Main.NewStartLoad()
                 Assert.Equal("Расход топлива", Main.MiniKMData)
                 Assert.False(Main.CloseOrNot)
                 ' Colours are compared by ToArgb because a colour rebuilt from stored numbers is
                 ' not the named Color.Red, and Color equality also compares names.
                 Assert.Equal(Color.Red.ToArgb, Main.cPenForOil.ToArgb)
             End Sub)
    End Sub

    <Fact>
    Public Sub ASectionOpensFromTheDropDownAndIsMarked()
        OnUi(Sub()
                 Dim Main = Start()
                 NewSection("Ауди")
                 NewSection("Лада")
                 ' Disposing the Ауди window closes the section but keeps its drop-down item, so
                 ' clicking item 0 must open it again.
                 Window("Ауди").Dispose()
                 Main.tssbCars.DropDownItems(0).PerformClick()
                 ' DoEvents runs the queued window messages before the window is looked up.
                 Application.DoEvents()
                 Assert.NotNull(Window("Ауди"))
                 Assert.Equal("Ауди", Main.tssbCars.Text)
                 ' Only the item of the section just opened carries an image; Лада's item, second
                 ' in the list, has none.
                 Assert.NotNull(Main.tssbCars.DropDownItems(0).Image)
                 Assert.Null(Main.tssbCars.DropDownItems(1).Image)
                 ' An open section comes to the front.
                 Main.tssbCars.DropDownItems(1).PerformClick()
                 Application.DoEvents()
                 Assert.Same(Window("Лада"), Main.ActiveMdiChild)
             End Sub)
    End Sub

    <Fact>
    Public Sub TheSectionsButtonWithNoSectionChosenOpensNothing()
        OnUi(Sub()
                 Dim Main = Start()
                 NewSection("Ауди")
                 Window("Ауди").Dispose()
                 ' As a start with no section marked LoadCar leaves the button.
                 Main.tssbCars.Text = "Разделы"
                 ' The log is read before the click, so the last check proves the click wrote
                 ' nothing to it.
                 Dim Log As String = Path.Combine(Application.StartupPath, "cs.err")
                 Dim Logged As String = File.ReadAllText(Log, System.Text.Encoding.Default)
                 Main.tssbCars.PerformButtonClick()
                 Application.DoEvents()
                 ' No live section window may be open after the button is pressed.
                 Assert.Empty(Main.MdiChildren.Where(Function(F) Not F.IsDisposed))
                 Assert.Equal(Logged, File.ReadAllText(Log, System.Text.Encoding.Default))
             End Sub)
    End Sub

End Class
