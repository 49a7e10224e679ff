' Shows the class arrangement as a scrollable grid drawn into an off-screen bitmap, with one
' column per class and one row per slot; each cell holds a student's name, average and auxiliary
' field. RefreshForm sizes the bitmap and scroll bars from the client area. DisplayTable takes the
' visible column and row ranges from the scroll values and redraws the frame and cells, and
' Picture1_Paint copies the bitmap onto Picture1. Arrow keys and mouse clicks move the cursor cell
' (ColP, RowP), which DrawPos shows as a coloured ring. The right-click menu inserts, deletes,
' marks, swaps, moves or fixes students through shared routines, and records each change with
' SetDo. LoadF keeps the resize and scroll handlers from drawing before Load has finished.
Imports System.Windows.Forms.Form
Imports System.Windows.Forms.Help
Imports System.Windows.Forms.HelpNavigator

Imports VBAll

Friend Class FormClassB
    Inherits System.Windows.Forms.Form
    '------------------------------------------------------------------
    '   Project : Class5
    '   Title:   Class Arrangement Program (Student DataBase)
    '------------------------------------------------------------------
    '
    Public RowP As Integer
    ''' <summary>
    ''' ColP and RowP are the 1-based cursor cell: a class column and a slot row. Every cell
    ''' operation and menu command acts on this cell.
    ''' </summary>
    Public ColP As Integer
    ''' <summary>
    ''' LoadF is False until Load completes and again after FormClosed, so resize and scroll events
    ''' raised during setup do not draw with unset sizes.
    ''' </summary>
    Public LoadF As Boolean
    ':---------------------------------------------------------------------
    Dim DataL As Integer
    Dim DataH As Integer
    ''' <summary>
    ''' Cell sizes are in character units. CellL is one character wider than the text width DataL,
    ''' and that extra character is the margin before the text.
    ''' </summary>
    Dim CellL As Integer
    Dim CellH As Integer
    Dim FixL As Integer
    Dim FixH As Integer
    ''' <summary>
    ''' Column window: ColA is the first visible column and ColB the last that fits fully. ColC is
    ''' ColB + 1 when more columns follow, so a partly visible column is drawn at the right edge.
    ''' ColND is how many fit, and ColN is the total.
    ''' </summary>
    Dim ColB As Integer
    Dim ColND As Integer
    Dim ColN As Integer
    Dim ColA As Integer
    Dim ColC As Integer
    ''' <summary>
    ''' Row window, set the same way as the column window, with RowN = MN slots per class.
    ''' </summary>
    Dim RowB As Integer
    Dim RowND As Integer
    Dim RowN As Integer
    Dim RowA As Integer
    Dim RowC As Integer
    ''' <summary>
    ''' Pixel sizes are computed in DrawFrame. DisplayCol, DisplayCD1, DrawPos and GetPos read them,
    ''' so a DrawFrame pass (through DisplayTable) must run before any of those.
    ''' </summary>
    Dim FixWidth As Integer
    Dim CellWidth As Integer
    Dim CellHeight As Integer
    Dim FixHeight As Integer
    ''' <summary>
    ''' The 1x1 bitmap gives RefreshForm's first Dispose calls real objects; RefreshForm replaces it
    ''' with a bitmap of the right size.
    ''' </summary>
    Dim Bitmap1 As New System.Drawing.Bitmap(1, 1)
    Dim Graphics1 As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Bitmap1)

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Opens as an MDI child of FormMain, and FormMain is shown so the child has a visible
        ' parent.
        Me.MdiParent = FormMain
        FormMain.Show()
    End Sub

    Private Sub FormClassB_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Setup order: restore the form, then lay out and draw. Focusing Picture1 gives it the
        ' arrow keys and draws the cursor ring through GotFocus. LoadF is set last.
        LoadF = False
        LoadForm(Me)
        StartForm()
        RefreshForm()
        Picture1.Select()
        LoadF = True

    End Sub
    '
    Private Sub FormClassB_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' A resize changes how many columns and rows fit, so the bitmap and scroll ranges are
        ' rebuilt, not just repainted.
        If LoadF Then RefreshForm()
    End Sub
    '
    Sub StartForm()
        ' The grid has NC class columns and MN slot rows, and the cursor and view start at the
        ' top-left cell.
        ColN = NC
        RowN = MN
        ColP = 1
        RowP = 1
        ColA = 1
        RowA = 1
        RefreshForm()
    End Sub
    '
    Sub RefreshForm()
        ' The cell text is the name, a 6-character average field and the auxiliary field, which is
        ' the same layout GetCD1 builds. FixL is the row-number column width and FixH the two
        ' header rows.
        DataL = LenName + 6 + LenAux
        DataH = 1
        CellL = DataL + 1
        CellH = DataH
        FixL = 3
        FixH = 2
        ' The picture box fills the client area except for the scroll bars, which are placed along
        ' its right and bottom edges.
        Picture1.Width = Me.ClientRectangle.Width - VScroll1.Width
        Picture1.Height = Me.ClientRectangle.Height - HScroll1.Height
        VScroll1.Top = Picture1.Top
        VScroll1.Left = Picture1.Left + Picture1.Width
        VScroll1.Height = Picture1.Height
        HScroll1.Left = Picture1.Left
        HScroll1.Top = Picture1.Top + Picture1.Height
        HScroll1.Width = Picture1.Width
        ' Columns that fit, e.g. an 800-pixel width with CharWidth 8 gives 100 characters; minus
        ' FixL 3 that is 97, and 97 \ 21 (CellL) = 4. At least 1 is kept even in a tiny window.
        ColND = (Picture1.ClientRectangle.Width \ CharWidth - FixL) \ CellL
        If ColND < 1 Then ColND = 1
        RowND = (Picture1.ClientRectangle.Height \ CharHeight - FixH) \ CellH
        If RowND < 1 Then RowND = 1
        ' The bitmap is rebuilt with room for one extra column and row for the partial ColC/RowC.
        ' E.g. width (3 + 1 + 21*(4+1))*8 + 5 = 877 pixels.
        Graphics1.Dispose() : Bitmap1.Dispose()
        Bitmap1 = New System.Drawing.Bitmap( _
            (FixL + 1 + CellL * (ColND + 1)) * CharWidth + 5, _
            (FixH + CellH * (RowND + 1)) * CharHeight + 5)
        Graphics1 = System.Drawing.Graphics.FromImage(Bitmap1)
        ' GraphicsA is not owned by this form, so it is pointed at this bitmap before every
        ' drawing pass.
        GraphicsA = Graphics1
        FillBox(0, 0, Bitmap1.Width, Bitmap1.Height, CellBackColor)
        '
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
        ' E.g. ColN 10 and ColND 4: Maximum 10 and LargeChange 4 let the bar reach 7, which shows
        ' columns 7 to 10.
        HScroll1.LargeChange = ColND
        VScroll1.LargeChange = RowND
        DisplayTable()
    End Sub
    '
    Private Sub FormClassB_KeyDown(ByVal eventSender As System.Object, _
        ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Select Case KeyCode
            Case System.Windows.Forms.Keys.F1
                ' F1 opens this window's topic in the shared help file.
                Call ShowHelp(FormMain, HelpFile, HelpNavigator.Topic, "ClassB.htm")
            Case System.Windows.Forms.Keys.Escape
                ' Escape only sets the shared CancelF flag; nothing here reads it.
                CancelF = True
        End Select
    End Sub
    '   
    Private Sub FormClassB_FormClosed(ByVal eventSender As System.Object, _
        ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The two reference windows are closed along with this one if open, and the form's state
        ' is saved before LoadF is cleared.
        If FormDataRefer.LoadF Then FormDataRefer.Close()
        If FormClassRefer.LoadF Then FormClassRefer.Close()
        SaveForm(Me)
        LoadF = False
    End Sub
    '
    Private Sub VScroll1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VScroll1.ValueChanged
        ' Scrolling changes ColA or RowA, so the whole visible table is redrawn. PRight, PLeft,
        ' PDown and PUp also reach this handler when they set the scroll values.
        If LoadF Then DisplayTable()
    End Sub
    '
    Private Sub HScroll1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HScroll1.ValueChanged
        If LoadF Then DisplayTable()
    End Sub
    '
    Private Sub Picture1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Picture1.GotFocus
        ' The cursor ring shows only while the grid has focus and is erased back to the cell
        ' colour when focus leaves.
        DrawPos(ColP, RowP, PosColor)
    End Sub

    Private Sub Picture1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Picture1.LostFocus
        DrawPos(ColP, RowP, CellBackColor)
    End Sub
    '
    Private Sub Picture1_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Picture1.PreviewKeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up, _
                System.Windows.Forms.Keys.Right, _
                System.Windows.Forms.Keys.Down, _
                System.Windows.Forms.Keys.Left

                ' The ring is erased at the old cell before moving, because DrawPos draws at the
                ' given cell and the old position is lost after the move.
                DrawPos(ColP, RowP, CellBackColor)
                Select Case e.KeyCode
                    Case System.Windows.Forms.Keys.Up
                        PUp(ColP, RowP)
                    Case System.Windows.Forms.Keys.Down
                        PDown(ColP, RowP)
                    Case System.Windows.Forms.Keys.Left
                        PLeft(ColP, RowP)
                    Case System.Windows.Forms.Keys.Right
                        PRight(ColP, RowP)
                End Select
                DrawPos(ColP, RowP, PosColor)
                ' Marking arrows as input keys keeps them from moving focus to another control.
                e.IsInputKey = True
        End Select
    End Sub
    Private Sub Picture1_MouseDown(ByVal eventSender As System.Object, _
        ByVal eventArgs As System.Windows.Forms.MouseEventArgs) _
        Handles Picture1.MouseDown
        Dim I1 As Integer
        Dim J1 As Integer
        Dim X As Integer = eventArgs.X
        Dim Y As Integer = eventArgs.Y
        Dim Button As System.Windows.Forms.MouseButtons = eventArgs.Button
        Select Case Button
            Case System.Windows.Forms.MouseButtons.Left
                ' GetPos returns 0 for a click on the headers or beyond the last column or slot,
                ' and such clicks are ignored.
                Call GetPos(X, Y, I1, J1)
                If I1 < 1 Or J1 < 1 Then
                    Exit Sub
                End If
                ' Activating the MDI child and focusing the grid come first, so the ring redraw
                ' below is not erased by a later focus change.
                Me.Activate()
                Picture1.Select()
                DrawPos(ColP, RowP, CellBackColor)
                ColP = I1
                RowP = J1
                DrawPos(ColP, RowP, PosColor)
                '
            Case System.Windows.Forms.MouseButtons.Right
                Call GetPos(X, Y, I1, J1)
                If I1 < 1 Or J1 < 1 Then
                    Exit Sub
                End If
                Me.Activate()
                Picture1.Select()
                DrawPos(ColP, RowP, CellBackColor)
                ColP = I1
                RowP = J1
                DrawPos(ColP, RowP, PosColor)
                ' The menu items are enabled and the insert list rebuilt for the newly chosen cell
                ' before the menu is shown at the click point.
                Call PopUpMenuStud()
                ContextMenuStrip1.Show(Picture1, New System.Drawing.Point(X, Y))
        End Select
    End Sub
    '
    Private Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Picture1.DoubleClick
        ' Only an occupied slot (row up to NB of its column) can be toggled; this does the same
        ' work as menu command 8.
        If RowP > NB(ColP) Then Exit Sub
        '
        FixStd(ColP, RowP)
        SetDo(36, -2, ColP, 0, RowP, 0, "", "", False)
        GraphicsA = Graphics1
        DisplayCD1(ColP, RowP)
        DrawPos(ColP, RowP, PosColor)
        Picture1.Refresh()
    End Sub
    '
    Private Sub Picture1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Picture1.Paint
        ' Paint only copies the bitmap; all drawing happens in the bitmap beforehand.
        If Bitmap1 Is Nothing = False Then
            e.Graphics.DrawImage(Bitmap1, 0, 0)
        End If
    End Sub
    '
    Private Sub PopUpMenuClassB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pumStudPos.Click, pumStudSwap.Click, pumStudMove.Click, pumStudSwapC.Click, pumStudDelete.Click, pumStudPosClear.Click, pumStudFix.Click, pumStudUnFix.Click
        ' Each menu item's Tag selects its command; a Tag with no matching case does nothing.
        Dim Index As Integer = CInt(DirectCast(eventSender, System.Windows.Forms.ToolStripMenuItem).Tag)
        Dim C1 As Integer = ColP
        Dim R1 As Integer = RowP
        Select Case Index
            Case 2
                ' The student number is read before DeleteStd so SetDo can record which student
                ' left the slot.
                Dim X As Integer = StudI(C1, R1)
                Call DeleteStd(C1, R1)
                SetDo(32, -2, C1, 0, R1, X, "", "", False)
                '
                If PatM < 0 Then
                    DisplayCol(C1)
                    DrawPos(ColP, RowP, PosColor)
                    Picture1.Refresh()
                Else
                    PatM = -1
                    DisplayTable()
                End If

            Case 3
                ' The current cell becomes the base cell, and every visible student sharing its
                ' StudPat value is highlighted. The base cell gets PosBackColor and the others
                ' MarkBackColor.
                BCol = C1
                BRow = R1
                PatM = StudPat(StudI(C1, R1) Mod FixBase)
                DisplayData()
                '
            Case 4
                PatM = -1
                DisplayData()
                '
            Case 5
                ' Swap, move and class swap all act between the base cell from command 3 and the
                ' current cell; PopUpMenuStud disables them while PatM < 0. Afterwards the marking
                ' is cleared and the table redrawn.
                SwapStd(BCol, BRow, C1, R1)
                SetDo(33, -2, BCol, BRow, C1, R1, "", "", False)
                Swap(BCol, C1)
                Swap(BRow, R1)
                PatM = -1
                DisplayTable()
                '
            Case 6
                MoveStd(BCol, BRow, C1, R1)
                SetDo(34, -2, BCol, BRow, C1, R1, "", "", False)
                Swap(BCol, C1)
                Swap(BRow, R1)
                PatM = -1
                DisplayTable()
                '
            Case 7
                ' Exchanges the whole class columns BCol and C1, so only the columns are passed to
                ' SetDo and the rows are given as 0.
                SwapClassB(BCol, C1)
                SetDo(35, -2, BCol, 0, C1, 0, "", "", False)
                Swap(BCol, C1)
                PatM = -1
                DisplayTable()

            Case 8
                ' After FixStd only this one cell's colours change, so only it is redrawn before
                ' refreshing the screen.
                FixStd(C1, R1)
                SetDo(36, -2, C1, 0, R1, 0, "", "", False)
                GraphicsA = Graphics1
                DisplayCD1(C1, R1)
                DrawPos(ColP, RowP, PosColor)
                Picture1.Refresh()

        End Select
    End Sub

    Private Sub MenuStud_Click(ByVal eventSender As System.Object, _
        ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = CInt(DirectCast(eventSender, System.Windows.Forms.ToolStripMenuItem).Tag)
        Dim C1 As Integer = ColP
        Dim R1 As Integer = RowP
        '
        Dim X As Integer = UpStudPos(Index)
        Call InsertStd(C1, R1, X)
        SetDo(31, -2, C1, 0, R1, X, "", "", False)
        '
        If PatM < 0 Then
            DisplayCol(C1)
            DrawPos(ColP, RowP, PosColor)
            Picture1.Refresh()
        Else
            PatM = -1
            DisplayTable()
        End If
    End Sub

    Private Sub PopUpMenuStud()
        Dim C1 As Integer
        Dim I1 As Integer
        ' Y1 flags students already placed, indexed by student number. It is sized by MNow while
        ' the later scan reads up to NNow, so NNow must not exceed MNow.
        Dim Y1 As Boolean() = New Boolean(MNow) {}
        '
        pumStudInsert.Enabled = True
        pumStudDelete.Enabled = True
        pumStudPos.Enabled = True
        pumStudPosClear.Enabled = True
        pumStudSwap.Enabled = True
        pumStudMove.Enabled = True
        pumStudSwapC.Enabled = True
        C1 = ColP
        I1 = RowP
        '
        If I1 > NB(C1) Then
            pumStudDelete.Enabled = False
            pumStudPos.Enabled = False
            pumStudSwap.Enabled = False
            If NB(C1) = MN Or I1 > NB(C1) + 1 Then
                pumStudInsert.Enabled = False
                pumStudMove.Enabled = False
            End If
            pumStudFix.Visible = True
            pumStudFix.Enabled = False
            pumStudUnFix.Visible = False
        Else
            ' Students stored at FixBase or above are fixed, so the menu offers UnFix for them and
            ' Fix otherwise.
            If StudI(C1, I1) < FixBase Then
                pumStudFix.Visible = True
                pumStudFix.Enabled = True
                pumStudUnFix.Visible = False
            Else
                pumStudFix.Visible = False
                pumStudUnFix.Visible = True
            End If
        End If

        ' Clearing, swapping and moving need a base cell set by command 3, so they are disabled
        ' until a pattern is marked.
        If PatM < 0 Then
            pumStudPosClear.Enabled = False
            pumStudSwap.Enabled = False
            pumStudMove.Enabled = False
            pumStudSwapC.Enabled = False
        End If
        '
        If pumStudInsert.Enabled Then
            ' Every placed student in all classes is flagged, so the insert list offers only
            ' students 1 to NNow who are in no class.
            For C1 = 1 To NC
                For I1 = 1 To NB(C1)
                    Y1(StudI(C1, I1) Mod FixBase) = True
                Next
            Next
            ' Old items and their handlers are discarded before the list is rebuilt, so a handler
            ' is never added twice to the same item.
            pumStudInsert.DropDownItems.Clear()
            NUpStud = -1
            For I1 = 1 To NNow
                If Not Y1(I1) Then
                    Dim MenuStud As System.Windows.Forms.ToolStripMenuItem
                    NUpStud = NUpStud + 1
                    MenuStud = CType(pumStudInsert.DropDownItems.Add(StudD(I1, pName)),  _
                        System.Windows.Forms.ToolStripMenuItem)
                    ' Tags run 0, 1, 2… in list order and match the UpStudPos entries written
                    ' beside them.
                    MenuStud.Tag = NUpStud
                    AddHandler MenuStud.Click, New EventHandler(AddressOf MenuStud_Click)
                    UpStudPos(NUpStud) = I1
                End If
            Next
            ' NUpStud stays -1 when every student is placed, and then Insert is disabled.
            If NUpStud < 0 Then
                pumStudInsert.Enabled = False
            End If
        End If
    End Sub
    '
    Sub DisplayTable()       ' Display Table 
        ' E.g. ColN 10, ColND 4: ColA 3 gives ColB 6 and ColC 7, a partly visible extra column.
        ' ColA 7 gives ColB = ColC = 10.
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
        GraphicsA = Graphics1
        ' The whole bitmap is cleared first, so cells from a previous, wider view do not remain.
        FillBox(0, 0, Bitmap1.Width, Bitmap1.Height, CellBackColor)
        DrawFrame()
        For C1 As Integer = ColA To ColC
            DisplayCol(C1)
        Next
        DrawPos(ColP, RowP, PosColor)
        Picture1.Refresh()
    End Sub
    '
    Private Sub DrawFrame()  ' Draw a frame of main display
        Dim J1, I, W, H, MR, MB, ML As Integer
        ' This sets the pixel sizes that every other drawing routine and GetPos rely on.
        CellWidth = CellL * CharWidth
        CellHeight = CellH * CharHeight
        FixWidth = FixL * CharWidth
        FixHeight = FixH * CharHeight
        W = FixWidth + (ColC - ColA + 1) * CellWidth
        H = FixHeight + (RowC - RowA + 1) * CellHeight
        ' ML is the bottom y of the table, where the vertical lines end.
        ML = LineTop + H
        MR = LineLeft + FixWidth
        MB = LineTop + FixHeight
        FillBox(LineLeft, LineTop, LineLeft + W, LineTop + FixHeight, HeaderBackColor)
        FillBox(LineLeft, LineTop, LineLeft + FixWidth, LineTop + H, HeaderBackColor)
        myPen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(LineColor))
        GraphicsA.DrawRectangle(myPen, LineLeft, LineTop, W, H)
        ' Each vertical line is drawn at a column's left edge, starting after the row-number
        ' column. The horizontal lines below start under the two header rows.
        For I = ColA To ColC
            GraphicsA.DrawLine(myPen, MR, LineTop, MR, ML)
            MR = MR + CellWidth
        Next I
        For J1 = RowA To RowC
            GraphicsA.DrawLine(myPen, LineLeft, MB, LineLeft + W, MB)
            MB = MB + CellHeight
        Next J1
        myPen.Dispose()
        ' Column Name
        MR = FixL + 1     ' Name Position
        ' Header row 0 holds the class name and row 1 the slot-0 entry, formatted like a student
        ' cell; DisplayCol later overwrites row 1.
        For C As Integer = ColA To ColC
            PrintD(MR, 0, HeaderForeColor, CName(C, 0))
            PrintD(MR, 1, HeaderForeColor, GetCD1(C, 0))    ' Code
            MR = MR + CellL
        Next C
        ' Class No
        MB = FixH
        For I = RowA To RowC
            ' The slot number goes in the fixed left column, one character in, at the row's
            ' character line.
            PrintD(1, MB, HeaderForeColor, UInt(I, 2))
            MB = MB + CellH
        Next I

    End Sub

    Private Sub DisplayCol(ByVal ColP As Integer)
        Dim C, Column, Line, Y, Left, Top As Integer
        Dim X As Integer
        Dim I As Integer
        '
        GraphicsA = Graphics1
        ' The ColP parameter here is a column number and shadows the cursor field.
        For I = RowA To RowC
            DisplayCD1(ColP, I)
        Next I
        ' Column Name
        C = ColP - ColA
        ' PrintD positions are in characters: text starts one character inside the cell, after the
        ' header column.
        Y = 1 + FixL + C * CellL
        X = FixH - 1
        '
        Left = LineLeft + FixWidth + C * CellWidth + 1
        ' The fill covers header row 1 of this column, inset one pixel so the grid lines stay.
        Top = LineTop + FixHeight - CellHeight - 1
        Column = Left + CellWidth - 2
        Line = Top + CellHeight - 2
        FillBox(Left, Top, Column, Line, HeaderBackColor)
        ' Spaces the width of the name field push the column's CH value under the 6-character
        ' average field.
        PrintD(Y, X, HeaderForeColor, Space(LenName) + FNUF(Str(CH(ColP)), 6))

    End Sub
    '
    Sub DisplayData()       ' Student Data 
        ' Redraws cell contents only, without the frame, because marking changes colours but not
        ' layout.
        GraphicsA = Graphics1
        For I As Integer = ColA To ColC
            For J1 As Integer = RowA To RowC
                DisplayCD1(I, J1)
            Next J1
        Next I
        DrawPos(ColP, RowP, PosColor)
        Picture1.Refresh()
    End Sub
    '
    Private Sub DisplayCD1(ByVal ColP As Integer, ByVal RowP As Integer)
        Dim C, R, X, Y As Integer   ' colp row relative position
        Dim Column, Line, Column2, Line2 As Integer
        Dim BackColor, ForeColor As Integer
        '
        C = ColP - ColA
        R = RowP - RowA
        ' X and Y are the text position in characters; Column and Line below are the same cell in
        ' pixels, inset one pixel inside the grid lines.
        X = 1 + FixL + (ColP - ColA) * CellL
        Y = FixH + (RowP - RowA) * CellH
        '
        Column = LineLeft + FixWidth + C * CellWidth + 1
        Line = LineTop + FixHeight + R * CellHeight + 1
        Column2 = Column + CellWidth - 2
        Line2 = Line + CellHeight - 2
        ' The cell is highlighted when its student shares the marked pattern, and the base cell of
        ' command 3 is shown in PosBackColor.
        If PatM = StudPat(StudI(ColP, RowP) Mod FixBase) Then
            If ColP = BCol And RowP = BRow Then
                BackColor = PosBackColor
            Else
                BackColor = MarkBackColor
            End If
        Else
            BackColor = CellBackColor
        End If
        ' A StudI value of FixBase or more marks a half-fixed student. The student index is the
        ' value Mod FixBase, and 0 means an empty slot.
        If StudI(ColP, RowP) < FixBase Then
            ForeColor = CellForeColor
        Else
            ForeColor = StudFixForeColor
        End If
        FillBox(Column, Line, Column2, Line2, BackColor)
        PrintD(X, Y, ForeColor, GetCD1(ColP, RowP))

    End Sub
    '
    Private Function GetCD1(ByVal C As Integer, ByVal I As Integer) As String
        Dim ST As String
        Dim X As Integer
        X = StudI(C, I)
        ' A slot value above 0 is a student, possibly fixed, so the fixed offset is removed before
        ' the lookup.
        If X > 0 Then
            X = X Mod FixBase
            ST = UStr(StudD(X, pName), LenName)
            ' A negative average leaves the 6-character field blank, so the auxiliary column still
            ' lines up.
            If StudAve(X) >= 0 Then
                ST = ST & FNUF(Str(StudAve(X)), 6)
            Else
                ST = ST & Space(6)
            End If
            ST = ST & UStr(StudD(X, pAux), LenAux)
        Else
            ' An empty slot gives DataL spaces, the width RefreshForm sums from the three fields.
            ST = Space(DataL)
        End If
        GetCD1 = ST
    End Function
    '
    Private Sub DrawPos(ByVal I As Integer, ByVal J As Integer, ByVal Color1 As Integer)
        ' Draw Position
        Dim X As Integer
        Dim Y As Integer
        Dim Column As Integer
        Dim Line As Integer
        Dim C As Integer
        Dim B As Integer
        ' The ring is not drawn when the cursor is outside the drawn columns and rows, e.g. after
        ' the view has scrolled away from it.
        If ColP < ColA Or ColP > ColC Then
            Exit Sub
        End If
        If RowP < RowA Or RowP > RowC Then
            Exit Sub
        End If
        C = I - ColA
        B = J - RowA
        ' The ring sits one pixel inside the cell and is two pixels smaller, so it never covers
        ' the grid lines.
        X = LineLeft + FixWidth + C * CellWidth + 1
        Y = LineTop + FixHeight + B * CellHeight + 1
        Column = CellWidth - 2
        Line = CellHeight - 2
        '
        ' The erase takes the cell's own back colour, the mark colours of the marked pattern.
        If Color1 = CellBackColor And PatM = StudPat(StudI(I, J) Mod FixBase) Then Color1 = If(I = BCol And J = BRow, PosBackColor, MarkBackColor)
        myPen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(Color1))
        GraphicsA = Graphics1
        GraphicsA.DrawRectangle(myPen, X, Y, Column, Line)
        ' The ring goes into the bitmap so it survives a repaint and onto the control so it shows
        ' without Refresh.
        Using G As System.Drawing.Graphics = Picture1.CreateGraphics
            G.DrawRectangle(myPen, X, Y, Column, Line)
        End Using
        myPen.Dispose()

    End Sub
    '
    Private Sub GetPos(ByVal X As Integer, ByVal Y As Integer, ByRef I As Integer, ByRef J As Integer)
        Dim X1 As Integer
        Dim Y1 As Integer
        ' E.g. CharWidth 8, FixL 3, CellWidth 168: a click 224 pixels right of LineLeft gives X1 =
        ' 200 and 200 \ 168 = 1, so the column is ColA + 1.
        X1 = X - LineLeft - CharWidth * FixL
        Y1 = Y - LineTop - CharHeight * FixH
        If X1 < 0 Then
            I = 0
        Else
            I = X1 \ CellWidth + ColA
            If I > ColN Then I = 0
        End If
        If Y1 < 0 Then
            ' A click in header row 1, within one character height above the grid, keeps the
            ' column but gives row 0; higher clicks give 0 for both.
            If Y1 < -CharHeight Then
                I = 0
                J = 0
            Else
                J = 0
            End If
        Else
            J = Y1 \ CellHeight + RowA
            ' A click below the last slot gives 0 for both, and callers ignore it.
            If J > RowN Then
                I = 0
                J = 0
            End If
        End If
    End Sub
    '
    Private Sub PRight(ByRef ColP As Integer, ByRef RowP As Integer)
        ' The cursor fields are passed ByRef, so these parameters change the fields directly; at
        ' the last column nothing moves.
        If ColP < ColN Then
            ColP = ColP + 1
            ' Moving past the last fully visible column scrolls one column, and the ValueChanged
            ' handler redraws the table.
            If ColP > ColB Then
                ColA = ColA + 1
                HScroll1.Value = ColA
            End If
        End If
    End Sub
    '
    Private Sub PLeft(ByRef ColP As Integer, ByRef RowP As Integer)
        If ColP > 1 Then
            ColP = ColP - 1
            If ColP < ColA Then
                ColA = ColA - 1
                HScroll1.Value = ColA
            End If
        End If
    End Sub
    '
    Private Sub PDown(ByRef ColP As Integer, ByRef RowP As Integer)
        If RowP < RowN Then
            RowP = RowP + 1
            If RowP > RowB Then
                RowA = RowA + 1
                VScroll1.Value = RowA
            End If
        End If
    End Sub
    '
    Private Sub PUp(ByRef ColP As Integer, ByRef RowP As Integer)
        If RowP > 1 Then
            RowP = RowP - 1
            If RowP < RowA Then
                RowA = RowA - 1
                VScroll1.Value = RowA
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies the whole arrangement, not just the visible part, as tab-separated text: a header
    ''' line with the class names, then one line per slot from 1 to MN.
    ''' </summary>
    Public Sub ClipData()
        Dim C, NowB As Integer
        Dim ST As String
        '
        ST = "No"
        For C = 1 To NC
            ST = ST & vbTab & CName(C, 0)
        Next C
        ST = ST & vbCrLf
        '
        For NowB = 1 To MN
            ' Str gives a positive number a leading space, so slot numbers carry one.
            ST = ST & Str(NowB)
            For C = 1 To NC
                ' An empty slot gives student number 0, so its name comes from StudD(0, pName).
                ST = ST & vbTab & StudD(StudI(C, NowB) Mod FixBase, pName)
            Next C
            ST = ST & vbCrLf
        Next NowB
        ' The clipboard is emptied first, so only this text remains on it.
        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText(ST)

    End Sub
End Class
