<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSum
#Region "Windows フォーム デザイナで必要"
    
	Inherits System.Windows.Forms.Form
		
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents usrFlg As NewFlg.usrFlg
Public WithEvents txtSumType As System.Windows.Forms.TextBox
Public WithEvents cmdSumCng As System.Windows.Forms.Button
Public WithEvents cmdTypeCng As System.Windows.Forms.Button
Public WithEvents CmdRangeCng As System.Windows.Forms.Button
Public WithEvents lstType As System.Windows.Forms.ListBox
Public WithEvents txtRng As System.Windows.Forms.TextBox
Public WithEvents txtCond As System.Windows.Forms.TextBox
Public WithEvents cmdTemp As System.Windows.Forms.Button
Public WithEvents cmdStart As System.Windows.Forms.Button
Public WithEvents lblTypes As System.Windows.Forms.Label
Public WithEvents lblRange As System.Windows.Forms.Label
Public WithEvents lblSumType As System.Windows.Forms.Label
Public WithEvents Command5 As System.Windows.Forms.Button
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtSumType = New System.Windows.Forms.TextBox
        Me.txtRng = New System.Windows.Forms.TextBox
        Me.lblTypes = New System.Windows.Forms.Label
        Me.lblRange = New System.Windows.Forms.Label
        Me.lblSumType = New System.Windows.Forms.Label
        Me.cmdSumCng = New System.Windows.Forms.Button
        Me.cmdTypeCng = New System.Windows.Forms.Button
        Me.CmdRangeCng = New System.Windows.Forms.Button
        Me.lstType = New System.Windows.Forms.ListBox
        Me.txtCond = New System.Windows.Forms.TextBox
        Me.cmdTemp = New System.Windows.Forms.Button
        Me.cmdStart = New System.Windows.Forms.Button
        Me.Command5 = New System.Windows.Forms.Button
        Me.cmdViewCng = New System.Windows.Forms.Button
        Me.usrFlg = New NewFlg.usrFlg
        Me.pnlGraph = New System.Windows.Forms.Panel
        Me.cmdZoomOut = New System.Windows.Forms.Button
        Me.cmdZoomIn = New System.Windows.Forms.Button
        Me.picGraph = New System.Windows.Forms.PictureBox
        Me.timGraphDraw = New System.Windows.Forms.Timer(Me.components)
        Me.cmdSort = New System.Windows.Forms.Button
        Me.mnuBase = New System.Windows.Forms.MenuStrip
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditPaste = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditCut = New System.Windows.Forms.ToolStripMenuItem
        Me.pnlGraph.SuspendLayout()
        CType(Me.picGraph, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuBase.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtSumType
        '
        Me.txtSumType.AcceptsReturn = True
        Me.txtSumType.BackColor = System.Drawing.SystemColors.Window
        Me.txtSumType.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSumType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSumType.Location = New System.Drawing.Point(404, 100)
        Me.txtSumType.MaxLength = 0
        Me.txtSumType.Name = "txtSumType"
        Me.txtSumType.ReadOnly = True
        Me.txtSumType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSumType.Size = New System.Drawing.Size(117, 19)
        Me.txtSumType.TabIndex = 5
        Me.txtSumType.Text = "Text2"
        Me.ToolTip1.SetToolTip(Me.txtSumType, "集計する項目(金額など)を選択します。")
        '
        'txtRng
        '
        Me.txtRng.AcceptsReturn = True
        Me.txtRng.BackColor = System.Drawing.SystemColors.Window
        Me.txtRng.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRng.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRng.Location = New System.Drawing.Point(124, 4)
        Me.txtRng.MaxLength = 0
        Me.txtRng.Multiline = True
        Me.txtRng.Name = "txtRng"
        Me.txtRng.ReadOnly = True
        Me.txtRng.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRng.Size = New System.Drawing.Size(313, 85)
        Me.txtRng.TabIndex = 0
        Me.txtRng.Text = "txtRng"
        Me.ToolTip1.SetToolTip(Me.txtRng, "指定条件に当てはまるデータの範囲で合計を出します。")
        '
        'lblTypes
        '
        Me.lblTypes.BackColor = System.Drawing.Color.Transparent
        Me.lblTypes.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTypes.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTypes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTypes.Location = New System.Drawing.Point(12, 100)
        Me.lblTypes.Name = "lblTypes"
        Me.lblTypes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTypes.Size = New System.Drawing.Size(101, 37)
        Me.lblTypes.TabIndex = 3
        Me.lblTypes.Text = "分類して表示する項目の指定"
        Me.ToolTip1.SetToolTip(Me.lblTypes, "項目毎の詳細な合計を求めたい場合、どの項目を表示するかを指定します。")
        '
        'lblRange
        '
        Me.lblRange.BackColor = System.Drawing.Color.Transparent
        Me.lblRange.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRange.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRange.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRange.Location = New System.Drawing.Point(12, 12)
        Me.lblRange.Name = "lblRange"
        Me.lblRange.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRange.Size = New System.Drawing.Size(81, 37)
        Me.lblRange.TabIndex = 1
        Me.lblRange.Text = "集計の範囲指定"
        Me.ToolTip1.SetToolTip(Me.lblRange, "指定条件に当てはまるデータの範囲で合計を出します。")
        '
        'lblSumType
        '
        Me.lblSumType.BackColor = System.Drawing.Color.Transparent
        Me.lblSumType.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSumType.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSumType.Location = New System.Drawing.Point(300, 104)
        Me.lblSumType.Name = "lblSumType"
        Me.lblSumType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSumType.Size = New System.Drawing.Size(97, 21)
        Me.lblSumType.TabIndex = 0
        Me.lblSumType.Text = "集計対象の項目"
        Me.ToolTip1.SetToolTip(Me.lblSumType, "集計する項目(金額など)を選択します。")
        '
        'cmdSumCng
        '
        Me.cmdSumCng.BackColor = System.Drawing.Color.Transparent
        Me.cmdSumCng.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSumCng.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSumCng.Location = New System.Drawing.Point(527, 95)
        Me.cmdSumCng.Name = "cmdSumCng"
        Me.cmdSumCng.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSumCng.Size = New System.Drawing.Size(37, 29)
        Me.cmdSumCng.TabIndex = 6
        Me.cmdSumCng.Text = "変更"
        Me.cmdSumCng.UseVisualStyleBackColor = False
        '
        'cmdTypeCng
        '
        Me.cmdTypeCng.BackColor = System.Drawing.Color.Transparent
        Me.cmdTypeCng.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdTypeCng.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdTypeCng.Location = New System.Drawing.Point(256, 96)
        Me.cmdTypeCng.Name = "cmdTypeCng"
        Me.cmdTypeCng.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdTypeCng.Size = New System.Drawing.Size(29, 77)
        Me.cmdTypeCng.TabIndex = 4
        Me.cmdTypeCng.Text = "変更"
        Me.cmdTypeCng.UseVisualStyleBackColor = False
        '
        'CmdRangeCng
        '
        Me.CmdRangeCng.BackColor = System.Drawing.Color.Transparent
        Me.CmdRangeCng.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdRangeCng.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdRangeCng.Location = New System.Drawing.Point(436, 4)
        Me.CmdRangeCng.Name = "CmdRangeCng"
        Me.CmdRangeCng.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdRangeCng.Size = New System.Drawing.Size(25, 85)
        Me.CmdRangeCng.TabIndex = 1
        Me.CmdRangeCng.Text = "変更"
        Me.CmdRangeCng.UseVisualStyleBackColor = False
        '
        'lstType
        '
        Me.lstType.BackColor = System.Drawing.SystemColors.Window
        Me.lstType.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstType.ItemHeight = 12
        Me.lstType.Location = New System.Drawing.Point(124, 96)
        Me.lstType.Name = "lstType"
        Me.lstType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstType.Size = New System.Drawing.Size(133, 76)
        Me.lstType.TabIndex = 3
        '
        'txtCond
        '
        Me.txtCond.AcceptsReturn = True
        Me.txtCond.BackColor = System.Drawing.SystemColors.Window
        Me.txtCond.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCond.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCond.Location = New System.Drawing.Point(556, 130)
        Me.txtCond.MaxLength = 0
        Me.txtCond.Multiline = True
        Me.txtCond.Name = "txtCond"
        Me.txtCond.ReadOnly = True
        Me.txtCond.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCond.Size = New System.Drawing.Size(220, 79)
        Me.txtCond.TabIndex = 6
        Me.txtCond.Text = "Text1"
        Me.txtCond.Visible = False
        '
        'cmdTemp
        '
        Me.cmdTemp.BackColor = System.Drawing.Color.Transparent
        Me.cmdTemp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdTemp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdTemp.Location = New System.Drawing.Point(480, 4)
        Me.cmdTemp.Name = "cmdTemp"
        Me.cmdTemp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdTemp.Size = New System.Drawing.Size(90, 53)
        Me.cmdTemp.TabIndex = 10
        Me.cmdTemp.Text = "定番の合計方法をセット"
        Me.cmdTemp.UseVisualStyleBackColor = False
        '
        'cmdStart
        '
        Me.cmdStart.BackColor = System.Drawing.Color.Transparent
        Me.cmdStart.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStart.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStart.Location = New System.Drawing.Point(487, 149)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStart.Size = New System.Drawing.Size(83, 53)
        Me.cmdStart.TabIndex = 8
        Me.cmdStart.Text = "集計開始！"
        Me.cmdStart.UseVisualStyleBackColor = False
        '
        'Command5
        '
        Me.Command5.BackColor = System.Drawing.SystemColors.Control
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(14, 165)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(181, 37)
        Me.Command5.TabIndex = 5
        Me.Command5.Text = "集計対象となったデータを表示（ここまで作れないな）"
        Me.Command5.UseVisualStyleBackColor = False
        Me.Command5.Visible = False
        '
        'cmdViewCng
        '
        Me.cmdViewCng.BackColor = System.Drawing.Color.Transparent
        Me.cmdViewCng.Location = New System.Drawing.Point(403, 158)
        Me.cmdViewCng.Name = "cmdViewCng"
        Me.cmdViewCng.Size = New System.Drawing.Size(78, 36)
        Me.cmdViewCng.TabIndex = 11
        Me.cmdViewCng.Text = "グラフ表示"
        Me.cmdViewCng.UseVisualStyleBackColor = False
        '
        'usrFlg
        '
        Me.usrFlg.Col = 0
        Me.usrFlg.FixedCols = CType(0, Long)
        Me.usrFlg.FixedRows = CType(0, Short)
        Me.usrFlg.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.usrFlg.InputColsNum = 0
        Me.usrFlg.IsCellsChanged = False
        Me.usrFlg.Location = New System.Drawing.Point(14, 215)
        Me.usrFlg.MaxCol = 7
        Me.usrFlg.MaxRow = 5
        Me.usrFlg.Name = "usrFlg"
        Me.usrFlg.Redraw = True
        Me.usrFlg.Row = 0
        Me.usrFlg.Set_DelegateColChanged = Nothing
        Me.usrFlg.Size = New System.Drawing.Size(556, 111)
        Me.usrFlg.SortCmpFunc = Nothing
        Me.usrFlg.TabIndex = 9
        Me.usrFlg.TopCol = 0
        Me.usrFlg.TopRow = 0
        '
        'pnlGraph
        '
        Me.pnlGraph.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlGraph.Controls.Add(Me.cmdZoomOut)
        Me.pnlGraph.Controls.Add(Me.cmdZoomIn)
        Me.pnlGraph.Controls.Add(Me.picGraph)
        Me.pnlGraph.Location = New System.Drawing.Point(218, 185)
        Me.pnlGraph.Name = "pnlGraph"
        Me.pnlGraph.Size = New System.Drawing.Size(346, 82)
        Me.pnlGraph.TabIndex = 21
        '
        'cmdZoomOut
        '
        Me.cmdZoomOut.Location = New System.Drawing.Point(3, 33)
        Me.cmdZoomOut.Name = "cmdZoomOut"
        Me.cmdZoomOut.Size = New System.Drawing.Size(29, 28)
        Me.cmdZoomOut.TabIndex = 24
        Me.cmdZoomOut.Text = "-"
        Me.cmdZoomOut.UseVisualStyleBackColor = True
        '
        'cmdZoomIn
        '
        Me.cmdZoomIn.Location = New System.Drawing.Point(3, 3)
        Me.cmdZoomIn.Name = "cmdZoomIn"
        Me.cmdZoomIn.Size = New System.Drawing.Size(29, 28)
        Me.cmdZoomIn.TabIndex = 23
        Me.cmdZoomIn.Text = "+"
        Me.cmdZoomIn.UseVisualStyleBackColor = True
        '
        'picGraph
        '
        Me.picGraph.BackColor = System.Drawing.Color.White
        Me.picGraph.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picGraph.Location = New System.Drawing.Point(24, 21)
        Me.picGraph.Name = "picGraph"
        Me.picGraph.Size = New System.Drawing.Size(315, 71)
        Me.picGraph.TabIndex = 21
        Me.picGraph.TabStop = False
        '
        'timGraphDraw
        '
        '
        'cmdSort
        '
        Me.cmdSort.BackColor = System.Drawing.Color.Transparent
        Me.cmdSort.Location = New System.Drawing.Point(323, 158)
        Me.cmdSort.Name = "cmdSort"
        Me.cmdSort.Size = New System.Drawing.Size(74, 35)
        Me.cmdSort.TabIndex = 22
        Me.cmdSort.Text = "指定列でソート"
        Me.cmdSort.UseVisualStyleBackColor = False
        '
        'mnuBase
        '
        Me.mnuBase.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEdit})
        Me.mnuBase.Location = New System.Drawing.Point(0, 0)
        Me.mnuBase.Name = "mnuBase"
        Me.mnuBase.Size = New System.Drawing.Size(593, 24)
        Me.mnuBase.TabIndex = 23
        Me.mnuBase.Text = "MenuStrip1"
        Me.mnuBase.Visible = False
        '
        'mnuEdit
        '
        Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditCopy, Me.mnuEditPaste, Me.mnuEditCut})
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(41, 20)
        Me.mnuEdit.Text = "編集"
        '
        'mnuEditCopy
        '
        Me.mnuEditCopy.Name = "mnuEditCopy"
        Me.mnuEditCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuEditCopy.Size = New System.Drawing.Size(150, 22)
        Me.mnuEditCopy.Text = "コピー"
        '
        'mnuEditPaste
        '
        Me.mnuEditPaste.Name = "mnuEditPaste"
        Me.mnuEditPaste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.mnuEditPaste.Size = New System.Drawing.Size(150, 22)
        Me.mnuEditPaste.Text = "貼り付け"
        '
        'mnuEditCut
        '
        Me.mnuEditCut.Name = "mnuEditCut"
        Me.mnuEditCut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.mnuEditCut.Size = New System.Drawing.Size(150, 22)
        Me.mnuEditCut.Text = "切り取り"
        '
        'frmSum
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(596, 340)
        Me.Controls.Add(Me.pnlGraph)
        Me.Controls.Add(Me.cmdSort)
        Me.Controls.Add(Me.cmdViewCng)
        Me.Controls.Add(Me.usrFlg)
        Me.Controls.Add(Me.txtSumType)
        Me.Controls.Add(Me.cmdSumCng)
        Me.Controls.Add(Me.cmdTypeCng)
        Me.Controls.Add(Me.CmdRangeCng)
        Me.Controls.Add(Me.lstType)
        Me.Controls.Add(Me.txtRng)
        Me.Controls.Add(Me.txtCond)
        Me.Controls.Add(Me.Command5)
        Me.Controls.Add(Me.cmdTemp)
        Me.Controls.Add(Me.cmdStart)
        Me.Controls.Add(Me.lblTypes)
        Me.Controls.Add(Me.lblRange)
        Me.Controls.Add(Me.lblSumType)
        Me.Controls.Add(Me.mnuBase)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MainMenuStrip = Me.mnuBase
        Me.Name = "frmSum"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "集計データの選択(xxxテーブル)"
        Me.pnlGraph.ResumeLayout(False)
        CType(Me.picGraph, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuBase.ResumeLayout(False)
        Me.mnuBase.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

	End Sub
	
#End Region 
Friend WithEvents cmdViewCng As System.Windows.Forms.Button
Friend WithEvents pnlGraph As System.Windows.Forms.Panel
Friend WithEvents picGraph As System.Windows.Forms.PictureBox
Friend WithEvents timGraphDraw As System.Windows.Forms.Timer
Friend WithEvents cmdSort As System.Windows.Forms.Button
Friend WithEvents cmdZoomIn As System.Windows.Forms.Button
Friend WithEvents cmdZoomOut As System.Windows.Forms.Button
    Friend WithEvents mnuBase As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditCut As System.Windows.Forms.ToolStripMenuItem
End Class
