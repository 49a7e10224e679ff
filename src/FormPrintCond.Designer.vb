<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPrintCond
#Region "Windows フォーム デザイナーで生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()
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
    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer
    Public WithEvents optStyleClass As System.Windows.Forms.RadioButton
    Public WithEvents optStyleAll As System.Windows.Forms.RadioButton
    Public WithEvents FrameStyle As System.Windows.Forms.GroupBox
    Public WithEvents ListItem As System.Windows.Forms.ListBox
    Public WithEvents ListClass As System.Windows.Forms.ListBox
    Public WithEvents btnPreview As System.Windows.Forms.Button
    Public WithEvents btnCancel As System.Windows.Forms.Button
    Public WithEvents btnPrint As System.Windows.Forms.Button
    Public WithEvents btnFont As System.Windows.Forms.Button
    Public WithEvents btnPrinter As System.Windows.Forms.Button
    Public WithEvents optRangePart As System.Windows.Forms.RadioButton
    Public WithEvents optRangeAll As System.Windows.Forms.RadioButton
    Public WithEvents FrameRange As System.Windows.Forms.GroupBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Line2 As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Line2 = New System.Windows.Forms.Label()
        Me.FrameStyle = New System.Windows.Forms.GroupBox()
        Me.optStyleData = New System.Windows.Forms.RadioButton()
        Me.optStyleClass = New System.Windows.Forms.RadioButton()
        Me.optStyleAll = New System.Windows.Forms.RadioButton()
        Me.ListItem = New System.Windows.Forms.ListBox()
        Me.ListClass = New System.Windows.Forms.ListBox()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnFont = New System.Windows.Forms.Button()
        Me.btnPrinter = New System.Windows.Forms.Button()
        Me.FrameRange = New System.Windows.Forms.GroupBox()
        Me.optRangePart = New System.Windows.Forms.RadioButton()
        Me.optRangeAll = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.FramePaper = New System.Windows.Forms.GroupBox()
        Me.cmbPaperSize = New System.Windows.Forms.ComboBox()
        Me.lblPaperSize = New System.Windows.Forms.Label()
        Me.FrameOri = New System.Windows.Forms.GroupBox()
        Me.optLand = New System.Windows.Forms.RadioButton()
        Me.optPort = New System.Windows.Forms.RadioButton()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.FrameHeader = New System.Windows.Forms.GroupBox()
        Me.btnTitleFont = New System.Windows.Forms.Button()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.chkTitle = New System.Windows.Forms.CheckBox()
        Me.chkName = New System.Windows.Forms.CheckBox()
        Me.chkDate = New System.Windows.Forms.CheckBox()
        Me.chkTime = New System.Windows.Forms.CheckBox()
        Me.chkPage = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.grpMargin = New System.Windows.Forms.GroupBox()
        Me.txtMarginRight = New System.Windows.Forms.TextBox()
        Me.txtMarginLeft = New System.Windows.Forms.TextBox()
        Me.txtMarginBottom = New System.Windows.Forms.TextBox()
        Me.txtMarginTop = New System.Windows.Forms.TextBox()
        Me.lblMarginRight = New System.Windows.Forms.Label()
        Me.lblMarginLeft = New System.Windows.Forms.Label()
        Me.lblMarginBottom = New System.Windows.Forms.Label()
        Me.lblMarginTop = New System.Windows.Forms.Label()
        Me.lblPrinterName = New System.Windows.Forms.Label()
        Me.cmbPrinterName = New System.Windows.Forms.ComboBox()
        Me.FrameStyle.SuspendLayout()
        Me.FrameRange.SuspendLayout()
        Me.FramePaper.SuspendLayout()
        Me.FrameOri.SuspendLayout()
        Me.FrameHeader.SuspendLayout()
        Me.grpMargin.SuspendLayout()
        Me.SuspendLayout()
        '
        'Line2
        '
        Me.Line2.Location = New System.Drawing.Point(5, 350)
        Me.Line2.Name = "Line2"
        Me.Line2.Size = New System.Drawing.Size(544, 1)
        Me.Line2.TabIndex = 26
        '
        'FrameStyle
        '
        Me.FrameStyle.Controls.Add(Me.optStyleData)
        Me.FrameStyle.Controls.Add(Me.optStyleClass)
        Me.FrameStyle.Controls.Add(Me.optStyleAll)
        Me.FrameStyle.Location = New System.Drawing.Point(16, 59)
        Me.FrameStyle.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.FrameStyle.Name = "FrameStyle"
        Me.FrameStyle.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameStyle.Size = New System.Drawing.Size(161, 139)
        Me.FrameStyle.TabIndex = 1
        Me.FrameStyle.TabStop = False
        Me.FrameStyle.Text = "印刷形式"
        '
        'optStyleData
        '
        Me.optStyleData.AutoSize = True
        Me.optStyleData.Location = New System.Drawing.Point(21, 30)
        Me.optStyleData.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.optStyleData.Name = "optStyleData"
        Me.optStyleData.Size = New System.Drawing.Size(58, 19)
        Me.optStyleData.TabIndex = 0
        Me.optStyleData.Text = "連続"
        Me.optStyleData.UseVisualStyleBackColor = False
        '
        'optStyleClass
        '
        Me.optStyleClass.AutoSize = True
        Me.optStyleClass.Location = New System.Drawing.Point(21, 60)
        Me.optStyleClass.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.optStyleClass.Name = "optStyleClass"
        Me.optStyleClass.Size = New System.Drawing.Size(74, 19)
        Me.optStyleClass.TabIndex = 1
        Me.optStyleClass.Text = "クラス別"
        Me.optStyleClass.UseVisualStyleBackColor = False
        '
        'optStyleAll
        '
        Me.optStyleAll.AutoSize = True
        Me.optStyleAll.Location = New System.Drawing.Point(21, 90)
        Me.optStyleAll.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.optStyleAll.Name = "optStyleAll"
        Me.optStyleAll.Size = New System.Drawing.Size(73, 19)
        Me.optStyleAll.TabIndex = 2
        Me.optStyleAll.Text = "一覧表"
        Me.optStyleAll.UseVisualStyleBackColor = False
        '
        'ListItem
        '
        Me.ListItem.ItemHeight = 15
        Me.ListItem.Location = New System.Drawing.Point(296, 79)
        Me.ListItem.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ListItem.Name = "ListItem"
        Me.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListItem.Size = New System.Drawing.Size(85, 349)
        Me.ListItem.TabIndex = 5
        '
        'ListClass
        '
        Me.ListClass.ItemHeight = 15
        Me.ListClass.Location = New System.Drawing.Point(199, 79)
        Me.ListClass.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ListClass.Name = "ListClass"
        Me.ListClass.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListClass.Size = New System.Drawing.Size(85, 349)
        Me.ListClass.TabIndex = 4
        '
        'btnPreview
        '
        Me.btnPreview.Location = New System.Drawing.Point(383, 508)
        Me.btnPreview.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(129, 41)
        Me.btnPreview.TabIndex = 10
        Me.btnPreview.Text = "印刷プレビュー"
        Me.btnPreview.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(703, 508)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(129, 41)
        Me.btnCancel.TabIndex = 12
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(541, 508)
        Me.btnPrint.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(129, 41)
        Me.btnPrint.TabIndex = 11
        Me.btnPrint.Text = "印刷"
        Me.btnPrint.UseVisualStyleBackColor = False
        '
        'btnFont
        '
        Me.btnFont.Location = New System.Drawing.Point(17, 442)
        Me.btnFont.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnFont.Name = "btnFont"
        Me.btnFont.Size = New System.Drawing.Size(129, 31)
        Me.btnFont.TabIndex = 3
        Me.btnFont.Text = "フォントの設定"
        Me.btnFont.UseVisualStyleBackColor = False
        '
        'btnPrinter
        '
        Me.btnPrinter.Location = New System.Drawing.Point(17, 518)
        Me.btnPrinter.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnPrinter.Name = "btnPrinter"
        Me.btnPrinter.Size = New System.Drawing.Size(129, 31)
        Me.btnPrinter.TabIndex = 9
        Me.btnPrinter.Text = "詳細設定印刷"
        Me.btnPrinter.UseVisualStyleBackColor = False
        '
        'FrameRange
        '
        Me.FrameRange.Controls.Add(Me.optRangePart)
        Me.FrameRange.Controls.Add(Me.optRangeAll)
        Me.FrameRange.Location = New System.Drawing.Point(16, 216)
        Me.FrameRange.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.FrameRange.Name = "FrameRange"
        Me.FrameRange.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameRange.Size = New System.Drawing.Size(161, 111)
        Me.FrameRange.TabIndex = 2
        Me.FrameRange.TabStop = False
        Me.FrameRange.Text = "印刷範囲"
        '
        'optRangePart
        '
        Me.optRangePart.AutoSize = True
        Me.optRangePart.Location = New System.Drawing.Point(21, 60)
        Me.optRangePart.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.optRangePart.Name = "optRangePart"
        Me.optRangePart.Size = New System.Drawing.Size(88, 19)
        Me.optRangePart.TabIndex = 1
        Me.optRangePart.TabStop = True
        Me.optRangePart.Text = "選択部分"
        Me.optRangePart.UseVisualStyleBackColor = False
        '
        'optRangeAll
        '
        Me.optRangeAll.AutoSize = True
        Me.optRangeAll.Checked = True
        Me.optRangeAll.Location = New System.Drawing.Point(21, 30)
        Me.optRangeAll.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.optRangeAll.Name = "optRangeAll"
        Me.optRangeAll.Size = New System.Drawing.Size(65, 19)
        Me.optRangeAll.TabIndex = 0
        Me.optRangeAll.TabStop = True
        Me.optRangeAll.Text = "すべて"
        Me.optRangeAll.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(293, 59)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 15)
        Me.Label3.TabIndex = 42
        Me.Label3.Text = "印刷項目"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(197, 59)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 15)
        Me.Label2.TabIndex = 41
        Me.Label2.Text = "印刷クラス"
        '
        'FramePaper
        '
        Me.FramePaper.Controls.Add(Me.cmbPaperSize)
        Me.FramePaper.Controls.Add(Me.lblPaperSize)
        Me.FramePaper.Controls.Add(Me.FrameOri)
        Me.FramePaper.Location = New System.Drawing.Point(404, 302)
        Me.FramePaper.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.FramePaper.Name = "FramePaper"
        Me.FramePaper.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.FramePaper.Size = New System.Drawing.Size(236, 168)
        Me.FramePaper.TabIndex = 7
        Me.FramePaper.TabStop = False
        Me.FramePaper.Text = "用紙"
        '
        'cmbPaperSize
        '
        Me.cmbPaperSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPaperSize.FormattingEnabled = True
        Me.cmbPaperSize.Location = New System.Drawing.Point(72, 22)
        Me.cmbPaperSize.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmbPaperSize.Name = "cmbPaperSize"
        Me.cmbPaperSize.Size = New System.Drawing.Size(155, 23)
        Me.cmbPaperSize.TabIndex = 0
        '
        'lblPaperSize
        '
        Me.lblPaperSize.AutoSize = True
        Me.lblPaperSize.Location = New System.Drawing.Point(19, 30)
        Me.lblPaperSize.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPaperSize.Name = "lblPaperSize"
        Me.lblPaperSize.Size = New System.Drawing.Size(42, 15)
        Me.lblPaperSize.TabIndex = 1
        Me.lblPaperSize.Text = "サイズ"
        '
        'FrameOri
        '
        Me.FrameOri.Controls.Add(Me.optLand)
        Me.FrameOri.Controls.Add(Me.optPort)
        Me.FrameOri.Location = New System.Drawing.Point(21, 72)
        Me.FrameOri.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.FrameOri.Name = "FrameOri"
        Me.FrameOri.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.FrameOri.Size = New System.Drawing.Size(196, 62)
        Me.FrameOri.TabIndex = 1
        Me.FrameOri.TabStop = False
        Me.FrameOri.Text = "向き"
        '
        'optLand
        '
        Me.optLand.AutoSize = True
        Me.optLand.Location = New System.Drawing.Point(109, 22)
        Me.optLand.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.optLand.Name = "optLand"
        Me.optLand.Size = New System.Drawing.Size(43, 19)
        Me.optLand.TabIndex = 1
        Me.optLand.TabStop = True
        Me.optLand.Text = "横"
        Me.optLand.UseVisualStyleBackColor = True
        '
        'optPort
        '
        Me.optPort.AutoSize = True
        Me.optPort.Location = New System.Drawing.Point(21, 22)
        Me.optPort.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.optPort.Name = "optPort"
        Me.optPort.Size = New System.Drawing.Size(43, 19)
        Me.optPort.TabIndex = 0
        Me.optPort.TabStop = True
        Me.optPort.Text = "縦"
        Me.optPort.UseVisualStyleBackColor = True
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'FrameHeader
        '
        Me.FrameHeader.Controls.Add(Me.btnTitleFont)
        Me.FrameHeader.Controls.Add(Me.txtTitle)
        Me.FrameHeader.Controls.Add(Me.chkTitle)
        Me.FrameHeader.Controls.Add(Me.chkName)
        Me.FrameHeader.Controls.Add(Me.chkDate)
        Me.FrameHeader.Controls.Add(Me.chkTime)
        Me.FrameHeader.Controls.Add(Me.chkPage)
        Me.FrameHeader.Location = New System.Drawing.Point(404, 59)
        Me.FrameHeader.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.FrameHeader.Name = "FrameHeader"
        Me.FrameHeader.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.FrameHeader.Size = New System.Drawing.Size(428, 224)
        Me.FrameHeader.TabIndex = 6
        Me.FrameHeader.TabStop = False
        Me.FrameHeader.Text = "ヘッダー"
        '
        'btnTitleFont
        '
        Me.btnTitleFont.Location = New System.Drawing.Point(235, 20)
        Me.btnTitleFont.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnTitleFont.Name = "btnTitleFont"
        Me.btnTitleFont.Size = New System.Drawing.Size(172, 31)
        Me.btnTitleFont.TabIndex = 1
        Me.btnTitleFont.Text = "タイトルフォントの設定"
        Me.btnTitleFont.UseVisualStyleBackColor = False
        '
        'txtTitle
        '
        Me.txtTitle.AcceptsReturn = True
        Me.txtTitle.Location = New System.Drawing.Point(43, 60)
        Me.txtTitle.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(363, 22)
        Me.txtTitle.TabIndex = 2
        Me.txtTitle.Text = "Text1"
        '
        'chkTitle
        '
        Me.chkTitle.AutoSize = True
        Me.chkTitle.Location = New System.Drawing.Point(21, 20)
        Me.chkTitle.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkTitle.Name = "chkTitle"
        Me.chkTitle.Size = New System.Drawing.Size(73, 19)
        Me.chkTitle.TabIndex = 0
        Me.chkTitle.Text = "タイトル"
        Me.chkTitle.UseVisualStyleBackColor = False
        '
        'chkName
        '
        Me.chkName.AutoSize = True
        Me.chkName.Location = New System.Drawing.Point(21, 90)
        Me.chkName.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkName.Name = "chkName"
        Me.chkName.Size = New System.Drawing.Size(86, 19)
        Me.chkName.TabIndex = 3
        Me.chkName.Text = "ファイル名"
        Me.chkName.UseVisualStyleBackColor = False
        '
        'chkDate
        '
        Me.chkDate.AutoSize = True
        Me.chkDate.Location = New System.Drawing.Point(21, 120)
        Me.chkDate.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkDate.Name = "chkDate"
        Me.chkDate.Size = New System.Drawing.Size(59, 19)
        Me.chkDate.TabIndex = 4
        Me.chkDate.Text = "日付"
        Me.chkDate.UseVisualStyleBackColor = False
        '
        'chkTime
        '
        Me.chkTime.AutoSize = True
        Me.chkTime.Location = New System.Drawing.Point(21, 150)
        Me.chkTime.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkTime.Name = "chkTime"
        Me.chkTime.Size = New System.Drawing.Size(59, 19)
        Me.chkTime.TabIndex = 5
        Me.chkTime.Text = "時刻"
        Me.chkTime.UseVisualStyleBackColor = False
        '
        'chkPage
        '
        Me.chkPage.AutoSize = True
        Me.chkPage.Location = New System.Drawing.Point(21, 180)
        Me.chkPage.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkPage.Name = "chkPage"
        Me.chkPage.Size = New System.Drawing.Size(65, 19)
        Me.chkPage.TabIndex = 6
        Me.chkPage.Text = "ページ"
        Me.chkPage.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(7, 438)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(833, 1)
        Me.Label4.TabIndex = 57
        '
        'grpMargin
        '
        Me.grpMargin.Controls.Add(Me.txtMarginRight)
        Me.grpMargin.Controls.Add(Me.txtMarginLeft)
        Me.grpMargin.Controls.Add(Me.txtMarginBottom)
        Me.grpMargin.Controls.Add(Me.txtMarginTop)
        Me.grpMargin.Controls.Add(Me.lblMarginRight)
        Me.grpMargin.Controls.Add(Me.lblMarginLeft)
        Me.grpMargin.Controls.Add(Me.lblMarginBottom)
        Me.grpMargin.Controls.Add(Me.lblMarginTop)
        Me.grpMargin.Location = New System.Drawing.Point(663, 302)
        Me.grpMargin.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpMargin.Name = "grpMargin"
        Me.grpMargin.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpMargin.Size = New System.Drawing.Size(169, 168)
        Me.grpMargin.TabIndex = 8
        Me.grpMargin.TabStop = False
        Me.grpMargin.Text = "余白(㎜)"
        '
        'txtMarginRight
        '
        Me.txtMarginRight.Location = New System.Drawing.Point(81, 118)
        Me.txtMarginRight.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtMarginRight.MaxLength = 3
        Me.txtMarginRight.Name = "txtMarginRight"
        Me.txtMarginRight.Size = New System.Drawing.Size(51, 22)
        Me.txtMarginRight.TabIndex = 3
        '
        'txtMarginLeft
        '
        Me.txtMarginLeft.Location = New System.Drawing.Point(81, 86)
        Me.txtMarginLeft.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtMarginLeft.MaxLength = 3
        Me.txtMarginLeft.Name = "txtMarginLeft"
        Me.txtMarginLeft.Size = New System.Drawing.Size(51, 22)
        Me.txtMarginLeft.TabIndex = 2
        '
        'txtMarginBottom
        '
        Me.txtMarginBottom.Location = New System.Drawing.Point(81, 55)
        Me.txtMarginBottom.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtMarginBottom.MaxLength = 3
        Me.txtMarginBottom.Name = "txtMarginBottom"
        Me.txtMarginBottom.Size = New System.Drawing.Size(51, 22)
        Me.txtMarginBottom.TabIndex = 1
        '
        'txtMarginTop
        '
        Me.txtMarginTop.Location = New System.Drawing.Point(81, 22)
        Me.txtMarginTop.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtMarginTop.MaxLength = 3
        Me.txtMarginTop.Name = "txtMarginTop"
        Me.txtMarginTop.Size = New System.Drawing.Size(51, 22)
        Me.txtMarginTop.TabIndex = 0
        '
        'lblMarginRight
        '
        Me.lblMarginRight.AutoSize = True
        Me.lblMarginRight.Location = New System.Drawing.Point(19, 121)
        Me.lblMarginRight.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMarginRight.Name = "lblMarginRight"
        Me.lblMarginRight.Size = New System.Drawing.Size(37, 15)
        Me.lblMarginRight.TabIndex = 3
        Me.lblMarginRight.Text = "右端"
        '
        'lblMarginLeft
        '
        Me.lblMarginLeft.AutoSize = True
        Me.lblMarginLeft.Location = New System.Drawing.Point(19, 90)
        Me.lblMarginLeft.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMarginLeft.Name = "lblMarginLeft"
        Me.lblMarginLeft.Size = New System.Drawing.Size(37, 15)
        Me.lblMarginLeft.TabIndex = 2
        Me.lblMarginLeft.Text = "左端"
        '
        'lblMarginBottom
        '
        Me.lblMarginBottom.AutoSize = True
        Me.lblMarginBottom.Location = New System.Drawing.Point(19, 59)
        Me.lblMarginBottom.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMarginBottom.Name = "lblMarginBottom"
        Me.lblMarginBottom.Size = New System.Drawing.Size(37, 15)
        Me.lblMarginBottom.TabIndex = 1
        Me.lblMarginBottom.Text = "下端"
        '
        'lblMarginTop
        '
        Me.lblMarginTop.AutoSize = True
        Me.lblMarginTop.Location = New System.Drawing.Point(19, 26)
        Me.lblMarginTop.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMarginTop.Name = "lblMarginTop"
        Me.lblMarginTop.Size = New System.Drawing.Size(37, 15)
        Me.lblMarginTop.TabIndex = 0
        Me.lblMarginTop.Text = "上端"
        '
        'lblPrinterName
        '
        Me.lblPrinterName.AutoSize = True
        Me.lblPrinterName.Location = New System.Drawing.Point(15, 20)
        Me.lblPrinterName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPrinterName.Name = "lblPrinterName"
        Me.lblPrinterName.Size = New System.Drawing.Size(75, 15)
        Me.lblPrinterName.TabIndex = 60
        Me.lblPrinterName.Text = "プリンター名"
        '
        'cmbPrinterName
        '
        Me.cmbPrinterName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPrinterName.FormattingEnabled = True
        Me.cmbPrinterName.Location = New System.Drawing.Point(117, 15)
        Me.cmbPrinterName.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmbPrinterName.Name = "cmbPrinterName"
        Me.cmbPrinterName.Size = New System.Drawing.Size(375, 23)
        Me.cmbPrinterName.Sorted = True
        Me.cmbPrinterName.TabIndex = 0
        '
        'FormPrintCond
        '
        Me.AcceptButton = Me.btnPrint
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(853, 565)
        Me.Controls.Add(Me.lblPrinterName)
        Me.Controls.Add(Me.cmbPrinterName)
        Me.Controls.Add(Me.grpMargin)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.FrameHeader)
        Me.Controls.Add(Me.FramePaper)
        Me.Controls.Add(Me.FrameStyle)
        Me.Controls.Add(Me.ListItem)
        Me.Controls.Add(Me.ListClass)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnFont)
        Me.Controls.Add(Me.btnPrinter)
        Me.Controls.Add(Me.FrameRange)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormPrintCond"
        Me.Text = "印刷の設定"
        Me.FrameStyle.ResumeLayout(False)
        Me.FrameStyle.PerformLayout()
        Me.FrameRange.ResumeLayout(False)
        Me.FrameRange.PerformLayout()
        Me.FramePaper.ResumeLayout(False)
        Me.FramePaper.PerformLayout()
        Me.FrameOri.ResumeLayout(False)
        Me.FrameOri.PerformLayout()
        Me.FrameHeader.ResumeLayout(False)
        Me.FrameHeader.PerformLayout()
        Me.grpMargin.ResumeLayout(False)
        Me.grpMargin.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FramePaper As System.Windows.Forms.GroupBox
    Friend WithEvents cmbPaperSize As System.Windows.Forms.ComboBox
    Friend WithEvents lblPaperSize As System.Windows.Forms.Label
    Friend WithEvents FrameOri As System.Windows.Forms.GroupBox
    Friend WithEvents optLand As System.Windows.Forms.RadioButton
    Friend WithEvents optPort As System.Windows.Forms.RadioButton
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Public WithEvents FrameHeader As System.Windows.Forms.GroupBox
    Public WithEvents btnTitleFont As System.Windows.Forms.Button
    Public WithEvents txtTitle As System.Windows.Forms.TextBox
    Public WithEvents chkTitle As System.Windows.Forms.CheckBox
    Public WithEvents chkName As System.Windows.Forms.CheckBox
    Public WithEvents chkDate As System.Windows.Forms.CheckBox
    Public WithEvents chkTime As System.Windows.Forms.CheckBox
    Public WithEvents chkPage As System.Windows.Forms.CheckBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents grpMargin As System.Windows.Forms.GroupBox
    Friend WithEvents txtMarginRight As System.Windows.Forms.TextBox
    Friend WithEvents txtMarginLeft As System.Windows.Forms.TextBox
    Friend WithEvents txtMarginBottom As System.Windows.Forms.TextBox
    Friend WithEvents txtMarginTop As System.Windows.Forms.TextBox
    Friend WithEvents lblMarginRight As System.Windows.Forms.Label
    Friend WithEvents lblMarginLeft As System.Windows.Forms.Label
    Friend WithEvents lblMarginBottom As System.Windows.Forms.Label
    Friend WithEvents lblMarginTop As System.Windows.Forms.Label
    Public WithEvents optStyleData As System.Windows.Forms.RadioButton
    Friend WithEvents lblPrinterName As System.Windows.Forms.Label
    Friend WithEvents cmbPrinterName As System.Windows.Forms.ComboBox
#End Region
End Class
