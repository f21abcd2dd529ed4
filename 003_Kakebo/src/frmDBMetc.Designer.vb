<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDBMetc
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
        Me.grpBack = New System.Windows.Forms.GroupBox
        Me.picGraOff = New System.Windows.Forms.PictureBox
        Me.optGraOff = New System.Windows.Forms.RadioButton
        Me.optGraOn = New System.Windows.Forms.RadioButton
        Me.picGraOn = New System.Windows.Forms.PictureBox
        Me.cmdClose = New System.Windows.Forms.Button
        Me.grpBack.SuspendLayout()
        CType(Me.picGraOff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picGraOn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpBack
        '
        Me.grpBack.BackColor = System.Drawing.Color.Transparent
        Me.grpBack.Controls.Add(Me.picGraOff)
        Me.grpBack.Controls.Add(Me.optGraOff)
        Me.grpBack.Controls.Add(Me.optGraOn)
        Me.grpBack.Controls.Add(Me.picGraOn)
        Me.grpBack.Location = New System.Drawing.Point(12, 12)
        Me.grpBack.Name = "grpBack"
        Me.grpBack.Size = New System.Drawing.Size(337, 141)
        Me.grpBack.TabIndex = 0
        Me.grpBack.TabStop = False
        Me.grpBack.Text = "画面の背景"
        '
        'picGraOff
        '
        Me.picGraOff.Location = New System.Drawing.Point(171, 40)
        Me.picGraOff.Name = "picGraOff"
        Me.picGraOff.Size = New System.Drawing.Size(146, 86)
        Me.picGraOff.TabIndex = 5
        Me.picGraOff.TabStop = False
        '
        'optGraOff
        '
        Me.optGraOff.AutoSize = True
        Me.optGraOff.Location = New System.Drawing.Point(181, 18)
        Me.optGraOff.Name = "optGraOff"
        Me.optGraOff.Size = New System.Drawing.Size(42, 16)
        Me.optGraOff.TabIndex = 4
        Me.optGraOff.TabStop = True
        Me.optGraOff.Text = "なし"
        Me.optGraOff.UseVisualStyleBackColor = True
        '
        'optGraOn
        '
        Me.optGraOn.AutoSize = True
        Me.optGraOn.Location = New System.Drawing.Point(22, 18)
        Me.optGraOn.Name = "optGraOn"
        Me.optGraOn.Size = New System.Drawing.Size(102, 16)
        Me.optGraOn.TabIndex = 3
        Me.optGraOn.TabStop = True
        Me.optGraOn.Text = "グラデュエーション"
        Me.optGraOn.UseVisualStyleBackColor = True
        '
        'picGraOn
        '
        Me.picGraOn.Location = New System.Drawing.Point(12, 40)
        Me.picGraOn.Name = "picGraOn"
        Me.picGraOn.Size = New System.Drawing.Size(146, 86)
        Me.picGraOn.TabIndex = 0
        Me.picGraOn.TabStop = False
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.Color.Transparent
        Me.cmdClose.Location = New System.Drawing.Point(193, 163)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(143, 43)
        Me.cmdClose.TabIndex = 17
        Me.cmdClose.Text = "閉じる"
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'frmDBMetc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(361, 214)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.grpBack)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmDBMetc"
        Me.Text = "その他の設定"
        Me.grpBack.ResumeLayout(False)
        Me.grpBack.PerformLayout()
        CType(Me.picGraOff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picGraOn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpBack As System.Windows.Forms.GroupBox
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents picGraOn As System.Windows.Forms.PictureBox
    Friend WithEvents picGraOff As System.Windows.Forms.PictureBox
    Friend WithEvents optGraOff As System.Windows.Forms.RadioButton
    Friend WithEvents optGraOn As System.Windows.Forms.RadioButton
End Class
