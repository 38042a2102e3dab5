' Handles the statistics tree's context menu and keyboard copy, and remembers which top- and
' second-level nodes are expanded in an INI file named after the form caption. Expand, collapse
' and select events rewrite that file only once EndLoad is set and the tree has focus, and
' LoadNodesINI replays it. SaveList checks the entry fields, builds an INSERT or UPDATE statement
' according to AddEdit, and runs it on mfMain's shared command. It then reloads the data and
' brings the LO-prefixed name list into line with the records. The regular-payment menu opens
' fAddEditRP as a modal dialog and reloads the list when the dialog closes.
Imports System.Text
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.IO

Partial Public Class fStatistics
    Inherits System.Windows.Forms.Form

    '/// Флаг для сохранения выделения элемента в tvStatistic
    '/// Строки для сохранения записи в БД

    Private Sub tvStatistic_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tvStatistic.KeyUp
        ' Ctrl+C goes through the menu item's click, so the keyboard and the menu share one copy
        ' handler.
        If e.Control And e.KeyCode = Keys.C Then
            mnuCopySelect.PerformClick()
        End If
    End Sub

    Private Sub tvStatistic_NodeMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvStatistic.NodeMouseClick
        Dim ClickedItem As TreeNode = e.Node
        ' A left click also selects the node, so the context menu and Ctrl+C act on the node under
        ' the mouse rather than on an earlier selection.
        tvStatistic.SelectedNode = ClickedItem
    End Sub

    Private Sub tvStatistic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvStatistic.MouseDown
        ' Under Mono the context menu opens before NodeMouseClick; the right button selects the node at once.
        Dim Clicked As TreeNode = tvStatistic.GetNodeAt(e.Location)
        If e.Button = MouseButtons.Right AndAlso Clicked IsNot Nothing Then tvStatistic.SelectedNode = Clicked
    End Sub

    Private Sub ContextMenuTree_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmTree.Opening
        ' Copying is offered only for a leaf node; with no node selected (the tree was just
        ' refilled) it is not offered.
        If tvStatistic.SelectedNode IsNot Nothing AndAlso tvStatistic.SelectedNode.Nodes.Count = 0 Then
            mnuCopySelect.Enabled = True
        Else
            mnuCopySelect.Enabled = False
        End If
    End Sub

    Private Sub mnuCopySelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopySelect.Click
        ' Copies only the selected node's own text, without its children; the Opening handler
        ' offers this item only for a leaf.
        System.Windows.Forms.Clipboard.SetText(tvStatistic.SelectedNode.Text)
    End Sub

    Private Sub mnuCopyAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopyAll.Click
        ' Walks at most three levels: each root, then its children, then their children, one per
        ' line, with a blank line after each root's group. A root "A" with child "B" and
        ' grandchild "C" yields "A", "B", "C" and an empty line, and deeper nodes are left out.
        Dim StrPay As String = ""
        Dim i, j, k As Integer

        For i = 0 To tvStatistic.Nodes.Count - 1
            StrPay = StrPay & tvStatistic.Nodes.Item(i).Text & ControlChars.CrLf
            For j = 0 To tvStatistic.Nodes(i).Nodes.Count - 1
                StrPay = StrPay & tvStatistic.Nodes.Item(i).Nodes.Item(j).Text & ControlChars.CrLf
                For k = 0 To tvStatistic.Nodes(i).Nodes(j).Nodes.Count - 1
                    StrPay = StrPay & tvStatistic.Nodes.Item(i).Nodes.Item(j).Nodes.Item(k).Text & ControlChars.CrLf
                Next k
            Next j
            StrPay = StrPay + ControlChars.CrLf
        Next i

        System.Windows.Forms.Clipboard.SetText(StrPay)
    End Sub

    Private Sub mnuExpandAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExpandAll.Click
        tvStatistic.ExpandAll()
        Try
            ' With no node selected, SelectedNode is Nothing and the call throws, so the catch
            ' scrolls the first root into view instead.
            tvStatistic.SelectedNode.EnsureVisible()
        Catch ex As Exception
            tvStatistic.Nodes.Item(0).EnsureVisible()
        End Try
    End Sub

    Private Sub mnuCollapseAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCollapseAll.Click
        tvStatistic.CollapseAll()
    End Sub

    Private Sub tvStatistic_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvStatistic.AfterSelect
        ' Expansions made in code while loading, or while the tree lacks focus, leave the INI file
        ' as it is; only user actions on the tree rewrite it.
        If Not EndLoad Then Exit Sub
        If Not tvStatistic.Focused Then Exit Sub
        ' Each user change rewrites the whole file from the tree's current state, not just the
        ' node that changed.
        SaveNodesINI()
    End Sub

    Private Sub tvStatistic_AfterCollapse(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvStatistic.AfterCollapse
        If Not EndLoad Then Exit Sub
        If Not tvStatistic.Focused Then Exit Sub
        SaveNodesINI()
    End Sub

    Private Sub tvStatistic_AfterExpand(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvStatistic.AfterExpand
        If Not EndLoad Then Exit Sub
        If Not tvStatistic.Focused Then Exit Sub
        SaveNodesINI()
    End Sub

    '/// Процедура загрузки состояния дерева из INI файла
    Private Sub LoadNodesINI()
        Dim inif As Boolean, LoadString As String
        Dim strLine As String, i As Integer, j As Integer

        ' The path is the startup folder plus the form caption plus ".ini", so each caption has
        ' its own file; if the file is missing, nothing is expanded.
        inif = File.Exists(Application.StartupPath + "\" + Me.Text + ".ini")
        If Not inif Then Exit Sub
        Dim sr As StreamReader = New StreamReader(Application.StartupPath + "\" + Me.Text + ".ini", Encoding.Default)
        While Not sr.EndOfStream
            strLine = sr.ReadLine
            ' Section headers in brackets and empty lines jump to label 10 at the end of the loop
            ' body and are skipped.
            If strLine.StartsWith("[") Or strLine = "" Then
                GoTo 10
            End If

            ' The key is the text before the last "=" and the value is the text after it, so
            ' "Expanded1=Node5" gives the key "Expanded1" and the node name "Node5".
            LoadString = strLine.Remove(strLine.LastIndexOf("="), strLine.Length - strLine.LastIndexOf("="))
            Select Case LoadString
                ' "Expanded" entries are matched by Name against root nodes only, and "Expanded1"
                ' entries against the children of every root.
                Case "Expanded"
                    LoadString = strLine.Remove(0, strLine.LastIndexOf("=") + 1)
                    For j = 0 To tvStatistic.Nodes.Count - 1
                        If LoadString = tvStatistic.Nodes(j).Name Then
                            tvStatistic.Nodes(j).Expand()
                        End If
                    Next j
                Case "Expanded1"
                    LoadString = strLine.Remove(0, strLine.LastIndexOf("=") + 1)
                    For i = 0 To tvStatistic.Nodes.Count - 1
                        For j = 0 To tvStatistic.Nodes(i).Nodes.Count - 1
                            If LoadString = tvStatistic.Nodes(i).Nodes(j).Name Then
                                tvStatistic.Nodes(i).Nodes(j).Expand()
                            End If
                        Next j
                    Next i
            End Select
10:
        End While
        sr.Close()
        Try
            ' Same fallback as in mnuExpandAll_Click: with no selection, the first root is
            ' scrolled into view.
            tvStatistic.SelectedNode.EnsureVisible()
        Catch ex As Exception
            tvStatistic.Nodes.Item(0).EnsureVisible()
        End Try
    End Sub

    '/// Процедура сохранения состояния дерева в INI файл
    Private Sub SaveNodesINI()
        ' Append is False, so the file is replaced each time, using the system default ANSI
        ' encoding that LoadNodesINI also reads with.
        Dim sw As StreamWriter = New StreamWriter(Application.StartupPath + "\" + Me.Text + ".ini", False, Encoding.Default)
        ' The bracketed lines begin with "[" and are skipped on load, so they work as warnings to
        ' anyone editing the file by hand.
        sw.WriteLine("[Крайне не рекомендуется редактировать этот файл!]")
        sw.WriteLine("[Программа может работать некорректно!]" + ControlChars.CrLf)
        sw.WriteLine("[TreeNodes]")

        Dim i, j As Integer

        For i = 0 To tvStatistic.Nodes.Count - 1
            If tvStatistic.Nodes(i).IsExpanded Then
                sw.WriteLine("Expanded=" + tvStatistic.Nodes(i).Name)
                ' Children are written only under an expanded root, so a child left expanded
                ' inside a collapsed root is not remembered.
                For j = 0 To tvStatistic.Nodes(i).Nodes.Count - 1
                    If tvStatistic.Nodes(i).Nodes(j).IsExpanded Then sw.WriteLine("Expanded1=" + tvStatistic.Nodes(i).Nodes(j).Name)
                Next j
            End If
        Next i

        sw.Flush()
        sw.Close()
    End Sub

    '/// Процедура сохранения прочих трат
    Private Sub SaveList()
        ' The next record number is used only by the Add branch; Edit targets FIndex instead.
        txtNumberPay = CStr(LastNumberCurr + 1)
        '/// Проводим первоначальную проверку всех данных
        '/// Проверяем сумму затрат на валидность 
        Try
            ' A non-numeric sum makes CInt throw, which lands in the catch with the same message.
            ' CInt also rounds, so a fraction that rounds to 0 is refused as well.
            If CInt(tbSum.Text) <= 0 Then
                MsgBox("Сумма затрат заполнена неверно!", MsgBoxStyle.Exclamation, "Внимание!")
                tbSum.Focus()
                Exit Sub
            End If
        Catch
            MsgBox("Сумма затрат заполнена неверно!", MsgBoxStyle.Exclamation, "Внимание!")
            tbSum.Focus()
            Exit Sub
        End Try

        '/// Проверяем количество топлива на валидность, если выбран тип записи "Топливо'
        ' An empty or non-numeric amount is refused as well, and is not read for other kinds.
        If ciRecType.SelectedItem.Text = "Топливо" AndAlso (Not IsNumeric(tbOil.Text) OrElse tbOil.Text <= 0) Then
            MsgBox("Количество топлива введено неверно!", MsgBoxStyle.Exclamation, "Внимание!")
            tbOil.Focus()
            Exit Sub
        End If
        '/// Проверяем пробег на валидность, если задана замена топлива
        If chbRun.Checked = True AndAlso (Not IsNumeric(tbRun.Text) OrElse tbRun.Text <= 0) Then
            MsgBox("Пробег введен неверно!", MsgBoxStyle.Exclamation, "Внимание!")
            tbRun.Focus()
            Exit Sub
        End If
        ' A run of 0 means none was given. It is replaced with NewRun when NoRec is set, otherwise
        ' with the previous run stored in lblPrevRun.Tag.
        If CInt(tbRun.Text) = 0 Then
            If NoRec Then
                tbRun.Text = CStr(NewRun)
            Else
                tbRun.Text = CStr(lblPrevRun.Tag)
            End If
        Else
            '/// Пробег должен быть больше чем предыдущий пробег
            If CInt(tbRun.Text) < CInt(lblPrevRun.Tag) And CInt(lblPrevRun.Tag) <> -1 Then
                MsgBox("Пробег введен неверно!", MsgBoxStyle.Exclamation, "Внимание!")
                tbRun.Focus()
                Exit Sub
            End If
            '/// Пробег должен быть меньше чем следующий пробег
            If CInt(tbRun.Text) > CInt(lblNextRun.Tag) And CInt(lblNextRun.Tag) <> -1 Then
                MsgBox("Пробег введен неверно!", MsgBoxStyle.Exclamation, "Внимание!")
                tbRun.Focus()
                Exit Sub
            End If
        End If

3:
        ' These text copies are what the SQL below uses, so any default run set above is already
        ' included.
        txtSumPay = tbSum.Text
        txtCurrentRun = tbRun.Text
        txtLastOil = tbOil.Text

        '/// Проверяем наличие введенного названия
        If cbRecOther.Text = "" Then
            MsgBox("Не введено название записи!", MsgBoxStyle.Exclamation, "Внимание!")
            cbRecOther.Focus()
            Exit Sub
        End If

10:
        Dim msg As String = ""
        Select Case AddEdit
            Case "Add"
                ' The statement is built by concatenation. Single quotes in text fields are
                ' doubled, and commas in numbers become dots, so "12,5" is written as 12.5. New
                ' records always get CheckCharts set to True.
                txtString = "INSERT INTO " + CarTable.ToString + " (NumberPay, NamePay, TypePay, DatePay, SumPay, CurrentRun, LastOil, CarComments, PlusMinus, CheckCharts) VALUES ("
                txtString = txtString & txtNumberPay & ", "
                txtString = txtString & "'" & cbRecOther.Text.Replace("'", "''") & "', "
                txtString = txtString & "'" & ciRecType.Text.Replace("'", "''") & "', "
                ' The date is written as an OLE Automation number, with the time dropped by .Date.
                txtString = txtString & dtpDate.Value.Date.ToOADate & ", "
                txtString = txtString & txtSumPay.Replace(",", ".") & ", "
                txtString = txtString & txtCurrentRun.Replace(",", ".") & ", "
                txtString = txtString & txtLastOil.Replace(",", ".") & ", "
                txtString = txtString & "'" & tbComments.Text.Replace("'", "''") & "', "
                If rbMinus.Checked Then
                    txtString = txtString & "'Minus', "
                Else
                    txtString = txtString & "'Plus', "
                End If
                txtString = txtString & "True)"
                ' The shared adapter's UpdateCommand is reused as a plain command and run with
                ' ExecuteNonQuery on mfMain.ODC; the adapter's Update method is not used.
                mfMain.ODDA.UpdateCommand = mfMain.ODUC
                mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM " + CarTable.ToString + " ORDER BY DatePay, CurrentRun, NumberPay"
                mfMain.ODDA.UpdateCommand.CommandText = txtString
                mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                Try
                    ' On failure, the user sees a message and the error is logged with its code.
                    ' The method then exits before any reload, so SaveOK is not set.
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()
                Catch ex As Exception
                    msg = "Невозможно сохранить запись!" + ControlChars.CrLf + "Проверьте корректность заполнения полей!"
                    MsgBox(msg, MsgBoxStyle.Exclamation, "Ошибка!")
                    mfMain.SaveToReport("Ошибка!", "01x09x00: " + ex.Message)
                    Exit Sub
                End Try
                ' FIndex keeps the new record's number, so a LastNumberCurr of 41 gives 42.
                FIndex = CInt(txtNumberPay)

            Case "Edit"
                mfMain.ODDA.UpdateCommand = mfMain.ODUC
                mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM " + CarTable.ToString + " ORDER BY DatePay, CurrentRun, NumberPay"
                txtString = "UPDATE " + CarTable.ToString + " SET NamePay = '"
                txtString = txtString & cbRecOther.Text.Replace("'", "''") & "', "
                txtString = txtString & "TypePay = '" & ciRecType.Text.Replace("'", "''") & "', "
                txtString = txtString & "DatePay = " & dtpDate.Value.Date.ToOADate & ", "
                txtString = txtString & "SumPay = " & txtSumPay.Replace(",", ".") & ", "
                txtString = txtString & "CurrentRun = " & txtCurrentRun.Replace(",", ".") & ", "
                txtString = txtString & "LastOil = " & txtLastOil.Replace(",", ".") & ", "
                txtString = txtString & "CarComments = '" & tbComments.Text.Replace("'", "''") & "', "
                If rbMinus.Checked Then
                    txtString = txtString & "PlusMinus = 'Minus'"
                Else
                    txtString = txtString & "PlusMinus = 'Plus'"
                End If
                ' Only the row whose NumberPay equals FIndex is changed, and NumberPay and
                ' CheckCharts are left untouched.
                txtString = txtString & " WHERE NumberPay = " & CStr(FIndex)
                mfMain.ODDA.UpdateCommand.CommandText = txtString
                mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                Try
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()
                Catch ex As Exception
                    msg = "Невозможно сохранить запись!" + ControlChars.CrLf + "Проверьте корректность заполнения полей!"
                    MsgBox(msg, MsgBoxStyle.Exclamation, "Ошибка!")
                    mfMain.SaveToReport("Ошибка!", "01x09x01: " + ex.Message)
                    Exit Sub
                End Try
        End Select

        '/// Загружаем все таблицы, заполняем перечень прочих трат и CheckedListBox
        LoadList()
        ' AddToExists and CheckListOfOther read dsLocal and dsLOLocal, so they run after LoadList,
        ' and LoadOtherList comes after the inserts and deletes they make.
        AddToExists()
        CheckListOfOther()
        LoadOtherList()
        ShowData()
        ' SaveOK becomes True only when validation and the database command have both succeeded.
        SaveOK = True
    End Sub

    '/// Подпрограмма проверки и добавления новых записей в ListOfOthers.cbRecOther
    Private Sub AddToExists()
        Dim i As Integer, j As Integer, strToBD As String
        ' For each record typed "Разное" or "Другое" whose NamePay is not yet in the cached LO
        ' table, an INSERT adds the name with OtherCheck 1. The cached table is not changed inside
        ' the loop, so two records that share a new name each send an INSERT.
        For i = 0 To dsLocal.Tables(CarTable.ToString).Rows.Count - 1
            Select Case dsLocal.Tables(CarTable.ToString).Rows(i).Item("TypePay")
                Case "Разное", "Другое"
                    For j = 0 To dsLOLocal.Tables("LO" + CarTable.ToString).Rows.Count - 1
                        If dsLOLocal.Tables("LO" + CarTable.ToString).Rows(j).Item("OtherName") = dsLocal.Tables(CarTable.ToString).Rows(i).Item("NamePay") Then
                            ' A match skips the insert and goes to the Continue For at label 1.
                            GoTo 1
                        End If
                    Next j
                    strToBD = "INSERT INTO LO" + CarTable.ToString
                    strToBD = strToBD & " (OtherName, OtherCheck) VALUES ("
                    strToBD = strToBD & "'" & dsLocal.Tables(CarTable.ToString).Rows(i).Item("NamePay").ToString.Replace("'", "''") & "',"
                    strToBD = strToBD & " 1)"
                    mfMain.ODDA.UpdateCommand = mfMain.ODUC
                    mfMain.ODDA.UpdateCommand.CommandText = strToBD
                    mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                    Try
                        mfMain.ODDA.UpdateCommand.ExecuteNonQuery()
                    Catch ex As Exception
                        ' A failed insert is only logged, and the loop goes on with the next
                        ' record.
                        mfMain.SaveToReport("Ошибка!", "01x10x00: " + ex.Message)
                    End Try
            End Select
1:          Continue For
        Next i
    End Sub

    '/// Подпрограмма проверки на предмет существования записи ListOfOther
    Private Sub CheckListOfOther()
        ' A count of 0 rows means the list is empty and there is nothing to delete.
        If dsLOLocal.Tables("LO" + CarTable.ToString).Rows.Count - 1 = -1 Then
            '/// Записей не существует, из БД удалять нечего
        Else                                              '/// Записи существуют, проверяем их
            Dim i As Integer, j As Integer
            ' Deletes every LO entry whose OtherName matches no record's NamePay, whatever that
            ' record's type. The delete uses the name, so every row with that name is removed.
            For j = 0 To dsLOLocal.Tables("LO" + CarTable.ToString).Rows.Count - 1
                For i = 0 To dsLocal.Tables(CarTable.ToString).Rows.Count - 1
                    If dsLOLocal.Tables("LO" + CarTable.ToString).Rows(j).Item("OtherName") = dsLocal.Tables(CarTable.ToString).Rows(i).Item("NamePay") Then
                        GoTo 1
                    End If
                Next i
                mfMain.ODDA.UpdateCommand = mfMain.ODUC
                mfMain.ODDA.UpdateCommand.CommandText = "DELETE FROM LO" + CarTable.ToString + " WHERE OtherName = '" & dsLOLocal.Tables("LO" + CarTable.ToString).Rows(j).Item("OtherName").ToString.Replace("'", "''") & "'"
                mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
                Try
                    mfMain.ODDA.UpdateCommand.ExecuteNonQuery()
                Catch ex As Exception
                    ' A failed delete is logged and the loop goes on.
                    mfMain.SaveToReport("Ошибка!", "01x11x00: " + ex.Message)
                End Try
1:              Continue For
            Next j
        End If
    End Sub

    Private Sub mnuAddRegularPay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddRegularPay.Click
        ' The dialog is set up through its fields before ShowDialog. Add mode gets the next free
        ' id, LastIRP + 1. After the dialog closes, the list is reloaded and RegularPayAction runs
        ' whatever the dialog returned.
        fAddEditRP.RPAddEdit = True
        fAddEditRP.CarTableLO = CarTable.ToString
        fAddEditRP.IdRP = CStr(LastIRP + 1)
        fAddEditRP.Currency = Me.CurrencyDec
        fAddEditRP.tmpStartValue = FirstDateRec
        fAddEditRP.ShowDialog()
        LoadRegularPay()
        RegularPayAction()
    End Sub

    Private Sub mnuEditRegularPay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditRegularPay.Click
        fAddEditRP.RPAddEdit = False
        fAddEditRP.CarTableLO = CarTable.ToString
        ' Edit mode takes the id from the focused list item's Tag; cmsRegularPay_Opening enables
        ' this item only when a focused item exists.
        fAddEditRP.IdRP = CStr(lvRegularPay.FocusedItem.Tag)
        fAddEditRP.Currency = Me.CurrencyDec
        fAddEditRP.tmpStartValue = FirstDateRec
        fAddEditRP.ShowDialog()
        LoadRegularPay()
        RegularPayAction()
    End Sub

    Private Sub mnuDeleteRegularPay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteRegularPay.Click
        ' No is the default button, so pressing Enter does not delete.
        If System.Windows.Forms.MessageBox.Show("Удалить платеж?", "Удаление платежа...", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
            Exit Sub
        Else
            mfMain.ODDA.UpdateCommand = mfMain.ODUC
            mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM " & LRP & " ORDER BY RPayName, NumberRPay"
            ' The row is chosen by the NumberRPay stored in the focused item's Tag. The item
            ' leaves the list only if the DELETE succeeds, because Remove runs after
            ' ExecuteNonQuery inside the same Try.
            mfMain.ODDA.UpdateCommand.CommandText = "DELETE FROM " & LRP & " WHERE NumberRPay =" & lvRegularPay.FocusedItem.Tag
            mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
            Try
                mfMain.ODDA.UpdateCommand.ExecuteNonQuery()
                lvRegularPay.FocusedItem.Remove()
            Catch ex As Exception
                mfMain.SaveToReport("Ошибка!", "01x13x00: " + ex.Message)
            End Try
        End If
    End Sub

    Private Sub cmsRegularPay_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsRegularPay.Opening
        ' With NoRecS set, every item is disabled, Add included; with records Add is enabled again.
        If NoRecS Then
            mnuAddRegularPay.Enabled = False
            mnuEditRegularPay.Enabled = False
            mnuDeleteRegularPay.Enabled = False
            mnuRunRegularPay.Enabled = False
        Else
            mnuAddRegularPay.Enabled = True
            Try
                ' With no focused item, FocusedItem is Nothing and this throws, so the catch
                ' disables Edit and Delete. Otherwise the focused item is also selected.
                lvRegularPay.Items(lvRegularPay.FocusedItem.Index).Selected = True
                mnuEditRegularPay.Enabled = True
                mnuDeleteRegularPay.Enabled = True
            Catch ex As Exception
                mnuEditRegularPay.Enabled = False
                mnuDeleteRegularPay.Enabled = False
            End Try
            Try
                ' Run is enabled only for a focused item with ImageIndex 4 and StateImageIndex 5.
                ' Any other pair, or no focused item, leaves it disabled.
                If lvRegularPay.Items(lvRegularPay.FocusedItem.Index).ImageIndex = 4 And lvRegularPay.Items(lvRegularPay.FocusedItem.Index).StateImageIndex = 5 Then
                    mnuRunRegularPay.Enabled = True
                Else
                    mnuRunRegularPay.Enabled = False
                End If
            Catch ex As Exception
                mnuRunRegularPay.Enabled = False
            End Try
        End If
    End Sub

End Class
