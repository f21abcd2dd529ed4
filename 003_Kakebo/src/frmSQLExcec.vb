' A Windows form for picking or creating an Access .mdb file, connecting to it through
' clsDBAccess, and running the SQL statements typed one per row in the first column of the grid
' usrFlg. The connect button toggles between Connect and DisConnect. Those methods keep the path
' box and file button enabled opposite to the execute button, so the path cannot change while
' connected. Closing the form disconnects and calls ObjPublic.UnegisterForm. Each resize refits
' the grid and redraws the gradient background.
Option Explicit On
Imports NewFlg
Imports dbaccess
Imports usrGrad
Friend Class frmSQLExcec
    Inherits System.Windows.Forms.Form
    Private mobjDB As clsDBAccess
    Private mblnDBConnect As Boolean

    Private mobjBackGrad As clsBackGrad
    ''' <summary>
    ''' In gradient mode it creates mobjBackGrad on first use, renders it at the form bounds, and
    ''' makes the buttons transparent so the gradient shows through. Otherwise it disposes the
    ''' object and restores the system control color. Invalidate then triggers Paint, which draws
    ''' the rendered image.
    ''' </summary>
    Friend Sub RedrawGra()
        Dim _color As System.Drawing.Color
        If ObjPublic.IsGraMode Then
            _color = System.Drawing.Color.Transparent
            If Me.mobjBackGrad Is Nothing Then mobjBackGrad = New clsBackGrad
            mobjBackGrad.DrawBackgroundImage(Me.Bounds)
        Else
            If Not mobjBackGrad Is Nothing Then mobjBackGrad.Dispose()
            mobjBackGrad = Nothing
            _color = System.Drawing.SystemColors.Control
        End If
        Me.Invalidate()
        Me.cmdConnect.BackColor = _color
        Me.cmdfile.BackColor = _color
        Me.cmdSQLExec.BackColor = _color
        Me.cmdCreateMdb.BackColor = _color
        Me.cmdEnd.BackColor = _color
    End Sub

    Private Sub frmSQLExcec_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mobjDB = New clsDBAccess

        ' The default database is db\Kakebo.mdb under the application directory.
        txtpath.Text = My.Application.Info.DirectoryPath & "\db\Kakebo.mdb"

        cdlg1Open.FileName = txtpath.Text
        cdlg1Open.Filter = "MS Access DataBase (*.mdb) |*.mdb"
        cdlg1Open.Multiselect = False
        cdlg1Open.InitialDirectory = My.Application.Info.DirectoryPath
        txtpath.Enabled = True
        txtpath.Enabled = True
        cmdfile.Enabled = True
        cmdSQLExec.Enabled = False
        Me.mblnDBConnect = False

        Me.ResizeForm()
    End Sub

    Private Sub frmSQLExcec_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closes that the user did not start, such as application exit, skip the confirmation but
        ' still disconnect.
        If e.CloseReason <> Windows.Forms.CloseReason.UserClosing Then
            ObjPublic.UnegisterForm(Me)
            e.Cancel = False
            Me.DisConnect()
            mobjDB = Nothing
        Else
            ' 確認 
            Dim result As DialogResult = MessageBox.Show("本当に終了しますか？", "SQL直接入力によるテーブル操作", MessageBoxButtons.OKCancel, _
            MessageBoxIcon.Asterisk)
            If result = DialogResult.OK Then
                ObjPublic.UnegisterForm(Me)
                e.Cancel = False
                DisConnect()
                mobjDB = Nothing
            Else
                ' Cancelling keeps the form open with its connection untouched.
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub frmSQLExcec_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If Not mobjBackGrad Is Nothing Then
            mobjBackGrad.Dispose()
            mobjBackGrad = Nothing
        End If
        Me.Dispose()
    End Sub

    Private Sub frmSQLExcec_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' This relies on RedrawGra, called from ResizeForm on Load and Resize, having created
        ' mobjBackGrad.
        If ObjPublic.IsGraMode Then _
        e.Graphics.DrawImage(mobjBackGrad.GraduationImage, 0, 0)
    End Sub

    Private Sub frmSQLExcec_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.ResizeForm()
    End Sub

    Private Sub cmdConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConnect.Click
        ' mblnDBConnect takes Connect's return value, so a failed connect leaves the form in the
        ' disconnected state.
        If Me.mblnDBConnect Then
            Me.DisConnect()
            Me.mblnDBConnect = False
        Else
            mblnDBConnect = Me.Connect
        End If
    End Sub

    Private Sub cmdEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnd.Click
        Me.Close()
    End Sub

    Private Sub cmdfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdfile.Click
        ' The dialog is shared with cmdCreateMdb_Click, which turns these checks off, so they must
        ' be reset here.
        cdlg1Open.CheckFileExists = True
        cdlg1Open.ValidateNames = True
        Dim ret As System.Windows.Forms.DialogResult = cdlg1Open.ShowDialog()
        If ret = Windows.Forms.DialogResult.OK Then
            txtpath.Text = cdlg1Open.FileName
        End If
    End Sub

    Private Sub cmdCreateMdb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreateMdb.Click
        ' The checks are off so a file name that does not exist yet can be entered.
        cdlg1Open.CheckFileExists = False
        cdlg1Open.ValidateNames = False
        cdlg1Open.AddExtension = True
        Dim ret As System.Windows.Forms.DialogResult = cdlg1Open.ShowDialog()
        If ret <> Windows.Forms.DialogResult.OK Then Exit Sub
        ' An existing file is reported and never overwritten.
        If System.IO.File.Exists(cdlg1Open.FileName) Then
            MessageBox.Show("指定したファイルは存在します。")
        Else
            Dim msg As String
            msg = ""
            Try
                CreateNewDb(cdlg1Open.FileName)
                msg = "mdb ファイルを新規作成しました。" & vbCrLf & cdlg1Open.FileName
            Catch ex As Exception
                msg = ex.Message
            End Try
            MessageBox.Show(msg)
        End If
    End Sub

    Private Sub cmdEnd_Click()
        Close()
    End Sub

    Private Sub cmdSQLExec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSQLExec.Click
        Dim _sql As Object
        Dim i As Integer
        ' Rows run in order until the first Nothing or empty cell, so statements after a blank row
        ' are ignored. A failing statement is shown with its SQL, and the loop moves on to the
        ' next row.
        For i = 0 To usrFlg.MaxRow - 1
            _sql = usrFlg.Field(i, 0)
            If _sql Is Nothing Then Exit For
            If _sql.ToString = "" Then
                Exit For
            Else
                Try
                    mobjDB.ExecQry(_sql.ToString)
                Catch ex As Exception
                    MessageBox.Show("sql=" & _sql.ToString & vbCrLf & ex.Message)
                End Try
            End If
        Next
    End Sub

    Private Function Connect() As Boolean
        ' _onOff(0) drives the path and file controls, and _onOff(1) drives the execute button.
        Dim _onOff(2) As Boolean
        Dim ret As Boolean = False

        Try
            ' If an exception occurs, ret stays False, so the controls fall back to the
            ' disconnected layout.
            ret = mobjDB.Connect(txtpath.Text)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        If ret Then
            _onOff(0) = False : _onOff(1) = True
            cmdConnect.Text = "ＤＢ切断"
        Else
            _onOff(0) = True : _onOff(1) = False
            cmdConnect.Text = "ＤＢ接続"
        End If
        txtpath.Enabled = _onOff(0)
        cmdfile.Enabled = _onOff(0)
        cmdSQLExec.Enabled = _onOff(1)

        Return ret
    End Function
    Private Sub DisConnect()
        ' This guard returns without touching the controls if mobjDB has already been released.
        If mobjDB Is Nothing Then Exit Sub
        mobjDB.DisConnect()
        Me.cmdConnect.Text = "ＤＢ接続"
        txtpath.Enabled = True
        cmdfile.Enabled = True
        cmdSQLExec.Enabled = False
    End Sub
    Private Sub ResizeForm()
        Dim newHeight As Integer
        Dim newWidth As Integer

        ' The grid keeps a 50-pixel bottom margin and a 20-pixel right margin. For example, a form
        ' 400 high with the grid at top 60 gives a grid height of 290. Negative results on very
        ' small forms clamp to 0.
        newHeight = Me.Height - usrFlg.Top - 50
        If newHeight < 0 Then newHeight = 0
        usrFlg.Height = newHeight

        newWidth = Me.Width - usrFlg.Left - 20
        If newWidth < 0 Then newWidth = 0

        usrFlg.Width = newWidth
        ' Column 0 takes the full grid width, so the single SQL column fills the grid.
        usrFlg.ColWidth(0) = newWidth


        ' Redrawing here resizes the gradient to the new bounds.
        Me.RedrawGra()
    End Sub

End Class
