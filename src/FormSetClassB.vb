' Presents a dialog for two length settings, name and remark, each chosen from 0 to 20 in steps of
' 2. On load it fills both combo boxes and shows the shared values LenName and LenAux. Leaving
' either box passes its text to CheckTextLeave with the same bounds. OK writes both values back
' and refreshes FormClassB when that form is loaded, while Cancel closes without writing.
#Region "Imports 参照"
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VBAll.DefWin
Imports VBAll.DefFile

#End Region

Friend Class FormSetClassB

#Region "定数定義"

    ''' <summary>
    ''' MinLen and MaxLen set both the list entries and the bounds passed to CheckTextLeave, so
    ''' changing one changes both.
    ''' </summary>
    Private Const MinLen As Integer = 0                                                             '長さの最小値
    Private Const MaxLen As Integer = 20                                                            '長さの最大値

#End Region

#Region "コントロールのイベントプロシージャ"

    Private Sub FormSetClassB_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim I As Integer                                                                            'ループカウンタ

        '【フォームロード】
        LoadForm(Me, Nothing)

        cmbName.Items.Clear()                                                                       '名前の長さ
        cmbAux.Items.Clear()                                                                        '備考の長さ

        ' Adds 0, 2, 4 … 20, eleven entries to each box.
        For I = MinLen To (MaxLen) Step 2                                                           'データのセット
            cmbName.Items.Add(CStr(I))
            cmbAux.Items.Add(CStr(I))
        Next

        ' The current values are assigned as text, so they appear even when they are not one of
        ' the listed even numbers.
        cmbName.Text = LenName                                                                      'データの表示
        cmbAux.Text = LenAux

        cmbName.Select()                                                                            'カーソル設定

    End Sub

    Private Sub FormSetClassB_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case eventArgs.KeyCode
            Case Keys.F1 'ツールヘルプ
        End Select
    End Sub

    Private Sub FormSetClassB_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        '【フォーム終了】
        SaveForm(Me, Nothing)

    End Sub

#End Region

#Region "ロストフォーカス等でテキストの整合性チェックを行ない必要に応じて修正"

    ''' <summary>
    ''' Shared by both combo boxes; the sender is cast to find which box lost focus.
    ''' </summary>
    Private Sub cmb_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbName.Leave, cmbAux.Leave

        '【ロストフォーカス等でテキストの整合性チェックを行ない必要に応じて修正】
        With CType(eventSender, System.Windows.Forms.ComboBox)                                      'eventSender確定
            CheckTextLeave(.Text, MinLen, MaxLen, 0)
        End With

    End Sub

#End Region

#Region "コマンドボタンのイベントプロシージャ"

    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        ' Moving focus to the button fires the combo's Leave handler before the values are read.
        ActiveControl = btnOK                                                                       'LostFocus発動
        LenName = IVal(cmbName.Text)                                                                'データの確定
        LenAux = IVal(cmbAux.Text)

        ' Refreshes the class table only when FormClassB reports LoadF as true.
        If FormClassB.LoadF Then FormClassB.RefreshForm()                                           'クラス分け表に制御を戻す

        Close()                                                                                     'フォームモジュールの解放

    End Sub

    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        ' Closing here leaves LenName and LenAux unchanged, though FormClosed still calls
        ' SaveForm.
        Close()                                                                                     'フォームモジュールの解放

    End Sub

    Private Sub btnDefault_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnDefault.Click
        ' Defaults only change the displayed text; nothing is stored until OK is pressed.
        cmbName.Text = 14                                                                           '標準設定
        cmbAux.Text = 2
    End Sub

#End Region

End Class
