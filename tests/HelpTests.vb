Option Strict Off

''' <summary>J31, J33 to J35 (ヘルプ) and the trial's rules.</summary>
Public Class HelpTests

    ''' <summary>
    ''' Writes version.txt with the version and a line end into Folder/update, then points the
    ''' update setting at that folder as a file URI ending in a slash.
    ''' </summary>
    Private Shared Sub Serve(ByVal Version As String)
        Dim D As String = IO.Path.Combine(Folder, "update")
        IO.Directory.CreateDirectory(D)
        IO.File.WriteAllText(IO.Path.Combine(D, "version.txt"), Version & vbLf)
        SaveSetting(ProjectName, "VerUp", "Server", New Uri(D).AbsoluteUri & "/")
    End Sub

    <Fact> Sub HelpFileHoldsEveryPageTheWindowsOpen()
        Start()
        ' The CHM's directory holds each page's name as UTF-8 text.
        Dim Chm As String = Text.Encoding.UTF8.GetString(IO.File.ReadAllBytes(HelpFile))
        For Each Page As String In {"index", "OldClass", "NewClass", "Subject", "Student", "ClassA", "ClassB", "ClassRefer", "DataRefer", "ファイル", "クラス編成"}
            Assert.Contains("/" & Page & ".htm", Chm)
        Next
    End Sub

    <Fact> Sub VersionShowsTheTrialDaysLeft()
        Start()
        Run(Sub() Choose(Main.mnuVersion), Press(DialogResult.OK))
        Assert.Contains("Ver." & FileVer, Messages(0))
        Assert.Contains(ProductID, Messages(0))
        Assert.Contains("残りは " & TrialDays & " 日", Messages(0))
    End Sub

    <Fact> Sub UpdateCheckNewerSameAndNoAnswer()
        Start()
        Try
            Serve("9.10")
            ' 9.10 is served as a newer version, and answering No turns down the offer.
            Run(Sub() Choose(Main.mnuHelpVerUp), Press(DialogResult.No))
            Assert.Contains("Ver.9.10", Messages(0))
            ' At start, with the tick on, only a newer version speaks.
            Run(Sub()
                    Main.mnuHelpStartVerUp.Checked = True
                    StartVerUp()
                End Sub, Press(DialogResult.No))
            Assert.Contains("ホームページ", Messages(0))
            ' With FileVer served, the check at start opens no dialog. Run with no answers would
            ' fail if one opened.
            Serve(FileVer)
            Run(Sub() StartVerUp())
            Run(Sub() Choose(Main.mnuHelpVerUp), Press(DialogResult.OK))
            Assert.Contains("最新版", Messages(0))
            ' No call here creates the nowhere folder, so the check gets no answer.
            SaveSetting(ProjectName, "VerUp", "Server", New Uri(IO.Path.Combine(Folder, "nowhere")).AbsoluteUri & "/")
            Run(Sub() StartVerUp())
            Run(Sub() Choose(Main.mnuHelpVerUp), Press(DialogResult.OK))
            Assert.Contains("できませんでした", Messages(0))
            ' The tick is kept.
            Run(Sub() Main.mnuHelpStartVerUp.PerformClick())
            Assert.Equal("False", GetSetting(ProjectName, "VerUp", "StartVerUpF", "True"))
            Run(Sub() Main.mnuHelpStartVerUp.PerformClick())
            Assert.Equal("True", GetSetting(ProjectName, "VerUp", "StartVerUpF", "False"))
        Finally
            ' The server is put back to one that serves FileVer, so the check at start finds no
            ' newer version later on.
            Serve(FileVer)
        End Try
    End Sub

    <Fact> Sub HomePageGoesToTheSystemsOpener()
        Start()
        ' A recording xdg-open, first on PATH.
        Dim Bin As String = IO.Path.Combine(Folder, "bin")
        Dim Opened As String = IO.Path.Combine(Folder, "opened.txt")
        IO.Directory.CreateDirectory(Bin)
        IO.File.Delete(Opened)
        ' The script writes its first argument, the address it was asked to open, to opened.txt.
        IO.File.WriteAllText(IO.Path.Combine(Bin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > """ & Opened & """" & vbLf)
        Diagnostics.Process.Start("chmod", "+x " & IO.Path.Combine(Bin, "xdg-open")).WaitForExit()
        Dim Path As String = Environment.GetEnvironmentVariable("PATH")
        ' Putting Bin in front of PATH makes this xdg-open the one that is found, and the Finally
        ' block puts PATH back.
        Environment.SetEnvironmentVariable("PATH", Bin & ":" & Path)
        Try
            Run(Sub() Choose(Main.mnuHomePage))
            ' The opener runs as a separate process, so this waits up to 100 × 50 ms, which is 5
            ' seconds, for its output.
            For I = 1 To 100
                If IO.File.Exists(Opened) AndAlso IO.File.ReadAllText(Opened) <> "" Then Exit For
                Threading.Thread.Sleep(50)
            Next
            Assert.Equal("http://www.vendor-homepage.example/", IO.File.ReadAllText(Opened).Trim())
            Run(Sub() Assert.True(Main.Visible))
        Finally
            Environment.SetEnvironmentVariable("PATH", Path)
        End Try
    End Sub

    <Fact> Sub RegistrationIsRefusedAndTheTrialStays()
        Start()
        ' The answers go in order: the name, then the code, then OK to the refusal message.
        Run(Sub() Choose(Main.mnuHelpResist), TypeIn("山田　太郎"), TypeIn("1234-5678"), Press(DialogResult.OK))
        Assert.Contains("できませんでした", Messages(0))
        Run(Sub()
                Assert.False(RightUserF Or UsableA)
                Assert.Equal(TrialName, UserName)
                Assert.Equal("", GetSetting(ProjectName, "User", "Name", ""))
                Assert.True(Main.mnuHelpResist.Available)
                Assert.False(Main.mnuHelpRemove.Available)
            End Sub)
    End Sub

    <Fact> Sub ExpiredTrialRefusesTheClassDivisionTable()
        Start()
        Dim Kept As String = GetSetting(ProjectName, "User", "Start", "")
        Try
            ' Setting the start day 40 days before today, in the yyyy/MM/dd form, puts the trial
            ' past its end.
            SaveSetting(ProjectName, "User", "Start", Format(Today.AddDays(-40), "yyyy/MM/dd"))
            Run(Sub()
                    ' GetID reads the changed start day again before the flags are checked.
                    GetID()
                    Assert.False(UsableB)
                    Choose(Main.mnuClassA)
                    Choose(Main.mnuMakeAuto)
                End Sub)
            Run(Sub() Choose(Main.mnuClassB), Press(DialogResult.OK))
            Assert.Contains("試用期間を過ぎた", Messages(0))
            ' NB(0) stays 0 because no division table was made.
            Run(Sub() Assert.Equal(0, NB(0)))
            Run(Sub() Choose(Main.mnuVersion), Press(DialogResult.OK))
            Assert.Contains("終了しました", Messages(0))
        Finally
            ' The start day that was there before is put back, and GetID reads it again so later
            ' code sees the earlier trial state.
            SaveSetting(ProjectName, "User", "Start", Kept)
            Run(Sub() GetID())
        End Try
    End Sub

End Class
