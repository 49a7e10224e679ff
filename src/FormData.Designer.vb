<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormData
#Region "Windows フォーム デザイナーで生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        Me.MdiParent = FormMain
        FormMain.Show()
    End Sub
    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.pumCut = New System.Windows.Forms.ToolStripMenuItem
        Me.pumCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.pumAppend = New System.Windows.Forms.ToolStripMenuItem
        Me.pumPaste = New System.Windows.Forms.ToolStripMenuItem
        Me.pumDuplicate = New System.Windows.Forms.ToolStripMenuItem
        Me.pumDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.pumSepa1 = New System.Windows.Forms.ToolStripSeparator
        Me.pumLineCut = New System.Windows.Forms.ToolStripMenuItem
        Me.pumLinePaste = New System.Windows.Forms.ToolStripMenuItem
        Me.pumLineOrder = New System.Windows.Forms.ToolStripMenuItem
        Me.pumLineInsert = New System.Windows.Forms.ToolStripMenuItem
        Me.pumLineDelete = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.Location = New System.Drawing.Point(38, 12)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(49, 19)
        Me.Text1.TabIndex = 0
        Me.Text1.Text = "Text1"
        Me.Text1.Visible = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.Size = New System.Drawing.Size(500, 307)
        Me.DataGridView1.TabIndex = 1
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pumCut, Me.pumCopy, Me.pumAppend, Me.pumPaste, Me.pumDuplicate, Me.pumDelete, Me.pumSepa1, Me.pumLineCut, Me.pumLinePaste, Me.pumLineOrder, Me.pumLineInsert, Me.pumLineDelete})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(156, 252)
        '
        'pumCut
        '
        Me.pumCut.Name = "pumCut"
        Me.pumCut.Size = New System.Drawing.Size(155, 22)
        Me.pumCut.Tag = "1"
        Me.pumCut.Text = "切り取り(&T)"
        '
        'pumCopy
        '
        Me.pumCopy.Name = "pumCopy"
        Me.pumCopy.Size = New System.Drawing.Size(155, 22)
        Me.pumCopy.Tag = "2"
        Me.pumCopy.Text = "コピー(&C)"
        '
        'pumAppend
        '
        Me.pumAppend.Name = "pumAppend"
        Me.pumAppend.Size = New System.Drawing.Size(155, 22)
        Me.pumAppend.Tag = "3"
        Me.pumAppend.Text = "追加コピー(&A)"
        '
        'pumPaste
        '
        Me.pumPaste.Name = "pumPaste"
        Me.pumPaste.Size = New System.Drawing.Size(155, 22)
        Me.pumPaste.Tag = "4"
        Me.pumPaste.Text = "貼り付け(&P)"
        '
        'pumDuplicate
        '
        Me.pumDuplicate.Name = "pumDuplicate"
        Me.pumDuplicate.Size = New System.Drawing.Size(155, 22)
        Me.pumDuplicate.Tag = "5"
        Me.pumDuplicate.Text = "下へ複写(&B)"
        '
        'pumDelete
        '
        Me.pumDelete.Name = "pumDelete"
        Me.pumDelete.Size = New System.Drawing.Size(155, 22)
        Me.pumDelete.Tag = "6"
        Me.pumDelete.Text = "削除(&D)"
        '
        'pumSepa1
        '
        Me.pumSepa1.Name = "pumSepa1"
        Me.pumSepa1.Size = New System.Drawing.Size(152, 6)
        Me.pumSepa1.Tag = "7"
        '
        'pumLineCut
        '
        Me.pumLineCut.Name = "pumLineCut"
        Me.pumLineCut.Size = New System.Drawing.Size(155, 22)
        Me.pumLineCut.Tag = "8"
        Me.pumLineCut.Text = "行切取削除(&X)"
        '
        'pumLinePaste
        '
        Me.pumLinePaste.Name = "pumLinePaste"
        Me.pumLinePaste.Size = New System.Drawing.Size(155, 22)
        Me.pumLinePaste.Tag = "9"
        Me.pumLinePaste.Text = "行挿入貼付(&V)"
        '
        'pumLineOrder
        '
        Me.pumLineOrder.Name = "pumLineOrder"
        Me.pumLineOrder.Size = New System.Drawing.Size(155, 22)
        Me.pumLineOrder.Tag = "10"
        Me.pumLineOrder.Text = "行順次挿入(&O)"
        '
        'pumLineInsert
        '
        Me.pumLineInsert.Name = "pumLineInsert"
        Me.pumLineInsert.Size = New System.Drawing.Size(155, 22)
        Me.pumLineInsert.Tag = "11"
        Me.pumLineInsert.Text = "行挿入(&I)"
        '
        'pumLineDelete
        '
        Me.pumLineDelete.Name = "pumLineDelete"
        Me.pumLineDelete.Size = New System.Drawing.Size(155, 22)
        Me.pumLineDelete.Tag = "12"
        Me.pumLineDelete.Text = "行削除(&E)"
        '
        'FormData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(500, 307)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.DataGridView1)
        Me.KeyPreview = True
        Me.Name = "FormData"
        Me.Text = "EditTTD"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Public WithEvents pumCut As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumCopy As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumAppend As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumPaste As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumDuplicate As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumDelete As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumSepa1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents pumLineCut As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumLinePaste As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumLineOrder As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumLineInsert As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumLineDelete As System.Windows.Forms.ToolStripMenuItem
End Class
