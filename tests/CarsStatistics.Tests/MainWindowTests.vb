''' <summary>
''' Tests the main window: what Start shows with the shipped database, which sections open at start,
''' and how sections are created, renamed and deleted. Sections are made with NewSection and found
''' with Window. Results are read back from CarList and the section tables through Rows, and from
''' tssbCars, its drop-down and the MDI children. Dialogs are answered by handlers queued with
''' WhenModal before the click that opens them.
''' </summary>
Public Class MainWindowTests

    <Fact>
    Public Sub StartOpensTheShippedDataBaseWithItsSettings()
        OnUi(Sub()
            Dim Main = Start()
            ' The shipped base has no sections: NoCar is true, the button reads "Список пуст!" and
            ' tsbDeleteCar is disabled.
            Assert.False(Main.NoBase)
            Assert.True(Main.NoCar)
            Assert.Equal("Список пуст!", Main.tssbCars.Text)
            Assert.Equal("Стоимость литра топлива", Main.MiniOilData)
            Assert.Equal(Color.LightSalmon.ToArgb, Main.cPenForOil.ToArgb)
            Assert.False(Main.tsbDeleteCar.Enabled)
             End Sub)
    End Sub

    <Fact>
    Public Sub SectionsMarkedLoadCarOpenAtStart()
        OnUi(Sub()
                 Dim Main = Start()
                 NewSection("Ауди")
                 NewSection("Лада")
                 ' NCar 2 is Лада, the second section made; with its LoadCar off, only Ауди opens.
                 Main.ODUC.CommandText = "UPDATE CarList SET LoadCar = False WHERE NCar = 2"
                 Main.ODUC.ExecuteNonQuery()
                 Main.NewStartLoad()
                 Assert.Equal({"Ауди"}, Main.MdiChildren.Where(Function(F) Not F.IsDisposed).Select(Function(F) F.Text))
             End Sub)
    End Sub

    <Fact>
    Public Sub NewSectionMakesItsTablesAndOpensItsWindow()
        OnUi(Sub()
            Dim Main = Start()
            NewSection("Ауди")
            Assert.Equal("Ауди", Rows("SELECT * FROM CarList")(0)("NameCar"))
            Assert.Equal(1, Rows("SELECT * FROM CarList")(0)("NCar"))
            ' Section 1 gets three empty tables: "1" named by its number alone, plus "LO1" and
            ' "LRP1".
            For Each Table In {"1", "LO1", "LRP1"}
                Assert.Equal(0, Rows("SELECT * FROM " & Table).Count)
            Next
            Assert.NotNull(Window("Ауди"))
            Assert.Equal("Ауди", Main.tssbCars.Text)
            ' A write that fails half way (as on a full disk) leaves no table to block the next try.
            Main.ODUC.CommandText = "CREATE TRIGGER Full BEFORE INSERT ON CarList BEGIN SELECT RAISE(ABORT, 'disk full'); END"
            Main.ODUC.ExecuteNonQuery()
            NewSection("Лада")
            Assert.Null(Window("Лада"))
            Main.ODUC.CommandText = "DROP TRIGGER Full"
            Main.ODUC.ExecuteNonQuery()
            NewSection("Лада")
            Assert.NotNull(Window("Лада"))
            Assert.Equal(2, Rows("SELECT * FROM CarList WHERE NameCar = 'Лада'")(0)("NCar"))
             End Sub)
    End Sub

    <Fact>
    Public Sub NewSectionRefusesBlankAndTakenNames()
        OnUi(Sub()
            Dim Main = Start()
            NewSection("Ауди")
            ' Empty, blank and taken names must each be refused, seen as the dialog not being
            ' disposed after OK; Cancel then closes it.
            For Each Name In {"", "   ", "Ауди"}
                Dim Refused As Boolean
                WhenModal(Sub(Dialog)
                              Dim D = DirectCast(Dialog, fNewCar)
                              D.cbNameCar.Text = Name
                              D.OK_Button.PerformClick()
                              Refused = Not D.IsDisposed
                              D.Cancel_Button.PerformClick()
                          End Sub)
                Main.tsbNewCar.PerformClick()
                Assert.True(Refused, "name '" & Name & "'")
            Next
            Assert.Equal(1, Rows("SELECT * FROM CarList").Count)
             End Sub)
    End Sub

    <Fact>
    Public Sub RenameFollowsTheSectionEverywhere()
        OnUi(Sub()
            Dim Main = Start()
            NewSection("Ауди")
            NewSection("Лада")
            WhenModal(Sub(Dialog)
                          Dim D = DirectCast(Dialog, fRenameCar)
                          ' A taken name shows lblWarning and keeps the dialog open; "Нива" is
                          ' then accepted for Лада, the current section.
                          D.tbNameCar.Text = "Ауди"
                          D.OK_Button.PerformClick()
                          Assert.True(D.lblWarning.Visible)
                          D.tbNameCar.Text = "Нива"
                          D.OK_Button.PerformClick()
                      End Sub)
            Main.tsbRenameCar.PerformClick()
            Assert.Equal({"Ауди", "Нива"}, Rows("SELECT * FROM CarList ORDER BY NCar").Cast(Of DataRow).Select(Function(R) CStr(R("NameCar"))))
            Assert.Equal("Нива", Main.CurrentCarName)
            Assert.Equal("Нива", Main.tssbCars.Text)
            Assert.Contains("Нива", Main.tssbCars.DropDownItems.Cast(Of ToolStripItem).Select(Function(I) I.Text))
            Assert.NotNull(Window("Нива"))
            ' The renamed section's row in the dsOptions copy of CarList must carry the new name
            ' too.
            Assert.Equal("Нива", Main.dsOptions.Tables("CarList").Rows(1)("NameCar"))
             End Sub)
    End Sub

    <Fact>
    Public Sub DeleteDropsTheSectionAndItsTables()
        OnUi(Sub()
            Dim Main = Start()
            NewSection("Ауди")
            ' Esc (Cancel under Mono) keeps the section.
            WhenModal(Reply(DialogResult.Cancel))
            Main.tsbDeleteCar.PerformClick()
            Assert.Equal(1, Rows("SELECT * FROM CarList").Count)
            ' Yes deletes the section: CarList is empty, its three tables are gone from
            ' sqlite_master, NoCar is true and its window is closed.
            WhenModal(Reply(DialogResult.Yes))
            Main.tsbDeleteCar.PerformClick()
            Assert.Equal(0, Rows("SELECT * FROM CarList").Count)
            Assert.Equal(0, Rows("SELECT name FROM sqlite_master WHERE name IN ('1', 'LO1', 'LRP1')").Count)
            Assert.True(Main.NoCar)
            Assert.Null(Window("Ауди"))
             End Sub)
    End Sub

End Class
