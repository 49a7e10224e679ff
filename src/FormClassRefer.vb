' Shows a scrollable grid of counts inside the FormMain MDI window. Columns run 1..NC across the
' top with their CName, rows run 1..NS down the left with their SName, and each cell reads as a
' total plus two group figures. SetData fills the CSN count array once on load through AddData.
' RefreshForm then sizes the scrollbars and an off-screen bitmap, DisplayTable redraws the visible
' window into it, and the Paint handler copies it to Picture1. The scrollbar values decide the
' top-left cell, so cursor moves past an edge scroll by setting them. LoadF stops redraws before
' load finishes and after close.
Imports Microsoft.VisualBasic
Imports System.Math
Imports VB = Microsoft.VisualBasic
Friend Class FormClassRefer
    Inherits System.Windows.Forms.Form
    '共通リソースは FormMain にある


    Public LoadF As Boolean
    ''' <summary>
    ''' Characters in one cell's text: GetCD1 pads empty cells to this width.
    ''' </summary>
    Const DataL As Integer = 12 'データの長さ
    Const DataH As Integer = 1
    ''' <summary>
    ''' One more than DataL, so adjacent cell texts keep a one-character gap.
    ''' </summary>
    Const CellL As Integer = 13    '水平方向のセルの幅
    Const CellH As Integer = 1   '垂直方向のセルの幅
    ''' <summary>
    ''' Character width of the left column that holds the row names; data columns start one
    ''' character after it, at character 11.
    ''' </summary>
    Const FixL As Integer = 10  '項目表示領域の水平全長
    ''' <summary>
    ''' The header spans two character rows: names on row 0 and column totals on row 1.
    ''' </summary>
    Const FixH As Integer = 2   '項目表示領域の垂直全長
    Dim RowP As Integer    'ポインタのあるセルのS番号
    Dim ColP As Integer    'ポインタのあるセルのC番号
    ''' <summary>
    ''' Last column drawn, which may be one partly visible column past ColB.
    ''' </summary>
    Dim ColC As Integer
    Dim ColA As Integer    '画面左上のセルのC番号
    ''' <summary>
    ''' ColN and RowN are the total column and row counts; ColND and RowND are how many whole cells
    ''' fit on screen.
    ''' </summary>
    Dim ColN As Integer
    Dim ColND As Integer
    Dim ColB As Integer   '画面右下のセルのC番号
    Dim ColP1 As Integer
    Dim RowC As Integer
    Dim RowA As Integer
    Dim RowN As Integer
    Dim RowND As Integer
    Dim RowB As Integer
    Dim RowP1 As Integer
    Dim FixWidth As Integer        '項目表示領域の水平幅 pixel
    Dim CellWidth As Integer        '水平方向のセルの幅 pixel
    Dim CellHeight As Integer        '垂直方向のセルの幅 pixel
    Dim FixHeight As Integer        '項目表示領域の垂直幅 pixel

    ''' <summary>
    ''' First index 0 holds the total, and 1 or 2 hold the two groups picked by a pattern's first
    ''' digit. Index 0 of the second and third dimensions holds the sum over all columns or all
    ''' rows.
    ''' </summary>
    Dim CSN(2, MC, MS) As Integer
    ''' <summary>
    ''' Starts as a 1x1 image so Paint and the first Dispose in RefreshForm have a valid object.
    ''' </summary>
    Dim Bitmap1 As New Bitmap(1, 1)
    Dim Graphics1 As Graphics = Graphics.FromImage(Bitmap1)


    Public Sub New()

        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
        Me.MdiParent = FormMain
        FormMain.Show()

    End Sub

    Private Sub FormClassRefer_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Kept False until setup ends, so the Resize and scrollbar handlers do not redraw a
        ' half-built grid.
        LoadF = False
        LoadForm(Me, Nothing)
        ' Counts must exist before StartForm draws them.
        SetData()
        StartForm()
        Picture1.Select()
        LoadF = True
    End Sub

    Private Sub FormClassRefer_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If LoadF Then RefreshForm()

    End Sub
    Private Sub StartForm()
        ColN = NC
        RowN = NS
        ColP = 1
        RowP = 1
        ColA = 1
        RowA = 1
        RefreshForm()
    End Sub
    Private Sub RefreshForm()

        ' The picture fills the client area minus room for the two scrollbars, which are laid
        ' along its right and bottom edges.
        Picture1.Width = Me.ClientRectangle.Width - VScroll1.Width
        Picture1.Height = Me.ClientRectangle.Height - HScroll1.Height
        VScroll1.Top = Picture1.Top
        VScroll1.Left = Picture1.Left + Picture1.Width
        VScroll1.Height = Picture1.Height
        HScroll1.Left = Picture1.Left
        HScroll1.Top = Picture1.Top + Picture1.Height
        HScroll1.Width = Picture1.Width
        '画面上の表示セル数（ＮＤ）の計算
        ColND = (Picture1.ClientRectangle.Width \ CharWidth - FixL) \ CellL
        If ColND < 1 Then ColND = 1
        RowND = (Picture1.ClientRectangle.Height \ CharHeight - 2) \ CellH
        If RowND < 1 Then RowND = 1
        ' The bitmap is rebuilt at each resize; the old one and its Graphics are disposed first so
        ' they are not leaked.
        Graphics1.Dispose() : Bitmap1.Dispose()
        ' Sized for ColND + 1 columns and RowND + 1 rows, leaving space for the partly visible
        ' extra cell DisplayTable draws.
        Bitmap1 = New Bitmap((11 + CellL * (ColND + 1)) * CharWidth + 5, (FixH + CellH * (RowND + 1)) * CharHeight + 5)
        Graphics1 = Graphics.FromImage(Bitmap1)
        GraphicsA = Graphics1
        FillBox(0, 0, Bitmap1.Width, Bitmap1.Height, CellBackColor)
        ' If everything fits, Maximum 1 keeps the view fixed at the start. Otherwise, with
        ' LargeChange set to ColND, the user can scroll up to Maximum - LargeChange + 1 (for
        ' example 20 - 6 + 1 = 15), so columns 15..20 fill the last view.
        If ColN < ColND Then
            HScroll1.Maximum = 1
        Else
            HScroll1.Maximum = ColN
        End If
        If RowN < RowND Then
            VScroll1.Maximum = 1
        Else
            VScroll1.Maximum = RowN
        End If
        HScroll1.LargeChange = ColND
        VScroll1.LargeChange = RowND
        DisplayTable()
    End Sub

    Private Sub FormClassRefer_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F1 Then
            System.Windows.Forms.Help.ShowHelp(FormMain, HelpFile, System.Windows.Forms.HelpNavigator.Topic, "ClassRefer.htm")
        End If
    End Sub

    Private Sub FormClassRefer_FormClosed(
    ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) _
    Handles MyBase.FormClosed
        LoadF = False
        SaveForm(Me, Nothing)
    End Sub

    Private Sub VScroll1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VScroll1.ValueChanged
        If LoadF Then DisplayTable()
    End Sub

    Private Sub HScroll1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HScroll1.ValueChanged
        If LoadF Then DisplayTable()
    End Sub

    Private Sub Picture1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Picture1.GotFocus
        DrawPos(ColP, RowP, 1)
    End Sub
    Private Sub Picture1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Picture1.LostFocus
        '何もしない
    End Sub
    Private Sub Picture1_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Picture1.PreviewKeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Left, Windows.Forms.Keys.Up, Windows.Forms.Keys.Right, Windows.Forms.Keys.Down
                ' The old marker is erased before the move, because the move overwrites ColP and
                ' RowP.
                DrawPos(ColP, RowP, 0)
                Select Case e.KeyCode
                    Case Keys.Up
                        PUp(ColP, RowP)
                    Case Keys.Down
                        PDown(ColP, RowP)
                    Case Keys.Left
                        PLeft(ColP, RowP)
                    Case Keys.Right
                        PRight(ColP, RowP)
                End Select
                DrawPos(ColP, RowP, 1)
                ' Marks arrow keys as input keys, so they reach the picture instead of moving
                ' focus to another control.
                e.IsInputKey = True
        End Select
    End Sub
    Private Sub Picture1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseDown
        Dim New_ColP As Integer
        Dim New_RowP As Integer
        Dim X As Integer = eventArgs.X
        Dim Y As Integer = eventArgs.Y
        Dim Button As System.Windows.Forms.MouseButtons = eventArgs.Button
        If Button = System.Windows.Forms.MouseButtons.Left Then
            GetPos(X, Y, New_ColP, New_RowP)
            ' GetPos returns 0 for header, name-column or out-of-range clicks, and those clicks
            ' leave the cursor unchanged.
            If New_ColP < 1 Or New_RowP < 1 Then Exit Sub
            ' Activates this MDI child and focuses the picture, so arrow keys work right after a
            ' click.
            Me.Activate()
            Picture1.Select()
            DrawPos(ColP, RowP, 0)
            ColP = New_ColP
            RowP = New_RowP
            DrawPos(ColP, RowP, 1)
        End If
    End Sub


    Private Sub Picture1_Paint(sender As Object, e As PaintEventArgs) Handles Picture1.Paint
        If Bitmap1 Is Nothing = False Then
            e.Graphics.DrawImage(Bitmap1, 0, 0)
        End If
    End Sub

    Public Sub DisplayTable()
        Dim X As Integer
        Dim Y As Integer
        ' The scrollbar values are the source of truth for the top-left cell. Example: ColN 20,
        ' ColND 5, value 1 gives ColB 5 and ColC 6; value 18 gives ColB capped at 20 and ColC 20.
        ColA = HScroll1.Value
        ColB = ColA + ColND - 1
        If ColB > ColN Then ColB = ColN
        ColC = ColB
        If ColB < ColN Then ColC = ColB + 1
        RowA = VScroll1.Value
        RowB = RowA + RowND - 1
        If RowB > RowN Then RowB = RowN
        RowC = RowB
        If RowB < RowN Then RowC = RowB + 1
        ' GraphicsA is pointed at this form's bitmap before drawing, so the draws below land on
        ' Bitmap1.
        GraphicsA = Graphics1
        FillBox(0, 0, Bitmap1.Width, Bitmap1.Height, CellBackColor)
        DrawFrame()
        For X = ColA To ColC
            For Y = RowA To RowC
                DisplayCD1(X, Y) '表示
            Next Y
        Next X
        ' Row names are drawn after the cells, so the left column always shows the current rows;
        ' SetSubject also refreshes the picture.
        SetSubject()
        DrawPos(ColP, RowP, 1)
    End Sub

    Private Sub DrawFrame()
        Dim C As Integer
        Dim R As Integer
        Dim N As Integer
        Dim L1 As Integer
        Dim Top1 As Integer
        Dim W As Integer
        Dim H As Integer
        Dim W1 As Integer
        Dim H1 As Integer
        Dim X As Integer
        Dim Y As Integer
        CellWidth = CellL * CharWidth
        CellHeight = CellH * CharHeight
        FixWidth = FixL * CharWidth
        FixHeight = FixH * CharHeight
        L1 = LineLeft
        Top1 = LineTop
        ' The frame spans from ColA to ColC, including the partly visible column.
        W = FixWidth + (ColC - ColA + 1) * CellWidth
        H = FixHeight + (RowC - RowA + 1) * CellHeight
        W1 = L1 + W
        H1 = Top1 + H
        X = L1 + FixWidth
        Y = Top1 + FixHeight
        '項目表示部分
        FillBox(L1, Top1, W1, Y, HeaderBackColor)
        '枠線
        myPen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(LineColor))
        GraphicsA.DrawRectangle(myPen, L1, Top1, W, H) '枠線印刷
        For C = ColA To ColC
            GraphicsA.DrawLine(myPen, X, Top1, X, H1)
            X = X + CellWidth
        Next
        For R = RowA To RowC
            GraphicsA.DrawLine(myPen, L1, Y, W1, Y)
            Y = Y + CellHeight
        Next
        myPen.Dispose()
        '項目印刷
        N = 11 '次の項目の開始位置
        For C = ColA To ColC
            PrintD(N, 0, HeaderForeColor, CName(C, 0))
            ' The second header line shows each column's total over all rows, stored at row index
            ' 0.
            PrintD(N, 1, HeaderForeColor, GetCD1(C, 0))
            N = N + CellL
        Next
    End Sub
  
    Private Sub SetSubject()
        ' These locals hide the cursor fields, so this drawing leaves the cursor untouched; the
        ' local ColP starts at 0 and counts screen rows.
        Dim ColP As Integer
        Dim RowP As Integer
        Dim L1 As Integer
        Dim W1 As Integer
        Dim Top1 As Integer
        Dim H1 As Integer
        L1 = LineLeft + 1
        W1 = L1 + FixWidth - 2
        ' Starts on the second header line and moves down one cell height per row before each
        ' fill. With CellH 1, character row ColP + 2 matches each filled band.
        Top1 = LineTop + CharHeight + 1
        H1 = Top1 + CellHeight - 2
        GraphicsA = Graphics1
        FillBox(L1, Top1, W1, H1, HeaderBackColor)
        For RowP = RowA To RowC
            Top1 = Top1 + CellHeight
            H1 = H1 + CellHeight
            FillBox(L1, Top1, W1, H1, HeaderBackColor)
            PrintD(1, ColP + 2, HeaderForeColor, SName(RowP, 0))
            ColP = ColP + 1
        Next RowP
        Picture1.Refresh()

    End Sub
    ' Grid1の１領域を表示し直す
    Private Sub DisplayCD()
        Dim S As Integer         'Sは行番号
        GraphicsA = Graphics1
        For S = RowA To RowC
            DisplayCD1(ColP, S) '表示
        Next S
        DisplayCD1(ColP, 0)
        DrawPos(ColP, RowP, 1)
        Picture1.Refresh()
    End Sub
    Private Sub DisplayCD1(ByVal ColP As Integer, ByVal RowP As Integer)
        Dim BackColor As Integer
        Dim ForeColor As Integer
        Dim ColP1 As Integer
        Dim RowP1 As Integer
        Dim L1 As Integer
        Dim Top1 As Integer
        Dim W1 As Integer
        Dim H1 As Integer
        Dim Right1 As Integer
        Dim Bottom1 As Integer
        ColP1 = ColP - ColA
        RowP1 = RowP - RowA
        ' Text position in character units, while W1 and H1 are the pixel corner just inside the
        ' grid lines.
        L1 = 11 + (ColP - ColA) * CellL
        Top1 = 2 + (RowP - RowA) * CellH
        W1 = LineLeft + FixWidth + ColP1 * CellWidth + 1
        H1 = LineTop + FixHeight + RowP1 * CellHeight + 1
        Right1 = W1 + CellWidth - 2
        Bottom1 = H1 + CellHeight - 2
        If RowP = 0 Then
            BackColor = HeaderBackColor
            ForeColor = HeaderForeColor
        ElseIf ColP = ACol Then
            BackColor = PosBackColor
            ForeColor = CellForeColor
        Else
            BackColor = CellBackColor
            ForeColor = CellForeColor
        End If
        FillBox(W1, H1, Right1, Bottom1, BackColor)
        PrintD(L1, Top1, ForeColor, GetCD1(ColP, RowP))
    End Sub
    Private Function GetCD1(ByVal C As Integer, ByVal S As Integer) As String
        Dim Num As Integer
        Num = CSN(0, C, S)
        ' Cells with no total are blanked with DataL spaces instead of printing zeros.
        If Num > 0 Then
            GetCD1 = UInt(CSN(0, C, S), 3) & "(" &
            UInt(CSN(1, C, S), 3) & "," &
            UInt(CSN(2, C, S), 3) & ")"
        Else
            GetCD1 = Space(DataL)
        End If
    End Function
    Private Sub DrawPos(ByVal C As Integer, ByVal S As Integer, ByVal P As Integer)
        Dim C1 As Integer
        Dim S1 As Integer
        Dim W As Integer
        Dim L As Integer
        Dim Top1 As Integer
        Dim H As Integer
        Dim Color As Integer
        ' Draws only when the cursor lies in the drawn window ColA..ColC, RowA..RowC.
        If ColP < ColA Or ColP > ColC Then
        ElseIf RowP < RowA Or RowP > RowC Then
        Else
            C1 = C - ColA
            S1 = S - RowA
            L = LineLeft + FixWidth + C1 * CellWidth + 1
            Top1 = LineTop + FixHeight + S1 * CellHeight + 1
            W = CellWidth - 2
            H = CellHeight - 2
            ' P = 0 erases the marker by redrawing the rectangle in the cell's own back colour;
            ' any other P draws it in PosColor.
            If P = 0 Then
                ' The erase takes the cell's own back colour, the mark colour in the marked class.
                If C = ACol Then Color = PosBackColor Else Color = CellBackColor
            Else
                ColP1 = ColP
                RowP1 = RowP
                Color = PosColor
            End If
            myPen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(Color))
            GraphicsA = Graphics1
            GraphicsA.DrawRectangle(myPen, L, Top1, W, H) '枠線印刷
            ' The rectangle is drawn on both the bitmap, so it survives later Paints, and straight
            ' onto the screen, so it shows without a full refresh.
            Using G As Graphics = Picture1.CreateGraphics
                G.DrawRectangle(myPen, L, Top1, W, H) '枠線印刷
            End Using
            myPen.Dispose()
        End If
    End Sub
    Private Sub GetPos(ByVal X As Integer, ByVal Y As Integer,
ByRef C As Integer, ByRef S As Integer)
        Dim X1 As Integer
        Dim Y1 As Integer
        ' X1 and Y1 are measured from the top-left of the first data cell, past the name column
        ' and the two header lines.
        X1 = X - LineLeft - CharWidth * FixL
        Y1 = Y - LineTop - CharHeight * 2
        If X1 < 0 Then
            C = 0
        Else
            C = X1 \ CellWidth + ColA
            If C > ColN Then C = 0
        End If
        If Y1 < 0 Then
            ' A click on the second header line keeps the column with S = 0; anything higher
            ' clears both.
            If Y1 < -CharHeight Then
                C = 0
                S = 0
            Else
                S = 0
            End If
        Else
            S = Y1 \ CellHeight + RowA
            ' Clicks below the last row give 0, 0.
            If S > RowN Then
                C = 0
                S = 0
            End If
        End If
    End Sub
    Private Sub PRight(ByRef ColP As Integer, ByRef RowP As Integer)
        If ColP < ColN Then
            ColP = ColP + 1
            ' Setting the scrollbar value raises ValueChanged, which redraws the table for the new
            ' ColA while LoadF is True.
            If ColP > ColB Then
                ColA = ColA + 1
                HScroll1.Value = ColA
            End If
        End If
    End Sub
    Private Sub PLeft(ByRef ColP As Integer, ByRef RowP As Integer)
        If ColP > 1 Then
            ColP = ColP - 1
            If ColP < ColA Then
                ColA = ColA - 1
                HScroll1.Value = ColA
            End If
        End If
    End Sub
    Private Sub PDown(ByRef ColP As Integer, ByRef RowP As Integer)
        If RowP < RowN Then
            RowP = RowP + 1
            If RowP > RowB Then
                RowA = RowA + 1
                VScroll1.Value = RowA
            End If
        End If
    End Sub
    Private Sub PUp(ByRef ColP As Integer, ByRef RowP As Integer)
        If RowP > 1 Then
            RowP = RowP - 1
            If RowP < RowA Then
                RowA = RowA - 1
                VScroll1.Value = RowA
            End If
        End If
    End Sub
    Private Sub SetData()
        Dim I As Integer
        Dim C As Integer
        ' Clearing first lets SetData rebuild the counts from scratch.
        Array.Clear(CSN, 0, CSN.Length)
        For C = 1 To NC
            For I = 1 To NB(C)
                AddData(C, I, 1)
            Next I
        Next C
    End Sub
    ''' <summary>
    ''' A is added to every affected count, so a negative A takes the entry back out. Each entry
    ''' updates its own column and the column-0 totals, both for each marked row and for row 0.
    ''' </summary>
    Public Sub AddData(ByVal C As Integer, ByVal I As Integer, ByVal A As Integer)
        Dim Num As Integer
        Dim S As Integer
        Dim P As Integer
        Dim P1 As Integer
        Num = StudI(C, I) Mod FixBase
        P = StudPat(Num)
        ' The pattern's first digit, plus 1, picks group slot 1 or 2 of CSN; slot 0 always gets
        ' the sum.
        P1 = Val(Mid(Pat(P), 1, 1)) + 1
        For S = 1 To NS
            ' Character S + 1 of the pattern marks row S; only "1" counts.
            If Mid(Pat(P), S + 1, 1) = "1" Then
                CSN(P1, C, S) = CSN(P1, C, S) + A
                CSN(0, C, S) = CSN(0, C, S) + A
                CSN(P1, 0, S) = CSN(P1, 0, S) + A
                CSN(0, 0, S) = CSN(0, 0, S) + A
            End If
        Next S
        ' The row-0 totals are updated once per entry, not once per marked row.
        CSN(P1, C, 0) = CSN(P1, C, 0) + A
        CSN(0, C, 0) = CSN(0, C, 0) + A
        CSN(P1, 0, 0) = CSN(P1, 0, 0) + A
        CSN(0, 0, 0) = CSN(0, 0, 0) + A
    End Sub

End Class
