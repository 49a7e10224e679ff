<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormClassA
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Public WithEvents Picture1 As System.Windows.Forms.PictureBox
    Public WithEvents HScroll1 As System.Windows.Forms.HScrollBar
    Public WithEvents VScroll1 As System.Windows.Forms.VScrollBar
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.HScroll1 = New System.Windows.Forms.HScrollBar()
        Me.VScroll1 = New System.Windows.Forms.VScrollBar()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.pumClassDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDownAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDownBoy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDownGirl = New System.Windows.Forms.ToolStripMenuItem()
        Me.pumClassUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUpAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUpBoy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUpGirl = New System.Windows.Forms.ToolStripMenuItem()
        Me.pumClassSepa1 = New System.Windows.Forms.ToolStripSeparator()
        Me.pumPatDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.pumPatUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.pumClassSepa2 = New System.Windows.Forms.ToolStripSeparator()
        Me.pumClassPos = New System.Windows.Forms.ToolStripMenuItem()
        Me.pumClassSwap = New System.Windows.Forms.ToolStripMenuItem()
        Me.pumClassPosClear = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pumClassDown, Me.pumClassUp, Me.pumClassSepa1, Me.pumPatDown, Me.pumPatUp, Me.pumClassSepa2, Me.pumClassPos, Me.pumClassPosClear, Me.pumClassSwap})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(192, 192)
        '
        'pumClassDown
        '
        Me.pumClassDown.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDownAll, Me.mnuDownBoy, Me.mnuDownGirl})
        Me.pumClassDown.Name = "pumClassDown"
        Me.pumClassDown.Size = New System.Drawing.Size(191, 22)
        Me.pumClassDown.Tag = "1"
        Me.pumClassDown.Text = "一括代入(&I)"
        '
        'mnuDownAll
        '
        Me.mnuDownAll.Name = "mnuDownAll"
        Me.mnuDownAll.Size = New System.Drawing.Size(119, 22)
        Me.mnuDownAll.Tag = "0"
        Me.mnuDownAll.Text = "全員(&A)"
        '
        'mnuDownBoy
        '
        Me.mnuDownBoy.Name = "mnuDownBoy"
        Me.mnuDownBoy.Size = New System.Drawing.Size(119, 22)
        Me.mnuDownBoy.Tag = "1"
        Me.mnuDownBoy.Text = "男子(&B)"
        '
        'mnuDownGirl
        '
        Me.mnuDownGirl.Name = "mnuDownGirl"
        Me.mnuDownGirl.Size = New System.Drawing.Size(119, 22)
        Me.mnuDownGirl.Tag = "2"
        Me.mnuDownGirl.Text = "女子(&G)"
        '
        'pumClassUp
        '
        Me.pumClassUp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuUpAll, Me.mnuUpBoy, Me.mnuUpGirl})
        Me.pumClassUp.Name = "pumClassUp"
        Me.pumClassUp.Size = New System.Drawing.Size(191, 22)
        Me.pumClassUp.Tag = "2"
        Me.pumClassUp.Text = "一括引き抜き(&O)"
        '
        'mnuUpAll
        '
        Me.mnuUpAll.Name = "mnuUpAll"
        Me.mnuUpAll.Size = New System.Drawing.Size(119, 22)
        Me.mnuUpAll.Tag = "0"
        Me.mnuUpAll.Text = "全員(&A)"
        '
        'mnuUpBoy
        '
        Me.mnuUpBoy.Name = "mnuUpBoy"
        Me.mnuUpBoy.Size = New System.Drawing.Size(119, 22)
        Me.mnuUpBoy.Tag = "1"
        Me.mnuUpBoy.Text = "男子(&B)"
        '
        'mnuUpGirl
        '
        Me.mnuUpGirl.Name = "mnuUpGirl"
        Me.mnuUpGirl.Size = New System.Drawing.Size(119, 22)
        Me.mnuUpGirl.Tag = "2"
        Me.mnuUpGirl.Text = "女子(&G)"
        '
        'pumClassSepa1
        '
        Me.pumClassSepa1.Name = "pumClassSepa1"
        Me.pumClassSepa1.Size = New System.Drawing.Size(188, 6)
        '
        'pumPatDown
        '
        Me.pumPatDown.Name = "pumPatDown"
        Me.pumPatDown.Size = New System.Drawing.Size(191, 22)
        Me.pumPatDown.Tag = "3"
        Me.pumPatDown.Text = "パターン代入(&D)"
        '
        'pumPatUp
        '
        Me.pumPatUp.Name = "pumPatUp"
        Me.pumPatUp.Size = New System.Drawing.Size(191, 22)
        Me.pumPatUp.Tag = "4"
        Me.pumPatUp.Text = "パターン引き抜き(&U)"
        '
        'pumClassSepa2
        '
        Me.pumClassSepa2.Name = "pumClassSepa2"
        Me.pumClassSepa2.Size = New System.Drawing.Size(188, 6)
        Me.pumClassSepa2.Tag = "3"
        '
        'pumClassPos
        '
        Me.pumClassPos.Name = "pumClassPos"
        Me.pumClassPos.Size = New System.Drawing.Size(191, 22)
        Me.pumClassPos.Tag = "5"
        Me.pumClassPos.Text = "位置指定(&P)"
        '
        'pumClassSwap
        '
        Me.pumClassSwap.Name = "pumClassSwap"
        Me.pumClassSwap.Size = New System.Drawing.Size(191, 22)
        Me.pumClassSwap.Tag = "7"
        Me.pumClassSwap.Text = "クラス交換(&C)"
        '
        'pumClassPosClear
        '
        Me.pumClassPosClear.Name = "pumClassPosClear"
        Me.pumClassPosClear.Size = New System.Drawing.Size(191, 22)
        Me.pumClassPosClear.Tag = "6"
        Me.pumClassPosClear.Text = "位置指定解除(&Q)"
        '
        'FormClassA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 262)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.HScroll1)
        Me.Controls.Add(Me.VScroll1)
        Me.KeyPreview = True
        Me.Name = "FormClassA"
        Me.Text = "クラス編成表"
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Public WithEvents pumClassDown As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDownAll As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDownBoy As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDownGirl As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumClassUp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumClassSepa2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents pumClassPos As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumClassSwap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUpAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUpBoy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUpGirl As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumPatDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pumClassSepa1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents pumPatUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pumClassPosClear As System.Windows.Forms.ToolStripMenuItem
End Class
