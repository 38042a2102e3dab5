' Builds the charts in this MDI child of mfMain: line charts of per-row values, running cost per
' kilometre and per-season figures, and pie charts that total amounts by category. Each public
' drawing routine first fills mfMain.lvMiniCharts with one item per point, then hands off to
' ChartsDraw or PipeChartsDraw; the two KM price routines draw inline instead. For line charts an
' item holds the X index as Text, the Y value in subitem 1 and the X label in subitem 2; for pies
' the Text is the category and subitem 1 its total. Data comes either from the current car's
' table, loaded through mfMain.ODDA into mfMain.dsTMP, or from the list view and tree of the
' fStatistics window found on activation. Each drawing routine opens fProgress through
' LoadProgress and closes it again, and the save tool follows mfMain.DrawPic, which a finished
' drawing sets and a shown lblNoCharts clears.
Imports System.Windows.Forms.DataVisualization.Charting

Public Class fCharts

#Region "Переменные и свойства"
    ''' <summary>
    ''' False while Load runs and True afterwards; the Resize handler returns at once while it is
    ''' False, because setting MdiParent inside Load can raise Resize before Load has finished.
    ''' </summary>
    Private EndLoad As Boolean
    Dim txt As String
    ''' <summary>
    ''' The fStatistics MDI child whose caption equals mfMain.CurrentCarName, looked up again on
    ''' each activation. The "Choice", OilRun and season routines read its lvHistory and
    ''' tvStatistic, so they depend on Activated having found it.
    ''' </summary>
    Private fSs As fStatistics

#End Region

#Region "События формы"
    ''' <summary>
    ''' Runs each time this child becomes active: it rebinds fSs to the statistics window of the
    ''' current car, turns off the main form's mini panel and its buttons, enables the three chart
    ''' dropdowns and puts the car name in the caption.
    ''' </summary>
    Private Sub fCharts_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        Dim i As Integer
        ' Linear search for the first MDI child whose caption is exactly the current car name. If
        ' nothing matches, the loop ends with i equal to MdiChildren.Length.
        For i = 0 To mfMain.MdiChildren.Length - 1
            If mfMain.MdiChildren(i).Text = mfMain.CurrentCarName Then Exit For
        Next

        ' With no match, indexing at Length throws; a match that is not an fStatistics makes CType
        ' throw. Both are swallowed, so fSs keeps the window found on an earlier activation, or
        ' Nothing if none was ever found.
        Try
            fSs = CType(mfMain.MdiChildren(i), fStatistics)
        Catch ex As Exception

        End Try

        ' The mini panel and its three toggle buttons are switched off while the charts window is
        ' the active child.
        mfMain.tlpMain.Visible = False
        mfMain.tsbMiniShow.Enabled = False
        mfMain.tsbLeftMini.Enabled = False
        mfMain.tsbBottomMini.Enabled = False

        ' Hides the status-bar totals before the dropdowns are enabled.
        Call SetChartsStatusBar()

        'Топливо
        mfMain.tsdbOil.Enabled = True
        ' The run and pie dropdowns are enabled together with the fuel one; RefPics later replays
        ' the checked entries of the fuel and run dropdowns only.
        mfMain.tsdbRun.Enabled = True
        mfMain.tsdbPipe.Enabled = True

        ' Because of the prefix this caption never equals the bare car name, so the search at the
        ' top of this handler cannot return this form.
        Me.Text = "Графики: " + mfMain.CurrentCarName

    End Sub


    Private Sub fCharts_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate

    End Sub

    ''' <summary>
    ''' A close by the user is turned into minimizing unless mfMain.CloseOrNot is True, so the form
    ''' and its chart stay alive for reuse. Closes for any other reason, such as the MDI parent
    ''' closing, are not cancelled.
    ''' </summary>
    Private Sub fCharts_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing And mfMain.CloseOrNot = False Then
            Me.WindowState = FormWindowState.Minimized
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Attaches the form to mfMain as an MDI child if it is not already, and keeps the chart hidden
    ''' and the save tool off until a drawing routine succeeds. EndLoad brackets these steps so the
    ''' Resize handler ignores events raised by them.
    ''' </summary>
    Private Sub fCharts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        EndLoad = False
        If Me.MdiParent IsNot mfMain Then Me.MdiParent = mfMain
        Chart.Visible = False
        mfMain.ChartSaveTool.Enabled = False
        EndLoad = True
    End Sub

    ''' <summary>
    ''' Fires only when the label's visibility actually changes. Both branches disable the save
    ''' tool; the drawing routines switch it on again afterwards, because they hide the label before
    ''' drawing. Showing the label also clears DrawPic, which UnloadProgress reads to decide whether
    ''' the tool stays off.
    ''' </summary>
    Private Sub lblNoCharts_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblNoCharts.VisibleChanged
        If lblNoCharts.Visible = True Then
            mfMain.ChartSaveTool.Enabled = False
            mfMain.DrawPic = False
        Else
            mfMain.ChartSaveTool.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Hides the four totals labels on the main status bar while this window is active.
    ''' </summary>
    Private Sub SetChartsStatusBar()

        mfMain.AllLabel.Visible = False
        mfMain.ManyLabel.Visible = False
        mfMain.RunLabel.Visible = False
        mfMain.TOLabel.Visible = False

    End Sub

    ''' <summary>
    ''' Handles every Resize event, not only the end of a drag. The two guards return during Load
    ''' and while the window is minimized.
    ''' </summary>
    Private Sub fCharts_ResizeEnd(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        If EndLoad = False Then Exit Sub
        If WindowState = FormWindowState.Minimized Then Exit Sub

    End Sub

#End Region

#Region "Обновление Графиков"

    ''' <summary>
    ''' Redraws the charts by replaying the checked item of the fuel dropdown and then of the run
    ''' dropdown. PerformClick raises that item's Click event, so the chart is rebuilt by whichever
    ''' handler is attached to it; if both dropdowns have a checked item, both handlers run and the
    ''' later one leaves its chart on screen. The pie dropdown is not replayed.
    ''' </summary>
    Public Sub RefPics()

        Dim tsi As ToolStripMenuItem
        Dim i As Integer

        ' Exit For stops at the first checked item, so at most one item per dropdown is clicked.
        For i = 0 To mfMain.tsdbOil.DropDownItems.Count - 1

            ' The cast sits outside the Try, so each dropdown entry reached before the checked one
            ' must be a ToolStripMenuItem.
            tsi = CType(mfMain.tsdbOil.DropDownItems.Item(i), ToolStripMenuItem)
            ' Exceptions from Checked or from the click handler are swallowed; since Exit For is
            ' then skipped, the scan goes on to the next item.
            Try
                If tsi.Checked Then
                    mfMain.tsdbOil.DropDownItems(i).PerformClick()
                    Exit For
                End If
            Catch ex As Exception

            End Try
        Next

        For i = 0 To mfMain.tsdbRun.DropDownItems.Count - 1

            tsi = CType(mfMain.tsdbRun.DropDownItems.Item(i), ToolStripMenuItem)
            Try
                If tsi.Checked Then
                    mfMain.tsdbRun.DropDownItems(i).PerformClick()
                    Exit For
                End If
            Catch ex As Exception

            End Try

        Next

    End Sub

#End Region

#Region "Процедура рисования графика"

#Region "Общий"
    ''' <summary>
    ''' Builds a pie chart of column-4 totals grouped by the text of column 1, over the rows of the
    ''' current car table that pass the filters below. The table is reloaded into mfMain.dsTMP on
    ''' each call, aggregated into lvMiniCharts and handed to PipeChartsDraw.
    ''' </summary>
    Public Sub AllPipeChart()
        Dim i As Integer
        Dim gd As Integer
        Dim NewItem As ListViewItem
        Dim Text1 As String
        Dim Text2 As String

        ' Shows the progress form and wait cursor before the query; each exit below closes it
        ' again.
        Call LoadProgress()


        ' Clears the shared dataset so Fill does not add these rows to those left by an earlier
        ' query under the same table name.
        mfMain.dsTMP.Clear()

        ' The table name is taken from mfMain.CurrentCarTable and concatenated into the SQL text.
        ' The ordering by DatePay, CurrentRun, NumberPay decides which category appears first and
        ' therefore the order of the slices.
        mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM " + mfMain.CurrentCarTable.ToString + " ORDER BY DatePay, CurrentRun, NumberPay"

        mfMain.ODDA.Fill(mfMain.dsTMP, mfMain.CurrentCarTable.ToString)

        ' gd is the last row index; gd < 1 means fewer than two rows, and that case shows
        ' lblNoCharts instead of a chart.
        gd = mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows.Count - 1

        If gd < 1 Then
            Chart.Series.Clear()
            lblNoCharts.Visible = True
            Chart.Visible = False
            ' This exit closes the progress form with Dispose rather than UnloadProgress, so the
            ' save tool is left as the lblNoCharts handler set it.
            Me.Cursor = Cursors.Default
            fProgress.Dispose()
            Exit Sub
        Else
            lblNoCharts.Visible = False
            Chart.Visible = True
        End If

        ' lvMiniCharts is the shared staging list read by PipeChartsDraw; clearing it drops the
        ' previous chart's data.
        mfMain.lvMiniCharts.Items.Clear()

        For i = 0 To gd

            ' Rows marked "Plus" and negative amounts take the empty first branches and fall
            ' through to NextRow, so they are never counted.
            If mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i)("PlusMinus") = "Plus" Then
            ElseIf CDbl(mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i).Item(4)) < 0 Then
            ElseIf mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i)("CheckCharts") = False Then
                ' Rows with CheckCharts False are left out as well.
                Continue For
            Else
                Dim n As Integer
                ' Looks for an item with the same column-1 text, so each category appears only
                ' once. Example: rows (A, 100), (B, 50), (A, 30) give items A = 130 and B = 50, in
                ' that order.
                For n = 0 To mfMain.lvMiniCharts.Items.Count - 1
                    If CDbl(mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i).Item(4)) < 0 Then
                        GoTo NextRow
                    Else

                        If mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i).Item(1).ToString() = mfMain.lvMiniCharts.Items(n).Text Then
                            ' Totals are kept as text and parsed back with CDbl on each addition,
                            ' so both directions use the current culture's number format.
                            mfMain.lvMiniCharts.Items(n).SubItems(1).Text = CStr(CDbl(mfMain.lvMiniCharts.Items(n).SubItems(1).Text) + CDbl(mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i).Item(4)))
                            GoTo NextRow
                        End If
                    End If
                Next n
                ' No item matched: a new category starts with Text = column 1 and subitem 1 = this
                ' row's column-4 value.
                Text1 = mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i).Item(1).ToString
                NewItem = New ListViewItem(Text1)
                Text2 = CStr(CDbl(mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i).Item(4)))

                NewItem.SubItems.Add(Text2)
                ' Column 0 is stored in subitem 2; PipeChartsDraw reads only the Text and subitem
                ' 1.
                NewItem.SubItems.Add(mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i).Item(0))

                mfMain.lvMiniCharts.Items.Add(NewItem)

            End If
