'-----------------------------------------------------------------
'種類：フォーム
'名称；情報エリアのリスト
'機能：グラデュエーションによるリストもしくはリストボックスによる
'     一覧表示
'
'戻り値：なし
'機能説明：
' 
'鍵となる引数：なし
'備考：
'
'-----------------------------------------------------------------
Option Strict On

Imports usrGrad

''' <summary>
''' A topmost list window that shows items either in a gradient-drawn list control or in a plain
''' ListBox, fading its opacity up and down under a timer as the mouse or selection changes.
''' </summary>
Public Class frmInpList
    'アクション中止表示   
    Private Enum enmACTION As Integer
        ''' <summary>
        ''' Timer state read by timOpa_Tick. NONE stops the timer on the next tick, CLOSEING fades
        ''' to zero, and WEAKING waits and then fades down to the minimum.
        ''' </summary>
        NONE
        STRONGING
        WEAKING
        CLOSEING
        DISPOSING
    End Enum

    ''' <summary>
    ''' ShowFormStrong raises the form to this opacity. A WEAKING fade then steps it down by 0.1
    ''' until it drops below mdblOPACITY_MIN.
    ''' </summary>
    Private Const mdblOPACITY_MAX As Double = 0.85
    Private Const mdblOPACITY_MIN As Double = 0.3

    ''' <summary>
    ''' Counts WEAKING ticks. Fading starts only after 40 ticks, so a freshly raised form stays
    ''' fully visible for 40 timer intervals.
    ''' </summary>
    Private mintOpaCnt As Integer   '透明度変化のタイマーカウンタ
    ''' <summary>
    ''' Holds the same ArrayList reference the caller passed to SetList, not a copy.
    ''' </summary>
    Private marDatas As ArrayList   '表示リスト
    ''' <summary>
    ''' Captured once at load from ObjPublic.IsGraMode. It decides which of the two list controls
    ''' survives Init_Ctrls.
    ''' </summary>
    Private mblnEnableGra As Boolean '描画モード　TRUE グラデュエーション FALSE リストボックス
    Private menmStatus As enmACTION
    ''' <summary>
    ''' True only while a tick is running. FormClosing waits on it so controls are not destroyed
    ''' mid-tick.
    ''' </summary>
    Private mblnTimerRunning As Boolean 'タイマーアクション中にコントロールの破壊を防止
    Private mobjBackGrad As clsBackGrad    '描画オブジェクト

    '------------------------------------
    'フォームの非表示(完全ではない)
    '徐々に透明にして消す
    '引数：      　なし
    '戻り値：      なし
    '機能説明：    なし
    '備考：      
    '------------------------------------
    Friend Sub ShadowForm()
        ' The fade leaves the form open at opacity 0 rather than closing it.
        menmStatus = enmACTION.CLOSEING

        ' Stop then Start restarts the interval, so a fade requested during another fade begins a
        ' full interval later.
        timOpa.Stop()
        timOpa.Enabled = True
        timOpa.Start()

        mintOpaCnt = 0
    End Sub
    '------------------------------------
    'フォームを表示させる
    '強制的に On Top にしない
    '引数：      　なし
    '戻り値：      なし
    '機能説明：    なし
    '備考：      
    '------------------------------------
    Friend Sub ShowFormStrong()
        ' Once DISPOSING, the form is no longer raised.
        If menmStatus = enmACTION.DISPOSING Then Exit Sub
        ' Setting WEAKING means every raise is followed by an automatic fade. From 0.85 the steps
        ' run 0.75, 0.65 … 0.35, 0.25, stopping at about 0.25 after six fade ticks.
        menmStatus = enmACTION.WEAKING

        Opacity = mdblOPACITY_MAX
        timOpa.Stop()
        timOpa.Enabled = True
        timOpa.Start()

        mintOpaCnt = 0
    End Sub
    '------------------------------------
    'リストコントロールにデータを設定する
    '引数：      arList デリゲートコンテナを格納する配列リスト
    '戻り値：      なし
    '機能説明：    なし
    '備考：      
    '------------------------------------
    Friend Sub SetList(ByVal arList As ArrayList)
        Dim strTexts As String

        ' Stored before the mode branch, so the Index setter can range-check against it in either
        ' mode.
        marDatas = arList
        If mblnEnableGra Then
            uglList.SetItems(arList)
        Else
            '既存のアイテムをクリア
            lstList.Items.Clear()

            ' Clearing first means a Nothing list leaves the ListBox empty.
            If arList Is Nothing Then Exit Sub

            '全テキスト設定
            Dim j As Integer
            For j = 0 To arList.Count - 1
                ' Each item is converted to String for the ListBox.
                strTexts = CType(arList.Item(j), String)
                lstList.Items.Add(strTexts)
            Next j

            '選択をゼロに
            If lstList.Items.Count > 0 Then
                ' Selects the first row, so a non-empty list always starts with a selection.
                lstList.SelectedIndex = 0
            End If
        End If
    End Sub

    '------------------------------------
    '選択されているリストのインデックスを取得・設定を行う
    '引数：      　なし
    '戻り値：      なし
    '機能説明：    なし
    '備考：      
    '------------------------------------
    Friend Property Index() As Integer
        Get
            Dim intRet As Integer
            If mblnEnableGra Then
                '描画フラグがグラの場合
                intRet = uglList.SelectedIndex
            Else
                ' The ListBox reports -1 when nothing is selected.
                intRet = lstList.SelectedIndex
            End If
            Return intRet
        End Get
        Set(ByVal intIndex As Integer)
            If intIndex < 0 Then Exit Property
            ' Out-of-range indexes are ignored silently. Index 5 on a 5-item list does nothing.
            If intIndex >= marDatas.Count Then Exit Property

            ' Any programmatic selection also brings the form back to full opacity and restarts
            ' the fade.
            ShowFormStrong()
            If mblnEnableGra Then
                '描画フラグがグラの場合
                uglList.SelectedIndex = intIndex
            Else
                lstList.SelectedIndex = intIndex
            End If
        End Set
    End Property
    '------------------------------------
    '再描画
    '引数：      　なし
    '戻り値：      なし
    '機能説明：    なし
    '備考：      
    '------------------------------------
    Friend Sub RedrawList()
        ' The ListBox repaints itself, so only the gradient list needs an explicit draw.
        If Not mblnEnableGra Then Exit Sub
        uglList.DrawList()
        uglList.Refresh()
    End Sub
    '------------------------------------
    'フォームロード時の処理
    'フォームのコントロールの設定
    '引数：      　なし
    '戻り値：      なし
    '機能説明：    なし
    '備考：      
    '------------------------------------
    Private Sub frmInpList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '描画モードの取得
        mblnEnableGra = ObjPublic.IsGraMode
        ' Cleared so FormClosed skips list cleanup when SetList was never called.
        marDatas = Nothing

        'コントロールの初期化
        Init_Ctrls()

        '描画
        Me.frmInpList_Resize(Nothing, Nothing)
    End Sub
    '------------------------------------
    'フォーム表示時のコントロールの初期化
    '引数：      　なし
    '戻り値：      なし
    '機能説明：    なし
    '備考：      
    '------------------------------------
    Private Sub Init_Ctrls()
        ' Also enables the timer. With status NONE, its first tick simply stops it again.
        Me.TopMost = True
        Me.ShowInTaskbar = True
        timOpa.Enabled = True

        ' Only one list control is kept. The other is disposed here, and Resize, SetList and Index
        ' then touch only the kept one.
        If mblnEnableGra Then
            '描画フラグがグラの場合
            uglList.MouseDragEnable = False
            lstList.Visible = False
            lstList.Dispose()
        Else
            'グラのコントロールを削除
            lstList.Top = uglList.Top
            uglList.Dispose()
            lstList.Items.Clear()
            Me.TopMost = True
        End If
        menmStatus = enmACTION.NONE
    End Sub
    '------------------------------------
    'フォームをとじる場合の処理
    '開放するオブジェクト、終了を遅延するタイマーの処理など
    '引数：      　なし
    '戻り値：      なし
    '機能説明：    なし
    '備考：      
    '------------------------------------
    Private Sub frmInpList_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '閉じる場合直ちに閉じるのではなく 0.5秒くらい消すのをゆっくりにする
        Dim dttClose As DateTime

        ' A user close is turned into a fade-out and cancelled, so the window stays alive for
        ' reuse.
        If e.CloseReason = CloseReason.UserClosing Then
            ' Skips restarting the fade when one is already closing the form.
            If menmStatus <> enmACTION.CLOSEING And menmStatus <> enmACTION.DISPOSING Then
                ShadowForm()
            End If
            e.Cancel = True
        Else
            ' For other close reasons, a tick in progress is allowed up to one second to finish
            ' before the form is destroyed.
            If mblnTimerRunning Then
                dttClose = Date.Now.AddSeconds(1)

                ' Status NONE and a stopped timer mean no further fade steps begin while waiting.
                menmStatus = enmACTION.NONE
                timOpa.Enabled = False
                timOpa.Stop()

                While (dttClose > Date.Now)
                    ' Pumps messages so the running tick can complete and clear mblnTimerRunning.
                    System.Windows.Forms.Application.DoEvents()
                    If mblnTimerRunning = False Then Exit While
                End While
            End If

            e.Cancel = False
        End If
    End Sub
    '------------------------------------
    'フォームクローズ時の処理
    'オブジェクトの破棄
    '引数：      　なし
    '戻り値：      なし
    '機能説明：    なし
    '備考：      
    '------------------------------------
    Private Sub frmInpList_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Removes items one by one from the shared ArrayList, so the caller's list passed to
        ' SetList ends up empty too.
        If marDatas Is Nothing = False Then
            While marDatas.Count > 0
                Dim strTexts As String = CType(marDatas.Item(0), String)
                marDatas.RemoveAt(0)
                strTexts = Nothing
            End While
            marDatas.Clear()
            marDatas = Nothing
        End If

        If mblnEnableGra Then
            '描画フラグがグラの場合
            uglList.Dispose()
        Else
            lstList.Dispose()
        End If

        If Not mobjBackGrad Is Nothing Then
            mobjBackGrad.Dispose()
            mobjBackGrad = Nothing
        End If
    End Sub
    '------------------------------------
    'フォームのリサイズ
    'コントロールのサイズ、位置の変更、描画処理
    '引数：      　なし
    '戻り値：      なし
    '機能説明：    なし
    '備考：      
    '------------------------------------
    Private Sub frmInpList_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Fixed margins. For a 300×200 form with top 30, the list becomes 285 wide and 135 high.
        If mblnEnableGra Then
            '描画フラグがグラの場合
            uglList.Left = 5
            uglList.Width = Me.Width - 15
            uglList.Height = Me.Height - uglList.Top - 35
        Else
            lstList.Left = 5
            lstList.Width = Me.Width - 15
            lstList.Height = Me.Height - uglList.Top - 35
        End If
        ' The background bitmap is rebuilt at the new Bounds on every resize.
        Me.RedrawGra()
    End Sub
    '------------------------------------
    '描画の処理
    '
    '引数：      　なし
    '戻り値：      なし
    '機能説明：    なし
    '備考：      
    '------------------------------------
    Private Sub frmInpList_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Without a gradient object, the default form background shows.
        If Not mobjBackGrad Is Nothing Then
            e.Graphics.DrawImage(mobjBackGrad.GraduationImage, 0, 0)
        End If
    End Sub

    '------------------------------------
    'マウスが背景を通過する
    'フォームをアクティブにする
    '引数：      　なし
    '戻り値：      なし
    '機能説明：    なし
    '備考：      
    '------------------------------------
    Private Sub frmInpList_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        ' Hovering over the background, the list or the title raises the form and restarts the
        ' fade.
        ShowFormStrong()
    End Sub

    Private Sub uglList_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles uglList.MouseMove
        ShowFormStrong()
    End Sub

    Private Sub lblTitle_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseMove
        ShowFormStrong()
    End Sub

    '------------------------------------
    '透明度変更タイマーの処理
    'フォームを表示させる、非表示にする処理を段階的に行う
    '引数：      　なし
    '戻り値：      なし
    '機能説明：    なし
    '備考：      
    '------------------------------------
    Private Sub timOpa_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timOpa.Tick
        Dim sglAlfa As Double

        ' Marks the tick as running for the wait loop in FormClosing.
        mblnTimerRunning = True

        Select Case menmStatus
            Case enmACTION.NONE

                'タイマー停止
                timOpa.Enabled = False
                timOpa.Stop()

                menmStatus = enmACTION.NONE
            Case enmACTION.CLOSEING
                '徐々に透明にして消す
                sglAlfa = Me.Opacity
                ' The fade-out takes about ten ticks from 0.85 to 0.
                sglAlfa -= 0.1
                If sglAlfa < 0 Then
                    Me.Opacity = 0
                    'タイマー停止
                    timOpa.Enabled = False
                    timOpa.Stop()
                    menmStatus = enmACTION.NONE
                Else
                    Me.Opacity = sglAlfa
                End If
            Case enmACTION.WEAKING
                '徐々に他のフォームの薄くする
                If mintOpaCnt < 40 Then
                    mintOpaCnt = mintOpaCnt + 1
                Else
                    Me.Opacity = Me.Opacity - 0.1
                    ' Stops just below the minimum, leaving the form faint but visible.
                    If Me.Opacity < mdblOPACITY_MIN Then
                        'タイマー停止
                        timOpa.Enabled = False
                        timOpa.Stop()
                        menmStatus = enmACTION.NONE
                    End If
                End If
        End Select

        ' Cleared at the end of every tick, whichever branch ran.
        mblnTimerRunning = False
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


        ' Read afresh on each redraw, unlike mblnEnableGra, so the background follows the current
        ' setting.
        blnMode = ObjPublic.IsGraMode
        If blnMode Then
            '背景描画
            If mobjBackGrad Is Nothing Then
                ' Created lazily and reused. Only its image is redrawn for the current size.
                mobjBackGrad = New usrGrad.clsBackGrad
            End If
            mobjBackGrad.DrawBackgroundImage(Me.Bounds)
        Else
            If Not mobjBackGrad Is Nothing Then
                ' Turning gradients off frees the bitmap object. Paint then draws nothing extra.
                mobjBackGrad.Dispose()
            End If
            mobjBackGrad = Nothing
        End If
        ' Forces Paint to draw the new background.
        Me.Invalidate()
    End Sub
End Class
