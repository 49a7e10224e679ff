''' <summary>
''' Shows a scrollable table of counts with one column per class and one row per subject, plus a
''' totals row and column. The table is drawn off screen into Bitmap1 and copied to Picture1 on
''' Paint. RefreshForm sizes the controls and bitmap to the client area and works out how many cells
''' fit, then calls DisplayTable, which repaints every visible cell. A keyboard and mouse cursor
''' (ColP, RowP) moves over the cells, and moving it to another column tells FormPat to show that
''' column's data. The context menu moves counts down or up through FormPat routines, marks and
''' swaps classes, and then redraws only what changed.
''' </summary>
Friend Class FormClassA
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' The cursor cell, as a 1-based class index and row index; DrawPos and the menu handlers act
	''' on it.
	''' </summary>
	Public RowP, ColP As Integer
	''' <summary>
	''' False while the form is loading or closed, so Resize and scroll events do not draw before
	''' the bitmap and sizes exist.
	''' </summary>
	Public LoadF As Boolean
	''' <summary>
	''' A cell's text is 12 characters: "nnn(nnn,nnn)" from GetCD1, that is 3+1+3+1+3+1. A cell is
	''' one character wider than its text.
	''' </summary>
	Private Const DataL As Integer = 12
	Private Const DataH As Integer = 1
	Private Const CellL As Integer = DataL + 1
	Private Const CellH As Integer = DataH
	''' <summary>
	''' The fixed left column is FixL characters wide. The header band is FixH text lines high: the
	''' class name, then the totals row.
	''' </summary>
	Private Const FixL As Integer = DataL - 2
	Private Const FixH As Integer = DataH + 1
	
	''' <summary>
	''' The A, B and C fields are the first visible item, the last fully visible item, and the last
	''' drawn item (B plus one partial item when more exist). N is the total count, ND is how many
	''' fit, and P1 is where the cursor was last drawn.
	''' </summary>
	Private ColC, ColA, ColN, ColND, ColB, ColP1 As Integer
	Private RowC, RowA, RowN, RowND, RowB, RowP1 As Integer
	''' <summary>
	''' These are pixel sizes, set in DrawFrame from the character counts.
	''' </summary>
	Private FixWidth, CellWidth, CellHeight, FixHeight As Integer
    '描画用のビットマップとグラフィックス
    Dim Bitmap1 As New Bitmap(1, 1)
    ''' <summary>
    ''' Starts at 1×1 so RefreshForm always has an object to dispose before it builds the real
    ''' bitmap.
    ''' </summary>
    Dim Graphics1 As Graphics = Graphics.FromImage(Bitmap1)

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
        ' Showing FormMain here makes sure the MDI parent is visible before this child is shown.
        Me.MdiParent = FormMain
        FormMain.Show()
    End Sub

    Private Sub FormClassA_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        LoadF = False
        ' FormPat must be shown first because DisplayTable reads
        ' FormPat.DataGridView1.CurrentCell.
        FormPat.Show()
        VBAll.LoadForm(Me, Nothing)
        StartForm()
        Picture1.Select()
        LoadF = True
    End Sub
	
	Private Sub FormClassA_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize '画面の大きさ修正
		
		If LoadF = True Then
			RefreshForm()
		End If
	End Sub
	
	Public Sub StartForm()
		' NC and NS give the number of classes and rows. The cursor and scroll origin go back to
		' the top-left cell.
		ColN = NC : RowN = NS
		ColP = 1 : RowP = 1
		ColA = 1 : RowA = 1
		RefreshForm()
	End Sub
	
	Public Sub RefreshForm() 'フォームのリサイズ
		
		' The picture box fills the client area except for the strips the two scroll bars take.
		Picture1.Width = Me.ClientRectangle.Width - VScroll1.Width
		Picture1.Height = Me.ClientRectangle.Height - HScroll1.Height
        VScroll1.Top = Picture1.Top
        VScroll1.Left = Picture1.Left + Picture1.Width
        VScroll1.Height = Picture1.Height
        HScroll1.Left = Picture1.Left
        HScroll1.Top = Picture1.Top + Picture1.Height
        HScroll1.Width = Picture1.Width

        ' This is how many whole cells fit across. For example, an 800 px box with CharWidth 8
        ' gives 100 characters, and (100−10)\13 = 6 columns.
        ColND = (Picture1.ClientRectangle.Width \ CharWidth - FixL) \ CellL
		If ColND < 1 Then ColND = 1
        RowND = (Picture1.ClientRectangle.Height \ CharHeight - 2) \ CellH
		If RowND < 1 Then RowND = 1
        ' The Graphics is disposed before its bitmap. The new bitmap has room for one extra,
        ' partly visible column and row.
        Graphics1.Dispose() : Bitmap1.Dispose()
        Bitmap1 = New Bitmap((11 + CellL * (ColND + 1)) * CharWidth + 5, (FixH + CellH * (RowND + 1)) * CharHeight + 5)
        Graphics1 = Graphics.FromImage(Bitmap1)
        GraphicsA = Graphics1
        FillBox(0, 0, Bitmap1.Width, Bitmap1.Height, CellBackColor)

        ' Maximum is 1 when everything fits, so the bar cannot scroll. Otherwise, with LargeChange
        ' = ColND, the largest reachable Value is ColN − ColND + 1. For 20 classes and 6 visible
        ' that is 15, which shows classes 15 to 20.
        If ColN < ColND Then
            HScroll1.Maximum = 1
        Else : HScroll1.Maximum = ColN
        End If
		If RowN < RowND Then
            VScroll1.Maximum = 1
        Else : VScroll1.Maximum = RowN
        End If

        HScroll1.LargeChange = ColND


        VScroll1.LargeChange = RowND

        DisplayTable()

    End Sub

    Private Sub FormClassA_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F1 opens this form's topic in the help file.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F1 Then System.Windows.Forms.Help.ShowHelp(FormMain, HelpFile, System.Windows.Forms.HelpNavigator.Topic, "ClassA.htm")
    End Sub
	
	Private Sub FormClassA_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
		' The companion FormPat closes with this form, and then the form's layout is saved.
		LoadF = False : If FormPat.LoadF = True Then FormPat.Close()
		VBAll.SaveForm(Me, Nothing)
	End Sub
	
	Private Sub VScroll1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VScroll1.ValueChanged '垂直バー
		' Mono raises ValueChanged while InitializeComponent sets Minimum, before the form is loaded.
		If LoadF Then DisplayTable()
	End Sub
	
	Private Sub HScroll1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HScroll1.ValueChanged
		If LoadF Then DisplayTable()
	End Sub
	
	Private Sub Picture1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Picture1.GotFocus
		DrawPos(ColP, RowP, 1)
	End Sub
	
	Private Sub Picture1_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Picture1.LostFocus
	End Sub
	
	Private Sub Picture1_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Picture1.PreviewKeyDown
        Select Case e.KeyCode
            ' Arrow keys erase the old cursor frame, move the cursor, and draw the new frame.
            ' Setting IsInputKey keeps the keys on the picture box instead of moving focus.
            Case Keys.Left, Keys.Up, Keys.Right, Keys.Down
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
                e.IsInputKey = True
        End Select
	End Sub
	
	Private Sub Picture1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseDown
        Dim X, Y As Integer
        X = eventArgs.X : Y = eventArgs.Y
        Dim C, S As Integer
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Left Then
            GetPos(X, Y, C, S)
            ' GetPos returns 0 for the header, the fixed column, or space past the last class or
            ' row, so those clicks are ignored.
            If C < 1 Or S < 1 Then Exit Sub
            Me.Activate() : Picture1.Select()
            DrawPos(ColP, RowP, 0)
            ColP = C : RowP = S
            DrawPos(ColP, RowP, 1)

        ElseIf eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            GetPos(X, Y, C, S)
            If C < 1 Or S < 1 Then Exit Sub
            Me.Activate() : Picture1.Select()
            DrawPos(ColP, RowP, 0)
            ColP = C : RowP = S
            DrawPos(ColP, RowP, 1)
            ' A right click first moves the cursor to the clicked cell, so the menu acts on that
            ' cell and PopUpMenuStud enables items for it.
            PopUpMenuStud()
            ContextMenuStrip1.Show(Picture1, New System.Drawing.Point(X, Y))
        End If
	End Sub
	
	Private Sub Picture1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Picture1.Paint
        If Not Bitmap1 Is Nothing Then
            e.Graphics.DrawImage(Bitmap1, 0, 0)
        End If
    End Sub


    Private Sub MenuDown_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDownBoy.Click, mnuDownGirl.Click, mnuDownAll.Click
        ' The menu item Tag chooses the Code: 0 gives "01", 1 gives "0", 2 gives "1".
        Dim Index As Integer = CInt(CType(eventSender, ToolStripMenuItem).Tag)
        Dim C, S As Integer
        Dim Osg, Code As String
		Code = "" : Osg = ""
		Select Case Index 'Code設定
            Case 0
                Code = "01"
            Case 1
                Code = "0"
            Case 2
                Code = "1"
        End Select
        C = ColP : S = RowP
        ' After the move, it records the action with SetDo code 21. Only the cursor column and the
        ' totals row are redrawn, and then FormPat is refreshed for that column.
        PatDownAll(C, S, Code, Osg)
        SetDo(21, -1, C, S, 0, 0, Code, Osg, False)
        DisplayCD()
        FormPat.DisplayData(C)
    End Sub

    Private Sub MenuUp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuUpBoy.Click, mnuUpGirl.Click, mnuUpAll.Click
        Dim Index As Integer = CInt(CType(eventSender, ToolStripMenuItem).Tag)
        Dim C, S As Integer
        Dim Osg, Code As String
		Code = "" : Osg = ""
		Select Case Index 'Code設定
            Case 0
                Code = "01"
            Case 1
                Code = "0"
            Case 2
                Code = "1"
        End Select
        C = ColP : S = RowP
        PatUpAll(C, S, Code, Osg)
        ' This mirrors MenuDown_Click, using PatUpAll and SetDo code 22.
        SetDo(22, -1, C, S, 0, 0, Code, Osg, False)
        DisplayCD()
        FormPat.DisplayData(C)
    End Sub

    Private Sub PopUpMenuPat_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pumPatDown.Click, pumPatUp.Click
        Dim Index As Integer = CInt(CType(eventSender, ToolStripMenuItem).Tag)
        Select Case Index
            Case 3
                ' The FormPat grid row index is 0-based, and the pattern routines take a 1-based
                ' row.
                PatDown(ColP, FormPat.DataGridView1.CurrentCell.RowIndex + 1)
            Case 4
                PatUp(ColP, FormPat.DataGridView1.CurrentCell.RowIndex + 1)
        End Select
    End Sub

    Private Sub PopUpMenuClassA_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pumClassSwap.Click, pumClassPosClear.Click, pumClassPos.Click
        Dim Index As Integer = CInt(CType(eventSender, ToolStripMenuItem).Tag)
        Dim C, S As Integer
        C = ColP : S = RowP
        Select Case Index
            Case 5
                ' Tag 5 marks the cursor class as ACol, and Tag 6 clears the mark (0 means none).
                ' Both redraw the table, because the marked column has its own back colour.
                ACol = C : ARow = S
                DisplayTable()
            Case 6
                ACol = 0
                DisplayTable()
            Case 7
                ' Tag 7 swaps the marked class with the cursor class, records this with SetDo code
                ' 25, and clears the mark.
                SwapClassA(ACol, C)
                SetDo(25, -1, ACol, C, 0, 0, "", "", False)
                ACol = 0
                DisplayTable()
                FormPat.DisplayData(C)
        End Select
    End Sub

    Private Sub PopUpMenuStud()
        Dim S As Integer
        pumClassDown.Enabled = False : pumClassUp.Enabled = False
        pumClassPosClear.Enabled = False : pumClassSwap.Enabled = False
        ' Each submenu is enabled only when the row, or the cursor cell, holds counts. When the
        ' count is 0 the parent item is disabled and its sub-items are left as they were.
        If RSN(0, RowP) > 0 Then
            pumClassDown.Enabled = True
            mnuDownBoy.Enabled = False : mnuDownGirl.Enabled = False
            If RSN(1, RowP) > 0 Then mnuDownBoy.Enabled = True
            If RSN(2, RowP) > 0 Then mnuDownGirl.Enabled = True
        Else
        End If
        If CSN(0, ColP, RowP) > 0 Then
            pumClassUp.Enabled = True
            mnuUpBoy.Enabled = False : mnuUpGirl.Enabled = False
            If CSN(1, ColP, RowP) > 0 Then mnuUpBoy.Enabled = True
            If CSN(2, ColP, RowP) > 0 Then mnuUpGirl.Enabled = True
        End If
        If ACol > 0 Then
            pumClassPosClear.Enabled = True
            pumClassSwap.Enabled = True
        End If
        ' The pattern items depend on the row selected in FormPat, not on the cursor row.
        S = FormPat.DataGridView1.CurrentCell.RowIndex + 1

        pumPatDown.Enabled = False : pumPatUp.Enabled = False
        If PatN(S) > 0 Then pumPatDown.Enabled = True
        If CPN(ColP, S) > 0 Then pumPatUp.Enabled = True
    End Sub

    ''' <summary>
    ''' It takes the scroll origin from the scroll bar values. This lets the arrow-key routines
    ''' scroll by setting Value, whose ValueChanged event calls back here.
    ''' </summary>
    Public Sub DisplayTable() '全部表示
		Dim T, R As Integer
        ColA = HScroll1.Value
		ColB = ColA + ColND - 1
        If ColB > ColN Then ColB = ColN
		ColC = ColB
		' One extra partial column (or row) is drawn when more exist beyond the last full one.
		' This is why the bitmap is one cell larger than ColND.
		If ColB < ColN Then ColC = ColB + 1
		RowA = VScroll1.Value
		RowB = RowA + RowND - 1
        If RowB > RowN Then RowB = RowN
		RowC = RowB
        If RowB < RowN Then RowC = RowB + 1
        GraphicsA = Graphics1
        FillBox(0, 0, Bitmap1.Width, Bitmap1.Height, CellBackColor)
		DrawFrame()
        For T = ColA To ColC
            For R = RowA To RowC
                DisplayCD1(T, R)
			Next R
		Next T
        ' The fixed column is redrawn for the FormPat row that is currently selected, and the
        ' cursor frame is drawn last so it sits on top.
        MarkSubject(FormPat.DataGridView1.CurrentCell.RowIndex + 1)
        DrawPos(ColP, RowP, 1)
	End Sub
	
	Private Sub DrawFrame()
		Dim Rx As Integer
		Dim Lx, Ly, B As Integer
		Dim X1, Y1, Y2, Xp, Yp As Integer
		
		Ly = LineTop : Lx = LineLeft
		CellWidth = CellL * CharWidth
		CellHeight = CellH * CharHeight
		FixWidth = FixL * CharWidth
		FixHeight = FixH * CharHeight
		' B spans the fixed column plus every drawn column. Y2 spans the two header lines plus
		' every drawn row.
		B = FixWidth + (ColC - ColA + 1) * CellWidth
		Rx = Lx + B
		Xp = Lx + FixWidth
		Y2 = FixHeight + (RowC - RowA + 1) * CellHeight
		Y1 = Ly + Y2
        Yp = Ly + FixHeight
        FillBox(Lx, Ly, Rx, Yp, HeaderBackColor)
		myPen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(LineColor))
        GraphicsA.DrawRectangle(myPen, Lx, Ly, B, Y2)
		Dim t, R As Integer
		For t = ColA To ColC
            GraphicsA.DrawLine(myPen, Xp, Ly, Xp, Y1)
			Xp = Xp + CellWidth
		Next 
		For R = RowA To RowC
            GraphicsA.DrawLine(myPen, Lx, Yp, Rx, Yp)
			Yp = Yp + CellHeight
		Next 
        myPen.Dispose()
        X1 = 11
        For t = ColA To ColC
            PrintD(X1, 0, HeaderForeColor, CName(t, 0))
            PrintD(X1, 1, HeaderForeColor, GetCD1(t, 0))
            X1 = X1 + CellL
        Next t
    End Sub
	
	''' <summary>
	''' T is the 1-based FormPat row. Its header text goes in the second header line. Each visible
	''' row R is shaded by character R+1 of Pat(T): "0" leaves the header colour and anything else
	''' uses MarkBackColor.
	''' </summary>
	Public Sub MarkSubject(ByVal T As Integer)
        Dim Lx1, Ly1, Lx2, Ly2 As Integer
        Dim BackColor As Integer
		Dim R, Y As Integer
		
		Ly1 = LineTop + 1 + CharHeight : Lx1 = LineLeft + 1
		Lx2 = Lx1 + FixWidth - 2
		Ly2 = Ly1 + CellHeight - 2
        GraphicsA = Graphics1
        FillBox(Lx1, Ly1, Lx2, Ly2, HeaderBackColor)
        PrintD(1, 1, HeaderForeColor, CStr(FormPat.DataGridView1.Rows(T - 1).HeaderCell.Value))
        Y = 2
        For R = RowA To RowC
            Ly1 = Ly1 + CellHeight
            Ly2 = Ly2 + CellHeight
            If Mid(Pat(T), R + 1, 1) = "0" Then
                BackColor = HeaderBackColor
            Else : BackColor = MarkBackColor
            End If
            FillBox(Lx1, Ly1, Lx2, Ly2, BackColor)
            PrintD(1, Y, HeaderForeColor, SName(R, 0))
            Y = Y + 1
        Next R
        Picture1.Refresh()
    End Sub
	
    ''' <summary>
    ''' This redraws only the cursor column, which is enough after a move changes one class and the
    ''' totals row. Cells in other columns are not redrawn.
    ''' </summary>
    Public Sub DisplayCD()
        Dim R As Integer
		
        GraphicsA = Graphics1
        For R = RowA To RowC
            DisplayCD1(ColP, R)
        Next R
        DisplayCD1(ColP, 0) 'FREE
        DrawPos(ColP, RowP, 1)
        Picture1.Refresh()
    End Sub

    ''' <summary>
    ''' These parameters and locals shadow the fields of the same names, so the fields ColP, RowP
    ''' and ColC are not changed here. Row 0, the totals, is the second header line whatever the
    ''' scroll position.
    ''' </summary>
    Private Sub DisplayCD1(ByVal ColP As Integer, ByVal RowP As Integer)
        Dim ColC As Integer = ColP - ColA
        Dim RowC As Integer = If(RowP = 0, -1, RowP - RowA)
        Dim X1 As Integer = 11 + (ColP - ColA) * CellL
        Dim Y1 As Integer = 2 + RowC * CellH
        Dim Lx1 As Integer = LineLeft + FixWidth + ColC * CellWidth + 1
        Dim Ly1 As Integer = LineTop + FixHeight + RowC * CellHeight + 1
        Dim Lx2 As Integer = Lx1 + CellWidth - 2
        Dim Ly2 As Integer = Ly1 + CellHeight - 2
        Dim BackColor, ForeColor As Integer
        If RowP = 0 Then
            BackColor = HeaderBackColor
            ForeColor = HeaderForeColor
        Else
            If ColP = ACol Then
                BackColor = PosBackColor
            Else : BackColor = CellBackColor
            End If
            ForeColor = CellForeColor
        End If
        FillBox(Lx1, Ly1, Lx2, Ly2, BackColor)
        PrintD(X1, Y1, ForeColor, GetCD1(ColP, RowP))
    End Sub

    Private Function GetCD1(ByVal C As Integer, ByVal S As Integer) As String
        Dim N As Integer = CSN(0, C, S)
        ' The three numbers take 3 characters each, so the text is exactly DataL wide. An empty
        ' cell returns DataL spaces, which keeps the clipboard columns aligned.
        If N > 0 Then
            Return UInt(N, 3) & "(" & UInt(CSN(1, C, S), 3) & "," & UInt(CSN(2, C, S), 3) & ")"
        Else : Return Space(DataL)
        End If
    End Function

    Private Sub DrawPos(ByVal C As Integer, ByVal S As Integer, ByVal P As Integer)
        Dim Ci, R, B, W, H, C1, R1 As Integer
        ' The cursor is drawn only while it lies within the drawn columns and rows (ColA..ColC,
        ' RowA..RowC).
        If ColP < ColA Or ColP > ColC Then Exit Sub
        If RowP < RowA Or RowP > RowC Then Exit Sub
		
		Ci = C - ColA : R = S - RowA
		W = CellWidth - 2
		H = CellHeight - 2
		C1 = LineLeft + FixWidth + Ci * CellWidth + 1
		R1 = LineTop + FixHeight + R * CellHeight + 1
        If P = 0 Then
            If C = ACol Then B = PosBackColor Else B = CellBackColor
        Else
			' FormPat is reloaded only when the cursor has moved to another column than the one it
			' was last drawn at.
			If ColP <> ColP1 Then 'FormPat
				FormPat.Text = CName(C, 0)
				FormPat.DisplayData(ColP)
			End If
			ColP1 = ColP : RowP1 = RowP
            B = PosColor
        End If
        myPen = New Pen(System.Drawing.ColorTranslator.FromOle(B))
        GraphicsA = Graphics1
        ' The cursor frame is drawn into the bitmap so it survives the next Paint, and straight
        ' onto the control so it shows without a Refresh. P = 0 erases it by drawing in the cell's
        ' own back colour, the mark colour in the marked class.
        GraphicsA.DrawRectangle(myPen, C1, R1, W, H)
        Using G As Graphics = Picture1.CreateGraphics()
            G.DrawRectangle(myPen, C1, R1, W, H)
        End Using
        myPen.Dispose()
	End Sub
	
	''' <summary>
	''' It turns a pixel point into a class and row index. For example, with LineLeft 0 and
	''' CharWidth 8, X = 200 gives X1 = 120, and with CellWidth 104 that is C = ColA + 1. A point in
	''' the second header line gives S = 0 and keeps C. A point above that, or past the last row,
	''' gives 0 for both.
	''' </summary>
	Private Sub GetPos(ByVal X As Integer, ByVal Y As Integer, ByRef C As Integer, ByRef S As Integer)
        Dim X1, Y1 As Integer
        ' CellWidth and CellHeight come from DrawFrame, so GetPos is valid only after a table has
        ' been drawn.
        X1 = X - LineLeft - CharWidth * FixL
		Y1 = Y - LineTop - CharHeight * FixH
        If X1 < 0 Then
            C = 0
        Else
            C = X1 \ CellWidth + ColA
            If C > ColN Then C = 0
        End If
        If Y1 < 0 Then
            If Y1 < -CharHeight Then
                C = 0 : S = 0
            Else : S = 0
            End If
        Else
            S = Y1 \ CellHeight + RowA
            If S > RowN Then
                C = 0 : S = 0
            End If
        End If
	End Sub
	
	''' <summary>
	''' The parameters are the fields passed ByRef, so the fields change. When the cursor leaves the
	''' fully visible range, the view scrolls by one and setting Value redraws the table.
	''' </summary>
	Private Sub PRight(ByRef ColP As Integer, ByRef RowP As Integer)
		If ColP < ColN Then
			ColP = ColP + 1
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

	'以下は個別処理サブルーチン
    Public Sub ClipData()
        ' Builds a tab-separated copy of the whole table, not just the visible part. Class names
        ' form the first line, then one line per row ends with its column-0 total, and a final
        ' totals line uses row 0.
        Dim Data As String = ""
        Dim c, s As Integer
        For c = 1 To NC
            Data &= vbTab & CName(c, 0)
        Next c
        Data &= vbTab & "合計" & vbCrLf
        For s = 1 To NS
            Data &= SName(s, 0)
            For c = 1 To NC
                Data &= vbTab & GetCD1(c, s)
            Next c
            Data &= vbTab & GetCD1(0, s) & vbCrLf
        Next s
        Data &= "合計"
        For c = 1 To NC
            Data &= vbTab & GetCD1(c, 0)
        Next c
        Data &= vbTab & GetCD1(0, 0) & vbCrLf
        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText(Data)
    End Sub
End Class
