''' <summary>
''' Draws one printed page of a table at a time on PrinterObject's Graphics, with PrintTTK choosing
''' the layout by MenuNo. SetPrint must run first on that page's graphics: every layout divides by
''' the character cell size (PrintCharW, PrintCharH), the margins and the page capacity (PrintRowN,
''' PrintColN) it sets. Each layout works out PageN from those capacities and takes the slice for
''' PageNo. It then prints the header and cells through PrintOut or PrintG and, except
''' PrintDataBase, rules a grid with DrawFrameA or DrawFrameB. The module-level layout fields (TopL,
''' TopH, DataL, DataH, BottomL, BottomH, JN, JP, JL) are written by the layout and read by the
''' frame routines, so they must be final before the frame is drawn.
''' </summary>
Module Print
    ''' <summary>
    ''' JP(n) is the data item shown in printed column n, counted from 1. PrintDataBase stores
    ''' 0-based grid column indices here, while the class layouts store item numbers from 1.
    ''' </summary>
    Dim JP(57) As Integer '項目番号 -> データ順 変換
    ''' <summary>
    ''' Layout in half-width character cells, shared with DrawFrameA and DrawFrameB: TopL/TopH are
    ''' the label column and header rows, DataL/DataH one data block's width and a row's height,
    ''' BottomL/BottomH the trailing total column and row. JN counts the entries in JP and JL, and
    ''' JL(n) is column n's width.
    ''' </summary>
    Dim DataH, BottomL, TopL, JN, DataL, JL(57) As Integer
    Dim TopH, BottomH As Integer
    Dim Pen1 As New Pen(Color.Black)
    Dim Pen2 As New Pen(Color.Black)
    ''' <summary>
    ''' Set in PrintTTK for each page; row 1 of PrintOut and the corner of both frames start here.
    ''' </summary>
    Dim GXH, GYH As Single 'ページ開始座標

    ''' <summary>
    ''' Any MenuNo not listed draws nothing on the page.
    ''' </summary>
    Sub PrintTTK()
        GXH = MarginLeft + PrintCharW * 0.48 'メニュー先頭文字の座標
        ' Built from MarginHead, so SetPrint must already have run for this page.
        GYH = MarginHead + PrintCharH * (1 - 0.16)
        Select Case MenuNo
            Case < 4
                PrintDataBase()
            Case 4
                If PrintDataStyle = 0 Then
                    PrintDataBase()
                Else
                    PrintDataClass()
                End If
            Case 7
                PrintPatN()
            Case 5
                PrintClassA()
            Case 6
                PrintClassB()
        End Select
    End Sub
    ''' <summary>
    ''' Prints the active form's DataGridView as plain text, with no ruling. Column offsets come
    ''' from the on-screen widths rescaled from CharWidth to PrintCharW, and rows PA through PB are
    ''' split into pages of PrintRowN-2 rows; the title line and the column headings take the other
    ''' two rows.
    ''' </summary>
    Private Sub PrintDataBase()
        Dim XH(57), Y1 As Single
        Dim nn, n1, n2, JN1, PC As Integer
        Dim Text1 As String
        Dim F As FormData = FormDataA(ActiveFormDataNo)
        '列番号設定
        If MenuNo < 4 Then
            JN1 = F.JN
            For nn = 1 To JN1
                JP(nn) = nn - 1
            Next
        Else
            JN1 = 0
            ' PDF is 1-based and JP holds the 0-based grid index, so PDF(3) being true puts grid
            ' column 2 next.
            For n1 = 1 To 50 + NS
                If PDF(n1) Then
                    JN1 += 1
                    JP(JN1) = n1 - 1
                End If
            Next
        End If
        'データ書式
        Text1 = "■" & F.Text
        With F.DataGridView1
            XH(0) = MarginLeft
            ' Each column gets its screen width in characters plus 2 characters of gap:
            ' RowHeadersWidth 80 with CharWidth 8 gives 10+2 = 12, so XH(1) = MarginLeft +
            ' 12*PrintCharW.
            XH(1) = XH(0) + (.RowHeadersWidth / CharWidth + 2) * PrintCharW
            For nn = 2 To JN1
                ' XH(nn) is the left edge of printed column nn, so it adds the width of the column
                ' printed before it.
                XH(nn) = XH(nn - 1) + (.Columns(JP(nn - 1)).Width / CharWidth + 2) * PrintCharW
            Next nn
        End With
        'ページ番号
        PC = PrintRowN - 2
        ' Ceiling of the row count over PC: PA=1, PB=45, PC=20 gives (45-1+20)\20 = 3 pages.
        PageN = (PB - PA + PC) \ PC
        With FormDataA(ActiveFormDataNo).DataGridView1
            ' Continuing that example, page 2 covers rows 21 to 40 and page 3 covers rows 41 to 45
            ' after the clamp.
            n1 = PA + (PageNo - 1) * PC
            n2 = n1 + PC - 1
            If n2 > PB Then n2 = PB
            '印刷データ
            Y1 = MarginTop
            PrintHeader()
            ' The form's text goes just below the title band that PrintHeader draws at MarginTop.
            Y1 = MarginTop + TitleHeight
            PrintG(XH(0), Y1, Text1)
            
            Y1 += PrintCharH
            PrintG(XH(0), Y1, CType(.TopLeftHeaderCell.Value, String))
            For nn = 1 To JN1
                PrintG(XH(nn), Y1, CType(.Columns(JP(nn)).HeaderCell.Value, String))
            Next nn
            For nn = n1 To n2
                Y1 += PrintCharH
                ' PA and PB count rows from 1, while the grid's Rows collection counts from 0.
                PrintG(XH(0), Y1, CType(.Rows(nn - 1).HeaderCell.Value, String))
                For n2 = 1 To JN1
                    PrintG(XH(n2), Y1, CType(.Rows(nn - 1).Cells(JP(n2)).Value, String))
                Next n2
            Next nn
        End With
        ' Tells the PrintDocument whether PrintPage has to be raised again for the next page.
        If PageNo < PageN Then
            PrinterObject.HasMorePages = True
        Else
            PrinterObject.HasMorePages = False
        End If
    End Sub
    ''' <summary>
    ''' Prints students grouped by which KName(K,1) prefixes their StudD(n,pSeki) value. Each group
    ''' flagged in PKF gets a block of columns, placed side by side, and each row is a position
    ''' within the groups. Pages run across the blocks first and then down the rows, with a total
    ''' row on the last row page.
    ''' </summary>
    Private Sub PrintDataClass()
        Dim NV As Integer
        Dim X, Y, JN1, XF, XS, nn, N0, N1, N2, N3, N4, JN0, PR As Integer
        Dim KP(MC), K, PE, PS As Integer
        Dim Text As String
        Dim gP(MC, MN), kN0(MC), Kn2(MC, MS) As Integer
        Dim I, AveT, AveN As Integer
        TopL = 5 : TopH = 2 : DataH = 1
        BottomL = 0 : BottomH = 0
        'グループ番号設定
        For N1 = 1 To NNow
            Text = StudD(N1, pSeki)
            For K = 1 To NK
                ' A student joins every group whose name starts the value, e.g. KName "A" takes
                ' "A12". gP(K,i) is then the i-th student of group K and kN0(K) the group's size.
                If Left(Text, Len(KName(K, 1))) = KName(K, 1) Then
                    kN0(K) += 1 : gP(K, kN0(K)) = N1
                End If
            Next K
        Next N1
        '列番号設定
        JN1 = 0
        ' KP lists the group numbers flagged in PKF in order, and JN1 counts them.
        For N1 = 1 To NK
            If PKF(N1) Then
                JN1 += 1 : KP(JN1) = N1
            End If
        Next
        JN = 0
        ' Items 1 to 7 are student fields with widths from LData; items above 7 are SenD columns,
        ' 4 wide, headed by SName(item-7,0).
        For N1 = 1 To 7
            If PDF(N1) Then
                JN += 1 : JP(JN) = N1 : JL(JN) = LData(N1)
            End If
        Next
        For N1 = 1 To NS
            If PDF(7 + N1) Then
                JN += 1 : JP(JN) = 7 + N1 : JL(JN) = 4
            End If
        Next N1
        ' The width of one group's block: every column plus one separator, so widths 6 and 4 give
        ' 12.
        DataL = 0
        For N1 = 1 To JN
            DataL += JL(N1) + 1
        Next N1
        ' Style 2 packs as many blocks as fit beside the label column, e.g. PrintColN 80 with
        ' DataL 12 gives (80-5-0-2)\12 = 6; other styles print one block per page.
        If PrintDataStyle = 2 Then
            XF = (PrintColN - TopL - BottomL - 2) \ DataL
            If XF < 1 Then XF = 1
        Else
            XF = 1
        End If
        ' Horizontal page count: 13 groups at 6 per page give 3.
        N0 = (JN1 - 1) \ XF + 1 'グループ数
        PE = 0
        For N1 = 1 To JN1
            K = KP(N1)
            If kN0(K) > PE Then PE = kN0(K)
        Next N1
        ' Rounds the largest group up to the next multiple of 5, always adding at least one row:
        ' 23 gives 25 and 25 gives 30.
        PE = (PE \ 5) * 5 + 5 'ページ行数
        'ページ数設定
        PR = PrintRowN - TopH - BottomL - 2
        ' At least 5 rows per page, rounded down to a multiple of 5, so the heavier rule
        ' DrawFrameB draws under every fifth data row keeps its numbering across pages.
        If PR < 5 Then PR = 5
        PR = (PR \ 5) * 5
        ' Vertical page count: PE 30 with PR 20 gives 2, so PageN is 3*2 = 6 in the running
        ' example.
        PS = (PE - 1) \ PR + 1 'グループ行数
        PageN = N0 * PS 'ページ総数
        ' Pages go across first: pages 1 to 3 show rows 1 to 20 of the three block sets, and pages
        ' 4 to 6 show rows 21 to 30.
        nn = (PageNo - 1) Mod N0 '横グループ番号
        XS = nn * XF + 1 '列始点項目番号
        XF = XS + XF - 1 '列終点項目番号
        ' XF is reused here as the position of the last group on this page, so the last page
        ' across may hold fewer blocks.
        If XF >= JN1 Then XF = JN1
        nn = ((PageNo - 1) \ N0) * PR + 1 '行始点項目番号
        N2 = nn + PR - 1 '行終点項目番号
        If N2 >= PE Then N2 = PE
        '印刷開始
        PrintHeader()
        ' Row 1 holds the group names and row 2 the column headings, which is why TopH is 2; the
        ' data starts at row 3.
        Y = 1 : X = 1 + TopL
        For n1 = XS To XF
            K = KP(n1)
            PrintOut(X, Y, KName(K, 0))
            X += DataL
        Next n1
        Y += 1
        X = 1 + TopL
        ' K only counts the blocks here, so the same headings repeat once per block.
        For K = XS To XF
            Text = ""
            For N3 = 1 To JN
                JN1 = JP(N3) : JN0 = JL(N3)
                If JN1 <= 7 Then
                    Text = UStr(WData(JN1), JN0)
                Else
                    Text = UStr(SName(JN1 - 7, 0), JN0)
                End If
                PrintOut(X, Y, Text) : X = X + JN0 + 1
            Next N3
        Next K
        '項目表示
        Y += 1
        For N1 = nn To N2
            ' The label column holds the row's position within each group.
            PrintOut(1, Y, UInt(N1, 3))
            X = 1 + TopL
            For N4 = XS To XF
                K = KP(N4)
                ' gP is 0 past a group's last member, so a shorter group's block stays blank and X
                ' skips the whole DataL.
                N0 = gP(K, N1)
                If N0 > 0 Then
                    For N3 = 1 To JN
                        JN1 = JP(N3) : JN0 = JL(N3)
                        Select Case JN1
                            Case 5 '教科平均
                                ' A negative StudAve means no average, and it prints as blanks.
                                If StudAve(N0) >= 0 Then
                                    Text = FNUF(Str(StudAve(N0)), JN0)
                                Else
                                    Text = Space(JN0)
                                End If
                            Case <= 7
                                Text = UStr(StudD(N0, JN1), JN0)
                            Case Else
                                JN1 -= 7
                                NV = SenD(N0, JN1)
                                ' Only positive SenD values print; zero or less leaves the cell
                                ' blank.
                                If NV > 0 Then
                                    Text = UInt(NV, JN0)
                                Else
                                    Text = Space(JN0)
                                End If
                        End Select
                        PrintOut(X, Y, Text)
                        X += JN0 + 1
                    Next N3
                Else
                    X += DataL
                End If
            Next N4
            Y += 1
        Next N1
        ' Only the page holding row PE gets the total row. BottomH must be set before DrawFrameB
        ' runs so that the frame takes in that row.
        If N2 = PE Then '最終行で教科平均を表示する
            BottomH = 1
            X = 1 + TopL
            For n1 = XS To XF
                K = KP(n1)
                For N3 = 1 To JN
                    JN1 = JP(N3) : JN0 = JL(N3)
                    Select Case JN1
                        Case 5 '教科平均
                            ' The average of all of the group's students, taken as CalcAve takes it.
                            AveT = 0 : AveN = 0
                            For I = 1 To kN0(K)
                                If StudAve(gP(K, I)) >= 0 Then AveT += StudAve(gP(K, I)) : AveN += 1
                            Next I
                            ' CInt rounds half to even: 70 and 71 give 70.5, which prints as 70. A
                            ' group with no averages prints 0.
                            Text = FNUF(Str(If(AveN > 0, CInt(AveT / AveN), 0)), JN0)
                        Case <= 7
                            Text = Space(JN0)
                        Case Else
                            ' The count of all of the group's students, on this page or not.
                            For I = 1 To kN0(K)
                                ' Kn2 starts at zero on each call, and each group appears once in
                                ' KP, so every count is built only once.
                                If SenD(gP(K, I), JN1 - 7) > 0 Then Kn2(K, JN1 - 7) += 1
                            Next I
                            Text = UInt(Kn2(K, JN1 - 7), JN0)
                    End Select
                    PrintOut(X, Y, Text) : X = X + JN0 + 1
                Next N3
            Next n1
        End If
        '罫線
        DrawFrameB(XF - XS + 1, N2 - nn + 1)
    End Sub
    ''' <summary>
    ''' Builds a 0/1 pattern for each student over the SenD columns flagged in PSF and keeps the
    ''' distinct patterns in descending order with their counts. It then prints one row per pattern,
    ''' showing the count under each column the pattern marks, followed by per-column totals.
    ''' </summary>
    Private Sub PrintPatN()
        Dim X, nn, nj, nt, Y, N0, N2, N1, N4, NS1, NS0, NS2 As Integer
        Dim Pata(MP), Text As String
        Dim Kn(MP), SS(MS) As Integer
        ' Gives column 0 a heading so that PSF(0) can select it like any SenD column.
        SName(0, 0) = "性別"
        JN = 0
        For nn = 0 To NS
            If PSF(nn) Then
                JN += 1 : JP(JN) = nn
            End If
        Next
        NP = 0
        For nn = 1 To NNow
            If SenN(nn) > 0 Then
                Text = "" : N1 = 0
                For nj = 1 To JN
                    ' Column 0 marks 1 when its value is 0, and other columns mark 1 when nonzero.
                    ' Only the latter count in N1, so a student marked only in column 0 is left
                    ' out. For columns 0, 2 and 5 with values 0, 3 and 0, the pattern is "110"
                    ' with N1 = 1.
                    If JP(nj) = 0 Then
                        If SenD(nn, JP(nj)) = 0 Then
                            Text = Text & "1"
                        Else
                            Text = Text & "0"
                        End If
                    Else
                        If SenD(nn, JP(nj)) = 0 Then
                            Text = Text & "0"
                        Else
                            Text = Text & "1" : N1 += 1
                        End If
                    End If
                Next nj
                If N1 > 0 Then
                    ' Insertion into the descending list: an equal pattern adds one to its count
                    ' and moves on to the next student. A pattern goes before the first smaller
                    ' one, so "100" goes between "101" and "010".
                    For N0 = 1 To NP
                        If Text = Pata(N0) Then
                            Kn(N0) += 1 : GoTo Loop1
                        ElseIf Text > Pata(N0) Then
                            GoTo Insert1
                        End If
                    Next N0
                    N0 = NP + 1
Insert1:
                    ' Shifting from the end downward opens slot N0; when N0 is NP+1 the loop does
                    ' not run.
                    For N2 = NP To N0 Step -1
                        Pata(N2 + 1) = Pata(N2) : Kn(N2 + 1) = Kn(N2)
                    Next N2
                    NP += 1 : Pata(N0) = Text : Kn(N0) = 1
                End If
            End If
Loop1:      Next nn
        '集計
        For nj = 1 To JN
            For N0 = 1 To NP
                If Mid(Pata(N0), nj, 1) = "1" Then
                    SS(nj) += Kn(N0)
                End If
            Next N0
        Next nj
        For N0 = 1 To NP
            SS(0) += Kn(N0)
        Next N0
        '印刷
        PA = 1 : PB = NC : TopL = 5 : TopH = 1 : DataL = 5
        DataH = 1 : BottomL = 5 : BottomH = 1
        ' X columns and Y patterns fit on a page, and pages go across first as in PrintDataClass:
        ' 20 columns at 12 per page give N4 = 2.
        X = (PrintColN - TopL - BottomL - 2) \ DataL
        If X < 1 Then X = 1
        N4 = (JN - 1) \ X + 1
        Y = PrintRowN - TopH - BottomL - 2
        If Y < 1 Then Y = 1
        NS1 = (NP - 1) \ Y + 1
        PageN = N4 * NS1 'ページ総数
        N0 = (PageNo - 1) Mod N4 '横グループ番号
        N1 = N0 * X + 1
        N2 = N1 + X - 1
        If N2 >= JN Then N2 = JN
        NS0 = ((PageNo - 1) \ N4) * Y + 1
        NS2 = NS0 + Y - 1
        If NS2 >= NP Then NS2 = NP
        PrintHeader()
        Y = 1 : X = 1 : PrintOut(X, Y, "  NO") : X += TopL
        For N0 = N1 To N2
            PrintOut(X, Y, SName(JP(N0), 0)) : X += DataL
        Next N0
        If nt = 0 Then PrintOut(X, Y, "合計")
        Y += 1
        For N0 = NS0 To NS2
            X = 1 : PrintOut(X, Y, UInt(N0, 4)) : X += TopL
            Text = UInt(Kn(N0), 4)
            For nj = N1 To N2
                ' Position nj in the pattern lines up with JP(nj), so N1 to N2 index both the
                ' pattern and the headings.
                If Mid(Pata(N0), nj, 1) = "1" Then
                    PrintOut(X, Y, Text)
                End If
                X += DataL
            Next nj
            If nt = 0 Then PrintOut(X, Y, Text)
            Y += 1
        Next N0
        PrintOut(1, Y, "合計")
        X = 1 + TopL
        For N0 = N1 To N2
            nn = SS(N0)
            ' Zero totals print as four spaces.
            If nn > 0 Then
                Text = UInt(nn, 4)
            Else
                Text = "    "
            End If
            PrintOut(X, Y, Text) : X += DataL
        Next N0
        If nt = 0 Then PrintOut(X, Y, UInt(SS(0), 4))
        ' The total row is inside the frame because BottomH is 1.
        DrawFrameA(N2 - N1 + 1, NS2 - NS0 + 1)
    End Sub
    ''' <summary>
    ''' Prints the CSN counts with classes across and SName rows down. Each cell shows CSN(0,...)
    ''' followed by CSN(1,...) and CSN(2,...) in parentheses. Class index 0 supplies the right-hand
    ''' total column and row index 0 the bottom total row, and a zero count prints blank.
    ''' </summary>
    Private Sub PrintClassA()
        'A:全てのクラスの全生徒: クラスが第1次元
        Dim X, Y, XS, YS, XN, YN, XF, YF, nn, na, nt, N0 As Integer
        Dim Text As String
        PA = 1 : PB = NC : TopL = 10 : TopH = 1 : DataL = 12
        DataH = 1 : BottomL = 14 : BottomH = 1
        ' XN is first the number of classes that fit on a page and then becomes the last class
        ' shown on this page.
        XN = (PrintColN - TopL - BottomL - 2) \ DataL 'ページXNグループ
        If XN < 1 Then XN = 1
        ' Pages go across first: NC 10 at 4 per page gives XF 3, so page 4 returns to class 1 with
        ' the next set of rows.
        XF = (PB - 1) \ XN + 1 'クラスグループ数(横数)
        YN = PrintRowN - TopH - BottomL - 2
        If YN < 1 Then YN = 1
        YF = (NS - 1) \ YN + 1 '生徒グループ数（縦数)
        PageN = XF * YF 'ページ総数
        XS = ((PageNo - 1) Mod XF) * XN + 1
        XN = XS + XN - 1
        If XN >= PB Then XN = PB
        YS = ((PageNo - 1) \ XF) * YN + 1
        YN = YS + YN - 1
        If YN >= NS Then YN = NS
        PrintHeader()
        Y = 1 : X = 1 + TopL
        For nn = XS To XN
            PrintOut(X, Y, CName(nn, 0)) : X += DataL
        Next nn
        If nt = 0 Then PrintOut(X, Y, " 合        計")
        Y += 1
        For N0 = YS To YN
            PrintOut(1, Y, SName(N0, 0))
            X = 1 + TopL
            For nn = XS To XN
                na = CSN(0, nn, N0)
                If na > 0 Then
                    Text = UInt(na, 3) & "(" & UInt(CSN(1, nn, N0), 2) & "," & UInt(CSN(2, nn, N0), 2) & ")"
                Else
                    Text = "          "
                End If
                PrintOut(X, Y, Text) : X += DataL
            Next nn
            If nt = 0 Then PrintOut(X, Y, UInt(CSN(0, 0, N0), 4) & "(" & UInt(CSN(1, 0, N0), 3) & "," & UInt(CSN(2, 0, N0), 3) & ")")
            Y += 1
        Next N0
        ' The bottom row takes row index 0 of CSN for each class, and index (0,0) for the corner
        ' total.
        PrintOut(1, Y, "合計") : X = 1 + TopL
        For nn = XS To XN
            na = CSN(0, nn, 0)
            If na > 0 Then
                Text = UInt(na, 3) & "(" & UInt(CSN(1, nn, 0), 2) & "," & UInt(CSN(2, nn, 0), 2) & ")"
            Else
                Text = "          "
            End If
            PrintOut(X, Y, Text) : X += DataL
        Next nn
        If nt = 0 Then PrintOut(X, Y, UInt(CSN(0, 0, 0), 4) & "(" & UInt(CSN(1, 0, 0), 3) & "," & UInt(CSN(2, 0, 0), 3) & ")")
        '罫線
        DrawFrameA(XN - XS + 1, YN - YS + 1)
    End Sub
    ''' <summary>
    ''' Has the same layout as PrintDataClass, but its blocks are the classes flagged in PCF and its
    ''' members come from StudI. The total row's average is CH(K) for the class.
    ''' </summary>
    Private Sub PrintClassB()
        'B:クラス毎の全生徒: 科目（教科）が第1次元
        Dim NV, KC As Integer
        Dim X, Y, JN1, XF, XS, nn, N0, N1, N2, N3, N4, JN0, PR As Integer
        Dim KP(MC), K, PE, PS As Integer
        Dim Text As String
        Dim Kn2(MC, MS), I As Integer
        TopL = 5 : TopH = 2 : DataH = 1
        BottomL = 0 : BottomH = 0
        'グループ番号設定
        KC = 0
        For K = 1 To NC
            If PCF(K) Then
                KC += 1 : KP(KC) = K
            End If
        Next K
        '列番号設定
        JN = 0
        For n1 = 1 To 7
            If PDF(n1) Then
                JN += 1 : JP(JN) = n1 : JL(JN) = LData(n1)
            End If
        Next n1
        For n1 = 1 To NS
            If PDF(7 + n1) Then
                JN += 1 : JP(JN) = 7 + n1 : JL(JN) = 4
            End If
        Next n1
        DataL = 0
        For N1 = 1 To JN
            DataL += JL(N1) + 1
        Next N1
        If PrintDataStyle = 2 Then
            XF = (PrintColN - TopL - BottomL - 2) \ DataL
            If XF < 1 Then XF = 1
        Else
            XF = 1
        End If
        N0 = (KC - 1) \ XF + 1 'グループ数
        PE = 0
        For N1 = 1 To KC
            K = KP(N1)
            ' The longest class, CSN(0,K,0), sets the number of rows to print.
            If CSN(0, K, 0) > PE Then PE = CSN(0, K, 0)
        Next N1
        PE = (PE \ 5) * 5 + 5 'ページ行数
        'ページ数設定
        PR = PrintRowN - TopH - BottomL - 2
        If PR < 5 Then PR = 5
        PR = (PR \ 5) * 5
        PS = (PE - 1) \ PR + 1 'グループ行数
        PageN = N0 * PS 'ページ総数
        nn = (PageNo - 1) Mod N0 '横グループ番号
        XS = nn * XF + 1 '列始点項目番号
        XF = XS + XF - 1 '列終点項目番号
        If XF >= KC Then XF = KC
        nn = ((PageNo - 1) \ N0) * PR + 1 '行始点項目番号
        N2 = nn + PR - 1 '行終点項目番号
        If N2 >= PE Then N2 = PE
        '印刷開始
        PrintHeader()
        Y = 1 : X = 1 + TopL
        For n1 = XS To XF
            K = KP(n1)
            PrintOut(X, Y, CName(K, 0))
            X += DataL
        Next n1
        Y += 1
        X = 1 + TopL
        For K = XS To XF
            Text = ""
            For N3 = 1 To JN
                JN1 = JP(N3) : JN0 = JL(N3)
                If JN1 <= 7 Then
                    Text = UStr(WData(JN1), JN0)
                Else
                    Text = UStr(SName(JN1 - 7, 0), JN0)
                End If
                PrintOut(X, Y, Text) : X = X + JN0 + 1
            Next N3
        Next K
        '項目表示
        Y += 1
        For N1 = nn To N2
            PrintOut(1, Y, UInt(N1, 3))
            X = 1 + TopL
            For N4 = XS To XF
                K = KP(N4)
                ' Only the remainder by FixBase is used as the student index; 0 means no student
                ' at that position.
                N0 = StudI(K, N1) Mod FixBase
                If N0 > 0 Then
                    For N3 = 1 To JN
                        JN1 = JP(N3) : JN0 = JL(N3)
                        Select Case JN1
                            Case 5 '教科平均
                                If StudAve(N0) >= 0 Then
                                    Text = FNUF(Str(StudAve(N0)), JN0)
                                Else
                                    Text = Space(JN0)
                                End If
                            Case <= 7
                                Text = UStr(StudD(N0, JN1), JN0)
                            Case Else
                                JN1 -= 7
                                NV = SenD(N0, JN1)
                                If NV > 0 Then
                                    Text = UInt(NV, JN0)
                                Else
                                    Text = Space(JN0)
                                End If
                        End Select
                        PrintOut(X, Y, Text)
                        X += JN0 + 1
                    Next N3
                Else
                    X += DataL
                End If
            Next N4
            Y += 1
        Next N1
        If N2 = PE Then '最終行で教科平均を表示する
            BottomH = 1
            X = 1 + TopL
            For n1 = XS To XF
                K = KP(n1)
                For N3 = 1 To JN
                    JN1 = JP(N3) : JN0 = JL(N3)
                    Select Case JN1
                        Case 5 '教科平均
                            Text = FNUF(Str(CH(K)), JN0)
                        Case <= 7
                            Text = Space(JN0)
                        Case Else
                            ' The count of all of the class's students, on this page or not.
                            For I = 1 To NB(K)
                                If SenD(StudI(K, I) Mod FixBase, JN1 - 7) > 0 Then Kn2(K, JN1 - 7) += 1
                            Next I
                            Text = UInt(Kn2(K, JN1 - 7), JN0)
                    End Select
                    PrintOut(X, Y, Text) : X += JN0 + 1
                Next N3
            Next n1
        End If
        '罫線
        DrawFrameB(XF - XS + 1, N2 - nn + 1)
    End Sub
    ''' <summary>
    ''' Rules a simple grid: a thick outer box, thick lines after the label column and after the
    ''' last data column, and thin lines between columns. A thick line runs under the header and
    ''' another under the last data row, leaving the BottomH row inside the box. The thin pen is
    ''' PrintCharH/25 wide and the thick pen twice that.
    ''' </summary>
    Private Sub DrawFrameA(ByRef XN As Integer, ByRef YN As Integer) 'グリッド罫線
        Dim XL, YL, X0, Y0, X1, Y1, PW As Single
        Dim nc As Integer
        PW = PrintCharH / 25
        Pen1.Width = PW : Pen2.Width = 2 * PW
        X0 = GXH : Y0 = GYH
        ' E.g. TopL 5, three data columns of DataL 5 and BottomL 5 give a box 25 characters wide.
        XL = (TopL + (XN * DataL) + BottomL) * PrintCharW
        YL = (TopH + (YN * DataH) + BottomH) * PrintCharH
        X1 = X0 + XL : Y1 = Y0 + YL
        PrinterObject.Graphics.DrawRectangle(Pen2, X0, Y0, XL, YL)
        'X方向罫線描画(XN個)
        XL = X0 + TopL * PrintCharW
        PrinterObject.Graphics.DrawLine(Pen2, XL, Y0, XL, Y1)
        For nc = 2 To XN
            XL += DataL * PrintCharW
            PrinterObject.Graphics.DrawLine(Pen1, XL, Y0, XL, Y1)
        Next nc
        XL += DataL * PrintCharW
        PrinterObject.Graphics.DrawLine(Pen2, XL, Y0, XL, Y1)
        'Y方向罫線描画（YL個)
        YL = Y0 + TopH * PrintCharH
        PrinterObject.Graphics.DrawLine(Pen2, X0, YL, X1, YL)
        ' Each data row advances one PrintCharH, which matches DataH because every layout here
        ' sets it to 1.
        For nc = 2 To YN
            YL += PrintCharH
            PrinterObject.Graphics.DrawLine(Pen1, X0, YL, X1, YL)
        Next nc
        YL += PrintCharH
        PrinterObject.Graphics.DrawLine(Pen2, X0, YL, X1, YL)
    End Sub
    ''' <summary>
    ''' Rules the block layout. Column lines inside a block start below row 1, so each group or
    ''' class name spans its block, and thick lines separate the blocks. Across the rows, a thin
    ''' line runs under the names from the label column rightward, then a thick one under the
    ''' headings, and a thick one under every fifth data row.
    ''' </summary>
    Private Sub DrawFrameB(ByRef XN As Integer, ByRef YN As Integer) 'グリッド罫線
        Dim XL, YL, X0, Y0, X1, Y1, PW As Single
        Dim nc, N0 As Integer
        PW = PrintCharH / 25
        Pen1.Width = PW : Pen2.Width = 2 * PW
        X0 = GXH : Y0 = GYH
        XL = (TopL + (XN * DataL) + BottomL) * PrintCharW
        YL = (TopH + (YN * DataH) + BottomH) * PrintCharH
        X1 = X0 + XL : Y1 = Y0 + YL
        PrinterObject.Graphics.DrawRectangle(Pen2, X0, Y0, XL, YL)
        'X方向罫線描画(XN個)
        XL = X0 + TopL * PrintCharW
        PrinterObject.Graphics.DrawLine(Pen2, XL, Y0, XL, Y1)
        YL = Y0 + PrintCharH
        For nc = 1 To XN
            ' After this loop N0 equals JN, so the next step adds the last column's width and
            ' reaches the block's edge: widths 6 and 4 give an inner line at +7 and the block edge
            ' at +5 more.
            For N0 = 1 To JN - 1
                XL += (JL(N0) + 1) * PrintCharW
                PrinterObject.Graphics.DrawLine(Pen1, XL, YL, XL, Y1)
            Next N0
            ' The last block's right edge is the rectangle's side, since both callers set BottomL
            ' to 0.
            If nc = XN Then GoTo exit1
            XL += (JL(N0) + 1) * PrintCharW
            PrinterObject.Graphics.DrawLine(Pen2, XL, Y0, XL, Y1)
        Next nc
