<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormClassB
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Public WithEvents Picture1 As System.Windows.Forms.PictureBox
    Public WithEvents HScroll1 As System.Windows.Forms.HScrollBar
    Public WithEvents VScroll1 As System.Windows.Forms.VScrollBar

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.HScroll1 = New System.Windows.Forms.HScrollBar()
        Me.VScroll1 = New System.Windows.Forms.VScrollBar()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.pumStudInsert = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStud = New System.Windows.Forms.ToolStripMenuItem()
        Me.pumStudDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.pumStudFix = New System.Windows.Forms.ToolStripMenuItem()
        Me.pumStudUnFix = New System.Windows.Forms.ToolStripMenuItem()
        Me.pumStudSepa1 = New System.Windows.Forms.ToolStripSeparator()
        Me.pumStudPos = New System.Windows.Forms.ToolStripMenuItem()
        Me.pumStudPosClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.pumStudSwap = New System.Windows.Forms.ToolStripMenuItem()
        Me.pumStudMove = New System.Windows.Forms.ToolStripMenuItem()
        Me.pumStudSwapC = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Picture1
        '
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Location = New System.Drawing.Point(0, 0)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(177, 185)
        Me.Picture1.TabIndex = 3
        Me.Picture1.TabStop = False
        '
        'HScroll1
        '
        Me.HScroll1.LargeChange = 1
        Me.HScroll1.Location = New System.Drawing.Point(0, 184)
        Me.HScroll1.Maximum = 32767
        Me.HScroll1.Minimum = 1
        Me.HScroll1.Name = "HScroll1"
        Me.HScroll1.Size = New System.Drawing.Size(177, 17)
        Me.HScroll1.TabIndex = 1
        Me.HScroll1.Value = 1
        '
        'VScroll1
        '
        Me.VScroll1.LargeChange = 1
        Me.VScroll1.Location = New System.Drawing.Point(176, 0)
        Me.VScroll1.Maximum = 32767
        Me.VScroll1.Minimum = 1
        Me.VScroll1.Name = "VScroll1"
        Me.VScroll1.Size = New System.Drawing.Size(17, 185)
        Me.VScroll1.TabIndex = 0
        Me.VScroll1.Value = 1
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pumStudInsert, Me.pumStudDelete, Me.pumStudSepa1, Me.pumStudPos, Me.pumStudPosClear, Me.pumStudSwap, Me.pumStudMove, Me.pumStudSwapC, Me.ToolStripSeparator1, Me.pumStudFix, Me.pumStudUnFix})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(168, 236)
        '
        'pumStudInsert
        '
        Me.pumStudInsert.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuStud})
        Me.pumStudInsert.Name = "pumStudInsert"
        Me.pumStudInsert.Size = New System.Drawing.Size(167, 22)
        Me.pumStudInsert.Tag = "1"
        Me.pumStudInsert.Text = "挿入(&I)"
        '
        'mnuStud
        '
        Me.mnuStud.Name = "mnuStud"
        Me.mnuStud.Size = New System.Drawing.Size(68, 22)
        '
        'pumStudDelete
        '
        Me.pumStudDelete.Name = "pumStudDelete"
        Me.pumStudDelete.Size = New System.Drawing.Size(167, 22)
        Me.pumStudDelete.Tag = "2"
        Me.pumStudDelete.Text = "削除(&D)"
        '
        'pumStudFix
        '
        Me.pumStudFix.Name = "pumStudFix"
        Me.pumStudFix.Size = New System.Drawing.Size(167, 22)
        Me.pumStudFix.Tag = "8"
        Me.pumStudFix.Text = "半固定(&F)"
        '
        'pumStudUnFix
        '
        Me.pumStudUnFix.Name = "pumStudUnFix"
        Me.pumStudUnFix.Size = New System.Drawing.Size(167, 22)
        Me.pumStudUnFix.Tag = "8"
        Me.pumStudUnFix.Text = "半固定解除(&F)"
        '
        'pumStudSepa1
        '
        Me.pumStudSepa1.Name = "pumStudSepa1"
        Me.pumStudSepa1.Size = New System.Drawing.Size(164, 6)
        Me.pumStudSepa1.Tag = "3"
        '
        'pumStudPos
        '
        Me.pumStudPos.Name = "pumStudPos"
        Me.pumStudPos.Size = New System.Drawing.Size(167, 22)
        Me.pumStudPos.Tag = "3"
        Me.pumStudPos.Text = "位置指定(&P)"
        '
        'pumStudPosClear
        '
        Me.pumStudPosClear.Name = "pumStudPosClear"
        Me.pumStudPosClear.Size = New System.Drawing.Size(167, 22)
        Me.pumStudPosClear.Tag = "4"
        Me.pumStudPosClear.Text = "位置指定解除(&Q)"
        '
        'pumStudSwap
        '
        Me.pumStudSwap.Name = "pumStudSwap"
        Me.pumStudSwap.Size = New System.Drawing.Size(167, 22)
        Me.pumStudSwap.Tag = "5"
        Me.pumStudSwap.Text = "交換(&S)"
        '
        'pumStudMove
        '
        Me.pumStudMove.Name = "pumStudMove"
        Me.pumStudMove.Size = New System.Drawing.Size(167, 22)
        Me.pumStudMove.Tag = "6"
        Me.pumStudMove.Text = "移動(&M)"
        '
        'pumStudSwapC
        '
        Me.pumStudSwapC.Name = "pumStudSwapC"
        Me.pumStudSwapC.Size = New System.Drawing.Size(167, 22)
        Me.pumStudSwapC.Tag = "7"
        Me.pumStudSwapC.Text = "クラス交換(&C)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(164, 6)
        '
        'FormClassB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(557, 353)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.HScroll1)
        Me.Controls.Add(Me.VScroll1)
        Me.KeyPreview = True
        Me.Name = "FormClassB"
        Me.Text = "クラス分け"
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Public WithEvents pumStudInsert As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuStud As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumStudSepa1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents pumStudPos As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumStudSwap As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumStudMove As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumStudSwapC As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumStudDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pumStudPosClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pumStudFix As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pumStudUnFix As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
End Class
