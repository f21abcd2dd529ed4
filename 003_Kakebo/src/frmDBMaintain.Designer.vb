<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDBMaintain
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
        Me.cmdDbImport = New System.Windows.Forms.Button
        Me.cmdDbEdit = New System.Windows.Forms.Button
        Me.cmdOptimize = New System.Windows.Forms.Button
        Me.cmdDbReset = New System.Windows.Forms.Button
        Me.cmdDbMerge = New System.Windows.Forms.Button
        Me.cmdDbExport = New System.Windows.Forms.Button
        Me.grpMdbInOut = New System.Windows.Forms.GroupBox
        Me.lblDbInOut = New System.Windows.Forms.Label
        Me.grpDbKeep = New System.Windows.Forms.GroupBox
        Me.cmdCreateMdbFromIni = New System.Windows.Forms.Button
        Me.cmdCreateInifromMdb = New System.Windows.Forms.Button
        Me.cmdSqlDInput = New System.Windows.Forms.Button
        Me.grpDbEdit = New System.Windows.Forms.GroupBox
        Me.lblDbEdit = New System.Windows.Forms.Label
        Me.cmdBack = New System.Windows.Forms.Button
        Me.grpEtc = New System.Windows.Forms.GroupBox
        Me.cmdEtcFrm = New System.Windows.Forms.Button
        Me.grpMdbInOut.SuspendLayout()
        Me.grpDbKeep.SuspendLayout()
        Me.grpDbEdit.SuspendLayout()
        Me.grpEtc.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdDbImport
        '
        Me.cmdDbImport.BackColor = System.Drawing.Color.Transparent
        Me.cmdDbImport.Location = New System.Drawing.Point(10, 23)
        Me.cmdDbImport.Name = "cmdDbImport"
        Me.cmdDbImport.Size = New System.Drawing.Size(143, 43)
        Me.cmdDbImport.TabIndex = 6
        Me.cmdDbImport.Text = "インポート" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "（データ復元）"
        Me.cmdDbImport.UseVisualStyleBackColor = False
        '
        'cmdDbEdit
        '
        Me.cmdDbEdit.BackColor = System.Drawing.Color.Transparent
        Me.cmdDbEdit.Location = New System.Drawing.Point(10, 18)
        Me.cmdDbEdit.Name = "cmdDbEdit"
        Me.cmdDbEdit.Size = New System.Drawing.Size(143, 43)
        Me.cmdDbEdit.TabIndex = 7
        Me.cmdDbEdit.Text = "保存する" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "データ項目を変更"
        Me.cmdDbEdit.UseVisualStyleBackColor = False
        '
        'cmdOptimize
        '
        Me.cmdOptimize.BackColor = System.Drawing.Color.Transparent
        Me.cmdOptimize.Location = New System.Drawing.Point(308, 18)
        Me.cmdOptimize.Name = "cmdOptimize"
        Me.cmdOptimize.Size = New System.Drawing.Size(143, 43)
        Me.cmdOptimize.TabIndex = 8
        Me.cmdOptimize.Text = "最適化"
        Me.cmdOptimize.UseVisualStyleBackColor = False
        '
        'cmdDbReset
        '
        Me.cmdDbReset.BackColor = System.Drawing.Color.Transparent
        Me.cmdDbReset.Location = New System.Drawing.Point(10, 18)
        Me.cmdDbReset.Name = "cmdDbReset"
        Me.cmdDbReset.Size = New System.Drawing.Size(143, 43)
        Me.cmdDbReset.TabIndex = 9
        Me.cmdDbReset.Text = "全データのリセット" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "（初期化）"
        Me.cmdDbReset.UseVisualStyleBackColor = False
        '
        'cmdDbMerge
        '
        Me.cmdDbMerge.BackColor = System.Drawing.Color.Transparent
        Me.cmdDbMerge.Location = New System.Drawing.Point(308, 67)
        Me.cmdDbMerge.Name = "cmdDbMerge"
        Me.cmdDbMerge.Size = New System.Drawing.Size(143, 43)
        Me.cmdDbMerge.TabIndex = 10
        Me.cmdDbMerge.Text = "mdbのデータを追加" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "（マージ）"
        Me.cmdDbMerge.UseVisualStyleBackColor = False
        '
        'cmdDbExport
        '
        Me.cmdDbExport.BackColor = System.Drawing.Color.Transparent
        Me.cmdDbExport.Location = New System.Drawing.Point(159, 23)
        Me.cmdDbExport.Name = "cmdDbExport"
        Me.cmdDbExport.Size = New System.Drawing.Size(143, 43)
        Me.cmdDbExport.TabIndex = 11
        Me.cmdDbExport.Text = "エクスポート" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "（バックアップ）"
        Me.cmdDbExport.UseVisualStyleBackColor = False
        '
        'grpMdbInOut
        '
        Me.grpMdbInOut.BackColor = System.Drawing.Color.Transparent
        Me.grpMdbInOut.Controls.Add(Me.lblDbInOut)
        Me.grpMdbInOut.Controls.Add(Me.cmdDbExport)
        Me.grpMdbInOut.Controls.Add(Me.cmdDbImport)
        Me.grpMdbInOut.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.grpMdbInOut.Location = New System.Drawing.Point(7, 12)
        Me.grpMdbInOut.Name = "grpMdbInOut"
        Me.grpMdbInOut.Size = New System.Drawing.Size(475, 84)
        Me.grpMdbInOut.TabIndex = 13
        Me.grpMdbInOut.TabStop = False
        Me.grpMdbInOut.Text = "データベース全体のインポート／エクスポート"
        '
        'lblDbInOut
        '
        Me.lblDbInOut.AutoSize = True
        Me.lblDbInOut.Location = New System.Drawing.Point(319, 24)
        Me.lblDbInOut.Name = "lblDbInOut"
        Me.lblDbInOut.Size = New System.Drawing.Size(128, 48)
        Me.lblDbInOut.TabIndex = 12
        Me.lblDbInOut.Text = "\dbフォルダ内の" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "kakebo.ini/kakebo.mdb、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "２つのファイルの" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入れ替えをします。" & _
            ""
        '
        'grpDbKeep
        '
        Me.grpDbKeep.BackColor = System.Drawing.Color.Transparent
        Me.grpDbKeep.Controls.Add(Me.cmdCreateMdbFromIni)
        Me.grpDbKeep.Controls.Add(Me.cmdCreateInifromMdb)
        Me.grpDbKeep.Controls.Add(Me.cmdSqlDInput)
        Me.grpDbKeep.Controls.Add(Me.cmdOptimize)
        Me.grpDbKeep.Controls.Add(Me.cmdDbMerge)
        Me.grpDbKeep.Controls.Add(Me.cmdDbReset)
        Me.grpDbKeep.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.grpDbKeep.Location = New System.Drawing.Point(7, 192)
        Me.grpDbKeep.Name = "grpDbKeep"
        Me.grpDbKeep.Size = New System.Drawing.Size(475, 120)
        Me.grpDbKeep.TabIndex = 14
        Me.grpDbKeep.TabStop = False
        Me.grpDbKeep.Text = "メンテナンス処理"
        '
        'cmdCreateMdbFromIni
        '
        Me.cmdCreateMdbFromIni.BackColor = System.Drawing.Color.Transparent
        Me.cmdCreateMdbFromIni.Location = New System.Drawing.Point(159, 67)
        Me.cmdCreateMdbFromIni.Name = "cmdCreateMdbFromIni"
        Me.cmdCreateMdbFromIni.Size = New System.Drawing.Size(143, 43)
        Me.cmdCreateMdbFromIni.TabIndex = 12
        Me.cmdCreateMdbFromIni.Text = "iniファイルからmdbファイルを作成して取り込む"
        Me.cmdCreateMdbFromIni.UseVisualStyleBackColor = False
        '
        'cmdCreateInifromMdb
        '
        Me.cmdCreateInifromMdb.BackColor = System.Drawing.Color.Transparent
        Me.cmdCreateInifromMdb.Location = New System.Drawing.Point(10, 67)
        Me.cmdCreateInifromMdb.Name = "cmdCreateInifromMdb"
        Me.cmdCreateInifromMdb.Size = New System.Drawing.Size(143, 43)
        Me.cmdCreateInifromMdb.TabIndex = 11
        Me.cmdCreateInifromMdb.Text = "アクセス形式ファイル(mdb)に入れ替える"
        Me.cmdCreateInifromMdb.UseVisualStyleBackColor = False
        '
        'cmdSqlDInput
        '
        Me.cmdSqlDInput.BackColor = System.Drawing.Color.Transparent
        Me.cmdSqlDInput.Location = New System.Drawing.Point(159, 18)
        Me.cmdSqlDInput.Name = "cmdSqlDInput"
        Me.cmdSqlDInput.Size = New System.Drawing.Size(143, 43)
        Me.cmdSqlDInput.TabIndex = 9
        Me.cmdSqlDInput.Text = "SQL直入力による" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "テーブル編集"
        Me.cmdSqlDInput.UseVisualStyleBackColor = False
        '
        'grpDbEdit
        '
        Me.grpDbEdit.BackColor = System.Drawing.Color.Transparent
        Me.grpDbEdit.Controls.Add(Me.lblDbEdit)
        Me.grpDbEdit.Controls.Add(Me.cmdDbEdit)
        Me.grpDbEdit.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.grpDbEdit.Location = New System.Drawing.Point(7, 107)
        Me.grpDbEdit.Name = "grpDbEdit"
        Me.grpDbEdit.Size = New System.Drawing.Size(475, 73)
        Me.grpDbEdit.TabIndex = 15
        Me.grpDbEdit.TabStop = False
        Me.grpDbEdit.Text = "保存形式の編集"
        '
        'lblDbEdit
        '
        Me.lblDbEdit.Location = New System.Drawing.Point(317, 18)
        Me.lblDbEdit.Name = "lblDbEdit"
        Me.lblDbEdit.Size = New System.Drawing.Size(142, 43)
        Me.lblDbEdit.TabIndex = 8
        Me.lblDbEdit.Text = "テーブルの追加・削除、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "カラムの追加・削除・変更" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "を行います。"
        Me.lblDbEdit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdBack
        '
        Me.cmdBack.BackColor = System.Drawing.Color.Transparent
        Me.cmdBack.Location = New System.Drawing.Point(339, 456)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(143, 43)
        Me.cmdBack.TabIndex = 16
        Me.cmdBack.Text = "戻る"
        Me.cmdBack.UseVisualStyleBackColor = False
        '
        'grpEtc
        '
        Me.grpEtc.BackColor = System.Drawing.Color.Transparent
        Me.grpEtc.Controls.Add(Me.cmdEtcFrm)
        Me.grpEtc.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.grpEtc.Location = New System.Drawing.Point(7, 324)
        Me.grpEtc.Name = "grpEtc"
        Me.grpEtc.Size = New System.Drawing.Size(475, 74)
        Me.grpEtc.TabIndex = 18
        Me.grpEtc.TabStop = False
        Me.grpEtc.Text = "その他設定"
        '
        'cmdEtcFrm
        '
        Me.cmdEtcFrm.BackColor = System.Drawing.Color.Transparent
        Me.cmdEtcFrm.Location = New System.Drawing.Point(10, 18)
        Me.cmdEtcFrm.Name = "cmdEtcFrm"
        Me.cmdEtcFrm.Size = New System.Drawing.Size(143, 43)
        Me.cmdEtcFrm.TabIndex = 9
        Me.cmdEtcFrm.Text = "その他設定"
        Me.cmdEtcFrm.UseVisualStyleBackColor = False
        '
        'frmDBMaintain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(498, 506)
        Me.Controls.Add(Me.grpEtc)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.grpDbEdit)
        Me.Controls.Add(Me.grpDbKeep)
        Me.Controls.Add(Me.grpMdbInOut)
        Me.Name = "frmDBMaintain"
        Me.Text = "データベース メンテナンス画面"
        Me.grpMdbInOut.ResumeLayout(False)
        Me.grpMdbInOut.PerformLayout()
        Me.grpDbKeep.ResumeLayout(False)
        Me.grpDbEdit.ResumeLayout(False)
        Me.grpEtc.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdDbImport As System.Windows.Forms.Button
    Friend WithEvents cmdDbEdit As System.Windows.Forms.Button
    Friend WithEvents cmdOptimize As System.Windows.Forms.Button
    Friend WithEvents cmdDbReset As System.Windows.Forms.Button
    Friend WithEvents cmdDbMerge As System.Windows.Forms.Button
    Friend WithEvents cmdDbExport As System.Windows.Forms.Button
    Friend WithEvents grpMdbInOut As System.Windows.Forms.GroupBox
    Friend WithEvents cmdSqlDInput As System.Windows.Forms.Button
    Friend WithEvents grpDbEdit As System.Windows.Forms.GroupBox
    Friend WithEvents lblDbEdit As System.Windows.Forms.Label
    Friend WithEvents lblDbInOut As System.Windows.Forms.Label
    Friend WithEvents grpDbKeep As System.Windows.Forms.GroupBox
    Friend WithEvents cmdBack As System.Windows.Forms.Button
    Friend WithEvents cmdCreateInifromMdb As System.Windows.Forms.Button
    Friend WithEvents cmdCreateMdbFromIni As System.Windows.Forms.Button
    Friend WithEvents grpEtc As System.Windows.Forms.GroupBox
    Friend WithEvents cmdEtcFrm As System.Windows.Forms.Button
End Class
