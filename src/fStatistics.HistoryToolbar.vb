Imports System.IO
Imports System.Text

Partial Public Class fStatistics
    Inherits System.Windows.Forms.Form

#Region "Панель записи"
    ''' <summary>
    ''' Opens the edit panel for a new record with mileage off at 0. AddEdit leaves "Normal", which
    ''' is the state bOK_Click checks before saving.
    ''' </summary>
    Private Sub tsbNewRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNewRec.Click
        AddEdit = "Add"
        gbAddEdit.Text = "Новая запись"
        ' The user's kinds saved since the window opened are offered too.
        LoadCICB()
        ' LoadCICB has just cleared the items, so index 0 is a change.
        ' ciRecType_SelectedIndexChanged then resets the sign, name and fuel fields.
        ciRecType.SelectedIndex = 0
        dtpDate.Value = Date.Today
        ' Called directly because setting the picker to the date it already holds raises no
        ' ValueChanged, and the mileage hints must still be refreshed.
        FindIndex()
        tbSum.Text = ""
        tbRun.Tag = ""
        chbRun.Checked = False
        tbRun.Text = "0" : tbRun.Enabled = False
        tbComments.Text = ""
        ' 268 opens the edit panel and 0 closes it. tsbEditRec_Click, bCancel_Click and
        ' fStatistics_SizeChanged use the same two values, so all of them must change together.
        scStstistics.SplitterDistance = 268
        ciRecType.Focus()
    End Sub

    ''' <summary>
    ''' Loads the focused record into the edit panel, finding it in dsLocal by the NumberPay kept in
    ''' the item's Tag.
    ''' </summary>
    Private Sub tsbEditRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEditRec.Click
        ' Only a real record carries its NumberPay in Tag; the "no records" line has none.
        If lvHistory.FocusedItem Is Nothing OrElse lvHistory.FocusedItem.Tag Is Nothing Then Exit Sub
        FIndex = CInt(lvHistory.FocusedItem.Tag)
        ' A Tag of 17 gives the filter "NumberPay = 17". If dsLocal has no such row, the panel
        ' does not open.
        Dim Rows() As DataRow = dsLocal.Tables(CarTable.ToString).Select("NumberPay = " & CStr(FIndex))
        If Rows.Length = 0 Then Exit Sub
        AddEdit = "Edit"
        gbAddEdit.Text = "Редактирование записи"
        With Rows(0)
            ciRecType.Text = .Item("TypePay").ToString
            ' The kind is set first so that any reset from ciRecType_SelectedIndexChanged comes
            ' before the lines below fill the name, fuel and sign fields.
            If ciRecType.SelectedIndex = -1 Then ciRecType.Text = "Другое"
            cbRecOther.Text = .Item("NamePay").ToString
            dtpDate.Value = CDate(.Item("DatePay"))
            FindIndex()
            tbSum.Text = .Item("SumPay").ToString
            ' Tag is set before chbRun is checked, so if chbRun_CheckedChanged runs, it restores
            ' this record's mileage.
            tbRun.Tag = .Item("CurrentRun").ToString
            chbRun.Checked = True
            tbRun.Text = .Item("CurrentRun").ToString : tbRun.Enabled = True
            tbOil.Text = .Item("LastOil").ToString
            tbComments.Text = .Item("CarComments").ToString
            ' Only the exact text "Plus" marks income; any other stored value, empty included,
            ' shows as expense.
            rbPlus.Checked = .Item("PlusMinus").ToString = "Plus"
            rbMinus.Checked = Not rbPlus.Checked
        End With
        scStstistics.SplitterDistance = 268
        tbSum.Focus()
    End Sub

    ''' <summary>
    ''' Closes the panel only when SaveList has set SaveOK; otherwise the panel stays open with the
    ''' entered values.
    ''' </summary>
    Private Sub bOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bOK.Click
        ' Enter reaches this button from anywhere in the window but the list; with the panel closed it does nothing.
        If AddEdit = "Normal" Then Exit Sub
        SaveOK = False
        SaveList()
        If SaveOK Then bCancel.PerformClick()
    End Sub

    Private Sub bCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bCancel.Click
        AddEdit = "Normal"
        scStstistics.SplitterDistance = 0
        lvHistory.Focus()
    End Sub

    Private Sub fStatistics_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged, tcStatistics.SelectedIndexChanged
        ' The split container resizes its panels in proportion; the edit panel keeps its own size,
        ' and the "no records" line keeps the list's width.
        If AddEdit = "Normal" Then
            scStstistics.SplitterDistance = 0
        Else
            scStstistics.SplitterDistance = 268
        End If
        If lvHistory.View = View.List And lvHistory.Columns.Count > 0 Then lvHistory.Columns(0).Width = lvHistory.Width
    End Sub
