' Fills a car's payment table with half-yearly entries for one row of the lvRegularPay list, and
' sorts list-view items. TakeRPHalfYearly reads the row's name, type, start, end and last-filled
' dates. It walks forward in six-month steps and queries each calendar half-year for an entry with
' that name. When none exists it inserts one, asking the user first unless autoRP is set. It then
' writes the latest added date back to the row's record in the LRP-prefixed table, with numbering
' shared through LastNumberCurr. ItemComparer orders ListViewItems by one column as text, integer
' or date, and flips direction when the same column is set again.
Partial Public Class fStatistics
    Inherits Form

    '-------------------------------
    '-------------------------------

#Region "Регулярные платежи (ЗПЧ)"
    '----------------------------------- Регулярные платежи (ЗПЧ)

    '-Регулярные платежи----------------7-----------------------
    Private Sub TakeRPHalfYearly(ByVal id As Integer, ByVal autoRP As Boolean)
        Dim Per1, Per2 As Date
        Dim NameRP As String
        Dim TypeRP As String
        Dim Date1, Date2, DateLastPay As Date
        Dim Date3 As Date
        Dim isNewData As Integer

        ' The row's cells are used as 0 name, 1 start date, 2 end date, 4 sum, 5 comment, 6 last
        ' filled date and 7 type, and the date cells are converted from their text.
        NameRP = lvRegularPay.Items(id).Text
        TypeRP = lvRegularPay.Items(id).SubItems(7).Text
        Date1 = lvRegularPay.Items(id).SubItems(1).Text
        Date2 = lvRegularPay.Items(id).SubItems(2).Text
        DateLastPay = lvRegularPay.Items(id).SubItems(6).Text
        '-------------------------------
        If DateLastPay.ToOADate = Date2.ToOADate Then Exit Sub

        If Date1.ToOADate < DateLastPay.ToOADate Then Date1 = DateLastPay
        ' The walk starts at the later of the start date and the last filled date, so that date's
        ' own half-year is checked again; a payment already in it prevents a duplicate.
        Date3 = Date1
10:     Do While Date3 <= Date2
            ' Per1 and Per2 get the calendar half-year that contains Date3, built from
            ' day.month.year text; for example, 15.09.2023 gives 01.07.2023 to 31.12.2023.
            If Date3.Month >= 1 And Date3.Month <= 6 Then
                Per1 = "01.01." & Date3.Year
                Per2 = "30.06." & Date3.Year
            ElseIf Date3.Month >= 7 And Date3.Month <= 12 Then
                Per1 = "01.07." & Date3.Year
                Per2 = "31.12." & Date3.Year
            End If
            '-------------------------------
            mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM " & CarTable.ToString & " WHERE DatePay >= " & Per1.ToOADate & "AND DatePay <= " & Per2.ToOADate & " AND NamePay='" & NameRP.Replace("'", "''") & "' ORDER BY DatePay, CurrentRun, NumberPay"

            ' The dataset is cleared before each fill, so the row count below counts only this
            ' half-year's matches.
            dsTMPLocal.Clear()
            Try
                mfMain.ODDA.Fill(dsTMPLocal, CarTable.ToString)
            Catch ex As Exception
                mfMain.SaveToReport("Ошибка!", "01x19x00: " & ex.Message)
            End Try
            '-------------------------------
            isNewData = dsTMPLocal.Tables(CarTable.ToString).Rows.Count
            ' A new entry is added only to an empty half-year, so a row with the same name on any
            ' day in that half-year counts as already paid.
            If isNewData <= 0 Then
                If autoRP = False Then
                    txtString = "Добавить запись:" & vbCrLf & NameRP & " от " & Date3 & "?"
                    If MsgBox(txtString, MsgBoxStyle.YesNo, "Регулярный платеж") <> MsgBoxResult.Yes Then
                        ' Declining skips the insert for this half-year only, and the walk still
                        ' moves on to the next step.
                        GoTo 2
                    End If
                End If
                ' The new NumberPay is one past LastNumberCurr, and LastNumberCurr grows only
                ' after a successful insert, so a failed insert leaves the number free for the
                ' next one.
                txtNumberPay = LastNumberCurr + 1
                '-------------------------------
                txtString = "INSERT INTO " & CarTable.ToString & " (NumberPay, NamePay, TypePay, DatePay, SumPay, CurrentRun, LastOil, CarComments, PlusMinus, CheckCharts) VALUES ("
                txtString = txtString & txtNumberPay & ", "
                txtString = txtString & "'" & NameRP.Replace("'", "''") & "', "
                txtString = txtString & "'" & TypeRP.Replace("'", "''") & "', "
                ' The entry is dated on the step date itself, not the half-year start, and stored
                ' as an OLE Automation date number; the sum cell text goes in unquoted as a
                ' numeric value.
                txtString = txtString & Date3.ToOADate & ", "
                txtString = txtString & lvRegularPay.Items(id).SubItems(4).Text & ", "
                '------------------------------
                txtString = txtString & "0, "
                txtString = txtString & "0, "
                ' The -AUTO- prefix marks generated entries in the comment; CurrentRun and LastOil
                ' are zero, PlusMinus is Minus and CheckCharts is True.
                txtString = txtString & "'-AUTO-" & lvRegularPay.Items(id).SubItems(5).Text.Replace("'", "''") & "', "
                txtString = txtString & "'Minus', "
                txtString = txtString & "True)"
                '-------------------------------
                mfMain.ODDA.UpdateCommand = mfMain.ODUC
                mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM " & CarTable.ToString & " ORDER BY DatePay, CurrentRun, NumberPay"
                mfMain.ODDA.UpdateCommand.CommandText = txtString
                mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                Try
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()
                    LastNumberCurr = LastNumberCurr + 1
                    ' DateLastPay moves only to dates that were inserted, so the date saved at the
                    ' end is the latest added entry, or the stored date when nothing was added.
                    DateLastPay = Date3
                Catch ex As Exception
                    txtString = "Невозможно сохранить запись!"
                    MsgBox(txtString, MsgBoxStyle.Exclamation, "Ошибка!")
                    mfMain.SaveToReport("Ошибка!", "01x19x01: " & ex.Message)
                End Try
            End If
            'Have checked or added element
            '-------------------------------
