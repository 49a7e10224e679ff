''' <summary>
''' Shows one of four editable tables (old class names, new class names, elective subjects or
''' students) in a grid, picked by FormNo before the form loads. RefreshForm sizes the rows and
''' columns from shared counts and stored widths, then fills the grid with SetData; losing
''' activation or closing sends the grid back out with GetData. Cells are edited in a text box laid
''' over the current cell: SetText opens it and records the cell's position, and GetText writes the
''' text back and hides it, so each path that leaves a cell calls GetText first. The right-click
''' menu enables commands by selection and clipboard state and passes the chosen item's Tag to
''' EditDo.
''' </summary>
Friend Class FormData
    Inherits System.Windows.Forms.Form
    Public NE As Integer     '呼び出し元
    Public FormNo As Integer
    Public ComboN As Integer
    Public JN As Integer
    ''' <summary>
    ''' Row count of the grid, set per FormNo in RefreshForm; TextKeyReturn does not move below this
    ''' row.
    ''' </summary>
    Public MMax As Integer
    Public NoF As Boolean
    ''' <summary>
    ''' Set True only at the end of Load and back to False in FormClosed; ColumnWidthChanged copies
    ''' widths across selected columns only while it is True.
    ''' </summary>
    Public LoadF As Boolean 'ロード中
    Public ChangeF As Boolean
    ''' <summary>
    ''' IP and JP are the 1-based row and column that SetText last opened the editor on; GetText
    ''' writes back to that cell, not to whichever cell is current by then.
    ''' </summary>
    Dim RowP, IP, JP, ColP As Integer
    ''' <summary>
    ''' True only while SetText is running.
    ''' </summary>
    Dim KeyF As Boolean
    ''' <summary>
    ''' Help topic name; F1 opens this name plus ".htm" in HelpFile.
    ''' </summary>
    Dim HelpA As String

    Private Sub FormData_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim FormID As String
        RefreshForm()
        ' Str puts a leading space before a positive number, so Mid from position 2 drops it:
        ' FormNo 3 gives "FormData3", the key for this layout's saved position and widths.
        FormID = "FormData" & Mid(Str(FormNo), 2)
        LoadForm(Me, FormID)
        KeyF = False
        ' Set after RefreshForm, so the column widths applied while loading do not trigger the
        ' selected-column width sync.
        LoadF = True        'ロード中フラグセット
    End Sub

    Sub RefreshForm()
        Dim I, J As Integer
        ' Width in characters for each column, index 0 for the row header and 1 to JN for the data
        ' columns.
        Dim ColA(57) As Integer
        Dim FormID, StrA As String
        Dim MESG As String = ""
        'フォントサイズ設定
        FormID = "FormData" & Mid(Str(FormNo), 2)

        DataGridView1.Font = ScreenFont
        Text1.Font = ScreenFont

        Select Case FormNo
            Case 1   '旧クラス
                MMax = MC
                JN = 2
                NoF = True
                ColA(0) = 4 : ColA(1) = 4 : ColA(2) = 5
                Text = "旧クラス名"
                MESG = "クラス,記号"
                HelpA = "OldClass"
            Case 2   '新クラス
                MMax = MC
                JN = 2
                NoF = True
                ColA(0) = 4 : ColA(1) = 4 : ColA(2) = 5
                Text = "新クラス名"
                MESG = "クラス,記号"
                HelpA = "NewClass"
            Case 3   '選択科目
                MMax = MS
                JN = 1
                NoF = True
                ColA(0) = 4 : ColA(1) = 8
                Text = "選択科目名"
                MESG = "科目"
                HelpA = "Subject"
            Case 4    '生徒
                MMax = MNow
                ' Seven named columns plus NS more, each given width 4 by the loop below.
                JN = 7 + NS
                NoF = True
                ColA(0) = 4 : ColA(1) = LSeki : ColA(2) = LName : ColA(3) = LFuri
                ColA(4) = LSei : ColA(5) = LMark : ColA(6) = LAux : ColA(7) = 6
                For I = 8 To JN : ColA(I) = 4 : Next I
                Text = "生徒データ"
                MESG = "学籍,生徒名,ふりがな,性別,成績,備考,新番"
                HelpA = "Student"
        End Select

        SetDGVStyle(DataGridView1)
        With DataGridView1      'グリッドセット
            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            .RowCount = MMax
            .ColumnCount = JN
            .TopLeftHeaderCell.Value = "NO"
            ' A saved width wins; otherwise the default comes from ColA(0): with 4 characters it
            ' is 9 * CharWidth + 2.
            .RowHeadersWidth = GetKeyInt(FormID, "ColWidth0", (ColA(0) + 5) * CharWidth + 2)
            For I = 1 To MMax  '行見出し
                .Rows(I - 1).HeaderCell.Value = I.ToString
            Next I
            For J = 1 To JN    '列見出し
                ' Each column's header text is read from the comma-separated MESG list.
                StrA = ReadStr(MESG)
                .Columns(J - 1).HeaderCell.Value = StrA
                .Columns(J - 1).SortMode = DataGridViewColumnSortMode.NotSortable
                ' The default width comes from the header text and ColA(J) + 4; for the subject
                ' column, ColA(1) = 8 gives 12 characters.
                .Columns(J - 1).Width = _
                                GetKeyInt(FormID, "ColWidth" & Mid(Str(J), 2), GetCellWidth(StrA, ColA(J) + 4))
            Next J
        End With

        'フォームサイズセット
        Me.Width = GetFormWidth(DataGridView1)

        'データセット
        SetData(FormNo)

    End Sub

    'フォーム処理
    Private Sub FormData_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        ' Marks this form as the active data form; Deactivate clears it.
        ActiveFormDataNo = FormNo
    End Sub

    Private Sub FormData_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate
        ' The open edit is written into the grid first, so GetData sees the last typed value.
        GetText()
        GetData(FormNo)
        ' Under Mono the next active window may already be set (FormMain's MdiClient layout).
        If ActiveFormDataNo = FormNo Then ActiveFormDataNo = 0
    End Sub

    Private Sub FormData_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F1 Then
            ' Opens the topic named by HelpA in HelpFile.
            Call System.Windows.Forms.Help.ShowHelp(FormMain, HelpFile, HelpNavigator.Topic, HelpA + ".htm")
        End If
    End Sub

    Private Sub FormData_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim J As Integer
        Dim FomID As String
        FomID = "FormData" & Mid(Str(FormNo), 2)
        GetText()
        ' Only a close by the user is cancelled and the form hidden, so it can be shown again;
        ' other close reasons go through.
        If eventArgs.CloseReason = CloseReason.UserClosing Then
            eventArgs.Cancel = True
            Me.Visible = False
        End If
        TextF = False
        ' Widths are saved under the same keys RefreshForm reads back, ColWidth0 for the row
        ' header and ColWidth1 to ColWidthJN for the columns.
        GetData(FormNo)
        SaveForm(Me, FomID)
        SetKeyInt(FomID, "ColWidth0", DataGridView1.RowHeadersWidth)
        For J = 1 To JN
            SetKeyInt(FomID, "ColWidth" & Mid(Str(J), 2), DataGridView1.Columns(J - 1).Width)
        Next J
    End Sub

    Private Sub FormData_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        LoadF = False
    End Sub

    'データエリア
    Private Sub DataGridView1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.Enter
        ' Gives the current cell a visible selection when the grid gets the focus; Leave removes
        ' it again.
        DataGridView1.CurrentCell.Selected = True
    End Sub

    Private Sub DataGridView1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.Leave
        DataGridView1.ClearSelection()
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Index -1 means a header was clicked; only data cells open the editor.
        If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then
            SetText()
        End If
    End Sub


    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        Dim XX, YY As Integer
        XX = eventArgs.X
        YY = eventArgs.Y
        ' A press left of the row headers' right edge switches to row selection, and a press above
        ' the column headers' bottom edge switches to column selection.
        If XX < DataGridView1.RowHeadersWidth Then      '行単位選択
            DataGridView1.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
        ElseIf YY < DataGridView1.ColumnHeadersHeight Then
            DataGridView1.SelectionMode = DataGridViewSelectionMode.ColumnHeaderSelect
            ' In column mode, if nothing is selected the current cell is selected, so the grid
            ' always has a selection.
            If DataGridView1.GetCellCount(DataGridViewElementStates.Selected) = 0 Then
                DataGridView1.CurrentCell.Selected = True
            End If
        End If
        Select Case eventArgs.Button
            Case System.Windows.Forms.MouseButtons.Left         '左クリック
                GetText()
                If Control.ModifierKeys = Keys.Control Then     '帳票順列入替 Ctrlキー
                    DataGridView1.ClearSelection()
                End If
            Case System.Windows.Forms.MouseButtons.Right        '右クリックポップアップ
                GetText()
                SetCellPos(DataGridView1, XX, YY)
                ' Ends here when SetCellPos leaves OkF False.
                If OkF = False Then Exit Sub
                ' Mono's Activate of the active window takes the focus from the grid, whose Leave
                ' clears the selection.
                If FormMain.ActiveMdiChild IsNot Me Then Call Activate()
                DataGridView1.Select()
                ' Fills IA, JA, IB, JB with the bounds of the selected block, which the menu rules
                ' below test.
                GetSelectCells(DataGridView1, IA, JA, IB, JB)
                Select Case FormNo
                    ' Covers forms 1 to 4.
                    Case Is < 5
                        pumCut.Enabled = True : pumCopy.Enabled = True
                        pumAppend.Enabled = False : pumPaste.Enabled = False
                        pumDuplicate.Enabled = False
                        pumDelete.Enabled = True
                        pumLineCut.Enabled = False
                        pumLinePaste.Enabled = False
                        pumLineOrder.Enabled = False
                        pumLineInsert.Enabled = False
                        pumLineDelete.Enabled = False
                        ' Append and Paste need text on the clipboard.
                        If Len(My.Computer.Clipboard.GetText) > 0 Then
                            pumAppend.Enabled = True : pumPaste.Enabled = True
                        End If
                        ' Duplicate is enabled only when the block spans more than one row.
                        If IA < IB Then pumDuplicate.Enabled = True
                        If FormNo < 5 Then
                            ' Row commands are enabled only when CheckSelectRow accepts the
                            ' selection; row paste and reorder also need clipboard text.
                            If CheckSelectRow(DataGridView1) = True Then
                                pumLineCut.Enabled = True
                                pumLineInsert.Enabled = True
                                pumLineDelete.Enabled = True
                                If Len(My.Computer.Clipboard.GetText) > 0 Then
                                    pumLinePaste.Enabled = True
                                    pumLineOrder.Enabled = True
                                End If
                            End If
                        End If
                        ' Called just before the menu opens and can take the focus, which would
                        ' clear the selection the commands use.
                        KeepSelection(DataGridView1)
                        ContextMenuStrip1.Show(DataGridView1, New System.Drawing.Point(XX, YY))
                    Case 5
                    Case 6
                End Select
        End Select
    End Sub

    Private Sub PopUpMenuEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        pumCut.Click, pumCopy.Click, pumAppend.Click, pumPaste.Click, pumDuplicate.Click, _
        pumDelete.Click, pumLineCut.Click, pumLinePaste.Click, pumLineOrder.Click, pumLineInsert.Click, pumLineDelete.Click

        ' Each menu item's Tag holds the number of its command, so one handler serves all eleven
        ' items.
        Dim Cx As Integer = CInt(CType(sender, ToolStripMenuItem).Tag)
        EditDo(Cx)
    End Sub

    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        If e.KeyCode = Keys.Return Then
            ' Mono's grid moves its current cell down after this handler all the same, so the
            ' cell is put back and the editor opened after that.
            Dim Cell As DataGridViewCell = DataGridView1.CurrentCell
            ' BeginInvoke runs the lambda after the key has been handled, when the grid has
            ' already moved down; the captured cell is made current again before the editor opens.
            BeginInvoke(Sub()
                            DataGridView1.CurrentCell = Cell
                            ' The editor is placed over the cell's display rectangle, so it only opens
                            ' for a cell that is on screen. (Mono never sets Cell.Displayed, so the
                            ' rectangle itself is asked.)
                            If Not DataGridView1.GetCellDisplayRectangle(Cell.ColumnIndex, Cell.RowIndex, False).IsEmpty Then SetText()
                        End Sub)
            ' Stops the key from going further once the Return has been handled here.
            e.SuppressKeyPress = True
            Exit Sub
        End If
    End Sub

    Private Sub DataGridView1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataGridView1.KeyPress
        Dim keyA As Integer
        keyA = Asc(e.KeyChar)
        ' Only printable characters (code above 31) open the editor, and that character becomes
        ' its first text; Return, Escape and Tab stay with the grid.
        If keyA > 31 Then
            If Not DataGridView1.GetCellDisplayRectangle(DataGridView1.CurrentCell.ColumnIndex, DataGridView1.CurrentCell.RowIndex, False).IsEmpty Then SetText(keyA)
        End If
    End Sub

    Private Sub DataGridView1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DataGridView1.Scroll
        ' The editor sits over the cell's old rectangle, so scrolling commits and closes it first.
        GetText()
        DataGridView1.Select()
    End Sub


    Private Sub DataGridView1_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles DataGridView1.ColumnWidthChanged
        Dim JA, JB As Integer
        Dim ColumnW As Integer
        Dim J, JC As Integer
        ColumnW = e.Column.Width
        JC = e.Column.Index + 1
        ' When the resized column is inside the selected column range, every selected column gets
        ' the same width; the handler is detached during the loop, so the widths it sets do not
        ' start this copy again.
        If LoadF = True Then
            If DataGridView1.Columns(JC - 1).Selected = True Then
                GetSelectColumns(DataGridView1, JA, JB) 'Selectカラム間コピー
                If JC >= JA And JC <= JB Then
                    RemoveHandler DataGridView1.ColumnWidthChanged, AddressOf DataGridView1_ColumnWidthChanged
                    For J = JA To JB
                        DataGridView1.Columns(J - 1).Width = ColumnW
                    Next J
                    AddHandler DataGridView1.ColumnWidthChanged, AddressOf DataGridView1_ColumnWidthChanged
                End If
            End If
        End If
    End Sub

    'テキストエリア
    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        Dim KeyCode As Keys = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.Return Then
            ' Commits the text and opens the editor on the next cell if there is one.
            TextKeyReturn()
            ' Mono leaves the focus on the hidden editor; the grid takes the next keys.
            If Not Text1.Visible Then DataGridView1.Select()
            eventArgs.SuppressKeyPress = True
            Exit Sub
        End If
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            ' TextF is cleared before hiding, so GetText will not write the typed text back;
            ' Escape discards the edit.
            TextF = False
            Text1.Visible = False
            DataGridView1.Select()
            eventArgs.SuppressKeyPress = True
            Exit Sub
        End If
    End Sub

    Private Sub TextKeyReturn()
        GetText()
        ' KeyDirection 1 moves right and wraps to column 1 of the next row: with JN = 2, cell (3,
        ' 2) goes to (4, 1). 2 moves down. 3, or no next cell, leaves the editor closed. Any other
        ' value opens the editor again on the same cell.
        Select Case KeyDirection
            Case 1
                If JP < JN Then
                    JP = JP + 1
                Else
                    If IP < MMax Then
                        IP = IP + 1 : JP = 1
                    Else
                        Exit Sub
                    End If
                End If
            Case 2
                If IP < MMax Then
                    IP = IP + 1
                Else
                    Exit Sub
                End If
            Case 3
                Exit Sub
        End Select
        DataGridView1.CurrentCell = DataGridView1.Rows(IP - 1).Cells(JP - 1)
        SetText()
    End Sub

    ''' <summary>
    ''' With KeyA 0 the editor shows the cell's value with all of it selected, ready to be typed
    ''' over; otherwise it starts with just that character and the caret after it.
    ''' </summary>
    Private Sub SetText(Optional ByRef KeyA As Integer = 0)
        Dim StrA As String
        Dim R1 As Rectangle
        KeyF = True
        ' The current cell's 0-based indices are kept as 1-based IP and JP.
        IP = DataGridView1.CurrentCell.RowIndex + 1 : JP = DataGridView1.CurrentCell.ColumnIndex + 1
        R1 = DataGridView1.GetCellDisplayRectangle(JP - 1, IP - 1, False)
        ' The grid's rectangle is relative to the grid, so the grid's Left and Top are added to
        ' place the box on the form.
        Text1.SetBounds(DataGridView1.Left + R1.Left, DataGridView1.Top + R1.Top, R1.Width, R1.Height)
        If KeyA = 0 Then    'キーコード
            StrA = CStr(DataGridView1.CurrentCell.Value)
            Text1.Text = StrA
            Text1.SelectionStart = 0 : Text1.SelectionLength = Len(StrA)
            Text1.Visible = True
            Text1.Select()
        Else
            Text1.Visible = True
            Text1.Select()
            Text1.Text = Chr(KeyA)
            Text1.SelectionStart = 1 : Text1.SelectionLength = 0
        End If
        TextF = True    'テキストエリアアクティブ
        KeyF = False
    End Sub

    Sub GetText()
        Dim StrA, StrB As String
        ' Does nothing unless an edit is open, so it can be called freely before any action that
        ' leaves the cell.
        If TextF = False Then Exit Sub
        StrA = Text1.Text : StrB = CStr(DataGridView1.Rows(IP - 1).Cells(JP - 1).Value)
        If StrB <> StrA Then
            DataGridView1.Rows(IP - 1).Cells(JP - 1).Value = StrA
            ' Only an actual change goes to SetDo, with the old value StrB and the new value StrA
            ' for that one cell.
            SetDo(1, FormNo, IP, JP, IP, JP, StrB, StrA, False)
        End If
        TextF = False
        Text1.Visible = False
    End Sub

    Sub ClipData()
        Dim I, J, MaxLine As Integer
        Dim StrA As String
        ' Only the first GetDataN(FormNo) rows are copied, not all MMax rows of the grid.
        MaxLine = GetDataN(FormNo)
        With DataGridView1
            ' The first line is "NO" and the column headers, separated by tabs; each following
            ' line starts with the row number and then that row's cells, also tab-separated, and
            ' ends with CR LF.
            StrA = CStr(.TopLeftHeaderCell.Value)
            For J = 1 To JN
                StrA = StrA & vbTab & CStr(.Columns(J - 1).HeaderCell.Value)
            Next J
            StrA = StrA & vbCrLf
            For I = 1 To MaxLine
                StrA = StrA & CStr(.Rows(I - 1).HeaderCell.Value)
                For J = 1 To JN
                    StrA = StrA & vbTab & CStr(.Rows(I - 1).Cells(J - 1).Value)
                Next J
                StrA = StrA & vbCrLf
            Next I
        End With
        ' Whatever was on the clipboard is replaced by this text.
        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText(StrA)         'クリップボードデータセット
    End Sub
End Class
