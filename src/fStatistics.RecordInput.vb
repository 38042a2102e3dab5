' Sets up the record-entry controls on the statistics form. Picking a record type fills the
' category text and decides which controls are enabled. Changing the date recomputes the mileage
' recorded before and after that date from the main form's lvForFindIndex, where column 1 holds a
' date and column 2 a mileage. Toggling the mileage checkbox hides the typed mileage and later
' restores it. The before and after values are kept in the Tag of lblPrevRun and lblNextRun, with
' -1 meaning there is no later value.
Partial Public Class fStatistics
    Inherits System.Windows.Forms.Form

#Region "Вспомогательные пробег"
    'Вспомогательные пробег, который используется в FindIndex

#End Region

#Region "Вид обслуживания"

    Private Sub ciRecType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ciRecType.SelectedIndexChanged
        ' Each selection first resets everything: minus is chosen and the sign is locked, and the
        ' category and oil fields are disabled with oil set to "0". The cases below unlock only
        ' what they need.
        rbMinus.Checked = True : rbMinus.Enabled = False : rbPlus.Enabled = False
        cbRecOther.Enabled = False : tbOil.Enabled = False : tbOil.Text = "0"
        Select Case ciRecType.SelectedItem.Text
            Case "Топливо"
                ' Only this case enables tbOil and moves focus to it.
                cbRecOther.Text = "Топливо" : tbOil.Enabled = True : tbOil.Focus()
            Case "ТО"
                cbRecOther.Text = "ТО"
            Case "КАСКО"
                cbRecOther.Text = "КАСКО" : rbMinus.Enabled = True : rbPlus.Enabled = True
            Case "ОСАГО"
                cbRecOther.Text = "ОСАГО" : rbMinus.Enabled = True : rbPlus.Enabled = True
            Case "Мойка"
                cbRecOther.Text = "Мойка"
            Case "Штраф"
                cbRecOther.Text = "Штраф"
            Case "ГринКард"
                cbRecOther.Text = "ГринКард" : rbMinus.Enabled = True : rbPlus.Enabled = True
            Case "Омывайка"
                cbRecOther.Text = "Омывайка"
            Case "Парковка"
                cbRecOther.Text = "Парковка"
            Case "Ремонт"
                cbRecOther.Text = "Ремонт"
            Case "Шиномонтаж"
                cbRecOther.Text = "Шиномонтаж"
            Case "Тюнинг"
                cbRecOther.Text = "Тюнинг"
            Case "Кредит/Лизинг"
                cbRecOther.Text = "Кредит/Лизинг"
            ' Any text not listed above unlocks the sign and sets an editable "Другое" category.
            Case Else
                rbMinus.Enabled = True : rbPlus.Enabled = True
                tbOil.Enabled = False : tbOil.Text = "0"
                cbRecOther.Text = "Другое" : cbRecOther.Enabled = True : cbRecOther.Focus()
        End Select
    End Sub
#End Region

#Region "Дата"
    Private Sub FindIndex()
        Dim i As Integer
        Dim NDate As Date

        ShowDataForFindIndex()

        ' When NoRecS is set the list is not scanned, and the bounds come only from NewRun and -1.
        If NoRecS Then
            'Основные элементы управления, т.к. и дата и пробег не подходят.
            lblPrevRun.Text = "Пробег до этой даты: " & NewRun
            lblPrevRun.Tag = NewRun
            lblNextRun.Text = "Пробег после этой даты: нет данных" : lblNextRun.Tag = -1
        Else
            'lblPrevRun    Для того, чтобы пробег не стал нулевой. Доп. пробег
            lblPrevRun.Tag = NewRun
            lblPrevRun.Text = "Пробег до этой даты: " & NewRun
            'lblNextRun
            lblNextRun.Tag = -1 : lblNextRun.Text = "Пробег после этой даты: нет данных"
            'Поиск индекса. Дата до этой - lblPrevRun. Дата после этой - lblNextRun
            For i = 0 To My.Forms.mfMain.lvForFindIndex.Items.Count - 1
                NDate = My.Forms.mfMain.lvForFindIndex.Items(i).SubItems(1).Text

                ' CInt rounds the day difference, so a row less than half a day from the picked
                ' date gives 0 and matches neither branch.
                If CInt(NDate.Subtract(dtpDate.Value).TotalDays.ToString) < 0 Then
                    ' This compares with NewRun, not the current Tag, so the last earlier row at
                    ' or above NewRun wins. For example, with NewRun 1000 and earlier rows of 1200
                    ' then 1100, the Tag ends as 1100.
                    If CInt(My.Forms.mfMain.lvForFindIndex.Items(i).SubItems(2).Text) >= NewRun Then
                        lblPrevRun.Tag = CInt(My.Forms.mfMain.lvForFindIndex.Items(i).SubItems(2).Text)
                    End If
                End If

                If CInt(NDate.Subtract(dtpDate.Value).TotalDays.ToString) > 0 Then
                    ' A later row counts only if it exceeds the lower bound; otherwise the Tag
                    ' stays -1.
                    If CInt(My.Forms.mfMain.lvForFindIndex.Items(i).SubItems(2).Text) > lblPrevRun.Tag Then
                        lblNextRun.Tag = CInt(My.Forms.mfMain.lvForFindIndex.Items(i).SubItems(2).Text)
                    End If
                    ' The scan stops at the first later row whether or not it was taken.
                    Exit For
                End If
            Next
            lblPrevRun.Text = "Пробег до этой даты: " & lblPrevRun.Tag
            If lblNextRun.Tag <> -1 Then
                lblNextRun.Text = "Пробег после этой даты: " & lblNextRun.Tag
            Else : lblNextRun.Text = "Пробег после этой даты: нет данных"
            End If
        End If
    End Sub

    Private Sub dtpDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpDate.ValueChanged
        FindIndex()
    End Sub

#End Region

#Region "Пробег"
    Private Sub chbRun_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbRun.CheckedChanged
        Select Case chbRun.Checked
            Case False
                ' The text is saved in Tag before it is zeroed, so checking the box again restores
                ' it.
                tbRun.Tag = tbRun.Text
                tbRun.Text = "0" : tbRun.Enabled = False
            Case True
                tbRun.Enabled = True : tbRun.Text = tbRun.Tag
        End Select
    End Sub
#End Region

End Class
