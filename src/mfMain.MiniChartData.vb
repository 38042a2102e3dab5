' Fills the small charts on the main form and manages their panel and the toolbar that drives the
' full chart window. Each Mini*Data routine rebuilds lvMiniCharts as rows of point number, value
' and the source row's first column. The data comes from the current car's table, read through
' ODDA into dsTMP, or from the lvHistoryS list. HighOrLow picks the slider and label that size the
' window: True uses tbOilPrice and lblMiniOilQ, False uses tbKMPrice and lblMiniKMQ. The
' MiniKMDataErr and MiniOilDataErr flags are set True on entry and cleared only when points are
' produced. SetMiniTo lays the panel out on the left or at the bottom and records the choice in
' LOBMini.
Imports System.Data.OleDb 'Провайдер ДБ (OLE DB)

Partial Public Class mfMain
    Inherits System.Windows.Forms.Form

#Region "Свойства"

    'Является обязательной для конструктора форм Windows Forms
#End Region

#Region "Миниграфики"
    ''' <summary>
    ''' Plots a running net total divided by the run since CurrentNewRun, for the last N records of
    ''' the car's table, where N comes from the chosen slider. Entries marked Minus add their column
    ''' 4 amount and entries marked Plus subtract it. Rows before the window are still summed, so
    ''' the first plotted point starts from the true accumulated total.
    ''' </summary>
    Private Sub MiniKMPriceData(ByVal HighOrLow As Boolean) 'True-тут. False-там
        ' Stays True on every early exit (no base, no table, failed query, fewer than two rows),
        ' so callers can tell that no chart data was produced.
        MiniKMDataErr = True 'Ошибка при получении данных
        If NoBase Then Exit Sub 'Если базы нет
        If CurrentCarTable = 0 Then Exit Sub 'Если в каталоге нет машин то выход
        ' Fill adds rows to the existing table, so the previous routine's rows must be cleared
        ' first or they would mix into the counts and sums.
        dsTMP.Clear()
        ' The order by date, then run, then number gives a stable chronological sequence, which
        ' the running total and the window depend on.
        ODDA.SelectCommand.CommandText = "SELECT * FROM " & CurrentCarTable.ToString &
            " ORDER BY DatePay, CurrentRun, NumberPay"
        Dim MiniData1, MiniData2 As String
        Dim TMPTS1 As Integer
        Dim TMPTD As Double
        Dim TMPTI As Integer
        Dim TMPTD1 As Double
        Try
            ' A failed query is logged with its own code and leaves the previous chart items in
            ' place.
            ODDA.Fill(dsTMP, CurrentCarTable.ToString)
        Catch ex As Exception
            SaveToReport("Ошибка!", "00x11x00: " & ex.Message)
            Exit Sub
        End Try
        ' This holds the last row index, not the count. A value below 1 means fewer than two
        ' records.
        TMPTS1 = dsTMP.Tables(CurrentCarTable.ToString).Rows.Count - 1 'всего записей
        Select Case HighOrLow
            Case True
                ' With fewer than two records there is nothing to plot, so the slider is collapsed
                ' to 0..0. Otherwise its range becomes 2 to the row count.
                If TMPTS1 < 1 Then
                    tbOilPrice.Maximum = 0
                    tbOilPrice.Minimum = 0
                Else
                    tbOilPrice.Maximum = TMPTS1 + 1 'число записей
                    tbOilPrice.Minimum = 2
                End If
                ChecktbOil()
                If TMPTS1 < 1 Then Exit Sub
                tbOilPrice.Refresh()
                ' A value below 2 is left over from an empty range. The default of 10 raises an
                ' exception when it exceeds the new Maximum, and the catch then falls back to
                ' Maximum, for example 7 when there are 7 rows.
                If tbOilPrice.Value < 2 Then
                    Try
                        tbOilPrice.Value = 10 'Если раньше значение текстбокса было меньше 2, например ноль (в бд не было записей)
                    Catch ex As Exception
                        tbOilPrice.Value = tbOilPrice.Maximum
                    End Try
                End If
                lblMiniOilQ.Text = MiniOilData & " за последние " & tbOilPrice.Value & " записей"
                ' This converts the window size into the first row index to plot, which equals
                ' Count minus N. For 25 rows and a slider value of 10: 24 - 10 + 1 = 15, so rows
                ' 15..24 give 10 points.
                TMPTS1 = TMPTS1 - tbOilPrice.Value + 1
            Case False
                If TMPTS1 < 1 Then
                    tbKMPrice.Maximum = 0
                    tbKMPrice.Minimum = 0
                Else
                    tbKMPrice.Maximum = TMPTS1 + 1 'число записей
                    tbKMPrice.Minimum = 2
                End If
                ChecktbKM()
                If TMPTS1 < 1 Then Exit Sub
                tbKMPrice.Refresh()
                If tbKMPrice.Value < 2 Then
                    Try
                        tbKMPrice.Value = 10 'Если раньше значение текстбокса было меньше 2, например ноль (в бд не было записей)
                    Catch ex As Exception
                        tbKMPrice.Value = tbKMPrice.Maximum
                    End Try
                End If
                lblMiniKMQ.Text = MiniKMData & " за последние " & tbKMPrice.Value & " записей"
                TMPTS1 = TMPTS1 - tbKMPrice.Value + 1
        End Select
        ' This guards against a start index below zero before the loops use it as a bound.
        If TMPTS1 < 0 Then TMPTS1 = 0
        TMPTD = 0 'Общая сумма
        lvMiniCharts.Items.Clear() 'Очищаем график
        TMPTI = 0 'Номер записи
        ' This is the fallback divisor for rows whose run does not exceed CurrentNewRun. Starting
        ' at 1 keeps the first such row from dividing by zero or by a negative number.
        TMPTD1 = 1
        ' This is a prefix pass over the rows before the window. It only accumulates the total and
        ' the latest positive run and adds no chart items.
        For i = 0 To TMPTS1 - 1
            ' Any PlusMinus value other than Minus or Plus leaves the total unchanged.
            Select Case dsTMP.Tables(CurrentCarTable.ToString).Rows(i).Item("PlusMinus") 'Получение цены
                Case "Minus"
                    TMPTD += dsTMP.Tables(CurrentCarTable.ToString).Rows(i).Item(4) 'Прибавляем затраты для начальных затрат
                Case "Plus"
                    TMPTD -= dsTMP.Tables(CurrentCarTable.ToString).Rows(i).Item(4) 'Отнимаем доход для начальных затрат
            End Select
            ' Only positive distances are remembered, so the fallback never becomes zero or
            ' negative.
            If dsTMP.Tables(CurrentCarTable.ToString).Rows(i).Item(5) - CurrentNewRun > 0 Then TMPTD1 = dsTMP.Tables(CurrentCarTable.ToString).Rows(i).Item(5) - CurrentNewRun
        Next
        For i = TMPTS1 To dsTMP.Tables(CurrentCarTable.ToString).Rows.Count - 1 'Каждая строка data
            Select Case dsTMP.Tables(CurrentCarTable.ToString).Rows(i).Item("PlusMinus") 'Получение цены
                Case "Minus"
                    TMPTD += dsTMP.Tables(CurrentCarTable.ToString).Rows(i).Item(4) 'Прибавляем затраты для общей суммы
                Case "Plus"
                    TMPTD -= dsTMP.Tables(CurrentCarTable.ToString).Rows(i).Item(4) 'Отнимаем доход для общей суммы
            End Select
            ' The item text is the sequential point number starting at 0, not the row index.
            MiniData1 = TMPTI
            Dim NewListViewItem As New ListViewItem(MiniData1)
            Dim TmpLocRun As Double = dsTMP.Tables(CurrentCarTable.ToString).Rows(i).Item(5) - CurrentNewRun
            ' When this row's run is zero or negative, the last usable run is reused instead.
            If TmpLocRun <= 0 Then TmpLocRun = TMPTD1
            ' The value is the net total per unit of run. For example, a total of 5000 and a run
            ' of 1000 beyond CurrentNewRun plot as 5.
            MiniData2 = TMPTD / TmpLocRun
            NewListViewItem.SubItems.Add(MiniData2)
            NewListViewItem.SubItems.Add(dsTMP.Tables(CurrentCarTable.ToString).Rows(i).Item(0))
            lvMiniCharts.Items.Add(NewListViewItem)
            TMPTI += 1 'Номер на  1
            ' This carries the divisor forward so that the next non-positive run reuses it.
            TMPTD1 = TmpLocRun
        Next
        ' This flag is cleared only after every window row has been added.
        MiniKMDataErr = False
    End Sub
    ''' <summary>
    ''' Plots the LastOil column of the last N fuel records, one point per record, with no
    ''' accumulation between rows.
    ''' </summary>
    Private Sub MiniOilQuantData(ByVal HighOrLow As Boolean) 'True-тут. False-там
        MiniOilDataErr = True
        If NoBase Then Exit Sub 'Если базы нет не грузим
        dsTMP.Clear()
        ' The query already keeps only rows whose TypePay is 'Топливо', so the window is counted
        ' over fuel records only.
        ODDA.SelectCommand.CommandText = "SELECT * FROM " & CurrentCarTable.ToString &
            " WHERE TypePay = 'Топливо' ORDER BY DatePay, CurrentRun, NumberPay"
        Dim TMPTS As String, MiniData2 As String
        Dim TMPTS1 As Integer
        Dim TMPTI As Integer
        Try
            ODDA.Fill(dsTMP, CurrentCarTable.ToString)
        Catch ex As Exception
            SaveToReport("Ошибка!", "00x13x00: " & ex.Message)
            Exit Sub
        End Try
        TMPTS1 = dsTMP.Tables(CurrentCarTable.ToString).Rows.Count - 1 'всего записей
        Select Case HighOrLow
            Case True
                If TMPTS1 < 1 Then
                    tbOilPrice.Maximum = 0
                    tbOilPrice.Minimum = 0
                Else
                    tbOilPrice.Maximum = TMPTS1 + 1 'число записей
                    tbOilPrice.Minimum = 2
                End If
                ChecktbOil()
                If TMPTS1 < 1 Then Exit Sub
                tbOilPrice.Refresh()
                If tbOilPrice.Value < 2 Then
                    Try
                        tbOilPrice.Value = 10 'Если раньше значение текстбокса было меньше 2, например ноль (в бд не было записей)
                    Catch ex As Exception
                        tbOilPrice.Value = tbOilPrice.Maximum
                    End Try
                End If
                lblMiniOilQ.Text = MiniOilData & " за последние " & tbOilPrice.Value & " записей"
                TMPTS1 = TMPTS1 - tbOilPrice.Value + 1
            Case False
                If TMPTS1 < 1 Then
                    tbKMPrice.Maximum = 0
                    tbKMPrice.Minimum = 0
                Else
                    tbKMPrice.Maximum = TMPTS1 + 1 'число записей
                    tbKMPrice.Minimum = 2
                End If
                ChecktbKM()
                If TMPTS1 < 1 Then Exit Sub
                tbKMPrice.Refresh()
                If tbKMPrice.Value < 2 Then
                    Try
                        tbKMPrice.Value = 10 'Если раньше значение текстбокса было меньше 2, например ноль (в бд не было записей)
                    Catch ex As Exception
                        tbKMPrice.Value = tbKMPrice.Maximum
                    End Try
                End If
                lblMiniKMQ.Text = MiniKMData & " за последние " & tbKMPrice.Value & " записей"
                TMPTS1 = TMPTS1 - tbKMPrice.Value + 1
        End Select
        ' The slider minimum is 2, so this clamp catches any start index that would fall before
        ' the first row.
        If TMPTS1 < 0 Then TMPTS1 = 0
        lvMiniCharts.Items.Clear() 'Очищаем график
        TMPTI = 0 'Номер записи
        For i = TMPTS1 To dsTMP.Tables(CurrentCarTable.ToString).Rows.Count - 1 'Каждая строка data
            ' This repeats the TypePay filter on column 2. Rows reaching here are expected to pass
            ' it.
            If dsTMP.Tables(CurrentCarTable.ToString).Rows(i).Item(2) = "Топливо" Then
                TMPTS = TMPTI
                Dim NewListViewItem As New ListViewItem(TMPTS)
                MiniData2 = dsTMP.Tables(CurrentCarTable.ToString).Rows(i).Item("LastOil") 'Получение количества топлива
                NewListViewItem.SubItems.Add(MiniData2)
                NewListViewItem.SubItems.Add(dsTMP.Tables(CurrentCarTable.ToString).Rows(i).Item(0))
                lvMiniCharts.Items.Add(NewListViewItem)
                TMPTI += 1 'Номер на  1
                ' The flag clears on the first plotted row. If the loop adds nothing, it stays
                ' True.
                MiniOilDataErr = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' Plots the run between consecutive fuel records, computed as column 5 of a row minus column 5
    ''' of the row before it. It sets MiniOilDataErr, the same flag as the fuel-quantity chart.
    ''' </summary>
    Private Sub MiniRunOnFillData(ByVal HighOrLow As Boolean) 'True-тут. False-там
        MiniOilDataErr = True
        If NoBase Then Exit Sub 'Если базы нет не грузим
        dsTMP.Clear()
        ODDA.SelectCommand.CommandText = "SELECT * FROM " & CurrentCarTable.ToString &
            " WHERE TypePay = 'Топливо' ORDER BY DatePay, CurrentRun, NumberPay"
        Dim TMPTS As String, MiniData2 As String
        Dim TMPTS1 As Integer
        Dim TMPTI As Integer
        Try
            ODDA.Fill(dsTMP, CurrentCarTable.ToString)
        Catch ex As Exception
            SaveToReport("Ошибка!", "00x14x00: " & ex.Message)
            Exit Sub
        End Try
        TMPTS1 = dsTMP.Tables(CurrentCarTable.ToString).Rows.Count - 1 'всего записей
        Select Case HighOrLow
            Case True
                If TMPTS1 < 1 Then
                    tbOilPrice.Maximum = 0
                    tbOilPrice.Minimum = 0
                Else
                    tbOilPrice.Maximum = TMPTS1 + 1 'число записей
                    tbOilPrice.Minimum = 2
                End If
                ChecktbOil()
                If TMPTS1 < 1 Then Exit Sub
                tbOilPrice.Refresh()
                If tbOilPrice.Value < 2 Then
                    Try
                        tbOilPrice.Value = 10 'Если раньше значение текстбокса было меньше 2, например ноль (в бд не было записей)
                    Catch ex As Exception
                        tbOilPrice.Value = tbOilPrice.Maximum
                    End Try
                End If
                lblMiniOilQ.Text = MiniOilData & " за последние " & tbOilPrice.Value & " записей"
                TMPTS1 = TMPTS1 - tbOilPrice.Value + 1
            Case False
                If TMPTS1 < 1 Then
                    tbKMPrice.Maximum = 0
                    tbKMPrice.Minimum = 0
                Else
                    tbKMPrice.Maximum = TMPTS1 + 1 'число записей
                    tbKMPrice.Minimum = 2
                End If
                ChecktbKM()
                If TMPTS1 < 1 Then Exit Sub
                tbKMPrice.Refresh()
                If tbKMPrice.Value < 2 Then
                    Try
                        tbKMPrice.Value = 10 'Если раньше значение текстбокса было меньше 2, например ноль (в бд не было записей)
                    Catch ex As Exception
                        tbKMPrice.Value = tbKMPrice.Maximum
                    End Try
                End If
                lblMiniKMQ.Text = MiniKMData & " за последние " & tbKMPrice.Value & " записей"
                TMPTS1 = TMPTS1 - tbKMPrice.Value + 1
        End Select
        ' Each point needs the previous row, so the start is at least 1. When the slider is at its
        ' maximum, for example 25 of 25 rows, the start 0 becomes 1 and 24 points are drawn.
        If TMPTS1 < 1 Then TMPTS1 = 1 'Первой записи нужна предыдущая
        lvMiniCharts.Items.Clear() 'Очищаем график
        TMPTI = 0 'Номер записи
        For i = TMPTS1 To dsTMP.Tables(CurrentCarTable.ToString).Rows.Count - 1 'Каждая строка data
            If dsTMP.Tables(CurrentCarTable.ToString).Rows(i).Item(2) = "Топливо" Then
                TMPTS = TMPTI
                Dim NewListViewItem As New ListViewItem(TMPTS)
                ' This is the run covered since the previous fuel record. Rows come ordered by
                ' date and run, so the value is normally the distance between fills.
                MiniData2 = dsTMP.Tables(CurrentCarTable.ToString).Rows(i).Item(5) - dsTMP.Tables(CurrentCarTable.ToString).Rows(i - 1).Item(5) 'Пробег между заправками
                NewListViewItem.SubItems.Add(MiniData2)
                NewListViewItem.SubItems.Add(dsTMP.Tables(CurrentCarTable.ToString).Rows(i).Item(0))
                lvMiniCharts.Items.Add(NewListViewItem)
                TMPTI += 1 'Номер на  1
                MiniOilDataErr = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' Builds the chart from the lvHistoryS list instead of the database, taking subitem 5 as the
    ''' value and subitem 9 as the third column. It does not touch dsTMP or ODDA.
    ''' </summary>
    Private Sub MiniOilRunData(ByVal HighOrLow As Boolean) 'True-тут. False-там
        MiniOilDataErr = True
        If NoBase Then Exit Sub 'Если базы нет не грузим
        ' The window is sized by all history items, not only fuel items. A window of N can
        ' therefore yield fewer than N points when other entries fall inside it.
        Dim TMPTS1 As Integer = lvHistoryS.Items.Count - 1 'всего записей
        Dim TMPTS As String, MiniData2 As String
        Dim TMPTI As Integer
        Select Case HighOrLow
            Case True
                If TMPTS1 < 1 Then
                    tbOilPrice.Maximum = 0
                    tbOilPrice.Minimum = 0
                Else
                    tbOilPrice.Maximum = TMPTS1 + 1 'число записей
                    tbOilPrice.Minimum = 2
                End If
                ChecktbOil()
                If TMPTS1 < 1 Then Exit Sub
                tbOilPrice.Refresh()
                If tbOilPrice.Value < 2 Then
                    Try
                        tbOilPrice.Value = 10 'Если раньше значение текстбокса было меньше 2, например ноль (в бд не было записей)
                    Catch ex As Exception
                        tbOilPrice.Value = tbOilPrice.Maximum
                    End Try
                End If
                lblMiniOilQ.Text = MiniOilData & " за последние " & tbOilPrice.Value & " записей"
                TMPTS1 = TMPTS1 - tbOilPrice.Value + 1
            Case False
                If TMPTS1 < 1 Then
                    tbKMPrice.Maximum = 0
                    tbKMPrice.Minimum = 0
                Else
                    tbKMPrice.Maximum = TMPTS1 + 1 'число записей
                    tbKMPrice.Minimum = 2
                End If
                ChecktbKM()
                If TMPTS1 < 1 Then Exit Sub
                tbKMPrice.Refresh()
                If tbKMPrice.Value < 2 Then
                    Try
                        tbKMPrice.Value = 10 'Если раньше значение текстбокса было меньше 2, например ноль (в бд не было записей)
                    Catch ex As Exception
                        tbKMPrice.Value = tbKMPrice.Maximum
                    End Try
                End If
                lblMiniKMQ.Text = MiniKMData & " за последние " & tbKMPrice.Value & " записей"
                TMPTS1 = TMPTS1 - tbKMPrice.Value + 1
        End Select
        If TMPTS1 < 0 Then TMPTS1 = 0
        lvMiniCharts.Items.Clear() 'Очищаем график
        TMPTI = 0 'Номер записи
        For i = TMPTS1 To lvHistoryS.Items.Count - 1 'Каждая строка истории
            ' Only history items whose text is "Топливо" are plotted. The others use up window
            ' positions but produce no points.
            If lvHistoryS.Items(i).Text = "Топливо" Then
                TMPTS = TMPTI
                Dim NewListViewItem As New ListViewItem(TMPTS)
                MiniData2 = lvHistoryS.Items(i).SubItems(5).Text
                NewListViewItem.SubItems.Add(MiniData2)
                NewListViewItem.SubItems.Add(lvHistoryS.Items(i).SubItems(9).Text)
                lvMiniCharts.Items.Add(NewListViewItem)
                TMPTI += 1 'Номер на  1
                MiniOilDataErr = False
            End If
        Next
    End Sub

    Private Sub Panel1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.SizeChanged
        ' This skips resizing while the form is still loading and LoadEndYN is False, when panel
        ' size changes come from layout setup.
        If LoadEndYN = False Then Exit Sub
        ResizeMiniCharts()
    End Sub
    Private Sub Panel2_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel2.SizeChanged
        If LoadEndYN = False Then Exit Sub
        ResizeMiniCharts()
    End Sub

    Private Sub tsbMiniShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbMiniShow.Click
        ' The check state is toggled in code, so this handler is the only place that flips it. The
        ' layout buttons are enabled only while the mini panel is shown.
        tsbMiniShow.Checked = Not tsbMiniShow.Checked
        If tsbMiniShow.Checked Then 'Включение
            tlpMain.Visible = True
            tsbLeftMini.Enabled = True
            tsbBottomMini.Enabled = True
        Else 'Выключение
            tlpMain.Visible = False
            tsbLeftMini.Enabled = False
            tsbBottomMini.Enabled = False
        End If
        ' This reapplies the remembered layout so the panel, its sizes and the MiniChoice refresh
        ' match LOBMini after showing or hiding.
        SetMiniTo(LOBMini)
    End Sub

    Private Sub tsbCharts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCharts.Click
        ' The chart window opens only when at least one MDI child is already open. Otherwise the
        ' user gets a warning and nothing opens.
        If Me.MdiChildren.Length = 0 Then
            MsgBox("Не открыто ни одного раздела!", MsgBoxStyle.Exclamation)
        Else
            ' An open child titled "Графики" is brought forward instead of creating a second chart
            ' window.
            For i As Integer = 0 To Me.MdiChildren.Length - 1 'Проверка на подчиненные окна
                If Me.MdiChildren(i).Text = "Графики" Then
                    Me.MdiChildren(i).Activate()
                    Exit Sub
                End If
            Next
            ' This attaches fCharts to this form as an MDI child before showing it.
            fCharts.MdiParent = Me
            fCharts.Show()
            fCharts.Activate()
        End If
    End Sub
    ''' <summary>
    ''' Saves the current image of fCharts.Chart as a JPEG at the path chosen in the dialog,
    ''' offering Chart.jpg as the default name. Cancelling the dialog saves nothing.
    ''' </summary>
    Private Sub SavePicTool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChartSaveTool.Click
        SFD.Filter = "JPEG-file (*.jpg)|*.jpg"
        SFD.FileName = "Chart.jpg"
        If SFD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            fCharts.Chart.SaveImage(SFD.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
        End If
    End Sub
    ''' <summary>
    ''' Each chart tool handler follows the same pattern: draw its chart in fCharts, clear every
    ''' tool's check, then check itself. Together these make the tools behave as a single-choice
    ''' group.
    ''' </summary>
    Private Sub OilPriceTool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OilPriceTool.Click
        fCharts.OilChartAll() 'Графики
        DeselectTools()
        OilPriceTool.Checked = True
    End Sub
    Private Sub OilPriceChoiceTool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OilPriceChoiceTool.Click
        fCharts.OilChartChoice()
        DeselectTools()
        OilPriceChoiceTool.Checked = True
    End Sub
    Private Sub KMPriceTool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KMPriceTool.Click
        fCharts.KMPriceAll()
        DeselectTools()
        KMPriceTool.Checked = True
    End Sub
    Private Sub KMPriceChoiceTool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KMPriceChoiceTool.Click
        fCharts.KMPriceChoice()
        DeselectTools()
        KMPriceChoiceTool.Checked = True
    End Sub
    Private Sub QuantOilTool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuantOilTool.Click
        fCharts.QuantOil()
        DeselectTools()
        QuantOilTool.Checked = True
    End Sub
    Private Sub QuantOilChoiceTool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuantOilChoiceTool.Click
        fCharts.QuantOilChoice()
        DeselectTools()
        QuantOilChoiceTool.Checked = True
    End Sub
    Private Sub RunOnFillTool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RunOnFillTool.Click
        fCharts.RunOnFill()
        DeselectTools()
        RunOnFillTool.Checked = True
    End Sub
    Private Sub RunOnFillChoiceTool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RunOnFillChoiceTool.Click
        fCharts.RunOnFillChoice()
        DeselectTools()
        RunOnFillChoiceTool.Checked = True
    End Sub
    Private Sub OilRunTool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OilRunTool.Click
        fCharts.OilRun()
        DeselectTools()
        OilRunTool.Checked = True
    End Sub
    Private Sub OilRun2Tool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OilRun2Tool.Click
        fCharts.OilRun2()
        DeselectTools()
        OilRun2Tool.Checked = True
    End Sub
    Private Sub OilRun4Tool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OilRun4Tool.Click
        fCharts.OilRun4()
        DeselectTools()
        OilRun4Tool.Checked = True
    End Sub
    Private Sub Run2Tool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Run2Tool.Click
        fCharts.Run2()
        DeselectTools()
        Run2Tool.Checked = True
    End Sub
    Private Sub Run4Tool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Run4Tool.Click
        fCharts.Run4()
        DeselectTools()
        Run4Tool.Checked = True
    End Sub
    Private Sub OilRunChoiceTool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OilRunChoiceTool.Click
        fCharts.OilRunChoice()
        DeselectTools()
        OilRunChoiceTool.Checked = True
    End Sub
    Private Sub AllPipeTool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllPipeTool.Click
        fCharts.AllPipeChart()
        DeselectTools()
        AllPipeTool.Checked = True
    End Sub
    Private Sub OtherPipeTool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OtherPipeTool.Click
        fCharts.OtherPipeChart()
        DeselectTools()
        OtherPipeTool.Checked = True
    End Sub
    ''' <summary>
    ''' Unchecks all sixteen chart tools. Any new tool must be added here, or its check mark will
    ''' persist alongside another tool's.
    ''' </summary>
    Private Sub DeselectTools()
        OilPriceTool.Checked = False
        OilPriceChoiceTool.Checked = False
        KMPriceTool.Checked = False
        KMPriceChoiceTool.Checked = False
        QuantOilTool.Checked = False
        QuantOilChoiceTool.Checked = False
        RunOnFillTool.Checked = False
        RunOnFillChoiceTool.Checked = False
        OilRunTool.Checked = False
        OilRun2Tool.Checked = False
        OilRun4Tool.Checked = False
        Run2Tool.Checked = False
        Run4Tool.Checked = False
        OilRunChoiceTool.Checked = False
        AllPipeTool.Checked = False
        OtherPipeTool.Checked = False
    End Sub
    Private Sub tsbLeftMini_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLeftMini.Click
        SetMiniTo(True)
    End Sub
    Private Sub tsbBottomMini_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbBottomMini.Click
        SetMiniTo(False)
    End Sub
    ''' <summary>
    ''' Places the mini panel at the bottom (False) or on the left (True), sizes its two panels,
    ''' sliders, labels and charts, and updates the layout buttons and LOBMini.
    ''' </summary>
    Private Sub SetMiniTo(ByVal LeftOrBottom As Boolean) 'True=Слева False=Внизу

        ' Without a base the panel is hidden and nothing else changes, including LOBMini and the
        ' button check states.
        If NoBase Then
            tlpMain.Visible = False
            Exit Sub
        End If
        Select Case LeftOrBottom
            Case False
                ' In the bottom layout the strip is 210 high and each 200-high panel takes half of
                ' the strip's width.
                tlpMain.Height = 210
                tlpMain.Dock = DockStyle.Bottom
                tlpMain.FlowDirection = FlowDirection.TopDown

                Panel1.Height = 200
                Panel2.Height = 200

                ' Integer division halves the width, and 8 is subtracted as a gap. A 1000-wide
                ' strip gives two panels 492 wide, with Panel2 at Left 508 so that it is flush
                ' right.
                Panel1.Width = (tlpMain.Width \ 2) - 8
                Panel2.Width = (tlpMain.Width \ 2) - 8

                Panel1.Left = 0
                Panel2.Left = tlpMain.Width - Panel2.Width


                lblMiniKMQ.Height = 14
                lblMiniOilQ.Height = 14

                tbOilPrice.Width = Panel1.Width
                tbKMPrice.Width = Panel2.Width

                ' Each slider sits directly above its label. This assumes the label's Top has
                ' already been set elsewhere, because only its Height changes here.
                tbOilPrice.Top = lblMiniOilQ.Top - tbOilPrice.Height
                tbKMPrice.Top = lblMiniKMQ.Top - tbKMPrice.Height

                MiniChart1.Top = 0
                MiniChart2.Top = 0

                MiniChart1.Width = Panel1.Width
                MiniChart2.Width = Panel2.Width

                ' The chart fills whatever panel height is left above the slider and label.
                MiniChart1.Height = Panel1.Height - tbOilPrice.Height - lblMiniOilQ.Height
                MiniChart2.Height = Panel2.Height - tbKMPrice.Height - lblMiniKMQ.Height
                tsbLeftMini.Checked = False
                tsbBottomMini.Checked = True
                ' LOBMini is recorded so that tsbMiniShow_Click can restore the same layout later.
                LOBMini = False
            Case True
                ' The left layout mirrors the bottom one: the strip is 210 wide and the two
                ' 200-wide panels split its height in halves minus 8.
                tlpMain.Width = 210
                tlpMain.Dock = DockStyle.Left
                tlpMain.FlowDirection = FlowDirection.LeftToRight

                Panel1.Width = 200
                Panel2.Width = 200

                Panel1.Height = (tlpMain.Height \ 2) - 8
                Panel2.Height = (tlpMain.Height \ 2) - 8

                Panel1.Top = 0
                Panel2.Top = tlpMain.Height - Panel2.Height

                ' The labels are 28 high here, twice their height in the bottom layout.
                lblMiniKMQ.Height = 28
                lblMiniOilQ.Height = 28

                tbOilPrice.Width = 200
                tbKMPrice.Width = 200

                tbOilPrice.Top = lblMiniOilQ.Top - tbOilPrice.Height
                tbKMPrice.Top = lblMiniKMQ.Top - tbKMPrice.Height

                MiniChart1.Top = 0
                MiniChart2.Top = 0

                MiniChart1.Width = Panel1.Width
                MiniChart2.Width = Panel2.Width

                MiniChart1.Height = Panel1.Height - tbOilPrice.Height - lblMiniOilQ.Height
                MiniChart2.Height = Panel2.Height - tbKMPrice.Height - lblMiniKMQ.Height
                tsbLeftMini.Checked = True
                tsbBottomMini.Checked = False
                LOBMini = True
        End Select
        ' MiniChoice is called after either layout is applied, but not when the routine exits
        ' early because there is no base.
        MiniChoice()
    End Sub
#End Region

    'Форма переопределяет dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base Dispose runs even if disposing the component container
        ' throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
