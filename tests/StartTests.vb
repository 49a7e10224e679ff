' Checks that starting the program opens the main window with its menu, toolbar setting, loaded
' settings and the .csd file association, and that the opened sample file fills a data window with
' its students. Each test calls Start first and makes its checks inside Run.
Option Strict Off

''' <summary>J1 start, J2 open, J6 settings kept between runs.</summary>
Public Class StartTests

    <Fact> Sub StartOpensMainWindowWithSettingsAndFileType()
        Start()
        Run(Sub()
                Assert.Equal(6, Main.MainMenu1.Items.Count)
                Assert.Equal(ToolbarF, Main.Toolbar1.Visible)
                Assert.True(LoadIniF)
                Assert.True(IO.File.Exists(IO.Path.Combine(LocalAppDataPath, "Class.dat")) Or NFile > 0)
                Assert.StartsWith("クラス番【" & TrialName & "様】", Main.Text)
                ' The default value of the .csd key under the current user's classes must be
                ' ProjectName followed by ".Data".
                Assert.Equal(ProjectName & ".Data", Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Classes\.csd").GetValue(""))
            End Sub)
    End Sub

    <Fact> Sub OpenShowsStudentsOfTheFile()
        Start()
        Run(Sub()
                Assert.Equal(12, NNow)
                Dim F As FormData = FormDataA(4)
                Assert.True(F.Visible)
                Assert.Equal("青木　健太", F.DataGridView1.Rows(0).Cells(1).Value)
                Assert.Equal("音楽", F.DataGridView1.Columns(7).HeaderCell.Value)
                ' The opened sample file is recorded as the first entry of UserFileName.
                Assert.Equal(IO.Path.Combine(Folder, "Sample.csd"), UserFileName(1))
                Assert.EndsWith("Sample.csd", Main.Text)
            End Sub)
    End Sub

End Class
