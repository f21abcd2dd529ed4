<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDBETbl
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDBETbl))
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.tosTblName = New System.Windows.Forms.ToolStrip()
        Me.tsLblTblName = New System.Windows.Forms.ToolStripLabel()
        Me.tssepTblName = New System.Windows.Forms.ToolStripSeparator()
        Me.tsTxtTableNameJP = New System.Windows.Forms.ToolStripTextBox()
        Me.tsLblTblName2 = New System.Windows.Forms.ToolStripLabel()
        Me.tssepTblName_2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tstxtTableName = New System.Windows.Forms.ToolStripTextBox()
        Me.tsLblTblName3 = New System.Windows.Forms.ToolStripLabel()
        Me.tosColName = New System.Windows.Forms.ToolStrip()
        Me.tslblColName1 = New System.Windows.Forms.ToolStripLabel()
        Me.tssepColName = New System.Windows.Forms.ToolStripSeparator()
        Me.tstxtColNameJP = New System.Windows.Forms.ToolStripTextBox()
        Me.tslblColName1_1 = New System.Windows.Forms.ToolStripLabel()
        Me.tssepColName_2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tstxtColName = New System.Windows.Forms.ToolStripTextBox()
        Me.tslblColName1_2 = New System.Windows.Forms.ToolStripLabel()
        Me.tosToolBar = New System.Windows.Forms.ToolStripContainer()
        Me.tosColEdit = New System.Windows.Forms.ToolStrip()
        Me.tslblColEdit = New System.Windows.Forms.ToolStripLabel()
        Me.tssepColEdit_1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tslblColEdit_2 = New System.Windows.Forms.ToolStripLabel()
        Me.tscmdColEditL = New System.Windows.Forms.ToolStripButton()
        Me.tscmdColEditR = New System.Windows.Forms.ToolStripButton()
        Me.tssepColEdit_2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdColEditAdd = New System.Windows.Forms.ToolStripButton()
        Me.tscmdColEditDel = New System.Windows.Forms.ToolStripButton()
        Me.tosColType = New System.Windows.Forms.ToolStrip()
        Me.tslblColType1 = New System.Windows.Forms.ToolStripLabel()
        Me.tssepColType = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmbColType = New System.Windows.Forms.ToolStripComboBox()
        Me.tssepColType_2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tslblColTypeSize = New System.Windows.Forms.ToolStripLabel()
        Me.tstxtColTypeSize = New System.Windows.Forms.ToolStripTextBox()
        Me.tslblColType3 = New System.Windows.Forms.ToolStripLabel()
        Me.tosCol1 = New System.Windows.Forms.ToolStrip()
        Me.tslblCol1 = New System.Windows.Forms.ToolStripLabel()
        Me.tssepCol1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tslblCol1Visible = New System.Windows.Forms.ToolStripLabel()
        Me.tsdrdCol1Visible = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsmnuCol1Visible_show = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmnuCol1Visible_shadow = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssepCol1_2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tslblCol1InputAdd = New System.Windows.Forms.ToolStripLabel()
        Me.tsdrdCol1InputAdd = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsmnuCol1InputAdd_on = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmnuCol1InputAdd_off = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssepCol1_3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tslblCol1Null = New System.Windows.Forms.ToolStripLabel()
        Me.tsdrdCol1Null = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsmnuCol1Null_permit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmnuCol1Null_ng = New System.Windows.Forms.ToolStripMenuItem()
        Me.tosCol2 = New System.Windows.Forms.ToolStrip()
        Me.tslblCol2 = New System.Windows.Forms.ToolStripLabel()
        Me.tssepCol2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tslblCol2PrimaryKey = New System.Windows.Forms.ToolStripLabel()
        Me.tsdrdCol2PrimaryKey = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsmnuCol2PrimaryKey_on = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmnuCol2PrimaryKey_off = New System.Windows.Forms.ToolStripMenuItem()
        Me.tosCol3 = New System.Windows.Forms.ToolStrip()
        Me.tslblCol3 = New System.Windows.Forms.ToolStripLabel()
        Me.tssepCol3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tslblCol3Unique = New System.Windows.Forms.ToolStripLabel()
        Me.tsdrdCol3Unique = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsmnuCol3Unique_off = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmnuCol3Unique_on = New System.Windows.Forms.ToolStripMenuItem()
        Me.tosColFr1 = New System.Windows.Forms.ToolStrip()
        Me.tslblColFr1 = New System.Windows.Forms.ToolStripLabel()
        Me.tssepColFr1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tslblColFr1TblName = New System.Windows.Forms.ToolStripLabel()
        Me.tscmbColFr1TblName = New System.Windows.Forms.ToolStripComboBox()
        Me.tssepColFr1_2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tslblColFr1Key = New System.Windows.Forms.ToolStripLabel()
        Me.tscmbColFr1Key = New System.Windows.Forms.ToolStripComboBox()
        Me.tosColFr2 = New System.Windows.Forms.ToolStrip()
        Me.tslblColFr2 = New System.Windows.Forms.ToolStripLabel()
        Me.tssepColFr2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tslblColFr2DispColName = New System.Windows.Forms.ToolStripLabel()
        Me.tscmbColFr2DispColName = New System.Windows.Forms.ToolStripComboBox()
        Me.dgvPreview = New System.Windows.Forms.DataGridView()
        Me.lblGridExplain_1 = New System.Windows.Forms.Label()
        Me.lblGridExplain_2 = New System.Windows.Forms.Label()
        Me.stsBase = New System.Windows.Forms.StatusStrip()
        Me.tslMsg = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tosTblName.SuspendLayout()
        Me.tosColName.SuspendLayout()
        Me.tosToolBar.TopToolStripPanel.SuspendLayout()
        Me.tosToolBar.SuspendLayout()
        Me.tosColEdit.SuspendLayout()
        Me.tosColType.SuspendLayout()
        Me.tosCol1.SuspendLayout()
        Me.tosCol2.SuspendLayout()
        Me.tosCol3.SuspendLayout()
        Me.tosColFr1.SuspendLayout()
        Me.tosColFr2.SuspendLayout()
        CType(Me.dgvPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.stsBase.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.Color.Transparent
        Me.cmdClose.Location = New System.Drawing.Point(504, 421)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(87, 30)
        Me.cmdClose.TabIndex = 31
        Me.cmdClose.Text = "閉じる"
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'tosTblName
        '
        Me.tosTblName.AutoSize = False
        Me.tosTblName.BackColor = System.Drawing.Color.Transparent
        Me.tosTblName.Dock = System.Windows.Forms.DockStyle.None
        Me.tosTblName.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsLblTblName, Me.tssepTblName, Me.tsTxtTableNameJP, Me.tsLblTblName2, Me.tssepTblName_2, Me.tstxtTableName, Me.tsLblTblName3})
        Me.tosTblName.Location = New System.Drawing.Point(3, 0)
        Me.tosTblName.MinimumSize = New System.Drawing.Size(500, 40)
        Me.tosTblName.Name = "tosTblName"
        Me.tosTblName.Size = New System.Drawing.Size(500, 40)
        Me.tosTblName.TabIndex = 39
        Me.tosTblName.Text = "ToolStrip3"
        '
        'tsLblTblName
        '
        Me.tsLblTblName.Name = "tsLblTblName"
        Me.tsLblTblName.Size = New System.Drawing.Size(55, 37)
        Me.tsLblTblName.Text = "テーブル名"
        '
        'tssepTblName
        '
        Me.tssepTblName.Name = "tssepTblName"
        Me.tssepTblName.Size = New System.Drawing.Size(6, 40)
        '
        'tsTxtTableNameJP
        '
        Me.tsTxtTableNameJP.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.tsTxtTableNameJP.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.HistoryList
        Me.tsTxtTableNameJP.AutoSize = False
        Me.tsTxtTableNameJP.Name = "tsTxtTableNameJP"
        Me.tsTxtTableNameJP.Size = New System.Drawing.Size(150, 25)
        '
        'tsLblTblName2
        '
        Me.tsLblTblName2.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tsLblTblName2.Name = "tsLblTblName2"
        Me.tsLblTblName2.Size = New System.Drawing.Size(44, 37)
        Me.tsLblTblName2.Text = "(表示用)"
        '
        'tssepTblName_2
        '
        Me.tssepTblName_2.Name = "tssepTblName_2"
        Me.tssepTblName_2.Size = New System.Drawing.Size(6, 40)
        '
        'tstxtTableName
        '
        Me.tstxtTableName.Name = "tstxtTableName"
        Me.tstxtTableName.Size = New System.Drawing.Size(100, 40)
        '
        'tsLblTblName3
        '
        Me.tsLblTblName3.Font = New System.Drawing.Font("MS UI Gothic", 8.0!)
        Me.tsLblTblName3.Name = "tsLblTblName3"
        Me.tsLblTblName3.Size = New System.Drawing.Size(36, 37)
        Me.tsLblTblName3.Text = "(DB上)"
        '
        'tosColName
        '
        Me.tosColName.AutoSize = False
        Me.tosColName.Dock = System.Windows.Forms.DockStyle.None
        Me.tosColName.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblColName1, Me.tssepColName, Me.tstxtColNameJP, Me.tslblColName1_1, Me.tssepColName_2, Me.tstxtColName, Me.tslblColName1_2})
        Me.tosColName.Location = New System.Drawing.Point(3, 80)
        Me.tosColName.MinimumSize = New System.Drawing.Size(595, 0)
        Me.tosColName.Name = "tosColName"
        Me.tosColName.Size = New System.Drawing.Size(595, 25)
        Me.tosColName.TabIndex = 40
        Me.tosColName.Text = "ToolStrip4"
        '
        'tslblColName1
        '
        Me.tslblColName1.AutoSize = False
        Me.tslblColName1.Name = "tslblColName1"
        Me.tslblColName1.Size = New System.Drawing.Size(110, 22)
        Me.tslblColName1.Text = "保存項目の名前"
        '
        'tssepColName
        '
        Me.tssepColName.Name = "tssepColName"
        Me.tssepColName.Size = New System.Drawing.Size(6, 25)
        '
        'tstxtColNameJP
        '
        Me.tstxtColNameJP.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.tstxtColNameJP.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.HistoryList
        Me.tstxtColNameJP.AutoSize = False
        Me.tstxtColNameJP.Name = "tstxtColNameJP"
        Me.tstxtColNameJP.Size = New System.Drawing.Size(150, 25)
        '
        'tslblColName1_1
        '
        Me.tslblColName1_1.Font = New System.Drawing.Font("MS UI Gothic", 8.0!)
        Me.tslblColName1_1.Name = "tslblColName1_1"
        Me.tslblColName1_1.Size = New System.Drawing.Size(44, 22)
        Me.tslblColName1_1.Text = "(表示用)"
        '
        'tssepColName_2
        '
        Me.tssepColName_2.Name = "tssepColName_2"
        Me.tssepColName_2.Size = New System.Drawing.Size(6, 25)
        '
        'tstxtColName
        '
        Me.tstxtColName.Name = "tstxtColName"
        Me.tstxtColName.Size = New System.Drawing.Size(100, 25)
        '
        'tslblColName1_2
        '
        Me.tslblColName1_2.Font = New System.Drawing.Font("MS UI Gothic", 8.0!)
        Me.tslblColName1_2.Name = "tslblColName1_2"
        Me.tslblColName1_2.Size = New System.Drawing.Size(36, 22)
        Me.tslblColName1_2.Text = "(DB上)"
        '
        'tosToolBar
        '
        '
        'tosToolBar.BottomToolStripPanel
        '
        Me.tosToolBar.BottomToolStripPanelVisible = False
        '
        'tosToolBar.ContentPanel
        '
        Me.tosToolBar.ContentPanel.AutoScroll = True
        Me.tosToolBar.ContentPanel.Size = New System.Drawing.Size(607, 0)
        Me.tosToolBar.ContentPanel.Visible = False
        Me.tosToolBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.tosToolBar.LeftToolStripPanelVisible = False
        Me.tosToolBar.Location = New System.Drawing.Point(0, 0)
        Me.tosToolBar.Name = "tosToolBar"
        Me.tosToolBar.RightToolStripPanelVisible = False
        Me.tosToolBar.Size = New System.Drawing.Size(607, 260)
        Me.tosToolBar.TabIndex = 41
        Me.tosToolBar.Text = "ToolStripContainer1"
        '
        'tosToolBar.TopToolStripPanel
        '
        Me.tosToolBar.TopToolStripPanel.Controls.Add(Me.tosTblName)
        Me.tosToolBar.TopToolStripPanel.Controls.Add(Me.tosColEdit)
        Me.tosToolBar.TopToolStripPanel.Controls.Add(Me.tosColName)
        Me.tosToolBar.TopToolStripPanel.Controls.Add(Me.tosColType)
        Me.tosToolBar.TopToolStripPanel.Controls.Add(Me.tosCol1)
        Me.tosToolBar.TopToolStripPanel.Controls.Add(Me.tosCol2)
        Me.tosToolBar.TopToolStripPanel.Controls.Add(Me.tosCol3)
        Me.tosToolBar.TopToolStripPanel.Controls.Add(Me.tosColFr1)
        Me.tosToolBar.TopToolStripPanel.Controls.Add(Me.tosColFr2)
        Me.tosToolBar.TopToolStripPanel.MinimumSize = New System.Drawing.Size(0, 260)
        '
        'tosColEdit
        '
        Me.tosColEdit.AutoSize = False
        Me.tosColEdit.BackColor = System.Drawing.Color.Transparent
        Me.tosColEdit.Dock = System.Windows.Forms.DockStyle.None
        Me.tosColEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblColEdit, Me.tssepColEdit_1, Me.tslblColEdit_2, Me.tscmdColEditL, Me.tscmdColEditR, Me.tssepColEdit_2, Me.tscmdColEditAdd, Me.tscmdColEditDel})
        Me.tosColEdit.Location = New System.Drawing.Point(3, 40)
        Me.tosColEdit.MinimumSize = New System.Drawing.Size(450, 40)
        Me.tosColEdit.Name = "tosColEdit"
        Me.tosColEdit.Size = New System.Drawing.Size(450, 40)
        Me.tosColEdit.TabIndex = 47
        '
        'tslblColEdit
        '
        Me.tslblColEdit.AutoSize = False
        Me.tslblColEdit.Name = "tslblColEdit"
        Me.tslblColEdit.Size = New System.Drawing.Size(80, 22)
        Me.tslblColEdit.Text = "保存項目の編集"
        '
        'tssepColEdit_1
        '
        Me.tssepColEdit_1.Name = "tssepColEdit_1"
        Me.tssepColEdit_1.Size = New System.Drawing.Size(6, 40)
        '
        'tslblColEdit_2
        '
        Me.tslblColEdit_2.Name = "tslblColEdit_2"
        Me.tslblColEdit_2.Size = New System.Drawing.Size(86, 37)
        Me.tslblColEdit_2.Text = "表示位置を移動"
        '
        'tscmdColEditL
        '
        Me.tscmdColEditL.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tscmdColEditL.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdColEditL.Name = "tscmdColEditL"
        Me.tscmdColEditL.Size = New System.Drawing.Size(23, 37)
        Me.tscmdColEditL.Text = "ToolStripButton1"
        '
        'tscmdColEditR
        '
        Me.tscmdColEditR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tscmdColEditR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdColEditR.Name = "tscmdColEditR"
        Me.tscmdColEditR.Size = New System.Drawing.Size(23, 37)
        Me.tscmdColEditR.Text = "ToolStripButton2"
        '
        'tssepColEdit_2
        '
        Me.tssepColEdit_2.Name = "tssepColEdit_2"
        Me.tssepColEdit_2.Size = New System.Drawing.Size(6, 40)
        '
        'tscmdColEditAdd
        '
        Me.tscmdColEditAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tscmdColEditAdd.Image = CType(resources.GetObject("tscmdColEditAdd.Image"), System.Drawing.Image)
        Me.tscmdColEditAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdColEditAdd.Name = "tscmdColEditAdd"
        Me.tscmdColEditAdd.Size = New System.Drawing.Size(90, 37)
        Me.tscmdColEditAdd.Text = "保存項目を追加"
        '
        'tscmdColEditDel
        '
        Me.tscmdColEditDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tscmdColEditDel.Image = CType(resources.GetObject("tscmdColEditDel.Image"), System.Drawing.Image)
        Me.tscmdColEditDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdColEditDel.Name = "tscmdColEditDel"
        Me.tscmdColEditDel.Size = New System.Drawing.Size(90, 37)
        Me.tscmdColEditDel.Text = "保存項目を削除"
        '
        'tosColType
        '
        Me.tosColType.AutoSize = False
        Me.tosColType.Dock = System.Windows.Forms.DockStyle.None
        Me.tosColType.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblColType1, Me.tssepColType, Me.tscmbColType, Me.tssepColType_2, Me.tslblColTypeSize, Me.tstxtColTypeSize, Me.tslblColType3})
        Me.tosColType.Location = New System.Drawing.Point(3, 105)
        Me.tosColType.MinimumSize = New System.Drawing.Size(595, 0)
        Me.tosColType.Name = "tosColType"
        Me.tosColType.Size = New System.Drawing.Size(595, 25)
        Me.tosColType.TabIndex = 42
        '
        'tslblColType1
        '
        Me.tslblColType1.AutoSize = False
        Me.tslblColType1.Name = "tslblColType1"
        Me.tslblColType1.Size = New System.Drawing.Size(110, 22)
        Me.tslblColType1.Text = "保存項目のデータ型"
        '
        'tssepColType
        '
        Me.tssepColType.Name = "tssepColType"
        Me.tssepColType.Size = New System.Drawing.Size(6, 25)
        '
        'tscmbColType
        '
        Me.tscmbColType.Items.AddRange(New Object() {"数値型", "数値型(カンマ表示付き)", "文字型", "文字型(英数字のみ)", "日(1-31)", "月(1-12)"})
        Me.tscmbColType.Name = "tscmbColType"
        Me.tscmbColType.Size = New System.Drawing.Size(140, 25)
        Me.tscmbColType.Text = "文字型(日本語可)"
        '
        'tssepColType_2
        '
        Me.tssepColType_2.Name = "tssepColType_2"
        Me.tssepColType_2.Size = New System.Drawing.Size(6, 25)
        '
        'tslblColTypeSize
        '
        Me.tslblColTypeSize.Name = "tslblColTypeSize"
        Me.tslblColTypeSize.Size = New System.Drawing.Size(64, 22)
        Me.tslblColTypeSize.Text = "最大サイズ："
        '
        'tstxtColTypeSize
        '
        Me.tstxtColTypeSize.AutoSize = False
        Me.tstxtColTypeSize.Name = "tstxtColTypeSize"
        Me.tstxtColTypeSize.Size = New System.Drawing.Size(70, 25)
        '
        'tslblColType3
        '
        Me.tslblColType3.Name = "tslblColType3"
        Me.tslblColType3.Size = New System.Drawing.Size(29, 22)
        Me.tslblColType3.Text = "文字"
        '
        'tosCol1
        '
        Me.tosCol1.AutoSize = False
        Me.tosCol1.Dock = System.Windows.Forms.DockStyle.None
        Me.tosCol1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblCol1, Me.tssepCol1, Me.tslblCol1Visible, Me.tsdrdCol1Visible, Me.tssepCol1_2, Me.tslblCol1InputAdd, Me.tsdrdCol1InputAdd, Me.tssepCol1_3, Me.tslblCol1Null, Me.tsdrdCol1Null})
        Me.tosCol1.Location = New System.Drawing.Point(3, 130)
        Me.tosCol1.MinimumSize = New System.Drawing.Size(595, 0)
        Me.tosCol1.Name = "tosCol1"
        Me.tosCol1.Size = New System.Drawing.Size(595, 25)
        Me.tosCol1.TabIndex = 44
        '
        'tslblCol1
        '
        Me.tslblCol1.AutoSize = False
        Me.tslblCol1.Name = "tslblCol1"
        Me.tslblCol1.Size = New System.Drawing.Size(110, 22)
        Me.tslblCol1.Text = "保存項目の設定１"
        '
        'tssepCol1
        '
        Me.tssepCol1.Name = "tssepCol1"
        Me.tssepCol1.Size = New System.Drawing.Size(6, 25)
        '
        'tslblCol1Visible
        '
        Me.tslblCol1Visible.Name = "tslblCol1Visible"
        Me.tslblCol1Visible.Size = New System.Drawing.Size(53, 22)
        Me.tslblCol1Visible.Text = "可視状態"
        '
        'tsdrdCol1Visible
        '
        Me.tsdrdCol1Visible.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsdrdCol1Visible.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmnuCol1Visible_show, Me.tsmnuCol1Visible_shadow})
        Me.tsdrdCol1Visible.Image = CType(resources.GetObject("tsdrdCol1Visible.Image"), System.Drawing.Image)
        Me.tsdrdCol1Visible.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsdrdCol1Visible.Name = "tsdrdCol1Visible"
        Me.tsdrdCol1Visible.Size = New System.Drawing.Size(42, 22)
        Me.tsdrdCol1Visible.Text = "表示"
        '
        'tsmnuCol1Visible_show
        '
        Me.tsmnuCol1Visible_show.Name = "tsmnuCol1Visible_show"
        Me.tsmnuCol1Visible_show.Size = New System.Drawing.Size(94, 22)
        Me.tsmnuCol1Visible_show.Text = "表示"
        '
        'tsmnuCol1Visible_shadow
        '
        Me.tsmnuCol1Visible_shadow.Name = "tsmnuCol1Visible_shadow"
        Me.tsmnuCol1Visible_shadow.Size = New System.Drawing.Size(94, 22)
        Me.tsmnuCol1Visible_shadow.Text = "隠す"
        '
        'tssepCol1_2
        '
        Me.tssepCol1_2.Name = "tssepCol1_2"
        Me.tssepCol1_2.Size = New System.Drawing.Size(6, 25)
        '
        'tslblCol1InputAdd
        '
        Me.tslblCol1InputAdd.Name = "tslblCol1InputAdd"
        Me.tslblCol1InputAdd.Size = New System.Drawing.Size(83, 22)
        Me.tslblCol1InputAdd.Text = "自動入力補完："
        '
        'tsdrdCol1InputAdd
        '
        Me.tsdrdCol1InputAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsdrdCol1InputAdd.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmnuCol1InputAdd_on, Me.tsmnuCol1InputAdd_off})
        Me.tsdrdCol1InputAdd.Image = CType(resources.GetObject("tsdrdCol1InputAdd.Image"), System.Drawing.Image)
        Me.tsdrdCol1InputAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsdrdCol1InputAdd.Name = "tsdrdCol1InputAdd"
        Me.tsdrdCol1InputAdd.Size = New System.Drawing.Size(34, 22)
        Me.tsdrdCol1InputAdd.Text = "ON"
        '
        'tsmnuCol1InputAdd_on
        '
        Me.tsmnuCol1InputAdd_on.Name = "tsmnuCol1InputAdd_on"
        Me.tsmnuCol1InputAdd_on.Size = New System.Drawing.Size(92, 22)
        Me.tsmnuCol1InputAdd_on.Text = "ON"
        '
        'tsmnuCol1InputAdd_off
        '
        Me.tsmnuCol1InputAdd_off.Name = "tsmnuCol1InputAdd_off"
        Me.tsmnuCol1InputAdd_off.Size = New System.Drawing.Size(92, 22)
        Me.tsmnuCol1InputAdd_off.Text = "OFF"
        '
        'tssepCol1_3
        '
        Me.tssepCol1_3.Name = "tssepCol1_3"
        Me.tssepCol1_3.Size = New System.Drawing.Size(6, 25)
        '
        'tslblCol1Null
        '
        Me.tslblCol1Null.Name = "tslblCol1Null"
        Me.tslblCol1Null.Size = New System.Drawing.Size(87, 22)
        Me.tslblCol1Null.Text = "空白保存(Null)："
        '
        'tsdrdCol1Null
        '
        Me.tsdrdCol1Null.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsdrdCol1Null.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmnuCol1Null_permit, Me.tsmnuCol1Null_ng})
        Me.tsdrdCol1Null.Image = CType(resources.GetObject("tsdrdCol1Null.Image"), System.Drawing.Image)
        Me.tsdrdCol1Null.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsdrdCol1Null.Name = "tsdrdCol1Null"
        Me.tsdrdCol1Null.Size = New System.Drawing.Size(42, 22)
        Me.tsdrdCol1Null.Text = "許可"
        '
        'tsmnuCol1Null_permit
        '
        Me.tsmnuCol1Null_permit.Name = "tsmnuCol1Null_permit"
        Me.tsmnuCol1Null_permit.Size = New System.Drawing.Size(94, 22)
        Me.tsmnuCol1Null_permit.Text = "許可"
        '
        'tsmnuCol1Null_ng
        '
        Me.tsmnuCol1Null_ng.Name = "tsmnuCol1Null_ng"
        Me.tsmnuCol1Null_ng.Size = New System.Drawing.Size(94, 22)
        Me.tsmnuCol1Null_ng.Text = "禁止"
        '
        'tosCol2
        '
        Me.tosCol2.AutoSize = False
        Me.tosCol2.Dock = System.Windows.Forms.DockStyle.None
        Me.tosCol2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblCol2, Me.tssepCol2, Me.tslblCol2PrimaryKey, Me.tsdrdCol2PrimaryKey})
        Me.tosCol2.Location = New System.Drawing.Point(3, 155)
        Me.tosCol2.MinimumSize = New System.Drawing.Size(595, 0)
        Me.tosCol2.Name = "tosCol2"
        Me.tosCol2.Size = New System.Drawing.Size(595, 25)
        Me.tosCol2.TabIndex = 41
        '
        'tslblCol2
        '
        Me.tslblCol2.AutoSize = False
        Me.tslblCol2.Name = "tslblCol2"
        Me.tslblCol2.Size = New System.Drawing.Size(110, 22)
        Me.tslblCol2.Text = "保存項目の設定２"
        '
        'tssepCol2
        '
        Me.tssepCol2.Name = "tssepCol2"
        Me.tssepCol2.Size = New System.Drawing.Size(6, 25)
        '
        'tslblCol2PrimaryKey
        '
        Me.tslblCol2PrimaryKey.Name = "tslblCol2PrimaryKey"
        Me.tslblCol2PrimaryKey.Size = New System.Drawing.Size(268, 22)
        Me.tslblCol2PrimaryKey.Text = "他のデータとの区別用に使う(主キー,Primaryキー設定)："
        '
        'tsdrdCol2PrimaryKey
        '
        Me.tsdrdCol2PrimaryKey.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsdrdCol2PrimaryKey.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmnuCol2PrimaryKey_on, Me.tsmnuCol2PrimaryKey_off})
        Me.tsdrdCol2PrimaryKey.Image = CType(resources.GetObject("tsdrdCol2PrimaryKey.Image"), System.Drawing.Image)
        Me.tsdrdCol2PrimaryKey.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsdrdCol2PrimaryKey.Name = "tsdrdCol2PrimaryKey"
        Me.tsdrdCol2PrimaryKey.Size = New System.Drawing.Size(37, 22)
        Me.tsdrdCol2PrimaryKey.Text = "使う"
        '
        'tsmnuCol2PrimaryKey_on
        '
        Me.tsmnuCol2PrimaryKey_on.Name = "tsmnuCol2PrimaryKey_on"
        Me.tsmnuCol2PrimaryKey_on.Size = New System.Drawing.Size(112, 22)
        Me.tsmnuCol2PrimaryKey_on.Text = "使う"
        '
        'tsmnuCol2PrimaryKey_off
        '
        Me.tsmnuCol2PrimaryKey_off.Name = "tsmnuCol2PrimaryKey_off"
        Me.tsmnuCol2PrimaryKey_off.Size = New System.Drawing.Size(112, 22)
        Me.tsmnuCol2PrimaryKey_off.Text = "使わない"
        '
        'tosCol3
        '
        Me.tosCol3.AutoSize = False
        Me.tosCol3.Dock = System.Windows.Forms.DockStyle.None
        Me.tosCol3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblCol3, Me.tssepCol3, Me.tslblCol3Unique, Me.tsdrdCol3Unique})
        Me.tosCol3.Location = New System.Drawing.Point(3, 180)
        Me.tosCol3.MinimumSize = New System.Drawing.Size(595, 0)
        Me.tosCol3.Name = "tosCol3"
        Me.tosCol3.Size = New System.Drawing.Size(595, 25)
        Me.tosCol3.TabIndex = 43
        '
        'tslblCol3
        '
        Me.tslblCol3.AutoSize = False
        Me.tslblCol3.Name = "tslblCol3"
        Me.tslblCol3.Size = New System.Drawing.Size(110, 22)
        Me.tslblCol3.Text = "保存項目の設定３"
        '
        'tssepCol3
        '
        Me.tssepCol3.Name = "tssepCol3"
        Me.tssepCol3.Size = New System.Drawing.Size(6, 25)
        '
        'tslblCol3Unique
        '
        Me.tslblCol3Unique.Name = "tslblCol3Unique"
        Me.tslblCol3Unique.Size = New System.Drawing.Size(146, 22)
        Me.tslblCol3Unique.Text = "他のデータとの重複(Unique)："
        '
        'tsdrdCol3Unique
        '
        Me.tsdrdCol3Unique.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsdrdCol3Unique.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmnuCol3Unique_off, Me.tsmnuCol3Unique_on})
        Me.tsdrdCol3Unique.Image = CType(resources.GetObject("tsdrdCol3Unique.Image"), System.Drawing.Image)
        Me.tsdrdCol3Unique.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsdrdCol3Unique.Name = "tsdrdCol3Unique"
        Me.tsdrdCol3Unique.Size = New System.Drawing.Size(91, 22)
        Me.tsdrdCol3Unique.Text = "同じ値を認める"
        '
        'tsmnuCol3Unique_off
        '
        Me.tsmnuCol3Unique_off.Name = "tsmnuCol3Unique_off"
        Me.tsmnuCol3Unique_off.Size = New System.Drawing.Size(143, 22)
        Me.tsmnuCol3Unique_off.Text = "同じ値を認める"
        '
        'tsmnuCol3Unique_on
        '
        Me.tsmnuCol3Unique_on.Name = "tsmnuCol3Unique_on"
        Me.tsmnuCol3Unique_on.Size = New System.Drawing.Size(143, 22)
        Me.tsmnuCol3Unique_on.Text = "重複禁止"
        '
        'tosColFr1
        '
        Me.tosColFr1.AutoSize = False
        Me.tosColFr1.Dock = System.Windows.Forms.DockStyle.None
        Me.tosColFr1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblColFr1, Me.tssepColFr1, Me.tslblColFr1TblName, Me.tscmbColFr1TblName, Me.tssepColFr1_2, Me.tslblColFr1Key, Me.tscmbColFr1Key})
        Me.tosColFr1.Location = New System.Drawing.Point(3, 205)
        Me.tosColFr1.MinimumSize = New System.Drawing.Size(595, 0)
        Me.tosColFr1.Name = "tosColFr1"
        Me.tosColFr1.Size = New System.Drawing.Size(595, 25)
        Me.tosColFr1.TabIndex = 46
        '
        'tslblColFr1
        '
        Me.tslblColFr1.AutoSize = False
        Me.tslblColFr1.Name = "tslblColFr1"
        Me.tslblColFr1.Size = New System.Drawing.Size(110, 22)
        Me.tslblColFr1.Text = "外部参照１"
        '
        'tssepColFr1
        '
        Me.tssepColFr1.Name = "tssepColFr1"
        Me.tssepColFr1.Size = New System.Drawing.Size(6, 25)
        '
        'tslblColFr1TblName
        '
        Me.tslblColFr1TblName.Name = "tslblColFr1TblName"
        Me.tslblColFr1TblName.Size = New System.Drawing.Size(85, 22)
        Me.tslblColFr1TblName.Text = "参照先テーブル："
        '
        'tscmbColFr1TblName
        '
        Me.tscmbColFr1TblName.AutoSize = False
        Me.tscmbColFr1TblName.Name = "tscmbColFr1TblName"
        Me.tscmbColFr1TblName.Size = New System.Drawing.Size(130, 20)
        '
        'tssepColFr1_2
        '
        Me.tssepColFr1_2.Name = "tssepColFr1_2"
        Me.tssepColFr1_2.Size = New System.Drawing.Size(6, 25)
        '
        'tslblColFr1Key
        '
        Me.tslblColFr1Key.Name = "tslblColFr1Key"
        Me.tslblColFr1Key.Size = New System.Drawing.Size(74, 22)
        Me.tslblColFr1Key.Text = "参照するキー："
        '
        'tscmbColFr1Key
        '
        Me.tscmbColFr1Key.Name = "tscmbColFr1Key"
        Me.tscmbColFr1Key.Size = New System.Drawing.Size(140, 25)
        '
        'tosColFr2
        '
        Me.tosColFr2.AutoSize = False
        Me.tosColFr2.Dock = System.Windows.Forms.DockStyle.None
        Me.tosColFr2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblColFr2, Me.tssepColFr2, Me.tslblColFr2DispColName, Me.tscmbColFr2DispColName})
        Me.tosColFr2.Location = New System.Drawing.Point(3, 230)
        Me.tosColFr2.MinimumSize = New System.Drawing.Size(595, 0)
        Me.tosColFr2.Name = "tosColFr2"
        Me.tosColFr2.Size = New System.Drawing.Size(595, 25)
        Me.tosColFr2.TabIndex = 45
        '
        'tslblColFr2
        '
        Me.tslblColFr2.AutoSize = False
        Me.tslblColFr2.Name = "tslblColFr2"
        Me.tslblColFr2.Size = New System.Drawing.Size(110, 22)
        Me.tslblColFr2.Text = "外部参照２"
        '
        'tssepColFr2
        '
        Me.tssepColFr2.Name = "tssepColFr2"
        Me.tssepColFr2.Size = New System.Drawing.Size(6, 25)
        '
        'tslblColFr2DispColName
        '
        Me.tslblColFr2DispColName.Name = "tslblColFr2DispColName"
        Me.tslblColFr2DispColName.Size = New System.Drawing.Size(114, 22)
        Me.tslblColFr2DispColName.Text = "表示する外部項目名："
        '
        'tscmbColFr2DispColName
        '
        Me.tscmbColFr2DispColName.Name = "tscmbColFr2DispColName"
        Me.tscmbColFr2DispColName.Size = New System.Drawing.Size(130, 25)
        '
        'dgvPreview
        '
        Me.dgvPreview.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPreview.Location = New System.Drawing.Point(8, 297)
        Me.dgvPreview.Name = "dgvPreview"
        Me.dgvPreview.RowTemplate.Height = 21
        Me.dgvPreview.Size = New System.Drawing.Size(570, 115)
        Me.dgvPreview.TabIndex = 42
        '
        'lblGridExplain_1
        '
        Me.lblGridExplain_1.AutoSize = True
        Me.lblGridExplain_1.BackColor = System.Drawing.Color.Transparent
        Me.lblGridExplain_1.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGridExplain_1.Location = New System.Drawing.Point(9, 269)
        Me.lblGridExplain_1.Name = "lblGridExplain_1"
        Me.lblGridExplain_1.Size = New System.Drawing.Size(302, 21)
        Me.lblGridExplain_1.TabIndex = 43
        Me.lblGridExplain_1.Text = "現在のデータ編集画面 プレビュー"
        '
        'lblGridExplain_2
        '
        Me.lblGridExplain_2.AutoSize = True
        Me.lblGridExplain_2.BackColor = System.Drawing.Color.Transparent
        Me.lblGridExplain_2.Location = New System.Drawing.Point(324, 276)
        Me.lblGridExplain_2.Name = "lblGridExplain_2"
        Me.lblGridExplain_2.Size = New System.Drawing.Size(267, 12)
        Me.lblGridExplain_2.TabIndex = 44
        Me.lblGridExplain_2.Text = "マウスで下の列をクリックして、上で設定変更して下さい。"
        '
        'stsBase
        '
        Me.stsBase.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslMsg})
        Me.stsBase.Location = New System.Drawing.Point(0, 459)
        Me.stsBase.Name = "stsBase"
        Me.stsBase.Size = New System.Drawing.Size(607, 22)
        Me.stsBase.TabIndex = 45
        Me.stsBase.Text = "StatusStrip1"
        '
        'tslMsg
        '
        Me.tslMsg.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.tslMsg.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.tslMsg.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tslMsg.Name = "tslMsg"
        Me.tslMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tslMsg.Size = New System.Drawing.Size(592, 17)
        Me.tslMsg.Spring = True
        Me.tslMsg.Text = "メッセージ欄"
        Me.tslMsg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmDBETbl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(607, 481)
        Me.Controls.Add(Me.stsBase)
        Me.Controls.Add(Me.lblGridExplain_2)
        Me.Controls.Add(Me.lblGridExplain_1)
        Me.Controls.Add(Me.dgvPreview)
        Me.Controls.Add(Me.tosToolBar)
        Me.Controls.Add(Me.cmdClose)
        Me.Name = "frmDBETbl"
        Me.Text = "frmDBETbl"
        Me.tosTblName.ResumeLayout(False)
        Me.tosTblName.PerformLayout()
        Me.tosColName.ResumeLayout(False)
        Me.tosColName.PerformLayout()
        Me.tosToolBar.TopToolStripPanel.ResumeLayout(False)
        Me.tosToolBar.ResumeLayout(False)
        Me.tosToolBar.PerformLayout()
        Me.tosColEdit.ResumeLayout(False)
        Me.tosColEdit.PerformLayout()
        Me.tosColType.ResumeLayout(False)
        Me.tosColType.PerformLayout()
        Me.tosCol1.ResumeLayout(False)
        Me.tosCol1.PerformLayout()
        Me.tosCol2.ResumeLayout(False)
        Me.tosCol2.PerformLayout()
        Me.tosCol3.ResumeLayout(False)
        Me.tosCol3.PerformLayout()
        Me.tosColFr1.ResumeLayout(False)
        Me.tosColFr1.PerformLayout()
        Me.tosColFr2.ResumeLayout(False)
        Me.tosColFr2.PerformLayout()
        CType(Me.dgvPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.stsBase.ResumeLayout(False)
        Me.stsBase.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents tosTblName As System.Windows.Forms.ToolStrip
    Friend WithEvents tsLblTblName As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsTxtTableNameJP As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tssepTblName_2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsLblTblName2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tstxtTableName As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tosColName As System.Windows.Forms.ToolStrip
    Friend WithEvents tslblColName1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tstxtColNameJP As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tssepColName_2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tslblColName1_1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tstxtColName As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tosToolBar As System.Windows.Forms.ToolStripContainer
    Friend WithEvents tssepTblName As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsLblTblName3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tssepColName As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tslblColName1_2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tosCol2 As System.Windows.Forms.ToolStrip
    Friend WithEvents tslblCol2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tssepCol2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tosColType As System.Windows.Forms.ToolStrip
    Friend WithEvents tslblColType1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tssepColType As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tscmbColType As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tssepColType_2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tslblColTypeSize As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tstxtColTypeSize As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tslblColType3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tslblCol2PrimaryKey As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tosCol3 As System.Windows.Forms.ToolStrip
    Friend WithEvents tslblCol3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tssepCol3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tslblCol3Unique As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tosCol1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tslblCol1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tssepCol1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tslblCol1Visible As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tssepCol1_2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tslblCol1Null As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tosColFr2 As System.Windows.Forms.ToolStrip
    Friend WithEvents tslblColFr2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tssepColFr2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tslblColFr2DispColName As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tscmbColFr2DispColName As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tosColFr1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tslblColFr1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tssepColFr1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tslblColFr1TblName As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tscmbColFr1TblName As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tssepColFr1_2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tslblColFr1Key As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tscmbColFr1Key As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tosColEdit As System.Windows.Forms.ToolStrip
    Friend WithEvents tslblColEdit As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tssepColEdit_1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tscmdColEditL As System.Windows.Forms.ToolStripButton
    Friend WithEvents tslblColEdit_2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tscmdColEditR As System.Windows.Forms.ToolStripButton
    Friend WithEvents tssepColEdit_2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tscmdColEditAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdColEditDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsdrdCol1Null As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsmnuCol1Null_permit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmnuCol1Null_ng As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssepCol1_3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tslblCol1InputAdd As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsdrdCol1InputAdd As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsmnuCol1InputAdd_on As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmnuCol1InputAdd_off As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsdrdCol1Visible As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsmnuCol1Visible_show As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmnuCol1Visible_shadow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsdrdCol3Unique As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsdrdCol2PrimaryKey As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsmnuCol2PrimaryKey_on As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmnuCol2PrimaryKey_off As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmnuCol3Unique_off As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmnuCol3Unique_on As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dgvPreview As System.Windows.Forms.DataGridView
    Friend WithEvents lblGridExplain_1 As System.Windows.Forms.Label
    Friend WithEvents lblGridExplain_2 As System.Windows.Forms.Label
    Friend WithEvents stsBase As System.Windows.Forms.StatusStrip
    Friend WithEvents tslMsg As System.Windows.Forms.ToolStripStatusLabel
End Class
