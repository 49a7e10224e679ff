Option Strict Off
Option Explicit On

''' <summary>
''' Shows the caller's PrintDocument in PrintPreviewControl1. OkF is True when 印刷 closed it, so
''' the caller then prints.
''' </summary>
Friend Class FormPreview

    Dim PageN1 As Integer ' プレビューのページ数
    Dim Controller As System.Drawing.Printing.PrintController ' 印刷に戻す PrintController

    Private Sub FormPreview_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        LoadForm(Me, Nothing)
        Controller = PrintPreviewControl1.Document.PrintController
        PageN1 = 1
        PrintPreviewControl1.StartPage = 0
        cmbZoom.SelectedIndex = 0
        ShowPage()
    End Sub

    Private Sub FormPreview_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveForm(Me, Nothing)
        ' Mono's preview leaves its own controller on the document, which would print nothing.
        PrintPreviewControl1.Document.PrintController = Controller
        OkF = False
    End Sub

    ''' <summary>
    ''' Called after the last page is laid out: PageN pages can be turned.
    ''' </summary>
    Public Sub SetPageN()
        PageN1 = PageN
        ShowPage()
    End Sub

    Private Sub ShowPage()
        With PrintPreviewControl1
            lblPage.Text = (.StartPage + 1) & "/" & PageN1
            btnPrev.Enabled = .StartPage > 0
            btnNext.Enabled = .StartPage < PageN1 - 1
        End With
    End Sub

    Private Sub btnPrev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrev.Click
        PrintPreviewControl1.StartPage -= 1
        ShowPage()
    End Sub

    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
        PrintPreviewControl1.StartPage += 1
        ShowPage()
    End Sub

    Private Sub cmbZoom_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbZoom.SelectedIndexChanged
        If cmbZoom.SelectedIndex = 0 Then
            PrintPreviewControl1.AutoZoom = True
        Else
            PrintPreviewControl1.Zoom = Val(cmbZoom.Text) / 100
        End If
    End Sub

    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Me.Close()
        ' Must follow Close, because FormClosing resets OkF to False.
        OkF = True
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
