Option Strict Off
Option Explicit On

' 共通モジュール（ウィンドウ、グリッド、クリップボード、メッセージ、文字列、ファイル）
Namespace Global.VBAll

    ''' <summary>
    ''' Helpers shared by the forms: window placement kept in the settings store, grid selection,
    ''' tab and vbCrLf block text for the clipboard, messages and fixed-width text. Every grid
    ''' helper takes 1-based rows and columns and subtracts 1 when it indexes the DataGridView.
    ''' </summary>
    Public Module DefWin

        ''' <summary>
        ''' True while a cell editor (FormData.Text1) is open.
        ''' </summary>
        Public TextF As Boolean

        '-------------------------------------------------------------------------------
        ' ウィンドウ位置と整数設定（GetSetting/SaveSetting、ProjectSubFolder）
        '-------------------------------------------------------------------------------

        ''' <summary>
        ''' Puts F back where it was last saved. ID Nothing or left out uses the form's Name.
        ''' </summary>
        Public Sub LoadForm(ByVal F As Form, Optional ByVal ID As String = Nothing)
            If ID Is Nothing Then ID = F.Name
            ' Width defaults to 0 when nothing was saved, so a form that was never saved keeps its
            ' designer position and size.
            If GetKeyInt(ID, "Width", 0) <= 0 Then Exit Sub
            ' Manual lets the saved Left and Top stand instead of the form's start-position rule.
            F.StartPosition = FormStartPosition.Manual
            ' Each key that is missing falls back to the form's current value.
            F.SetBounds(GetKeyInt(ID, "Left", F.Left), GetKeyInt(ID, "Top", F.Top), GetKeyInt(ID, "Width", F.Width), GetKeyInt(ID, "Height", F.Height))
            ' Maximizing after SetBounds means that restoring the window returns it to the saved
            ' normal bounds.
            If GetKeyInt(ID, "Maximized", 0) = 1 Then F.WindowState = FormWindowState.Maximized
        End Sub

        Public Sub SaveForm(ByVal F As Form, Optional ByVal ID As String = Nothing)
            Dim R As Rectangle
            If ID Is Nothing Then ID = F.Name
            ' A maximized or minimized window keeps the place it had as a normal window.
            If F.WindowState = FormWindowState.Normal Then R = F.Bounds Else R = F.RestoreBounds
            ' All five values are written under the same ID that LoadForm reads.
            SetKeyInt(ID, "Left", R.Left)
            SetKeyInt(ID, "Top", R.Top)
            SetKeyInt(ID, "Width", R.Width)
            SetKeyInt(ID, "Height", R.Height)
            ' IIf returns Object, which Option Strict Off converts to the Integer parameter.
            SetKeyInt(ID, "Maximized", IIf(F.WindowState = FormWindowState.Maximized, 1, 0))
        End Sub

        Public Function GetKeyInt(ByVal ID As String, ByVal Key As String, ByVal DefaultValue As Integer) As Integer
            ' The value is stored as text and IVal turns it back into an integer. A stored "12.7"
            ' gives 12, and text that is not a number gives 0.
            Return IVal(GetSetting([Class].ProjectSubFolder, ID, Key, CStr(DefaultValue)))
        End Function

        Public Sub SetKeyInt(ByVal ID As String, ByVal Key As String, ByVal Value As Integer)
            SaveSetting([Class].ProjectSubFolder, ID, Key, CStr(Value))
        End Sub

        '-------------------------------------------------------------------------------
        ' グリッド（行と列は１から）
        '-------------------------------------------------------------------------------

        Public Sub SetDGVStyle(ByVal dgv As DataGridView)
            Dim H As Integer
            With dgv
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToResizeRows = False
                .EnableHeadersVisualStyles = False
                .ColumnHeadersDefaultCellStyle.BackColor = ColorTranslator.FromOle([Class].HeaderBackColor)
                .RowHeadersDefaultCellStyle.BackColor = ColorTranslator.FromOle([Class].HeaderBackColor)
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
                ' One height serves both headers and rows. A font height of 12 gives 18 pixels.
                H = .Font.Height + 6
                .ColumnHeadersHeight = H
                .RowTemplate.Height = H
                ' Mono's cell styles keep the font the grid had when it was made, so they follow
                ' the grid's font from here on.
                SetDGVFont(dgv, EventArgs.Empty)
                ' Removing the handler before adding it means that calling SetDGVStyle twice on
                ' one grid still leaves a single handler.
                RemoveHandler .FontChanged, AddressOf SetDGVFont
                AddHandler .FontChanged, AddressOf SetDGVFont
            End With
        End Sub

        Private Sub SetDGVFont(ByVal sender As Object, ByVal e As EventArgs)
            ' The handler is attached only to a grid's FontChanged, so sender is the grid, and
            ' Option Strict Off allows the implicit cast.
            Dim dgv As DataGridView = sender
            dgv.DefaultCellStyle.Font = dgv.Font
            dgv.ColumnHeadersDefaultCellStyle.Font = dgv.Font
            dgv.RowHeadersDefaultCellStyle.Font = dgv.Font
        End Sub

        ''' <summary>
        ''' The pixel width of a column that shows Text in its header and N characters.
        ''' </summary>
        Public Function GetCellWidth(ByVal Text As String, ByVal N As Integer) As Integer
            ' Appending "" turns Nothing into an empty string, and 8 pixels are added as margin.
            ' With a 30-pixel header, N = 5 and CharWidth = 7, the 35-pixel character width wins.
            Dim W As Integer = TextRenderer.MeasureText(Text & "", [Class].ScreenFont).Width + 8
            If W < N * [Class].CharWidth Then W = N * [Class].CharWidth
            Return W
        End Function

        ''' <summary>
        ''' A width for the grid's form that shows the row headers and every column with the
        ''' vertical scroll bar.
        ''' </summary>
        Public Function GetFormWidth(ByVal dgv As DataGridView) As Integer
            Dim W, J As Integer
            Dim F As Form = dgv.FindForm()
            ' The 4 pixels are extra room for the grid border.
            W = dgv.RowHeadersWidth + SystemInformation.VerticalScrollBarWidth + 4
            For J = 0 To dgv.ColumnCount - 1
                W = W + dgv.Columns(J).Width
            Next
            ' The grid must be on a form. The gap between F.Width and ClientSize.Width adds the
            ' form's frame.
            Return W + F.Width - F.ClientSize.Width
        End Function

        ''' <summary>
        ''' Bounds of the selected block. Nothing selected gives the current cell; whole rows give
        ''' every column, whole columns every row.
        ''' </summary>
        Public Sub GetSelectCells(ByVal dgv As DataGridView, ByRef Row1 As Integer, ByRef Col1 As Integer, ByRef Row2 As Integer, ByRef Col2 As Integer)
            Dim C As DataGridViewCell
            Dim R As DataGridViewRow
            Dim K As DataGridViewColumn
            ' The bounds start at their extremes so that Min and Max narrow them to the selection.
            Row1 = Integer.MaxValue : Col1 = Integer.MaxValue : Row2 = 0 : Col2 = 0
            ' Whole rows are checked first, then whole columns, then cells. In a row-header
            ' selection, SelectedRows wins.
            If dgv.SelectedRows.Count > 0 Then
                For Each R In dgv.SelectedRows
                    ' Rows with Index 2 and 4 selected give Row1 = 3 and Row2 = 5, with Col1 = 1
                    ' and Col2 = ColumnCount.
                    Row1 = Math.Min(Row1, R.Index + 1) : Row2 = Math.Max(Row2, R.Index + 1)
                Next
                Col1 = 1 : Col2 = dgv.ColumnCount
            ElseIf dgv.SelectedColumns.Count > 0 Then
                For Each K In dgv.SelectedColumns
                    Col1 = Math.Min(Col1, K.Index + 1) : Col2 = Math.Max(Col2, K.Index + 1)
                Next
                Row1 = 1 : Row2 = dgv.RowCount
            ElseIf dgv.SelectedCells.Count > 0 Then
                ' Scattered cells give their bounding rectangle. Cells at (row 0, col 1) and (row
                ' 2, col 0) give rows 1 to 3 and columns 1 to 2, which includes cells that are not
                ' selected.
                For Each C In dgv.SelectedCells
                    Row1 = Math.Min(Row1, C.RowIndex + 1) : Row2 = Math.Max(Row2, C.RowIndex + 1)
                    Col1 = Math.Min(Col1, C.ColumnIndex + 1) : Col2 = Math.Max(Col2, C.ColumnIndex + 1)
                Next
            ElseIf dgv.CurrentCell IsNot Nothing Then
                Row1 = dgv.CurrentCell.RowIndex + 1 : Row2 = Row1
                Col1 = dgv.CurrentCell.ColumnIndex + 1 : Col2 = Col1
            Else
                ' With no selection and no current cell, the result falls back to the first cell.
                Row1 = 1 : Row2 = 1 : Col1 = 1 : Col2 = 1
            End If
        End Sub

        Public Sub SetSelectCells(ByVal dgv As DataGridView, ByVal Row1 As Integer, ByVal Col1 As Integer, ByVal Row2 As Integer, ByVal Col2 As Integer)
            Dim I, J As Integer
            ' Clearing first leaves only the given block selected.
            dgv.ClearSelection()
            For I = Row1 To Row2
                For J = Col1 To Col2
                    ' Every row and column from Row1 to Row2 and Col1 to Col2 must exist in the
                    ' grid.
                    dgv.Rows(I - 1).Cells(J - 1).Selected = True
                Next
            Next
        End Sub

        ''' <summary>
        ''' The column bounds are worked out and then thrown away.
        ''' </summary>
        Public Sub GetSelectRows(ByVal dgv As DataGridView, ByRef Row1 As Integer, ByRef Row2 As Integer)
            Dim Col1, Col2 As Integer
            GetSelectCells(dgv, Row1, Col1, Row2, Col2)
        End Sub

        Public Sub SetSelectRows(ByVal dgv As DataGridView, ByVal Row1 As Integer, ByVal Row2 As Integer)
            Dim I As Integer
            dgv.ClearSelection()
            ' The grid is switched to RowHeaderSelect so that whole rows can be selected and then
            ' appear in SelectedRows. The mode stays changed afterwards.
            dgv.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            For I = Row1 To Row2
                dgv.Rows(I - 1).Selected = True
            Next
        End Sub

        Public Sub GetSelectColumns(ByVal dgv As DataGridView, ByRef Col1 As Integer, ByRef Col2 As Integer)
            Dim Row1, Row2 As Integer
            GetSelectCells(dgv, Row1, Col1, Row2, Col2)
        End Sub

        ''' <summary>
        ''' This is True only for whole-row selections, not for cells that happen to span a row.
        ''' </summary>
        Public Function CheckSelectRow(ByVal dgv As DataGridView) As Boolean
            Return dgv.SelectedRows.Count > 0
        End Function

        ''' <summary>
        ''' A right click at X, Y makes that cell current unless it lies in the selection. OkF is
        ''' False when X, Y is on no cell.
        ''' </summary>
        Public Sub SetCellPos(ByVal dgv As DataGridView, ByVal X As Integer, ByVal Y As Integer)
            ' HitTest takes client coordinates, such as those of a mouse event on the grid.
            Dim H As DataGridView.HitTestInfo = dgv.HitTest(X, Y)
            ' OkF is the shared flag that callers check after the call.
            [Class].OkF = H.RowIndex >= 0 And H.ColumnIndex >= 0
            If Not [Class].OkF Then Exit Sub
            ' A right click inside the selection keeps a multi-cell selection, so a context menu
            ' can act on the whole block.
            If Not dgv.Rows(H.RowIndex).Cells(H.ColumnIndex).Selected Then
                dgv.CurrentCell = dgv.Rows(H.RowIndex).Cells(H.ColumnIndex)
            End If
        End Sub

        '-------------------------------------------------------------------------------
        ' ブロックとクリップボード（セルの間はタブ、行の後は vbCrLf）
        '-------------------------------------------------------------------------------

        Public Function GetBlockData(ByVal dgv As DataGridView, ByVal Row1 As Integer, ByVal Col1 As Integer, ByVal Row2 As Integer, ByVal Col2 As Integer) As String
            Dim I, J As Integer
            Dim T As New System.Text.StringBuilder
            For I = Row1 To Row2
                For J = Col1 To Col2
                    ' Tabs go only between cells, and every row, the last included, ends with
                    ' vbCrLf. A 2×2 block gives "a" Tab "b" CrLf "c" Tab "d" CrLf.
                    If J > Col1 Then T.Append(vbTab)
                    ' CStr of an empty cell's Nothing gives "".
                    T.Append(CStr(dgv.Rows(I - 1).Cells(J - 1).Value))
                Next
                T.Append(vbCrLf)
            Next
            Return T.ToString
        End Function

        ''' <summary>
        ''' Every cell of the block takes the matching field of T; a cell that T has no field for
        ''' becomes blank.
        ''' </summary>
        Public Sub SetBlockData(ByVal dgv As DataGridView, ByVal Row1 As Integer, ByVal Col1 As Integer, ByVal Row2 As Integer, ByVal Col2 As Integer, ByVal T As String)
            Dim I, J As Integer
            Dim L(), D() As String
            ' A T in GetBlockData's format ends with vbCrLf, so Split adds an empty last element.
            ' Appending "" lets Nothing split as an empty string.
            L = Split(T & "", vbCrLf)
            For I = Row1 To Row2
                ' Rows past the last line get one empty field, so they are blanked. Pasting "a"
                ' Tab "b" CrLf "c" CrLf into a 2×3 block gives a, b, "" and c, "", "".
                If I - Row1 <= UBound(L) Then D = Split(L(I - Row1), vbTab) Else D = New String() {""}
                For J = Col1 To Col2
                    If J - Col1 <= UBound(D) Then
                        dgv.Rows(I - 1).Cells(J - 1).Value = D(J - Col1)
                    Else
                        dgv.Rows(I - 1).Cells(J - 1).Value = ""
                    End If
                Next
            Next
        End Sub

        Public Sub FillData(ByVal dgv As DataGridView, ByVal Row1 As Integer, ByVal Col1 As Integer, ByVal Row2 As Integer, ByVal Col2 As Integer, ByVal Value As String)
            Dim I, J As Integer
            For I = Row1 To Row2
                For J = Col1 To Col2
                    ' The same Value goes into every cell of the block; "" clears it.
                    dgv.Rows(I - 1).Cells(J - 1).Value = Value
                Next
            Next
        End Sub

        ''' <summary>
        ''' Adds N empty fields to the end of each line of T.
        ''' </summary>
        Public Sub AddNullData(ByRef T As String, ByVal N As Integer)
            ' Every line of T ends with vbCrLf, so N tabs go in front of each one. "a" CrLf with N
            ' = 2 becomes "a" Tab Tab CrLf, which has three fields. N of 0 or less leaves T
            ' unchanged.
            If N > 0 Then T = Replace(T, vbCrLf, New String(CChar(vbTab), N) & vbCrLf)
        End Sub

        ''' <summary>
        ''' ClipT gets the clipboard text with vbCrLf after every line, ClipRN its line count and
        ''' ClipCN the most fields in a line.
        ''' </summary>
        Public Sub GetClipData()
            Dim L() As String
            Dim I As Integer
            ' Replacing CrLf before CR counts each pair as one line break, so CrLf, CR and LF line
            ' endings are all accepted.
            Dim T As String = Replace(Replace(Clipboard.GetText & "", vbCrLf, vbLf), vbCr, vbLf)
            ' One trailing break is dropped so the final line end does not add an empty row. An
            ' empty clipboard gives ClipRN = 1, ClipCN = 1 and ClipT = vbCrLf.
            If T.EndsWith(vbLf) Then T = T.Substring(0, T.Length - 1)
            L = Split(T, vbLf)
            [Class].ClipRN = L.Length
            [Class].ClipCN = 1
            For I = 0 To UBound(L)
                ' A line's field count is its tab count plus one: "a" Tab "b" Tab "c" counts as 3.
                [Class].ClipCN = Math.Max([Class].ClipCN, UBound(Split(L(I), vbTab)) + 1)
            Next
            ' Rejoining with a final vbCrLf gives the same format that GetBlockData produces and
            ' SetBlockData reads.
            [Class].ClipT = Join(L, vbCrLf) & vbCrLf
        End Sub

        Public Sub SetClipData()
            ' Clipboard.SetText rejects an empty string, so empty text clears the clipboard
            ' instead.
            If [Class].ClipT = "" Then
                Clipboard.Clear()
            Else
                Clipboard.SetText([Class].ClipT)
            End If
        End Sub

        '-------------------------------------------------------------------------------
        ' メッセージと文字列
        '-------------------------------------------------------------------------------

        Public Sub MsgOkE(ByVal Msg As String)
            ' MsgOkE shows the Critical icon and MsgOkI the Information icon; both use AppName as
            ' the title.
            MsgBox(Msg, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, [Class].AppName)
        End Sub

        Public Sub MsgOkI(ByVal Msg As String)
            MsgBox(Msg, MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, [Class].AppName)
        End Sub

        ''' <summary>
        ''' T becomes a whole number from Min to Max, or Default when it is not a number.
        ''' </summary>
        Public Sub CheckTextLeave(ByRef T As String, ByVal Min As Integer, ByVal Max As Integer, ByVal DefaultValue As Integer)
            Dim N As Integer
            ' IsNumeric accepts "2.5", which IVal floors to 2 before clamping. With Min 1 and Max
            ' 10, "25" becomes "10", "0" becomes "1" and "x" becomes DefaultValue.
            If IsNumeric(T) Then
                N = IVal(T)
                If N < Min Then N = Min
                If N > Max Then N = Max
            Else
                N = DefaultValue
            End If
            T = CStr(N)
        End Sub

        Public Function IVal(ByVal T As String) As Integer
            ' Val reads the leading number and Int floors it: "12abc" gives 12, "-2.5" gives -3
            ' and "" gives 0. A value outside the Integer range makes CInt throw
            ' OverflowException.
            Return CInt(Int(Val(T & "")))
        End Function

        ''' <summary>
        ''' Takes the text before the first comma off A, together with the comma.
        ''' </summary>
        Public Function ReadStr(ByRef A As String) As String
            ' InStr is 1-based and returns 0 when there is no comma. A = "ab,cd,e" returns "ab"
            ' and leaves "cd,e", so repeated calls read the fields in order. Quotes get no special
            ' handling.
            Dim F As Integer = InStr(A, ",")
            If F = 0 Then
                ReadStr = A
                A = ""
            Else
                ReadStr = Left(A, F - 1)
                A = Mid(A, F + 1)
            End If
        End Function

        ''' <summary>
        ''' N right-aligned in L characters; a longer number is kept whole.
        ''' </summary>
        Public Function UInt(ByVal N As Integer, ByVal L As Integer) As String
            ' UInt(42, 5) gives "   42", and UInt(123456, 3) gives "123456".
            Return CStr(N).PadLeft(L)
        End Function

        ''' <summary>
        ''' T cut or padded to L half-width columns; a full-width character takes two.
        ''' </summary>
        Public Function UStr(ByVal T As String, ByVal L As Integer) As String
            Dim S As New System.Text.StringBuilder
            Dim W, K As Integer
            For Each Ch As Char In T & ""
                ' ASCII and half-width katakana (FF61 to FF9F) take one column and every other
                ' character takes two.
                If AscW(Ch) < &H80 Or (AscW(Ch) >= &HFF61 And AscW(Ch) <= &HFF9F) Then K = 1 Else K = 2
                ' A character that would overrun L is dropped along with the rest of the text, and
                ' spaces fill the gap. "Aあ" with L = 2 gives "A" and one space.
                If W + K > L Then Exit For
                S.Append(Ch)
                W = W + K
            Next
            Return S.ToString & Space(L - W)
        End Function

        ''' <summary>
        ''' The Integer and String overloads swap two variables in place through ByRef.
        ''' </summary>
        Public Sub Swap(ByRef A As Integer, ByRef B As Integer)
            Dim T As Integer = A
            A = B
            B = T
        End Sub

        Public Sub Swap(ByRef A As String, ByRef B As String)
            Dim T As String = A
            A = B
            B = T
        End Sub

    End Module

    ''' <summary>
    ''' The settings file (Class.dat) and data file (.csd) are text, one value a line.
    ''' </summary>
    Public Module DefFile

        ''' <summary>
        ''' One writer and one reader are shared module-wide, so only one file can be open for each
        ''' direction at a time, between Open and Close.
        ''' </summary>
        Private sw As System.IO.StreamWriter
        Private sr As System.IO.StreamReader

        Public Sub swOpen(ByVal FileName As String, ByVal Append As Boolean)
            ' UTF8Encoding(False) writes no byte order mark. Append True adds to an existing file.
            sw = New System.IO.StreamWriter(FileName, Append, New System.Text.UTF8Encoding(False))
        End Sub

        Public Sub swWriteData(ByVal V As String)
            sw.WriteLine(V)
        End Sub

        Public Sub swWriteData(ByVal V As Integer)
            ' Invariant culture keeps numbers in the same text under any locale, which matches the
            ' invariant parse in srReadData.
            sw.WriteLine(V.ToString(Globalization.CultureInfo.InvariantCulture))
        End Sub

        Public Sub swWriteData(ByVal V As Single)
            ' The "R" format writes a Single that parses back to the same value.
            sw.WriteLine(V.ToString("R", Globalization.CultureInfo.InvariantCulture))
        End Sub

        Public Sub swWriteData(ByVal V As Boolean)
            ' Writes "True" or "False", which Boolean.Parse reads back.
            sw.WriteLine(V.ToString)
        End Sub

        Public Sub swWriteLine(ByVal Text As String)
            sw.WriteLine(Text)
        End Sub

        Public Sub swClose()
            ' Closing flushes the buffered text. Setting sw to Nothing lets swClose be called
            ' again harmlessly.
            If sw IsNot Nothing Then sw.Close()
            sw = Nothing
        End Sub

        Public Sub srOpen(ByVal FileName As String)
            ' The reader skips a byte order mark if one is present and otherwise reads UTF-8.
            sr = New System.IO.StreamReader(FileName, System.Text.Encoding.UTF8)
        End Sub

        Public Sub srReadLine(ByRef Text As String)
            Text = sr.ReadLine()
            ' The end of the file raises an exception instead of returning Nothing. Files must
            ' therefore be read in the same order and count of values as they were written.
            If Text Is Nothing Then Throw New System.IO.EndOfStreamException()
        End Sub

        Public Sub srReadData(ByRef V As String)
            srReadLine(V)
        End Sub

        Public Sub srReadData(ByRef V As Integer)
            Dim T As String = ""
            srReadLine(T)
            ' A line that is not an integer, such as a Single written with "R", makes Parse throw
            ' FormatException.
            V = Integer.Parse(T, Globalization.CultureInfo.InvariantCulture)
        End Sub

        Public Sub srReadData(ByRef V As Single)
            Dim T As String = ""
            srReadLine(T)
            V = Single.Parse(T, Globalization.CultureInfo.InvariantCulture)
        End Sub

        Public Sub srReadData(ByRef V As Boolean)
            Dim T As String = ""
            srReadLine(T)
            ' Boolean.Parse accepts "True" and "False" in any letter case.
            V = Boolean.Parse(T)
        End Sub

        Public Sub srClose()
            ' The reader is released the same way as swClose.
            If sr IsNot Nothing Then sr.Close()
            sr = Nothing
        End Sub

    End Module

End Namespace
