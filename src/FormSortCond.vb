' Lets the user pick up to three sort keys from the seven field names in DataW, each with an up or
' down radio button, by editing the shared arrays SortU, SortV and the count NU in place. List1
' lists the fields, and List2 shows the chosen keys in order plus a trailing blank row. Insert and
' delete shift the arrays, then DisplaySort redraws List2 and re-checks the buttons. OkF ends True
' only when OK closed the form.
Option Strict Off
Option Explicit On
Friend Class FormSortCond
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Key J's up button sits at index 2(J-1) and its down button at 2(J-1)+1.
	''' </summary>
	Dim Option1(5) As System.Windows.Forms.RadioButton
	
	Private Sub FormSortCond_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim i As Integer
		
		LoadForm(Me, Nothing)
		
		Option1(0) = optSortUp1
		Option1(1) = optSortDown1
		Option1(2) = optSortUp2
		Option1(3) = optSortDown2
		Option1(4) = optSortUp3
		Option1(5) = optSortDown3
		
		List1.Items.Clear()
		' List1 row r holds field r+1, so SortU stores List1.SelectedIndex + 1.
		For i = 1 To 7
			List1.Items.Add(DataW(i))
		Next i
		
		DisplaySort()
		
		List1.SelectedIndex = 0
		List2.SelectedIndex = 0
		List1.Select()
		
	End Sub
	
	Private Sub FormPat_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F1 Then
			System.Windows.Forms.Help.ShowHelp(FormMain, HelpFile, System.Windows.Forms.HelpNavigator.Topic, "クラス編成.htm#生徒の並べ替え")
		End If
		
	End Sub
	
	Private Sub FormSortCond_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		SaveForm(Me, Nothing)
		OkF = False
	End Sub
	
	Private Sub List1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.DoubleClick
		Call btnInsert_Click(btnInsert, New System.EventArgs())
	End Sub
	
	Private Sub List2_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List2.DoubleClick
		Call btnDelete_Click(btnDelete, New System.EventArgs())
	End Sub
	
	Private Sub optSort_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optSortUp1.CheckedChanged, optSortUp2.CheckedChanged, optSortUp3.CheckedChanged, optSortDown1.CheckedChanged, optSortDown2.CheckedChanged, optSortDown3.CheckedChanged
		Dim radio As System.Windows.Forms.RadioButton = CType(eventSender, System.Windows.Forms.RadioButton)
		
		'新しい値を格納
		If radio.Checked Then
			Dim tagValue As Integer = CInt(radio.Tag)
			' Tag t sets key t\2+1 to t Mod 2, e.g. Tag 3 sets SortV(2) = 1.
			SortV(tagValue \ 2 + 1) = tagValue Mod 2
		End If
		
	End Sub
	
	Private Sub btnInsert_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnInsert.Click
		Dim J As Integer
		Dim K As Integer = List1.SelectedIndex + 1
		Dim K1 As Integer = List2.SelectedIndex + 1
		'重複をチェック
		For J = 1 To NU
			' A field already chosen as a key is not added twice.
			If SortU(J) = K Then Exit Sub
		Next J
		'要素を1つずつずらす
		For J = 2 To K1 Step -1
			SortU(J + 1) = SortU(J)
			SortV(J + 1) = SortV(J)
		Next J
		'1つ増やす
		If NU < 3 Then NU = NU + 1
		'データを挿入
		SortU(K1) = K
		' A newly inserted key starts at 0, the up button's slot.
		SortV(K1) = 0
		
		'表示更新
		DisplaySort()
		If K1 < 3 Then
			List2.SelectedIndex = K1
		Else
			List2.SelectedIndex = K1 - 1
		End If
	End Sub
	
	Private Sub btnDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnDelete.Click
		Dim J As Integer
		Dim K1 As Integer = List2.SelectedIndex + 1
		'要素を1つずつずらす
		For J = K1 To 2
			SortU(J) = SortU(J + 1)
			SortV(J) = SortV(J + 1)
		Next J
		'1つ減らす
		If Not (K1 > NU) Then NU = NU - 1

		'表示更新
		DisplaySort()
		List2.SelectedIndex = K1 - 1
	End Sub
	
	Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
		Me.Close()
		' FormClosing has already set OkF to False, so only this path leaves it True.
		OkF = True
	End Sub
	
	Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
		Me.Close()
	End Sub
	
	Private Sub DisplaySort()
		Dim J As Integer
		List2.Items.Clear()
		For J = 1 To NU
			List2.Items.Add(DataW(SortU(J)))
			Option1((J - 1) * 2 + SortV(J)).Checked = True
		Next J
		' The blank row lets a key be inserted at the end and keeps index 0 valid when NU is 0.
		List2.Items.Add("")
	End Sub
End Class
