''' <summary>
''' Checks three things: SaveToReport appends to cs.err beside the program and shows tsslErrors;
''' clicking the label opens fErrorReport with the text and hides the label; and tsbClear restarts
''' the log with a clearing line.
''' </summary>
Public Class ErrorLogTests

    <Fact>
    Public Sub AnErrorIsLoggedShownAndCleared()
        OnUi(Sub()
                 Dim Main = Start()
                 Dim Log As String = Path.Combine(Application.StartupPath, "cs.err")
                 Main.SaveToReport("Ошибка!", "test-error-17")
                 Assert.True(Main.tsslErrors.Visible)
                 Assert.Contains("test-error-17", File.ReadAllText(Log, System.Text.Encoding.Default))
                 Main.tsslErrors.PerformClick()
                 Dim Report = Cars_Statistics.My.MyProject.Forms.fErrorReport
                 Assert.Contains("test-error-17", Report.tbErrorReport.Text)
                 Assert.False(Main.tsslErrors.Visible)
                 Report.tsbClear.PerformClick()
                 Assert.StartsWith("Очистка списка: ", File.ReadAllText(Log, System.Text.Encoding.Default))
                 Report.Dispose()
             End Sub)
    End Sub

End Class