' Target of the GoTo statements once a row has been merged into an existing item.
NextRow:
        Next i

        fProgress.Refresh()

        ' Filtering can leave the list empty even when the table had rows; that also ends with
        ' lblNoCharts.
        If gd < 1 Or (mfMain.lvMiniCharts.Items.Count - 1) < 0 Then
            Chart.Series.Clear()
            lblNoCharts.Visible = True
            Chart.Visible = False
            Me.Cursor = Cursors.Default
            fProgress.Dispose()
            Exit Sub
        Else
            lblNoCharts.Visible = False
            Chart.Visible = True

            Call PipeChartsDraw()
        End If

    End Sub

    ''' <summary>
    ''' Same aggregation as AllPipeChart, limited to rows whose column-2 text is exactly "Разное" or
    ''' "Другое". Rows with any other column-2 value fall into an empty branch and are skipped, like
    ''' Plus, negative and unchecked rows.
    ''' </summary>
    Public Sub OtherPipeChart()

        Dim i As Integer
        Dim gd As Integer
        Dim NewItem As ListViewItem
        Dim Text1 As String
        Dim Text2 As String

        Call LoadProgress()

        mfMain.dsTMP.Clear()

        ' Reloads the full table, since the category test is done row by row below instead of in
        ' SQL.
        mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM " + mfMain.CurrentCarTable.ToString + " ORDER BY DatePay, CurrentRun, NumberPay"

        mfMain.ODDA.Fill(mfMain.dsTMP, mfMain.CurrentCarTable.ToString)

        gd = mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows.Count - 1

        If gd < 1 Then
            Chart.Series.Clear()
            lblNoCharts.Visible = True
            Chart.Visible = False
            Me.Cursor = Cursors.Default
            fProgress.Dispose()
            Exit Sub
        Else
            lblNoCharts.Visible = False
            Chart.Visible = True
        End If

        mfMain.lvMiniCharts.Items.Clear()

        For i = 0 To gd

            ' The tests run in order and only a row that fails all four reaches the grouping in
            ' the Else branch.
            If mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i)("PlusMinus") = "Plus" Then
            ElseIf CDbl(mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i).Item(4)) < 0 Then
            ElseIf mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i)("CheckCharts") = False Then
            ElseIf mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i).Item(2).ToString <> "Разное" And mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i).Item(2).ToString <> "Другое" Then
            Else
                Dim n As Integer
                For n = 0 To mfMain.lvMiniCharts.Items.Count - 1
                    ' Groups by column-1 text exactly as AllPipeChart does, adding the column-4
                    ' value to the first matching item.
                    If mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i).Item(1).ToString = mfMain.lvMiniCharts.Items(n).Text Then
                        mfMain.lvMiniCharts.Items(n).SubItems(1).Text = CStr(CDbl(mfMain.lvMiniCharts.Items(n).SubItems(1).Text) + CDbl(mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i).Item(4)))
                        GoTo NextRow
                    End If
                Next n

                Text1 = mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i).Item(1).ToString
                NewItem = New ListViewItem(Text1)
                Text2 = CStr(CDbl(mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i).Item(4)))
                NewItem.SubItems.Add(Text2)
                NewItem.SubItems.Add(mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i).Item(0))
                mfMain.lvMiniCharts.Items.Add(NewItem)
            End If
NextRow:
        Next i

        fProgress.Refresh()

        ' An empty list after filtering ends with lblNoCharts.
        If gd < 1 Or (mfMain.lvMiniCharts.Items.Count - 1) < 0 Then
            Chart.Series.Clear()
            lblNoCharts.Visible = True
            Chart.Visible = False
            Me.Cursor = Cursors.Default
            fProgress.Dispose()
            Exit Sub
        Else
            lblNoCharts.Visible = False
            Chart.Visible = True

            Call PipeChartsDraw()

        End If
    End Sub

#End Region

#Region "Топливо"
#Region "Выборочно"
    ''' <summary>
    ''' Line chart of subitem 2 divided by subitem 4 for each checked "Топливо" row of the
    ''' statistics history list, in the order CheckedItems returns them. It needs fSs to have been
    ''' found by Activated.
    ''' </summary>
    Public Sub OilChartChoice()

        Dim i As Integer
        Dim gd As Integer
        Dim NewItem As ListViewItem
        Dim Text1 As String
        Dim Text2 As String

        Call LoadProgress()

        ' gd counts all checked items, not only fuel ones, so two checked rows of any type pass
        ' this test; the later check handles the case where no fuel row is among them.
        gd = fSs.lvHistory.CheckedItems.Count - 1

        If gd < 1 Then
            Chart.Series.Clear()
            lblNoCharts.Visible = True
            Chart.Visible = False
            Call UnloadProgress()
            Exit Sub
        Else
            lblNoCharts.Visible = False
            Chart.Visible = True
        End If

        ' Old points are dropped before the new ones are added, because ChartsDraw plots the whole
        ' list.
        mfMain.lvMiniCharts.Items.Clear()

        Dim j As Integer = 0

        For i = 0 To gd

            ' X is the running index j over fuel rows only, so points stay contiguous even when
            ' other checked rows lie between them. Example: subitem 2 = 1500 and subitem 4 = 30
            ' give Y = 50.
            If fSs.lvHistory.CheckedItems.Item(i).Text = "Топливо" Then
                Text1 = CStr(j)
                NewItem = New ListViewItem(Text1)
                Text2 = CStr(CDbl(fSs.lvHistory.CheckedItems.Item(i).SubItems.Item(2).Text) / CDbl(fSs.lvHistory.CheckedItems.Item(i).SubItems.Item(4).Text))
                NewItem.SubItems.Add(Text2)
                ' Subitem 9 of the history row becomes the point's X-axis label.
                NewItem.SubItems.Add(fSs.lvHistory.CheckedItems.Item(i).SubItems.Item(9).Text)

                mfMain.lvMiniCharts.Items.Add(NewItem)
                j = j + 1
            End If
        Next i

        ' A single fuel point is enough here, unlike the two-row minimum above.
        If gd < 1 Or (mfMain.lvMiniCharts.Items.Count - 1) < 0 Then
            Chart.Series.Clear()
            lblNoCharts.Visible = True
            Chart.Visible = False
            Call UnloadProgress()
            Exit Sub
        Else
            lblNoCharts.Visible = False
            Chart.Visible = True

            ' False keeps the X labels horizontal, "Oil" selects the fuel colour, and the text
            ' becomes the wording of the max and min tooltips.
            Call ChartsDraw(False, "Oil", "цена за л.: ")
        End If
    End Sub
#End Region

#Region "Общий"
    ''' <summary>
    ''' Database counterpart of OilChartChoice: loads only the "Топливо" rows of the current car
    ''' table and plots column 4 divided by column 6 for each row, labelled with column 0.
    ''' </summary>
    Public Sub OilChartAll()

        Dim i As Integer
        Dim gd As Integer
        Dim NewItem As ListViewItem
        Dim Text1 As String
        Dim Text2 As String

        Call LoadProgress()

        mfMain.dsTMP.Clear()

        mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM " + mfMain.CurrentCarTable.ToString + " WHERE TypePay = 'Топливо' ORDER BY DatePay, CurrentRun, NumberPay"

        mfMain.ODDA.Fill(mfMain.dsTMP, mfMain.CurrentCarTable.ToString)

        ' Two fuel rows are the minimum for this chart.
        gd = mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows.Count - 1

        If gd < 1 Then
            Chart.Series.Clear()
            lblNoCharts.Visible = True
            Chart.Visible = False
            Call UnloadProgress()
            Exit Sub
        Else
            lblNoCharts.Visible = False
            Chart.Visible = True
        End If

        mfMain.lvMiniCharts.Items.Clear()

        Dim j As Integer = 0

        For i = 0 To gd

            ' Each row must also have column 2 equal to "Топливо" to be plotted.
            If mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i).Item(2) = "Топливо" Then
                Text1 = CStr(j)
                NewItem = New ListViewItem(Text1)
                ' The division works on the raw column objects through late binding before CStr
                ' turns the result into text. Example: 1500 / 30 gives "50".
                Text2 = CStr(mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i).Item(4) / mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i).Item(6))
                NewItem.SubItems.Add(Text2)
                NewItem.SubItems.Add(mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i).Item(0))

                mfMain.lvMiniCharts.Items.Add(NewItem)
                j = j + 1
            End If
        Next i

        fProgress.Refresh()

        ' At least one point reaches ChartsDraw, which reads the first item unconditionally.
        If gd < 1 Or (mfMain.lvMiniCharts.Items.Count - 1) < 0 Then
            Chart.Series.Clear()
            lblNoCharts.Visible = True
            Chart.Visible = False
            Call UnloadProgress()
            Exit Sub
        Else
            lblNoCharts.Visible = False
            Chart.Visible = True

            Call ChartsDraw(False, "Oil", "цена за л.: ")
        End If
    End Sub
#End Region
#End Region

