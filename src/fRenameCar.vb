''' <summary>
''' Renames the current car. The typed name must be non-blank and not used by another entry in the
''' main window's car menu. The CarList row is then renamed through the main window's shared update
''' command and the options are reloaded. After that, every menu item and MDI child window captioned
''' with the old name takes the new one. Load fills the box with the current name, and Cancel closes
''' without any change.
''' </summary>
Public Class fRenameCar

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim OldName As String = mfMain.CurrentCarName
        Dim NewName As String = tbNameCar.Text
        ' A blank name keeps the dialog open with the text selected, as in fNewCar.
        If NewName.Trim = "" Then
            tbNameCar.SelectAll()
            tbNameCar.Focus()
            Exit Sub
        End If
        ' The match is exact and case-sensitive, and the car's own unchanged name passes, so OK
        ' with no edit just writes the same name again.
        For i As Integer = 0 To mfMain.tssbCars.DropDownItems.Count - 1
            If NewName = mfMain.tssbCars.DropDownItems(i).Text And NewName <> OldName Then
                lblWarning.Visible = True
                Exit Sub
            End If
        Next
        ' The command object is shared with other forms, so its text, connection and parameters
        ' are all set anew here.
        mfMain.ODDA.UpdateCommand = mfMain.ODUC
        mfMain.ODDA.UpdateCommand.CommandText = "UPDATE CarList SET NameCar = ? WHERE NameCar = ?"
        mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
        mfMain.ODDA.UpdateCommand.Parameters.Clear()
        ' The values go in the order of the two placeholders: the new name first, then the old
        ' name for the WHERE.
        mfMain.ODDA.UpdateCommand.Parameters.AddWithValue("NameCar", NewName)
        mfMain.ODDA.UpdateCommand.Parameters.AddWithValue("OldName", OldName)
        Try
            mfMain.ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex As Exception
            ' On failure nothing else is renamed and the dialog stays open.
            mfMain.SaveToReport("Ошибка!", "00x19x00: " & ex.Message)
            mfMain.ODDA.UpdateCommand.Parameters.Clear()
            Exit Sub
        End Try
        mfMain.ODDA.UpdateCommand.Parameters.Clear()
        ' Windows and list items are found by the section's name, so each follows the new one.
        mfMain.LoadOptions()
        For i As Integer = 0 To mfMain.tssbCars.DropDownItems.Count - 1
            If mfMain.tssbCars.DropDownItems(i).Text = OldName Then mfMain.tssbCars.DropDownItems(i).Text = NewName
        Next
        For i As Integer = 0 To mfMain.MdiChildren.Length - 1
            If mfMain.MdiChildren(i).Text = OldName Then mfMain.MdiChildren(i).Text = NewName
        Next
        mfMain.tssbCars.Text = NewName
        mfMain.CurrentCarName = NewName
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Dispose()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Dispose()
    End Sub

    Private Sub fRenameCar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Owner = mfMain
        ' The dialog opens 90 pixels to the right of the main window's corner and 60 pixels below
        ' it.
        Me.Left = mfMain.Left + 90
        Me.Top = mfMain.Top + 60
        tbNameCar.Text = mfMain.CurrentCarName
        lblWarning.Visible = False
        tbNameCar.SelectAll()
        tbNameCar.Focus()
    End Sub

End Class
