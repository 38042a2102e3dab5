' Builds the Jet database tables for a car's expense categories and regular payments, and keeps
' the main form's toolbar, MDI layout and two mini charts in step with the current database and
' car state. AddNewOther and AddNewRegularPay both run their DDL through the shared
' ODDA.UpdateCommand, set to ODUC on connection ODC, and report progress through fProgress as
' numbered stages. The flags NoBase, NoCar, NewOrImport, LoadEndYN and ConvertDB are shared with
' the rest of the form. LoadOptions sets NoCar, MainStat reads it to choose which toolbar buttons
' are enabled, and MiniChoice reads it before redrawing the charts.
Option Strict Off

Imports System.Data.OleDb
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class mfMain
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

    ''' <summary>
    ''' Creates the category table TN for a car, then adds an OtherName text column and an
    ''' OtherCheck logical column. On import it copies the user's own categories from the source
    ''' database into that table. Each DDL step logs a numbered error and returns at once, so a
    ''' failure can leave a table that was only partly built.
    ''' </summary>
    Sub AddNewOther(ByVal TN As String)
        Dim I As Integer
        'Запись названий остальных расходов
        fProgress.lblProgress.Text = "Стадия 3 из 5. Пожалуйста, подождите..."
        fProgress.pbProgress.Value = 0
        fProgress.Refresh()
        fProgress.pbProgress.Value = 30
        fProgress.Refresh()
        ' The table is created first and its columns are added one at a time by the ALTER
        ' statements below. TN is joined straight into the SQL, so it must already be a valid Jet
        ' table name.
        Dim SQL As String = "CREATE TABLE " & TN
        ' The adapter's UpdateCommand is reused only as a holder for ODUC. ExecuteNonQuery runs on
        ' ODC, which must already be open.
        ODDA.UpdateCommand = ODUC
        ODDA.UpdateCommand.CommandText = SQL
        ODDA.UpdateCommand.Connection = ODC
        Try
            ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex As Exception
            SaveToReport("Ошибка!", "00x09x00: " & ex.Message)
            Exit Sub
        End Try
        'At this part I need complete table with all necessary checks and columns!
        fProgress.pbProgress.Value = 60
        fProgress.Refresh()
        SQL = "ALTER TABLE " & TN & " ADD OtherName Varchar NULL"
        ODDA.UpdateCommand = ODUC
        ODDA.UpdateCommand.CommandText = SQL
        ODDA.UpdateCommand.Connection = ODC
        Try
            ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex As Exception
            SaveToReport("Ошибка!", "00x09x01: " & ex.Message)
            Exit Sub
        End Try
        fProgress.pbProgress.Value = 90
        fProgress.Refresh()
        SQL = "ALTER TABLE " & TN & " ADD OtherCheck Logical"
        ODDA.UpdateCommand = ODUC
        ODDA.UpdateCommand.CommandText = SQL
        ODDA.UpdateCommand.Connection = ODC
        Try
            ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex As Exception
            SaveToReport("Ошибка!", "00x09x02: " & ex.Message)
            Exit Sub
        End Try
        'Вставляется запись в свежесозданную таблицу стандартного списка статей расхода!
        If NewOrImport = True Then
            'Nothing. We in "New car" window now!
        Else
            fProgress.lblProgress.Text = "Стадия 4 из 5. Пожалуйста, подождите..."
            fProgress.pbProgress.Value = 0
            fProgress.Refresh()
            ' A separate connection is used for the import source file, so ODC stays pointed at
            ' the target database for the inserts.
            Dim ODCLOCAL As New OleDbConnection
            Dim ODDALOCAL As New OleDbDataAdapter
            Dim ODUCLOCAL As New OleDbCommand
            Dim dsLISTOfOther As New DataSet
            ' Opens the file chosen in tsbImportDB_Click (fnNNS) as a Jet 4.0 database in shared
            ' mode.
            ODCLOCAL.ConnectionString = "Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Registry Path=;Jet OLEDB:Database Locking Mode=1;Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER;Data Source=" & fnNNS & ";Password=;Jet OLEDB:Engine Type=5;Jet OLEDB:Global Bulk Transactions=1;Provider=""Microsoft.Jet.OLEDB.4.0"";Jet OLEDB:System database=;Jet OLEDB:SFP=False;Extended Properties=;Mode=Share Deny None;Jet OLEDB:New Database Password=;Jet OLEDB:Create System Database=False;Jet OLEDB:Don't Copy Locale on Compact=False;Jet OLEDB:Compact Without Replica Repair=False;User ID=Admin;Jet OLEDB:Encrypt Database=False"
            ODDALOCAL.SelectCommand = ODUCLOCAL
            ODUCLOCAL.Connection = ODCLOCAL
            Try
                ODCLOCAL.Open()
            Catch ex As Exception
                SaveToReport("Ошибка!", "00x09x03: " & ex.Message)
                Exit Sub
            End Try
            ODDALOCAL.SelectCommand.CommandText = "SELECT * FROM ListOfOther ORDER BY OtherName"
            dsLISTOfOther.Clear()
            Try
                ODDALOCAL.Fill(dsLISTOfOther, "ListOfOther")
            Catch ex As Exception
                SaveToReport("Ошибка!", "00x09x04: " & ex.Message)
                ODCLOCAL.Close()
                Exit Sub
            End Try
            I = dsLISTOfOther.Tables.Item("ListOfOther").Rows.Count - 1
            If I = -1 Then
                'Nothing if table does not contains rows =)
            Else
                For I = 0 To dsLISTOfOther.Tables.Item("ListOfOther").Rows.Count - 1
                    ' Column 0 is taken as the category name. The fourteen names in the Case
                    ' branches fall through with no action, so only names outside that list are
                    ' copied.
                    Select Case dsLISTOfOther.Tables.Item("ListOfOther").Rows(I)(0).ToString
                        Case "Топливо"
                        Case "ТО"
                        Case "Мойка"
                        Case "КАСКО"
                        Case "ОСАГО"
                        Case "ГринКард"
                        Case "Штраф"
                        Case "Омывайка"
                        Case "Парковка"
                        Case "Ремонт"
                        Case "Шиномонтаж"
                        Case "Тюнинг"
                        Case "Кредит"
                        Case "Лизинг"
                        Case Else
                            ' The ? markers are positional: OleDb binds parameters in the order
                            ' they are added, not by the @ names, so OtherName must stay before
                            ' OtherCheck.
                            SQL = "INSERT INTO " & TN
                            SQL = SQL & " (OtherName, OtherCheck) VALUES ("
                            SQL = SQL & "?, "
                            SQL = SQL & "?)"
                            ODDA.UpdateCommand = ODUC
                            ODDA.UpdateCommand.CommandText = SQL
                            ODDA.UpdateCommand.Connection = ODC
                            ' ODUC is shared with other commands, so it is cleared before binding
                            ' to drop any parameters left from earlier use.
                            ODDA.UpdateCommand.Parameters.Clear()
                            ODDA.UpdateCommand.Parameters.AddWithValue("@OtherName", dsLISTOfOther.Tables.Item("ListOfOther").Rows(I)(0))
                            ' Column 1 of the source row is used as the OtherCheck value.
                            ODDA.UpdateCommand.Parameters.AddWithValue("@OtherCheck", dsLISTOfOther.Tables.Item("ListOfOther").Rows(I)(1))
                            Try
                                ODDA.UpdateCommand.ExecuteNonQuery()
                            Catch ex As Exception
                                ' A failed insert is logged but the loop goes on, so the other
                                ' categories are still copied.
                                SaveToReport("Ошибка!", "00x09x05: " & ex.Message)
                            End Try
                            ODDA.UpdateCommand.Parameters.Clear()
                    End Select
