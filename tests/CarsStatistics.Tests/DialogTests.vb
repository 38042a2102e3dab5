''' <summary>
''' Tests the program's dialogs and section-window commands. Each dialog is driven by a handler
''' queued with WhenModal before the toolbar or menu click that opens it. Most tests start from
''' NewSectionWindow, a window whose section the options dialog and ini file call Ауди. They add
''' entries with AddRecord, then check the results in the database through Rows or Records, in the
''' section's controls, or in files written beside the program or in the current directory. The
''' tests cover options, chart colours, the about box, MDI arrangement, regular payments and their
''' automatic posting, the statistics tree, export for Excel and saving a chart as JPEG.
''' </summary>
Public Class DialogTests

    <Fact>
    Public Sub OptionsAreSavedForTheSectionAndCancelKeepsThem()
        OnUi(Sub()
                 Dim Section = NewSectionWindow()
                 AddRecord(Section, "Мойка", "300")
                 ' The later check that rbLast is checked when Ауди is chosen in the dialog
                 ' depends on LastPrev being False here.
                 Main.ODUC.CommandText = "UPDATE CarList SET LastPrev = False"
                 Main.ODUC.ExecuteNonQuery()
                 WhenModal(Sub(Dialog)
                               Dim Options = DirectCast(Dialog, fOptions)
                               Assert.Equal("Ауди", Options.cbOptionsCar.Text)
                               ' The stored currency is one above the list index: index 3 is saved
                               ' as CarCurrency 4 and shown in the section as EUR.
                               Options.ciCurrency.SelectedIndex = 3
                               Options.cbGrid.Checked = False
                               Options.tbTORun.Text = "10000"
                               ' Only the date is stored: 17 May 2020 15:30 comes back as 17 May
                               ' 2020 with no time.
                               Options.dtpBorn.Value = New Date(2020, 5, 17, 15, 30, 0)
                               Options.OK_Button.PerformClick()
                           End Sub)
                 Main.tsbOptions.PerformClick()
                 Dim Row = Rows("SELECT * FROM CarList")(0)
                 ' TODelta takes the 10000 typed into tbTORun.
                 Assert.Equal({4, 10000}, {Row("CarCurrency"), Row("TODelta")})
                 Assert.Equal(New Date(2020, 5, 17), Row("DateOfBorn"))
                 Assert.False(Row("ShowGrid"))
                 ' The open section takes the new currency and the grid setting at once, without
                 ' being reopened.
                 Assert.Equal("EUR", Section.CurrencyDec)
                 Assert.False(Section.lvHistory.GridLines)
                 WhenModal(Sub(Dialog)
                               ' Changing the currency and then pressing Cancel must leave
                               ' CarCurrency at 4.
                               DirectCast(Dialog, fOptions).ciCurrency.SelectedIndex = 0
                               DirectCast(Dialog, fOptions).Cancel_Button.PerformClick()
                           End Sub)
                 Main.tsbOptions.PerformClick()
                 Assert.Equal(4, Rows("SELECT * FROM CarList")(0)("CarCurrency"))
                 ' Another section chosen in the dialog shows its own way of counting consumption.
                 NewSection("Лада")
                 WhenModal(Sub(Dialog)
                               ' Choosing Ауди while Лада is the current section must load Ауди's
                               ' own settings into the dialog.
                               DirectCast(Dialog, fOptions).cbOptionsCar.Text = "Ауди"
                               Assert.True(DirectCast(Dialog, fOptions).rbLast.Checked)
                               DirectCast(Dialog, fOptions).Cancel_Button.PerformClick()
                           End Sub)
                 Main.tsbOptions.PerformClick()
             End Sub)
    End Sub

    <Fact>
    Public Sub ChartColoursChangeThePreviewAndReset()
        OnUi(Sub()
                 Dim Section = NewSectionWindow()
                 WhenModal(Sub(Dialog)
                               Dim Options = DirectCast(Dialog, fOptions)
                               ' A second handler, queued inside the first, answers the colour
                               ' dialog that pressing pbcOil opens; OK makes the colour preset in
                               ' ColorDialog the one taken.
                               WhenModal(Sub(Colours) Colours.DialogResult = DialogResult.OK)
                               Options.ColorDialog.Color = Color.Yellow
                               Press(Options.pbcOil)
                               ' The chosen colour reaches Main.cPenForOil and series "a" of the
                               ' preview chart at once, and the preview must have more than one
                               ' point to show.
                               Assert.Equal(Color.Yellow.ToArgb, Main.cPenForOil.ToArgb)
                               Assert.Equal(Color.Yellow.ToArgb, Options.OptionChart.Series("a").Color.ToArgb)
                               Assert.True(Options.OptionChart.Series("a").Points.Count > 1)
                               ' cmdColorReset returns the preview to LightSalmon, and after OK
                               ' Main's pen is LightSalmon too, so the reset replaces the earlier
                               ' yellow.
                               Press(Options.cmdColorReset)
                               Assert.Equal(Color.LightSalmon.ToArgb, Options.OptionChart.Series("a").Color.ToArgb)
                               Options.OK_Button.PerformClick()
                           End Sub)
                 Main.tsbOptions.PerformClick()
                 Assert.Equal(Color.LightSalmon.ToArgb, Main.cPenForOil.ToArgb)
             End Sub)
    End Sub

    <Fact>
    Public Sub AboutShowsTheProductAndVersion()
        OnUi(Sub()
                 Dim Main = Start()
                 WhenModal(Sub(Dialog)
                               Dim About = DirectCast(Dialog, fAbout)
                               Assert.Equal("Car's Statistics", About.LabelProductName.Text)
                               ' Contains is used because the label holds more text around the
                               ' version.
                               Assert.Contains("Version 1.9", About.LabelVersion.Text)
                               About.OKButton.PerformClick()
                           End Sub)
                 Main.tsbAbout.PerformClick()
                 ' The manual may sit beside the program or in the test base folder; either one
                 ' counts.
                 Assert.True(File.Exists(Path.Combine(Application.StartupPath, "Manual.rtf")) Or File.Exists(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Manual.rtf")))
             End Sub)
    End Sub

    <Fact>
    Public Sub WindowsAreArranged()
        OnUi(Sub()
                 Dim Main = Start()
                 NewSection("Ауди")
                 NewSection("Лада")
                 ' Vertical tiling sets the windows side by side with equal heights, horizontal
                 ' tiling stacks them, and cascading offsets them, so their tops differ in the
                 ' last two cases.
                 Main.tsbTileVertical.PerformClick()
                 Assert.Equal(Window("Ауди").Height, Window("Лада").Height)
                 Assert.NotEqual(Window("Ауди").Left, Window("Лада").Left)
                 Main.tsbTileHorizontal.PerformClick()
                 Assert.NotEqual(Window("Ауди").Top, Window("Лада").Top)
                 Main.tsbCascade.PerformClick()
                 Assert.NotEqual(Window("Ауди").Top, Window("Лада").Top)
             End Sub)
    End Sub

    <Fact>
    Public Sub RegularPaymentsAreAddedAndPostedWhenDue()
        OnUi(Sub()
                 Dim Section = NewSectionWindow()
                 AddRecord(Section, "Мойка", "300", Day:=Date.Today.AddMonths(-8))
                 WhenModal(Sub(Dialog)
                               Dim Payment = DirectCast(Dialog, fAddEditRP)
                               Payment.ciRecType.Text = "Парковка"
                               ' The sum is typed as "100,5", yet every posted record must hold
                               ' 100, so the posted amount is 100 rather than 100.5.
                               Payment.tbSum.Text = "100,5"
                               ' The period runs from three months back to three months ahead with
                               ' chbAutoPay on, so the payments falling due up to today are posted
                               ' at once: at least three are expected.
                               Payment.dtpStart.Value = Date.Today.AddMonths(-3)
                               Payment.dtpEnd.Value = Date.Today.AddMonths(3)
                               Payment.chbAutoPay.Checked = True
                               Payment.chbActive.Checked = True
                               Payment.cmdOK.PerformClick()
                           End Sub)
                 Section.mnuAddRegularPay.PerformClick()
                 ' Main must be enabled again once the payment dialog has closed.
                 Assert.True(Main.Enabled)
                 Assert.Equal("Парковка", Rows("SELECT * FROM LRP1")(0)("RPayName"))
                 Assert.Equal(1, Section.lvRegularPay.Items.Count)
                 Dim Posted = Records().Cast(Of DataRow).Where(Function(R) CStr(R("TypePay")) = "Парковка").ToList
                 Assert.True(Posted.Count >= 3, "posted " & Posted.Count)
                 Assert.All(Posted, Sub(R) Assert.Equal(100.0, R("SumPay")))
                 ' Yes answers the delete confirmation, and the focused list item picks which
                 ' payment mnuDeleteRegularPay removes.
                 WhenModal(Reply(DialogResult.Yes))
                 Section.lvRegularPay.Items(0).Focused = True
                 Section.mnuDeleteRegularPay.PerformClick()
                 Assert.Equal(0, Rows("SELECT * FROM LRP1").Count)
                 ' Entered by hand from seven months back, then edited to run by itself from two days
                 ' ago: its last date stays at the old start, and nothing before the new one is posted.
                 Dim Periods() As String = {"Ежедневно", "Ежемесячно", "Ежеквартально", "Ежегодно", "Раз в полгода"}
                 Dim Kinds() As String = {"Омывайка", "Шиномонтаж", "КАСКО", "ОСАГО", "ГринКард"}
                 ' Each period gets its own kind from Kinds, so one pass's records can be told
                 ' apart by NamePay.
                 For i As Integer = 0 To 4
                     Dim Kind As String = Kinds(i), Period As String = Periods(i)
                     WhenModal(Sub(Dialog)
                                   Dim Payment = DirectCast(Dialog, fAddEditRP)
                                   Payment.ciRecType.Text = Kind
                                   Payment.ciPeriodRP.Text = Period
                                   Payment.tbSum.Text = "50"
                                   ' Entered seven months back without chbAutoPay, so nothing is
                                   ' posted when it is added.
                                   Payment.dtpStart.Value = Date.Today.AddMonths(-7)
                                   Payment.chbActive.Checked = True
                                   Payment.cmdOK.PerformClick()
                               End Sub)
                     Section.mnuAddRegularPay.PerformClick()
                     ' Focusing the payment's item picks it for mnuEditRegularPay.
                     Section.lvRegularPay.Items.Cast(Of ListViewItem).First(Function(Item) Item.Text = Kind).Focused = True
                     WhenModal(Sub(Dialog)
                                   Dim Payment = DirectCast(Dialog, fAddEditRP)
                                   ' The edit moves the start to two days ago, sets "60,5" and
                                   ' turns on autopay; every record of this kind must then be
                                   ' dated on or after that start and hold 60, as with 100,5
                                   ' above.
                                   Payment.dtpStart.Value = Date.Today.AddDays(-2)
                                   Payment.tbSum.Text = "60,5"
                                   Payment.chbAutoPay.Checked = True
                                   Payment.cmdOK.PerformClick()
                               End Sub)
                     Section.mnuEditRegularPay.PerformClick()
                     Dim Paid = Records().Cast(Of DataRow).Where(Function(R) CStr(R("NamePay")) = Kind).ToList
                     Assert.NotEmpty(Paid)
                     ' And evaluates both parts; on failure the message names the period and the
                     ' record's date.
                     Assert.All(Paid, Sub(R) Assert.True(CDate(R("DatePay")) >= Date.Today.AddDays(-2) And R("SumPay") = 60.0, Period & ": " & CStr(R("DatePay"))))
                 Next
             End Sub)
    End Sub

    <Fact>
    Public Sub TheStatisticsTreeIsCopiedAndItsExpandedNodesKept()
        OnUi(Sub()
                 Dim Section = NewSectionWindow()
                 ' Two fuel entries and a TO entry: 2000 + 1900 + 8000 = 11900, the total the
                 ' copied text must show.
                 AddRecord(Section, "Топливо", "2000", "10500", "40", Day:=Date.Today.AddDays(-20))
                 AddRecord(Section, "Топливо", "1900", "11000", "38", Day:=Date.Today.AddDays(-10))
                 AddRecord(Section, "ТО", "8000", "11200")
                 Dim Tree = Section.tvStatistic
                 Assert.True(Tree.Nodes.Count > 0)
                 ' The statistics tab is selected and the tree focused before the expand, copy and
                 ' collapse commands are clicked.
                 Section.tcStatistics.SelectedIndex = 1
                 Tree.Focus()
                 Section.mnuExpandAll.PerformClick()
                 Assert.True(Tree.Nodes(0).IsExpanded)
                 Section.mnuCopyAll.PerformClick()
                 Assert.Contains("Потрачено всего: 11900", Clipboard.GetText())
                 ' The expanded node names go into an ini file named after the section, read in
                 ' the default encoding; the file is deleted so later runs start without it.
                 Dim Ini As String = Path.Combine(Application.StartupPath, "Ауди.ini")
                 Assert.Contains("Expanded=" & Tree.Nodes(0).Name, File.ReadAllText(Ini, System.Text.Encoding.Default))
                 Section.mnuCollapseAll.PerformClick()
                 Assert.False(Tree.Nodes(0).IsExpanded)
                 File.Delete(Ini)
                 ' Made on the 31st: the months without that day count as well.
                 Dim Born As New Date(Date.Today.Year - 1, 7, 31)
                 ' The date is written into the SQL as its OLE automation number.
                 Main.ODUC.CommandText = "UPDATE CarList SET DateOfBorn = " & Born.ToOADate
                 Main.ODUC.ExecuteNonQuery()
                 ' ShowData rebuilds the tree from the changed row.
                 Section.ShowData()
                 ' Months is the largest n with Born.AddMonths(n) not after today; AddMonths
                 ' clamps to the month's last day, so 31 July plus 2 months is 30 September.
                 Dim Months As Integer = 0
                 While Born.AddMonths(Months + 1) <= Date.Today
                     Months += 1
                 End While
                 Dim Age As String = Tree.Nodes("General").Nodes("Exist").Text
                 ' For example, on 5 March of a non-leap year, Born plus 7 months is 28 February
                 ' and plus 8 is 31 March, so the node must say 7 months and 5 days.
                 Assert.Equal(Months Mod 12, CInt(Val(Text.RegularExpressions.Regex.Match(Age, "(\d+) месяц").Groups(1).Value)))
                 Assert.Equal((Date.Today - Born.AddMonths(Months)).Days, CInt(Val(Text.RegularExpressions.Regex.Match(Age, "(\d+) д").Groups(1).Value)))
             End Sub)
    End Sub

    <Fact>
    Public Sub TheListIsExportedForExcel()
        OnUi(Sub()
                 Dim Section = NewSectionWindow()
                 AddRecord(Section, "Мойка", "300")
                 ' The comma inside this name checks quoting: fields are quoted and split by
                 ' semicolons. For this Другое entry the first field holds the name, while for
                 ' Мойка it holds the type.
                 AddRecord(Section, "Другое", "150", Name:="Антифриз, зимний")
                 Dim Table As String = Path.Combine(Environment.CurrentDirectory, "Ауди.csv")
                 WhenModal(ChooseFile(Table))
                 Section.tsbExpotExcel.PerformClick()
                 ' Read as UTF-8: a header line plus one line per record, three in all.
                 Dim Lines = File.ReadAllLines(Table, System.Text.Encoding.UTF8)
                 Assert.Equal(3, Lines.Length)
                 Assert.StartsWith("""Событие"";""Дата""", Lines(0))
                 Assert.StartsWith("""Мойка"";", Lines(1))
                 Assert.StartsWith("""Антифриз, зимний"";", Lines(2))
             End Sub)
    End Sub

    <Fact>
    Public Sub TheShownChartIsSavedAsJpeg()
        OnUi(Sub()
                 Dim Section = NewSectionWindow()
                 For i As Integer = 0 To 3
                     ' Four fuel entries ten days apart, from 40 to 10 days ago, with sums 1800 to
                     ' 2100 and runs 10500 to 11700.
                     AddRecord(Section, "Топливо", CStr(1800 + 100 * i), CStr(10500 + 400 * i), "40", Day:=Date.Today.AddDays(10 * (i - 4)))
                 Next
                 Main.tsbCharts.PerformClick()
                 ' OilPriceTool picks the chart that is shown and then saved.
                 Main.OilPriceTool.PerformClick()
                 Dim Picture As String = Path.Combine(Environment.CurrentDirectory, "Chart.jpg")
                 WhenModal(ChooseFile(Picture))
                 Main.ChartSaveTool.PerformClick()
                 Using Saved As New Bitmap(Picture)
                     ' The saved picture must be as wide as the chart control and be decoded as
                     ' JPEG.
                     Assert.Equal(Cars_Statistics.My.MyProject.Forms.fCharts.Chart.Width, Saved.Width)
                     Assert.Equal(Imaging.ImageFormat.Jpeg, Saved.RawFormat)
                 End Using
             End Sub)
    End Sub

End Class
