<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSQLExcec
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
    Public WithEvents cmdSQLExec As System.Windows.Forms.Button
    Public WithEvents cmdEnd As System.Windows.Forms.Button
    Public WithEvents cmdfile As System.Windows.Forms.Button
    Public cdlg1Open As System.Windows.Forms.OpenFileDialog
    Public WithEvents txtpath As System.Windows.Forms.TextBox
    Public WithEvents cmdConnect As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    '修正するには Windows フォーム デザイナを使用してください。  
    '修正する場合は、コード エディタを使用しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmdSQLExec = New System.Windows.Forms.Button
        Me.cmdEnd = New System.Windows.Forms.Button
        Me.cmdfile = New System.Windows.Forms.Button
        Me.cdlg1Open = New System.Windows.Forms.OpenFileDialog
        Me.txtpath = New System.Windows.Forms.TextBox
        Me.cmdConnect = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.usrFlg = New NewFlg.usrFlg
        Me.cmdCreateMdb = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'cmdSQLExec
        '
        Me.cmdSQLExec.BackColor = System.Drawing.Color.Transparent
        Me.cmdSQLExec.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSQLExec.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSQLExec.Location = New System.Drawing.Point(12, 112)
        Me.cmdSQLExec.Name = "cmdSQLExec"
        Me.cmdSQLExec.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSQLExec.Size = New System.Drawing.Size(73, 41)
        Me.cmdSQLExec.TabIndex = 2
        Me.cmdSQLExec.Text = "ＳＱＬ実行"
        Me.cmdSQLExec.UseVisualStyleBackColor = False
        '
        'cmdEnd
        '
        Me.cmdEnd.BackColor = System.Drawing.Color.Transparent
        Me.cmdEnd.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEnd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEnd.Location = New System.Drawing.Point(511, 116)
        Me.cmdEnd.Name = "cmdEnd"
        Me.cmdEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEnd.Size = New System.Drawing.Size(73, 33)
        Me.cmdEnd.TabIndex = 3
        Me.cmdEnd.Text = "終了"
        Me.cmdEnd.UseVisualStyleBackColor = False
        '
        'cmdfile
        '
        Me.cmdfile.BackColor = System.Drawing.Color.Transparent
        Me.cmdfile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdfile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdfile.Location = New System.Drawing.Point(517, 61)
        Me.cmdfile.Name = "cmdfile"
        Me.cmdfile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdfile.Size = New System.Drawing.Size(67, 33)
        Me.cmdfile.TabIndex = 5
        Me.cmdfile.Text = "指定"
        Me.cmdfile.UseVisualStyleBackColor = False
        '
        'txtpath
        '
        Me.txtpath.AcceptsReturn = True
        Me.txtpath.BackColor = System.Drawing.SystemColors.Window
        Me.txtpath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtpath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtpath.Location = New System.Drawing.Point(12, 66)
        Me.txtpath.MaxLength = 0
        Me.txtpath.Multiline = True
        Me.txtpath.Name = "txtpath"
        Me.txtpath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtpath.Size = New System.Drawing.Size(499, 26)
        Me.txtpath.TabIndex = 4
        Me.txtpath.Text = "txtpath" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'cmdConnect
        '
        Me.cmdConnect.BackColor = System.Drawing.Color.Transparent
        Me.cmdConnect.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdConnect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdConnect.Location = New System.Drawing.Point(12, 29)
        Me.cmdConnect.Name = "cmdConnect"
        Me.cmdConnect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdConnect.Size = New System.Drawing.Size(81, 33)
        Me.cmdConnect.TabIndex = 1
        Me.cmdConnect.Text = "DB接続"
        Me.cmdConnect.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(16, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(177, 25)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "SQL文実行プログラム"
        '
        'usrFlg
        '
        Me.usrFlg.Col = 0
        Me.usrFlg.FixedCols = 1
        Me.usrFlg.FixedRows = 1
        Me.usrFlg.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.usrFlg.InputColsNum = 0
        Me.usrFlg.IsCellsChanged = False
        Me.usrFlg.Location = New System.Drawing.Point(12, 159)
        Me.usrFlg.MaxCol = 1
        Me.usrFlg.MaxRow = 30
        Me.usrFlg.Name = "usrFlg"
        Me.usrFlg.Redraw = True
        Me.usrFlg.Row = 0
        Me.usrFlg.Set_DelegateColChanged = Nothing
        Me.usrFlg.Size = New System.Drawing.Size(429, 158)
        Me.usrFlg.SortCmpFunc = Nothing
        Me.usrFlg.TabIndex = 6
        Me.usrFlg.TopCol = 0
        Me.usrFlg.TopRow = 0
        '
        'cmdCreateMdb
        '
        Me.cmdCreateMdb.BackColor = System.Drawing.Color.Transparent
        Me.cmdCreateMdb.Location = New System.Drawing.Point(267, 112)
        Me.cmdCreateMdb.Name = "cmdCreateMdb"
        Me.cmdCreateMdb.Size = New System.Drawing.Size(101, 31)
        Me.cmdCreateMdb.TabIndex = 8
        Me.cmdCreateMdb.Text = "mdb新規作成"
        Me.cmdCreateMdb.UseVisualStyleBackColor = False
        '
        'frmSQLExcec
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(613, 329)
        Me.Controls.Add(Me.cmdCreateMdb)
        Me.Controls.Add(Me.usrFlg)
        Me.Controls.Add(Me.cmdSQLExec)
        Me.Controls.Add(Me.cmdEnd)
        Me.Controls.Add(Me.cmdfile)
        Me.Controls.Add(Me.txtpath)
        Me.Controls.Add(Me.cmdConnect)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "frmSQLExcec"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "SQL実行プログラム（JET専用）"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents usrFlg As NewFlg.usrFlg
    Friend WithEvents cmdCreateMdb As System.Windows.Forms.Button
#End Region
End Class
