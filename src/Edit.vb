' Carries out cut, copy, paste, clear, row insert and row delete on the grid of the active data
' form, and records each change in a circular undo history held in the shared Do* arrays. EditDo
' reads the selection and changes the grid through VBAll helpers or through InsRow and DelRow. It
' then calls SetDo with an operation code, the block text before the change (A) and the block text
' after it (B). UnDo and ReDo move DoIndex through that history, read the entry with GetDo and
' reapply A or B; the sign of a DoMenu entry shows whether that entry is currently applied.
' SetData and GetData copy between the grids and the shared arrays (KName, CName, SName, StudD,
' SenD), and GetData calls SetStartDo when NC or NS changes.
Option Compare Text
Option Strict Off
Option Explicit On


Module Edit

	''' <summary>
	''' Dispatches one edit command on the active form's current selection; Index values with no
	''' Case (such as 7 or 13) change nothing. Each branch that alters the grid records an undo code
	''' (2 to 11) with the 1-based block corners, so UnDo and ReDo can replay it.
	''' </summary>
	Public Sub EditDo(ByVal Index As Integer)

        Dim F1 As FormData
		Dim Row1, Row2, Col1, Col2 As Integer
		Dim Ra, Ca, Sa, Sb, I, I1 As Integer
		Dim Ta, Tb As String
		
        F1 = FormDataA(ActiveFormDataNo)
        Call VBAll.GetSelectCells(F1.DataGridView1, Row1, Col1, Row2, Col2)

        ' Ra and Ca are the selection's row and column counts; a 3x2 block from row 5, column 2
        ' gives Ra=3 and Ca=2.
        Ra = Row2 - Row1 + 1 : Ca = Col2 - Col1 + 1

        Select Case Index
            Case 1
                ' Copies the block to the clipboard and blanks it; undo code 2 keeps the old text
                ' in A so UnDo can restore it.
                ClipT = VBAll.GetBlockData(F1.DataGridView1, Row1, Col1, Row2, Col2)
                Call VBAll.SetClipData()
                Call VBAll.FillData(F1.DataGridView1, Row1, Col1, Row2, Col2, "")
                Call SetDo(2, F1.FormNo, Row1, Col1, Row2, Col2, ClipT, "")
            Case 2
                ClipT = VBAll.GetBlockData(F1.DataGridView1, Row1, Col1, Row2, Col2)
                Call VBAll.SetClipData()
            Case 3
                '貼付
                Call VBAll.GetClipData()
                ' Appends the selected block below the existing clipboard text. The narrower side
                ' is padded by the width difference first, so both parts have the same column
                ' count before they are joined.
                Ta = VBAll.GetBlockData(F1.DataGridView1, Row1, Col1, Row2, Col2)
                '貼り付け
                Sa = ClipCN
                If Sa < Ca Then
                    '貼付元のコピーより貼付先の幅が大きい場合
                    Call VBAll.AddNullData(ClipT, Ca - ClipCN)
                ElseIf Sa > Ca Then
                    '貼付元のコピーより貼付先の幅が小さい場合
                    Call VBAll.AddNullData(Ta, ClipCN - Ca)
                End If
                '貼付先のデータの後ろに貼付元のコピーを加える
                ClipT = ClipT & Ta
                Call VBAll.SetClipData()
            Case 4
                Call VBAll.GetClipData()
                '単一選択
                If Row1 = Row2 And Col1 = Col2 Then
                    Row2 = Row1 + ClipRN - 1
                    Col2 = Col1 + ClipCN - 1
                    If Row2 > F1.MMax Then
                        Row2 = F1.MMax
                    End If
                    If Col2 > F1.JN Then
                        Col2 = F1.JN
                    End If
                    Call VBAll.SetSelectCells(F1.DataGridView1, Row1, Col1, Row2, Col2)
                    '貼付元の幅のコピーを複写
                    Ta = VBAll.GetBlockData(F1.DataGridView1, Row1, Col1, Row2, Col2)
                    Call VBAll.SetBlockData(F1.DataGridView1, Row1, Col1, Row2, Col2, ClipT)
                    ' Tb is read back from the grid rather than taken from ClipT, so the undo
                    ' entry holds only what actually fit inside the clipped block.
                    Tb = VBAll.GetBlockData(F1.DataGridView1, Row1, Col1, Row2, Col2)
                Else
                    Tb = ClipT
                    ' For a multi-cell selection the clipboard is repeated (Ra-1)\ClipRN + 1
                    ' times. For example, Ra=7 and ClipRN=3 gives I1=2 and three copies (9 rows),
                    ' which is enough to cover all 7 rows.
                    I1 = (Ra - 1) \ ClipRN
                    For I = 1 To I1
                        '複数選択
                        Tb = Tb & ClipT
                    Next
                    Ta = VBAll.GetBlockData(F1.DataGridView1, Row1, Col1, Row2, Col2)
                    Call VBAll.SetBlockData(F1.DataGridView1, Row1, Col1, Row2, Col2, Tb)
                End If
                Call SetDo(3, F1.FormNo, Row1, Col1, Row2, Col2, Ta, Tb)
            Case 5
                '欄内複数コピー
                Ta = VBAll.GetBlockData(F1.DataGridView1, Row1, Col1, Row1, Col2)
                Tb = ""
                For I = 1 To Ra
                    Tb = Tb & Ta
                Next
                Ta = VBAll.GetBlockData(F1.DataGridView1, Row1, Col1, Row2, Col2)
                Call VBAll.SetBlockData(F1.DataGridView1, Row1, Col1, Row2, Col2, Tb)

                Call SetDo(4, F1.FormNo, Row1, Col1, Row2, Col2, Ta, Tb)

            Case 6
                '切り取り
                Ta = VBAll.GetBlockData(F1.DataGridView1, Row1, Col1, Row2, Col2)
                Call VBAll.FillData(F1.DataGridView1, Row1, Col1, Row2, Col2, "")
                Call SetDo(5, F1.FormNo, Row1, Col1, Row2, Col2, Ta, "")
            Case 8
                '削除
                ClipT = VBAll.GetBlockData(F1.DataGridView1, Row1, Col1, Row2, Col2)
                Call VBAll.SetClipData()
                Call DelRow(F1.DataGridView1, Row1, Row2)
                Call SetDo(6, F1.FormNo, Row1, Col1, Row2, Col2, ClipT, "", True)

            Case 9
                Call VBAll.GetClipData()
                '貼付
                If Row1 = Row2 Then
                    If Row1 + ClipRN - 1 > F1.MMax Then
                        ClipRN = F1.MMax - Row1 + 1
                    End If
                    If CheckSpace(ClipRN) = 0 Then
                        Exit Sub
                    End If
                    Row2 = Row1 + ClipRN - 1
                    Call InsRow(F1.DataGridView1, Row1, Row2)
                    Call VBAll.SetSelectRows(F1.DataGridView1, Row1, Row2)
                    Call VBAll.SetBlockData(F1.DataGridView1, Row1, Col1, Row2, Col2, ClipT)
                Else

                    If CheckSpace(Ra) = 0 Then
                        Exit Sub
                    End If

                    Call InsRow(F1.DataGridView1, Row1, Row2)
                    Call VBAll.SetBlockData(F1.DataGridView1, Row1, Col1, Row2, Col2, ClipT)
                End If
                Call SetDo(7, F1.FormNo, Row1, Col1, Row2, Col2, "", ClipT, True)

            ' Inserts and pastes Ra rows, then removes those Ra lines from the front of ClipT, so
            ' the next use pastes the following lines.
            Case 10
                Call VBAll.GetClipData()
                If CheckSpace(Ra) = 0 Then
                    Exit Sub
                End If

                Call InsRow(F1.DataGridView1, Row1, Row2)
                Call VBAll.SetBlockData(F1.DataGridView1, Row1, Col1, Row2, Col2, ClipT)
                Call SetDo(8, F1.FormNo, Row1, Col1, Row2, Col2, "", ClipT, True)

                ' Each pass drops the text up to and including the next vbCrLf. For example, "a",
                ' "b" and "c" joined by vbCrLf with Ra=2 leave "c". If a pass finds no vbCrLf, the
                ' clipboard becomes empty.
                For I = 1 To Ra
                    Sb = InStr(ClipT, vbCrLf, CompareMethod.Text)
                    If Sb = 0 Then
                        ClipT = ""
                        Exit For
                    Else
                        ClipT = Mid(ClipT, Sb + 2)
                    End If
                Next
                Call VBAll.SetClipData()

            Case 11
                If CheckSpace(Ra) = 0 Then
                    Exit Sub
                End If

                Call InsRow(F1.DataGridView1, Row1, Row2)
                Call SetDo(9, F1.FormNo, Row1, Col1, Row2, Col2, "", "", True)

            Case 12
                '切り取り
                Ta = VBAll.GetBlockData(F1.DataGridView1, Row1, Col1, Row2, Col2)
                Call DelRow(F1.DataGridView1, Row1, Row2)
                Call SetDo(10, F1.FormNo, Row1, Col1, Row2, Col2, Ta, "", True)

            Case 14
                ' Builds one line per selected row from column JA, reformatted by ArrangeName.
                ' Mid(Tb, 3) removes the leading vbCrLf added before the first line.
                Tb = ""
                For I = Row1 To Row2
                    Tb = Tb & vbCrLf & ArrangeName(CStr(F1.DataGridView1.Rows(I - 1).Cells(JA - 1).Value))
                Next
                Tb = Mid(Tb, 3)
                Ta = VBAll.GetBlockData(F1.DataGridView1, Row1, Col1, Row2, Col2)
                Call VBAll.SetBlockData(F1.DataGridView1, Row1, Col1, Row2, Col2, Tb)

                ' This entry stores IA, JA, IB, JB as its range, not the local
                ' Row1/Col1/Row2/Col2.
                Call SetDo(11, F1.FormNo, IA, JA, IB, JB, Ta, Tb)

        End Select

		F1 = Nothing
	End Sub
    ''' <summary>
    ''' Reformats text in which a full-width space separates two parts, so that each part becomes
    ''' three characters. Text that is empty, longer than 13 characters, has no full-width space at
    ''' position 2 or later, or has a part longer than 3 characters is returned unchanged.
    ''' </summary>
    Private Function ArrangeName(ByRef W As String) As String
        Dim Str As String
        Dim S As Integer
        Dim SM As Integer
        Dim Ra, Rb As String
        Dim LenA, LenB As Integer

        '＝＝＝性と名の間のスペースを一つにする＝＝＝
        Str = W
        ArrangeName = Str
        SM = Len(W)

        If SM < 1 Or SM > 13 Then
            Exit Function
        End If

        ' Only the first full-width space splits the text; any further spaces stay inside Rb.
        S = InStr(W, "　")
        If S < 2 Then
            Exit Function
        End If
        Ra = Mid(W, 1, S - 1)
        Rb = Mid(W, S + 1)

        LenA = Len(Ra)
        If LenA = 1 Then
            Ra = Ra & "　　"
        ElseIf LenA = 2 Then
            Ra = Mid(Ra, 1, 1) & "　" & Mid(Ra, 2)
        ElseIf LenA > 3 Then
            Exit Function
        End If
        ' An empty Rb (text ending in the space) matches no branch, so the result is Ra followed
        ' by one space.
        LenB = Len(Rb)
        If LenB = 1 Then
            Rb = "　　" & Rb
        ElseIf LenB = 2 Then
            Rb = Mid(Rb, 1, 1) & "　" & Mid(Rb, 2)
        ElseIf LenB > 3 Then
            Exit Function
        End If

        Str = Ra & "　" & Rb

        ArrangeName = Str

    End Function


    ''' <summary>
    ''' Reverses the current entry. Codes below 20 are handled here; codes 20 to 29 go to UnDoCA and
    ''' codes 30 and up go to UnDoCB.
    ''' </summary>
    Public Sub UnDo()
        Dim QW, Row1, Col1, Row2, Col2 As Integer
        Dim A As String = ""
        Dim B As String = ""
        Dim W As Integer
        Dim Changef As Boolean
        Dim F1 As FormData

        W = DoMenu(DoIndex)
        Select Case W
            Case Is < 20
            Case Is < 30
                Call UnDoCA(W)
                Exit Sub
            Case Else
                Call UnDoCB(W)
                Exit Sub
        End Select

        ' GetDo reads at DoIndex, so it must run before the index steps back.
        Call GetDo(QW, Row1, Col1, Row2, Col2, A, B, Changef)

        ' Negating marks the entry as undone so that ReDo can flip it back. The index wraps from 0
        ' to DoMax, since the history is circular.
        DoMenu(DoIndex) = -DoMenu(DoIndex)
        DoIndex = DoIndex - 1
        If DoIndex < 0 Then DoIndex = DoMax

        WriteF = True
        F1 = FormDataA(QW)
        ' Row1 and Col1 are 1-based; the grid's Rows and Cells are 0-based.
        F1.DataGridView1.CurrentCell = F1.DataGridView1.Rows(Row1 - 1).Cells(Col1 - 1)
        Call VBBan.SetSelectDGV(F1.DataGridView1, Row1, Col1, Row2, Col2, Changef)
        F1.ChangeF = True
        Select Case W
            Case 1
                Call VBAll.SetBlockData(F1.DataGridView1, Row1, Col1, Row2, Col2, A)
            Case 2
                Call VBAll.SetBlockData(F1.DataGridView1, Row1, Col1, Row2, Col2, A)
            Case 3
                Call VBAll.SetBlockData(F1.DataGridView1, Row1, Col1, Row2, Col2, A)
            Case 4
                Call VBAll.SetBlockData(F1.DataGridView1, Row1, Col1, Row2, Col2, A)
            Case 5
                Call VBAll.SetBlockData(F1.DataGridView1, Row1, Col1, Row2, Col2, A)
            ' Codes 6 and 10 deleted rows, so undoing them reinserts the rows and restores A.
            ' Codes 7 to 9 inserted rows, so undoing them deletes those rows again.
            Case 6
                'メニュー貼付
                Call InsRow(F1.DataGridView1, Row1, Row2)
                Call VBAll.SetBlockData(F1.DataGridView1, Row1, Col1, Row2, Col2, A)
            Case 7
                Call DelRow(F1.DataGridView1, Row1, Row2)
            Case 8
                Call DelRow(F1.DataGridView1, Row1, Row2)
            Case 9
                Call DelRow(F1.DataGridView1, Row1, Row2)
            Case 10
                Call InsRow(F1.DataGridView1, Row1, Row2)
                Call VBAll.SetBlockData(F1.DataGridView1, Row1, Col1, Row2, Col2, A)
            Case 11
                Call VBAll.SetBlockData(F1.DataGridView1, Row1, Col1, Row2, Col2, A)

        End Select

        F1 = Nothing
        Call ShowForm(FormDataA(QW))
        FormMain.SetMenuDo()

    End Sub


    ''' <summary>
    ''' Mirror of UnDo: steps forward first, then restores the entry's positive sign and reapplies
    ''' the change using B, or blanks the block for codes 2 and 5.
    ''' </summary>
    Public Sub ReDo()

        Dim QW, Row1, Col1, Row2, Col2 As Integer
        Dim A As String = ""
        Dim B As String = ""
        Dim W As Integer
        Dim Changef As Boolean
        Dim F1 As FormData

        DoIndex = DoIndex + 1
        If DoIndex > DoMax Then
            DoIndex = 0
        End If
        DoMenu(DoIndex) = -DoMenu(DoIndex)
        W = DoMenu(DoIndex)

        Select Case W

            Case Is < 20
            Case Is < 30
                Call ReDoCA(W)
                Exit Sub
            Case Else
                Call ReDoCB(W)
                Exit Sub

        End Select

        Call GetDo(QW, Row1, Col1, Row2, Col2, A, B, Changef)

        WriteF = True
        F1 = FormDataA(QW)
        F1.DataGridView1.CurrentCell = F1.DataGridView1.Rows(Row1 - 1).Cells(Col1 - 1)
        Call VBBan.SetSelectDGV(F1.DataGridView1, Row1, Col1, Row2, Col2, Changef)
        F1.ChangeF = True
        Select Case W
            Case 1
                Call VBAll.SetBlockData(F1.DataGridView1, Row1, Col1, Row2, Col2, B)
            Case 2
                Call FillData(F1.DataGridView1, Row1, Col1, Row2, Col2, "")
            Case 3
                Call VBAll.SetBlockData(F1.DataGridView1, Row1, Col1, Row2, Col2, B)
            Case 4
                Call VBAll.SetBlockData(F1.DataGridView1, Row1, Col1, Row2, Col2, B)
            Case 5
                Call FillData(F1.DataGridView1, Row1, Col1, Row2, Col2, "")
            Case 6
                Call DelRow(F1.DataGridView1, Row1, Row2)
            Case 7
                Call InsRow(F1.DataGridView1, Row1, Row2)
                Call VBAll.SetBlockData(F1.DataGridView1, Row1, Col1, Row2, Col2, B)
            Case 8
                Call InsRow(F1.DataGridView1, Row1, Row2)
                Call VBAll.SetBlockData(F1.DataGridView1, Row1, Col1, Row2, Col2, B)
            Case 9
                Call InsRow(F1.DataGridView1, Row1, Row2)
            Case 10
                Call DelRow(F1.DataGridView1, Row1, Row2)
            Case 11
                Call VBAll.SetBlockData(F1.DataGridView1, Row1, Col1, Row2, Col2, B)
        End Select
        F1 = Nothing
        FormMain.SetMenuDo()
        Call ShowForm(FormDataA(QW))

    End Sub
    ''' <summary>
    ''' Returns 1 when the last L rows (MMax-L+1 to MMax) are empty in every column, and 0 after
    ''' showing a message otherwise. For example, MMax=100 and L=3 checks rows 98 to 100, which an
    ''' insert of 3 rows would push off the grid. L=0 checks nothing and returns 1.
    ''' </summary>
    Private Function CheckSpace(ByVal L As Integer) As Integer
        Dim F1 As FormData
        Dim J, K As Integer

        F1 = FormDataA(ActiveFormDataNo)

        For J = F1.MMax - L + 1 To F1.MMax
            For K = 1 To F1.JN
                ' CStr of an empty cell gives "", so only cells holding text count as occupied.
                If CStr(F1.DataGridView1.Rows(J - 1).Cells(K - 1).Value) > "" Then
                    Call MsgOkE("挿入のためのスペースが足りません。")
                    CheckSpace = 0
                    Exit Function
                End If
            Next
        Next
        CheckSpace = 1

        F1 = Nothing
    End Function

    ''' <summary>
    ''' Deletes the 1-based rows RowA to RowB by moving every later row up by K and blanking the
    ''' last K rows; the grid's row count stays the same. For example, RowCount=10 and rows 3 to 4
    ''' gives K=2: 0-based rows 2 to 7 take rows 4 to 9, and rows 8 to 9 are blanked.
    ''' </summary>
    Public Sub DelRow(ByVal dgv As DataGridView, ByVal RowA As Integer, ByVal RowB As Integer)

		Dim I, J, K, L, M, I1, I2, I3 As Integer
		K = RowB - RowA + 1
        With dgv
            I1 = RowA - 1
            I2 = .RowCount - K - 1
            I3 = .RowCount - 1
            J = 0
            L = .ColumnCount - 1
            For I = I1 To I2
                '削除数だけ上に詰める
                For M = J To L
                    .Rows(I).Cells(M).Value = .Rows(I + K).Cells(M).Value

                Next
            Next

            For I = I2 + 1 To I3
                '最後に削除する行数だけブランク
                For M = J To L
                    .Rows(I).Cells(M).Value = ""
                Next
            Next
        End With
