Option Strict Off
Option Explicit On

Module VBSys

    ' クラス番のフォルダ、ユーザー登録、試用期間、最新版の確認

    '-------------------------------------------------------------------------------

    Public Const TrialName As String = "体験版ユーザー"
    Public Const TrialDays As Integer = 30 ' 試用期間（日）
    Public Const VerUpServer As String = "http://www.vendor-homepage.example/kurasuban/" ' 最新版の番号を置くサーバ

    Public SysPath As String ' プログラムのフォルダ
    Public LocalAppDataPath As String ' 設定ファイル(Class.dat)のフォルダ
    Public LocalUserDataPath As String ' データファイルのフォルダ
    Public ProjectSubFolder As String ' GetSetting/SaveSettingのキー
    Public LoadIniF As Boolean ' Class.datを読み込んだ
    Public HelpFile As String

    Public UserName As String
    Public RightUserF As Boolean ' 登録を確認済み
    Public ServerF As Boolean ' サーバライセンス
    Public UsableA As Boolean ' 製品版
    Public UsableB As Boolean ' 製品版または試用期間内
    Public TrialLeft As Integer ' 試用期間の残り日数

    Public Sub GetAppPath()
        SysPath = System.AppDomain.CurrentDomain.BaseDirectory
        ProjectSubFolder = ProjectName
        LocalAppDataPath = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), ProjectName)
        System.IO.Directory.CreateDirectory(LocalAppDataPath)
    End Sub

    ''' <summary>
    ''' Reads the stored registration, has the licence server confirm it, and sets the trial
    ''' state. The first start's date is kept in the settings.
    ''' </summary>
    Public Sub GetID()
        Dim No, D As String
        Dim K As Integer

        ' Class.dat keeps the data folder; an empty or missing one becomes My Documents.
        If LocalUserDataPath = "" OrElse Not System.IO.Directory.Exists(LocalUserDataPath) Then
            LocalUserDataPath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        End If

        UserName = GetSetting(ProjectSubFolder, "User", "Name", "")
        No = GetSetting(ProjectSubFolder, "User", "No", "")
        K = LicenceServer.Refused
        If UserName <> "" And No <> "" Then K = LicenceServer.Confirm(UserName, No)
        RightUserF = K <> LicenceServer.Refused
        ServerF = K = LicenceServer.ServerLicence
        If Not RightUserF Then UserName = TrialName

        D = GetSetting(ProjectSubFolder, "User", "Start", "")
        If D = "" Then
            D = Format(Today, "yyyy/MM/dd")
            SaveSetting(ProjectSubFolder, "User", "Start", D)
        End If
        TrialLeft = TrialDays - CInt(DateDiff(DateInterval.Day, Date.ParseExact(D, "yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture), Today))

        UsableA = RightUserF
        UsableB = UsableA Or TrialLeft > 0
    End Sub

    ''' <summary>
    ''' 製品の登録: the registration is stored only when the licence server confirms it.
    ''' </summary>
    Public Sub InputProduct()
        Dim N, No As String
        N = InputBox("ユーザー名を入力してください。", "製品の登録")
        If N = "" Then Exit Sub
        No = InputBox("ライセンス番号を入力してください。", "製品の登録")
        If No = "" Then Exit Sub
        If LicenceServer.Confirm(N, No) = LicenceServer.Refused Then
            MsgOkE("製品の登録ができませんでした。" & vbCrLf & "体験版として引き続きご使用いただけます。")
            Exit Sub
        End If
        SaveSetting(ProjectSubFolder, "User", "Name", N)
        SaveSetting(ProjectSubFolder, "User", "No", No)
        GetID()
        MsgOkI("製品の登録が完了しました。")
    End Sub

    ''' <summary>
    ''' 製品の取消: removes the stored registration after a confirmation.
    ''' </summary>
    Public Sub InputRemoveNo()
        If Not RightUserF Then Exit Sub
        If MsgBox("製品の登録を取り消しますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, AppName) <> MsgBoxResult.Yes Then Exit Sub
        SaveSetting(ProjectSubFolder, "User", "Name", "")
        SaveSetting(ProjectSubFolder, "User", "No", "")
        GetID()
    End Sub

    Public Sub DisplayVersion()
        Dim T As String
        T = AppName & " Ver." & FileVer & vbCrLf & "製品ID " & ProductID & vbCrLf & vbCrLf
        If RightUserF Then
            T = T & UserName & " 様に登録されています。"
        ElseIf TrialLeft > 0 Then
            T = T & "体験版です。試用期間の残りは " & TrialLeft & " 日です。"
        Else
            T = T & "体験版です。試用期間は終了しました。"
        End If
        MsgOkI(T)
    End Sub

    ''' <summary>
    ''' Asks the update server (setting VerUp/Server) for the newest version. With StartF, only a
    ''' newer version is reported.
    ''' </summary>
    Public Sub VerUp(ByVal StartF As Boolean)
        Dim V As String
        Try
            Dim R As System.Net.WebRequest = System.Net.WebRequest.Create(GetSetting(ProjectSubFolder, "VerUp", "Server", VerUpServer) & "version.txt")
            R.Timeout = 10000
            Using S As New System.IO.StreamReader(R.GetResponse().GetResponseStream())
                V = Trim(S.ReadLine())
            End Using
        Catch
            If Not StartF Then MsgOkE("最新版の確認ができませんでした。" & vbCrLf & "インターネットへの接続を確認してください。")
            Exit Sub
        End Try
        If Val(V) > Val(FileVer) Then
            If MsgBox("新しいバージョン（Ver." & V & "）があります。" & vbCrLf & "ホームページを開きますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, AppName) = MsgBoxResult.Yes Then
                FormMain.mnuHomePage.PerformClick()
            End If
        ElseIf Not StartF Then
            MsgOkI("お使いのバージョン（Ver." & FileVer & "）が最新版です。")
        End If
    End Sub

    Public Sub StartVerUp()
        If FormMain.mnuHelpStartVerUp.Checked Then VerUp(True)
    End Sub

    ''' <summary>
    ''' Registers Ext as this program's file type for the current user, opened with the file's
    ''' path as the argument.
    ''' </summary>
    Public Sub CheckExt(ByVal Ext As String)
        Dim Cmd As String = """" & System.Reflection.Assembly.GetExecutingAssembly().Location & """ ""%1"""
        Using K As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Classes\" & ProjectName & ".Data\shell\open\command")
            If CStr(K.GetValue("")) = Cmd Then Exit Sub
            K.SetValue("", Cmd)
        End Using
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Classes\" & Ext).SetValue("", ProjectName & ".Data")
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Classes\" & ProjectName & ".Data").SetValue("", AppName & "ファイル")
    End Sub

End Module
