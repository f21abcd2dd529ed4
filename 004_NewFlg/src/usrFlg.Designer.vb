<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrFlg
    Inherits System.Windows.Forms.ContainerControl

    'ContainerControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents dgvMain As DGViewEx
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents cmsPopup As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmRowAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmRowDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmNone As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmSelAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.txtFocus = New System.Windows.Forms.TextBox
        Me.cmsPopup = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmPaste = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmCut = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmClear = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmSelAll = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmNone = New System.Windows.Forms.ToolStripSeparator
        Me.tsmRowAdd = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmRowDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.dgvMain = New DGViewEx
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cmsPopup.SuspendLayout()
        CType(Me.dgvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtFocus
        '
        Me.txtFocus.AcceptsReturn = True
        Me.txtFocus.BackColor = System.Drawing.SystemColors.HighlightText
        Me.txtFocus.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFocus.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.0!)
        Me.txtFocus.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFocus.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtFocus.Location = New System.Drawing.Point(192, 128)
        Me.txtFocus.MaxLength = 0
        Me.txtFocus.Multiline = True
        Me.txtFocus.Name = "txtFocus"
        Me.txtFocus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFocus.Size = New System.Drawing.Size(89, 15)
        Me.txtFocus.TabIndex = 1
        Me.txtFocus.TabStop = False
        Me.txtFocus.Text = "txtfocus"
        '
        'cmsPopup
        '
        Me.cmsPopup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmCopy, Me.tsmPaste, Me.tsmCut, Me.tsmClear, Me.tsmSelAll, Me.tsmNone, Me.tsmRowAdd, Me.tsmRowDelete})
        Me.cmsPopup.Name = "cmsPopup"
        Me.cmsPopup.Size = New System.Drawing.Size(141, 164)
        '
        'tsmCopy
        '
        Me.tsmCopy.Name = "tsmCopy"
        Me.tsmCopy.Size = New System.Drawing.Size(140, 22)
        Me.tsmCopy.Text = "コピー(&C)"
        '
        'tsmPaste
        '
        Me.tsmPaste.Name = "tsmPaste"
        Me.tsmPaste.Size = New System.Drawing.Size(140, 22)
        Me.tsmPaste.Text = "貼り付け(&V)"
        '
        'tsmCut
        '
        Me.tsmCut.Name = "tsmCut"
        Me.tsmCut.Size = New System.Drawing.Size(140, 22)
        Me.tsmCut.Text = "切り取り(&X)"
        '
        'tsmClear
        '
        Me.tsmClear.Name = "tsmClear"
        Me.tsmClear.Size = New System.Drawing.Size(140, 22)
        Me.tsmClear.Text = "クリア(&E)"
        '
        'tsmSelAll
        '
        Me.tsmSelAll.Name = "tsmSelAll"
        Me.tsmSelAll.ShortcutKeyDisplayString = ""
        Me.tsmSelAll.Size = New System.Drawing.Size(140, 22)
        Me.tsmSelAll.Text = "全てを選択(&A)"
        '
        'tsmNone
        '
        Me.tsmNone.Name = "tsmNone"
        Me.tsmNone.Size = New System.Drawing.Size(137, 6)
        '
        'tsmRowAdd
        '
        Me.tsmRowAdd.Name = "tsmRowAdd"
        Me.tsmRowAdd.Size = New System.Drawing.Size(140, 22)
        Me.tsmRowAdd.Text = "行追加(&A)"
        '
        'tsmRowDelete
        '
        Me.tsmRowDelete.Name = "tsmRowDelete"
        Me.tsmRowDelete.Size = New System.Drawing.Size(140, 22)
        Me.tsmRowDelete.Text = "行削除(&D)"
        '
        'dgvMain
        '
        Me.dgvMain.AllowUserToAddRows = False
        Me.dgvMain.AllowUserToDeleteRows = False
        Me.dgvMain.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4})
        Me.dgvMain.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvMain.Location = New System.Drawing.Point(0, 0)
        Me.dgvMain.Name = "dgvMain"
        Me.dgvMain.RowHeadersVisible = False
        Me.dgvMain.RowPerPage = 200
        Me.dgvMain.RowTemplate.Height = 21
        Me.dgvMain.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.dgvMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvMain.Size = New System.Drawing.Size(240, 150)
        Me.dgvMain.TabIndex = 0
        Me.dgvMain.VRowCount = 0
        Me.dgvMain.VWidth = 260
        '
        'Column1
        '
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        '
        'Column2
        '
        Me.Column2.HeaderText = "Column2"
        Me.Column2.Name = "Column2"
        '
        'Column3
        '
        Me.Column3.HeaderText = "Column3"
        Me.Column3.Name = "Column3"
        '
        'Column4
        '
        Me.Column4.HeaderText = "Column4"
        Me.Column4.Name = "Column4"
        '
        'usrFlg
        '
        Me.Controls.Add(Me.txtFocus)
        Me.Controls.Add(Me.dgvMain)
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Size = New System.Drawing.Size(634, 384)
        Me.cmsPopup.ResumeLayout(False)
        CType(Me.dgvMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