#Region "Цена за км."
#Region "Выборочно"
    ''' <summary>
    ''' Plots the running net cost per kilometre over the checked history rows: a cumulative sum,
    ''' raised by "Расход" rows and lowered by "Доход" rows in subitem 7, divided by the distance
    ''' from mfMain.CurrentNewRun to the row's subitem 3. Every checked row is included, and the
    ''' drawing is done inline so that negative values get "доход" wording.
    ''' </summary>
    Public Sub KMPriceChoice()

        Dim i As Integer
        Dim gd As Integer
        Dim NewItem As ListViewItem
        Dim Text1 As String
        Dim Text2 As String

        Call LoadProgress()

        gd = fSs.lvHistory.CheckedItems.Count - 1

        If gd < 1 Then
            Chart.Series.Clear()
            lblNoCharts.Visible = True
            Chart.Visible = False
            Me.Cursor = Cursors.Default
            fProgress.Dispose()
            Exit Sub
        Else
            lblNoCharts.Visible = False
            Chart.Visible = True
        End If

        ' TmpSum accumulates in list order, so each point reflects all earlier checked rows. PreKM
        ' starts at 1, so a first row at or before CurrentNewRun divides by 1.
        Dim TmpSum As Double = 0
        mfMain.lvMiniCharts.Items.Clear()
        Dim j As Integer = 0
        Dim PreKM As Double = 1
        Dim km As Double

        For i = 0 To gd

            Select Case fSs.lvHistory.CheckedItems.Item(i).SubItems.Item(7).Text
                Case "Расход"
                    ' Rows with any other subitem-7 text leave the sum unchanged but still produce
                    ' a point.
                    TmpSum = TmpSum + CDbl(fSs.lvHistory.CheckedItems.Item(i).SubItems.Item(2).Text)
                Case "Доход"
                    TmpSum = TmpSum - CDbl(fSs.lvHistory.CheckedItems.Item(i).SubItems.Item(2).Text)
            End Select

            Text1 = CStr(j)
            NewItem = New ListViewItem(Text1)
            ' CInt parses subitem 3 and rounds any fraction before CurrentNewRun is subtracted.
            km = CInt(fSs.lvHistory.CheckedItems.Item(i).SubItems.Item(3).Text) - mfMain.CurrentNewRun

            ' A distance of zero or less is replaced by the previous one. Example: CurrentNewRun
            ' 10000; Расход 500 at 10500 gives 500/500 = 1; Доход 200 at 11000 gives 300/1000 =
            ' 0.3; a later row at 9000 reuses 1000 as its distance.
            If km <= 0 Then km = PreKM

            Text2 = CStr(TmpSum / km)
            NewItem.SubItems.Add(Text2)
            NewItem.SubItems.Add(fSs.lvHistory.CheckedItems.Item(i).SubItems.Item(9).Text)

            mfMain.lvMiniCharts.Items.Add(NewItem)
            j = j + 1
            PreKM = km
        Next i

        fProgress.Refresh()

        If gd < 1 Or (mfMain.lvMiniCharts.Items.Count - 1) < 0 Then
            Chart.Series.Clear()
            lblNoCharts.Visible = True
            Chart.Visible = False
            Me.Cursor = Cursors.Default
            fProgress.Dispose()
            Exit Sub
        Else
            lblNoCharts.Visible = False
            Chart.Visible = True

            ' Index 0 of each array holds the extreme Y value and index 1 the X index where it was
            ' first found. Both start from the first point, so the maximum can be negative and the
            ' minimum positive, unlike ChartsDraw.
            Dim MaxMin(1) As Double
            Dim MinMax(1) As Double
            fProgress.Refresh()

            MaxMin(0) = CDbl(mfMain.lvMiniCharts.Items(0).SubItems(1).Text)
            MinMax(0) = CDbl(mfMain.lvMiniCharts.Items(0).SubItems(1).Text)
            ' Strict comparisons keep the X index of the first occurrence when values tie.
            For i = 0 To mfMain.lvMiniCharts.Items.Count - 1
                If CDbl(mfMain.lvMiniCharts.Items(i).SubItems(1).Text) > MaxMin(0) Then
                    MaxMin(0) = CDbl(mfMain.lvMiniCharts.Items(i).SubItems(1).Text)
                    MaxMin(1) = CDbl(mfMain.lvMiniCharts.Items(i).SubItems(0).Text)
                End If

                If CDbl(mfMain.lvMiniCharts.Items(i).SubItems(1).Text) < MinMax(0) Then
                    MinMax(0) = CDbl(mfMain.lvMiniCharts.Items(i).SubItems(1).Text)
                    MinMax(1) = CDbl(mfMain.lvMiniCharts.Items(i).SubItems(0).Text)
                End If

            Next i

            ' Masht is horizontal pixels per point; below 50 the X label interval Ssl becomes 50 /
            ' Masht, rounded to Integer. Example: 600 px and 40 points give 15 px, so Ssl = 3 and
            ' every third X label is drawn.
            Dim Masht As Double = Chart.Width / mfMain.lvMiniCharts.Items.Count
            Dim Ssl As Integer = 1
            If Masht < 50 Then
                Ssl = 50 / Masht
            End If

            fProgress.Refresh()

            ' Palette None makes the series colours come only from the mfMain pen colours set
            ' below.
            Chart.Palette = ChartColorPalette.None
            Chart.BackColor = mfMain.cPenForBack
            Chart.ChartAreas(0).BackColor = mfMain.cPenForBack
            Chart.ChartAreas(0).AxisX.LineColor = mfMain.cPenForGrid
            Chart.ChartAreas(0).AxisX.LabelStyle.ForeColor = mfMain.cPenForZoom
            Chart.ChartAreas(0).AxisY.LineColor = mfMain.cPenForGrid
            Chart.ChartAreas(0).AxisY.LabelStyle.ForeColor = mfMain.cPenForZoom
            Chart.ChartAreas(0).AxisX.MajorGrid.LineColor = mfMain.cPenForGrid
            Chart.ChartAreas(0).AxisX.MajorTickMark.LineColor = mfMain.cPenForGrid
            Chart.ChartAreas(0).AxisY.MajorGrid.LineColor = mfMain.cPenForGrid
            Chart.ChartAreas(0).AxisY.MajorTickMark.LineColor = mfMain.cPenForGrid
            Chart.ChartAreas(0).AxisY.IntervalAutoMode = IntervalAutoMode.VariableCount

            ' Series and legends are rebuilt on each draw; series "a" carries the data line.
            Chart.Series.Clear()
            Chart.Legends.Clear()
            Chart.Series.Add("a")
            Chart.Series("a").Color = mfMain.cPenForKM
            Chart.Series("a").ChartArea = Chart.ChartAreas(0).Name
            Chart.Series("a").ChartType = DataVisualization.Charting.SeriesChartType.Line
            ' The X range runs from the first to the last item's Text, the index strings "0" to
            ' count − 1, converted to Double.
            Chart.ChartAreas(0).AxisX.Minimum = mfMain.lvMiniCharts.Items(0).Text
            Chart.ChartAreas(0).AxisX.Maximum = mfMain.lvMiniCharts.Items(mfMain.lvMiniCharts.Items.Count - 1).Text
            Dim Prom As Double

            ' Prom is the Y span rounded to two decimals, at least 1, and 5% of it pads both ends.
            ' Example: min 4.2 and max 9.8 give Prom 5.6, padding 0.28 and a Y axis from 3.92 to
            ' 10.08; equal values of 7 give 6.95 to 7.05.
            Prom = Math.Round(MaxMin(0) - MinMax(0), 2)
            If Prom < 1 Then Prom = 1
            Chart.ChartAreas(0).AxisY.Minimum = Math.Round(MinMax(0), 2) - Math.Round((Prom * 5) / 100, 2)
            Chart.ChartAreas(0).AxisY.Maximum = Math.Round(MaxMin(0), 2) + Math.Round((Prom * 5) / 100, 2)

            Chart.ChartAreas(0).AxisX.LabelStyle.Font = New Font(FontFamily.GenericSansSerif, 8)
            Chart.ChartAreas(0).AxisY.LabelStyle.Font = New Font(FontFamily.GenericSansSerif, 8)
            Chart.ChartAreas(0).AxisX.Interval = Ssl

            ' mfMain.CheckX switches the labels of both axes together.
            If mfMain.CheckX = True Then
                Chart.ChartAreas(0).AxisX.LabelStyle.Enabled = True
                Chart.ChartAreas(0).AxisY.LabelStyle.Enabled = True
            Else
                Chart.ChartAreas(0).AxisX.LabelStyle.Enabled = False
                Chart.ChartAreas(0).AxisY.LabelStyle.Enabled = False
            End If

            ' Series "b" is a two-point line at Y = 0 across the whole X range, drawn as a zero
            ' baseline.
            Chart.Series.Add("b")
            Chart.Series("b").Color = mfMain.cPenForZero
            Chart.Series("b").ChartArea = Chart.ChartAreas(0).Name
            Chart.Series("b").ChartType = DataVisualization.Charting.SeriesChartType.Line
            Chart.Series("b").Points.AddXY(0, 0)
            Chart.Series("b").Points.AddXY(Chart.ChartAreas(0).AxisX.Maximum, 0) ' масштаб х


            For i = 0 To mfMain.lvMiniCharts.Items.Count - 1

                ' Points are added in list order, so point i matches lvMiniCharts item i in the
                ' label and marker loops below.
                Chart.Series("a").Points.AddXY(CDbl(mfMain.lvMiniCharts.Items(i).Text), CDbl(mfMain.lvMiniCharts.Items(i).SubItems(1).Text))
            Next


            For i = 0 To Chart.Series("a").Points.Count - 1
                ' Subitem 2, copied from history subitem 9, labels each point on the X axis.
                Chart.Series("a").Points(i).AxisLabel = mfMain.lvMiniCharts.Items(i).SubItems(2).Text
            Next i

            Chart.ChartAreas(0).AxisX.TitleForeColor = mfMain.cPenForZoom
            Chart.ChartAreas(0).AxisX.TitleAlignment = StringAlignment.Far
            ' The title shows the thinning factor, for example "x3" when Ssl is 3.
            Chart.ChartAreas(0).AxisX.Title = "Маcштаб: x" & CStr(Ssl)


            ' Marks each point whose Y equals an extreme exactly; this holds because both values
            ' come from CDbl of the same subitem text. Ties mark several points, and when all
            ' values are equal the min settings, applied second, win. The sign selects the
            ' "расход" or "доход" wording.
            For i = 0 To Chart.Series("a").Points.Count - 1
                If Chart.Series("a").Points(i).YValues(0) = MaxMin(0) Then
                    Chart.Series("a").Points(i).MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle
                    Chart.Series("a").Points(i).MarkerSize = 6
                    Chart.Series("a").Points(i).MarkerColor = mfMain.cPenForMax
                    If MaxMin(0) >= 0 Then
                        Chart.Series("a").Points(i).ToolTip = "Макс. расход на км.: " & CStr(Math.Round((MaxMin(0)), 2))
                    Else
                        Chart.Series("a").Points(i).ToolTip = "Макс. доход на км.: " & CStr(Math.Round((MaxMin(0)), 2))
                    End If
                    ' mfMain.CheckMM adds a visible label; otherwise the value shows only as a
                    ' tooltip.
                    If mfMain.CheckMM = True Then
                        Chart.Series("a").Points(i).LabelForeColor = mfMain.cPenForMax
                        If MaxMin(0) >= 0 Then
                            Chart.Series("a").Points(i).Label = "Макс. расход на км.: " & CStr(Math.Round((MaxMin(0)), 2))
                        Else
                            Chart.Series("a").Points(i).Label = "Макс. доход на км.: " & CStr(Math.Round((MaxMin(0)), 2))
                        End If
                    End If
                End If
                If Chart.Series("a").Points(i).YValues(0) = MinMax(0) Then
                    Chart.Series("a").Points(i).MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle
                    Chart.Series("a").Points(i).MarkerSize = 6
                    Chart.Series("a").Points(i).MarkerColor = mfMain.cPenForMin
                    If MinMax(0) >= 0 Then
                        Chart.Series("a").Points(i).ToolTip = "Мин. расход на км.: " & CStr(Math.Round((MinMax(0)), 2))
                    Else
                        Chart.Series("a").Points(i).ToolTip = "Мин. доход на км.: " & CStr(Math.Round((MinMax(0)), 2))
                    End If
                    If mfMain.CheckMM = True Then
                        Chart.Series("a").Points(i).LabelForeColor = mfMain.cPenForMin
                        If MinMax(0) >= 0 Then
                            Chart.Series("a").Points(i).Label = "Мин. расход на км.: " & CStr(Math.Round((MinMax(0)), 2))
                        Else
                            Chart.Series("a").Points(i).Label = "Мин. доход на км.: " & CStr(Math.Round((MinMax(0)), 2))
                        End If
                    End If
                End If
            Next i

            If mfMain.ChartsX = False Then

                For i = 0 To Chart.Series("a").Points.Count - 1
                    Chart.Series("a").Points(i).AxisLabel = mfMain.lvMiniCharts.Items(i).SubItems(2).Text
                Next i

            End If

            ' DrawPic must be True before UnloadProgress runs, because UnloadProgress reads it to
            ' enable the save tool.
            fProgress.lblProgress.Text = "Done."
            fProgress.Refresh()
            mfMain.ChartSaveTool.Enabled = True
            mfMain.DrawPic = True
            UnloadProgress()
            Me.Cursor = Cursors.Default

        End If
    End Sub
