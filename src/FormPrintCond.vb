' Builds a print-settings dialog on top of shared module-level variables, then prints or previews
' the active data window with those settings. On load, the controls are filled from the shared
' settings, and MenuNo decides which frames and lists are enabled. Each print button calls
' GetOption, which wraps GetOption1. GetOption1 checks the choices, writes them back to the shared
' variables and sets OkF. Only when OkF is True does a button assign PageSetting to PrintDocument1
' and print. PrintDocument1's events then reset PageNo, pass each page's event args to
' PrinterObject and call SetPrint and PrintTTK until PageNo reaches PageN.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing

Friend Class FormPrintCond
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Number of rows in ListItem for MenuNo 4 and 6: seven WData rows plus NS names. GetOption1
    ''' reads that many selections back into PDF. It is set only in Load and stays 0 for the other
    ''' menus.
    ''' </summary>
    Dim NList As Integer

    Private Sub FormPrintCond_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        LoadForm(Me, Nothing)

        ' An MDI child must be active when the form opens. GetOption1 later casts that same child
        ' to FormData for MenuNo below 4 and for MenuNo 4 with style 0.
        Text = FormMain.ActiveMdiChild.Text & "印刷"

        'プリンタ名の設定
        If PrinterName Is Nothing Then
            ' PrinterName persists between openings and is filled from PrintDocument1's printer
            ' only the first time.
            PrinterName = PrintDocument1.PrinterSettings.PrinterName
        End If
        SetPrinterName(cmbPrinterName)
        ' With no printers listed, the dialog closes itself while still loading.
        If cmbPrinterName.Items.Count = 0 Then Close()

        'データスタイル
        Select Case PrintDataStyle
            ' Values other than 0, 1 and 2 leave all three style buttons unchecked here.
            Case 0
                Me.optStyleData.Checked = True
            Case 1
                Me.optStyleClass.Checked = True
            Case 2
                Me.optStyleAll.Checked = True
        End Select
        '部分印刷設定
        If AllPrintF = True Then
            optRangeAll.Checked = True
        Else
            optRangePart.Checked = True
        End If

        ' Everything starts disabled and each MenuNo branch enables only what it uses. MenuNo 5
        ' enables nothing, so only the header, orientation, margin and font settings remain
        ' usable.
        FrameStyle.Enabled = False
        FrameRange.Enabled = False
        ListClass.Enabled = False
        ListItem.Enabled = False

        btnPrinter.Enabled = True
        btnPreview.Enabled = True
        btnPrint.Enabled = True

        ListClass.Items.Clear()
        ListItem.Items.Clear()
        Select Case MenuNo
            Case Is < 4 '基本データ
                FrameRange.Enabled = True
            Case 4 'データシート
                FrameStyle.Enabled = True
                ' Class rows come from KName(i, 0). PKF is 1-based while list rows are 0-based,
                ' hence the i - 1.
                If NK > 0 Then
                    optStyleData.Enabled = True
                    optStyleClass.Enabled = True
                    optStyleAll.Enabled = True
                    If PrintDataStyle = 0 Then 'データスタイルなし
                        FrameRange.Enabled = True
                    Else
                        ListClass.Enabled = True
                    End If
                    For i = 1 To NK
                        ListClass.Items.Add(KName(i, 0))
                        ListClass.SetSelected(i - 1, PKF(i))
                    Next i
                Else
                    ' Without classes only the plain data style is possible. It is forced on so
                    ' that GetOption1 takes the row-range path.
                    optStyleData.Enabled = True
                    optStyleClass.Enabled = False
                    optStyleAll.Enabled = False
                    optStyleData.Checked = True
                    FrameRange.Enabled = True
                End If
                ListItem.Enabled = True
                For i = 1 To 7
                    ListItem.Items.Add(WData(i))
                Next i
                For i = 1 To NS
                    ListItem.Items.Add(SName(i, 0))
                Next i
                ' Example: NS = 3 gives NList = 10, so list rows 0 to 9 map to PDF(1) to PDF(10).
                NList = 7 + NS
                For i = 1 To NList
                    ListItem.SetSelected(i - 1, PDF(i))
                Next i
            Case 5
            Case 6
                FrameStyle.Enabled = True
                optStyleData.Enabled = False
                optStyleClass.Enabled = True
                optStyleAll.Enabled = True
                If PrintDataStyle = 0 Then
                    optStyleClass.Checked = True 'デフォルトはクラスリストを優先
                End If

                ListClass.Enabled = True
                ListItem.Enabled = True
                ' For MenuNo 6, printing, preview and the printer dialog are all gated by UsableA.
                btnPrinter.Enabled = UsableA
                btnPreview.Enabled = UsableA
                btnPrint.Enabled = UsableA

                ' Class rows here come from CName, with the selection stored in PCF rather than
                ' PKF.
                For i = 1 To NC
                    ListClass.Items.Add(CName(i, 0))
                    ListClass.SetSelected(i - 1, PCF(i))
                Next i
                For i = 1 To 7
                    ListItem.Items.Add(WData(i))
                Next i
                For i = 1 To NS
                    ListItem.Items.Add(SName(i, 0))
                Next i
                NList = 7 + NS
                For i = 1 To NList
                    ListItem.SetSelected(i - 1, PDF(i))
                Next i
            Case 7
                ListItem.Enabled = True
                ' Row 0 is the fixed entry and rows 1 to NS are names. PSF is therefore indexed
                ' from 0, unlike PDF and PKF, and GetOption1 reads it back over the same range.
                ListItem.Items.Add("性別")
                ListItem.SetSelected(0, PSF(0)) '0:性別
                For i = 1 To NS
                    ListItem.Items.Add(SName(i, 0))
                    ListItem.SetSelected(i, PSF(i))
                Next i
        End Select

        'ヘッダー
        txtTitle.Text = HTitle
        chkTitle.Checked = HTitleF
        chkName.Checked = HNameF
        chkDate.Checked = HDateF
        chkTime.Checked = HTimeF
        chkPage.Checked = HPageF

        If Landscape = True Then
            optLand.Checked = True
        Else
            optPort.Checked = True
        End If

        ' Margins are shown as text. They are checked on Leave and converted back with IVal in
        ' GetOption1.
        txtMarginTop.Text = CStr(MarginTopM)
        txtMarginBottom.Text = CStr(MarginBottomM)
        txtMarginLeft.Text = CStr(MarginLeftM)
        txtMarginRight.Text = CStr(MarginRightM)

        cmbPrinterName.[Select]()

    End Sub

    Private Sub FormPrintCond_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        If eventArgs.KeyCode = System.Windows.Forms.Keys.F1 Then
            ' F1 opens the help file at the printing topic, owned by FormMain.
            Call System.Windows.Forms.Help.ShowHelp(FormMain, HelpFile, System.Windows.Forms.HelpNavigator.Topic, "ファイル.htm#印刷")
        End If

    End Sub

    Private Sub FormPrintCond_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        ' Pairs with the LoadForm call at the start of Load.
        SaveForm(Me, Nothing)

    End Sub

    Private Sub cmbPrinterName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPrinterName.SelectedIndexChanged
        Dim itm As PaperSize

        ' Changing PrinterName changes which PaperSizes are reported, so the paper list is rebuilt
        ' on every printer change.
        Me.PrintDocument1.PrinterSettings.PrinterName = cmbPrinterName.Text

        '用紙サイズ一覧の取得
        cmbPaperSize.Items.Clear()
        '横を縦で表示するため「PaperName」をMemberに設定
        cmbPaperSize.DisplayMember = "PaperName"

        ' The PaperSize objects themselves are stored, which lets GetOption1 cast SelectedItem
        ' back to PaperSize. If several items match PaperKind, the last one stays selected.
        For Each itm In Me.PrintDocument1.PrinterSettings.PaperSizes
            'PaperSizeオブジェクトがAdd()される
            Me.cmbPaperSize.Items.Add(itm)
            '登録されている用紙
            ' CUPS reports most sizes with the kind Custom, so those are kept by their name.
            If itm.Kind.ToString = PaperKind Or itm.PaperName = PaperKind Then
                ' If nothing matches, FindStringExact returns -1 when the default name is missing
                ' too, and Math.Max turns that into the first item.
                Me.cmbPaperSize.SelectedIndex = Me.cmbPaperSize.Items.Count - 1
            End If
        Next itm
        'リストに該当する用紙がない場合
        If Me.cmbPaperSize.SelectedIndex < 0 Then
            ' If the saved kind is not in this printer's list, the printer's default size is used.
            Me.cmbPaperSize.SelectedIndex = Math.Max(0, Me.cmbPaperSize.FindStringExact(Me.PrintDocument1.PrinterSettings.DefaultPageSettings.PaperSize.PaperName))
        End If

    End Sub

    Private Sub optStyleData_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optStyleData.CheckedChanged

        ' Matches Load: the data style prints a row range, while the class styles print the chosen
        ' classes.
        If optStyleData.Checked Then
            FrameRange.Enabled = True
            ListClass.Enabled = False
        Else
            FrameRange.Enabled = False
            ListClass.Enabled = True
        End If

    End Sub

    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click

        ' GetOption shows a message for return codes 1 to 3. Every early return from GetOption1
        ' leaves OkF False, so nothing is printed.
        GetOption()

        If OkF = False Then Exit Sub

        Try
            ' OkF is checked again after the preview window closes, and the real print runs only
            ' if it is still True.
            PrintDocument1.DefaultPageSettings = PageSetting
            FormPreview.PrintPreviewControl1.Document = PrintDocument1
            FormPreview.ShowDialog()

            If OkF = False Then Exit Sub 'キャンセルボタンでの終了

            PrintDocument1.DefaultPageSettings = PageSetting
            PrintDialog1.Document = PrintDocument1
            PrintDocument1.Print()

            Me.Close()
        Catch
            ' Any error from preview or printing is shown as a message and the dialog stays open.
            MsgOkE(ErrorToString)
        End Try

    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click

        GetOption()
        If OkF Then
            ' Prints directly with the current printer and no dialog.
            PrintDocument1.DefaultPageSettings = PageSetting
            PrintDialog1.Document = PrintDocument1
            Try
                PrintDocument1.Print()

                Me.Close()
            Catch
                MsgOkE(ErrorToString)
            End Try
        End If
    End Sub

    Private Sub btnPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrinter.Click

        GetOption()

        If OkF Then
            PrintDocument1.DefaultPageSettings = PageSetting
            ' The system print dialog is shown with print-to-file disabled, and printing starts
            ' only if the user clicks OK.
            PrintDialog1.AllowPrintToFile = False
            PrintDialog1.Document = PrintDocument1
            If PrintDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                PrintDocument1.Print()
                Me.Close()
            End If
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

    Private Sub btnFont_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnFont.Click

        With FormMain.FontDialog1
            ' The shared font dialog is seeded with the current printer font, and the shared
            ' values change only on OK.
            .Font = New System.Drawing.Font(PrinterFontName, PrinterFontSize)
            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                PrinterFontName = .Font.Name
                PrinterFontSize = .Font.Size
            End If
        End With

    End Sub

    Private Sub btnTitleFont_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnTitleFont.Click

        With FormMain.FontDialog1
            .Font = New System.Drawing.Font(TitleFontName, TitleFontSize)
            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                TitleFontName = .Font.Name
                TitleFontSize = .Font.Size
            End If
        End With

    End Sub

    Private Sub txtMargin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMarginTop.Leave, txtMarginLeft.Leave, txtMarginRight.Leave, txtMarginBottom.Leave

        ' One handler serves all four margin boxes; the sender identifies which box lost focus.
        With CType(eventSender, System.Windows.Forms.TextBox)
            CheckTextLeave(.Text, 0, 100, 0)
        End With

    End Sub

    Private Sub GetOption()
        ' Codes: 1 means the row range is empty, 2 means no class is selected, 3 means no item is
        ' selected. A class overflow also returns 0, but it has already shown its own message and
        ' left OkF False.
        Select Case GetOption1()
            Case 1
                MsgOkE("印刷できるものはありません。")
            Case 2
                MsgOkE("印刷クラスを選択してください。")
            Case 3
                MsgOkE("印刷項目を選択してください。")
        End Select
    End Sub

    Private Function GetOption1() As Integer
        Dim i As Integer
        Dim j As Integer
        Dim S As String
        Dim d1 As FormData
        Dim d2 As FormData
        Dim KKF As Boolean
        Dim NCount() As Integer
        ' One counter per class, indexed like KName.
        ReDim NCount(MC)

        'データスタイル
        If optStyleData.Checked Then
            ' The style and the range choice are stored before validation, so they persist even
            ' when GetOption1 rejects the request.
            PrintDataStyle = 0
        ElseIf optStyleClass.Checked Then
            PrintDataStyle = 1
        Else
            PrintDataStyle = 2
        End If

        '部分印刷設定
        If optRangeAll.Checked = True Then
            AllPrintF = True
        Else
            AllPrintF = False
        End If

        OkF = False
        Select Case MenuNo
            Case Is < 4 '基本データ
                d1 = CType(FormMain.ActiveMdiChild, FormData)
                With d1
                    If AllPrintF = True Then
                        ' PA..PB is the row range. "All" means 1 to NE; a partial range comes from
                        ' the grid selection, clipped to NE. Example: NE = 20 with rows 18 to 25
                        ' selected gives PA = 18, PB = 20. With NE = 0 and "all", 1 > 0 returns 1.
                        PA = 1
                        PB = .NE
                    Else
                        GetSelectRows(.DataGridView1, PA, PB)
                        If PB > .NE Then PB = .NE
                    End If
                End With
                If PA > PB Then
                    Return 1
                End If
            Case 4
                'データスタイル
                If PrintDataStyle = 0 Then 'データスタイルなし
                    d2 = CType(FormMain.ActiveMdiChild, FormData)
                    With d2
                        If AllPrintF = True Then
                            PA = 1
                            PB = .NE
                        Else
                            GetSelectRows(.DataGridView1, PA, PB)
                            If PB > .NE Then PB = .NE
                        End If
                    End With
                    If PA > PB Then
                        Return 1
                    End If
                Else
                    'クラス選択
                    KKF = False
                    For i = 1 To NK
                        PKF(i) = ListClass.GetSelected(i - 1)
                        If PKF(i) Then KKF = True
                    Next i
                    If KKF = False Then
                        Return 2
                    End If
                    '最大クラス人数チェック
                    'クラスIDをカウント
                    For i = 1 To NNow
                        ' A student is counted for class j when StudD(i, pSeki) starts with
                        ' KName(j, 1). The first count above MN stops the check with a message and
                        ' returns 0 with OkF still False.
                        S = StudD(i, pSeki)
                        For j = 1 To NK
                            If Microsoft.VisualBasic.Left(S, Len(KName(j, 1))) = KName(j, 1) Then
                                NCount(j) = NCount(j) + 1
                                If NCount(j) > MN Then
                                    MsgOkE("クラス（" & KName(j, 0) & "）の人数が" & Str(MN) & "人を超えています。")
                                    Return 0
                                End If
                            End If
                        Next j
                    Next i
                End If

                '項目選択
                KKF = False
                ' Uses the NList set during Load, so rows and PDF entries stay aligned.
                For i = 1 To NList
                    PDF(i) = ListItem.GetSelected(i - 1)
                    If PDF(i) Then KKF = True
                Next i
                If KKF = False Then
                    Return 3
                End If
            Case 6
                'クラス選択
                KKF = False
                For i = 1 To NC
                    PCF(i) = ListClass.GetSelected(i - 1)
                    If PCF(i) Then KKF = True
                Next i
                If KKF = False Then
                    Return 2
                End If
                '項目選択
                KKF = False
                For i = 1 To NList
                    PDF(i) = ListItem.GetSelected(i - 1)
                    If PDF(i) Then KKF = True
                Next i
                If KKF = False Then
                    Return 3
                End If
            Case 7
                '項目選択
                KKF = False
                ' Reads rows 0 to NS into PSF(0) to PSF(NS), the layout built in Load.
                For i = 0 To NS
                    PSF(i) = ListItem.GetSelected(i)
                    If PSF(i) Then KKF = True
                Next i
                If KKF = False Then
                    Return 3
                End If
        End Select

        'ヘッダー
        HTitleF = chkTitle.Checked
        HNameF = chkName.Checked
        HDateF = chkDate.Checked
        HTimeF = chkTime.Checked
        HPageF = chkPage.Checked

        HTitle = txtTitle.Text

        ' Called after the header fields are stored.
        GetHeader()

        PrinterName = cmbPrinterName.Text
        ' PaperKind stores the kind name, or the paper name for Custom sizes, which is the form
        ' the matching in cmbPrinterName_SelectedIndexChanged compares against.
        PaperSize = DirectCast(cmbPaperSize.SelectedItem, PaperSize)
        PaperKind = PaperSize.Kind.ToString
        If PaperSize.Kind = System.Drawing.Printing.PaperKind.Custom Then PaperKind = PaperSize.PaperName

        If optLand.Checked = True Then
            Landscape = True
        Else
            Landscape = False
        End If

        MarginTopM = IVal(txtMarginTop.Text)
        MarginBottomM = IVal(txtMarginBottom.Text)
        MarginLeftM = IVal(txtMarginLeft.Text)
        MarginRightM = IVal(txtMarginRight.Text)
        ' Called after orientation and margins are stored. PageSetting is assigned to
        ' PrintDocument1 only after this returns.
        SetPage()

        OkF = True

        Return 0

    End Function

    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        If MenuNo < 4 Then
            ' KeisenF is False for MenuNo below 4 and True for all others.
            KeisenF = False
        Else
            KeisenF = True
        End If
        ' Runs at the start of every preview and every real print, so pagination always starts at
        ' page 1.
        PageNo = 1
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Dim PreviewF As Boolean
        ' PrinterObject receives this page's event args before SetPrint and PrintTTK run.
        PreviewF = CType(sender, PrintDocument).PrintController.IsPreview
        PrinterObject = e

        SetPrint(PrintDocument1, PreviewF)
        PrintTTK()

        ' PageN is the page count. Example: with PageN = 3, pages 1 and 2 request more pages and
        ' page 3 ends the job. In preview, FormPreview.SetPageN runs only after the last page.
        If PageNo < PageN Then
            PageNo = PageNo + 1
            e.HasMorePages = True
        Else
            e.HasMorePages = False
            If PreviewF Then
                FormPreview.SetPageN()
            End If
        End If

    End Sub

End Class
