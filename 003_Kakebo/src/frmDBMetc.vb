'-----------------------------------------------------------------
'種類：フォーム
'名称；その他の設定
'機能：その他データベースに関する設定を行う
'
'
'戻り値：なし
'機能説明：
' 
'鍵となる引数：
'備考：グラデュエーションの設定など
'
'-----------------------------------------------------------------
Option Strict On
''' <summary>
''' Settings dialog for the gradient background. It keeps the opening frmDBMaintain so that every
''' change redraws that screen too.
''' </summary>
Public Class frmDBMetc
    Private mfrmParent As frmDBMaintain 'ビューのインスタンス
    Private mobjBackGrad As usrGrad.clsBackGrad

    '------------------------------------
    'コントロール類の初期化
    '引数：      　なし
    '戻り値：      なし
    '機能説明：    なし
    '備考：      
    '------------------------------------
    Private Sub Init_Cntls()
        picGraOn.Image = My.Resources.IMG_TOPIMG_GRA
        picGraOff.Image = My.Resources.IMG_TOPIMG_NOGRA
    End Sub
    Public Sub New(ByVal frmParent As frmDBMaintain)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        mfrmParent = frmParent
    End Sub

    '------------------------------------
    'フォームロード時の処理
    'コントロール類の初期化、セッティングのロード
    '引数：      　なし
    '戻り値：      なし
    '機能説明：    なし
    '備考：      
    '------------------------------------
    Private Sub frmDBMetc_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Init_Cntls()

        '描画
        RedrawGra()

        ' Setting optGraOn to True raises its CheckedChanged, which stores the mode and redraws
        ' both screens.
        If ObjPublic.IsGraMode = True Then
            optGraOn.Checked = True
        Else
            optGraOff.Checked = True
            ' Checking optGraOff leaves optGraOn unchecked, so no CheckedChanged fires. The
            ' handler is called directly to draw the plain background here and on the parent.
            optGraOnOff_CheckedChanged(Nothing, Nothing)
        End If
    End Sub
    '------------------------------------
    '終了処理
    '奥の画面を再表示、フォームを破棄
    '引数：      　なし
    '戻り値：      なし
    '機能説明：    なし
    '備考：      
    '------------------------------------
    Private Sub frmDBMetc_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The parent drops its reference to this dialog before the dialog is disposed.
        mfrmParent.SetDBMetcObj_Nothing()
        mfrmParent = Nothing
        e.Cancel = False
    End Sub
    '------------------------------------
    'フォームクローズ時の処理
    'オブジェクトの破棄
    '引数：      　なし
    '戻り値：      なし
    '機能説明：    なし
    '備考：      
    '------------------------------------
    Private Sub frmDBMetc_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not mobjBackGrad Is Nothing Then
            mobjBackGrad.Dispose()
            mobjBackGrad = Nothing
        End If
        Me.Dispose()
    End Sub
    '------------------------------------
    '描画の処理
    '
    '引数：      　なし
    '戻り値：      なし
    '機能説明：    なし
    '備考：      
    '------------------------------------
    Private Sub frmDBMetc_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If Not mobjBackGrad Is Nothing Then
            e.Graphics.DrawImage(mobjBackGrad.GraduationImage, 0, 0)
        End If
    End Sub

    '------------------------------------
    'オンオフの処理
    '背景描画を指示
    '引数：      　なし
    '戻り値：      なし
    '機能説明：    なし
    '備考：      
    '------------------------------------
    Private Sub optGraOnOff_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optGraOn.CheckedChanged
        ' Only optGraOn is wired to this handler. Selecting optGraOff unchecks optGraOn and raises
        ' this too, so one handler covers both buttons.
        ObjPublic.IsGraMode = optGraOn.Checked
        RedrawGra()
        mfrmParent.RedrawGra()
    End Sub
    '------------------------------------
    'とじるボタンクリック
    'フォームを閉じる
    '引数：      　なし
    '戻り値：      なし
    '機能説明：    なし
    '備考：      
    '------------------------------------
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
    '------------------------------------
    'フォームを再描画する
    '引数：      　なし
    '戻り値：      なし
    '機能説明：    なし
    '備考：      
    '------------------------------------
    Private Sub RedrawGra()
        Dim blnMode As Boolean
        Dim colColor As Color

        blnMode = ObjPublic.IsGraMode
        ' In gradient mode the close button is made transparent so the gradient shows through it.
        ' Plain mode restores the system control color.
        If blnMode Then
            '背景描画
            colColor = Color.Transparent
            If mobjBackGrad Is Nothing Then
                mobjBackGrad = New usrGrad.clsBackGrad
            End If
            ' The image is rebuilt from the current form bounds on every call.
            mobjBackGrad.DrawBackgroundImage(Me.Bounds)
        Else
            If Not mobjBackGrad Is Nothing Then
                mobjBackGrad.Dispose()
            End If
            mobjBackGrad = Nothing
            colColor = SystemColors.Control
        End If
        ' Paint draws the image only while mobjBackGrad exists.
        Me.Invalidate()

        cmdClose.BackColor = colColor

    End Sub

    Private Sub picGraOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picGraOn.Click
        ' The handler runs with the current check state, so this reapplies the present setting and
        ' redraws. It does not select the gradient option.
        optGraOnOff_CheckedChanged(Nothing, Nothing)
    End Sub
End Class
