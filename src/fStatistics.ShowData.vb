' Rebuilds the statistics form's history list for the current car from the CarTable rows in
' dsLocal and recomputes the totals shown in the labels and the status bar. ShowData makes two
' passes over the same rows. The first pass sums amounts per category, the net spend, the highest
' mileage and the fuel rate into class-level fields. The second pass builds one ListViewItem per
' row, with running fuel-rate and cost-per-km columns, and the toolbar buttons then decide which
' items are added. Every fuel row is also cloned into the main form's lvHistoryS list, whatever
' the filters, and column widths come from the main form's CarList options row.
Imports System.Windows.Forms.DataVisualization.Charting
Partial Public Class fStatistics
    Inherits System.Windows.Forms.Form
#Region "User Function"
    ''' <summary>
    ''' Rows are read by column position: 0 record number, 1 name, 2 category, 3 date, 4 amount, 5
    ''' mileage (zero means none recorded), 6 a quantity summed for fuel rates. The named columns
    ''' PlusMinus, CheckCharts, CarComments and NumberPay are read as well.
    ''' </summary>
    Public Sub ShowData()
        Dim n As Integer
        Dim LVList As String
        Dim tmpTCc As String
        Dim TString As String
        Dim CheckIfPages As Boolean = True
        Dim CheckNewRun As Double = 0
        Dim DateVF As Date
        Dim DateVS As Date
        Dim CurList As ListViewItem
        ' EndLoad is False for the whole rebuild and becomes True only at the end of either branch
        ' below, so it stays False if anything in between throws.
        EndLoad = False

        ' These run before the totals are reset and before any row is read. The cursor is restored
        ' only on the two normal exits at the end.
        Cursor = Cursors.WaitCursor
        LoadOptionsStatistics()
        LoadOtherList()
        ShowDataForFindIndex()

        'отображение записей в списке
        lvHistory.BeginUpdate()
        ' Details view and checkboxes are set again on every call because both empty-list
        ' placeholders below switch to List view and turn checkboxes off.
        lvHistory.View = View.Details
        lvHistory.CheckBoxes = True
        ' The totals are class fields, so they are zeroed here; otherwise a repeated call would
        ' add onto the sums of the previous call.
        MassPay = 0
        MassOilRun = 0
        MassOil = 0
        MassOilPay = 0
        MassWashPay = 0
        MassOilRaz = 0
        MassWashRaz = 0
        MassTOPay = 0
        MassOmyvPay = 0
        MassParkingPay = 0
        MassRepairPay = 0
        MassWheelPay = 0
        MassTuningPay = 0
        MassCreditPay = 0
        LastNumberCurr = 0
        LastRun = 0
        ' CRun, PRun and PPRun carry fuel-row state. After the first pass, CRun holds the mileage
        ' of the last fuel row in table order.
        Dim CRun As Double = 0
        PayKM = 0
        PrevOilRun = 0
        NoteTORun = 0
        Dim Fvar As Double = 0
        Dim PRun As Double = 0
        Dim PPRun As Double = 0
        ' CurRun starts at NewRun, so the first fuel row's distance in the second pass is measured
        ' from NewRun, the base mileage of every per-km figure here.
        CurRun = NewRun
        MassGaiPay = 0
        MassOSAGOPay = 0
        MassKASKOPay = 0
        MassGREENPay = 0
        MassOtherPay = 0
        MassTO = 0

        ' -1 means the day span has not been computed yet. It stays -1 when no row has a positive
        ' mileage.
        VfD = -1

        Dim TLV As Integer
        Dim TLV1 As Integer
        Dim TLV2 As Double
        ' The main form's fuel list is cleared together with lvHistory because the second pass
        ' refills both.
        mfMain.lvHistoryS.Items.Clear()
        lvHistory.Items.Clear()
        lvHistory.Groups.Clear()
        ' Groups are rebuilt after Groups.Clear, and their keys must match the keys looked up in
        ' the Select Case below. The "Другое" group also receives every category not listed there,
        ' including "Разное".
        lvHistory.Groups.Add("Топливо", "Топливо")
        lvHistory.Groups.Add("ТО", "ТО")
        lvHistory.Groups.Add("КАСКО", "КАСКО")
        lvHistory.Groups.Add("Мойка", "Мойка")
        lvHistory.Groups.Add("Штраф", "Штраф")
        lvHistory.Groups.Add("ОСАГО", "ОСАГО")
        lvHistory.Groups.Add("ГринКард", "ГринКард")
        lvHistory.Groups.Add("Парковка", "Парковка")
        lvHistory.Groups.Add("Ремонт", "Ремонт")
        lvHistory.Groups.Add("Шиномонтаж", "Шиномонтаж")
        lvHistory.Groups.Add("Тюнинг", "Тюнинг")
        lvHistory.Groups.Add("Кредит/Лизинг", "Кредит/Лизинг")
        lvHistory.Groups.Add("Другое", "Другое")
        lvHistory.Groups.Add("Омывайка", "Омывайка")
        If tsbCategories.Checked = False Then
            lvHistory.ShowGroups = False
        ElseIf tsbCategories.Checked = True Then
            lvHistory.ShowGroups = True
        End If

        VfD = -1
        ' TLV1 is the last row index. An empty table gives -1 and takes the Else branch at the
        ' end.
        TLV1 = dsLocal.Tables(CarTable.ToString).Rows.Count - 1
        If TLV1 <> -1 Then
            ' The record count in this label covers every row of the table, not just the rows the
            ' filters leave visible.
            tmpAllLabel = "Записей: " & CStr(TLV1 + 1)
            For TLV = 0 To TLV1
                ' This runs once, at the first row with a positive mileage. It always spans from
                ' row 0's date to the last row's date, not from the matching row; rows 30 days
                ' apart give 30.
                If dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(5) > 0 And VfD = -1 Then
                    DateVF = dsLocal.Tables(CarTable.ToString).Rows(0).Item(3)
                    DateVS = dsLocal.Tables(CarTable.ToString).Rows(TLV1).Item(3)
                    VfD = CInt(DateVS.Subtract(DateVF).TotalDays.ToString)
                End If
                ' Net spend: "Minus" adds the amount and "Plus" subtracts it, so income lowers
                ' MassPay and can make it negative. For example, 500 spent and 200 earned gives
                ' 300. The sum is rounded to two decimals at every step.
                Select Case dsLocal.Tables(CarTable.ToString).Rows(TLV).Item("PlusMinus")
                    Case "Minus"
                        MassPay = Math.Round(MassPay + dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(4), 2)
                    Case "Plus"
                        MassPay = Math.Round(MassPay - dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(4), 2)
                End Select
                ' "Разное" and "Другое" both count as other, with the same sign rule as MassPay.
                ' This sum is not rounded.
                If dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(2) = "Разное" Or dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(2) = "Другое" Then
                    Select Case dsLocal.Tables(CarTable.ToString).Rows(TLV).Item("PlusMinus")
                        Case "Minus"
                            MassOtherPay = MassOtherPay + dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(4)
                        Case "Plus"
                            MassOtherPay = MassOtherPay - dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(4)
                    End Select
                End If
                ' MassOil sums column 6 of every row, whatever the category. The fuel rate below
                ' divides this sum.
                MassOil = Math.Round(MassOil + dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(6), 2)
                ' For fuel rows with PrevLastSet on, PRun ends as the last fuel row's column 6 and
                ' PPRun as the one before it. The rate below needs that last value.
                If dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(2) = "Топливо" Then
                    MassOilPay = Math.Round(MassOilPay + dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(4), 2)
                    MassOilRaz = MassOilRaz + 1
                    CRun = dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(5)
                    If PrevLastSet = True Then
                        PPRun = PRun
                        PRun = dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(6)
                    End If
                End If
                ' The last TO row in table order wins. Its mileage and date feed the next-service
                ' countdown near the end.
                If dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(2) = "ТО" Then
                    MassTOPay = Math.Round(MassTOPay + dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(4), 2)
                    NoteTORun = dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(5)
                    TORunDay = dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(3)
                    MassTO = MassTO + 1
                End If
                If dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(2) = "Мойка" Then
                    MassWashPay = Math.Round(MassWashPay + dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(4), 2)
                    MassWashRaz = MassWashRaz + 1
                End If
                ' "Страховка" rows are counted together with КАСКО, using the same Plus/Minus sign
                ' rule as the net spend. ОСАГО and ГринКард below follow the same rule.
                If dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(2) = "КАСКО" Or dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(2) = "Страховка" Then
                    Select Case dsLocal.Tables(CarTable.ToString).Rows(TLV).Item("PlusMinus")
                        Case "Minus"
                            MassKASKOPay = Math.Round(MassKASKOPay + dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(4), 2)
                        Case "Plus"
                            MassKASKOPay = Math.Round(MassKASKOPay - dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(4), 2)
                    End Select
                End If
                If dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(2) = "ОСАГО" Then
                    Select Case dsLocal.Tables(CarTable.ToString).Rows(TLV).Item("PlusMinus")
                        Case "Minus"
                            MassOSAGOPay = Math.Round(MassOSAGOPay + dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(4), 2)
                        Case "Plus"
                            MassOSAGOPay = Math.Round(MassOSAGOPay - dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(4), 2)
                    End Select
                End If
                If dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(2) = "ГринКард" Then
                    Select Case dsLocal.Tables(CarTable.ToString).Rows(TLV).Item("PlusMinus")
                        Case "Minus"
                            MassGREENPay = Math.Round(MassGREENPay + dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(4), 2)
                        Case "Plus"
                            MassGREENPay = Math.Round(MassGREENPay - dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(4), 2)
                    End Select
                End If
                ' Fines and the categories after this one add the amount without looking at
                ' PlusMinus.
                If dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(2) = "Штраф" Then
                    MassGaiPay = Math.Round(MassGaiPay + dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(4), 2)
                End If
                If dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(2) = "Омывайка" Then
                    MassOmyvPay = Math.Round(MassOmyvPay + dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(4), 2)
                End If
                If dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(2) = "Парковка" Then
                    MassParkingPay = Math.Round(MassParkingPay + dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(4), 2)
                End If
                If dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(2) = "Ремонт" Then
                    MassRepairPay = Math.Round(MassRepairPay + dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(4), 2)
                End If
                If dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(2) = "Шиномонтаж" Then
                    MassWheelPay = Math.Round(MassWheelPay + dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(4), 2)
                End If
                If dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(2) = "Тюнинг" Then
                    MassTuningPay = Math.Round(MassTuningPay + dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(4), 2)
                End If
                If dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(2) = "Кредит/Лизинг" Then
                    MassCreditPay = Math.Round(MassCreditPay + dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(4), 2)
                End If
                ' LastRun becomes the largest positive mileage over all rows, which need not be
                ' the last row's mileage.
                If dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(5) > 0 And dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(5) > LastRun Then
                    LastRun = dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(5)
                End If
            Next TLV
            ' Net spend per km driven since NewRun. MassPay 5000 with LastRun 12000 and NewRun
            ' 10000 gives 5000 / 2000 = 2.5.
            PayKM = Math.Round(MassPay / (LastRun - NewRun), 2)
            ' CurRun is still NewRun at this point, so this is NewRun minus PrevRun. The second
            ' pass overwrites it at every fuel row.
            PrevOilRun = CurRun - PrevRun
            ' Rate per 100 km from NewRun to the last fuel mileage. With PrevLastSet on, the last
            ' fuel row's column 6 is left out. MassOil 120, PRun 40, CRun 11000 and NewRun 10000
            ' give 80 / 1000 × 100 = 8; without PrevLastSet the same data give 12.
            If PrevLastSet = True Then
                MassOilRun = Math.Round(((MassOil - PRun) / (CRun - NewRun)) * 100, 2)

            Else
                MassOilRun = Math.Round(((MassOil) / (CRun - NewRun)) * 100, 2)
            End If

            ' All totals above are taken over every row before any filter runs. The toolbar
            ' filters below only decide which rows are shown. The first fill has no previous one.
            PRun = 0
            For TLV = 0 To TLV1
                ' Each row starts as visible. Only the filters below can clear this flag.
                CheckIfPages = True

                'этот цикл заполняет все ячейки списка
                If dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(5) > 0 Then
                    ' CheckNewRun carries forward the last positive mileage, so rows without one
                    ' show and divide by it. Before the first such row it is 0.
                    CheckNewRun = dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(5)
                End If
                ' Subitems are added in column order: name, date, amount, mileage, column 6, fuel
                ' rate, cost per km, income or expense, comment, NumberPay. These are the ten
                ' columns whose widths WC0 to WC9 set after the loop.
                LVList = dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(1)
                CurList = New ListViewItem(LVList)
                LVList = dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(3)
                CurList.SubItems.Add(LVList)
                LVList = dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(4)
                ' FVar is the running net spend up to and including this row, with the same sign
                ' rule as MassPay. It feeds the cost-per-km column.
                Select Case dsLocal.Tables(CarTable.ToString).Rows(TLV).Item("PlusMinus")
                    Case "Minus"
                        FVar = FVar + CDbl(LVList)
                    Case "Plus"
                        FVar = FVar - CDbl(LVList)
                End Select
                CurList.SubItems.Add(LVList)

                If dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(5) > 0 Then
                    LVList = dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(5)
                Else
                    LVList = CheckNewRun
                End If
                CurList.SubItems.Add(LVList)
                LVList = dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(6)
                If LVList = 0 Then
                    LVList = "-"
                End If
                CurList.SubItems.Add(LVList)
                ' PPRun takes the previous fuel row's column 6, which is 0 for the first fuel row
                ' because PRun was reset before this pass. The mileages then shift: PrevRun takes
                ' the old CurRun and CurRun takes this row's mileage.
                If dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(2) = "Топливо" Then
                    PPRun = PRun
                    ' With PrevLastSet on, the rate divides the previous fill's column 6 by the
                    ' distance to this fill. A previous fill of 40 at 10000 and this one at 10500
                    ' gives 40 / 500 × 100 = 8.
                    If PrevLastSet = True Then
                        PrevOilRun1 = CurOilRun1
                        ' If this division throws, PrevOilRun falls back to 0 and the rebuild goes
                        ' on.
                        Try
                            PrevOilRun = Math.Round(PPRun / (CurRun - PrevRun) * 100, 2)
                        Catch ex As Exception
                            PrevOilRun = 0
                        End Try
                        PrevRun = CurRun
                        CurRun = dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(5)
                        PRun = dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(6)
                        CurOilRun1 = Math.Round(((PPRun / (CurRun - PrevRun)) * 100), 2)
                    Else
                        ' Without PrevLastSet, this fill's own column 6 is used. With 35 at 10500
                        ' after 10000, the rate is 35 / 500 × 100 = 7.
                        PrevOilRun = Math.Round(PPRun / (CurRun - PrevRun) * 100, 2)
                        PrevRun = CurRun
                        CurRun = dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(5)
                        PRun = dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(6)
                        CurOilRun = Math.Round(((PRun / (CurRun - PrevRun)) * 100), 2)
                    End If
                End If


                ' Any row with a nonzero column 6 shows the most recent rate computed above. For a
                ' fuel row, that is its own result.
                If dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(6) > 0 Then
                    If PrevLastSet = True Then
                        LVList = CurOilRun1
                    Else
                        LVList = CurOilRun
                    End If
                Else
                    LVList = "-"
                End If

                CurList.SubItems.Add(LVList)
                ' Cost per km is FVar over the distance from NewRun. Zero distance gives 0, and a
                ' row without mileage divides by CheckNewRun instead. FVar 3000 at mileage 11500
                ' with NewRun 10000 gives 2.
                If dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(5) > 0 Then

                    If dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(5) - NewRun = 0 Then
                        LVList = 0
                    Else
                        LVList = Math.Round(FVar / (dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(5) - NewRun), 2)
                    End If
                Else
                    If CheckNewRun > 0 Then
                        LVList = Math.Round(FVar / (CheckNewRun - NewRun), 2)
                    Else
                        LVList = 0
                    End If

                End If


                ' A zero in the cost column is shown as "-", the same as an empty column 6.
                If LVList = 0 Then
                    LVList = "-"
                End If
                CurList.SubItems.Add(LVList)
                CurList.Tag = dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(0)
                ' LastNumberCurr keeps the largest record number from column 0 seen over all rows,
                ' hidden ones included.
                If LastNumberCurr < dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(0) Then
                    LastNumberCurr = dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(0)
                End If
                ' Each category sets its group, icon and text colour. In BW mode text is black and
                ' the background comes from the striping loop. A row is hidden when both its own
                ' toolbar button and tsbAllRec are unchecked.
                Select Case dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(2)
                    Case "Топливо"
                        CurList.Group = lvHistory.Groups("Топливо")
                        CurList.ImageIndex = 1
                        If BW = False Then
                            CurList.ForeColor = Color.Maroon
                            CurList.BackColor = lvHistory.BackColor
                        Else
                            CurList.ForeColor = Color.Black
                        End If
                        If tsbOilRec.Checked = False And tsbAllRec.Checked = False Then
                            CheckIfPages = False
                        End If

                    Case "ТО"
                        CurList.Group = lvHistory.Groups("ТО")
                        CurList.ImageIndex = 6
                        If BW = False Then
                            CurList.ForeColor = Color.DarkBlue
                            CurList.BackColor = lvHistory.BackColor
                        Else
                            CurList.ForeColor = Color.Black
                        End If
                        If tsbTORec.Checked = False And tsbAllRec.Checked = False Then
                            CheckIfPages = False
                        End If

                    ' KASKOYN ends up reflecting whichever of these two categories came last in
                    ' table order.
                    Case "Страховка", "КАСКО"
                        CurList.Group = lvHistory.Groups("КАСКО")
                        If dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(2) = "Страховка" Then
                            KASKOYN = True
                        Else
                            KASKOYN = False
                        End If
                        CurList.ImageIndex = 11
                        If BW = False Then
                            CurList.ForeColor = Color.DarkSlateBlue
                            CurList.BackColor = lvHistory.BackColor
                        Else
                            CurList.ForeColor = Color.Black
                        End If
                        If tsbKASKORec.Checked = False And tsbAllRec.Checked = False Then
                            CheckIfPages = False
                        End If

                    Case "Мойка"
                        CurList.Group = lvHistory.Groups("Мойка")
                        CurList.ImageIndex = 3
                        If BW = False Then
                            CurList.ForeColor = Color.DarkCyan
                            CurList.BackColor = lvHistory.BackColor
                        Else
                            CurList.ForeColor = Color.Black
                        End If
                        If tsbWashRec.Checked = False And tsbAllRec.Checked = False Then
                            CheckIfPages = False
                        End If

                    Case "Штраф"
                        CurList.Group = lvHistory.Groups("Штраф")
                        CurList.ImageIndex = 14
                        If BW = False Then
                            CurList.ForeColor = Color.Salmon
                            CurList.BackColor = lvHistory.BackColor
                        Else
                            CurList.ForeColor = Color.Black
                        End If
                        If tsbGaiRec.Checked = False And tsbAllRec.Checked = False Then
                            CheckIfPages = False
                        End If

                    Case "ОСАГО"
                        CurList.Group = lvHistory.Groups("ОСАГО")
                        CurList.ImageIndex = 12
                        If BW = False Then
                            CurList.ForeColor = Color.Goldenrod
                            CurList.BackColor = lvHistory.BackColor
                        Else
                            CurList.ForeColor = Color.Black
                        End If
                        If tsbOSAGORec.Checked = False And tsbAllRec.Checked = False Then
                            CheckIfPages = False
                        End If

                    Case "ГринКард"
                        CurList.Group = lvHistory.Groups("ГринКард")
                        CurList.ImageIndex = 13
                        If BW = False Then
                            CurList.ForeColor = Color.DarkGreen
                            CurList.BackColor = lvHistory.BackColor
                        Else
                            CurList.ForeColor = Color.Black
                        End If
                        If tsbGreenCardRec.Checked = False And tsbAllRec.Checked = False Then
                            CheckIfPages = False
                        End If

                    Case "Омывайка"
                        CurList.Group = lvHistory.Groups("Омывайка")
                        CurList.ImageIndex = 4
                        If BW = False Then
                            CurList.ForeColor = Color.DarkTurquoise
                            CurList.BackColor = lvHistory.BackColor
                        Else
                            CurList.ForeColor = Color.Black
                        End If
                        If tsbOmyvRec.Checked = False And tsbAllRec.Checked = False Then
                            CheckIfPages = False
                        End If

                    Case "Парковка"
                        CurList.Group = lvHistory.Groups("Парковка")
                        CurList.ImageIndex = 5
                        If BW = False Then
                            CurList.ForeColor = Color.DarkOliveGreen
                            CurList.BackColor = lvHistory.BackColor
                        Else
                            CurList.ForeColor = Color.Black
                        End If
                        If tsbParkingRec.Checked = False And tsbAllRec.Checked = False Then
                            CheckIfPages = False
                        End If

                    Case "Ремонт"
                        CurList.Group = lvHistory.Groups("Ремонт")
                        CurList.ImageIndex = 7
                        If BW = False Then
                            CurList.ForeColor = Color.DarkSlateBlue
                            CurList.BackColor = lvHistory.BackColor
                        Else
                            CurList.ForeColor = Color.Black
                        End If
                        If tsbRepairRec.Checked = False And tsbAllRec.Checked = False Then
                            CheckIfPages = False
                        End If

                    Case "Шиномонтаж"
                        CurList.Group = lvHistory.Groups("Шиномонтаж")
                        CurList.ImageIndex = 8
                        If BW = False Then
                            CurList.ForeColor = Color.DimGray
                            CurList.BackColor = lvHistory.BackColor
                        Else
                            CurList.ForeColor = Color.Black
                        End If
                        If tsbWheelRec.Checked = False And tsbAllRec.Checked = False Then
                            CheckIfPages = False
                        End If

                    Case "Тюнинг"
                        CurList.Group = lvHistory.Groups("Тюнинг")
                        CurList.ImageIndex = 9
                        If BW = False Then
                            CurList.ForeColor = Color.Indigo
                            CurList.BackColor = lvHistory.BackColor
                        Else
                            CurList.ForeColor = Color.Black
                        End If
                        If tsbTuningRec.Checked = False And tsbAllRec.Checked = False Then
                            CheckIfPages = False
                        End If

                    Case "Кредит/Лизинг"
                        CurList.Group = lvHistory.Groups("Кредит/Лизинг")
                        CurList.ImageIndex = 10
                        If BW = False Then
                            CurList.ForeColor = Color.Sienna
                            CurList.BackColor = lvHistory.BackColor
                        Else
                            CurList.ForeColor = Color.Black
                        End If
                        If tsbCreditRec.Checked = False And tsbAllRec.Checked = False Then
                            CheckIfPages = False
                        End If

                    ' Unlisted categories: with tsbAllRec every one is shown. With only
                    ' tsbUserRec, a row is shown only if its name in column 1 equals an OtherName
                    ' in the car's "LO" table whose OtherCheck is True; the first match ends the
                    ' search.
                    Case Else
                        CurList.Group = lvHistory.Groups("Другое")
                        CurList.ImageIndex = 2
                        CurList.ForeColor = Color.Black
                        If tsbUserRec.Checked = False And tsbAllRec.Checked = False Then
                            CheckIfPages = False
                        Else
                            If tsbAllRec.Checked = True Then
                                CheckIfPages = True
                            Else
                                CheckIfPages = False
                                For n = 0 To dsLOLocal.Tables("LO" & CarTable.ToString).Rows.Count - 1
                                    If dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(1) = dsLOLocal.Tables("LO" & CarTable.ToString).Rows(n).Item("OtherName") And dsLOLocal.Tables("LO" & CarTable.ToString).Rows(n).Item("OtherCheck") = True Then
                                        CheckIfPages = True
                                        Exit For
                                    End If
                                Next n
                            End If
                        End If
                End Select
                ' These filters run after the category check, so they can hide a row but never
                ' show one.
                If tsbMinusRec.Checked And dsLocal.Tables(CarTable.ToString).Rows(TLV).Item("PlusMinus") = "Plus" Then
                    CheckIfPages = False
                End If
                If tsbPlusRec.Checked And dsLocal.Tables(CarTable.ToString).Rows(TLV).Item("PlusMinus") = "Minus" Then
                    CheckIfPages = False
                End If
                If tsbShowSelectedRec.Checked And dsLocal.Tables(CarTable.ToString).Rows(TLV).Item("CheckCharts") = False Then
                    CheckIfPages = False
                End If
                ' The type column shows "Доход" for Plus rows and "Расход" for Minus rows, and an
                ' empty string if reading the column throws.
                Try
                    tmpTCc = dsLocal.Tables(CarTable.ToString).Rows(TLV).Item("PlusMinus").ToString

                    Select Case tmpTCc
                        Case "Plus"
                            LVList = "Доход"
                        Case "Minus"
                            LVList = "Расход"
                    End Select
                Catch ex As Exception
                    LVList = ""
                End Try

                CurList.SubItems.Add(LVList)
                ' If reading the comment throws, for example on a DBNull that cannot become a
                ' String, the column is left empty.
                Try
                    LVList = dsLocal.Tables(CarTable.ToString).Rows(TLV).Item("CarComments")
                Catch ex As Exception
                    LVList = ""
                End Try
                CurList.SubItems.Add(LVList)
                ' The checkbox mirrors CheckCharts, the same column that tsbShowSelectedRec
                ' filters on.
                If dsLocal.Tables(CarTable.ToString).Rows(TLV).Item("CheckCharts") = True Then
                    CurList.Checked = True
                Else
                    CurList.Checked = False
                End If

                ' The final Tag is NumberPay, which is also shown as the last column.
                CurList.Tag = dsLocal.Tables(CarTable.ToString).Rows(TLV).Item("NumberPay")

                CurList.SubItems.Add(CurList.Tag)
                ' Only rows that pass the filters enter lvHistory. Every fuel row is cloned into
                ' mfMain.lvHistoryS regardless, after all its subitems are in place.
                If CheckIfPages = True Then
                    lvHistory.Items.Add(CurList)
                End If

                If dsLocal.Tables(CarTable.ToString).Rows(TLV).Item(2) = "Топливо" Then
                    mfMain.lvHistoryS.Items.Add(CurList.Clone)
                End If

            Next TLV


            TLV = 0
            ' Widths of columns 0 to 9 come from the fields WC0 to WC9 of the CarList row at
            ' CarRow.
            Do While TLV <= 9

                lvHistory.Columns(TLV).Width = CInt(mfMain.dsOptions.Tables("CarList").Rows(CarRow).Item(("WC" & CStr(TLV)).ToString))
                TLV = TLV + 1

            Loop


            If GridShow = True Then
                lvHistory.GridLines = True
            Else
                lvHistory.GridLines = False
            End If


            ' Columns 5, 6 and 7 (fuel rate, cost per km, income or expense) are hidden by zero
            ' width when OilMinus, PriceKM or PlusMinus is off.
            If OilMinus = True Then
                lvHistory.Columns(5).Width = CInt(mfMain.dsOptions.Tables("CarList").Rows(CarRow).Item("WC5"))
            Else
                lvHistory.Columns(5).Width = 0
            End If


            If PriceKM = True Then
                lvHistory.Columns(6).Width = CInt(mfMain.dsOptions.Tables("CarList").Rows(CarRow).Item("WC6"))
            Else
                lvHistory.Columns(6).Width = 0
            End If


            If PlusMinus = True Then
                lvHistory.Columns(7).Width = CInt(mfMain.dsOptions.Tables("CarList").Rows(CarRow).Item("WC7"))
            Else
                lvHistory.Columns(7).Width = 0
            End If


            ' Banding for BW mode: TLV/2 has a fraction of 5 only for odd indices. For index 3,
            ' "1,5" is cut to ",5", which ends with 5. A string without a comma, such as "2" or
            ' "5", is removed entirely, so this test depends on a comma decimal separator.
            For TLV = 0 To (lvHistory.Items.Count - 1)

                TLV2 = Math.Round(TLV / 2, 1)
                TString = TLV2.ToString
                TString = TString.Remove(0, TString.Length - TString.IndexOf(",") - 1)

                If TString.EndsWith("5") And BW = True Then
                    lvHistory.Items(TLV).BackColor = Color.Gainsboro
                Else
                    lvHistory.Items(TLV).BackColor = lvHistory.Items(TLV).BackColor
                End If
            Next TLV

            ' EndUpdate comes before the placeholder below, so that item is drawn directly.
            lvHistory.EndUpdate()

            ' The last visible item is selected, focused and scrolled into view. If the filters
            ' hide every row, a single placeholder in List view replaces the list and NoRec is
            ' set.
            If lvHistory.Items.Count > 0 Then
                NoRec = False
                lvHistory.Items(lvHistory.Items.Count - 1).Selected = True
                lvHistory.Items(lvHistory.Items.Count - 1).Focused = True
                lvHistory.FocusedItem.EnsureVisible()
            Else
                lvHistory.CheckBoxes = False
                lvHistory.View = View.List
                lvHistory.Columns(0).Width = lvHistory.Width
                Dim NLV As New ListViewItem("Нет записей выбранного типа!", 0)
                lvHistory.Items.Add(NLV)
                NoRec = True
            End If
            ' A negative net spend is shown as earnings with the sign removed.
            If MassPay < 0 Then
                tmpManyLabel = "Заработано: " & CStr(-MassPay) & " " & CurrencyDec

            Else
                tmpManyLabel = "Потрачено: " & CStr(MassPay) & " " & CurrencyDec
            End If

            tmpRunLabel = "Пробег: " & CStr(LastRun) & " " & "км."
            ' With NoteTORun 0 (no TO row, or one without mileage), the service interval counts
            ' from NewRun. NewRun 10000, TODeltaCurr 15000 and LastRun 12000 give 13000 km left.
            ' Otherwise a TO at 20000 with LastRun 30000 gives 5000.
            If NoteTORun = 0 Then
                tmpTOLabel = CInt(NoteTORun + NewRun + TODeltaCurr - LastRun)
                ' Days left are 365 minus the days since TORunDay, the same in both branches.
                tmpTOLabelDay = CInt(365 - Now.Subtract(TORunDay).Days)
            Else
                tmpTOLabel = CInt(NoteTORun + TODeltaCurr - LastRun)
                tmpTOLabelDay = CInt(365 - Now.Subtract(TORunDay).Days)
            End If

            ' The status bar, the main form's mini view and the statistics tree are refreshed only
            ' after all the totals and labels above are set.
            SetStatusBar(True)
            mfMain.MiniChoice()
            ShowStatisticsTree()
            Cursor = Cursors.Default
            lvHistory.Refresh()
            lvHistory.Focus()
            EndLoad = True
        Else
            ' Empty table: a placeholder replaces the list. The totals stay at the zero they were
            ' reset to, and the labels are not rewritten.
            lvHistory.View = View.List
            Try
                ' Any failure while widening the first column is ignored so that the placeholder
                ' is still added.
                lvHistory.Columns(0).Width = lvHistory.Width
            Catch ex As Exception
            End Try
            Dim NLV As New ListViewItem("Нет записей!", 0)
            lvHistory.Items.Add(NLV)
            NoRec = True
            SetStatusBar(False)
            lvHistory.Items(lvHistory.Items.Count - 1).Selected = True
            lvHistory.Items(lvHistory.Items.Count - 1).Focused = True
            lvHistory.CheckBoxes = False
            ' This EndUpdate pairs with the BeginUpdate at the start for the empty-table path.
            lvHistory.EndUpdate()
            ShowStatisticsTree()
            Cursor = Cursors.Default
            lvHistory.Focus()
            EndLoad = True
        End If

    End Sub

#End Region


End Class
