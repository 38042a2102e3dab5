' Loads the regular-payment list for the current car into lvRegularPay and turns due payments into
' expense rows. LoadRegularPay copies each row of the LRP table into a list item, with the fields
' as sub-items, the key in Tag and the auto and active flags as icon indexes; later steps read the
' item, not the database. RegularPayAction passes each active automatic item to TakeRP, which
' picks a handler by period text, and the menu command runs the same handlers for the focused item
' with confirmations. The daily and weekly handlers insert missing expense rows and write a new
' last fill date back, then callers reload the lists.
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class fStatistics
    Inherits System.Windows.Forms.Form


#Region "Regular Pay Load"

    ''' <summary>
    ''' Rebuilds lvRegularPay from the current car's LRP table and sets NoRP, which RegularPayAction
    ''' checks first. LastIRP ends as the largest value of column 0, or stays -1 when there are no
    ''' rows or the read fails.
    ''' </summary>
    Private Sub LoadRegularPay()

        Dim LoadRows As Integer
        Dim i As Integer
        Dim LoadName As String
        Dim LoadField As String
        Dim ListItem As ListViewItem

        LastIRP = -1
        ' The table name is built from CarTable, so each car has its own LRP table; a CarTable of
        ' 3 gives LRP3.
        LRP = "LRP" + CarTable.ToString

        mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM " + LRP + " ORDER BY RPayName, NumberRPay"
        mfMain.dsTMP.Clear()

        ' Cleared before the read, so a failed Fill leaves the list empty while NoRP keeps its
        ' previous value, because the method exits before setting it.
        lvRegularPay.Items.Clear()

        Try
            mfMain.ODDA.Fill(mfMain.dsTMP, LRP)
        Catch ex As Exception
            mfMain.SaveToReport("Ошибка!", "01x12x00: " + ex.Message)
            Exit Sub
        End Try

        ' Count minus one, so -1 marks an empty table.
        LoadRows = mfMain.dsTMP.Tables(LRP).Rows.Count - 1

        If LoadRows = -1 Then
            'Нет рег. платежей
            NoRP = True
            Exit Sub
        Else
            'Есть рег. платежи
            NoRP = False
        End If

        For i = 0 To mfMain.dsTMP.Tables(LRP).Rows.Count - 1
            ' Running maximum of column 0 over all rows; with keys 2, 7 and 5 LastIRP ends at 7.
            If LastIRP < CInt(mfMain.dsTMP.Tables(LRP).Rows(i).Item(0)) Then
                LastIRP = mfMain.dsTMP.Tables(LRP).Rows(i).Item(0)
            End If
            LoadName = mfMain.dsTMP.Tables(LRP).Rows(i).Item("RPayName")
            ListItem = New ListViewItem(LoadName)
            ' The Tag keeps column 0, and TakeRPDaily and TakeRPWeekly use it as NumberRPay when they
            ' write back the last fill date.
            ListItem.Tag = mfMain.dsTMP.Tables(LRP).Rows(i).Item(0)
            ' ImageIndex records AutoRPay (3 automatic, 4 not); RegularPayAction skips items
            ' showing 4.
            If mfMain.dsTMP.Tables(LRP).Rows(i).Item("AutoRPay") = True Then
                ListItem.ImageIndex = 3
            Else
                ListItem.ImageIndex = 4
            End If
            ' Sub-items must keep this order, since the handlers read them by position: 1 start, 2
            ' end, 3 period, 4 sum, 5 comment, 6 last fill date, 7 type.
            LoadField = mfMain.dsTMP.Tables(LRP).Rows(i).Item("StartRPay")
            ListItem.SubItems.Add(LoadField)
            LoadField = mfMain.dsTMP.Tables(LRP).Rows(i).Item("EndRPay")
            ListItem.SubItems.Add(LoadField)
            LoadField = mfMain.dsTMP.Tables(LRP).Rows(i).Item("PeriodRPay")
            ListItem.SubItems.Add(LoadField)
            LoadField = mfMain.dsTMP.Tables(LRP).Rows(i).Item("SummRPay")
            ListItem.SubItems.Add(LoadField)
            LoadField = mfMain.dsTMP.Tables(LRP).Rows(i).Item("CommRPay")
            ListItem.SubItems.Add(LoadField)
            ' StateImageIndex records ActiveRPay (5 active, 6 inactive); RegularPayAction skips
            ' items showing 6.
            If mfMain.dsTMP.Tables(LRP).Rows(i).Item("ActiveRPay") = True Then
                ListItem.StateImageIndex = 5
            Else
                ListItem.StateImageIndex = 6
            End If
            LoadField = mfMain.dsTMP.Tables(LRP).Rows(i).Item("LastDateRPay")
            ListItem.SubItems.Add(LoadField)
            LoadField = mfMain.dsTMP.Tables(LRP).Rows(i).Item("TypeRPay")
            ListItem.SubItems.Add(LoadField)

            lvRegularPay.Items.Add(ListItem)
        Next

    End Sub

    Private Sub lvRegularPay_DoubleClick(sender As Object, e As System.EventArgs) Handles lvRegularPay.DoubleClick
        mnuEditRegularPay.PerformClick() ' Edit regular payment
    End Sub

    ''' <summary>
    ''' Runs every active automatic regular payment in list order, then reloads the form's lists so
    ''' they show inserted rows and updated last fill dates. Exits at once when the last load found
    ''' no rows.
    ''' </summary>
    Public Sub RegularPayAction()

        If NoRP Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        fProgress.Owner = Me
        fProgress.Show()
        Me.Refresh()

        fProgress.pbProgress.Value = 0

        Dim i As Integer
        ' The quotient is rounded to an Integer, so steps are uneven: with 7 items each step is 14
        ' and the bar reaches 98 on the last item; with 6 items each step is 17 and the Min below
        ' caps 102 at 100. The bar is set to 100 after the loop either way.
        Dim Percent As Integer = 100 / (lvRegularPay.Items.Count)
        For i = 0 To lvRegularPay.Items.Count - 1
            fProgress.lblProgress.Text = "Стадия " + CStr(i + 1) + " из " + CStr(lvRegularPay.Items.Count) + ". Пожалуйста, подождите..."
            ' Progress advances before the skip tests, so skipped items still move the bar.
            fProgress.pbProgress.Value = Math.Min(Percent * (i + 1), 100)
            fProgress.Refresh()
            If lvRegularPay.Items(i).StateImageIndex = 6 Then
                Continue For
            End If
            If lvRegularPay.Items(i).ImageIndex = 4 Then
                'Если платеж только обычный, то пропускаем (обработаем в таблице расходов)
                Continue For
            End If
            TakeRP(i)
        Next
        fProgress.lblProgress.Text = "Готово!"
        fProgress.pbProgress.Value = 100
        fProgress.Refresh()

        Me.Cursor = Cursors.Default
        fProgress.Dispose()

        ' The reload runs after the progress form is disposed, even when no item was processed.
        LoadRegularPay()
        LoadList()
        LoadOtherList()
        LoadCICB()
        ShowData()

    End Sub

    ''' <summary>
    ''' Picks a handler from the period text in sub-item 3 and runs it in automatic mode, without
    ''' prompts. Text matching none of the cases does nothing.
    ''' </summary>
    Private Sub TakeRP(id As Integer)

        Dim TypeRPName As String = lvRegularPay.Items(id).SubItems(3).Text
        Select Case TypeRPName
            Case "Ежедневно"
                TakeRPDaily(id, True)
            Case "Раз в неделю"
                TakeRPWeekly(id, True)
            Case "Ежемесячно"
                TakeRPMonthly(id, True)
            Case "Ежегодно"
                TakeRPYearly(id, True)
            Case "Ежеквартально"
                TakeRPQuarterly(id, True)
            Case "Раз в полгода"
                TakeRPHalfYearly(id, True)
        End Select

    End Sub

    ''' <summary>
    ''' Adds one expense row for each day, from the later of the start and last fill dates, that has
    ''' no row with this payment name, stopping after the end date or today, whichever comes first.
    ''' Then it stores the end date, capped at today, as the new last fill date. In manual mode each
    ''' insert and the final update ask first.
    ''' </summary>
    Private Sub TakeRPDaily(id As Integer, autoRP As Boolean)

        Dim CurrentNamePay As String
        Dim CurrentTypePay As String
        Dim CurrentDatePay As New Date
        Dim StartRPay As New Date
        Dim EndRPay As New Date
        Dim NumberRecord As Integer
        Dim LastDateRPay As New Date

        CurrentNamePay = lvRegularPay.Items(id).Text
        CurrentTypePay = lvRegularPay.Items(id).SubItems(7).Text

        StartRPay = lvRegularPay.Items(id).SubItems(1).Text
        EndRPay = lvRegularPay.Items(id).SubItems(2).Text
        LastDateRPay = lvRegularPay.Items(id).SubItems(6).Text

        'Built-in optimization
        If LastDateRPay.ToOADate = EndRPay.ToOADate Then
            Exit Sub
        End If

        ' Resuming at the last fill date rather than the day after re-checks that day, but the
        ' existence query keeps it from being inserted twice.
        If StartRPay.ToOADate < LastDateRPay.ToOADate Then
            StartRPay = LastDateRPay
        End If

        CurrentDatePay = StartRPay

        ' Example: start day 1, end day 10, last fill day 5 and today day 7 give checks on days 5,
        ' 6 and 7; stepping to day 8 passes today and leaves the loop.
        While True
