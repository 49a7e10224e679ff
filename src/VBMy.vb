' Holds the program's shared state as public module-level globals: size limits, student and class
' tables, print layout, colours, and a table of Do entries. Also provides the helpers that act on
' that state. Results pass between routines through OkF: each file dialog sets it, and
' QuerySaveData and OverWriteData read it to decide whether to continue. InputSaveFileName,
' OverWriteData and SetMainCaption all read or write FileName and LocalUserDataPath. GraphicsA and
' the character metrics must be assigned before PrintD or FillBox is called, because both draw
' onto GraphicsA.
Option Strict Off
Option Explicit On
Imports VB=Microsoft.VisualBasic
Imports System.Drawing.Printing

Module VBMy
	
	' クラス番管理モジュール
	
	'-------------------------------------------------------------------------------
	
	Public Const AppName As String = "クラス番"
	Public Const FileVer As String = "5.06"
	Public Const VerMajor As String = "5"
	
	Public Const ProjectName As String = "Kurasuban"
	Public Const ProductID As String = "0405-3085"
	
	Public Const ProjectNo As Integer = 4
	
	Public Const MC As Integer = 20 ' クラス数
	Public Const MN As Integer = 50 ' 学年、並び最大人数
	Public Const MS As Integer = 50 ' 科目の最大数
	Public Const MNow As Integer = 1000 ' 児童数最大
	Public Const MP As Integer = 1000
	Public Const MD As Integer = 7
	Public Const MU As Integer = 3 ' 次学年の分ける人数
	
	Public Const FixBase As Integer = 10000
	
	Public Const LenC As Integer = 4 ' クラス番号の桁数(1000)
	Public Const LenS As Integer = 8 ' 学籍番号の桁数(12345678)
	
	Public Const LSeki As Integer = 6 ' 出席番号の文字数
	Public Const LName As Integer = 14 ' 児童名の文字数
	Public Const LFuri As Integer = 20 ' フリガナの文字数
	Public Const LSei As Integer = 4 ' 性別の文字数
	Public Const LMark As Integer = 6 ' マークの文字数
	Public Const LAux As Integer = 4 ' 備考の文字数
	
	Public Const NFormData As Integer = 4 ' フォーム数
	
	Public ActiveFormDataNo As Integer ' 現在、編集中のフォーム設定
	''' <summary>
	''' VB array bounds are inclusive, so NFormData = 4 gives five slots, indices 0 to 4. The same
	''' rule applies to every array here, e.g. KName(MC, 1) is 21 by 2.
	''' </summary>
	Public FormDataA(NFormData) As FormData ' フォームデータ
	
	Public KName(MC, 1) As String ' クラスの名前
	Public CName(MC, 1) As String ' クラスの省略名称用
	Public SName(MS, 2) As String ' 科目の名前と単位を記録
	Public StudD(MNow, MD) As String ' 児童データを記録
    Public StudAve(MNow) As Integer
    Public StudPat(MNow) As Integer
	Public SenD(MNow, MS) As Integer ' クラスの順位
	Public SenN(MNow) As Integer ' 科目の人数
	Public UpStudPos(MNow) As Integer ' 次学年分けの場合のの順位
    Public Pat(MNow) As String
    Public PatN(MNow) As Integer

	' 以下、ワーク用

	Public CPN(MC, MNow) As Integer ' 各クラスの名簿順位ごとの人数
	Public CSN(2, MC, MS) As Integer ' －３：学年集計 －１：単クラス集計 １〜２０：各クラスの集計
	Public RSN(2, MS) As Integer ' クラスでの人数
	Public Sei(1) As String ' 男女
	Public AT(MC) As Integer ' 低位の総数
	Public AN(MC) As Integer ' 並び順位の事なる数
	Public CH(MC) As Integer ' 学年順位の事なる数
	Public NB(MC) As Integer ' クラスの人数
	Public StudI(MC, MN) As Integer ' 個人番号から出席番号への変換
	Public DataW(MD) As String
    Public SortU(3) As Integer
	Public SortV(3) As Integer
	Public LData(MD) As Integer
	Public WData(MD) As String
	Public PKF(MC) As Boolean
	Public PCF(MC) As Boolean
	Public PDF(57) As Boolean
	Public PSF(MS) As Boolean
	
	Public NX As Integer ' 学年数
	Public NT As Integer ' データ数
	Public NS As Integer
	Public NC As Integer
	Public NK As Integer
	Public NP As Integer
	Public NNow As Integer
	Public NU As Integer ' 上のクラスの児童数
	Public NUpStud As Integer ' 上のクラスの分けられる児童数

    Public PatM As Integer ' パターン数
    Public PSeiF, POldF As Boolean
    Public PFuriF, PMarkF As Boolean

    ''' <summary>
    ''' These indices run from 0 to 7. That range matches MD, the upper bound of StudD's second
    ''' dimension and of DataW, LData and WData, so pNewNo is the last slot.
    ''' </summary>
    Public Const pKana As Integer = 0
    Public Const pSeki As Integer = 1
    Public Const pName As Integer = 2
    Public Const pFuri As Integer = 3
    Public Const pSei As Integer = 4
    Public Const pMark As Integer = 5
    Public Const pAux As Integer = 6
    Public Const pNewNo As Integer = 7 ' Name 本来ではなく

    ''' <summary>
    ''' UserFileName uses slots 1 to MFile in SetFileName. Slot 0 is never written there.
    ''' </summary>
    Public Const MFile As Integer = 7 'MFile

	'データコード　　*****************************************************
	Public Const pDataK As Integer = 1 ' 科目データ
	Public Const pDataC As Integer = 2 ' 児童データ（クラス専用） クラス番はクラスデータの一番上
	Public Const pDataS As Integer = 3 ' クラス一覧データ
	Public Const pDataD As Integer = 4 ' 番号変更データ
	Public Const pTableA As Integer = 5 ' 成績表（科目ごとに順位、A、Bと４分類）
	Public Const pTableB As Integer = 6
	Public Const pPat As Integer = 7 ' クラス分けのパターン
	''' <summary>
	''' The negative codes stay distinct from the positive data codes 1 to 7 above.
	''' </summary>
	Public Const pClassA As Integer = -1 ' クラス分けのパターン
	Public Const pClassB As Integer = -2 ' クラス分けのパターン
	Public Const pRefer As Integer = -3 ' クラス分けのパターン
	
	'全体の変数
	
	Public ACol As Integer ' 出席番号列
	Public BCol As Integer ' 名簿番号列
	Public ARow As Integer ' 出席番号列
	Public BRow As Integer ' 名簿番号列
	
	'印刷
	Public BitMapA As System.Drawing.Bitmap
	Public GraphicsA As System.Drawing.Graphics
	Public PrinterObject As System.Drawing.Printing.PrintPageEventArgs
	Public mySolidBrush As System.Drawing.SolidBrush
	Public myPen As System.Drawing.Pen
	
    Public PrintDataStyle As Integer = 1
    Public PageSetting As New System.Drawing.Printing.PageSettings ' ページの設定
    ''' <summary>
    ''' PrintD always draws with this font, whatever the target of GraphicsA.
    ''' </summary>
    Public ScreenFont As New System.Drawing.Font("ＭＳ ゴシック", 9)

	Public CharWidth As Integer ' 文字のドット数（横）
	Public CharHeight As Integer '        （縦）
	Public CharLeft As Integer
	Public LineLeft As Integer
	Public LineTop As Integer
	Public CharTop As Integer
	Public PrinterName As String ' プリンター名
	Public PaperSize As System.Drawing.Printing.PaperSize ' 用紙サイズ
	Public PrinterPaperSize As Integer
	Public PrinterOrientation As Integer
	Public PaperKind As String
	Public Landscape As Boolean
	
	Public MarginTopM, MarginBottomM, MarginLeftM, MarginRightM As Integer ' ミリーメートル
	Public MarginTop, MarginBottom, MarginLeft, MarginRight, MarginHead As Single ' インチ値
	Public PrintCharW, PrintCharH As Single
	Public PrintRowN, PrintColN As Integer ' 行、列数
	
	Public ScreenFontName, PrinterFontName, TitleFontName As String
	Public ScreenFontSize, PrinterFontSize, TitleFontSize, TitleHeight As Single
	
	' ヘッダー：フッター変数
	
    Public HTimeF, HNameF, HTitleF, HDateF, HPageF, HeaderF As Boolean
	Public PageN, PageNo As Integer
	Public HTitle, HText As String
	
	Public KeisenF As Boolean
    Public KomaLenF As Integer
	
	Public ClipT As String
	Public ClipCN As Integer
	Public ClipRN As Integer
	Public NFile As Integer ' 記録数
	Public UserFileName(MFile) As String ' 記録
    Public IA, IB As Integer
    Public JA, JB As Integer

	Public MenuNo As Integer
    Public PA, PB As Integer

	' 色設定
	Public CellForeColor As Integer
	Public CellBackColor As Integer
	Public HeaderForeColor As Integer
	Public HeaderBackColor As Integer

	Public StudFixForeColor As Integer
	Public LineColor As Integer
	Public PosColor As Integer
	Public MarkBackColor As Integer
	Public PosBackColor As Integer
	
	' Do命令表
	
	Public Const DoMax As Integer = 100
    Public DoIndex As Integer
    Public DoMenu(DoMax) As Integer
	Public DoIS(DoMax), DoIE(DoMax) As Integer
	Public DoJS(DoMax), DoJE(DoMax) As Integer
	Public DoA(DoMax), DoB(DoMax) As String
    Public DoFormNo(DoMax) As Integer
    Public DoTopRow(DoMax), DoLeftCol(DoMax) As Integer
    Public DoRowF(DoMax) As Boolean
	
	Public KeyDirection As Integer ' キーの方向
	
    Public Const NoPrint As String = "印刷できるものはありません。"
    Public Const ErrPrinter As String = "プリンターを接続し、プリンターの設定を行ってください。"
	
    ''' <summary>
    ''' Callers read this right after a dialog or QuerySaveData returns, so it must be set on every
    ''' path of those routines.
    ''' </summary>
    Public OkF As Boolean ' ／Cancelが押された場合Falece
    Public CancelF As Boolean
    Public WriteF As Boolean
    Public ToolbarF As Boolean
    Public AllPrintF As Boolean
    Public LenName As Integer = 14
    Public LenAux As Integer = 2
    Public MakedClassBF As Boolean = False

    Public FileName As String ' 成績ファイル名
	Public Const DotX1 As Integer = 1, DotX2 As Integer = 2, DotX5 As Integer = 5, DotX6 As Integer = 6, DotX7 As Integer = 7
	Public Const DotY1 As Integer = 1, DotY2 As Integer = 2, DotY5 As Integer = 5, DotY6 As Integer = 6, DotY7 As Integer = 7

    ''' <summary>
    ''' The form is restored from Minimized before Show and Activate, so it comes up at normal size
    ''' rather than staying on the taskbar.
    ''' </summary>
    Public Sub ShowForm(ByRef Form1 As FormData)
        With Form1
            If .WindowState = System.Windows.Forms.FormWindowState.Minimized Then .WindowState = System.Windows.Forms.FormWindowState.Normal
            .Show()
            .Activate()
        End With

    End Sub

    ''' <summary>
    ''' FormPat is activated first and Form1 last, so Form1 ends up as the active window in front of
    ''' FormPat.
    ''' </summary>
    Public Sub ShowForm(ByRef Form1 As FormClassA)
        With Form1
            If .WindowState = System.Windows.Forms.FormWindowState.Minimized Then .WindowState = System.Windows.Forms.FormWindowState.Normal
            .Show()
            FormPat.Activate()
            .Activate()
        End With
    End Sub

    Public Sub ShowForm(ByRef Form1 As FormClassB)
        With Form1
            If .WindowState = System.Windows.Forms.FormWindowState.Minimized Then .WindowState = System.Windows.Forms.FormWindowState.Normal
            .Show()
            .Activate()
        End With


    End Sub

    ''' <summary>
    ''' F changes only when the user clicks OK. On Cancel, F keeps its value and OkF becomes False.
    ''' CheckFileExists means an OK result always names an existing file.
    ''' </summary>
    Public Sub InputOpenFileName(ByRef F As String)  ' Dirの取得：代入はSubProcessで行う
        With FormMain.OpenFileDialog1
            ' 初期表示するディレクトリを設定する
            .InitialDirectory = LocalUserDataPath
            .FileName = System.IO.Path.GetFileName(F)
            ' ファイルが存在しない場合に警告する
            .CheckFileExists = True
            .CheckPathExists = True
            .ShowReadOnly = False
            ' [ファイルの種類]に表示する選択肢を指定する
            .Filter = "クラス番ファイル(*.csd)|*.csd|すべてのファイル(*.*)|*.*"
            ' チェックされている最初の選択肢を選択する（1から始まる）
            .FilterIndex = 1

            .DefaultExt = ""

            If .ShowDialog() = DialogResult.OK Then
                ' [開く(O)]ボタンが選択されたと
                ' OpenFileDialogクラスのFileNameプロパティには
                ' 選択されたファイル名が格納されている
                F = .FileName
                ' The chosen folder is saved so the next open or save dialog starts there.
                LocalUserDataPath = System.IO.Path.GetDirectoryName(F)
                OkF = True
            Else
                OkF = False
            End If
        End With

    End Sub

    ''' <summary>
    ''' This mirrors InputOpenFileName. F and LocalUserDataPath change only on OK, and
    ''' OverwritePrompt makes the user confirm replacing an existing file.
    ''' </summary>
    Public Sub InputSaveFileName(ByRef F As String)  ' Dirの取得：代入はSubProcessで行う
        With FormMain.SaveFileDialog1
            ' 初期表示するディレクトリを設定する
            .InitialDirectory = LocalUserDataPath
            .FileName = System.IO.Path.GetFileName(F)
            ' ファイルが存在しない場合に警告する
            .CheckPathExists = True
            ' すでに存在するファイル名を指定したときに警告する
            .OverwritePrompt = True
            ' [ファイルの種類]に表示する選択肢を指定する
            .Filter = "クラス番ファイル(*.csd)|*.csd|すべてのファイル(*.*)|*.*"
            ' チェックされている最初の選択肢を選択する（1から始まる）
            .FilterIndex = 1

            ' With AddExtension at its default, a typed name without an extension gets ".csd"
            ' appended.
            .DefaultExt = ".csd"

            If .ShowDialog() = DialogResult.OK Then
                ' [開く(O)]ボタンが選択されたと
                ' OpenFileDialogクラスのFileNameプロパティには
                ' 選択されたファイル名が格納されている
                F = .FileName
                LocalUserDataPath = System.IO.Path.GetDirectoryName(F)
                OkF = True
            Else
                OkF = False
            End If
        End With

    End Sub

    ''' <summary>
    ''' No prompt appears unless WriteF is set. The result is left in OkF: True lets the caller go
    ''' on, False means the user chose Cancel.
    ''' </summary>
    Public Sub QuerySaveData()
        Dim Ans As Integer
        Dim Prom As String
        If WriteF Then
            Prom = "データが変更されています。" + vbCrLf + "保存しますか？"
            Ans = MsgBox(Prom, MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Exclamation, AppName)
            Select Case Ans
                ' On Yes, OkF turns False only when the save dialog is cancelled or the save fails.
                Case MsgBoxResult.Yes ' 保存
                    OkF = True
                    OverWriteData()
                Case MsgBoxResult.No ' 保存しない
                    OkF = True
                Case MsgBoxResult.Cancel ' 取り消し
                    OkF = False

            End Select
        Else
            OkF = True
        End If
    End Sub

    ''' <summary>
    ''' With no current file name, the user is asked for one. FileName receives the choice through
    ''' ByRef, and on cancel the routine exits before SaveData.
    ''' </summary>
    Public Sub OverWriteData()
        If FileName = "" Then
            InputSaveFileName(FileName)
            If Not OkF Then
                Exit Sub
            End If
        End If
        SaveData()
        ' The caption is refreshed after saving, so a name picked in the dialog appears in the
        ' title.
        SetMainCaption()
    End Sub

    ''' <summary>
    ''' Keeps UserFileName as a most-recent-first list of at most MFile names with no duplicates,
    ''' then rebuilds the file menu. Example with A,B,C,D and FileName = C: slots 1 and 2 shift to 2
    ''' and 3, giving C,A,B,D with NFile unchanged.
    ''' </summary>
    Public Sub SetFileName()

        Dim I, J As Integer

        For I = 1 To NFile
            If UserFileName(I) = FileName Then
                For J = I - 1 To 1 Step -1
                    UserFileName(J + 1) = UserFileName(J)
                Next
                UserFileName(1) = FileName
                FormMain.SetMenuFile()
                Exit Sub
            End If
        Next
        ' For a new name the count grows until it reaches MFile = 7. After that, the shift below
        ' pushes the oldest name out of slot 7.
        If NFile < MFile Then
            NFile = NFile + 1
        End If
        ' The shift covers every slot, not just the first NFile. Example: A,B,C with NFile = 3
        ' plus new D gives D,A,B,C and NFile = 4.
        For I = MFile - 1 To 1 Step -1
            UserFileName(I + 1) = UserFileName(I)
        Next
        UserFileName(1) = FileName
        FormMain.SetMenuFile()
    End Sub

    Public Sub SetMainCaption()
        ' The title is the app name plus UserName, followed by the file name without its folder
        ' once FileName is set.
        Dim T As String = "クラス番【" + UserName + "様】"
        If FileName > "" Then
            T = T + "－" + System.IO.Path.GetFileName(FileName)
        End If
        FormMain.Text = T
    End Sub

    ''' <summary>
    ''' X and Y are character cells, not pixels: pixel x = CharLeft + X * CharWidth. With CharLeft =
    ''' 10, CharWidth = 8 and X = 3, text starts at 34. A fresh brush is made and disposed on each
    ''' call.
    ''' </summary>
    Public Sub PrintD(ByVal X As Integer, ByVal Y As Integer, ByVal Color1 As Integer, ByVal A As String)

        ' 文字色の設定
        mySolidBrush = New SolidBrush(ColorTranslator.FromOle(Color1))

        ' 描画
        GraphicsA.DrawString(A, ScreenFont, mySolidBrush, CharLeft + X * CharWidth, CharTop + Y * CharHeight)
        mySolidBrush.Dispose()

    End Sub

    ''' <summary>
    ''' The coordinates are pixels with both corners inclusive, so the +1 makes GX1 = 10 and GX2 =
    ''' 19 fill 10 pixels wide.
    ''' </summary>
    Public Sub FillBox(ByVal GX1 As Integer, ByVal GY1 As Integer, ByVal GX2 As Integer, ByVal GY2 As Integer, ByVal Color1 As Integer)

        ' 文字色の設定
        mySolidBrush = New SolidBrush(ColorTranslator.FromOle(Color1))

        ' 描画
        GraphicsA.FillRectangle(mySolidBrush, GX1, GY1, GX2 - GX1 + 1, GY2 - GY1 + 1)
        mySolidBrush.Dispose()

    End Sub

    ''' <summary>
    ''' Multiplies by 10 and rounds half up with Int(x + 0.5). Str puts a leading space before
    ''' non-negative results, so Z = 7 gives " 70" and Z = -3 gives "-30".
    ''' </summary>
    Public Function FNFL(ByRef Z As Integer) As String
        FNFL = Str(Int(Z * 10 + 0.5))
    End Function

    ''' <summary>
    ''' Puts a decimal point before the last character and right-aligns the result in L columns,
    ''' cutting from the left if it is longer. Example: A = " 70", L = 5 gives "  7.0", which
    ''' reverses FNFL's scaling by 10. A needs at least one character, since Left with length -1
    ''' throws.
    ''' </summary>
    Public Function FNUF(ByRef A As String, ByRef L As Integer) As String

        FNUF = VB.Right(Space(L) + VB.Left(A, Len(A) - 1) + "." + VB.Right(A, 1), L)
    End Function

End Module