#End Region

#Region "Общий"

    ''' <summary>
    ''' Database counterpart of KMPriceChoice over all rows of the current car table: "Minus" rows
    ''' in PlusMinus add column 4 to the running sum, "Plus" rows subtract it, and the distance is
    ''' column 5 minus CurrentNewRun. Unlike the pie charts, unchecked and negative rows are
    ''' included. The drawing part matches KMPriceChoice.
    ''' </summary>
    Public Sub KMPriceAll()

        Dim i As Integer
        Dim gd As Integer
        Dim NewItem As ListViewItem
        Dim Text1 As String
        Dim Text2 As String

        Call LoadProgress()

        mfMain.dsTMP.Clear()

        ' No filter in SQL: every row adds a point, whatever its type.
        mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM " + mfMain.CurrentCarTable.ToString + " ORDER BY DatePay, CurrentRun, NumberPay"

        mfMain.ODDA.Fill(mfMain.dsTMP, mfMain.CurrentCarTable.ToString)

        gd = mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows.Count - 1

        If gd < 1 Then
            Chart.Series.Clear()
            lblNoCharts.Visible = True
            Chart.Visible = False
            Me.Cursor = Cursors.Default
            fProgress.Dispose()
            Exit Sub
        Else
            lblNoCharts.Visible = False
            Chart.Visible = True
        End If

        Dim TmpSum As Double = 0
        mfMain.lvMiniCharts.Items.Clear()
        Dim j As Integer = 0
        Dim PreKM As Double = 1
        Dim km As Double

        For i = 0 To gd

            ' Rows with any other PlusMinus value leave the sum as it is but still add a point.
            Select Case mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i)("PlusMinus")
                Case "Minus"
                    TmpSum = TmpSum + mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i).Item(4)
                Case "Plus"
                    TmpSum = TmpSum - mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i).Item(4)
            End Select

            Text1 = CStr(j)
            NewItem = New ListViewItem(Text1)
            ' Column 5 minus CurrentNewRun is late-bound arithmetic on the raw column object; a
            ' result of zero or less falls back to the previous distance, which starts at 1.
            km = mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i).Item(5) - mfMain.CurrentNewRun

            If km <= 0 Then km = PreKM

            Text2 = CStr(TmpSum / km)
            NewItem.SubItems.Add(Text2)
            ' Column 0 becomes the point's X label.
            NewItem.SubItems.Add(mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i).Item(0))

            mfMain.lvMiniCharts.Items.Add(NewItem)
            j = j + 1
            PreKM = km
        Next i

        fProgress.Refresh()

        If gd < 1 Or (mfMain.lvMiniCharts.Items.Count - 1) < 0 Then
            Chart.Series.Clear()
            lblNoCharts.Visible = True
            Chart.Visible = False
            Me.Cursor = Cursors.Default
            fProgress.Dispose()
            Exit Sub
        Else
            lblNoCharts.Visible = False
            Chart.Visible = True

            Dim MaxMin(1) As Double
            Dim MinMax(1) As Double

            ' Extremes start from the first point, as in KMPriceChoice, so the Y axis follows the
            ' data even when every value is negative.
            MaxMin(0) = CDbl(mfMain.lvMiniCharts.Items(0).SubItems(1).Text)
            MinMax(0) = CDbl(mfMain.lvMiniCharts.Items(0).SubItems(1).Text)

            For i = 0 To mfMain.lvMiniCharts.Items.Count - 1

                If CDbl(mfMain.lvMiniCharts.Items(i).SubItems(1).Text) > MaxMin(0) Then
                    MaxMin(0) = CDbl(mfMain.lvMiniCharts.Items(i).SubItems(1).Text)
                    MaxMin(1) = CDbl(mfMain.lvMiniCharts.Items(i).SubItems(0).Text)
                End If

                If CDbl(mfMain.lvMiniCharts.Items(i).SubItems(1).Text) < MinMax(0) Then
                    MinMax(0) = CDbl(mfMain.lvMiniCharts.Items(i).SubItems(1).Text)
                    MinMax(1) = CDbl(mfMain.lvMiniCharts.Items(i).SubItems(0).Text)
                End If

            Next i

            fProgress.Refresh()

            ' Same label thinning as KMPriceChoice: under 50 pixels per point, every Ssl-th X
            ' label is shown.
            Dim Masht As Double = Chart.Width / mfMain.lvMiniCharts.Items.Count
            Dim Ssl As Integer = 1
            If Masht < 50 Then
                Ssl = 50 / Masht
            End If

            fProgress.Refresh()

            Chart.Palette = ChartColorPalette.None
            Chart.BackColor = mfMain.cPenForBack
            Chart.ChartAreas(0).BackColor = mfMain.cPenForBack
            Chart.ChartAreas(0).AxisX.LineColor = mfMain.cPenForGrid
            Chart.ChartAreas(0).AxisX.LabelStyle.ForeColor = mfMain.cPenForZoom
            Chart.ChartAreas(0).AxisY.LineColor = mfMain.cPenForGrid
            Chart.ChartAreas(0).AxisY.LabelStyle.ForeColor = mfMain.cPenForZoom
            Chart.ChartAreas(0).AxisX.MajorGrid.LineColor = mfMain.cPenForGrid
            Chart.ChartAreas(0).AxisX.MajorTickMark.LineColor = mfMain.cPenForGrid
            Chart.ChartAreas(0).AxisY.MajorGrid.LineColor = mfMain.cPenForGrid
            Chart.ChartAreas(0).AxisY.MajorTickMark.LineColor = mfMain.cPenForGrid
            Chart.ChartAreas(0).AxisY.IntervalAutoMode = IntervalAutoMode.VariableCount

            Chart.Series.Clear()
            Chart.Legends.Clear()
            Chart.Series.Add("a")
            Chart.Series("a").Color = mfMain.cPenForKM
            Chart.Series("a").ChartArea = Chart.ChartAreas(0).Name
            Chart.Series("a").ChartType = DataVisualization.Charting.SeriesChartType.Line
            Chart.ChartAreas(0).AxisX.Minimum = mfMain.lvMiniCharts.Items(0).Text
            Chart.ChartAreas(0).AxisX.Maximum = mfMain.lvMiniCharts.Items(mfMain.lvMiniCharts.Items.Count - 1).Text

            Dim Prom As Double

            ' Same 5% padding with a span of at least 1.
            Prom = Math.Round(MaxMin(0) - MinMax(0), 2)
            If Prom < 1 Then Prom = 1
            Chart.ChartAreas(0).AxisY.Minimum = Math.Round(MinMax(0), 2) - Math.Round((Prom * 5) / 100, 2)
            Chart.ChartAreas(0).AxisY.Maximum = Math.Round(MaxMin(0), 2) + Math.Round((Prom * 5) / 100, 2)

            Chart.ChartAreas(0).AxisX.LabelStyle.Font = New Font(FontFamily.GenericSansSerif, 8)
            Chart.ChartAreas(0).AxisY.LabelStyle.Font = New Font(FontFamily.GenericSansSerif, 8)
            Chart.ChartAreas(0).AxisX.Interval = Ssl

            If mfMain.CheckX = True Then
                Chart.ChartAreas(0).AxisX.LabelStyle.Enabled = True
                Chart.ChartAreas(0).AxisY.LabelStyle.Enabled = True
            Else
                Chart.ChartAreas(0).AxisX.LabelStyle.Enabled = False
                Chart.ChartAreas(0).AxisY.LabelStyle.Enabled = False
            End If

            ' Zero baseline from X = 0 to the axis maximum.
            Chart.Series.Add("b")
            Chart.Series("b").Color = mfMain.cPenForZero
            Chart.Series("b").ChartArea = Chart.ChartAreas(0).Name
            Chart.Series("b").ChartType = DataVisualization.Charting.SeriesChartType.Line
            Chart.Series("b").Points.AddXY(0, 0)
            Chart.Series("b").Points.AddXY(Chart.ChartAreas(0).AxisX.Maximum, 0) ' масштаб х

            For i = 0 To mfMain.lvMiniCharts.Items.Count - 1

                Chart.Series("a").Points.AddXY(CDbl(mfMain.lvMiniCharts.Items(i).Text), CDbl(mfMain.lvMiniCharts.Items(i).SubItems(1).Text))
            Next i

            For i = 0 To Chart.Series("a").Points.Count - 1

                Chart.Series("a").Points(i).AxisLabel = mfMain.lvMiniCharts.Items(i).SubItems(2).Text
            Next i

            Chart.ChartAreas(0).AxisX.TitleForeColor = mfMain.cPenForZoom
            Chart.ChartAreas(0).AxisX.TitleAlignment = StringAlignment.Far
            Chart.ChartAreas(0).AxisX.Title = "Маcштаб: x" & CStr(Ssl)

            ' Extremes are marked with the same tooltip and label rules as KMPriceChoice, worded
            ' by the sign of the value.
            For i = 0 To Chart.Series("a").Points.Count - 1
                If Chart.Series("a").Points(i).YValues(0) = MaxMin(0) Then
                    Chart.Series("a").Points(i).MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle
                    Chart.Series("a").Points(i).MarkerSize = 6
                    Chart.Series("a").Points(i).MarkerColor = mfMain.cPenForMax
                    If MaxMin(0) >= 0 Then
                        Chart.Series("a").Points(i).ToolTip = "Макс. расход на км.: " & CStr(Math.Round((MaxMin(0)), 2))
                    Else
                        Chart.Series("a").Points(i).ToolTip = "Макс. доход на км.: " & CStr(Math.Round((MaxMin(0)), 2))
                    End If
                    If mfMain.CheckMM = True Then
                        Chart.Series("a").Points(i).LabelForeColor = mfMain.cPenForMax
                        If MaxMin(0) >= 0 Then
                            Chart.Series("a").Points(i).Label = "Макс. расход на км.: " & CStr(Math.Round((MaxMin(0)), 2))
                        Else
                            Chart.Series("a").Points(i).Label = "Макс. доход на км.: " & CStr(Math.Round((MaxMin(0)), 2))
                        End If
                    End If
                End If
                If Chart.Series("a").Points(i).YValues(0) = MinMax(0) Then
                    Chart.Series("a").Points(i).MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle
                    Chart.Series("a").Points(i).MarkerSize = 6
                    Chart.Series("a").Points(i).MarkerColor = mfMain.cPenForMin
                    If MinMax(0) >= 0 Then
                        Chart.Series("a").Points(i).ToolTip = "Мин. расход на км.: " & CStr(Math.Round((MinMax(0)), 2))
                    Else
                        Chart.Series("a").Points(i).ToolTip = "Мин. доход на км.: " & CStr(Math.Round((MinMax(0)), 2))
                    End If
                    If mfMain.CheckMM = True Then
                        Chart.Series("a").Points(i).LabelForeColor = mfMain.cPenForMin
                        If MinMax(0) >= 0 Then
                            Chart.Series("a").Points(i).Label = "Мин. расход на км.: " & CStr(Math.Round((MinMax(0)), 2))
                        Else
                            Chart.Series("a").Points(i).Label = "Мин. доход на км.: " & CStr(Math.Round((MinMax(0)), 2))
                        End If
                    End If
                End If
            Next i

            If mfMain.ChartsX = False Then
                For i = 0 To Chart.Series("a").Points.Count - 1

                    Chart.Series("a").Points(i).AxisLabel = mfMain.lvMiniCharts.Items(i).SubItems(2).Text
                Next i
            End If

            ' DrawPic is set before UnloadProgress so the save tool ends enabled.
            fProgress.lblProgress.Text = "Done."
            fProgress.Refresh()
            mfMain.ChartSaveTool.Enabled = True
            mfMain.DrawPic = True
            UnloadProgress()
            Me.Cursor = Cursors.Default
        End If

    End Sub
