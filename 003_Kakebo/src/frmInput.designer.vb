Option Strict Off
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmInput
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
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
    Public WithEvents mnuFileSave As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileReRead As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuFileClose As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menuEditSyosai As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEditDum2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuEditCopy As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEditPaste As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEditCut As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEditClear As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEditDum3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuEditSearch As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEditSearchDown As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEditSearchUp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEditDum4 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuEditAddRowNum As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEditSort As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuEdit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更可能です。
	'コード エディタを使って変更しないで下さい。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInput))
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileSave = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileReRead = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileClose = New System.Windows.Forms.ToolStripMenuItem
        Me.menuEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditRedo = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditUndo = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditDum = New System.Windows.Forms.ToolStripSeparator
        Me.menuEditSyosai = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditDum2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuEditCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditPaste = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditCut = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditClear = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditSelAll = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditDum3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuEditSearch = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditSearchDown = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditSearchUp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditDum4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuEditAddRowNum = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditAddRowLast = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditDelRow = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditSort = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditRowJump = New System.Windows.Forms.ToolStripMenuItem
        Me.tosFile = New System.Windows.Forms.ToolStrip
        Me.tsbtnSave = New System.Windows.Forms.ToolStripButton
        Me.tsbtnReload = New System.Windows.Forms.ToolStripButton
        Me.BottomToolStripPanel = New System.Windows.Forms.ToolStripPanel
        Me.stsMsg = New System.Windows.Forms.StatusStrip
        Me.tslMsg = New System.Windows.Forms.ToolStripStatusLabel
        Me.tssBlank = New System.Windows.Forms.ToolStripStatusLabel
        Me.tslIME = New System.Windows.Forms.ToolStripStatusLabel
        Me.timTask = New System.Windows.Forms.Timer(Me.components)
        Me.tosEditSearch = New System.Windows.Forms.ToolStrip
        Me.tslSearch = New System.Windows.Forms.ToolStripLabel
        Me.tsTxtSearch = New System.Windows.Forms.ToolStripTextBox
        Me.tsbtnSeekUp = New System.Windows.Forms.ToolStripButton
        Me.tsbtnSeekDown = New System.Windows.Forms.ToolStripButton
        Me.tosEditRow = New System.Windows.Forms.ToolStrip
        Me.tsbtnRowAdd = New System.Windows.Forms.ToolStripButton
        Me.tstxtRowAddNum = New System.Windows.Forms.ToolStripTextBox
        Me.tslblRowAdd = New System.Windows.Forms.ToolStripLabel
        Me.tsSepRowDummy = New System.Windows.Forms.ToolStripSeparator
        Me.tsbtnRowDel = New System.Windows.Forms.ToolStripButton
        Me.tosEditCpP = New System.Windows.Forms.ToolStrip
        Me.tsbtnEditCut = New System.Windows.Forms.ToolStripButton
        Me.tsbtnEditCopy = New System.Windows.Forms.ToolStripButton
        Me.tsbtnEditPaste = New System.Windows.Forms.ToolStripButton
        Me.tsSepEditCpP = New System.Windows.Forms.ToolStripSeparator
        Me.tsbtnEditUndo = New System.Windows.Forms.ToolStripButton
        Me.tsbtnEditRedo = New System.Windows.Forms.ToolStripButton
        Me.usrFlg = New NewFlg.usrFlg
        Me.MainMenu1.SuspendLayout()
        Me.tosFile.SuspendLayout()
        Me.stsMsg.SuspendLayout()
        Me.tosEditSearch.SuspendLayout()
        Me.tosEditRow.SuspendLayout()
        Me.tosEditCpP.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.menuEdit})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(574, 24)
        Me.MainMenu1.TabIndex = 3
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileSave, Me.mnuFileReRead, Me.mnuFileClose})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(68, 20)
        Me.mnuFile.Text = "ファイル（&F)"
        '
        'mnuFileSave
        '
        Me.mnuFileSave.Name = "mnuFileSave"
        Me.mnuFileSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuFileSave.Size = New System.Drawing.Size(160, 22)
        Me.mnuFileSave.Text = "保存（＆S)"
        '
        'mnuFileReRead
        '
        Me.mnuFileReRead.Name = "mnuFileReRead"
        Me.mnuFileReRead.Size = New System.Drawing.Size(160, 22)
        Me.mnuFileReRead.Text = "再読み出し"
        '
        'mnuFileClose
        '
        Me.mnuFileClose.Name = "mnuFileClose"
        Me.mnuFileClose.Size = New System.Drawing.Size(160, 22)
        Me.mnuFileClose.Text = "閉じる（＆C)"
        '
        'menuEdit
        '
        Me.menuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditRedo, Me.mnuEditUndo, Me.mnuEditDum, Me.menuEditSyosai, Me.mnuEditDum2, Me.mnuEditCopy, Me.mnuEditPaste, Me.mnuEditCut, Me.mnuEditClear, Me.mnuEditSelAll, Me.mnuEditDum3, Me.mnuEditSearch, Me.mnuEditSearchDown, Me.mnuEditSearchUp, Me.mnuEditDum4, Me.mnuEditAddRowNum, Me.mnuEditAddRowLast, Me.mnuEditDelRow, Me.mnuEditSort, Me.mnuEditRowJump})
        Me.menuEdit.Name = "menuEdit"
        Me.menuEdit.Size = New System.Drawing.Size(56, 20)
        Me.menuEdit.Text = "編集(&E)"
        '
        'mnuEditRedo
        '
        Me.mnuEditRedo.Name = "mnuEditRedo"
        Me.mnuEditRedo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.mnuEditRedo.Size = New System.Drawing.Size(215, 22)
        Me.mnuEditRedo.Text = "やり直し（&R)"
        '
        'mnuEditUndo
        '
        Me.mnuEditUndo.Name = "mnuEditUndo"
        Me.mnuEditUndo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.mnuEditUndo.Size = New System.Drawing.Size(215, 22)
        Me.mnuEditUndo.Text = "元に戻す(&U)"
        '
        'mnuEditDum
        '
        Me.mnuEditDum.Name = "mnuEditDum"
        Me.mnuEditDum.Size = New System.Drawing.Size(212, 6)
        '
        'menuEditSyosai
        '
        Me.menuEditSyosai.Name = "menuEditSyosai"
        Me.menuEditSyosai.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.menuEditSyosai.Size = New System.Drawing.Size(215, 22)
        Me.menuEditSyosai.Text = "詳細の表示(&H)"
        '
        'mnuEditDum2
        '
        Me.mnuEditDum2.Name = "mnuEditDum2"
        Me.mnuEditDum2.Size = New System.Drawing.Size(212, 6)
        '
        'mnuEditCopy
        '
        Me.mnuEditCopy.Name = "mnuEditCopy"
        Me.mnuEditCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuEditCopy.Size = New System.Drawing.Size(215, 22)
        Me.mnuEditCopy.Text = "コピー(&C)"
        '
        'mnuEditPaste
        '
        Me.mnuEditPaste.Name = "mnuEditPaste"
        Me.mnuEditPaste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.mnuEditPaste.Size = New System.Drawing.Size(215, 22)
        Me.mnuEditPaste.Text = "貼り付け（&P)"
        '
        'mnuEditCut
        '
        Me.mnuEditCut.Name = "mnuEditCut"
        Me.mnuEditCut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.mnuEditCut.Size = New System.Drawing.Size(215, 22)
        Me.mnuEditCut.Text = "切り取り(&T)"
        '
        'mnuEditClear
        '
        Me.mnuEditClear.Name = "mnuEditClear"
        Me.mnuEditClear.Size = New System.Drawing.Size(215, 22)
        Me.mnuEditClear.Text = "クリア(&C)"
        '
        'mnuEditSelAll
        '
        Me.mnuEditSelAll.Name = "mnuEditSelAll"
        Me.mnuEditSelAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mnuEditSelAll.Size = New System.Drawing.Size(215, 22)
        Me.mnuEditSelAll.Text = "全てのセルを選択(&A)"
        '
        'mnuEditDum3
        '
        Me.mnuEditDum3.Name = "mnuEditDum3"
        Me.mnuEditDum3.Size = New System.Drawing.Size(212, 6)
        '
        'mnuEditSearch
        '
        Me.mnuEditSearch.Name = "mnuEditSearch"
        Me.mnuEditSearch.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.mnuEditSearch.Size = New System.Drawing.Size(215, 22)
        Me.mnuEditSearch.Text = "検索(&F)"
        '
        'mnuEditSearchDown
        '
        Me.mnuEditSearchDown.Name = "mnuEditSearchDown"
        Me.mnuEditSearchDown.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.mnuEditSearchDown.Size = New System.Drawing.Size(215, 22)
        Me.mnuEditSearchDown.Text = "下へ検索(&F3)"
        '
        'mnuEditSearchUp
        '
        Me.mnuEditSearchUp.Name = "mnuEditSearchUp"
        Me.mnuEditSearchUp.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F3), System.Windows.Forms.Keys)
        Me.mnuEditSearchUp.Size = New System.Drawing.Size(215, 22)
        Me.mnuEditSearchUp.Text = "上へ検索(Shift+F3)"
        '
        'mnuEditDum4
        '
        Me.mnuEditDum4.Name = "mnuEditDum4"
        Me.mnuEditDum4.Size = New System.Drawing.Size(212, 6)
        '
        'mnuEditAddRowNum
        '
        Me.mnuEditAddRowNum.Name = "mnuEditAddRowNum"
        Me.mnuEditAddRowNum.Size = New System.Drawing.Size(215, 22)
        Me.mnuEditAddRowNum.Text = "指定行を挿入"
        '
        'mnuEditAddRowLast
        '
        Me.mnuEditAddRowLast.Name = "mnuEditAddRowLast"
        Me.mnuEditAddRowLast.Size = New System.Drawing.Size(215, 22)
        Me.mnuEditAddRowLast.Text = "一番最後に指定行を追加"
        '
        'mnuEditDelRow
        '
        Me.mnuEditDelRow.Name = "mnuEditDelRow"
        Me.mnuEditDelRow.Size = New System.Drawing.Size(215, 22)
        Me.mnuEditDelRow.Text = "行を削除"
        '
        'mnuEditSort
        '
        Me.mnuEditSort.Name = "mnuEditSort"
        Me.mnuEditSort.Size = New System.Drawing.Size(215, 22)
        Me.mnuEditSort.Text = "ソート"
        '
        'mnuEditRowJump
        '
        Me.mnuEditRowJump.Name = "mnuEditRowJump"
        Me.mnuEditRowJump.Size = New System.Drawing.Size(215, 22)
        Me.mnuEditRowJump.Text = "指定行にジャンプ"
        '
        'tosFile
        '
        Me.tosFile.Dock = System.Windows.Forms.DockStyle.None
        Me.tosFile.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnSave, Me.tsbtnReload})
        Me.tosFile.Location = New System.Drawing.Point(0, 24)
        Me.tosFile.Name = "tosFile"
        Me.tosFile.Size = New System.Drawing.Size(58, 25)
        Me.tosFile.TabIndex = 5
        Me.tosFile.Text = "ToolStrip1"
        '
        'tsbtnSave
        '
        Me.tsbtnSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnSave.Image = CType(resources.GetObject("tsbtnSave.Image"), System.Drawing.Image)
        Me.tsbtnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnSave.Name = "tsbtnSave"
        Me.tsbtnSave.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnSave.Text = "上書き保存"
        '
        'tsbtnReload
        '
        Me.tsbtnReload.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnReload.Image = CType(resources.GetObject("tsbtnReload.Image"), System.Drawing.Image)
        Me.tsbtnReload.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnReload.Name = "tsbtnReload"
        Me.tsbtnReload.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnReload.Text = "再読み込み"
        '
        'BottomToolStripPanel
        '
        Me.BottomToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.BottomToolStripPanel.Name = "BottomToolStripPanel"
        Me.BottomToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.BottomToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.BottomToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'stsMsg
        '
        Me.stsMsg.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslMsg, Me.tssBlank, Me.tslIME})
        Me.stsMsg.Location = New System.Drawing.Point(0, 265)
        Me.stsMsg.Name = "stsMsg"
        Me.stsMsg.Size = New System.Drawing.Size(574, 22)
        Me.stsMsg.TabIndex = 4
        Me.stsMsg.Text = "aaaaaaaaa"
        '
        'tslMsg
        '
        Me.tslMsg.Name = "tslMsg"
        Me.tslMsg.Size = New System.Drawing.Size(39, 17)
        Me.tslMsg.Text = "tslMsg"
        '
        'tssBlank
        '
        Me.tssBlank.MergeAction = System.Windows.Forms.MergeAction.MatchOnly
        Me.tssBlank.Name = "tssBlank"
        Me.tssBlank.Size = New System.Drawing.Size(470, 17)
        Me.tssBlank.Spring = True
        '
        'tslIME
        '
        Me.tslIME.AutoSize = False
        Me.tslIME.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tslIME.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.tslIME.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tslIME.Name = "tslIME"
        Me.tslIME.Size = New System.Drawing.Size(50, 17)
        Me.tslIME.Text = "tslIME"
        '
        'timTask
        '
        Me.timTask.Interval = 1000
        '
        'tosEditSearch
        '
        Me.tosEditSearch.Dock = System.Windows.Forms.DockStyle.None
        Me.tosEditSearch.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslSearch, Me.tsTxtSearch, Me.tsbtnSeekUp, Me.tsbtnSeekDown})
        Me.tosEditSearch.Location = New System.Drawing.Point(0, 49)
        Me.tosEditSearch.Name = "tosEditSearch"
        Me.tosEditSearch.Size = New System.Drawing.Size(239, 25)
        Me.tosEditSearch.TabIndex = 6
        Me.tosEditSearch.Text = "ToolStrip1"
        '
        'tslSearch
        '
        Me.tslSearch.Name = "tslSearch"
        Me.tslSearch.Size = New System.Drawing.Size(29, 22)
        Me.tslSearch.Text = "検索"
        '
        'tsTxtSearch
        '
        Me.tsTxtSearch.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.tsTxtSearch.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.HistoryList
        Me.tsTxtSearch.AutoSize = False
        Me.tsTxtSearch.Name = "tsTxtSearch"
        Me.tsTxtSearch.Size = New System.Drawing.Size(150, 25)
        '
        'tsbtnSeekUp
        '
        Me.tsbtnSeekUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnSeekUp.Image = CType(resources.GetObject("tsbtnSeekUp.Image"), System.Drawing.Image)
        Me.tsbtnSeekUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnSeekUp.Name = "tsbtnSeekUp"
        Me.tsbtnSeekUp.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnSeekUp.Text = "ToolStripButton1"
        '
        'tsbtnSeekDown
        '
        Me.tsbtnSeekDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnSeekDown.Image = CType(resources.GetObject("tsbtnSeekDown.Image"), System.Drawing.Image)
        Me.tsbtnSeekDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnSeekDown.Name = "tsbtnSeekDown"
        Me.tsbtnSeekDown.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnSeekDown.Text = "ToolStripButton1"
        '
        'tosEditRow
        '
        Me.tosEditRow.Dock = System.Windows.Forms.DockStyle.None
        Me.tosEditRow.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnRowAdd, Me.tstxtRowAddNum, Me.tslblRowAdd, Me.tsSepRowDummy, Me.tsbtnRowDel})
        Me.tosEditRow.Location = New System.Drawing.Point(191, 24)
        Me.tosEditRow.Name = "tosEditRow"
        Me.tosEditRow.Size = New System.Drawing.Size(234, 25)
        Me.tosEditRow.TabIndex = 7
        Me.tosEditRow.Text = "ToolStrip1"
        '
        'tsbtnRowAdd
        '
        Me.tsbtnRowAdd.CheckOnClick = True
        Me.tsbtnRowAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnRowAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnRowAdd.Name = "tsbtnRowAdd"
        Me.tsbtnRowAdd.Size = New System.Drawing.Size(88, 22)
        Me.tsbtnRowAdd.Text = "行末に行追加 ："
        '
        'tstxtRowAddNum
        '
        Me.tstxtRowAddNum.Name = "tstxtRowAddNum"
        Me.tstxtRowAddNum.Size = New System.Drawing.Size(50, 25)
        '
        'tslblRowAdd
        '
        Me.tslblRowAdd.Name = "tslblRowAdd"
        Me.tslblRowAdd.Size = New System.Drawing.Size(21, 22)
        Me.tslblRowAdd.Text = " 行"
        Me.tslblRowAdd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tsSepRowDummy
        '
        Me.tsSepRowDummy.Name = "tsSepRowDummy"
        Me.tsSepRowDummy.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnRowDel
        '
        Me.tsbtnRowDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnRowDel.Image = CType(resources.GetObject("tsbtnRowDel.Image"), System.Drawing.Image)
        Me.tsbtnRowDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnRowDel.Name = "tsbtnRowDel"
        Me.tsbtnRowDel.Size = New System.Drawing.Size(55, 22)
        Me.tsbtnRowDel.Text = "行の削除"
        '
        'tosEditCpP
        '
        Me.tosEditCpP.Dock = System.Windows.Forms.DockStyle.None
        Me.tosEditCpP.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnEditCut, Me.tsbtnEditCopy, Me.tsbtnEditPaste, Me.tsSepEditCpP, Me.tsbtnEditUndo, Me.tsbtnEditRedo})
        Me.tosEditCpP.Location = New System.Drawing.Point(58, 24)
        Me.tosEditCpP.Name = "tosEditCpP"
        Me.tosEditCpP.Size = New System.Drawing.Size(133, 25)
        Me.tosEditCpP.TabIndex = 8
        Me.tosEditCpP.Text = "ToolStrip1"
        '
        'tsbtnEditCut
        '
        Me.tsbtnEditCut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnEditCut.Image = CType(resources.GetObject("tsbtnEditCut.Image"), System.Drawing.Image)
        Me.tsbtnEditCut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnEditCut.Name = "tsbtnEditCut"
        Me.tsbtnEditCut.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnEditCut.Text = "切り取り"
        '
        'tsbtnEditCopy
        '
        Me.tsbtnEditCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnEditCopy.Image = CType(resources.GetObject("tsbtnEditCopy.Image"), System.Drawing.Image)
        Me.tsbtnEditCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnEditCopy.Name = "tsbtnEditCopy"
        Me.tsbtnEditCopy.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnEditCopy.Text = "コピー"
        '
        'tsbtnEditPaste
        '
        Me.tsbtnEditPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnEditPaste.Image = CType(resources.GetObject("tsbtnEditPaste.Image"), System.Drawing.Image)
        Me.tsbtnEditPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnEditPaste.Name = "tsbtnEditPaste"
        Me.tsbtnEditPaste.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnEditPaste.Text = "貼り付け"
        '
        'tsSepEditCpP
        '
        Me.tsSepEditCpP.Name = "tsSepEditCpP"
        Me.tsSepEditCpP.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnEditUndo
        '
        Me.tsbtnEditUndo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnEditUndo.Image = CType(resources.GetObject("tsbtnEditUndo.Image"), System.Drawing.Image)
        Me.tsbtnEditUndo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnEditUndo.Name = "tsbtnEditUndo"
        Me.tsbtnEditUndo.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnEditUndo.Text = "ToolStripButton2"
        '
        'tsbtnEditRedo
        '
        Me.tsbtnEditRedo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnEditRedo.Image = CType(resources.GetObject("tsbtnEditRedo.Image"), System.Drawing.Image)
        Me.tsbtnEditRedo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnEditRedo.Name = "tsbtnEditRedo"
        Me.tsbtnEditRedo.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnEditRedo.Text = "ToolStripButton3"
        '
        'usrFlg
        '
        Me.usrFlg.Col = 0
        Me.usrFlg.FixedCols = 0
        Me.usrFlg.FixedRows = CType(1, Short)
        Me.usrFlg.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.usrFlg.InputColsNum = 0
        Me.usrFlg.IsCellsChanged = False
        Me.usrFlg.Location = New System.Drawing.Point(67, 117)
        Me.usrFlg.MaxCol = 6
        Me.usrFlg.MaxRow = 5
        Me.usrFlg.Name = "usrFlg"
        Me.usrFlg.Redraw = True
        Me.usrFlg.Row = 0
        Me.usrFlg.Set_DelegateColChanged = Nothing
        Me.usrFlg.Size = New System.Drawing.Size(429, 158)
        Me.usrFlg.SortCmpFunc = Nothing
        Me.usrFlg.TabIndex = 0
        Me.usrFlg.TopCol = 0
        Me.usrFlg.TopRow = 0
        '
        'frmInput
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(574, 287)
        Me.Controls.Add(Me.tosEditCpP)
        Me.Controls.Add(Me.tosEditRow)
        Me.Controls.Add(Me.tosEditSearch)
        Me.Controls.Add(Me.tosFile)
        Me.Controls.Add(Me.stsMsg)
        Me.Controls.Add(Me.usrFlg)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(11, 49)
        Me.Name = "frmInput"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "家計簿編集画面"
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.tosFile.ResumeLayout(False)
        Me.tosFile.PerformLayout()
        Me.stsMsg.ResumeLayout(False)
        Me.stsMsg.PerformLayout()
        Me.tosEditSearch.ResumeLayout(False)
        Me.tosEditSearch.PerformLayout()
        Me.tosEditRow.ResumeLayout(False)
        Me.tosEditRow.PerformLayout()
        Me.tosEditCpP.ResumeLayout(False)
        Me.tosEditCpP.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tosFile As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbtnReload As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuEditSelAll As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents usrFlg As NewFlg.usrFlg
    Friend WithEvents stsMsg As System.Windows.Forms.StatusStrip
    Friend WithEvents tslMsg As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tssBlank As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslIME As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents timTask As System.Windows.Forms.Timer
    Friend WithEvents BottomToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents tosEditSearch As System.Windows.Forms.ToolStrip
    Friend WithEvents tslSearch As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsTxtSearch As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tsbtnSeekUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnSeekDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents tosEditRow As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbtnRowAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnRowDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuEditDelRow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsSepRowDummy As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tstxtRowAddNum As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tslblRowAdd As System.Windows.Forms.ToolStripLabel
    Friend WithEvents mnuEditAddRowLast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditRowJump As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditRedo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditDum As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tosEditCpP As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbtnEditCut As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnEditCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnEditPaste As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsSepEditCpP As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbtnEditUndo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnEditRedo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnSave As System.Windows.Forms.ToolStripButton
#End Region
End Class
