' Main MDI window of the class-organizing program: on load it sets the shared colours, reads the
' settings file, creates the hidden student-data child windows and fills the name tables the menus
' use, and on close it saves those settings again. Each menu's enabled items are worked out afresh
' from shared state every time the menu drops down. Clicks are routed by the clicked item's Tag to
' module-level routines that hold the data. ActiveFormDataNo, kept current by a Layout handler on
' the MDI client, tells every handler which data window is in use (0 for none). Dialogs and
' QuerySaveData report through OkF, which is checked after each call before any work goes on.
Option Strict Off
Option Explicit On
Friend Class FormMain
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Names of undoable operations used to label the Undo and Redo items: slots 1 to 11 hold cell
    ''' and row edits, 21 to 25 class-table operations and 31 to 35 class-split operations. Every
    ''' other slot stays Nothing, so a label for such a number is just the bare menu text.
    ''' </summary>
    Private WA(40) As String

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Keys are only handled here while TextF is False. Every other key, and every key while
        ' TextF is True, returns False without the base call, so no menu shortcut is dispatched
        ' for it and the key stays with the focused control.
        If TextF = False Then
            Select Case keyData
                ' The range covers Ctrl with a letter and no other modifier: Ctrl+Shift+A is a
                ' larger Keys value than Ctrl+Z, so it falls outside.
                Case Keys.Control + Keys.A To Keys.Control + Keys.Z, Keys.Delete
                    ' Shortcuts fire menu items without the menu being opened, so the Edit items'
                    ' enabled states are recomputed first. Otherwise a shortcut could run against
                    ' a stale selection or clipboard state.
                    MenuEdit_DropDownOpening(New Object, New EventArgs())
                    Return MyBase.ProcessCmdKey(msg, keyData)
            End Select
        End If
        Return False
    End Function
    Private Sub FormMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim A As String
        Dim I As Integer

        '色設定
        CellForeColor = RGB(0, 0, 0)
        ' These colours are set before any child form is created, so every grid built afterwards
        ' picks them up.
        CellBackColor = RGB(255, 255, 255)
        HeaderForeColor = RGB(0, 0, 0)
        HeaderBackColor = RGB(&HDD, &HDD, &HDD)
        StudFixForeColor = RGB(255, 0, 0)
        LineColor = RGB(&H88, &H88, &H88)
        PosColor = RGB(0, 0, 255)
        MarkBackColor = RGB(255, 255, 0)
        PosBackColor = RGB(0, 255, 255)

        'パス設定
        GetAppPath()

        'ファイル設定読み込み
        LoadCond()

        'ユーザデータパス設定
        GetID()

        'ユーザメニュー設定
        SetUserMenu()

        'ランダムシード設定
        Randomize()

        'ファイルメニュー設定
        SetMenuFile()

        'スクリーン書体設定
        SetScreenFont()

        'ヘルプファイル設定
        HelpFile = System.IO.Path.Combine(SysPath, "Class.chm")

        ' Mono makes each new MDI child the active one as it is created, hidden or not, so the
        ' window the user works in got Deactivate and never Activated again. In front from the
        ' start, the new child takes the activation from no one; as it is first shown, the active
        ' child comes to the front again and gives the activation up as on Windows. Mono raises
        ' Activated only while the focus has not yet reached the child, so the active data window
        ' is also taken from the child in front, which the front changes lay out again.
        For Each C As Control In Controls
            ' Only the MdiClient hosts the child windows, so the handlers below are attached only
            ' to it.
            If TypeOf C Is MdiClient Then
                AddHandler C.ControlAdded, Sub(S As Object, E As ControlEventArgs)
                                               E.Control.BringToFront()
                                               ' Inside the lambda ActiveControl is the main
                                               ' form's, that is, the child that was active before
                                               ' this one was added.
                                               AddHandler CType(E.Control, Form).Load, Sub() If ActiveControl IsNot Nothing Then ActiveControl.BringToFront()
                                           End Sub
                ' Any child that is not a data window, or no child at all, gives 0. The Edit, File
                ' and toolbar handlers use 0 to mean that no grid is in use.
                AddHandler C.Layout, Sub() ActiveFormDataNo = If(TypeOf ActiveMdiChild Is FormData, CType(ActiveMdiChild, FormData).FormNo, 0)
            End If
        Next

        '背景子画面生成
        For I = 1 To NFormData
            ' Data windows are created up front but not shown; FormNo lets a window report its own
            ' slot, and slot 4 is the new-number table that later menu actions show.
            FormDataA(I) = New FormData
            FormDataA(I).FormNo = I
        Next

        'コピー貼り付け用配列設定
        LData(0) = 4
        LData(1) = LSeki
        LData(2) = LName
        LData(3) = LFuri
        LData(4) = LSei
        LData(5) = LMark
        LData(6) = LAux
        LData(7) = 6
        A = "学籍,生徒名,ふりがな,性別,成績,備考"
        For I = 1 To 6
            ' Each ReadStr call takes the next comma-separated name from A, so six calls fill
            ' slots 1 to 6 in list order.
            WData(I) = ReadStr(A)
            DataW(I) = WData(I)
        Next
        WData(7) = "新番"
        DataW(7) = "パターン"

        '作業内容名配列設定
        A = "入力,切り取り,貼り付け,下へ複写,削除,行切取削除,行挿入貼付,行順次挿入,行挿入,行削除,氏名配置"
        For I = 1 To 11
            WA(I) = ReadStr(A)
        Next
        A = "一括代入,一括引き抜き,パターン代入,パターン引き抜き,クラス交換"
        For I = 21 To 25
            WA(I) = ReadStr(A)
        Next
        A = "挿入,削除,交換,移動,クラス交換"
        For I = 31 To 35
            WA(I) = ReadStr(A)
        Next

        'メインタイトル設定
        SetMainCaption()

        'ツールバー表示メニュー
        mnuToolBar.Checked = ToolbarF
        Toolbar1.Visible = ToolbarF

        '移動方向表示メニュー
        KeyDirection = 3
        ' The direction item sits at index KeyDirection - 1 in the submenu and at KeyDirection + 6
        ' on the toolbar; with 3 these are item 2 and button 9. MenuKey_Click uses the same
        ' offsets.
        DirectCast(mnuDirection.DropDownItems(KeyDirection - 1), ToolStripMenuItem).Checked = True
        DirectCast(Toolbar1.Items(KeyDirection + 6), ToolStripButton).Checked = True

        '作業メニュー表示
        SetMenuDo()

        '全科目印刷フラグ設定
        AllPrintF = True

        WriteF = False
        SName(0, 0) = "性別"
        Sei(0) = "男"
        Sei(1) = "女"

        ' GetSetting returns a string, with "True" when no value was stored; with Option Strict
        ' Off it is converted to Boolean for Checked. mnuHelpStartVerUp_Click writes it back under
        ' the same keys.
        mnuHelpStartVerUp.Checked = GetSetting(ProjectSubFolder, "VerUp", "StartVerUpF", "True")
        StartVerUp()

        LoadForm(Me, Nothing)

        CheckExt(".csd")

        Dim commands() As String = System.Environment.GetCommandLineArgs()
        ' GetCommandLineArgs puts the program path at index 0, so a length of 2 means exactly one
        ' argument, which is opened as a data file. MenuNo is set to 1, the same as the Open menu
        ' sets.
        If commands.Length = 2 Then
            MenuNo = 1
            OpenFile(commands(1))
        End If

    End Sub

    Private Sub FormMain_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' QuerySaveData reports through OkF; a False result cancels the close, so FormClosed,
        ' which saves the settings, does not run.
        QuerySaveData()
        If OkF = False Then eventArgs.Cancel = True
    End Sub
    Private Sub FormMain_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        '設定保存
        SaveCond()

        SaveForm(Me, Nothing)

    End Sub

    Private Sub MenuFile_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFile.DropDownOpening
        Dim FName As String

        'フォーム設定取得
        GetForm()

        '印刷使用不能
        mnuPrint.Enabled = False

        '子フォームが開いていない時
        If ActiveMdiChild Is Nothing Then Exit Sub

        '印刷表示
        FName = ActiveMdiChild.Name
        ' Only data, pattern and the two class tables can be printed; any other child, and no
        ' child at all, leaves Print disabled.
        Select Case FName
            Case "FormData", "FormPat", "FormClassA", "FormClassB"
            Case Else
                Exit Sub
        End Select
        mnuPrint.Enabled = True

    End Sub
    Private Sub MenuEdit_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuEdit.DropDownOpening
        Dim F As FormData
        Dim FName As String
        Dim JAF As Boolean


        'フォームテキスト取得
        GetFormText()

        '作業メニューすべて
        mnuCut.Enabled = False
        mnuCopy.Enabled = False
        mnuAppend.Enabled = False
        mnuPaste.Enabled = False
        mnuDuplicate.Enabled = False
        mnuDelete.Enabled = False
        mnuLineCut.Enabled = False
        mnuLinePaste.Enabled = False
        mnuLineOrder.Enabled = False
        mnuLineInsert.Enabled = False
        mnuLineDelete.Enabled = False
        mnuArrangeName.Enabled = False
        mnuDirection.Enabled = False
        mnuClip.Enabled = False

        '生徒データのとき
        If 0 < ActiveFormDataNo Then
            F = FormDataA(ActiveFormDataNo)

            '生徒データ作業メニュー
            If F.WindowState <> FormWindowState.Minimized Then

                'セル選択
                GetSelectCells(F.DataGridView1, IA, JA, IB, JB)

                '基本作業メニュー
                mnuCut.Enabled = True
                mnuCopy.Enabled = True
                mnuDelete.Enabled = True
                ' Paste and append need text on the clipboard; an empty string counts as nothing
                ' to paste.
                If Len(My.Computer.Clipboard.GetText) > 0 Then
                    mnuAppend.Enabled = True
                    mnuPaste.Enabled = True
                End If

                ' Copy-down needs the selection to span more than one value of the first index, so
                ' IA must be less than IB.
                If IA < IB Then
                    mnuDuplicate.Enabled = True
                End If

                '行連続選択のとき
                If CheckSelectRow(F.DataGridView1) Then
                    mnuLineCut.Enabled = True
                    If Len(My.Computer.Clipboard.GetText) > 0 Then
                        mnuLinePaste.Enabled = True
                        mnuLineOrder.Enabled = True
                    End If
                    mnuLineInsert.Enabled = True
                    mnuLineDelete.Enabled = True
                End If

                '氏名配置
                If ActiveFormDataNo = 4 Then
                    ' The first = assigns and the others compare, so JAF is True only when both
                    ' ends of the selection are index 2; JA = 2 with JB = 3 gives False and leaves
                    ' name arranging disabled.
                    JAF = JA = 2 And JB = 2
                    If JAF Then
                        mnuArrangeName.Enabled = True
                    End If
                End If

                '移動方向
                mnuDirection.Enabled = True

            End If

            F = Nothing

            '表コピー
            mnuClip.Enabled = True


        ElseIf ActiveMdiChild Is Nothing Then

            Exit Sub
        Else

            ' Other windows are told apart by Name: FormClassA can always be copied, FormClassB
            ' only when UsableA is True, and any other child leaves all items disabled.
            FName = ActiveMdiChild.Name
            Select Case FName
                Case "FormClassA"
                    mnuClip.Enabled = True
                Case "FormClassB"
                    mnuClip.Enabled = UsableA
            End Select
        End If

    End Sub

    Private Sub MenuView_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuView.DropDownOpening

        'フォーム設定取得
        GetForm()

        '表示メニューすべて
        mnuClassA.Enabled = False
        mnuClassB.Enabled = False
        mnuDataRefer.Enabled = False
        mnuClassRefer.Enabled = False

        '本表表示メニュー
        If (NC > 0 And SenD(0, 0) > 0) Or CSN(0, 0, 0) > 0 Then
            mnuClassA.Enabled = True
        End If

        '本表、仮表表示メニュー
        If CSN(0, 0, 0) > 0 Or NB(0) > 0 Then
            mnuClassB.Enabled = True
        End If

        'クラス分け表がある
        If NB(0) > 0 Then
            mnuDataRefer.Enabled = True
            mnuClassRefer.Enabled = True
        End If


    End Sub
    Private Sub MenuMain_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuMain.DropDownOpening

        'フォーム設定取得
        GetForm()

        'クラス編成すべて
        mnuMakeNew.Enabled = False
        mnuMakeAuto.Enabled = False
        mnuDevideNew.Enabled = False
        mnuAdjustAverage.Enabled = False
        mnuSortStudent.Enabled = False
        mnuRenumber.Enabled = False
        mnuRemake.Enabled = False

        'クラス編成表がある時
        If CSN(0, 0, 0) > 0 Then
            mnuMakeNew.Enabled = True
        End If

        '自動作成使用可能
        If SenN(0) > CSN(0, 0, 0) Then
            mnuMakeAuto.Enabled = True
        End If

        'クラス分け表がある時
        If NB(0) > 0 Then
            mnuDevideNew.Enabled = True
            mnuAdjustAverage.Enabled = True
            mnuSortStudent.Enabled = True

            ' Renumbering needs both a class split and UsableA.
            mnuRenumber.Enabled = UsableA

            mnuRemake.Enabled = True
        End If

    End Sub
    Private Sub MenuTool_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuTool.DropDownOpening

        'フォーム設定取得
        GetForm()

    End Sub
    Private Sub MenuHelp_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuHelp.DropDownOpening
        'フォーム設定取得
        GetForm()

    End Sub
    ''' <summary>
    ''' GetForm pulls both the edit text and the grid data of the active data window; GetFormText
    ''' and GetFormData below each do one of the two steps.
    ''' </summary>
    Private Sub GetForm()
        If 0 < ActiveFormDataNo Then
            FormDataA(ActiveFormDataNo).GetText()
            GetData(ActiveFormDataNo)
        End If
    End Sub
    Private Sub GetFormText()
        If 0 < ActiveFormDataNo Then FormDataA(ActiveFormDataNo).GetText()
    End Sub
    Private Sub GetFormData()
        If 0 < ActiveFormDataNo Then
            GetData(ActiveFormDataNo)
        End If
    End Sub
    Private Sub MenuFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSaveRenamed.Click, mnuSave.Click, mnuPrint.Click, mnuOpen.Click, mnuFileName1.Click, mnuFileName2.Click, mnuFileName3.Click, mnuFileName4.Click, mnuFileName5.Click, mnuFileName6.Click, mnuFileName7.Click, mnuEnd.Click
        ' Each handled item is told apart by its Tag, which is converted to the case number used
        ' below.
        Dim Index As Integer = CInt(CType(eventSender, System.Windows.Forms.ToolStripMenuItem).Tag)
        Dim FName As String

        Select Case Index
            Case 1 '開く
                MenuNo = Index
                ' Unsaved data is dealt with before the file dialog opens; a cancel at either step
                ' leaves the current file untouched.
                QuerySaveData()
                If OkF = False Then Exit Sub
                FName = FileName
                InputOpenFileName(FName)
                If OkF = False Then Exit Sub
                OpenFile(FName)

            Case 4 '上書き保存
                OverWriteData()

            Case 5 '名前を付けて保存
                ' SetMainCaption follows so the title shows the new file name; a plain overwrite
                ' keeps its name and needs no update.
                InputSaveFileName(FileName)
                If OkF = False Then Exit Sub
                SaveData()
                SetMainCaption()

            Case 9 '印刷
                ' Each printable window sets MenuNo before FormPrintCond opens: a data window uses
                ' its FormNo after GetData pulls in its grid, the pattern window 7, and the class
                ' tables 5 and 6.
                FName = ActiveMdiChild.Name
                Select Case FName
                    Case "FormData"
                        MenuNo = CType(ActiveMdiChild, FormData).FormNo
                        GetData(MenuNo)
                        FormPrintCond.ShowDialog()
                    Case "FormPat"
                        MenuNo = 7
                        FormPrintCond.ShowDialog()
                    Case "FormClassA"
                        MenuNo = 5
                        FormPrintCond.ShowDialog()
                    Case "FormClassB"
                        MenuNo = 6
                        FormPrintCond.ShowDialog()
                End Select


            Case 11 To 17 'ファイル選択
                MenuNo = 1
                QuerySaveData()
                If OkF = False Then Exit Sub
                ' Recent-file items are 11 to 17, so 10 is subtracted to index UserFileName; an
                ' Index of 13 opens UserFileName(3).
                OpenFile(UserFileName(Index - 10))

            Case 19 '終了
                Me.Close()
        End Select

    End Sub
    Private Sub MenuDo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuReDo.Click, mnuUnDo.Click
        Dim Index As Integer = CInt(CType(eventSender, System.Windows.Forms.ToolStripMenuItem).Tag)

        Select Case Index
            Case 1 '元に戻す
                UnDo()
            Case 2 '繰り返す
                ReDo()
        End Select

    End Sub
    Private Sub MenuEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuLineOrder.Click, mnuLinePaste.Click, mnuLineInsert.Click, mnuLineDelete.Click, mnuLineCut.Click, mnuPaste.Click, mnuDuplicate.Click, mnuDelete.Click, mnuCut.Click, mnuCopy.Click, mnuArrangeName.Click, mnuAppend.Click
        Dim Index As Integer = CInt(CType(eventSender, System.Windows.Forms.ToolStripMenuItem).Tag)

        ' A shortcut key still reaches an item enabled for a data window that is no longer active.
        If ActiveFormDataNo = 0 Then Exit Sub
        EditDo(Index)
    End Sub

    Private Sub MenuKey_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuKeyRight.Click, mnuKeyDown.Click, mnuKeyStop.Click
        Dim Index As Integer = CInt(CType(eventSender, System.Windows.Forms.ToolStripMenuItem).Tag)

        ' The old direction is unchecked in both the submenu and the toolbar before KeyDirection
        ' changes, so exactly one item of each stays checked.
        DirectCast(mnuDirection.DropDownItems(KeyDirection - 1), ToolStripMenuItem).Checked = False
        DirectCast(Toolbar1.Items(KeyDirection + 6), ToolStripButton).Checked = False

        KeyDirection = Index

        DirectCast(mnuDirection.DropDownItems(KeyDirection - 1), ToolStripMenuItem).Checked = True
        DirectCast(Toolbar1.Items(KeyDirection + 6), ToolStripButton).Checked = True
    End Sub
    Private Sub MenuClip_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuClip.Click
        Dim FName As String = ActiveMdiChild.Name

        Select Case FName
            Case "FormData"
                ' Data windows are reached through their FormDataA slot, which here is
                ' ActiveFormDataNo.
                FormDataA(ActiveFormDataNo).ClipData()
            Case "FormClassA"
                FormClassA.ClipData()
            Case "FormClassB"
                FormClassB.ClipData()
        End Select
    End Sub

    Private Sub MenuD_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuStudent.Click, mnuSubject.Click, mnuNewClass.Click, mnuOldClass.Click, mnuClassRefer.Click, mnuClassB.Click, mnuClassA.Click, mnuDataRefer.Click
        Dim Index As Integer = CInt(CType(eventSender, System.Windows.Forms.ToolStripMenuItem).Tag)
        Dim I As Integer
        Dim A As String
        Dim FormDataRefer1 As FormDataRefer
        Dim FormClassRefer1 As FormClassRefer

        '生徒データ表示
        Select Case Index
            Case 1
                ShowForm(FormDataA(1))

            Case 2
                ShowForm(FormDataA(2))

            Case 3
                ShowForm(FormDataA(3))

            Case 4 '新番号
                ' The new-number window is refilled from the shared data only when it is already
                ' loaded, so a shown window does not keep stale values.
                If FormDataA(4).LoadF Then SetData(4)
                ShowForm(FormDataA(4))

            Case 5
                '本表表示
                If FormClassA.LoadF = False Then
                    If CSN(0, 0, 0) = 0 Then
                        CalcPatN()
                    Else
                        ArrangeData()
                    End If
                End If
                ShowForm(FormClassA)

            Case 6
                If FormClassB.LoadF = False Then
                    ' The class split is built only if none exists yet (NB(0) = 0); otherwise only
                    ' the averages are recomputed.
                    If NB(0) = 0 Then

                        '作成条件入力
                        A = ""
                        If Not UsableB Then
                            MsgOkI("試用期間を過ぎたため、クラス分け表の作成はできません。")
                            Exit Sub
                        End If
                        For I = 1 To NC
                            ' One message line is added for each class whose count CSN(0, I, 0)
                            ' exceeds MN; with MN = 40 a class of 42 adds a line, and any line
                            ' aborts the build.
                            If MN < CSN(0, I, 0) Then
                                A = A & "クラス編成表において " & CName(I, 0) & " の人数が " & MN.ToString & " 人を超えています。" & vbCrLf
                            End If
                        Next
                        If Len(A) > 0 Then
                            MsgOkE(A)
                            Exit Sub
                        End If

                        ' The split is built only after the sort conditions are accepted:
                        ' MakeClass, then SortStud on the result, then ResetDo to clear the undo
                        ' record.
                        FormSortCond.ShowDialog()
                        If OkF = False Then Exit Sub
                        MakeClass()
                        SortStud()
                        ResetDo()
                        MakedClassBF = True
                    Else
                        CalcAve()
                    End If
                End If
                ShowForm(FormClassB)

            Case 7
                If Not UsableA Then MsgOkI("体験版のため、先頭10人までの表示となります。")

                FormDataRefer1 = FormDataRefer
                ' The reference windows are restored from minimized before Show and Activate, so
                ' the user sees them.
                If FormDataRefer1.WindowState = FormWindowState.Minimized Then FormDataRefer1.WindowState = FormWindowState.Normal
                FormDataRefer1.Show()
                FormDataRefer1.Activate()
                FormDataRefer1 = Nothing

            Case 8
                FormClassRefer1 = FormClassRefer
                If FormClassRefer1.WindowState = FormWindowState.Minimized Then FormClassRefer1.WindowState = FormWindowState.Normal
                FormClassRefer1.Show()
                FormClassRefer1.Activate()
                FormClassRefer1 = Nothing
        End Select
    End Sub
    Private Sub MenuM_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSortStudent.Click, mnuRenumber.Click, mnuRemake.Click, mnuMakeNew.Click, mnuMakeAuto.Click, mnuDevideNew.Click, mnuAdjustAverage.Click
        Dim Index As Integer = CInt(CType(eventSender, System.Windows.Forms.ToolStripMenuItem).Tag)

        Select Case Index
            Case 1 'クラス編成表の初期化
                QuerySaveData()
                If OkF = False Then Exit Sub
                ' Clearing the class table also clears the class split and closes every window
                ' built from them; WriteF = True marks the data as changed.
                Array.Clear(CSN, 0, CSN.Length)
                NP = 0
                NX = 0
                ClearClass()
                ResetDo()
                FormClassA.Close()
                FormClassB.Close()
                FormDataRefer.Close()
                FormClassRefer.Close()
                MakedClassBF = False
                WriteF = True
            Case 2 'クラス編成表の自動作成
                QuerySaveData()
                If OkF = False Then Exit Sub

                ' Automatic making works on the main table's data, so it is prepared the same way
                ' as when the table is shown from the View menu.
                If Not FormClassA.LoadF Then
                    If CSN(0, 0, 0) = 0 Then
                        CalcPatN()
                    Else
                        ArrangeData()
                    End If
                End If

                MakeAuto()
                ResetDo()
                ' Closing before ShowForm makes the table window build itself again from the new
                ' members.
                FormClassA.Close()
                ShowForm(FormClassA)
                WriteF = True

            Case 4 'クラス分け表の初期化
                QuerySaveData()
                If OkF = False Then Exit Sub
                ClearClass()
                ResetDo()
                FormClassB.Close()
                FormDataRefer.Close()
                FormClassRefer.Close()
                MakedClassBF = False
                WriteF = True

            Case 5 '平均点の調整
                QuerySaveData()
                If OkF = False Then Exit Sub

                Adjust()

                ResetDo()
                FormDataRefer.Close()
                FormClassRefer.Close()
                ' A loaded split window is restarted so it shows the adjusted data; the reference
                ' windows are closed rather than refreshed.
                If FormClassB.LoadF Then FormClassB.StartForm()
                ShowForm(FormClassB)

            Case 6 '生徒の並べ替え
                FormSortCond.ShowDialog()
                If OkF = False Then Exit Sub

                SortStud()

                ResetDo()
                FormDataRefer.Close()
                FormClassRefer.Close()
                If FormClassB.LoadF Then FormClassB.StartForm()
                ShowForm(FormClassB)

            Case 8 '新番号の割付
                SetNewNo()

                ResetDo()

                ShowForm(FormDataA(4))

            Case 9 'クラス編成表の再構築
                QuerySaveData()
                If OkF = False Then Exit Sub

                ReMakeClassA()

                ResetDo()
                FormClassA.Close()
                ShowForm(FormClassA)

        End Select
    End Sub
    Private Sub MenuTool_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuToolBar.Click, mnuSetFont.Click, mnuSetClassB.Click
        Dim Index As Integer = CInt(CType(eventSender, System.Windows.Forms.ToolStripMenuItem).Tag)

        Dim F As FontDialog

        Select Case Index
            Case 1  '画面フォントの設定
                F = FontDialog1
                F.Font = ScreenFont
                ' A cancelled dialog does nothing; the font is only rebuilt and the windows only
                ' refreshed when the name or the size has changed.
                If Not F.ShowDialog() = DialogResult.OK Then
                Else
                    If (ScreenFontName <> F.Font.Name) Or (ScreenFontSize <> F.Font.Size) Then
                        ScreenFontName = F.Font.Name
                        ScreenFontSize = F.Font.Size
                        SetScreenFont()
                        RefreshFormAll()
                    End If
                End If
                F = Nothing


            Case 2  'クラス分け表の設定
                FormSetClassB.ShowDialog()

            Case 3 'ツールバーの表示
                ' The flag is toggled, then the menu check and the toolbar follow it; SaveCond
                ' stores it on exit.
                If ToolbarF Then ToolbarF = False Else ToolbarF = True
                mnuToolBar.Checked = ToolbarF
                Toolbar1.Visible = ToolbarF

        End Select
    End Sub
    Private Sub MenuHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuHelp.Click
        System.Windows.Forms.Help.ShowHelp(Me, HelpFile, System.Windows.Forms.HelpNavigator.Topic)
    End Sub
    Private Sub MenuHomePage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuHomePage.Click
        Dim Url As String = "http://www.vendor-homepage.example/"
        ' Mono no longer hands a URL to the system's opener by itself.
        If Type.GetType("Mono.Runtime") Is Nothing Then Process.Start(Url) Else Process.Start("xdg-open", Url)
    End Sub
    Private Sub mnuHelpVersion_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuVersion.Click
        DisplayVersion()
    End Sub
    Private Sub mnuHelpVerUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHelpVerUp.Click
        VerUp(False)
    End Sub
    Private Sub mnuHelpStartVerUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHelpStartVerUp.Click
        If mnuHelpStartVerUp.Checked Then
            mnuHelpStartVerUp.Checked = False
        Else
            mnuHelpStartVerUp.Checked = True
        End If
        ' The choice is stored at once, so the next start reads it in FormMain_Load before
        ' StartVerUp runs.
        SaveSetting(ProjectSubFolder, "VerUp", "StartVerUpF", mnuHelpStartVerUp.Checked)
    End Sub
    Private Sub mnuHelpResist_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuHelpResist.Click
        ' Registration can change the user's state, so the title and the help menu are rebuilt
        ' afterwards; removal below does the same.
        InputProduct()

        'メインタイトル表示
        SetMainCaption()

        'ユーザーメニュー設定
        SetUserMenu()

    End Sub
    Private Sub mnuHelpRemove_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuHelpRemove.Click
        InputRemoveNo()

        'メインタイトル表示
        SetMainCaption()

        'ユーザーメニュー設定
        SetUserMenu()


    End Sub
    Private Sub SetUserMenu()

        ' On a server all five update and registration items are hidden; otherwise exactly one of
        ' register and remove shows, chosen by RightUserF.
        If ServerF Then
            'サーバならば不使用
            mnuHelpVerUp.Visible = False
            mnuHelpStartVerUp.Visible = False
            mnuHelpSepa2.Visible = False
            mnuHelpResist.Visible = False
            mnuHelpRemove.Visible = False

        Else
            mnuHelpResist.Visible = Not RightUserF
            mnuHelpRemove.Visible = RightUserF
        End If
    End Sub

    Private Sub Toolbar1_ButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsbSave.Click, tsbPrint.Click, tsbUnDo.Click, tsbStop.Click, tsbRight.Click, tsbReDo.Click, tsbDown.Click
        ' Toolbar buttons carry their own Tag numbers, 1 to 7, and most reuse the menu handlers.
        Dim Index As Integer = CInt(CType(eventSender, System.Windows.Forms.ToolStripButton).Tag)

        'フォーム設定取得
        GetFormText()

        Select Case Index
            Case 1 '上書き保存
                GetFormData()
                OverWriteData()
            Case 2 '印刷

                GetFormData()
                If ActiveMdiChild Is Nothing Then
                    MsgOkE("印刷できるものはありません。")
                Else
                    ' Print reuses the File menu handler with mnuPrint as the sender, so the same
                    ' window checks and MenuNo values apply.
                    MenuFile_Click(mnuPrint, New System.EventArgs())
                End If

            Case 3 '元に戻す
                UnDo()
            Case 4 '繰り返す
                ReDo()
            Case 5 '移動方向右
                MenuKey_Click(mnuKeyRight, New System.EventArgs())
            Case 6 '移動方向下
                MenuKey_Click(mnuKeyDown, New System.EventArgs())
            Case 7 '移動方向停止
                MenuKey_Click(mnuKeyStop, New System.EventArgs())
        End Select
    End Sub
    'ファイルを開く
    Private Sub OpenFile(ByVal Name As String)
        ' A refused open leaves the data in memory with the name of its own file.
        Dim OldName As String = FileName
        ' LoadData reads the file named by FileName, so the name is set before the call and put
        ' back when OkF comes back False.
        FileName = Name
        LoadData()
        If OkF = False Then FileName = OldName : Exit Sub

        'メインタイトル設定
        SetMainCaption()

        '画面表示
        SetDataAll()
        ' Windows built from the old data are closed, then the most advanced table the file holds
        ' is shown: the class split, else the main table, else the new-number data window if NNow
        ' is above 0.
        FormClassA.Close()
        FormClassB.Close()
        FormDataRefer.Close()
        FormClassRefer.Close()
        If NB(0) > 0 Then
            ShowForm(FormClassB)
        ElseIf CSN(0, 0, 0) > 0 Then
            ShowForm(FormClassA)
        ElseIf NNow > 0 Then
            ShowForm(FormDataA(4))
        End If
    End Sub

    ''' <summary>
    ''' Returns the text before the first "(", or all of A when there is none; InStr is 1-based, so
    ''' "abc(d" gives B = 4 and "abc". A "(" in first place gives an empty string.
    ''' </summary>
    Private Function GetTitle(ByRef A As String) As String
        Dim B As Integer

        B = InStr(A, "(")
        If B = 0 Then
            GetTitle = A
        Else
            GetTitle = A.Substring(0, B - 1)
        End If
    End Function

    Private Sub SaveCond()
        Dim FileName As String
        Dim I As Integer

        FileName = System.IO.Path.Combine(LocalAppDataPath, "Class.dat")

        ' Nothing is written unless LoadCond has run, so defaults are never stored over a file
        ' that was not read.
        If LoadIniF = False Then Exit Sub

        Try
            swOpen(FileName, False)
            ' The write order must match LoadCond's read order item for item; the leading version
            ' string lets LoadCond tell whether the last two values are present.
            swWriteData("5.06")
            swWriteData(LocalUserDataPath)
            swWriteData(ToolbarF)
            swWriteData(ScreenFontName)
            swWriteData(ScreenFontSize)
            swWriteData(TitleFontName)
            swWriteData(TitleFontSize)
            swWriteData(PrinterFontName)
            swWriteData(PrinterFontSize)
            swWriteData(PaperKind)
            swWriteData(Landscape)
            swWriteData(MarginTopM)
            swWriteData(MarginBottomM)
            swWriteData(MarginLeftM)
            swWriteData(MarginRightM)

            swWriteData(NFile)
            For I = 1 To NFile
                swWriteData(UserFileName(I))
            Next
            swWriteData(LenName)
            swWriteData(LenAux)

            swClose()
        Catch
            swClose()
        End Try
    End Sub

    Private Sub LoadCond()
        Dim Ver As String
        Dim FileName As String
        Dim I As Integer

        FileName = System.IO.Path.Combine(LocalAppDataPath, "Class.dat")

        Ver = ""
        Try
            srOpen(FileName)

            ' Values are read in the order SaveCond writes them.
            srReadData(Ver)
            srReadData(LocalUserDataPath)
            srReadData(ToolbarF)
            srReadData(ScreenFontName)
            srReadData(ScreenFontSize)
            srReadData(TitleFontName)
            srReadData(TitleFontSize)
            srReadData(PrinterFontName)
            srReadData(PrinterFontSize)
            srReadData(PaperKind)
            srReadData(Landscape)
            srReadData(MarginTopM)
            srReadData(MarginBottomM)
            srReadData(MarginLeftM)
            srReadData(MarginRightM)

            srReadData(NFile)
            For I = 1 To NFile
                srReadData(UserFileName(I))
            Next
            ' LenName and LenAux are read only when the stored version string compares as "5.06"
            ' or above; otherwise they keep their current values.
            If Ver >= "5.06" Then
                srReadData(LenName)
                srReadData(LenAux)
            End If

            srClose()
        Catch
            ' Any read error, such as a missing file, replaces all settings with the defaults,
            ' including values already read before the failure.
            srClose()
            SetIni()
        End Try

        ' Set after either path, which allows SaveCond to write at close.
        LoadIniF = True
    End Sub

    Private Sub SetIni()
        ToolbarF = True
        ScreenFontName = "ＭＳ ゴシック"
        ScreenFontSize = 9
        TitleFontName = "ＭＳ ゴシック"
        TitleFontSize = 12
        PrinterFontName = "ＭＳ 明朝"
        PrinterFontSize = 9
        PaperKind = "B4"
        Landscape = False
        MarginTopM = 10
        MarginBottomM = 10
        MarginLeftM = 10
        MarginRightM = 10
        NFile = 1
        ' By default the recent-file list holds one entry, the sample file in SysPath.
        UserFileName(1) = System.IO.Path.Combine(SysPath, "Sample.csd")
        LenName = 14
        LenAux = 2
    End Sub

    Public Sub SetMenuFile()
        Dim A As String
        Dim J As Integer

        If NFile <= 0 Then Exit Sub

        For J = 1 To NFile
            ' Recent-file items begin at index 7 of the File menu, so file J is item 6 + J.
            With MenuFile.DropDownItems(6 + J)
                A = UserFileName(J)
                ' Str puts a sign space before a number, so Str(1) gives " 1" and Mid from 2
                ' strips it; with the leading & the digit becomes the mnemonic, giving "&1 " and
                ' the file name.
                .Text = "&" + Mid(Str(J), 2) + " " + System.IO.Path.GetFileName(A)
                .ToolTipText = A
                .Visible = True
            End With
        Next

        mnuFileSepa4.Visible = True
    End Sub
    Public Sub SetMenuDo()
        Dim No As Integer

        ' DoMenu holds one entry per undo slot: a positive number marks an operation that can be
        ' undone, a negative one an operation that can be redone, and both index WA by their size.
        No = DoMenu(DoIndex)

        'アンドウは正の値
        If 0 < No Then
            mnuUnDo.Enabled = True
            mnuUnDo.Text = "元に戻す(&U)" + WA(No)
            tsbUnDo.Enabled = True
        Else
            mnuUnDo.Enabled = False
            mnuUnDo.Text = "元に戻す(&U)"
            tsbUnDo.Enabled = False
        End If

        'リドゥは負の値
        No = DoIndex + 1
        If No > DoMax Then No = 0
        No = DoMenu(No)

        If No < 0 Then
            mnuReDo.Enabled = True
            mnuReDo.Text = "繰り返す(&R)" + WA(-No)
            tsbReDo.Enabled = True
        Else
            mnuReDo.Enabled = False
            mnuReDo.Text = "繰り返す(&R)"
            tsbReDo.Enabled = False
        End If
    End Sub

    Private Sub SetScreenFont()

        ' If the font cannot be created, ScreenFont keeps its previous value and the sizes below
        ' are measured from it.
        Try
            ScreenFont = New System.Drawing.Font(ScreenFontName, ScreenFontSize)
        Catch ex As System.Exception
        End Try

        CharHeight = ScreenFont.Height + 5
        Using G As Graphics = Me.CreateGraphics
            ' Measuring "AA" minus "A" cancels the padding MeasureString adds, leaving the width
            ' of one character; widths of 20 and 13 give 7.
            CharWidth = G.MeasureString("AA", ScreenFont).Width - G.MeasureString("A", ScreenFont).Width
        End Using
        LineLeft = 0
        LineTop = 0
        CharLeft = -CharWidth
        CharTop = 3
    End Sub
    Private Sub RefreshFormAll()
        Dim I As Integer


        For I = 1 To NFormData
            ' Only loaded windows are updated; class tables redraw through their own RefreshForm.
            If FormDataA(I).LoadF Then
                FormDataA(I).Text1.Font = ScreenFont
                FormDataA(I).DataGridView1.Font = ScreenFont
                SetDGVHeight(FormDataA(I).DataGridView1)
            End If
        Next

        If FormClassA.LoadF Then
            FormClassA.RefreshForm()
        End If

        If FormPat.LoadF Then
            FormPat.DataGridView1.Font = ScreenFont
            SetDGVHeight(FormPat.DataGridView1)
        End If

        If FormClassB.LoadF Then
            FormClassB.RefreshForm()
        End If

    End Sub
    Private Sub SetDGVHeight(ByRef dgv As System.Windows.Forms.DataGridView)
        Dim I As Integer
        Dim R As Integer
        Dim H As Integer

        With dgv
            ' Row height is the font height plus 6, so a font 12 high gives 18; it is applied to
            ' the header, to the template for new rows and to every existing row.
            H = .Font.Height + 6
            R = dgv.RowCount
            .ColumnHeadersHeight = H
            .RowTemplate.Height = H
            For I = 1 To R
                .Rows(I - 1).Height = H
            Next
        End With
    End Sub
End Class