#End Region

#Region "Список"
    ''' <summary>
    ''' Deletes the focused record from this car's table after a Yes answer, then rebuilds the lists
    ''' from the database.
    ''' </summary>
    Private Sub tsbDeleteRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDeleteRec.Click
        If lvHistory.FocusedItem Is Nothing OrElse lvHistory.FocusedItem.Tag Is Nothing Then Exit Sub
        ' No is the default button, so pressing Enter does not delete.
        If System.Windows.Forms.MessageBox.Show("Удалить запись?", "Удаление записи...", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Exit Sub
        mfMain.ODDA.UpdateCommand = mfMain.ODUC
        mfMain.ODDA.UpdateCommand.CommandText = "DELETE FROM " & CarTable.ToString & " WHERE NumberPay = ?"
        mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
        mfMain.ODDA.UpdateCommand.Parameters.Clear()
        mfMain.ODDA.UpdateCommand.Parameters.AddWithValue("NumberPay", CInt(lvHistory.FocusedItem.Tag))
        Try
            mfMain.ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex As Exception
            ' A failed delete is reported, and the reload below still runs, so the list shows what
            ' the table holds.
            mfMain.SaveToReport("Ошибка!", "01x04x00: " + ex.Message)
        End Try
        mfMain.ODDA.UpdateCommand.Parameters.Clear()
        ' The same reload as after a save.
        LoadList()
        AddToExists()
        CheckListOfOther()
        LoadOtherList()
        ShowData()
    End Sub

    Private Sub lvHistory_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvHistory.DoubleClick
        ' The list has turned the record's check box on the double-click too; the edit turns it back.
        If lvHistory.FocusedItem IsNot Nothing Then lvHistory.FocusedItem.Checked = Not lvHistory.FocusedItem.Checked
        tsbEditRec.PerformClick()
    End Sub

    Private Sub lvHistory_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles lvHistory.PreviewKeyDown
        ' Enter on the list is the list's own key (lvHistory_KeyDown), not the window's OK button.
        If e.KeyCode = Keys.Enter Then e.IsInputKey = True
    End Sub

    ''' <summary>
    ''' Each key runs a toolbar button's handler, so the checks of that handler apply, such as
    ''' skipping the untagged "no records" line.
    ''' </summary>
    Private Sub lvHistory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvHistory.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                tsbEditRec.PerformClick()
            Case Keys.Delete
                tsbDeleteRec.PerformClick()
            Case Keys.Insert
                tsbNewRec.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Stores a record's chart mark in the database first and then in the matching dsLocal row, so
    ''' both agree without a reload. On failure only the report gets the error.
    ''' </summary>
    Private Sub lvHistory_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lvHistory.ItemChecked
        ' ShowData sets the boxes from CheckCharts with EndLoad False; only a user's change is kept.
        If Not EndLoad Or e.Item.Tag Is Nothing Then Exit Sub
        mfMain.ODDA.UpdateCommand = mfMain.ODUC
        mfMain.ODDA.UpdateCommand.CommandText = "UPDATE " & CarTable.ToString & " SET CheckCharts = ? WHERE NumberPay = ?"
        mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
        mfMain.ODDA.UpdateCommand.Parameters.Clear()
        mfMain.ODDA.UpdateCommand.Parameters.AddWithValue("CheckCharts", e.Item.Checked)
        mfMain.ODDA.UpdateCommand.Parameters.AddWithValue("NumberPay", CInt(e.Item.Tag))
        Try
            mfMain.ODDA.UpdateCommand.ExecuteNonQuery()
            For Each Row As DataRow In dsLocal.Tables(CarTable.ToString).Select("NumberPay = " & CStr(CInt(e.Item.Tag)))
                Row.Item("CheckCharts") = e.Item.Checked
            Next
        Catch ex As Exception
            mfMain.SaveToReport("Ошибка!", "01x05x00: " + ex.Message)
        End Try
        mfMain.ODDA.UpdateCommand.Parameters.Clear()
    End Sub

    ''' <summary>
    ''' One handler serves three buttons, told apart by sender: check all, clear all or invert. Each
    ''' change raises lvHistory_ItemChecked, so every record is written to the database one at a
    ''' time before the single ShowData.
    ''' </summary>
    Private Sub tsbSelectAllRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSelectAllRec.Click, tsbDeselectAllRec.Click, tsbReverseSelectedRec.Click
        For Each Item As ListViewItem In lvHistory.Items
            If Item.Tag Is Nothing Then Continue For
            If sender Is tsbSelectAllRec Then
                Item.Checked = True
            ElseIf sender Is tsbDeselectAllRec Then
                Item.Checked = False
            Else
                Item.Checked = Not Item.Checked
            End If
        Next
        ShowData()
    End Sub

    Private Sub lvHistory_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvHistory.ColumnClick
        ' The list comes in date order, as the header's arrow says; a second click on a column
        ' turns its order round.
        If lvHistory.ListViewItemSorter Is Nothing Then
            ' Before the first sort, the comparer is given the column the list is already ordered
            ' by, so a first click on that column counts as a repeat click.
            Comparer.ColumnIndex = SortColumn
            lvHistory.ListViewItemSorter = Comparer
        End If
        Comparer.ColumnIndex = e.Column
        SortColumn = e.Column
        lvHistory.Sort()
        For Each Column As ColumnHeader In lvHistory.Columns
            ' Removes any earlier arrow from every header, so "▲ Дата" becomes "Дата". The arrow
            ' is then put back on the sorted column only.
            Column.Text = Column.Text.TrimStart("▲"c, "▼"c, " "c)
        Next
        lvHistory.Columns(SortColumn).Text = If(Comparer.SortAscending, "▲ ", "▼ ") & lvHistory.Columns(SortColumn).Text
    End Sub

    ''' <summary>
    ''' Writes the list as shown to a CSV file the user picks. Does nothing when the car has no
    ''' records.
    ''' </summary>
    Private Sub tsbExpotExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbExpotExcel.Click
        If NoRec Then Exit Sub
        Using Dialog As New SaveFileDialog With {.Filter = "Excel (CSV)|*.csv", .FileName = Me.Text & ".csv", .InitialDirectory = Application.StartupPath}
            If Dialog.ShowDialog() <> DialogResult.OK Then Exit Sub
            ' The visible columns and rows as shown, separated as Excel reads them in this locale.
            Dim Separator As String = Globalization.CultureInfo.CurrentCulture.TextInfo.ListSeparator
            ' A column of width 0 counts as hidden and is left out of both the header and the
            ' rows.
            Dim Visible As List(Of Integer) = Enumerable.Range(0, lvHistory.Columns.Count).Where(Function(i) lvHistory.Columns(i).Width > 0).ToList
            ' Every cell is quoted and any quote inside it is doubled, so 5" tyre becomes "5""
            ' tyre".
            Dim Cell = Function(Text As String) """" & Text.Replace("""", """""") & """"
            Dim Lines As New List(Of String) From {String.Join(Separator, Visible.Select(Function(i) Cell(lvHistory.Columns(i).Text.TrimStart("▲"c, "▼"c, " "c))))}
            For Each Item As ListViewItem In lvHistory.Items
                Lines.Add(String.Join(Separator, Visible.Select(Function(i) Cell(If(i < Item.SubItems.Count, Item.SubItems(i).Text, "")))))
            Next
            Try
                ' UTF8Encoding(True) writes a byte-order mark, which lets Excel read the Cyrillic
                ' text as UTF-8. A write error is reported instead of thrown.
                File.WriteAllLines(Dialog.FileName, Lines, New UTF8Encoding(True))
            Catch ex As Exception
                mfMain.SaveToReport("Ошибка!", "01x06x00: " + ex.Message)
            End Try
        End Using
    End Sub
#End Region

#Region "Фильтры"
    Private Sub tsbAllRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAllRec.Click, tsbOilRec.Click, tsbUserRec.Click, tsbWashRec.Click, tsbOmyvRec.Click, tsbParkingRec.Click, tsbTORec.Click, tsbRepairRec.Click, tsbWheelRec.Click, tsbTuningRec.Click, tsbCreditRec.Click, tsbKASKORec.Click, tsbOSAGORec.Click, tsbGreenCardRec.Click, tsbGaiRec.Click
        ' One kind at a time; its button again, or "all", shows every kind.
        Dim Kinds() As ToolStripButton = {tsbAllRec, tsbOilRec, tsbUserRec, tsbWashRec, tsbOmyvRec, tsbParkingRec, tsbTORec, tsbRepairRec, tsbWheelRec, tsbTuningRec, tsbCreditRec, tsbKASKORec, tsbOSAGORec, tsbGreenCardRec, tsbGaiRec}
        ' A button already checked when its Click runs hands the choice to tsbAllRec. Clicking a
        ' checked tsbOilRec, for example, leaves only tsbAllRec checked.
        Dim Chosen As ToolStripButton = If(CType(sender, ToolStripButton).Checked, tsbAllRec, CType(sender, ToolStripButton))
        ' Exactly one button ends up checked. Kinds must list every button in Handles, or a
        ' missing one keeps its old state.
        For Each Kind As ToolStripButton In Kinds
            Kind.Checked = Kind Is Chosen
        Next
        ShowData()
    End Sub

    ''' <summary>
    ''' Trace: with plus on, clicking minus turns minus on and plus off. Clicking the lit button
    ''' turns it off and leaves both off.
    ''' </summary>
    Private Sub tsbPlusRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPlusRec.Click, tsbMinusRec.Click
        ' Income or expense only; the other sign's button goes off.
        Dim Clicked As ToolStripButton = CType(sender, ToolStripButton)
        Clicked.Checked = Not Clicked.Checked
        If Clicked.Checked Then
            tsbPlusRec.Checked = Clicked Is tsbPlusRec
            tsbMinusRec.Checked = Clicked Is tsbMinusRec
        End If
        ShowData()
    End Sub

    Private Sub tsbShowSelectedRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbShowSelectedRec.Click, tsbCategories.Click
        CType(sender, ToolStripButton).Checked = Not CType(sender, ToolStripButton).Checked
        ShowData()
    End Sub
#End Region

#Region "Вид списка"
    ''' <summary>
    ''' Both width items are disabled while the car has no records.
    ''' </summary>
    Private Sub cmLV_Opened(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmLV.Opened
        mnuGrid.Checked = GridShow
        mnuBW.Checked = BW
        mnuAutoWidth.Enabled = Not NoRec
        mnuAutoWidthContext.Enabled = Not NoRec
    End Sub

    ''' <summary>
    ''' The main-menu item sizes each column to its header, the context item to its content.
    ''' SaveOptions then stores the new widths.
    ''' </summary>
    Private Sub mnuAutoWidth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoWidth.Click, mnuAutoWidthContext.Click
        ' Columns hidden by the section's options stay hidden.
        For i As Integer = 0 To lvHistory.Columns.Count - 1
            If lvHistory.Columns(i).Width > 0 Then lvHistory.AutoResizeColumn(i, If(sender Is mnuAutoWidth, ColumnHeaderAutoResizeStyle.HeaderSize, ColumnHeaderAutoResizeStyle.ColumnContent))
        Next
        SaveOptions()
    End Sub

    ''' <summary>
    ''' Flips this car's grid or black-and-white option in the database and in dsOptions, then
    ''' redraws. The column name in the SQL is always one of the two fixed strings.
    ''' </summary>
    Private Sub mnuGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGrid.Click, mnuBW.Click
        ' ShowData reads both from this section's CarList row, so the change goes there.
        Dim Column As String = If(sender Is mnuGrid, "ShowGrid", "BlackWhite")
        Dim Value As Boolean = Not If(sender Is mnuGrid, GridShow, BW)
        mfMain.ODDA.UpdateCommand = mfMain.ODUC
        mfMain.ODDA.UpdateCommand.CommandText = "UPDATE CarList SET " & Column & " = ? WHERE NCar = ?"
        mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
        mfMain.ODDA.UpdateCommand.Parameters.Clear()
        mfMain.ODDA.UpdateCommand.Parameters.AddWithValue(Column, Value)
        mfMain.ODDA.UpdateCommand.Parameters.AddWithValue("NCar", CarTable)
        Try
            mfMain.ODDA.UpdateCommand.ExecuteNonQuery()
            ' dsOptions changes only after the database update succeeds, so a failure leaves both
            ' as they were.
            mfMain.dsOptions.Tables("CarList").Rows(CarRow).Item(Column) = Value
        Catch ex As Exception
            mfMain.SaveToReport("Ошибка!", "01x07x00: " + ex.Message)
        End Try
        mfMain.ODDA.UpdateCommand.Parameters.Clear()
        ShowData()
    End Sub
#End Region

End Class
