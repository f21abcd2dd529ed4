<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSelType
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
	Public WithEvents cmdClear As System.Windows.Forms.Button
  Public WithEvents cmdAdd As System.Windows.Forms.Button
	Public WithEvents lstType As System.Windows.Forms.ListBox
	Public WithEvents lblTypSel As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.cmdClear = New System.Windows.Forms.Button
    Me.cmdAdd = New System.Windows.Forms.Button
    Me.lstType = New System.Windows.Forms.ListBox
    Me.lblTypSel = New System.Windows.Forms.Label
    Me.cmdDel = New System.Windows.Forms.Button
    Me.SuspendLayout()
    '
    'cmdClear
    '
    Me.cmdClear.BackColor = System.Drawing.Color.Transparent
    Me.cmdClear.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmdClear.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdClear.Location = New System.Drawing.Point(228, 179)
    Me.cmdClear.Name = "cmdClear"
    Me.cmdClear.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmdClear.Size = New System.Drawing.Size(53, 33)
    Me.cmdClear.TabIndex = 3
    Me.cmdClear.Text = "全クリア"
    Me.cmdClear.UseVisualStyleBackColor = False
    '
    'cmdAdd
    '
    Me.cmdAdd.BackColor = System.Drawing.Color.Transparent
    Me.cmdAdd.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmdAdd.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdAdd.Location = New System.Drawing.Point(228, 16)
    Me.cmdAdd.Name = "cmdAdd"
    Me.cmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmdAdd.Size = New System.Drawing.Size(53, 29)
    Me.cmdAdd.TabIndex = 2
    Me.cmdAdd.Text = "追加"
    Me.cmdAdd.UseVisualStyleBackColor = False
    '
    'lstType
    '
    Me.lstType.BackColor = System.Drawing.SystemColors.Window
    Me.lstType.Cursor = System.Windows.Forms.Cursors.Default
    Me.lstType.ForeColor = System.Drawing.SystemColors.WindowText
    Me.lstType.ItemHeight = 12
    Me.lstType.Location = New System.Drawing.Point(4, 28)
    Me.lstType.Name = "lstType"
    Me.lstType.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lstType.Size = New System.Drawing.Size(209, 184)
    Me.lstType.TabIndex = 0
    '
    'lblTypSel
    '
    Me.lblTypSel.BackColor = System.Drawing.Color.Transparent
    Me.lblTypSel.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblTypSel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblTypSel.Location = New System.Drawing.Point(8, 7)
    Me.lblTypSel.Name = "lblTypSel"
    Me.lblTypSel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblTypSel.Size = New System.Drawing.Size(157, 17)
    Me.lblTypSel.TabIndex = 1
    Me.lblTypSel.Text = "分類して集計する項目の選択"
    '
    'cmdDel
    '
    Me.cmdDel.BackColor = System.Drawing.Color.Transparent
    Me.cmdDel.Location = New System.Drawing.Point(228, 51)
    Me.cmdDel.Name = "cmdDel"
    Me.cmdDel.Size = New System.Drawing.Size(53, 31)
    Me.cmdDel.TabIndex = 4
    Me.cmdDel.Text = "削除"
    Me.cmdDel.UseVisualStyleBackColor = False
    '
    'frmSelType
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.SystemColors.Control
    Me.ClientSize = New System.Drawing.Size(288, 238)
    Me.Controls.Add(Me.cmdDel)
    Me.Controls.Add(Me.cmdClear)
    Me.Controls.Add(Me.cmdAdd)
    Me.Controls.Add(Me.lstType)
    Me.Controls.Add(Me.lblTypSel)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.Location = New System.Drawing.Point(4, 23)
    Me.Name = "frmSelType"
    Me.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Text = "分類する項目の選択："
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents cmdDel As System.Windows.Forms.Button
#End Region
End Class
