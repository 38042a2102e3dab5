' Manages the main window's database file and its list of sections. It opens the OLE DB connection
' and, if that fails, can restore from a backup copy. It reloads every list and window after a
' change, imports and exports the database file, and deletes a section's tables. Control runs
' mostly through ConnectionOpen, which sets the shared NoBase flag, and NewStartLoad, which checks
' the schema and then rebuilds options, the drop-down list, auto-opened windows and statistics, in
' that order. Before an fStatistics window is created, the shared fields CurrentCarTable,
' CurrentCarRow and CurrentCarName are set for the chosen section. Caught errors are appended to
' cs.err through SaveToReport.
Imports System.Data.OleDb
Partial Public Class mfMain
    Inherits System.Windows.Forms.Form

    '12-Соединение с базой данных
    Public Sub ConnectionOpen()
        ' NoBase is raised first so it stays True on every failing path; only a successful Open
        ' clears it, and callers such as AutoRunCars and tsbOpenDB_Click test it afterwards.
        NoBase = True
        Try
            ' The adapter's select command and the shared command are both tied to ODC before
            ' opening; the connection string is not set here, so ODC must already point at the
            ' database file.
            ODDA.SelectCommand = ODSC
            ODSC.Connection = ODC
            ODC.Open()
            NoBase = False
        Catch excep As Exception
            SaveToReport("Ошибка!", "00x02x00: " + excep.Message)
            Dim mesg As String
            mesg = "Не обнаружен (или поврежден) файл базы данных!" + vbNewLine + "Попытаться считать резервную копию автоматически?" + vbNewLine + excep.Message
            If MsgBox(mesg, _
                      MsgBoxStyle.YesNo, _
                      "Критическая ошибка") = MsgBoxResult.Yes Then
                Dim fe As Boolean
                ' The backup and main file names are relative, so they resolve against the
                ' process's current directory, unlike cs.err, which is built from
                ' Application.StartupPath.
                fe = IO.File.Exists("cs.bd.back")
                If fe = True Then
                    Try
                        Try
                            ' This overwrites the main file with the backup; if the copy fails,
                            ' the method returns with NoBase still True.
                            IO.File.Copy("cs.bd.back", "cs.bd", True)
                        Catch exp As Exception
                            SaveToReport("Ошибка!", "00x02x01: " + exp.Message)
                            mesg = "Не удалось использовать резервный файл базы данных!" + vbNewLine + _
                                    "Укажите путь к файлу с помощью кнопки" + vbNewLine + _
                                    "'Открыть базу данных...'."
                            MsgBox(mesg, _
                              MsgBoxStyle.Critical, _
                              "Критическая ошибка")
                            Exit Sub
                        End Try
                        ' The open is retried on the restored file; a failure here goes to the
                        ' outer catch, and NoBase stays True.
                        ODDA.SelectCommand = ODSC
                        ODSC.Connection = ODC
                        ODC.Open()
                        MsgBox("База данных считана успешно!", _
                      MsgBoxStyle.Information, _
                      "")
                        NoBase = False
                    Catch excepx As Exception
                        SaveToReport("Ошибка!", "00x02x02: " + excepx.Message)
                        mesg = "Не обнаружен (или поврежден) резервный файл базы данных!" + vbNewLine + _
                                   "Укажите путь к файлу с помощью кнопки" + vbNewLine + _
                                   "'Открыть базу данных...'." + vbNewLine + excepx.Message
                        MsgBox(mesg, MsgBoxStyle.Critical, "Критическая ошибка")
                    End Try
                Else
                    ' No backup exists to produce a new error, so the original open error is
                    ' logged.
                    SaveToReport("Ошибка!", "00x02x03: " + excep.Message)
                    mesg = "Не обнаружен (или поврежден) резервный файл базы данных!" + vbNewLine + _
                                   "Укажите путь к файлу с помощью кнопки" + vbNewLine + _
                                   "'Открыть базу данных...'."
                    MsgBox(mesg, MsgBoxStyle.Critical, "Критическая ошибка")
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' NewStartLoad rebuilds the whole UI from the database. If the schema check fails, the form is
    ''' disposed and the process ends. Later calls first close all MDI children.
    ''' </summary>
    Public Sub NewStartLoad() 'Новая загрузка программы
        ' ConvertDB is set True before the check and read right after it, so only CheckVerDataBase
        ' clearing it signals failure.
        ConvertDB = True
        CheckVerDataBase() '11-Проверка текущего размещения таблиц
        If ConvertDB = False Then  'Ошибка при проверке и обновлении БД
            MsgBox("Невозможно обновить базу данных!" + vbNewLine + _
                   "Подробности в файле cs.err", MsgBoxStyle.Critical, _
                   "Ошибка!")
            Me.Dispose()
            End
        End If

        ' LoadEndYN is False only before the first full load, so child windows are closed only on
        ' reloads such as after an import or a deletion.
        If LoadEndYN = False Then
        Else
