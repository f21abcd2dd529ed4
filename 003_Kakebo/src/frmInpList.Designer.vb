<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInpList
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
        Me.components = New System.ComponentModel.Container
        Me.lblTitle = New System.Windows.Forms.Label
        Me.timOpa = New System.Windows.Forms.Timer(Me.components)
        Me.uglList = New usrGrad.usrGradList
        Me.lstList = New System.Windows.Forms.ListBox
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Location = New System.Drawing.Point(10, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(65, 12)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "選択肢一覧"
        '
        'uglList
        '
        Me.uglList.BackgroundColorEnd = System.Drawing.Color.White
        Me.uglList.BackgroundColorStart = System.Drawing.Color.Black
        Me.uglList.FontColorEnd = System.Drawing.Color.Black
        Me.uglList.FontColorStart = System.Drawing.Color.Black
        Me.uglList.Location = New System.Drawing.Point(7, 28)
        Me.uglList.MouseDragEnable = True
        Me.uglList.Name = "uglList"
        Me.uglList.SelectedIndex = -1
        Me.uglList.Size = New System.Drawing.Size(217, 171)
        Me.uglList.TabIndex = 0
        '
        'lstList
        '
        Me.lstList.FormattingEnabled = True
        Me.lstList.ItemHeight = 12
        Me.lstList.Location = New System.Drawing.Point(128, 178)
        Me.lstList.Name = "lstList"
        Me.lstList.Size = New System.Drawing.Size(96, 76)
        Me.lstList.TabIndex = 3
        '
        'frmInpList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 266)
        Me.Controls.Add(Me.lstList)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.uglList)
        Me.Name = "frmInpList"
        Me.Text = "候補一覧"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uglList As usrGrad.usrGradList
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents timOpa As System.Windows.Forms.Timer
    Friend WithEvents lstList As System.Windows.Forms.ListBox
End Class
