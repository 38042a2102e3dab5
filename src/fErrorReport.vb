' Shows the error log file cs.err from the program's startup folder in a text box inside the main
' MDI window mfMain, and lets the user clear that log. On load, a wait label stands in for the
' text box while LoadErrors reads the file line by line. The main window's error indicator is then
' hidden. The clear button overwrites the file with one timestamped line and shows that same line.
Imports System.IO

Public Class fErrorReport

    Private Sub fErrorReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If Me.MdiParent IsNot mfMain Then Me.MdiParent = mfMain
        lblWait.Visible = True
        tbErrorReport.Visible = False
        tslVersion.Text = "Car's Statistics v." & (My.Application.Info.Version.Major) & "." & (My.Application.Info.Version.Minor)
        tbErrorReport.Text = ""
        ' Repaint now so the wait label is visible before LoadErrors blocks the UI thread with the
        ' file read.
        Me.Refresh()
        LoadErrors()
        lblWait.Visible = False
        tbErrorReport.Visible = True
        ' After appending, the caret sits at the end of the text, so this scrolls the view to the
        ' newest entries.
        tbErrorReport.ScrollToCaret()
        mfMain.tsslErrors.Visible = False
        Me.Refresh()
    End Sub
    Private Sub LoadErrors()
        Dim FileErr As Boolean = File.Exists(Application.StartupPath & "\cs.err")
        If FileErr = False Then
            tbErrorReport.Text = "Не найден файл списка ошибок!"
            Exit Sub
        End If
        ' Encoding.Default is the system ANSI code page, the same one tsbClear_Click writes with.
        ' Each line is re-joined with CRLF.
        Dim ErrorReport As New StreamReader(Application.StartupPath & "\cs.err", System.Text.Encoding.Default)
        Do Until ErrorReport.EndOfStream
            tbErrorReport.AppendText(ErrorReport.ReadLine & vbCrLf)
        Loop
        ErrorReport.Close()
        tslLength.Text = "Размер списка: " & tbErrorReport.Text.Length & "/" & tbErrorReport.MaxLength

    End Sub

    Private Sub tsbClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClear.Click
        ' Passing False for append truncates the existing log instead of adding to it.
        Dim ErrorReportClear As New StreamWriter(Application.StartupPath & "\cs.err", False, System.Text.Encoding.Default)
        ErrorReportClear.WriteLine("Очистка списка: " & Date.Now)
        ErrorReportClear.Flush()
        ErrorReportClear.Close()
        tbErrorReport.Text = "Очистка списка: " & Date.Now
        tslLength.Text = "Размер списка: " & tbErrorReport.Text.Length & "/" & tbErrorReport.MaxLength
    End Sub
End Class
