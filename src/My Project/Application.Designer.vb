Namespace My

    Partial Friend Class MyApplication

        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.EnableVisualStyles = True
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            AddHandler System.Windows.Forms.Application.ThreadException, AddressOf OnThreadException
            Me.MainForm = Global.Cars_Statistics.mfMain
        End Sub

        ''' <summary>
        ''' Mono's MDI still paints a section window that the program has disposed (NewStartLoad,
        ''' FormClosing), which throws ObjectDisposedException; Windows sends no such message, so it
        ''' is dropped. Any other error gets the usual dialog.
        ''' </summary>
        Private Sub OnThreadException(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
            If TypeOf e.Exception Is ObjectDisposedException Then Exit Sub
            Using Report As New System.Windows.Forms.ThreadExceptionDialog(e.Exception)
                If Report.ShowDialog() = System.Windows.Forms.DialogResult.Abort Then System.Windows.Forms.Application.Exit()
            End Using
        End Sub

    End Class

End Namespace