exit1:  'Y方向罫線描画
        YL = Y0 + PrintCharH
        PrinterObject.Graphics.DrawLine(Pen1, X0 + TopL * PrintCharW, YL, X1, YL)
        YL += PrintCharH
        PrinterObject.Graphics.DrawLine(Pen2, X0, YL, X1, YL)
        For nc = 2 To YN
            YL += PrintCharH
            ' Starting from nc 2 under data row 1, nc 6 lands under data row 5, so every fifth
            ' data row gets the thick pen.
            If nc Mod 5 = 1 Then
                PrinterObject.Graphics.DrawLine(Pen2, X0, YL, X1, YL)
            Else
                PrinterObject.Graphics.DrawLine(Pen1, X0, YL, X1, YL)
            End If
        Next nc
        YL += PrintCharH
        PrinterObject.Graphics.DrawLine(Pen2, X0, YL, X1, YL)
    End Sub

    '-------------------------------------------------------------------------------------
    ' プリンターとページの設定、ヘッダー、文字の描画
    '-------------------------------------------------------------------------------------
    Dim PrintFont As Font
    ''' <summary>
    ''' PrintK scales the positions passed to DrawString, while FontK scales the font size; SetPrint
    ''' sets both to 1 except when printing under Mono.
    ''' </summary>
    Dim PrintK As Single ' 文字の位置の単位の換算
    Dim FontK As Single ' 文字の大きさの換算

    ''' <summary>
    ''' Lists the installed printers and selects PrinterName (else the first).
    ''' </summary>
    Sub SetPrinterName(ByVal cmb As ComboBox)
        cmb.Items.Clear()
        For Each P As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            cmb.Items.Add(P)
            If P = PrinterName Then cmb.SelectedIndex = cmb.Items.Count - 1
        Next
        ' With no printers installed, nothing is selected.
        If cmb.SelectedIndex < 0 And cmb.Items.Count > 0 Then cmb.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' HText is the right-hand header: file name, date and time as the check boxes ask.
    ''' </summary>
    Sub GetHeader()
        HText = ""
        ' Appending "" turns a Nothing FileName into an empty string before GetFileName.
        If HNameF Then HText = System.IO.Path.GetFileName(FileName & "")
        ' Trim drops the leading spaces when an earlier part is missing.
        If HDateF Then HText = Trim(HText & "  " & Format(Now, "yyyy/MM/dd"))
        If HTimeF Then HText = Trim(HText & "  " & Format(Now, "HH:mm"))
    End Sub

    ''' <summary>
    ''' PageSetting from PrinterName, PaperSize, Landscape and the margins in millimetres.
    ''' </summary>
    Sub SetPage()
        ' Each margin goes from millimetres to hundredths of an inch: 20 mm gives 78.74, which
        ' becomes 79 as the Integer that Margins takes.
        PageSetting = New System.Drawing.Printing.PageSettings
        PageSetting.PrinterSettings.PrinterName = PrinterName
        PageSetting.PaperSize = PaperSize
        PageSetting.Landscape = Landscape
        ' Margins are in hundredths of an inch.
        PageSetting.Margins = New System.Drawing.Printing.Margins(MarginLeftM * 100 / 25.4, MarginRightM * 100 / 25.4, MarginTopM * 100 / 25.4, MarginBottomM * 100 / 25.4)
    End Sub

    ''' <summary>
    ''' The metrics of the page in PrinterObject, in its Graphics' units.
    ''' </summary>
    Sub SetPrint(ByVal PD As System.Drawing.Printing.PrintDocument, ByVal PreviewF As Boolean)
        Dim G As Graphics = PrinterObject.Graphics
        Dim R As RectangleF = PrinterObject.MarginBounds
        ' The paper less its margins: on landscape paper Mono's MarginBounds takes the top and
        ' bottom margins from its width and the left and right ones from its height.
        With PrinterObject.PageSettings
            If .Landscape Then R = New RectangleF(.Margins.Left, .Margins.Top, .PaperSize.Height - .Margins.Left - .Margins.Right, .PaperSize.Width - .Margins.Top - .Margins.Bottom)
        End With
        ' A printer draws from the corner of its printable area; the preview from the paper's.
        If Not PreviewF Then R.Offset(-PrinterObject.PageSettings.HardMarginX, -PrinterObject.PageSettings.HardMarginY)
        ' Mono's printer graphics place text in points; lines and measures are in hundredths of an
        ' inch. Its fonts are drawn there at 96/72 of their size, so they are asked for at 72/96.
        PrintK = 1 : FontK = 1
        ' Type.GetType finds Mono.Runtime only when running on Mono; the preview always keeps both
        ' factors at 1.
        If Not PreviewF And Type.GetType("Mono.Runtime") IsNot Nothing Then PrintK = 0.72F : FontK = 0.75F
        PrintFont = New Font(PrinterFontName, PrinterFontSize)
        ' The row height is measured on the full-size font, before the scaled font replaces it, so
        ' it stays in the Graphics' own units.
        PrintCharH = PrintFont.GetHeight(G)
        PrintFont = New Font(PrinterFontName, PrinterFontSize * FontK)
        ' The same measure as SetScreenFont: the advance of one half-width character, as drawn.
        PrintCharW = (G.MeasureString("AA", PrintFont).Width - G.MeasureString("A", PrintFont).Width) / PrintK
        MarginLeft = R.Left
        MarginTop = R.Top
        MarginRight = R.Right
        MarginBottom = R.Bottom
        TitleHeight = New Font(TitleFontName, TitleFontSize).GetHeight(G) + PrintCharH / 2
        MarginHead = MarginTop + TitleHeight
        ' Whole rows between the header and the bottom margin, less one: 910 units at a PrintCharH
        ' of 18 give Int(50.5) - 1 = 49.
        PrintRowN = Int((MarginBottom - MarginHead) / PrintCharH) - 1
        PrintColN = Int((MarginRight - MarginLeft) / PrintCharW)
    End Sub

    ''' <summary>
    ''' The title at the left of the header, and HText with the page number at the right.
    ''' </summary>
    Sub PrintHeader()
        Dim T As String = HText
        ' E.g. page 3 of 5 adds "  3/5" to the right-hand text.
        If HPageF Then T = Trim(T & "  " & PageNo & "/" & PageN)
        With PrinterObject.Graphics
            If HTitleF Then .DrawString(HTitle, New Font(TitleFontName, TitleFontSize * FontK), Brushes.Black, PrintK * MarginLeft, PrintK * MarginTop)
            ' The text's width as drawn is already in the units that place it.
            .DrawString(T, PrintFont, Brushes.Black, PrintK * MarginRight - .MeasureString(T, PrintFont).Width, PrintK * MarginTop)
        End With
    End Sub

    ''' <summary>
    ''' Text at half-width column X and row Y of the table below the header: row Y fills the band
    ''' that DrawFrameA and DrawFrameB rule from GYH.
    ''' </summary>
    Sub PrintOut(ByVal X As Integer, ByVal Y As Integer, ByVal Text As String)
        ' Column X counts from MarginLeft in half-width characters and row 1 starts at GYH; both
        ' coordinates are scaled by PrintK like all text positions.
        PrinterObject.Graphics.DrawString(Text, PrintFont, Brushes.Black, PrintK * (MarginLeft + X * PrintCharW), PrintK * (GYH + (Y - 1) * PrintCharH))
    End Sub

    ''' <summary>
    ''' Text at page position X, Y.
    ''' </summary>
    Sub PrintG(ByVal X As Single, ByVal Y As Single, ByVal Text As String)
        ' PrintDataBase uses this with page coordinates it has computed itself, rather than table
        ' rows and columns.
        PrinterObject.Graphics.DrawString(Text, PrintFont, Brushes.Black, PrintK * X, PrintK * Y)
    End Sub
End Module
