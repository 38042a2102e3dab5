' Draws one of two small line charts from the rows of lvMiniCharts: HighOrLow True redraws
' MiniChart1 and False redraws MiniChart2, and only that chart is touched. The method first checks
' MiniOilDataErr, then scans the rows once for the highest and lowest Y. From those and the row
' count it derives the axis ranges and the X interval, restyles the chart and rebuilds its series.
' Last, it marks the extreme points and, when ChartsX is False, replaces the axis labels with
' text. Each row gives X in its first column, Y in its second and a caption in its third, while
' colors and the CheckX, CheckMM and ChartsX switches are form state that is only read here.
Option Strict On

Imports ComboIcon
Imports System.Windows.Forms.VisualStyles

Partial Public Class mfMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' txtT is placed between the "Макс. "/"Мин. " prefix and the value, but only in the MiniChart1
    ''' tooltips and labels; the MiniChart2 branch ignores it.
    ''' </summary>
    Private Sub DrawMiniChart(ByVal txtT As String, ByVal HighOrLow As Boolean)

        ' Serves as the Case label for True, so every Select below sends True to MiniChart1 and
        ' False to MiniChart2.
        Const cHigh = True
        ' Without data only the chart, slider and label on the HighOrLow side are emptied.
        If MiniOilDataErr = True And HighOrLow Then
            MiniChart1.Series.Clear()
            tbOilPrice.Enabled = False
            lblMiniOilQ.Text = "Недостаточно данных!"
        ElseIf MiniOilDataErr = True Then
            MiniChart2.Series.Clear()
            tbKMPrice.Enabled = False
            lblMiniKMQ.Text = "Недостаточно данных!"
        Else
            ' Index 0 holds the highest Y seen and index 1 its X. The highest and the lowest are both
            ' seeded from the first row.
            Dim cFloat(1) As Double
            ' Row 0 is read without a check, so at least one row must exist whenever
            ' MiniOilDataErr is False.
            Dim cFloatL(1) As Double
            cFloat(0) = CDbl(lvMiniCharts.Items.Item(0).SubItems(1).Text)
            cFloatL(0) = CDbl(lvMiniCharts.Items.Item(0).SubItems(1).Text)
            Dim fPR As Double

            ' Strict > and < keep the first row that reaches an extreme. The marker pass below
            ' still flags every point that equals it.
            For ii As Integer = 0 To lvMiniCharts.Items.Count - 1
                If CDbl(lvMiniCharts.Items.Item(ii).SubItems(1).Text) > cFloat(0) Then
                    cFloat(0) = CDbl(lvMiniCharts.Items.Item(ii).SubItems(1).Text)
                    cFloat(1) = CDbl(lvMiniCharts.Items.Item(ii).SubItems(0).Text)
                End If
                If CDbl(lvMiniCharts.Items.Item(ii).SubItems(1).Text) < cFloatL(0) Then
                    cFloatL(0) = CDbl(lvMiniCharts.Items.Item(ii).SubItems(1).Text)
                    cFloatL(1) = CDbl(lvMiniCharts.Items.Item(ii).SubItems(0).Text)
                End If
            Next

            ' Sets the X tick spacing so about five intervals show. For example, 23 rows give 4.6
            ' and an interval of 5, and 12 rows give 2. Five rows or fewer give 1. CInt rounds
            ' halves to even, so 62.5 would give 62.
            fPR = lvMiniCharts.Items.Count / 5
            Dim iX As Integer = 1
            If fPR > 1 Then
                iX = CInt(fPR)
            End If


            Dim ab, ac As Double

            Select Case HighOrLow

                Case False
                    ' With no palette, each series shows only the color assigned to it explicitly
                    ' below.
                    MiniChart2.Palette = DataVisualization.Charting.ChartColorPalette.None
                    MiniChart2.BackColor = cPenForBack
                    MiniChart2.ChartAreas(0).BackColor = cPenForBack
                    MiniChart2.ChartAreas(0).AxisX.LineColor = cPenForGrid
                    MiniChart2.ChartAreas(0).AxisX.LabelStyle.ForeColor = cPenForZoom
                    MiniChart2.ChartAreas(0).AxisY.LineColor = cPenForGrid
                    MiniChart2.ChartAreas(0).AxisY.LabelStyle.ForeColor = cPenForZoom
                    MiniChart2.ChartAreas(0).AxisX.MajorGrid.LineColor = cPenForGrid
                    MiniChart2.ChartAreas(0).AxisX.MajorTickMark.LineColor = cPenForGrid
                    MiniChart2.ChartAreas(0).AxisY.MajorGrid.LineColor = cPenForGrid
                    MiniChart2.ChartAreas(0).AxisY.MajorTickMark.LineColor = cPenForGrid
                    MiniChart2.ChartAreas(0).AxisY.IntervalAutoMode = DataVisualization.Charting.IntervalAutoMode.VariableCount
                    ' Clearing first lets the method run again without leaving old points or
                    ' repeating the series names "a" and "b".
                    MiniChart2.Series.Clear()
                    MiniChart2.Series.Add("a")
                    MiniChart2.Series("a").Color = cPenForKM
                    MiniChart2.Series("a").ChartArea = MiniChart2.ChartAreas(0).Name
                    MiniChart2.Series("a").ChartType = DataVisualization.Charting.SeriesChartType.Line

                    ' The range is taken from the first and last rows, so the rows must be in
                    ' ascending X order for the line to fit inside the axis.
                    MiniChart2.ChartAreas(0).AxisX.Minimum = CDbl(lvMiniCharts.Items.Item(0).Text)
                    MiniChart2.ChartAreas(0).AxisX.Maximum = CDbl(lvMiniCharts.Items.Item(lvMiniCharts.Items.Count - 1).Text)
                    ' Pads the Y range by 5% of the span, with the span floored at 1. For example,
                    ' with max 80.5 and min 70.25 the span is 10.25 and the padding round(0.5125,
                    ' 2) = 0.51, giving a range of 69.74 to 81.01. A flat series at 50 uses a span
                    ' of 1, giving 49.95 to 50.05.
                    ac = Math.Round(cFloat(0) - cFloatL(0), 2)
                    If ac < 1 Then ac = 1
                    MiniChart2.ChartAreas(0).AxisY.Minimum = Math.Round(cFloatL(0), 2) - Math.Round((ac * 5) / 100, 2)
                    MiniChart2.ChartAreas(0).AxisY.Maximum = Math.Round(cFloat(0), 2) + Math.Round((ac * 5) / 100, 2)

                    MiniChart2.ChartAreas(0).AxisX.LabelStyle.Font = New Font(Drawing.FontFamily.GenericSansSerif, 8)
                    MiniChart2.ChartAreas(0).AxisY.LabelStyle.Font = New Font(Drawing.FontFamily.GenericSansSerif, 8)

                    ' iX is also shown in the axis title below, so the tick spacing and the "x"
                    ' caption always agree.
                    MiniChart2.ChartAreas(0).AxisX.Interval = iX

                    ' CheckX turns the numeric labels on both axes on or off together.
                    If CheckX = True Then
                        MiniChart2.ChartAreas(0).AxisX.LabelStyle.Enabled = True
                        MiniChart2.ChartAreas(0).AxisY.LabelStyle.Enabled = True
                    Else
                        MiniChart2.ChartAreas(0).AxisX.LabelStyle.Enabled = False
                        MiniChart2.ChartAreas(0).AxisY.LabelStyle.Enabled = False
                    End If
                Case cHigh

                    MiniChart1.Palette = DataVisualization.Charting.ChartColorPalette.None
                    MiniChart1.BackColor = cPenForBack
                    MiniChart1.ChartAreas(0).BackColor = cPenForBack
                    MiniChart1.ChartAreas(0).AxisX.LineColor = cPenForGrid
                    MiniChart1.ChartAreas(0).AxisX.LabelStyle.ForeColor = cPenForZoom
                    MiniChart1.ChartAreas(0).AxisY.LineColor = cPenForGrid
                    MiniChart1.ChartAreas(0).AxisY.LabelStyle.ForeColor = cPenForZoom
                    MiniChart1.ChartAreas(0).AxisX.MajorGrid.LineColor = cPenForGrid
                    MiniChart1.ChartAreas(0).AxisX.MajorTickMark.LineColor = cPenForGrid
                    MiniChart1.ChartAreas(0).AxisY.MajorGrid.LineColor = cPenForGrid
                    MiniChart1.ChartAreas(0).AxisY.MajorTickMark.LineColor = cPenForGrid
                    MiniChart1.ChartAreas(0).AxisY.IntervalAutoMode = DataVisualization.Charting.IntervalAutoMode.VariableCount
                    MiniChart1.Series.Clear()
                    MiniChart1.Series.Add("a")
                    MiniChart1.Series("a").Color = cPenForOil
                    MiniChart1.Series("a").ChartArea = MiniChart1.ChartAreas(0).Name
                    MiniChart1.Series("a").ChartType = DataVisualization.Charting.SeriesChartType.Line

                    ' Same X range rule as the MiniChart2 branch: first row to last row.
                    MiniChart1.ChartAreas(0).AxisX.Minimum = CDbl(lvMiniCharts.Items.Item(0).Text)
                    MiniChart1.ChartAreas(0).AxisX.Maximum = CDbl(lvMiniCharts.Items.Item(lvMiniCharts.Items.Count - 1).Text)


                    ' Same padding as the other branch. Example: min 3 and max 3.4 give a span of
                    ' 0.4, which is raised to 1, so the padding is 0.05 and the range is 2.95 to
                    ' 3.45.
                    ab = Math.Round(cFloat(0) - cFloatL(0), 2)
                    If ab < 1 Then ab = 1
                    MiniChart1.ChartAreas(0).AxisY.Minimum = Math.Round(cFloatL(0), 2) - Math.Round((ab * 5) / 100, 2)
                    MiniChart1.ChartAreas(0).AxisY.Maximum = Math.Round(cFloat(0), 2) + Math.Round((ab * 5) / 100, 2)


                    MiniChart1.ChartAreas(0).AxisX.LabelStyle.Font = New Font(Drawing.FontFamily.GenericSansSerif, 8)
                    MiniChart1.ChartAreas(0).AxisY.LabelStyle.Font = New Font(Drawing.FontFamily.GenericSansSerif, 8)

                    MiniChart1.ChartAreas(0).AxisX.Interval = iX

                    If CheckX = True Then
                        MiniChart1.ChartAreas(0).AxisX.LabelStyle.Enabled = True
                        MiniChart1.ChartAreas(0).AxisY.LabelStyle.Enabled = True
                    Else
                        MiniChart1.ChartAreas(0).AxisX.LabelStyle.Enabled = False
                        MiniChart1.ChartAreas(0).AxisY.LabelStyle.Enabled = False
                    End If
            End Select

            Select Case HighOrLow

                Case False
                    MiniChart2.Series.Add("b")
                    MiniChart2.Series("b").Color = cPenForZero
                    MiniChart2.Series("b").ChartArea = MiniChart2.ChartAreas(0).Name
                    MiniChart2.Series("b").ChartType = DataVisualization.Charting.SeriesChartType.Line
                    ' Series "b" is a zero baseline in cPenForZero drawn from X 0 to the axis
                    ' maximum. It is added after "a", so it is drawn after it.
                    MiniChart2.Series("b").Points.AddXY(0.0, 0.0)
                    MiniChart2.Series("b").Points.AddXY(MiniChart2.ChartAreas(0).AxisX.Maximum, 0.0)
                Case cHigh
                    MiniChart1.Series.Add("b")
                    MiniChart1.Series("b").Color = cPenForZero
                    MiniChart1.Series("b").ChartArea = MiniChart1.ChartAreas(0).Name
                    MiniChart1.Series("b").ChartType = DataVisualization.Charting.SeriesChartType.Line
                    MiniChart1.Series("b").Points.AddXY(0.0, 0.0)
                    MiniChart1.Series("b").Points.AddXY(MiniChart1.ChartAreas(0).AxisX.Maximum, 0.0)
            End Select

            ' Points are added in row order, so point iii always comes from row iii; the
            ' axis-label pass at the end depends on this.
            For iii As Integer = 0 To lvMiniCharts.Items.Count - 1
                Select Case HighOrLow
                    Case False
                        ' Item.Text is the first column, the same value read through SubItems(0)
                        ' in the scan above.
                        MiniChart2.Series("a").Points.AddXY(CDbl(lvMiniCharts.Items.Item(iii).Text), CDbl(lvMiniCharts.Items.Item(iii).SubItems(1).Text))
                    Case cHigh
                        MiniChart1.Series("a").Points.AddXY(CDbl(lvMiniCharts.Items.Item(iii).Text), CDbl(lvMiniCharts.Items.Item(iii).SubItems(1).Text))
                End Select

            Next

            Select Case HighOrLow
                Case False
                    MiniChart2.ChartAreas(0).AxisX.TitleForeColor = cPenForZoom
                    MiniChart2.ChartAreas(0).AxisX.TitleAlignment = Drawing.StringAlignment.Far
                    MiniChart2.ChartAreas(0).AxisX.Title = "Маcштаб: x" & CStr(iX)
                    For iii As Integer = 0 To MiniChart2.Series("a").Points.Count - 1
                        ' The exact comparison works because the point's Y and cFloat(0) come from
                        ' the same CDbl conversion of the same text.
                        If MiniChart2.Series("a").Points(iii).YValues(0) = cFloat(0) Then
                            MiniChart2.Series("a").Points(iii).MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle
                            MiniChart2.Series("a").Points(iii).MarkerSize = 6
                            MiniChart2.Series("a").Points(iii).MarkerColor = cPenForMax
                            ' The tooltip is always set. CheckMM only decides whether the same
                            ' text is also drawn as a visible label.
                            MiniChart2.Series("a").Points(iii).ToolTip = "Макс. " & CStr(Math.Round(cFloat(0), 2))
                            If CheckMM = True Then
                                MiniChart2.Series("a").Points(iii).LabelForeColor = cPenForMax
                                MiniChart2.Series("a").Points(iii).Label = "Макс. " & CStr(Math.Round(cFloat(0), 2))
                            End If
                        End If
                        ' When all Y values are equal, the max and min are the same, so this
                        ' second test runs on the same points and overwrites their color, tooltip
                        ' and label with the minimum's.
                        If MiniChart2.Series("a").Points(iii).YValues(0) = cFloatL(0) Then
                            MiniChart2.Series("a").Points(iii).MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle
                            MiniChart2.Series("a").Points(iii).MarkerSize = 6
                            MiniChart2.Series("a").Points(iii).MarkerColor = cPenForMin
                            MiniChart2.Series("a").Points(iii).ToolTip = "Мин. " & CStr(Math.Round(cFloatL(0), 2))
                            If CheckMM = True Then
                                MiniChart2.Series("a").Points(iii).LabelForeColor = cPenForMin
                                MiniChart2.Series("a").Points(iii).Label = "Мин. " & CStr(Math.Round(cFloatL(0), 2))
                            End If
                        End If
                    Next
                Case cHigh
                    MiniChart1.ChartAreas(0).AxisX.TitleForeColor = cPenForZoom
                    MiniChart1.ChartAreas(0).AxisX.TitleAlignment = Drawing.StringAlignment.Far
                    MiniChart1.ChartAreas(0).AxisX.Title = "Маcштаб: x" & CStr(iX)
                    For iii As Integer = 0 To MiniChart1.Series("a").Points.Count - 1
                        ' Same marker rules as the MiniChart2 loop, with txtT inserted into the
                        ' text.
                        If MiniChart1.Series("a").Points(iii).YValues(0) = cFloat(0) Then
                            MiniChart1.Series("a").Points(iii).MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle
                            MiniChart1.Series("a").Points(iii).MarkerSize = 6
                            MiniChart1.Series("a").Points(iii).MarkerColor = cPenForMax
                            MiniChart1.Series("a").Points(iii).ToolTip = "Макс. " & txtT & CStr(Math.Round(cFloat(0), 2))
                            If CheckMM = True Then
                                MiniChart1.Series("a").Points(iii).LabelForeColor = cPenForMax
                                MiniChart1.Series("a").Points(iii).Label = "Макс. " & txtT & CStr(Math.Round(cFloat(0), 2))
                            End If
                        End If
                        ' For a flat series the minimum again overwrites the maximum's marker and
                        ' text here.
                        If MiniChart1.Series("a").Points(iii).YValues(0) = cFloatL(0) Then
                            MiniChart1.Series("a").Points(iii).MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle
                            MiniChart1.Series("a").Points(iii).MarkerSize = 6
                            MiniChart1.Series("a").Points(iii).MarkerColor = cPenForMin
                            MiniChart1.Series("a").Points(iii).ToolTip = "Мин. " & txtT & CStr(Math.Round(cFloatL(0), 2))
                            If CheckMM = True Then
                                MiniChart1.Series("a").Points(iii).LabelForeColor = cPenForMin
                                MiniChart1.Series("a").Points(iii).Label = "Мин. " & txtT & CStr(Math.Round(cFloatL(0), 2))
                            End If
                        End If
                    Next
            End Select

            ' When ChartsX is False, each point's X caption comes from the third column of its row
            ' in place of the numeric X. The rows therefore need at least three columns in that
            ' mode.
            If ChartsX = False Then
                Select Case HighOrLow
                    Case False
                        For iii As Integer = 0 To MiniChart2.Series("a").Points.Count - 1
                            ' Row and point counts match because every row added exactly one point
                            ' to series "a".
                            MiniChart2.Series("a").Points(iii).AxisLabel = lvMiniCharts.Items.Item(iii).SubItems(2).Text
                        Next
                    Case cHigh
                        For iii As Integer = 0 To MiniChart1.Series("a").Points.Count - 1
                            MiniChart1.Series("a").Points(iii).AxisLabel = lvMiniCharts.Items.Item(iii).SubItems(2).Text
                        Next
                End Select
            End If

        End If

    End Sub


End Class
