<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSelSum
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
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents lstType As System.Windows.Forms.ListBox
	Public WithEvents lblTypes As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lstType = New System.Windows.Forms.ListBox
        Me.lblTypes = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lstType
        '
        Me.lstType.BackColor = System.Drawing.SystemColors.Window
        Me.lstType.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstType.ItemHeight = 12
        Me.lstType.Location = New System.Drawing.Point(8, 28)
        Me.lstType.Name = "lstType"
        Me.lstType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstType.Size = New System.Drawing.Size(193, 184)
        Me.lstType.TabIndex = 0
        '
        'lblTypes
        '
        Me.lblTypes.BackColor = System.Drawing.Color.Transparent
        Me.lblTypes.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTypes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTypes.Location = New System.Drawing.Point(8, 8)
        Me.lblTypes.Name = "lblTypes"
        Me.lblTypes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTypes.Size = New System.Drawing.Size(120, 17)
        Me.lblTypes.TabIndex = 1
        Me.lblTypes.Text = "集計する項目の選択"
        '
        'frmSelSum
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(211, 226)
        Me.Controls.Add(Me.lstType)
        Me.Controls.Add(Me.lblTypes)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "frmSelSum"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "集計選択：XXテーブル"
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
