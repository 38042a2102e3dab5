Imports System.Data.OleDb

Partial Public Class mfMain
    Inherits System.Windows.Forms.Form

#Region "Добавляет машину в список и Базу Данных"
    ''' <summary>
    ''' Добавляет машину в список и Базу Данных
    ''' </summary>
    ''' <param name="NC">Строка с названием машины</param>
    Public Sub AddNewCar(ByVal NC As String)
        '>>Задаём курсор в виде песочных часов
        Me.Cursor = Cursors.WaitCursor

        '>>Показываем форму с прогрессом выполнения
        fProgress.Owner = Me
        fProgress.Show()
        Me.Refresh()

        '>>Первая стадия - подготовка. Задаём значения переменных
        fProgress.lblProgress.Text = "Стадия 1 из 5. Пожалуйста, подождите..."
        fProgress.pbProgress.Value = 0
        fProgress.Refresh()

        '>>Вводим переменные
        Dim strSQL As String
        Dim intCount As Integer
        ' Starts at 0, so an empty car list gives the new car ID 1.
        Dim intIDInTable As Integer = 0

        '>>Проходим весь список автомобилей
        For intCount = 0 To dsOptions.Tables("CarList").Rows.Count - 1
            '>>Проверяем присвоенный ID
            If intIDInTable < CInt(dsOptions.Tables("CarList").Rows(intCount).Item("NCar")) Then
                ' Keeps the largest NCar seen. For NCar values 1, 2 and 5 the new ID becomes 6, so
                ' a gap left by a removed car is not reused.
                intIDInTable = CInt(dsOptions.Tables("CarList").Rows(intCount).Item("NCar"))
            End If
        Next intCount

        '>>Увеличиваем присвоенные ID ровно в 1 раз (для новой машины)
        intIDInTable += 1

        '>>Добавляем значения прогресса
        fProgress.pbProgress.Value = 10
        fProgress.Refresh()

        '>>Вноси зготовление в SQL-Запросы в Базу Данных - Создаём таблицу
        strSQL = "CREATE TABLE " + CStr(intIDInTable)
        ' Every schema step reuses the shared ODUC command on ODC. ExecuteNonQuery needs ODC to be
        ' open already, because this method never opens it.
        ODDA.UpdateCommand = ODUC
        ODDA.UpdateCommand.CommandText = strSQL
        ODDA.UpdateCommand.Connection = ODC

        '>>Запускаем SQL-запрос
        Try
            ' A failing step logs its own code and returns. A step that fails after this one, up to
            ' the CarList row, drops the table again first, so the next attempt can take this ID.
            ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex3 As Exception
            SaveToReport("Ошибка!", "00x08x00: " + ex3.Message)
            GoTo Failed
        End Try

        fProgress.pbProgress.Value = 15
        fProgress.Refresh()

        '>>Вносим изготовление в SQL-Запросы в Базу Данных - Добавляем столбец с номером
        strSQL = "ALTER TABLE " + CStr(intIDInTable) + " ADD NumberPay Int"
        ODDA.UpdateCommand = ODUC
        ODDA.UpdateCommand.CommandText = strSQL
        ODDA.UpdateCommand.Connection = ODC

        '>>Запускаем SQL-запрос
        Try
            ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex3 As Exception
            SaveToReport("Ошибка!", "00x08x01: " + ex3.Message)
            GoTo DropTable
        End Try

        fProgress.pbProgress.Value = 20
        fProgress.Refresh()

        '>>Вносим изготовление в SQL-Запросы в Базу Данных - Добавляем столбец с именем траты
        strSQL = "ALTER TABLE " + CStr(intIDInTable) + " ADD NamePay Varchar NULL"
        ODDA.UpdateCommand = ODUC
        ODDA.UpdateCommand.CommandText = strSQL
        ODDA.UpdateCommand.Connection = ODC

        '>>Запускаем SQL-запрос
        Try
            ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex3 As Exception
            SaveToReport("Ошибка!", "00x08x02: " + ex3.Message)
            GoTo DropTable
        End Try

        fProgress.pbProgress.Value = 25
        fProgress.Refresh()

        '>>Вносим изготовление в SQL-Запросы в Базу Данных - Добавляем столбец с типом траты
        strSQL = "ALTER TABLE " + CStr(intIDInTable) + " ADD TypePay Varchar NULL"
        ODDA.UpdateCommand = ODUC
        ODDA.UpdateCommand.CommandText = strSQL
        ODDA.UpdateCommand.Connection = ODC

        '>>Запускаем SQL-запрос
        Try
            ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex3 As Exception
            SaveToReport("Ошибка!", "00x08x03: " + ex3.Message)
            GoTo DropTable
        End Try

        fProgress.pbProgress.Value = 30
        fProgress.Refresh()

        '>>Вносим изготовление в SQL-Запросы в Базу Данных - Добавляем столбец с датой
        strSQL = "ALTER TABLE " + CStr(intIDInTable) + " ADD DatePay Date"
        ODDA.UpdateCommand = ODUC
        ODDA.UpdateCommand.CommandText = strSQL
        ODDA.UpdateCommand.Connection = ODC

        '>>Запускаем SQL-запрос
        Try
            ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex3 As Exception
            SaveToReport("Ошибка!", "00x08x04: " + ex3.Message)
            GoTo DropTable
        End Try

        fProgress.pbProgress.Value = 35
        fProgress.Refresh()

        '>>Вносим изготовление в SQL-Запросы в Базу Данных - Добавляем столбец с суммой траты
        strSQL = "ALTER TABLE " + CStr(intIDInTable) + " ADD SumPay Double"
        ODDA.UpdateCommand = ODUC
        ODDA.UpdateCommand.CommandText = strSQL
        ODDA.UpdateCommand.Connection = ODC

        '>>Запускаем SQL-запрос
        Try
            ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex3 As Exception
            SaveToReport("Ошибка!", "00x08x05: " + ex3.Message)
            GoTo DropTable
        End Try

        fProgress.pbProgress.Value = 40
        fProgress.Refresh()

        '>>Вносим изготовление в SQL-Запросы в Базу Данных - Добавляем столбец с пробегом машины на момент совершения транзакции
        strSQL = "ALTER TABLE " + CStr(intIDInTable) + " ADD CurrentRun Double"
        ODDA.UpdateCommand = ODUC
        ODDA.UpdateCommand.CommandText = strSQL
        ODDA.UpdateCommand.Connection = ODC

        '>>Запускаем SQL-запрос
        Try
            ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex3 As Exception
            SaveToReport("Ошибка!", "00x08x06: " + ex3.Message)
            GoTo DropTable
        End Try

        fProgress.pbProgress.Value = 45
        fProgress.Refresh()

        '>>Вносим изготовление в SQL-Запросы в Базу Данных - Добавляем столбец с пробегом на последней заправке
        strSQL = "ALTER TABLE " + CStr(intIDInTable) + " ADD LastOil Double"
        ODDA.UpdateCommand = ODUC
        ODDA.UpdateCommand.CommandText = strSQL
        ODDA.UpdateCommand.Connection = ODC

        '>>Запускаем SQL-запрос
        Try
            ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex3 As Exception
            SaveToReport("Ошибка!", "00x08x07: " + ex3.Message)
            GoTo DropTable
        End Try

        fProgress.pbProgress.Value = 50
        fProgress.Refresh()

        '>>Вносим изготовление в SQL-Запросы в Базу Данных - Добавляем столбец с комментарием транзакции
        strSQL = "ALTER TABLE " + CStr(intIDInTable) + " ADD CarComments Varchar NULL"
        ODDA.UpdateCommand = ODUC
        ODDA.UpdateCommand.CommandText = strSQL
        ODDA.UpdateCommand.Connection = ODC

        '>>Запускаем SQL-запрос
        Try
            ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex3 As Exception
            SaveToReport("Ошибка!", "00x08x08: " + ex3.Message)
            GoTo DropTable
        End Try

        fProgress.pbProgress.Value = 55
        fProgress.Refresh()

        '>>Вносим изготовление в SQL-Запросы в Базу Данных - Добавляем столбец с типом транзакции
        strSQL = "ALTER TABLE " + CStr(intIDInTable) + " ADD PlusMinus Varchar NULL"
        ODDA.UpdateCommand = ODUC
        ODDA.UpdateCommand.CommandText = strSQL
        ODDA.UpdateCommand.Connection = ODC

        '>>Запускаем SQL-запрос
        Try
            ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex3 As Exception
            SaveToReport("Ошибка!", "00x08x09: " + ex3.Message)
            GoTo DropTable
        End Try

        fProgress.pbProgress.Value = 60
        fProgress.Refresh()

        '>>Вносим изготовление в SQL-Запросы в Базу Данных - Добавляем столбец с типом транзакции (принимать ли в расход графиков, или нет
        strSQL = "ALTER TABLE " + CStr(intIDInTable) + " ADD CheckCharts Logical"
        ODDA.UpdateCommand = ODUC
        ODDA.UpdateCommand.CommandText = strSQL
        ODDA.UpdateCommand.Connection = ODC

        '>>Запускаем SQL-запрос
        Try
            ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex3 As Exception
            SaveToReport("Ошибка!", "00x08x10: " + ex3.Message)
            GoTo DropTable
        End Try

        fProgress.pbProgress.Value = 65
        fProgress.Refresh()

        '>>Вносим изменения в таблицу сохранённых машин
        strSQL = "INSERT INTO CarList"
        strSQL += " (NCar, NameCar, LoadCar, DateOfBorn, VIN, TODelta, CarCurrency, RunBefore, LastPrev, PlusMinus, OilMinus, PriceKm, BlackWhite, ShowGrid, WC0, WC1, WC2, WC3, WC4, WC5, WC6, WC7, WC8, WC9) VALUES ( "
        ' The value list must stay aligned with the 24 columns above: NCar, the name placeholder,
        ' LoadCar, DateOfBorn, VIN, TODelta 15000, CarCurrency 1, RunBefore 0, six flags, then 100
        ' for each of WC0 to WC9.
        strSQL = strSQL + CStr(intIDInTable) + ","
        strSQL = strSQL + " ?, 1, "
        ' The date is written as an OLE Automation number. CDate reads "01.01.2001" with the
        ' current culture, and 1 January 2001 becomes 36892.
        strSQL += CStr(CDate("01.01.2001").ToOADate)
        strSQL += ", 'Не определен', 15000, 1, 0, True, True, True, True, False, True, "
        strSQL += "100, 100, 100, 100, 100, 100, 100, 100, 100, 100)"
        ODDA.UpdateCommand = ODUC
        ODDA.UpdateCommand.CommandText = strSQL
        ODDA.UpdateCommand.Connection = ODC
        ODDA.UpdateCommand.Parameters.Clear()
        ' OLE DB binds "?" markers by position, not by name. Parameters must be added in the same
        ' order as the markers.
        ODDA.UpdateCommand.Parameters.AddWithValue("@NameCar", NC)

        '>>Запускаем SQL-запрос
        Try
            ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex3 As Exception
            SaveToReport("Ошибка!", "00x08x11: " + ex3.Message)
            GoTo DropTable
        Finally
            ' Clears the shared command's parameters even on failure, so they do not leak into the
            ' next statement run on ODUC.
            ODDA.UpdateCommand.Parameters.Clear()
        End Try

        '>>Добавляем машину в выпадающий список
        If Me.tssbCars.Text = "Список пуст!" Then Me.tssbCars.DropDownItems.Clear()
        Try
            Me.tssbCars.DropDownItems.Add(NC)
        Catch ex3 As Exception
            SaveToReport("Ошибка!", "00x08x12: " + ex3.Message)
            GoTo Failed
        End Try

        fProgress.pbProgress.Value = 100
        fProgress.Refresh()

        Dim ODCAC As OleDbConnection
        Dim ODDACA As OleDbDataAdapter
        Dim ODUCA As OleDbCommand
        Dim dsCostAct As DataSet

        '>>Если мы выбирали инициализацию и копирование, то на то нам пока надо!
        If NewOrImport = True Then
        Else
            '>>Вторая стадия - загрузка базы значений
            fProgress.lblProgress.Text = "Стадия 2 из 5. Пожалуйста, подождите..."
            fProgress.pbProgress.Value = 0
            fProgress.Refresh()

            '>>Создаём подключение к базе двнных XXXX по основной таблице
            ODCAC = New OleDbConnection
            ODDACA = New OleDbDataAdapter
            ODUCA = New OleDbCommand
            dsCostAct = New DataSet

            '>>Устанавливаем строку подключения к Базе Данных XXXX
            ODCAC.ConnectionString = "Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Registry Path=;Jet OLEDB:Database Locking Mode=1;Jet OLEDB:Database Password=<DATABASE_PASSWORD>;Data Source=" + fnNNS + ";Password=;Jet OLEDB:Engine Type=5;Jet OLEDB:Global Bulk Transactions=1;Provider=""Microsoft.Jet.OLEDB.4.0"";Jet OLEDB:System database=;Jet OLEDB:SFP=False;Extended Properties=;Mode=Share Deny None;Jet OLEDB:New Database Password=;Jet OLEDB:Create System Database=False;Jet OLEDB:Don't Copy Locale on Compact=False;Jet OLEDB:Compact Without Replica Repair=False;User ID=Admin;Jet OLEDB:Encrypt Database=False"

            ODDACA.SelectCommand = ODUCA
            ODUCA.Connection = ODCAC

            Try
                ODCAC.Open()
            Catch ex As Exception
                SaveToReport("Ошибка!", "00x08x13: " + ex.Message)
                GoTo Failed
            End Try

            '>>Формируем SQL-запрос
            ODDACA.SelectCommand.CommandText = "SELECT * FROM Main ORDER BY DatePay, CurrentRun, NumberPay"

            '>>Загружаем данные в таблицу
            dsCostAct.Clear()
            Try
                ODDACA.Fill(dsCostAct, "Main")
            Catch ex As Exception
                SaveToReport("Ошибка!", "00x08x14: " + ex.Message)
                ODCAC.Close()
                GoTo Failed
            End Try

            '>>В цикле начинаем заполнять значения
            intCount = dsCostAct.Tables("Main").Rows.Count - 1
            ' With no source rows, goes straight to label 1 and the companion tables are still
            ' created.
            If intCount = -1 Then GoTo 1
            For intCount = 0 To dsCostAct.Tables("Main").Rows.Count - 1
                ' Source columns 0 to 9 are read by position and assumed to follow the target
                ' column order listed here.
                strSQL = "INSERT INTO " + CStr(intIDInTable) + " (NumberPay, NamePay, TypePay, DatePay, SumPay, CurrentRun, LastOil, CarComments, PlusMinus, CheckCharts) VALUES ("
                strSQL = strSQL & dsCostAct.Tables("Main").Rows(intCount).Item(0) & ", "
                ODUC.Parameters.Clear()

                ' The parameter count varies per row: 4 normally, but 3 for Кредит/Лизинг, whose
                ' TypePay is a literal. The markers and AddWithValue calls must stay paired.
                Select Case dsCostAct.Tables("Main").Rows(intCount).Item(1).ToString
                    ' For these categories TypePay copies the name, and source column 2 is
                    ' ignored.
                    Case "Топливо", "ТО", "Мойка", "КАСКО", "ОСАГО", "ГринКард", "Штраф", "Омывайка"
                        strSQL = strSQL + "?, "
                        ODUC.Parameters.AddWithValue("@NamePay", dsCostAct.Tables("Main").Rows(intCount).Item(1).ToString)
                        strSQL = strSQL + "?, "
                        ODUC.Parameters.AddWithValue("@TypePay", dsCostAct.Tables("Main").Rows(intCount).Item(1).ToString)
                    Case "Парковка", "Ремонт", "Шиномонтаж", "Тюнинг"
                        strSQL = strSQL + "?, "
                        ODUC.Parameters.AddWithValue("@NamePay", dsCostAct.Tables("Main").Rows(intCount).Item(1).ToString)
                        strSQL = strSQL + "?, "
                        ODUC.Parameters.AddWithValue("@TypePay", dsCostAct.Tables("Main").Rows(intCount).Item(1).ToString)
                    Case "Кредит", "Лизинг"
                        strSQL = strSQL + "?, "
                        ODUC.Parameters.AddWithValue("@NamePay", dsCostAct.Tables("Main").Rows(intCount).Item(1).ToString)
                        strSQL = strSQL + "'Кредит/Лизинг', "
                    ' Any other name takes its type from source column 2.
                    Case Else
                        strSQL = strSQL + "?, "
                        ODUC.Parameters.AddWithValue("@NamePay", dsCostAct.Tables("Main").Rows(intCount).Item(1).ToString)
                        strSQL = strSQL + "?, "
                        ODUC.Parameters.AddWithValue("@TypePay", dsCostAct.Tables("Main").Rows(intCount).Item(2).ToString)
                End Select

                strSQL = strSQL + CStr(CDate(dsCostAct.Tables("Main").Rows(intCount).Item(3)).ToOADate).Replace(",", ".") + ", "
                ' Numbers, like the date's OLE number with a time part above, are converted with the
                ' current culture, which may use a comma. Jet SQL needs a dot, so "1234,5" becomes
                ' "1234.5".
                strSQL = strSQL + dsCostAct.Tables("Main").Rows(intCount).Item(4).ToString.Replace(",", ".") + ", "
                strSQL = strSQL + dsCostAct.Tables("Main").Rows(intCount).Item(5).ToString.Replace(",", ".") + ", "
                strSQL = strSQL + dsCostAct.Tables("Main").Rows(intCount).Item(6).ToString.Replace(",", ".") + ", "
                strSQL = strSQL + "?, "
                ODUC.Parameters.AddWithValue("@CarComments", dsCostAct.Tables("Main").Rows(intCount).Item(7).ToString)
                strSQL = strSQL + "?, "
                ODUC.Parameters.AddWithValue("@PlusMinus", dsCostAct.Tables("Main").Rows(intCount).Item(8).ToString)
                ' CheckCharts is concatenated as text, and a Boolean value goes in as True or
                ' False.
                strSQL = strSQL & dsCostAct.Tables("Main").Rows(intCount).Item(9) & ")"

                ODDA.UpdateCommand = ODUC
                ODDA.UpdateCommand.CommandText = strSQL
                ODDA.UpdateCommand.Connection = ODC

                '>>Запускаем SQL-запрос
                Try
                    ODDA.UpdateCommand.ExecuteNonQuery()
                Catch ex3 As Exception
                    ' A failing row is logged and skipped, and the loop goes on with the next row.
                    SaveToReport("Ошибка!", "00x08x15: " + ex3.Message)
                Finally
                    ODDA.UpdateCommand.Parameters.Clear()
                End Try

                ' Scales the row index to 0 to 100. With 11 rows the divisor is 10, so row 5 shows
                ' 50. Max(…,1) keeps a single-row import from dividing by zero.
                fProgress.pbProgress.Value = CInt(intCount * 100 / Math.Max(dsCostAct.Tables("Main").Rows.Count - 1, 1))
                fProgress.Refresh()
            Next intCount
        End If