#End Region
#End Region

#Region "Количество топлива"
#Region "Общий"
    ''' <summary>
    ''' Plots the LastOil column of each "Топливо" row of the current car table, in date order,
    ''' through ChartsDraw with litre wording.
    ''' </summary>
    Public Sub QuantOil()
        Dim i As Integer
        Dim gd As Integer
        Dim NewItem As ListViewItem
        Dim Text1 As String
        Dim Text2 As String

        Call LoadProgress()

        mfMain.dsTMP.Clear()

        mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM " + mfMain.CurrentCarTable.ToString + " WHERE TypePay = 'Топливо' ORDER BY DatePay, CurrentRun, NumberPay"

        mfMain.ODDA.Fill(mfMain.dsTMP, mfMain.CurrentCarTable.ToString)

        gd = mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows.Count - 1

        ' At least two fuel rows are required.
        If gd < 1 Then
            Chart.Series.Clear()
            lblNoCharts.Visible = True
            Chart.Visible = False
            Call UnloadProgress()
            Exit Sub
        Else
            lblNoCharts.Visible = False
            Chart.Visible = True
        End If


        mfMain.lvMiniCharts.Items.Clear()

        Dim j As Integer = 0

        For i = 0 To gd

            ' Every loaded row becomes a point, since the SQL already limits the rows to fuel.
            Text1 = CStr(j)
            NewItem = New ListViewItem(Text1)
            ' LastOil is read by column name, whereas the other columns here are read by index.
            Text2 = CStr(mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i).Item("LastOil"))
            NewItem.SubItems.Add(Text2)
            NewItem.SubItems.Add(mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i).Item(0))

            mfMain.lvMiniCharts.Items.Add(NewItem)
            j = j + 1
        Next i

        fProgress.Refresh()

        If gd < 1 Or (mfMain.lvMiniCharts.Items.Count - 1) < 0 Then
            Chart.Series.Clear()
            lblNoCharts.Visible = True
            Chart.Visible = False
            Call UnloadProgress()
            Exit Sub
        Else
            lblNoCharts.Visible = False
            Chart.Visible = True

            Call ChartsDraw(False, "Oil", "л: ")
        End If
    End Sub
#End Region

#Region "Выборочно"

    ''' <summary>
    ''' Plots subitem 4 of each checked "Топливо" history row; the text is stored as is and
    ''' ChartsDraw converts it with CDbl.
    ''' </summary>
    Public Sub QuantOilChoice()

        Dim i As Integer
        Dim gd As Integer
        Dim NewItem As ListViewItem
        Dim Text1 As String
        Dim Text2 As String

        Call LoadProgress()

        ' As in OilChartChoice, gd counts every checked row, fuel or not.
        gd = fSs.lvHistory.CheckedItems.Count - 1

        If gd < 1 Then
            Chart.Series.Clear()
            lblNoCharts.Visible = True
            Chart.Visible = False
            Call UnloadProgress()
            Exit Sub
        Else
            lblNoCharts.Visible = False
            Chart.Visible = True
        End If

        mfMain.lvMiniCharts.Items.Clear()

        Dim j As Integer = 0

        For i = 0 To gd

            If fSs.lvHistory.CheckedItems.Item(i).Text = "Топливо" Then
                Text1 = CStr(j)
                NewItem = New ListViewItem(Text1)
                Text2 = fSs.lvHistory.CheckedItems.Item(i).SubItems.Item(4).Text
                NewItem.SubItems.Add(Text2)
                NewItem.SubItems.Add(fSs.lvHistory.CheckedItems.Item(i).SubItems.Item(9).Text)

                mfMain.lvMiniCharts.Items.Add(NewItem)
                j = j + 1
            End If
        Next i

        ' One fuel point is enough to draw.
        If gd < 1 Or (mfMain.lvMiniCharts.Items.Count - 1) < 0 Then
            Chart.Series.Clear()
            lblNoCharts.Visible = True
            Chart.Visible = False
            Call UnloadProgress()
            Exit Sub
        Else
            lblNoCharts.Visible = False
            Chart.Visible = True

            Call ChartsDraw(False, "Oil", "л: ")
        End If
    End Sub
#End Region

#End Region

#Region "Расстояние на заливку"
#Region "Общий"
    ''' <summary>
    ''' Plots the difference in column 5 between each "Топливо" row and the row before it, so n fuel
    ''' rows give n − 1 points. Example: column 5 values 10000, 10450, 10900 give two points of 450.
    ''' </summary>
    Public Sub RunOnFill()

        Dim i As Integer
        Dim gd As Integer
        Dim NewItem As ListViewItem
        Dim Text1 As String
        Dim Text2 As String

        Call LoadProgress()

        mfMain.dsTMP.Clear()

        mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM " + mfMain.CurrentCarTable.ToString + " WHERE TypePay = 'Топливо' ORDER BY DatePay, CurrentRun, NumberPay"

        mfMain.ODDA.Fill(mfMain.dsTMP, mfMain.CurrentCarTable.ToString)

        gd = mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows.Count - 1

        If gd < 1 Then
            Chart.Series.Clear()
            lblNoCharts.Visible = True
            Chart.Visible = False
            Call UnloadProgress()
            Exit Sub
        Else
            lblNoCharts.Visible = False
            Chart.Visible = True
        End If

        mfMain.lvMiniCharts.Items.Clear()

        Dim j As Integer = 0

        ' Starts at 1 because row 0 has no predecessor; the point is labelled with the later row's
        ' column 0.
        For i = 1 To gd

            Text1 = CStr(j)
            NewItem = New ListViewItem(Text1)
            Text2 = CStr(mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i).Item(5) - mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i - 1).Item(5))
            NewItem.SubItems.Add(Text2)
            NewItem.SubItems.Add(mfMain.dsTMP.Tables(mfMain.CurrentCarTable.ToString).Rows(i).Item(0))

            mfMain.lvMiniCharts.Items.Add(NewItem)
            j = j + 1
        Next i

        fProgress.Refresh()

        ' Here at least two points are required, which means three fuel rows.
        If gd < 1 Or (mfMain.lvMiniCharts.Items.Count - 1) < 1 Then
            Chart.Series.Clear()
            lblNoCharts.Visible = True
            Chart.Visible = False
            Call UnloadProgress()
            Exit Sub
        Else
            lblNoCharts.Visible = False
            Chart.Visible = True

            Call ChartsDraw(False, "Oil", "пробег: ")
        End If
    End Sub
#End Region

