<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDBEcTbls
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
        Me.picTblBase = New System.Windows.Forms.PictureBox
        Me.pnlView = New System.Windows.Forms.Panel
        Me.pnlTbls = New System.Windows.Forms.Panel
        Me.picCursol = New System.Windows.Forms.PictureBox
        Me.grpTbls = New System.Windows.Forms.GroupBox
        Me.hscTbls = New System.Windows.Forms.HScrollBar
        Me.vscTbls = New System.Windows.Forms.VScrollBar
        Me.cmdTblAdd = New System.Windows.Forms.Button
        Me.cmdTblDel = New System.Windows.Forms.Button
        Me.grpTblOpe = New System.Windows.Forms.GroupBox
        Me.cmdDbUpdate = New System.Windows.Forms.Button
        Me.cmdTblEdit = New System.Windows.Forms.Button
        CType(Me.picTblBase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlView.SuspendLayout()
        Me.pnlTbls.SuspendLayout()
        CType(Me.picCursol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTbls.SuspendLayout()
        Me.grpTblOpe.SuspendLayout()
        Me.SuspendLayout()
        '
        'picTblBase
        '
        Me.picTblBase.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.picTblBase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picTblBase.Location = New System.Drawing.Point(56, 26)
        Me.picTblBase.Name = "picTblBase"
        Me.picTblBase.Size = New System.Drawing.Size(111, 42)
        Me.picTblBase.TabIndex = 16
        Me.picTblBase.TabStop = False
        '
        'pnlView
        '
        Me.pnlView.BackColor = System.Drawing.SystemColors.Window
        Me.pnlView.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlView.Controls.Add(Me.pnlTbls)
        Me.pnlView.Location = New System.Drawing.Point(15, 33)
        Me.pnlView.Name = "pnlView"
        Me.pnlView.Size = New System.Drawing.Size(356, 181)
        Me.pnlView.TabIndex = 17
        '
        'pnlTbls
        '
        Me.pnlTbls.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.pnlTbls.Controls.Add(Me.picCursol)
        Me.pnlTbls.Controls.Add(Me.picTblBase)
        Me.pnlTbls.Location = New System.Drawing.Point(14, 13)
        Me.pnlTbls.Name = "pnlTbls"
        Me.pnlTbls.Size = New System.Drawing.Size(321, 147)
        Me.pnlTbls.TabIndex = 17
        '
        'picCursol
        '
        Me.picCursol.BackColor = System.Drawing.Color.White
        Me.picCursol.Location = New System.Drawing.Point(80, 59)
        Me.picCursol.Name = "picCursol"
        Me.picCursol.Size = New System.Drawing.Size(120, 50)
        Me.picCursol.TabIndex = 17
        Me.picCursol.TabStop = False
        '
        'grpTbls
        '
        Me.grpTbls.BackColor = System.Drawing.Color.Transparent
        Me.grpTbls.Controls.Add(Me.hscTbls)
        Me.grpTbls.Controls.Add(Me.vscTbls)
        Me.grpTbls.Controls.Add(Me.pnlView)
        Me.grpTbls.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold)
        Me.grpTbls.Location = New System.Drawing.Point(12, 35)
        Me.grpTbls.Name = "grpTbls"
        Me.grpTbls.Size = New System.Drawing.Size(402, 245)
        Me.grpTbls.TabIndex = 18
        Me.grpTbls.TabStop = False
        Me.grpTbls.Text = "テーブル一覧"
        '
        'hscTbls
        '
        Me.hscTbls.Location = New System.Drawing.Point(15, 213)
        Me.hscTbls.Name = "hscTbls"
        Me.hscTbls.Size = New System.Drawing.Size(355, 19)
        Me.hscTbls.TabIndex = 19
        '
        'vscTbls
        '
        Me.vscTbls.Location = New System.Drawing.Point(370, 37)
        Me.vscTbls.Name = "vscTbls"
        Me.vscTbls.Size = New System.Drawing.Size(20, 177)
        Me.vscTbls.TabIndex = 18
        '
        'cmdTblAdd
        '
        Me.cmdTblAdd.Location = New System.Drawing.Point(24, 20)
        Me.cmdTblAdd.Name = "cmdTblAdd"
        Me.cmdTblAdd.Size = New System.Drawing.Size(52, 34)
        Me.cmdTblAdd.TabIndex = 19
        Me.cmdTblAdd.Text = "追加"
        Me.cmdTblAdd.UseVisualStyleBackColor = True
        '
        'cmdTblDel
        '
        Me.cmdTblDel.Location = New System.Drawing.Point(24, 100)
        Me.cmdTblDel.Name = "cmdTblDel"
        Me.cmdTblDel.Size = New System.Drawing.Size(52, 34)
        Me.cmdTblDel.TabIndex = 20
        Me.cmdTblDel.Text = "削除"
        Me.cmdTblDel.UseVisualStyleBackColor = True
        '
        'grpTblOpe
        '
        Me.grpTblOpe.BackColor = System.Drawing.Color.Transparent
        Me.grpTblOpe.Controls.Add(Me.cmdDbUpdate)
        Me.grpTblOpe.Controls.Add(Me.cmdTblEdit)
        Me.grpTblOpe.Controls.Add(Me.cmdTblAdd)
        Me.grpTblOpe.Controls.Add(Me.cmdTblDel)
        Me.grpTblOpe.Location = New System.Drawing.Point(420, 49)
        Me.grpTblOpe.Name = "grpTblOpe"
        Me.grpTblOpe.Size = New System.Drawing.Size(94, 231)
        Me.grpTblOpe.TabIndex = 21
        Me.grpTblOpe.TabStop = False
        Me.grpTblOpe.Text = "テーブル操作"
        '
        'cmdDbUpdate
        '
        Me.cmdDbUpdate.Location = New System.Drawing.Point(14, 154)
        Me.cmdDbUpdate.Name = "cmdDbUpdate"
        Me.cmdDbUpdate.Size = New System.Drawing.Size(67, 27)
        Me.cmdDbUpdate.TabIndex = 22
        Me.cmdDbUpdate.Text = "DB保存！"
        Me.cmdDbUpdate.UseVisualStyleBackColor = True
        '
        'cmdTblEdit
        '
        Me.cmdTblEdit.Location = New System.Drawing.Point(24, 60)
        Me.cmdTblEdit.Name = "cmdTblEdit"
        Me.cmdTblEdit.Size = New System.Drawing.Size(52, 34)
        Me.cmdTblEdit.TabIndex = 21
        Me.cmdTblEdit.Text = "中身を変更"
        Me.cmdTblEdit.UseVisualStyleBackColor = True
        '
        'frmDBEcTbls
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(536, 289)
        Me.Controls.Add(Me.grpTblOpe)
        Me.Controls.Add(Me.grpTbls)
        Me.Name = "frmDBEcTbls"
        Me.Text = "データベースのテーブル編集"
        CType(Me.picTblBase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlView.ResumeLayout(False)
        Me.pnlTbls.ResumeLayout(False)
        CType(Me.picCursol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTbls.ResumeLayout(False)
        Me.grpTblOpe.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents picTblBase As System.Windows.Forms.PictureBox
    Friend WithEvents pnlView As System.Windows.Forms.Panel
    Friend WithEvents grpTbls As System.Windows.Forms.GroupBox
    Friend WithEvents hscTbls As System.Windows.Forms.HScrollBar
    Friend WithEvents vscTbls As System.Windows.Forms.VScrollBar
    Friend WithEvents pnlTbls As System.Windows.Forms.Panel
    Friend WithEvents cmdTblAdd As System.Windows.Forms.Button
    Friend WithEvents cmdTblDel As System.Windows.Forms.Button
    Friend WithEvents grpTblOpe As System.Windows.Forms.GroupBox
    Friend WithEvents cmdTblEdit As System.Windows.Forms.Button
    Friend WithEvents cmdDbUpdate As System.Windows.Forms.Button
    Friend WithEvents picCursol As System.Windows.Forms.PictureBox
End Class