Minimize:
            ' The upper bound is fixed when the loop starts, but MdiChildren shrinks as children
            ' are disposed. Once the index runs past the end, the exception jumps back to Minimize
            ' and the loop restarts. With 3 children: i=0 disposes one, i=1 disposes another, i=2
            ' throws with 1 left, and the restart disposes it.
            For i = 0 To Me.MdiChildren.Length - 1
                Try
                    Me.MdiChildren(i).Dispose()
                Catch ex As Exception
                    GoTo Minimize
                End Try

            Next
        End If

        ' Per its comment, LoadOptions fills dsOptions, and LoadListCars and AutoRunCars read its
        ' CarList table next, so this order must be kept.
        LoadSettings()  '13
        LoadOptions() '02-Считываение опций в таблицу 'dsOptions'
        LoadListCars() '03-Создание выпадающего списка
        AutoRunCars() '04-Автоматическое открытие окон
        MainStat() '05-Главная статистика
        'Сначала настройка все таб-файла, а потом свойства главной формы
        Me.WindowState = CType(WState, FormWindowState)

        ' The flag is raised only after loading, so tssbCars_ButtonClick ignores clicks raised
        ' while the load is in progress.
        LoadEndYN = True
        SetMiniTo(LOBMini) '08-Вкладки в нижней части панели задач
    End Sub

    Private Sub AutoRunCars()
        ' Without a database or with an empty section list there are no CarList rows to read.
        If NoBase = True Then Exit Sub
        If NoCar = True Then Exit Sub
        Dim ncol As Integer
        For ncol = 0 To dsOptions.Tables("CarList").Rows.Count - 1
            Try
                ' Every row with LoadCar True gets its own window. The current-section fields are
                ' overwritten per row, so after the loop they describe the last auto-opened
                ' section. An error on one row is logged and the loop goes on.
                If dsOptions.Tables("CarList").Rows(ncol).Item("LoadCar") = True Then
                    CurrentCarTable = dsOptions.Tables("CarList").Rows(ncol).Item("NCar")
                    CurrentCarRow = ncol
                    CurrentCarName = dsOptions.Tables("CarList").Rows(ncol).Item("NameCar")
                    ' The current-section fields are assigned just above, before this window is
                    ' created for that row.
                    Dim NewGraph As New fStatistics
                    NewGraph.MdiParent = Me
                    NewGraph.Show()
                    NewGraph.Focus()

                End If
            Catch excep As Exception
                SaveToReport("Ошибка!", "00x03x00: " + excep.Message)
            End Try
        Next
    End Sub

    Private Sub LoadListCars()

        '-Создание выпадающего списка
        If NoBase = True Then Exit Sub
        ' Clearing first keeps a reload from duplicating items.
        tssbCars.DropDownItems.Clear()
        If NoCar = True Then
            ' This caption is also checked in tssbCars_ButtonClick, where it stops the click from
            ' opening anything.
            tssbCars.Text = "Список пуст!"
        Else

            Dim ncol As Integer
            For ncol = 0 To dsOptions.Tables("CarList").Rows.Count - 1
                Try
                    With dsOptions.Tables("CarList").Rows(ncol)
                        ' Items carry only the NameCar text; LoadFormFromList later maps that text
                        ' back to a row by comparing names.
                        tssbCars.DropDownItems.Add(.Item("NameCar"))
                    End With
                Catch excep As Exception
                    SaveToReport("Ошибка!", "00x04x00: " + excep.Message)
                End Try

            Next

        End If
    End Sub

    Private Sub FocCurrCar()
    End Sub

    Private Sub tsmWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmWeb.Click
        Try
            System.Diagnostics.Process.Start("http://software-site.example/publ/3")
        Catch excep As Exception
            SaveToReport("Ошибка!", "00x16x00: " + excep.Message)
        End Try
    End Sub

    Private Sub tsbHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHelp.Click
        Dim HelpFName As String
        ' The help file is opened through the shell's file association; a missing file or missing
        ' handler is logged rather than shown.
        HelpFName = Application.StartupPath + "\Manual.rtf"

        Try
            System.Diagnostics.Process.Start(HelpFName)
        Catch excep As Exception
            SaveToReport("Ошибка!", "00x15x00: " + excep.Message)
        End Try
    End Sub

    Private Sub tsbAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAbout.Click
        fAbout.ShowDialog()
    End Sub

    Private Sub mfMain_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        SetMiniTo(LOBMini) '-Включает окна в панели задач
    End Sub

    Public Sub SaveToReport(ByVal txt As String, ByVal txtError As String)
        ' The log is appended in the system default encoding. The file is opened and closed on
        ' each call, so no handle is kept between entries.
        Dim rw As New IO.StreamWriter(Application.StartupPath + "\cs.err", True, System.Text.Encoding.Default)
        ' "Load" and "Unload" write session markers and ignore txtError. Any other txt writes a
        ' timestamped error line, shows the status-bar error label, disposes fProgress and resets
        ' the cursor.
        Select Case txt
            Case "Load"
                rw.WriteLine("*** Car's Statistics v." + CStr(My.Application.Info.Version.Major) + "." + CStr(My.Application.Info.Version.Minor) + " ***")
                rw.WriteLine("Начало сеанса: " + CStr(Date.Now))
            Case "Unload"
                rw.WriteLine("Конец сеанса: " + CStr(Date.Now) + vbNewLine)
            Case Else
                rw.WriteLine(CStr(Date.Now) + ": " + txtError)
                tsslErrors.Visible = True
                fProgress.Dispose()
                Cursor = Cursors.Default
        End Select


        rw.Flush()
        rw.Close()
    End Sub

    Private Sub CheckErrorFile()
        Dim fe As Boolean
        Dim Leng As String


        ' The whole log is read into memory. When it exceeds 999,999,000 characters, it is
        ' overwritten with a single clearing line.
        fe = IO.File.Exists(Application.StartupPath + "\cs.err")
        If fe = True Then
            Leng = IO.File.ReadAllText(Application.StartupPath + "\cs.err")
            If Leng.Length > 999999000 Then
                Dim rw1 As New IO.StreamWriter(Application.StartupPath + "\cs.err", False, System.Text.Encoding.Default)
                rw1.WriteLine("Очистка списка: " + CStr(Date.Now))
                rw1.Flush()
                rw1.Close()
            End If
        End If
    End Sub

    Private Sub tsslErrors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsslErrors.Click
        ' The error report is shown as an MDI child of this window.
        fErrorReport.MdiParent = Me
        fErrorReport.Show()

        fErrorReport.Focus()
    End Sub

    Private Sub tsbOpenDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbOpenDB.Click
        Dim txt As String
        Dim NoMess As Boolean
        ' With no database open there is nothing to lose, so the warning is skipped and there is
        ' no connection to close.
        If NoBase = True Then

        Else
            txt = "Все данные, не входящие в считываемую версию файла, будут потеряны!" + vbNewLine + "Продолжить?"

            NoMess = False

            If MsgBox(txt, MsgBoxStyle.YesNo, "Внимание!") <> MsgBoxResult.Yes Then Exit Sub
            ' Closing releases cs.bd so the copy below can overwrite it.
            ODC.Close()
        End If


        ' The loop repeats until a file opens. Cancel with no database returns. Cancel with a
        ' database reopens the current cs.bd, and NoMess suppresses the success message.
        Do
            With OFD
                .RestoreDirectory = True
                .InitialDirectory = Application.StartupPath
                .Filter = "DataBases|*.bd|BackUpDataBase|*.back"
                If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                    If NoBase = True Then Exit Sub
                    NoMess = True
                Else
                    ' The full path is compared; picking the working file itself would copy it
                    ' onto itself.
                    If .FileName = IO.Path.Combine(Application.StartupPath, "cs.bd") Then
                        MsgBox("Этот файл уже загружен!", MsgBoxStyle.Critical, "Ошибка!")
                        Continue Do
                    End If
                    Try
                        ' If the copy fails, control still falls through to ConnectionOpen, which
                        ' reopens whatever cs.bd is present.
                        IO.File.Copy(.FileName, "cs.bd", True)
                    Catch excep As Exception
                        SaveToReport("Ошибка!", "00x05x00: " + excep.Message)
                        txt = "Не удалось использовать указанный файл базы данных!"
                        MsgBox(txt, MsgBoxStyle.Critical, "Критическая ошибка")
                    End Try
                End If
            End With
            ConnectionOpen()
            ' NoBase, as set by ConnectionOpen, decides whether the chosen file was usable.
            If NoBase = False Then Exit Do
            MsgBox("Эта версия базы данных испорчена!", MsgBoxStyle.Critical, "Ошибка!")
        Loop


        Me.WindowState = FormWindowState.Minimized   '13 Сворачивание окна
        ' NewStartLoad closes every section window and rebuilds the lists from the newly opened
        ' file.
        NewStartLoad()

        If NoMess = False Then MsgBox("База данных считана успешно!", _
                      MsgBoxStyle.Information, _
                      "")
    End Sub

    Private Sub tsbSaveDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSaveDB.Click
        ' The connection is closed so the working file can be copied while it is not held open.
        ODC.Close()
        Dim txt As String
        Do
            With SFD
                .Filter = "DataBases|*.bd|BackUpDataBase|*.back"
                .InitialDirectory = Application.StartupPath
                ' Colons and slashes from the date text are replaced because they are not allowed
                ' in file names.
                .FileName = "cs_" + Format(Date.Now, "").Replace(":", "-").Replace("/", "-") + "_" + ".bd"
                ' Cancel skips the copy but still jumps to Reconnect, because the connection was
                ' closed above.
                If .ShowDialog = Windows.Forms.DialogResult.Cancel Then GoTo Reconnect
                ' Saving onto the working file is refused, and the dialog is shown again.
                If .FileName = IO.Path.Combine(Application.StartupPath, "cs.bd") Then
                    MsgBox("Нельзя записать файл сам в себя!", MsgBoxStyle.Critical, "Ошибка!")
                Else
                    Exit Do
                End If
            End With
        Loop
        Try
            IO.File.Copy("cs.bd", SFD.FileName, True)
            MsgBox("База данных сохранена успешно!", MsgBoxStyle.Information, "")
        Catch excep As Exception
            SaveToReport("Ошибка!", "00x06x00: " + excep.Message)
            txt = "Не удалось сохранить файл базы данных!"
            MsgBox(txt, MsgBoxStyle.Critical, "Критическая ошибка")
        End Try