1:
                    ' Progress is I*100/(rows-1). With 5 rows, row I=2 gives 200/4 = 50, and the
                    ' last row gives 100. With a single row the divisor would be zero, so that
                    ' case sets 100 directly.
                    If dsLISTOfOther.Tables.Item("ListOfOther").Rows.Count > 1 Then
                        fProgress.pbProgress.Value = CInt((I * 100) / (dsLISTOfOther.Tables.Item("ListOfOther").Rows.Count - 1))
                    Else
                        fProgress.pbProgress.Value = 100
                    End If
                    fProgress.Refresh()
                Next
            End If
            ' The source connection is closed on the normal path and when Fill fails. If the open
            ' itself fails, no connection was opened, so there is nothing to close.
            ODCLOCAL.Close()
        End If
    End Sub

    ''' <summary>
    ''' Creates the regular-payments table TN and adds its columns one ALTER at a time, in a fixed
    ''' order. Any failure sets ConvertDB to False, logs a code from 00x17x00 upward and stops, so
    ''' the caller can tell the conversion did not finish.
    ''' </summary>
    Sub AddNewRegularPay(ByVal TN As String)
        'Здесь, нужно создать таблицу для регулярных платежей с полями
        '"NumberRPay", "RPayName", "StartRPay", "EndRPay ", "PeriodRPay", 
        '"SummRPay", "CommRPay", "AutoRPay", "ActiveRPay"
        '"LastDateRPay" - дата последнего платежа, нужна для авто-платежей, если пропуск > 1 платеж от сегодняшней данной - добавлять все пропущенные платежы в таблицу расходов с автоматическим кодировщиком в комментарии
        fProgress.lblProgress.Text = "Стадия 5 из 5. Пожалуйста, подождите..."
        fProgress.pbProgress.Value = 0
        fProgress.Refresh()
        ' The bar goes up about 10 points per column, so the user sees movement during the stage.
        fProgress.pbProgress.Value = 10
        fProgress.Refresh()
        Dim SQL As String = "CREATE TABLE " & TN
        ODDA.UpdateCommand = ODUC
        ODDA.UpdateCommand.CommandText = SQL
        ODDA.UpdateCommand.Connection = ODC
        Try
            ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex As Exception
            ' ConvertDB is the shared success flag for the conversion. It is only set to False
            ' here and never back to True.
            ConvertDB = False
            SaveToReport("Ошибка!", "00x17x00: " & ex.Message)
            Exit Sub
        End Try
        'At this part I need complete table with all necessary checks and columns!
        fProgress.pbProgress.Value = 20
        fProgress.Refresh()
        'NumberRPay
        SQL = "ALTER TABLE " & TN & " ADD NumberRPay Int"
        ODDA.UpdateCommand = ODUC
        ODDA.UpdateCommand.CommandText = SQL
        ODDA.UpdateCommand.Connection = ODC
        Try
            ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex As Exception
            ConvertDB = False
            SaveToReport("Ошибка!", "00x17x01: " & ex.Message)
            Exit Sub
        End Try
        'RPayName
        fProgress.pbProgress.Value = 30
        fProgress.Refresh()
        SQL = "ALTER TABLE " & TN & " ADD RPayName Varchar NULL"
        ODDA.UpdateCommand = ODUC
        ODDA.UpdateCommand.CommandText = SQL
        ODDA.UpdateCommand.Connection = ODC
        Try
            ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex As Exception
            ConvertDB = False
            SaveToReport("Ошибка!", "00x17x02: " & ex.Message)
            Exit Sub
        End Try
        'StartRPay
        fProgress.pbProgress.Value = 40
        fProgress.Refresh()
        SQL = "ALTER TABLE " & TN & " ADD StartRPay Date"
        ODDA.UpdateCommand = ODUC
        ODDA.UpdateCommand.CommandText = SQL
        ODDA.UpdateCommand.Connection = ODC
        Try
            ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex As Exception
            ConvertDB = False
            SaveToReport("Ошибка!", "00x17x03: " & ex.Message)
            Exit Sub
        End Try
        'EndRPay
        fProgress.pbProgress.Value = 50
        fProgress.Refresh()
        SQL = "ALTER TABLE " & TN & " ADD EndRPay Date"
        ODDA.UpdateCommand = ODUC
        ODDA.UpdateCommand.CommandText = SQL
        ODDA.UpdateCommand.Connection = ODC
        Try
            ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex As Exception
            ConvertDB = False
            SaveToReport("Ошибка!", "00x17x04: " & ex.Message)
            Exit Sub
        End Try
        'PeriodRPay
        fProgress.pbProgress.Value = 60
        fProgress.Refresh()
        SQL = "ALTER TABLE " & TN & " ADD PeriodRPay Varchar NULL"
        ODDA.UpdateCommand = ODUC
        ODDA.UpdateCommand.CommandText = SQL
        ODDA.UpdateCommand.Connection = ODC
        Try
            ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex As Exception
            ConvertDB = False
            SaveToReport("Ошибка!", "00x17x05: " & ex.Message)
            Exit Sub
        End Try
        'SummRPay
        fProgress.pbProgress.Value = 70
        fProgress.Refresh()
        SQL = "ALTER TABLE " & TN & " ADD SummRPay Int"
        ODDA.UpdateCommand = ODUC
        ODDA.UpdateCommand.CommandText = SQL
        ODDA.UpdateCommand.Connection = ODC
        Try
            ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex As Exception
            ConvertDB = False
            SaveToReport("Ошибка!", "00x17x06: " & ex.Message)
            Exit Sub
        End Try
        'CommRPay
        fProgress.pbProgress.Value = 80
        fProgress.Refresh()
        SQL = "ALTER TABLE " & TN & " ADD CommRPay Varchar NULL"
        ODDA.UpdateCommand = ODUC
        ODDA.UpdateCommand.CommandText = SQL
        ODDA.UpdateCommand.Connection = ODC
        Try
            ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex As Exception
            ConvertDB = False
            SaveToReport("Ошибка!", "00x17x07: " & ex.Message)
            Exit Sub
        End Try
        'AutoRPay
        fProgress.pbProgress.Value = 90
        fProgress.Refresh()
        SQL = "ALTER TABLE " & TN & " ADD AutoRPay Logical"
        ODDA.UpdateCommand = ODUC
        ODDA.UpdateCommand.CommandText = SQL
        ODDA.UpdateCommand.Connection = ODC
        Try
            ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex As Exception
            ConvertDB = False
            SaveToReport("Ошибка!", "00x17x08: " & ex.Message)
            Exit Sub
        End Try
        'ActiveRPay
        fProgress.pbProgress.Value = 95
        fProgress.Refresh()
        SQL = "ALTER TABLE " & TN & " ADD ActiveRPay Logical"
        ODDA.UpdateCommand = ODUC
        ODDA.UpdateCommand.CommandText = SQL
        ODDA.UpdateCommand.Connection = ODC
        Try
            ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex As Exception
            ConvertDB = False
            SaveToReport("Ошибка!", "00x17x09: " & ex.Message)
            Exit Sub
        End Try
        'LastDateRPay
        fProgress.pbProgress.Value = 100
        fProgress.Refresh()
        ' Per the header notes, LastDateRPay stores the date of the last payment. The
        ' automatic-payment logic uses it to find missed periods.
        SQL = "ALTER TABLE " & TN & " ADD LastDateRPay Date"
        ODDA.UpdateCommand = ODUC
        ODDA.UpdateCommand.CommandText = SQL
        ODDA.UpdateCommand.Connection = ODC
        Try
            ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex As Exception
            ConvertDB = False
            SaveToReport("Ошибка!", "00x17x10: " & ex.Message)
            Exit Sub
        End Try

        'TypeRPay
        SQL = "ALTER TABLE " & TN & " ADD TypeRPay Varchar NULL"
        ODDA.UpdateCommand = ODUC
        ODDA.UpdateCommand.CommandText = SQL
        ODDA.UpdateCommand.Connection = ODC
        Try
            ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex As Exception
            ConvertDB = False
            SaveToReport("Ошибка!", "00x17x11: " & ex.Message)
            Exit Sub
        End Try

        fProgress.pbProgress.Value = 100
        fProgress.Refresh()
    End Sub

    ''' <summary>
    ''' fDetails opens modeless, while the rename and options dialogs below open modal with
    ''' ShowDialog.
    ''' </summary>
    Private Sub tsbDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDetails.Click
        fDetails.Show()
    End Sub

    Private Sub tsbRenameCar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbRenameCar.Click
        fRenameCar.ShowDialog()
    End Sub

    ''' <summary>
    ''' Works out toolbar state in layers. It first enables every item, then disables the oil, run,
    ''' pipe and chart-save tools. Next it narrows the set for no database, no car, or an empty car
    ''' list. Last it sets the mini-chart panel to follow tsbMiniShow.
    ''' </summary>
    Private Sub MainStat()
        Dim I As Integer
        For I = 0 To tsMain.Items.Count - 1
            ' Each item is set inside its own Try, so an item that throws does not stop the rest
            ' from being enabled.
            Try
                tsMain.Items.Item(I).Enabled = True
            Catch ex As Exception
            End Try
        Next
        tsdbOil.Enabled = False
        tsdbRun.Enabled = False
        tsdbPipe.Enabled = False
        ChartSaveTool.Enabled = False
        If NoBase = True Then
            StatNoBase()
        Else
            If NoCar = True Then
                StatNoCar()
            Else
                ' The cars list may hold car data while showing empty text or the empty-list
                ' placeholder. In that case the actions that need a selected car are turned off.
                If tssbCars.Text = "" Or tssbCars.Text = "Список пуст!" Then
                    tsbDeleteCar.Enabled = False
                    tsbOptions.Enabled = False
                    tsbDetails.Enabled = False
                End If
            End If
        End If
