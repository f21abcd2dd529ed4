<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelect
	Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナによって生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Public WithEvents cmdSum As System.Windows.Forms.Button
    Public WithEvents cmdEnd As System.Windows.Forms.Button
    Public WithEvents cmdEdit As System.Windows.Forms.Button
        Public WithEvents cmbTbl As System.Windows.Forms.ComboBox
        Public WithEvents lblselect As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmdSum = New System.Windows.Forms.Button
        Me.cmdEnd = New System.Windows.Forms.Button
        Me.cmdEdit = New System.Windows.Forms.Button
        Me.cmbTbl = New System.Windows.Forms.ComboBox
        Me.lblselect = New System.Windows.Forms.Label
        Me.lblWo1 = New System.Windows.Forms.Label
        Me.chkNoAdd = New System.Windows.Forms.CheckBox
        Me.grpEdit = New System.Windows.Forms.GroupBox
        Me.cmdDbEdit = New System.Windows.Forms.Button
        Me.grpEdit.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdSum
        '
        Me.cmdSum.BackColor = System.Drawing.Color.Transparent
        Me.cmdSum.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSum.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSum.Location = New System.Drawing.Point(115, 160)
        Me.cmdSum.Name = "cmdSum"
        Me.cmdSum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSum.Size = New System.Drawing.Size(66, 28)
        Me.cmdSum.TabIndex = 4
        Me.cmdSum.Text = "集計"
        Me.cmdSum.UseVisualStyleBackColor = False
        '
        'cmdEnd
        '
        Me.cmdEnd.BackColor = System.Drawing.Color.Transparent
        Me.cmdEnd.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEnd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEnd.Location = New System.Drawing.Point(231, 211)
        Me.cmdEnd.Name = "cmdEnd"
        Me.cmdEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEnd.Size = New System.Drawing.Size(82, 25)
        Me.cmdEnd.TabIndex = 5
        Me.cmdEnd.Text = "全て終了"
        Me.cmdEnd.UseVisualStyleBackColor = False
        '
        'cmdEdit
        '
        Me.cmdEdit.BackColor = System.Drawing.Color.Transparent
        Me.cmdEdit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEdit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEdit.Location = New System.Drawing.Point(6, 18)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEdit.Size = New System.Drawing.Size(66, 29)
        Me.cmdEdit.TabIndex = 2
        Me.cmdEdit.Text = "編集"
        Me.cmdEdit.UseVisualStyleBackColor = False
        '
        'cmbTbl
        '
        Me.cmbTbl.BackColor = System.Drawing.SystemColors.Window
        Me.cmbTbl.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbTbl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTbl.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbTbl.Location = New System.Drawing.Point(12, 71)
        Me.cmbTbl.Name = "cmbTbl"
        Me.cmbTbl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbTbl.Size = New System.Drawing.Size(186, 20)
        Me.cmbTbl.TabIndex = 1
        '
        'lblselect
        '
        Me.lblselect.BackColor = System.Drawing.Color.Transparent
        Me.lblselect.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblselect.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblselect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblselect.Location = New System.Drawing.Point(8, 16)
        Me.lblselect.Name = "lblselect"
        Me.lblselect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblselect.Size = New System.Drawing.Size(239, 49)
        Me.lblselect.TabIndex = 0
        Me.lblselect.Text = "編集するデータの種類を選択して下さい："
        '
        'lblWo1
        '
        Me.lblWo1.AutoSize = True
        Me.lblWo1.BackColor = System.Drawing.Color.Transparent
        Me.lblWo1.Location = New System.Drawing.Point(204, 74)
        Me.lblWo1.Name = "lblWo1"
        Me.lblWo1.Size = New System.Drawing.Size(52, 12)
        Me.lblWo1.TabIndex = 6
        Me.lblWo1.Text = "のデータを"
        '
        'chkNoAdd
        '
        Me.chkNoAdd.BackColor = System.Drawing.Color.Transparent
        Me.chkNoAdd.Location = New System.Drawing.Point(88, 16)
        Me.chkNoAdd.Name = "chkNoAdd"
        Me.chkNoAdd.Size = New System.Drawing.Size(111, 33)
        Me.chkNoAdd.TabIndex = 3
        Me.chkNoAdd.Text = "入力済みデータも読み込んで編集"
        Me.chkNoAdd.UseVisualStyleBackColor = False
        '
        'grpEdit
        '
        Me.grpEdit.BackColor = System.Drawing.Color.Transparent
        Me.grpEdit.Controls.Add(Me.cmdEdit)
        Me.grpEdit.Controls.Add(Me.chkNoAdd)
        Me.grpEdit.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.grpEdit.Location = New System.Drawing.Point(109, 97)
        Me.grpEdit.Name = "grpEdit"
        Me.grpEdit.Size = New System.Drawing.Size(212, 57)
        Me.grpEdit.TabIndex = 9
        Me.grpEdit.TabStop = False
        '
        'cmdDbEdit
        '
        Me.cmdDbEdit.BackColor = System.Drawing.Color.Transparent
        Me.cmdDbEdit.Location = New System.Drawing.Point(12, 203)
        Me.cmdDbEdit.Name = "cmdDbEdit"
        Me.cmdDbEdit.Size = New System.Drawing.Size(106, 41)
        Me.cmdDbEdit.TabIndex = 10
        Me.cmdDbEdit.Text = "DBメンテナンス"
        Me.cmdDbEdit.UseVisualStyleBackColor = False
        '
        'frmSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(333, 250)
        Me.Controls.Add(Me.cmdDbEdit)
        Me.Controls.Add(Me.grpEdit)
        Me.Controls.Add(Me.lblWo1)
        Me.Controls.Add(Me.cmdSum)
        Me.Controls.Add(Me.cmdEnd)
        Me.Controls.Add(Me.cmbTbl)
        Me.Controls.Add(Me.lblselect)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MaximizeBox = False
        Me.Name = "frmSelect"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "編集するテーブルの選択"
        Me.grpEdit.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
	Friend WithEvents lblWo1 As System.Windows.Forms.Label
	Friend WithEvents chkNoAdd As System.Windows.Forms.CheckBox
	Friend WithEvents grpEdit As System.Windows.Forms.GroupBox
	Friend WithEvents cmdDbEdit As System.Windows.Forms.Button
#End Region
End Class