2:          Date3 = Date3.AddMonths(6)
            ' Steps are six months from the starting date. For example, 15.03.2023 gives 15.09.2023,
            ' then 15.03.2024. Filling stops past Date2 or past today, so no future entries are
            ' made.
            If Date3.ToOADate > Date2.ToOADate Then Exit Do
            If Date3.ToOADate > Date.Today.ToOADate Then Exit Do
        Loop
1:      'Continue or exit
        '-------------------------------
        If autoRP = False Then
            txtString = "Обновить последнюю дату заполнения?"
            ' Declining keeps the stored last date as it is, even when entries were added above.
            If MsgBox(txtString, MsgBoxStyle.YesNo, "Регулярный платеж") <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If
        '-------------------------------
        mfMain.ODDA.UpdateCommand = mfMain.ODUC
        mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM LRP" & CarTable & " ORDER BY DatePay, CurrentRun, NumberPay"
        ' The record is matched by the list item's Tag as NumberRPay, and SaveOK is set only when
        ' this update succeeds.
        txtString = "UPDATE LRP" & CarTable & " SET LastDateRPay = " & DateLastPay.ToOADate
        txtString = txtString & " WHERE NumberRPay = " & lvRegularPay.Items(id).Tag
        mfMain.ODDA.UpdateCommand.CommandText = txtString
        mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
        Try
            mfMain.ODDA.UpdateCommand.ExecuteNonQuery()
            SaveOK = True
        Catch ex As Exception
            txtString = "Невозможно сохранить запись!" & vbCrLf & "Проверьте корректность заполнения полей!"
            MsgBox(txtString, MsgBoxStyle.Exclamation, "Ошибка!")
            mfMain.SaveToReport("Ошибка!", "01x19x02: " & ex.Message)
        End Try
    End Sub

    '-Регулярные платежи----------------8-----------------------
#End Region

End Class

''' <summary>
''' Sorts columns 0, 7 and 8 as text, 2, 3 and 9 as integers and 1 as a date; any other column gives
''' 0 for every pair.
''' </summary>
Public Class ItemComparer
    Implements IComparer
    ' Specifies the column to be sorted
    Private ColIndex As Integer
    Public SortAscending As Boolean

    ''' <summary>
    ''' Because ColIndex starts at 0, setting 0 first flips SortAscending from its initial False to
    ''' True, while any other first column starts ascending.
    ''' </summary>
    Public WriteOnly Property ColumnIndex() As Integer
        Set(ByVal val As Integer)
            If ColIndex = val Then
                SortAscending = Not SortAscending
            Else
                ColIndex = val
                SortAscending = True
            End If
        End Set
    End Property

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim cmpi As Integer
        Dim iFst, iSec As Integer
        Dim sFst, sSec As String
        If ColIndex = 0 Or ColIndex = 7 Or ColIndex = 8 Then
            ' ascending string compare
            sFst = CType(x, ListViewItem).SubItems(ColIndex).Text
            sSec = CType(y, ListViewItem).SubItems(ColIndex).Text
            cmpi = String.Compare(sFst, sSec)
        ElseIf ColIndex = 2 Or ColIndex = 3 Or ColIndex = 9 Then
            ' Cells in these columns must hold whole-number text, since the conversion throws
            ' otherwise.
            iFst = CType(CType(x, ListViewItem).SubItems(ColIndex).Text, Integer)
            iSec = CType(CType(y, ListViewItem).SubItems(ColIndex).Text, Integer)
            If iFst > iSec Then
                cmpi = 1
            ElseIf iFst = iSec Then
                cmpi = 0
            Else
                cmpi = -1
            End If
        ElseIf ColIndex = 1 Then
            Dim dtmX As Date
            Dim dtmY As Date
            dtmX = CType(CType(x, ListViewItem).SubItems(ColIndex).Text, Date)
            dtmY = CType(CType(y, ListViewItem).SubItems(ColIndex).Text, Date)
            cmpi = Date.Compare(dtmX, dtmY)
        End If
        If SortAscending Then
            Return cmpi
        Else              ' reverse the sort result value
            ' For example, comparing 5 with 3 gives 1, which is returned as -1 when descending.
            Return cmpi * -1
        End If
    End Function    ' Compare
End Class
