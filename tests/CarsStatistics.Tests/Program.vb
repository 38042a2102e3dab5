' Helpers that run the program as it starts: one main window for the whole run (its Disposed
' handler ends the process), on a copy of the shipped cs.bd in a working folder of its own.
Imports Cars_Statistics

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Program

    Public ReadOnly Main As mfMain = Cars_Statistics.My.MyProject.Forms.mfMain
    Private Started As Boolean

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
    ''' Answers the next modal window (message box or dialog) with the given result, from a timer
    ''' that ticks inside its modal loop; the caption and text of each one answered are kept.
    ''' </summary>
    Public Answered As New List(Of String)
    Public Sub Answer(ByVal ParamArray Results() As DialogResult)
        Dim Queue As New Queue(Of DialogResult)(Results)
        Dim Ticker As New Timer With {.Interval = 50}
        AddHandler Ticker.Tick, Sub()
                                    For Each Modal As Form In Application.OpenForms.Cast(Of Form).ToList
                                        If Modal.Modal AndAlso Modal.Visible AndAlso Queue.Count > 0 Then
                                            Answered.Add(Modal.Text & ": " & String.Join(" ", AllText(Modal)))
                                            Modal.DialogResult = Queue.Dequeue()
                                        End If
                                    Next
                                    If Queue.Count = 0 Then Ticker.Dispose()
                                End Sub
        Ticker.Start()
    End Sub

    Private Function AllText(ByVal Parent As Control) As IEnumerable(Of String)
        Return Parent.Controls.Cast(Of Control).SelectMany(Function(C) {C.Text}.Concat(AllText(C)))
    End Function

    Public Function Rows(ByVal Sql As String) As DataRowCollection
        Dim Data As New DataSet
        Main.ODDA.SelectCommand.CommandText = Sql
        Main.ODDA.Fill(Data, "T")
        Return Data.Tables("T").Rows
    End Function

End Module
