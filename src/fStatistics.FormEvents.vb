' Event handlers tie one car's statistics window to the main form mfMain. Load copies the car
' name, table and row from mfMain, makes mfMain the MDI parent, loads lists and data, then sets
' EndLoad so later activations call ShowData. Activation pushes this car back into mfMain, marks
' it in the toolbar car drop-down and sets the status bar. A user close only minimizes the form
' unless mfMain.CloseOrNot is set.
Partial Public Class fStatistics
    Inherits System.Windows.Forms.Form

    Private Sub fStatistics_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If EndLoad Then ShowData()

        Try
            ' Any failure reading the FullWin option is ignored, leaving the window state
            ' unchanged.
            Me.WindowState = mfMain.dsOptions.Tables.Item("CarList").Rows(CarRow).Item("FullWin")
        Catch ex As Exception

        End Try

        mfMain.CurrentCarTable = CarTable
        mfMain.CurrentCarName = Text

        For a As Integer = 0 To mfMain.tssbCars.DropDownItems.Count - 1
            Try
                ' Items whose text equals this form's caption get the Node1 image and all others
                ' lose theirs.
                If mfMain.tssbCars.DropDownItems.Item(a).Text = Text Then
                    mfMain.tssbCars.DropDownItems.Item(a).Image = My.Resources.Node1
                Else
                    mfMain.tssbCars.DropDownItems.Item(a).Image = Nothing
                End If
            Catch ex As Exception

            End Try
        Next a

        mfMain.tssbCars.Text = Text
        mfMain.CurrentNewRun = NewRun

        If NoRecS Then
            SetStatusBar(False)
        Else
            SetStatusBar(True)
        End If

        mfMain.MiniChoice()

    End Sub

    Private Sub fStatistics_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate

    End Sub

    Private Sub fStatistics_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        SetStatusBar(False)

        SaveOptions()

        ' Options are saved before either branch, so a cancelled close still saves them.
        If e.CloseReason = CloseReason.UserClosing And Not mfMain.CloseOrNot Then
            Me.WindowState = FormWindowState.Minimized
            e.Cancel = True
        Else
            Me.Dispose()
            fCharts.Dispose()
        End If
    End Sub

    Private Sub fStatistics_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' EndLoad stays False until Load ends, so Activated skips ShowData meanwhile.
        EndLoad = False
        NoRecS = True
        NoRec = True
        NoRP = False

        Me.Text = mfMain.CurrentCarName
        CarTable = mfMain.CurrentCarTable
        CarRow = mfMain.CurrentCarRow

        If Me.MdiParent IsNot mfMain Then Me.MdiParent = mfMain

        scStstistics.SplitterDistance = 0
        tsbAllRec.Checked = True

        tvStatistic.ImageList = mfMain.ilHistory
        lvHistory.SmallImageList = mfMain.ilHistory

        LoadList()
        LoadOtherList()
        LoadCICB()

        ShowData()
        LoadRegularPay()
        RegularPayAction()

        EndLoad = True
    End Sub

    Private Sub LoadOtherList()
        ' With CarTable 3, table LO3 is queried and filled into a DataTable named LO3.
        mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM LO" + CarTable.ToString + " ORDER BY OtherName"
        ' Clearing first keeps rows from an earlier fill out of the new result.
        dsLOLocal.Clear()
        Try
            mfMain.ODDA.Fill(dsLOLocal, "LO" + CarTable.ToString)
        Catch ex As Exception
            ' A failed fill is only logged, leaving dsLOLocal empty.
            mfMain.SaveToReport("Ошибка!", "01x01x00: " + ex.Message)
        End Try
    End Sub

End Class
