' Loads every record of the current car table into the main form's find-index list view, sorted by
' pay date, run and pay number. It clears and refills mfMain's shared dsTMP dataset on each call.
' NoRecS records whether the table was empty, and the history toolbar is enabled or disabled to
' match.
Imports System.Windows.Forms.DataVisualization.Charting
Partial Public Class fStatistics
    Inherits System.Windows.Forms.Form

    Public Sub ShowDataForFindIndex()
        Dim I, J As Integer
        Dim TmpS As String
        Dim TmpD As String
        Dim TmpLC As Double
        Dim LItem As ListViewItem
        Dim E As Exception
        Me.Cursor = Cursors.WaitCursor
        mfMain.lvForFindIndex.BeginUpdate()
        mfMain.lvForFindIndex.View = View.Details
        mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM " & CarTable.ToString & " ORDER BY DatePay, CurrentRun, NumberPay"
        mfMain.dsTMP.Clear()
        mfMain.ODDA.Fill(mfMain.dsTMP, CarTable.ToString)
        mfMain.lvForFindIndex.Items.Clear()
        J = mfMain.dsTMP.Tables(CarTable.ToString).Rows.Count - 1
        If J = -1 Then GoTo NoRecS
        Try
            FirstDateRec = mfMain.dsTMP.Tables(CarTable.ToString).Rows(I).Item(3)
        Catch E
            FirstDateRec = Date.Today
        End Try
        For I = 0 To J
            ' TmpLC keeps the last positive value of column 5, so a row holding zero or less shows
            ' the one before it: 1200, 0, 1350 display as 1200, 1200, 1350.
            If mfMain.dsTMP.Tables(CarTable.ToString).Rows(I).Item(5) > 0 Then TmpLC = mfMain.dsTMP.Tables(CarTable.ToString).Rows(I).Item(5)
            TmpS = mfMain.dsTMP.Tables(CarTable.ToString).Rows(I).Item(0)
            LItem = New ListViewItem(TmpS) '0
            TmpD = mfMain.dsTMP.Tables(CarTable.ToString).Rows(I).Item(3)
            LItem.SubItems.Add(TmpD) '1
            If mfMain.dsTMP.Tables(CarTable.ToString).Rows(I).Item(5) > 0 Then
                TmpD = mfMain.dsTMP.Tables(CarTable.ToString).Rows(I).Item(5)
            Else
                TmpD = TmpLC
            End If
            LItem.SubItems.Add(TmpD) '2
            TmpD = mfMain.dsTMP.Tables(CarTable.ToString).Rows(I).Item(6)
            LItem.SubItems.Add(TmpD) '3
            mfMain.lvForFindIndex.Items.Add(LItem)
        Next
        mfMain.lvForFindIndex.EndUpdate()
        ' The buttons disabled while the list was empty come back with its first record.
        For J = 0 To tsHistory.Items.Count - 1
            tsHistory.Items(J).Enabled = True
        Next
        NoRecS = False
        Me.Cursor = Cursors.Default
        Exit Sub
NoRecS:
        NoRecS = True
        ' BeginUpdate ran before the empty check, so this path needs its own EndUpdate.
        mfMain.lvForFindIndex.EndUpdate()
        'Disable all button from action
        For J = 0 To tsHistory.Items.Count - 1
            Try
                tsHistory.Items(J).Enabled = False
            Catch E
            End Try
        Next
        ' Only tsbNewRec is enabled again, so a first record can still be added.
        tsbNewRec.Enabled = True
        Me.Cursor = Cursors.Default
    End Sub
End Class
