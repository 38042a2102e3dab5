''' <summary>
''' Drives the program's main window on the UI thread to check its charts: the two mini charts
''' beside a section, the slider that sets how many records the fuel price chart takes, the separate
''' chart window with its sixteen chart items and its save command, and the message shown when there
''' are too few records. Each test opens a section window, enters records through AddRecord, then
''' clicks the toolbar buttons and menu items as a user would and reads the charts' series and
''' labels back.
''' </summary>
Public Class ChartTests

    ''' <summary>A section with fuel fills over a year, a wash, a repair and two user kinds, entered through its window.</summary>
    Private Function SectionWithFills() As fStatistics
        Dim Section = NewSectionWindow()
        Dim Litres() As String = {"40", "35", "42", "38", "41", "36", "39", "37", "40"}
        For i As Integer = 0 To Litres.Length - 1
            ' The second and third arguments grow by 50 and 450 per fill, and each date is 45 × (i
            ' − 9) days from today. The first fill is therefore 405 days back and the ninth 45
            ' days back, so the nine fills span more than a year with even gaps.
            AddRecord(Section, "Топливо", CStr(1800 + 50 * i), CStr(10500 + 450 * i), Litres(i), Day:=Date.Today.AddDays(45 * (i - 9)))
        Next
        AddRecord(Section, "Мойка", "300", Day:=Date.Today.AddDays(-3))
        AddRecord(Section, "Ремонт", "5000", Day:=Date.Today.AddDays(-2))
        AddRecord(Section, "Другое", "150", Name:="Антифриз", Day:=Date.Today.AddDays(-2))
        AddRecord(Section, "Другое", "90", Name:="Щётки", Day:=Date.Today.AddDays(-1))
        Return Section
    End Function

    <Fact>
    Public Sub MiniChartsDrawEachChosenMetricOnEitherSide()
        OnUi(Sub()
                 Dim Section = SectionWithFills()
                 ' The button is clicked only while unchecked, so the test works whatever state an
                 ' earlier test left.
                 If Not Main.tsbMiniShow.Checked Then Main.tsbMiniShow.PerformClick()
                 For Each Metric In {"Стоимость литра топлива", "Залито литров на заправке", "Пробег на заправке", "Расход топлива", "Cтоимость 1 км. пробега"}
                     Main.MiniOilData = Metric
                     Main.MiniKMData = Metric
                     ' Both sides get the same metric, so each of the five is drawn once on each
                     ' chart. More than one point means a line was built from the fills.
                     Main.MiniChoice()
                     Assert.True(Main.MiniChart1.Series("a").Points.Count > 1, Metric)
                     Assert.True(Main.MiniChart2.Series("a").Points.Count > 1, Metric)
                 Next
                 Main.tsbBottomMini.PerformClick()
                 Assert.Equal(DockStyle.Bottom, Main.tlpMain.Dock)
                 Main.tsbLeftMini.PerformClick()
                 Assert.Equal(DockStyle.Left, Main.tlpMain.Dock)
             End Sub)
    End Sub

    <Fact>
    Public Sub TheSliderFollowsAShortListAndRedrawsItsChart()
        OnUi(Sub()
                 Dim Section = SectionWithFills()
                 If Not Main.tsbMiniShow.Checked Then Main.tsbMiniShow.PerformClick()
                 Main.MiniOilData = "Стоимость литра топлива"
                 ' As a start leaves the slider (10 of 500), then the section with nine fills comes forward.
                 Main.tbOilPrice.Maximum = 500
                 Main.tbOilPrice.Value = 10
                 Main.MiniChoice()
                 ' MiniChoice brings the slider down to the count of fuel records, so 10 becomes
                 ' 9, and the label and the chart follow that value.
                 Assert.Equal(9, Main.tbOilPrice.Value)
                 Assert.Equal("Стоимость литра топлива за последние 9 записей", Main.lblMiniOilQ.Text)
                 Assert.Equal(9, Main.MiniChart1.Series("a").Points.Count)
                 ' Pending paints are pumped before the handler is attached, so Painted counts
                 ' only the repaints that follow the scroll below.
                 Application.DoEvents()
                 Dim Painted As Integer = 0
                 AddHandler Main.MiniChart1.Paint, Sub() Painted += 1
                 Main.tbOilPrice.Value = 5
                 Press(Main.tbOilPrice, "OnScroll")
                 Application.DoEvents()
                 Assert.Equal(5, Main.MiniChart1.Series("a").Points.Count)
                 Assert.True(Painted > 0, "the chart was not redrawn")
             End Sub)
    End Sub

    <Fact>
    Public Sub TheChartWindowDrawsEachChartAndSavesIt()
        OnUi(Sub()
                 Dim Section = SectionWithFills()
                 Main.tsbCharts.PerformClick()
                 Dim Tools = Main.tsdbOil.DropDownItems.Cast(Of ToolStripItem).Concat(Main.tsdbRun.DropDownItems.Cast(Of ToolStripItem)).Concat(Main.tsdbPipe.DropDownItems.Cast(Of ToolStripItem)).ToList
                 ' There are sixteen chart items across the three drop-downs. Each must show a
                 ' chart of at least two points instead of the no-chart label.
                 Assert.Equal(16, Tools.Count)
                 For Each Tool In Tools
                     Tool.PerformClick()
                     Assert.False(Cars_Statistics.My.MyProject.Forms.fCharts.lblNoCharts.Visible, Tool.Text)
                     Assert.True(Cars_Statistics.My.MyProject.Forms.fCharts.Chart.Series(0).Points.Count > 1, Tool.Text)
                 Next
                 ' The last chart shows in the window on the screen, not in a copy of it behind.
                 Dim Shown = Cars_Statistics.My.MyProject.Forms.fCharts.Chart
                 ' About 400 ms of pumped messages (20 rounds of 20 ms) lets the chart window come
                 ' up and paint before the screen is read.
                 For i As Integer = 1 To 20
                     Application.DoEvents()
                     Threading.Thread.Sleep(20)
                 Next
                 ' The part of it that the main window's client area shows.
                 Dim Client As MdiClient = Main.Controls.OfType(Of MdiClient).First
                 ' Only the part inside both the chart and the MDI client is visible. Origin maps
                 ' its top-left corner into the chart's own coordinates, so the saved picture is
                 ' sampled at the same spots as the screen.
                 Dim Area As Rectangle = Rectangle.Intersect(Shown.RectangleToScreen(Shown.ClientRectangle), Client.RectangleToScreen(Client.ClientRectangle))
                 Assert.True(Area.Width > 100 And Area.Height > 100, "chart area on screen: " & Area.ToString)
                 Dim Origin As Point = Shown.PointToClient(Area.Location)
                 Dim Screen As New Bitmap(Area.Width, Area.Height)
                 Graphics.FromImage(Screen).CopyFromScreen(Area.Location, Point.Empty, Area.Size)
                 Shown.SaveImage("Own.png", System.Drawing.Imaging.ImageFormat.Png)
                 Dim Differ As Integer = 0
                 Using Own As New Bitmap("Own.png")
                     ' Every fourth pixel in each direction is compared. For a 400 by 300 area
                     ' that is 100 × 75 = 7500 samples, and the check fails at 750 or more
                     ' differences.
                     For x As Integer = 0 To Area.Width - 1 Step 4
                         For y As Integer = 0 To Area.Height - 1 Step 4
                             If Screen.GetPixel(x, y).ToArgb <> Own.GetPixel(Origin.X + x, Origin.Y + y).ToArgb Then Differ += 1
                         Next
                     Next
                 End Using
                 Assert.True(Differ < (Area.Width \ 4) * (Area.Height \ 4) \ 10, "pixels unlike the chart on screen: " & Differ)
                 Dim Picture As String = Path.Combine(Environment.CurrentDirectory, "Chart.jpg")
                 Main.SFD.InitialDirectory = Environment.CurrentDirectory
                 ' The Cancel reply is arranged before the click that opens the save dialog. A
                 ' cancelled dialog must leave no Chart.jpg in the directory the dialog starts in.
                 WhenModal(Reply(DialogResult.Cancel))
                 Main.ChartSaveTool.PerformClick()
                 Assert.False(File.Exists(Picture))
             End Sub)
    End Sub

    <Fact>
    Public Sub TooFewRecordsShowNoChart()
        OnUi(Sub()
                 Dim Section = NewSectionWindow()
                 AddRecord(Section, "Топливо", "1800", "10500", "40")
                 AddRecord(Section, "Мойка", "300", "10700")
                 ' The cost per km has two points, the fuel price one: only its side is emptied.
                 If Not Main.tsbMiniShow.Checked Then Main.tsbMiniShow.PerformClick()
                 Main.MiniOilData = "Cтоимость 1 км. пробега"
                 Main.MiniKMData = "Стоимость литра топлива"
                 Main.MiniChoice()
                 Assert.Equal(2, Main.MiniChart1.Series("a").Points.Count)
                 Assert.Empty(Main.MiniChart2.Series)
                 Assert.Equal("Недостаточно данных!", Main.lblMiniKMQ.Text)
                 Main.tsbCharts.PerformClick()
                 Main.OilPriceTool.PerformClick()
                 Assert.True(Cars_Statistics.My.MyProject.Forms.fCharts.lblNoCharts.Visible)
                 Assert.Equal("Недостаточно данных!", Cars_Statistics.My.MyProject.Forms.fCharts.lblNoCharts.Text)
             End Sub)
    End Sub

End Class
