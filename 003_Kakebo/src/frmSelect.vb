' A main window that lists the configured tables in a combo box and opens windows for the selected
' table: input windows, numbered summary windows, the DB maintenance window, and on Ctrl+F5 a
' single SQL window. Each child window is registered through ObjPublic.RegisterForm and found
' again through ObjPublic.GetForms, with Tag strings such as "INPUT:2" or "SUM:2  1" telling them
' apart. Init_Controls runs on load and from ReloadTblInf, and it also rebuilds the gradient
' bitmap that Paint draws. Closing this window first closes the registered windows, which can
' cancel the close, and only then calls ExitApp.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmSelect
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set True when closing starts, and can also be set from outside through EndFlag; CloseFrms
    ''' cancels the close if it finds this False.
    ''' </summary>
    Private mblnEndFlg As Boolean

    ''' <summary>
    ''' The gradient bitmap is created in RedrawGra only in gradient mode, drawn in Paint and
    ''' disposed in FormClosed.
    ''' </summary>
    Private mobjBackGrad As usrGrad.clsBackGrad

    Public WriteOnly Property EndFlag() As Boolean
        Set(ByVal Value As Boolean)
            mblnEndFlg = Value
        End Set
    End Property

    Public Sub ReloadTblInf()
        Call GetSectionName(Nothing)
        Call Init_Controls()
    End Sub

    Private Sub frmSelect_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Call Init_Controls()

    End Sub

    Private Sub frmSelect_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Must be set before CloseFrms, whose loop returns 1 as soon as the flag reads False.
        mblnEndFlg = True

        Dim intRet As Integer = CloseFrms()

        ' A nonzero result means a child window stopped the close, so this window stays open and
        ' ExitApp is not called.
        If intRet <> 0 Then
            eventArgs.Cancel = True
        Else
            ExitApp()
            eventArgs.Cancel = False
        End If

    End Sub

    Private Sub frmSelect_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        'ビットマップ情報を開放する
        If Not mobjBackGrad Is Nothing Then
            mobjBackGrad.Dispose()
            mobjBackGrad = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Relies on RedrawGra, run from Init_Controls on load, having created mobjBackGrad while
    ''' gradient mode is on.
    ''' </summary>
    Private Sub frmSelect_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        'グラデーション設定がグラデーションになっている場合
        If ObjPublic.IsGraMode = True Then
            'グラデーション用ビットマップを描画する
            e.Graphics.DrawImage(mobjBackGrad.GraduationImage, 0, 0)
        End If

    End Sub

    Private Sub frmSelect_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        'CTRL + F5
        If e.Control = True And e.KeyCode = System.Windows.Forms.Keys.F5 Then
            ' Only one SQL window is allowed, so nothing opens if a frmSQLExcec is already
            ' registered.
            Dim arFrm As ArrayList = ObjPublic.GetForms()
            For Each frm As System.Windows.Forms.Form In arFrm
                If TypeOf frm Is frmSQLExcec Then
                    Exit Sub
                End If
            Next

            Dim _frmSQLExcec As New frmSQLExcec()
            ObjPublic.RegisterForm(_frmSQLExcec)
            _frmSQLExcec.Show()
        End If

    End Sub

    Private Sub cmdEnd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEnd.Click
        ' all exe end and form unload
        Me.Close()
    End Sub

    Private Sub cmdEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEdit.Click
        ' call edit type
        Dim blnFlg As Boolean

        ' When chkNoAdd is checked the plain frmInput opens; when it is clear, frmInputAdd opens
        ' in add mode.
        If chkNoAdd.Checked = True Then
            blnFlg = False
        Else
            blnFlg = True
        End If

        Call CreatefrmInputType(blnFlg)

    End Sub

    Private Sub cmdSum_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSum.Click
        ' call sum form
        If cmbTbl.SelectedIndex < 0 Then Exit Sub

        Dim _frmSum As frmSum
        Dim frm As Form

        Dim intSameNum As Short = 1
        ' The 1 is added before joining because & binds more loosely than +, so combo index 0
        ' gives "SUM:1".
        Dim strSerch As String = "SUM:" & cmbTbl.SelectedIndex + 1
        Dim intNum As Integer

        Dim arFrm As ArrayList = ObjPublic.GetForms()
        Dim arUsed As New ArrayList()
        ' Picks the window's sequence number. The smallest number not used by an open window of
        ' this table is taken, e.g. windows 1 and 3 give 2, windows 1 and 2 give 3.
        For intNum = 0 To arFrm.Count - 1 Step 1
            frm = CType(arFrm(intNum), Form)
            If TypeOf frm Is frmSum Then
                ' Tags have the form "SUM:<table>  <number>". Comparing the prefix together with
                ' both spaces keeps table 1 from matching table 12: "SUM:12  3" cut to seven
                ' characters is "SUM:12 ", not "SUM:1  ".
                Dim strSn As String = VB.Left(CType(frm.Tag, String), VB.Len(strSerch) + 2)
                If strSn = strSerch & "  " Then
                    'ポストフィックスの数字を算出する
                    Dim strNum As String = VB.Mid(CType(frm.Tag, String), VB.Len(strSerch) + 2)

                    ' Mid starts at the second space, so "SUM:1  3" yields " 3", which CShort
                    ' turns into 3.
                    arUsed.Add(CShort(strNum))
                End If
            End If
        Next
        Do While arUsed.Contains(intSameNum)
            intSameNum += 1
        Loop


        _frmSum = New frmSum()

        _frmSum.mTableNum = cmbTbl.SelectedIndex + 1
        _frmSum.mSameTblNum = intSameNum

        _frmSum.Tag = "SUM:" & cmbTbl.SelectedIndex + 1 & "  " & intSameNum

        ObjPublic.RegisterForm(_frmSum)

        _frmSum.Show()

    End Sub

    Private Sub cmdDbEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDbEdit.Click
        Dim flg As Boolean = False
        Dim arFrm As ArrayList = ObjPublic.GetForms()
        Dim msg As String = ""

        For num As Integer = 0 To arFrm.Count - 1
            Dim frm As Form = arFrm.Item(num)

            ' Only frmInput, frmInputAdd and frmSum windows block maintenance, and their captions
            ' are joined with commas into one message.
            If TypeOf frm Is frmInput OrElse TypeOf frm Is frmInputAdd Then
            ElseIf TypeOf frm Is frmSum Then
            Else
                Continue For
            End If

            flg = True
            If msg = "" Then
                msg = frm.Text
            Else
                msg &= ", " & frm.Text
            End If

        Next

        If flg Then
            MessageBox.Show(msg & " を閉じてから再度 DB メンテナンスを実行して下さい。")
            Exit Sub
        End If

        ' The shared database connection is closed and released before maintenance starts, and
        ' this window is hidden and handed to frmDBMaintain.
        ObjDBAccess.DisConnect()
        ObjDBAccess = Nothing

        Me.Visible = False

        Dim _frmDBMaintain As New frmDBMaintain(Me)

        Me.Visible = False

        _frmDBMaintain.Show()
    End Sub

    ' control init
    Private Sub Init_Controls()

        ' The combo is filled with the display name of each table section from 1 to TableNumber in
        ' order, so combo index i stands for table i+1.
        chkNoAdd.Checked = False

        ' table name set
        cmbTbl.Items.Clear()

        For intNum As Integer = 1 To ObjPublic.TableNumber()

            Dim strTblJPName As String = GetTableJPName(ObjPublic.TableSectionName(intNum).ToString, Nothing)

            cmbTbl.Items.Add(strTblJPName)

        Next intNum

        With cmbTbl
            ' With no tables, the combo and the edit, add-check and sum controls are disabled, and
            ' the handlers guarded by SelectedIndex < 0 do nothing.
            If cmbTbl.Items.Count >= 1 Then
                cmbTbl.SelectedIndex = 0
                cmbTbl.Enabled = True
                cmdEdit.Enabled = True
                chkNoAdd.Enabled = True
                cmdSum.Enabled = True
            Else
                cmbTbl.SelectedIndex = -1
                cmbTbl.Enabled = False
                cmdEdit.Enabled = False
                chkNoAdd.Enabled = False
                cmdSum.Enabled = False
            End If
        End With

        Call RedrawGra()

    End Sub

    ' activ frm close
    Private Function CloseFrms() As Integer

        Dim frm As Form
        Dim intCnt As Integer = 0

        Dim arFrm As ArrayList = ObjPublic.GetForms()

        ' Each pass takes the first entry of the list from GetForms, so the loop ends only when
        ' that list is empty. Input windows get FrmMeUnload(1, 0) before they are closed.
        Do While 0 < arFrm.Count

            frm = arFrm(0)

            ' frm close
            If frm.[GetType]() Is frmInput.[GetType]() OrElse frm.[GetType]() Is frmInputAdd.[GetType]() Then

                ' frmInputAdd windows are cast to frmInput as well, matching CreatefrmInputType,
                ' which creates both kinds through an frmInput variable.
                Dim f As frmInput = CType(frm, frmInput)
                f.FrmMeUnload(1, 0)

            End If

            If frm.[GetType]() Is frmSum.[GetType]() Then

            End If

            ' The flag is read after FrmMeUnload, so a child that clears it through EndFlag makes
            ' this return 1 before any further window is closed.
            If mblnEndFlg = False Then
                Return 1
            End If
            frm.Close()
            frm = Nothing
        Loop

        Return 0

    End Function


    ' frm input open
    Private Sub CreatefrmInputType(ByVal blnAddMode As Boolean)

        ' At most one input window opens per table and mode. The tag "INPUT:n" or "INPUTADD:n" is
        ' looked up among the registered forms, and an existing match is only shown again.
        If cmbTbl.SelectedIndex < 0 Then Exit Sub

        Dim _frmInput As frmInput

        Dim frm As Form

        Dim strTag As String

        If blnAddMode = True Then
            strTag = "INPUTADD:"
        Else
            strTag = "INPUT:"
        End If

        strTag = strTag & cmbTbl.SelectedIndex + 1

        Dim intNum As Integer

        Dim arFrm As ArrayList = ObjPublic.GetForms()

        For intNum = 0 To arFrm.Count - 1 Step 1

            frm = CType(arFrm(intNum), Form)

            If frm.Tag = strTag Then
                frm.Show()
                Exit Sub
            End If

        Next intNum

        If blnAddMode = True Then
            _frmInput = New frmInputAdd()
        Else
            _frmInput = New frmInput()
        End If

        _frmInput.mTblNum = cmbTbl.SelectedIndex + 1

        _frmInput.Tag = strTag
        ObjPublic.RegisterForm(_frmInput)


        _frmInput.Show()


    End Sub


    ' グラデーション
    Private Sub RedrawGra()

        ' In gradient mode the buttons get a transparent back color so the bitmap shows through.
        ' Otherwise they return to the system control color.
        Dim bln As Boolean = ObjPublic.IsGraMode
        Dim c As Color

        If bln = True Then
            c = Color.Transparent

            ' The old bitmap is disposed before a new one is drawn at the window's current bounds.
            If Not mobjBackGrad Is Nothing Then
                mobjBackGrad.Dispose()
            End If
            mobjBackGrad = New usrGrad.clsBackGrad()
            mobjBackGrad.DrawBackgroundImage(Me.Bounds)

        Else
            c = SystemColors.Control
        End If

        Me.cmdEdit.BackColor = c
        Me.cmdSum.BackColor = c
        Me.cmdDbEdit.BackColor = c
        Me.cmdEnd.BackColor = c

    End Sub

End Class
