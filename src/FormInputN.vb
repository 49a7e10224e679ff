Option Strict Off
Option Explicit On

''' <summary>
''' Asks for a number of students from 1 to M (パターン代入, パターン引き抜き). OkF tells whether OK
''' closed it, and N holds the number.
''' </summary>
Friend Class FormInputN

    Public M As Integer ' 最大人数
    Public N As Integer ' 入力された人数

    Private Sub FormInputN_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        LoadForm(Me, Nothing)
        lblN.Text = "人数（1～" & M & "）"
        txtN.Text = CStr(M)
        txtN.SelectAll()
        txtN.Select()
    End Sub

    Private Sub FormInputN_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveForm(Me, Nothing)
        OkF = False
    End Sub

    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        N = IVal(txtN.Text)
        If Not IsNumeric(txtN.Text) Or N < 1 Or N > M Then
            MsgOkE("1 から " & M & " までの人数を入力してください。")
            txtN.Select()
            Exit Sub
        End If
        Me.Close()
        ' Must follow Close, because FormClosing resets OkF to False.
        OkF = True
    End Sub

    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
