' Keeps the main form's single Jet OLE DB connection, its shared adapter, commands and scratch
' DataSet, and uses them to open the database at startup and to persist window, panel and
' chart-colour preferences in the Settings table. Load builds the version string, sets the
' connection string and runs the startup routines while the splash is shown. Disposed saves
' settings when ConvertDB is True, then closes the connection. Each settings routine reads the
' whole Settings table into dsTMP ordered by NSettings. The version check and the loader pick
' values by row position, while the saver writes each value back by NameSettings, so positions and
' names must stay aligned.
Partial Public Class mfMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Connection shared by every settings query here; SaveSettings attaches ODUC to it before each
    ''' update, and the Disposed handler closes it last.
    ''' </summary>
    Public ODC As New OleDb.OleDbConnection
    Public ODDA As New OleDb.OleDbDataAdapter
    Public ODSC As New OleDb.OleDbCommand
    ''' <summary>
    ''' Becomes the adapter's UpdateCommand in SaveSettings and is reused for every UPDATE there, so
    ''' its text and parameter list are overwritten at each step.
    ''' </summary>
    Public ODUC As New OleDb.OleDbCommand

    Public dsOptions As New DataSet
    ''' <summary>
    ''' Scratch set shared by the three settings routines; each clears it before Fill so rows left
    ''' by an earlier query do not remain in the Settings table.
    ''' </summary>
    Public dsTMP As New DataSet

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Order matters: settings are written while ODC is still open, then the connection is closed
    ''' and the unload is logged, and End stops the process at once.
    ''' </summary>
    Private Sub mfMain_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Settings are saved only when ConvertDB is True; otherwise the session's window and chart
        ' choices are not written back.
        If ConvertDB = True Then : SaveSettings() : End If
        ODC.Close()
        SaveToReport("Unload", "")
        End
    End Sub

    Private Sub mfMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' For version 2.5 this gives "2,5"; CheckVerDataBase compares it with the version stored
        ' in the database.
        CurrVerCS = (CStr(My.Application.Info.Version.Major) & "," & CStr(My.Application.Info.Version.Minor))
        CheckErrorFile()
        LoadEndYN = False
        SaveToReport("Load", "")
        ' Refresh paints the splash immediately; Load runs on the UI thread, so without it the
        ' splash could stay blank while the connection opens and data loads.
        fSplash.Show()
        fSplash.Refresh()
        CopyRightLabel.Text = My.Application.Info.Copyright
        tsslErrors.Visible = False
        ' Must be set before ConnectionOpen. Data Source is a bare file name, so Jet resolves it
        ' against the current working directory, and Share Deny None lets other processes open the
        ' same file.
        ODC.ConnectionString = "Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Registry Path=;Jet OLEDB:Database Locking Mode=1;Jet OLEDB:Database Password=DATABASE_PASSWORD_PLACEHOLDER;Data Source=""cs.bd"";Password=;Jet OLEDB:Engine Type=5;Jet OLEDB:Global Bulk Transactions=1;Provider=""Microsoft.Jet.OLEDB.4.0"";Jet OLEDB:System database=;Jet OLEDB:SFP=False;Extended Properties=;Mode=Share Deny None;Jet OLEDB:New Database Password=;Jet OLEDB:Create System Database=False;Jet OLEDB:Don't Copy Locale on Compact=False;Jet OLEDB:Compact Without Replica Repair=False;User ID=Admin;Jet OLEDB:Encrypt Database=False"
        ConnectionOpen()
        NewStartLoad()
        ' The splash is disposed only after NewStartLoad returns, so it stays up for all startup
        ' work.
        fSplash.Dispose()
        Me.Refresh()
    End Sub


    ''' <summary>
    ''' Reads the stored database version from row 23 of Settings and opens the conversion dialog
    ''' when it cannot be read or is lower than CurrVerCS; returns quietly when NoBase is set, the
    ''' table cannot be read, or it has no rows.
    ''' </summary>
    Private Sub CheckVerDataBase()
        If NoBase = True Then : Exit Sub
        Else
            Dim valObj As String = ""
            Dim i As Integer
10:
            ' Label 10 above is the restart point: after the conversion dialog closes for an
            ' unreadable version, control jumps back here and the table is read again, so the
            ' check repeats until row 23 parses as a number or the read fails.
            fSplash.Refresh()
            txtQueries = "SELECT * FROM Settings ORDER BY NSettings"
            ODDA.SelectCommand.CommandText = txtQueries
            dsTMP.Clear()
            Try
                ODDA.Fill(dsTMP, "Settings")
            Catch ex As Exception
                ' Error code prefixes tell the routines apart in the report: 00x18x for this
                ' version check, 00x00x for loading and 00x01x for saving.
                SaveToReport("Ошибка!", "00x18x00: " & ex.Message)
                Exit Sub
            End Try
            With dsTMP.Tables("Settings")
                i = .Rows.Count - 1
            End With
            ' A count of zero rows makes i equal -1, so an empty Settings table ends the check
            ' after logging.
            If i = -1 Then
                SaveToReport("Ошибка!", "00x18x01: Не найдены настройки!")
                Exit Sub
            Else
                Try
                    ' Row 23 is taken by position in NSettings order, so this works only while the
                    ' version row is the 24th. A missing row or non-numeric text throws and leads
                    ' to the conversion dialog.
                    valObj = CDbl(dsTMP.Tables("Settings").Rows(23).Item("ValueSettings"))
                Catch ex As Exception
                    Dim lvItem As New ListViewItem("База данных не соответствует версии программы!")
                    lvItem.SubItems.Add("")
                    lvItem.ImageIndex = 0
                    fConvertDB.lvUpdateDB.Items.Add(lvItem)
                    fConvertDB.lvUpdateDB.Refresh()
                    ' ShowDialog blocks until the conversion form is closed, and only then does
                    ' the GoTo reread the table.
                    fConvertDB.ShowDialog()
                    GoTo 10
                End Try
            End If
            ' When the stored version is lower, the dialog is shown once without rereading. Equal
            ' or higher versions leave without any dialog.
            If valObj < CurrVerCS Then
                Dim lvItem As New ListViewItem("База данных не соответствует версии программы!")
                lvItem.SubItems.Add("")
                lvItem.ImageIndex = 0
                fConvertDB.lvUpdateDB.Items.Add(lvItem)
                fConvertDB.lvUpdateDB.Refresh()
                fConvertDB.ShowDialog()
            Else
                Exit Sub
            End If
        End If
    End Sub


    ''' <summary>
    ''' Applies saved values to the form and globals by row position in NSettings order; rows 4 to 7
    ''' are not read here. Each value has its own Try, so a missing or malformed row resets only
    ''' that value to its default.
    ''' </summary>
    Private Sub LoadSettings()
        If NoBase = True Then : Exit Sub
        Else
            Dim i As Integer
            txtQueries = "SELECT * FROM Settings ORDER BY NSettings"
            ODDA.SelectCommand.CommandText = txtQueries
            dsTMP.Clear()
            Try
                ODDA.Fill(dsTMP, "Settings")
            Catch ex As Exception
                SaveToReport("Ошибка!", "00x00x00: " & ex.Message)
                Exit Sub
            End Try
            With dsTMP.Tables("Settings")
                i = .Rows.Count - 1
            End With
            If i = -1 Then
                SaveToReport("Ошибка!", "00x00x01: Не найдены настройки!")
                Exit Sub
            Else
                Try
                    ' Stored values "100" and "50" place the form at 100,50. Text that CInt cannot
                    ' convert, or too few rows, throws, and the start position is left to Windows
                    ' instead.
                    Me.Left = CInt(dsTMP.Tables("Settings").Rows(0).Item("ValueSettings"))
                    Me.Top = CInt(dsTMP.Tables("Settings").Rows(1).Item("ValueSettings"))
                Catch ex As Exception
                    Me.StartPosition = Windows.Forms.FormStartPosition.WindowsDefaultLocation
                End Try
                Try
                    ' WState holds the FormWindowState number that SaveSettings wrote (0 normal, 1
                    ' minimized, 2 maximized). For 1 the form is placed at 20,20, because a
                    ' minimized window's Left and Top are not its normal position.
                    WState = CInt(dsTMP.Tables("Settings").Rows(2).Item("ValueSettings"))
                    If WState = 1 Then : Me.Left = 20 : Me.Top = 20 : End If
                Catch ex As Exception
                    WState = 0
                    Me.Left = 20
                    Me.Top = 20
                End Try

                Try
                    ' Rows 8 and 9 hold the mini-panel captions that SaveSettings writes under
                    ' LeftMini and RightMini; a missing row falls back to the built-in text.
                    MiniOilData = CStr(dsTMP.Tables("Settings").Rows(8).Item("ValueSettings"))
                Catch ex As Exception
                    MiniOilData = "Стоимость литра топлива"
                End Try

                Try
                    MiniKMData = CStr(dsTMP.Tables("Settings").Rows(9).Item("ValueSettings"))
                Catch ex As Exception
                    MiniKMData = "Cтоимость 1 км. пробега"
                End Try

                Try
                    ' Only the text "True", as produced by Boolean.ToString in SaveSettings, sets
                    ' the flag. Any other stored text clears it, and a missing row throws so the
                    ' default True applies.
                    If dsTMP.Tables("Settings").Rows(10).Item("ValueSettings") = "True" Then
                        CheckX = True
                    Else
                        CheckX = False
                    End If
                Catch ex As Exception
                    CheckX = True
                End Try

                Try
                    If dsTMP.Tables("Settings").Rows(3).Item("ValueSettings") = "True" Then
                        CheckMM = True
                    Else
                        CheckMM = False
                    End If
                Catch ex As Exception
                    CheckMM = True
                End Try
                Try
                    If dsTMP.Tables("Settings").Rows(11).Item("ValueSettings") = "True" Then
                        ChartsX = True
                    Else
                        ChartsX = False
                    End If
                Catch ex As Exception
                    ChartsX = True
                End Try

                ' The MiniShow flag drives four controls together: the toolbar check, the tlpMain
                ' panel and both placement buttons. The buttons are disabled whenever the panel is
                ' hidden.
                Try
                    If dsTMP.Tables("Settings").Rows(12).Item("ValueSettings") = "True" Then
                        tsbMiniShow.Checked = True
                        tlpMain.Visible = True
                        tsbLeftMini.Enabled = True
                        tsbBottomMini.Enabled = True
                    Else
                        tsbMiniShow.Checked = False
                        tlpMain.Visible = False
                        tsbLeftMini.Enabled = False
                        tsbBottomMini.Enabled = False
                    End If
                Catch ex As Exception
                    tsbMiniShow.Checked = True
                    tlpMain.Visible = True
                    tsbLeftMini.Enabled = True
                    tsbBottomMini.Enabled = True
                End Try

                Try
                    If dsTMP.Tables("Settings").Rows(13).Item("ValueSettings") = "True" Then
                        CloseOrNot = True
                    Else
                        CloseOrNot = False
                    End If
                Catch ex As Exception
                    CloseOrNot = True
                End Try

                Try
                    If dsTMP.Tables("Settings").Rows(14).Item("ValueSettings") = "True" Then
                        LOBMini = True
                    Else
                        LOBMini = False
                    End If
                Catch ex As Exception
                    LOBMini = True
                End Try

                ' All eight colours share one Try. If any row is missing or not an integer, every
                ' colour, including those already read, falls back to the defaults below. Values
                ' are ARGB integers written by ToArgb in SaveSettings, so each colour comes back
                ' with the same ARGB value.
                Try
                    cPenForOil = Color.FromArgb(CInt(dsTMP.Tables("Settings").Rows(15).Item("ValueSettings")))
                    cPenForKM = Color.FromArgb(CInt(dsTMP.Tables("Settings").Rows(16).Item("ValueSettings")))
                    cPenForBack = Color.FromArgb(CInt(dsTMP.Tables("Settings").Rows(17).Item("ValueSettings")))
                    cPenForGrid = Color.FromArgb(CInt(dsTMP.Tables("Settings").Rows(18).Item("ValueSettings")))
                    cPenForMax = Color.FromArgb(CInt(dsTMP.Tables("Settings").Rows(19).Item("ValueSettings")))
                    cPenForMin = Color.FromArgb(CInt(dsTMP.Tables("Settings").Rows(20).Item("ValueSettings")))
                    cPenForZoom = Color.FromArgb(CInt(dsTMP.Tables("Settings").Rows(21).Item("ValueSettings")))
                    cPenForZero = Color.FromArgb(CInt(dsTMP.Tables("Settings").Rows(22).Item("ValueSettings")))
                Catch ex As Exception
                    cPenForOil = Color.LightSalmon
                    cPenForKM = Color.LightGreen
                    cPenForBack = Color.MidnightBlue
                    cPenForGrid = Color.MediumBlue
                    cPenForMax = Color.Firebrick
                    cPenForMin = Color.ForestGreen
                    cPenForZoom = Color.DodgerBlue
                    cPenForZero = Color.RoyalBlue
                End Try
            End If
        End If
    End Sub

    ''' <summary> Глобальное сохранение настроек в базу.
    ''' </summary>
    Public Sub SaveSettings()
        If NoBase = True Then : Exit Sub
        Else
            Dim valuesStr As String
            Dim i As Integer
            ' The Fill only confirms that Settings can be read and has rows. The values themselves
            ' are written by direct UPDATE statements keyed on NameSettings, not through the
            ' DataSet.
            dsTMP.Clear()
            txtQueries = "SELECT * FROM Settings ORDER BY NSettings"
            ODDA.SelectCommand.CommandText = txtQueries
            Try
                ODDA.Fill(dsTMP, "Settings")
            Catch ex As Exception
                SaveToReport("Ошибка!", "00x01x00: " & ex.Message)
                Exit Sub
            End Try
            With dsTMP.Tables("Settings")
                i = .Rows.Count - 1
            End With
            If i = -1 Then
                SaveToReport("Ошибка!", "00x01x01: Невозможно записать настройки!")
                Exit Sub
            Else

                ' ODUC is run directly with ExecuteNonQuery, so ODC must be open at this point;
                ' that is why the Disposed handler saves before closing it.
                ODDA.UpdateCommand = ODUC
                ' Numbers and Booleans are concatenated into the SQL as quoted text, since
                ' LoadSettings reads ValueSettings back as text. An UPDATE whose name matches no
                ' row changes nothing and raises no error.
                valuesStr = "UPDATE Settings SET ValueSettings = '" & Me.Left & "' WHERE NameSettings = 'LeftX'"
                ODDA.UpdateCommand.CommandText = valuesStr
                ODDA.UpdateCommand.Connection = ODC
                Try
                    ODDA.UpdateCommand.ExecuteNonQuery()
                Catch ex As Exception
                    SaveToReport("Ошибка!", "00x01x02: " & ex.Message)
                End Try

                valuesStr = "UPDATE Settings SET ValueSettings = '" & Me.Top & "' WHERE NameSettings = 'TopY'"
                ODDA.UpdateCommand.CommandText = valuesStr
                ODDA.UpdateCommand.Connection = ODC
                Try
                    ODDA.UpdateCommand.ExecuteNonQuery()
                Catch ex As Exception
                    SaveToReport("Ошибка!", "00x01x03: " & ex.Message)
                End Try

                ' WindowState is concatenated as its enum number, so Maximized is stored as "2"
                ' and LoadSettings reads it back into WState.
                valuesStr = "UPDATE Settings SET ValueSettings = '" & Me.WindowState & "' WHERE NameSettings = 'WState'"
                ODDA.UpdateCommand.CommandText = valuesStr
                ODDA.UpdateCommand.Connection = ODC
                Try
                    ODDA.UpdateCommand.ExecuteNonQuery()
                Catch ex As Exception
                    SaveToReport("Ошибка!", "00x01x04: " & ex.Message)
                End Try

                ' Caption text goes through a positional ? parameter, and If(MiniOilData, "")
                ' sends an empty string when the variable is Nothing.
                valuesStr = "UPDATE Settings SET ValueSettings = ? WHERE NameSettings = 'LeftMini'"
                ODDA.UpdateCommand.CommandText = valuesStr
                ODDA.UpdateCommand.Connection = ODC
                ODDA.UpdateCommand.Parameters.Clear()
                ODDA.UpdateCommand.Parameters.AddWithValue("?", If(MiniOilData, ""))
                Try
                    ODDA.UpdateCommand.ExecuteNonQuery()
                Catch ex As Exception
                    SaveToReport("Ошибка!", "00x01x05: " & ex.Message)
                End Try
                ' Clearing after each parameterised update means the following concatenated
                ' statements run with no leftover parameter.
                ODDA.UpdateCommand.Parameters.Clear()

                valuesStr = "UPDATE Settings SET ValueSettings = ? WHERE NameSettings = 'RightMini'"
                ODDA.UpdateCommand.CommandText = valuesStr
                ODDA.UpdateCommand.Connection = ODC
                ODDA.UpdateCommand.Parameters.Clear()
                ODDA.UpdateCommand.Parameters.AddWithValue("?", If(MiniKMData, ""))
                Try
                    ODDA.UpdateCommand.ExecuteNonQuery()
                Catch ex As Exception
                    SaveToReport("Ошибка!", "00x01x06: " & ex.Message)
                End Try
                ODDA.UpdateCommand.Parameters.Clear()

                valuesStr = "UPDATE Settings SET ValueSettings = '" & CheckX.ToString & "' WHERE NameSettings = 'CheckX'"
                ODDA.UpdateCommand.CommandText = valuesStr
                ODDA.UpdateCommand.Connection = ODC
                Try
                    ODDA.UpdateCommand.ExecuteNonQuery()
                Catch ex As Exception
                    SaveToReport("Ошибка!", "00x01x07: " & ex.Message)
                End Try

                ' CheckMM is stored under the name tscb1, while LoadSettings reads it by position
                ' from row 3.
                valuesStr = "UPDATE Settings SET ValueSettings = '" & CheckMM.ToString & "' WHERE NameSettings = 'tscb1'"
                ODDA.UpdateCommand.CommandText = valuesStr
                ODDA.UpdateCommand.Connection = ODC
                Try
                    ODDA.UpdateCommand.ExecuteNonQuery()
                Catch ex As Exception
                    SaveToReport("Ошибка!", "00x01x20: " & ex.Message)
                End Try

                valuesStr = "UPDATE Settings SET ValueSettings = '" & ChartsX.ToString & "' WHERE NameSettings = 'ChartsX'"
                ODDA.UpdateCommand.CommandText = valuesStr
                ODDA.UpdateCommand.Connection = ODC
                Try
                    ODDA.UpdateCommand.ExecuteNonQuery()
                Catch ex As Exception
                    SaveToReport("Ошибка!", "00x01x08: " & ex.Message)
                End Try

                ' The checked state of the toolbar button is saved rather than a separate flag, so
                ' whatever the user toggled is what LoadSettings restores.
                valuesStr = "UPDATE Settings SET ValueSettings = '" & tsbMiniShow.Checked.ToString & "' WHERE NameSettings = 'MiniShow'"
                ODDA.UpdateCommand.CommandText = valuesStr
                ODDA.UpdateCommand.Connection = ODC
                Try
                    ODDA.UpdateCommand.ExecuteNonQuery()
                Catch ex As Exception
                    SaveToReport("Ошибка!", "00x01x09: " & ex.Message)
                End Try

                ' From here the Try also covers building the command text, with the same effect:
                ' each failure is logged with its own code and the next setting is still
                ' attempted.
                Try
                    valuesStr = "UPDATE Settings SET ValueSettings = '" & CloseOrNot.ToString & "' WHERE NameSettings = 'CloseOrNot'"
                    ODDA.UpdateCommand.CommandText = valuesStr
                    ODDA.UpdateCommand.Connection = ODC
                    ODDA.UpdateCommand.ExecuteNonQuery()
                Catch ex As Exception
                    SaveToReport("Ошибка!", "00x01x10: " & ex.Message)
                End Try

                Try
                    valuesStr = "UPDATE Settings SET ValueSettings = '" & LOBMini.ToString & "' WHERE NameSettings = 'LeftOrBottom'"
                    ODDA.UpdateCommand.CommandText = valuesStr
                    ODDA.UpdateCommand.Connection = ODC
                    ODDA.UpdateCommand.ExecuteNonQuery()
                Catch ex As Exception
                    SaveToReport("Ошибка!", "00x01x11: " & ex.Message)
                End Try

                Try
                    ' Colours are stored as signed ARGB integers. An opaque colour has alpha 255
                    ' in the top byte, so its ToArgb value is negative, and CInt in LoadSettings
                    ' reads it back unchanged.
                    valuesStr = "UPDATE Settings SET ValueSettings = '" & cPenForOil.ToArgb & "' WHERE NameSettings = 'cPenForOil'"
                    ODDA.UpdateCommand.CommandText = valuesStr
                    ODDA.UpdateCommand.Connection = ODC
                    ODDA.UpdateCommand.ExecuteNonQuery()
                Catch ex As Exception
                    SaveToReport("Ошибка!", "00x01x12: " & ex.Message)
                End Try

                Try
                    valuesStr = "UPDATE Settings SET ValueSettings = '" & cPenForKM.ToArgb & "' WHERE NameSettings = 'cPenForKM'"
                    ODDA.UpdateCommand.CommandText = valuesStr
                    ODDA.UpdateCommand.Connection = ODC
                    ODDA.UpdateCommand.ExecuteNonQuery()
                Catch ex As Exception
                    SaveToReport("Ошибка!", "00x01x13: " & ex.Message)
                End Try

                Try
                    valuesStr = "UPDATE Settings SET ValueSettings = '" & cPenForBack.ToArgb & "' WHERE NameSettings = 'cPenForBack'"
                    ODDA.UpdateCommand.CommandText = valuesStr
                    ODDA.UpdateCommand.Connection = ODC
                    ODDA.UpdateCommand.ExecuteNonQuery()
                Catch ex As Exception
                    SaveToReport("Ошибка!", "00x01x14: " & ex.Message)
                End Try

                Try
                    valuesStr = "UPDATE Settings SET ValueSettings = '" & cPenForGrid.ToArgb & "' WHERE NameSettings = 'cPenForGrid'"
                    ODDA.UpdateCommand.CommandText = valuesStr
                    ODDA.UpdateCommand.Connection = ODC
                    ODDA.UpdateCommand.ExecuteNonQuery()
                Catch ex As Exception
                    SaveToReport("Ошибка!", "00x01x15: " & ex.Message)
                End Try

                Try
                    valuesStr = "UPDATE Settings SET ValueSettings = '" & cPenForMax.ToArgb & "' WHERE NameSettings = 'cPenForMax'"
                    ODDA.UpdateCommand.CommandText = valuesStr
                    ODDA.UpdateCommand.Connection = ODC
                    ODDA.UpdateCommand.ExecuteNonQuery()
                Catch ex As Exception
                    SaveToReport("Ошибка!", "00x01x16: " & ex.Message)
                End Try

                Try
                    valuesStr = "UPDATE Settings SET ValueSettings = '" & cPenForMin.ToArgb & "' WHERE NameSettings = 'cPenForMin'"
                    ODDA.UpdateCommand.CommandText = valuesStr
                    ODDA.UpdateCommand.Connection = ODC
                    ODDA.UpdateCommand.ExecuteNonQuery()
                Catch ex As Exception
                    SaveToReport("Ошибка!", "00x01x17: " & ex.Message)
                End Try

                Try
                    valuesStr = "UPDATE Settings SET ValueSettings = '" & cPenForZoom.ToArgb & "' WHERE NameSettings = 'cPenForZoom'"
                    ODDA.UpdateCommand.CommandText = valuesStr
                    ODDA.UpdateCommand.Connection = ODC
                    ODDA.UpdateCommand.ExecuteNonQuery()
                Catch ex As Exception
                    SaveToReport("Ошибка!", "00x01x18: " & ex.Message)
                End Try

                ' Last of the eight colour rows. Each has its own error code from 00x01x12 to
                ' 00x01x19, so the report shows which colour failed to save.
                Try
                    valuesStr = "UPDATE Settings SET ValueSettings = '" & cPenForZero.ToArgb & "' WHERE NameSettings = 'cPenForZero'"
                    ODDA.UpdateCommand.CommandText = valuesStr
                    ODDA.UpdateCommand.Connection = ODC
                    ODDA.UpdateCommand.ExecuteNonQuery()
                Catch ex As Exception
                    SaveToReport("Ошибка!", "00x01x19: " & ex.Message)
                End Try

            End If
        End If
    End Sub

End Class