10:         If CurrentDatePay > EndRPay Then
                Exit While
            End If

            ' Looks for any row of this payment name on exactly this day, comparing DatePay as an
            ' OLE Automation date number. A failed read is only logged, and the count below is
            ' taken from whatever dsTMPLocal then holds.
            mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM " + CarTable.ToString + " WHERE DatePay = " & CurrentDatePay.ToOADate & _
                                                  "AND NamePay='" & Replace(CurrentNamePay, "'", "''") & "' ORDER BY DatePay, CurrentRun, NumberPay"
            dsTMPLocal.Clear()
            Try
                mfMain.ODDA.Fill(dsTMPLocal, CarTable.ToString)
            Catch ex As Exception
                mfMain.SaveToReport("Ошибка!", "01x14x00: " + ex.Message)
            End Try

            NumberRecord = dsTMPLocal.Tables(CarTable.ToString).Rows.Count

            'Check empty or not
            If NumberRecord > 0 Then
                'Record is not empty!
            Else
                'Добавляем дату, если ее нет
                If autoRP = False Then
                    txtString = "Добавить запись:" + vbNewLine + CurrentNamePay + " от " & CurrentDatePay & "?"
                    ' Answering no jumps to NDatePay, which skips only this day and moves to the
                    ' next.
                    If MsgBox(txtString, vbYesNo, "Регулярный платеж") <> MsgBoxResult.Yes Then
                        GoTo NDatePay
                    End If
                End If
                'Assign new RecordNumber
                txtNumberPay = CStr(LastNumberCurr + 1)
                ' The new row takes the number after LastNumberCurr, which is raised only when the
                ' insert succeeds, so after a failure the next day reuses the same number.
                txtString = "INSERT INTO " + CarTable.ToString + " (NumberPay, NamePay, TypePay, DatePay, SumPay, CurrentRun, LastOil, CarComments, PlusMinus, CheckCharts) VALUES ("
                txtString = txtString & txtNumberPay & ", "
                txtString = txtString & "'" & Replace(CurrentNamePay, "'", "''") & "', "
                txtString = txtString & "'" & Replace(CurrentTypePay, "'", "''") & "', "
                txtString = txtString & CurrentDatePay.ToOADate & ", "
                ' The sum goes in as the list text without quotes, so it must read as a numeric
                ' literal to the database.
                txtString = txtString & lvRegularPay.Items(id).SubItems(4).Text & ", " 'Сумма за регулярный платеж
                txtString = txtString & "0, " 'Пробег нет
                txtString = txtString & "0, " 'Заправка 0 л
                ' Each generated row gets zero run and fuel, a comment prefixed with -AUTO-, the
                ' Minus flag and CheckCharts set to True.
                txtString = txtString & "'-AUTO-" & Replace(lvRegularPay.Items(id).SubItems(5).Text, "'", "''") & "', " 'Комментарии
                txtString = txtString & "'Minus', " 'Вычет
                txtString = txtString & "True)"
                ' The statement runs directly on the update command over ODC; the adapter's select
                ' command is reset to a full-table query first.
                mfMain.ODDA.UpdateCommand = mfMain.ODUC
                mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM " + CarTable.ToString + " ORDER BY DatePay, CurrentRun, NumberPay"
                mfMain.ODDA.UpdateCommand.CommandText = txtString
                mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                Try
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()
                    LastNumberCurr = LastNumberCurr + 1
                Catch ex As Exception
                    txtString = "Невозможно сохранить запись!"
                    MsgBox(txtString, MsgBoxStyle.Exclamation, "Ошибка!")
                    mfMain.SaveToReport("Ошибка!", "01x14x01: " + ex.Message)
                End Try
            End If
