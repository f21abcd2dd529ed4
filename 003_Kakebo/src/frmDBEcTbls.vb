' Gives the database's tables a visual editor: each table defined in the ini file appears as a
' draggable picture box on a scrollable panel, and tables can be added, deleted or opened in a
' per-table editor form. GetTableDefs loads the definitions into marTbls and keeps a copy in
' marTblsOld. Edits change only the in-memory entries, so deletions and new tables are flagged
' rather than applied. Saving through UpdateDbInfo backs up the ini and mdb files, applies the
' difference between marTbls and marTblsOld to the mdb as SQL DDL in a fixed order, rewrites the
' ini, and restores the backups if a step fails. Every reload replaces all table entries, so the
' picture boxes must then be rebuilt with CreateNewpicTbl.
Imports System.IO
Imports System.Text
Imports System.Runtime.InteropServices.Marshal

Imports dbaccess
Imports ADOX


Public Class frmDBEcTbls

    '主アプリケーションデータ
    Private mobjPublic As clsPublic = Nothing

    'データベース変更前の状態を記憶
    Private mobjPublicOld As clsPublic = Nothing

    ''' <summary>
    ''' Table entries as clsTableInf, indexed by table number. Slot 0 holds Nothing, so loops run
    ''' from 1 to Count - 1 and a box's Tag equals its index. Entries flagged blnDeleted stay in the
    ''' list until the next save, so the other table numbers do not shift.
    ''' </summary>
    Private marTbls As ArrayList = Nothing

    'データベース変更前のtypTblInf() を格納
    Private marTblsOld As ArrayList = Nothing

    ''' <summary>
    ''' Offset from the grabbed table box's top-left corner to the cursor. MouseDown sets it and
    ''' MouseMove subtracts it, so the box keeps its grip point instead of jumping under the cursor.
    ''' </summary>
    Private mMouseMovePos As Point

    '最後に選択した picBox.Tag を記録しておく
    Private mnLastSelTblNo As Integer

    'テーブル情報を変更したとき、後保存するか促すため。
    Private mblnTblChanged As Boolean

    '背景のグラデーション（ビットマップ）
    Private mobjBackGrad As usrGrad.clsBackGrad

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要とされます。
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Marks the edits as unsaved. The flag is cleared only by a successful save in
    ''' btnDbUpdate_Click or by GetTableDefs, and FormClosing asks whether to save while it is set.
    ''' </summary>
    Public Sub SetChangedFlag()
        mblnTblChanged = True
    End Sub

    ''' <summary>
    ''' モード(Graviation/通常)に応じて再描画する
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub RedrawGra()

        ' In gradient mode the buttons and groups are made Transparent so the background bitmap
        ' drawn in frmDBEcTbls_Paint shows through. In normal mode they use the system control
        ' colour and the bitmap is released, which also stops Paint from drawing it.
        Dim blnIsGra As Boolean = ObjPublic.IsGraMode
        Dim backColor As System.Drawing.Color

        If blnIsGra Then
            backColor = System.Drawing.Color.Transparent

            If mobjBackGrad Is Nothing Then
                mobjBackGrad = New usrGrad.clsBackGrad
            End If

            ' The bitmap is rebuilt at the current form bounds on every call, which is why
            ' ResizeForm calls this method after each resize.
            mobjBackGrad.DrawBackgroundImage(Me.Bounds)
        Else
            backColor = System.Drawing.SystemColors.Control

            If Not mobjBackGrad Is Nothing Then
                mobjBackGrad.Dispose()
                mobjBackGrad = Nothing
            End If

        End If

        'Button、GroupBox を再描画
        Me.cmdTblAdd.BackColor = backColor
        Me.cmdTblEdit.BackColor = backColor
        Me.cmdTblDel.BackColor = backColor
        Me.cmdDbUpdate.BackColor = backColor
        Me.grpTblOpe.BackColor = backColor
        Me.grpTbls.BackColor = backColor


        Me.Validate()

        '子フォームが表示されていれば、それも再描画
        ' frmDBETbl 
        Dim nTblNo As Integer
        ' Open per-table editor forms follow the same mode; deleted entries and tables never
        ' opened for editing are skipped.
        If Not marTbls Is Nothing Then
            Dim objTblInf As clsPublic.clsTableInf

            For nTblNo = 1 To marTbls.Count - 1
                objTblInf = clsPublic.clsTableInf.GetTblInf(marTbls, nTblNo)

                If objTblInf.blnDeleted Then Continue For
                If objTblInf.frmDBEtbl Is Nothing Then Continue For

                objTblInf.frmDBEtbl.RedrawGra()
            Next
        End If

    End Sub

    Private Sub frmDBEcTbls_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ObjPublic.UnegisterForm(Me)

    End Sub


    Private Sub frmDBEcTbls_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim blnRet As Boolean
        Dim nTblNo As Integer


        ' Cancel keeps the form open. Yes saves, and the form stays open only if that save fails.
        ' No falls through and drops the in-memory edits; nothing reaches the mdb until
        ' UpdateDbInfo runs, and only box positions have already been passed to SaveIni_TblPos by
        ' the drag handler.
        If mblnTblChanged Then
            Dim nRet As System.Windows.Forms.DialogResult

            nRet = MessageBox.Show("テーブル編集データは保存されいません。保存しますか？", _
                            "データベース変更の確認", _
                            MessageBoxButtons.YesNoCancel, _
                            MessageBoxIcon.Question)

            If nRet = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = True
                Exit Sub
            ElseIf nRet = System.Windows.Forms.DialogResult.Yes Then

                '保存
                blnRet = UpdateDbInfo()

                ' 作成した PictureBoxを破棄して再表示
                For nTblNo = 1 To marTbls.Count - 1
                    ' UpdateDbInfo reloads marTbls through GetTableDefs, and the fresh entries
                    ' have no PictureBox, so the boxes are rebuilt before the panel is sized to
                    ' them.
                    CreateNewpicTbl(nTblNo)
                Next
                ResizePnlTbls()

                '戻り値 =False の場合、保存失敗（データベースファイルを開いている場合、保存できない)。
                If blnRet = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

        End If

        ' frmDBEtbl 

        Dim objTblInf As clsPublic.clsTableInf

        ' Each editor form was constructed with this form's marTbls, and ClearTblInfs below sets
        ' that field to Nothing, so the editors are closed first.
        For nTblNo = 1 To marTbls.Count - 1
            objTblInf = clsPublic.clsTableInf.GetTblInf(marTbls, nTblNo)

            If objTblInf.blnDeleted Then Continue For
            If objTblInf.frmDBEtbl Is Nothing Then Continue For

            objTblInf.frmDBEtbl.Close()
        Next


        e.Cancel = False

        mobjPublic = Nothing

        ' Disposes the table boxes and bitmaps and leaves marTbls and marTblsOld as Nothing.
        ' Nothing that reads those lists may run after this point.
        ClearTblInfs()

        ObjPublic.UnegisterForm(Me)

    End Sub


    Private Sub frmDBEcTbls_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The order matters. mobjPublic must exist before GetTableDefs copies paths into it, and
        ' Init_Control iterates the marTbls that GetTableDefs builds. The last ResizePnlTbls sizes
        ' the panel to the boxes Init_Control has just created.
        mobjPublic = New clsPublic()

        'ini ファイルからテーブル定義を取得。
        GetTableDefs()

        Init_Control()

        ResizePnlTbls()

    End Sub


    Private Sub frmDBEcTbls_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        'グラデーション描画
        If Not mobjBackGrad Is Nothing Then
            ' Draws the gradient bitmap at the form origin; the bitmap exists only while gradient
            ' mode is on.
            e.Graphics.DrawImage(mobjBackGrad.GraduationImage, 0, 0)
        End If

    End Sub


    Private Sub frmDBEcTbls_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ResizeForm()
    End Sub

    Private Sub picTbls_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim nTblNo As Integer
        Dim picBox As PictureBox

        picBox = CType(sender, PictureBox)
        If Not Integer.TryParse(picBox.Tag.ToString, nTblNo) Then
            Exit Sub
        End If
        ' Tag -1 belongs to picCursol, so a double-click carrying that tag falls back to the
        ' current selection. A table box's tag selects that table before its editor is opened
        ' through cmdTblEdit_Click.
        If nTblNo = -1 Then
            If mnLastSelTblNo <= 0 Then
                Exit Sub
            Else
                nTblNo = mnLastSelTblNo
            End If
        End If

        mnLastSelTblNo = nTblNo

        cmdTblEdit_Click(Nothing, Nothing)

    End Sub

    Private Sub picTbls_MouseDown(ByVal sender As Object, _
                        ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim picBox1 As PictureBox
        Dim nTblNo As Integer
        Dim pntMousePos As Point


        picBox1 = CType(sender, PictureBox)

        If picBox1.Tag Is Nothing Then Exit Sub
        If Not Integer.TryParse(picBox1.Tag.ToString, nTblNo) Then
            Exit Sub
        End If
        ' picCursol forwards its MouseDown here with Tag -1, so a non-positive tag resolves to the
        ' last selected table and its PictureBox. Without a selection the click is ignored.
        If nTblNo <= 0 Then
            If mnLastSelTblNo <= 0 Then
                Exit Sub
            Else
                nTblNo = mnLastSelTblNo
                Dim objTblInf As clsPublic.clsTableInf
                objTblInf = clsPublic.clsTableInf.GetTblInf(marTbls, nTblNo)
                picBox1 = objTblInf.picTbl
            End If
        End If

        mnLastSelTblNo = nTblNo

        Dim i As Integer

        ' The grab offset is the screen cursor position minus the chain of container offsets
        ' (form, group, view panel, table panel) and minus the box position. pnlTbls.Left is
        ' negative after scrolling, so subtracting it adds the scroll offset. Example: a box at
        ' Left 40 and a cursor that maps to 52 in panel coordinates give mMouseMovePos.X = 12.
        ' MouseMove subtracts the same chain, so a constant difference such as the title bar
        ' height cancels out.
        pntMousePos = System.Windows.Forms.Control.MousePosition
        'マウス座標がTblBase内にあるもののみを対象
        i = pntMousePos.X - Me.Left - Me.grpTbls.Left - Me.pnlView.Left - pnlTbls.Left - picBox1.Left
        mMouseMovePos.X = i
        i = pntMousePos.Y - Me.Top - Me.grpTbls.Top - Me.pnlView.Top - pnlTbls.Top - picBox1.Top
        mMouseMovePos.Y = i

        '輪郭Box表示
        With Me.picCursol
            ' The red outline becomes a child of the selected box at (0,0) and draws the selection
            ' over it. It also takes the mouse input for that area, which is why its events are
            ' forwarded to these handlers.
            .Visible = True
            .Parent = picBox1
            picBox1 = CType(sender, PictureBox)
            .Left = 0
            .Top = 0
        End With

    End Sub

    Private Sub picTbls_MouseMove(ByVal sender As Object, _
                        ByVal e As System.Windows.Forms.MouseEventArgs)

        With e
            ' Boxes move only while the left button is held; other moves are ignored.
            If (.Button And Windows.Forms.MouseButtons.Left) = MouseButtons.Left Then
                ' 座標変更

                Dim picBox1 As PictureBox
                Dim nTblNo As Integer

                picBox1 = CType(sender, PictureBox)

                If Not Integer.TryParse(picBox1.Tag.ToString, nTblNo) Then
                    Exit Sub
                End If

                ' With no selection, for example after picCursol lost focus, there is nothing to
                ' drag.
                If mnLastSelTblNo <= 0 Then Exit Sub

                ' -1 means the event came from picCursol, so the box being moved is the selected
                ' table's.
                If nTblNo = -1 Then
                    Dim objTblInf As clsPublic.clsTableInf
                    objTblInf = CType(marTbls(mnLastSelTblNo), clsPublic.clsTableInf)
                    picBox1 = objTblInf.picTbl
                    nTblNo = mnLastSelTblNo
                End If

                Dim nLeft As Integer
                Dim nTop As Integer

                Dim i As Integer
                Dim pntMousePos As Point

                ' The new top-left is the cursor in panel coordinates minus the grab offset,
                ' clamped at 0 so no box goes above or left of the panel origin. Example: a grab
                ' offset of (12, 8) and a cursor at (5, 100) give nLeft = -7, clamped to 0, and
                ' nTop = 92.
                pntMousePos = System.Windows.Forms.Control.MousePosition
                'マウス座標がTblBase内にあるもののみを対象
                i = pntMousePos.X
                i = i - (Me.Left + Me.grpTbls.Left + Me.pnlView.Left + pnlTbls.Left)
                i = i - mMouseMovePos.X
                nLeft = i

                If nLeft < 0 Then
                    nLeft = 0
                End If

                i = pntMousePos.Y
                i = i - (Me.Top + Me.grpTbls.Top + Me.pnlView.Top + pnlTbls.Top)
                i = i - mMouseMovePos.Y
                nTop = i

                If nTop < 0 Then
                    nTop = 0
                End If

                '移動
                picBox1.Top = nTop
                picBox1.Left = nLeft

                ' The new position is stored in the table entry and passed to SaveIni_TblPos with
                ' the ini path right away, without waiting for UpdateDbInfo. The panel is then
                ' resized so it grows when a box is dragged past its edge.
                With clsPublic.clsTableInf.GetTblInf(marTbls, nTblNo)
                    .pntPos.X = nLeft
                    .pntPos.Y = nTop

                    mblnTblChanged = True
                    'ini ファイルも更新。
                    SaveIni_TblPos(.strName, .pntPos, mobjPublic.sInitFilePath)
                End With
                ResizePnlTbls()
                ResizeTblCntrls()

                '輪郭Box座標初期化
                With Me.picCursol
                    ' picCursol is a child of the box, so resetting it to (0,0) keeps the outline
                    ' on the box it belongs to.
                    .Left = 0
                    .Top = 0
                End With

            End If
        End With

    End Sub

    Private Sub picCursol_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles picCursol.DoubleClick
        'Call 子テーブル編集
        If mnLastSelTblNo <= 0 Then
            Exit Sub
        End If
        ' cmdTblEdit_Click reads mnLastSelTblNo, which still points at the outlined table here.
        cmdTblEdit_Click(Nothing, Nothing)

    End Sub

    Private Sub picCursol_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles picCursol.LostFocus

        ' Losing focus clears the selection, so Edit and Delete have no target until a table is
        ' clicked again.
        picCursol.Visible = False
        mnLastSelTblNo = -1

    End Sub

    Private Sub picCursol_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picCursol.MouseDown

        ' Passing picCursol as sender makes the handler see Tag -1 and act on the selected table.
        picTbls_MouseDown(picCursol, e)

    End Sub

    Private Sub picCursol_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picCursol.MouseMove

        picTbls_MouseMove(picCursol, e)

    End Sub


    ''' <summary>
    ''' 編集データーのデータベースへの反映
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnDbUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDbUpdate.Click

        ' The form is disabled and a wait cursor shown while UpdateDbInfo writes the database and
        ' the ini. The unsaved flag is cleared only on success, so a failed save still prompts on
        ' close.
        Dim blnRet As Boolean


        'ボタン非活性
        Me.Enabled = False

        '画面保留
        Cursor.Current = Cursors.WaitCursor

        blnRet = UpdateDbInfo()

        ' 作成した PictureBox を破棄して再表示
        Dim nTblNo As Integer
        ' Once its backups exist, UpdateDbInfo reloads marTbls on both success and failure. The
        ' new entries have no PictureBox, so the boxes are rebuilt here.
        For nTblNo = 1 To marTbls.Count - 1
            CreateNewpicTbl(nTblNo)
        Next
        ResizePnlTbls()

        If blnRet Then
            mblnTblChanged = False
        End If

        '画面保留を解除
        Cursor.Current = Cursors.Default

        'ボタン活性
        Me.Enabled = True

    End Sub


    Private Sub btnTblAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTblAdd.Click

        Dim strDefName As String = "Table"
        Dim nNewNo As Integer = 1
        Dim nTblNo As Integer
        Dim objTblInf As clsPublic.clsTableInf
        Dim str As String
        Dim nNo As Integer

        ' The new name is "Table" plus one more than the highest number found after a "Table"
        ' prefix among all entries, deleted ones included, so it differs from every existing name
        ' of that form. Example: Table1, Table3 and TableX give nNewNo = 4; names without a
        ' numeric suffix are ignored.
        For nTblNo = 1 To marTbls.Count - 1
            objTblInf = clsPublic.clsTableInf.GetTblInf(marTbls, nTblNo)
            str = Microsoft.VisualBasic.Left(objTblInf.strName, strDefName.Length)
            If str = strDefName Then
                str = objTblInf.strName.Substring(strDefName.Length)
                If Integer.TryParse(str, nNo) Then
                    If nNewNo <= nNo Then
                        nNewNo = nNo + 1
                    End If
                End If
            End If
        Next

        ' nOldTblNo = -1 marks a table that is not yet in the database. UpdateMdb_AddNewTbl
        ' creates only entries with this value, and UpdateMdb_DelTbl skips them if they are
        ' deleted before saving.
        Dim objTbInf As New clsPublic.clsTableInf

        With objTbInf
            .strName = strDefName & nNewNo.ToString
            .strNameJP = "テーブル" & StrConv(nNewNo.ToString, VbStrConv.Wide)
            .nOldTblNo = -1        ' New Table!
            .blnDeleted = False
        End With

        ' Appending keeps the existing indexes, so the new table's number is Count - 1 and its box
        ' Tag matches it.
        marTbls.Add(objTbInf)

        ' 作成した PictureBoxを破棄して再表示
        CreateNewpicTbl(marTbls.Count - 1)

        mblnTblChanged = True


    End Sub

    ''' <summary>
    ''' テーブル編集フォームを開く
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cmdTblEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTblEdit.Click

        If mnLastSelTblNo <= 0 Then Exit Sub
        Dim objTblInf As clsPublic.clsTableInf

        objTblInf = clsPublic.clsTableInf.GetTblInf(marTbls, mnLastSelTblNo)

        ' An editor already created for this table is shown again rather than duplicated. A new
        ' editor receives the table number, the shared marTbls list and this form, and the table's
        ' box is hidden while the editor is open.
        If Not objTblInf.frmDBEtbl Is Nothing Then
            objTblInf.frmDBEtbl.Show()
        Else
            Dim frmTbl As frmDBETbl

            frmTbl = New frmDBETbl(mnLastSelTblNo, marTbls, Me)
            frmTbl.Show()
            objTblInf.frmDBEtbl = frmTbl
            objTblInf.picTbl.Visible = False
        End If

    End Sub


    Private Sub cmdTblDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTblDel.Click

        If mnLastSelTblNo <= 0 Then Exit Sub


        Dim objTblInf As clsPublic.clsTableInf

        objTblInf = clsPublic.clsTableInf.GetTblInf(marTbls, mnLastSelTblNo)


        ' Deletion is only a flag until the next save. The box is hidden and parked at (-2000,
        ' -2000), so ResizePnlTbls, which grows the panel to the farthest right and bottom edges,
        ' is not widened by it. The entry stays in marTbls so other table numbers do not shift.
        With objTblInf.picTbl
            .Visible = False
            .Left = -2000
            .Top = -2000
        End With

        objTblInf.blnDeleted = True

        mnLastSelTblNo = -1
        picCursol.Visible = False

        mblnTblChanged = True

    End Sub

    ''' <summary>
    ''' テーブル一覧で上下にスクロールする。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub vscTbls_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles vscTbls.Scroll

        ' pnlTbls sits inside pnlView, so moving it up by the scroll value reveals the lower part;
        ' for example, Value 120 puts pnlTbls.Top at -120.
        Me.pnlTbls.Top = (0 - Me.vscTbls.Value)

    End Sub

    ''' <summary>
    ''' テーブル一覧で左右にスクロールする
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub hscTbls_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles hscTbls.Scroll

        ' Same as the vertical case along X: Value 80 puts pnlTbls.Left at -80.
        Me.pnlTbls.Left = (0 - Me.hscTbls.Value)

    End Sub

    ''' <summary>
    ''' コントロール初期化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Init_Control()

        Dim nTblNo As Integer

        ' picTblBase is never shown. It is parked at (-3000, -3000) and serves only as the
        ' template for each table box's size, colour and border, and for the layout arithmetic.
        With Me.picTblBase
            .Left = -3000
            .Top = -3000
        End With

        For nTblNo = 1 To marTbls.Count - 1

            CreateNewpicTbl(nTblNo)

        Next


        '輪郭Box
        With Me.picCursol
            ' picCursol starts hidden with Tag -1, the value the mouse handlers read as "act on
            ' the selected table".
            .Left = -3000
            .Top = -3000
            .Visible = False
            .Tag = -1
            .BackColor = Color.Transparent

            'BackColor = Transparent だと、デザインモードでは無視される
            '  => 画面の背景が透けてしまう
            'BackColor = Transparent でなくても.Invalidate が必要


            'BMPの領域クリア必要！！！！
            Dim b As New Bitmap(.Width, .Height)
            ' The outline image starts as a bitmap cleared to Transparent, so only the red frame
            ' covers the table box underneath.
            Dim gr As Graphics = Graphics.FromImage(b)
            gr.Clear(Color.Transparent)

            Dim rect As Rectangle

            ' rect.Width and rect.Height serve as right and bottom coordinates, not sizes.
            ' Example: a 100 x 60 picCursol gets a 3-pixel red frame from x 2 to 86 and y 1 to 48.
            rect.X = 2
            rect.Y = 1
            rect.Width = picCursol.Width - 14
            rect.Height = picCursol.Height - 12

            Dim p As New Pen(Brushes.Red, 3.0F)

            gr.DrawLine(p, rect.X, rect.Y, rect.Width, rect.Y)
            gr.DrawLine(p, rect.X, rect.Y, rect.X, rect.Height)
            gr.DrawLine(p, rect.Width, rect.Y, rect.Width, rect.Height)
            gr.DrawLine(p, rect.X, rect.Height, rect.Width, rect.Height)

            ' The bitmap now belongs to picCursol.Image, so unlike the pen and the Graphics it is
            ' not disposed here.
            picCursol.Image = b
            p.Dispose()
            p = Nothing
            gr.Dispose()
            gr = Nothing
            b = Nothing

        End With

        ' Applies the current gradient setting once all controls exist.
        Call RedrawGra()

    End Sub

    ''' <summary>
    ''' Resize
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResizeForm()

        ' The controls are laid out first so ResizePnlTbls reads the new pnlView size; RedrawGra
        ' then rebuilds the gradient for the new form bounds.
        ResizeTblCntrls()
        ResizePnlTbls()

        Call RedrawGra()

    End Sub


    ''' <summary>
    ''' Control Resize本体
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResizeTblCntrls()

        ' grpTbls fills the form to the left of grpTblOpe, starting at (10, 10). Example: an 800 x
        ' 600 form with a 150-wide grpTblOpe gives grpTbls 590 x 540 (800 - 150 - 60 wide, 600 -
        ' 10 * 6 high).
        With Me.grpTbls
            .Left = 10
            .Top = 10
            .Width = Me.Width - Me.grpTblOpe.Width - 60
            .Height = Me.Height - (.Top * 6)
        End With

        With Me.grpTblOpe
            .Top = Me.grpTbls.Top
            .Left = grpTbls.Left + grpTbls.Width
        End With


        ' pnlView is inset in grpTbls and leaves 40 pixels plus the scroll bar thickness, so the
        ' vertical bar fits on its right and the horizontal bar below it.
        With Me.pnlView
            .Left = 15
            .Top = 35
            .Width = Me.grpTbls.Width - 40 - Me.vscTbls.Width
            .Height = Me.grpTbls.Height - 40 - Me.hscTbls.Height
        End With

        With Me.vscTbls
            .Left = Me.pnlView.Left + Me.pnlView.Width
            .Top = Me.pnlView.Top
            .Height = Me.pnlView.Height
        End With

        With Me.hscTbls
            .Top = Me.pnlView.Top + Me.pnlView.Height
            .Left = Me.pnlView.Left
            .Width = Me.pnlView.Width
        End With


    End Sub


    ''' <summary>
    ''' iniファイルを更新する。
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function UpDateIni() As Boolean

        ' Rewrites the ini through a temporary file next to it (the path plus "_Newtmp"). Lines
        ' are copied up to the first header that ends the kept part, and then the positions
        ' section and one section per non-deleted table are generated from marTbls. If either file
        ' cannot be opened, the code jumps to errh and returns False. The original is replaced
        ' only after the new file is complete.
        Dim nTblNo As Integer

        Dim blnRet As Boolean = False

        Dim strNewFile As String = mobjPublic.sInitFilePath & "_Newtmp"
        Dim fs As FileStream = Nothing
        Dim sw As StreamWriter = Nothing
        Dim sr As StreamReader = Nothing


        'ファイルオープン
        Try
            fs = New FileStream(strNewFile, FileMode.Create)
            ' Reading and writing both use Shift JIS, so copied lines keep the original's
            ' encoding.
            sw = New StreamWriter(fs, System.Text.Encoding.GetEncoding("SJIS"))
        Catch ex As Exception
            ex = Nothing
            blnRet = False
            GoTo errh
        End Try

        '元ini ファイルオープン
        Try
            sr = New StreamReader(mobjPublic.sInitFilePath, System.Text.Encoding.GetEncoding("SJIS"))
        Catch ex As Exception
            ex = Nothing
            blnRet = False
            GoTo errh
        End Try


        ' ini で必要な単語の切り分け用
        Dim achSep As Char() = New Char(1) {}
        ' Leading and trailing spaces and tabs are ignored when recognising a section header.
        achSep(0) = " "
        achSep(1) = vbTab

        Dim fExistTblSecNames As Boolean = False    ' 既存の　TABLE_SECTION_NAMES があるかどうかのフラグ
        Dim strTemp As String
        Dim strWork As String
        Dim strTblSecName As String

        '最終行まで読み込み
        Do Until sr.EndOfStream = True
            strTemp = sr.ReadLine()
            strWork = strTemp.Trim(achSep)

            'セクション部の記述なら
            If strWork.Length > 3 Then
                ' A header must be longer than three characters after trimming and must start with
                ' [ and end with ]. The name between the brackets is compared case-insensitively
                ' with strINI_KEYS(0) and strINI_KEYS(8).
                If strWork.Substring(0, 1) = "[" AndAlso _
                    strWork.Substring(strWork.Length - 1) = "]" Then

                    strTblSecName = strWork.Substring(1, strWork.Length - 2)

                    Dim strKeyA As String = strINI_KEYS(0)
                    Dim strKeyB As String = strINI_KEYS(8)

                    strTblSecName = strTblSecName.ToLower
                    strKeyA = strKeyA.ToLower
                    strKeyB = strKeyB.ToLower


                    ' Copying stops at the first header named strINI_KEYS(8) or at any other
                    ' header that is not strINI_KEYS(0). The loop exits before WriteLine, so that
                    ' header and everything after it are dropped. Lines before the first header,
                    ' and a strINI_KEYS(0) section, are kept as they are.
                    If strTblSecName = strKeyB Then
                        fExistTblSecNames = True

                        Exit Do
                    ElseIf Not strTblSecName = strKeyA Then
                        fExistTblSecNames = True
                        Exit Do
                        ''''''''''''''''''''''''''''''''''''''''''''''''''
                        ' Table_section_names　セクション部分を抜けた
                        ''''''''''''''''''''''''''''''''''''''''''''''''''
                    End If
                End If
            End If

            sw.WriteLine(strTemp)
        Loop


        sr.Close()
        sr.Dispose()
        sr = Nothing

        '新データを作成

        '最終行改行後、1行空き／改行入れ

        sw.WriteLine("")
        sw.WriteLine("")
        sw.WriteLine("")

        ' The positions section is rebuilt with one key per non-deleted table: the table name
        ' followed by strINI_KEYS(10), with the quoted Point text as its value. Example: a table
        ' at (20, 40) gets the value "{X=20,Y=40}".
        sw.WriteLine("[" & strINI_KEYS(8) & "]")


        '***************   Table_Section_Name の出力

        For nTblNo = 1 To marTbls.Count - 1

            With clsPublic.clsTableInf.GetTblInf(marTbls, nTblNo)
                If Not .blnDeleted Then
                    Dim strKey As String

                    strKey = .strName & strINI_KEYS(10) & "="

                    Dim strValue As String
                    strValue = """" & .pntPos.ToString & """"

                    sw.WriteLine(strKey & strValue)

                End If
            End With

        Next

        'テーブルの列部出力

        '空２行
        sw.WriteLine("")
        sw.WriteLine("")

        '空2行
        sw.WriteLine("")
        sw.WriteLine("")
        '空2行
        sw.WriteLine("")
        sw.WriteLine("")


        ' Each non-deleted table gets a section named after it, holding the strINI_KEYS(9) key
        ' with the quoted Japanese name and then the column definitions that WriteTblInf writes
        ' from typCols.
        For nTblNo = 1 To marTbls.Count - 1

            With clsPublic.clsTableInf.GetTblInf(marTbls, nTblNo)
                If .blnDeleted Then
                    Continue For                    ' for
                End If

                '[xxxxxxxx]
                sw.WriteLine("[" & .strName & "]")

                'Name_Jpnm
                Dim strKey As String

                strKey = strINI_KEYS(9)

                Dim strValue As String

                strValue = "=""" & .strNameJP & """"

                sw.WriteLine(strKey & strValue)

                '空行2行
                sw.WriteLine("")
                sw.WriteLine("")

                'TblX 出力
                WriteTblInf(sw, .typCols)

                '空行4行
                sw.WriteLine("")
                sw.WriteLine("")
                sw.WriteLine("")
                sw.WriteLine("")

            End With


        Next nTblNo


        ' Closing flushes the writer's buffer, so the temporary file is complete before it
        ' replaces the original.
        sw.Close()
        sw.Dispose()
        sw = Nothing
        If Not fs Is Nothing Then
            fs.Close()
            fs.Dispose()
            fs = Nothing
        End If

        'ファイルコピー
        Try
            ' The original is deleted and the temporary file copied into its place. If any step
            ' throws, False is returned and UpdateDbInfo restores the ini from its own backup.
            System.IO.File.Delete(mobjPublic.sInitFilePath)
            System.IO.File.Copy(strNewFile, mobjPublic.sInitFilePath)
            System.IO.File.Delete(strNewFile)

        Catch ex As Exception
            ex = Nothing
            Return False
        End Try

        blnRet = True

errh:
        ' Cleanup shared by the success path and the open failures; streams already closed above
        ' are Nothing by now.
        If Not fs Is Nothing Then
            fs.Close()
            fs.Dispose()
            fs = Nothing
        End If
        If Not sw Is Nothing Then
            sw.Close()
            sw.Dispose()
            sw = Nothing
        End If
        If Not sr Is Nothing Then
            sr.Close()
            sr.Dispose()
            sr = Nothing
        End If


        UpDateIni = blnRet

    End Function

    ''' <summary>
    ''' mobjPublic.strAppPath、strIniPathにセクション部のテーブル定義を読み込み、
    ''' typTblInf()を作成する。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetTableDefs()

        ' Copies the paths from the shared ObjPublic into mobjPublic and lets GetSectionName fill
        ' TableNumber and TableSectionName. It then builds one clsTableInf per section with its
        ' columns and box position, and finally snapshots everything into marTblsOld for the
        ' UpdateMdb_* comparisons.
        Dim nTblNo As Integer
        Dim nColNum As Integer
        Dim nRecNo As Integer

        Dim nTotalRecN As Integer = 0
        '全テーブル数を調べてバッファー空け！
        Dim objTblInf As clsPublic.clsTableInf
        Dim objTblInf2 As clsPublic.clsTableInf

        '   v
        '   mobjPublicに属性をコピー
        With mobjPublic
            .sAppPath = ObjPublic.sAppPath
            .sDBPath = ObjPublic.sDBPath
            .sInitFilePath = ObjPublic.sInitFilePath
            Call GetSectionName(mobjPublic)

        End With


        'mobjPublic の変更履歴を記憶するため、
        mobjPublicOld = New clsPublic
        ' mobjPublicOld keeps the paths and the section-name list as loaded; TableSectionName is
        ' indexed from 1 to TableNumber.
        With mobjPublicOld
            .sInitFilePath = mobjPublic.sInitFilePath
            .sDBPath = mobjPublic.sDBPath
            .TableNumber = mobjPublic.TableNumber

            Dim i As Integer
            For i = 1 To .TableNumber
                .TableSectionName(i) = mobjPublic.TableSectionName(i)
            Next
        End With

        '   /\
        '   
        nTotalRecN = 0

        If Not marTbls Is Nothing Then marTbls = Nothing

        marTbls = New ArrayList
        ' The new list starts with a Nothing placeholder, so table n sits at index n.
        marTbls.Add(Nothing)        ' marTbls.Item(0) は 空

        For nTblNo = 1 To mobjPublic.TableNumber

            '''''''''''''''''''''''''''''''''''''''''
            objTblInf = New clsPublic.clsTableInf


            '   v
            '   フィールド数取得
            nColNum = GetColsNumFromIni( _
                            mobjPublic.TableSectionName(nTblNo), _
                            mobjPublic)


            objTblInf.strName = mobjPublic.TableSectionName(nTblNo)           'TBL01
            objTblInf.strNameJP = GetTableJPName(objTblInf.strName, mobjPublic)   ' KAKEBO
            ' typCols gets nColNum + 1 slots. Index 0 is set up by InitCol0, and columns 1 to
            ' nColNum are filled by GetRecord from the ini.
            objTblInf.typCols = New typRecordDataType(nColNum) {}

            objTblInf.InitCol0()

            For nRecNo = 1 To nColNum

                Dim fRetErr As Integer
                fRetErr = GetRecord( _
                            objTblInf.typCols(nRecNo), _
                            nRecNo, _
                            mobjPublic.TableSectionName(nTblNo), _
                            mobjPublic)

                If fRetErr <> 0 Then
                    ' GetRecord　戻り値は 0=OK 1=NG
                    nTotalRecN += 1
                End If

                ' nOldColNum records each column's position at load. After edits shift or delete
                ' columns, UpdateMdb_UpdateCol uses it to find the matching column in marTblsOld,
                ' and a value below 1 marks a column added in the editor.
                objTblInf.typCols(nRecNo).nOldColNum = nRecNo
                objTblInf.typCols(nRecNo).blnDeleted = False

            Next nRecNo

            'TblPos取得

            Dim pnt As Point
            ' Tables without a saved position are laid out in a grid: the first at (W \ 8, H \ 2),
            ' each next one W + W \ 16 right of the previous table, wrapping to a new row once X \
            ' W reaches 4. Example with a 160 x 80 template: X runs 20, 190, 360, 530; the fifth
            ' would land at 700, and 700 \ 160 = 4, so it goes to (20, 130). The previous position
            ' may itself be a saved one.
            If Not GetTblPosFromIni(objTblInf.strName, pnt, mobjPublic.sInitFilePath) Then

                If nTblNo = 1 Then
                    pnt.X = picTblBase.Width \ 8
                    pnt.Y = picTblBase.Height \ 2
                Else
                    objTblInf2 = CType(marTbls(nTblNo - 1), clsPublic.clsTableInf)
                    pnt = objTblInf2.pntPos
                    pnt.X = pnt.X + (picTblBase.Width + picTblBase.Width \ 16)
                    If pnt.X \ picTblBase.Width >= 4 Then
                        pnt.X = picTblBase.Width \ 8
                        pnt.Y += picTblBase.Height + picTblBase.Height \ 8
                    End If
                End If

            End If

            objTblInf.pntPos = pnt

            ' nOldTblNo is the table's index at load time. The save code uses it to tell existing
            ' tables (1 or more) from added ones (-1) and to find their entries in marTblsOld.
            objTblInf.nOldTblNo = nTblNo
            objTblInf.blnDeleted = False
            marTbls.Add(objTblInf)


        Next nTblNo

        'データベース変更前の状態を記録 => marTblsOld()
        marTblsOld = New ArrayList
        Dim nTblNum As Integer

        ' marTblsOld gets a separate clsTableInf per table, filled by Copy, and keeps Nothing at
        ' index 0, so the two lists share the same numbering for every table present at load.
        For nTblNum = 0 To marTbls.Count - 1
            If marTbls(nTblNum) Is Nothing Then
                objTblInf2 = Nothing
            Else
                objTblInf2 = New clsPublic.clsTableInf
                objTblInf2.Copy(CType(marTbls(nTblNum), clsPublic.clsTableInf))
            End If

            marTblsOld.Add(objTblInf2)
        Next


        ' No PictureBox exists yet in the new list, so the panel is sized from pnlView and any
        ' boxes still on pnlTbls. Callers rebuild the boxes and resize again.
        ResizePnlTbls()

        ' A fresh load matches the files, so nothing is unsaved.
        mblnTblChanged = False

    End Sub

    ''' <summary>
    ''' PictureBoxを作成する
    ''' </summary>
    ''' <param name="nTblNo"></param>
    ''' <remarks></remarks>
    Private Sub CreateNewpicTbl(ByVal nTblNo As Integer)

        Dim objTblInf As clsPublic.clsTableInf
        objTblInf = CType(marTbls(nTblNo), clsPublic.clsTableInf)

        ' Any existing box for this table is hidden and disposed first, so calling this again
        ' replaces the box instead of stacking a second one on the panel.
        If Not objTblInf.picTbl Is Nothing Then
            If Not objTblInf.picTbl.Image Is Nothing Then
                objTblInf.picTbl.Image = Nothing
            End If

            objTblInf.picTbl.Visible = False
            objTblInf.picTbl.Dispose()
            objTblInf.picTbl = Nothing
        End If

        objTblInf.picTbl = New System.Windows.Forms.PictureBox


        With objTblInf.picTbl
            ' Each box copies the size, colour and border of the hidden picTblBase and is placed
            ' at the stored pntPos inside pnlTbls.
            .Width = picTblBase.Width
            .Height = picTblBase.Height
            .BackColor = picTblBase.BackColor
            .BorderStyle = picTblBase.BorderStyle

            .Parent = Me.pnlTbls

            .Top = objTblInf.pntPos.Y
            .Left = objTblInf.pntPos.X

            ' Tag carries the table number. The mouse handlers and ResizePnlTbls parse it back,
            ' and only values of 1 or more count as tables.
            .Tag = nTblNo


            '親プロシージャへ
            AddHandler objTblInf.picTbl.DoubleClick, AddressOf Me.picTbls_DoubleClick
            ' Every box shares the same three handlers, which find their table through the
            ' sender's Tag.
            AddHandler objTblInf.picTbl.MouseDown, AddressOf Me.picTbls_MouseDown
            AddHandler objTblInf.picTbl.MouseMove, AddressOf Me.picTbls_MouseMove

        End With

        '他フォームからの呼び出し対策
        Call RedrawPicImage(nTblNo)


    End Sub

    ''' <summary>
    ''' PictureBox　に描画
    ''' </summary>
    ''' <param name="nTblNo"></param>
    ''' <remarks></remarks>
    Public Sub RedrawPicImage(ByVal nTblNo As Integer)
        ' Rebuilds one table's label bitmap from its number and Japanese name and assigns it to
        ' the box. The box must already exist, which CreateNewpicTbl ensures before calling this.
        Dim objTblInf As clsPublic.clsTableInf
        objTblInf = CType(marTbls(nTblNo), clsPublic.clsTableInf)


        If objTblInf.picTbl Is Nothing Then
            MessageBox.Show("プログラムエラー：RedrawPicImage picutureBox 初期化ミス")
            Exit Sub
        End If

        ' いったん削除
        objTblInf.picTbl.Image = Nothing

        ' The box's Image is released before the old bitmap is disposed, so the box never points
        ' at a disposed bitmap.
        If Not objTblInf.bmpTbls Is Nothing Then
            objTblInf.bmpTbls.Dispose()
            objTblInf.bmpTbls = Nothing
        End If


        '描画先Bitmap
        objTblInf.bmpTbls = New System.Drawing.Bitmap(objTblInf.picTbl.Width, objTblInf.picTbl.Height)

        Dim gr As Graphics = Graphics.FromImage(objTblInf.bmpTbls)

        With gr

            Dim fnt As Font

            '描画先Bitmapクリア
            .Clear(picTblBase.BackColor)


            fnt = New Font(Drawing.SystemFonts.MessageBoxFont, FontStyle.Regular)

            Dim strText As String


            ' The label is the table number and a period in full-width form followed by the
            ' Japanese name; table 3 named テーブル１ gives ３．テーブル１.
            strText = (StrConv(nTblNo & ".", VbStrConv.Wide) & objTblInf.strNameJP)

            ' １行以上、３行以下の範囲で１行毎の文字数を採用

            Dim nCandLine As Integer = 1
            Dim strSubText As String
            Dim szAllText As SizeF
            ' Tries splitting the label into 1, 2 or 3 equal rows and keeps the first count whose
            ' row measures at least 10 pixels narrower than the box. If none fits, the For loop
            ' leaves nCandLine at 4. Example: a 13-character label on a 150-pixel box measures 180
            ' whole, too wide, while its first 6 characters measure 90, so two rows are chosen.
            For nCandLine = 1 To 3
                strSubText = strText.Substring(0, strText.Length \ nCandLine)
                szAllText = .MeasureString(strSubText, fnt)

                If szAllText.Width + 10 < objTblInf.picTbl.Width Then

                    ' 同文字数の場合より少ない行数に。
                    Exit For
                End If
            Next

            ' The row count is capped by how many text heights fit in the template height;
            ' szAllText holds the measurement from the last candidate tried.
            Dim nMaxRow As Integer = picTblBase.Height \ CInt(szAllText.Height)

            Dim nLine As Integer
            If nCandLine > nMaxRow Then
                nLine = nMaxRow
            Else
                nLine = nCandLine
            End If

            Dim pntDraw As Point

            ' The first row starts at Height \ (rows + 1) minus half a text height, clamped at 0.
            ' Example: height 80, 2 rows, text height 15: 80 \ 3 - 15 \ 2 = 26 - 7 = 19, so the
            ' rows are drawn at y 19 and 34.
            pntDraw.Y = (picTblBase.Height \ (nLine + 1)) - CInt(szAllText.Height) \ 2

            If pntDraw.Y < 0 Then
                pntDraw.Y = 0
            End If

            pntDraw.X = 10

            Dim i As Integer
            Dim nStartPos As Integer = 0
            ' Each row except the last takes Length \ rows characters and the last takes the rest,
            ' so no character is lost to the integer division; 13 characters in 2 rows give 6 and
            ' 7.
            Dim nLenPerRow As Integer = strText.Length \ nLine
            Dim strWrite As String

            For i = 1 To nLine
                If i <> nLine Then
                    strWrite = strText.Substring(nStartPos, nLenPerRow)
                Else
                    strWrite = strText.Substring(nStartPos)
                End If

                .DrawString(strWrite, fnt, _
                            Brushes.Black, _
                            CSng(pntDraw.X), _
                            CSng(pntDraw.Y))
                pntDraw.Y += CInt(szAllText.Height)

                nStartPos += nLenPerRow

            Next

            fnt.Dispose()
            fnt = Nothing

        End With

        gr.Dispose()
        gr = Nothing


        ' The finished bitmap stays owned by the table entry as bmpTbls; the next redraw or
        ' ClearTblInfs disposes it.
        objTblInf.picTbl.Image = objTblInf.bmpTbls

    End Sub

    ''' <summary>
    ''' pnlTblsをふさわしい大きさに
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResizePnlTbls()

        Dim ctl As Control
        Dim nW As Integer
        Dim nH As Integer
        Dim nTblNo As Integer

        ' The panel is at least as large as pnlView and grows to the right and bottom edges of the
        ' farthest table box. Boxes whose Tag is missing or not a positive number are skipped.
        nW = Me.pnlView.Width
        nH = Me.pnlView.Height

        For Each ctl In Me.pnlTbls.Controls
            If TypeOf ctl Is PictureBox Then
                If ctl.Tag Is Nothing Then Continue For
                If Not Integer.TryParse(ctl.Tag.ToString, nTblNo) Then
                    Continue For
                End If
                If nTblNo <= 0 Then
                    Continue For
                End If

                If nW < ctl.Bounds.Right Then
                    nW = ctl.Bounds.Right
                End If
                If nH < ctl.Bounds.Bottom Then
                    nH = ctl.Bounds.Bottom
                End If

            End If
        Next


        ' A quarter of the template size is added as a margin beyond the farthest box.
        pnlTbls.Width = nW + (Me.picTblBase.Width \ 4)
        pnlTbls.Height = nH + (Me.picTblBase.Height \ 4)

        'スクロールバー設定	
        Me.vscTbls.Minimum = 0
        Me.vscTbls.SmallChange = Me.pnlView.Height \ 20
        Me.vscTbls.LargeChange = Me.pnlView.Height \ 10

        'maximumをオーバー（つまみのサイズ分）まで
        Me.vscTbls.Maximum = Me.pnlTbls.Height - Me.pnlView.Height
        ' A ScrollBar's Value can reach only Maximum - LargeChange + 1, so LargeChange is added to
        ' make the whole overflow reachable. Example: a 500-high pnlTbls in a 300-high pnlView
        ' gives LargeChange 30, Maximum 230 and a highest Value of 201, which covers the 200-pixel
        ' overflow.
        Me.vscTbls.Maximum += Me.vscTbls.LargeChange

        Me.hscTbls.Minimum = 0
        Me.hscTbls.SmallChange = Me.pnlView.Width \ 20
        Me.hscTbls.LargeChange = Me.pnlView.Width \ 10

        Me.hscTbls.Maximum = Me.pnlTbls.Width - Me.pnlView.Width
        Me.hscTbls.Maximum += Me.hscTbls.LargeChange

        ' Reapplies the current scroll values to the resized pnlTbls. The handlers ignore their
        ' event arguments, so Nothing is passed.
        Call Me.vscTbls_Scroll(Me.vscTbls, Nothing)
        Call Me.hscTbls_Scroll(Me.hscTbls, Nothing)

    End Sub

    ''' <summary>
    ''' picTbl フリーを戻する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearTblInfs()
        Dim objTbInf As clsPublic.clsTableInf
        Dim picTbl1 As PictureBox

        ' picCursol may be a child of a table box that is about to be disposed, and disposing a
        ' control also disposes its children, so it is detached first.
        picCursol.Parent = Nothing
        picCursol.Visible = False

        ' Entries are removed from the front until the list is empty. The Nothing placeholder goes
        ' by index; every other entry goes by reference after its box is removed from pnlTbls and
        ' disposed and its bitmap disposed.
        Do While marTbls.Count > 0
            If marTbls(0) Is Nothing Then
                marTbls.RemoveAt(0)
            Else
                objTbInf = clsPublic.clsTableInf.GetTblInf(marTbls, 0)
                If Not objTbInf Is Nothing Then
                    If Not objTbInf.picTbl Is Nothing Then
                        picTbl1 = objTbInf.picTbl
                        Me.pnlTbls.Controls.Remove(objTbInf.picTbl)
                        picTbl1.Parent = Nothing
                        picTbl1.Dispose()
                        picTbl1 = Nothing
                        objTbInf.picTbl = Nothing
                    End If

                    If Not objTbInf.bmpTbls Is Nothing Then
                        objTbInf.bmpTbls.Dispose()
                        objTbInf.bmpTbls = Nothing
                    End If

                    objTbInf.typCols = Nothing
                    objTbInf.typCols = Nothing
                End If
                marTbls.Remove(objTbInf)
            End If
        Loop

        marTbls.Clear()

        ' Both lists end as Nothing, so GetTableDefs must run before anything reads them again;
        ' UpdateDbInfo calls it right after each use of this method.
        marTbls = Nothing

        ' Snapshot entries only drop their column arrays and bitmap references; no bitmap is
        ' disposed in this loop.
        Do While marTblsOld.Count > 0
            If marTblsOld(0) Is Nothing Then
                marTblsOld.RemoveAt(0)
            Else
                objTbInf = clsPublic.clsTableInf.GetTblInf(marTblsOld, 0)
                If Not objTbInf Is Nothing Then
                    objTbInf.typCols = Nothing
                    objTbInf.bmpTbls = Nothing
                End If
                marTblsOld.Remove(objTbInf)
            End If
        Loop

        marTblsOld.Clear()

        marTblsOld = Nothing

    End Sub

    ''' <summary>
    ''' データベース編集用オブジェクトを作成し、データベースに接続
    ''' </summary>
    ''' <param name="objDBcn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ConnectDB(ByVal objDBcn As clsDBAccess) As Boolean

        ' Opens the connection on the mdb path in mobjPublic. Any exception is shown to the user
        ' and reported as False, so UpdateMdb stops before changing anything.
        Try
            objDBcn.Connect(mobjPublic.sDBPath)
        Catch ex As Exception
            MessageBox.Show(ex.Message)

            Return False
        End Try

        Return True


    End Function

    ''' <summary>
    ''' ini及びdbファイルに変更をDisckに書き込む
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function UpdateDbInfo() As Boolean
        ' Saves all edits as one unit. Both files are copied to _tmp backups, the mdb is changed
        ' by UpdateMdb, and then the ini is rewritten by UpDateIni. If either step fails, the
        ' originals are restored from the backups and reloaded, which drops the edits. Both paths
        ' reload the lists and delete the backups.
        Dim blnRet As Boolean = False

        Dim strInifilePath As String = mobjPublic.sInitFilePath
        Dim strMdbPath As String = mobjPublic.sDBPath

        ' Both files must exist; otherwise False is returned before anything is copied or
        ' reloaded.
        If File.Exists(strInifilePath) = False Or _
            File.Exists(strMdbPath) = False Then
            Return False

        End If

        ' tmpファイル名Path取得
        Dim strInifileTmpPath As String


        ' A backup name is the directory, the file name, "_tmp" and the extension, so a.ini
        ' becomes a_tmp.ini in the same folder.
        strInifileTmpPath = System.IO.Path.GetDirectoryName(strInifilePath) _
                & "\" & System.IO.Path.GetFileNameWithoutExtension(strInifilePath)

        strInifileTmpPath &= "_tmp" & System.IO.Path.GetExtension(strInifilePath)


        ' mdb 元ファイルコピー
        Dim strMdbTmpPath As String

        strMdbTmpPath = System.IO.Path.GetDirectoryName(strMdbPath) _
                        & "\" & System.IO.Path.GetFileNameWithoutExtension(strMdbPath)

        strMdbTmpPath &= "_tmp" & System.IO.Path.GetExtension(strMdbPath)


        '仮ファイルを残さないこと。
        If File.Exists(strInifileTmpPath) Then
            ' A leftover backup must be removed first because File.Copy without overwrite throws
            ' when the target exists. If TryKill reports failure, the save stops.
            If Not TryKill(strInifileTmpPath) Then
                Return False
            End If
        End If
        File.Copy(strInifilePath, strInifileTmpPath)

        If File.Exists(strMdbTmpPath) Then
            If Not TryKill(strMdbTmpPath) Then
                ' Removes the ini backup just made, so an early stop leaves no backup behind.
                TryKill(strInifileTmpPath)
                Return False
            End If
        End If
        File.Copy(strMdbPath, strMdbTmpPath)


        ' The mdb is changed before the ini, so a database failure leaves the ini untouched.
        ' ConnectDB and the UpdateMdb_* steps show their own messages, so none is shown here for
        ' that case.
        blnRet = UpdateMdb()
        If blnRet = False Then
            'データベース保存失敗！
            blnRet = False
        Else
            blnRet = UpDateIni()
            If blnRet = False Then
                MessageBox.Show("iniファイル保存エラー！")
                blnRet = False
            Else
                ' On success the lists are rebuilt from the files just written, so nOldTblNo and
                ' nOldColNum match the new layout.
                ClearTblInfs()
                GetTableDefs()
                blnRet = True
                GoTo fin
            End If
        End If

        ' On failure the original files are restored from the backups and reloaded. This undoes
        ' statements UpdateMdb already executed and any partial ini write.
        TryKill(strInifilePath)
        TryMove(strInifileTmpPath, strInifilePath)
        TryKill(strMdbPath)
        TryMove(strMdbTmpPath, strMdbPath)

        ClearTblInfs()
        GetTableDefs()

fin:
        ' Both paths end here, so the backups are removed after every save that got this far.
        TryKill(strInifileTmpPath)
        TryKill(strMdbTmpPath)


        Return blnRet

    End Function

    ''' <summary>
    ''' 変更があればmdbファイルに書き込む
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function UpdateMdb() As Boolean
        ' Applies the changes over one connection in a fixed order: drop deleted tables, create
        ' new tables, drop deleted columns, add new columns, then alter changed columns. Dropping
        ' before creating lets a new table or column reuse a deleted one's name. The first failing
        ' step disconnects and returns False without undoing earlier steps; UpdateDbInfo restores
        ' the file for that.
        Dim blnRet As Boolean
        Dim objDBcn As New dbaccess.clsDBAccess

        blnRet = ConnectDB(objDBcn)
        If blnRet = False Then
            'データベースオープン失敗！
            Return False
        End If


        blnRet = UpdateMdb_DelTbl(objDBcn)
        If blnRet = False Then
            'データベース編集失敗！
            objDBcn.DisConnect()
            Return False
        End If

        blnRet = UpdateMdb_AddNewTbl(objDBcn)
        If blnRet = False Then
            'データベース編集失敗！
            objDBcn.DisConnect()
            Return False
        End If

        blnRet = UpdateMdb_DelCol(objDBcn)
        If blnRet = False Then
            'データベース編集失敗！
            objDBcn.DisConnect()
            Return False
        End If

        blnRet = UpdateMdb_AddCol(objDBcn)
        If blnRet = False Then
            'データベース編集失敗！
            objDBcn.DisConnect()
            Return False
        End If

        blnRet = UpdateMdb_UpdateCol(objDBcn)
        If blnRet = False Then
            'データベース編集失敗！
            objDBcn.DisConnect()
            Return False
        End If

        'データベースCLOSE
        objDBcn.DisConnect()

        objDBcn = Nothing

        Return True

    End Function

    ''' <summary>
    ''' テーブル削除処理
    ''' </summary>
    ''' <param name="objDbcn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function UpdateMdb_DelTbl(ByVal objDbcn As clsDBAccess) As Boolean

        Dim nTblNo As Integer
        Dim strSQL As String
        Dim objTblInf As clsPublic.clsTableInf

        '
        '全削除区分のテーブルを削除
        '
        For nTblNo = 1 To marTbls.Count - 1
            objTblInf = clsPublic.clsTableInf.GetTblInf(marTbls, nTblNo)

            ' Only tables that existed at load (nOldTblNo of 1 or more) are dropped; a table added
            ' and deleted before saving was never created. The name is bracketed so names with
            ' spaces or reserved words are accepted.
            If objTblInf.blnDeleted And objTblInf.nOldTblNo >= 1 Then

                'DROP TABLE
                strSQL = "DROP TABLE [" & objTblInf.strName & "]"
                Try
                    objDbcn.ExecQry(strSQL)
                Catch ex As Exception
                    MessageBox.Show("mdb 編集エラー:UpdateMdb_DelTbl ： " _
                                    & "SQL=" & strSQL & vbCrLf & ex.Message)
                    ex = Nothing
                    Return False
                End Try
            End If

        Next nTblNo

        Return True

    End Function

    ''' <summary>
    ''' 新テーブル追加
    ''' </summary>
    ''' <param name="objDbcn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function UpdateMdb_AddNewTbl(ByVal objDbcn As clsDBAccess) As Boolean

        Dim nTblNo As Integer
        Dim objTblInf As clsPublic.clsTableInf

        '
        '新規テーブルを作成
        '
        For nTblNo = 1 To marTbls.Count - 1
            objTblInf = clsPublic.clsTableInf.GetTblInf(marTbls, nTblNo)

            ' Creates only tables added since loading (nOldTblNo -1) that are still present.
            ' AddTable receives the whole entry, and an exception from it aborts the save with its
            ' message.
            If objTblInf.blnDeleted Then Continue For
            If objTblInf.nOldTblNo <> -1 Then Continue For

            Try
                AddTable(objDbcn, objTblInf)
            Catch ex As Exception
                MessageBox.Show(ex.Message & vbCrLf & "処理を中断します。")
                ex = Nothing
                Return False
            End Try

        Next nTblNo

        Return True

    End Function

    ''' <summary>
    ''' 古いフィールド削除
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function UpdateMdb_DelCol(ByVal objDbcn As clsDBAccess) As Boolean

        Dim nTblNo As Integer
        Dim nColNo As Integer
        Dim strSQL As String
        Dim objTblInf As clsPublic.clsTableInf

        '
        '古いフィールドを削除
        '
        For nTblNo = 1 To marTbls.Count - 1
            objTblInf = clsPublic.clsTableInf.GetTblInf(marTbls, nTblNo)

            If objTblInf.blnDeleted Then Continue For
            ' New tables are skipped here and in the later column steps because
            ' UpdateMdb_AddNewTbl handles them. Only columns that existed at load (nOldColNum of 1
            ' or more) and are now flagged deleted get an ALTER TABLE ... DROP.
            If objTblInf.nOldTblNo < 1 Then Continue For

            For nColNo = 1 To objTblInf.typCols.Length - 1
                With objTblInf
                    If .typCols(nColNo).blnDeleted And _
                    .typCols(nColNo).nOldColNum >= 1 Then

                        'ALTER TABLE..DROP
                        strSQL = "ALTER TABLE [" & objTblInf.strName & "] DROP [" _
                                 & .typCols(nColNo).sFieldName & "]"

                        Try
                            objDbcn.ExecQry(strSQL)
                        Catch ex As Exception
                            MessageBox.Show("mdb 編集 プログラムエラー：UpdateMdb_DelCol : " _
                                            & "SQL=" & strSQL _
                                            & vbCrLf & ex.Message & vbCrLf & "処理を中断します。")
                            ex = Nothing
                            Return False
                        End Try

                    End If
                End With

            Next nColNo

        Next nTblNo

        Return True


    End Function

    ''' <summary>
    ''' 新しいFieldの追加
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function UpdateMdb_AddCol(ByVal objDbcn As clsDBAccess) As Boolean


        Dim nTblNo As Integer
        Dim nColNo As Integer
        Dim strSQL As String
        Dim strSqlCond As String
        Dim objTblInf As clsPublic.clsTableInf

        '
        '新Fieldの追加
        '
        For nTblNo = 1 To marTbls.Count - 1
            objTblInf = clsPublic.clsTableInf.GetTblInf(marTbls, nTblNo)

            If objTblInf.blnDeleted Then Continue For
            If objTblInf.nOldTblNo < 1 Then Continue For

            For nColNo = 1 To objTblInf.typCols.Length - 1
                With objTblInf
                    ' A column with nOldColNum below 1 was added in the editor. GetColBuildSql
                    ' builds its definition, which is appended after ADD COLUMN.
                    If .typCols(nColNo).blnDeleted = False And _
                    .typCols(nColNo).nOldColNum < 1 Then

                        'ALTER TABLE..ADD
                        strSQL = "ALTER TABLE [" & objTblInf.strName & "] ADD COLUMN "
                        strSqlCond = GetColBuildSql(objTblInf, nColNo, False)
                        strSQL &= strSqlCond

                        Try
                            objDbcn.ExecQry(strSQL)
                        Catch ex As Exception
                            MessageBox.Show("mdb 編集 プログラムエラー：UpdateMdb_AddCol : " _
                                            & "SQL=" & strSQL _
                                            & vbCrLf & ex.Message & vbCrLf & "処理を中断します。")
                            ex = Nothing
                            Return False
                        End Try

                    End If
                End With

            Next nColNo

        Next nTblNo

        Return True

    End Function

    ''' <summary>
    ''' 既存Fieldの属性変更
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function UpdateMdb_UpdateCol(ByVal objDbcn As clsDBAccess) As Boolean


        Dim nTblNo As Integer
        Dim nColNo As Integer
        Dim strSqlHead As String
        Dim strSqlCond As String
        Dim objTblInfOld As clsPublic.clsTableInf
        Dim objTblInf As clsPublic.clsTableInf

        '
        '属性(Txt長さ、データータイプ）変更 Field更新
        '
        For nTblNo = 1 To marTbls.Count - 1
            objTblInf = clsPublic.clsTableInf.GetTblInf(marTbls, nTblNo)

            If objTblInf.blnDeleted Then Continue For
            If objTblInf.nOldTblNo < 1 Then Continue For

            For nColNo = 1 To objTblInf.typCols.Length - 1

                If objTblInf.typCols(nColNo).blnDeleted Then Continue For
                ' Only columns that existed at load and still exist are compared. The matching old
                ' column is found in marTblsOld through the table's nOldTblNo and the column's
                ' nOldColNum, not through the current indexes.
                If objTblInf.typCols(nColNo).nOldColNum < 1 Then Continue For

                'objTblInfOld
                objTblInfOld = clsPublic.clsTableInf.GetTblInf(marTblsOld, objTblInf.nOldTblNo)
                ' objTblInf.typCols.nOldColNum   と objTblInfOld.typCols Col番号は対応していない場合があり
                ' （Colが削除された場合）
                Dim blFlagDiff As Boolean = False
                Dim blIsDiff_blNullPermmit As Boolean = False
                Dim blIsDiff_Unique As Boolean = False

                ' A change in the unique or null-permission flag forces an ALTER even when type
                ' and length are unchanged.
                With objTblInfOld
                    If objTblInf.typCols(nColNo).blUnique <> _
                    .typCols(objTblInf.typCols(nColNo).nOldColNum).blUnique Then
                        blIsDiff_Unique = True
                    End If
                    If objTblInf.typCols(nColNo).blNullPermmit <> _
                    .typCols(objTblInf.typCols(nColNo).nOldColNum).blNullPermmit Then
                        blIsDiff_blNullPermmit = True
                    End If

                    If blIsDiff_Unique = True Or _
                        blIsDiff_blNullPermmit = True Then

                        blFlagDiff = True
                    Else
                        blFlagDiff = False
                    End If
                End With

                Dim enmDataTypeOld As enmDataType
                Dim nChkInputTxtLenOld As Integer

                enmDataTypeOld = objTblInfOld.typCols(objTblInf.typCols(nColNo).nOldColNum). _
                                    eDataType
                nChkInputTxtLenOld = objTblInfOld.typCols(objTblInf.typCols(nColNo).nOldColNum). _
                                    iChkInputTxtLen

                ' Nothing to do when the type, the text length and both flags all match the loaded
                ' values.
                If objTblInf.typCols(nColNo).eDataType = _
                enmDataTypeOld And _
                    objTblInf.typCols(nColNo).iChkInputTxtLen = _
                    nChkInputTxtLenOld And _
                blFlagDiff = False Then Continue For


                Dim f1 As Boolean = False
                Dim f2 As Boolean = False


                f1 = IsEnmTypeStr(objTblInf.typCols(nColNo).eDataType)
                f2 = IsEnmTypeStr(enmDataTypeOld)


                ' Changing a string column to a non-string type aborts the whole save with a
                ' message; IsEnmTypeStr decides which types count as strings.
                If f2 = True And f1 = False Then
                    '文字型から数値型への変更は中断する。
                    MessageBox.Show( _
                    "mdb 編集 プログラムエラー：UpdateMdb_UpdateCol : " _
                    & "文字型の col を数値型に変換しようとしました。" _
                    & vbCrLf & "TblName=" & objTblInf.strName & "," _
                    & "ColName=" & objTblInf.typCols(nColNo).sFieldName _
                    & vbCrLf & "処理を中断します。")
                    Return False

                End If

                ' If a flag differs, the ALTER always runs. Otherwise a string-to-string change
                ' runs only when the length changed. A change between non-string types is skipped
                ' when both types are in the IsEnmDBLong group or both in the IsEnmDBInteger
                ' group. Example: eInt_DAY to eSmallint with unchanged flags is skipped, provided
                ' IsEnmTypeStr is False for both. A non-string to string change falls through to
                ' the ALTER.
                If blFlagDiff Then

                ElseIf f2 = True And f1 = True Then

                    If objTblInf.typCols(nColNo).iChkInputTxtLen = nChkInputTxtLenOld Then
                        Continue For
                    End If

                ElseIf f2 = False And f1 = False Then

                    If IsEnmDBLong(objTblInf.typCols(nColNo).eDataType) And IsEnmDBLong(enmDataTypeOld) Then
                        Continue For
                    End If

                    If IsEnmDBInteger(objTblInf.typCols(nColNo).eDataType) And IsEnmDBInteger(enmDataTypeOld) Then
                        Continue For
                    End If

                End If


                'ALTER TABLE..ALTER
                strSqlHead = "ALTER TABLE [" & objTblInf.strName & "] ALTER COLUMN "

                ' The full column definition from GetColBuildSql, the same builder
                ' UpdateMdb_AddCol uses, follows ALTER COLUMN.
                strSqlCond = GetColBuildSql(objTblInf, nColNo, False)

                strSqlHead &= strSqlCond

                Try
                    objDbcn.ExecQry(strSqlHead)
                Catch ex As Exception
                    MessageBox.Show("mdb 編集 プログラムエラー：UpdateMdb_UpdateCol : " _
                                    & "SQL=" & strSqlHead _
                                    & vbCrLf & ex.Message & vbCrLf & "処理を中断します。")
                    ex = Nothing
                    Return False
                End Try

            Next nColNo

        Next nTblNo


        Return True

    End Function

    ''' <summary>
    ''' Checking the Data Type
    ''' </summary>
    ''' <param name="enmDataType"></param>
    ''' <returns>Long型の場合、True／違えば False</returns>
    ''' <remarks></remarks>
    Private Function IsEnmDBLong(ByVal enmDataType As enmDataType) As Boolean
        Dim blRet As Boolean = False
        ' True for eInteger and eInt_CURRENCY; UpdateMdb_UpdateCol skips the ALTER when a column
        ' moves between these two and its flags are unchanged.
        Select Case enmDataType
            Case enmDataType.eInteger, enmDataType.eInt_CURRENCY
                blRet = True
        End Select
        Return blRet

    End Function

    ''' <summary>
    ''' Checking the Data Type
    ''' </summary>
    ''' <param name="enmDataType"></param>
    ''' <returns>Integer型の場合、True／違えば False</returns>
    ''' <remarks></remarks>
    Private Function IsEnmDBInteger(ByVal enmDataType As enmDataType) As Boolean
        Dim blRet As Boolean = False
        ' True for eInt_DAY, eInt_MON, eInt_YEAR and eSmallint; UpdateMdb_UpdateCol skips the
        ' ALTER for a change within this group when the flags are unchanged.
        Select Case enmDataType
            Case enmDataType.eInt_DAY, enmDataType.eInt_MON, enmDataType.eInt_YEAR, enmDataType.eSmallint
                blRet = True
        End Select
        Return blRet

    End Function

    ''' <summary>
    ''' Checking the Data Type
    ''' </summary>
    ''' <param name="enmDataType"></param>
    ''' <returns>Text型の場合、True／違えば False</returns>
    ''' <remarks></remarks>
    Private Function IsEnmDBText(ByVal enmDataType As enmDataType) As Boolean
        Dim blRet As Boolean = False

        ' True for eText and eText_IMENG; every other value gives False.
        Select Case enmDataType
            Case enmDataType.eText, enmDataType.eText_IMENG
                blRet = True
        End Select

        Return blRet

    End Function


End Class
