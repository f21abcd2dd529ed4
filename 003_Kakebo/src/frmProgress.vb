' Shows a two-bar progress dialog for long operations. The caller sets a show time, configures
' each bar with SetPrgressSetting and advances it with SetValue. The form stays hidden until that
' time has passed, so quick jobs never display it. Bar 0 tracks the overall job and bar 1 an inner
' step. Abort only sets a flag that the caller must poll through IsAbort.
Option Strict Off
Option Explicit On

Public Class frmProgress
	
	Private mblnAbort As Boolean
	''' <summary>
	''' Until this moment passes, updates leave the form hidden; left at its default, the form shows
	''' on the first update.
	''' </summary>
	Private mdteFormShowTime As Date
	Private mobjBackGrad As usrGrad.clsBackGrad
	
	''' <summary>
	''' 中断する場合はTrueを返す
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function IsAbort() As Boolean
		IsAbort = mblnAbort
	End Function
	
	''' <summary>
	''' 処理開始時間を保存する
	''' </summary>
	''' <param name="dteTime"></param>
	''' <remarks></remarks>
	Public Sub SetFormShowTime(ByVal dteTime As Date)
		mdteFormShowTime = dteTime
	End Sub
	
	''' <summary>
	''' プログレスバーの初期化
	''' </summary>
	''' <param name="nBarNo"></param>
	''' <param name="nMinValue"></param>
	''' <param name="nMaxValue"></param>
	''' <param name="strMsg"></param>
	''' <remarks></remarks>
	Public Sub SetPrgressSetting(ByVal nBarNo As Integer, ByVal nMinValue As Integer, ByVal nMaxValue As Integer, ByVal strMsg As String)
		
		' Reconfiguring bar 0 starts a new outer stage, so bar 1 is parked disabled at a midpoint
		' with its label cleared until it is set up again.
		If nBarNo = 0 Then
			With pgbProcess0
				.Minimum = nMinValue
				.Maximum = nMaxValue
				.Step = 1
				.Value = .Minimum
			End With
			
			'説明ラベルを更新
			lblPrgress0.Text = strMsg
			
			'パーセent幅は初期化
			With pgbProcess1
				.Minimum = 1
				.Maximum = 10
				.Step = 1
				.Value = 5
				.Enabled = False
			End With
			
			'説明ラベルは非表示に
			lblPrgress1.Text = ""
			lblPrgress1.Enabled = False
			
		Else
			With pgbProcess1
				.Minimum = nMinValue
				.Maximum = nMaxValue
				' Integer division gives roughly fifty steps across the range: 0 to 1000 gives a
				' step of 20, and any range under 50 gives a step of 0.
				.Step = (nMaxValue - nMinValue) \ 50
				.Value = nMinValue
				.Enabled = True
			End With
			
			'説明ラベルを更新
			lblPrgress1.Text = strMsg
			lblPrgress1.Enabled = True
			
		End If
		
		Call ShowFormIfTime()
		
		'再描画
		Call Me.Refresh()
	End Sub
	
	''' <summary>
	''' プログレスバーの値を設定
	''' </summary>
	''' <param name="nBarNo"></param>
	''' <param name="nValue"></param>
	''' <remarks></remarks>
	Public Sub SetValue(ByVal nBarNo As Integer, ByVal nValue As Integer)
		If nBarNo = 0 Then
			' The value must lie between the bar's Minimum and Maximum, or the ProgressBar throws.
			pgbProcess0.Value = nValue
		Else
			pgbProcess1.Value = nValue
		End If
		
		pgbProcess1.Refresh()
		Call ShowFormIfTime()
	End Sub
	
	'''------------------------------------------'''
	'''=－－－－－－　イベント処理　－－－－－－=
	'''------------------------------------------'''
	Private Sub frmProgress_FormClosed( _
		ByVal sender As Object, _
		ByVal e As System.Windows.Forms.FormClosedEventArgs) _
		Handles Me.FormClosed
		
		'バックグラウンド終了
		If Not mobjBackGrad Is Nothing Then
			Call mobjBackGrad.Dispose()
			mobjBackGrad = Nothing
		End If
		
	End Sub
	
	Private Sub frmProgress_FormClosing( _
		ByVal sender As Object, _
		ByVal e As System.Windows.Forms.FormClosingEventArgs) _
		Handles Me.FormClosing
		
		' This handler never vetoes closing, even while work is still running.
		e.Cancel = False
	End Sub
	
	Private Sub frmProgress_Load( _
		ByVal sender As System.Object, _
		ByVal e As System.EventArgs) _
		Handles MyBase.Load
        'コントロールボックスなし
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
        Me.MinimizeBox = False
        Me.MaximizeBox = False

        '中断フラグを無効に
        mblnAbort = False

		'背景再描画
		Call RedrawGra()
	End Sub

    Private Sub frmProgress_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        'バックグラウンドがなんらかの関係で消えた場合のリカバリ
        If mobjBackGrad IsNot Nothing Then
            ' Repaints the stored gradient image at the top-left corner whenever gradient mode has
            ' created one.
            e.Graphics.DrawImage(mobjBackGrad.GraduationImage, 0, 0)
        End If
    End Sub

	Private Sub cmdAbort_Click( _
		ByVal sender As System.Object, _
		ByVal e As System.EventArgs) _
		Handles cmdAbort.Click
		
		'中断フラグを設定
		mblnAbort = True
		' Disabling the button makes abort a one-shot request; only a new Load resets the flag.
		cmdAbort.Enabled = False
		Call cmdAbort.Invalidate()
	End Sub
	
	'''------------------------------------------'''
	'''=－－－－－－　  ローカル　  －－－－－－=
	'''------------------------------------------'''
	''' <summary>
	''' 処理開始時間よりシステム時間が大きければ処理を開始する
	''' </summary>
	''' <remarks></remarks>
	Private Sub ShowFormIfTime()
		' This check runs on every setting and value update, so the form appears on the first
		' update after the show time.
		If mdteFormShowTime < Now Then
			If Not Me.Visible Then Call Me.Show()
		End If
	End Sub
	
	''' <summary>
	''' 背景画像の再描画を行う
	''' </summary>
	''' <remarks></remarks>
	Private Sub RedrawGra()
		Dim blnGraMode As Boolean
		Dim lngBackColor As System.Drawing.Color
		
		'背景を設定
		blnGraMode = ObjPublic.IsGraMode
		
		If blnGraMode Then
			lngBackColor = System.Drawing.Color.Transparent
			' The gradient is sized to the form's current bounds. In plain mode any earlier
			' gradient is disposed and the button uses the system control color.
			If mobjBackGrad Is Nothing Then mobjBackGrad = New usrGrad.clsBackGrad
			Call mobjBackGrad.DrawBackgroundImage(Me.Bounds)
			
		Else
            If Not mobjBackGrad Is Nothing Then mobjBackGrad.Dispose()
            mobjBackGrad = Nothing
            lngBackColor = System.Drawing.SystemColors.Control
		End If
		
		Me.Invalidate()
		
		cmdAbort.BackColor = lngBackColor
	End Sub
	
End Class
