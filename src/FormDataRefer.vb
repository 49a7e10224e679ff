' Lists students in a grid and lets the user narrow the list, pick one student as the focus and
' swap that student with another. Row 0 is a frozen focus row, and rows 1..NE show the students
' whose ids are held in ReferP(1..NE). ReferP(0) holds the focused id, or 0 when there is none.
' SetStart rebuilds everything from the class tables, and each context-menu action rewrites ReferP
' and then redraws through SetData, SetData1 and SetDataTop. The last selection read in MouseDown
' (IA, IB) decides which menu items are enabled, and the delete action reads it again.
Imports VB = Microsoft.VisualBasic

Friend Class FormDataRefer

    ''' <summary>
    ''' True from the end of Load until FormClosed, so width syncing and other forms can tell
    ''' whether this grid is live.
    ''' </summary>
    Public LoadF As Boolean

    ''' <summary>
    ''' Count of listed students, held in ReferP(1..NE); it shrinks as rows are filtered or removed
    ''' and SetStart restores it.
    ''' </summary>
    Dim NE As Integer
    Dim JN As Integer          '項目数（生徒番号を含む）
    Dim Title As String
    ''' <summary>
    ''' ReferP(0) is the focused student id (0 means none), and ReferP(1..NE) are the ids shown in
    ''' grid rows 1..NE in order.
    ''' </summary>
    Dim ReferP(MNow) As Integer
    ''' <summary>
    ''' StdC, StdI, SNo and NewNo are indexed by student id, not by grid row, and hold the class,
    ''' the position in that class, the running number and the new number.
    ''' </summary>
    Dim StdC(MNow) As Integer
    Dim StdI(MNow) As Integer
    Dim SNo(MNow) As Integer
    Dim NewNo(MNow) As String

    '------------------------------------------------------------------------------------------------------------------------------------------*
    '   フォーム　ロードとクリア
    '------------------------------------------------------------------------------------------------------------------------------------------*
    Private Sub FormDataRefer_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Default widths in character units: slot 0 is the row header, 1..7 the fixed columns and
        ' 8 onward the subject columns.
        Dim CW(57) As Integer
        Dim S As String = ""
        Dim SSS As String
        Dim I As Integer

        LoadForm(Me, Nothing)
        DataGridView1.Font = ScreenFont

        NE = NB(0)
        ' Seven fixed columns plus one column per subject, so with NS = 5 the grid has 12 columns.
        JN = 7 + NS

        CW(0) = 4 : CW(1) = LSeki : CW(2) = LName : CW(3) = LFuri : CW(4) = LSei : CW(5) = LMark : CW(6) = LAux : CW(7) = 6
        For I = 8 To JN
            CW(I) = 4
        Next

        Title = Me.Text

        S = "学籍,生徒名,ふりがな,性別,成績,備考,新番"

        SetDGVStyle(DataGridView1)
        With DataGridView1
            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            ' The extra row is the frozen focus row 0, above the NE student rows.
            .RowCount = NE + 1
            .ColumnCount = JN
            '
            .TopLeftHeaderCell.Value = "NO"
            ' Saved widths take priority, and the computed default applies only when no value is
            ' stored under the key.
            .RowHeadersWidth = GetKeyInt(Me.Name, "ColWidth0", ((CW(0) + 5) * CharWidth) + 2)
            .Rows(0).DefaultCellStyle.BackColor = Color.LightGray
            .Rows(0).HeaderCell.Value = "着目"
            .Rows(0).Frozen = True
            '
            For I = 1 To 7
                ' ReadStr takes the next comma-separated header from S on each pass, so the seven
                ' fixed headers come out in order.
                SSS = ReadStr(S)
                .Columns(I - 1).HeaderCell.Value = SSS
                .Columns(I - 1).SortMode = DataGridViewColumnSortMode.NotSortable
                ' Mid(Str(I), 2) drops the leading space Str gives a positive number, so the keys
                ' read ColWidth1, ColWidth2 and so on.
                .Columns(I - 1).Width = GetKeyInt(Me.Name, "ColWidth" & Mid(Str(I), 2), GetCellWidth(SSS, CW(I) + 4))
            Next
            For I = 8 To JN
                ' Subject columns take their header from SName, with column I-1 showing subject
                ' I-7.
                .Columns(I - 1).HeaderCell.Value = SName(I - 7, 0)
                .Columns(I - 1).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(I - 1).Width = GetKeyInt(Me.Name, "ColWidth" & Mid(Str(I), 2), GetCellWidth(SName(I - 7, 0), 8))
            Next
        End With

        ' The form width is set after all column widths are known.
        Me.Width = GetFormWidth(DataGridView1)

        ' SetStart must run before LoadF becomes True, so filling the grid does not fire the
        ' width-sync logic.
        SetStart()

        LoadF = True

    End Sub

    Private Sub FormDataRefer_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode

        If KeyCode = System.Windows.Forms.Keys.F1 Then
            System.Windows.Forms.Help.ShowHelp(FormMain, HelpFile, HelpNavigator.Topic, "DataRefer.htm")
        End If

    End Sub

    Private Sub FormDataRefer_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim I As Integer

        SaveForm(Me, Nothing)
        SetKeyInt(Me.Name, "ColWidth0", DataGridView1.RowHeadersWidth)
        ' Saves every column under the same keys Load reads, so widths carry over to the next
        ' opening.
        For I = 1 To JN
            SetKeyInt(Me.Name, "ColWidth" & Mid(Str(I), 2), DataGridView1.Columns(I - 1).Width)
        Next I

    End Sub

    Private Sub FormDataRefer_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        LoadF = False

    End Sub

    '------------------------------------------------------------------------------------------------------------------------------------------*
    '   グリッド・イベント
    '------------------------------------------------------------------------------------------------------------------------------------------*
    Private Sub DataGridView1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.Enter
        ' Selection is shown only while the grid has focus: Enter selects the current cell again
        ' and Leave clears it.
        DataGridView1.CurrentCell.Selected = True
    End Sub

    Private Sub DataGridView1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.Leave
        DataGridView1.ClearSelection()
    End Sub

    Private Sub DataGridView1_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles DataGridView1.ColumnWidthChanged
        Dim NewWidth As Integer = e.Column.Width
        Dim I As Integer
        Dim J As Integer
        Dim K As Integer = e.Column.Index + 1

        ' When several columns are selected and one of them is resized, every column in the
        ' selected range I..J gets the same width.
        If LoadF = True Then
            If DataGridView1.Columns(K - 1).Selected = True Then
                GetSelectColumns(DataGridView1, I, J)
                If K >= I And K <= J Then
                    ' The handler is detached while widths are set, otherwise each assignment
                    ' would fire this event again and recurse.
                    RemoveHandler DataGridView1.ColumnWidthChanged, New System.Windows.Forms.DataGridViewColumnEventHandler(AddressOf Me.DataGridView1_ColumnWidthChanged)
                    For K = I To J
                        DataGridView1.Columns(K - 1).Width = NewWidth
                    Next
                    AddHandler DataGridView1.ColumnWidthChanged, New System.Windows.Forms.DataGridViewColumnEventHandler(AddressOf Me.DataGridView1_ColumnWidthChanged)
                End If
            End If
        End If

    End Sub

    Private Sub DataGridView1_MouseDown(ByVal sender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        Dim X As Integer = eventArgs.X
        Dim Y As Integer = eventArgs.Y

        ' The click position picks the selection mode: the row-header strip gives row selection
        ' and the column-header strip gives column selection.
        If X < DataGridView1.RowHeadersWidth Then
            DataGridView1.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
        ElseIf Y < DataGridView1.ColumnHeadersHeight Then
            DataGridView1.SelectionMode = DataGridViewSelectionMode.ColumnHeaderSelect
            ' Switching to column mode can leave nothing selected, so the current cell is selected
            ' to give the range an anchor.
            If DataGridView1.GetCellCount(DataGridViewElementStates.Selected) = 0 Then
                DataGridView1.CurrentCell.Selected = True
            End If
        End If

        With eventArgs
            Select Case .Button
                Case System.Windows.Forms.MouseButtons.Left
                    If System.Windows.Forms.Control.ModifierKeys = Keys.Control Then
                        '   Ctrl + 左クリック
                        DataGridView1.ClearSelection()
                    End If
                Case System.Windows.Forms.MouseButtons.Right
                    SetCellPos(DataGridView1, X, Y)
                    ' OkF is the shared flag checked after SetCellPos; when it is False no menu is
                    ' shown.
                    If OkF = False Then Exit Sub

                    ' Mono's Activate of the active window takes the focus from the grid, whose
                    ' Leave clears the selection.
                    If FormMain.ActiveMdiChild IsNot Me Then Me.Activate()
                    DataGridView1.Select()

                    ' Reads the selection as first row, first column, last row and last column,
                    ' numbered one above the grid index, so IA = 1 means the focus row.
                    GetSelectCells(DataGridView1, IA, JA, IB, JB)
                    pumInclude.Enabled = False
                    pumExclude.Enabled = False
                    pumGet.Enabled = False
                    pumCut.Enabled = False
                    pumPos.Enabled = False
                    pumSwap.Enabled = False
                    ' With only the focus row selected, filtering by it or clearing it makes sense
                    ' only when a focused student exists. A range that starts at row 1 but goes
                    ' further enables none of these items.
                    If IA = 1 Then
                        If IB = 1 Then
                            If ReferP(0) > 0 Then
                                pumInclude.Enabled = True
                                pumExclude.Enabled = True
                                pumCut.Enabled = True
                            End If
                        End If
                    Else
                        ' Include, exclude, focus and swap each need a single selected student
                        ' row, and swap also needs a focused student to trade with.
                        pumGet.Enabled = True
                        pumCut.Enabled = True
                        If IA = IB Then
                            pumInclude.Enabled = True
                            pumExclude.Enabled = True
                            pumPos.Enabled = True
                            If ReferP(0) > 0 Then pumSwap.Enabled = True
                        End If
                    End If
                    ' Keeps the selection visible while the menu takes focus.
                    KeepSelection(DataGridView1)
                    ContextMenuStrip1.Show(DataGridView1, New System.Drawing.Point(X, Y))
            End Select
        End With
    End Sub

    '------------------------------------------------------------------------------------------------------------------------------------------*
    '   ポップアップ・メニュー処理
    '------------------------------------------------------------------------------------------------------------------------------------------*

    Private Sub PopUpMenuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pumInclude.Click, pumExclude.Click, pumGet.Click, pumCut.Click, pumReset.Click, pumPos.Click, pumSwap.Click
        Dim I As Integer
        Dim K As Integer
        Dim OkF As Boolean
        Dim J As Integer
        ' Each menu item's Tag holds its action number, 1 to 7.
        Dim Sel As Integer = DirectCast(sender, System.Windows.Forms.ToolStripMenuItem).Tag
        Dim SK As Integer
        Dim NK As Integer
        Dim II As Integer
        Dim JJ As Integer
        Dim IB As Integer
        Dim JB As Integer

        ' Rows come back one-based and are turned into grid row indices. SK = 0 means the focus
        ' row, and IB..JB here are the selected columns.
        GetSelectCells(DataGridView1, SK, IB, NK, JB)
        SK = SK - 1
        NK = NK - 1

        Select Case Sel
            Case 1  'パターン抽出
                With DataGridView1
                    ' Keeps only rows whose text in columns IB..JB equals row SK's. Compacting in
                    ' place works because J never passes I. For example, rows 1..5 with rows 2 and
                    ' 4 matching leave ReferP(1..2) as the old ReferP(2), ReferP(4).
                    J = 0
                    For I = 1 To NE
                        OkF = True
                        For K = IB To JB
                            If CStr(.Rows(I).Cells(K - 1).Value) <> CStr(.Rows(SK).Cells(K - 1).Value) Then
                                OkF = False
                                Exit For
                            End If
                        Next
                        If OkF = True Then
                            J = J + 1
                            ReferP(J) = ReferP(I)
                        End If
                    Next
                End With
                NE = J

                SetData()
            Case 2  'パターン除外
                With DataGridView1
                    J = 0
                    For I = 1 To NE
                        OkF = True
                        For K = IB To JB
                            If CStr(.Rows(I).Cells(K - 1).Value) <> CStr(.Rows(SK).Cells(K - 1).Value) Then
                                OkF = False
                                Exit For
                            End If
                        Next
                        ' The same comparison as action 1, but it keeps the rows that differ in at
                        ' least one selected column.
                        If OkF = False Then
                            J = J + 1
                            ReferP(J) = ReferP(I)
                        End If
                    Next
                End With
                NE = J

                SetData()
            Case 3  '行取り出し
                J = 0
                ' Keeps only the selected contiguous rows SK..NK and moves them to the top.
                For I = SK To NK
                    J = J + 1
                    ReferP(J) = ReferP(I)
                Next
                NE = J

                SetData()
            Case 4  '行削除
                ' Reads IA from the last right-click. When the focus row was selected, only the
                ' focus is cleared and the list stays as it is.
                If IA = 1 Then
                    ReferP(0) = 0

                    SetDataTop()
                Else
                    J = 0
                    ' Removes rows SK..NK by copying the rows before and after them into a
                    ' gap-free ReferP.
                    For I = 1 To SK - 1
                        J = J + 1
                        ReferP(J) = ReferP(I)
                    Next
                    For I = NK + 1 To NE
                        J = J + 1
                        ReferP(J) = ReferP(I)
                    Next
                    NE = J

                    SetData()
                End If
            Case 5   '生徒着目
                ' Moves the student at row SK into the focus slot and shifts later rows up by one.
                ' Any student already in focus is overwritten, not put back in the list.
                ReferP(0) = ReferP(SK)
                For I = SK + 1 To NE
                    ReferP(I - 1) = ReferP(I)
                Next
                NE = NE - 1

                SetData()
                SetDataTop()
            Case 6  '生徒交換
                ' II is the focused student and JJ the student on the selected row.
                II = ReferP(0)
                JJ = ReferP(SK)
                ' Both students are taken out of the class-view counts before the swap and added
                ' back afterwards with their new class and position.
                FormClassRefer.AddData(StdC(II), StdI(II), -1)
                FormClassRefer.AddData(StdC(JJ), StdI(JJ), -1)
                ' SwapStd changes the underlying class data and SetDo is given the same two
                ' class/position pairs. Only after both calls do the local per-id tables swap to
                ' match.
                SwapStd(StdC(II), StdI(II), StdC(JJ), StdI(JJ))
                SetDo(33, -3, StdC(II), StdI(II), StdC(JJ), StdI(JJ), "", "", False)
                Swap(StdC(II), StdC(JJ))
                Swap(StdI(II), StdI(JJ))
                Swap(NewNo(II), NewNo(JJ))
                ' The two ids also trade rows, so the focus row and row SK are redrawn with each
                ' other's student.
                Swap(ReferP(0), ReferP(SK))
                FormClassRefer.AddData(StdC(II), StdI(II), 1)
                FormClassRefer.AddData(StdC(JJ), StdI(JJ), 1)

                ' Only the two affected rows are redrawn, not the whole grid.
                SetData1(SK)
                SetDataTop()

                ' Other views of the class data that are open are redrawn, and WriteF is set.
                If FormClassB.LoadF = True Then
                    FormClassB.DisplayTable()
                End If
                If FormClassRefer.LoadF = True Then
                    FormClassRefer.DisplayTable()
                End If
                WriteF = True
            Case 7  'データ表示
                ' Rebuilds the full list and clears the focus.
                SetStart()
        End Select

    End Sub

    '------------------------------------------------------------------------------------------------------------------------------------------*
    '   周辺サブルーチン
    '------------------------------------------------------------------------------------------------------------------------------------------*
    Private Sub SetStart()
        Dim K As Integer
        Dim C As Integer
        Dim I As Integer

        ' Lists students class by class and in position order. K runs on across classes, so it
        ' becomes both the row and the running number SNo.
        ReferP(0) = 0
        K = 0
        For C = 1 To NC
            For I = 1 To NB(C)
                K = K + 1
                ' Student ids are the StudI entries reduced Mod FixBase, and every per-id table
                ' below is keyed by that id.
                ReferP(K) = StudI(C, I) Mod FixBase
                StdC(ReferP(K)) = C
                StdI(ReferP(K)) = I
                NewNo(ReferP(K)) = MakeNewNo(C, I)
                SNo(ReferP(K)) = K
            Next
        Next

        NE = K
        ' When UsableA is False the list is capped at 10 rows, though all students are still
        ' indexed.
        If UsableA = False Then
            If NE > 10 Then NE = 10
        End If

        SetData()
        SetDataTop()
    End Sub

    Private Sub SetDataTop()
        Dim KK As Integer

        ' With no focused student every cell in row 0 is blanked, so nothing stale remains after a
        ' clear.
        If ReferP(0) = 0 Then
            For KK = 1 To JN
                DataGridView1.Rows(0).Cells(KK - 1).Value = ""
            Next KK
        Else
            SetData1(0)
        End If

    End Sub

    Private Sub SetData()
        Dim I As Integer

        ' The caption shows listed over total students, for example "（12/40）".
        Me.Text = Title & "（" & NE.ToString & "/" & NB(0).ToString & "）"

        ' The row count is reset before filling, which drops rows left over after filtering.
        DataGridView1.RowCount = NE + 1
        For I = 1 To NE
            ' The row header shows the running number from SetStart, so a row keeps its original
            ' number after filtering.
            DataGridView1.Rows(I).HeaderCell.Value = SNo(ReferP(I)).ToString
            SetData1(I)
        Next

    End Sub

    Private Sub SetData1(ByVal I As Integer)
        Dim II As Integer
        Dim J As Integer
        Dim KK As Integer

        II = ReferP(I)
        For J = 1 To 6
            DataGridView1.Rows(I).Cells(J - 1).Value = StudD(II, J)
        Next
        ' Column 6 is the new-number column, filled from NewNo and not from StudD.
        DataGridView1.Rows(I).Cells(6).Value = NewNo(II)
        For J = 8 To JN
            KK = SenD(II, J - 7)
            ' Subject values of zero or below are shown blank, so only positive entries appear.
            If KK > 0 Then
                DataGridView1.Rows(I).Cells(J - 1).Value = KK
            Else
                DataGridView1.Rows(I).Cells(J - 1).Value = ""
            End If
        Next
    End Sub

End Class