#Region "Выборочно"
    ''' <summary>
    ''' Same differences as RunOnFill, taken over the checked history rows whose Text is "Топливо",
    ''' using subitem 3.
    ''' </summary>
    Public Sub RunOnFillChoice()

        Dim i As Integer
        Dim gd As Integer
        Dim NewItem As ListViewItem
        Dim Text1 As String
        Dim Text2 As String

        Call LoadProgress()

        gd = fSs.lvHistory.CheckedItems.Count - 1

        If gd < 1 Then
            Chart.Series.Clear()
            lblNoCharts.Visible = True
            Chart.Visible = False
            Call UnloadProgress()
            Exit Sub
        Else
            lblNoCharts.Visible = False
            Chart.Visible = True
        End If

        Dim PreviosRun As Integer
        Dim CurrentRun As Integer

        ' Finds the first checked fuel row: its subitem 3 becomes the baseline and CurrentRun the
        ' index after it. With no fuel row both stay 0, the next loop finds nothing, and
        ' lblNoCharts is shown.
        For i = 0 To gd
            If fSs.lvHistory.CheckedItems.Item(i).Text = "Топливо" Then
                PreviosRun = fSs.lvHistory.CheckedItems.Item(i).SubItems.Item(3).Text
                CurrentRun = i + 1
                Exit For
            End If
        Next i

        mfMain.lvMiniCharts.Items.Clear()

        Dim j As Integer = 0

        For i = CurrentRun To gd

            If fSs.lvHistory.CheckedItems.Item(i).Text = "Топливо" Then
                Text1 = CStr(j)
                NewItem = New ListViewItem(Text1)
                ' Each later fuel row gives its subitem 3 minus the previous fuel row's value;
                ' non-fuel rows in between are skipped without moving the baseline.
                Text2 = CStr(CDbl(fSs.lvHistory.CheckedItems.Item(i).SubItems.Item(3).Text) - PreviosRun)
                NewItem.SubItems.Add(Text2)
                NewItem.SubItems.Add(fSs.lvHistory.CheckedItems.Item(i).SubItems.Item(9).Text)

                mfMain.lvMiniCharts.Items.Add(NewItem)
                j = j + 1
                ' PreviosRun is an Integer, so the stored baseline is rounded.
                PreviosRun = fSs.lvHistory.CheckedItems.Item(i).SubItems.Item(3).Text
            End If
        Next i

        ' As in RunOnFill, at least two points are needed.
        If gd < 1 Or (mfMain.lvMiniCharts.Items.Count - 1) < 1 Then
            Chart.Series.Clear()
            lblNoCharts.Visible = True
            Chart.Visible = False
            Call UnloadProgress()
            Exit Sub
        Else
            lblNoCharts.Visible = False
            Chart.Visible = True

            Call ChartsDraw(False, "Oil", "пробег: ")
        End If

    End Sub
#End Region

#End Region

#Region "Расход топлива "
#Region "Общий"

    ''' <summary>
    ''' Plots subitem 5 of every "Топливо" row of the statistics history list, checked or not, with
    ''' the "л/100 км" wording.
    ''' </summary>
    Public Sub OilRun()

        Dim i As Integer
        Dim gd As Integer
        Dim NewItem As ListViewItem
        Dim Text1 As String
        Dim Text2 As String

        Call LoadProgress()

        ' gd counts all rows of lvHistory, so the two-row minimum applies before filtering to
        ' fuel.
        gd = fSs.lvHistory.Items.Count - 1

        If gd < 1 Then
            Chart.Series.Clear()
            lblNoCharts.Visible = True
            Chart.Visible = False
            Call UnloadProgress()
            Exit Sub
        Else
            lblNoCharts.Visible = False
            Chart.Visible = True
        End If

        mfMain.lvMiniCharts.Items.Clear()

        Dim j As Integer = 0

        For i = 0 To gd
            ' Only rows whose Text is "Топливо" add a point, numbered by j and labelled with
            ' subitem 9.
            If fSs.lvHistory.Items.Item(i).Text = "Топливо" Then
                Text1 = CStr(j)
                NewItem = New ListViewItem(Text1)
                Text2 = fSs.lvHistory.Items.Item(i).SubItems.Item(5).Text
                NewItem.SubItems.Add(Text2)
                NewItem.SubItems.Add(fSs.lvHistory.Items.Item(i).SubItems.Item(9).Text)

                mfMain.lvMiniCharts.Items.Add(NewItem)
                j = j + 1
            End If
        Next i

        If gd < 1 Or (mfMain.lvMiniCharts.Items.Count - 1) < 0 Then
            Chart.Series.Clear()
            lblNoCharts.Visible = True
            Chart.Visible = False
            Call UnloadProgress()
            Exit Sub
        Else
            lblNoCharts.Visible = False
            Chart.Visible = True

            Call ChartsDraw(False, "Oil", "л/100 км: ")
        End If
    End Sub
#End Region

#Region "Выборочно"
    ''' <summary>
    ''' Checked-row variant of OilRun: plots checked "Топливо" rows of the history list, numbered
    ''' from 0 and labelled with subitem 9, through ChartsDraw.
    ''' </summary>
    Public Sub OilRunChoice()

        Dim i As Integer
        Dim gd As Integer
        Dim NewItem As ListViewItem
        Dim Text1 As String
        Dim Text2 As String

        Call LoadProgress()

        gd = fSs.lvHistory.CheckedItems.Count - 1
        Dim PreviosRun As Integer
        Dim CurrentRun As Integer

        If gd < 1 Then
            Chart.Series.Clear()
            lblNoCharts.Visible = True
            Chart.Visible = False
            Call UnloadProgress()
            Exit Sub
        Else
            lblNoCharts.Visible = False
            Chart.Visible = True
        End If

        ' Old points are cleared before the checked fuel rows are added.
        mfMain.lvMiniCharts.Items.Clear()

        Dim j As Integer = 0

        For i = CurrentRun To gd
            If fSs.lvHistory.CheckedItems.Item(i).Text = "Топливо" Then
                Text1 = CStr(j)
                NewItem = New ListViewItem(Text1)
                Text2 = CStr(CDbl(fSs.lvHistory.CheckedItems.Item(i).SubItems.Item(5).Text) - PreviosRun)
                NewItem.SubItems.Add(Text2)
                NewItem.SubItems.Add(fSs.lvHistory.CheckedItems.Item(i).SubItems.Item(9).Text)

                mfMain.lvMiniCharts.Items.Add(NewItem)
                j = j + 1
            End If
        Next i

        If gd < 1 Or (mfMain.lvMiniCharts.Items.Count - 1) < 0 Then
            Chart.Series.Clear()
            lblNoCharts.Visible = True
            Chart.Visible = False
            Call UnloadProgress()
            Exit Sub
        Else
            lblNoCharts.Visible = False
            Chart.Visible = True

            Call ChartsDraw(False, "Oil", "л/100 км: ")
        End If
    End Sub
#End Region
#End Region

#Region "Расход топлива DataGridView" 'Времена года по годам
    'Вкладка Топливо, в DGV размерность как 1992 ВЕСНА 
    Public Sub OilRun2()

        ' Builds a season chart from the node captions of the "OilSeasons2" branch under "Oil" in
        ' fSs.tvStatistic: each caption supplies the X label and the Y value by fixed character
        ' positions. ChartsDraw is called with True, which turns the X labels vertical.
        Dim i As Integer
        Dim gd As Integer
        Dim NewItem As ListViewItem
        Dim Text1 As String
        Dim Text2 As String

        Call LoadProgress()

        ' A missing branch makes Nodes(key) return Nothing and the access throw; the Catch turns
        ' that into gd = −1 and the no-charts path.
        Try
            gd = fSs.tvStatistic.Nodes("Oil").Nodes("OilSeasons2").Nodes.Count - 1
        Catch ex As Exception
            gd = -1
        End Try


        If gd < 1 Then
            Chart.Series.Clear()
            lblNoCharts.Visible = True
            Chart.Visible = False
            Call UnloadProgress()
            Exit Sub
        Else
            lblNoCharts.Visible = False
            Chart.Visible = True
        End If

        mfMain.lvMiniCharts.Items.Clear()

        Dim j As Integer = 0

        For i = 0 To gd


            Text1 = CStr(j)
            NewItem = New ListViewItem(Text1)
            ' Removing everything from position 9 keeps the first 9 characters of the caption as
            ' the label.
            Text1 = fSs.tvStatistic.Nodes("Oil").Nodes("OilSeasons2").Nodes(i).Text.Remove(9, (fSs.tvStatistic.Nodes("Oil").Nodes("OilSeasons2").Nodes(i).Text.Length - 9))

            ' Drops the first 11 characters; the next step also drops the last 10. Example: a
            ' 30-character caption leaves characters 11 to 19 to be parsed.
            Text2 = fSs.tvStatistic.Nodes("Oil").Nodes("OilSeasons2").Nodes(i).Text.Remove(0, 11)

            Try
                Text2 = CStr(CDbl(Text2.Remove((Text2.Length - 10), 10)))
            Catch ex As Exception
                ' A caption whose middle part does not parse, or is too short, is skipped; j is
                ' not advanced, so the X indices stay contiguous.
                Continue For

            End Try

            NewItem.SubItems.Add(Text2)
            ' The label goes to subitem 2 and the number to subitem 1, the layout ChartsDraw
            ' reads.
            NewItem.SubItems.Add(Text1)


            mfMain.lvMiniCharts.Items.Add(NewItem)
            j = j + 1
        Next i

        If gd < 1 Or (mfMain.lvMiniCharts.Items.Count - 1) < 0 Then
            Chart.Series.Clear()
            lblNoCharts.Visible = True
            Chart.Visible = False
            Call UnloadProgress()
            Exit Sub
        Else
            lblNoCharts.Visible = False
            Chart.Visible = True

            ' True rotates the long season labels to vertical.
            Call ChartsDraw(True, "Oil", "л/100 км: ")
        End If
    End Sub
    'Вкладка Топливо, в DGV размерность как Год ВЕСНА 
    Public Sub OilRun4()

        ' Same as OilRun2 for the "OilSeasons4" branch, whose caption layout depends on its first
        ' letter.
        Dim i As Integer
        Dim gd As Integer
        Dim NewItem As ListViewItem
        Dim Text1 As String
        Dim Text2 As String


        Call LoadProgress()

        Try
            gd = fSs.tvStatistic.Nodes("Oil").Nodes("OilSeasons4").Nodes.Count - 1
        Catch ex As Exception
            gd = -1
        End Try

        If gd < 1 Then
            Chart.Series.Clear()
            lblNoCharts.Visible = True
            Chart.Visible = False
            Call UnloadProgress()
            Exit Sub
        Else
            lblNoCharts.Visible = False
            Chart.Visible = True
        End If

        mfMain.lvMiniCharts.Items.Clear()

        Dim j As Integer = 0

        For i = 0 To gd


            Text1 = CStr(j)
            NewItem = New ListViewItem(Text1)

            ' Captions starting with "З" or "Л" use a 9-character label and take the number from
            ' index 11; any other caption uses 10 characters and index 12, so the number's start
            ' follows the label width.
            If fSs.tvStatistic.Nodes("Oil").Nodes("OilSeasons4").Nodes(i).Text.StartsWith("З") Or fSs.tvStatistic.Nodes("Oil").Nodes("OilSeasons4").Nodes(i).Text.StartsWith("Л") Then
                Text1 = fSs.tvStatistic.Nodes("Oil").Nodes("OilSeasons4").Nodes(i).Text.Remove(9, (fSs.tvStatistic.Nodes("Oil").Nodes("OilSeasons4").Nodes(i).Text.Length - 9))
                Text2 = fSs.tvStatistic.Nodes("Oil").Nodes("OilSeasons4").Nodes(i).Text.Remove(0, 11)
            Else
                Text1 = fSs.tvStatistic.Nodes("Oil").Nodes("OilSeasons4").Nodes(i).Text.Remove(10, (fSs.tvStatistic.Nodes("Oil").Nodes("OilSeasons4").Nodes(i).Text.Length - 10))
                Text2 = fSs.tvStatistic.Nodes("Oil").Nodes("OilSeasons4").Nodes(i).Text.Remove(0, 12)
            End If


            Try
                ' Then the last 10 characters are dropped, as in OilRun2.
                Text2 = CStr(CDbl(Text2.Remove((Text2.Length - 10), 10)))
            Catch ex As Exception
                Continue For

            End Try

            NewItem.SubItems.Add(Text2)
            NewItem.SubItems.Add(Text1)


            mfMain.lvMiniCharts.Items.Add(NewItem)
            j = j + 1
        Next i

        If gd < 1 Or (mfMain.lvMiniCharts.Items.Count - 1) < 0 Then
            Chart.Series.Clear()
            lblNoCharts.Visible = True
            Chart.Visible = False
            Call UnloadProgress()
            Exit Sub
        Else
            lblNoCharts.Visible = False
            Chart.Visible = True

            Call ChartsDraw(True, "Oil", "л/100 км: ")
        End If

    End Sub