Reconnect:
        ' Every exit path from the save dialog ends here, so the closed connection is always
        ' reopened.
        ConnectionOpen()
        If NoBase = True Then
            MsgBox("Эта версия базы данных испорчена!", MsgBoxStyle.Critical, "Ошибка!")
        Else
            Me.Focus()
        End If
    End Sub

    Private Sub tscbChoiceCar_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscbChoiceCar.SelectedIndexChanged
    End Sub


    Private Sub tssbCars_DropDownItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tssbCars.DropDownItemClicked
        ' Clearing every image first leaves exactly one item marked with Node1.
        For i = 0 To Me.tssbCars.DropDownItems.Count - 1
            Try
                Me.tssbCars.DropDownItems(i).Image = Nothing
            Catch

            End Try
        Next
        Me.tssbCars.Text = e.ClickedItem.Text
        e.ClickedItem.Image = My.Resources.Node1
        ' This raises ButtonClick, so picking an item opens its section just as a button press
        ' would.
        tssbCars.PerformButtonClick()

    End Sub

    Private Sub tssbCars_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tssbCars.ButtonClick
        If LoadEndYN = False Then Exit Sub

        ' These sentinel captions name no section, so no window is opened.
        If tssbCars.Text = "Список пуст!" Or tssbCars.Text = "Разделы" Then Exit Sub
        LoadFormFromList(tssbCars.Text)

    End Sub

    ''' <summary>
    ''' LoadFormFromList scans all rows for a NameCar equal to txtC. With duplicate names the last
    ''' match wins; with no match the current-section fields keep their earlier values. MainStat
    ''' then runs before any window is activated or created.
    ''' </summary>
    Public Sub LoadFormFromList(ByVal txtC As String)
        Dim WId As fStatistics
        'поиск в списке таблицы КАра, если наименование = тексту в листе и определяем таблицу

        For i = 0 To dsOptions.Tables("CarList").Rows.Count - 1  ' с какой таблицей работаем
            If (txtC = dsOptions.Tables("CarList").Rows(i).Item("NameCar")) Then
                CurrentCarTable = dsOptions.Tables("CarList").Rows(i).Item("NCar")
                CurrentCarRow = i
                CurrentCarName = dsOptions.Tables("CarList").Rows(i).Item("NameCar")
            End If
        Next
        MainStat()

        'проверяем открыта ли форма
        For i = 0 To Me.MdiChildren.Length - 1
            ' A window titled with the car name already exists, so it is activated instead of a
            ' second window.
            If Me.MdiChildren(i).Text = txtC Then
                Me.MdiChildren(i).Activate()
                Exit Sub
            End If
        Next

        ' A new window is created only when no open child carries the section's name.
        WId = New fStatistics
        WId.MdiParent = Me
        WId.Show()
        WId.Focus()
    End Sub

    Private Sub tsbDeleteCar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDeleteCar.Click
        ' The loop finds the window for the captioned section.
        For i = 0 To Me.MdiChildren.Length - 1
            If Me.MdiChildren(i).Text = tssbCars.Text Then
                Me.MdiChildren(i).Focus()
            End If
        Next i

        'спросить у юзера, если согл: ОК
        Dim txt As String
        Try
            txt = tssbCars.Text
        Catch excep As Exception
            SaveToReport("Ошибка!", "00x07x00: " + excep.Message)
            Exit Sub
        End Try

        If MessageBox.Show("Удалить раздел " + txt + "?", "Удаление раздела...", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub


            'удаляем 3 таблицы соотетствующие именам
        End If

        ' Tables are dropped only when a window titled with the captioned section is open;
        ' otherwise the loop ends without changes and NewStartLoad just reloads.
        For i = 0 To Me.MdiChildren.Length - 1
            If Me.MdiChildren(i).Text = tssbCars.Text Then
                'dispose(формы)

                ODDA.UpdateCommand = ODUC
                ' The three tables are named from CurrentCarTable: the bare name, then with the LO
                ' and LRP prefixes. A failure on any drop is logged and returns before the CarList
                ' row is removed.
                ODDA.UpdateCommand.CommandText = "DROP TABLE " & CurrentCarTable
                ODDA.UpdateCommand.Connection = ODC
                Try
                    ODDA.UpdateCommand.ExecuteNonQuery()
                Catch excep As Exception
                    SaveToReport("Ошибка!", "00x07x01: " + excep.Message)
                    Exit Sub
                End Try
                'удалить запись в списке

                ODDA.UpdateCommand = ODUC
                ODDA.UpdateCommand.CommandText = "DROP TABLE LO" & CurrentCarTable
                ODDA.UpdateCommand.Connection = ODC
                Try
                    ODDA.UpdateCommand.ExecuteNonQuery()
                Catch excep As Exception
                    SaveToReport("Ошибка!", "00x07x02: " + excep.Message)
                    Exit Sub
                End Try

                ODDA.UpdateCommand = ODUC
                ODDA.UpdateCommand.CommandText = "DROP TABLE LRP" & CurrentCarTable
                ODDA.UpdateCommand.Connection = ODC
                Try
                    ODDA.UpdateCommand.ExecuteNonQuery()
                Catch excep As Exception
                    SaveToReport("Ошибка!", "00x07x02: " + excep.Message)
                    Exit Sub
                End Try


                ODDA.UpdateCommand = ODUC
                ' The section name is passed as a positional parameter. Parameters are cleared
                ' before and after because ODUC is shared by the earlier DROP commands.
                ODDA.UpdateCommand.CommandText = "DELETE FROM CarList WHERE NameCar = ?"
                ODDA.UpdateCommand.Parameters.Clear()
                ODDA.UpdateCommand.Parameters.AddWithValue("NameCar", tssbCars.Text)
                ODDA.UpdateCommand.Connection = ODC
                Try
                    ODDA.UpdateCommand.ExecuteNonQuery()
                Catch excep As Exception
                    SaveToReport("Ошибка!", "00x07x03: " + excep.Message)
                End Try
                ODDA.UpdateCommand.Parameters.Clear()

                ' The section's window is disposed once its records are gone, and Exit For stops
                ' the scan.
                Me.MdiChildren(i).Dispose()
                Exit For
            End If
        Next i
        ' The reload rebuilds the drop-down and statistics without the deleted section.
        NewStartLoad()
    End Sub

    Private Sub tsbNewCar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNewCar.Click
        NewOrImport = True
        ' fNewCar is modal, so MainStat and the button click run only after it closes. The click
        ' opens whatever section the caption names, or nothing for a sentinel caption.
        fNewCar.ShowDialog()
        'новое ст-окно
        'выбор списка и внедрение
        MainStat()
        tssbCars.PerformButtonClick()
    End Sub
End Class
