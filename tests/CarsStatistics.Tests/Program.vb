' Helpers that run the program as it starts: one main window for the whole run (its Disposed
' handler ends the process), on a copy of the shipped cs.bd in a working folder of its own.
Imports System.Threading
Imports Cars_Statistics

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Program

    Public Main As mfMain
    Private Started As Boolean
    Private Marshal As Control
    Public UiErrors As New List(Of Exception)

    ''' <summary>
    ''' Runs a test's body on the one thread that holds every window, as the program runs on its
    ''' one UI thread; a failure inside comes back to the test.
    ''' </summary>
    Public Sub OnUi(ByVal Body As Action)
        If Marshal Is Nothing Then
            Dim Ready As New ManualResetEvent(False)
            Dim UiThread As New Thread(Sub()
                                           ' As the program's start does (My Project\Application.Designer.vb):
                                           ' Mono's MDI paints a section window already disposed; visual styles on.
                                           AddHandler Application.ThreadException, Sub(Sender, E) UiErrors.Add(E.Exception)
                                           Application.EnableVisualStyles()
                                           Marshal = New Control
                                           Marshal.CreateControl()
                                           Main = Cars_Statistics.My.MyProject.Forms.mfMain
                                           Ready.Set()
                                           Application.Run()
                                       End Sub)
            UiThread.SetApartmentState(ApartmentState.STA)
            UiThread.IsBackground = True
            UiThread.Start()
            Ready.WaitOne()
        End If
        Dim Failure As Exception = Nothing
        ModalFailures.Clear()
        Dim Done As IAsyncResult = Marshal.BeginInvoke(New Action(Sub()
                           Try
                               Body()
                               If ModalFailures.Count > 0 Then Failure = ModalFailures(0)
                           Catch ex As Exception
                               Failure = ex
                           End Try
                       End Sub))
        ' A window left waiting for an answer fails the run instead of holding it.
        If Not Done.AsyncWaitHandle.WaitOne(TimeSpan.FromMinutes(2)) Then Throw New TimeoutException("A window waits for an answer: " & Shown.LastOrDefault)
        If Failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(Failure).Throw()
    End Sub

    ''' <summary>A new working folder holding a fresh copy of the shipped cs.bd.</summary>
    Public Function NewFolder(Optional ByVal WithDataBase As Boolean = True) As String
        ' The previous test's folder goes, its database closed by Start.
        If Environment.CurrentDirectory.Contains("cs-tests-") Then
            Dim Previous As String = Environment.CurrentDirectory
            Environment.CurrentDirectory = Path.GetTempPath()
            Try
                Directory.Delete(Previous, True)
            Catch ex As IOException
            End Try
        End If
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "cs-tests-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Folder)
        If WithDataBase Then File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "cs.bd"), Path.Combine(Folder, "cs.bd"))
        Environment.CurrentDirectory = Folder
        Return Folder
    End Function

    ''' <summary>Starts the program once (mfMain_Load), then reloads a fresh cs.bd for each test.</summary>
    Public Function Start() As mfMain
        ' An answer a test left unused must not fall to the next test's windows.
        Tickers.ForEach(Sub(T) T.Dispose())
        Tickers.Clear()
        Main.ODC.Close()
        NewFolder()
        If Started Then
            For Each Child As Form In Main.MdiChildren
                Child.Dispose()
                Application.DoEvents()
            Next
            Main.ConnectionOpen()
            Main.NewStartLoad()
        Else
            Started = True
            Main.Show()
        End If
        Application.DoEvents()
        Return Main
    End Function

    ''' <summary>
    ''' Handles the next modal windows (message boxes, dialogs) in turn, from a timer that ticks
    ''' inside their modal loops, the latest opened first; the caption and texts of each are kept in Shown.
    ''' </summary>
    Public Shown As New List(Of String)
    Private Tickers As New List(Of System.Windows.Forms.Timer)
    Private ModalFailures As New List(Of Exception)
    Public Sub WhenModal(ByVal ParamArray Actions() As Action(Of Form))
        Dim Queue As New Queue(Of Action(Of Form))(Actions)
        Dim Ticker As New System.Windows.Forms.Timer With {.Interval = 50}
        Dim Handled As Form = Nothing, LastAction As Action(Of Form) = Nothing, Waited As Integer
        Dim Run = Sub(Action As Action(Of Form), Modal As Form)
                      Try
                          Action(Modal)
                      Catch ex As Exception
                          ' A failed check inside a dialog fails the test, not the dialog's loop.
                          ModalFailures.Add(ex)
                          Modal.DialogResult = DialogResult.Cancel
                      End Try
                  End Sub
        AddHandler Ticker.Tick, Sub()
                                    Dim Top As Form = Application.OpenForms.Cast(Of Form).Reverse.FirstOrDefault(Function(F) F.Modal AndAlso F.Visible)
                                    If Top IsNot Nothing AndAlso Top Is Handled Then
                                        ' A dialog that is not ready yet ignores its answer; it gets it again.
                                        Waited += 1
                                        If Waited Mod 20 = 0 Then Run(LastAction, Top)
                                    ElseIf Top IsNot Nothing AndAlso Queue.Count > 0 Then
                                        Shown.Add(Top.Text & ": " & String.Join(" ", AllText(Top)))
                                        Handled = Top : LastAction = Queue.Dequeue() : Waited = 0
                                        Run(LastAction, Top)
                                    ElseIf Queue.Count = 0 Then
                                        Ticker.Dispose()
                                    End If
                                End Sub
        Tickers.Add(Ticker)
        Ticker.Start()
    End Sub

    ''' <summary>Closes a message box or dialog with the given answer.</summary>
    Public Function Reply(ByVal Result As DialogResult) As Action(Of Form)
        Return Sub(Modal) Modal.DialogResult = Result
    End Function

    ''' <summary>A user's click on a control that cannot take one here (hidden tab, header).</summary>
    Public Sub Press(ByVal Target As Control, Optional ByVal Handler As String = "OnClick", Optional ByVal Args As EventArgs = Nothing)
        Target.GetType.GetMethod(Handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Target, {If(Args, EventArgs.Empty)})
    End Sub

    Private Function AllText(ByVal Parent As Control) As IEnumerable(Of String)
        Return Parent.Controls.Cast(Of Control).SelectMany(Function(C) {C.Text}.Concat(AllText(C)))
    End Function

    ''' <summary>Makes a section through the toolbar's "new section" dialog.</summary>
    Public Sub NewSection(ByVal Name As String)
        WhenModal(Sub(Dialog)
                      DirectCast(Dialog, fNewCar).cbNameCar.Text = Name
                      DirectCast(Dialog, fNewCar).OK_Button.PerformClick()
                  End Sub)
        Main.tsbNewCar.PerformClick()
        Application.DoEvents()
    End Sub

    Public Function Window(ByVal Name As String) As fStatistics
        Return Main.MdiChildren.OfType(Of fStatistics).FirstOrDefault(Function(F) F.Text = Name)
    End Function

    Public Function Rows(ByVal Sql As String) As DataRowCollection
        Dim Data As New DataSet
        Main.ODDA.SelectCommand.CommandText = Sql
        Main.ODDA.Fill(Data, "T")
        Return Data.Tables("T").Rows
    End Function

    ''' <summary>Enters a record through the section window's edit panel and presses OK.</summary>
    Public Sub AddRecord(ByVal Section As fStatistics, ByVal Kind As String, ByVal Sum As String, Optional ByVal Run As String = "", Optional ByVal Litres As String = "0", Optional ByVal Name As String = Nothing, Optional ByVal Income As Boolean = False, Optional ByVal Day As Date = Nothing)
        Section.tsbNewRec.PerformClick()
        Section.ciRecType.Text = Kind
        If Name IsNot Nothing Then Section.cbRecOther.Text = Name
        If Day <> Nothing Then Section.dtpDate.Value = Day
        Section.tbSum.Text = Sum
        If Run <> "" Then Section.chbRun.Checked = True : Section.tbRun.Text = Run
        If Kind = "Топливо" Then Section.tbOil.Text = Litres
        If Income Then Section.rbPlus.Checked = True
        Section.bOK.PerformClick()
    End Sub

    ''' <summary>A new section "Ауди" with its window.</summary>
    Public Function NewSectionWindow() As fStatistics
        Start()
        NewSection("Ауди")
        Return Window("Ауди")
    End Function

    Public Function Records() As DataRowCollection
        Return Rows("SELECT * FROM 1 ORDER BY NumberPay")
    End Function

    ''' <summary>Types a file's full path into an open or save dialog and accepts it.</summary>
    Public Function ChooseFile(ByVal FileName As String) As Action(Of Form)
        Return Sub(Dialog)
                   Dialog.Controls.OfType(Of ComboBox).First(Function(C) C.DropDownStyle = ComboBoxStyle.DropDown).Text = FileName
                   Dialog.Controls.OfType(Of Button).First(Function(B) B.Text = "Save" Or B.Text = "Open").PerformClick()
               End Sub
    End Function

End Module