1:
        '>>Стадия три - добавляем наследственные таблицы
        AddNewOther("LO" + CStr(intIDInTable))
        ' Companion tables take the car ID as a suffix, so ID 6 gives LO6 and LRP6.
        AddNewRegularPay("LRP" + CStr(intIDInTable))

        '>>Выполнение окончено!
        fProgress.lblProgress.Text = "Готово!"
        fProgress.pbProgress.Value = 100
        fProgress.Refresh()

        ' Set before LoadOptions runs, so the reload sees the flag already false.
        Me.NoCar = False
        LoadOptions()

        Me.tssbCars.Text = NC
        fProgress.Dispose()

        Try
            ' ODCAC is assigned only on the import path and is Nothing otherwise, so the close
            ' uses the same flag.
            If NewOrImport = False Then ODCAC.Close()
        Catch ex3 As Exception
            SaveToReport("Ошибка!", "00x08x16: " + ex3.Message)
        End Try

        '>>Возвращаем курсор в виде стрелки
        Me.Cursor = Cursors.Default
        Exit Sub

DropTable:
        ODDA.UpdateCommand.CommandText = "DROP TABLE " + CStr(intIDInTable)
        Try
            ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex3 As Exception
            SaveToReport("Ошибка!", "00x08x17: " + ex3.Message)
        End Try
Failed:
        ' Every failed step ends here, so the progress window and the wait cursor go.
        fProgress.Dispose()
        Me.Cursor = Cursors.Default
    End Sub
#End Region
End Class
