<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormDataRefer
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーで生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.MdiParent = FormMain
        FormMain.Show()
    End Sub
    'Form は コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer
    Public WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Public WithEvents pumInclude As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumExclude As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumGet As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumCut As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumReset As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumSepa1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents pumSwap As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumPos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pumSepa2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents pumSepa3 As System.Windows.Forms.ToolStripSeparator
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.pumInclude = New System.Windows.Forms.ToolStripMenuItem()
        Me.pumExclude = New System.Windows.Forms.ToolStripMenuItem()
        Me.pumSepa1 = New System.Windows.Forms.ToolStripSeparator()
        Me.pumGet = New System.Windows.Forms.ToolStripMenuItem()
        Me.pumCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.pumSepa2 = New System.Windows.Forms.ToolStripSeparator()
        Me.pumPos = New System.Windows.Forms.ToolStripMenuItem()
        Me.pumSwap = New System.Windows.Forms.ToolStripMenuItem()
        Me.pumSepa3 = New System.Windows.Forms.ToolStripSeparator()
        Me.pumReset = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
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
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pumInclude, Me.pumExclude, Me.pumSepa1, Me.pumGet, Me.pumCut, Me.pumSepa2, Me.pumPos, Me.pumSwap, Me.pumSepa3, Me.pumReset})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(153, 176)
        '
        'pumInclude
        '
        Me.pumInclude.Name = "pumInclude"
        Me.pumInclude.Size = New System.Drawing.Size(152, 22)
        Me.pumInclude.Tag = "1"
        Me.pumInclude.Text = "パターン抽出(&I)"
        '
        'pumExclude
        '
        Me.pumExclude.Name = "pumExclude"
        Me.pumExclude.Size = New System.Drawing.Size(152, 22)
        Me.pumExclude.Tag = "2"
        Me.pumExclude.Text = "パターン除外(&E)"
        '
        'pumSepa1
        '
        Me.pumSepa1.Name = "pumSepa1"
        Me.pumSepa1.Size = New System.Drawing.Size(149, 6)
        Me.pumSepa1.Tag = "7"
        '
        'pumGet
        '
        Me.pumGet.Name = "pumGet"
        Me.pumGet.Size = New System.Drawing.Size(152, 22)
        Me.pumGet.Tag = "3"
        Me.pumGet.Text = "行取り出し(&G)"
        '
        'pumCut
        '
        Me.pumCut.Name = "pumCut"
        Me.pumCut.Size = New System.Drawing.Size(152, 22)
        Me.pumCut.Tag = "4"
        Me.pumCut.Text = "行削除(&D)"
        '
        'pumSepa2
        '
        Me.pumSepa2.Name = "pumSepa2"
        Me.pumSepa2.Size = New System.Drawing.Size(149, 6)
        '
        'pumPos
        '
        Me.pumPos.Name = "pumPos"
        Me.pumPos.Size = New System.Drawing.Size(152, 22)
        Me.pumPos.Tag = "5"
        Me.pumPos.Text = "生徒着目(&P)"
        '
        'pumSwap
        '
        Me.pumSwap.Name = "pumSwap"
        Me.pumSwap.Size = New System.Drawing.Size(152, 22)
        Me.pumSwap.Tag = "6"
        Me.pumSwap.Text = "生徒交換(&S)"
        '
        'pumSepa3
        '
        Me.pumSepa3.Name = "pumSepa3"
        Me.pumSepa3.Size = New System.Drawing.Size(149, 6)
        '
        'pumReset
        '
        Me.pumReset.Name = "pumReset"
        Me.pumReset.Size = New System.Drawing.Size(152, 22)
        Me.pumReset.Tag = "7"
        Me.pumReset.Text = "全データ表示(&A)"
        '
        'FormDataRefer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(500, 307)
        Me.Controls.Add(Me.DataGridView1)
        Me.KeyPreview = True
        Me.Name = "FormDataRefer"
        Me.Text = "データ参照"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
