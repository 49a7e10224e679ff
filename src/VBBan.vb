Option Strict Off
Option Explicit On

Module VBBan

    ''' <summary>
    ''' Shows what UnDo or ReDo changed: rows Row1 to Row2 when RowF, else the block.
    ''' </summary>
    Public Sub SetSelectDGV(ByVal dgv As DataGridView, ByVal Row1 As Integer, ByVal Col1 As Integer, ByVal Row2 As Integer, ByVal Col2 As Integer, ByVal RowF As Boolean)
        If RowF Then
            SetSelectRows(dgv, Row1, Row2)
        Else
            SetSelectCells(dgv, Row1, Col1, Row2, Col2)
        End If
    End Sub

    ''' <summary>
    ''' Called from a right click's MouseDown: Mono's grid then selects the clicked cell, and the
    ''' selection of this moment is selected again after that.
    ''' </summary>
    Public Sub KeepSelection(ByVal dgv As DataGridView)
        Dim Row1, Col1, Row2, Col2 As Integer
        Dim RowF As Boolean = CheckSelectRow(dgv)
        GetSelectCells(dgv, Row1, Col1, Row2, Col2)
        dgv.BeginInvoke(Sub() SetSelectDGV(dgv, Row1, Col1, Row2, Col2, RowF))
    End Sub

End Module
