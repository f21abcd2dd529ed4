<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDBEMain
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDBEMain))
        Me.mnuBase = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileSave = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileNone1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditUndo = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditRedo = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditNone1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuEditCut = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditPaste = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditNone2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuEditSelAll = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDispToolBar = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDispStaBar = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTool = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolOp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWin = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWinLap = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWinLR = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWinUpDown = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWinAlClose = New System.Windows.Forms.ToolStripMenuItem
        Me.stsMsg = New System.Windows.Forms.StatusStrip
        Me.stlMsg = New System.Windows.Forms.ToolStripStatusLabel
        Me.tltBaloon = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlButtons = New System.Windows.Forms.Panel
        Me.lblTitle = New System.Windows.Forms.Label
        Me.pnlTitle = New System.Windows.Forms.Panel
        Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdUpdate = New System.Windows.Forms.Button
        Me.cmdViewCngDb = New System.Windows.Forms.Button
        Me.lblDB = New System.Windows.Forms.Label
        Me.cmdViewCngTbl = New System.Windows.Forms.Button
        Me.grpTblEdit = New System.Windows.Forms.GroupBox
        Me.cmdTblDel = New System.Windows.Forms.Button
        Me.picTblDel = New System.Windows.Forms.PictureBox
        Me.cmdTblEdit = New System.Windows.Forms.Button
        Me.picTblEdit = New System.Windows.Forms.PictureBox
        Me.picTblAdd = New System.Windows.Forms.PictureBox
        Me.cmdTblAdd = New System.Windows.Forms.Button
        Me.splDB = New System.Windows.Forms.Splitter
        Me.splTbl = New System.Windows.Forms.Splitter
        Me.mnuBase.SuspendLayout()
        Me.stsMsg.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.grpTblEdit.SuspendLayout()
        CType(Me.picTblDel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTblEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTblAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuBase
        '
        Me.mnuBase.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuEdit, Me.mnuView, Me.mnuTool, Me.mnuWin})
        Me.mnuBase.Location = New System.Drawing.Point(0, 0)
        Me.mnuBase.MdiWindowListItem = Me.mnuWin
        Me.mnuBase.Name = "mnuBase"
        Me.mnuBase.Size = New System.Drawing.Size(632, 24)
        Me.mnuBase.TabIndex = 5
        Me.mnuBase.Text = "MenuStrip"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileOpen, Me.mnuFileSave, Me.mnuFileNone1, Me.mnuFileExit})
        Me.mnuFile.ImageTransparentColor = System.Drawing.SystemColors.ActiveBorder
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(66, 20)
        Me.mnuFile.Text = "ファイル(&F)"
        '
        'mnuFileOpen
        '
        Me.mnuFileOpen.Image = CType(resources.GetObject("mnuFileOpen.Image"), System.Drawing.Image)
        Me.mnuFileOpen.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuFileOpen.Name = "mnuFileOpen"
        Me.mnuFileOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnuFileOpen.Size = New System.Drawing.Size(146, 22)
        Me.mnuFileOpen.Text = "開く(&O)"
        '
        'mnuFileSave
        '
        Me.mnuFileSave.Image = CType(resources.GetObject("mnuFileSave.Image"), System.Drawing.Image)
        Me.mnuFileSave.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuFileSave.Name = "mnuFileSave"
        Me.mnuFileSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuFileSave.Size = New System.Drawing.Size(146, 22)
        Me.mnuFileSave.Text = "保存(&S)"
        '
        'mnuFileNone1
        '
        Me.mnuFileNone1.Name = "mnuFileNone1"
        Me.mnuFileNone1.Size = New System.Drawing.Size(143, 6)
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Name = "mnuFileExit"
        Me.mnuFileExit.Size = New System.Drawing.Size(146, 22)
        Me.mnuFileExit.Text = "終了(&X)"
        '
        'mnuEdit
        '
        Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditUndo, Me.mnuEditRedo, Me.mnuEditNone1, Me.mnuEditCut, Me.mnuEditCopy, Me.mnuEditPaste, Me.mnuEditNone2, Me.mnuEditSelAll})
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(56, 20)
        Me.mnuEdit.Text = "編集(&E)"
        '
        'mnuEditUndo
        '
        Me.mnuEditUndo.Image = CType(resources.GetObject("mnuEditUndo.Image"), System.Drawing.Image)
        Me.mnuEditUndo.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuEditUndo.Name = "mnuEditUndo"
        Me.mnuEditUndo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.mnuEditUndo.Size = New System.Drawing.Size(177, 22)
        Me.mnuEditUndo.Text = "元に戻す(&U)"
        '
        'mnuEditRedo
        '
        Me.mnuEditRedo.Image = CType(resources.GetObject("mnuEditRedo.Image"), System.Drawing.Image)
        Me.mnuEditRedo.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuEditRedo.Name = "mnuEditRedo"
        Me.mnuEditRedo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.mnuEditRedo.Size = New System.Drawing.Size(177, 22)
        Me.mnuEditRedo.Text = "やり直し(&R)"
        '
        'mnuEditNone1
        '
        Me.mnuEditNone1.Name = "mnuEditNone1"
        Me.mnuEditNone1.Size = New System.Drawing.Size(174, 6)
        '
        'mnuEditCut
        '
        Me.mnuEditCut.Image = CType(resources.GetObject("mnuEditCut.Image"), System.Drawing.Image)
        Me.mnuEditCut.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuEditCut.Name = "mnuEditCut"
        Me.mnuEditCut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.mnuEditCut.Size = New System.Drawing.Size(177, 22)
        Me.mnuEditCut.Text = "切り取り(&T)"
        '
        'mnuEditCopy
        '
        Me.mnuEditCopy.Image = CType(resources.GetObject("mnuEditCopy.Image"), System.Drawing.Image)
        Me.mnuEditCopy.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuEditCopy.Name = "mnuEditCopy"
        Me.mnuEditCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuEditCopy.Size = New System.Drawing.Size(177, 22)
        Me.mnuEditCopy.Text = "コピー(&C)"
        '
        'mnuEditPaste
        '
        Me.mnuEditPaste.Image = CType(resources.GetObject("mnuEditPaste.Image"), System.Drawing.Image)
        Me.mnuEditPaste.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuEditPaste.Name = "mnuEditPaste"
        Me.mnuEditPaste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.mnuEditPaste.Size = New System.Drawing.Size(177, 22)
        Me.mnuEditPaste.Text = "貼り付け(&P)"
        '
        'mnuEditNone2
        '
        Me.mnuEditNone2.Name = "mnuEditNone2"
        Me.mnuEditNone2.Size = New System.Drawing.Size(174, 6)
        '
        'mnuEditSelAll
        '
        Me.mnuEditSelAll.Name = "mnuEditSelAll"
        Me.mnuEditSelAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mnuEditSelAll.Size = New System.Drawing.Size(177, 22)
        Me.mnuEditSelAll.Text = "すべて選択(&A)"
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDispToolBar, Me.mnuDispStaBar})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(57, 20)
        Me.mnuView.Text = "表示(&V)"
        '
        'mnuDispToolBar
        '
        Me.mnuDispToolBar.Checked = True
        Me.mnuDispToolBar.CheckOnClick = True
        Me.mnuDispToolBar.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuDispToolBar.Name = "mnuDispToolBar"
        Me.mnuDispToolBar.Size = New System.Drawing.Size(154, 22)
        Me.mnuDispToolBar.Text = "ツール バー(&T)"
        '
        'mnuDispStaBar
        '
        Me.mnuDispStaBar.Checked = True
        Me.mnuDispStaBar.CheckOnClick = True
        Me.mnuDispStaBar.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuDispStaBar.Name = "mnuDispStaBar"
        Me.mnuDispStaBar.Size = New System.Drawing.Size(154, 22)
        Me.mnuDispStaBar.Text = "ステータス バー(&S)"
        '
        'mnuTool
        '
        Me.mnuTool.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolOp})
        Me.mnuTool.Name = "mnuTool"
        Me.mnuTool.Size = New System.Drawing.Size(61, 20)
        Me.mnuTool.Text = "ツール(&T)"
        '
        'mnuToolOp
        '
        Me.mnuToolOp.Name = "mnuToolOp"
        Me.mnuToolOp.Size = New System.Drawing.Size(129, 22)
        Me.mnuToolOp.Text = "オプション(&O)"
        '
        'mnuWin
        '
        Me.mnuWin.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWinLap, Me.mnuWinLR, Me.mnuWinUpDown, Me.mnuWinAlClose})
        Me.mnuWin.Name = "mnuWin"
        Me.mnuWin.Size = New System.Drawing.Size(60, 20)
        Me.mnuWin.Text = "ウィンドウ"
        '
        'mnuWinLap
        '
        Me.mnuWinLap.Name = "mnuWinLap"
        Me.mnuWinLap.Size = New System.Drawing.Size(174, 22)
        Me.mnuWinLap.Text = "重ねて表示(&C)"
        '
        'mnuWinLR
        '
        Me.mnuWinLR.Name = "mnuWinLR"
        Me.mnuWinLR.Size = New System.Drawing.Size(174, 22)
        Me.mnuWinLR.Text = "左右に並べて表示(&V)"
        '
        'mnuWinUpDown
        '
        Me.mnuWinUpDown.Name = "mnuWinUpDown"
        Me.mnuWinUpDown.Size = New System.Drawing.Size(174, 22)
        Me.mnuWinUpDown.Text = "上下に並べて表示(&H)"
        '
        'mnuWinAlClose
        '
        Me.mnuWinAlClose.Name = "mnuWinAlClose"
        Me.mnuWinAlClose.Size = New System.Drawing.Size(174, 22)
        Me.mnuWinAlClose.Text = "すべて閉じる(&L)"
        '
        'stsMsg
        '
        Me.stsMsg.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stlMsg})
        Me.stsMsg.Location = New System.Drawing.Point(0, 396)
        Me.stsMsg.Name = "stsMsg"
        Me.stsMsg.Size = New System.Drawing.Size(632, 22)
        Me.stsMsg.TabIndex = 7
        Me.stsMsg.Text = "StatusStrip"
        '
        'stlMsg
        '
        Me.stlMsg.Name = "stlMsg"
        Me.stlMsg.Size = New System.Drawing.Size(29, 17)
        Me.stlMsg.Text = "状態"
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.lblTitle)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlButtons.Location = New System.Drawing.Point(0, 24)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(632, 44)
        Me.pnlButtons.TabIndex = 9
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(10, 15)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(697, 16)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "データベースに保存する項目を変更します。 だっせーから作り直しだ、特にこの画面は。"
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.cmdExit)
        Me.pnlTitle.Controls.Add(Me.cmdUpdate)
        Me.pnlTitle.Controls.Add(Me.cmdViewCngDb)
        Me.pnlTitle.Controls.Add(Me.lblDB)
        Me.pnlTitle.Controls.Add(Me.cmdViewCngTbl)
        Me.pnlTitle.Controls.Add(Me.grpTblEdit)
        Me.pnlTitle.Controls.Add(Me.splDB)
        Me.pnlTitle.Controls.Add(Me.splTbl)
        Me.pnlTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitle.Location = New System.Drawing.Point(0, 68)
        Me.pnlTitle.Name = "pnlTitle"
        Me.pnlTitle.Size = New System.Drawing.Size(632, 195)
        Me.pnlTitle.TabIndex = 10
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(459, 132)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(107, 42)
        Me.cmdExit.TabIndex = 7
        Me.cmdExit.Text = "終了"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdUpdate.Location = New System.Drawing.Point(349, 132)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(104, 42)
        Me.cmdUpdate.TabIndex = 6
        Me.cmdUpdate.Text = "変更を反映する"
        Me.cmdUpdate.UseVisualStyleBackColor = True
        '
        'cmdViewCngDb
        '
        Me.cmdViewCngDb.Location = New System.Drawing.Point(534, 6)
        Me.cmdViewCngDb.Name = "cmdViewCngDb"
        Me.cmdViewCngDb.Size = New System.Drawing.Size(32, 25)
        Me.cmdViewCngDb.TabIndex = 5
        Me.cmdViewCngDb.Text = "<<<"
        Me.cmdViewCngDb.UseVisualStyleBackColor = True
        '
        'lblDB
        '
        Me.lblDB.AutoSize = True
        Me.lblDB.Font = New System.Drawing.Font("ＭＳ ゴシック", 15.0!, System.Drawing.FontStyle.Bold)
        Me.lblDB.Location = New System.Drawing.Point(265, 107)
        Me.lblDB.Name = "lblDB"
        Me.lblDB.Size = New System.Drawing.Size(177, 20)
        Me.lblDB.TabIndex = 4
        Me.lblDB.Text = "データーベースに"
        '
        'cmdViewCngTbl
        '
        Me.cmdViewCngTbl.Location = New System.Drawing.Point(174, 5)
        Me.cmdViewCngTbl.Name = "cmdViewCngTbl"
        Me.cmdViewCngTbl.Size = New System.Drawing.Size(32, 25)
        Me.cmdViewCngTbl.TabIndex = 3
        Me.cmdViewCngTbl.Text = "<<<"
        Me.cmdViewCngTbl.UseVisualStyleBackColor = True
        '
        'grpTblEdit
        '
        Me.grpTblEdit.BackColor = System.Drawing.SystemColors.Control
        Me.grpTblEdit.Controls.Add(Me.cmdTblDel)
        Me.grpTblEdit.Controls.Add(Me.picTblDel)
        Me.grpTblEdit.Controls.Add(Me.cmdTblEdit)
        Me.grpTblEdit.Controls.Add(Me.picTblEdit)
        Me.grpTblEdit.Controls.Add(Me.picTblAdd)
        Me.grpTblEdit.Controls.Add(Me.cmdTblAdd)
        Me.grpTblEdit.Location = New System.Drawing.Point(12, 27)
        Me.grpTblEdit.Name = "grpTblEdit"
        Me.grpTblEdit.Size = New System.Drawing.Size(198, 151)
        Me.grpTblEdit.TabIndex = 2
        Me.grpTblEdit.TabStop = False
        Me.grpTblEdit.Text = "テーブルを"
        '
        'cmdTblDel
        '
        Me.cmdTblDel.Location = New System.Drawing.Point(102, 109)
        Me.cmdTblDel.Name = "cmdTblDel"
        Me.cmdTblDel.Size = New System.Drawing.Size(73, 28)
        Me.cmdTblDel.TabIndex = 5
        Me.cmdTblDel.Text = "削除"
        Me.cmdTblDel.UseVisualStyleBackColor = True
        '
        'picTblDel
        '
        Me.picTblDel.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.picTblDel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picTblDel.Location = New System.Drawing.Point(11, 100)
        Me.picTblDel.Name = "picTblDel"
        Me.picTblDel.Size = New System.Drawing.Size(85, 38)
        Me.picTblDel.TabIndex = 4
        Me.picTblDel.TabStop = False
        '
        'cmdTblEdit
        '
        Me.cmdTblEdit.Location = New System.Drawing.Point(102, 61)
        Me.cmdTblEdit.Name = "cmdTblEdit"
        Me.cmdTblEdit.Size = New System.Drawing.Size(73, 28)
        Me.cmdTblEdit.TabIndex = 3
        Me.cmdTblEdit.Text = "編集"
        Me.cmdTblEdit.UseVisualStyleBackColor = True
        '
        'picTblEdit
        '
        Me.picTblEdit.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.picTblEdit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picTblEdit.Location = New System.Drawing.Point(11, 55)
        Me.picTblEdit.Name = "picTblEdit"
        Me.picTblEdit.Size = New System.Drawing.Size(85, 38)
        Me.picTblEdit.TabIndex = 2
        Me.picTblEdit.TabStop = False
        '
        'picTblAdd
        '
        Me.picTblAdd.BackColor = System.Drawing.SystemColors.Window
        Me.picTblAdd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picTblAdd.Location = New System.Drawing.Point(11, 17)
        Me.picTblAdd.Name = "picTblAdd"
        Me.picTblAdd.Size = New System.Drawing.Size(85, 33)
        Me.picTblAdd.TabIndex = 1
        Me.picTblAdd.TabStop = False
        '
        'cmdTblAdd
        '
        Me.cmdTblAdd.Location = New System.Drawing.Point(102, 17)
        Me.cmdTblAdd.Name = "cmdTblAdd"
        Me.cmdTblAdd.Size = New System.Drawing.Size(73, 28)
        Me.cmdTblAdd.TabIndex = 0
        Me.cmdTblAdd.Text = "追加"
        Me.cmdTblAdd.UseVisualStyleBackColor = True
        '
        'splDB
        '
        Me.splDB.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.splDB.Location = New System.Drawing.Point(227, 0)
        Me.splDB.Name = "splDB"
        Me.splDB.Size = New System.Drawing.Size(357, 195)
        Me.splDB.TabIndex = 1
        Me.splDB.TabStop = False
        '
        'splTbl
        '
        Me.splTbl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.splTbl.Location = New System.Drawing.Point(0, 0)
        Me.splTbl.Name = "splTbl"
        Me.splTbl.Size = New System.Drawing.Size(227, 195)
        Me.splTbl.TabIndex = 0
        Me.splTbl.TabStop = False
        '
        'frmDBEMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(632, 418)
        Me.Controls.Add(Me.pnlTitle)
        Me.Controls.Add(Me.pnlButtons)
        Me.Controls.Add(Me.mnuBase)
        Me.Controls.Add(Me.stsMsg)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.mnuBase
        Me.Name = "frmDBEMain"
        Me.Text = "保存項目の変更"
        Me.mnuBase.ResumeLayout(False)
        Me.mnuBase.PerformLayout()
        Me.stsMsg.ResumeLayout(False)
        Me.stsMsg.PerformLayout()
        Me.pnlButtons.ResumeLayout(False)
        Me.pnlButtons.PerformLayout()
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.grpTblEdit.ResumeLayout(False)
        CType(Me.picTblDel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTblEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTblAdd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuWinAlClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWinLap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWinLR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWinUpDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolOp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tltBaloon As System.Windows.Forms.ToolTip
    Friend WithEvents stlMsg As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stsMsg As System.Windows.Forms.StatusStrip
    Friend WithEvents mnuFileExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileNone1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBase As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditRedo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditNone1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditNone2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditSelAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDispToolBar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDispStaBar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTool As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pnlTitle As System.Windows.Forms.Panel
    Friend WithEvents splDB As System.Windows.Forms.Splitter
    Friend WithEvents splTbl As System.Windows.Forms.Splitter
    Friend WithEvents grpTblEdit As System.Windows.Forms.GroupBox
    Friend WithEvents cmdTblDel As System.Windows.Forms.Button
    Friend WithEvents picTblDel As System.Windows.Forms.PictureBox
    Friend WithEvents cmdTblEdit As System.Windows.Forms.Button
    Friend WithEvents picTblEdit As System.Windows.Forms.PictureBox
    Friend WithEvents picTblAdd As System.Windows.Forms.PictureBox
    Friend WithEvents cmdTblAdd As System.Windows.Forms.Button
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents cmdViewCngDb As System.Windows.Forms.Button
    Friend WithEvents lblDB As System.Windows.Forms.Label
    Friend WithEvents cmdViewCngTbl As System.Windows.Forms.Button
End Class
