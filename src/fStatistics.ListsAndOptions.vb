Partial Public Class fStatistics
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refills dsLocal with this car's records. The shared SelectCommand is left holding this
    ''' query, so every loader sets its own text first.
    ''' </summary>
    Public Sub LoadList()
        ' Same order as ShowDataForFindIndex, so the rows follow date, mileage and number.
        mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM " & CarTable.ToString & " ORDER BY DatePay, CurrentRun, NumberPay"
        dsLocal.Clear()
        Try
            ' A failed read is reported, not thrown, so the form still opens.
            mfMain.ODDA.Fill(dsLocal, CarTable.ToString)
        Catch ex As Exception
            mfMain.SaveToReport("Ошибка!", "01x00x00: " + ex.Message)
        End Try
        ' The readers count the rows of this table, so it must exist even when the read failed.
        If Not dsLocal.Tables.Contains(CarTable.ToString) Then dsLocal.Tables.Add(CarTable.ToString)
    End Sub

    ''' <summary>
    ''' Rebuilds the kind list, each kind with its icon, and the user's names from dsLOLocal.
    ''' LoadOtherList must run first for those names to be current.
    ''' </summary>
    Private Sub LoadCICB()
        ' The numbers are indices into mfMain.ilHistory, the same ones ShowData gives each kind.
        ciRecType.ImageList = mfMain.ilHistory
        ' Cleared first, so repeated calls from tsbNewRec_Click add no duplicates.
        ciRecType.Items.Clear()
        ciRecType.Items.Add(New ComboIcon.ComboBoxIconItem("Топливо", 1))
        ciRecType.Items.Add(New ComboIcon.ComboBoxIconItem("ТО", 6))
        ciRecType.Items.Add(New ComboIcon.ComboBoxIconItem("КАСКО", 11))
        ciRecType.Items.Add(New ComboIcon.ComboBoxIconItem("ОСАГО", 12))
        ciRecType.Items.Add(New ComboIcon.ComboBoxIconItem("Мойка", 3))
        ciRecType.Items.Add(New ComboIcon.ComboBoxIconItem("Штраф", 14))
        ciRecType.Items.Add(New ComboIcon.ComboBoxIconItem("ГринКард", 13))
        ciRecType.Items.Add(New ComboIcon.ComboBoxIconItem("Омывайка", 4))
        ciRecType.Items.Add(New ComboIcon.ComboBoxIconItem("Парковка", 5))
        ciRecType.Items.Add(New ComboIcon.ComboBoxIconItem("Ремонт", 7))
        ciRecType.Items.Add(New ComboIcon.ComboBoxIconItem("Шиномонтаж", 8))
        ciRecType.Items.Add(New ComboIcon.ComboBoxIconItem("Тюнинг", 9))
        ciRecType.Items.Add(New ComboIcon.ComboBoxIconItem("Кредит/Лизинг", 10))
        ciRecType.Items.Add(New ComboIcon.ComboBoxIconItem("Другое", 2))
        ' The user's own kinds are offered as names of "Другое" records.
        cbRecOther.Items.Clear()
        ' The table is missing when LoadOtherList's read failed, and the name list then stays
        ' empty.
        If dsLOLocal.Tables.Contains("LO" + CarTable.ToString) Then
            For Each LORow As DataRow In dsLOLocal.Tables("LO" + CarTable.ToString).Rows
                cbRecOther.Items.Add(LORow.Item("OtherName").ToString)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Copies this car's CarList options into the form's fields. A failing item stops the copy,
    ''' leaving it and the later fields at their earlier values.
    ''' </summary>
    Private Sub LoadOptionsStatistics()
        Try
            With mfMain.dsOptions.Tables("CarList").Rows(CarRow)
                NewRun = .Item("RunBefore")
                TODeltaCurr = .Item("TODelta")
                MeCurrency = .Item("CarCurrency")
                PrevLastSet = .Item("LastPrev")
                PlusMinus = .Item("PlusMinus")
                OilMinus = .Item("OilMinus")
                PriceKM = .Item("PriceKm")
                BW = .Item("BlackWhite")
                GridShow = .Item("ShowGrid")
            End With
        Catch ex As Exception
            mfMain.SaveToReport("Ошибка!", "01x02x00: " + ex.Message)
        End Try
        ' The codes follow the order of fOptions' currency list.
        Select Case MeCurrency
            Case 2
                CurrencyDec = "грн."
            Case 3
                CurrencyDec = "лей"
            Case 4
                CurrencyDec = "EUR"
            Case 5
                CurrencyDec = "USD"
            Case Else
                ' Code 1 and any unknown code show roubles.
                CurrencyDec = "руб."
        End Select
    End Sub

    ''' <summary>
    ''' Writes the window state and the visible column widths to this car's CarList row, in
    ''' dsOptions and in the database.
    ''' </summary>
    Public Sub SaveOptions()
        ' Widths are kept only from the table view; columns hidden at width 0 keep their stored
        ' width for when their option is turned on again.
        Dim sSQL As String = "UPDATE CarList SET FullWin = ?"
        mfMain.ODDA.UpdateCommand = mfMain.ODUC
        mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
        mfMain.ODDA.UpdateCommand.Parameters.Clear()
        ' Parameters follow the order in which placeholders are added to sSQL: FullWin, then each
        ' visible width, then NCar.
        mfMain.ODDA.UpdateCommand.Parameters.AddWithValue("FullWin", CInt(WindowState))
        Try
            With mfMain.dsOptions.Tables("CarList").Rows(CarRow)
                .Item("FullWin") = CInt(WindowState)
                If lvHistory.View = View.Details Then
                    ' With only columns 0 and 2 visible, the text becomes "UPDATE CarList SET
                    ' FullWin = ?, WC0 = ?, WC2 = ? WHERE NCar = ?" with four parameters.
                    For i As Integer = 0 To 9
                        If lvHistory.Columns(i).Width > 0 Then
                            sSQL = sSQL & ", WC" & CStr(i) & " = ?"
                            mfMain.ODDA.UpdateCommand.Parameters.AddWithValue("WC" & CStr(i), lvHistory.Columns(i).Width)
                            .Item("WC" & CStr(i)) = lvHistory.Columns(i).Width
                        End If
                    Next
                End If
            End With
            mfMain.ODDA.UpdateCommand.Parameters.AddWithValue("NCar", CarTable)
            mfMain.ODDA.UpdateCommand.CommandText = sSQL & " WHERE NCar = ?"
            ' dsOptions already holds the new values when this runs, so a failed write leaves them
            ' only in memory.
            mfMain.ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex As Exception
            mfMain.SaveToReport("Ошибка!", "01x03x00: " + ex.Message)
        End Try
        mfMain.ODDA.UpdateCommand.Parameters.Clear()
    End Sub

    ''' <summary>
    ''' Shows or hides the four status labels of the main window. Showing fills them from the tmp
    ''' fields; hiding leaves their text as it was.
    ''' </summary>
    Private Sub SetStatusBar(ByVal ShowYN As Boolean)
        mfMain.AllLabel.Visible = ShowYN
        mfMain.ManyLabel.Visible = ShowYN
        mfMain.RunLabel.Visible = ShowYN
        mfMain.TOLabel.Visible = ShowYN
        If ShowYN Then
            mfMain.AllLabel.Text = tmpAllLabel
            mfMain.ManyLabel.Text = tmpManyLabel
            mfMain.RunLabel.Text = tmpRunLabel
            ' Values of 1500 and 30 give "До ТО: 1500 км. / 30 дн.".
            mfMain.TOLabel.Text = "До ТО: " & CStr(tmpTOLabel) & " км. / " & CStr(tmpTOLabelDay) & " дн."
        End If
    End Sub

End Class
