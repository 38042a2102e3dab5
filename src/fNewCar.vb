''' <summary>
''' Dialog that adds a new car name through mfMain.AddNewCar. On load it sits at a fixed offset from
''' mfMain and lists the existing names from mfMain.tssbCars. Depending on mfMain.NewOrImport, it
''' either shows the database path mfMain.fnNNS or a plain label. OK rejects a blank name or one
''' already in the list and keeps the dialog open. Otherwise OK adds the name. Both OK and Cancel
''' set DialogResult and then dispose the form.
''' </summary>
Public Class fNewCar

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Blank means empty or only white space; the dialog stays open with the text selected.
        If cbNameCar.Text.Trim = "" Then
            cbNameCar.SelectAll()
            cbNameCar.Focus()
        Else
            ' The comparison is exact and case-sensitive, so "Audi" and "audi" count as different
            ' names. A match only shows the warning.
            For i As Integer = 0 To cbNameCar.Items.Count - 1
                If cbNameCar.Text = cbNameCar.Items(i) Then
                    lblWarning.Visible = True
                    Exit Sub
                End If
            Next
            mfMain.AddNewCar(cbNameCar.Text)
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Dispose()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Dispose()
    End Sub

    Private Sub fNewCar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Owner = mfMain
        ' For example, if mfMain is at Left 100 and Top 50, the dialog opens at 190, 110.
        Me.Left = mfMain.Left + 90
        Me.Top = mfMain.Top + 60
        cbNameCar.Items.Clear()
        ' When mfMain.NoCar is set, nothing is added, so the list stays empty and any non-blank
        ' name is accepted.
        If mfMain.NoCar Then
        Else
            For i As Integer = 0 To mfMain.tssbCars.DropDownItems.Count - 1
                cbNameCar.Items.Add(mfMain.tssbCars.DropDownItems(i).ToString)
            Next
        End If
        Select Case mfMain.NewOrImport
            Case False
                tbPath.Visible = True
                lblPath.Text = "База данных NNS v.2.5:"
                tbPath.Text = mfMain.fnNNS
            Case True
                tbPath.Visible = False
                lblPath.Text = "Создание раздела..."
        End Select
        ' The warning is hidden on every load, so a duplicate warning from an earlier attempt does
        ' not carry over.
        lblWarning.Visible = False
        cbNameCar.Focus()
    End Sub
End Class