NDatePay:
2:          CurrentDatePay = CurrentDatePay.AddDays(1)
            If CurrentDatePay.ToOADate > Today.ToOADate Then
                Exit While
            End If
        End While

1:      'Обновление последней даты
        ' The stored date never goes past today, so the next run resumes from today and can add
        ' the days that follow.
        If EndRPay.ToOADate > Today.ToOADate Then
            EndRPay = Today
        End If

        'Save old or new value in table? (Old value for manual, new value for automatic)
        If autoRP = False Then
            ' Declining here keeps the old last fill date even when rows were inserted.
            txtString = "Обновить последнюю дату заполнения?"
            If MsgBox(txtString, vbYesNo, "Регулярный платеж") <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If
        mfMain.ODDA.UpdateCommand = mfMain.ODUC
        mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM LRP" + CarTable.ToString + " ORDER BY DatePay, CurrentRun, NumberPay"
        txtString = "UPDATE LRP" + CarTable.ToString + " SET LastDateRPay = " & EndRPay.ToOADate
        txtString = txtString & " WHERE NumberRPay = " & lvRegularPay.Items(id).Tag
        mfMain.ODDA.UpdateCommand.CommandText = txtString
        mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
        Try
            mfMain.ODDA.UpdateCommand.ExecuteNonQuery()
            ' SaveOK is set only on success and is not cleared on failure here.
            SaveOK = True
        Catch ex As Exception
            txtString = "Невозможно сохранить запись!" + vbNewLine + _
                      "Проверьте корректность заполнения полей!"
            MsgBox(txtString, MsgBoxStyle.Exclamation, "Ошибка!")
            mfMain.SaveToReport("Ошибка!", "01x14x02: " + ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the handler for the focused item's period in manual mode, so each missing date and the
    ''' last-date update ask for confirmation, then reloads the same lists as RegularPayAction.
    ''' </summary>
    Private Sub mnuRunRegularPay_Click(sender As Object, e As System.EventArgs) Handles mnuRunRegularPay.Click

        Dim TypeRPName As String = lvRegularPay.Items(lvRegularPay.FocusedItem.Index).SubItems(3).Text
        Select Case TypeRPName
            Case "Ежедневно"
                TakeRPDaily(lvRegularPay.FocusedItem.Index, False)
            Case "Раз в неделю"
                TakeRPWeekly(lvRegularPay.FocusedItem.Index, False)
            Case "Ежемесячно"
                TakeRPMonthly(lvRegularPay.FocusedItem.Index, False)
            Case "Ежегодно"
                TakeRPYearly(lvRegularPay.FocusedItem.Index, False)
            Case "Ежеквартально"
                TakeRPQuarterly(lvRegularPay.FocusedItem.Index, False)
            Case "Раз в полгода"
                TakeRPHalfYearly(lvRegularPay.FocusedItem.Index, False)
        End Select
        LoadRegularPay()
        LoadList()
        LoadOtherList()
        LoadCICB()
        ShowData()

    End Sub

    ''' <summary>
    ''' Checks one date per week, stepping seven days from the later of the start and last fill
    ''' dates; a date is filled only when no row of this payment name falls in its Monday-to-Sunday
    ''' week. Unlike the daily handler, the stored last fill date is the date of the last row
    ''' inserted, or the starting date when none was.
    ''' </summary>
    Private Sub TakeRPWeekly(id As Integer, autoRP As Boolean)

        Dim CurrentNamePay As String
        Dim CurrentTypePay As String
        Dim CurrentDatePay As New Date
        Dim StartRPay As New Date
        Dim EndRPay As New Date
        Dim NumberRecord As Integer
        Dim LastDateRPay As New Date
        Dim StartWeek As New Date
        Dim EndWeek As New Date

        CurrentNamePay = lvRegularPay.Items(id).Text
        CurrentTypePay = lvRegularPay.Items(id).SubItems(7).Text


        StartRPay = lvRegularPay.Items(id).SubItems(1).Text
        EndRPay = lvRegularPay.Items(id).SubItems(2).Text
        LastDateRPay = lvRegularPay.Items(id).SubItems(6).Text

        'Built-in optimization
        If LastDateRPay.ToOADate = EndRPay.ToOADate Then
            Exit Sub
        End If

        If StartRPay.ToOADate < LastDateRPay.ToOADate Then
            StartRPay = LastDateRPay
        End If

        CurrentDatePay = StartRPay

        ' Starts at the resume date, so the update below rewrites the same value when nothing is
        ' inserted.
        Dim NewLastDate As Date = CurrentDatePay

        While True
10:         If CurrentDatePay > EndRPay Then
                Exit While
            End If

            ' Maps the current date to its Monday-to-Sunday week; a Wednesday gives the Monday two
            ' days before and the Sunday four days after.
            Select Case CurrentDatePay.DayOfWeek
                Case DayOfWeek.Monday
                    StartWeek = CurrentDatePay
                    EndWeek = CurrentDatePay.AddDays(+6)
                Case DayOfWeek.Tuesday
                    StartWeek = CurrentDatePay.AddDays(-1)
                    EndWeek = CurrentDatePay.AddDays(+5)
                Case DayOfWeek.Wednesday
                    StartWeek = CurrentDatePay.AddDays(-2)
                    EndWeek = CurrentDatePay.AddDays(+4)
                Case DayOfWeek.Thursday
                    StartWeek = CurrentDatePay.AddDays(-3)
                    EndWeek = CurrentDatePay.AddDays(+3)
                Case DayOfWeek.Friday
                    StartWeek = CurrentDatePay.AddDays(-4)
                    EndWeek = CurrentDatePay.AddDays(+2)
                Case DayOfWeek.Saturday
                    StartWeek = CurrentDatePay.AddDays(-5)
                    EndWeek = CurrentDatePay.AddDays(+1)
                Case DayOfWeek.Sunday
                    StartWeek = CurrentDatePay.AddDays(-6)
                    EndWeek = CurrentDatePay
            End Select

            ' Any row of this payment name on any day of that week counts as paid for the week.
            mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM " + CarTable.ToString + " WHERE DatePay >= " & StartWeek.ToOADate & _
                                                  "AND DatePay <= " & EndWeek.ToOADate & " AND NamePay='" & Replace(CurrentNamePay, "'", "''") & "' ORDER BY DatePay, CurrentRun, NumberPay"
            dsTMPLocal.Clear()
            Try
                mfMain.ODDA.Fill(dsTMPLocal, CarTable.ToString)
            Catch ex As Exception
                mfMain.SaveToReport("Ошибка!", "01x15x00: " + ex.Message)
            End Try

            NumberRecord = dsTMPLocal.Tables(CarTable.ToString).Rows.Count

            'Check empty or not
            If NumberRecord > 0 Then
                'Record is not empty!
            Else
                'Добавляем дату, если ее нет
                If autoRP = False Then
                    txtString = "Добавить запись:" + vbNewLine + CurrentNamePay + " от " & CurrentDatePay & "?"
                    If MsgBox(txtString, vbYesNo, "Регулярный платеж") <> MsgBoxResult.Yes Then
                        GoTo NDatePay
                    End If
                End If
                'Assign new RecordNumber
                txtNumberPay = CStr(LastNumberCurr + 1)
                txtString = "INSERT INTO " + CarTable.ToString + " (NumberPay, NamePay, TypePay, DatePay, SumPay, CurrentRun, LastOil, CarComments, PlusMinus, CheckCharts) VALUES ("
                txtString = txtString & txtNumberPay & ", "
                txtString = txtString & "'" & Replace(CurrentNamePay, "'", "''") & "', "
                txtString = txtString & "'" & Replace(CurrentTypePay, "'", "''") & "', "
                ' The row is dated on the stepped date itself, not on the start of its week.
                txtString = txtString & CurrentDatePay.ToOADate & ", "
                txtString = txtString & lvRegularPay.Items(id).SubItems(4).Text & ", " 'Сумма за регулярный платеж
                txtString = txtString & "0, " 'Пробег нет
                txtString = txtString & "0, " 'Заправка 0 л
                txtString = txtString & "'-AUTO-" & Replace(lvRegularPay.Items(id).SubItems(5).Text, "'", "''") & "', " 'Комментарии
                txtString = txtString & "'Minus', " 'Вычет
                txtString = txtString & "True)"
                mfMain.ODDA.UpdateCommand = mfMain.ODUC
                mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM " + CarTable.ToString + " ORDER BY DatePay, CurrentRun, NumberPay"
                mfMain.ODDA.UpdateCommand.CommandText = txtString
                mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                Try
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()
                    LastNumberCurr = LastNumberCurr + 1
                    ' Only successful inserts move NewLastDate, so the next run resumes from the
                    ' week of the last row written.
                    NewLastDate = CurrentDatePay
                Catch ex As Exception
                    txtString = "Невозможно сохранить запись!"
                    MsgBox(txtString, MsgBoxStyle.Exclamation, "Ошибка!")
                    mfMain.SaveToReport("Ошибка!", "01x15x01: " + ex.Message)
                End Try
            End If
NDatePay:
2:          CurrentDatePay = CurrentDatePay.AddDays(+7)
            ' The loop stops once a step passes the end date or today; stepping from day 3 with
            ' today day 12 checks days 3 and 10, and day 17 leaves the loop.
            If CurrentDatePay.ToOADate > EndRPay.ToOADate Then
                Exit While
            End If
            If CurrentDatePay.ToOADate > Today.ToOADate Then
                Exit While
            End If
        End While

1:      'Обновление последней даты

        'Save old or new value in table? (Old value for manual, new value for automatic)
        If autoRP = False Then
            ' Declining keeps the old stored date, so a later run checks the same weeks again.
            txtString = "Обновить последнюю дату заполнения?"
            If MsgBox(txtString, vbYesNo, "Регулярный платеж") <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If
        mfMain.ODDA.UpdateCommand = mfMain.ODUC
        mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM LRP" + CarTable.ToString + " ORDER BY DatePay, CurrentRun, NumberPay"
        txtString = "UPDATE LRP" + CarTable.ToString + " SET LastDateRPay = " & NewLastDate.ToOADate
        txtString = txtString & " WHERE NumberRPay = " & lvRegularPay.Items(id).Tag
        mfMain.ODDA.UpdateCommand.CommandText = txtString
        mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
        Try
            mfMain.ODDA.UpdateCommand.ExecuteNonQuery()
            SaveOK = True
        Catch ex As Exception
            txtString = "Невозможно сохранить запись!" + vbNewLine + _
                      "Проверьте корректность заполнения полей!"
            MsgBox(txtString, MsgBoxStyle.Exclamation, "Ошибка!")
            mfMain.SaveToReport("Ошибка!", "01x15x02: " + ex.Message)
        End Try
    End Sub

#End Region


End Class