#End Region

#Region "Пробег DataGridView" 'по годам
    'Вкладка Пробег, в DGV размерность как 1992 ВЕСНА
    Public Sub Run2()

        ' Run counterpart of OilRun2: reads "RunSeasons2" under "Run", drops only the last 4
        ' characters before parsing, and draws with the KM colour.
        Dim i As Integer
        Dim gd As Integer
        Dim NewItem As ListViewItem
        Dim Text1 As String
        Dim Text2 As String

        Call LoadProgress()

        Try
            gd = fSs.tvStatistic.Nodes("Run").Nodes("RunSeasons2").Nodes.Count - 1
        Catch ex As Exception
            gd = -1
        End Try

        If gd < 1 Then
            Chart.Series.Clear()
            lblNoCharts.Visible = True
            Chart.Visible = False
            Call UnloadProgress()
            Exit Sub
        Else
            lblNoCharts.Visible = False
            Chart.Visible = True
        End If

        mfMain.lvMiniCharts.Items.Clear()

        Dim j As Integer = 0

        For i = 0 To gd

            Text1 = CStr(j)
            NewItem = New ListViewItem(Text1)
            Text1 = fSs.tvStatistic.Nodes("Run").Nodes("RunSeasons2").Nodes(i).Text.Remove(9, (fSs.tvStatistic.Nodes("Run").Nodes("RunSeasons2").Nodes(i).Text.Length - 9))

            Text2 = fSs.tvStatistic.Nodes("Run").Nodes("RunSeasons2").Nodes(i).Text.Remove(0, 11)

            Try
                ' Example: a 20-character caption, cut at index 11 and with 4 characters dropped
                ' from the end, leaves characters 11 to 15 as the number.
                Text2 = CStr(CDbl(Text2.Remove((Text2.Length - 4), 4)))
            Catch ex As Exception
                Continue For

            End Try

            NewItem.SubItems.Add(Text2)
            NewItem.SubItems.Add(Text1)


            mfMain.lvMiniCharts.Items.Add(NewItem)
            j = j + 1
        Next

        If gd < 1 Or (mfMain.lvMiniCharts.Items.Count - 1) < 0 Then
            Chart.Series.Clear()
            lblNoCharts.Visible = True
            Chart.Visible = False
            Call UnloadProgress()
            Exit Sub
        Else
            lblNoCharts.Visible = False
            Chart.Visible = True

            Call ChartsDraw(True, "Run", "пробег км: ")
        End If
    End Sub
    'Вкладка Пробег, в DGV размерность как Год ВЕСНА
    Public Sub Run4()

        ' Run counterpart of OilRun4 over "RunSeasons4", with the same first-letter layout rule
        ' and the 4-character tail drop.
        Dim i As Integer
        Dim gd As Integer
        Dim NewItem As ListViewItem
        Dim Text1 As String
        Dim Text2 As String

        Call LoadProgress()

        Try
            gd = fSs.tvStatistic.Nodes("Run").Nodes("RunSeasons4").Nodes.Count - 1
        Catch ex As Exception
            gd = -1
        End Try

        If gd < 1 Then
            Chart.Series.Clear()
            lblNoCharts.Visible = True
            Chart.Visible = False
            Call UnloadProgress()
            Exit Sub
        Else
            lblNoCharts.Visible = False
            Chart.Visible = True
        End If

        mfMain.lvMiniCharts.Items.Clear()

        Dim j As Integer = 0

        For i = 0 To gd

            Text1 = CStr(j)
            NewItem = New ListViewItem(Text1)

            ' "З" and "Л" captions use 9 label characters and index 11; others use 10 and index
            ' 12.
            If fSs.tvStatistic.Nodes("Run").Nodes("RunSeasons4").Nodes(i).Text.StartsWith("З") Or fSs.tvStatistic.Nodes("Run").Nodes("RunSeasons4").Nodes(i).Text.StartsWith("Л") Then
                Text1 = fSs.tvStatistic.Nodes("Run").Nodes("RunSeasons4").Nodes(i).Text.Remove(9, (fSs.tvStatistic.Nodes("Run").Nodes("RunSeasons4").Nodes(i).Text.Length - 9))
                Text2 = fSs.tvStatistic.Nodes("Run").Nodes("RunSeasons4").Nodes(i).Text.Remove(0, 11)
            Else
                Text1 = fSs.tvStatistic.Nodes("Run").Nodes("RunSeasons4").Nodes(i).Text.Remove(10, (fSs.tvStatistic.Nodes("Run").Nodes("RunSeasons4").Nodes(i).Text.Length - 10))
                Text2 = fSs.tvStatistic.Nodes("Run").Nodes("RunSeasons4").Nodes(i).Text.Remove(0, 12)
            End If


            Try
                Text2 = CStr(CDbl(Text2.Remove((Text2.Length - 4), 4)))
            Catch ex As Exception
                Continue For

            End Try

            NewItem.SubItems.Add(Text2)
            NewItem.SubItems.Add(Text1)


            mfMain.lvMiniCharts.Items.Add(NewItem)
            j = j + 1
        Next i

        If gd < 1 Or (mfMain.lvMiniCharts.Items.Count - 1) < 0 Then
            Chart.Series.Clear()
            lblNoCharts.Visible = True
            Chart.Visible = False
            Call UnloadProgress()
            Exit Sub
        Else
            lblNoCharts.Visible = False
            Chart.Visible = True

            ' "Run" selects the KM line colour in ChartsDraw.
            Call ChartsDraw(True, "Run", "пробег км: ")
        End If
    End Sub

#End Region

#End Region