1:
        ' StatNoBase and StatNoCar uncheck tsbMiniShow, so in those states this branch always
        ' hides the panel and disables the mini buttons.
        If tsbMiniShow.Checked = True Then
            tlpMain.Visible = True
            tsbLeftMini.Enabled = True
            tsbBottomMini.Enabled = True
        Else
            tlpMain.Visible = False
            tsbLeftMini.Enabled = False
            tsbBottomMini.Enabled = False
        End If
        ' About and Help are re-enabled last because StatNoBase and StatNoCar disable every
        ' toolbar item.
        tsbAbout.Enabled = True
        tsbHelp.Enabled = True
    End Sub

    ''' <summary>
    ''' Leaves only the open-database button usable and hides the mini-chart panel.
    ''' </summary>
    Private Sub StatNoBase()
        Dim I As Integer
        For I = 0 To tsMain.Items.Count - 1
            Try
                tsMain.Items.Item(I).Enabled = False
            Catch ex As Exception

            End Try
        Next
        tsbOpenDB.Enabled = True
        tsbMiniShow.Checked = False
        tsbLeftMini.Enabled = False
        tsbBottomMini.Enabled = False
        tlpMain.Visible = False
    End Sub

    ''' <summary>
    ''' Same as StatNoBase, but also allows importing and creating a car, because a database is
    ''' open.
    ''' </summary>
    Private Sub StatNoCar()
        Dim I As Integer
        For I = 0 To tsMain.Items.Count - 1
            Try
                tsMain.Items.Item(I).Enabled = False
            Catch ex As Exception

            End Try
        Next
        tsbOpenDB.Enabled = True
        tsbImportDB.Enabled = True
        tsbNewCar.Enabled = True
        tsbMiniShow.Checked = False
        tsbLeftMini.Enabled = False
        tsbBottomMini.Enabled = False
        tlpMain.Visible = False
    End Sub

    ''' <summary>
    ''' The filter shows only files named nns.bd. The chosen path goes into fnNNS, which AddNewOther
    ''' reads as its import source.
    ''' </summary>
    Private Sub tsbImportDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbImportDB.Click
        OFD.RestoreDirectory = True
        OFD.InitialDirectory = Application.StartupPath
        OFD.Filter = "NNS v.2.5|nns.bd"
        If OFD.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
        fnNNS = OFD.FileName
        ' Clearing NewOrImport before the new-car dialog makes AddNewOther copy the custom
        ' categories from the chosen file.
        NewOrImport = False
        fNewCar.ShowDialog()
        ' After the dialog closes, the toolbar is recomputed and the car-list button is clicked by
        ' code, so the new car's data loads.
        MainStat()
        tssbCars.PerformButtonClick()
    End Sub

    Private Sub tsbOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbOptions.Click
        fOptions.ShowDialog()
    End Sub

    ''' <summary>
    ''' Sets NoCar from the CarList table using the shared ODDA.SelectCommand, and fills dsOptions
    ''' as a side effect. It does nothing when no database is open. A read error counts the same as
    ''' an empty list: NoCar becomes True.
    ''' </summary>
    Sub LoadOptions()
        If NoBase = True Then Exit Sub
        ODDA.SelectCommand.CommandText = "SELECT * FROM CarList ORDER BY NCar"
        ' dsOptions is cleared first so that rows from an earlier call are not added twice.
        dsOptions.Clear()
        Try
            ODDA.Fill(dsOptions, "CarList")
        Catch ex As Exception
            SaveToReport("Ошибка!", "00x10x00: " & ex.Message)
            NoCar = True
            Exit Sub
        End Try
        Dim I As Integer = dsOptions.Tables.Item("CarList").Rows.Count - 1
        If I = -1 Then
            NoCar = True
        Else
            NoCar = False
        End If
    End Sub

    Private Sub tsbCascade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCascade.Click
        LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub tsbTileHorizontal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbTileHorizontal.Click
        LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub tsbTileVertical_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbTileVertical.Click
        LayoutMdi(MdiLayout.TileVertical)
    End Sub

    ''' <summary>
    ''' Redraws both mini charts from the series names stored in MiniOilData (left) and MiniKMData
    ''' (right). The Boolean passed to each routine picks which side is drawn. It then gives focus
    ''' back to the current car's statistics window. It does nothing when the panel is hidden,
    ''' loading has not finished, or there is no car.
    ''' </summary>
    Sub MiniChoice()
        If tsbMiniShow.Checked = False Then Exit Sub
        If LoadEndYN = False Then Exit Sub
        If NoCar = True Then Exit Sub

        Dim I As Integer

        'Левый график
        Select Case MiniOilData
            Case "Стоимость литра топлива"
                MiniOilPriceData(True)
                DrawMiniChart("цена за л.: ", True)
            Case "Залито литров на заправке"
                MiniOilQuantData(True)
                DrawMiniChart("л.: ", True)
            Case "Пробег на заправке"
                MiniRunOnFillData(True)
                DrawMiniChart("пробег: ", True)
            Case "Расход топлива"
                MiniOilRunData(True)
                DrawMiniChart("л./100 км.: ", True)
            Case "Cтоимость 1 км. пробега"
                MiniKMPriceData(True)
                DrawKMPrice(True)
        End Select
        'Правый график
        Select Case MiniKMData
            Case "Стоимость литра топлива"
                MiniOilPriceData(False)
                DrawMiniChart("цена за л.: ", False)
            Case "Залито литров на заправке"
                MiniOilQuantData(False)
                DrawMiniChart("л.: ", False)
            Case "Пробег на заправке"
                MiniRunOnFillData(False)
                DrawMiniChart("пробег: ", False)
            Case "Расход топлива"
                MiniOilRunData(False)
                DrawMiniChart("л./100 км.: ", False)
            Case "Cтоимость 1 км. пробега"
                MiniKMPriceData(False)
                DrawKMPrice(False)
        End Select

        ' The car's window is found by matching its caption to the selected car name.
        For I = 0 To MdiChildren.Length - 1
            If MdiChildren(I).Text = tssbCars.Text Then
                'Our car is child form is MDIChild!
                Exit For
            End If
        Next I
        If I = MdiChildren.Length Then
            'We do not have our car is child form is MDIChild!
            Exit Sub
        End If

1:
        ' The cast fails if the matching child is not an fStatistics, and FocusedItem is Nothing
        ' if no row was focused. Either error is swallowed, so the charts stay drawn even though
        ' focus is not restored.
        Try
            Dim NewChild As fStatistics = DirectCast(MdiChildren(I), fStatistics)
            NewChild.lvHistory.FocusedItem.EnsureVisible()
            NewChild.lvHistory.Focus()
            NewChild.Focus()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fits each mini chart, text box and label to the width of its panel, then redraws through
    ''' MiniChoice so the charts use the new size. It is skipped until loading has finished.
    ''' </summary>
    Private Sub ResizeMiniCharts()
        If LoadEndYN = False Then Exit Sub

        MiniChart1.Width = Panel1.Width
        tbOilPrice.Width = Panel1.Width
        lblMiniOilQ.Width = Panel1.Width

        MiniChart2.Width = Panel2.Width
        tbKMPrice.Width = Panel2.Width
        lblMiniKMQ.Width = Panel2.Width

        MiniChoice()
    End Sub
End Class
