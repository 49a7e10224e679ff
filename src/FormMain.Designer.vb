<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
#Region "Windows フォーム デザイナによって生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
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
    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer
    Public WithEvents tsbSave As System.Windows.Forms.ToolStripButton
    Public WithEvents tsbSepa1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents tsbPrint As System.Windows.Forms.ToolStripButton
    Public WithEvents tsbSepa2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents tsbUnDo As System.Windows.Forms.ToolStripButton
    Public WithEvents tsbReDo As System.Windows.Forms.ToolStripButton
    Public WithEvents tsbSepa3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents tsbRight As System.Windows.Forms.ToolStripButton
    Public WithEvents tsbDown As System.Windows.Forms.ToolStripButton
    Public WithEvents tsbStop As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar1 As System.Windows.Forms.ToolStrip
    Public WithEvents ImageList1 As System.Windows.Forms.ImageList
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.Toolbar1 = New System.Windows.Forms.ToolStrip()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.tsbSave = New System.Windows.Forms.ToolStripButton()
        Me.tsbSepa1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPrint = New System.Windows.Forms.ToolStripButton()
        Me.tsbSepa2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbUnDo = New System.Windows.Forms.ToolStripButton()
        Me.tsbReDo = New System.Windows.Forms.ToolStripButton()
        Me.tsbSepa3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbRight = New System.Windows.Forms.ToolStripButton()
        Me.tsbDown = New System.Windows.Forms.ToolStripButton()
        Me.tsbStop = New System.Windows.Forms.ToolStripButton()
        Me.tsbSepa4 = New System.Windows.Forms.ToolStripSeparator()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.MenuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSepa1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveRenamed = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSepa2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSepa3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileName1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileName2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileName3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileName4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileName5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileName6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileName7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSepa4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuEnd = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUnDo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReDo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditSepa1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAppend = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDuplicate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditSepa2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuLineCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLinePaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLineOrder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLineInsert = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLineDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditSepa3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuArrangeName = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditSepa4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDirection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuKeyRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuKeyDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuKeyStop = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClip = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOldClass = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewClass = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSubject = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStudent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewSepa1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuClassA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClassB = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewSepa2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDataRefer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClassRefer = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuMain = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMakeAuto = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMakeNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDevideNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMainSepa1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAdjustAverage = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSortStudent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMainSepa2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRenumber = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemake = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuTool = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSetFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSetClassB = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolSepa1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToolBar = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.MenuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHomePage = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpSepa1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuVersion = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpVerUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpStartVerUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpSepa2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHelpResist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.Toolbar1.SuspendLayout()
        Me.MainMenu1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Toolbar1
        '
        Me.Toolbar1.ImageList = Me.ImageList1
        Me.Toolbar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSave, Me.tsbSepa1, Me.tsbPrint, Me.tsbSepa2, Me.tsbUnDo, Me.tsbReDo, Me.tsbSepa3, Me.tsbRight, Me.tsbDown, Me.tsbStop, Me.tsbSepa4})
        Me.Toolbar1.Location = New System.Drawing.Point(0, 28)
        Me.Toolbar1.Name = "Toolbar1"
        Me.Toolbar1.Size = New System.Drawing.Size(671, 25)
        Me.Toolbar1.TabIndex = 0
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        Me.ImageList1.Images.SetKeyName(6, "")
        Me.ImageList1.Images.SetKeyName(7, "")
        Me.ImageList1.Images.SetKeyName(8, "")
        Me.ImageList1.Images.SetKeyName(9, "")
        Me.ImageList1.Images.SetKeyName(10, "")
        Me.ImageList1.Images.SetKeyName(11, "")
        Me.ImageList1.Images.SetKeyName(12, "")
        Me.ImageList1.Images.SetKeyName(13, "")
        Me.ImageList1.Images.SetKeyName(14, "")
        Me.ImageList1.Images.SetKeyName(15, "")
        Me.ImageList1.Images.SetKeyName(16, "")
        '
        'tsbSave
        '
        Me.tsbSave.AutoSize = False
        Me.tsbSave.ImageIndex = 0
        Me.tsbSave.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Size = New System.Drawing.Size(24, 22)
        Me.tsbSave.Tag = "1"
        Me.tsbSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbSave.ToolTipText = "上書き保存"
        '
        'tsbSepa1
        '
        Me.tsbSepa1.AutoSize = False
        Me.tsbSepa1.Name = "tsbSepa1"
        Me.tsbSepa1.Size = New System.Drawing.Size(12, 24)
        '
        'tsbPrint
        '
        Me.tsbPrint.AutoSize = False
        Me.tsbPrint.ImageIndex = 1
        Me.tsbPrint.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbPrint.Name = "tsbPrint"
        Me.tsbPrint.Size = New System.Drawing.Size(24, 22)
        Me.tsbPrint.Tag = "2"
        Me.tsbPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbPrint.ToolTipText = "印刷"
        '
        'tsbSepa2
        '
        Me.tsbSepa2.AutoSize = False
        Me.tsbSepa2.Name = "tsbSepa2"
        Me.tsbSepa2.Size = New System.Drawing.Size(12, 24)
        '
        'tsbUnDo
        '
        Me.tsbUnDo.AutoSize = False
        Me.tsbUnDo.ImageIndex = 2
        Me.tsbUnDo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbUnDo.Name = "tsbUnDo"
        Me.tsbUnDo.Size = New System.Drawing.Size(24, 22)
        Me.tsbUnDo.Tag = "3"
        Me.tsbUnDo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbUnDo.ToolTipText = "元に戻す"
        '
        'tsbReDo
        '
        Me.tsbReDo.AutoSize = False
        Me.tsbReDo.ImageIndex = 3
        Me.tsbReDo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbReDo.Name = "tsbReDo"
        Me.tsbReDo.Size = New System.Drawing.Size(24, 22)
        Me.tsbReDo.Tag = "4"
        Me.tsbReDo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbReDo.ToolTipText = "繰り返す"
        '
        'tsbSepa3
        '
        Me.tsbSepa3.AutoSize = False
        Me.tsbSepa3.Name = "tsbSepa3"
        Me.tsbSepa3.Size = New System.Drawing.Size(12, 24)
        '
        'tsbRight
        '
        Me.tsbRight.AutoSize = False
        Me.tsbRight.ImageIndex = 4
        Me.tsbRight.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbRight.Name = "tsbRight"
        Me.tsbRight.Size = New System.Drawing.Size(24, 22)
        Me.tsbRight.Tag = "5"
        Me.tsbRight.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbRight.ToolTipText = "移動方向－右"
        '
        'tsbDown
        '
        Me.tsbDown.AutoSize = False
        Me.tsbDown.ImageIndex = 5
        Me.tsbDown.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbDown.Name = "tsbDown"
        Me.tsbDown.Size = New System.Drawing.Size(24, 22)
        Me.tsbDown.Tag = "6"
        Me.tsbDown.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbDown.ToolTipText = "移動方向－下"
        '
        'tsbStop
        '
        Me.tsbStop.AutoSize = False
        Me.tsbStop.ImageIndex = 6
        Me.tsbStop.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbStop.Name = "tsbStop"
        Me.tsbStop.Size = New System.Drawing.Size(24, 22)
        Me.tsbStop.Tag = "7"
        Me.tsbStop.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbStop.ToolTipText = "移動方向－停止"
        '
        'tsbSepa4
        '
        Me.tsbSepa4.AutoSize = False
        Me.tsbSepa4.Name = "tsbSepa4"
        Me.tsbSepa4.Size = New System.Drawing.Size(12, 24)
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'MenuFile
        '
        Me.MenuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpen, Me.mnuFileSepa1, Me.mnuSave, Me.mnuSaveRenamed, Me.mnuFileSepa2, Me.mnuPrint, Me.mnuFileSepa3, Me.mnuFileName1, Me.mnuFileName2, Me.mnuFileName3, Me.mnuFileName4, Me.mnuFileName5, Me.mnuFileName6, Me.mnuFileName7, Me.mnuFileSepa4, Me.mnuEnd})
        Me.MenuFile.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.MenuFile.Name = "MenuFile"
        Me.MenuFile.Size = New System.Drawing.Size(80, 24)
        Me.MenuFile.Text = "ファイル(&F)"
        '
        'mnuOpen
        '
        Me.mnuOpen.Name = "mnuOpen"
        Me.mnuOpen.Size = New System.Drawing.Size(216, 24)
        Me.mnuOpen.Tag = "1"
        Me.mnuOpen.Text = "開く(&O)..."
        '
        'mnuFileSepa1
        '
        Me.mnuFileSepa1.Name = "mnuFileSepa1"
        Me.mnuFileSepa1.Size = New System.Drawing.Size(213, 6)
        '
        'mnuSave
        '
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.Size = New System.Drawing.Size(216, 24)
        Me.mnuSave.Tag = "4"
        Me.mnuSave.Text = "上書き保存(&S)"
        '
        'mnuSaveRenamed
        '
        Me.mnuSaveRenamed.Name = "mnuSaveRenamed"
        Me.mnuSaveRenamed.Size = New System.Drawing.Size(216, 24)
        Me.mnuSaveRenamed.Tag = "5"
        Me.mnuSaveRenamed.Text = "名前を付けて保存(&A)..."
        '
        'mnuFileSepa2
        '
        Me.mnuFileSepa2.Name = "mnuFileSepa2"
        Me.mnuFileSepa2.Size = New System.Drawing.Size(213, 6)
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Size = New System.Drawing.Size(216, 24)
        Me.mnuPrint.Tag = "9"
        Me.mnuPrint.Text = "印刷(&P)..."
        '
        'mnuFileSepa3
        '
        Me.mnuFileSepa3.Name = "mnuFileSepa3"
        Me.mnuFileSepa3.Size = New System.Drawing.Size(213, 6)
        Me.mnuFileSepa3.Tag = "9"
        '
        'mnuFileName1
        '
        Me.mnuFileName1.Name = "mnuFileName1"
        Me.mnuFileName1.Size = New System.Drawing.Size(216, 24)
        Me.mnuFileName1.Tag = "11"
        Me.mnuFileName1.Visible = False
        '
        'mnuFileName2
        '
        Me.mnuFileName2.Name = "mnuFileName2"
        Me.mnuFileName2.Size = New System.Drawing.Size(216, 24)
        Me.mnuFileName2.Tag = "12"
        Me.mnuFileName2.Visible = False
        '
        'mnuFileName3
        '
        Me.mnuFileName3.Name = "mnuFileName3"
        Me.mnuFileName3.Size = New System.Drawing.Size(216, 24)
        Me.mnuFileName3.Tag = "13"
        Me.mnuFileName3.Visible = False
        '
        'mnuFileName4
        '
        Me.mnuFileName4.Name = "mnuFileName4"
        Me.mnuFileName4.Size = New System.Drawing.Size(216, 24)
        Me.mnuFileName4.Tag = "14"
        Me.mnuFileName4.Visible = False
        '
        'mnuFileName5
        '
        Me.mnuFileName5.Name = "mnuFileName5"
        Me.mnuFileName5.Size = New System.Drawing.Size(216, 24)
        Me.mnuFileName5.Tag = "15"
        Me.mnuFileName5.Visible = False
        '
        'mnuFileName6
        '
        Me.mnuFileName6.Name = "mnuFileName6"
        Me.mnuFileName6.Size = New System.Drawing.Size(216, 24)
        Me.mnuFileName6.Tag = "16"
        Me.mnuFileName6.Visible = False
        '
        'mnuFileName7
        '
        Me.mnuFileName7.Name = "mnuFileName7"
        Me.mnuFileName7.Size = New System.Drawing.Size(216, 24)
        Me.mnuFileName7.Tag = "17"
        Me.mnuFileName7.Visible = False
        '
        'mnuFileSepa4
        '
        Me.mnuFileSepa4.Name = "mnuFileSepa4"
        Me.mnuFileSepa4.Size = New System.Drawing.Size(213, 6)
        Me.mnuFileSepa4.Visible = False
        '
        'mnuEnd
        '
        Me.mnuEnd.Name = "mnuEnd"
        Me.mnuEnd.Size = New System.Drawing.Size(216, 24)
        Me.mnuEnd.Tag = "19"
        Me.mnuEnd.Text = "終了(&X)"
        '
        'MenuEdit
        '
        Me.MenuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuUnDo, Me.mnuReDo, Me.mnuEditSepa1, Me.mnuCut, Me.mnuCopy, Me.mnuAppend, Me.mnuPaste, Me.mnuDuplicate, Me.mnuDelete, Me.mnuEditSepa2, Me.mnuLineCut, Me.mnuLinePaste, Me.mnuLineOrder, Me.mnuLineInsert, Me.mnuLineDelete, Me.mnuEditSepa3, Me.mnuArrangeName, Me.mnuEditSepa4, Me.mnuDirection, Me.mnuClip})
        Me.MenuEdit.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.MenuEdit.Name = "MenuEdit"
        Me.MenuEdit.Size = New System.Drawing.Size(69, 24)
        Me.MenuEdit.Text = "編集(&E)"
        '
        'mnuUnDo
        '
        Me.mnuUnDo.Name = "mnuUnDo"
        Me.mnuUnDo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.mnuUnDo.Size = New System.Drawing.Size(215, 24)
        Me.mnuUnDo.Tag = "1"
        Me.mnuUnDo.Text = "元に戻す(&U)"
        '
        'mnuReDo
        '
        Me.mnuReDo.Name = "mnuReDo"
        Me.mnuReDo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.mnuReDo.Size = New System.Drawing.Size(215, 24)
        Me.mnuReDo.Tag = "2"
        Me.mnuReDo.Text = "繰り返す(&R)"
        '
        'mnuEditSepa1
        '
        Me.mnuEditSepa1.Name = "mnuEditSepa1"
        Me.mnuEditSepa1.Size = New System.Drawing.Size(212, 6)
        Me.mnuEditSepa1.Tag = "3"
        '
        'mnuCut
        '
        Me.mnuCut.Name = "mnuCut"
        Me.mnuCut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.mnuCut.Size = New System.Drawing.Size(215, 24)
        Me.mnuCut.Tag = "1"
        Me.mnuCut.Text = "切り取り(&T)"
        '
        'mnuCopy
        '
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuCopy.Size = New System.Drawing.Size(215, 24)
        Me.mnuCopy.Tag = "2"
        Me.mnuCopy.Text = "コピー(&C)"
        '
        'mnuAppend
        '
        Me.mnuAppend.Name = "mnuAppend"
        Me.mnuAppend.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mnuAppend.Size = New System.Drawing.Size(215, 24)
        Me.mnuAppend.Tag = "3"
        Me.mnuAppend.Text = "追加コピー(&A)"
        '
        'mnuPaste
        '
        Me.mnuPaste.Name = "mnuPaste"
        Me.mnuPaste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.mnuPaste.Size = New System.Drawing.Size(215, 24)
        Me.mnuPaste.Tag = "4"
        Me.mnuPaste.Text = "貼り付け(&P)"
        '
        'mnuDuplicate
        '
        Me.mnuDuplicate.Name = "mnuDuplicate"
        Me.mnuDuplicate.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys)
        Me.mnuDuplicate.Size = New System.Drawing.Size(215, 24)
        Me.mnuDuplicate.Tag = "5"
        Me.mnuDuplicate.Text = "下へ複写(&W)"
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.mnuDelete.Size = New System.Drawing.Size(215, 24)
        Me.mnuDelete.Tag = "6"
        Me.mnuDelete.Text = "削除(&D)"
        '
        'mnuEditSepa2
        '
        Me.mnuEditSepa2.Name = "mnuEditSepa2"
        Me.mnuEditSepa2.Size = New System.Drawing.Size(212, 6)
        Me.mnuEditSepa2.Tag = "7"
        '
        'mnuLineCut
        '
        Me.mnuLineCut.Name = "mnuLineCut"
        Me.mnuLineCut.Size = New System.Drawing.Size(215, 24)
        Me.mnuLineCut.Tag = "8"
        Me.mnuLineCut.Text = "行切取削除(&X)"
        '
        'mnuLinePaste
        '
        Me.mnuLinePaste.Name = "mnuLinePaste"
        Me.mnuLinePaste.Size = New System.Drawing.Size(215, 24)
        Me.mnuLinePaste.Tag = "9"
        Me.mnuLinePaste.Text = "行挿入貼付(&V)"
        '
        'mnuLineOrder
        '
        Me.mnuLineOrder.Name = "mnuLineOrder"
        Me.mnuLineOrder.Size = New System.Drawing.Size(215, 24)
        Me.mnuLineOrder.Tag = "10"
        Me.mnuLineOrder.Text = "行順次挿入(&O)"
        '
        'mnuLineInsert
        '
        Me.mnuLineInsert.Name = "mnuLineInsert"
        Me.mnuLineInsert.Size = New System.Drawing.Size(215, 24)
        Me.mnuLineInsert.Tag = "11"
        Me.mnuLineInsert.Text = "行挿入(&I)"
        '
        'mnuLineDelete
        '
        Me.mnuLineDelete.Name = "mnuLineDelete"
        Me.mnuLineDelete.Size = New System.Drawing.Size(215, 24)
        Me.mnuLineDelete.Tag = "12"
        Me.mnuLineDelete.Text = "行削除(&E)"
        '
        'mnuEditSepa3
        '
        Me.mnuEditSepa3.Name = "mnuEditSepa3"
        Me.mnuEditSepa3.Size = New System.Drawing.Size(212, 6)
        Me.mnuEditSepa3.Tag = "13"
        '
        'mnuArrangeName
        '
        Me.mnuArrangeName.Name = "mnuArrangeName"
        Me.mnuArrangeName.Size = New System.Drawing.Size(215, 24)
        Me.mnuArrangeName.Tag = "14"
        Me.mnuArrangeName.Text = "氏名配置(&N)"
        '
        'mnuEditSepa4
        '
        Me.mnuEditSepa4.Name = "mnuEditSepa4"
        Me.mnuEditSepa4.Size = New System.Drawing.Size(212, 6)
        Me.mnuEditSepa4.Tag = "15"
        Me.mnuEditSepa4.Visible = False
        '
        'mnuDirection
        '
        Me.mnuDirection.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuKeyRight, Me.mnuKeyDown, Me.mnuKeyStop})
        Me.mnuDirection.Name = "mnuDirection"
        Me.mnuDirection.Size = New System.Drawing.Size(215, 24)
        Me.mnuDirection.Tag = ""
        Me.mnuDirection.Text = "移動方向(&K)"
        '
        'mnuKeyRight
        '
        Me.mnuKeyRight.Name = "mnuKeyRight"
        Me.mnuKeyRight.Size = New System.Drawing.Size(126, 24)
        Me.mnuKeyRight.Tag = "1"
        Me.mnuKeyRight.Text = "右(&R)"
        '
        'mnuKeyDown
        '
        Me.mnuKeyDown.Name = "mnuKeyDown"
        Me.mnuKeyDown.Size = New System.Drawing.Size(126, 24)
        Me.mnuKeyDown.Tag = "2"
        Me.mnuKeyDown.Text = "下(&D)"
        '
        'mnuKeyStop
        '
        Me.mnuKeyStop.Name = "mnuKeyStop"
        Me.mnuKeyStop.Size = New System.Drawing.Size(126, 24)
        Me.mnuKeyStop.Tag = "3"
        Me.mnuKeyStop.Text = "停止(&P)"
        '
        'mnuClip
        '
        Me.mnuClip.Name = "mnuClip"
        Me.mnuClip.Size = New System.Drawing.Size(215, 24)
        Me.mnuClip.Tag = ""
        Me.mnuClip.Text = "表コピー(&B)"
        '
        'MenuView
        '
        Me.MenuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOldClass, Me.mnuNewClass, Me.mnuSubject, Me.mnuStudent, Me.mnuViewSepa1, Me.mnuClassA, Me.mnuClassB, Me.mnuViewSepa2, Me.mnuDataRefer, Me.mnuClassRefer})
        Me.MenuView.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.MenuView.Name = "MenuView"
        Me.MenuView.Size = New System.Drawing.Size(72, 24)
        Me.MenuView.Text = "表示(&D)"
        '
        'mnuOldClass
        '
        Me.mnuOldClass.Name = "mnuOldClass"
        Me.mnuOldClass.Size = New System.Drawing.Size(176, 24)
        Me.mnuOldClass.Tag = "1"
        Me.mnuOldClass.Text = "旧クラス名(&K)"
        '
        'mnuNewClass
        '
        Me.mnuNewClass.Name = "mnuNewClass"
        Me.mnuNewClass.Size = New System.Drawing.Size(176, 24)
        Me.mnuNewClass.Tag = "2"
        Me.mnuNewClass.Text = "新クラス名(&C)"
        '
        'mnuSubject
        '
        Me.mnuSubject.Name = "mnuSubject"
        Me.mnuSubject.Size = New System.Drawing.Size(176, 24)
        Me.mnuSubject.Tag = "3"
        Me.mnuSubject.Text = "選択科目名(&S)"
        '
        'mnuStudent
        '
        Me.mnuStudent.Name = "mnuStudent"
        Me.mnuStudent.Size = New System.Drawing.Size(176, 24)
        Me.mnuStudent.Tag = "4"
        Me.mnuStudent.Text = "生徒データ(&D)"
        '
        'mnuViewSepa1
        '
        Me.mnuViewSepa1.Name = "mnuViewSepa1"
        Me.mnuViewSepa1.Size = New System.Drawing.Size(173, 6)
        Me.mnuViewSepa1.Tag = "5"
        '
        'mnuClassA
        '
        Me.mnuClassA.Name = "mnuClassA"
        Me.mnuClassA.Size = New System.Drawing.Size(176, 24)
        Me.mnuClassA.Tag = "5"
        Me.mnuClassA.Text = "クラス編成表(&P)"
        '
        'mnuClassB
        '
        Me.mnuClassB.Name = "mnuClassB"
        Me.mnuClassB.Size = New System.Drawing.Size(176, 24)
        Me.mnuClassB.Tag = "6"
        Me.mnuClassB.Text = "クラス分け表(&N)"
        '
        'mnuViewSepa2
        '
        Me.mnuViewSepa2.Name = "mnuViewSepa2"
        Me.mnuViewSepa2.Size = New System.Drawing.Size(173, 6)
        '
        'mnuDataRefer
        '
        Me.mnuDataRefer.Name = "mnuDataRefer"
        Me.mnuDataRefer.Size = New System.Drawing.Size(176, 24)
        Me.mnuDataRefer.Tag = "7"
        Me.mnuDataRefer.Text = "データ参照(&R)"
        '
        'mnuClassRefer
        '
        Me.mnuClassRefer.Name = "mnuClassRefer"
        Me.mnuClassRefer.Size = New System.Drawing.Size(176, 24)
        Me.mnuClassRefer.Tag = "8"
        Me.mnuClassRefer.Text = "クラス人数表(&Q)"
        '
        'MenuMain
        '
        Me.MenuMain.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMakeAuto, Me.mnuMakeNew, Me.mnuDevideNew, Me.mnuMainSepa1, Me.mnuAdjustAverage, Me.mnuSortStudent, Me.mnuMainSepa2, Me.mnuRenumber, Me.mnuRemake})
        Me.MenuMain.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.MenuMain.Name = "MenuMain"
        Me.MenuMain.Size = New System.Drawing.Size(106, 24)
        Me.MenuMain.Text = "クラス編成(&M)"
        '
        'mnuMakeAuto
        '
        Me.mnuMakeAuto.Name = "mnuMakeAuto"
        Me.mnuMakeAuto.Size = New System.Drawing.Size(247, 24)
        Me.mnuMakeAuto.Tag = "2"
        Me.mnuMakeAuto.Text = "クラス編成表の自動作成(&A)"
        '
        'mnuMakeNew
        '
        Me.mnuMakeNew.Name = "mnuMakeNew"
        Me.mnuMakeNew.Size = New System.Drawing.Size(247, 24)
        Me.mnuMakeNew.Tag = "1"
        Me.mnuMakeNew.Text = "クラス編成表の初期化(&M)"
        '
        'mnuDevideNew
        '
        Me.mnuDevideNew.Name = "mnuDevideNew"
        Me.mnuDevideNew.Size = New System.Drawing.Size(247, 24)
        Me.mnuDevideNew.Tag = "4"
        Me.mnuDevideNew.Text = "クラス分け表の初期化(&C)"
        '
        'mnuMainSepa1
        '
        Me.mnuMainSepa1.Name = "mnuMainSepa1"
        Me.mnuMainSepa1.Size = New System.Drawing.Size(244, 6)
        Me.mnuMainSepa1.Tag = "3"
        '
        'mnuAdjustAverage
        '
        Me.mnuAdjustAverage.Name = "mnuAdjustAverage"
        Me.mnuAdjustAverage.Size = New System.Drawing.Size(247, 24)
        Me.mnuAdjustAverage.Tag = "5"
        Me.mnuAdjustAverage.Text = "平均点の調整(&J)"
        '
        'mnuSortStudent
        '
        Me.mnuSortStudent.Name = "mnuSortStudent"
        Me.mnuSortStudent.Size = New System.Drawing.Size(247, 24)
        Me.mnuSortStudent.Tag = "6"
        Me.mnuSortStudent.Text = "生徒の並べ替え(&O)"
        '
        'mnuMainSepa2
        '
        Me.mnuMainSepa2.Name = "mnuMainSepa2"
        Me.mnuMainSepa2.Size = New System.Drawing.Size(244, 6)
        Me.mnuMainSepa2.Tag = "7"
        '
        'mnuRenumber
        '
        Me.mnuRenumber.Name = "mnuRenumber"
        Me.mnuRenumber.Size = New System.Drawing.Size(247, 24)
        Me.mnuRenumber.Tag = "8"
        Me.mnuRenumber.Text = "新番号の割付(&N)"
        '
        'mnuRemake
        '
        Me.mnuRemake.Name = "mnuRemake"
        Me.mnuRemake.Size = New System.Drawing.Size(247, 24)
        Me.mnuRemake.Tag = "9"
        Me.mnuRemake.Text = "クラス編成表の再構築(&R)"
        '
        'MenuTool
        '
        Me.MenuTool.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSetFont, Me.mnuSetClassB, Me.mnuToolSepa1, Me.mnuToolBar})
        Me.MenuTool.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.MenuTool.Name = "MenuTool"
        Me.MenuTool.Size = New System.Drawing.Size(72, 24)
        Me.MenuTool.Text = "ツール(&T)"
        '
        'mnuSetFont
        '
        Me.mnuSetFont.Name = "mnuSetFont"
        Me.mnuSetFont.Size = New System.Drawing.Size(211, 24)
        Me.mnuSetFont.Tag = "1"
        Me.mnuSetFont.Text = "画面フォントの設定(&F)"
        '
        'mnuSetClassB
        '
        Me.mnuSetClassB.Name = "mnuSetClassB"
        Me.mnuSetClassB.Size = New System.Drawing.Size(211, 24)
        Me.mnuSetClassB.Tag = "2"
        Me.mnuSetClassB.Text = "クラス分け表の設定(&L)"
        '
        'mnuToolSepa1
        '
        Me.mnuToolSepa1.Name = "mnuToolSepa1"
        Me.mnuToolSepa1.Size = New System.Drawing.Size(208, 6)
        Me.mnuToolSepa1.Tag = "2"
        '
        'mnuToolBar
        '
        Me.mnuToolBar.Name = "mnuToolBar"
        Me.mnuToolBar.Size = New System.Drawing.Size(211, 24)
        Me.mnuToolBar.Tag = "3"
        Me.mnuToolBar.Text = "ツールバーの表示(&B)"
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuFile, Me.MenuEdit, Me.MenuView, Me.MenuMain, Me.MenuTool, Me.MenuHelp})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(671, 28)
        Me.MainMenu1.TabIndex = 1
        '
        'MenuHelp
        '
        Me.MenuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelp, Me.mnuHomePage, Me.mnuHelpSepa1, Me.mnuVersion, Me.mnuHelpVerUp, Me.mnuHelpStartVerUp, Me.mnuHelpSepa2, Me.mnuHelpResist, Me.mnuHelpRemove})
        Me.MenuHelp.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.MenuHelp.Name = "MenuHelp"
        Me.MenuHelp.Size = New System.Drawing.Size(77, 24)
        Me.MenuHelp.Text = "ヘルプ(&H)"
        '
        'mnuHelp
        '
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(239, 24)
        Me.mnuHelp.Tag = "1"
        Me.mnuHelp.Text = "使用方法(&U)"
        '
        'mnuHomePage
        '
        Me.mnuHomePage.Name = "mnuHomePage"
        Me.mnuHomePage.Size = New System.Drawing.Size(239, 24)
        Me.mnuHomePage.Tag = "5"
        Me.mnuHomePage.Text = "ホームページ(&H)"
        '
        'mnuHelpSepa1
        '
        Me.mnuHelpSepa1.Name = "mnuHelpSepa1"
        Me.mnuHelpSepa1.Size = New System.Drawing.Size(236, 6)
        Me.mnuHelpSepa1.Tag = "6"
        '
        'mnuVersion
        '
        Me.mnuVersion.Name = "mnuVersion"
        Me.mnuVersion.Size = New System.Drawing.Size(239, 24)
        Me.mnuVersion.Tag = "7"
        Me.mnuVersion.Text = "バージョン情報(&V)"
        '
        'mnuHelpVerUp
        '
        Me.mnuHelpVerUp.Name = "mnuHelpVerUp"
        Me.mnuHelpVerUp.Size = New System.Drawing.Size(239, 24)
        Me.mnuHelpVerUp.Text = "最新版の確認と更新(&N)"
        '
        'mnuHelpStartVerUp
        '
        Me.mnuHelpStartVerUp.Name = "mnuHelpStartVerUp"
        Me.mnuHelpStartVerUp.Size = New System.Drawing.Size(239, 24)
        Me.mnuHelpStartVerUp.Text = "起動時に最新版を確認(&S)"
        '
        'mnuHelpSepa2
        '
        Me.mnuHelpSepa2.Name = "mnuHelpSepa2"
        Me.mnuHelpSepa2.Size = New System.Drawing.Size(236, 6)
        '
        'mnuHelpResist
        '
        Me.mnuHelpResist.Name = "mnuHelpResist"
        Me.mnuHelpResist.Size = New System.Drawing.Size(239, 24)
        Me.mnuHelpResist.Tag = "8"
        Me.mnuHelpResist.Text = "製品の登録(&R)"
        '
        'mnuHelpRemove
        '
        Me.mnuHelpRemove.Name = "mnuHelpRemove"
        Me.mnuHelpRemove.Size = New System.Drawing.Size(239, 24)
        Me.mnuHelpRemove.Text = "製品の取消(&R)"
        '
        'FormMain
        '
        Me.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.ClientSize = New System.Drawing.Size(671, 379)
        Me.Controls.Add(Me.Toolbar1)
        Me.Controls.Add(Me.MainMenu1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "FormMain"
        Me.Text = "クラス番"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Toolbar1.ResumeLayout(False)
        Me.Toolbar1.PerformLayout()
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Public WithEvents tsbSepa4 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents MenuFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuOpen As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileSepa1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSaveRenamed As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileSepa2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileSepa3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuFileName1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileName2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileName3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileName4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileName5 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileName6 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileName7 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileSepa4 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuEnd As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MenuEdit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuUnDo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuReDo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEditSepa1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuCut As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuAppend As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPaste As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDuplicate As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEditSepa2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuLineCut As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuLinePaste As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuLineOrder As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuLineInsert As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuLineDelete As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEditSepa3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuArrangeName As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEditSepa4 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuDirection As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuKeyRight As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuKeyDown As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuKeyStop As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuClip As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MenuView As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuOldClass As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuNewClass As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSubject As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuStudent As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuViewSepa1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuClassA As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuClassB As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MenuMain As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMakeNew As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMainSepa1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuDevideNew As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuAdjustAverage As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSortStudent As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMainSepa2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuRenumber As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuRemake As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MenuTool As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSetFont As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuToolSepa1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuToolBar As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Public WithEvents MenuHelp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuHomePage As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuHelpSepa1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuVersion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpResist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpRemove As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSetClassB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpVerUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpStartVerUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpSepa2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuMakeAuto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDataRefer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewSepa2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuClassRefer As System.Windows.Forms.ToolStripMenuItem
#End Region
End Class
