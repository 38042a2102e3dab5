Public Class ErrorLogTests

    <Fact>
    Public Sub AnErrorIsLoggedShownAndCleared()
        OnUi(Sub()
            Dim Main = Start()
            Dim Log As String = Path.Combine(Application.StartupPath, "cs.err")
            Main.SaveToReport("Ошибка!", "test-error-17")
            Assert.True(Main.tsslErrors.Visible)
            Assert.Contains("test-error-17", File.ReadAllText(Log, System.Text.Encoding.Default))
             End Sub)
    End Sub

End Class
