' Adds or edits one row of an LRP table through the OleDb adapter, connection and scratch dataset
' held by mfMain, with CarTableLO choosing which LRP and LO tables are used. On load, LoadCI fills
' the type and period lists. Add mode then presets the dates, while edit mode copies the stored
' row into the controls through LoadEdit. cmdOK_Click validates the input and hands over to AddRP
' or EditRP, which build SQL with positional parameters, run it and set SaveOK. The caller must
' set the public fields before showing the form, because Load reads them at once.
Imports System.Data.OleDb
Public Class fAddEditRP
    ''' <summary>
    ''' True puts the form in add mode (INSERT); False puts it in edit mode (UPDATE of the row whose
    ''' NumberRPay equals IdRP).
    ''' </summary>
    Public RPAddEdit As Boolean
    ''' <summary>
    ''' Suffix appended to the LRP and LO table names, so each value selects its own pair of tables.
    ''' </summary>
    Public CarTableLO As String
    ''' <summary>
    ''' Key of the payment: written as NumberRPay on insert, matched in the WHERE clause on edit,
    ''' and passed to fStatistics.LastIRP as an integer after either.
    ''' </summary>
    Public IdRP As String
    ''' <summary>
    ''' Set only after ExecuteNonQuery succeeds; cmdOK_Click closes the form only when it is True.
    ''' </summary>
    Dim SaveOK As Boolean
    Public Currency As String
    ''' <summary>
    ''' Lower bound for the start date checked in cmdOK_Click, and the preset start date in add
    ''' mode.
    ''' </summary>
    Public tmpStartValue As Date

    Private Sub fAddEditRP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadCI()
        If RPAddEdit Then
            Me.Text = "Добавление регулярного платежа"
            ' In add mode the end date defaults to the picker's maximum, so a new payment has no
            ' end unless the user sets one.
            dtpEnd.Value = dtpEnd.MaxDate
            dtpStart.Value = tmpStartValue
        Else
            Me.Text = "Редактирование регулярного платежа"
            ' LoadEdit overwrites the period default that LoadCI set and fills every other control
            ' from the stored row.
            LoadEdit()
        End If
        lblSum.Text = "Сумма, " & Currency & ":"
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        DialogResult = DialogResult.Cancel : Dispose()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Reset on each attempt so that a failed save leaves the form open.
        SaveOK = False
        ' Checks run in this order. The first one that fails focuses its control and stops, so
        ' nothing is written until all of them pass.
        If dtpStart.Value < tmpStartValue Then
            MsgBox("Дата начала платежа не может быть ранее первой записи в истории!", MsgBoxStyle.Exclamation, "Внимание!")
            dtpStart.Focus()
            Exit Sub
        End If
        If ciRecType.Text = "" Then
            MsgBox("Не выбран тип записи!", MsgBoxStyle.Exclamation, "Внимание!")
            ciRecType.Focus()
            Exit Sub
        End If
        If ciPeriodRP.Text = "" Then
            MsgBox("Не выбран период платежа!", MsgBoxStyle.Exclamation, "Внимание!")
            ciPeriodRP.Focus()
            Exit Sub
        End If
        Try
            ' CInt throws on text that is not a number, and the Catch turns that into the same
            ' message; zero and negatives are rejected explicitly.
            If CInt(tbSum.Text) <= 0 Then
                MsgBox("Сумма платежа заполнена неверно!", MsgBoxStyle.Exclamation, "Внимание!")
                tbSum.Focus()
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("Сумма платежа заполнена неверно!", MsgBoxStyle.Exclamation, "Внимание!")
            tbSum.Focus()
            Exit Sub
        End Try
        ' Only the day parts are compared, and equality also fails: a start and end on the same
        ' day is refused, so the end must be at least one day later.
        If dtpEnd.Value.Date.ToOADate <= dtpStart.Value.Date.ToOADate Then
            MsgBox("Дата окончания не может быть более ранней, чем дата начала!", MsgBoxStyle.Exclamation, "Внимание!")
            dtpEnd.Focus()
            Exit Sub
        End If
        If RPAddEdit Then
            AddRP()
        Else
            EditRP()
        End If
        ' This runs whether or not the save succeeded.
        fStatistics.LastIRP = CInt(IdRP)
        ' On failure the dialog stays open so the user can correct the input and save again.
        ' The answer ends the modal loop before the form goes; Mono leaves the other windows
        ' disabled after a dialog that is only disposed.
        If SaveOK Then DialogResult = DialogResult.OK : Dispose()
    End Sub

    Private Sub AddRP()
        ' The column list fixes the value order below. The four user texts go in as "?"
        ' parameters, while the dates, flags and type are written straight into the SQL text.
        Dim SQL As String = "INSERT INTO LRP" & CarTableLO & " (NumberRPay, RPayName, StartRPay, EndRPay, PeriodRPay, SummRPay, CommRPay, AutoRPay, ActiveRPay, LastDateRPay, TypeRPay) VALUES ("
        SQL &= IdRP & ", "            'NumberRPay
        SQL &= "?, "   'RPayName
        ' .Date drops the time, so ToOADate yields a whole day count and the SQL text gets no
        ' decimal separator.
        SQL &= dtpStart.Value.Date.ToOADate & ", "  'StartRPay
        SQL &= dtpEnd.Value.Date.ToOADate & ", "    'EndRPay
        SQL &= "?, "  'PeriodRPay
        SQL &= "?, "  'SummRPay
        SQL &= "?, "   'CommRPay
        If chbAutoPay.Checked Then 'AutoRPay
            SQL &= "True, "
        Else
            SQL &= "False, "
        End If
        If chbActive.Checked Then 'ActiveRPay
            SQL &= "True, "
        Else
            SQL &= "False, "
        End If
        ' A new payment's last date starts out equal to its start date.
        SQL &= dtpStart.Value.Date.ToOADate & ", "  'LastDateRPay
        ' Maps the chosen type onto a fixed set of TypeRPay values. Any other text, such as a name
        ' added from the LO table, is stored as 'Другое', while RPayName keeps the text itself.
        Select Case ciRecType.Text
            Case "Топливо"
                SQL &= "'Топливо')"
            Case "Мойка"
                SQL &= "'Мойка')"
            Case "Омывайка"
                SQL &= "'Омывайка')"
            Case "Парковка"
                SQL &= "'Парковка')"
            Case "ТО"
                SQL &= "'ТО')"
            Case "Ремонт"
                SQL &= "'Ремонт')"
            Case "Шиномонтаж"
                SQL &= "'Шиномонтаж')"
            Case "Тюнинг"
                SQL &= "'Тюнинг')"
            Case "Кредит/Лизинг"
                SQL &= "'Кредит/Лизинг')"
            Case "КАСКО"
                SQL &= "'КАСКО')"
            Case "ОСАГО"
                SQL &= "'ОСАГО')"
            Case "ГринКард"
                SQL &= "'ГринКард')"
            Case "Штраф"
                SQL &= "'Штраф')"
            Case Else
                SQL &= "'Другое')"
        End Select
        ' The adapter and its commands belong to mfMain, and LoadCI also rewrites SelectCommand,
        ' so the update command, its text, connection and parameters are all set again here.
        mfMain.ODDA.UpdateCommand = mfMain.ODUC
        mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM LRP" & CarTableLO & " ORDER BY DatePay, CurrentRun, NumberPay"
        mfMain.ODDA.UpdateCommand.CommandText = SQL
        mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
        mfMain.ODDA.UpdateCommand.Parameters.Clear()
        ' OleDb binds "?" placeholders by position, not by name. Keep these four additions in the
        ' same order as RPayName, PeriodRPay, SummRPay and CommRPay appear in the SQL. The sum is
        ' the whole number that cmdOK_Click checked, so a decimal comma cannot break the SQL.
        mfMain.ODDA.UpdateCommand.Parameters.AddWithValue("RPayName", ciRecType.Text)
        mfMain.ODDA.UpdateCommand.Parameters.AddWithValue("PeriodRPay", ciPeriodRP.Text)
        mfMain.ODDA.UpdateCommand.Parameters.AddWithValue("SummRPay", CInt(tbSum.Text))
        mfMain.ODDA.UpdateCommand.Parameters.AddWithValue("CommRPay", tbComments.Text)
        Try
            ' The command runs directly; neither the adapter's Update nor the dataset takes part.
            mfMain.ODDA.UpdateCommand.ExecuteNonQuery()
            SaveOK = True
        Catch ex As Exception
            ' On failure SaveOK stays False, a message is shown and the error is logged under code
            ' 13x02x00.
            SQL = "Невозможно сохранить запись!" & vbCrLf & "Проверьте корректность заполнения полей!"
            MsgBox(SQL, MsgBoxStyle.Exclamation, "Ошибка!")
            mfMain.SaveToReport("Ошибка!", "13x02x00: " & ex.Message)
        End Try
        ' Parameters are cleared afterwards too, so the next use of mfMain's command starts
        ' without these four values.
        mfMain.ODDA.UpdateCommand.Parameters.Clear()
    End Sub

    Private Sub EditRP()
        mfMain.ODDA.UpdateCommand = mfMain.ODUC
        mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM LRP" & CarTableLO & " ORDER BY DatePay, CurrentRun, NumberPay"
        Dim SQL As String = "UPDATE LRP" & CarTableLO & " SET RPayName = "
        SQL &= "?, "   'RPayName
        ' LastDateRPay is not in the SET list, so editing keeps the stored last date.
        SQL &= "StartRPay = " & dtpStart.Value.Date.ToOADate & ", "  'StartRPay
        SQL &= "EndRPay = " & dtpEnd.Value.Date.ToOADate & ", "    'EndRPay
        SQL &= "PeriodRPay = ?, "  'PeriodRPay
        SQL &= "SummRPay = ?, "  'SummRPay
        SQL &= "CommRPay = ?, "   'CommRPay
        If chbAutoPay.Checked Then 'AutoRPay
            SQL &= "AutoRPay = True, "
        Else
            SQL &= "AutoRPay = False, "
        End If
        If chbActive.Checked Then 'ActiveRPay
            SQL &= "ActiveRPay = True"
        Else
            ' There is no trailing comma here because each TypeRPay clause below starts with its
            ' own.
            SQL &= "ActiveRPay = False"
        End If
        ' Same mapping as in AddRP: unlisted texts become 'Другое' in TypeRPay while RPayName
        ' keeps the text.
        Select Case ciRecType.Text
            Case "Топливо"
                SQL &= ", TypeRPay = 'Топливо'"
            Case "Мойка"
                SQL &= ", TypeRPay = 'Мойка'"
            Case "Омывайка"
                SQL &= ", TypeRPay = 'Омывайка'"
            Case "Парковка"
                SQL &= ", TypeRPay = 'Парковка'"
            Case "ТО"
                SQL &= ", TypeRPay = 'ТО'"
            Case "Ремонт"
                SQL &= ", TypeRPay = 'Ремонт'"
            Case "Шиномонтаж"
                SQL &= ", TypeRPay = 'Шиномонтаж'"
            Case "Тюнинг"
                SQL &= ", TypeRPay = 'Тюнинг'"
            Case "Кредит/Лизинг"
                SQL &= ", TypeRPay = 'Кредит/Лизинг'"
            Case "КАСКО"
                SQL &= ", TypeRPay = 'КАСКО'"
            Case "ОСАГО"
                SQL &= ", TypeRPay = 'ОСАГО'"
            Case "ГринКард"
                SQL &= ", TypeRPay = 'ГринКард'"
            Case "Штраф"
                SQL &= ", TypeRPay = 'Штраф'"
            Case Else
                SQL &= ", TypeRPay = 'Другое'"
        End Select
        ' Only the row with this NumberRPay changes.
        SQL &= " WHERE NumberRPay = " & IdRP
        mfMain.ODDA.UpdateCommand.CommandText = SQL
        mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
        mfMain.ODDA.UpdateCommand.Parameters.Clear()
        ' The parameters are positional, so this order must follow the "?" marks in the UPDATE
        ' text: RPayName, PeriodRPay, SummRPay, CommRPay.
        mfMain.ODDA.UpdateCommand.Parameters.AddWithValue("RPayName", ciRecType.Text)
        mfMain.ODDA.UpdateCommand.Parameters.AddWithValue("PeriodRPay", ciPeriodRP.Text)
        mfMain.ODDA.UpdateCommand.Parameters.AddWithValue("SummRPay", CInt(tbSum.Text))
        mfMain.ODDA.UpdateCommand.Parameters.AddWithValue("CommRPay", tbComments.Text)
        Try
            mfMain.ODDA.UpdateCommand.ExecuteNonQuery()
            SaveOK = True
        Catch ex As Exception
            ' Same failure handling as AddRP, logged under code 13x04x00.
            SQL = "Невозможно сохранить запись!" & vbCrLf & "Проверьте корректность заполнения полей!"
            MsgBox(SQL, MsgBoxStyle.Exclamation, "Ошибка!")
            mfMain.SaveToReport("Ошибка!", "13x04x00: " & ex.Message)
        End Try
        mfMain.ODDA.UpdateCommand.Parameters.Clear()
    End Sub

    Private Sub LoadCI()
        ' Loads the LO table, ordered by OtherName, into mfMain's scratch dataset. The Clear comes
        ' first so rows from an earlier fill do not remain.
        mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM LO" & CarTableLO & " ORDER BY OtherName"
        mfMain.dsTMP.Clear()
        Try
            mfMain.ODDA.Fill(mfMain.dsTMP, "LO" & CarTableLO)
        Catch ex As Exception
            ' A failed fill is only logged; the fixed items below are still added.
            mfMain.SaveToReport("Ошибка!", "13x01x00: " & ex.Message)
        End Try
        ' The number in each item is an index into mfMain.ilHistory.
        ciRecType.ImageList = mfMain.ilHistory
        ciRecType.Items.Clear()
        ciRecType.Items.Add(New ComboIcon.ComboBoxIconItem("Парковка", 5))          '5
        ciRecType.Items.Add(New ComboIcon.ComboBoxIconItem("Мойка", 3))             '3
        ciRecType.Items.Add(New ComboIcon.ComboBoxIconItem("Омывайка", 4))          '4
        ciRecType.Items.Add(New ComboIcon.ComboBoxIconItem("Шиномонтаж", 8))        '8
        ciRecType.Items.Add(New ComboIcon.ComboBoxIconItem("Кредит/Лизинг", 10))    '10
        ciRecType.Items.Add(New ComboIcon.ComboBoxIconItem("КАСКО", 11))            '11
        ciRecType.Items.Add(New ComboIcon.ComboBoxIconItem("ОСАГО", 12))            '12
        ciRecType.Items.Add(New ComboIcon.ComboBoxIconItem("ГринКард", 13))         '13
        ' Rows of the LO table go into the middle of the list with index 2, and the first column
        ' of each row supplies the text.
        For i As Integer = 0 To mfMain.dsTMP.Tables("LO" & CarTableLO).Rows.Count - 1
            Try
                ' CStr throws on DBNull, so the empty Catch skips a row whose first column is
                ' empty and the loop goes on.
                ciRecType.Items.Add(New ComboIcon.ComboBoxIconItem(CStr(mfMain.dsTMP.Tables("LO" & CarTableLO).Rows(i).Item(0)), 2))          '2
            Catch ex As Exception
            End Try

        Next
        ciRecType.Items.Add(New ComboIcon.ComboBoxIconItem("Ремонт", 7))            '7
        ciRecType.Items.Add(New ComboIcon.ComboBoxIconItem("Тюнинг", 9))            '9
        ciRecType.Items.Add(New ComboIcon.ComboBoxIconItem("Штраф", 14))            '14

        ciPeriodRP.Items.Clear()
        ciPeriodRP.Items.Add(New ComboIcon.ComboBoxIconItem("Ежедневно", -1))
        ciPeriodRP.Items.Add(New ComboIcon.ComboBoxIconItem("Раз в неделю", -1))
        ciPeriodRP.Items.Add(New ComboIcon.ComboBoxIconItem("Ежемесячно", -1))
        ciPeriodRP.Items.Add(New ComboIcon.ComboBoxIconItem("Ежеквартально", -1))
        ciPeriodRP.Items.Add(New ComboIcon.ComboBoxIconItem("Раз в полгода", -1))
        ciPeriodRP.Items.Add(New ComboIcon.ComboBoxIconItem("Ежегодно", -1))
        ' The default period is the third entry; in edit mode LoadEdit replaces it.
        ciPeriodRP.Text = "Ежемесячно"
    End Sub

    Private Sub LoadEdit()
        Dim ViewTable As String = "LRP" & CarTableLO
        mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM " & ViewTable & " WHERE NumberRPay = " & IdRP & " ORDER BY RPayName, NumberRPay"
        mfMain.dsTMP.Clear()
        Try
            mfMain.ODDA.Fill(mfMain.dsTMP, ViewTable)
        Catch ex As Exception
            mfMain.SaveToReport("Ошибка!", "13x03x00: " & ex.Message)
            ' On a failed fill the controls keep what LoadCI and the designer set.
            Exit Sub
        End Try
        'заполняем свойства
        ciRecType.Text = mfMain.dsTMP.Tables(ViewTable).Rows(0).Item("RPayName")
        ' Only row 0 is read. Each column returns to the control that AddRP and EditRP take it
        ' from.
        dtpStart.Value = mfMain.dsTMP.Tables(ViewTable).Rows(0).Item("StartRPay")
        dtpEnd.Value = mfMain.dsTMP.Tables(ViewTable).Rows(0).Item("EndRPay")
        ciPeriodRP.Text = mfMain.dsTMP.Tables(ViewTable).Rows(0).Item("PeriodRPay")
        ' The sum is shown as text, and cmdOK_Click runs CInt on it again before saving.
        tbSum.Text = mfMain.dsTMP.Tables(ViewTable).Rows(0).Item("SummRPay")
        tbComments.Text = mfMain.dsTMP.Tables(ViewTable).Rows(0).Item("CommRPay")
        ' Each flag sets its checkbox both ways, so no state from before the load is kept.
        If mfMain.dsTMP.Tables(ViewTable).Rows(0).Item("AutoRPay") = True Then
            chbAutoPay.Checked = True
        Else
            chbAutoPay.Checked = False
        End If
        If mfMain.dsTMP.Tables(ViewTable).Rows(0).Item("ActiveRPay") = True Then
            chbActive.Checked = True
        Else
            chbActive.Checked = False
        End If

    End Sub

End Class
