<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmRngSel
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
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
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents timInput As System.Windows.Forms.Timer
    Public WithEvents lstDatas As System.Windows.Forms.ListBox
    Public WithEvents lstType As System.Windows.Forms.ListBox
    Public WithEvents cmdAdd As System.Windows.Forms.Button
    Public WithEvents lblSample22 As System.Windows.Forms.Label
    Public WithEvents lblSample12 As System.Windows.Forms.Label
    Public WithEvents lblSample21 As System.Windows.Forms.Label
    Public WithEvents lblSample11 As System.Windows.Forms.Label
    Public WithEvents lblDatas As System.Windows.Forms.Label
    Public WithEvents lblTypes As System.Windows.Forms.Label
    Public WithEvents lblSample23 As System.Windows.Forms.Label
    Public WithEvents lblSample13 As System.Windows.Forms.Label
    Public WithEvents lblSample As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.RchCond = New RichTextBoxEx
        Me.timInput = New System.Windows.Forms.Timer(components)
        Me.lstDatas = New System.Windows.Forms.ListBox
        Me.lstType = New System.Windows.Forms.ListBox
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.lblSample22 = New System.Windows.Forms.Label
        Me.lblSample12 = New System.Windows.Forms.Label
        Me.lblSample21 = New System.Windows.Forms.Label
        Me.lblSample11 = New System.Windows.Forms.Label
        Me.lblDatas = New System.Windows.Forms.Label
        Me.lblTypes = New System.Windows.Forms.Label
        Me.lblSample23 = New System.Windows.Forms.Label
        Me.lblSample13 = New System.Windows.Forms.Label
        Me.lblSample = New System.Windows.Forms.Label
        Me.stsStatus = New System.Windows.Forms.StatusStrip
        Me.tslStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.stsStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'RchCond
        '
        Me.RchCond.Location = New System.Drawing.Point(4, 312)
        Me.RchCond.Name = "RchCond"
        Me.RchCond.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.RchCond.Size = New System.Drawing.Size(469, 141)
        Me.RchCond.TabIndex = 9
        Me.RchCond.Text = "RichTextBox1"
        '
        'timInput
        '
        Me.timInput.Interval = 1
        '
        'lstDatas
        '
        Me.lstDatas.BackColor = System.Drawing.SystemColors.Window
        Me.lstDatas.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstDatas.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstDatas.ItemHeight = 12
        Me.lstDatas.Location = New System.Drawing.Point(176, 24)
        Me.lstDatas.Name = "lstDatas"
        Me.lstDatas.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstDatas.Size = New System.Drawing.Size(209, 184)
        Me.lstDatas.TabIndex = 6
        '
        'lstType
        '
        Me.lstType.BackColor = System.Drawing.SystemColors.Window
        Me.lstType.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstType.ItemHeight = 12
        Me.lstType.Location = New System.Drawing.Point(7, 24)
        Me.lstType.Name = "lstType"
        Me.lstType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstType.Size = New System.Drawing.Size(145, 184)
        Me.lstType.TabIndex = 5
        '
        'cmdAdd
        '
        Me.cmdAdd.BackColor = System.Drawing.Color.Transparent
        Me.cmdAdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAdd.Location = New System.Drawing.Point(404, 24)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAdd.Size = New System.Drawing.Size(73, 53)
        Me.cmdAdd.TabIndex = 0
        Me.cmdAdd.Text = "挿入"
        Me.cmdAdd.UseVisualStyleBackColor = False
        '
        'lblSample22
        '
        Me.lblSample22.BackColor = System.Drawing.Color.Transparent
        Me.lblSample22.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSample22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSample22.Location = New System.Drawing.Point(244, 272)
        Me.lblSample22.Name = "lblSample22"
        Me.lblSample22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSample22.Size = New System.Drawing.Size(17, 17)
        Me.lblSample22.TabIndex = 13
        Me.lblSample22.Text = "→"
        '
        'lblSample12
        '
        Me.lblSample12.BackColor = System.Drawing.Color.Transparent
        Me.lblSample12.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSample12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSample12.Location = New System.Drawing.Point(244, 240)
        Me.lblSample12.Name = "lblSample12"
        Me.lblSample12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSample12.Size = New System.Drawing.Size(17, 13)
        Me.lblSample12.TabIndex = 12
        Me.lblSample12.Text = "→"
        '
        'lblSample21
        '
        Me.lblSample21.BackColor = System.Drawing.Color.Transparent
        Me.lblSample21.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSample21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSample21.Location = New System.Drawing.Point(12, 268)
        Me.lblSample21.Name = "lblSample21"
        Me.lblSample21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSample21.Size = New System.Drawing.Size(217, 33)
        Me.lblSample21.TabIndex = 11
        Me.lblSample21.Text = "'年'>='H13' AND ('購入した月'=1 OR '購入した月'=2)"
        '
        'lblSample11
        '
        Me.lblSample11.BackColor = System.Drawing.Color.Transparent
        Me.lblSample11.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSample11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSample11.Location = New System.Drawing.Point(12, 240)
        Me.lblSample11.Name = "lblSample11"
        Me.lblSample11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSample11.Size = New System.Drawing.Size(217, 17)
        Me.lblSample11.TabIndex = 10
        Me.lblSample11.Text = "'購入金額' >= 0 AND '購入金額' <= 2000"
        '
        'lblDatas
        '
        Me.lblDatas.BackColor = System.Drawing.Color.Transparent
        Me.lblDatas.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatas.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDatas.Location = New System.Drawing.Point(184, 4)
        Me.lblDatas.Name = "lblDatas"
        Me.lblDatas.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDatas.Size = New System.Drawing.Size(77, 17)
        Me.lblDatas.TabIndex = 8
        Me.lblDatas.Text = "含まれる値"
        '
        'lblTypes
        '
        Me.lblTypes.BackColor = System.Drawing.Color.Transparent
        Me.lblTypes.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTypes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTypes.Location = New System.Drawing.Point(12, 4)
        Me.lblTypes.Name = "lblTypes"
        Me.lblTypes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTypes.Size = New System.Drawing.Size(45, 13)
        Me.lblTypes.TabIndex = 7
        Me.lblTypes.Text = "項目"
        '
        'lblSample23
        '
        Me.lblSample23.BackColor = System.Drawing.Color.Transparent
        Me.lblSample23.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSample23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSample23.Location = New System.Drawing.Point(280, 268)
        Me.lblSample23.Name = "lblSample23"
        Me.lblSample23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSample23.Size = New System.Drawing.Size(173, 29)
        Me.lblSample23.TabIndex = 3
        Me.lblSample23.Text = "平成 13 年以降で１月または２月の項目を集計"
        '
        'lblSample13
        '
        Me.lblSample13.BackColor = System.Drawing.Color.Transparent
        Me.lblSample13.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSample13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSample13.Location = New System.Drawing.Point(280, 236)
        Me.lblSample13.Name = "lblSample13"
        Me.lblSample13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSample13.Size = New System.Drawing.Size(181, 17)
        Me.lblSample13.TabIndex = 2
        Me.lblSample13.Text = "金額が０～２０００円の項目を集計"
        '
        'lblSample
        '
        Me.lblSample.BackColor = System.Drawing.Color.Transparent
        Me.lblSample.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSample.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSample.Location = New System.Drawing.Point(8, 216)
        Me.lblSample.Name = "lblSample"
        Me.lblSample.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSample.Size = New System.Drawing.Size(85, 17)
        Me.lblSample.TabIndex = 1
        Me.lblSample.Text = "記入サンプル："
        '
        'stsStatus
        '
        Me.stsStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslStatus})
        Me.stsStatus.Location = New System.Drawing.Point(0, 477)
        Me.stsStatus.Name = "stsStatus"
        Me.stsStatus.Size = New System.Drawing.Size(502, 22)
        Me.stsStatus.TabIndex = 14
        Me.stsStatus.Text = "StatusStrip1"
        '
        'tslStatus
        '
        Me.tslStatus.Name = "tslStatus"
        Me.tslStatus.Size = New System.Drawing.Size(51, 17)
        Me.tslStatus.Text = "tslStatus"
        '
        'frmRngSel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(502, 499)
        Me.Controls.Add(Me.stsStatus)
        Me.Controls.Add(Me.RchCond)
        Me.Controls.Add(Me.lstDatas)
        Me.Controls.Add(Me.lstType)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.lblSample22)
        Me.Controls.Add(Me.lblSample12)
        Me.Controls.Add(Me.lblSample21)
        Me.Controls.Add(Me.lblSample11)
        Me.Controls.Add(Me.lblDatas)
        Me.Controls.Add(Me.lblTypes)
        Me.Controls.Add(Me.lblSample23)
        Me.Controls.Add(Me.lblSample13)
        Me.Controls.Add(Me.lblSample)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "frmRngSel"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "集計対象の指定条件(xxxテーブル)"
        Me.stsStatus.ResumeLayout(False)
        Me.stsStatus.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents stsStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents tslStatus As System.Windows.Forms.ToolStripStatusLabel
#End Region
    Public WithEvents RchCond As Kakebo.frmRngSel.RichTextBoxEx
End Class
