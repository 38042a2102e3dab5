' Builds the two small line charts on the main form from fuel payment rows. MiniOilPriceData reads
' those rows, sizes a slider and fills lvMiniCharts with the last N entries. DrawKMPrice then
' plots lvMiniCharts on one chart. The Boolean argument picks the side everywhere: True uses
' tbOilPrice, lblMiniOilQ and MiniChart1, and False uses tbKMPrice, lblMiniKMQ and MiniChart2.
' Each lvMiniCharts row holds a running index, the plotted value and a label column, so the list
' must be filled before DrawKMPrice reads it.
Option Explicit On
Imports System.Data.OleDb

Partial Public Class mfMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the flags MiniKMDataErr, CheckX, CheckMM and ChartsX, and reads lvMiniCharts as it
    ''' stands; at least one list row must exist, because item 0 seeds the extremes.
    ''' </summary>
    Private Sub DrawKMPrice(ByVal HighOrLow As Boolean)
        ' HoL is always True and is the second Case label in every Select below, so each "Case
        ' HoL" branch is the HighOrLow = True side.
        Dim HoL As Boolean = True
        ' A set MiniKMDataErr stops drawing for either HighOrLow value; only the chart, slider and
        ' label on that side are reset here.
        If MiniKMDataErr = True And HighOrLow Then
            MiniChart1.Series.Clear()
            tbOilPrice.Enabled = False
            lblMiniOilQ.Text = "Недостаточно данных!"
            Exit Sub
        ElseIf MiniKMDataErr = True Then
            MiniChart2.Series.Clear()
            tbKMPrice.Enabled = False
            lblMiniKMQ.Text = "Недостаточно данных!"
            Exit Sub
        End If
        ' Index 0 holds the extreme Y value from SubItems(1) and index 1 holds that row's index
        ' text. Index 1 stays 0 when item 0 is the extreme, which matches item 0's own index of 0
        ' as MiniOilPriceData writes it.
        Dim MaxColAndRow(1) As Double
        Dim MinColAndRow(1) As Double
        MaxColAndRow(0) = CDbl(Me.lvMiniCharts.Items(0).SubItems(1).Text)
        MinColAndRow(0) = CDbl(Me.lvMiniCharts.Items(0).SubItems(1).Text)
        Dim i As Integer
        ' The comparisons are strict, so on a tie the first row holding the extreme keeps its
        ' index.
        For i = 0 To Me.lvMiniCharts.Items.Count - 1
            If CDbl(Me.lvMiniCharts.Items(i).SubItems(1).Text) > MaxColAndRow(0) Then
                MaxColAndRow(0) = CDbl(Me.lvMiniCharts.Items(i).SubItems(1).Text)
                MaxColAndRow(1) = CDbl(Me.lvMiniCharts.Items(i).SubItems(0).Text)
            End If
            If CDbl(Me.lvMiniCharts.Items(i).SubItems(1).Text) < MinColAndRow(0) Then
                MinColAndRow(0) = CDbl(Me.lvMiniCharts.Items(i).SubItems(1).Text)
                MinColAndRow(1) = CDbl(Me.lvMiniCharts.Items(i).SubItems(0).Text)
            End If
        Next

        ' Pixels per point. Below 50, XGridScale widens the X interval so ticks land about 50 px
        ' apart: a chart 200 px wide with 20 items gives tmp 10 and XGridScale 5. CInt rounds half
        ' to even, so tmp 20 gives 2.5 and then 2.
        Dim tmp As Double = (Me.MiniChart1.Width / (Me.lvMiniCharts.Items.Count))
        Dim XGridScale As Integer = 1
        Dim ex As Exception

        ' A zero chart width makes tmp 0, 50/0 infinity and CInt overflow; the catch then leaves
        ' the chart undrawn.
        Try
            If tmp < 50 Then
                XGridScale = CInt(50 / tmp)
            End If
        Catch ex
            Exit Sub
        End Try

        ' The two branches differ only in the chart and in the series colour (cPenForKM or
        ' cPenForOil), so a change to one must be copied to the other.
        Select Case HighOrLow
            Case False
                Me.MiniChart2.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.None
                Me.MiniChart2.BackColor = cPenForBack
                Me.MiniChart2.ChartAreas(0).BackColor = cPenForBack

                Me.MiniChart2.ChartAreas(0).AxisX.LineColor = cPenForGrid
                Me.MiniChart2.ChartAreas(0).AxisX.LabelStyle.ForeColor = cPenForZoom
                Me.MiniChart2.ChartAreas(0).AxisY.LineColor = cPenForGrid
                Me.MiniChart2.ChartAreas(0).AxisY.LabelStyle.ForeColor = cPenForZoom
                Me.MiniChart2.ChartAreas(0).AxisX.MajorGrid.LineColor = cPenForGrid
                Me.MiniChart2.ChartAreas(0).AxisX.MajorTickMark.LineColor = cPenForGrid
                Me.MiniChart2.ChartAreas(0).AxisY.MajorGrid.LineColor = cPenForGrid
                Me.MiniChart2.ChartAreas(0).AxisY.MajorTickMark.LineColor = cPenForGrid
                Me.MiniChart2.ChartAreas(0).AxisY.IntervalAutoMode = System.Windows.Forms.DataVisualization.Charting.IntervalAutoMode.VariableCount

                ' The series is cleared and recreated on each call, so a redraw starts from no
                ' points. Later code finds the data series "a" and the zero line "b" by name.
                Me.MiniChart2.Series.Clear()
                Me.MiniChart2.Series.Add("a")
                Me.MiniChart2.Series("a").Color = cPenForKM
                Me.MiniChart2.Series("a").ChartArea = Me.MiniChart2.ChartAreas(0).Name
                Me.MiniChart2.Series("a").ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line

                ' The X range runs from the first to the last item's Text, which MiniOilPriceData
                ' writes as the running index 0 to n-1.
                Me.MiniChart2.ChartAreas(0).AxisX.Minimum = CDbl(Me.lvMiniCharts.Items(0).Text)
                Me.MiniChart2.ChartAreas(0).AxisX.Maximum = CDbl(Me.lvMiniCharts.Items(Me.lvMiniCharts.Items.Count - 1).Text)

                ' The Y span is rounded to 2 places with a floor of 1, and 5% of it pads each end.
                ' For min 8.3 and max 11.7, the span 3.4 gives a pad of 0.17 and an axis of 8.13
                ' to 11.87. For a span of 0.4, the floor gives 1, a pad of 0.05 and an axis from
                ' min-0.05 to max+0.05.
                Dim tmpYStep As Double = CDbl(System.Math.Round(MaxColAndRow(0) - MinColAndRow(0), 2))
                If tmpYStep < 1 Then tmpYStep = 1

                Me.MiniChart2.ChartAreas(0).AxisY.Minimum = System.Math.Round(MinColAndRow(0), 2) - System.Math.Round(tmpYStep * 5 / 100, 2)
                Me.MiniChart2.ChartAreas(0).AxisY.Maximum = System.Math.Round(MaxColAndRow(0), 2) + System.Math.Round(tmpYStep * 5 / 100, 2)
                Me.MiniChart2.ChartAreas(0).AxisX.LabelStyle.Font = New Font(FontFamily.GenericSansSerif, 8.0!)
                Me.MiniChart2.ChartAreas(0).AxisY.LabelStyle.Font = New Font(FontFamily.GenericSansSerif, 8.0!)
                Me.MiniChart2.ChartAreas(0).AxisX.Interval = XGridScale
                ' CheckX shows or hides the labels on both axes together.
                If CheckX = True Then
                    Me.MiniChart2.ChartAreas(0).AxisX.LabelStyle.Enabled = True
                    Me.MiniChart2.ChartAreas(0).AxisY.LabelStyle.Enabled = True
                Else
                    Me.MiniChart2.ChartAreas(0).AxisX.LabelStyle.Enabled = False
                    Me.MiniChart2.ChartAreas(0).AxisY.LabelStyle.Enabled = False
                End If
            Case HoL
                Me.MiniChart1.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.None
                Me.MiniChart1.BackColor = cPenForBack
                Me.MiniChart1.ChartAreas(0).BackColor = cPenForBack

                Me.MiniChart1.ChartAreas(0).AxisX.LineColor = cPenForGrid
                Me.MiniChart1.ChartAreas(0).AxisX.LabelStyle.ForeColor = cPenForZoom
                Me.MiniChart1.ChartAreas(0).AxisY.LineColor = cPenForGrid
                Me.MiniChart1.ChartAreas(0).AxisY.LabelStyle.ForeColor = cPenForZoom
                Me.MiniChart1.ChartAreas(0).AxisX.MajorGrid.LineColor = cPenForGrid
                Me.MiniChart1.ChartAreas(0).AxisX.MajorTickMark.LineColor = cPenForGrid
                Me.MiniChart1.ChartAreas(0).AxisY.MajorGrid.LineColor = cPenForGrid
                Me.MiniChart1.ChartAreas(0).AxisY.MajorTickMark.LineColor = cPenForGrid
                Me.MiniChart1.ChartAreas(0).AxisY.IntervalAutoMode = System.Windows.Forms.DataVisualization.Charting.IntervalAutoMode.VariableCount

                Me.MiniChart1.Series.Clear()
                Me.MiniChart1.Series.Add("a")
                Me.MiniChart1.Series("a").Color = Me.cPenForOil
                Me.MiniChart1.Series("a").ChartArea = Me.MiniChart1.ChartAreas(0).Name
                Me.MiniChart1.Series("a").ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line

                Me.MiniChart1.ChartAreas(0).AxisX.Minimum = CDbl(Me.lvMiniCharts.Items(0).Text)
                Me.MiniChart1.ChartAreas(0).AxisX.Maximum = CDbl(Me.lvMiniCharts.Items(Me.lvMiniCharts.Items.Count - 1).Text)

                ' Same range rule as the MiniChart2 branch, applied to MiniChart1.
                Dim tmpYStep As Double = CDbl(System.Math.Round(MaxColAndRow(0) - MinColAndRow(0), 2))
                If tmpYStep < 1 Then tmpYStep = 1

                Me.MiniChart1.ChartAreas(0).AxisY.Minimum = System.Math.Round(MinColAndRow(0), 2) - System.Math.Round(tmpYStep * 5 / 100, 2)
                Me.MiniChart1.ChartAreas(0).AxisY.Maximum = System.Math.Round(MaxColAndRow(0), 2) + System.Math.Round(tmpYStep * 5 / 100, 2)
                Me.MiniChart1.ChartAreas(0).AxisX.LabelStyle.Font = New Font(FontFamily.GenericSansSerif, 8.0!)
                Me.MiniChart1.ChartAreas(0).AxisY.LabelStyle.Font = New Font(FontFamily.GenericSansSerif, 8.0!)
                Me.MiniChart1.ChartAreas(0).AxisX.Interval = XGridScale
                If CheckX = True Then
                    Me.MiniChart1.ChartAreas(0).AxisX.LabelStyle.Enabled = True
                    Me.MiniChart1.ChartAreas(0).AxisY.LabelStyle.Enabled = True
                Else
                    Me.MiniChart1.ChartAreas(0).AxisX.LabelStyle.Enabled = False
                    Me.MiniChart1.ChartAreas(0).AxisY.LabelStyle.Enabled = False
                End If
        End Select

        ' Series "b" is a horizontal reference at Y = 0 from X = 0 to the axis maximum. The Y
        ' limits come only from the data, so the line shows only when that range reaches 0.
        Select Case HighOrLow
            Case False
                Me.MiniChart2.Series.Add("b")
                Me.MiniChart2.Series("b").Color = cPenForZero
                Me.MiniChart2.Series("b").ChartArea = Me.MiniChart2.ChartAreas(0).Name
                Me.MiniChart2.Series("b").ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line

                Me.MiniChart2.Series("b").Points.AddXY(0.0, 0.0)
                Me.MiniChart2.Series("b").Points.AddXY(Me.MiniChart2.ChartAreas(0).AxisX.Maximum, 0.0)
            Case HoL
                Me.MiniChart1.Series.Add("b")
                Me.MiniChart1.Series("b").Color = cPenForZero
                Me.MiniChart1.Series("b").ChartArea = Me.MiniChart1.ChartAreas(0).Name
                Me.MiniChart1.Series("b").ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line

                Me.MiniChart1.Series("b").Points.AddXY(0.0, 0.0)
                Me.MiniChart1.Series("b").Points.AddXY(Me.MiniChart1.ChartAreas(0).AxisX.Maximum, 0.0)
        End Select

        ' List item i becomes point i of series "a". The axis-label loop at the end depends on
        ' this one-to-one order.
        For i = 0 To Me.lvMiniCharts.Items.Count - 1
            Select Case HighOrLow
                Case False
                    Me.MiniChart2.Series("a").Points.AddXY(CDbl(Me.lvMiniCharts.Items(i).Text), CDbl(Me.lvMiniCharts.Items(i).SubItems(1).Text))
                Case HoL
                    Me.MiniChart1.Series("a").Points.AddXY(CDbl(Me.lvMiniCharts.Items(i).Text), CDbl(Me.lvMiniCharts.Items(i).SubItems(1).Text))
            End Select
        Next

        ' The axis title shows the thinning factor, for example "x5" when only every fifth index
        ' is ticked.
        Select Case HighOrLow
            Case False
                Me.MiniChart2.ChartAreas(0).AxisX.TitleForeColor = cPenForZoom
                Me.MiniChart2.ChartAreas(0).AxisX.TitleAlignment = StringAlignment.Far
                Me.MiniChart2.ChartAreas(0).AxisX.Title = "Маcштаб: x" & XGridScale

                ' Exact equality holds here because each Y value and the extremes come from the
                ' same CDbl of the same text. Every point tied at an extreme is marked. When all
                ' values are equal, the min block runs second and overwrites the max colour,
                ' tooltip and label.
                For i = 0 To Me.MiniChart2.Series("a").Points.Count - 1
                    If Me.MiniChart2.Series("a").Points(i).YValues(0) = MaxColAndRow(0) Then
                        Me.MiniChart2.Series("a").Points(i).MarkerStyle = System.Windows.Forms.DataVisualization.Charting.MarkerStyle.Circle
                        Me.MiniChart2.Series("a").Points(i).MarkerSize = 6
                        Me.MiniChart2.Series("a").Points(i).MarkerColor = cPenForMax
                        Me.MiniChart2.Series("a").Points(i).ToolTip = "Макс. " & System.Math.Round(MaxColAndRow(0), 2)
                        ' Tooltips are always set; CheckMM adds only the visible label text.
                        If Me.CheckMM = True Then
                            Me.MiniChart2.Series("a").Points(i).LabelForeColor = cPenForMax
                            Me.MiniChart2.Series("a").Points(i).Label = "Макс. " & System.Math.Round(MaxColAndRow(0), 2)
                        End If
                    End If
                    If Me.MiniChart2.Series("a").Points(i).YValues(0) = MinColAndRow(0) Then
                        Me.MiniChart2.Series("a").Points(i).MarkerStyle = System.Windows.Forms.DataVisualization.Charting.MarkerStyle.Circle
                        Me.MiniChart2.Series("a").Points(i).MarkerSize = 6
                        Me.MiniChart2.Series("a").Points(i).MarkerColor = cPenForMin
                        Me.MiniChart2.Series("a").Points(i).ToolTip = "Мин. " & System.Math.Round(MinColAndRow(0), 2)
                        If Me.CheckMM = True Then
                            Me.MiniChart2.Series("a").Points(i).LabelForeColor = cPenForMin
                            Me.MiniChart2.Series("a").Points(i).Label = "Мин. " & System.Math.Round(MinColAndRow(0), 2)
                        End If
                    End If
                Next
            Case HoL
                Me.MiniChart1.ChartAreas(0).AxisX.TitleForeColor = cPenForZoom
                Me.MiniChart1.ChartAreas(0).AxisX.TitleAlignment = StringAlignment.Far
                Me.MiniChart1.ChartAreas(0).AxisX.Title = "Маcштаб: x" & XGridScale

                ' Same marking rules as the MiniChart2 branch, including min overwriting max when
                ' all values are equal.
                For i = 0 To Me.MiniChart1.Series("a").Points.Count - 1
                    If Me.MiniChart1.Series("a").Points(i).YValues(0) = MaxColAndRow(0) Then
                        Me.MiniChart1.Series("a").Points(i).MarkerStyle = System.Windows.Forms.DataVisualization.Charting.MarkerStyle.Circle
                        Me.MiniChart1.Series("a").Points(i).MarkerSize = 6
                        Me.MiniChart1.Series("a").Points(i).MarkerColor = cPenForMax
                        Me.MiniChart1.Series("a").Points(i).ToolTip = "Макс. " & System.Math.Round(MaxColAndRow(0), 2)
                        If Me.CheckMM = True Then
                            Me.MiniChart1.Series("a").Points(i).LabelForeColor = cPenForMax
                            Me.MiniChart1.Series("a").Points(i).Label = "Макс. " & System.Math.Round(MaxColAndRow(0), 2)
                        End If
                    End If
                    If Me.MiniChart1.Series("a").Points(i).YValues(0) = MinColAndRow(0) Then
                        Me.MiniChart1.Series("a").Points(i).MarkerStyle = System.Windows.Forms.DataVisualization.Charting.MarkerStyle.Circle
                        Me.MiniChart1.Series("a").Points(i).MarkerSize = 6
                        Me.MiniChart1.Series("a").Points(i).MarkerColor = cPenForMin
                        Me.MiniChart1.Series("a").Points(i).ToolTip = "Мин. " & System.Math.Round(MinColAndRow(0), 2)
                        If Me.CheckMM = True Then
                            Me.MiniChart1.Series("a").Points(i).LabelForeColor = cPenForMin
                            Me.MiniChart1.Series("a").Points(i).Label = "Мин. " & System.Math.Round(MinColAndRow(0), 2)
                        End If
                    End If
                Next
        End Select

        ' With ChartsX set, the X axis keeps the numeric index labels; otherwise they are replaced
        ' below.
        If ChartsX = True Then Exit Sub

        Select Case HighOrLow
            Case False
                ' Each point takes its axis label from SubItems(2) of the list item with the same
                ' index, which holds the first column of the data row.
                For i = 0 To Me.MiniChart2.Series("a").Points.Count - 1
                    Me.MiniChart2.Series("a").Points(i).AxisLabel = Me.lvMiniCharts.Items(i).SubItems(2).Text
                Next
            Case HoL
                For i = 0 To Me.MiniChart1.Series("a").Points.Count - 1
                    Me.MiniChart1.Series("a").Points(i).AxisLabel = Me.lvMiniCharts.Items(i).SubItems(2).Text
                Next
        End Select

        Exit Sub
    End Sub

    ''' <summary>
    ''' Every scroll of the slider goes straight to MiniChoice.
    ''' </summary>
    Private Sub tbOilPrice_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbOilPrice.Scroll
        MiniChoice()
    End Sub

    Private Sub ChecktbOil()
        ' Mono's TrackBar keeps a Value above a lowered Maximum, where .NET's pulls it down.
        If tbOilPrice.Value > tbOilPrice.Maximum Then tbOilPrice.Value = tbOilPrice.Maximum
        ' MiniOilPriceData sets Maximum either to 0 or to a row count of at least 2. In that flow,
        ' only the 0 case disables the slider and clears the chart, so no stale line stays on
        ' screen.
        If tbOilPrice.Maximum < 2 Then
            MiniChart1.Series.Clear()
            tbOilPrice.Enabled = False
            lblMiniOilQ.Text = "Недостаточно данных!"
        Else
            tbOilPrice.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Every scroll of the slider goes straight to MiniChoice.
    ''' </summary>
    Private Sub tbKMPrice_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbKMPrice.Scroll
        MiniChoice()
    End Sub

    ''' <summary>
    ''' Mirrors ChecktbOil for tbKMPrice, MiniChart2 and lblMiniKMQ, with the same clamp.
    ''' </summary>
    Private Sub ChecktbKM()
        If tbKMPrice.Value > tbKMPrice.Maximum Then tbKMPrice.Value = tbKMPrice.Maximum
        If tbKMPrice.Maximum < 2 Then
            MiniChart2.Series.Clear()
            tbKMPrice.Enabled = False
            lblMiniKMQ.Text = "Недостаточно данных!"
        Else
            tbKMPrice.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Fills lvMiniCharts with the newest fuel rows. The number of rows is the Value of the slider
    ''' on the chosen side.
    ''' </summary>
    Private Sub MiniOilPriceData(ByVal HighOrLow As Boolean)
        'Перевод стоимости топлива
        'HighOrLow = False - данные по пробегу
        'HighOrLow = True - данные по цене топлива
        Dim HoL As Boolean = True
        ' The error flag is set before any early exit and cleared only when a row is added. A
        ' missing base, table 0, a failed fill or too few rows therefore all leave it True.
        Me.MiniOilDataErr = True
        If Me.NoBase = True Then Exit Sub
        If Me.CurrentCarTable = 0 Then Exit Sub
        ' dsTMP is cleared so that Fill does not append to the previous result.
        Me.dsTMP.Clear()

        ' The table is named by the numeric CurrentCarTable. Rows are sorted ascending by DatePay,
        ' then CurrentRun, then NumberPay, so the last rows carry the latest dates.
        Me.ODDA.SelectCommand.CommandText =
             "SELECT " &
             "* " &
             "FROM " & Me.CurrentCarTable.ToString & " " &
             "WHERE TypePay = 'Топливо' " &
             "ORDER BY DatePay, " &
             "CurrentRun, " &
             "NumberPay"

        Try
            ODDA.Fill(dsTMP, Me.CurrentCarTable.ToString)
        Catch ex As Exception
            ' A failed fill is logged through SaveToReport with a fixed code prefix, and the list
            ' keeps its previous contents.
            SaveToReport("Ошибка!", "00x12x00: " & ex.Message)
            Exit Sub
        End Try

        ' iCache starts as the last row index: -1 for no rows, 0 for one row.
        Dim iCache As Integer = Me.dsTMP.Tables(Me.CurrentCarTable.ToString).Rows.Count - 1

        Select Case HighOrLow
            Case False
                ' With fewer than 2 rows the range collapses to 0..0, so ChecktbKM disables the
                ' slider. Otherwise the slider runs from 2 to the row count.
                If iCache < 1 Then
                    Me.tbKMPrice.Maximum = 0
                    Me.tbKMPrice.Minimum = 0
                Else
                    Me.tbKMPrice.Maximum = iCache + 1
                    Me.tbKMPrice.Minimum = 2
                End If
                ' ChecktbKM runs before the early exit, so the disabled state and the warning
                ' label apply even when there is too little data.
                ChecktbKM()
                If iCache < 1 Then Exit Sub
                Me.tbKMPrice.Refresh()
                ' A Value below 2 gets a default of 10. Setting Value outside the range makes
                ' TrackBar throw, and the fallback then uses Maximum: with 6 rows, 10 fails and
                ' Value becomes 6.
                If Me.tbKMPrice.Value < 2 Then
                    Try
                        Me.tbKMPrice.Value = 10
                    Catch ex As Exception
                        Me.tbKMPrice.Value = Me.tbKMPrice.Maximum
                    End Try
                End If
                lblMiniKMQ.Text = Me.MiniKMData & " за последние " & Me.tbKMPrice.Value & " записей"
                ' Turns iCache into the start index of the last Value rows. With 25 rows and Value
                ' 10, 24 + 1 - 10 = 15, so rows 15 to 24 are used.
                iCache = iCache + 1 - Me.tbKMPrice.Value
            Case HoL
                If iCache < 1 Then
                    Me.tbOilPrice.Maximum = 0
                    Me.tbOilPrice.Minimum = 0
                Else
                    Me.tbOilPrice.Maximum = iCache + 1
                    Me.tbOilPrice.Minimum = 2
                End If
                ChecktbOil()
                If iCache < 1 Then Exit Sub
                Me.tbOilPrice.Refresh()
                ' Same default and fallback as the tbKMPrice branch.
                If Me.tbOilPrice.Value < 2 Then
                    Try
                        Me.tbOilPrice.Value = 10
                    Catch ex As Exception
                        Me.tbOilPrice.Value = Me.tbOilPrice.Maximum
                    End Try
                End If
                lblMiniOilQ.Text = Me.MiniOilData & " за последние " & Me.tbOilPrice.Value & " записей"
                ' Same start-index arithmetic as the tbKMPrice branch.
                iCache = iCache + 1 - Me.tbOilPrice.Value
        End Select


        ' Keeps the start index from going below 0.
        If iCache < 0 Then iCache = 0

        Dim Price As String
        Dim Km As String
        Me.lvMiniCharts.Items.Clear()
        Dim STmp As Integer = 0

        ' Item(2) is read by position. SELECT * returns the table's own column order, so these
        ' indices depend on that layout.
        For i As Integer = iCache To Me.dsTMP.Tables(Me.CurrentCarTable.ToString).Rows.Count - 1
            If Me.dsTMP.Tables(Me.CurrentCarTable.ToString).Rows(i).Item(2) = "Топливо" Then
                ' The item text is the running counter STmp and not a row field. It becomes the X
                ' value in DrawKMPrice.
                Price = STmp.ToString
                Dim Tm As New ListViewItem(Price)
                ' The plotted value is Item(4) divided by Item(6). It is stored as text and parsed
                ' back with CDbl in DrawKMPrice, both under the current culture.
                Km = CStr(Me.dsTMP.Tables(Me.CurrentCarTable.ToString).Rows(i).Item(4) / Me.dsTMP.Tables(Me.CurrentCarTable.ToString).Rows(i).Item(6))
                Tm.SubItems.Add(Km)
                ' Item(0) goes into SubItems(2), which DrawKMPrice uses for the axis labels when
                ' ChartsX is off.
                Tm.SubItems.Add(Me.dsTMP.Tables(Me.CurrentCarTable.ToString).Rows(i).Item(0))
                Me.lvMiniCharts.Items.Add(Tm)
                STmp += 1
                Me.MiniOilDataErr = False
            End If
        Next
    End Sub

End Class
