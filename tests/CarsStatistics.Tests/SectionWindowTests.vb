''' <summary>
''' Tests that drive one section window the way a user would and check both what the window shows
''' and what the database holds. Each test runs its body through OnUi on the UI thread.
''' NewSectionWindow reloads a fresh copy of cs.bd and makes the section "Ауди", so no test sees
''' another test's records. Controls are worked with PerformClick, or with Press where a real click
''' cannot reach them. Results are read back from tables "1", "LO1" and "CarList" through Rows. Any
''' message box is answered by WhenModal, queued before the click that opens it.
''' </summary>
Public Class SectionWindowTests

    <Fact>
    Public Sub ARecordIsAddedThroughTheEditPanel()
        OnUi(Sub()
                 Dim Section = NewSectionWindow()
                 Assert.False(Section.tsbEditRec.Enabled)
                 AddRecord(Section, "Топливо", "2000", "10500", "40")
                 Dim Row = Records()(0)
                 ' For a built-in kind, the name and the type are both the kind's text, and
                 ' without Income the sign stays "Minus".
                 Assert.Equal({"Топливо", "Топливо", "Minus"}, {Row("NamePay"), Row("TypePay"), Row("PlusMinus")})
                 ' The expected values are written as Doubles because boxed values only compare
                 ' equal to values of the same type.
                 Assert.Equal({2000.0, 10500.0, 40.0}, {Row("SumPay"), Row("CurrentRun"), Row("LastOil")})
                 Assert.Equal(Date.Today, Row("DatePay"))
                 ' A new record starts out marked for the charts.
                 Assert.True(Row("CheckCharts"))
                 ' The tests read a SplitterDistance of 0 as the edit panel closed and 268 as the
                 ' panel open, so OK has closed the panel here.
                 Assert.Equal(0, Section.scStstistics.SplitterDistance)
                 Assert.Equal(1, Section.lvHistory.Items.Count)
                 Assert.True(Section.tsbEditRec.Enabled)
                 Assert.Equal("Записей: 1", Main.AllLabel.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub WrongInputIsRefusedAndThePanelStaysOpen()
        OnUi(Sub()
                 Dim Section = NewSectionWindow()
                 ' This valid record, dated yesterday with run 10000, gives the later attempts an
                 ' earlier run to be compared against.
                 AddRecord(Section, "Мойка", "300", "10000", Day:=Date.Today.AddDays(-1))
                 Shown.Clear()
                 ' One OK answer is queued for each of the six refused inputs, so every warning
                 ' box is closed and its text is collected in Shown.
                 WhenModal(Reply(DialogResult.OK), Reply(DialogResult.OK), Reply(DialogResult.OK), Reply(DialogResult.OK), Reply(DialogResult.OK), Reply(DialogResult.OK))
                 ' An empty sum is the first of the six refused inputs.
                 AddRecord(Section, "Мойка", "")
                 ' A "Топливо" record is tried with 0 litres and then, on the next line, with
                 ' empty litres.
                 AddRecord(Section, "Топливо", "500", Litres:="0")
                 AddRecord(Section, "Топливо", "500", Litres:="")
                 ' The run of 9000 is below the 10000 already stored.
                 AddRecord(Section, "Ремонт", "500", "9000")
                 ' "Другое" is tried with an empty name.
                 AddRecord(Section, "Другое", "500", Name:="")
                 ' The run box checked and left empty.
                 Section.tsbNewRec.PerformClick()
                 Section.ciRecType.Text = "Мойка"
                 Section.tbSum.Text = "500"
                 Section.chbRun.Checked = True
                 Section.bOK.PerformClick()
                 ' Six boxes were shown, and each entry in Shown begins with the box's caption
                 ' "Внимание!".
                 Assert.Equal(6, Shown.Count)
                 Assert.All(Shown, Sub(Text) Assert.StartsWith("Внимание!", Text))
                 ' None of the six attempts was saved, and the edit panel is still open.
                 Assert.Equal(1, Records().Count)
                 Assert.Equal(268, Section.scStstistics.SplitterDistance)
                 Section.bCancel.PerformClick()
                 Assert.Equal(0, Section.scStstistics.SplitterDistance)
             End Sub)
    End Sub

    <Fact>
    Public Sub AnExpenseStaysAnExpenseAfterAnIncomeKind()
        OnUi(Sub()
                 Dim Section = NewSectionWindow()
                 ' AddRecord sets the income button only when Income is true, so the next record
                 ' checks that the panel resets the sign to expense.
                 AddRecord(Section, "КАСКО", "900", Income:=True)
                 AddRecord(Section, "Мойка", "300")
                 Assert.Equal({"Plus", "Minus"}, Records().Cast(Of DataRow).Select(Function(R) CStr(R("PlusMinus"))))
             End Sub)
    End Sub

    <Fact>
    Public Sub UserKindsGoToTheSectionsOwnList()
        OnUi(Sub()
                 Dim Section = NewSectionWindow()
                 AddRecord(Section, "Другое", "150", Name:="Антифриз")
                 ' A name typed for "Другое" is saved as the only row of LO1.
                 Assert.Equal("Антифриз", Rows("SELECT * FROM LO1")(0)("OtherName"))
                 Section.tsbNewRec.PerformClick()
                 ' Opening the panel again reloads the name list, which now includes the new name.
                 Assert.Contains("Антифриз", Section.cbRecOther.Items.Cast(Of Object).Select(Function(I) I.ToString))
             End Sub)
    End Sub

    <Fact>
    Public Sub ARecordIsEditedAndDeleted()
        OnUi(Sub()
                 Dim Section = NewSectionWindow()
                 AddRecord(Section, "Мойка", "300", "10000")
                 AddRecord(Section, "Парковка", "50", "10100")
                 ' The focused item, not the selected one, is what edit and delete act on.
                 Section.lvHistory.Items(0).Focused = True
                 Section.tsbEditRec.PerformClick()
                 Assert.Equal("Мойка", Section.ciRecType.Text)
                 Section.tbSum.Text = "350"
                 Section.bOK.PerformClick()
                 Assert.Equal(350.0, Records()(0)("SumPay"))
                 Assert.Equal(2, Records().Count)
                 Section.lvHistory.Items(1).Focused = True
                 ' Cancel is what Mono's box answers for Esc: it backs out as No does.
                 WhenModal(Reply(DialogResult.Cancel))
                 Section.tsbDeleteRec.PerformClick()
                 Assert.Equal(2, Records().Count)
                 Section.lvHistory.Items(1).Focused = True
                 WhenModal(Reply(DialogResult.Yes))
                 Section.tsbDeleteRec.PerformClick()
                 ' Only the "Мойка" record is left, so the delete removed item 1.
                 Assert.Equal("Мойка", Records().Cast(Of DataRow).Single()("TypePay"))
             End Sub)
    End Sub

    <Fact>
    Public Sub FiltersShowOneKindOrOneSign()
        OnUi(Sub()
                 Dim Section = NewSectionWindow()
                 AddRecord(Section, "Топливо", "2000", "10500", "40")
                 AddRecord(Section, "Мойка", "300")
                 AddRecord(Section, "КАСКО", "900", Income:=True)
                 Section.tsbOilRec.PerformClick()
                 Assert.Equal({"Топливо"}, Section.lvHistory.Items.Cast(Of ListViewItem).Select(Function(I) I.Text))
                 ' Pressing the same filter again turns it off and falls back to "all".
                 Section.tsbOilRec.PerformClick()
                 Assert.True(Section.tsbAllRec.Checked)
                 Assert.Equal(3, Section.lvHistory.Items.Count)
                 Section.tsbPlusRec.PerformClick()
                 Assert.Equal({"КАСКО"}, Section.lvHistory.Items.Cast(Of ListViewItem).Select(Function(I) I.Text))
                 ' The expense filter unchecks the income filter, leaving the two expenses.
                 Section.tsbMinusRec.PerformClick()
                 Assert.False(Section.tsbPlusRec.Checked)
                 Assert.Equal(2, Section.lvHistory.Items.Count)
                 Section.tsbCategories.PerformClick()
                 Assert.True(Section.lvHistory.ShowGroups)
             End Sub)
    End Sub

    <Fact>
    Public Sub CheckBoxesMarkRecordsForTheCharts()
        OnUi(Sub()
                 Dim Section = NewSectionWindow()
                 AddRecord(Section, "Мойка", "300")
                 AddRecord(Section, "Парковка", "50")
                 ' Deselecting all clears CheckCharts in the table as well as in the list.
                 Section.tsbDeselectAllRec.PerformClick()
                 Assert.All(Records().Cast(Of DataRow), Sub(R) Assert.False(R("CheckCharts")))
                 Section.lvHistory.Items(0).Checked = True
                 Section.tsbShowSelectedRec.PerformClick()
                 Assert.Equal(1, Section.lvHistory.Items.Count)
                 Section.tsbShowSelectedRec.PerformClick()
                 ' Reversing flips both marks. Item 0 is the first record, so the expected order
                 ' is {False, True}.
                 Section.tsbReverseSelectedRec.PerformClick()
                 Assert.Equal({False, True}, Records().Cast(Of DataRow).Select(Function(R) CBool(R("CheckCharts"))))
             End Sub)
    End Sub

    <Fact>
    Public Sub AHeaderClickSortsTheList()
        OnUi(Sub()
                 Dim Section = NewSectionWindow()
                 AddRecord(Section, "Мойка", "300")
                 AddRecord(Section, "Парковка", "50")
                 AddRecord(Section, "Ремонт", "1200")
                 Dim Sums = Function() Section.lvHistory.Items.Cast(Of ListViewItem).Select(Function(I) I.SubItems(2).Text).ToArray
                 ' A header click cannot be made in code, so the list's own OnColumnClick is
                 ' called for column 2, the sum column.
                 Press(Section.lvHistory, "OnColumnClick", New ColumnClickEventArgs(2))
                 ' The sort is numeric: a text sort would give "1200", "300", "50".
                 Assert.Equal({"50", "300", "1200"}, Sums())
                 Assert.StartsWith("▲", Section.lvHistory.Columns(2).Text)
                 ' Only the sorted column gets an arrow; the date header keeps its plain text.
                 Assert.Equal("Дата", Section.lvHistory.Columns(1).Text)
                 Press(Section.lvHistory, "OnColumnClick", New ColumnClickEventArgs(2))
                 Assert.Equal({"1200", "300", "50"}, Sums())
                 Assert.StartsWith("▼", Section.lvHistory.Columns(2).Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub ListLookAndWindowStateAreKeptInCarList()
        OnUi(Sub()
                 Dim Section = NewSectionWindow()
                 AddRecord(Section, "Мойка", "300")
                 ' Each menu item toggles a setting, so after one click each the grid is off and
                 ' black-and-white is on.
                 Section.mnuGrid.PerformClick()
                 Section.mnuBW.PerformClick()
                 Section.mnuAutoWidthContext.PerformClick()
                 Dim Width As Integer = Section.lvHistory.Columns(0).Width
                 ' While CloseOrNot is False, Close minimises the section instead of disposing it
                 ' and writes the list's look to CarList.
                 Main.CloseOrNot = False
                 Section.Close()
                 Assert.False(Section.IsDisposed)
                 Assert.Equal(FormWindowState.Minimized, Section.WindowState)
                 Dim Row = Rows("SELECT * FROM CarList")(0)
                 Assert.Equal({False, True}, {Row("ShowGrid"), Row("BlackWhite")})
                 Assert.Equal(Width, Row("WC0"))
                 ' The window state is stored as its integer value.
                 Assert.Equal(CInt(FormWindowState.Normal), Row("FullWin"))
                 Section.WindowState = FormWindowState.Normal
                 ' ShowData reads the stored look back, so the grid stays off and the column width
                 ' is kept.
                 Section.ShowData()
                 Assert.False(Section.lvHistory.GridLines)
                 Assert.Equal(Width, Section.lvHistory.Columns(0).Width)
                 ' With CloseOrNot True, Close disposes the window.
                 Main.CloseOrNot = True
                 Section.Close()
                 Assert.True(Section.IsDisposed)
             End Sub)
    End Sub

    <Fact>
    Public Sub ASectionClosedMaximisedReopensMaximised()
        OnUi(Sub()
                 Dim Section = NewSectionWindow()
                 Section.WindowState = FormWindowState.Maximized
                 Section.Close()
                 Assert.Equal(CInt(FormWindowState.Maximized), Rows("SELECT * FROM CarList")(0)("FullWin"))
                 ' The first item in the toolbar's section drop-down reopens the closed section as
                 ' a new window.
                 Main.tssbCars.DropDownItems(0).PerformClick()
                 Application.DoEvents()
                 Dim Reopened = Window("Ауди")
                 Assert.NotSame(Section, Reopened)
                 Assert.Equal(FormWindowState.Maximized, Reopened.WindowState)
                 Assert.Same(Reopened, Main.ActiveMdiChild)
             End Sub)
    End Sub

    <Fact>
    Public Sub ADoubleClickEditsAndLeavesTheMark()
        OnUi(Sub()
                 Dim Section = NewSectionWindow()
                 AddRecord(Section, "Мойка", "300")
                 ' The list's own mouse handling, as a user's double-click on the record reaches it.
                 Dim Items = DirectCast(GetType(ListView).GetField("item_control", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Section.lvHistory), Control)
                 Dim Label As Rectangle = Section.lvHistory.Items(0).GetBounds(ItemBoundsPortion.Label)
                 ' A click count of 2 on the item's label makes the press a double click.
                 Dim Click As New MouseEventArgs(MouseButtons.Left, 2, Label.X + 5, Label.Y + Label.Height \ 2, 0)
                 Press(Items, "OnMouseDown", Click)
                 Press(Items, "OnMouseUp", Click)
                 Assert.Equal(268, Section.scStstistics.SplitterDistance)
                 Assert.Equal("Мойка", Section.ciRecType.Text)
                 ' The double click opens the record for editing without flipping its chart mark,
                 ' both in the list and in the table.
                 Assert.True(Section.lvHistory.Items(0).Checked)
                 Assert.True(Records()(0)("CheckCharts"))
             End Sub)
    End Sub

    <Fact>
    Public Sub EnterOnTheListEditsAndEnterInThePanelSaves()
        OnUi(Sub()
                 Dim Section = NewSectionWindow()
                 AddRecord(Section, "Мойка", "300", "10000")
                 ' The key as the message loop hands it on: first to the window's dialog keys, then to the list.
                 Dim Enter = Sub(Target As Control)
                                 ' The message is 0x100, the Windows key-down message, carrying
                                 ' Enter and addressed to the target's handle.
                                 Dim Key As Message = Message.Create(Target.Handle, &H100, New IntPtr(Keys.Enter), IntPtr.Zero)
                                 ' WndProc runs only when pre-processing has not already handled
                                 ' the key, matching how the message loop passes it on.
                                 If Target.PreProcessControlMessage(Key) <> PreProcessControlState.MessageProcessed Then GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Target, {Key})
                             End Sub
                 Section.lvHistory.Items(0).Focused = True
                 Section.lvHistory.Focus()
                 Enter(Section.lvHistory)
                 ' Enter on the focused item opens the panel with that record's sum of 300.
                 Assert.Equal(268, Section.scStstistics.SplitterDistance)
                 Assert.Equal("300", Section.tbSum.Text)
                 Section.tbSum.Text = "350"
                 ' Enter in the sum box saves the record and closes the panel.
                 Enter(Section.tbSum)
                 Assert.Equal(0, Section.scStstistics.SplitterDistance)
                 Assert.Equal(350.0, Records()(0)("SumPay"))
             End Sub)
    End Sub

    <Fact>
    Public Sub TheTreesMenuActsOnTheRightClickedNode()
        OnUi(Sub()
                 Dim Section = NewSectionWindow()
                 AddRecord(Section, "Мойка", "300")
                 ' Switching to tab 1 fills the tree, and DoEvents lets that fill finish before
                 ' nodes are read.
                 Section.tcStatistics.SelectedIndex = 1
                 Application.DoEvents()
                 Dim Tree = Section.tvStatistic
                 Dim Leaf As TreeNode = Tree.Nodes.Cast(Of TreeNode).First(Function(N) N.Nodes.Count = 0)
                 Dim Branch As TreeNode = Tree.Nodes.Cast(Of TreeNode).First(Function(N) N.Nodes.Count > 0)
                 Dim RightClick = Sub(Node As TreeNode)
                                      Press(Tree, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, Node.Bounds.X + 2, Node.Bounds.Y + 2, 0))
                                      Press(Section.cmTree, "OnOpening", New ComponentModel.CancelEventArgs)
                                  End Sub
                 ' The tree was just filled and no node is selected: a right click on empty space.
                 Press(Section.cmTree, "OnOpening", New ComponentModel.CancelEventArgs)
                 Assert.False(Section.mnuCopySelect.Enabled)
                 ' The branch is selected but the leaf is right-clicked, so enabling copy shows
                 ' that the menu follows the click, not the selection.
                 Tree.SelectedNode = Branch
                 RightClick(Leaf)
                 Assert.True(Section.mnuCopySelect.Enabled)
                 Section.mnuCopySelect.PerformClick()
                 ' Copying puts the right-clicked leaf's text on the clipboard.
                 Assert.Equal(Leaf.Text, Clipboard.GetText())
                 RightClick(Branch)
                 ' Right-clicking a node that has children disables copying.
                 Assert.False(Section.mnuCopySelect.Enabled)
             End Sub)
    End Sub

    <Fact>
    Public Sub TheFirstFillHasNoConsumptionFromLaterFills()
        OnUi(Sub()
                 Dim Section = NewSectionWindow()
                 AddRecord(Section, "Топливо", "2000", "10000", "40", Day:=Date.Today.AddDays(-10))
                 AddRecord(Section, "Топливо", "1800", "10500", "35", Day:=Date.Today)
                 Dim Consumption = Section.lvHistory.Items.Cast(Of ListViewItem).Select(Function(I) I.SubItems(5).Text).ToArray
                 ' The "8" matches 40 litres over the 500 km between runs 10000 and 10500 (40 /
                 ' 500 × 100); the later fill's 35 litres would give 7. The earliest fill, with no
                 ' earlier fill before it, shows 0.
                 Assert.Equal({"0", "8"}, Consumption)
             End Sub)
    End Sub

End Class
