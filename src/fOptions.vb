''' <summary>
''' Options dialog for one car's settings and for app-wide chart settings and colors. The car's
''' values come from its CarList row, and a list of check flags comes from that car's own LO table.
''' Load fills the combos and picks the current car, which fires SelectedIndexChanged into
''' LoadOptionsData. LoadOptionsData reads the row and the list while EndLoad is False, so the check
''' events it raises are not written back. OK writes the row and pushes the chart flags to mfMain.
''' Colors and list ticks are written as soon as they change, before OK or Cancel is pressed.
''' </summary>
Public Class fOptions
    ''' <summary>
    ''' False while Load or LoadOptionsData is filling controls; lvOptionsLO_ItemChecked writes
    ''' nothing to the database unless this is True.
    ''' </summary>
    Private EndLoad As Boolean
    ''' <summary>
    ''' Name of the selected car's list table, built as "LO" plus the car's id by LoadOptionsData
    ''' and reused by lvOptionsLO_ItemChecked.
    ''' </summary>
    Private LOI As String
    ''' <summary>
    ''' Builds one UPDATE for the selected car's CarList row, then reloads and redraws whatever
    ''' depends on it. Check boxes and the currency index are written as literals in the SQL. The
    ''' four text values go in as "?" parameters: VIN, TODelta, RunBefore and then NameCar for the
    ''' WHERE clause.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' ODUC is one shared command object that lvOptionsLO_ItemChecked also uses, so its text
        ' and parameters are fully reset here before use.
        mfMain.ODDA.UpdateCommand = mfMain.ODUC
        Dim sSQL = "UPDATE CarList SET"
        If cbAutoRun.Checked = True Then
            sSQL = sSQL & " LoadCar = True,"
        Else
            sSQL = sSQL + " LoadCar = False,"
        End If
        ' The build date is written as an OLE Automation serial number (days since 30 Dec 1899),
        ' with the time dropped so that no decimal separator reaches the SQL. For example,
        ' 1 Jan 1980 is 29222.
        sSQL = sSQL + " DateOfBorn = " + CStr(dtpBorn.Value.Date.ToOADate()) + ","
        sSQL = sSQL + " VIN = ?,"
        sSQL = sSQL + " TODelta = ?,"
        ' The combo index runs from 0 to 4 and is stored as 1 to 5; for example, EUR at index 3 is
        ' saved as 4. LoadOptionsData maps it back.
        sSQL = sSQL + " CarCurrency = " + CStr(ciCurrency.SelectedIndex + 1) + ","
        ' The flag is inverted: rbLast stores LastPrev = False, which LoadOptionsData reads back
        ' as rbLast.
        If rbLast.Checked = True Then
            sSQL = sSQL & " LastPrev = False,"
        Else
            sSQL = sSQL & " LastPrev = True,"
        End If
        sSQL = sSQL + " RunBefore = ?,"
        If cbPlusMinus.Checked = True Then
            sSQL = sSQL + " PlusMinus = True,"
        Else
            sSQL = sSQL + " PlusMinus = False,"
        End If
        If cbOilMinus.Checked = True Then
            sSQL = sSQL + " OilMinus = True,"
        Else
            sSQL = sSQL + " OilMinus = False,"
        End If
        If cbPriceKM.Checked = True Then
            sSQL = sSQL + " PriceKm = True,"
        Else
            sSQL = sSQL + " PriceKm = False,"
        End If
        If cbBW.Checked = True Then
            sSQL = sSQL + " BlackWhite = True,"
        Else
            sSQL = sSQL + " BlackWhite = False,"
        End If
        If cbGrid.Checked = True Then
            ' The last column has no trailing comma because the WHERE clause follows directly.
            sSQL = sSQL + " ShowGrid = True"
        Else
            sSQL = sSQL + " ShowGrid = False"
        End If
        sSQL = sSQL + " WHERE NameCar = ?"
        mfMain.ODDA.UpdateCommand.CommandText = sSQL
        mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
        ' Cleared first because the shared command may still hold parameters from another caller.
        mfMain.ODDA.UpdateCommand.Parameters.Clear()
        ' OLE DB binds "?" markers by position, not by name, so these four adds must stay in the
        ' same order as the markers in sSQL.
        mfMain.ODDA.UpdateCommand.Parameters.AddWithValue("?", tbVIN.Text)
        mfMain.ODDA.UpdateCommand.Parameters.AddWithValue("?", tbTORun.Text)
        mfMain.ODDA.UpdateCommand.Parameters.AddWithValue("?", tbNewRun.Text)
        mfMain.ODDA.UpdateCommand.Parameters.AddWithValue("?", cbOptionsCar.Text)
        Try
            ' If the update fails, the error is only logged; settings are still saved, views
            ' refreshed and the dialog closed.
            mfMain.ODDA.UpdateCommand.ExecuteNonQuery()
        Catch Ex As Exception
            mfMain.SaveToReport("Ошибка!", "02x00x00: " & Ex.Message)
        End Try
        mfMain.ODDA.UpdateCommand.Parameters.Clear()
        ' Runs after the database write so that the reload picks up the values just stored.
        mfMain.SaveSettings()
        mfMain.LoadOptions()
        ' Any MDI child whose caption equals the car name is cast to fStatistics and redrawn with
        ' the new settings.
        For i As Integer = 0 To mfMain.MdiChildren.Count - 1
            If cbOptionsCar.Text = mfMain.MdiChildren(i).Text Then
                Dim mCar As fStatistics = CType(mfMain.MdiChildren(i), fStatistics)
                mCar.ShowData()
            End If
        Next
        ' App-wide flags are copied from the controls onto mfMain; ChartsX is True when rbChartsXP
        ' is the chosen radio button.
        If cbCloseOrNot.Checked Then
            mfMain.CloseOrNot = True
        Else
            mfMain.CloseOrNot = False
        End If
        If rbChartsXP.Checked Then
            mfMain.ChartsX = True
        Else
            mfMain.ChartsX = False
        End If
        If cbChartsX.Checked Then
            mfMain.CheckX = True
        Else
            mfMain.CheckX = False
        End If
        If chbMinMax.Checked Then
            mfMain.CheckMM = True
        Else
            mfMain.CheckMM = False
        End If
        ' The mini-chart choices are stored as display text, so Load can restore them only while
        ' these item strings stay unchanged.
        mfMain.MiniOilData = cbUpperMini.Text
        mfMain.MiniKMData = cbLowerMini.Text
        mfMain.MiniChoice()
        ' The charts window is redrawn only if it is currently visible.
        If fCharts.Visible Then fCharts.RefPics()
        Me.DialogResult = DialogResult.OK
        ' DialogResult is set before Dispose so the caller of ShowDialog still sees OK.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Closes without writing the CarList row. Color changes already applied to mfMain and list
    ''' ticks already written to the LO table stay in effect.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Dispose()
    End Sub

    Private Sub fOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Held False until the end of Load, so that the list loading triggered below writes
        ' nothing back.
        EndLoad = False
        cbOptionsCar.Items.Clear()
        ciCurrency.Items.Clear()
        ' The item order defines the stored CarCurrency value, which is index plus 1; adding or
        ' reordering items changes what is saved and read.
        ciCurrency.Items.Add(New ComboIcon.ComboBoxIconItem("Рубль (RUB)", 3))
        ciCurrency.Items.Add(New ComboIcon.ComboBoxIconItem("Гривна (UAH)", 4))
        ciCurrency.Items.Add(New ComboIcon.ComboBoxIconItem("Лея (MDL)", 5))
        ciCurrency.Items.Add(New ComboIcon.ComboBoxIconItem("Евро (EUR)", 6))
        ciCurrency.Items.Add(New ComboIcon.ComboBoxIconItem("Доллар (USD)", 7))
        ' Copies the car names from the main form's drop-down. Each successful add enables the
        ' tabs and the OK button again.
        For i As Integer = 0 To mfMain.tssbCars.DropDownItems.Count - 1
            Try
                cbOptionsCar.Items.Add(mfMain.tssbCars.DropDownItems(i).Text)
                tcOptions.Enabled = True
                OK_Button.Enabled = True
            Catch ex As Exception
                mfMain.SaveToReport("Ошибка!", "02x01x00: " & ex.Message)
            End Try
        Next
        ' A real first entry means the current car is selected by name. When the list holds only
        ' the placeholder text, the form is disabled instead.
        If cbOptionsCar.Items(0) <> "Список пуст!" Then
            ' Setting Text to a matching item changes the selection, which fires
            ' cbOptionsCar_SelectedIndexChanged and so LoadOptionsData.
            cbOptionsCar.Text = mfMain.CurrentCarName
        Else
            Try
                ' Disabled first, so the reload that the selection fires skips the placeholder.
                tcOptions.Enabled = False
                OK_Button.Enabled = False
                cbOptionsCar.SelectedIndex = 0
            Catch ex As Exception
                mfMain.SaveToReport("Ошибка!", "02x01x01: " & ex.Message)
            End Try
        End If
        If mfMain.CloseOrNot Then
            cbCloseOrNot.Checked = True
        Else
            cbCloseOrNot.Checked = False
        End If
        ' One of the two radio buttons is always checked, so the pair stands for the single
        ' ChartsX flag.
        If mfMain.ChartsX Then
            rbChartsXP.Checked = True
        Else
            rbChartsXN.Checked = True
        End If
        If mfMain.CheckX Then
            cbChartsX.Checked = True
        Else
            cbChartsX.Checked = False
        End If
        If mfMain.CheckMM Then
            chbMinMax.Checked = True
        Else
            chbMinMax.Checked = False
        End If
        ' Both mini-chart combos get the same five entries; their Text is then set to the strings
        ' OK_Button_Click stored.
        cbUpperMini.Items.Clear()
        cbLowerMini.Items.Clear()
        cbUpperMini.Items.Add("Стоимость литра топлива")
        cbUpperMini.Items.Add("Залито литров на заправке")
        cbUpperMini.Items.Add("Пробег на заправке")
        cbUpperMini.Items.Add("Расход топлива")
        cbUpperMini.Items.Add("Cтоимость 1 км. пробега")
        cbLowerMini.Items.Add("Стоимость литра топлива")
        cbLowerMini.Items.Add("Залито литров на заправке")
        cbLowerMini.Items.Add("Пробег на заправке")
        cbLowerMini.Items.Add("Расход топлива")
        cbLowerMini.Items.Add("Cтоимость 1 км. пробега")
        cbUpperMini.Text = mfMain.MiniOilData
        cbLowerMini.Text = mfMain.MiniKMData
        LoadColors()
        ' Set only now, so ticks the user changes after loading are written to the database.
        EndLoad = True
    End Sub

    ''' <summary>
    ''' Fills the controls from the first CarList row for the selected name, then loads the car's LO
    ''' table into the check list. It does nothing when the tab control is disabled. On either early
    ''' Exit Sub, EndLoad stays False, so list ticks are not saved until a later load succeeds.
    ''' </summary>
    Private Sub LoadOptionsData()
        Dim CarID As Integer
        Dim sSQL As String
        If tcOptions.Enabled Then
            EndLoad = False
            ' If several rows share the name, ORDER BY NCar makes Rows(0) the one with the lowest
            ' NCar.
            mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM CarList WHERE NameCar = ?" & " ORDER BY NCar"
            mfMain.ODDA.SelectCommand.Parameters.Clear()
            mfMain.ODDA.SelectCommand.Parameters.AddWithValue("?", cbOptionsCar.Text)
            ' dsTMP is shared with the main form, so it is cleared before each fill to avoid
            ' mixing in old rows.
            mfMain.dsTMP.Clear()
            Try
                mfMain.ODDA.Fill(mfMain.dsTMP, "CarList")
            Catch ex As Exception
                mfMain.SaveToReport("Ошибка!", "02x02x00: " & ex.Message)
                Exit Sub
            Finally
                ' Finally clears the parameters on both paths, so the next query on SelectCommand
                ' starts with none.
                mfMain.ODDA.SelectCommand.Parameters.Clear()
            End Try
            ' The row count minus 1 is used as a flag: -1 means the car has no CarList row.
            Dim i As Integer = mfMain.dsTMP.Tables("CarList").Rows.Count - 1
            If i = -1 Then
                mfMain.SaveToReport("Ошибка!", "02x02x01: Не найдены разделы!")
                Exit Sub
            End If
            If mfMain.dsTMP.Tables("CarList").Rows(0)("LoadCar") = True Then
                cbAutoRun.Checked = True
            Else
                cbAutoRun.Checked = False
            End If
            dtpBorn.Value = CDate(mfMain.dsTMP.Tables("CarList").Rows(0)("DateOfBorn"))
            tbVIN.Text = mfMain.dsTMP.Tables("CarList").Rows(0)("VIN")
            tbTORun.Text = mfMain.dsTMP.Tables("CarList").Rows(0)("TODelta")
            ' Maps stored values 1 to 5 to combo indexes 0 to 4; any other value leaves the
            ' current selection unchanged.
            Select Case mfMain.dsTMP.Tables("CarList").Rows(0)("CarCurrency")
                Case 1
                    ciCurrency.SelectedIndex = 0
                Case 2
                    ciCurrency.SelectedIndex = 1
                Case 3
                    ciCurrency.SelectedIndex = 2
                Case 4
                    ciCurrency.SelectedIndex = 3
                Case 5
                    ciCurrency.SelectedIndex = 4
            End Select
            If mfMain.dsTMP.Tables("CarList").Rows(0)("LastPrev") = False Then
                rbLast.Checked = True
            Else
                rbPrev.Checked = True
            End If
            tbNewRun.Text = mfMain.dsTMP.Tables("CarList").Rows(0)("RunBefore")
            If mfMain.dsTMP.Tables("CarList").Rows(0)("PlusMinus") = True Then
                cbPlusMinus.Checked = True
            Else
                cbPlusMinus.Checked = False
            End If
            If mfMain.dsTMP.Tables("CarList").Rows(0)("OilMinus") = True Then
                cbOilMinus.Checked = True
            Else
                cbOilMinus.Checked = False
            End If
            If mfMain.dsTMP.Tables("CarList").Rows(0)("PriceKm") = True Then
                cbPriceKM.Checked = True
            Else
                cbPriceKM.Checked = False
            End If
            If mfMain.dsTMP.Tables("CarList").Rows(0)("BlackWhite") = True Then
                cbBW.Checked = True
            Else
                cbBW.Checked = False
            End If
            If mfMain.dsTMP.Tables("CarList").Rows(0)("ShowGrid") = True Then
                cbGrid.Checked = True
            Else
                cbGrid.Checked = False
            End If
            ' Column 0 of the row is taken as the car id; for example, id 12 gives the table name
            ' LO12.
            CarID = CInt(mfMain.dsTMP.Tables("CarList").Rows(0)(0))
            LOI = "LO" & CarID.ToString
            ' The table name is concatenated because a table identifier cannot be passed as a "?"
            ' parameter.
            sSQL = "SELECT * FROM " & LOI & " ORDER BY OtherName"
            mfMain.ODDA.SelectCommand.CommandText = sSQL
            ' Clears the CarList data and the old list items before the LO table is filled.
            mfMain.dsTMP.Clear()
            lvOptionsLO.Items.Clear()
            Try
                mfMain.ODDA.Fill(mfMain.dsTMP, LOI)
            Catch ex As Exception
                mfMain.SaveToReport("Ошибка!", "02x02x02: " & ex.Message)
                ' Jumps to label 10, which restores EndLoad and leaves the list empty.
                GoTo 10
            End Try
            i = mfMain.dsTMP.Tables(LOI).Rows.Count - 1
            If i = -1 Then
                GoTo 10
            End If
            Dim strData As String
            ' Column 0 of each row is the item text and column 1 its check flag. Adding a checked
            ' item raises ItemChecked, which EndLoad = False makes a no-op here.
            For i = 0 To mfMain.dsTMP.Tables(LOI).Rows.Count - 1
                strData = mfMain.dsTMP.Tables(LOI).Rows(i)(0)
                Dim lvi As New ListViewItem(strData)
                If mfMain.dsTMP.Tables(LOI).Rows(i)(1) = True Then
                    lvi.Checked = True
                Else
                    lvi.Checked = False
                End If
                lvOptionsLO.Items.Add(lvi)
            Next
10:
            ' Reached both after the loop and by GoTo 10, so both paths allow check edits again.
            EndLoad = True
        End If
    End Sub

    Private Sub cbOptionsCar_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOptionsCar.SelectedIndexChanged
        LoadOptionsData()
    End Sub

    ''' <summary>
    ''' Writes one item's new check state to the LO table as soon as the user toggles it. The row is
    ''' matched by its OtherName text, so items with the same name are all updated together.
    ''' </summary>
    Private Sub lvOptionsLO_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lvOptionsLO.ItemChecked
        If Not EndLoad Then
            Exit Sub
        End If
        mfMain.ODDA.UpdateCommand = mfMain.ODUC
        ' Resets SelectCommand to the LO table query, because LoadOptionsData may have left it on
        ' a different query.
        mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM " & LOI & " ORDER BY OtherName"
        Dim sSQL = "UPDATE " & LOI & " SET OtherCheck = "
        ' Items(e.Item.Index) is the item that raised the event; its state becomes a literal True
        ' or False in the SQL.
        If lvOptionsLO.Items(e.Item.Index).Checked Then
            sSQL = sSQL + "True"
        Else
            sSQL = sSQL + "False"
        End If
        sSQL = sSQL + " WHERE OtherName = ?"
        mfMain.ODDA.UpdateCommand.CommandText = sSQL
        mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
        mfMain.ODDA.UpdateCommand.Parameters.Clear()
        mfMain.ODDA.UpdateCommand.Parameters.AddWithValue("?", lvOptionsLO.Items(e.Item.Index).Text)
        Try
            ' A failed write is only logged; the tick stays changed on screen even though the
            ' table was not updated.
            mfMain.ODDA.UpdateCommand.ExecuteNonQuery()
        Catch Ex As Exception
            mfMain.SaveToReport("Ошибка!", "02x03x00: " & Ex.Message)
        End Try
        mfMain.ODDA.UpdateCommand.Parameters.Clear()
    End Sub

    ''' <summary>
    ''' Shows the eight colors held on mfMain in the swatch boxes, then redraws the preview.
    ''' </summary>
    Private Sub LoadColors()
        pbcOil.BackColor = mfMain.cPenForOil
        pbcKM.BackColor = mfMain.cPenForKM
        pbcBack.BackColor = mfMain.cPenForBack
        pbcGrid.BackColor = mfMain.cPenForGrid
        pbcMax.BackColor = mfMain.cPenForMax
        pbcMin.BackColor = mfMain.cPenForMin
        pbcZoom.BackColor = mfMain.cPenForZoom
        pbcZero.BackColor = mfMain.cPenForZero
        FillSample()
    End Sub

    ''' <summary>
    ''' Draws a fixed preview chart in the current colors. Series a uses the oil color and marks its
    ''' highest and lowest points, series b uses the KM color and dips below zero, and series c is
    ''' the zero line. Series and legends are cleared first, so repeated calls rebuild the chart
    ''' instead of adding to it.
    ''' </summary>
    Private Sub FillSample()
        ' With no palette, each series takes only the Color set on it below.
        OptionChart.Palette = DataVisualization.Charting.ChartColorPalette.None
        OptionChart.BackColor = mfMain.cPenForBack
        OptionChart.ChartAreas(0).BackColor = mfMain.cPenForBack
        OptionChart.ChartAreas(0).AxisX.LineColor = mfMain.cPenForGrid
        OptionChart.ChartAreas(0).AxisX.LabelStyle.ForeColor = mfMain.cPenForZoom
        OptionChart.ChartAreas(0).AxisY.LineColor = mfMain.cPenForGrid
        OptionChart.ChartAreas(0).AxisY.LabelStyle.ForeColor = mfMain.cPenForZoom
        OptionChart.ChartAreas(0).AxisX.MajorGrid.LineColor = mfMain.cPenForGrid
        OptionChart.ChartAreas(0).AxisX.MajorTickMark.LineColor = mfMain.cPenForGrid
        OptionChart.ChartAreas(0).AxisY.MajorGrid.LineColor = mfMain.cPenForGrid
        OptionChart.ChartAreas(0).AxisY.MajorTickMark.LineColor = mfMain.cPenForGrid
        OptionChart.ChartAreas(0).AxisY.IntervalAutoMode = DataVisualization.Charting.IntervalAutoMode.VariableCount
        OptionChart.Series.Clear()
        OptionChart.Legends.Clear()

        OptionChart.Series.Add("a")
        OptionChart.Series("a").Color = mfMain.cPenForOil
        OptionChart.Series("a").ChartArea = OptionChart.ChartAreas(0).Name
        OptionChart.Series("a").ChartType = DataVisualization.Charting.SeriesChartType.Line
        OptionChart.ChartAreas(0).AxisX.LabelStyle.Font = New Font(FontFamily.GenericSansSerif, 8)
        OptionChart.ChartAreas(0).AxisY.LabelStyle.Font = New Font(FontFamily.GenericSansSerif, 8)
        OptionChart.ChartAreas(0).AxisX.LabelStyle.Enabled = True
        OptionChart.ChartAreas(0).AxisY.LabelStyle.Enabled = True
        OptionChart.ChartAreas(0).AxisX.Minimum = 0
        OptionChart.ChartAreas(0).AxisX.Maximum = 5
        OptionChart.Series("a").Points.AddXY(0, 3)
        OptionChart.Series("a").Points.AddXY(1, 1)
        OptionChart.Series("a").Points.AddXY(2, 0)
        OptionChart.Series("a").Points.AddXY(3, 5)
        OptionChart.Series("a").Points.AddXY(4, 7)
        OptionChart.Series("a").Points.AddXY(5, 2)
        ' Point 4 is (4, 7), the highest of series a's values 3, 1, 0, 5, 7, 2, so it gets the Max
        ' color; point 2, at value 0, is the lowest and gets the Min color.
        OptionChart.Series("a").Points(4).MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle
        OptionChart.Series("a").Points(4).MarkerSize = 6
        OptionChart.Series("a").Points(4).MarkerColor = mfMain.cPenForMax
        OptionChart.Series("a").Points(4).ToolTip = "Макс. 7"
        OptionChart.Series("a").Points(4).LabelForeColor = mfMain.cPenForMax
        OptionChart.Series("a").Points(4).Label = "Макс. 7"
        OptionChart.Series("a").Points(2).MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle
        OptionChart.Series("a").Points(2).MarkerSize = 6
        OptionChart.Series("a").Points(2).MarkerColor = mfMain.cPenForMin
        OptionChart.Series("a").Points(2).ToolTip = "Мин. 0"
        OptionChart.Series("a").Points(2).LabelForeColor = mfMain.cPenForMin
        OptionChart.Series("a").Points(2).Label = "Мин. 0"
        OptionChart.Series.Add("b")
        OptionChart.Series("b").Color = mfMain.cPenForKM
        OptionChart.Series("b").ChartArea = OptionChart.ChartAreas(0).Name
        OptionChart.Series("b").ChartType = DataVisualization.Charting.SeriesChartType.Line
        OptionChart.Series("b").Points.AddXY(0, 10)
        OptionChart.Series("b").Points.AddXY(1, 7)
        OptionChart.Series("b").Points.AddXY(2, 5)
        OptionChart.Series("b").Points.AddXY(3, 0)
        ' The negative values carry the curve below zero, so the zero line drawn by series c has
        ' something to cross.
        OptionChart.Series("b").Points.AddXY(4, -5)
        OptionChart.Series("b").Points.AddXY(5, -1)
        OptionChart.Series.Add("c")
        OptionChart.Series("c").Color = mfMain.cPenForZero
        OptionChart.Series("c").ChartArea = OptionChart.ChartAreas(0).Name
        OptionChart.Series("c").ChartType = DataVisualization.Charting.SeriesChartType.Line
        OptionChart.Series("c").Points.AddXY(0, 0)
        ' Uses AxisX.Maximum, set to 5 above, so the zero line spans the whole X range from 0 to
        ' 5.
        OptionChart.Series("c").Points.AddXY(OptionChart.ChartAreas(0).AxisX.Maximum, 0)
        OptionChart.ChartAreas(0).AxisX.TitleForeColor = mfMain.cPenForZoom
        OptionChart.ChartAreas(0).AxisX.TitleAlignment = StringAlignment.Far
        OptionChart.ChartAreas(0).AxisX.Title = "Маcштаб: x1"
    End Sub

    ''' <summary>
    ''' Each label and its swatch share the same handler body: pick a color, show it, store it on
    ''' mfMain at once and redraw the preview.
    ''' </summary>
    Private Sub lblcOil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblcOil.Click
        If ColorDialog.ShowDialog() = DialogResult.OK Then
            pbcOil.BackColor = ColorDialog.Color
            mfMain.cPenForOil = pbcOil.BackColor
            FillSample()
        End If
    End Sub

    Private Sub lblcKM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblcKM.Click
        If ColorDialog.ShowDialog() = DialogResult.OK Then
            pbcKM.BackColor = ColorDialog.Color
            mfMain.cPenForKM = pbcKM.BackColor
            FillSample()
        End If
    End Sub

    Private Sub lblcBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblcBack.Click
        If ColorDialog.ShowDialog() = DialogResult.OK Then
            pbcBack.BackColor = ColorDialog.Color
            mfMain.cPenForBack = pbcBack.BackColor
            FillSample()
        End If
    End Sub

    Private Sub lblcGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblcGrid.Click
        If ColorDialog.ShowDialog() = DialogResult.OK Then
            pbcGrid.BackColor = ColorDialog.Color
            mfMain.cPenForGrid = pbcGrid.BackColor
            FillSample()
        End If
    End Sub

    Private Sub lblcMax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblcMax.Click
        If ColorDialog.ShowDialog() = DialogResult.OK Then
            pbcMax.BackColor = ColorDialog.Color
            mfMain.cPenForMax = pbcMax.BackColor
            FillSample()
        End If
    End Sub

    Private Sub lblcMin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblcMin.Click
        If ColorDialog.ShowDialog() = DialogResult.OK Then
            pbcMin.BackColor = ColorDialog.Color
            mfMain.cPenForMin = pbcMin.BackColor
            FillSample()
        End If
    End Sub

    Private Sub lblcZoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblcZoom.Click
        If ColorDialog.ShowDialog() = DialogResult.OK Then
            pbcZoom.BackColor = ColorDialog.Color
            mfMain.cPenForZoom = pbcZoom.BackColor
            FillSample()
        End If
    End Sub

    Private Sub lblcZero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblcZero.Click
        If ColorDialog.ShowDialog() = DialogResult.OK Then
            pbcZero.BackColor = ColorDialog.Color
            mfMain.cPenForZero = pbcZero.BackColor
            FillSample()
        End If
    End Sub

    ''' <summary>
    ''' Clicking the swatch does the same as clicking its label.
    ''' </summary>
    Private Sub pbcOil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbcOil.Click
        If ColorDialog.ShowDialog() = DialogResult.OK Then
            pbcOil.BackColor = ColorDialog.Color
            mfMain.cPenForOil = pbcOil.BackColor
            FillSample()
        End If
    End Sub

    Private Sub pbcKM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbcKM.Click
        If ColorDialog.ShowDialog() = DialogResult.OK Then
            pbcKM.BackColor = ColorDialog.Color
            mfMain.cPenForKM = pbcKM.BackColor
            FillSample()
        End If
    End Sub

    Private Sub pbcBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbcBack.Click
        If ColorDialog.ShowDialog() = DialogResult.OK Then
            pbcBack.BackColor = ColorDialog.Color
            mfMain.cPenForBack = pbcBack.BackColor
            FillSample()
        End If
    End Sub

    Private Sub pbcGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbcGrid.Click
        If ColorDialog.ShowDialog() = DialogResult.OK Then
            pbcGrid.BackColor = ColorDialog.Color
            mfMain.cPenForGrid = pbcGrid.BackColor
            FillSample()
        End If
    End Sub

    Private Sub pbcMax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbcMax.Click
        If ColorDialog.ShowDialog() = DialogResult.OK Then
            pbcMax.BackColor = ColorDialog.Color
            mfMain.cPenForMax = pbcMax.BackColor
            FillSample()
        End If
    End Sub

    Private Sub pbcMin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbcMin.Click
        If ColorDialog.ShowDialog() = DialogResult.OK Then
            pbcMin.BackColor = ColorDialog.Color
            mfMain.cPenForMin = pbcMin.BackColor
            FillSample()
        End If
    End Sub

    Private Sub pbcZoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbcZoom.Click
        If ColorDialog.ShowDialog() = DialogResult.OK Then
            pbcZoom.BackColor = ColorDialog.Color
            mfMain.cPenForZoom = pbcZoom.BackColor
            FillSample()
        End If
    End Sub

    Private Sub pbcZero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbcZero.Click
        If ColorDialog.ShowDialog() = DialogResult.OK Then
            pbcZero.BackColor = ColorDialog.Color
            mfMain.cPenForZero = pbcZero.BackColor
            FillSample()
        End If
    End Sub

    ''' <summary>
    ''' Puts the eight default colors back on mfMain, then LoadColors repaints the swatches and the
    ''' preview; the change is not held until OK.
    ''' </summary>
    Private Sub cmdColorReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdColorReset.Click
        mfMain.cPenForOil = Color.LightSalmon
        mfMain.cPenForKM = Color.LightGreen
        mfMain.cPenForBack = Color.MidnightBlue
        mfMain.cPenForGrid = Color.MediumBlue
        mfMain.cPenForMax = Color.Firebrick
        mfMain.cPenForMin = Color.ForestGreen
        mfMain.cPenForZoom = Color.DodgerBlue
        mfMain.cPenForZero = Color.RoyalBlue
        LoadColors()
    End Sub
End Class
