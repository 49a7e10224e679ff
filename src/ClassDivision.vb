''' <summary>
''' Keeps two views of a class division in step. The first is a pattern view: students are grouped
''' by gender digit plus one flag per item into Pat, with PatN still unassigned, CPN per class, and
''' per-gender, per-item totals in CSN and RSN. The second is a roster view: student numbers per
''' class in StudI and NB, with mark sums AT, counts AN and averages CH. Moves between a pattern's
''' pool and a class go through PatDownUp so that all the pattern-side counts change together, and
''' roster edits go through AveAdd/AveDel so the averages follow. MakeClass turns the per-class
''' pattern quotas into rosters and ReMakeClassA goes back the other way; the UnDo/ReDo pairs replay
''' logged edits through the same helpers. SaveData and LoadData write and read the state in one
''' fixed order, and the derived values are recomputed after loading.
''' </summary>
Module ClassDivision

    '###################################################################################################
    '■自動でクラス分け(ClassA関係)
    '###################################################################################################
    '------------------------------------------------------------------------------------------------------------
    'クラス分け自動変更のための生徒数データ作成（ClassA）
    '変数
    '　CX   : クラスナンバー
    '　T    : パターン項目ナンバー
    '　H、I、J、CH: 作業変数
    '　CSF(20)、CSNW(20): クラスの生徒数のソート
    'ソート（生徒数の少ない順）
    Public Sub MakeAuto()
        ' Hands out each pattern's remaining students evenly. Every class first gets PatN(T) \ NC
        ' of them, then the rest go one each to the classes that currently hold the fewest
        ' students. Example: 7 left with 3 classes gives 2 to each class, then 1 to the smallest
        ' class. Patterns with a zero or negative pool are skipped, and since PatDownUp lowers
        ' PatN, each handled pattern ends at 0.
        Dim H, I, J, CX, CH, T As Integer
        Dim CSF(MC), CSNW(MC) As Integer
        For T = 1 To NP
            'パターン番号順に取り出す
            H = PatN(T)
            If H > 0 Then
                'クラス均等を優先して配置
                I = H \ NC
                If I > 0 Then
                    For CX = 1 To NC
                        PatDownUp(CX, T, I)
                    Next
                End If
                '残りの人数を生徒数の少ないクラスから配置する
                I = H - I * NC
                If I > 0 Then
                    ' Class sizes are read after the even share was added, so the ranking includes
                    ' it; CSF carries the class numbers alongside CSNW while the pair is sorted.
                    For CX = 1 To NC
                        CSF(CX) = CX
                        CSNW(CX) = CSN(0, CX, 0)
                    Next
                    'ソート
                    For CH = 1 To NC - 1 Step 1
                        ' Selection sort, smallest first; the strict > keeps the first of equal
                        ' sizes as J, so ties go to the class that sits earlier in CSF.
                        J = CH
                        For CX = CH + 1 To NC
                            If CSNW(J) > CSNW(CX) Then J = CX
                        Next
                        Swap(CSF(CH), CSF(J))
                        Swap(CSNW(CH), CSNW(J))
                    Next
                    For CX = 1 To I
                        PatDownUp(CSF(CX), T, 1)
                    Next
                End If
            End If
        Next
    End Sub


    '■パターン一覧の人数を代入
    Public Sub PatDownAll(ByVal C As Integer, ByVal S As Integer, ByVal SE As String, ByRef B As String)
        ' Moves the whole remaining pool of every pattern into class C, in pattern-number order,
        ' when the pattern's gender digit appears in SE and its flag for item S is set. It returns
        ' in B the number of moved patterns, followed by pattern/amount pairs. Example: patterns 2
        ' and 5 with 3 and 4 left give B = "2,2,3,5,4"; Mid(Str(x), 2) strips the leading space
        ' Str puts before a non-negative number.
        Dim I, T, U As Integer
        'パターン番号の低い順に代入
        B = ""
        U = 0
        For T = 1 To NP
            If InStr(SE, Left(Pat(T), 1)) > 0 Then
                If Mid(Pat(T), S + 1, 1) = "1" Then
                    I = PatN(T)
                    If I > 0 Then
                        U = U + 1
                        PatDownUp(C, T, I)
                        B = B & "," & Mid(Str(T), 2) & "," & Mid(Str(I), 2)
                    End If
                End If
            End If
        Next
        ' The count is only known after the loop, so it is put in front last; this
        ' count-then-pairs layout is what cases 21 and 22 of UnDoCA and ReDoCA read with
        ' DoReadVal.
        B = Mid(Str(U), 2) & B
    End Sub

    '■パターン一覧から残り人数を入れる
    Public Sub PatUpAll(ByVal C As Integer, ByVal S As Integer, ByVal SE As String, ByRef B As String)
        ' Mirror of PatDownAll: for the same selection of patterns it returns everything class C
        ' holds to the pool, by passing -CPN(C, T) to PatDownUp.
        Dim I, T, U As Integer
        'パターン番号の低い順に代入
        B = ""
        U = 0
        For T = 1 To NP
            If InStr(SE, Left(Pat(T), 1)) > 0 Then
                If Mid(Pat(T), S + 1, 1) = "1" Then
                    I = -CPN(C, T)
                    If I < 0 Then
                        U = U + 1
                        PatDownUp(C, T, I)
                        ' Str of a negative number starts with "-", so Mid(…, 2) writes the amount
                        ' without its sign, and case 22 of UnDoCA and ReDoCA applies the sign
                        ' itself. Example: I = -4 is written as 4.
                        B = B & "," & Mid(Str(T), 2) & "," & Mid(Str(I), 2)
                    End If
                End If
            End If
        Next
        B = Mid(Str(U), 2) & B
    End Sub

    '■パターン番号一覧から個別に人数を代入
    Public Sub PatDown(ByVal C As Integer, ByVal T As Integer)
        Dim I As Integer
        ' Asks for an amount, giving the pool size PatN(T) to the dialog as M, and moves that many
        ' students of pattern T into class C. With an empty pool it returns before the dialog is
        ' shown.
        I = PatN(T)
        If I < 1 Then Exit Sub
        With FormInputN
            .M = I
            .Text = "パターン代入"
            .ShowDialog()
            I = .N
            ' Disposed here: at exit Mono finalizes the message boxes it owned, which lay out an
            ' undisposed dialog with fonts already finalized.
            .Dispose()
        End With
        ' OkF is read once the dialog has closed; when it is False nothing moves and no undo entry
        ' is logged.
        If OkF = False Then Exit Sub
        'パターンを代入
        PatDownUp(C, T, I)
        ' The logged amount is the one just applied, so case 23 of UnDoCA can pass its negation to
        ' PatDownUp to take the same students back out.
        SetDo(23, -1, C, T, I, 0, "", "", False)
        'クラス分け表３を更新
        FormClassA.DisplayCD() '生徒数更新
        FormPat.DisplayData(C)
    End Sub

    '■パターン個別に残り人数を入れる
    Public Sub PatUp(ByVal C As Integer, ByVal T As Integer)
        Dim I As Integer
        ' Same flow as PatDown, but the dialog limit is what class C already holds of pattern T,
        ' and the amount chosen goes back to the pool.
        I = CPN(C, T)
        If I < 1 Then Exit Sub
        With FormInputN
            .M = I
            .Text = "パターン引き抜き"
            .ShowDialog()
            I = .N
            ' Disposed here: at exit Mono finalizes the message boxes it owned, which lay out an
            ' undisposed dialog with fonts already finalized.
            .Dispose()
        End With
        If OkF = False Then Exit Sub
        'パターンを引き抜き
        ' The count is negated to take students back out. Case 24 logs the negative value, and
        ' undo negates it again.
        I = -I
        PatDownUp(C, T, I)
        SetDo(24, -1, C, T, I, 0, "", "", False)
        FormClassA.DisplayCD()
        FormPat.DisplayData(C)
    End Sub

    '■クラスAの時のクラス交換
    Public Sub SwapClassA(ByVal CX As Integer, ByVal CY As Integer)
        ' Exchanges every per-class count of two classes: the three gender rows of CSN for all
        ' items and the total column, and CPN for every pattern. The whole-school cells CSN(·, 0,
        ' ·), PatN and RSN do not depend on class order, so they stay as they are. Swapping twice
        ' restores the state, which is why UnDoCA and ReDoCA both call it for case 25.
        Dim J, T As Integer
        For J = 0 To 2
            For T = 0 To NS
                Swap(CSN(J, CX, T), CSN(J, CY, T))
            Next
        Next
        For T = 1 To NP
            Swap(CPN(CX, T), CPN(CY, T))
        Next
    End Sub

    '-------------------------------------------------------------------------------------------------------------
    '■クラスAでのDO/UNDOコマンド
    '変数
    '　PX、PY: 入れ替えるパターン項目ナンバー
    '　CX、CY: 交換するクラス（ナンバー）

    Public Sub UnDoCA(ByRef PW As Integer)
        '変数
        Dim D, R As Integer, W As String = ""
        ' Reverses one logged pattern-side edit: the entry is read with GetDo, and its amounts are
        ' reapplied through PatDownUp with the opposite sign. O only receives entry fields these
        ' cases do not use.
        Dim PX, PY, CX, CY, O As Integer
        Dim B As String = "", BN, P As Integer
        Dim C As Boolean
        O = 0
        Select Case PW
            Case 21 '"クラス分け：自動でクラス分け"
                C = False
                GetDo(D, CX, BN, O, O, B, W, C)
                P = DoReadVal(W)
                For R = 1 To P
                    PY = DoReadVal(W)
                    ' Case 21 entries hold amounts that were moved into class CX, so undo negates
                    ' them to take the students back out; case 22 holds unsigned amounts that were
                    ' taken out, so undo adds them back unchanged.
                    PX = -DoReadVal(W)
                    PatDownUp(CX, PY, PX)
                Next
            Case 22 '"クラス分け：自動でクラス分け（纏め）"
                C = False
                GetDo(D, CX, BN, O, O, B, W, C)
                P = DoReadVal(W)
                For R = 1 To P
                    PY = DoReadVal(W)
                    PX = DoReadVal(W)
                    PatDownUp(CX, PY, PX)
                Next
            Case 23 '"クラス分け：人数を割り当て"
                C = False
                ' Cases 23 and 24 share one rule: PX is the signed amount that was applied
                ' (negative for 24), so -PX reverses either.
                GetDo(D, CX, PY, PX, O, W, W, C)
                PatDownUp(CX, PY, -PX)
            Case 24 '"クラス分け：残りの人数を割り当て"
                C = False
                GetDo(D, CX, PY, PX, O, W, W, C)
                PatDownUp(CX, PY, -PX)
            Case 25 '"クラス分け：クラス交換"
                C = False
                GetDo(D, CX, CY, O, O, W, W, C)
                SwapClassA(CX, CY)
        End Select
        'ファイルを記録ありモードにする。
        ACol = 0
        ' Negating the menu entry and stepping DoIndex back, wrapping from below 0 to DoMax, moves
        ' the undo position one place back in the circular log; ReDoCA leaves DoIndex alone.
        DoMenu(DoIndex) = -DoMenu(DoIndex)
        DoIndex = DoIndex - 1
        If DoIndex < 0 Then DoIndex = DoMax
        FormMain.SetMenuDo()
        '画面の表示
        ShowFormClassA()
        WriteF = True
    End Sub

    ''' <summary>
    ''' Replays a logged entry forward with the same reads as UnDoCA but the opposite signs. Case 21
    ''' adds the amounts, case 22 subtracts them, and cases 23 and 24 reapply PX unchanged.
    ''' </summary>
    Public Sub ReDoCA(ByRef PW As Integer)
        '変数
        Dim D, R As Integer, W As String = ""
        Dim PX, PY, CX, CY, O As Integer
        Dim B As String = "", BN, P As Integer
        Dim C As Boolean
        O = 0
        Select Case PW
            Case 21 '"クラス分け：自動でクラス分け"
                C = False
                GetDo(D, CX, BN, O, O, B, W, C)
                P = DoReadVal(W)
                For R = 1 To P
                    PY = DoReadVal(W)
                    PX = DoReadVal(W)
                    PatDownUp(CX, PY, PX)
                Next
            Case 22 '"クラス分け：自動でクラス分け（纏め）"
                C = False
                GetDo(D, CX, BN, O, O, B, W, C)
                P = DoReadVal(W)
                For R = 1 To P
                    PY = DoReadVal(W)
                    PX = -DoReadVal(W)
                    PatDownUp(CX, PY, PX)
                Next
            Case 23 '"クラス分け：人数を割り当て"
                C = False
                GetDo(D, CX, PY, PX, O, W, W, C)
                PatDownUp(CX, PY, PX)
            Case 24 '"クラス分け：残りの人数を割り当て"
                C = False
                GetDo(D, CX, PY, PX, O, W, W, C)
                PatDownUp(CX, PY, PX)
            Case 25 '"クラス分け：クラス交換"
                C = False
                GetDo(D, CX, CY, O, O, W, W, C)
                SwapClassA(CX, CY)
        End Select
        'ファイルを記録ありモードにする。
        ACol = 0
        FormMain.SetMenuDo()
        '画面の表示
        ShowFormClassA()
        WriteF = True
    End Sub


    '-------------------------------------------------------------------------------------------------------------
    'フォームの表示(クラス分け表３、パターン)
    Private Sub ShowFormClassA()
        '生徒が読み込まれていない場合
        If FormClassA.LoadF = False Then
            ' Before the first showing the counts are rebuilt. With nobody in any class, CalcPatN
            ' builds the patterns from scratch; otherwise ArrangeData keeps the class counts and
            ' recounts the pools.
            If CSN(0, 0, 0) = 0 Then
                CalcPatN() 'パターン人数を計算する
            Else
                ArrangeData()
            End If
        Else
            ' A form that is already loaded only needs redrawing, and the pattern list follows the
            ' class in FormClassA.ColP.
            FormClassA.DisplayTable()
            FormPat.DisplayData(FormClassA.ColP)
        End If
        ShowForm(FormClassA)
    End Sub

    '■パターンに人数＋Nの処理
    Private Sub PatDownUp(ByVal C As Integer, ByVal T As Integer, ByVal N As Integer)
        ' Moves N students of pattern T from the pool into class C; a negative N moves them back.
        ' The sum of PatN(T) and all CPN(·, T) stays unchanged. D is 1 or 2 from the gender digit.
        ' For every flagged item, and for the total column 0, the four CSN cells (this gender and
        ' both, this class and all classes) rise by N while RSN falls by N. Callers must keep N
        ' within the pool or the class count, since nothing is checked here.
        Dim D, K As Integer
        PatN(T) = PatN(T) - N
        CPN(C, T) = CPN(C, T) + N
        '人数の計算
        D = Val(Left(Pat(T), 1)) + 1
        For K = 1 To NS
            If Mid(Pat(T), K + 1, 1) = "1" Then
                CSN(D, C, K) = CSN(D, C, K) + N
                CSN(0, C, K) = CSN(0, C, K) + N
                CSN(D, 0, K) = CSN(D, 0, K) + N
                CSN(0, 0, K) = CSN(0, 0, K) + N
                RSN(D, K) = RSN(D, K) - N
                RSN(0, K) = RSN(0, K) - N
            End If
        Next
        CSN(D, C, 0) = CSN(D, C, 0) + N
        CSN(0, C, 0) = CSN(0, C, 0) + N
        CSN(D, 0, 0) = CSN(D, 0, 0) + N
        CSN(0, 0, 0) = CSN(0, 0, 0) + N
        RSN(D, 0) = RSN(D, 0) - N
        RSN(0, 0) = RSN(0, 0) - N
    End Sub

    '-------------------------------------------------------------------------------------------------------------
    '■パターン人数を計算する。
    '作業変数
    '　CH、J 　：作業変数
    '　NT：パターン人数の総合計
    Private Sub CalcN()
        ' Sets NT to the number of students over all patterns, unassigned plus assigned, by adding
        ' each class's CPN to a copy of PatN; PatN itself is not changed. Example: PatN = (1, 0)
        ' and one class with CPN = (2, 3) give NT = 6.
        Dim CH, J As Integer
        Dim TN(MP) As Integer
        'クラス所属のないパターンの人数を計算する
        NT = 0
        For J = 1 To NP
            TN(J) = PatN(J)
        Next
        'クラス所属のパターンの人数を計算する
        For CH = 1 To NC
            For J = 1 To NP
                TN(J) = TN(J) + CPN(CH, J)
            Next
        Next
        For J = 1 To NP
            NT = NT + TN(J)
        Next
    End Sub

    '------------------------------------------------------------------------------------------------------------
    'パターンの作成
    '作業変数
    '　H : パターン項目ナンバー
    Public Sub CalcPatN()
        ' Builds the pattern list from scratch. Every student with at least one item flag (SenN >
        ' 0) becomes a string of the gender digit followed by one 0/1 per item, and equal strings
        ' share one Pat entry whose PatN counts them. Clearing CPN and CSN drops every class
        ' assignment, so all counted students start in the pools.
        Dim I, J As Integer
        Dim I1, I2, H, K As Integer
        Dim W As String
        Array.Clear(Pat, 0, Pat.Length)
        Array.Clear(PatN, 0, PatN.Length)
        Array.Clear(CPN, 0, CPN.Length)
        Array.Clear(CSN, 0, CSN.Length)
        NP = 0
        NX = 0
        H = 0
        For I = 1 To NNow
            'パターン化
            If SenN(I) > 0 Then
                W = ""
                If SenD(I, 0) = 0 Then
                    W = "0"
                Else
                    W = "1"
                End If
                For J = 1 To NS
                    If SenD(I, J) = 0 Then
                        W = W & "0"
                    Else
                        W = W & "1"
                    End If
                Next
                ' Pat is kept in two sorted blocks, gender digit 0 in 1..NX and 1 in NX+1..NP,
                ' each in descending string order, and only the block for this student's gender is
                ' searched.
                If SenD(I, 0) = 0 Then
                    I1 = 1
                    I2 = NX
                Else
                    I1 = NX + 1
                    I2 = NP
                End If
                ' The first entry smaller than W is the insertion point; an equal entry only gains
                ' a count, and running past the block appends at I2 + 1. Example: for the block
                ' "0110", "0010" and W = "0100", W is inserted at position 2.
                For H = I1 To I2
                    If W < Pat(H) Then
                    ElseIf W = Pat(H) Then
                        PatN(H) = PatN(H) + 1
                        GoTo LOOPEND
                    Else
                        GoTo LOOPINS
                    End If
                Next
                H = I2 + 1
LOOPINS:
                'パターンの挿入
                For K = NP To H Step -1
                    Pat(K + 1) = Pat(K)
                    PatN(K + 1) = PatN(K)
                Next
                NP = NP + 1
                Pat(H) = W
                PatN(H) = 1
                If SenD(I, 0) < 1 Then NX = NX + 1
LOOPEND:
            End If
        Next
        SetRSN()
    End Sub

    '■既にクラスが編成されている場合のデータ整理
    Public Sub ArrangeData()
        ' Recounts the pools when classes already hold students. Patterns are matched by string
        ' against the existing list, and each student's pattern number goes into StudPat. Each
        ' pool becomes the number of matching students minus what the classes hold in CPN.
        ' Students without any item flag get StudPat 0 and no pattern.
        Dim I, J, K, H, CX As Integer
        Dim W As String
        ' With nobody in any class it returns at once, leaving PatN and StudPat as they were.
        If CSN(0, 0, 0) = 0 Then Exit Sub
        Array.Clear(PatN, 0, PatN.Length)
        '変数
        K = Len(Pat(1)) - 1
        If K < NS Then
            For H = 1 To NP
                Pat(H) = Pat(H).PadRight(NS + 1, "0")
            Next
        ElseIf K > NS Then
            For H = 1 To NP
                Pat(H) = Mid(Pat(H), 1, NS + 1)
            Next
        End If
        For I = 1 To NNow
            'パターン化
            If SenN(I) > 0 Then
                ' Here the gender digit comes straight from the gender column of StudD, whereas
                ' CalcPatN reads SenD(I, 0), which CalcData sets from that same column.
                If StudD(I, pSei) = "女" Then
                    W = "1"
                Else
                    W = "0"
                End If
                For J = 1 To NS
                    If SenD(I, J) > 0 Then
                        W = W & "1"
                    Else
                        W = W & "0"
                    End If
                Next
            Else
                H = 0
                GoTo LOOPEND
            End If
            'パターンの検索
            For H = 1 To NP
                If W = Pat(H) Then
                    PatN(H) = PatN(H) + 1
                    GoTo LOOPEND
                End If
            Next
            'パターン挿入
            NP = NP + 1
            Pat(H) = W
            PatN(H) = 1
LOOPEND:
            StudPat(I) = H 'StudPat()の挿入
        Next
        '残りの人数
        For CX = 1 To NC
            For H = 1 To NP
                PatN(H) = PatN(H) - CPN(CX, H) '残りの人数
            Next
        Next
        SetRSN()
    End Sub

    '----------------------------------------------------------------------------------
    'RSN(i,j)作成
    Public Sub SetRSN()
        ' Rebuilds the remaining-student totals from the pools alone. RSN(1 or 2, item) holds each
        ' gender and RSN(0, item) both, and column 0 holds the totals. Each pattern adds its PatN
        ' to every item it flags, so a student with two items counts in both item columns but only
        ' once in column 0.
        Dim H, Ha, I As Integer
        Array.Clear(RSN, 0, RSN.Length)
        For H = 1 To NP
            If Mid(Pat(H), 1, 1) = "0" Then Ha = 1 Else Ha = 2
            For I = 1 To NS
                If Mid(Pat(H), I + 1, 1) = "1" Then
                    RSN(Ha, I) = RSN(Ha, I) + PatN(H)
                    RSN(0, I) = RSN(0, I) + PatN(H)
                End If
            Next I
            RSN(Ha, 0) = RSN(Ha, 0) + PatN(H)
            RSN(0, 0) = RSN(0, 0) + PatN(H)
        Next H
    End Sub

    '###################################################################################################
    '## クラス分け後の処理（ClassB）
    '###################################################################################################
    'クラス分けデータの消去
    Public Sub ClearClass()
        ' NB(0), the total over all classes, is cleared along with the rest, so callers that
        ' rebuild it add up from 0.
        Array.Clear(NB, 0, NB.Length)
        Array.Clear(AT, 0, AT.Length)
        Array.Clear(AN, 0, AN.Length)
        Array.Clear(StudI, 0, StudI.Length)
    End Sub

    '----------------------------------------------------------------------
    '手動でクラス分け
    '----------------------------------------------------------------------
    '変数
    '　Ao()、Av()：パターン番号が一致する生徒の番号と成績
    '　　　　値は生徒の成績順に並べる
    'パターン人数チェックについて
    '　パターン指示を読み込めば、その指示と適合する人物を取り出す
    '　実際にクラス分けされた合計はノルマよりも小さくてもOK
    '　クラス分けされた合計がノルマと合わなければエラー
    Public Sub MakeClass()
        ' Turns the per-class quotas in CPN into rosters. For each pattern the matching students
        ' are ranked by mark, best first, and dealt out to the classes in a snake order, so each
        ' class gets a mix of better and weaker students. Quota mismatches are collected in U and
        ' shown together in one message at the end.
        Dim I, CX, CY, J, K, PU, PX, PY, C As Integer
        ' NA is the number of students found with pattern PX, later capped at that pattern's total
        ' class quota.
        Dim H, NA As Integer
        Dim Ao(MNow), Av(MNow), A(MC) As Integer
        ' DN and DV hold the starting class and direction of the snake for odd (index 0) and even
        ' (index 1) pattern numbers. Odd patterns start at class 1 going up and even ones at class
        ' NC going down.
        Dim DN(1), DV(1) As Integer
        Dim U As String = ""
        'クラス分けデータを消去
        ClearClass()
        'パターン一覧データから個別にデータを読み込む番号の作成
        ArrangeData()
        DN(0) = 1 : DV(0) = 1
        DN(1) = NC : DV(1) = -1
        For PX = 1 To NP
            'パターン番号のデータを読み込みAo()に個別にデータの番号を入れる
            NA = 0
            For I = 1 To NNow
                If PX = StudPat(I) Then
                    NA = NA + 1
                    Ao(NA) = I
                    Av(NA) = StudAve(I)
                End If
            Next
            ' A pattern with no students is skipped, including its quota check.
            If NA > 0 Then
                ' Selection sort on Av, highest first; a missing mark is -1 in StudAve, so those
                ' students come last.
                For CX = 1 To NA - 1
                    H = CX
                    For CY = CX + 1 To NA
                        If Av(H) < Av(CY) Then
                            H = CY
                        End If
                    Next
                    Swap(Ao(CX), Ao(H))
                    Swap(Av(CX), Av(H))
                Next
                '人数のチェック
                PY = 0
                For C = 1 To NC
                    A(C) = CPN(C, PX)
                    PY = PY + A(C)
                Next
                If NA <> PY Then
                    U = U & "パターン番号" & Str(PX) & "の人数が合いません。" & vbCrLf
                    If PY < NA Then
                        If PY = 0 Then GoTo LOOPEND
                        ' Capping NA at the quota total means the class walk below always finds a
                        ' class with quota left for every student; without the cap LOOPA would
                        ' never end. Only the PY best-marked students of the pattern are placed.
                        NA = PY
                    End If
                End If
                ' CX is reused as an end marker: placing stops when CY, the next student in rank
                ' order, reaches NA + 1.
                CY = 1
                CX = NA + 1
                K = (PX + 1) Mod 2 '偶数か奇数か
                C = DN(K)
                J = DV(K)
' At each step the current class takes the next-ranked student if its quota A(C) is not used up;
' otherwise it is passed over. At either end the direction turns, so the end class is visited
' twice in a row. Example: 3 classes, quota 2 each, six ranked students, odd pattern: the visits
' go 1,2,3,3,2,1, so class 1 holds the 1st and 6th and class 3 the 3rd and 4th.
LOOPA:
                If A(C) > 0 Then
                    NB(C) = NB(C) + 1
                    StudI(C, NB(C)) = Ao(CY)
                    ' Only students with a mark of 0 or more enter the sum AT and count AN used
                    ' for the class average.
                    PU = StudAve(Ao(CY)) '平均点を計算
                    If PU >= 0 Then
                        AT(C) = AT(C) + PU
                        AN(C) = AN(C) + 1
                    End If
                    A(C) = A(C) - 1
                    CY = CY + 1
                    If CY = CX Then GoTo LOOPB
                End If
                C = C + J
                If C > NC Then
                    C = NC
                    J = -1
                ElseIf C < 1 Then
                    C = 1
                    J = 1
                End If
                GoTo LOOPA
LOOPB:
                ' The next pattern of the same parity starts one class further along, turning at
                ' the ends the same way as the walk itself.
                DN(K) = DN(K) + DV(K)
                If DN(K) > NC Then
                    DN(K) = NC
                    DV(K) = -1
                ElseIf DN(K) < 1 Then
                    DN(K) = 1
                    DV(K) = 1
                End If
            End If
LOOPEND:
        Next
        If Len(U) > 0 Then MsgOkE(U)
        '変数
        For C = 1 To NC
            If AN(C) > 0 Then
                ' Averages and the total NB(0) are computed only once every pattern has been
                ' placed.
                CH(C) = AT(C) / AN(C)
            Else
                CH(C) = 0
            End If
            NB(0) = NB(0) + NB(C)
        Next
        WriteF = True
    End Sub

    '----------------------------------------------------------------------------------
    'クラス内のソート
    'ソートキーの優先順に比較する。
    '〔ふりがな〕の中に使用できない文字が含まれていた場合はメッセージを表示する
    Public Sub SortStud()
        ' Orders each class roster with a selection sort. Two students are compared key by key in
        ' the priority order of SortU/SortV (0 ascending, otherwise descending), and the first key
        ' that differs decides. When students are equal on every key, the earlier one stays the
        ' pick. Pinned students are sorted like the others and keep their pin flag, since whole
        ' roster values are swapped.
        Dim CX, IX, JX, IY, I As Integer
        ' SortUX has slots 0 to 3 and keys are counted from 1, so it holds up to three keys.
        Dim SortUX(3) As Integer
        Dim SS, TT As String
        Dim V, W, U As Integer
        Dim S As String = ""
        '変数
        'ソートキー名が「ふりがな」の場合
        For I = 1 To NU
            ' A furigana key is looked up with index 0, and Furigana rebuilds the keys of all
            ' students first. If a reading has an unusable character, S records whether those
            ' students end up first (ascending) or last, for the message.
            If SortU(I) = 3 Then 'ふりがな
                SortUX(I) = 0  'ふりがな初期値
                Furigana()
                If OkF = False Then
                    If SortV(I) = 0 Then S = "先頭" Else S = "末尾"
                End If
            Else '学年、クラス、組の番号変換
                SortUX(I) = SortU(I)
            End If
        Next
        For CX = 1 To NC
            For IX = 1 To NB(CX) - 1
                ' JX tracks the best student found so far for slot IX; a candidate replaces it
                ' only when the first differing key puts it ahead.
                JX = IX
                For IY = IX + 1 To NB(CX)
                    For I = 1 To NU
                        V = SortUX(I)
                        ' Keys below 7 are StudD columns, compared as text, but 成績 compares the
                        ' marks by value (StudAve) and 7 the pattern number; any other key value is
                        ' ignored.
                        If V < 7 And V <> pMark Then '生徒データ
                            ' Mod FixBase removes the pin flag.
                            SS = StudD(StudI(CX, JX) Mod FixBase, SortUX(I))
                            TT = StudD(StudI(CX, IY) Mod FixBase, SortUX(I))
                            If SortV(I) = 0 Then '昇順
                                If SS < TT Then
                                    GoTo LOOPC
                                ElseIf SS > TT Then
                                    JX = IY
                                    GoTo LOOPC
                                End If
                            Else '降順
                                If SS > TT Then
                                    GoTo LOOPC
                                ElseIf SS < TT Then
                                    JX = IY
                                    GoTo LOOPC
                                End If
                            End If
                        ElseIf V = 7 Or V = pMark Then      'パターン番号、成績
                            W = StudPat(StudI(CX, JX) Mod FixBase)
                            U = StudPat(StudI(CX, IY) Mod FixBase)
                            If V = pMark Then W = StudAve(StudI(CX, JX) Mod FixBase) : U = StudAve(StudI(CX, IY) Mod FixBase)
                            If SortV(I) = 0 Then '昇順
                                If W < U Then
                                    GoTo LOOPC
                                ElseIf W > U Then
                                    JX = IY
                                    GoTo LOOPC
                                End If
                            Else
                                If W > U Then
                                    GoTo LOOPC
                                ElseIf W < U Then
                                    JX = IY
                                    GoTo LOOPC
                                End If
                            End If
                        End If
                    Next
LOOPC:
                Next
                Swap(StudI(CX, IX), StudI(CX, JX))
            Next
        Next
        If S.Length > 0 Then MsgOkE("〔ふりがな〕の中に使用できない文字が含まれていました。" & vbCrLf & _
                                    "該当生徒はクラスの" & S & "に配置されました。")
        WriteF = True
    End Sub

    '----------------------------------------------------------------------------------
    'クラス分けデータの処理（挿入／削除／交換／移動）
    '----------------------------------------------------------------------------------
    '■挿入処理
    Public Sub InsertStd(ByVal C As Integer, ByVal I As Integer, ByVal A As Integer)
        Dim T As Integer
        For T = NB(C) To I Step -1
            StudI(C, T + 1) = StudI(C, T)
        Next
        StudI(C, I) = A
        'クラスデータを更新する
        NB(C) = NB(C) + 1
        NB(0) = NB(0) + 1
        AveAdd(C, I)
    End Sub

    '■削除処理
    Public Sub DeleteStd(ByVal C As Integer, ByVal I As Integer)
        Dim T As Integer
        ' AveDel runs first because it reads the student from slot I, which the shift then
        ' overwrites; the freed last slot is set to 0.
        AveDel(C, I)
        For T = I + 1 To NB(C)
            StudI(C, T - 1) = StudI(C, T)
        Next
        StudI(C, NB(C)) = 0
        'クラスデータを更新する
        NB(C) = NB(C) - 1
        NB(0) = NB(0) - 1
    End Sub

    '■交換処理
    Public Sub SwapStd(ByVal CX As Integer, ByVal IX As Integer, ByVal CY As Integer, ByVal IY As Integer)
        ' Both students leave their classes' sums before the swap and join the new ones after it,
        ' because AveDel and AveAdd read whoever is in the slot; within one class the two steps
        ' cancel out.
        AveDel(CX, IX)
        AveDel(CY, IY)
        'データの交換
        Swap(StudI(CX, IX), StudI(CY, IY))
        AveAdd(CX, IX)
        AveAdd(CY, IY)
    End Sub

    '■移動処理
    Public Sub MoveStd(ByVal CX As Integer, ByVal IX As Integer, ByVal CY As Integer, ByVal IY As Integer)
        Dim T, I As Integer
        'クラスデータの変更
        I = StudI(CX, IX)
        AveDel(CX, IX)
        For T = IX + 1 To NB(CX)
            StudI(CX, T - 1) = StudI(CX, T)
        Next
        StudI(CX, NB(CX)) = 0
        NB(CX) = NB(CX) - 1
        ' Within one class the removal has already shifted the target left, so IY is lowered.
        ' Example: moving slot 2 to 4 in a,b,c,d,e gives a,c,b,d,e, with b placed before d.
        If CX = CY And IX < IY Then IY = IY - 1
        For T = NB(CY) To IY Step -1
            StudI(CY, T + 1) = StudI(CY, T)
        Next
        StudI(CY, IY) = I
        NB(CY) = NB(CY) + 1
        AveAdd(CY, IY)
    End Sub

    '固定⇔解除：＋１００００
    Public Sub FixStd(ByVal C As Integer, ByVal I As Integer)
        ' Values of FixBase and above mark a pinned student, and Mod FixBase recovers the index, so
        ' student numbers must stay below FixBase.
        If StudI(C, I) < FixBase Then
            StudI(C, I) = StudI(C, I) + FixBase '固定
        Else
            StudI(C, I) = StudI(C, I) - FixBase '解除
        End If
    End Sub

    '-------------------------------------
    'クラス分けＢでのクラスの交換
    '-------------------------------------
    '■クラス内の生徒と人数、平均点のクラス交換
    Public Sub SwapClassB(ByVal CX As Integer, ByVal CY As Integer)
        ' Swaps the whole rosters up to capacity MN, empty slots included, together with size,
        ' mark sum, mark count and average, so each class takes its students and figures to the
        ' other position; doing it twice restores the state.
        Dim I As Integer
        For I = 1 To MN
            Swap(StudI(CX, I), StudI(CY, I))
        Next I
        Swap(NB(CX), NB(CY))
        Swap(AT(CX), AT(CY))
        Swap(AN(CX), AN(CY))
        Swap(CH(CX), CH(CY))
    End Sub

    '------------------------------------------------------------------------------
    'クラス分け後のDo/UnDo処理
    '------------------------------------------------------------------------------
    Public Sub UnDoCB(ByRef PW As Integer)
        '変数
        Dim D, R As Integer, W As String = ""
        ' Reverses one logged roster edit with the opposite operation. An insert is undone by
        ' deleting at the same slot and a delete by reinserting the logged value A. Swaps and pin
        ' toggles are undone by repeating them.
        Dim CX, CY, IX, IY, A As Integer
        Select Case PW
            Case 31 '"クラス分け：生徒の挿入"
                R = 0
                Call GetDo(D, CX, R, IX, A, W, W, False)
                DeleteStd(CX, IX)
            Case 32 '"クラス分け：生徒の削除"
                R = 0
                Call GetDo(D, CX, R, IX, A, W, W, False)
                InsertStd(CX, IX, A)
            Case 33 '"クラス分け：生徒の交換"
                Call GetDo(D, CX, IX, CY, IY, W, W, False)
                SwapStd(CX, IX, CY, IY)
            Case 34 '"クラス分け：生徒の移動"
                ' A move is undone by moving back, so the logged source and target are read into
                ' the opposite variables and then corrected for MoveStd's own shift within one
                ' class. Example: after moving 2 to 4 in a,b,c,d,e the student sits at 3, so IX
                ' becomes 3. After moving 4 to 2, IY becomes 5, which MoveStd lowers to 4.
                Call GetDo(D, CY, IY, CX, IX, W, W, False)
                If CX = CY Then
                    If IX > IY Then
                        IX = IX - 1
                    Else
                        IY = IY + 1
                    End If
                End If
                MoveStd(CX, IX, CY, IY)
            Case 35 '"クラス分け：クラスの交換"
                Call GetDo(D, CX, A, CY, A, W, W, False)
                SwapClassB(CX, CY)
            Case 36 '"クラス分け：生徒の固定・解除"
                R = 0
                A = 0
                Call GetDo(D, CX, R, IX, A, W, W, False)
                FixStd(CX, IX)
        End Select
        'クラス分け後を基点にする
        PatM = -1
        'ファイルを記録ありモードにする。
        DoMenu(DoIndex) = -DoMenu(DoIndex)
        ' Same circular step of the undo position as in UnDoCA.
        DoIndex = DoIndex - 1
        If DoIndex < 0 Then DoIndex = DoMax
        FormMain.SetMenuDo()
        '画面の表示
        ShowFormClassB()
        WriteF = True
    End Sub

    ''' <summary>
    ''' Replays an entry with the same operation and the logged positions as first given, so the
    ''' same-class correction of UnDoCB is not needed.
    ''' </summary>
    Public Sub ReDoCB(ByRef PW As Integer)
        '変数
        Dim D, R As Integer, W As String = ""
        Dim CX, CY, IX, IY, A As Integer
        Select Case PW
            Case 31 '"クラス分け：生徒の挿入"
                R = 0
                Call GetDo(D, CX, R, IX, A, W, W, False)
                InsertStd(CX, IX, A)
            Case 32 '"クラス分け：生徒の削除"
                R = 0
                Call GetDo(D, CX, R, IX, A, W, W, False)
                DeleteStd(CX, IX)
            Case 33 '"クラス分け：生徒の交換"
                Call GetDo(D, CX, IX, CY, IY, W, W, False)
                SwapStd(CX, IX, CY, IY)
            Case 34 '"クラス分け：生徒の移動"
                Call GetDo(D, CX, IX, CY, IY, W, W, False)
                MoveStd(CX, IX, CY, IY)
            Case 35 '"クラス分け：クラスの交換"
                Call GetDo(D, CX, A, CY, A, W, W, False)
                SwapClassB(CX, CY)
            Case 36 '"クラス分け：生徒の固定・解除"
                R = 0
                A = 0
                Call GetDo(D, CX, R, IX, A, W, W, False)
                FixStd(CX, IX)
        End Select
        'クラス分け後を基本にする
        PatM = -1
        FormMain.SetMenuDo()
        '画面の表示
        ShowFormClassB()
        WriteF = True
    End Sub

    '----------------------------------------------------------
    'クラス分け表の表示
    Private Sub ShowFormClassB()
        ' A form not yet loaded gets its averages from CalcAve first; a loaded one is only
        ' redrawn.
        If FormClassB.LoadF = False Then
            CalcAve()
        Else
            FormClassB.DisplayTable()
        End If
        ShowForm(FormClassB)
    End Sub

    '----------------------------------------------------------
    'クラスデータから消去
    Private Sub AveDel(ByVal C As Integer, ByVal I As Integer)
        Dim J As Integer
        J = StudI(C, I) Mod FixBase
        If StudAve(J) >= 0 Then
            AT(C) = AT(C) - StudAve(J)
            AN(C) = AN(C) - 1
        End If
        If AN(C) > 0 Then
            CH(C) = AT(C) / AN(C)
        Else
            CH(C) = 0
        End If
    End Sub
    'クラスデータに追加
    Private Sub AveAdd(ByVal C As Integer, ByVal I As Integer)
        ' Counterpart of AveDel, called after the student is already in the slot.
        Dim J As Integer
        J = StudI(C, I) Mod FixBase
        If StudAve(J) >= 0 Then
            AT(C) = AT(C) + StudAve(J)
            AN(C) = AN(C) + 1
        End If
        If AN(C) > 0 Then
            CH(C) = AT(C) / AN(C)
        Else
            CH(C) = 0
        End If
    End Sub

    '###################################################################################################
    '■保存
    'ファイル書き込み
    Public Sub SaveData()
        ' Writes the whole state to FileName as a flat sequence in the order LoadData reads it
        ' back: version tag, header, sort keys, names, students, patterns, per-class counts and
        ' rosters. SenN, StudAve, StudPat, the both-gender CSN row, RSN, NB(0) and the class
        ' averages are not written; LoadData recomputes them.
        Dim CX, I, J, D, H As Integer
        GetDataAll() '画面変更内容から全てのデータを取得する。
        '体験版ではクラス分け後のデータは保存しない
        If UsableA = False And MakedClassBF = True Then
            MsgOkI("体験版のため、クラス分け後のデータは保存できません。")
            OkF = False
            Exit Sub
        End If
        Try
            swOpen(FileName, False)
            'データバージョン番号の書き込み(Ver.5.06)
            swWriteData("5.06")
            'ヘッダーの書き込み
            swWriteLine(HTitle)
            'ソートリストの書き込み（NU、SortU()、SortV()）
            swWriteData(NU)
            For J = 1 To NU
                swWriteData(SortU(J))
                swWriteData(SortV(J))
            Next
            '科目名、クラス名、項目名（NK、KName()、NC、CName()、NS、SName()）
            swWriteData(NK)
            For J = 1 To NK
                swWriteLine(KName(J, 0))
                swWriteLine(KName(J, 1))
            Next
            swWriteData(NC)
            For J = 1 To NC
                swWriteLine(CName(J, 0))
                swWriteLine(CName(J, 1))
            Next
            swWriteData(NS)
            For J = 1 To NS
                swWriteLine(SName(J, 0))
            Next
            '生徒データ(NNow、StudD()、SenD()、NP、NX、Pat、PatN)
            swWriteData(NNow)
            ' The column count is stored so that LoadData reads back as many columns per student
            ' as were written here.
            swWriteData(7)
            For I = 1 To NNow
                For D = 1 To 7
                    swWriteLine(StudD(I, D))
                Next
                For D = 1 To NS
                    swWriteData(SenD(I, D))
                Next
            Next
            swWriteData(NP)
            swWriteData(NX)
            For D = 1 To NP
                swWriteData(Pat(D))
                swWriteData(PatN(D))
            Next
            'クラス情報(CPN()、CSN()、NB()、StudI())
            For CX = 0 To NC
                For D = 1 To NP
                    swWriteData(CPN(CX, D))
                Next
                For H = 0 To NS
                    swWriteData(CSN(1, CX, H))
                    swWriteData(CSN(2, CX, H))
                Next
            Next
            For CX = 1 To NC
                swWriteData(NB(CX))
                For I = 1 To NB(CX)
                    ' Roster values are written with their pin flag.
                    swWriteData(StudI(CX, I))
                Next
            Next
            swClose()
            'ファイル名と保存タイトル名を表示
            SetFileName() 'タイトル表示
            WriteF = False
        Catch
            swClose()
            MsgOkE(ErrorToString())
            OkF = False
        End Try
    End Sub

    '■読み込み
    'ファイル読み込み（SaveData と同じ順）
    Public Sub LoadData()
        ' Reads a file written by SaveData, field by field in the same order, after clearing the
        ' previous data, then recomputes the values that are not stored. OkF stays False unless
        ' the whole load succeeds.
        Dim CX, I, J, D, H, N As Integer
        Dim Ver As String = ""
        OkF = False
        If Not System.IO.File.Exists(FileName) Then
            MsgOkE("ファイルが見つかりません。" & vbCrLf & FileName)
            Exit Sub
        End If
        Try
            srOpen(FileName)
            'データバージョン番号の読み込み
            srReadData(Ver)
            ' Only files with the exact version tag that SaveData writes are accepted; any other
            ' file is closed and rejected before anything is cleared.
            If Ver <> "5.06" Then
                srClose()
                MsgOkE("このファイルは読み込めません（データのバージョンが違います）。" & vbCrLf & FileName)
                Exit Sub
            End If
            '前のファイルのデータを消去
            Array.Clear(KName, 0, KName.Length)
            Array.Clear(CName, 0, CName.Length)
            For J = 1 To MS
                SName(J, 0) = ""
            Next
            Array.Clear(StudD, 0, StudD.Length)
            Array.Clear(SenD, 0, SenD.Length)
            Array.Clear(StudPat, 0, StudPat.Length)
            Array.Clear(Pat, 0, Pat.Length)
            Array.Clear(PatN, 0, PatN.Length)
            Array.Clear(CPN, 0, CPN.Length)
            Array.Clear(CSN, 0, CSN.Length)
            Array.Clear(SortU, 0, SortU.Length)
            Array.Clear(SortV, 0, SortV.Length)
            ClearClass()
            'ヘッダーの読み込み
            srReadLine(HTitle)
            'ソートリストの読み込み（NU、SortU()、SortV()）
            srReadData(NU)
            For J = 1 To NU
                srReadData(SortU(J))
                srReadData(SortV(J))
            Next
            '科目名、クラス名、項目名（NK、KName()、NC、CName()、NS、SName()）
            srReadData(NK)
            For J = 1 To NK
                srReadLine(KName(J, 0))
                srReadLine(KName(J, 1))
            Next
            srReadData(NC)
            For J = 1 To NC
                srReadLine(CName(J, 0))
                srReadLine(CName(J, 1))
            Next
            srReadData(NS)
            For J = 1 To NS
                srReadLine(SName(J, 0))
            Next
            '生徒データ(NNow、StudD()、SenD()、NP、NX、Pat、PatN)
            srReadData(NNow)
            ' N is the column count per student stored in the file.
            srReadData(N)
            For I = 1 To NNow
                For D = 1 To N
                    srReadLine(StudD(I, D))
                Next
                For D = 1 To NS
                    srReadData(SenD(I, D))
                Next
            Next
            srReadData(NP)
            srReadData(NX)
            For D = 1 To NP
                srReadData(Pat(D))
                srReadData(PatN(D))
            Next
            'クラス情報(CPN()、CSN()、NB()、StudI())
            For CX = 0 To NC
                For D = 1 To NP
                    srReadData(CPN(CX, D))
                Next
                For H = 0 To NS
                    srReadData(CSN(1, CX, H))
                    srReadData(CSN(2, CX, H))
                    ' The both-gender row is not stored, so it is rebuilt as the sum of the two
                    ' gender rows.
                    CSN(0, CX, H) = CSN(1, CX, H) + CSN(2, CX, H)
                Next
            Next
            For CX = 1 To NC
                srReadData(NB(CX))
                For I = 1 To NB(CX)
                    srReadData(StudI(CX, I))
                Next
                ' NB(0) starts from 0 after ClearClass above and collects the class sizes.
                NB(0) = NB(0) + NB(CX)
            Next
            srClose()
        Catch
            srClose()
            MsgOkE("ファイルを読み込めませんでした。" & vbCrLf & FileName)
            Exit Sub
        End Try
        '保存されていないデータを計算する
        CalcData()
        If CSN(0, 0, 0) > 0 Then ArrangeData()
        SetRSN()
        CalcAve()
        ' The trial's "no saving after the class division table" rule holds for loaded tables too.
        MakedClassBF = NB(0) > 0
        ResetDo()
        WriteF = False
        SetFileName()
        OkF = True
    End Sub

    '-------------------------------------------------------------------------------------------------------------
    '■データを計算する
    '-------------------------------------------------------------------------------------------------------------
    '変数
    '　I、J : カウンター
    '　W : 一時変数
    Public Sub CalcData()
        ' Derives per-student values from the raw columns: the gender digit SenD(I, 0), the mark
        ' StudAve and the number of flagged items SenN(I), with row 0 of SenN and SenD collecting
        ' totals. A mark is stored times ten, so 72.5 becomes 725. An empty mark becomes -1, which
        ' AveAdd, AveDel, MakeClass and Adjust skip.
        Dim I, J As Integer
        Dim W As String
        '全てのデータを計算する。
        Array.Clear(SenN, 0, SenN.Length)
        ' Index 0 is what an empty roster slot points to, so it gets the no-mark value.
        StudAve(0) = -1
        For I = 1 To NNow
            '男女の設定
            If StudD(I, pSei) = "女" Then
                SenD(I, 0) = 1
            Else
                SenD(I, 0) = 0
            End If
            '成績の設定
            W = StudD(I, pMark)
            If W > "" Then
                StudAve(I) = Val(W) * 10
            Else
                StudAve(I) = -1
            End If
            'データの設定
            For J = 1 To NS
                If SenD(I, J) > 0 Then
                    SenN(I) = SenN(I) + 1
                    SenD(0, J) = SenD(0, J) + 1
                    SenD(0, 0) = SenD(0, 0) + 1
                End If
            Next
            ' SenN(0) counts the students with at least one item, the only ones that get a
            ' pattern.
            If SenN(I) > 0 Then SenN(0) = SenN(0) + 1 '人数を算出
        Next
    End Sub

    '-------------------------------------------------------------------------------------------------------------
    'ふりがなの作成
    '-------------------------------------------------------------------------------------------------------------
    '変数
    '　IN()　　：ふりがなのコードに直す時の変換配列
    '　Te　　　：一時変数
    '　H1、I、U　：作業変数
    Private Sub Furigana()
        ' Builds a sort key from every student's reading. The reading is turned into half-width
        ' katakana, small kana become full-size and voicing marks are dropped into Tf. Tu holds
        ' one digit per kana: 1 plain, 0 small, and 2 or 3 when a voiced or semi-voiced mark
        ' follows. The key is Tf, a null character, then Tu, so readings sort by their base kana
        ' first and by the marks only on a tie.
        Dim Tw As String, Tf As String, Tu As String
        Dim Te, H1, I, U As Integer
        Dim [IN](255) As Integer
        Dim TA As String
        '（半角カタカナコード変換の為の配列作成）
        '小さい文字を大きい文字に変換する為のデータを作成する
        For I = 1 To 9
            [IN](166 + I) = Asc(Mid("ｱｲｳｴｵﾔﾕﾖﾂ", I, 1))
        Next I
        [IN](Asc("ﾞ")) = 2 '濁点の文字コード変換
        [IN](Asc("ﾟ")) = 3 '半濁点の文字コード変換
        OkF = True
        For H1 = 1 To NNow
            'ふりがなを半角カタカナに変える
            Tw = StudD(H1, pFuri)
            Tw = StrConv(Tw, VbStrConv.Katakana, 0)
            Tw = StrConv(Tw, VbStrConv.Narrow, 0)
            U = Len(Tw)
            Tf = "" : Tu = ""
            For I = 1 To U
                TA = Mid(Tw, I, 1)
                Te = Asc(TA)
                ' A character without a positive Asc code ends this student's key: both parts stay
                ' empty, leaving only the separator, and OkF turns False so SortStud can report
                ' it.
                If Te > 0 Then
                    Te = [IN](Asc(TA))
                    Select Case Te
                        Case 0 : Tf = Tf & TA : Tu = Tu & "1"
                        Case Is > 10 : Tf = Tf & Chr(Te) : Tu = Tu & "0"
                        ' A voicing mark overwrites the last Tu digit with 2 or 3 and adds nothing
                        ' to Tf. Example: a plain kana followed by the voiced mark gives Tf with
                        ' that kana and Tu "2".
                        Case Else : Mid(Tu, Len(Tu)) = Te.ToString
                    End Select
                Else
                    Tf = "" : Tu = ""
                    OkF = False
                    GoTo LOOPEND
                End If
            Next
LOOPEND:
            'ソート用のデータを作成
            StudD(H1, pKana) = Tf & vbNullChar & Tu
        Next H1
    End Sub

    '■クラス分け後の新しいNoの設定
    Public Sub SetNewNo()
        ' Gives every placed student a new number made from class and position. The column is
        ' first cleared for all MNow rows, so students in no class end with an empty number. The
        ' column is then copied into the grid of FormDataA(4), whose row I - 1 shows student I, so
        ' the grid needs at least MNow rows.
        Dim C, I As Integer
        Dim Dx As DataGridView
        '作業変数
        '　C、I　：カウンター
        For I = 1 To MNow
            StudD(I, pNewNo) = ""
        Next
        '新しいNoの入力
        For C = 1 To NC
            For I = 1 To NB(C)
                StudD(StudI(C, I) Mod FixBase, pNewNo) = MakeNewNo(C, I)
            Next I
        Next
        'フォームに表示
        FormDataA(4).Show()
        Dx = FormDataA(4).DataGridView1
        For I = 1 To MNow
            Dx.Rows(I - 1).Cells(6).Value = StudD(I, pNewNo)
        Next
        Dx = Nothing
        WriteF = True
    End Sub

    '●クラス分けされた生徒の新しいNo作成
    Public Function MakeNewNo(ByVal C As Integer, ByVal I As Integer) As String
        ' Joins the class's second name field with the position as two digits: Str gives " 7", Mid
        ' drops the space and Right keeps "07", while position 12 stays "12".
        MakeNewNo = CName(C, 1) & Right("0" & Mid(Str(I), 2), 2)
    End Function

    '■クラス分け修正
    Public Sub Adjust()
        ' Narrows the gaps between class averages by swapping students of the same pattern, so
        ' each class's per-pattern counts are kept. Classes are ranked by CH, highest first. Each
        ' unpinned, marked student of a higher class is tried against lower-marked, unpinned,
        ' marked students of lower classes. A swap is made only if the higher class keeps an
        ' average at least equal to the lower one's. Passes repeat until one makes no swap or
        ' CancelF is set.
        Dim I, CX, T, H, A, B, C As Integer
        Dim U, J, K, D, W, CY, EX, X, Y, CZ, CW, CHG As Integer
        Dim IX(MC) As Integer
        FormMain.Cursor = Cursors.WaitCursor
        Do
            CHG = 0
            '値の初期化
            For A = 1 To NC
                IX(A) = A
            Next
            'クラス平均の大きい順にソート
            For A = 1 To NC - 1
                For B = A + 1 To NC
                    If CH(IX(A)) < CH(IX(B)) Then
                        Swap(IX(A), IX(B))
                    End If
                Next
            Next
            'クラス平均の大きい順に調べる
            For I = 1 To NC - 1
                CX = IX(I)
                H = AT(CX)
                'クラス平均の差を小さくする為の交換
                For T = 1 To NB(CX)
                    A = StudI(CX, T)
                    If A < FixBase Then
                        B = StudPat(A)
                        CY = StudAve(A)
                        If CY >= 0 Then
                            'クラスＸの生徒とクラス平均の小さいクラスの生徒との交換
                            For U = I + 1 To NC
                                C = IX(U)
                                K = AT(C)
                                'クラスの平均が同じ場合
                                If CH(CX) = CH(C) Then Exit For
                                For J = 1 To NB(C)
                                    W = StudI(C, J)
                                    If W < FixBase Then
                                        D = StudPat(W)
                                        EX = StudAve(W)
                                        '同一パターンの生徒同士で交換する
                                        If B = D Then
                                            If EX >= 0 Then
                                                If CY > EX Then
                                                    ' X and Y are the two mark sums after the swap. CZ
                                                    ' and CW are Integers, so each average is rounded to
                                                    ' a whole number. Example: sums 700 and 600 over 10
                                                    ' students each; swapping 80 for 60 gives 680 and
                                                    ' 620, averages 68 and 62, so the swap is made.
                                                    X = H - CY + EX
                                                    Y = K - EX + CY
                                                    CZ = X / AN(CX)
                                                    CW = Y / AN(C)
                                                    If CZ >= CW Then
                                                        '交換後も自クラスの平均が他クラス以上の場合交換する
                                                        CHG = CHG + 1
                                                        '---------------
                                                        '生徒の交換
                                                        Swap(StudI(CX, T), StudI(C, J))
                                                        H = X
                                                        K = Y
                                                        ' After a swap the slot holds the lower-marked
                                                        ' student, so A and CY follow it and the scan of
                                                        ' class C continues with that student.
                                                        A = W
                                                        CY = EX
                                                        AT(CX) = X
                                                        AT(C) = Y
                                                        CH(CX) = CZ
                                                        CH(C) = CW
                                                        ' Once the two averages are equal, the scan leaves
                                                        ' class C and goes on to the next lower class.
                                                        If CZ = CW Then GoTo LOOPEND
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
LOOPEND:
                            Next
                        End If
                    End If
                Next
            Next
            ' CancelF is cleared just before DoEvents, so only a cancel raised while pending
            ' events run stops the loop early.
            CancelF = False
            Application.DoEvents()
            If CancelF = True Then Exit Do
        Loop While CHG <> 0
        FormMain.Cursor = Cursors.Default
        WriteF = True
    End Sub

    'クラス分け後のデータからクラスAの人数を作り直す
    Public Sub ReMakeClassA()
        ' Each roster entry adds one student of its StudPat pattern to CPN and to the same CSN
        ' cells that PatDownUp updates. StudPat must still match the rosters, since it is read
        ' here before ArrangeData recounts it.
        Dim CX, I, IX, IZ, I1, I2 As Integer
        ' CSN and CPN are rebuilt from the class lists, then ArrangeData gives PatN and RSN.
        Array.Clear(CSN, 0, CSN.Length)
        Array.Clear(CPN, 0, CPN.Length)
        For CX = 1 To NC
            For I = 1 To NB(CX)
                IX = StudI(CX, I) Mod FixBase
                IZ = StudPat(IX)
                CPN(CX, IZ) = CPN(CX, IZ) + 1
                I1 = Val(Left(Pat(IZ), 1)) + 1
                For I2 = 1 To NS
                    If Mid(Pat(IZ), I2 + 1, 1) = "1" Then
                        CSN(I1, CX, I2) = CSN(I1, CX, I2) + 1
                        CSN(0, CX, I2) = CSN(0, CX, I2) + 1
                        CSN(I1, 0, I2) = CSN(I1, 0, I2) + 1
                        CSN(0, 0, I2) = CSN(0, 0, I2) + 1
                    End If
                Next
                CSN(I1, CX, 0) = CSN(I1, CX, 0) + 1
                CSN(0, CX, 0) = CSN(0, CX, 0) + 1
                CSN(I1, 0, 0) = CSN(I1, 0, 0) + 1
                CSN(0, 0, 0) = CSN(0, 0, 0) + 1
            Next
        Next
        ArrangeData()
        WriteF = True
    End Sub

End Module
