' Drives the tool menus through Choose, and answers their dialogs in the second lambda given to
' Run. It then checks the results: the screen font reaching every open grid, the class division
' lengths and their defaults, the toolbar toggle, and settings and window places that survive
' closing and showing Main again.
Option Strict Off

''' <summary>J28 to J30 (ツール) and J6, the settings kept between runs.</summary>
Public Class ToolTests

    <Fact> Sub ScreenFontRedrawsEveryOpenGrid()
        Start()
        Run(Sub()
                ' Both choices open windows whose grids, FormDataA(1) and Forms.FormPat, are
                ' checked after the font changes.
                Choose(Main.mnuOldClass)
                Choose(Main.mnuClassA)
            End Sub)
        Dim Size As Single
        Run(Sub() Choose(Main.mnuSetFont), Sub(F)
                                               ' The new size is three points above the current
                                               ' one, so the checks cannot pass on the old font; 9
                                               ' becomes 12.
                                               Size = ScreenFont.Size + 3
                                               Main.FontDialog1.Font = New Drawing.Font(ScreenFont.FontFamily, Size)
                                               ' Setting the result to OK closes the font dialog as
                                               ' if accepted.
                                               F.DialogResult = DialogResult.OK
                                           End Sub)
        Run(Sub()
                Assert.Equal(Size, ScreenFontSize)
                Assert.Equal(Size, FormDataA(1).DataGridView1.Font.Size)
                Assert.Equal(Size, Forms.FormPat.DataGridView1.Font.Size)
                ' The cells and headers draw in it.
                For Each G In New DataGridView() {FormDataA(1).DataGridView1, Forms.FormPat.DataGridView1}
                    ' InheritedStyle gives the font a cell really draws with after grid, column
                    ' and row styles combine.
                    Assert.Equal(Size, G.Rows(0).Cells(0).InheritedStyle.Font.Size)
                    Assert.Equal(Size, G.Columns(0).HeaderCell.InheritedStyle.Font.Size)
                    Assert.Equal(Size, G.Rows(0).HeaderCell.InheritedStyle.Font.Size)
                Next
                ' Row height and CharHeight both come from the font height: a height of 18 gives
                ' rows of 24 and a CharHeight of 23.
                Assert.Equal(ScreenFont.Height + 6, FormDataA(1).DataGridView1.Rows(0).Height)
                Assert.Equal(ScreenFont.Height + 5, CharHeight)
            End Sub)
    End Sub

    <Fact> Sub ClassDivisionSettingsAndDefaults()
        ClassBTests.MakeClassB()
        Run(Sub() Choose(Main.mnuSetClassB), Sub(F)
                                                 Dim S As FormSetClassB = F
                                                 S.cmbName.Text = "10"
                                                 S.cmbAux.Focus()
                                                 S.cmbAux.Text = "30"
                                                 S.btnOK.PerformClick()
                                             End Sub)
        Run(Sub()
                Assert.Equal(10, LenName)
                ' Although 30 was typed, LenAux comes out as 20.
                Assert.Equal(20, LenAux)
            End Sub)
        Run(Sub() Choose(Main.mnuSetClassB), Sub(F)
                                                 Dim S As FormSetClassB = F
                                                 ' Default then OK must bring back 14 and 2.
                                                 S.btnDefault.PerformClick()
                                                 S.btnOK.PerformClick()
                                             End Sub)
        Run(Sub()
                Assert.Equal(14, LenName)
                Assert.Equal(2, LenAux)
            End Sub)
    End Sub

    <Fact> Sub ToolbarTogglesAndIsKept()
        Start()
        Run(Sub()
                Choose(Main.mnuToolBar)
                ' Or evaluates all three, so each must be false after one toggle.
                Assert.False(ToolbarF Or Main.Toolbar1.Visible Or Main.mnuToolBar.Checked)
                Choose(Main.mnuToolBar)
                Assert.True(ToolbarF And Main.Toolbar1.Visible And Main.mnuToolBar.Checked)
            End Sub)
    End Sub

    <Fact> Sub SettingsAndWindowPlacesComeBackAfterARestart()
        Start()
        Run(Sub()
                Choose(Main.mnuOldClass)
                ' Each change made here must be saved when Main closes.
                FormDataA(1).SetBounds(30, 40, 300, 200)
                FormDataA(1).DataGridView1.Columns(0).Width = 123
                Choose(Main.mnuToolBar)
                LenName = 12
                MarginTopM = 25
                Main.Close()
            End Sub)
        Run(Sub()
                ' The program starts again.
                ToolbarF = True
                LenName = 0
                MarginTopM = 0
                Main.Show()
                Assert.False(ToolbarF)
                Assert.Equal(12, LenName)
                Assert.Equal(25, MarginTopM)
                Assert.Equal(IO.Path.Combine(Folder, "Sample.csd"), UserFileName(1))
                Choose(Main.mnuOldClass)
                Assert.Equal(New Drawing.Rectangle(30, 40, 300, 200), FormDataA(1).Bounds)
                Assert.Equal(123, FormDataA(1).DataGridView1.Columns(0).Width)
                ' The toolbar, LenName and MarginTopM are set back to 14 and 10 for the tests that
                ' follow.
                Choose(Main.mnuToolBar)
                LenName = 14
                MarginTopM = 10
            End Sub)
    End Sub

End Class
