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
                                           ' Mono's MDI sends a paint to a child window already disposed; it is
                                           ' kept here instead of ending the run.
                                           AddHandler Application.ThreadException, Sub(Sender, E) UiErrors.Add(E.Exception)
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
        Marshal.Invoke(Sub()
                           Try
                               Body()
                           Catch ex As Exception
                               Failure = ex
                           End Try
                       End Sub)
        If Failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(Failure).Throw()
    End Sub

    ''' <summary>A new working folder holding a fresh copy of the shipped cs.bd.</summary>
    Public Function NewFolder(Optional ByVal WithDataBase As Boolean = True) As String
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "cs-tests-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Folder)
        If WithDataBase Then File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "cs.bd"), Path.Combine(Folder, "cs.bd"))
        Environment.CurrentDirectory = Folder
        Return Folder
    End Function

    ''' <summary>Starts the program once (mfMain_Load), then reloads a fresh cs.bd for each test.</summary>
    Public Function Start() As mfMain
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
    ''' inside their modal loops; the caption and texts of each are kept in Shown.
    ''' </summary>
    Public Shown As New List(Of String)
    Public Sub WhenModal(ByVal ParamArray Actions() As Action(Of Form))
        Dim Queue As New Queue(Of Action(Of Form))(Actions)
        Dim Ticker As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler Ticker.Tick, Sub()
                                    For Each Modal As Form In Application.OpenForms.Cast(Of Form).ToList
                                        If Modal.Modal AndAlso Modal.Visible AndAlso Queue.Count > 0 Then
                                            Shown.Add(Modal.Text & ": " & String.Join(" ", AllText(Modal)))
                                            Queue.Dequeue()(Modal)
                                            Exit For
                                        End If
                                    Next
                                    If Queue.Count = 0 Then Ticker.Dispose()
                                End Sub
        Ticker.Start()
    End Sub

    ''' <summary>Closes a message box or dialog with the given answer.</summary>
    Public Function Reply(ByVal Result As DialogResult) As Action(Of Form)
        Return Sub(Modal) Modal.DialogResult = Result
    End Function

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

End Module
