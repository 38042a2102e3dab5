''' <summary>
''' Runs a startup database upgrade in a dialog placed under fSplash. The first butGo click reads
''' the Settings table and compares the version stored at row 23 with mfMain.CurrVerCS, then either
''' closes the dialog or calls UpdateDataBase19. UpdateDataBase19 copies the database file, inserts
''' whichever of settings rows 0 to 23 the table lacks by position, creates one table per car
''' through mfMain.AddNewRegularPay, and writes the current version. All data access goes through
''' objects shared on mfMain (ODDA, ODC, ODUC, dsTMP, dsOptions), and mfMain.ConvertDB holds both
''' the running success flag and the final outcome. Each step adds a status row to lvUpdateDB, and
''' butGo's caption decides which of its two actions the next click runs.
''' </summary>
Public Class fConvertDB
    ''' <summary>
    ''' Making fSplash the owner keeps this dialog in front of it. The top edge sits 2 pixels below
    ''' the owner's bottom edge: a form at Top 100 with Height 300 puts this dialog at Top 402, on
    ''' the same Left.
    ''' </summary>
    Private Sub fConvertDB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Owner = fSplash
        Me.Left = fSplash.Left
        Me.Top = fSplash.Top + fSplash.Height + 2
        ' These captions are the exact strings that butGo_Click matches in its Select Case. A
        ' change here must also be made there, or a click matches no Case and does nothing.
        butGo.Text = "Обновить базу данных!"
        butCancel.Text = "Ничего не делать!"

    End Sub

    ''' <summary>
    ''' This handler runs whatever the button's caption is, including "Закрыть программу" after a
    ''' successful upgrade, so every close clears ConvertDB first. End stops the program right here,
    ''' so nothing the caller would run after the dialog executes.
    ''' </summary>
    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        mfMain.ConvertDB = False
        End
    End Sub

    ''' <summary>
    ''' The caption acts as the dialog's state. "Обновить базу данных!" runs the version check.
    ''' "Запустить программу", which only a successful UpdateDataBase19 sets, closes the dialog.
    ''' </summary>
    Private Sub butGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butGo.Click
        Select Case butGo.Text
            Case "Обновить базу данных!" 'Запуск обновления БД!
                Dim k As Integer
                Dim _tmpStr19 As String

