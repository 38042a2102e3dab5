''' <summary>
''' Tests saving, opening and importing database files from the toolbar. The file dialogs and
''' message boxes are answered in order by handlers queued with WhenModal. Shown, cleared before
''' some clicks, lists the boxes raised with their answers and shows which ones appeared and in what
''' order. Working copies are made in the current directory, while Application.StartupPath holds the
''' program's own cs.bd as its dialogs name it.
''' </summary>
Public Class FileTests

    <Fact>
    Public Sub ACopyOfTheDataBaseIsSaved()
        OnUi(Sub()
                 Dim Main = Start()
                 NewSection("Ауди")
                 Dim Copy As String = Path.Combine(Environment.CurrentDirectory, "copy.bd")
                 ' The file dialog gets copy.bd and the next box gets OK; the copy must match
                 ' cs.bd byte for byte, and the base must stay open.
                 WhenModal(ChooseFile(Copy), Reply(DialogResult.OK))
                 Main.tsbSaveDB.PerformClick()
                 Assert.Equal(File.ReadAllBytes("cs.bd"), File.ReadAllBytes(Copy))
                 Assert.False(Main.NoBase)
             End Sub)
    End Sub

    <Fact>
    Public Sub AnotherDataBaseIsOpenedOverCsBd()
        OnUi(Sub()
                 Dim Main = Start()
                 NewSection("Ауди")
                 ' ODC is closed so cs.bd can be copied; other.bd holds only Ауди, while Лада,
                 ' added after reopening, exists only in cs.bd.
                 Main.ODC.Close()
                 File.Copy("cs.bd", "other.bd")
                 Main.ConnectionOpen()
                 NewSection("Лада")
                 Shown.Clear()
                 ' Yes to the confirmation, other.bd in the open dialog, OK to the last box: three
                 ' boxes in all, as counted below.
                 WhenModal(Reply(DialogResult.Yes), ChooseFile(Path.Combine(Environment.CurrentDirectory, "other.bd")), Reply(DialogResult.OK))
                 Main.tsbOpenDB.PerformClick()
                 Assert.Equal(3, Shown.Count)
                 ' After opening, CarList, the drop-down and the live windows all hold only Ауди,
                 ' so Лада's window is gone.
                 Assert.Equal({"Ауди"}, Rows("SELECT * FROM CarList").Cast(Of DataRow).Select(Function(R) CStr(R("NameCar"))))
                 Assert.Equal(1, Main.tssbCars.DropDownItems.Count)
                 Assert.Equal({"Ауди"}, Main.MdiChildren.Where(Function(F) Not F.IsDisposed).Select(Function(F) F.Text))
             End Sub)
    End Sub

    <Fact>
    Public Sub TheLiveDataBaseIsNeitherOpenedNorSavedOverItself()
        OnUi(Sub()
                 Dim Main = Start()
                 NewSection("Ауди")
                 ' The program's own cs.bd, beside it, as the dialogs name it.
                 Dim Live As String = Path.Combine(Application.StartupPath, "cs.bd")
                 ' With no file at the live path, the later File.Exists check shows whether the
                 ' save wrote over it.
                 File.Delete(Live)
                 Shown.Clear()
                 ' Answers in order: the live path, OK to the error box, Cancel to the dialog
                 ' shown again; Shown(0) is the first save dialog.
                 WhenModal(ChooseFile(Live), Reply(DialogResult.OK), Reply(DialogResult.Cancel))
                 Main.tsbSaveDB.PerformClick()
                 ' "Нельзя записать файл сам в себя!", then the dialog again.
                 Assert.Equal("Ошибка!: OK", Shown(1))
                 Assert.StartsWith("Save As", Shown(2))
                 Assert.False(File.Exists(Live))
                 ' Shown is not cleared, so the open flow continues at index 3: the Yes box, the
                 ' open dialog, the error at 5 and the dialog again at 6.
                 File.Copy("cs.bd", Live)
                 WhenModal(Reply(DialogResult.Yes), ChooseFile(Live), Reply(DialogResult.OK), Reply(DialogResult.Cancel))
                 Main.tsbOpenDB.PerformClick()
                 ' "Этот файл уже загружен!", then the dialog again.
                 Assert.Equal("Ошибка!: OK", Shown(5))
                 Assert.StartsWith("Open", Shown(6))
                 File.Delete(Live)
                 ' CarList still holds its one row, so the base was not replaced.
                 Assert.Equal(1, Rows("SELECT * FROM CarList").Count)
             End Sub)
    End Sub

    <Fact>
    Public Sub ASectionIsImportedFromNns()
        OnUi(Sub()
                 Dim Main = Start()
                 ' An NNS v.2.5 file laid out as AddNewCar and AddNewOther read it.
                 Dim Nns As String = Path.Combine(Environment.CurrentDirectory, "nns.bd")
                 ' The import source starts as a copy of cs.bd; Kept holds the live connection
                 ' string so the live base can be reopened afterwards.
                 File.Copy("cs.bd", Nns)
                 Dim Kept As String = Main.ODC.ConnectionString
                 Main.ODC.Close()
                 Main.ODC.ConnectionString = "Data Source=" & Nns
                 Main.ODC.Open()
                 ' The INSERT values follow the column order of the ALTERs: NumberPay, NamePay,
                 ' TypePay, DatePay (as OLE numbers), SumPay, CurrentRun, LastOil, CarComments,
                 ' PlusMinus, CheckCharts.
                 For Each Statement In {"CREATE TABLE Main", "ALTER TABLE Main ADD NumberPay Int", "ALTER TABLE Main ADD NamePay Varchar", "ALTER TABLE Main ADD TypePay Varchar",
                                  "ALTER TABLE Main ADD DatePay Date", "ALTER TABLE Main ADD SumPay Double", "ALTER TABLE Main ADD CurrentRun Double", "ALTER TABLE Main ADD LastOil Double",
                                  "ALTER TABLE Main ADD CarComments Varchar", "ALTER TABLE Main ADD PlusMinus Varchar", "ALTER TABLE Main ADD CheckCharts Logical",
                                  "INSERT INTO Main VALUES (1, 'Топливо', '', 45000, 2000, 10500, 40, '', 'Minus', True)",
                                  "INSERT INTO Main VALUES (2, 'Кредит', '', 45001.5, 9000, 0, 0, 'банк', 'Minus', True)",
                                  "INSERT INTO Main VALUES (3, 'Антифриз', 'Другое', 45002, 150, 0, 0, '', 'Minus', False)",
                                  "CREATE TABLE ListOfOther", "ALTER TABLE ListOfOther ADD OtherName Varchar", "ALTER TABLE ListOfOther ADD OtherCheck Logical",
                                  "INSERT INTO ListOfOther VALUES ('Антифриз', True)"}
                     ' ODUC is bound to ODC on every statement so each one runs against nns.bd.
                     Main.ODUC.Connection = Main.ODC
                     Main.ODUC.CommandText = Statement
                     Main.ODUC.ExecuteNonQuery()
                 Next
                 Main.ODC.Close()
                 Main.ODC.ConnectionString = Kept
                 Main.ODC.Open()
                 ' The file dialog gets nns.bd, and fNewCar must show that path in tbPath before
                 ' the section is named "Из NNS".
                 WhenModal(ChooseFile(Nns), Sub(Dialog)
                                                Dim D = DirectCast(Dialog, fNewCar)
                                                Assert.Equal(Nns, D.tbPath.Text)
                                                D.cbNameCar.Text = "Из NNS"
                                                D.OK_Button.PerformClick()
                                            End Sub)
                 Main.tsbImportDB.PerformClick()
                 Dim Imported = Records()
                 Assert.Equal(3, Imported.Count)
                 ' Rows with an empty TypePay come in typed by their NamePay, with Кредит becoming
                 ' Кредит/Лизинг, while the third keeps its Другое.
                 Assert.Equal({"Топливо", "Кредит/Лизинг", "Другое"}, Imported.Cast(Of DataRow).Select(Function(R) CStr(R("TypePay"))))
                 ' 45001.5 is noon of its day, so the import keeps the time part.
                 Assert.Equal(Date.FromOADate(45001.5), Imported(1)("DatePay"))
                 Assert.False(Imported(2)("CheckCharts"))
                 ' The ListOfOther row lands in LO1, the new section's own table.
                 Assert.Equal("Антифриз", Rows("SELECT * FROM LO1")(0)("OtherName"))
                 Assert.NotNull(Window("Из NNS"))
             End Sub)
    End Sub

End Class
