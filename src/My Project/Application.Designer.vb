Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Cars_Statistics.mfMain
        End Sub

    End Class

End Namespace
