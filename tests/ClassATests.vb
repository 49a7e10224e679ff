Option Strict Off

''' <summary>J13 to J19: the class composition table and its pattern window.</summary>
Public Class ClassATests

    ''' <summary>Opens Sample.csd and shows the class composition table at class C, subject S.</summary>
    Private Shared Sub ShowClassA(Optional ByVal C As Integer = 1, Optional ByVal S As Integer = 1)
        ' Start is called outside Run and the menu choice inside it, and ColP and RowP are set
        ' only after the menu has opened the table, so later menu items act on class C and subject
        ' S.
        Start()
        Run(Sub()
                Choose(Main.mnuClassA)
                Forms.FormClassA.ColP = C
                Forms.FormClassA.RowP = S
            End Sub)
    End Sub

    <Fact> Sub ShowsTableAndPatternList()
        ShowClassA()
        Run(Sub()
                Assert.True(Forms.FormClassA.Visible And Forms.FormPat.Visible)
                ' Every student of Sample.csd chose a subject and each has their own pattern.
                Assert.Equal(12, RSN(0, 0))
                Assert.Equal(NP, Forms.FormPat.DataGridView1.RowCount)
                ' For subject 1, RSN(0, 1) is 4 and RSN(1, 1) is 2. After mnuDownBoy, the next
                ' test finds the other 2 still in RSN(2, 1), so indices 1 and 2 split the
                ' subject's 4.
                Assert.Equal(4, RSN(0, 1))
                Assert.Equal(2, RSN(1, 1))
                ' The first pattern cell holds UInt(PatN(1), 3), as the pattern test below checks,
                ' so pattern 1 counts 2 here.
                Assert.Equal("  2", Forms.FormPat.DataGridView1.Rows(0).Cells(0).Value)
            End Sub)
    End Sub

    <Fact> Sub AssignAndWithdrawSubjectRowThenUndo()
        ShowClassA(1, 1)
        Run(Sub()
                ' Worked trace for class 1, subject 1: mnuDownBoy puts 2 into the cell with none
                ' at index 2, so RSN(2, 1) still has 2. mnuDownAll fills the cell to 4 and empties
                ' RSN(0, 1). mnuUpGirl takes 2 back out.
                Forms.FormClassA.mnuDownBoy.PerformClick()
                Assert.Equal(2, CSN(0, 1, 1))
                Assert.Equal(0, CSN(2, 1, 1))
                Assert.Equal(2, RSN(2, 1))
                Forms.FormClassA.mnuDownAll.PerformClick()
                Assert.Equal(4, CSN(0, 1, 1))
                Assert.Equal(0, RSN(0, 1))
                Forms.FormClassA.mnuUpGirl.PerformClick()
                Assert.Equal(2, CSN(0, 1, 1))
                Assert.Equal(2, RSN(2, 1))
                ' The first undo reverses mnuUpGirl back to 4, and two more reverse mnuDownAll and
                ' mnuDownBoy, leaving the table empty with all 12 left. One redo then reapplies
                ' mnuDownBoy with 2 at index 1.
                Choose(Main.mnuUnDo)
                Assert.Equal(4, CSN(0, 1, 1))
                Choose(Main.mnuUnDo)
                Choose(Main.mnuUnDo)
                Assert.Equal(0, CSN(0, 0, 0))
                Assert.Equal(12, RSN(0, 0))
                Choose(Main.mnuReDo)
                Assert.Equal(2, CSN(1, 1, 1))
            End Sub)
    End Sub

    <Fact> Sub AssignWhileScrolledDownShowsTheClassTotal()
        ShowClassA(2, 3)
        Dim T As FormClassA = Nothing
        Dim Size As Drawing.Size
        Run(Sub()
                T = Forms.FormClassA
                Size = T.ClientSize
                ' Two subjects fit, and the view scrolls down to subjects 3 and 4.
                T.ClientSize = New Drawing.Size(Size.Width, T.HScroll1.Height + 4 * CharHeight + 2)
                T.VScroll1.Value = 3
                T.mnuDownAll.PerformClick()
            End Sub)
        Run(Sub()
                ' The class's total is drawn on the second header line, over class 2's column.
                Dim B As Drawing.Bitmap = T.GetType().GetField("Bitmap1", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(T)
                Dim Text As Integer = 0
                For X = 23 * CharWidth + 2 To 36 * CharWidth - 2
                    For Y = CharHeight + 2 To 2 * CharHeight - 2
                        If B.GetPixel(X, Y).ToArgb() <> Drawing.ColorTranslator.FromOle(HeaderBackColor).ToArgb() Then Text += 1
                    Next
                Next
                ' The size is put back before the asserts, so a failing assert cannot skip
                ' restoring it.
                T.ClientSize = Size
                ' Only subject 3 of class 2 was filled, with 4, so the index-0 entry in the last
                ' place is the class total over its subjects.
                Assert.Equal(4, CSN(0, 2, 0))
                Assert.True(Text > 0, "The class total is not drawn")
            End Sub)
    End Sub

    <Fact> Sub PatternAssignAndWithdrawAskHowMany()
        ShowClassA(2, 1)
        Run(Sub()
                ' Pattern 1 is the boys' pattern with the most students.
                Dim T As Integer = 1
                Dim N As Integer = PatN(T)
                Assert.True(N >= 1)
                ' Grid rows start at 0, so pattern T sits in row T - 1.
                Forms.FormPat.DataGridView1.CurrentCell = Forms.FormPat.DataGridView1.Rows(T - 1).Cells(0)
            End Sub)
        ' pumPatDown asks how many students to assign, and TypeIn answers 1.
        Run(Sub() Forms.FormPat.pumPatDown.PerformClick(), TypeIn("1"))
        Run(Sub()
                ' One student of pattern 1 goes to class 2: CPN(2, 1) and the class total become
                ' 1, the students left fall from 12 to 11, and the pattern cell then shows the
                ' assigned count in parentheses.
                Assert.Equal(1, CPN(2, 1))
                Assert.Equal(PatN(1) + 1, CPN(2, 1) + PatN(1))
                Assert.Equal(1, CSN(0, 2, 0))
                Assert.Equal(11, RSN(0, 0))
                Assert.Contains("(  1)", CStr(Forms.FormPat.DataGridView1.Rows(0).Cells(0).Value))
            End Sub)
        ' パターン引き抜き from the pattern window's own menu, opened by a real right click.
        Dim G As DataGridView = Nothing
        Run(Sub()
                G = Forms.FormPat.DataGridView1
                Dim R As Drawing.Rectangle = G.GetCellDisplayRectangle(0, 0, False)
                ' Mouse acts at a point 5 pixels inside the first cell, as a real right click. The
                ' menu it opens is closed before pumPatUp is clicked directly.
                Mouse(G, R.X + 5, R.Y + 5, 3)
                Forms.FormPat.ContextMenuStrip1.Close()
            End Sub)
        Run(Sub() Forms.FormPat.pumPatUp.PerformClick(), TypeIn("1"))
        Run(Sub()
                ' EndEdit ends any cell edit before the cell's Value is compared.
                G.EndEdit()
                ' Withdrawing the one student drops the parentheses and leaves the plain count.
                ' One undo then puts the student back in class 2.
                Assert.Equal(UInt(PatN(1), 3), CStr(G.Rows(0).Cells(0).Value))
                Assert.Equal(0, CPN(2, 1))
                Assert.Equal(0, CSN(0, 2, 0))
                Choose(Main.mnuUnDo)
                Assert.Equal(1, CPN(2, 1))
                Assert.Equal(11, RSN(0, 0))
            End Sub)
    End Sub

    <Fact> Sub PatternNumberAboveRemainingIsRefused()
        ShowClassA(1, 1)
        ' 99 is more than the students left. The range message is answered with OK, the prompt
        ' that follows is cancelled, and Messages(0) holds the message's text.
        Run(Sub() Forms.FormClassA.pumPatDown.PerformClick(), TypeIn("99"), Press(DialogResult.OK), Press(DialogResult.Cancel))
        Assert.Contains("1 から ", Messages(0))
        Run(Sub()
                ' Nothing was assigned: the table is still empty and all 12 remain.
                Assert.Equal(0, CSN(0, 0, 0))
                Assert.Equal(12, RSN(0, 0))
            End Sub)
    End Sub

    <Fact> Sub MarkAndSwapClasses()
        ShowClassA(1, 1)
        Run(Sub()
                ' Class 1 first gets subject 1's 4 students, so the swap has something to move.
                ' pumClassPos keeps the marked class in ACol, where 0 means no mark.
                Forms.FormClassA.mnuDownAll.PerformClick()
                Forms.FormClassA.pumClassPos.PerformClick()
                Assert.Equal(1, ACol)
                Forms.FormClassA.pumClassPosClear.PerformClick()
                Assert.Equal(0, ACol)
                Forms.FormClassA.pumClassPos.PerformClick()
                Forms.FormClassA.ColP = 3
                ' With class 1 marked and class 3 current, the swap moves subject 1's 4 students
                ' to class 3 and clears the mark.
                Forms.FormClassA.pumClassSwap.PerformClick()
                Assert.Equal(0, ACol)
                Assert.Equal(0, CSN(0, 1, 1))
                Assert.Equal(4, CSN(0, 3, 1))
                Choose(Main.mnuUnDo)
                Assert.Equal(4, CSN(0, 1, 1))
            End Sub)
    End Sub

    <Fact> Sub AutoMakeAssignsEveryStudentEvenly()
        ShowClassA()
        Run(Sub() Choose(Main.mnuMakeAuto))
        Run(Sub()
                ' All 12 students are assigned and none are left. Each class gets 4, and its
                ' index-0 total is the sum of its index-1 and index-2 counts.
                Assert.Equal(12, CSN(0, 0, 0))
                Assert.Equal(0, RSN(0, 0))
                For C = 1 To NC
                    Assert.Equal(4, CSN(0, C, 0))
                    Assert.Equal(CSN(1, C, 0) + CSN(2, C, 0), CSN(0, C, 0))
                Next
                Assert.True(Forms.FormClassA.Visible)
                ' WriteF is expected to be set once the automatic make has changed the table.
                Assert.True(WriteF)
            End Sub)
    End Sub

    <Fact> Sub ResetClearsTheTableAfterAskingToSave()
        ShowClassA()
        Run(Sub() Choose(Main.mnuMakeAuto))
        ' mnuMakeNew asks about saving first. Cancel leaves all 12 assigned, while No clears the
        ' table, NP and the window without saving.
        Run(Sub() Choose(Main.mnuMakeNew), Press(DialogResult.Cancel))
        Run(Sub() Assert.Equal(12, CSN(0, 0, 0)))
        Run(Sub() Choose(Main.mnuMakeNew), Press(DialogResult.No))
        Run(Sub()
                Assert.Equal(0, CSN(0, 0, 0))
                Assert.Equal(0, NP)
                Assert.False(Forms.FormClassA.Visible)
                ' The View menu is opened and closed before Enabled is read, so whatever sets its
                ' items on opening has run. With the table reset, mnuClassB is off.
                Main.MenuView.ShowDropDown()
                Main.MenuView.HideDropDown()
                Assert.False(Main.mnuClassB.Enabled)
            End Sub)
    End Sub

    <Fact> Sub RebuildCountsTheClassDivisionTable()
        ClassBTests.MakeClassB()
        Run(Sub()
                ' Move student 1 of class 1 to the end of class 2, then rebuild the counts.
                MoveStd(1, 1, 2, NB(2) + 1)
                ' Press(No) answers the question that mnuRemake raises. After that, each class's
                ' total follows its students, the moved student included.
                Choose(Main.mnuRemake)
            End Sub, Press(DialogResult.No))
        Run(Sub()
                Assert.Equal(NB(1), CSN(0, 1, 0))
                Assert.Equal(NB(2), CSN(0, 2, 0))
                Assert.Equal(12, CSN(0, 0, 0))
                ' Each class's pattern counts are those of its students, and none remain.
                For C = 1 To NC
                    For T = 1 To NP
                        Dim N As Integer = 0
                        For I = 1 To NB(C)
                            ' Mod 10000 keeps the low four digits of each StudI entry, which index
                            ' StudPat. Fixing a student adds FixBase to the entry.
                            If StudPat(StudI(C, I) Mod 10000) = T Then N += 1
                        Next
                        Assert.Equal(N, CPN(C, T))
                    Next
                Next
                Assert.Equal(0, RSN(0, 0))
                Assert.True(Forms.FormClassA.Visible)
            End Sub)
    End Sub

End Class
