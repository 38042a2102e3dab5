' Fills in missing regular-payment records for one row of lvRegularPay, one period at a time, by
' month, year or quarter. Each of the three methods reads the row's name, type, sum, comment and
' its start, end and last-filled dates. It then walks forward from the later of the start and
' last-filled dates, asking CarTable through the shared mfMain.ODDA adapter for any record with
' that name in the current period. A period with no such record gets one inserted, numbered from
' the form-level LastNumberCurr counter, unless autoRP is False and the user declines. After the
' walk, the last inserted date is written to the LRP table row keyed by the item's Tag, and SaveOK
' is set when that write succeeds.
Partial Public Class fStatistics
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Monthly fill for list item id. Starting from its last filled date, or from its start date when
    ''' that is later, every month up to the end date or today that has no record is given one. With
    ''' autoRP set, nothing is asked.
    ''' </summary>
    Private Sub TakeRPMonthly(ByVal id As Integer, ByVal autoRP As Boolean) 'По месяцам
        ' The item text is the payment name and sub-item 7 its type. Sub-items 1, 2 and 6 hold the
        ' start, end and last filled dates, and sub-items 4 and 5 are read later for the sum and
        ' the comment. The dates are converted from their displayed text, so that text must parse
        ' as dates.
        Dim lvRegularPayMember As String = lvRegularPay.Items(id).Text
        Dim lvRegularPayTypePay As String = lvRegularPay.Items(id).SubItems(7).Text
        Dim FirstDate As DateTime = lvRegularPay.Items(id).SubItems(1).Text
        Dim NextDate As DateTime = lvRegularPay.Items(id).SubItems(2).Text
        Dim LastRP As DateTime = lvRegularPay.Items(id).SubItems(6).Text
        Dim fd As Date
        Dim nd As Date
        ' A last filled date equal to the end date means the range is already done, so nothing is
        ' queried, inserted or updated.
        If LastRP.ToOADate = NextDate.ToOADate Then
            Exit Sub
        End If
        ' Resuming from the last filled date re-checks that date's own month. That month holds the
        ' record inserted by the previous run, so it is skipped rather than duplicated. For
        ' example, with start 15.01 and last filled 15.04, the walk begins at 15.04.
        If FirstDate.ToOADate < LastRP.ToOADate Then
            FirstDate = LastRP
        End If
        Dim stNowDate As DateTime = FirstDate
        ' LastNowDate moves only when an insert succeeds; if none does, the final update writes
        ' back this starting date.
        Dim LastNowDate As DateTime = stNowDate

        Do Until stNowDate > NextDate
            ' fd and nd are the first and last day of the month holding stNowDate, built as
            ' day.month.year text, so CDate must read the current culture's dates day-first.
            ' February ends on the 29th in a leap year such as 2024 and on the 28th otherwise.
            Select Case stNowDate.Month
                Case 1, 3, 5, 7, 8, 10, 12
                    fd = CDate("1" & "." & stNowDate.Month & "." & stNowDate.Year)
                    nd = CDate("31" & "." & stNowDate.Month & "." & stNowDate.Year)
                Case 2
                    If Date.IsLeapYear(stNowDate.Year) = True Then
                        fd = CDate("1" & "." & stNowDate.Month & "." & stNowDate.Year)
                        nd = CDate("29" & "." & stNowDate.Month & "." & stNowDate.Year)
                    Else
                        fd = CDate("1" & "." & stNowDate.Month & "." & stNowDate.Year)
                        nd = CDate("28" & "." & stNowDate.Month & "." & stNowDate.Year)
                    End If
                Case 4, 6, 9, 11
                    fd = CDate("1" & "." & stNowDate.Month & "." & stNowDate.Year)
                    nd = CDate("30" & "." & stNowDate.Month & "." & stNowDate.Year)
            End Select
            ' Dates are compared as OLE Automation numbers, the same form the insert below uses
            ' for DatePay, and quotes in the name are doubled inside the SQL literal.
            mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM " & CarTable.ToString & " WHERE DatePay >= " & fd.ToOADate & "AND DatePay <= " & nd.ToOADate & " AND NamePay='" & Replace(lvRegularPayMember, "'", "''") & "' ORDER BY DatePay, CurrentRun, NumberPay"
            ' Clearing the shared dsTMPLocal keeps rows from the previous period out of this
            ' count. A failed fill is only logged, and the count is then taken from whatever the
            ' table holds.
            dsTMPLocal.Clear()
            Try
                mfMain.ODDA.Fill(dsTMPLocal, CarTable.ToString)
            Catch ex As Exception
                mfMain.SaveToReport("Ошибка!", "01x16x00: " & ex.Message)
            End Try
            Dim dsi As Integer = dsTMPLocal.Tables(CarTable.ToString).Rows.Count
            ' Any row with this name in the month, whatever its type or sum, marks the month as
            ' filled and leaves it untouched.
            If dsi > 0 Then
            Else
                If autoRP = False Then
                    txtString = "Добавить запись:" & ControlChars.CrLf & lvRegularPayMember & _
                    " от " & stNowDate & "?"
                    ' Declining skips only the insert; the walk still steps on to the next month.
                    If MsgBox(txtString, vbYesNo, "Регулярный платеж") <> MsgBoxResult.Yes Then
                        GoTo p2
                    End If
                End If
                ' The new number is one past LastNumberCurr. The counter advances only after the
                ' insert succeeds, so a failed insert does not use up a number.
                txtNumberPay = CStr(LastNumberCurr + 1)
                txtString = "INSERT INTO " & CarTable.ToString & " (NumberPay, NamePay, TypePay, DatePay, SumPay, CurrentRun, LastOil, CarComments, PlusMinus, CheckCharts) VALUES ("
                txtString = txtString & txtNumberPay & ", "
                txtString = txtString & "'" & Replace(lvRegularPayMember, "'", "''") & "', "
                txtString = txtString & "'" & Replace(lvRegularPayTypePay, "'", "''") & "', "
                ' The record is dated stNowDate itself, not the first of its month, so it keeps
                ' the starting day. CurrentRun and LastOil are 0, the comment is sub-item 5
                ' prefixed with -AUTO-, the sign is Minus and CheckCharts is True.
                txtString = txtString & stNowDate.ToOADate() & ", "
                txtString = txtString & lvRegularPay.Items(id).SubItems(4).Text & ", "
                txtString = txtString & "0, "
                txtString = txtString & "0, "
                txtString = txtString & "'-AUTO-" & Replace(lvRegularPay.Items(id).SubItems(5).Text, "'", "''") & "', "
                txtString = txtString & "'Minus', "
                txtString = txtString & "True)"
                mfMain.ODDA.UpdateCommand = mfMain.ODUC
                ' The adapter's select command is set back to the unfiltered table query, so the
                ' period filter does not stay on the shared mfMain.ODDA. The insert itself runs as
                ' the adapter's UpdateCommand, mfMain.ODUC, on the connection mfMain.ODC.
                mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM " & CarTable.ToString & " ORDER BY DatePay, CurrentRun, NumberPay"
                mfMain.ODDA.UpdateCommand.CommandText = txtString
                mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                Try
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()
                    LastNumberCurr = LastNumberCurr + 1
                    LastNowDate = stNowDate
                Catch ex As Exception
                    txtString = "Невозможно сохранить запись!"
                    MsgBox(txtString, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Ошибка!")
                    mfMain.SaveToReport("Ошибка!", "01x16x01: " & ex.Message)
                End Try
            End If
p2:
            ' AddMonths keeps the day but clamps it to the month's length, and later steps start
            ' from the clamped date: 31.01.2023 becomes 28.02.2023, then 28.03.2023. Each step
            ' still lands in the next calendar month.
            stNowDate = stNowDate.AddMonths(1)
            If stNowDate.ToOADate > NextDate.ToOADate Then
                Exit Do
            End If
            ' A month whose step date lies after today is left for a later run, even when the end
            ' date is further ahead.
            If stNowDate.ToOADate > Date.Today.ToOADate Then
                Exit Do
            End If
        Loop
        ' The last filled date is written even when this run added no record, unless the user
        ' declines here.
        If autoRP = False Then
            txtString = "Обновить последнюю дату заполнения?"
            If MsgBox(txtString, vbYesNo, "Регулярный платеж") <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If
        mfMain.ODDA.UpdateCommand = mfMain.ODUC
        mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM " & "LRP" & CarTable & " ORDER BY DatePay, CurrentRun, NumberPay"
        ' The LRP row whose NumberRPay equals the item's Tag receives LastNowDate, which the next
        ' run reads back from sub-item 6 as its starting point.
        txtString = "UPDATE " & "LRP" & CarTable & " SET LastDateRPay = " & _
            LastNowDate.ToOADate
        txtString = txtString & " WHERE NumberRPay = " & lvRegularPay.Items(id).Tag
        mfMain.ODDA.UpdateCommand.CommandText = txtString
        mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
        Try
            mfMain.ODDA.UpdateCommand.ExecuteNonQuery()
            ' SaveOK is set only by a successful update; on failure the error is shown and logged,
            ' and SaveOK keeps its earlier value.
            SaveOK = True
        Catch ex As Exception
            txtString = "Невозможно сохранить запись!" & ControlChars.CrLf & "Проверьте корректность заполнения полей!"
            MsgBox(txtString, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Ошибка!")
            mfMain.SaveToReport("Ошибка!", "01x16x02: " & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Yearly fill, following the same rules as TakeRPMonthly. A year counts as filled if any record
    ''' with this name falls between 01.01 and 31.12.
    ''' </summary>
    Private Sub TakeRPYearly(ByVal id As Integer, ByVal autoRP As Boolean) 'По годам
        Dim lvRegularPayMember As String = lvRegularPay.Items(id).Text
        Dim lvRegularPayTypePay As String = lvRegularPay.Items(id).SubItems(7).Text
        Dim FirstDate As DateTime = lvRegularPay.Items(id).SubItems(1).Text
        Dim NextDate As DateTime = lvRegularPay.Items(id).SubItems(2).Text
        Dim LastRP As DateTime = lvRegularPay.Items(id).SubItems(6).Text
        Dim MinYear As DateTime
        Dim MaxYear As DateTime
        ' As in the monthly fill, a last filled date equal to the end date ends the method before
        ' any query.
        If LastRP.ToOADate = NextDate.ToOADate Then
            Exit Sub
        End If
        If FirstDate.ToOADate < LastRP.ToOADate Then
            FirstDate = LastRP
        End If
        Dim stNowDate As DateTime = FirstDate
        Dim LastNowDate As DateTime = stNowDate
        Do Until stNowDate > NextDate
            ' The bounds are 1 January and 31 December of stNowDate's year, as day.month.year
            ' text; any date in 2023 gives 01.01.2023 to 31.12.2023.
            MinYear = CDate("01.01." & stNowDate.Year)
            MaxYear = CDate("31.12." & stNowDate.Year)
            mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM " & CarTable.ToString & " WHERE DatePay >= " & MinYear.ToOADate & "AND DatePay <= " & MaxYear.ToOADate & " AND NamePay='" & Replace(lvRegularPayMember, "'", "''") & "' ORDER BY DatePay, CurrentRun, NumberPay"
            dsTMPLocal.Clear()
            Try
                mfMain.ODDA.Fill(dsTMPLocal, CarTable.ToString)
            Catch ex As Exception
                mfMain.SaveToReport("Ошибка!", "01x17x00: " & ex.Message)
            End Try
            Dim dsi As Integer = dsTMPLocal.Tables(CarTable.ToString).Rows.Count
            If dsi > 0 Then
            Else
                If autoRP = False Then
                    txtString = "Добавить запись:" & ControlChars.CrLf & lvRegularPayMember & _
                    " от " & stNowDate & "?"
                    If MsgBox(txtString, vbYesNo, "Регулярный платеж") <> MsgBoxResult.Yes Then
                        GoTo p3
                    End If
                End If
                txtNumberPay = CStr(LastNumberCurr + 1)
                txtString = "INSERT INTO " & CarTable.ToString & " (NumberPay, NamePay, TypePay, DatePay, SumPay, CurrentRun, LastOil, CarComments, PlusMinus, CheckCharts) VALUES ("
                txtString = txtString & txtNumberPay & ", "
                txtString = txtString & "'" & Replace(lvRegularPayMember, "'", "''") & "', "
                txtString = txtString & "'" & Replace(lvRegularPayTypePay, "'", "''") & "', "
                ' The record keeps stNowDate's day and month, so a start of 15.03.2021 yields
                ' records dated 15.03 in each missing year.
                txtString = txtString & stNowDate.ToOADate() & ", "
                txtString = txtString & lvRegularPay.Items(id).SubItems(4).Text & ", "
                txtString = txtString & "0, "
                txtString = txtString & "0, "
                txtString = txtString & "'-AUTO-" & Replace(lvRegularPay.Items(id).SubItems(5).Text, "'", "''") & "', "
                txtString = txtString & "'Minus', "
                txtString = txtString & "True)"
                mfMain.ODDA.UpdateCommand = mfMain.ODUC
                mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM " & CarTable.ToString & " ORDER BY DatePay, CurrentRun, NumberPay"
                mfMain.ODDA.UpdateCommand.CommandText = txtString
                mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                Try
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()
                    ' The counter and LastNowDate advance only on a successful insert, as in the
                    ' monthly fill.
                    LastNumberCurr = LastNumberCurr + 1
                    LastNowDate = stNowDate
                Catch ex As Exception
                    txtString = "Невозможно сохранить запись!"
                    MsgBox(txtString, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Ошибка!")
                    mfMain.SaveToReport("Ошибка!", "01x17x01: " & ex.Message)
                End Try
            End If
p3:
            ' AddYears keeps day and month except 29 February, which becomes 28 February and stays
            ' there: 29.02.2024, then 28.02.2025, then 28.02.2026.
            stNowDate = stNowDate.AddYears(1)
            If stNowDate.ToOADate > NextDate.ToOADate Then
                Exit Do
            End If
            ' A year whose step date lies after today is not filled in this run.
            If stNowDate.ToOADate > Date.Today.ToOADate Then
                Exit Do
            End If
        Loop
        If autoRP = False Then
            txtString = "Обновить последнюю дату заполнения?"
            If MsgBox(txtString, vbYesNo, "Регулярный платеж") <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If
        mfMain.ODDA.UpdateCommand = mfMain.ODUC
        mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM " & "LRP" & CarTable & " ORDER BY DatePay, CurrentRun, NumberPay"
        ' Same write-back as the monthly fill; with nothing inserted, LastNowDate is still the
        ' starting date.
        txtString = "UPDATE " & "LRP" & CarTable & " SET LastDateRPay = " & _
            LastNowDate.ToOADate
        txtString = txtString & " WHERE NumberRPay = " & lvRegularPay.Items(id).Tag
        mfMain.ODDA.UpdateCommand.CommandText = txtString
        mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
        Try
            mfMain.ODDA.UpdateCommand.ExecuteNonQuery()
            SaveOK = True
        Catch ex As Exception
            txtString = "Невозможно сохранить запись!" & ControlChars.CrLf & "Проверьте корректность заполнения полей!"
            MsgBox(txtString, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Ошибка!")
            mfMain.SaveToReport("Ошибка!", "01x17x02: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Quarterly fill, following the same rules as TakeRPMonthly, stepping three months from the
    ''' same starting date.
    ''' </summary>
    Private Sub TakeRPQuarterly(ByVal id As Integer, ByVal autoRP As Boolean) 'По кварталам
        Dim lvRegularPayMember As String = lvRegularPay.Items(id).Text
        Dim lvRegularPayTypePay As String = lvRegularPay.Items(id).SubItems(7).Text
        Dim FirstDate As DateTime = lvRegularPay.Items(id).SubItems(1).Text
        Dim NextDate As DateTime = lvRegularPay.Items(id).SubItems(2).Text
        Dim LastRP As DateTime = lvRegularPay.Items(id).SubItems(6).Text
        Dim fd As Date
        Dim nd As Date
        If LastRP.ToOADate = NextDate.ToOADate Then
            Exit Sub
        End If
        If FirstDate.ToOADate < LastRP.ToOADate Then
            FirstDate = LastRP
        End If
        Dim stNowDate As DateTime = FirstDate
        Dim LastNowDate As DateTime = stNowDate
        Do Until stNowDate > NextDate
            ' Months 1–3, 4–6, 7–9 and 10–12 map to their calendar quarter; for example, stNowDate
            ' 15.02.2023 gives 01.01.2023 to 31.03.2023.
            Select Case stNowDate.Month
                Case 1, 2, 3
                    fd = CDate("01.01." & stNowDate.Year)
                    nd = CDate("31.03." & stNowDate.Year)
                Case 4, 5, 6
                    fd = CDate("01.04." & stNowDate.Year)
                    nd = CDate("30.06." & stNowDate.Year)
                Case 7, 8, 9
                    fd = CDate("01.07." & stNowDate.Year)
                    nd = CDate("30.09." & stNowDate.Year)
                Case 10, 11, 12
                    fd = CDate("01.10." & stNowDate.Year)
                    nd = CDate("31.12." & stNowDate.Year)
            End Select
            mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM " & CarTable.ToString & " WHERE DatePay >= " & fd.ToOADate & "AND DatePay <= " & nd.ToOADate & " AND NamePay='" & Replace(lvRegularPayMember, "'", "''") & "' ORDER BY DatePay, CurrentRun, NumberPay"
            dsTMPLocal.Clear()
            Try
                mfMain.ODDA.Fill(dsTMPLocal, CarTable.ToString)
            Catch ex As Exception
                mfMain.SaveToReport("Ошибка!", "01x18x00: " & ex.Message)
            End Try
            Dim dsi As Integer = dsTMPLocal.Tables(CarTable.ToString).Rows.Count
            ' Any record with this name inside the quarter marks it as filled.
            If dsi > 0 Then
            Else
                If autoRP = False Then
                    txtString = "Добавить запись:" & ControlChars.CrLf & lvRegularPayMember & _
                    " от " & stNowDate & "?"
                    If MsgBox(txtString, vbYesNo, "Регулярный платеж") <> MsgBoxResult.Yes Then
                        GoTo p4
                    End If
                End If
                txtNumberPay = CStr(LastNumberCurr + 1)
                txtString = "INSERT INTO " & CarTable.ToString & " (NumberPay, NamePay, TypePay, DatePay, SumPay, CurrentRun, LastOil, CarComments, PlusMinus, CheckCharts) VALUES ("
                txtString = txtString & txtNumberPay & ", "
                txtString = txtString & "'" & Replace(lvRegularPayMember, "'", "''") & "', "
                txtString = txtString & "'" & Replace(lvRegularPayTypePay, "'", "''") & "', "
                ' The record is dated stNowDate, not the first day of the quarter, and its other
                ' fields match the monthly fill.
                txtString = txtString & stNowDate.ToOADate() & ", "
                txtString = txtString & lvRegularPay.Items(id).SubItems(4).Text & ", "
                txtString = txtString & "0, "
                txtString = txtString & "0, "
                txtString = txtString & "'-AUTO-" & Replace(lvRegularPay.Items(id).SubItems(5).Text, "'", "''") & "', "
                txtString = txtString & "'Minus', "
                txtString = txtString & "True)"
                mfMain.ODDA.UpdateCommand = mfMain.ODUC
                mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM " & CarTable.ToString & " ORDER BY DatePay, CurrentRun, NumberPay"
                mfMain.ODDA.UpdateCommand.CommandText = txtString
                mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                Try
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()
                    LastNumberCurr = LastNumberCurr + 1
                    LastNowDate = stNowDate
                Catch ex As Exception
                    txtString = "Невозможно сохранить запись!"
                    MsgBox(txtString, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Ошибка!")
                    mfMain.SaveToReport("Ошибка!", "01x18x01: " & ex.Message)
                End Try
            End If
p4:
            ' Three months on, 15.02.2023 becomes 15.05.2023, which maps to 01.04–30.06. A day
            ' past the new month's end is clamped and the clamped day carries on, so 31.01 becomes
            ' 30.04 and then 30.07.
            stNowDate = stNowDate.AddMonths(3)
            If stNowDate.ToOADate > NextDate.ToOADate Then
                Exit Do
            End If
            ' A quarter whose step date lies after today is not filled in this run.
            If stNowDate.ToOADate > Date.Today.ToOADate Then
                Exit Do
            End If
        Loop
        If autoRP = False Then
            txtString = "Обновить последнюю дату заполнения?"
            If MsgBox(txtString, vbYesNo, "Регулярный платеж") <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If
        mfMain.ODDA.UpdateCommand = mfMain.ODUC
        mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM " & "LRP" & CarTable & " ORDER BY DatePay, CurrentRun, NumberPay"
        ' LastNowDate is the date of the last quarter actually inserted, or the starting date if
        ' none was.
        txtString = "UPDATE " & "LRP" & CarTable & " SET LastDateRPay = " & _
            LastNowDate.ToOADate
        txtString = txtString & " WHERE NumberRPay = " & lvRegularPay.Items(id).Tag
        mfMain.ODDA.UpdateCommand.CommandText = txtString
        mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
        Try
            mfMain.ODDA.UpdateCommand.ExecuteNonQuery()
            SaveOK = True
        Catch ex As Exception
            txtString = "Невозможно сохранить запись!" & ControlChars.CrLf & "Проверьте корректность заполнения полей!"
            MsgBox(txtString, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Ошибка!")
            mfMain.SaveToReport("Ошибка!", "01x18x02: " & ex.Message)
        End Try
    End Sub
End Class