End Sub

    ''' <summary>
    ''' Inserts K blank rows at RowA by moving rows down by K. The last K rows are overwritten and
    ''' lost, which is why callers check CheckSpace first.
    ''' </summary>
    Public Sub InsRow(ByVal dgv As DataGridView, ByVal RowA As Integer, ByVal RowB As Integer)

		Dim I, J, K, L, M, I1, I2, I3 As Integer
		K = RowB - RowA + 1
        With dgv
            I1 = RowA - 1
            I2 = .RowCount - K - 1
            I3 = .RowCount - 1
            J = 0
            L = .ColumnCount - 1
            ' The copy runs bottom-up so that each source row is read before a lower copy
            ' overwrites it; top-down order would duplicate the first moved row.
            For I = I2 To I1 Step -1
                '挿入数だけ下に移す
                For M = J To L
                    .Rows(I + K).Cells(M).Value = .Rows(I).Cells(M).Value

                Next
            Next

            For I = RowA To RowB
                '最初に挿入する  空白行
                For M = J To L
                    .Rows(I - 1).Cells(M).Value = ""
                Next
            Next

        End With

    End Sub


    ''' <summary>
    ''' Adds an undo entry: PW is the operation code, QW the form number, the four ints the 1-based
    ''' block, A and B the text before and after, and RowF marks row operations.
    ''' </summary>
    Public Sub SetDo(ByVal PW As Integer, ByVal QW As Integer, ByVal Row1 As Integer, ByVal Col1 As Integer, ByVal Row2 As Integer, ByVal Col2 As Integer, ByVal A As String, ByVal B As String, Optional ByVal RowF As Boolean = False)

        Dim W As Integer

        DoIndex = DoIndex + 1
        If DoIndex > DoMax Then
            DoIndex = 0
        End If
        DoMenu(DoIndex) = PW
        DoFormNo(DoIndex) = QW
        DoIS(DoIndex) = Row1
        DoJS(DoIndex) = Col1
        DoIE(DoIndex) = Row2
        DoJE(DoIndex) = Col2
        DoA(DoIndex) = A
        DoB(DoIndex) = B
        DoRowF(DoIndex) = RowF

        ' Zeroing the slot after the new entry ends the redo chain, so entries that were undone
        ' earlier can no longer be redone.
        W = DoIndex + 1
        If W > 100 Then
            W = 0
        End If
        DoMenu(W) = 0

        ' For a real form, the scroll position is saved so GetDo can restore it, the form is
        ' marked changed, and the listed dependent windows are closed.
        If QW > 0 Then
            DoTopRow(DoIndex) = FormDataA(QW).DataGridView1.FirstDisplayedScrollingRowIndex
            DoLeftCol(DoIndex) = FormDataA(QW).DataGridView1.FirstDisplayedScrollingColumnIndex
            FormDataA(QW).ChangeF = True
            If QW = 3 Then
                If FormDataA(4).Visible Then
                    FormDataA(4).Visible = False
                End If
            End If
            If FormClassA.LoadF Then
                FormClassA.Close()
            End If
            If FormClassB.LoadF Then
                FormClassB.Close()
            End If

        End If

        ' QW=-3 keeps FormDataRefer and FormClassRefer open; every other value closes them.
        If QW <> -3 Then
            If FormDataRefer.LoadF Then
                FormDataRefer.Close()
            End If
            If FormClassRefer.LoadF Then
                FormClassRefer.Close()
            End If
        End If
        FormMain.SetMenuDo()
        WriteF = True
    End Sub

    ''' <summary>
    ''' Returns the entry at DoIndex through ByRef arguments and, for forms, scrolls the grid back
    ''' to where it was when the entry was recorded.
    ''' </summary>
    Public Sub GetDo(ByRef QW As Integer, ByRef Row1 As Integer, ByRef Col1 As Integer, ByRef Row2 As Integer, ByRef Col2 As Integer, ByRef A As String, ByRef B As String, Optional ByRef RowF As Boolean = False)
        Dim Index As Integer

        Index = DoIndex
        QW = DoFormNo(Index)
        Row1 = DoIS(Index)
        Col1 = DoJS(Index)
        Row2 = DoIE(Index)
        Col2 = DoJE(Index)
        A = DoA(Index)
        B = DoB(Index)
        RowF = DoRowF(Index)

        If QW > 0 Then
            ' Any exception from setting the scroll position is caught and ignored, so the undo or
            ' redo still proceeds.
            Try
                FormDataA(QW).DataGridView1.FirstDisplayedScrollingRowIndex = DoTopRow(Index)
                FormDataA(QW).DataGridView1.FirstDisplayedScrollingColumnIndex = DoLeftCol(Index)
            Catch ex As Exception
            End Try

            If QW = 3 Then
                If FormDataA(4).Visible Then
                    FormDataA(4).Visible = False
                End If
            End If
            If FormClassA.LoadF Then
                FormClassA.Close()
            End If
            If FormClassB.LoadF Then
                FormClassB.Close()
            End If

        End If

        If FormDataRefer.LoadF Then
            FormDataRefer.Close()
        End If
        If FormClassRefer.LoadF Then
            FormClassRefer.Close()
        End If

    End Sub

    ''' <summary>
    ''' Empties the history: a zero DoMenu entry is treated as "no entry". The other Do* arrays are
    ''' left as they are.
    ''' </summary>
    Public Sub ResetDo()

        DoIndex = 0

        Array.Clear(DoMenu, 0, DoMenu.Length)
        Array.Clear(DoA, 0, DoA.Length)
        Array.Clear(DoB, 0, DoB.Length)
        PatM = -1

        FormMain.SetMenuDo()

    End Sub
    ''' <summary>
    ''' Walks back from DoIndex through positive (applied) entries and zeroes the first one whose
    ''' form number is 0 or 4. The walk wraps from 0 to 100. It stops without refreshing the menu if
    ''' it meets a zero or negative entry first.
    ''' </summary>
    Private Sub SetStartDo()
        '＝＝変更によるスタートを消す＝＝
        Dim I, QW As Integer

        I = DoIndex
        Do
            If DoMenu(I) > 0 Then
                QW = DoFormNo(I)
                Select Case QW
                    Case 0, 4
                        DoMenu(I) = 0
                        Exit Do
                    Case Else
                        I = I - 1
                        If I < 0 Then
                            I = 100
                        End If
                End Select
            Else
                Exit Sub
            End If
        Loop

        FormMain.SetMenuDo()

    End Sub

    ''' <summary>
    ''' Parses four integers from A, then a string from A up to vbCr and a string from B up to vbCr.
    ''' A and B are consumed as they are read.
    ''' </summary>
    Private Sub DoReadPara(ByRef A As String, ByRef B As String, ByRef QW As Integer, ByRef I As Integer, ByRef J1 As Integer, ByRef J2 As Integer, ByRef DA As String, ByRef DB As String)
        QW = DoReadVal(A)
        I = DoReadVal(A)
        J1 = DoReadVal(A)
        J2 = DoReadVal(A)
        DA = DoReadStr(A)
        DB = DoReadStr(B)
    End Sub
    ''' <summary>
    ''' Removes the text up to the first comma (or all of A if there is no comma) and returns its
    ''' Val. For example, "3,12,x" returns 3 and leaves "12,x". Non-numeric text gives 0.
    ''' </summary>
    Public Function DoReadVal(ByRef A As String) As Integer

        Dim S As String
        Dim F As Integer

        F = InStr(A, ",")
        If F = 0 Then
            S = A
            A = ""
        Else
            S = Left(A, F - 1)
            A = Mid(A, F + 1)
        End If
        DoReadVal = Val(S)

    End Function


    Public Function DoReadStr(ByRef A As String) As String

        Dim S As String
        Dim F As Integer


        ' Only vbCr is the separator, so a vbLf that follows it stays at the front of the
        ' remaining A.
        F = InStr(A, vbCr)
        If F = 0 Then
            S = A
            A = ""
        Else
            S = Left(A, F - 1)
            A = Mid(A, F + 1)
        End If
        DoReadStr = S

    End Function


    ''' <summary>
    ''' Refreshes every loaded data form from 1 to NFormData.
    ''' </summary>
    Public Sub SetDataAll()
        Dim F1 As FormData
        Dim I As Integer
        For I = 1 To NFormData
            F1 = FormDataA(I)
            If F1.LoadF Then
                F1.RefreshForm()
            End If
        Next

    End Sub
    ''' <summary>
    ''' GetData returns at once for forms with ChangeF False, so only edited grids are read back.
    ''' </summary>
    Public Sub GetDataAll()
        Dim I As Integer
        For I = 1 To NFormData
            Call GetData(I)
        Next

    End Sub
    ''' <summary>
    ''' Fills form QW's grid from the shared arrays, then blanks every row after NE and clears
    ''' ChangeF so that GetData skips the form until it is edited again.
    ''' </summary>
    Public Sub SetData(ByVal QW As Integer)
        Dim F1 As FormData
        Dim I, J, K As Integer
        Dim IA(3) As Integer
        F1 = FormDataA(QW)
        Select Case QW
            Case 1

                '＝＝＝セットデータ＝＝＝
                F1.NE = NK
                For I = 1 To NK
                    For J = 1 To F1.JN
                        F1.DataGridView1.Rows(I - 1).Cells(J - 1).Value = KName(I, J - 1)
                    Next
                Next


            Case 2

                F1.NE = NC
                For I = 1 To NC
                    For J = 1 To F1.JN
                        F1.DataGridView1.Rows(I - 1).Cells(J - 1).Value = CName(I, J - 1)
                    Next
                Next

            Case 3

                F1.NE = NS
                For I = 1 To NS
                    For J = 1 To F1.JN
                        F1.DataGridView1.Rows(I - 1).Cells(J - 1).Value = SName(I, J - 1)
                    Next
                Next

            Case 4

                ' Form 4 has 7 fixed columns plus one per SName entry, so the column count is
                ' reset here from NS.
                F1.NE = NNow
                F1.JN = 7 + NS
                F1.DataGridView1.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
                F1.DataGridView1.ColumnCount = F1.JN
                For J = 8 To F1.JN
                    F1.DataGridView1.Columns(J - 1).HeaderCell.Value = SName(J - 7, 0)
                    F1.DataGridView1.Columns(J - 1).SortMode = DataGridViewColumnSortMode.NotSortable
                    ' Str(J) adds a leading space for positive numbers and Mid removes it, so J=8
                    ' gives the key "ColWidth8"; the default width comes from the header text.
                    F1.DataGridView1.Columns(J - 1).Width = GetKeyInt("FormData4", "ColWidth" & Mid(Str(J), 2), GetCellWidth(SName(J - 7, 0), 8))
                Next


                For I = 1 To NNow
                    '生徒のデータ
                    For J = 1 To 7
                        F1.DataGridView1.Rows(I - 1).Cells(J - 1).Value = StudD(I, J)
                    Next
                    '選択科目
                    For J = 8 To F1.JN
                        K = SenD(I, J - 7)
                        ' A zero or negative value in SenD is shown as an empty cell.
                        If K > 0 Then
                            F1.DataGridView1.Rows(I - 1).Cells(J - 1).Value = K
                        Else
                            F1.DataGridView1.Rows(I - 1).Cells(J - 1).Value = ""
                        End If

                    Next

                Next

            Case 5

            Case 6

        End Select

        F1.ChangeF = False

        For I = F1.NE + 1 To F1.MMax
            For J = 1 To F1.JN
                F1.DataGridView1.Rows(I - 1).Cells(J - 1).Value = ""
            Next
        Next
        F1 = Nothing

    End Sub


    ''' <summary>
    ''' Copies an edited grid back into its shared arrays. NE is the last row with any text, so
    ''' blank rows inside the data are kept.
    ''' </summary>
    Public Sub GetData(ByVal QW As Integer)
        Dim F1 As FormData
        Dim I, J, J1, SB As Integer

        F1 = FormDataA(QW)
        If F1.ChangeF = False Then
            Exit Sub
        End If

        F1.NE = GetDataN(QW)

        Select Case QW
            Case 1

                NK = F1.NE
                For I = 1 To F1.NE
                    For J = 1 To F1.JN
                        KName(I, J - 1) = F1.DataGridView1.Rows(I - 1).Cells(J - 1).Value
                    Next
                Next


            Case 2
                J1 = NC
                ' NC may stay above the grid's last filled row when GetNC finds later entries
                ' still in use; a change in NC clears an undo entry through SetStartDo.
                NC = GetNC(F1.NE)

                For I = 1 To NC
                    For J = 1 To F1.JN
                        CName(I, J - 1) = F1.DataGridView1.Rows(I - 1).Cells(J - 1).Value
                    Next
                Next
                If NC <> J1 Then
                    Call SetStartDo()
                End If

            Case 3
                SB = NS
                NS = GetNS(F1.NE)
                For I = 1 To NS
                    For J = 1 To F1.JN
                        SName(I, J - 1) = F1.DataGridView1.Rows(I - 1).Cells(J - 1).Value
                    Next
                Next

                If NS <> SB Then
                    Call SetStartDo()
                End If

            Case 4
                ' SenD is cleared first, so choices from removed rows or columns do not remain;
                ' Val turns blank cells into 0. CalcData runs after the arrays are rebuilt.
                Array.Clear(SenD, 0, SenD.Length)
                NNow = F1.NE
                For I = 1 To F1.NE
                    '生徒のデータ
                    For J = 1 To 7
                        StudD(I, J) = F1.DataGridView1.Rows(I - 1).Cells(J - 1).Value
                    Next
                    For J = 8 To F1.JN
                        SenD(I, J - 7) = Val(F1.DataGridView1.Rows(I - 1).Cells(J - 1).Value)
                    Next
                Next

                Call CalcData()

            Case 5
            Case 6

        End Select

        F1.ChangeF = False
        F1 = Nothing

    End Sub
    ''' <summary>
    ''' Scans rows upward from MMax and returns the first row that has text in any of its JN
    ''' columns, or 0 if the grid is empty.
    ''' </summary>
    Public Function GetDataN(ByVal QW As Integer) As Integer

        Dim F1 As FormData
        Dim I, J As Integer

        F1 = FormDataA(QW)
        For I = F1.MMax To 1 Step -1
            For J = 1 To F1.JN
                If CStr(F1.DataGridView1.Rows(I - 1).Cells(J - 1).Value) > "" Then
                    GetDataN = I
                    Exit Function
                End If
            Next
        Next
        F1 = Nothing
        GetDataN = 0

    End Function

    ''' <summary>
    ''' If the grid now ends below NC, returns the highest J in NE+1 to NC for which CSN(0,J,0) or
    ''' NB(J) is positive, otherwise NE. For example, NC=10, NE=7 and NB(9)&gt;0 gives 9.
    ''' </summary>
    Private Function GetNC(ByVal NE As Integer) As Integer

        Dim J As Integer

        If NE < NC Then
            For J = NC To NE + 1 Step -1
                If CSN(0, J, 0) > 0 Or NB(J) > 0 Then
                    GetNC = J
                    Exit Function
                End If
            Next
        End If

        GetNC = NE
    End Function
    ''' <summary>
    ''' Same rule as GetNC, checking SenD(0,J) instead.
    ''' </summary>
    Private Function GetNS(ByVal NE As Integer) As Integer

        Dim J As Integer

        If NE < NS Then
            For J = NS To NE + 1 Step -1
                If SenD(0, J) > 0 Then
                    GetNS = J
                    Exit Function
                End If
            Next
        End If

        GetNS = NE
    End Function


    Public Sub CalcAve()

        Dim I, J, K As Integer

        Array.Clear(AT, 0, AT.Length)
        Array.Clear(AN, 0, AN.Length)

        For I = 1 To NC
            For J = 1 To NB(I)
                K = StudI(I, J) Mod FixBase
                If StudAve(K) >= 0 Then
                    AT(I) = AT(I) + StudAve(K)
                    AN(I) = AN(I) + 1
                End If
            Next
            If AN(I) > 0 Then
                CH(I) = AT(I) / AN(I)
            Else
                CH(I) = 0
            End If
        Next


    End Sub


End Module