100:
                'Проверка настроек
                mfMain.txtQueries = "SELECT * FROM Settings ORDER BY NSettings"
                ' ODDA and dsTMP belong to mfMain and are shared with UpdateDataBase19, which
                ' clears dsTMP and refills it with the same query.
                mfMain.ODDA.SelectCommand.CommandText = mfMain.txtQueries
                ' Fill adds to whatever the table already holds. Clearing first keeps the row
                ' count and the row positions tested below to this query's result.
                mfMain.dsTMP.Clear()
                Try
                    mfMain.ODDA.Fill(mfMain.dsTMP, "Settings") 'Заполнение DataSet
                Catch ex As Exception
                    ' Each log entry carries a fixed code before the exception message. On this
                    ' early exit the buttons and caption stay as they were, so the dialog remains
                    ' open and another click repeats the whole check.
                    mfMain.SaveToReport("Ошибка!", "05x00x00: " & ex.Message)
                    mfMain.ConvertDB = False
                    Exit Sub
                End Try

                ' k is the index of the last row, so an empty Settings table gives -1.
                k = mfMain.dsTMP.Tables("Settings").Rows.Count - 1
                If k = -1 Then 'В настройках ничего нет - словил ошибку!!!
                    ' As with a failed read, both buttons stay usable and the caption is
                    ' unchanged, so the user can retry or end the program.
                    mfMain.SaveToReport("Ошибка!", "05x00x01: Не найдены настройки!")
                    mfMain.ConvertDB = False
                    Exit Sub
                Else
                    Try
                        ' Row 23 of the NSettings-ordered result holds the stored CurrVerCS (see
                        ' the insert for row 23). With 23 rows or fewer this indexer throws, and
                        ' the upgrade runs at once.
                        _tmpStr19 = mfMain.dsTMP.Tables("Settings").Rows(23)("ValueSettings").ToString
                    Catch ex As Exception
                        UpdateDataBase19()
                        Exit Sub
                    End Try

                    ' CDbl reads the stored text as a number under the current culture. For
                    ' example, stored text 2 against a CurrVerCS of 3 gives 2 < 3, which starts
                    ' the upgrade.
                    If CDbl(_tmpStr19) < mfMain.CurrVerCS Then
                        ' A stored version lower than CurrVerCS is upgraded. An equal or higher
                        ' version needs nothing, so the dialog closes.
                        UpdateDataBase19()
                    Else
                        ' ConvertDB is not changed on this path; the dialog closes with OK and no
                        ' upgrade step runs.
                        Me.DialogResult = DialogResult.OK : Me.Dispose()
                    End If
                End If

            Case "Запустить программу"
                ' Reached only after a successful UpdateDataBase19 changed the caption. Disposing
                ' the dialog lets the caller's startup continue. The answer ends the modal loop first;
                ' Mono leaves the other windows disabled after a dialog that is only disposed.
                Me.DialogResult = DialogResult.OK : Me.Dispose()

        End Select

    End Sub

    ''' <summary>
    ''' Performs the upgrade on the UI thread in a fixed order: backup copy, reconnect, settings
    ''' rows 0 to 23, per-car tables, then the version write. ConvertDB ends True only if every
    ''' settings insert and every table creation succeeded, and that value picks the final button
    ''' layout. After a failed backup or a failed settings read, the method returns with only
    ''' butCancel enabled, and butCancel ends the program.
    ''' </summary>
    Private Sub UpdateDataBase19()
        Dim TmpStr As String
        Dim k As Integer
        Dim _tmpStr19 As String

        ' Both buttons stay disabled while the connection is closed and the settings are being
        ' written, so End cannot run mid-step. They are enabled again in the final block after
        ' label 1, or the close button alone where a failed step returns early.
        Me.Cursor = Cursors.WaitCursor
        butCancel.Enabled = False
        butGo.Enabled = False

        'Сохраняю старую базу
        TmpStr = "Создание резервной копии базы данных"
        ' This is the status row for the backup. The blank second cell must be added now, because
        ' a new ListViewItem has only its first cell, and the copy result is later written into
        ' SubItems(1).
        Dim lvi As New ListViewItem(TmpStr)
        _tmpStr19 = ""
        lvi.SubItems.Add(_tmpStr19)
        ' Image indexes are used the same way throughout this method: 1 beside OK results, 4
        ' beside errors, 2 on rows still pending or needing no action, 3 on stage headers, and 0
        ' only on the final failure row.
        lvi.ImageIndex = 2
        Me.lvUpdateDB.Items.Add(lvi)
        ' The method runs on the UI thread without returning to the message loop. Refresh forces
        ' the new row to paint now rather than after the whole upgrade.
        Me.lvUpdateDB.Refresh()

        ' This connection is closed so the copy is made from a file that it is not holding open.
        ' It stays closed until ConnectionOpen below, or in the Catch of a failed copy.
        mfMain.ODC.Close()
        Try
            ' Both paths are relative, so they resolve against the process's current directory.
            ' Passing True overwrites an existing cs.bd.back, so only the copy from the latest run
            ' is kept.
            System.IO.File.Copy("cs.bd", "cs.bd.back", True)
            lvi.SubItems(1).Text = "OK (файл: cs.bd.back)"
            lvi.ImageIndex = 1
            Me.lvUpdateDB.Refresh()
        Catch ex As Exception
            ' The row keeps its text and only its cell and image change, so the list shows which
            ' step stopped the upgrade.
            lvi.SubItems(1).Text = "Ошибка!"
            lvi.ImageIndex = 4
            Me.lvUpdateDB.Refresh()
            ' On a failed copy nothing else runs. The status row stays at index 4, the upgrade is
            ' marked failed, the connection is opened again and only the close button comes back.
            mfMain.ConvertDB = False
            mfMain.ConnectionOpen()
            butCancel.Enabled = True : Me.Cursor = Cursors.Default
            Exit Sub
        End Try

        ' Every insert and update below is bound to ODC, which was closed for the copy, so
        ' reconnecting must come before any of them.
        mfMain.ConnectionOpen()

        ' This is the first stage header. Its "Старт" cell is never updated; the results of the
        ' settings checks are appended as separate rows after it.
        TmpStr = "Обновление базы данных"
        Dim lvi19 As New ListViewItem(TmpStr)
        _tmpStr19 = "Старт"
        lvi19.SubItems.Add(_tmpStr19)
        lvi19.ImageIndex = 3
        Me.lvUpdateDB.Items.Add(lvi19)
        Me.lvUpdateDB.Refresh()

        'Обновляю настройки
        'Если добавлялись временные настройки, то код ниже проверяет их наличие!

        mfMain.LOBMini = True

        ' These eight colors are set on mfMain before any row is checked, just like LOBMini above.
        ' After this method they hold these values even when rows 15 to 22 already exist, and the
        ' inserts for those rows store exactly these values.
        mfMain.cPenForOil = Color.LightSalmon
        mfMain.cPenForKM = Color.LightGreen
        mfMain.cPenForBack = Color.MidnightBlue
        mfMain.cPenForGrid = Color.MediumBlue
        mfMain.cPenForMax = Color.Firebrick
        mfMain.cPenForMin = Color.ForestGreen
        mfMain.cPenForZoom = Color.DodgerBlue
        mfMain.cPenForZero = Color.RoyalBlue

        ' dsTMP is cleared and refilled here rather than reused from butGo_Click, so the row
        ' positions tested below come from a read made after reconnecting.
        mfMain.dsTMP.Clear()
        mfMain.txtQueries = "SELECT * FROM Settings ORDER BY NSettings"
        mfMain.ODDA.SelectCommand.CommandText = mfMain.txtQueries
        Try
            mfMain.ODDA.Fill(mfMain.dsTMP, "Settings") 'Заполнение DataSet
        Catch ex As Exception
            ' After this return butGo stays disabled and the cursor is reset, so butCancel, which
            ' ends the program, is the only way out.
            mfMain.SaveToReport("Ошибка!", "05x01x24: " & ex.Message)
            mfMain.ConvertDB = False
            butCancel.Enabled = True : Me.Cursor = Cursors.Default
            Exit Sub
        End Try

        ' With no rows, none of the checks, inserts, table creation or the final block after label
        ' 1 runs. Only the report entry and ConvertDB record the outcome.
        k = mfMain.dsTMP.Tables("Settings").Rows.Count - 1
        If k = -1 Then 'В настройках ничего нет - словил ошибку!!!
            mfMain.SaveToReport("Ошибка!", "05x01x25: Невозможно записать настройки!")
            mfMain.ConvertDB = False
        Else
            ' ODUC becomes the adapter's UpdateCommand, and every statement below runs through it
            ' by overwriting its CommandText. Whatever text is set last in this method stays on
            ' ODUC afterwards.
            mfMain.ODDA.UpdateCommand = mfMain.ODUC
            Try
                ' A row counts as present by its position in the NSettings-ordered result, not by
                ' its NSettings value. With 20 rows, indexes 0 to 19 pass and 20 to 23 fail here
                ' and get inserted. The indexer throws when the index is past the last row, and
                ' only that exception leads to an insert. Rows past index 23 are never examined.
                ' Each lvi004 is declared inside its own Try or Catch block, which is why the same
                ' name can repeat block after block.
                _tmpStr19 = mfMain.dsTMP.Tables("Settings").Rows(0)("ValueSettings").ToString
                TmpStr = "Корректная запись в настройках (Line 0)"
                Dim lvi004 As New ListViewItem(TmpStr)
                _tmpStr19 = ""
                lvi004.SubItems.Add(_tmpStr19)
                lvi004.ImageIndex = 2
                Me.lvUpdateDB.Items.Add(lvi004)
            Catch ex As Exception
                Try
                    _tmpStr19 = "INSERT INTO Settings (NSettings, NameSettings, ValueSettings) VALUES ("
                    _tmpStr19 = _tmpStr19 & "0, 'LeftX', '-4')"
                    mfMain.ODDA.UpdateCommand.CommandText = _tmpStr19
                    mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()

                    TmpStr = "Восстановление записи в настройках (Line 0)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "ОК"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 1
                    Me.lvUpdateDB.Items.Add(lvi004)
                Catch ex2 As Exception
                    mfMain.SaveToReport("Ошибка!", "05x01x00: " & ex2.Message)
                    mfMain.ConvertDB = False
                    TmpStr = "Восстановление записи в настройках (Line 0)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "Ошибка!"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 4
                    Me.lvUpdateDB.Items.Add(lvi004)
                End Try
            End Try
            ' This scrolls the list so the newest row is in view, then repaints it. Every block
            ' ends this way so progress shows while the method is still running.
            Me.lvUpdateDB.EnsureVisible(Me.lvUpdateDB.Items.Count - 1)
            Me.lvUpdateDB.Refresh()

            Try
                ' With exactly one settings row, this is the first read that fails. This block and
                ' every later one then insert, 23 rows in all (NSettings 1 to 23).
                _tmpStr19 = mfMain.dsTMP.Tables("Settings").Rows(1)("ValueSettings").ToString
                TmpStr = "Корректная запись в настройках (Line 1)"
                Dim lvi004 As New ListViewItem(TmpStr)
                _tmpStr19 = ""
                lvi004.SubItems.Add(_tmpStr19)
                lvi004.ImageIndex = 2
                Me.lvUpdateDB.Items.Add(lvi004)
            Catch ex As Exception
                Try
                    ' The INSERT is a literal SQL string with each value in single quotes, so a
                    ' default value containing an apostrophe would end the literal early. TopY
                    ' gets the text -4, the same default as LeftX.
                    _tmpStr19 = "INSERT INTO Settings (NSettings, NameSettings, ValueSettings) VALUES ("
                    _tmpStr19 = _tmpStr19 & "1, 'TopY', '-4')"
                    mfMain.ODDA.UpdateCommand.CommandText = _tmpStr19
                    ' The command is bound to ODC on every insert, so it runs on the connection
                    ' reopened after the backup.
                    mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                    ' ExecuteNonQuery writes straight to the database, and dsTMP is not refilled.
                    ' Later blocks therefore still test the original snapshot, which stays
                    ' consistent because inserts only fill positions past its end.
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()

                    TmpStr = "Восстановление записи в настройках (Line 1)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "ОК"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 1
                    Me.lvUpdateDB.Items.Add(lvi004)
                Catch ex2 As Exception
                    ' The report code ends in the row index, here 05x01x01. A failed insert clears
                    ' ConvertDB, but the blocks after it still run; SettingsOK further down
                    ' carries this failure past the car loop.
                    mfMain.SaveToReport("Ошибка!", "05x01x01: " & ex2.Message)
                    mfMain.ConvertDB = False
                    TmpStr = "Восстановление записи в настройках (Line 1)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "Ошибка!"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 4
                    Me.lvUpdateDB.Items.Add(lvi004)
                End Try
            End Try
            Me.lvUpdateDB.EnsureVisible(Me.lvUpdateDB.Items.Count - 1)
            Me.lvUpdateDB.Refresh()

            Try
                ' A table of 2 rows fails first here, so NSettings 2 to 23 are inserted, 22 rows.
                ' WState gets the text 2.
                _tmpStr19 = mfMain.dsTMP.Tables("Settings").Rows(2)("ValueSettings").ToString
                TmpStr = "Корректная запись в настройках (Line 2)"
                Dim lvi004 As New ListViewItem(TmpStr)
                _tmpStr19 = ""
                lvi004.SubItems.Add(_tmpStr19)
                lvi004.ImageIndex = 2
                Me.lvUpdateDB.Items.Add(lvi004)
            Catch ex As Exception
                Try
                    _tmpStr19 = "INSERT INTO Settings (NSettings, NameSettings, ValueSettings) VALUES ("
                    _tmpStr19 = _tmpStr19 & "2, 'WState', '2')"
                    mfMain.ODDA.UpdateCommand.CommandText = _tmpStr19
                    mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()

                    TmpStr = "Восстановление записи в настройках (Line 2)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "ОК"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 1
                    Me.lvUpdateDB.Items.Add(lvi004)
                Catch ex2 As Exception
                    mfMain.SaveToReport("Ошибка!", "05x01x02: " & ex2.Message)
                    mfMain.ConvertDB = False
                    TmpStr = "Восстановление записи в настройках (Line 2)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "Ошибка!"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 4
                    Me.lvUpdateDB.Items.Add(lvi004)
                End Try
            End Try
            Me.lvUpdateDB.EnsureVisible(Me.lvUpdateDB.Items.Count - 1)
            Me.lvUpdateDB.Refresh()

            Try
                ' With 3 rows, the chain of inserts starts at this block and adds 21 rows.
                _tmpStr19 = mfMain.dsTMP.Tables("Settings").Rows(3)("ValueSettings").ToString
                TmpStr = "Корректная запись в настройках (Line 3)"
                Dim lvi004 As New ListViewItem(TmpStr)
                _tmpStr19 = ""
                lvi004.SubItems.Add(_tmpStr19)
                lvi004.ImageIndex = 2
                Me.lvUpdateDB.Items.Add(lvi004)
            Catch ex As Exception
                Try
                    _tmpStr19 = "INSERT INTO Settings (NSettings, NameSettings, ValueSettings) VALUES ("
                    ' An empty default is written as two adjacent quotes, which stores an empty
                    ' string in ValueSettings rather than NULL. Rows 5 and 7 do the same.
                    _tmpStr19 = _tmpStr19 & "3, 'tscb1', '')"
                    mfMain.ODDA.UpdateCommand.CommandText = _tmpStr19
                    mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()

                    TmpStr = "Восстановление записи в настройках (Line 3)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "ОК"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 1
                    Me.lvUpdateDB.Items.Add(lvi004)
                Catch ex2 As Exception
                    mfMain.SaveToReport("Ошибка!", "05x01x03: " & ex2.Message)
                    mfMain.ConvertDB = False
                    TmpStr = "Восстановление записи в настройках (Line 3)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "Ошибка!"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 4
                    Me.lvUpdateDB.Items.Add(lvi004)
                End Try
            End Try
            Me.lvUpdateDB.EnsureVisible(Me.lvUpdateDB.Items.Count - 1)
            Me.lvUpdateDB.Refresh()

            Try
                ' With 4 existing rows, this read throws and 20 inserts follow, NSettings 4
                ' through 23.
                _tmpStr19 = mfMain.dsTMP.Tables("Settings").Rows(4)("ValueSettings").ToString
                TmpStr = "Корректная запись в настройках (Line 4)"
                Dim lvi004 As New ListViewItem(TmpStr)
                _tmpStr19 = ""
                lvi004.SubItems.Add(_tmpStr19)
                lvi004.ImageIndex = 2
                Me.lvUpdateDB.Items.Add(lvi004)
            Catch ex As Exception
                Try
                    _tmpStr19 = "INSERT INTO Settings (NSettings, NameSettings, ValueSettings) VALUES ("
                    ' Flag defaults are stored as the text False or True, here and in rows 6 and
                    ' 10 to 14.
                    _tmpStr19 = _tmpStr19 & "4, 'tsb2', 'False')"
                    mfMain.ODDA.UpdateCommand.CommandText = _tmpStr19
                    mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()

                    TmpStr = "Восстановление записи в настройках (Line 4)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "ОК"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 1
                    Me.lvUpdateDB.Items.Add(lvi004)
                Catch ex2 As Exception
                    mfMain.SaveToReport("Ошибка!", "05x01x04: " & ex2.Message)
                    mfMain.ConvertDB = False
                    TmpStr = "Восстановление записи в настройках (Line 4)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "Ошибка!"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 4
                    Me.lvUpdateDB.Items.Add(lvi004)
                End Try
            End Try
            Me.lvUpdateDB.EnsureVisible(Me.lvUpdateDB.Items.Count - 1)
            Me.lvUpdateDB.Refresh()

            Try
                ' This block reaches its insert when the table holds 5 rows, and 19 rows are added
                ' from here on.
                _tmpStr19 = mfMain.dsTMP.Tables("Settings").Rows(5)("ValueSettings").ToString
                TmpStr = "Корректная запись в настройках (Line 5)"
                Dim lvi004 As New ListViewItem(TmpStr)
                _tmpStr19 = ""
                lvi004.SubItems.Add(_tmpStr19)
                lvi004.ImageIndex = 2
                Me.lvUpdateDB.Items.Add(lvi004)
            Catch ex As Exception
                Try
                    _tmpStr19 = "INSERT INTO Settings (NSettings, NameSettings, ValueSettings) VALUES ("
                    _tmpStr19 = _tmpStr19 & "5, 'tscb2', '')"
                    mfMain.ODDA.UpdateCommand.CommandText = _tmpStr19
                    mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()

                    TmpStr = "Восстановление записи в настройках (Line 5)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "ОК"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 1
                    Me.lvUpdateDB.Items.Add(lvi004)
                Catch ex2 As Exception
                    mfMain.SaveToReport("Ошибка!", "05x01x05: " & ex2.Message)
                    mfMain.ConvertDB = False
                    TmpStr = "Восстановление записи в настройках (Line 5)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "Ошибка!"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 4
                    Me.lvUpdateDB.Items.Add(lvi004)
                End Try
            End Try
            Me.lvUpdateDB.EnsureVisible(Me.lvUpdateDB.Items.Count - 1)
            Me.lvUpdateDB.Refresh()

            Try
                ' Index 6 exists only when at least 7 rows were read. With 6 rows, inserts begin
                ' here, 18 in all.
                _tmpStr19 = mfMain.dsTMP.Tables("Settings").Rows(6)("ValueSettings").ToString
                TmpStr = "Корректная запись в настройках (Line 6)"
                Dim lvi004 As New ListViewItem(TmpStr)
                _tmpStr19 = ""
                lvi004.SubItems.Add(_tmpStr19)
                lvi004.ImageIndex = 2
                Me.lvUpdateDB.Items.Add(lvi004)
            Catch ex As Exception
                Try
                    _tmpStr19 = "INSERT INTO Settings (NSettings, NameSettings, ValueSettings) VALUES ("
                    _tmpStr19 = _tmpStr19 & "6, 'tsb3', 'False')"
                    mfMain.ODDA.UpdateCommand.CommandText = _tmpStr19
                    mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()

                    TmpStr = "Восстановление записи в настройках (Line 6)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "ОК"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 1
                    Me.lvUpdateDB.Items.Add(lvi004)
                Catch ex2 As Exception
                    mfMain.SaveToReport("Ошибка!", "05x01x06: " & ex2.Message)
                    mfMain.ConvertDB = False
                    TmpStr = "Восстановление записи в настройках (Line 6)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "Ошибка!"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 4
                    Me.lvUpdateDB.Items.Add(lvi004)
                End Try
            End Try
            Me.lvUpdateDB.EnsureVisible(Me.lvUpdateDB.Items.Count - 1)
            Me.lvUpdateDB.Refresh()

            Try
                ' With 7 rows, the first insert is NSettings 7, followed by 16 more.
                _tmpStr19 = mfMain.dsTMP.Tables("Settings").Rows(7)("ValueSettings").ToString
                TmpStr = "Корректная запись в настройках (Line 7)"
                Dim lvi004 As New ListViewItem(TmpStr)
                _tmpStr19 = ""
                lvi004.SubItems.Add(_tmpStr19)
                lvi004.ImageIndex = 2
                Me.lvUpdateDB.Items.Add(lvi004)
            Catch ex As Exception
                Try
                    _tmpStr19 = "INSERT INTO Settings (NSettings, NameSettings, ValueSettings) VALUES ("
                    _tmpStr19 = _tmpStr19 & "7, 'tscb3', '')"
                    mfMain.ODDA.UpdateCommand.CommandText = _tmpStr19
                    mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()

                    TmpStr = "Восстановление записи в настройках (Line 7)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "ОК"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 1
                    Me.lvUpdateDB.Items.Add(lvi004)
                Catch ex2 As Exception
                    mfMain.SaveToReport("Ошибка!", "05x01x07: " & ex2.Message)
                    mfMain.ConvertDB = False
                    TmpStr = "Восстановление записи в настройках (Line 7)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "Ошибка!"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 4
                    Me.lvUpdateDB.Items.Add(lvi004)
                End Try
            End Try
            Me.lvUpdateDB.EnsureVisible(Me.lvUpdateDB.Items.Count - 1)
            Me.lvUpdateDB.Refresh()

            Try
                ' With 8 rows, the inserts begin at LeftMini, 16 rows in all.
                _tmpStr19 = mfMain.dsTMP.Tables("Settings").Rows(8)("ValueSettings").ToString
                TmpStr = "Корректная запись в настройках (Line 8)"
                Dim lvi004 As New ListViewItem(TmpStr)
                _tmpStr19 = ""
                lvi004.SubItems.Add(_tmpStr19)
                lvi004.ImageIndex = 2
                Me.lvUpdateDB.Items.Add(lvi004)
            Catch ex As Exception
                Try
                    _tmpStr19 = "INSERT INTO Settings (NSettings, NameSettings, ValueSettings) VALUES ("
                    ' The defaults for rows 8 and 9 are text with spaces and Cyrillic letters but
                    ' no apostrophe, so the single-quoted literal stays whole.
                    _tmpStr19 = _tmpStr19 & "8, 'LeftMini', 'Стоимость литра топлива')"
                    mfMain.ODDA.UpdateCommand.CommandText = _tmpStr19
                    mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()

                    TmpStr = "Восстановление записи в настройках (Line 8)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "ОК"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 1
                    Me.lvUpdateDB.Items.Add(lvi004)
                Catch ex2 As Exception
                    mfMain.SaveToReport("Ошибка!", "05x01x08: " & ex2.Message)
                    mfMain.ConvertDB = False
                    TmpStr = "Восстановление записи в настройках (Line 8)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "Ошибка!"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 4
                    Me.lvUpdateDB.Items.Add(lvi004)
                End Try
            End Try
            Me.lvUpdateDB.EnsureVisible(Me.lvUpdateDB.Items.Count - 1)
            Me.lvUpdateDB.Refresh()

            Try
                ' With 9 rows, 15 inserts run, the first being RightMini.
                _tmpStr19 = mfMain.dsTMP.Tables("Settings").Rows(9)("ValueSettings").ToString
                TmpStr = "Корректная запись в настройках (Line 9)"
                Dim lvi004 As New ListViewItem(TmpStr)
                _tmpStr19 = ""
                lvi004.SubItems.Add(_tmpStr19)
                lvi004.ImageIndex = 2
                Me.lvUpdateDB.Items.Add(lvi004)
            Catch ex As Exception
                Try
                    _tmpStr19 = "INSERT INTO Settings (NSettings, NameSettings, ValueSettings) VALUES ("
                    _tmpStr19 = _tmpStr19 & "9, 'RightMini', 'Cтоимость 1 км. пробега')"
                    mfMain.ODDA.UpdateCommand.CommandText = _tmpStr19
                    mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()

                    TmpStr = "Восстановление записи в настройках (Line 9)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "ОК"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 1
                    Me.lvUpdateDB.Items.Add(lvi004)
                Catch ex2 As Exception
                    mfMain.SaveToReport("Ошибка!", "05x01x09: " & ex2.Message)
                    mfMain.ConvertDB = False
                    TmpStr = "Восстановление записи в настройках (Line 9)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "Ошибка!"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 4
                    Me.lvUpdateDB.Items.Add(lvi004)
                End Try
            End Try
            Me.lvUpdateDB.EnsureVisible(Me.lvUpdateDB.Items.Count - 1)
            Me.lvUpdateDB.Refresh()

            Try
                ' Rows 10 to 14 default to the text True. A table of 10 rows gets all five plus
                ' rows 15 to 23, 14 inserts.
                _tmpStr19 = mfMain.dsTMP.Tables("Settings").Rows(10)("ValueSettings").ToString
                TmpStr = "Корректная запись в настройках (Line 10)"
                Dim lvi004 As New ListViewItem(TmpStr)
                _tmpStr19 = ""
                lvi004.SubItems.Add(_tmpStr19)
                lvi004.ImageIndex = 2
                Me.lvUpdateDB.Items.Add(lvi004)
            Catch ex As Exception
                Try
                    _tmpStr19 = "INSERT INTO Settings (NSettings, NameSettings, ValueSettings) VALUES ("
                    _tmpStr19 = _tmpStr19 & "10, 'CheckX', 'True')"
                    mfMain.ODDA.UpdateCommand.CommandText = _tmpStr19
                    mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()

                    TmpStr = "Восстановление записи в настройках (Line 10)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "ОК"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 1
                    Me.lvUpdateDB.Items.Add(lvi004)
                Catch ex2 As Exception
                    mfMain.SaveToReport("Ошибка!", "05x01x10: " & ex2.Message)
                    mfMain.ConvertDB = False
                    TmpStr = "Восстановление записи в настройках (Line 10)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "Ошибка!"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 4
                    Me.lvUpdateDB.Items.Add(lvi004)
                End Try
            End Try
            Me.lvUpdateDB.EnsureVisible(Me.lvUpdateDB.Items.Count - 1)
            Me.lvUpdateDB.Refresh()

            Try
                ' With 11 rows, inserts start with ChartsX, 13 rows in all.
                _tmpStr19 = mfMain.dsTMP.Tables("Settings").Rows(11)("ValueSettings").ToString
                TmpStr = "Корректная запись в настройках (Line 11)"
                Dim lvi004 As New ListViewItem(TmpStr)
                _tmpStr19 = ""
                lvi004.SubItems.Add(_tmpStr19)
                lvi004.ImageIndex = 2
                Me.lvUpdateDB.Items.Add(lvi004)
            Catch ex As Exception
                Try
                    _tmpStr19 = "INSERT INTO Settings (NSettings, NameSettings, ValueSettings) VALUES ("
                    _tmpStr19 = _tmpStr19 & "11, 'ChartsX', 'True')"
                    mfMain.ODDA.UpdateCommand.CommandText = _tmpStr19
                    mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()

                    TmpStr = "Восстановление записи в настройках (Line 11)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "ОК"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 1
                    Me.lvUpdateDB.Items.Add(lvi004)
                Catch ex2 As Exception
                    mfMain.SaveToReport("Ошибка!", "05x01x11: " & ex2.Message)
                    mfMain.ConvertDB = False
                    TmpStr = "Восстановление записи в настройках (Line 11)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "Ошибка!"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 4
                    Me.lvUpdateDB.Items.Add(lvi004)
                End Try
            End Try
            Me.lvUpdateDB.EnsureVisible(Me.lvUpdateDB.Items.Count - 1)
            Me.lvUpdateDB.Refresh()

            Try
                ' A failed read here means the table has 12 rows, and 12 inserts follow.
                _tmpStr19 = mfMain.dsTMP.Tables("Settings").Rows(12)("ValueSettings").ToString
                TmpStr = "Корректная запись в настройках (Line 12)"
                Dim lvi004 As New ListViewItem(TmpStr)
                _tmpStr19 = ""
                lvi004.SubItems.Add(_tmpStr19)
                lvi004.ImageIndex = 2
                Me.lvUpdateDB.Items.Add(lvi004)
            Catch ex As Exception
                Try
                    _tmpStr19 = "INSERT INTO Settings (NSettings, NameSettings, ValueSettings) VALUES ("
                    _tmpStr19 = _tmpStr19 & "12, 'MiniShow', 'True')"
                    mfMain.ODDA.UpdateCommand.CommandText = _tmpStr19
                    mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()

                    TmpStr = "Восстановление записи в настройках (Line 12)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "ОК"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 1
                    Me.lvUpdateDB.Items.Add(lvi004)
                Catch ex2 As Exception
                    mfMain.SaveToReport("Ошибка!", "05x01x12: " & ex2.Message)
                    mfMain.ConvertDB = False
                    TmpStr = "Восстановление записи в настройках (Line 12)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "Ошибка!"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 4
                    Me.lvUpdateDB.Items.Add(lvi004)
                End Try
            End Try
            Me.lvUpdateDB.EnsureVisible(Me.lvUpdateDB.Items.Count - 1)
            Me.lvUpdateDB.Refresh()

            Try
                ' With 13 rows, 11 settings are added, starting from CloseOrNot.
                _tmpStr19 = mfMain.dsTMP.Tables("Settings").Rows(13)("ValueSettings").ToString
                TmpStr = "Корректная запись в настройках (Line 13)"
                Dim lvi004 As New ListViewItem(TmpStr)
                _tmpStr19 = ""
                lvi004.SubItems.Add(_tmpStr19)
                lvi004.ImageIndex = 2
                Me.lvUpdateDB.Items.Add(lvi004)
            Catch ex As Exception
                Try
                    _tmpStr19 = "INSERT INTO Settings (NSettings, NameSettings, ValueSettings) VALUES ("
                    _tmpStr19 = _tmpStr19 & "13, 'CloseOrNot', 'True')"
                    mfMain.ODDA.UpdateCommand.CommandText = _tmpStr19
                    mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()

                    TmpStr = "Восстановление записи в настройках (Line 13)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "ОК"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 1
                    Me.lvUpdateDB.Items.Add(lvi004)
                Catch ex2 As Exception
                    mfMain.SaveToReport("Ошибка!", "05x01x13: " & ex2.Message)
                    mfMain.ConvertDB = False
                    TmpStr = "Восстановление записи в настройках (Line 13)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "Ошибка!"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 4
                    Me.lvUpdateDB.Items.Add(lvi004)
                End Try
            End Try
            Me.lvUpdateDB.EnsureVisible(Me.lvUpdateDB.Items.Count - 1)
            Me.lvUpdateDB.Refresh()

            Try
                ' With 14 rows present, LeftOrBottom and the nine rows after it are inserted.
                _tmpStr19 = mfMain.dsTMP.Tables("Settings").Rows(14)("ValueSettings").ToString
                TmpStr = "Корректная запись в настройках (Line 14)"
                Dim lvi004 As New ListViewItem(TmpStr)
                _tmpStr19 = ""
                lvi004.SubItems.Add(_tmpStr19)
                lvi004.ImageIndex = 2
                Me.lvUpdateDB.Items.Add(lvi004)
            Catch ex As Exception
                Try
                    _tmpStr19 = "INSERT INTO Settings (NSettings, NameSettings, ValueSettings) VALUES ("
                    _tmpStr19 = _tmpStr19 & "14, 'LeftOrBottom', 'True')"
                    mfMain.ODDA.UpdateCommand.CommandText = _tmpStr19
                    mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()

                    TmpStr = "Восстановление записи в настройках (Line 14)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "ОК"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 1
                    Me.lvUpdateDB.Items.Add(lvi004)
                Catch ex2 As Exception
                    mfMain.SaveToReport("Ошибка!", "05x01x14: " & ex2.Message)
                    mfMain.ConvertDB = False
                    TmpStr = "Восстановление записи в настройках (Line 14)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "Ошибка!"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 4
                    Me.lvUpdateDB.Items.Add(lvi004)
                End Try
            End Try
            Me.lvUpdateDB.EnsureVisible(Me.lvUpdateDB.Items.Count - 1)
            Me.lvUpdateDB.Refresh()

            Try
                ' Rows 15 to 22 store the pen colors. With 15 rows, all eight are inserted
                ' together with row 23.
                _tmpStr19 = mfMain.dsTMP.Tables("Settings").Rows(15)("ValueSettings").ToString
                TmpStr = "Корректная запись в настройках (Line 15)"
                Dim lvi004 As New ListViewItem(TmpStr)
                _tmpStr19 = ""
                lvi004.SubItems.Add(_tmpStr19)
                lvi004.ImageIndex = 2
                Me.lvUpdateDB.Items.Add(lvi004)
            Catch ex As Exception
                Try
                    _tmpStr19 = "INSERT INTO Settings (NSettings, NameSettings, ValueSettings) VALUES ("
                    ' ToArgb gives the color as a signed 32-bit integer, written as decimal text.
                    ' LightSalmon, set above, is ARGB FF FF A0 7A, so this row stores -24454.
                    _tmpStr19 = _tmpStr19 & "15, 'cPenForOil', '" & mfMain.cPenForOil.ToArgb & "')"
                    mfMain.ODDA.UpdateCommand.CommandText = _tmpStr19
                    mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()

                    TmpStr = "Восстановление записи в настройках (Line 15)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "ОК"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 1
                    Me.lvUpdateDB.Items.Add(lvi004)
                Catch ex2 As Exception
                    mfMain.SaveToReport("Ошибка!", "05x01x15: " & ex2.Message)
                    mfMain.ConvertDB = False
                    TmpStr = "Восстановление записи в настройках (Line 15)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "Ошибка!"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 4
                    Me.lvUpdateDB.Items.Add(lvi004)
                End Try
            End Try
            Me.lvUpdateDB.EnsureVisible(Me.lvUpdateDB.Items.Count - 1)
            Me.lvUpdateDB.Refresh()

            Try
                ' With 16 rows present, 8 inserts run, beginning with cPenForKM.
                _tmpStr19 = mfMain.dsTMP.Tables("Settings").Rows(16)("ValueSettings").ToString
                TmpStr = "Корректная запись в настройках (Line 16)"
                Dim lvi004 As New ListViewItem(TmpStr)
                _tmpStr19 = ""
                lvi004.SubItems.Add(_tmpStr19)
                lvi004.ImageIndex = 2
                Me.lvUpdateDB.Items.Add(lvi004)
            Catch ex As Exception
                Try
                    _tmpStr19 = "INSERT INTO Settings (NSettings, NameSettings, ValueSettings) VALUES ("
                    ' LightGreen is ARGB FF 90 EE 90, so this row gets -7278960.
                    _tmpStr19 = _tmpStr19 & "16, 'cPenForKM', '" & mfMain.cPenForKM.ToArgb & "')"
                    mfMain.ODDA.UpdateCommand.CommandText = _tmpStr19
                    mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()

                    TmpStr = "Восстановление записи в настройках (Line 16)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "ОК"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 1
                    Me.lvUpdateDB.Items.Add(lvi004)
                Catch ex2 As Exception
                    mfMain.SaveToReport("Ошибка!", "05x01x16: " & ex2.Message)
                    mfMain.ConvertDB = False
                    TmpStr = "Восстановление записи в настройках (Line 16)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "Ошибка!"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 4
                    Me.lvUpdateDB.Items.Add(lvi004)
                End Try
            End Try
            Me.lvUpdateDB.EnsureVisible(Me.lvUpdateDB.Items.Count - 1)
            Me.lvUpdateDB.Refresh()

            Try
                ' With 17 rows, this read fails and the remaining six colors are written, then row
                ' 23.
                _tmpStr19 = mfMain.dsTMP.Tables("Settings").Rows(17)("ValueSettings").ToString
                TmpStr = "Корректная запись в настройках (Line 17)"
                Dim lvi004 As New ListViewItem(TmpStr)
                _tmpStr19 = ""
                lvi004.SubItems.Add(_tmpStr19)
                lvi004.ImageIndex = 2
                Me.lvUpdateDB.Items.Add(lvi004)
            Catch ex As Exception
                Try
                    _tmpStr19 = "INSERT INTO Settings (NSettings, NameSettings, ValueSettings) VALUES ("
                    ' MidnightBlue is ARGB FF 19 19 70, so this row stores -15132304.
                    _tmpStr19 = _tmpStr19 & "17, 'cPenForBack', '" & mfMain.cPenForBack.ToArgb & "')"
                    mfMain.ODDA.UpdateCommand.CommandText = _tmpStr19
                    mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()

                    TmpStr = "Восстановление записи в настройках (Line 17)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "ОК"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 1
                    Me.lvUpdateDB.Items.Add(lvi004)
                Catch ex2 As Exception
                    mfMain.SaveToReport("Ошибка!", "05x01x17: " & ex2.Message)
                    mfMain.ConvertDB = False
                    TmpStr = "Восстановление записи в настройках (Line 17)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "Ошибка!"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 4
                    Me.lvUpdateDB.Items.Add(lvi004)
                End Try
            End Try
            Me.lvUpdateDB.EnsureVisible(Me.lvUpdateDB.Items.Count - 1)
            Me.lvUpdateDB.Refresh()

            Try
                ' A table of 18 rows begins its inserts here, six in all.
                _tmpStr19 = mfMain.dsTMP.Tables("Settings").Rows(18)("ValueSettings").ToString
                TmpStr = "Корректная запись в настройках (Line 18)"
                Dim lvi004 As New ListViewItem(TmpStr)
                _tmpStr19 = ""
                lvi004.SubItems.Add(_tmpStr19)
                lvi004.ImageIndex = 2
                Me.lvUpdateDB.Items.Add(lvi004)
            Catch ex As Exception
                Try
                    _tmpStr19 = "INSERT INTO Settings (NSettings, NameSettings, ValueSettings) VALUES ("
                    _tmpStr19 = _tmpStr19 & "18, 'cPenForGrid', '" & mfMain.cPenForGrid.ToArgb & "')"
                    mfMain.ODDA.UpdateCommand.CommandText = _tmpStr19
                    mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()

                    TmpStr = "Восстановление записи в настройках (Line 18)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "ОК"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 1
                    Me.lvUpdateDB.Items.Add(lvi004)
                Catch ex2 As Exception
                    mfMain.SaveToReport("Ошибка!", "05x01x18: " & ex2.Message)
                    mfMain.ConvertDB = False
                    TmpStr = "Восстановление записи в настройках (Line 18)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "Ошибка!"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 4
                    Me.lvUpdateDB.Items.Add(lvi004)
                End Try
            End Try
            Me.lvUpdateDB.EnsureVisible(Me.lvUpdateDB.Items.Count - 1)
            Me.lvUpdateDB.Refresh()

            Try
                ' With 19 rows, five inserts run: four colors and the version.
                _tmpStr19 = mfMain.dsTMP.Tables("Settings").Rows(19)("ValueSettings").ToString
                TmpStr = "Корректная запись в настройках (Line 19)"
                Dim lvi004 As New ListViewItem(TmpStr)
                _tmpStr19 = ""
                lvi004.SubItems.Add(_tmpStr19)
                lvi004.ImageIndex = 2
                Me.lvUpdateDB.Items.Add(lvi004)
            Catch ex As Exception
                Try
                    _tmpStr19 = "INSERT INTO Settings (NSettings, NameSettings, ValueSettings) VALUES ("
                    _tmpStr19 = _tmpStr19 & "19, 'cPenForMax', '" & mfMain.cPenForMax.ToArgb & "')"
                    mfMain.ODDA.UpdateCommand.CommandText = _tmpStr19
                    mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()

                    TmpStr = "Восстановление записи в настройках (Line 19)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "ОК"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 1
                    Me.lvUpdateDB.Items.Add(lvi004)
                Catch ex2 As Exception
                    mfMain.SaveToReport("Ошибка!", "05x01x19: " & ex2.Message)
                    mfMain.ConvertDB = False
                    TmpStr = "Восстановление записи в настройках (Line 19)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "Ошибка!"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 4
                    Me.lvUpdateDB.Items.Add(lvi004)
                End Try
            End Try
            Me.lvUpdateDB.EnsureVisible(Me.lvUpdateDB.Items.Count - 1)
            Me.lvUpdateDB.Refresh()

            Try
                ' With 20 rows, cPenForMin, cPenForZoom, cPenForZero and CurrVerCS are inserted.
                _tmpStr19 = mfMain.dsTMP.Tables("Settings").Rows(20)("ValueSettings").ToString
                TmpStr = "Корректная запись в настройках (Line 20)"
                Dim lvi004 As New ListViewItem(TmpStr)
                _tmpStr19 = ""
                lvi004.SubItems.Add(_tmpStr19)
                lvi004.ImageIndex = 2
                Me.lvUpdateDB.Items.Add(lvi004)
            Catch ex As Exception
                Try
                    _tmpStr19 = "INSERT INTO Settings (NSettings, NameSettings, ValueSettings) VALUES ("
                    _tmpStr19 = _tmpStr19 & "20, 'cPenForMin', '" & mfMain.cPenForMin.ToArgb & "')"
                    mfMain.ODDA.UpdateCommand.CommandText = _tmpStr19
                    mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()

                    TmpStr = "Восстановление записи в настройках (Line 20)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "ОК"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 1
                    Me.lvUpdateDB.Items.Add(lvi004)
                Catch ex2 As Exception
                    mfMain.SaveToReport("Ошибка!", "05x01x20: " & ex2.Message)
                    mfMain.ConvertDB = False
                    TmpStr = "Восстановление записи в настройках (Line 20)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "Ошибка!"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 4
                    Me.lvUpdateDB.Items.Add(lvi004)
                End Try
            End Try
            Me.lvUpdateDB.EnsureVisible(Me.lvUpdateDB.Items.Count - 1)
            Me.lvUpdateDB.Refresh()

            Try
                ' With 21 rows, only the last two colors and the version row are missing.
                _tmpStr19 = mfMain.dsTMP.Tables("Settings").Rows(21)("ValueSettings").ToString
                TmpStr = "Корректная запись в настройках (Line 21)"
                Dim lvi004 As New ListViewItem(TmpStr)
                _tmpStr19 = ""
                lvi004.SubItems.Add(_tmpStr19)
                lvi004.ImageIndex = 2
                Me.lvUpdateDB.Items.Add(lvi004)
            Catch ex As Exception
                Try
                    _tmpStr19 = "INSERT INTO Settings (NSettings, NameSettings, ValueSettings) VALUES ("
                    _tmpStr19 = _tmpStr19 & "21, 'cPenForZoom', '" & mfMain.cPenForZoom.ToArgb & "')"
                    mfMain.ODDA.UpdateCommand.CommandText = _tmpStr19
                    mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()

                    TmpStr = "Восстановление записи в настройках (Line 21)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "ОК"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 1
                    Me.lvUpdateDB.Items.Add(lvi004)
                Catch ex2 As Exception
                    mfMain.SaveToReport("Ошибка!", "05x01x21: " & ex2.Message)
                    mfMain.ConvertDB = False
                    TmpStr = "Восстановление записи в настройках (Line 21)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "Ошибка!"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 4
                    Me.lvUpdateDB.Items.Add(lvi004)
                End Try
            End Try
            Me.lvUpdateDB.EnsureVisible(Me.lvUpdateDB.Items.Count - 1)
            Me.lvUpdateDB.Refresh()

            Try
                ' A failure here means 22 rows, so cPenForZero and the version are inserted.
                _tmpStr19 = mfMain.dsTMP.Tables("Settings").Rows(22)("ValueSettings").ToString
                TmpStr = "Корректная запись в настройках (Line 22)"
                Dim lvi004 As New ListViewItem(TmpStr)
                _tmpStr19 = ""
                lvi004.SubItems.Add(_tmpStr19)
                lvi004.ImageIndex = 2
                Me.lvUpdateDB.Items.Add(lvi004)
            Catch ex As Exception
                Try
                    _tmpStr19 = "INSERT INTO Settings (NSettings, NameSettings, ValueSettings) VALUES ("
                    _tmpStr19 = _tmpStr19 & "22, 'cPenForZero', '" & mfMain.cPenForZero.ToArgb & "')"
                    mfMain.ODDA.UpdateCommand.CommandText = _tmpStr19
                    mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()

                    TmpStr = "Восстановление записи в настройках (Line 22)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "ОК"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 1
                    Me.lvUpdateDB.Items.Add(lvi004)
                Catch ex2 As Exception
                    mfMain.SaveToReport("Ошибка!", "05x01x22: " & ex2.Message)
                    mfMain.ConvertDB = False
                    TmpStr = "Восстановление записи в настройках (Line 22)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "Ошибка!"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 4
                    Me.lvUpdateDB.Items.Add(lvi004)
                End Try
            End Try
            Me.lvUpdateDB.EnsureVisible(Me.lvUpdateDB.Items.Count - 1)
            Me.lvUpdateDB.Refresh()

            Try
                ' Row 23 is the one butGo_Click reads. Once it exists, later starts take the
                ' version comparison, and only an older version enters this method.
                _tmpStr19 = mfMain.dsTMP.Tables("Settings").Rows(23)("ValueSettings").ToString
                TmpStr = "Корректная запись в настройках (Line 23)"
                Dim lvi004 As New ListViewItem(TmpStr)
                _tmpStr19 = ""
                lvi004.SubItems.Add(_tmpStr19)
                lvi004.ImageIndex = 2
                Me.lvUpdateDB.Items.Add(lvi004)
                'Запись текущей версии
            Catch ex As Exception
                Try
                    _tmpStr19 = "INSERT INTO Settings (NSettings, NameSettings, ValueSettings) VALUES ("
                    ' A missing row 23 is created holding CurrVerCS. When the whole run succeeds,
                    ' the UPDATE after label 1 writes the same value again.
                    _tmpStr19 = _tmpStr19 & "23, 'CurrVerCS', '" & mfMain.CurrVerCS.ToString & "')"
                    mfMain.ODDA.UpdateCommand.CommandText = _tmpStr19
                    mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()

                    TmpStr = "Восстановление записи в настройках (Line 23)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "ОК"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 1
                    Me.lvUpdateDB.Items.Add(lvi004)
                Catch ex2 As Exception
                    mfMain.SaveToReport("Ошибка!", "05x01x23: " & ex2.Message)
                    ' If row 23 cannot be inserted, ConvertDB ends False and the final UPDATE is
                    ' skipped too. On the next start butGo_Click again finds no row 23 and enters
                    ' this method once more.
                    mfMain.ConvertDB = False
                    TmpStr = "Восстановление записи в настройках (Line 23)"
                    Dim lvi004 As New ListViewItem(TmpStr)
                    _tmpStr19 = "Ошибка!"
                    lvi004.SubItems.Add(_tmpStr19)
                    lvi004.ImageIndex = 4
                    Me.lvUpdateDB.Items.Add(lvi004)
                End Try
            End Try
            Me.lvUpdateDB.EnsureVisible(Me.lvUpdateDB.Items.Count - 1)
            Me.lvUpdateDB.Refresh()

            ' This is the second stage header. Its "Старт" row stays, and a separate "Завершено"
            ' row is appended when the loop ends.
            TmpStr = "Обновление таблиц базы данных"
            Dim lvi20 As New ListViewItem(TmpStr)
            _tmpStr19 = "Старт"
            lvi20.SubItems.Add(_tmpStr19)
            lvi20.ImageIndex = 3
            Me.lvUpdateDB.Items.Add(lvi20)
            Me.lvUpdateDB.Refresh()

            'Что надо обновить в БД - список авто-машин!
            mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM CarList ORDER BY NCar"
            ' dsOptions is shared on mfMain. Clearing it drops any rows it held before, and after
            ' this method it holds the CarList rows in NCar order.
            mfMain.dsOptions.Clear()
            Try
                mfMain.ODDA.Fill(mfMain.dsOptions, "CarList")
            Catch ex As Exception
                ' A failed read adds its own error row and jumps to label 1 with ConvertDB False,
                ' which takes the failure branch. Settings rows already inserted above stay in the
                ' database; nothing in this method removes them.
                mfMain.SaveToReport("Ошибка!", "05x01x24: " & ex.Message)
                mfMain.ConvertDB = False
                TmpStr = "Обновление таблиц базы данных"
                Dim Lvi2 As New ListViewItem(TmpStr)
                _tmpStr19 = "Ошибка!"
                Lvi2.SubItems.Add(_tmpStr19)
                Lvi2.ImageIndex = 4
                Me.lvUpdateDB.Items.Add(Lvi2)
                GoTo 1
            End Try

            ' j is the last CarList index. An empty list gives -1, so the loop body never runs and
            ' the outcome comes from SettingsOK alone.
            Dim j As Integer = mfMain.dsOptions.Tables("CarList").Rows.Count - 1
            ' A failed settings insert is kept aside, so the loop sees only its own failures.
            Dim SettingsOK As Boolean = mfMain.ConvertDB
            mfMain.ConvertDB = True
            'Цикл по добавлению таблиц для машин в базу
            For k = 0 To j
                ' Each car gets a table named LRP followed by its NCar, so NCar 7 gives LRP7. The
                ' ConvertDB value read right after the call is the only success signal the loop
                ' uses.
                mfMain.AddNewRegularPay("LRP" & mfMain.dsOptions.Tables("CarList").Rows(k).Item("NCar"))
                If mfMain.ConvertDB = False Then
                    mfMain.ConvertDB = False
                    TmpStr = "Создание таблицы " & mfMain.dsOptions.Tables("CarList").Rows(k).Item("NameCar")
                    ' Lvi and lvi are the same variable, because Visual Basic names ignore case.
                    ' Assigning a new item to it does not remove the backup row already in the
                    ' list.
                    Lvi = New ListViewItem(TmpStr)
                    _tmpStr19 = "Ошибка!"
                    Lvi.SubItems.Add(_tmpStr19)
                    Lvi.ImageIndex = 4
                    Me.lvUpdateDB.Items.Add(Lvi)
                    ' Jumping to label 1 skips the remaining cars, the "Завершено" row and the
                    ' merge with SettingsOK. ConvertDB is already False, so the failure branch
                    ' runs.
                    GoTo 1
                Else
                    TmpStr = "Создание таблицы " & mfMain.dsOptions.Tables("CarList").Rows(k).Item("NameCar")
                    Lvi = New ListViewItem(TmpStr)
                    _tmpStr19 = "ОК"
                    Lvi.SubItems.Add(_tmpStr19)
                    Lvi.ImageIndex = 1
                    Me.lvUpdateDB.Items.Add(Lvi)
                End If
            Next k
            ' This merges both outcomes. If every car table was created (True) but a settings
            ' insert failed earlier (SettingsOK False), the result is False and the failure branch
            ' runs. Only True And True leads to the version write.
            mfMain.ConvertDB = mfMain.ConvertDB And SettingsOK
            TmpStr = "Обновление таблиц базы данных"
            Dim Lvi5 As New ListViewItem(TmpStr)
            _tmpStr19 = "Завершено"
            Lvi5.SubItems.Add(_tmpStr19)
            Lvi5.ImageIndex = 3
            Me.lvUpdateDB.Items.Add(Lvi5)
            Me.lvUpdateDB.Refresh()

1:
            ' Label 1 is reached from every path past the settings read, including both GoTo
            ' jumps, so this test alone picks the final layout.
            If mfMain.ConvertDB = True Then
                ' Row 23 of an older database takes the current version, so the next start does
                ' not offer the upgrade again.
                mfMain.ODDA.UpdateCommand.CommandText = "UPDATE Settings SET ValueSettings = ? WHERE NSettings = 23"
                mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                ' With ? placeholders, parameters are matched by position, so the collection is
                ' cleared first to leave exactly this one value bound to the placeholder.
                mfMain.ODDA.UpdateCommand.Parameters.Clear()
                mfMain.ODDA.UpdateCommand.Parameters.AddWithValue("ValueSettings", mfMain.CurrVerCS.ToString)
                Try
                    ' A failed write is only logged. The caption change and the completion row
                    ' below are the same as on success.
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()
                Catch ex As Exception
                    mfMain.SaveToReport("Ошибка!", "05x01x26: " & ex.Message)
                End Try
                ' Clearing again leaves ODUC with no parameters for its next user.
                mfMain.ODDA.UpdateCommand.Parameters.Clear()
                butCancel.Visible = True
                butCancel.Enabled = True
                butCancel.Text = "Закрыть программу"
                ' This caption sends the next butGo click to the second Case, which closes the
                ' dialog with OK. butCancel now closes the program, and its click still clears
                ' ConvertDB and ends.
                butGo.Text = "Запустить программу"
                butGo.Enabled = True
                TmpStr = "Обновление базы данных"
                Dim lviFin As New ListViewItem(TmpStr)
                _tmpStr19 = "Обновление завершено"
                lviFin.SubItems.Add(_tmpStr19)
                lviFin.ImageIndex = 3
                Me.lvUpdateDB.Items.Add(lviFin)
            Else
                butCancel.Enabled = True
                butCancel.Text = "Закрыть программу"
                ' Hiding butGo leaves butCancel, which ends the program, as the only action on the
                ' failure path.
                butGo.Visible = False
                butCancel.Visible = True
                butGo.Text = "Запустить программу"
                butGo.Enabled = True
                TmpStr = "Обновление базы данных"
                Dim lviFin As New ListViewItem(TmpStr)
                _tmpStr19 = "Не удалось обновить!"
                lviFin.SubItems.Add(_tmpStr19)
                lviFin.ImageIndex = 0
                Me.lvUpdateDB.Items.Add(lviFin)
            End If
            ' This scrolls to the final result row. The cursor, set to wait at the start, is reset
            ' here and on the two early returns.
            Me.lvUpdateDB.EnsureVisible(Me.lvUpdateDB.Items.Count - 1)
            Me.lvUpdateDB.Refresh()
            Me.Cursor = Cursors.Default
        End If
    End Sub

End Class
