' Shows a pattern table beside FormClassA for the class column FormClassA.ColP. Each row holds
' PatN for one pattern and, in parentheses, CPN for that class. Load sizes the grid from saved
' widths and fills it through SetData. LoadF is set only after that, so moving the current cell
' only then marks the subject in FormClassA. Right-click enables PatDown and PatUp menu items for
' a single-row selection, and closing saves the widths and also closes FormClassA.
Option Strict Off
Option Explicit On
Friend Class FormPat
    Inherits System.Windows.Forms.Form
    '''<summary>
    '''コードアナライザによるコーディング規則に違反する警告を無効にします。
    '''</summary>
    <CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    Public LoadF As Boolean

    'フォームロード時
    Private Sub FormPat_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Top and Left put this window flush against FormClassA's right edge.
        Top = FormClassA.Top

        Left = FormClassA.Left + FormClassA.Width

        DataGridView1.Font = ScreenFont

        SetDGVStyle(DataGridView1)

        With DataGridView1
            .ColumnCount = 1
            ' The default applies only when no width was stored under this key; FormClosing writes
            ' both keys back.
            .RowHeadersWidth = GetKeyInt(Name, "ColWidth0", 10 * CharWidth + 2) '残り本数幅
            .Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(0).Width = GetKeyInt(Name, "ColWidth1", 10 * CharWidth) '残り本数幅
        End With

        ' The form width is taken from the grid, so it must come after the row header and column
        ' widths are set.
        Width = GetFormWidth(DataGridView1)

        LoadForm(Me, Nothing)

        '表示データ設定
        Call SetData()

        '各セルにカレントセットして変更イベントを呼ぶ
        DataGridView1.CurrentCell = DataGridView1.Rows(0).Cells(0)

        ' Set last, so the CurrentCellChanged events raised while rows are filled and the first
        ' cell is selected do not reach FormClassA.MarkSubject.
        LoadF = True

    End Sub

    Private Sub FormPat_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        '1 KeyDown F1:ヘルプ
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F1 Then Help.ShowHelp(FormMain, HelpFile, HelpNavigator.Topic, "ClassA.htm#選択パターン表")
    End Sub

    Private Sub FormPat_FormClosing(ByVal sender As Object, ByVal eventArgs As FormClosingEventArgs) Handles Me.FormClosing

        SaveForm(Me, Nothing)

        ' These are the same keys read in Load, so the widths a user drags persist to the next
        ' opening.
        SetKeyInt(Name, "ColWidth0", DataGridView1.RowHeadersWidth)
        SetKeyInt(Name, "ColWidth1", DataGridView1.Columns(0).Width)

    End Sub

    Private Sub FormPat_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        LoadF = False
        ' Closing this table also closes FormClassA whenever that form is marked loaded.
        If FormClassA.LoadF Then FormClassA.Close()
    End Sub

    '行が選択されたとき科目を更新
    Private Sub DataGridView1_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DataGridView1.CurrentCellChanged
        ' Grid rows start at 0 while patterns are numbered from 1, so row index + 1 is the pattern
        ' number, as in the menu handlers too. Mono also raises this while the grid is filled and
        ' while the closing window leaves FormMain, without a current cell.
        If LoadF And DataGridView1.CurrentCell IsNot Nothing Then FormClassA.MarkSubject(DataGridView1.CurrentCell.RowIndex + 1)
    End Sub

    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal eventArgs As MouseEventArgs) Handles DataGridView1.MouseDown

        Dim X As Integer = eventArgs.X
        Dim Y As Integer = eventArgs.Y

        With FormMain
            With eventArgs
                Select Case .Button
                    Case System.Windows.Forms.MouseButtons.Left '左ボタン
                        ' The exact comparison means only Ctrl alone clears the selection;
                        ' Ctrl+Shift does not.
                        If Control.ModifierKeys = Keys.Control Then '<Ctrl>キーチェック
                            DataGridView1.ClearSelection()
                        End If

                    Case System.Windows.Forms.MouseButtons.Right '右ボタン

                        'カーソル位置のセルをセット
                        SetCellPos(DataGridView1, X, Y)
                        ' No menu is shown when OkF is false after SetCellPos.
                        If Not OkF Then Exit Sub
                        Activate()

                        DataGridView1.Select()

                        '選択ブロック
                        Dim r1 As Integer
                        Dim r2 As Integer

                        GetSelectRows(DataGridView1, r1, r2)

                        ' Both items start disabled and are enabled only when the selection spans
                        ' a single row.
                        pumPatDown.Enabled = False
                        pumPatUp.Enabled = False

                        If r1 = r2 Then

                            Dim C As Integer = FormClassA.ColP
                            ' For example, with row 2 current, T is 3: Down is enabled if PatN(3)
                            ' > 0, and Up if CPN(ColP, 3) > 0.
                            Dim T As Integer = DataGridView1.CurrentCell.RowIndex + 1

                            'パターン代入
                            If PatN(T) > 0 Then pumPatDown.Enabled = True

                            'パターン引き抜き
                            If CPN(C, T) > 0 Then pumPatUp.Enabled = True

                        End If

                        ' X and Y are grid-relative mouse coordinates, so the menu opens at the
                        ' click point.
                        ContextMenuStrip1.Show(DataGridView1, New Point(X, Y))

                End Select

            End With
        End With

    End Sub

    Private Sub PopUpMenuPat_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pumPatDown.Click, pumPatUp.Click

        With DirectCast(eventSender, ToolStripMenuItem)
            ' Tag 1 means PatDown and 2 means PatUp; any other Tag does nothing.
            Select Case CInt(.Tag)
                Case 1 'パターン代入
                    PatDown(FormClassA.ColP, DataGridView1.CurrentCell.RowIndex + 1)
                Case 2 'パターン引き抜き
                    PatUp(FormClassA.ColP, DataGridView1.CurrentCell.RowIndex + 1)

            End Select
        End With

    End Sub

    'タイトル、データ表示
    Private Sub SetData()

        'クラスの選択
        Dim C As Integer = FormClassA.ColP

        ' The window title is CName of the selected class with second index 0.
        Text = CName(C, 0) 'フォームタイトル

        DisplayTitle() 'タイトル表示

        DisplayData(C) 'データ表示

    End Sub

    'タイトル表示
    Private Sub DisplayTitle()

        With DataGridView1
            'パターン表 項目数設定
            .RowCount = NP

            .TopLeftHeaderCell.Value = "残り"

            For I = 1 To NP
                ' The header joins the Sei entry picked by the numeric value of Pat(I)'s first
                ' character with Str(I), which puts a space before a positive number.
                .Rows(I - 1).HeaderCell.Value = Sei(Val(Microsoft.VisualBasic.Left(Pat(I), 1))) & Str(I) 'パターン 
            Next
        End With

    End Sub

    '表示データ設定
    Sub DisplayData(ByVal C As Integer)

        Dim S As String

        With DataGridView1

            For I = 1 To NP
                'パターン
                If PatN(I) <> 0 Then S = UInt(PatN(I), 3) Else S = Space(3)

                'パターン代入済み数
                If CPN(C, I) > 0 Then S = S & "(" & UInt(CPN(C, I), 3) & ")"

                .Rows(I - 1).Cells(0).Value = S

            Next
            ' The column header shows RSN(0, 0) under the "残り" corner header.
            .Columns(0).HeaderCell.Value = UInt(RSN(0, 0), 3)
            ' Mono does not repaint a header cell whose value changes.
            .Invalidate()

        End With

    End Sub

End Class
