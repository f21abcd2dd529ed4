<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProgress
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblPrgress1 = New System.Windows.Forms.Label
        Me.lblPrgress0 = New System.Windows.Forms.Label
        Me.grpPrgress = New System.Windows.Forms.GroupBox
        Me.cmdAbort = New System.Windows.Forms.Button
        Me.pgbProcess0 = New System.Windows.Forms.ProgressBar
        Me.pgbProcess1 = New System.Windows.Forms.ProgressBar
        Me.grpPrgress.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblPrgress1
        '
        Me.lblPrgress1.AutoSize = True
        Me.lblPrgress1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrgress1.Location = New System.Drawing.Point(17, 82)
        Me.lblPrgress1.Name = "lblPrgress1"
        Me.lblPrgress1.Size = New System.Drawing.Size(29, 12)
        Me.lblPrgress1.TabIndex = 1
        Me.lblPrgress1.Text = "１．３"
        '
        'lblPrgress0
        '
        Me.lblPrgress0.AutoSize = True
        Me.lblPrgress0.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrgress0.Location = New System.Drawing.Point(21, 30)
        Me.lblPrgress0.Name = "lblPrgress0"
        Me.lblPrgress0.Size = New System.Drawing.Size(29, 12)
        Me.lblPrgress0.TabIndex = 2
        Me.lblPrgress0.Text = "１．３"
        '
        'grpPrgress
        '
        Me.grpPrgress.BackColor = System.Drawing.Color.Transparent
        Me.grpPrgress.Controls.Add(Me.cmdAbort)
        Me.grpPrgress.Controls.Add(Me.pgbProcess0)
        Me.grpPrgress.Controls.Add(Me.pgbProcess1)
        Me.grpPrgress.Controls.Add(Me.lblPrgress0)
        Me.grpPrgress.Controls.Add(Me.lblPrgress1)
        Me.grpPrgress.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.grpPrgress.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpPrgress.Location = New System.Drawing.Point(12, 12)
        Me.grpPrgress.Name = "grpPrgress"
        Me.grpPrgress.Size = New System.Drawing.Size(373, 189)
        Me.grpPrgress.TabIndex = 3
        Me.grpPrgress.TabStop = False
        Me.grpPrgress.Text = "最適化処理を実行中．．．"
        '
        'cmdAbort
        '
        Me.cmdAbort.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdAbort.Location = New System.Drawing.Point(155, 138)
        Me.cmdAbort.Name = "cmdAbort"
        Me.cmdAbort.Size = New System.Drawing.Size(70, 31)
        Me.cmdAbort.TabIndex = 5
        Me.cmdAbort.Text = "中断"
        Me.cmdAbort.UseVisualStyleBackColor = True
        '
        'pgbProcess0
        '
        Me.pgbProcess0.Location = New System.Drawing.Point(19, 52)
        Me.pgbProcess0.Name = "pgbProcess0"
        Me.pgbProcess0.Size = New System.Drawing.Size(336, 20)
        Me.pgbProcess0.TabIndex = 4
        '
        'pgbProcess1
        '
        Me.pgbProcess1.Location = New System.Drawing.Point(19, 104)
        Me.pgbProcess1.Name = "pgbProcess1"
        Me.pgbProcess1.Size = New System.Drawing.Size(337, 21)
        Me.pgbProcess1.TabIndex = 3
        '
        'frmProgress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(397, 213)
        Me.Controls.Add(Me.grpPrgress)
        Me.Name = "frmProgress"
        Me.Text = "frmProgress"
        Me.grpPrgress.ResumeLayout(False)
        Me.grpPrgress.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblPrgress1 As System.Windows.Forms.Label
    Friend WithEvents lblPrgress0 As System.Windows.Forms.Label
    Friend WithEvents grpPrgress As System.Windows.Forms.GroupBox
    Friend WithEvents pgbProcess0 As System.Windows.Forms.ProgressBar
    Friend WithEvents pgbProcess1 As System.Windows.Forms.ProgressBar
    Friend WithEvents cmdAbort As System.Windows.Forms.Button

End Class
