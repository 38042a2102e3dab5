' Builds the statistics tree for the car whose name is the form's caption. One database query
' supplies the build date, VIN and service interval for the general branch. Totals kept outside
' this method then fill the payment, mileage, fuel, service and count branches. Mileage and fuel
' per season come from one pass over mfMain.lvForFindIndex, which sorts its rows by calendar year
' and month into per-year winter, spring, summer and autumn arrays; two later loops read those
' arrays back. The method stops early if the query fails, if no car row is found, or right after
' the general branch when NoRecS is set; otherwise it ends by calling LoadNodesINI on the finished
' tree.
Partial Public Class fStatistics
    Inherits Form

    ''' <summary>
    ''' Clears and rebuilds tvStatistic on each call. Branches are later found with Nodes.Item(key),
    ''' which returns the first node with that key, so each parent must be added before its children
    ''' are looked up through it.
    ''' </summary>
    Private Sub ShowStatisticsTree()
        Dim Count As Integer

        Dim BornDate As Date

        Dim VIN As String

        Dim TODelta As Integer

        Dim AllDays As Integer

        ' MassYearCur, MassMonthCur and MassDayCur end up as the car's age in whole years,
        ' leftover months and leftover days.
        Dim MassYear As Integer, MassMonth As Integer, MassDayCur As Integer, MassMonthCur As Integer, MassYearCur As Integer

        Dim ExistTxt As String

        ' FindStartDate marks the first list row of the month being accumulated, and Ras picks one
        ' of the three month slots inside a season.
        Dim FindStartDate As Date, FindEndDate As Date, Ras As Integer
        ' Each Season array is indexed by (year row, month slot): row 0 is the first calendar year
        ' in the fuel list, and slots 0 to 2 are a month's place inside its season. Run arrays
        ' hold distances and Oil arrays hold fuel amounts; the pair without a season suffix is
        ' winter.
        Dim SeasonRun(,) As Double
        Dim SeasonRunSpring(,) As Double
        Dim SeasonRunSummer(,) As Double
        Dim SeasonRunAutumn(,) As Double
        Dim SeasonOil(,) As Double
        Dim SeasonOilSpring(,) As Double
        Dim SeasonOilSummer(,) As Double
        Dim SeasonOilAutumn(,) As Double

        ' Only the Year part of each SeasonDate entry is used, in labels. DelitaRunOil is the run
        ' reading that the current month's distance is measured from.
        Dim SeasonDate() As Date, DelitaRunOil As Double
        Dim FindDate1 As Date, FindDate2 As Date
        Dim seasonint As Integer

        Dim AddTxt As String
        Dim AddTxtDouble As Double

        ' LoadFormFromList receives the form caption, the same caption that selects the car in the
        ' query below.
        mfMain.LoadFormFromList(Me.Text)
        ' The car is matched on a name equal to the caption. Each single quote is doubled so that
        ' a name containing an apostrophe stays inside the SQL string literal, and ORDER BY NCar
        ' makes row 0 the lowest-numbered match.
        mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM CarList WHERE NameCar = '" & Me.Text.Replace("'", "''") & "' ORDER BY NCar"

        ' dsTMP is shared through mfMain, so it is emptied first; otherwise Fill would add this
        ' car's rows to whatever an earlier query left there.
        mfMain.dsTMP.Clear()
        Try
            mfMain.ODDA.Fill(mfMain.dsTMP, "CarList")
        Catch ee As Exception
            ' The error is reported with its own code and the method returns before the tree is
            ' cleared, so the previous tree stays on screen.
            mfMain.SaveToReport("Ошибка!", "03x02x00: " & ee.Message)
            Exit Sub
        End Try

        ' Count holds the last row index here, so -1 means no row matched the car name. The same
        ' variable is reused later as a loop counter.
        Count = mfMain.dsTMP.Tables("CarList").Rows.Count - 1
        If Count = -1 Then
            mfMain.SaveToReport("Ошибка!", "03x02x01: Не найдены разделы!")
            Exit Sub
        Else
            ' Only the first matching row is read, and its Object values are converted implicitly
            ' to the date, string and integer locals.
            BornDate = mfMain.dsTMP.Tables("CarList").Rows(0).Item("DateOfBorn")
            VIN = mfMain.dsTMP.Tables("CarList").Rows(0).Item("VIN")
            TODelta = mfMain.dsTMP.Tables("CarList").Rows(0).Item("TODelta")
            ' Each Add takes a key, text, image index and selected-image index; passing the same
            ' index twice keeps the icon unchanged when the node is selected.
            tvStatistic.Nodes.Clear()
            tvStatistic.Nodes.Add("General", "Общая информация", 15, 15)
            tvStatistic.Nodes.Item("General").Nodes.Add("Born", "Сделан: " & BornDate.ToShortDateString, 16, 16)
            tvStatistic.Nodes.Item("General").Nodes.Add("VIN", "VIN: " & VIN, 17, 17)
            tvStatistic.Nodes.Item("General").Nodes.Add("NowDate", "Сегодня: " & Date.Now.ToShortDateString, 18, 18)

            ' AllDays is the number of days from the build date to today and bounds the counting
            ' loop below. If the build date is today or later, the loop body never runs and all
            ' three age counters stay zero.
            AllDays = Date.Today.Subtract(BornDate).TotalDays.ToString
            MassYear = BornDate.Year
            MassMonth = BornDate.Month
            MassDayCur = 0
            MassMonthCur = 0
            MassYearCur = 0
            ' Walks forward one day at a time. A month completes on the date one more whole month
            ' after the birth date (the month's last day where it has no such day), and every 12
            ' months make a year. Example: born 15 Jan, today 20 Mar gives 2 months (15 Feb,
            ' 15 Mar) and 5 days; born 31 Jan, the months complete on 28 Feb and 31 Mar.
            For Count = 1 To AllDays
                ' The target date is rebuilt from the year and month counters on every iteration,
                ' so once a month completes, the next comparison aims one month further. Any other
                ' day only raises the leftover day count.
                If BornDate.AddDays(Count) <> BornDate.AddMonths(MassYearCur * 12 + MassMonthCur + 1) Then
                    MassDayCur = MassDayCur + 1
                Else
                    MassDayCur = 0
                    MassMonthCur = MassMonthCur + 1
                    ' Twelve completed months roll over into one year, which keeps the month
                    ' counter in the range 0 to 11.
                    If MassMonthCur = 12 Then
                        MassMonthCur = 0
                        MassYearCur = MassYearCur + 1
                    End If
                End If
140:
            Next Count

            ' The age text is built from up to three parts, and a part with value zero is left
            ' out. Each part's noun form depends on the exact value: 1 takes one form, 2 to 4
            ' another, and every other value a third.
            ExistTxt = "Существует: "
            If MassYearCur <> 0 Then
                Select Case MassYearCur
                    Case 1
                        ExistTxt = ExistTxt & MassYearCur & " год,"
                    Case 2, 3, 4
                        ExistTxt = ExistTxt & MassYearCur & " года,"
                    Case Else
                        ExistTxt = ExistTxt & MassYearCur & " лет,"
                End Select
            End If
            If MassMonthCur <> 0 Then
                Select Case MassMonthCur
                    Case 1
                        ExistTxt = ExistTxt & " " & MassMonthCur & " месяц,"
                    Case 2, 3, 4
                        ExistTxt = ExistTxt & " " & MassMonthCur & " месяца,"
                    Case Else
                        ExistTxt = ExistTxt & " " & MassMonthCur & " месяцев,"
                End Select
            Else
                ' With neither a month part nor a day part, the year part (if any) is the last
                ' part, so its trailing comma becomes a period. Replace changes every comma in the
                ' text.
                If MassDayCur = 0 Then
                    ExistTxt = ExistTxt.Replace(",", ".")
                End If
            End If
            ' The day part always ends with a period. With zero days, the Else branch turns any
            ' comma left by the year or month part into a period instead. Example: 0 years, 0
            ' months and 3 days skips the first two parts and ends with the three-day part.
            If MassDayCur <> 0 Then
                Select Case MassDayCur
                    Case 1
                        ExistTxt = ExistTxt & " " & MassDayCur & " день."
                    Case 2, 3, 4
                        ExistTxt = ExistTxt & " " & MassDayCur & " дня."
                    Case Else
                        ExistTxt = ExistTxt & " " & MassDayCur & " дней."
                End Select
            Else
                ExistTxt = ExistTxt.Replace(",", ".")
            End If

            tvStatistic.Nodes.Item("General").Nodes.Add("Exist", ExistTxt, 19, 19)

            ' When NoRecS is set, the tree stops after the general branch and none of the totals
            ' below are read.
            If NoRecS = True Then Exit Sub

            ' A negative MassPay is shown as income with the sign removed, and zero or a positive
            ' value is shown as spending. Example: -1500 appears as 1500 under the income heading.
            ' Both branches use the key Pay, so the children added below find it either way.
            If MassPay < 0 Then
                tvStatistic.Nodes.Add("Pay", "Доход", 20, 20)
                AddTxt = "Заработано всего: " & -MassPay & " " & CurrencyDec
                tvStatistic.Nodes.Item("Pay").Nodes.Add("PayAll", AddTxt, 20, 20)
            Else
                tvStatistic.Nodes.Add("Pay", "Затраты", 20, 20)
                AddTxt = "Потрачено всего: " & MassPay & " " & CurrencyDec
                tvStatistic.Nodes.Item("Pay").Nodes.Add("PayAll", AddTxt, 20, 20)
            End If
            ' The per-kilometre figure appears only when LastRun is above zero; otherwise the line
            ' shows a fixed 0. A negative PayKM is likewise shown as income per kilometre.
            If LastRun > 0 Then
                If PayKM >= 0 Then
                    AddTxt = "Потрачено на километр: " & PayKM & " " & CurrencyDec
                Else
                    AddTxt = "Доход на километр: " & -PayKM & " " & CurrencyDec
                End If
            Else
                AddTxt = "За километр: 0 " & CurrencyDec
            End If
            tvStatistic.Nodes.Item("Pay").Nodes.Add("PayRun", AddTxt, 21, 21)
            ' Category totals are printed as stored, and each has its own icon index.
            AddTxt = "Всего за топливо: " & MassOilPay & " " & CurrencyDec
            tvStatistic.Nodes.Item("Pay").Nodes.Add("PayOil", AddTxt, 1, 1)
            AddTxt = "Всего за мойки: " & MassWashPay & " " & CurrencyDec
            tvStatistic.Nodes.Item("Pay").Nodes.Add("PayWash", AddTxt, 3, 3)
            AddTxt = "Всего за омывайку: " & MassOmyvPay & " " & CurrencyDec
            tvStatistic.Nodes.Item("Pay").Nodes.Add("PayOmyv", AddTxt, 4, 4)
            AddTxt = "Всего за парковку: " & MassParkingPay & " " & CurrencyDec
            tvStatistic.Nodes.Item("Pay").Nodes.Add("PayParking", AddTxt, 5, 5)
            AddTxt = "Всего за ТО: " & MassTOPay & " " & CurrencyDec
            tvStatistic.Nodes.Item("Pay").Nodes.Add("PayTO", AddTxt, 6, 6)
            AddTxt = "Всего за ремонт: " & MassRepairPay & " " & CurrencyDec
            tvStatistic.Nodes.Item("Pay").Nodes.Add("PayRepair", AddTxt, 7, 7)
            AddTxt = "Всего за шиномонтаж: " & MassWheelPay & " " & CurrencyDec
            tvStatistic.Nodes.Item("Pay").Nodes.Add("PayWheel", AddTxt, 8, 8)
            AddTxt = "Всего за тюнинг: " & MassTuningPay & " " & CurrencyDec
            tvStatistic.Nodes.Item("Pay").Nodes.Add("PayTuning", AddTxt, 9, 9)
            AddTxt = "Всего за кредит/лизинг: " & MassCreditPay & " " & CurrencyDec
            tvStatistic.Nodes.Item("Pay").Nodes.Add("PayCredit", AddTxt, 10, 10)
            ' The three insurance totals follow the same sign rule as the overall total: a
            ' negative sum is shown as income with the sign removed.
            If MassKASKOPay >= 0 Then
                AddTxt = "Всего за КАСКО: " & MassKASKOPay & " " & CurrencyDec
            Else
                AddTxt = "Доход по КАСКО: " & -MassKASKOPay & " " & CurrencyDec
            End If
            tvStatistic.Nodes.Item("Pay").Nodes.Add("PayKASKO", AddTxt, 11, 11)
            If MassOSAGOPay >= 0 Then
                AddTxt = "Всего за ОСАГО: " & MassOSAGOPay & " " & CurrencyDec
            Else
                AddTxt = "Доход по ОСАГО: " & -MassOSAGOPay & " " & CurrencyDec
            End If
            tvStatistic.Nodes.Item("Pay").Nodes.Add("PayOSAGO", AddTxt, 12, 12)
            If MassGREENPay >= 0 Then
                AddTxt = "Всего за ГринКард: " & MassGREENPay & " " & CurrencyDec
            Else
                AddTxt = "Доход по ГринКард: " & -MassGREENPay & " " & CurrencyDec
            End If
            tvStatistic.Nodes.Item("Pay").Nodes.Add("PayGREEN", AddTxt, 13, 13)
            AddTxt = "Всего за штрафы: " & MassGaiPay & " " & CurrencyDec
            tvStatistic.Nodes.Item("Pay").Nodes.Add("PayGai", AddTxt, 14, 14)
            ' The other-payments node uses the key PayOther in both branches, because the
            ' breakdown loop below attaches its per-item nodes to it through that key.
            If MassOtherPay < 0 Then
                AddTxt = "Доход: " & -MassOtherPay & " " & CurrencyDec
                tvStatistic.Nodes.Item("Pay").Nodes.Add("PayOther", AddTxt, 2, 2)
            Else
                AddTxt = "Другие расходы: " & MassOtherPay & " " & CurrencyDec
                tvStatistic.Nodes.Item("Pay").Nodes.Add("PayOther", AddTxt, 2, 2)
            End If
            Dim MRas As Integer, MI As Integer, MS() As Object, MC As Integer

            ' The LO table's name is built from CarTable. MRas is its last row index, so -1 means
            ' there are no named items and no breakdown is added.
            MRas = dsLOLocal.Tables("LO" & CarTable.ToString).Rows.Count - 1

            If MRas = -1 Then
            Else
                ' ReDim creates MRas + 1 slots, one per item row, each starting as Nothing.
                ReDim MS(MRas)
                For MI = 0 To MRas
                    ' For each item, every row of the car's main table whose column 1 text equals
                    ' the item's name adds its column 4 value to the item's total. This scans the
                    ' whole table once per item. Example: two matching rows with 200 and 350 give
                    ' 550.
                    For MC = 0 To dsLocal.Tables(CarTable.ToString).Rows.Count - 1
                        If dsLocal.Tables(CarTable.ToString).Rows(MC).Item(1).ToString = dsLOLocal.Tables("LO" & CarTable.ToString).Rows(MI).Item(0).ToString Then
                            ' MS is Object, so the addition is late-bound: Nothing plus the first
                            ' value gives that value. An item with no matching row stays Nothing
                            ' and prints as empty text after the colon.
                            MS(MI) = MS(MI) + dsLocal.Tables(CarTable.ToString).Rows(MC).Item(4)
                        End If
                    Next
                    AddTxt = dsLOLocal.Tables("LO" & CarTable.ToString).Rows(MI).Item(0).ToString & ": " & MS(MI) & " " & CurrencyDec
                    ' Every breakdown node reuses the key PayOther. A node collection allows
                    ' duplicate keys, and the parent is still found because Nodes.Item searches
                    ' only the level of the collection it is called on.
                    tvStatistic.Nodes.Item("Pay").Nodes.Item("PayOther").Nodes.Add("PayOther", AddTxt, 2, 2)
                Next
                ' Toggle flips the newly added PayOther node, which starts collapsed, so its
                ' breakdown is shown expanded.
                tvStatistic.Nodes.Item("Pay").Nodes.Item("PayOther").Toggle()
            End If

18:

            tvStatistic.Nodes.Add("Run", "Пробег", 22, 22)
            AddTxt = "Общий: " & LastRun & " км."
            tvStatistic.Nodes.Item("Run").Nodes.Add("RunAll", AddTxt, 22, 22)
            ' When PrevRun is zero or below, NewRun is also subtracted. Example: CurRun 1200,
            ' PrevRun 0 and NewRun 1000 give 200 km.
            If PrevRun > 0 Then
                AddTxt = "Между последними заправками: " & CurRun - PrevRun & " км."
            Else
                AddTxt = "Между последними заправками: " & CurRun - PrevRun - NewRun & " км."
            End If
            tvStatistic.Nodes.Item("Run").Nodes.Add("RunLastFill", AddTxt, 22, 22)
            AddTxt = "С текущей заправки: " & LastRun - CurRun & " км."
            tvStatistic.Nodes.Item("Run").Nodes.Add("RunCurFill", AddTxt, 22, 22)
            ' When VfD is zero, the division is skipped and 0 is shown. Otherwise the distance
            ' from the column 5 reading in the table's first row up to LastRun is divided by VfD
            ' and rounded to two decimals. Example: (15000 - 10000) / 250 gives 20.
            If VfD = 0 Then
                AddTxtDouble = 0
            Else
                AddTxtDouble = Math.Round((LastRun - dsLocal.Tables(CarTable.ToString).Rows(0).Item(5)) / VfD, 2)
            End If
            AddTxt = "Средний пробег за день: " & AddTxtDouble & " км/день."
            tvStatistic.Nodes.Item("Run").Nodes.Add("RuninDay", AddTxt, 22, 22)


            ' DelitaRunOil starts at zero, so the first month's distances are measured from NewRun
            ' alone.
            DelitaRunOil = 0
            ' The fuel list is read as text and converted implicitly: column 1 is a date, column 2
            ' a run reading and column 3 a fuel amount. Item 0 is read with no count check, so the
            ' list must hold at least one row. The first item is taken as the earliest date and
            ' the last item as the latest.
            FindDate1 = mfMain.lvForFindIndex.Items(0).SubItems(1).Text
            FindDate2 = mfMain.lvForFindIndex.Items(mfMain.lvForFindIndex.Items.Count - 1).SubItems(1).Text
            ' There is one year row per calendar year spanned: dates over three calendar years
            ' give seasonint 2 and rows 0 to 2. Each ReDim to (seasonint, 2) also gives three
            ' month slots per row.
            seasonint = FindDate2.Year - FindDate1.Year
            ReDim SeasonRun(seasonint, 2)
            ReDim SeasonRunSpring(seasonint, 2)
            ReDim SeasonRunSummer(seasonint, 2)
            ReDim SeasonRunAutumn(seasonint, 2)
            ReDim SeasonOil(seasonint, 2)
            ReDim SeasonOilSpring(seasonint, 2)
            ReDim SeasonOilSummer(seasonint, 2)
            ReDim SeasonOilAutumn(seasonint, 2)
            ReDim SeasonDate(seasonint)
            ' seasonint is reset and reused as the current year row during the pass, so it ends as
            ' the last row reached.
            seasonint = 0
            SeasonDate(0) = mfMain.lvForFindIndex.Items(0).SubItems(1).Text
            ' One pass over the list in its stored order. A row in the same month and year as
            ' FindStartDate is accumulated. A row that starts a new month or year moves the
            ' baseline and jumps back to label 5, so the same row is then processed under the new
            ' month.
            For Count = 0 To mfMain.lvForFindIndex.Items.Count - 1
5:
                ' FindStartDate is seeded from row 0 only; after that it changes only when a new
                ' month or year begins.
                If Count = 0 Then FindStartDate = mfMain.lvForFindIndex.Items(Count).SubItems(1).Text
                If Count <> 0 Then FindEndDate = mfMain.lvForFindIndex.Items(Count - 1).SubItems(1).Text
                FindDate1 = mfMain.lvForFindIndex.Items(Count).SubItems(1).Text
                ' The month selects the season array and Ras the slot. December, January and
                ' February go to the winter arrays as slots 2, 0 and 1; every other season takes
                ' its three months in order as slots 0, 1 and 2. So December lands in the same
                ' year row as January of that year.
                If FindStartDate.Month = FindDate1.Month And FindStartDate.Year = FindDate1.Year Then
                    Select Case FindDate1.Month
                        Case 12
                            Ras = 2
                            ' Whenever the stored slot value is below the raw reading, the slot is
                            ' overwritten with the reading minus the baseline and NewRun, and the
                            ' row's fuel is added. Example: a previous row at 12800 with NewRun
                            ' 1000 sets the baseline to 11800; rows reading 13100 and 13600 then
                            ' give 300 km, then 800 km.
                            If SeasonRun(seasonint, Ras) < mfMain.lvForFindIndex.Items(Count).SubItems(2).Text Then
                                SeasonRun(seasonint, Ras) = mfMain.lvForFindIndex.Items(Count).SubItems(2).Text - DelitaRunOil - NewRun
                                SeasonOil(seasonint, Ras) = SeasonOil(seasonint, Ras) + mfMain.lvForFindIndex.Items(Count).SubItems(3).Text
                            End If
                        Case 1
                            Ras = 0
                            If SeasonRun(seasonint, Ras) < mfMain.lvForFindIndex.Items(Count).SubItems(2).Text Then
                                SeasonRun(seasonint, Ras) = mfMain.lvForFindIndex.Items(Count).SubItems(2).Text - DelitaRunOil - NewRun
                                SeasonOil(seasonint, Ras) = SeasonOil(seasonint, Ras) + mfMain.lvForFindIndex.Items(Count).SubItems(3).Text
                            End If
                        Case 2
                            Ras = 1
                            If SeasonRun(seasonint, Ras) < mfMain.lvForFindIndex.Items(Count).SubItems(2).Text Then
                                SeasonRun(seasonint, Ras) = mfMain.lvForFindIndex.Items(Count).SubItems(2).Text - DelitaRunOil - NewRun
                                SeasonOil(seasonint, Ras) = SeasonOil(seasonint, Ras) + mfMain.lvForFindIndex.Items(Count).SubItems(3).Text
                            End If
                        Case 3
                            Ras = 0
                            ' The spring, summer and autumn cases repeat the same update on their
                            ' own pair of arrays.
                            If SeasonRunSpring(seasonint, Ras) < mfMain.lvForFindIndex.Items(Count).SubItems(2).Text Then
                                SeasonRunSpring(seasonint, Ras) = mfMain.lvForFindIndex.Items(Count).SubItems(2).Text - DelitaRunOil - NewRun
                                SeasonOilSpring(seasonint, Ras) = SeasonOilSpring(seasonint, Ras) + mfMain.lvForFindIndex.Items(Count).SubItems(3).Text
                            End If
                        Case 4
                            Ras = 1
                            If SeasonRunSpring(seasonint, Ras) < mfMain.lvForFindIndex.Items(Count).SubItems(2).Text Then
                                SeasonRunSpring(seasonint, Ras) = mfMain.lvForFindIndex.Items(Count).SubItems(2).Text - DelitaRunOil - NewRun
                                SeasonOilSpring(seasonint, Ras) = SeasonOilSpring(seasonint, Ras) + mfMain.lvForFindIndex.Items(Count).SubItems(3).Text
                            End If
                        Case 5
                            Ras = 2
                            If SeasonRunSpring(seasonint, Ras) < mfMain.lvForFindIndex.Items(Count).SubItems(2).Text Then
                                SeasonRunSpring(seasonint, Ras) = mfMain.lvForFindIndex.Items(Count).SubItems(2).Text - DelitaRunOil - NewRun
                                SeasonOilSpring(seasonint, Ras) = SeasonOilSpring(seasonint, Ras) + mfMain.lvForFindIndex.Items(Count).SubItems(3).Text
                            End If
                        Case 6
                            Ras = 0
                            If SeasonRunSummer(seasonint, Ras) < mfMain.lvForFindIndex.Items(Count).SubItems(2).Text Then
                                SeasonRunSummer(seasonint, Ras) = mfMain.lvForFindIndex.Items(Count).SubItems(2).Text - DelitaRunOil - NewRun
                                SeasonOilSummer(seasonint, Ras) = SeasonOilSummer(seasonint, Ras) + mfMain.lvForFindIndex.Items(Count).SubItems(3).Text
                            End If
                        Case 7
                            Ras = 1
                            If SeasonRunSummer(seasonint, Ras) < mfMain.lvForFindIndex.Items(Count).SubItems(2).Text Then
                                SeasonRunSummer(seasonint, Ras) = mfMain.lvForFindIndex.Items(Count).SubItems(2).Text - DelitaRunOil - NewRun
                                SeasonOilSummer(seasonint, Ras) = SeasonOilSummer(seasonint, Ras) + mfMain.lvForFindIndex.Items(Count).SubItems(3).Text
                            End If
                        Case 8
                            Ras = 2
                            If SeasonRunSummer(seasonint, Ras) < mfMain.lvForFindIndex.Items(Count).SubItems(2).Text Then
                                SeasonRunSummer(seasonint, Ras) = mfMain.lvForFindIndex.Items(Count).SubItems(2).Text - DelitaRunOil - NewRun
                                SeasonOilSummer(seasonint, Ras) = SeasonOilSummer(seasonint, Ras) + mfMain.lvForFindIndex.Items(Count).SubItems(3).Text
                            End If
                        Case 9
                            Ras = 0
                            If SeasonRunAutumn(seasonint, Ras) < mfMain.lvForFindIndex.Items(Count).SubItems(2).Text Then
                                SeasonRunAutumn(seasonint, Ras) = mfMain.lvForFindIndex.Items(Count).SubItems(2).Text - DelitaRunOil - NewRun
                                SeasonOilAutumn(seasonint, Ras) = SeasonOilAutumn(seasonint, Ras) + mfMain.lvForFindIndex.Items(Count).SubItems(3).Text
                            End If
                        Case 10
                            Ras = 1
                            If SeasonRunAutumn(seasonint, Ras) < mfMain.lvForFindIndex.Items(Count).SubItems(2).Text Then
                                SeasonRunAutumn(seasonint, Ras) = mfMain.lvForFindIndex.Items(Count).SubItems(2).Text - DelitaRunOil - NewRun
                                SeasonOilAutumn(seasonint, Ras) = SeasonOilAutumn(seasonint, Ras) + mfMain.lvForFindIndex.Items(Count).SubItems(3).Text
                            End If
                        Case 11
                            Ras = 2
                            If SeasonRunAutumn(seasonint, Ras) < mfMain.lvForFindIndex.Items(Count).SubItems(2).Text Then
                                SeasonRunAutumn(seasonint, Ras) = mfMain.lvForFindIndex.Items(Count).SubItems(2).Text - DelitaRunOil - NewRun
                                SeasonOilAutumn(seasonint, Ras) = SeasonOilAutumn(seasonint, Ras) + mfMain.lvForFindIndex.Items(Count).SubItems(3).Text
                            End If
                    End Select
                Else
90:
                    ' The month changed within the same year. The new month starts at this row,
                    ' and its baseline is the previous row's reading minus NewRun, so with the
                    ' slot formula above each month's distance equals the current reading minus
                    ' the previous month's last reading. Count is at least 1 here, because row 0
                    ' always matches its own month.
                    If FindStartDate.Month <> FindDate1.Month And FindStartDate.Year = FindDate1.Year Then
                        FindStartDate = mfMain.lvForFindIndex.Items(Count).SubItems(1).Text
                        DelitaRunOil = mfMain.lvForFindIndex.Items(Count - 1).SubItems(2).Text - NewRun
                        ' GoTo 5 re-enters the loop body without advancing Count, so this same row
                        ' is now accumulated into the new month.
                        GoTo 5
                    Else
                        ' The year changed, which includes December to January. The old year row
                        ' gets the previous row's date, the row index advances, and the new row
                        ' starts with this row's date and a baseline before the jump back.
                        If FindStartDate.Year <> FindDate1.Year Then
                            SeasonDate(seasonint) = mfMain.lvForFindIndex.Items(Count - 1).SubItems(1).Text
                            FindStartDate = mfMain.lvForFindIndex.Items(Count).SubItems(1).Text
                            seasonint = seasonint + 1
                            SeasonDate(seasonint) = mfMain.lvForFindIndex.Items(Count).SubItems(1).Text
                            DelitaRunOil = mfMain.lvForFindIndex.Items(Count - 1).SubItems(2).Text - NewRun
                            GoTo 5
                        End If
                    End If
                End If
100:
            Next Count


            ' Two views are built per year row: the two-season view adds autumn into winter and
            ' spring into summer, while the four-season view shows each season on its own.
            tvStatistic.Nodes.Item("Run").Nodes.Add("RunSeasons2", "Зима - Лето", 22, 22)
            tvStatistic.Nodes.Item("Run").Nodes.Add("RunSeasons4", "Четыре сезона", 22, 22)
            For Count = 0 To seasonint
                AddTxt = "Зима " & SeasonDate(Count).Year & ": " & SeasonRun(Count, 0) + SeasonRun(Count, 1) + SeasonRun(Count, 2) + SeasonRunAutumn(Count, 0) + SeasonRunAutumn(Count, 1) + SeasonRunAutumn(Count, 2) & " км."
                ' A sum of zero or less means no distance was recorded for that part of the year,
                ' so the node shows the no-data text instead.
                If SeasonRun(Count, 0) + SeasonRun(Count, 1) + SeasonRun(Count, 2) + SeasonRunAutumn(Count, 0) + SeasonRunAutumn(Count, 1) + SeasonRunAutumn(Count, 2) > 0 Then
                    tvStatistic.Nodes.Item("Run").Nodes.Item("RunSeasons2").Nodes.Add("Winter", AddTxt, 23, 23)
                Else
                    tvStatistic.Nodes.Item("Run").Nodes.Item("RunSeasons2").Nodes.Add("Winter", "Зима " & SeasonDate(Count).Year & ": Недостаточно данных!", 23, 23)
                End If

                AddTxt = "Лето " & SeasonDate(Count).Year & ": " & SeasonRunSummer(Count, 0) + SeasonRunSummer(Count, 1) + SeasonRunSummer(Count, 2) + SeasonRunSpring(Count, 0) + SeasonRunSpring(Count, 1) + SeasonRunSpring(Count, 2) & " км."
                If SeasonRunSummer(Count, 0) + SeasonRunSummer(Count, 1) + SeasonRunSummer(Count, 2) + SeasonRunSpring(Count, 0) + SeasonRunSpring(Count, 1) + SeasonRunSpring(Count, 2) > 0 Then
                    tvStatistic.Nodes.Item("Run").Nodes.Item("RunSeasons2").Nodes.Add("Summer", AddTxt, 25, 25)
                Else
                    tvStatistic.Nodes.Item("Run").Nodes.Item("RunSeasons2").Nodes.Add("Summer", "Лето " & SeasonDate(Count).Year & ": Недостаточно данных!", 25, 25)
                End If

                AddTxt = "Зима " & SeasonDate(Count).Year & ": " & SeasonRun(Count, 0) + SeasonRun(Count, 1) + SeasonRun(Count, 2) & " км."
                If SeasonRun(Count, 0) + SeasonRun(Count, 1) + SeasonRun(Count, 2) > 0 Then
                    tvStatistic.Nodes.Item("Run").Nodes.Item("RunSeasons4").Nodes.Add("Winter", AddTxt, 23, 23)
                Else
                    tvStatistic.Nodes.Item("Run").Nodes.Item("RunSeasons4").Nodes.Add("Winter", "Зима " & SeasonDate(Count).Year & ": Недостаточно данных!", 23, 23)
                End If
                AddTxt = "Весна " & SeasonDate(Count).Year & ": " & SeasonRunSpring(Count, 0) + SeasonRunSpring(Count, 1) + SeasonRunSpring(Count, 2) & " км."
                If SeasonRunSpring(Count, 0) + SeasonRunSpring(Count, 1) + SeasonRunSpring(Count, 2) > 0 Then
                    tvStatistic.Nodes.Item("Run").Nodes.Item("RunSeasons4").Nodes.Add("Spring", AddTxt, 24, 24)
                Else
                    tvStatistic.Nodes.Item("Run").Nodes.Item("RunSeasons4").Nodes.Add("Spring", "Весна " & SeasonDate(Count).Year & ": Недостаточно данных!", 24, 24)
                End If
                AddTxt = "Лето " & SeasonDate(Count).Year & ": " & SeasonRunSummer(Count, 0) + SeasonRunSummer(Count, 1) + SeasonRunSummer(Count, 2) & " км."
                If SeasonRunSummer(Count, 0) + SeasonRunSummer(Count, 1) + SeasonRunSummer(Count, 2) > 0 Then
                    tvStatistic.Nodes.Item("Run").Nodes.Item("RunSeasons4").Nodes.Add("Summer", AddTxt, 25, 25)
                Else
                    tvStatistic.Nodes.Item("Run").Nodes.Item("RunSeasons4").Nodes.Add("Summer", "Лето " & SeasonDate(Count).Year & ": Недостаточно данных!", 25, 25)
                End If
                AddTxt = "Осень " & SeasonDate(Count).Year & ": " & SeasonRunAutumn(Count, 0) + SeasonRunAutumn(Count, 1) + SeasonRunAutumn(Count, 2) & " км."
                If SeasonRunAutumn(Count, 0) + SeasonRunAutumn(Count, 1) + SeasonRunAutumn(Count, 2) > 0 Then
                    tvStatistic.Nodes.Item("Run").Nodes.Item("RunSeasons4").Nodes.Add("Autumn", AddTxt, 26, 26)
                Else
                    tvStatistic.Nodes.Item("Run").Nodes.Item("RunSeasons4").Nodes.Add("Autumn", "Осень " & SeasonDate(Count).Year & ": Недостаточно данных!", 26, 26)
                End If
            Next
            tvStatistic.Nodes.Add("Oil", "Топливо", 1, 1)
            AddTxt = "Всего: " & MassOil & " л."
            tvStatistic.Nodes.Item("Oil").Nodes.Add("OilAll", AddTxt, 1, 1)
            ' PrevLastSet picks which pair of consumption figures is shown: CurOilRun and
            ' PrevOilRun when it is clear, CurOilRun1 and PrevOilRun1 when it is set. The average
            ' line always shows MassOilRun, but only when the chosen current figure is above zero;
            ' otherwise it shows 0.
            If PrevLastSet = False Then
                If CurOilRun > 0 Then
                    AddTxt = "Средний расход: " & MassOilRun & " л/100 км."
                Else
                    AddTxt = "Средний расход: " & "0" & " л/100 км."
                End If
            Else
                If PrevLastSet = True Then
                    If CurOilRun1 > 0 Then
                        AddTxt = "Средний расход: " & MassOilRun & " л/100 км."
                    Else
                        AddTxt = "Средний расход: " & "0" & " л/100 км."
                    End If
                End If
            End If
            tvStatistic.Nodes.Item("Oil").Nodes.Add("OilRunAll", AddTxt, 1, 1)
            If PrevLastSet = False Then
                AddTxt = "Пред. расход: " & PrevOilRun & " л/100 км."
            Else
                If PrevLastSet = True Then
                    AddTxt = "Пред. расход: " & PrevOilRun1 & " л/100 км."
                End If
            End If
            tvStatistic.Nodes.Item("Oil").Nodes.Add("OilRunLast", AddTxt, 1, 1)
            If PrevLastSet = False Then
                AddTxt = "Текущий расход: " & CurOilRun & " л/100 км."
            Else
                If PrevLastSet = True Then
                    AddTxt = "Текущий расход: " & CurOilRun1 & " л/100 км."
                End If
            End If
            tvStatistic.Nodes.Item("Oil").Nodes.Add("OilCurLast", AddTxt, 1, 1)

            tvStatistic.Nodes.Item("Oil").Nodes.Add("OilSeasons2", "Зима - Лето", 1, 1)
            tvStatistic.Nodes.Item("Oil").Nodes.Add("OilSeasons4", "Четыре сезона", 1, 1)
            ' Seasonal consumption is fuel divided by distance, times 100, rounded to two
            ' decimals. Example: 45 over 600 km gives 7.5 per 100 km.
            For Count = 0 To seasonint
                AddTxt = "Зима " & SeasonDate(Count).Year & ": " & Math.Round(((SeasonOil(Count, 0) + SeasonOil(Count, 1) + SeasonOil(Count, 2) + SeasonOilAutumn(Count, 0) + SeasonOilAutumn(Count, 1) + SeasonOilAutumn(Count, 2)) / (SeasonRun(Count, 0) + SeasonRun(Count, 1) + SeasonRun(Count, 2) + SeasonRunAutumn(Count, 0) + SeasonRunAutumn(Count, 1) + SeasonRunAutumn(Count, 2))) * 100, 2) & " л/100 км."
                ' The value is computed again for the test. With no fuel and no distance, the
                ' Double division gives NaN, which is not greater than zero, so the no-data text
                ' is shown.
                If Math.Round(((SeasonOil(Count, 0) + SeasonOil(Count, 1) + SeasonOil(Count, 2) + SeasonOilAutumn(Count, 0) + SeasonOilAutumn(Count, 1) + SeasonOilAutumn(Count, 2)) / (SeasonRun(Count, 0) + SeasonRun(Count, 1) + SeasonRun(Count, 2) + SeasonRunAutumn(Count, 0) + SeasonRunAutumn(Count, 1) + SeasonRunAutumn(Count, 2))) * 100, 2) > 0 Then
                    tvStatistic.Nodes.Item("Oil").Nodes.Item("OilSeasons2").Nodes.Add("Winter", AddTxt, 23, 23)
                Else
                    tvStatistic.Nodes.Item("Oil").Nodes.Item("OilSeasons2").Nodes.Add("Winter", "Зима " & SeasonDate(Count).Year & ": Недостаточно данных!", 23, 23)
                End If
                AddTxt = "Лето " & SeasonDate(Count).Year & ": " & Math.Round(((SeasonOilSummer(Count, 0) + SeasonOilSummer(Count, 1) + SeasonOilSummer(Count, 2) + SeasonOilSpring(Count, 0) + SeasonOilSpring(Count, 1) + SeasonOilSpring(Count, 2)) / (SeasonRunSummer(Count, 0) + SeasonRunSummer(Count, 1) + SeasonRunSummer(Count, 2) + SeasonRunSpring(Count, 0) + SeasonRunSpring(Count, 1) + SeasonRunSpring(Count, 2))) * 100, 2) & " л/100 км."
                If Math.Round(((SeasonOilSummer(Count, 0) + SeasonOilSummer(Count, 1) + SeasonOilSummer(Count, 2) + SeasonOilSpring(Count, 0) + SeasonOilSpring(Count, 1) + SeasonOilSpring(Count, 2)) / (SeasonRunSummer(Count, 0) + SeasonRunSummer(Count, 1) + SeasonRunSummer(Count, 2) + SeasonRunSpring(Count, 0) + SeasonRunSpring(Count, 1) + SeasonRunSpring(Count, 2))) * 100, 2) > 0 Then
                    tvStatistic.Nodes.Item("Oil").Nodes.Item("OilSeasons2").Nodes.Add("Summer", AddTxt, 25, 25)
                Else
                    tvStatistic.Nodes.Item("Oil").Nodes.Item("OilSeasons2").Nodes.Add("Summer", "Лето " & SeasonDate(Count).Year & ": Недостаточно данных!", 25, 25)
                End If

                AddTxt = "Зима " & SeasonDate(Count).Year & ": " & Math.Round(((SeasonOil(Count, 0) + SeasonOil(Count, 1) + SeasonOil(Count, 2)) / (SeasonRun(Count, 0) + SeasonRun(Count, 1) + SeasonRun(Count, 2))) * 100, 2) & " л/100 км."
                If Math.Round(((SeasonOil(Count, 0) + SeasonOil(Count, 1) + SeasonOil(Count, 2)) / (SeasonRun(Count, 0) + SeasonRun(Count, 1) + SeasonRun(Count, 2))) * 100, 2) > 0 Then
                    tvStatistic.Nodes.Item("Oil").Nodes.Item("OilSeasons4").Nodes.Add("Winter", AddTxt, 23, 23)
                Else
                    tvStatistic.Nodes.Item("Oil").Nodes.Item("OilSeasons4").Nodes.Add("Winter", "Зима " & SeasonDate(Count).Year & ": Недостаточно данных!", 23, 23)
                End If
                AddTxt = "Весна " & SeasonDate(Count).Year & ": " & Math.Round(((SeasonOilSpring(Count, 0) + SeasonOilSpring(Count, 1) + SeasonOilSpring(Count, 2)) / (SeasonRunSpring(Count, 0) + SeasonRunSpring(Count, 1) + SeasonRunSpring(Count, 2))) * 100, 2) & " л/100 км."
                If Math.Round(((SeasonOilSpring(Count, 0) + SeasonOilSpring(Count, 1) + SeasonOilSpring(Count, 2)) / (SeasonRunSpring(Count, 0) + SeasonRunSpring(Count, 1) + SeasonRunSpring(Count, 2))) * 100, 2) > 0 Then
                    tvStatistic.Nodes.Item("Oil").Nodes.Item("OilSeasons4").Nodes.Add("Spring", AddTxt, 24, 24)
                Else
                    tvStatistic.Nodes.Item("Oil").Nodes.Item("OilSeasons4").Nodes.Add("Spring", "Весна " & SeasonDate(Count).Year & ": Недостаточно данных!", 24, 24)
                End If
                AddTxt = "Лето " & SeasonDate(Count).Year & ": " & Math.Round(((SeasonOilSummer(Count, 0) + SeasonOilSummer(Count, 1) + SeasonOilSummer(Count, 2)) / (SeasonRunSummer(Count, 0) + SeasonRunSummer(Count, 1) + SeasonRunSummer(Count, 2))) * 100, 2) & " л/100 км."
                If Math.Round(((SeasonOilSummer(Count, 0) + SeasonOilSummer(Count, 1) + SeasonOilSummer(Count, 2)) / (SeasonRunSummer(Count, 0) + SeasonRunSummer(Count, 1) + SeasonRunSummer(Count, 2))) * 100, 2) > 0 Then
                    tvStatistic.Nodes.Item("Oil").Nodes.Item("OilSeasons4").Nodes.Add("Summer", AddTxt, 25, 25)
                Else
                    tvStatistic.Nodes.Item("Oil").Nodes.Item("OilSeasons4").Nodes.Add("Summer", "Лето " & SeasonDate(Count).Year & ": Недостаточно данных!", 25, 25)
                End If
                AddTxt = "Осень " & SeasonDate(Count).Year & ": " & Math.Round(((SeasonOilAutumn(Count, 0) + SeasonOilAutumn(Count, 1) + SeasonOilAutumn(Count, 2)) / (SeasonRunAutumn(Count, 0) + SeasonRunAutumn(Count, 1) + SeasonRunAutumn(Count, 2))) * 100, 2) & " л/100 км."
                If Math.Round(((SeasonOilAutumn(Count, 0) + SeasonOilAutumn(Count, 1) + SeasonOilAutumn(Count, 2)) / (SeasonRunAutumn(Count, 0) + SeasonRunAutumn(Count, 1) + SeasonRunAutumn(Count, 2))) * 100, 2) > 0 Then
                    tvStatistic.Nodes.Item("Oil").Nodes.Item("OilSeasons4").Nodes.Add("Autumn", AddTxt, 26, 26)
                Else
                    tvStatistic.Nodes.Item("Oil").Nodes.Item("OilSeasons4").Nodes.Add("Autumn", "Осень " & SeasonDate(Count).Year & ": Недостаточно данных!", 26, 26)
                End If
            Next

            ' The TORun and RunTO nodes are added empty first so they sit above the service-count
            ' node; their text and colour are set once the distances are known.
            tvStatistic.Nodes.Add("TO", "TO", 6, 6)
            tvStatistic.Nodes.Item("TO").Nodes.Add("TORun", "", 6, 6)
            tvStatistic.Nodes.Item("TO").Nodes.Add("RunTO", "", 6, 6)

            AddTxt = "ТО прошли " & MassTO & " раз"
            tvStatistic.Nodes.Item("TO").Nodes.Add("MassTO", AddTxt, 6, 6)

            ' When NoteTORun is zero, NewRun is used as the reference reading. The distance since
            ' service turns dark red once it exceeds TODelta, taken from the car row.
            If NoteTORun = 0 Then
                AddTxtDouble = LastRun - (NoteTORun + NewRun)
            Else
                AddTxtDouble = LastRun - NoteTORun
            End If
            If AddTxtDouble > TODelta Then
                tvStatistic.Nodes.Item("TO").Nodes.Item("TORun").ForeColor = Color.DarkRed
            Else
                tvStatistic.Nodes.Item("TO").Nodes.Item("TORun").ForeColor = Color.Black
            End If
            AddTxt = "После ТО: " & AddTxtDouble & " км."
            tvStatistic.Nodes.Item("TO").Nodes.Item("TORun").Text = AddTxt

            ' Remaining distance is the reference reading plus TODelta minus LastRun. Example:
            ' reference 30000, TODelta 15000 and LastRun 44700 leave 300 km; LastRun 45200 leaves
            ' -200.
            If NoteTORun = 0 Then
                AddTxtDouble = NoteTORun + NewRun + TODelta - LastRun
            Else
                AddTxtDouble = NoteTORun + TODelta - LastRun
            End If
            ' The three checks run in order: 500 or less sets dark red, zero or less then
            ' overrides it with red, and above 500 sets black. So 300 stays dark red and -200 ends
            ' red.
            If AddTxtDouble <= 500 Then
                tvStatistic.Nodes.Item("TO").Nodes.Item("RunTO").ForeColor = Color.DarkRed
            End If
            If AddTxtDouble <= 0 Then
                tvStatistic.Nodes.Item("TO").Nodes.Item("RunTO").ForeColor = Color.Red
            End If
            If AddTxtDouble > 500 Then
                tvStatistic.Nodes.Item("TO").Nodes.Item("RunTO").ForeColor = Color.Black
            End If
            AddTxt = "До след. ТО: " & AddTxtDouble & " км."
            tvStatistic.Nodes.Item("TO").Nodes.Item("RunTO").Text = AddTxt

            ' The fill and wash counts are top-level nodes with no children.
            AddTxt = "Заправлялись: " & MassOilRaz & " раз."
            tvStatistic.Nodes.Add("OilFill", AddTxt, 1, 1)
            AddTxt = "Мылись: " & MassWashRaz & " раз."
            tvStatistic.Nodes.Add("Wash", AddTxt, 3, 3)
            ' LoadNodesINI runs only after every node above exists; each early return skips it.
            LoadNodesINI()
        End If
    End Sub
End Class
