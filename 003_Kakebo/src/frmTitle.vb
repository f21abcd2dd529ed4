''' <summary>
''' Title splash form that hides itself when the form or any of its three labels is clicked. When
''' ObjPublic.IsGraMode is true, loading builds a gradient background sized to the form bounds,
''' Paint draws its image at the origin, and closing disposes it. The public blnUnClosing is False
''' after load and True once closing starts.
''' </summary>
Friend Class frmTitle
    Public blnUnClosing As Boolean
    Private mobjBackGrad As usrGrad.clsBackGrad

	Private Sub frmTitle_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        blnUnClosing = False
        Init_form()
	End Sub

    Private Sub frmTitle_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If Not (mobjBackGrad Is Nothing) Then mobjBackGrad.Dispose()
        mobjBackGrad = Nothing
    End Sub

	Private Sub frmTitle_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
		blnUnClosing = True
		' Cancel is written back unchanged, so this handler never stops the close and only sets
		' the flag.
		eventArgs.Cancel = Cancel
	End Sub

	Private Sub frmTitle_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Click
		Me.Visible = False
	End Sub

	Private Sub Init_form()
		If ObjPublic.IsGraMode Then
            ' Disposes any earlier instance before replacing it in case Init_form runs again.
            If Not (mobjBackGrad Is Nothing) Then mobjBackGrad.Dispose()
            mobjBackGrad = New usrGrad.clsBackGrad
            mobjBackGrad.DrawBackgroundImage(Me.Bounds)
            ' Forces a Paint so the new image is drawn.
            Me.Invalidate()
		End If
	End Sub

	Private Sub lblTitle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTitle.Click
		Me.Visible = False
	End Sub

	Private Sub lbl2008_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl2008.Click
		Me.Visible = False
	End Sub

	Private Sub lblName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblName.Click
		Me.Visible = False
	End Sub


	Private Sub frmTitle_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
		If ObjPublic.IsGraMode Then
			' Relies on Init_form having created mobjBackGrad under the same IsGraMode check.
			e.Graphics.DrawImage(mobjBackGrad.GraduationImage, 0, 0)
		End If
	End Sub
End Class
