Option Strict Off

''' <summary>J20 to J27: the class division table and its views.</summary>
Public Class ClassBTests

    ''' <summary>The sort key dialog with ふりがな as the first key, ascending.</summary>
    Friend Shared Sub SortByKana(ByVal F As Form)
        ' Option Strict Off lets the Form argument narrow to FormSortCond here. Any other form
        ' would throw an InvalidCastException.
        Dim S As FormSortCond = F
        S.List1.SelectedIndex = 2
        S.List2.SelectedIndex = 0
        S.btnInsert.PerformClick()
        S.btnOK.PerformClick()
    End Sub

    ''' <summary>Sample.csd, its class composition table made automatically, then the class
    ''' division table sorted by ふりがな.</summary>
    Friend Shared Sub MakeClassB()
        Start()
        Run(Sub()
                Choose(Main.mnuClassA)
                ' The automatic make fills the class composition table. Each class's index-0 total
                ' there later sets how many students that class is dealt.
                Choose(Main.mnuMakeAuto)
            End Sub)
        ' Each extra argument of Run is handed the dialog the action opens. Here, mnuClassB's sort
        ' dialog gets SortByKana.
        Run(Sub() Choose(Main.mnuClassB), AddressOf SortByKana)
    End Sub

    Private Shared Sub AssertKanaOrder()
        For C = 1 To NC
            For I = 2 To NB(C)
                ' Column 3 of StudD holds the ふりがな compared here. The ordinal check is strict, so
                ' two equal ふりがな in one class would also fail it.
                Assert.True(String.CompareOrdinal(StudD(StudI(C, I - 1) Mod 10000, 3), StudD(StudI(C, I) Mod 10000, 3)) < 0)
            Next
        Next
    End Sub

    <Fact> Sub MakeDealsEveryStudentToTheClassesInKanaOrder()
        MakeClassB()
        Run(Sub()
                ' All 12 students are dealt, each class as many as its index-0 total in the
                ' composition table, and in ふりがな order.
                Assert.Equal(12, NB(0))
                For C = 1 To NC
                    Assert.Equal(CSN(0, C, 0), NB(C))
                Next
                AssertKanaOrder()
                Assert.True(Forms.FormClassB.Visible)
                Assert.True(MakedClassBF)
            End Sub)
    End Sub

    <Fact> Sub MakeReportsAPatternWhoseCountsDoNotAdd()
        Start()
        Run(Sub()
                Choose(Main.mnuClassA)
                Choose(Main.mnuMakeAuto)
                ' One student of pattern 1 is taken out of the quota, as if the data had changed.
                CPN(1, 1) = CPN(1, 1) - 1
            End Sub)
        ' After SortByKana, the mismatch message is answered with OK. The student missing from the
        ' quota is left out, so 11 are dealt.
        Run(Sub() Choose(Main.mnuClassB), AddressOf SortByKana, Press(DialogResult.OK))
        Assert.Contains("パターン番号 1の人数が合いません。", Messages(0))
        Run(Sub() Assert.Equal(11, NB(0)))
    End Sub

    ''' <summary>A right click at class C, slot R, then the menu item chosen.</summary>
    Private Shared Sub Pick(ByVal C As Integer, ByVal R As Integer, ByVal Item As ToolStripMenuItem)
        Dim B = Forms.FormClassB
        B.ColP = C : B.RowP = R
        ' The private PopUpMenuStud is run for the chosen slot without a real click. The assert
        ' then fails with the item's text when that slot would leave the item off or hidden.
        CallPrivate(B, "PopUpMenuStud")
        Assert.True(Item.Enabled And Item.Available, Item.Text & " is off")
        Item.PerformClick()
    End Sub

    <Fact> Sub EditsAndTheirUndo()
        MakeClassB()
        Run(Sub()
                Dim B = Forms.FormClassB
                Dim First As Integer = StudI(1, 1)
                Dim Second As Integer = StudI(2, 2)
                Dim Ave As Integer = CH(1)
                ' Class 1 starts with 4 students. Deleting slot 1 leaves 3 in the class and 11
                ' dealt. The insert submenu then offers only the removed student, which goes back
                ' to slot 1 and restores CH(1).
                Pick(1, 1, B.pumStudDelete)
                Assert.Equal(3, NB(1))
                Assert.Equal(11, NB(0))
                Pick(1, 1, B.pumStudInsert)
                Assert.Equal(1, B.pumStudInsert.DropDownItems.Count)
                B.pumStudInsert.DropDownItems(0).PerformClick()
                Assert.Equal(First, StudI(1, 1))
                Assert.Equal(Ave, CH(1))
                ' Mark (1, 1), swap it with (2, 2), then undo.
                Pick(1, 1, B.pumStudPos)
                ' pumStudPos marks a slot, and the next item acts between the marked slot and the
                ' newly picked one.
                Pick(2, 2, B.pumStudSwap)
                Assert.Equal(Second, StudI(1, 1))
                Assert.Equal(First, StudI(2, 2))
                Choose(Main.mnuUnDo)
                Assert.Equal(First, StudI(1, 1))
                ' Move (1, 1) to the end of class 2, then undo.
                Pick(1, 1, B.pumStudPos)
                ' Slot 5 of class 2 is one past its 4 students, so the move appends there. The
                ' undo brings class 2 back to 4.
                Pick(2, 5, B.pumStudMove)
                Assert.Equal(3, NB(1))
                Assert.Equal(First, StudI(2, 5))
                Choose(Main.mnuUnDo)
                Assert.Equal(First, StudI(1, 1))
                Assert.Equal(4, NB(2))
                ' Swap classes 1 and 3.
                Pick(1, 1, B.pumStudPos)
                ' pumStudSwapC trades whole classes, so the first student of class 1 becomes the
                ' first of class 3.
                Pick(3, 1, B.pumStudSwapC)
                Assert.Equal(First, StudI(3, 1))
                Choose(Main.mnuUnDo)
                Assert.Equal(First, StudI(1, 1))
                ' Fix from the menu, unfix by double-click, then undo the unfix.
                Pick(1, 1, B.pumStudFix)
                ' Fixing adds FixBase to the StudI entry. The private double-click handler, raised
                ' through Fire, takes it off again, and undo and redo step between the two states.
                Assert.Equal(First + FixBase, StudI(1, 1))
                Fire(B, "Picture1_DoubleClick", B.Picture1, EventArgs.Empty)
                Assert.Equal(First, StudI(1, 1))
                Choose(Main.mnuUnDo)
                Assert.Equal(First + FixBase, StudI(1, 1))
                Choose(Main.mnuReDo)
                Assert.Equal(First, StudI(1, 1))
            End Sub)
    End Sub

    <Fact> Sub AdjustNarrowsAveragesWithinPatterns()
        MakeClassB()
        ' Before is indexed by class number from 1. The starting spread is the largest CH minus
        ' the smallest.
        Dim Before(3) As Integer
        Dim Spread As Integer
        Run(Sub()
                For C = 1 To NC
                    Before(C) = CSN(0, C, 0)
                Next
                Dim Max0 As Integer = Integer.MinValue, Min0 As Integer = Integer.MaxValue
                For C = 1 To NC
                    Max0 = Math.Max(Max0, CH(C)) : Min0 = Math.Min(Min0, CH(C))
                Next
                Spread = Max0 - Min0
                ' A fixed student is never moved.
                FixStd(1, 1)
            End Sub)
        ' Fixed is read once the fixing Run has returned, and must be unchanged after the
        ' adjustment.
        Dim Fixed As Integer = StudI(1, 1)
        ' The question from mnuAdjustAverage is answered No. mnuRemake then recounts, also
        ' answered No, before the checks.
        Run(Sub() Choose(Main.mnuAdjustAverage), Press(DialogResult.No))
        Run(Sub()
                Choose(Main.mnuRemake)
            End Sub, Press(DialogResult.No))
        Run(Sub()
                Assert.Equal(Fixed, StudI(1, 1))
                Dim Max As Integer = Integer.MinValue, Min As Integer = Integer.MaxValue
                For C = 1 To NC
                    ' Students are swapped only within a pattern, so the counts stay.
                    Assert.Equal(Before(C), CSN(0, C, 0))
                    Max = Math.Max(Max, CH(C)) : Min = Math.Min(Min, CH(C))
                Next
                ' The spread may stay the same but must not grow.
                Assert.True(Max - Min <= Spread)
            End Sub)
    End Sub

    <Fact> Sub SortByKanaWithBadKanaAtTheHeadAndByMarkValue()
        MakeClassB()
        Dim Bad As Integer
        Run(Sub()
                ' Mod 10000 keeps the student number. Putting kanji into that student's ふりがな
                ' column makes the sort report the student.
                Bad = StudI(2, 4) Mod 10000
                StudD(Bad, 3) = "漢字"
            End Sub)
        ' The dialog keeps its keys and is confirmed. The message, answered with OK, names the
        ' head, and the bad student moves to slot 1 of class 2.
        Run(Sub() Choose(Main.mnuSortStudent), Sub(F) CType(F, FormSortCond).btnOK.PerformClick(), Press(DialogResult.OK))
        Assert.Contains("先頭", Messages(0))
        Run(Sub() Assert.Equal(Bad, StudI(2, 1) Mod 10000))
        ' 成績 降順 compares the marks by value, and a blank goes last.
        Dim Marks() As String = {"43", "", "100", "9.5"}
        Run(Sub()
                ' The marks go into pMark for the four slots of class 1, and CalcData runs before
                ' the sort reads them.
                For I = 1 To 4
                    StudD(StudI(1, I) Mod 10000, pMark) = Marks(I - 1)
                Next
                CalcData()
            End Sub)
        Run(Sub() Choose(Main.mnuSortStudent), Sub(F)
                                                   Dim S As FormSortCond = F
                                                   ' btnDelete removes the ふりがな key, index 4 of List1
                                                   ' is inserted as the only key, and optSortDown1
                                                   ' makes it descending.
                                                   S.btnDelete.PerformClick()
                                                   S.List1.SelectedIndex = 4
                                                   S.btnInsert.PerformClick()
                                                   S.optSortDown1.Checked = True
                                                   S.btnOK.PerformClick()
                                               End Sub)
        ' Sorted as text in descending order, 9.5 would come before 43 and 100, since 9 sorts
        ' after 4 and 1. Sorted by value, the order is 100, 43, 9.5, with the blank last.
        Dim Sorted() As String = {"100", "43", "9.5", ""}
        Run(Sub()
                For I = 1 To 4
                    Assert.Equal(Sorted(I - 1), StudD(StudI(1, I) Mod 10000, pMark))
                Next
            End Sub)
    End Sub

    <Fact> Sub RenumberIsOffInTheTrial()
        MakeClassB()
        Run(Sub()
                ' LicenceServer.Confirm returns Refused for every input, so GetID leaves UsableA
                ' false and the program runs as a trial. The main menu is opened and closed so
                ' that whatever sets its items on opening has run.
                Main.MenuMain.ShowDropDown()
                Main.MenuMain.HideDropDown()
                Assert.True(Main.mnuAdjustAverage.Enabled)
                Assert.False(Main.mnuRenumber.Enabled)
            End Sub)
    End Sub

    <Fact> Sub ResetClearsTheClassDivisionTable()
        MakeClassB()
        ' No skips saving. The division is cleared, while the composition table keeps all 12
        ' students.
        Run(Sub() Choose(Main.mnuDevideNew), Press(DialogResult.No))
        Run(Sub()
                Assert.Equal(0, NB(0))
                Assert.False(Forms.FormClassB.Visible)
                Assert.False(MakedClassBF)
                Assert.Equal(12, CSN(0, 0, 0))
            End Sub)
    End Sub

    <Fact> Sub DataReferListsTenInTheTrialAndFilters()
        MakeClassB()
        ' The OK answers a message about listing 10 students. The grid shows those 10 below row 0,
        ' and the title ends with 10 of 12.
        Run(Sub() Choose(Main.mnuDataRefer), Press(DialogResult.OK))
        Assert.Contains("10人", Messages(0))
        Run(Sub()
                Dim R = Forms.FormDataRefer
                Dim G = R.DataGridView1
                Assert.Equal(11, G.RowCount)
                Assert.EndsWith("（10/12）", R.Text)
                ' パターン抽出 on the sex of row 1 keeps that sex only.
                Dim Sex As String = G.Rows(1).Cells(3).Value
                Dim Same As Integer = 0
                For I = 1 To 10
                    If G.Rows(I).Cells(3).Value = Sex Then Same += 1
                Next
                G.CurrentCell = G.Rows(1).Cells(3)
                R.pumInclude.PerformClick()
                Assert.Equal(Same + 1, G.RowCount)
                R.pumReset.PerformClick()
                G.CurrentCell = G.Rows(1).Cells(3)
                R.pumExclude.PerformClick()
                Assert.Equal(10 - Same + 1, G.RowCount)
                R.pumReset.PerformClick()
                ' 行取り出し of rows 2 and 3.
                SetSelectCells(G, 3, 1, 4, 2)
                R.pumGet.PerformClick()
                Assert.Equal(3, G.RowCount)
                R.pumReset.PerformClick()
                ' 行削除 of row 1.
                G.CurrentCell = G.Rows(1).Cells(0)
                GetSelectCells(G, IA, JA, IB, JB)
                ' Cutting row 1 leaves 9 students and row 0, a RowCount of 10.
                R.pumCut.PerformClick()
                Assert.Equal(10, G.RowCount)
                R.pumReset.PerformClick()
                ' 生徒着目 of row 2, then 生徒交換 with row 5.
                Dim Pinned As String = G.Rows(2).Cells(1).Value
                Dim Other As String = G.Rows(5).Cells(1).Value
                G.CurrentCell = G.Rows(2).Cells(0)
                ' After 生徒着目, row 0 shows the pinned student. 生徒交換 with row 4 then puts the
                ' student first read from row 5 at row 0 and the pinned student at row 4.
                R.pumPos.PerformClick()
                Assert.Equal(Pinned, G.Rows(0).Cells(1).Value)
                Dim Before As String = G.Rows(4).Cells(6).Value
                G.CurrentCell = G.Rows(4).Cells(0)
                R.pumSwap.PerformClick()
                Assert.Equal(Other, G.Rows(0).Cells(1).Value)
                Assert.Equal(Pinned, G.Rows(4).Cells(1).Value)
                ' Column 6 keeps row 4's place rather than its student. Its second character is
                ' the class and the rest is the slot. StudD column 2 of the student now in that
                ' place must be the pinned one.
                Assert.Equal(Before, G.Rows(4).Cells(6).Value)
                Assert.Equal(Pinned, StudD(StudI(Val(Mid(Before, 2, 1)), Val(Mid(Before, 3))) Mod 10000, 2))
            End Sub)
    End Sub

    <Fact> Sub ClassReferCountsTheClassDivisionTable()
        MakeClassB()
        Run(Sub()
                Choose(Main.mnuClassRefer)
                Dim R = Forms.FormClassRefer
                Assert.True(R.Visible)
                ' The form's own CSN is private, so it is read by reflection. Its per-class totals
                ' must match NB, and its (0, 0, 1) entry must match the module's CSN.
                Dim N(,,) As Integer = R.GetType().GetField("CSN", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(R)
                For C = 1 To NC
                    Assert.Equal(NB(C), N(0, C, 0))
                Next
                Assert.Equal(CSN(0, 0, 1), N(0, 0, 1))
            End Sub)
    End Sub

End Class
