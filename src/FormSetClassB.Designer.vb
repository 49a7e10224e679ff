<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSetClassB
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub
    'フォームが Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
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
    Public WithEvents cmbAux As System.Windows.Forms.ComboBox
	Public WithEvents btnDefault As System.Windows.Forms.Button
	Public WithEvents cmbName As System.Windows.Forms.ComboBox
    Public WithEvents btnCancel As System.Windows.Forms.Button
    Public WithEvents btnOK As System.Windows.Forms.Button
    Public WithEvents lblAux As System.Windows.Forms.Label
    Public WithEvents lblName As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmbAux = New System.Windows.Forms.ComboBox
        Me.btnDefault = New System.Windows.Forms.Button
        Me.cmbName = New System.Windows.Forms.ComboBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.lblAux = New System.Windows.Forms.Label
        Me.lblName = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'cmbAux
        '
        Me.cmbAux.Location = New System.Drawing.Point(183, 56)
        Me.cmbAux.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmbAux.MaxLength = 2
        Me.cmbAux.Name = "cmbAux"
        Me.cmbAux.Size = New System.Drawing.Size(72, 23)
        Me.cmbAux.TabIndex = 1
        '
        'btnDefault
        '
        Me.btnDefault.Location = New System.Drawing.Point(275, 11)
        Me.btnDefault.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnDefault.Name = "btnDefault"
        Me.btnDefault.Size = New System.Drawing.Size(108, 31)
        Me.btnDefault.TabIndex = 4
        Me.btnDefault.Text = "標準値"
        Me.btnDefault.UseVisualStyleBackColor = False
        '
        'cmbName
        '
        Me.cmbName.Location = New System.Drawing.Point(183, 19)
        Me.cmbName.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmbName.MaxLength = 2
        Me.cmbName.Name = "cmbName"
        Me.cmbName.Size = New System.Drawing.Size(72, 23)
        Me.cmbName.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(275, 90)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(108, 31)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(275, 51)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(108, 31)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'lblAux
        '
        Me.lblAux.AutoSize = True
        Me.lblAux.Location = New System.Drawing.Point(11, 56)
        Me.lblAux.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAux.Name = "lblAux"
        Me.lblAux.Size = New System.Drawing.Size(129, 15)
        Me.lblAux.TabIndex = 8
        Me.lblAux.Text = "備考の長さ（0～20）"
        Me.lblAux.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(11, 20)
        Me.lblName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(144, 15)
        Me.lblName.TabIndex = 7
        Me.lblName.Text = "生徒名の長さ（0～20）"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FormSetClassB
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(399, 141)
        Me.Controls.Add(Me.cmbAux)
        Me.Controls.Add(Me.btnDefault)
        Me.Controls.Add(Me.cmbName)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblAux)
        Me.Controls.Add(Me.lblName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSetClassB"
        Me.Text = "クラス分け表の設定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
