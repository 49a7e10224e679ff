Option Strict Off

''' <summary>J2 to J4: opening, saving and unsaved changes, and the data file's rules.</summary>
Public Class FileTests

    ''' <summary>
    ''' The data folder is three levels up from the test binaries' folder, resolved to a full path.
    ''' </summary>
    Private Shared ReadOnly Data As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../data"))

    <Fact> Sub OpenShowsTheMostAdvancedTable()
        ' Divided.csd already holds a class division table, so opening it shows FormClassB.
        Start(IO.Path.Combine(Data, "Divided.csd"))
        Run(Sub()
                Assert.True(Forms.FormClassB.Visible)
                Assert.Equal(12, NB(0))
                Assert.Equal(1 + FixBase, StudI(2, 1))
                ' What the file does not hold is rebuilt.
                Assert.Equal(12, CSN(0, 0, 0))
                ' The value at index 0 must equal the sum of the values at indexes 1 and 2,
                ' checked here for the middle index 2.
                Assert.Equal(CSN(1, 2, 0) + CSN(2, 2, 0), CSN(0, 2, 0))
                Assert.Equal(0, RSN(0, 0))
                Assert.Equal(StudPat(1), StudPat(7))
                Assert.True(CH(1) > 0)
                Assert.True(MakedClassBF)
                ' A file that has just been opened counts as unchanged.
                Assert.False(WriteF)
            End Sub)
    End Sub

    <Fact> Sub SaveThenOpenGivesBackTheData()
        Start()
        Run(Sub()
                Choose(Main.mnuClassA)
                Choose(Main.mnuMakeAuto)
                ' A comma and trailing spaces in a field, and an empty HTitle, check that saving
                ' and opening keep such values exactly.
                StudD(3, 6) = "a, b  "
                HTitle = ""
                NU = 1 : SortU(1) = 3 : SortV(1) = 1
                Main.tsbSave.PerformClick()
                Assert.False(WriteF)
            End Sub)
        ' Snapshot joins every value into one string so that a single assert compares them all.
        ' Because it is a lambda, it reads the globals again at each call, after each open.
        Dim Snapshot = Function() String.Join("|", New Object() {NK, KName(3, 1), NC, CName(2, 0), NS, SName(4, 0), NNow, StudD(3, 6), StudD(12, 5), SenD(12, 4), NP, NX, Pat(NP), PatN(1), CPN(1, 1), CPN(2, 3), CSN(0, 1, 0), CSN(1, 2, 3), RSN(0, 0), HTitle, NU, SortU(1), SortV(1)})
        Dim Saved As String = Snapshot()
        ' The saved file itself is opened again, not a fresh copy of Sample.csd.
        Start(IO.Path.Combine(Folder, "Sample.csd"))
        Run(Sub()
                Assert.Equal(Saved, Snapshot())
                Assert.True(Forms.FormClassA.Visible)
            End Sub)
    End Sub

    <Fact> Sub TrialSavesNothingAfterTheClassDivisionTable()
        ClassBTests.MakeClassB()
        ' The write time is taken before the save so that an unchanged time shows nothing was
        ' written.
        Dim Stamp As Date = IO.File.GetLastWriteTime(FileName)
        Run(Sub() Choose(Main.mnuSave), Press(DialogResult.OK))
        Assert.Contains("体験版", Messages(0))
        Assert.Equal(Stamp, IO.File.GetLastWriteTime(FileName))
        ' WriteF stays set because the refused save kept nothing.
        Run(Sub() Assert.True(WriteF))
    End Sub

    <Fact> Sub UnsavedChangesAskBeforeOpeningOrClosing()
        Start()
        Run(Sub()
                StudD(1, 6) = "changed"
                ' WriteF is set by hand so that opening or closing asks about unsaved changes.
                WriteF = True
            End Sub)
        ' Cancel keeps the data, and closing the window is cancelled too.
        Run(Sub() Main.mnuFileName1.PerformClick(), Press(DialogResult.Cancel))
        Run(Sub() Main.Close(), Press(DialogResult.Cancel))
        Run(Sub()
                Assert.True(Main.Visible)
                Assert.Equal("changed", StudD(1, 6))
            End Sub)
        ' No discards it.
        Run(Sub() Main.mnuFileName1.PerformClick(), Press(DialogResult.No))
        Run(Sub()
                ' Answering No opens the file again from disk, where this field is empty.
                Assert.Equal("", StudD(1, 6))
                StudD(1, 6) = "kept"
                WriteF = True
            End Sub)
        ' Yes saves it first.
        Run(Sub() Main.mnuFileName1.PerformClick(), Press(DialogResult.Yes))
        Run(Sub() Assert.Equal("kept", StudD(1, 6)))
        ' After a refused open, Yes saves and lets the close go on.
        IO.File.Delete(IO.Path.Combine(Folder, "None.csd"))
        Run(Sub()
                UserFileName(1) = IO.Path.Combine(Folder, "None.csd")
                Main.mnuFileName1.PerformClick()
            End Sub, Press(DialogResult.OK))
        ' The event args are kept outside Run so that Cancel can be read after the handler has
        ' run.
        Dim Closing As New FormClosingEventArgs(CloseReason.UserClosing, False)
        Run(Sub()
                StudD(1, 6) = "saved"
                WriteF = True
                Fire(Main, "FormMain_FormClosing", Main, Closing)
            End Sub, Press(DialogResult.Yes))
        ' Cancel stays False: after the save, the close goes on.
        Assert.False(Closing.Cancel)
        Run(Sub() Assert.False(WriteF))
    End Sub

    <Fact> Sub MissingWrongVersionAndCutFilesAreRefused()
        Dim Cut As String = IO.Path.Combine(Folder, "Cut.csd")
        Dim Old As String = IO.Path.Combine(Folder, "Old.csd")
        Dim Lines() As String = IO.File.ReadAllLines(IO.Path.Combine(Data, "Divided.csd"))
        ' The first line holds the file's version, and 5.05 is to be refused.
        Lines(0) = "5.05"
        IO.File.WriteAllLines(Old, Lines)
        Lines(0) = "5.06"
        ' The Cut file keeps version 5.06 but loses its last three lines.
        Array.Resize(Lines, Lines.Length - 3)
        IO.File.WriteAllLines(Cut, Lines)
        IO.File.Delete(IO.Path.Combine(Folder, "None.csd"))
        Start()
        ' The name of the open file is kept, to check that the refused opens did not change it.
        Dim Open As String = FileName
        For Each F In New String() {IO.Path.Combine(Folder, "None.csd"), Old, Cut}
            Run(Sub()
                    UserFileName(1) = F
                    Main.mnuFileName1.PerformClick()
                End Sub, Press(DialogResult.OK))
            ' Each refusal message names the file it could not open.
            Assert.Contains(F, Messages(0))
            Run(Sub()
                    Assert.False(OkF)
                    ' A missing file or another version leaves the open data as it was.
                    If F <> Cut Then Assert.Equal("青木　健太", StudD(1, 2))
                    ' The next save writes the file that was open.
                    Assert.Equal(Open, FileName)
                End Sub)
        Next
    End Sub

End Class
