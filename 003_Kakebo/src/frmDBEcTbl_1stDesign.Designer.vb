<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDBEcTbl_1stDesign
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.grpAddDel = New System.Windows.Forms.GroupBox()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdDel = New System.Windows.Forms.Button()
        Me.cmdUp = New System.Windows.Forms.Button()
        Me.cmdDown = New System.Windows.Forms.Button()
        Me.SplBase = New System.Windows.Forms.SplitContainer()
        Me.grpUpDown = New System.Windows.Forms.GroupBox()
        Me.cmdTblView = New System.Windows.Forms.Button()
        Me.UsrFlg = New NewFlg.usrFlg()
        Me.lblTable = New System.Windows.Forms.Label()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.grpAddDel.SuspendLayout()
        Me.SplBase.Panel1.SuspendLayout()
        Me.SplBase.Panel2.SuspendLayout()
        Me.SplBase.SuspendLayout()
        Me.grpUpDown.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpAddDel
        '
        Me.grpAddDel.Controls.Add(Me.cmdAdd)
        Me.grpAddDel.Controls.Add(Me.cmdDel)
        Me.grpAddDel.Location = New System.Drawing.Point(15, 9)
        Me.grpAddDel.Name = "grpAddDel"
        Me.grpAddDel.Size = New System.Drawing.Size(137, 55)
        Me.grpAddDel.TabIndex = 23
        Me.grpAddDel.TabStop = False
        Me.grpAddDel.Text = "保存する項目の"
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(6, 18)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(53, 31)
        Me.cmdAdd.TabIndex = 20
        Me.cmdAdd.Text = "追加"
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'cmdDel
        '
        Me.cmdDel.Location = New System.Drawing.Point(71, 18)
        Me.cmdDel.Name = "cmdDel"
        Me.cmdDel.Size = New System.Drawing.Size(53, 31)
        Me.cmdDel.TabIndex = 22
        Me.cmdDel.Text = "削除"
        Me.cmdDel.UseVisualStyleBackColor = True
        '
        'cmdUp
        '
        Me.cmdUp.Location = New System.Drawing.Point(10, 21)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.Size = New System.Drawing.Size(64, 25)
        Me.cmdUp.TabIndex = 21
        Me.cmdUp.Text = "上げる"
        Me.cmdUp.UseVisualStyleBackColor = True
        '
        'cmdDown
        '
        Me.cmdDown.Location = New System.Drawing.Point(80, 21)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.Size = New System.Drawing.Size(64, 25)
        Me.cmdDown.TabIndex = 19
        Me.cmdDown.Text = "下げる"
        Me.cmdDown.UseVisualStyleBackColor = True
        '
        'SplBase
        '
        Me.SplBase.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplBase.Location = New System.Drawing.Point(12, 111)
        Me.SplBase.Name = "SplBase"
        Me.SplBase.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplBase.Panel1
        '
        Me.SplBase.Panel1.Controls.Add(Me.grpUpDown)
        Me.SplBase.Panel1.Controls.Add(Me.cmdTblView)
        Me.SplBase.Panel1.Controls.Add(Me.grpAddDel)
        '
        'SplBase.Panel2
        '
        Me.SplBase.Panel2.Controls.Add(Me.UsrFlg)
        Me.SplBase.Size = New System.Drawing.Size(545, 242)
        Me.SplBase.SplitterDistance = 80
        Me.SplBase.TabIndex = 24
        '
        'grpUpDown
        '
        Me.grpUpDown.Controls.Add(Me.cmdUp)
        Me.grpUpDown.Controls.Add(Me.cmdDown)
        Me.grpUpDown.Location = New System.Drawing.Point(158, 9)
        Me.grpUpDown.Name = "grpUpDown"
        Me.grpUpDown.Size = New System.Drawing.Size(151, 55)
        Me.grpUpDown.TabIndex = 25
        Me.grpUpDown.TabStop = False
        Me.grpUpDown.Text = "保存する項目の位置を"
        '
        'cmdTblView
        '
        Me.cmdTblView.Location = New System.Drawing.Point(417, 9)
        Me.cmdTblView.Name = "cmdTblView"
        Me.cmdTblView.Size = New System.Drawing.Size(109, 38)
        Me.cmdTblView.TabIndex = 24
        Me.cmdTblView.Text = "テーブルプレビュー"
        Me.cmdTblView.UseVisualStyleBackColor = True
        '
        'UsrFlg
        '
        Me.UsrFlg.Col = 0
        Me.UsrFlg.FixedCols = CType(0, Long)
        Me.UsrFlg.FixedRows = CType(0, Short)
        Me.UsrFlg.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.UsrFlg.InputColsNum = 0
        Me.UsrFlg.IsCellsChanged = False
        Me.UsrFlg.Location = New System.Drawing.Point(20, 17)
        Me.UsrFlg.MaxCol = CType(7, Short)
        Me.UsrFlg.MaxRow = CType(5, Short)
        Me.UsrFlg.Name = "UsrFlg"
        Me.UsrFlg.Redraw = True
        Me.UsrFlg.Row = 0
        Me.UsrFlg.Set_DelegateColChanged = Nothing
        Me.UsrFlg.Size = New System.Drawing.Size(508, 120)
        Me.UsrFlg.SortCmpFunc = Nothing
        Me.UsrFlg.TabIndex = 25
        Me.UsrFlg.Text = "UsrFlg2"
        Me.UsrFlg.TopCol = 0
        Me.UsrFlg.TopRow = 0
        '
        'lblTable
        '
        Me.lblTable.AutoSize = True
        Me.lblTable.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold)
        Me.lblTable.Location = New System.Drawing.Point(12, 12)
        Me.lblTable.Name = "lblTable"
        Me.lblTable.Size = New System.Drawing.Size(140, 19)
        Me.lblTable.TabIndex = 25
        Me.lblTable.Text = "ＸＸテーブル詳細"
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(465, 9)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(87, 30)
        Me.cmdClose.TabIndex = 26
        Me.cmdClose.Text = "閉じる"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(221, 51)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(171, 19)
        Me.TextBox1.TabIndex = 27
        Me.TextBox1.Text = "日本語のテーブル名"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(34, 51)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(118, 19)
        Me.TextBox2.TabIndex = 28
        Me.TextBox2.Text = "英語のテーブル名"
        '
        'frmDBEcTbl_1stDesign
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(572, 378)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.lblTable)
        Me.Controls.Add(Me.SplBase)
        Me.Name = "frmDBEcTbl"
        Me.Text = "frmDBETbl"
        Me.grpAddDel.ResumeLayout(False)
        Me.SplBase.Panel1.ResumeLayout(False)
        Me.SplBase.Panel2.ResumeLayout(False)
        Me.SplBase.ResumeLayout(False)
        Me.grpUpDown.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpAddDel As System.Windows.Forms.GroupBox
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdDel As System.Windows.Forms.Button
    Friend WithEvents cmdUp As System.Windows.Forms.Button
    Friend WithEvents cmdDown As System.Windows.Forms.Button
    Friend WithEvents SplBase As System.Windows.Forms.SplitContainer
    Friend WithEvents UsrFlg As NewFlg.usrFlg
    Friend WithEvents lblTable As System.Windows.Forms.Label
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents grpUpDown As System.Windows.Forms.GroupBox
    Friend WithEvents cmdTblView As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox

End Class
