Option Strict Off

''' <summary>J7 to J12: the data windows, their edits, undo and 表コピー.</summary>
Public Class DataTests

    ''' <summary>Opens Sample.csd and shows data window N (1 旧クラス名 ... 4 生徒データ).</summary>
    Private Shared Function ShowData(ByVal N As Integer) As FormData
        Start()
        Run(Sub()
                ' The array's slot 0 is Nothing so that N indexes it directly: N = 1 picks
                ' mnuOldClass and N = 4 picks mnuStudent, while an N outside 1 to 4 throws an
                ' IndexOutOfRangeException.
                Choose(New ToolStripMenuItem() {Nothing, Main.mnuOldClass, Main.mnuNewClass, Main.mnuSubject, Main.mnuStudent}(N))
                ' As a click in the window activates it.
                Fire(FormDataA(N), "FormData_Activated", FormDataA(N), EventArgs.Empty)
            End Sub)
        ' Read after Run has returned, so the caller gets the window that the chosen menu item
        ' showed and that FormDataA holds under N.
        Return FormDataA(N)
    End Function

    ''' <summary>
    ''' Row and column count from 1, as the asserts do, and are turned into the grid's 0-based
    ''' indexes: Cell(F, 4, 2) reads Rows(3).Cells(1). CStr turns an empty cell's Nothing into "",
    ''' which is what the asserts compare with.
    ''' </summary>
    Private Shared Function Cell(ByVal F As FormData, ByVal R As Integer, ByVal C As Integer) As String
        Return CStr(F.DataGridView1.Rows(R - 1).Cells(C - 1).Value)
    End Function

    <Fact> Sub TypingEnterAndEscapeInACell()
        Dim F As FormData = ShowData(1)
        Run(Sub()
                Dim G = F.DataGridView1
                Assert.Equal(1, ActiveFormDataNo)
                ' Enter should move the editor to the right here, because the asserts below expect
                ' it to step to the next column and wrap to the next row.
                Choose(Main.mnuKeyRight)
                ' Rows(3) is row 4 in Cell's counting, so the text typed below lands in Cell(F, 4,
                ' 1).
                G.CurrentCell = G.Rows(3).Cells(0)
                G.Refresh()
                ' Refresh and DoEvents let the grid settle on the new current cell before the key
                ' press is handed to it.
                Application.DoEvents()
                ' A printable key on the grid opens the editor text box, and TextF is the flag the
                ' asserts read for that state.
                Fire(F, "DataGridView1_KeyPress", G, New KeyPressEventArgs("1"c))
                Assert.True(F.Text1.Visible And TextF)
                F.Text1.Text = "1年4組"
                Fire(F, "Text1_KeyDown", F.Text1, New KeyEventArgs(Keys.Return))
                Assert.Equal("1年4組", Cell(F, 4, 1))
                ' The editor moved right and is open on the next cell.
                Assert.Equal(1, G.CurrentCell.ColumnIndex)
                Assert.True(TextF)
                F.Text1.Text = "14"
                Fire(F, "Text1_KeyDown", F.Text1, New KeyEventArgs(Keys.Return))
                Assert.Equal("14", Cell(F, 4, 2))
                ' At the end of a row it goes on at column 1 of the next row.
                Assert.Equal(4, G.CurrentCell.RowIndex)
                ' Enter from column 2 of row 4 wrapped to row 5, column 1, which is RowIndex 4 and
                ' ColumnIndex 0 in 0-based terms.
                Assert.Equal(0, G.CurrentCell.ColumnIndex)
                F.Text1.Text = "cancelled"
                ' Escape closes the editor without writing its text, so row 5, column 1 stays
                ' empty.
                Fire(F, "Text1_KeyDown", F.Text1, New KeyEventArgs(Keys.Escape))
                Assert.False(TextF Or F.Text1.Visible)
                Assert.Equal("", Cell(F, 5, 1))
                Choose(Main.mnuKeyStop)
                ' Leaving the window stores the grid (FormData_Deactivate).
                GetData(1)
                ' NK is 4 once row 4 has been typed in, and "14" from Cell(F, 4, 2) is stored at
                ' KName(4, 1).
                Assert.Equal(4, NK)
                Assert.Equal("14", KName(4, 1))
                ' Going back to the grid must leave WriteF set, because the edits mark the data as
                ' changed.
                G.Select()
                Assert.True(WriteF)
            End Sub)
    End Sub

    <Fact> Sub TypedKeysAllReachTheCellAndTheWindowStaysActive()
        Dim F As FormData = ShowData(4)
        Run(Sub()
                Dim G = F.DataGridView1
                Choose(Main.mnuKeyStop)
                ' Rows(12) is row 13 in Cell's counting.
                G.CurrentCell = G.Rows(12).Cells(0)
                G.Focus()
                ' These are real key events sent through xdotool instead of Fire, so the grid's
                ' own key handling and focus are exercised.
                Keyboard("type 1401")
                Keyboard("key Return")
                Assert.Equal("1401", Cell(F, 13, 1))
                ' With 停止 the cell stays current and the grid takes the next keys.
                Keyboard("type 7")
                Keyboard("key Return")
                Assert.Equal("7", Cell(F, 13, 1))
                ' Enter on the grid opens the editor on the same cell.
                Keyboard("key Return")
                Keyboard("type 8")
                Keyboard("key Return")
                Assert.Equal("8", Cell(F, 13, 1))
                ' RowIndex 12 is still row 13: with 停止, none of the three Enters moved the current
                ' cell.
                Assert.Equal(12, G.CurrentCell.RowIndex)
                ' The edit made the hidden class composition window, and the window the user works
                ' in stays the active one: 編集 offers the items for its selection.
                Assert.Equal(4, ActiveFormDataNo)
                ' In Cell's counting this selects column 2 of rows 1 and 2.
                SetSelectCells(G, 1, 2, 2, 2)
                Main.MenuEdit.ShowDropDown()
                Main.MenuEdit.HideDropDown()
                Assert.True(Main.mnuCut.Enabled And Main.mnuArrangeName.Enabled And Main.mnuDuplicate.Enabled)
            End Sub)
    End Sub

    <Fact> Sub TheActiveDataWindowFollowsTheViewMenu()
        Start()
        Run(Sub()
                ' Each item is chosen twice, alternating, so that switching back to a window that
                ' is already open must also update ActiveFormDataNo.
                For Each Item In New ToolStripMenuItem() {Main.mnuOldClass, Main.mnuStudent, Main.mnuOldClass, Main.mnuStudent}
                    Choose(Item)
                    Assert.Same(Main.ActiveMdiChild, FormDataA(ActiveFormDataNo))
                Next
            End Sub)
    End Sub

    <Fact> Sub BlockEditsAndTheirUndo()
        Dim F As FormData = ShowData(1)
        Run(Sub()
                Dim G = F.DataGridView1
                ' Copy rows 1 and 2 and paste them at row 5.
                SetSelectCells(G, 1, 1, 2, 2)
                Choose(Main.mnuCopy)
                ' Each selected row becomes one line ending in vbCrLf, with its cells joined by
                ' vbTab.
                Assert.Equal("1年1組" & vbTab & "11" & vbCrLf & "1年2組" & vbTab & "12" & vbCrLf, Clipboard.GetText())
                ' Only a single current cell is set at row 5, so the paste takes the clip's size
                ' and fills rows 5 and 6.
                G.CurrentCell = G.Rows(4).Cells(0)
                Choose(Main.mnuPaste)
                Assert.Equal("1年2組", Cell(F, 6, 1))
                Assert.Equal("12", Cell(F, 6, 2))
                ' Append row 3 to the clipboard.
                SetSelectCells(G, 3, 1, 3, 2)
                Choose(Main.mnuAppend)
                ' Append adds to the end of the clip and keeps what was there, so only the end of
                ' the text is checked.
                Assert.EndsWith("1年3組" & vbTab & "13" & vbCrLf, Clipboard.GetText())
                ' Copy row 1 down to rows 2 and 3, then undo it.
                SetSelectCells(G, 1, 1, 3, 1)
                ' With rows 1 to 3 of column 1 selected, duplicate copies the top cell into the
                ' cells below it, which overwrites 1年3組 in row 3.
                Choose(Main.mnuDuplicate)
                Assert.Equal("1年1組", Cell(F, 3, 1))
                Choose(Main.mnuUnDo)
                Assert.Equal("1年3組", Cell(F, 3, 1))
                ' Cut rows 5 and 6 and delete row 1, then undo and redo the delete.
                SetSelectCells(G, 5, 1, 6, 2)
                Choose(Main.mnuCut)
                ' Cut empties the cells it takes. Rows 5 and 6 held the pasted copies of rows 1
                ' and 2, which is why the clip matches the first copy.
                Assert.Equal("", Cell(F, 6, 1))
                Assert.Equal("1年1組" & vbTab & "11" & vbCrLf & "1年2組" & vbTab & "12" & vbCrLf, Clipboard.GetText())
                SetSelectCells(G, 1, 1, 1, 2)
                Choose(Main.mnuDelete)
                Assert.Equal("", Cell(F, 1, 1))
                ' The toolbar buttons reach the same undo and redo history as the menu items.
                Main.tsbUnDo.PerformClick()
                Assert.Equal("1年1組", Cell(F, 1, 1))
                Main.tsbReDo.PerformClick()
                ' Redo empties row 1 again, and this time its second column is checked.
                Assert.Equal("", Cell(F, 1, 2))
            End Sub)
    End Sub

    <Fact> Sub PasteFillsTheSelectionFromANarrowerClip()
        Dim F As FormData = ShowData(1)
        Run(Sub()
                Dim G = F.DataGridView1
                ' The clip has one column and uses a bare vbLf as its line end.
                Clipboard.SetText("A" & vbLf & "B")
                ' Rows 5 to 8 by 2 columns: the two lines repeat and the second column is blank.
                SetSelectCells(G, 5, 1, 8, 2)
                Choose(Main.mnuPaste)
                ' Cells are listed row by row, so the expected text shows A and B alternating in
                ' column 1 and an empty column 2.
                Assert.Equal("A,,B,,A,,B,", String.Join(",", New String() {Cell(F, 5, 1), Cell(F, 5, 2), Cell(F, 6, 1), Cell(F, 6, 2), Cell(F, 7, 1), Cell(F, 7, 2), Cell(F, 8, 1), Cell(F, 8, 2)}))
                Choose(Main.mnuUnDo)
                ' A single undo takes back the whole repeated paste.
                Assert.Equal("", Cell(F, 5, 1))
                ' A clip wider than one selected cell grows the paste to its size.
                Clipboard.SetText("X" & vbTab & "Y" & vbTab & "Z")
                ' Rows(19).Cells(1) is row 20, column 2, and the three tab-separated fields grow
                ' the paste rightwards from there.
                G.CurrentCell = G.Rows(19).Cells(1)
                Choose(Main.mnuPaste)
                Assert.Equal("X", Cell(F, 20, 2))
            End Sub)
    End Sub

    <Fact> Sub RowEditsShiftTheRows()
        Dim F As FormData = ShowData(1)
        Run(Sub()
                Dim G = F.DataGridView1
                ' SetSelectRows takes the first and last row, counted from 1.
                SetSelectRows(G, 1, 1)
                ' Line cut takes the whole row out and the rows below move up, so row 2's 1年2組
                ' becomes row 1.
                Choose(Main.mnuLineCut)
                Assert.Equal("1年2組", Cell(F, 1, 1))
                Assert.Equal("1年1組" & vbTab & "11" & vbCrLf, Clipboard.GetText())
                SetSelectRows(G, 3, 3)
                ' After the cut, row 3 is empty, as the undo below shows. The clip's single line
                ' fills row 3 and row 4 stays empty.
                Choose(Main.mnuLinePaste)
                Assert.Equal("1年1組", Cell(F, 3, 1))
                Assert.Equal("", Cell(F, 4, 1))
                Choose(Main.mnuUnDo)
                Assert.Equal("", Cell(F, 3, 1))
                ' 行順次挿入 takes one line of the clip a row and keeps the rest.
                Clipboard.SetText("P" & vbTab & "1" & vbCrLf & "Q" & vbTab & "2" & vbCrLf)
                SetSelectRows(G, 1, 1)
                ' The P line becomes row 1 and the earlier row 1 moves down to row 2, while the Q
                ' line is left in the clip.
                Choose(Main.mnuLineOrder)
                Assert.Equal("P", Cell(F, 1, 1))
                Assert.Equal("1年2組", Cell(F, 2, 1))
                Assert.Equal("Q" & vbTab & "2" & vbCrLf, Clipboard.GetText())
                SetSelectRows(G, 2, 3)
                ' Two empty rows are inserted at rows 2 and 3, which pushes 1年2組 from row 2 down
                ' to row 4.
                Choose(Main.mnuLineInsert)
                Assert.Equal("", Cell(F, 2, 1))
                Assert.Equal("1年2組", Cell(F, 4, 1))
                SetSelectRows(G, 1, 3)
                ' Deleting rows 1 to 3 (P and the two blank rows) moves 1年2組 back to row 1 and
                ' 1年3組 to row 2.
                Choose(Main.mnuLineDelete)
                Assert.Equal("1年2組", Cell(F, 1, 1))
                Assert.Equal("1年3組", Cell(F, 2, 1))
            End Sub)
    End Sub

    <Fact> Sub RightClickMenuKeepsTheSelectedRows()
        Dim F As FormData = ShowData(1)
        Run(Sub()
                Dim G = F.DataGridView1
                SetSelectRows(G, 1, 2)
                ' The display rectangle of the first cell gives a point inside the grid, and the
                ' 5-pixel offset keeps the click off its border.
                Dim R As Drawing.Rectangle = G.GetCellDisplayRectangle(0, 0, False)
                ' Button 3 is xdotool's right button. The line cut below taking both rows shows
                ' that the click kept the two-row selection.
                Mouse(G, R.X + 5, R.Y + 5, 3)
                Assert.True(F.pumLineCut.Enabled)
                ' The shown menu is closed first, so no popup is still open while its item runs
                ' from code.
                F.ContextMenuStrip1.Close()
                F.pumLineCut.PerformClick()
                Assert.Equal("1年1組" & vbTab & "11" & vbCrLf & "1年2組" & vbTab & "12" & vbCrLf, Clipboard.GetText())
                Assert.Equal("1年3組", Cell(F, 1, 1))
            End Sub)
    End Sub

    <Fact> Sub RowInsertWithoutRoomIsRefused()
        Dim F As FormData = ShowData(2)
        Run(Sub()
                Dim G = F.DataGridView1
                ' Filling row 20 leaves no empty row at the bottom for an insert to push rows
                ' into.
                G.Rows(19).Cells(0).Value = "last"
                SetSelectRows(G, 1, 1)
            End Sub)
        ' The refusal is a modal message box, so Choose runs in its own Run, with an OK answer to
        ' close it.
        Run(Sub() Choose(Main.mnuLineInsert), Press(DialogResult.OK))
        Assert.Equal("挿入のためのスペースが足りません。", Messages(0))
        Run(Sub()
                ' Rows 1 and 20 are unchanged, which shows that the refused insert changed
                ' nothing.
                Assert.Equal("2年1組", Cell(F, 1, 1))
                Assert.Equal("last", Cell(F, 20, 1))
            End Sub)
    End Sub

    <Fact> Sub ArrangeNameLinesUpFamilyAndGivenNames()
        Dim F As FormData = ShowData(4)
        Run(Sub()
                Dim G = F.DataGridView1
                SetSelectCells(G, 1, 2, 3, 2)
                Choose(Main.mnuArrangeName)
                Assert.Equal("青　木　健　太", Cell(F, 1, 2))
                Assert.Equal("上　田　　　翔", Cell(F, 3, 2))
                Choose(Main.mnuUnDo)
                Assert.Equal("青木　健太", Cell(F, 1, 2))
            End Sub)
    End Sub

    <Fact> Sub TableCopyFromDataAndClassTables()
        Dim F As FormData = ShowData(3)
        Run(Sub()
                ' With the subject window active, 表コピー copies the NO and 科目 header and then one
                ' line per subject, tab-separated.
                Choose(Main.mnuClip)
                Assert.Equal("NO" & vbTab & "科目" & vbCrLf & "1" & vbTab & "音楽" & vbCrLf & "2" & vbTab & "美術" & vbCrLf & "3" & vbTab & "書道" & vbCrLf & "4" & vbTab & "情報" & vbCrLf, Clipboard.GetText())
                Choose(Main.mnuClassA)
                Choose(Main.mnuClip)
                ' From the class table, the copy starts with an empty corner cell, then the class
                ' names and 合計, then a line per subject.
                Assert.StartsWith(vbTab & "2年1組" & vbTab & "2年2組" & vbTab & "2年3組" & vbTab & "合計" & vbCrLf & "音楽", Clipboard.GetText())
            End Sub)
        ' MakeClassB is called outside Run, between the two Run calls.
        ClassBTests.MakeClassB()
        Run(Sub()
                Main.MenuEdit.ShowDropDown()
                Main.MenuEdit.HideDropDown()
                ' Once the class division table exists, 表コピー is off in 編集.
                Assert.False(Main.mnuClip.Enabled)
            End Sub)
    End Sub

End Class