#Region "Вспомогательные функции"

    ''' <summary>
    ''' Shows fProgress with a wait cursor before a chart is built. The chart routines run on the UI
    ''' thread, so the explicit Refresh calls paint both forms now instead of after the work ends.
    ''' </summary>
    Private Sub LoadProgress()

        Me.Cursor = Cursors.WaitCursor

        ' fProgress is used through its default instance; after UnloadProgress disposes it, the
        ' next reference here creates a new form. Making this form the owner keeps it above this
        ' window.
        fProgress.Owner = Me
        fProgress.Show()

        Me.Refresh()

        fProgress.lblProgress.Text = "Подождите..."
        fProgress.pbProgress.Minimum = 0
        fProgress.pbProgress.Value = 0
        ' Only the label is shown; the bar stays hidden.
        fProgress.pbProgress.Visible = False

        fProgress.Refresh()
    End Sub

    ''' <summary>
    ''' Closes fProgress by disposing it and restores the cursor. The save tool state is copied from
    ''' mfMain.DrawPic, so callers that drew a chart set DrawPic to True first.
    ''' </summary>
    Private Sub UnloadProgress()

        fProgress.lblProgress.Text = "Done."
        fProgress.pbProgress.Visible = False
        fProgress.Refresh()
        Me.Cursor = Cursors.Default
        fProgress.Dispose()

        If mfMain.DrawPic = True Then
            mfMain.ChartSaveTool.Enabled = True
        Else
            mfMain.ChartSaveTool.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Draws the line chart shared by most routines from lvMiniCharts: Text is the X index, subitem
    ''' 1 the Y value and subitem 2 the X label. SeasonsOrNot sets the X label angle, ChartType
    ''' ("Oil" or "Run") the line colour, and YTxt is placed after "Макс. " or "Мин. " in the
    ''' extreme-point texts. At least one item is needed, which each caller checks first.
    ''' </summary>
    Private Sub ChartsDraw(ByVal SeasonsOrNot As Boolean, ByVal ChartType As String, ByVal YTxt As String)

        Dim Row As Integer
        Dim MaxMin(1) As Double
        Dim MinMax(1) As Double


        ' The maximum starts at 0 and the minimum at the first value, so with all-negative data
        ' the maximum stays 0 and the Y axis still reaches zero.
        MaxMin(0) = 0
        MinMax(0) = CDbl(mfMain.lvMiniCharts.Items(0).SubItems(1).Text)

        For Row = 0 To mfMain.lvMiniCharts.Items.Count - 1
            ' A subitem that CDbl cannot parse is skipped in this scan.
            Try
                If CDbl(mfMain.lvMiniCharts.Items(Row).SubItems(1).Text) > MaxMin(0) Then
                    MaxMin(0) = CDbl(mfMain.lvMiniCharts.Items(Row).SubItems(1).Text)
                    MaxMin(1) = CDbl(mfMain.lvMiniCharts.Items(Row).SubItems(0).Text)
                End If
            Catch ex As Exception

            End Try

            Try
                If CDbl(mfMain.lvMiniCharts.Items(Row).SubItems(1).Text) < MinMax(0) Then
                    MinMax(0) = CDbl(mfMain.lvMiniCharts.Items(Row).SubItems(1).Text)
                    MinMax(1) = CDbl(mfMain.lvMiniCharts.Items(Row).SubItems(0).Text)
                End If
            Catch ex As Exception

            End Try

        Next Row

        fProgress.Refresh()

        ' Same label thinning as the KM routines: below 50 pixels per point, Ssl = 50 / pixels per
        ' point.
        Dim Masht As Double = Chart.Width / mfMain.lvMiniCharts.Items.Count
        Dim Ssl As Integer = 1
        If Masht < 50 Then
            Ssl = 50 / Masht
        End If


        Chart.Palette = ChartColorPalette.None
        Chart.BackColor = mfMain.cPenForBack
        Chart.ChartAreas(0).BackColor = mfMain.cPenForBack
        Chart.ChartAreas(0).AxisX.LineColor = mfMain.cPenForGrid
        Chart.ChartAreas(0).AxisX.LabelStyle.ForeColor = mfMain.cPenForZoom
        Chart.ChartAreas(0).AxisY.LineColor = mfMain.cPenForGrid
        Chart.ChartAreas(0).AxisY.LabelStyle.ForeColor = mfMain.cPenForZoom
        Chart.ChartAreas(0).AxisX.MajorGrid.LineColor = mfMain.cPenForGrid
        Chart.ChartAreas(0).AxisX.MajorTickMark.LineColor = mfMain.cPenForGrid
        Chart.ChartAreas(0).AxisY.MajorGrid.LineColor = mfMain.cPenForGrid
        Chart.ChartAreas(0).AxisY.MajorTickMark.LineColor = mfMain.cPenForGrid
        Chart.ChartAreas(0).AxisY.IntervalAutoMode = IntervalAutoMode.VariableCount

        Chart.Series.Clear()
        Chart.Legends.Clear()
        Chart.Series.Add("a")

        ' Any other ChartType leaves the series at its default colour.
        Select Case ChartType
            Case "Oil"
                Chart.Series("a").Color = mfMain.cPenForOil
            Case "Run"
                Chart.Series("a").Color = mfMain.cPenForKM
        End Select

        Chart.Series("a").ChartArea = Chart.ChartAreas(0).Name
        Chart.Series("a").ChartType = DataVisualization.Charting.SeriesChartType.Line
        Chart.ChartAreas(0).AxisX.Minimum = mfMain.lvMiniCharts.Items(0).Text
        Chart.ChartAreas(0).AxisX.Maximum = mfMain.lvMiniCharts.Items(mfMain.lvMiniCharts.Items.Count - 1).Text

        Dim Prom As Double

        ' Same 5% padding with a span of at least 1. Example: values from 0 to 12 give padding 0.6
        ' and a Y axis from −0.6 to 12.6.
        Prom = Math.Round(MaxMin(0) - MinMax(0), 2)
        If Prom < 1 Then Prom = 1
        Chart.ChartAreas(0).AxisY.Minimum = Math.Round(MinMax(0), 2) - Math.Round((Prom * 5) / 100, 2)
        Chart.ChartAreas(0).AxisY.Maximum = Math.Round(MaxMin(0), 2) + Math.Round((Prom * 5) / 100, 2) ' + 5 единиц сверху


        ' False keeps the X labels horizontal and True turns them vertical for the season
        ' captions.
        Select Case SeasonsOrNot
            Case False
                Chart.ChartAreas(0).AxisX.LabelStyle.Angle = 0
            Case True
                Chart.ChartAreas(0).AxisX.LabelStyle.Angle = -90
        End Select

        Chart.ChartAreas(0).AxisX.LabelStyle.Font = New Font(FontFamily.GenericSansSerif, 8)
        Chart.ChartAreas(0).AxisY.LabelStyle.Font = New Font(FontFamily.GenericSansSerif, 8)


        Chart.ChartAreas(0).AxisX.Interval = Ssl
        If mfMain.CheckX = True Then
            Chart.ChartAreas(0).AxisX.LabelStyle.Enabled = True
            Chart.ChartAreas(0).AxisY.LabelStyle.Enabled = True
        Else
            Chart.ChartAreas(0).AxisX.LabelStyle.Enabled = False
            Chart.ChartAreas(0).AxisY.LabelStyle.Enabled = False
        End If

        ' Zero baseline from X = 0 to the axis maximum.
        Chart.Series.Add("b")
        Chart.Series("b").Color = mfMain.cPenForZero
        Chart.Series("b").ChartArea = Chart.ChartAreas(0).Name
        Chart.Series("b").ChartType = DataVisualization.Charting.SeriesChartType.Line
        Chart.Series("b").Points.AddXY(0, 0)
        Chart.Series("b").Points.AddXY(Chart.ChartAreas(0).AxisX.Maximum, 0) ' масштаб х


        Dim i As Integer
        For i = 0 To mfMain.lvMiniCharts.Items.Count - 1

            Chart.Series("a").Points.AddXY(CDbl(mfMain.lvMiniCharts.Items(i).Text), CDbl(mfMain.lvMiniCharts.Items(i).SubItems(1).Text))
        Next i


        For i = 0 To Chart.Series("a").Points.Count - 1
            Chart.Series("a").Points(i).AxisLabel = mfMain.lvMiniCharts.Items(i).SubItems(2).Text
        Next i

        Chart.ChartAreas(0).AxisX.TitleForeColor = mfMain.cPenForZoom
        Chart.ChartAreas(0).AxisX.TitleAlignment = StringAlignment.Far
        Chart.ChartAreas(0).AxisX.Title = "Маcштаб: x" & CStr(Ssl)

        ' Extremes are marked as in the KM routines, with YTxt as the wording; a maximum still at
        ' its starting 0 marks only points whose value is exactly 0.
        For i = 0 To Chart.Series("a").Points.Count - 1
            If Chart.Series("a").Points(i).YValues(0) = MaxMin(0) Then
                Chart.Series("a").Points(i).MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle
                Chart.Series("a").Points(i).MarkerSize = 6
                Chart.Series("a").Points(i).MarkerColor = mfMain.cPenForMax
                Chart.Series("a").Points(i).ToolTip = "Макс. " & YTxt & CStr(Math.Round((MaxMin(0)), 2))
                If mfMain.CheckMM = True Then
                    Chart.Series("a").Points(i).LabelForeColor = mfMain.cPenForMax
                    Chart.Series("a").Points(i).Label = "Макс. " & YTxt & CStr(Math.Round((MaxMin(0)), 2))
                End If
            End If
            If Chart.Series("a").Points(i).YValues(0) = MinMax(0) Then
                Chart.Series("a").Points(i).MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle
                Chart.Series("a").Points(i).MarkerSize = 6
                Chart.Series("a").Points(i).MarkerColor = mfMain.cPenForMin
                Chart.Series("a").Points(i).ToolTip = "Мин. " & YTxt & CStr(Math.Round((MinMax(0)), 2))
                If mfMain.CheckMM = True Then
                    Chart.Series("a").Points(i).LabelForeColor = mfMain.cPenForMin
                    Chart.Series("a").Points(i).Label = "Мин. " & YTxt & CStr(Math.Round((MinMax(0)), 2))
                End If
            End If
        Next i

        If mfMain.ChartsX = False Then

            For i = 0 To Chart.Series("a").Points.Count - 1
                Chart.Series("a").Points(i).AxisLabel = mfMain.lvMiniCharts.Items(i).SubItems(2).Text
            Next i

        End If


        ' DrawPic is set before UnloadProgress so the save tool ends enabled.
        fProgress.lblProgress.Text = "Done."
        fProgress.Refresh()
        mfMain.ChartSaveTool.Enabled = True
        mfMain.DrawPic = True
        UnloadProgress()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Draws one pie series from lvMiniCharts: each item becomes a slice sized by subitem 1, with
    ''' the item Text, the category, as tooltip and legend entry. The Pastel palette colours the
    ''' slices, and a centred legend is recreated, whereas ChartsDraw clears the legends.
    ''' </summary>
    Private Sub PipeChartsDraw()

        Chart.Palette = ChartColorPalette.Pastel
        Chart.BackColor = mfMain.cPenForBack
        Chart.ChartAreas(0).BackColor = mfMain.cPenForBack
        Chart.ChartAreas(0).AxisX.LabelStyle.Font = New Font(FontFamily.GenericSansSerif, 8)
        Chart.ChartAreas(0).AxisY.LabelStyle.Font = New Font(FontFamily.GenericSansSerif, 8)
        ' Removing the line series also removes the zero baseline left by a previous line chart.
        Chart.Series.Clear()
        Chart.Series.Add("0")
        Chart.Series.Item(0).ChartArea = Chart.ChartAreas(0).Name
        Chart.Series.Item(0).ChartType = DataVisualization.Charting.SeriesChartType.Pie


        For i As Integer = 0 To mfMain.lvMiniCharts.Items.Count - 1

            ' X is 0 for every slice; only the Y value sizes a pie slice.
            Chart.Series.Item(0).Points.AddXY(0, CDbl(mfMain.lvMiniCharts.Items.Item(i).SubItems(1).Text))
        Next i

        For i As Integer = 0 To mfMain.lvMiniCharts.Items.Count - 1

            ' Points and items share the same index order, since both loops walk lvMiniCharts from
            ' the start.
            Try
                Chart.Series.Item(0).Points.Item(i).ToolTip = CStr(mfMain.lvMiniCharts.Items.Item(i).SubItems(0).Text)
                Chart.Series.Item(0).Points.Item(i).LegendText = CStr(mfMain.lvMiniCharts.Items.Item(i).SubItems(0).Text)
            Catch ex As Exception
                Continue For
            End Try


        Next i


        Chart.Legends.Clear()
        Chart.Legends.Add("0")
        Chart.Legends.Item(0).Alignment = StringAlignment.Center
        Chart.Legends.Item(0).BackColor = Color.DarkGray


        ' Same finishing steps as ChartsDraw: DrawPic is set before UnloadProgress so the save
        ' tool ends enabled.
        fProgress.lblProgress.Text = "Done."
        fProgress.Refresh()
        mfMain.ChartSaveTool.Enabled = True
        mfMain.DrawPic = True
        UnloadProgress()
        Me.Cursor = Cursors.Default


    End Sub

#End Region

End Class
