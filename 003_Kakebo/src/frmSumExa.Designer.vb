<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSumExa
    Inherits System.Windows.Forms.Form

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

    'ﾒﾓ: 以下のﾌﾟﾛｼｰｼﾞｬは Windows ﾌｫｰﾑ ﾃﾞｻﾞｲﾅで必要です。
    'Windows ﾌｫｰﾑ ﾃﾞｻﾞｲﾅを使用して変更できます。  
    'ｺｰﾄﾞ ｴﾃﾞｨﾀを使って変更しないでください。
    Public WithEvents txtRngCng As System.Windows.Forms.TextBox
    Public WithEvents cmdDel As System.Windows.Forms.Button
    Public WithEvents cmdSave As System.Windows.Forms.Button
    Public WithEvents cmdSet As System.Windows.Forms.Button
    Public WithEvents lstRng As System.Windows.Forms.ListBox
    Public WithEvents lblExplain As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtRngCng = New System.Windows.Forms.TextBox
        Me.cmdDel = New System.Windows.Forms.Button
        Me.cmdSave = New System.Windows.Forms.Button
        Me.cmdSet = New System.Windows.Forms.Button
        Me.lstRng = New System.Windows.Forms.ListBox
        Me.lblExplain = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'txtRngCng
        '
        Me.txtRngCng.AcceptsReturn = True
        Me.txtRngCng.BackColor = System.Drawing.SystemColors.Window
        Me.txtRngCng.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtRngCng.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRngCng.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRngCng.Location = New System.Drawing.Point(216, 112)
        Me.txtRngCng.MaxLength = 0
        Me.txtRngCng.Name = "txtRngCng"
        Me.txtRngCng.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRngCng.Size = New System.Drawing.Size(193, 12)
        Me.txtRngCng.TabIndex = 4
        Me.txtRngCng.Text = "txtRngCng"
        '
        'cmdDel
        '
        Me.cmdDel.BackColor = System.Drawing.Color.Transparent
        Me.cmdDel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDel.Location = New System.Drawing.Point(8, 116)
        Me.cmdDel.Name = "cmdDel"
        Me.cmdDel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDel.Size = New System.Drawing.Size(57, 33)
        Me.cmdDel.TabIndex = 3
        Me.cmdDel.Text = "削除"
        Me.cmdDel.UseVisualStyleBackColor = False
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.Transparent
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSave.Location = New System.Drawing.Point(488, 107)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSave.Size = New System.Drawing.Size(105, 41)
        Me.cmdSave.TabIndex = 2
        Me.cmdSave.Text = "現在の集計方法を追加して登録"
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'cmdSet
        '
        Me.cmdSet.BackColor = System.Drawing.Color.Transparent
        Me.cmdSet.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSet.Location = New System.Drawing.Point(428, 12)
        Me.cmdSet.Name = "cmdSet"
        Me.cmdSet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSet.Size = New System.Drawing.Size(165, 37)
        Me.cmdSet.TabIndex = 1
        Me.cmdSet.Text = "選択した集計設定をセット"
        Me.cmdSet.UseVisualStyleBackColor = False
        '
        'lstRng
        '
        Me.lstRng.BackColor = System.Drawing.SystemColors.Window
        Me.lstRng.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstRng.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstRng.ItemHeight = 12
        Me.lstRng.Location = New System.Drawing.Point(8, 12)
        Me.lstRng.Name = "lstRng"
        Me.lstRng.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstRng.Size = New System.Drawing.Size(389, 88)
        Me.lstRng.TabIndex = 0
        '
        'lblExplain
        '
        Me.lblExplain.BackColor = System.Drawing.Color.Transparent
        Me.lblExplain.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblExplain.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblExplain.Location = New System.Drawing.Point(80, 132)
        Me.lblExplain.Name = "lblExplain"
        Me.lblExplain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblExplain.Size = New System.Drawing.Size(205, 21)
        Me.lblExplain.TabIndex = 5
        Me.lblExplain.Text = "リストをダブルクリックで名前変更"
        '
        'frmSumExa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(607, 160)
        Me.Controls.Add(Me.txtRngCng)
        Me.Controls.Add(Me.cmdDel)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdSet)
        Me.Controls.Add(Me.lstRng)
        Me.Controls.Add(Me.lblExplain)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "frmSumExa"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "定番の集計方法をセット"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
