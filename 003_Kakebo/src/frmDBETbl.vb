''' <summary>
''' Edits one table definition from the shared table list: its Japanese and database names and, for
''' each saved column, the name, data type, input length, visibility, null, primary key, unique and
''' reference-to-another-table settings, with a seven-row sample grid as a preview. Toolbar handlers
''' write straight into mobjTbl.typCols(mnCurColNo), then SignalConfUpdated or SetCellSample redraws
''' that column's samples and mfrmParent.SetChangedFlag records the edit. Each live column's ipointx
''' is its grid position, kept contiguous from 0 by add, delete and swap, while deleted columns stay
''' in the array with blnDeleted set and ipointx -1. The flag mblnCmboSet_FromCode mutes the edit
''' handlers while SetColInf and Reload_ToolBars fill controls from stored data. Edits that touch
''' references are pushed into other tables' columns, and those tables' open forms are refreshed
''' through UpdateDispInf.
''' </summary>
Public Class frmDBETbl
    '内部参照用テーブル名　配列インデックスは　tscmbTable.selectedindexで直接表記できます。
    '内容はテーブルの配列インデックス
    Dim marTbls As ArrayList       'テーブル配列の参照を格納
    ''' <summary>
    ''' Index in marTbls of the table this form edits; the duplicate-name checks use it to skip this
    ''' table, and the JP rename uses it to find this table's own entry in the reference-table
    ''' combo.
    ''' </summary>
    Dim mnTblNo As Integer            '編集するテーブル番号の格納先

    ''' <summary>
    ''' Parent form; told through SetChangedFlag after each edit and through RedrawPicImage when
    ''' this form closes.
    ''' </summary>
    Dim mfrmParent As frmDBEcTbls   'ワーキング用

    ''' <summary>
    ''' Index into mobjTbl.typCols of the column shown in the toolbars. Zero or below means no
    ''' column is selected: SetColInf then disables the column controls, and the delete, swap and
    ''' reference handlers return early.
    ''' </summary>
    Dim mnCurColNo As Integer       ' 選択中の保存項目NO。マイナスは廃棄中

    ''' <summary>
    ''' Table info read from marTbls(mnTblNo) in the constructor; every column edit on this form
    ''' writes into its typCols array, whose slot 0 is skipped by every loop just as in marTbls.
    ''' </summary>
    Dim mobjTbl As clsPublic.clsTableInf                'ワーキング用

    ''' <summary>
    ''' While True, the change handlers that test it return at once, so filling controls from stored
    ''' settings neither writes those settings back nor cascades into other tables. It is raised and
    ''' lowered around each programmatic assignment.
    ''' </summary>
    Dim mblnCmboSet_FromCode As Boolean    'ツールバー系のコンボボックスをコードで変更中フラグ

    ''' <summary>
    ''' Last accepted text of the size box; tstxtColTypeSize_TextChanged puts it back when new text
    ''' does not parse or exceeds 255, and SetColInf refreshes it each time a column is loaded.
    ''' </summary>
    Dim mstrLastColTypeSize As String 'テキストサイズのデータ型変更を行うための旧テキストボックスの値のバックアップ

    ''' <summary>
    ''' Maps an index of tscmbColFr1TblName to an index in marTbls, with entry 0 being 0 for the
    ''' no-reference item. Example: tables at slots 1 and 3 live and slot 2 deleted give {0, 1, 3}.
    ''' </summary>
    Dim mnFrTblIndexs() As Integer
    ''' <summary>
    ''' Maps an index of tscmbColFr1Key to a typCols index in the referenced table; only columns
    ''' passing IsEnmTypeFrKey are listed. A single -1 marks an empty list.
    ''' </summary>
    Dim mnFrKeyIndexs() As Integer
    ''' <summary>
    ''' Maps an index of tscmbColFr2DispColName to a typCols index in the referenced table; every
    ''' live column is listed. A single -1 marks an empty list.
    ''' </summary>
    Dim mnFrColIndexs() As Integer

#Region "グラデーション用"
    ''' <summary>
    ''' Gradient painter; Nothing whenever gradient mode is off. It is created by RedrawGra, drawn
    ''' by the Paint handler and released when the form closes.
    ''' </summary>
    Dim mobjBackGrad As usrGrad.clsBackGrad
#End Region

    ''' <summary>
    ''' 設定内容をツールバーおよびグリッドに反映する
    ''' </summary>
    ''' <param name="blnTbl"></param>
    ''' <param name="blnCols"></param>
    ''' <remarks></remarks>
    Public Sub UpdateDispInf(ByVal blnTbl As Boolean, ByVal blnCols As Boolean)
        ' Entry point for other table forms after they change something that columns of this table
        ' reference. The form is disabled and the flag raised so that refilling the controls fires
        ' no edit handler.
        Me.Enabled = False
        mblnCmboSet_FromCode = True

        ' Reload_ToolBars lowers the flag on its way out, so after it the grid steps below run
        ' with the flag down.
        If blnTbl Then Reload_ToolBars()

        If blnCols Then
            SetGridCols()

            ' Rebuilding the grid loses the current cell; the first cell is reselected so that the
            ' selection handler below loads the column at grid position 0.
            If dgvPreview.RowCount > 0 And dgvPreview.ColumnCount > 0 Then
                dgvPreview.CurrentCell = dgvPreview.Item(0, 0)
            End If
            ' The flag is lowered first, so this call updates the toolbar whether or not blnTbl is
            ' True.
            mblnCmboSet_FromCode = False
            dgvPreview_SelectionChanged(dgvPreview, Nothing)
        End If

        mblnCmboSet_FromCode = False
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' グラデーション画像を更新する
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub RedrawGra()

        ' The global mode is read on every call, so calling this after the mode changes switches
        ' between the painted gradient and the plain control colour.
        Dim blnIsGra As Boolean = modKakei.ObjPublic.IsGraMode
        Dim backClr As Color

        If blnIsGra Then
            backClr = Color.Transparent
            If mobjBackGrad Is Nothing Then mobjBackGrad = New usrGrad.clsBackGrad '初めて、またはリセット後。

            ' The image is regenerated for the current Bounds on every call, which is why
            ' ResizeControls calls this after each resize.
            mobjBackGrad.DrawBackgroundImage(Me.Bounds)

        Else
            ' Leaving gradient mode releases the painter; the Paint handler then draws nothing and
            ' the form's own background shows.
            If mobjBackGrad IsNot Nothing Then mobjBackGrad.Dispose()
            mobjBackGrad = Nothing
            backClr = SystemColors.Control
        End If

        ' Invalidate forces a Paint, so the new image or the plain background shows at once.
        Me.Invalidate()

        ' In gradient mode the close button is transparent so that the gradient shows behind it.
        cmdClose.BackColor = backClr
    End Sub

    ''' <summary>
    ''' nTblNo must be a valid index of arTbls. The table object is fetched once here and kept in
    ''' mobjTbl for the life of the form.
    ''' </summary>
    Public Sub New(ByVal nTblNo As Integer, ByVal arTbls As ArrayList, ByVal frmParent As frmDBEcTbls)

        ' この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        mnTblNo = nTblNo
        marTbls = arTbls
        mobjTbl = marTbls.Item(mnTblNo)
        mfrmParent = frmParent
    End Sub

    Private Sub frmDBETbl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Order matters: Init_Controls sets control styles and the first gradient, and
        ' Reload_ToolBars builds mnFrTblIndexs, which SetColInf needs before any column can be
        ' loaded.
        Init_Controls()
        Reload_ToolBars()

        ResizeControls()

        ' SetGridCols places each live column at its ipointx and fills its samples; selecting cell
        ' (0,0) and then calling the selection handler loads the leftmost column into the
        ' toolbars.
        SetGridCols()
        If dgvPreview.RowCount > 0 And dgvPreview.ColumnCount > 0 Then
            dgvPreview.CurrentCell = dgvPreview.Item(0, 0)
        End If

        ' Reload_ToolBars has already lowered the flag, so this direct call is not skipped.
        dgvPreview_SelectionChanged(dgvPreview, Nothing)
        mblnCmboSet_FromCode = False

        SetFormTitle()
    End Sub

    Private Sub frmDBETbl_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        'formの画像再描画
        mfrmParent.RedrawPicImage(mnTblNo)

        ' Showing picTbl again and clearing frmDBEtbl means the loops in other forms no longer
        ' send UpdateDispInf to this form.
        mobjTbl.picTbl.Visible = True
        mobjTbl.frmDBEtbl = Nothing     'formの消去

        ' After this the form holds no reference to the shared table data; FormClosed only
        ' releases the gradient.
        marTbls = Nothing
        mobjTbl = Nothing
        e.Cancel = False


    End Sub

    Private Sub frmDBETbl_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' The gradient bitmap is released on close rather than left for the form's disposal.
        If mobjBackGrad IsNot Nothing Then
            mobjBackGrad.Dispose()
            mobjBackGrad = Nothing
        End If

        Me.Dispose()            '廃棄

    End Sub

    ''' <summary>
    ''' Draws the cached gradient at the origin; when gradient mode is off the painter is Nothing
    ''' and nothing is drawn.
    ''' </summary>
    Private Sub frmDBETbl_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If mobjBackGrad IsNot Nothing Then

            e.Graphics.DrawImage(mobjBackGrad.GraduationImage, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Each resize re-lays out the toolbars, grid and button, and regenerates the gradient through
    ''' ResizeControls.
    ''' </summary>
    Private Sub frmDBETbl_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ResizeControls()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub tscmdColEditAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tscmdColEditAdd.Click

        Dim nCurrentRow As Integer
        ' The current length is the index of the new slot: with slots 0 to 3 the length is 4, the
        ' array grows to 0 to 4, and the new column is typCols(4).
        Dim nCol As Integer = mobjTbl.typCols.Length

        ReDim Preserve mobjTbl.typCols(nCol) '新しいカラムは　ilength　のindex上の位置にある

        'データ定義

        With mobjTbl.typCols(nCol)

            ' -1 marks a column not yet saved; the checks elsewhere treat only values of 1 or more
            ' as saved, so this column's field name stays editable and its type may still change
            ' to numeric.
            .nOldColNum = -1           'さきに作ってしまうため、ここの数字は保留
            .blnDeleted = False

            .sJPName = "新しい保存項目"
            Dim nCheckCol, nLoop As Integer
            Dim blnCheck As Boolean = True  '重複することがあれば再チェックする

            ' Compares with columns 1 to Length-2, which is every column except the new one. On a
            ' clash AddNameNum bumps the trailing number and the scan restarts, so the name
            ' becomes "新しい保存項目２", then "新しい保存項目３", until it matches no live column.
            While blnCheck

                blnCheck = False
                For nCheckCol = 1 To mobjTbl.typCols.Length - 2
                    If mobjTbl.typCols(nCheckCol).blnDeleted Then Continue For

                    If mobjTbl.typCols(nCheckCol).sJPName = .sJPName Then
                        blnCheck = True
                        .sJPName = AddNameNum(.sJPName, True)
                        Exit For
                    End If
                Next
            End While

            .sFieldName = "NewCol"

            blnCheck = True  '重複することがあれば再チェックする

            ' The same loop for the DB field name, using half-width digits: "NewCol" becomes
            ' "NewCol2", then "NewCol3".
            While blnCheck

                blnCheck = False
                For nLoop = 1 To mobjTbl.typCols.Length - 2
                    If mobjTbl.typCols(nLoop).blnDeleted Then Continue For

                    If mobjTbl.typCols(nLoop).sFieldName = .sFieldName Then
                        blnCheck = True
                        .sFieldName = AddNameNum(.sFieldName, False)
                        Exit For
                    End If
                Next
            End While

            .eDataType = enmDataType.eText

            ' The default input length of 150 stays within the 255 limit that the size box
            ' enforces.
            .iChkInputTxtLen = 150
            .Visible = True
            .blNullPermmit = True
            .blInputPlus = False

            ' Both start off; CheckPrimaryKey below turns them on only if the table has no primary
            ' key and this is the first candidate it finds.
            .blMainKey = False              '後からチェックで設定する
            .blUnique = False           '後からチェックで設定する

            .CellWidth = 150

            'カラム外部参照
            Dim strTmp As String = strINI_KEYS(28)

            ' The new column starts with no reference: the strINI_KEYS(28) value goes into all
            ' three reference fields, the same value every clearing path here writes.
            .sFrTableName = strTmp
            .sFrTableKey = strTmp
            .sFrTableField = strTmp
            .eFrColDataType = enmDataType.NOTDEFINED

            'ついでにデータグリッドに表示
            .ipointx = dgvPreview.ColumnCount
            dgvPreview.ColumnCount += 1

            ' An empty grid gets the seven preview rows that SetCellSample fills.
            If dgvPreview.RowCount = 0 Then dgvPreview.RowCount = 7

            dgvPreview.Columns.Item(dgvPreview.ColumnCount - 1).HeaderText = .sJPName

            ' Setting the width raises ColumnWidthChanged, which finds this column through its
            ' already set ipointx and stores the same width back.
            dgvPreview.Columns.Item(dgvPreview.ColumnCount - 1).Width = .CellWidth
        End With                            '保存項目追加作業終了

        '操作中の保存項目の変更
        mnCurColNo = nCol

        'Unique , PrimayKey 
        CheckPrimaryKey()

        '新規作成した項目にカレントセルを移動する
        If dgvPreview.CurrentCell Is Nothing Then
            nCurrentRow = 0
        Else
            nCurrentRow = dgvPreview.CurrentCell.RowIndex
        End If

        ' The cell moves to the new column in the current row, or in row 0 when there is none. The
        ' flag keeps SelectionChanged from running, and the samples and panel are refreshed by the
        ' calls below.
        mblnCmboSet_FromCode = True
        dgvPreview.CurrentCell = dgvPreview.Item(mobjTbl.typCols(nCol).ipointx, nCurrentRow)
        mblnCmboSet_FromCode = False

        '表示変更フラグを保存する必要がある事を知らせる
        mfrmParent.SetChangedFlag()

        ' SetCellSample paints the new column's seven sample cells, and SetColInf loads its
        ' settings into the toolbars.
        SetCellSample(mnCurColNo)
        SetColInf(mnCurColNo)
    End Sub

    Private Sub tscmdColEditDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tscmdColEditDel.Click

        '削除対象が保持されていない場合
        If mnCurColNo <= 0 Then Exit Sub
        '保存項目が無い場合
        If dgvPreview.ColumnCount = 0 Then Exit Sub

        '作成済みテーブルのPrimaryKey項目の削除は許可しない
        If mobjTbl.nOldTblNo >= 1 AndAlso mobjTbl.typCols(mnCurColNo).blMainKey Then
            ' A table already in the database (nOldTblNo of 1 or more) keeps its primary key
            ' column; the delete is refused with a message and nothing changes.
            tslMsg.Text = "作成済みのPrimaryKey設定された保存項目は削除できません。"
            Exit Sub
        End If

        ' Before removal the next column to focus is chosen: the one just right of the deleted
        ' position, else the one just left, else the first other live column in array order.
        Dim nFocusTo, nCurrentPoint, nLoop As Integer
        Dim nSetCurColTo As Integer = -1
        Dim nSCFind As Integer
        '新しいフォーカスを当てる場所を決定する
        'まず、すぐ右の項目をチェックする
        nSCFind = mobjTbl.typCols(mnCurColNo).ipointx + 1
        ' Deleted columns carry ipointx -1 and are skipped, so they never match a position.
        For nLoop = 1 To mobjTbl.typCols.Length - 1

            If mobjTbl.typCols(nLoop).blnDeleted Then Continue For
            If mobjTbl.typCols(nLoop).ipointx = nSCFind Then
                nSetCurColTo = nLoop
                Exit For                        'カレントセットする場所がココに決定
            End If
        Next

        'みつからない場合は、すぐ左隣を探してみる
        If nSetCurColTo = -1 Then
            ' At position 0 the left neighbour is clamped to 0, the column being deleted, which is
            ' why the loop below skips it.
            nSCFind = mobjTbl.typCols(mnCurColNo).ipointx - 1    'すぐ左を探す
            If nSCFind < 0 Then nSCFind = 0

            For nLoop = 1 To mobjTbl.typCols.Length - 1

                If mobjTbl.typCols(nLoop).blnDeleted Then Continue For
                If nLoop = mnCurColNo Then Continue For
                If mobjTbl.typCols(nLoop).ipointx = nSCFind Then
                    nSetCurColTo = nLoop
                    Exit For                        'カレントセットする場所がココに決定
                End If

            Next

            'みつからない場合、廃棄されていない項目を探してみる
            If nSetCurColTo = -1 Then

                ' Last resort: any live column other than the one being deleted.
                For nLoop = 1 To mobjTbl.typCols.Length - 1
                    If mobjTbl.typCols(nLoop).blnDeleted Then Continue For
                    If nLoop = mnCurColNo Then Continue For

                    nSetCurColTo = nLoop
                    Exit For                        'カレントセットする場所がココに決定
                Next
            End If

        End If

        ' With no other live column, the last one is never deleted: the selection is cleared, the
        ' panel is emptied and the column stays.
        If nSetCurColTo = -1 Then
            '見つからない場合、他に保存項目が無いため操作自体を中止する

            mnCurColNo = 0
            SetColInf(mnCurColNo)
            Exit Sub
        End If

        'データ定義

        nCurrentPoint = mobjTbl.typCols(mnCurColNo).ipointx

        '左詰めを行う
        For nLoop = 1 To mobjTbl.typCols.Length - 1

            ' Live columns to the right slide left one place. Example: deleting position 2 of
            ' positions 0 to 4 moves 3 and 4 to 2 and 3; deleted columns at -1 are untouched.
            If mobjTbl.typCols(nLoop).ipointx <= nCurrentPoint Then
                Continue For
            Else
                mobjTbl.typCols(nLoop).ipointx -= 1
            End If

        Next

        'データグリッド処理---------------------------

        mblnCmboSet_FromCode = True
        ' The column is removed with the flag up, so any selection change the grid raises does not
        ' reload the panel before the entry is marked deleted.
        dgvPreview.Columns.RemoveAt(nCurrentPoint)
        mblnCmboSet_FromCode = False

        '削除フラグをONに
        mobjTbl.typCols(mnCurColNo).blnDeleted = True
        ' The entry stays in typCols as a soft delete: with blnDeleted set and ipointx -1, every
        ' loop skips it and the live positions stay contiguous.
        mobjTbl.typCols(mnCurColNo).ipointx = -1

        ' nFocusTo keeps the deleted column's index for the reference cleanup below, because
        ' mnCurColNo moves to the new focus.
        nFocusTo = mnCurColNo         '削除した保存項目を格納
        mnCurColNo = nSetCurColTo         '操作中の保存項目の変更

        'Unique , PrimayKey 設定チェック
        CheckPrimaryKey()

        'データを表示している画面を全てアップデート
        SetColInf(mnCurColNo)
        ' If the deleted column was the primary key, CheckPrimaryKey above has already promoted
        ' another column before the panel is reloaded.
        mfrmParent.SetChangedFlag()

        '削除した保存項目を参照している外部参照（自テーブルを含む）を解除する
        For nLoop = 1 To marTbls.Count - 1
            ' Every live table, this one included, is scanned, because a column may reference its
            ' own table.
            Dim objTmp As clsPublic.clsTableInf = marTbls(nLoop)
            If objTmp.blnDeleted Then Continue For    '廃棄アイテム

            ' Any column, in this table or another, whose key or shown field named the deleted
            ' field loses its whole reference.
            Dim blnCheck As Boolean = False
            For nCol As Integer = 1 To objTmp.typCols.Length - 1
                With objTmp.typCols(nCol)
                    If .blnDeleted Then Continue For
                    If Not IsHaveFrKey(objTmp.typCols(nCol)) Then Continue For

                    '参照するテーブル名と、今回削除するテーブル名を比較する
                    If .sFrTableName <> mobjTbl.strName Then Continue For

                    If mobjTbl.typCols(nFocusTo).sFieldName = .sFrTableKey Then
                        Dim str As String = strINI_KEYS(28)
                        .sFrTableName = str
                        .sFrTableKey = str
                        .sFrTableField = str
                        .eFrColDataType = enmDataType.NOTDEFINED

                        blnCheck = True
                    End If

                    If mobjTbl.typCols(nFocusTo).sFieldName = .sFrTableField Then
                        Dim str As String = strINI_KEYS(28)
                        .sFrTableName = str
                        .sFrTableKey = str
                        .sFrTableField = str
                        .eFrColDataType = enmDataType.NOTDEFINED
                        blnCheck = True
                    End If
                End With

            Next

            ' Only tables whose references changed are refreshed, and only if an editor form is
            ' open for them; this table's own form counts and rebuilds its grid.
            If blnCheck Then
                If objTmp.frmDBEtbl IsNot Nothing Then
                    objTmp.frmDBEtbl.UpdateDispInf(False, True)
                End If
            End If
        Next
    End Sub

    Private Sub tscmdColEditL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tscmdColEditL.Click
        ' Both arrow buttons act on the selected column through SwapCol, differing only in
        ' direction.
        SwapCol(mnCurColNo, True)
    End Sub

    Private Sub tscmdColEditR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tscmdColEditR.Click
        SwapCol(mnCurColNo, False)
    End Sub

    Private Sub SwapCol(ByVal nCurCol As Integer, ByVal blnToLeft As Boolean)

        If mnCurColNo <= 0 Then Exit Sub

        If dgvPreview.CurrentCell Is Nothing Then Exit Sub
        ' The position comes from the grid's current cell, which the selection handler keeps in
        ' step with mnCurColNo.
        Dim nCurrentPoint As Integer = dgvPreview.CurrentCell.ColumnIndex

        If blnToLeft Then
            If nCurrentPoint <= 0 Then
                '一番左のアイテムだから、交換作業無し
                Exit Sub
            End If
        Else
            If nCurrentPoint >= dgvPreview.ColumnCount - 1 Then
                '一番右のアイテムだから、交換作業無し
                Exit Sub
            End If
        End If

        '左なら-1,右なら+1
        Dim nNewPoint As Integer
        If blnToLeft Then
            nNewPoint = nCurrentPoint - 1
        Else
            nNewPoint = nCurrentPoint + 1
        End If

        'データ定義
        Dim nLoop As Integer
        Dim nSwap1, nSwap2 As Integer


        '交換
        nSwap1 = -1

        ' Finds the live column that holds the target position.
        For nLoop = 1 To mobjTbl.typCols.Length - 1
            If mobjTbl.typCols(nLoop).blnDeleted Then Continue For
            If mobjTbl.typCols(nLoop).ipointx = nNewPoint Then
                nSwap1 = nLoop
                Exit For
            End If
        Next

        ' If no live column holds the target position, an error shows and nothing is swapped.
        If nSwap1 = -1 Then
            tslMsg.Text = "プログラムエラー：交換先のカラムが見つかりませんでした。"
            Exit Sub
        End If


        '交換する
        mobjTbl.typCols(mnCurColNo).ipointx = nNewPoint

        ' Only ipointx values and the grid's headers, widths and cells are exchanged; the grid
        ' columns themselves stay in place. Example: moving position 3 left gives the selected
        ' column 2 and its neighbour 3.
        mobjTbl.typCols(nSwap1).ipointx = nCurrentPoint

        dgvPreview.Columns(nNewPoint).HeaderText = mobjTbl.typCols(mnCurColNo).sJPName
        dgvPreview.Columns(nCurrentPoint).HeaderText = mobjTbl.typCols(nSwap1).sJPName

        ' The ipointx swap must come first: each width assignment raises ColumnWidthChanged, which
        ' stores the width on whichever column now holds that position, so each column keeps its
        ' own CellWidth.
        nSwap2 = dgvPreview.Columns(nNewPoint).Width
        dgvPreview.Columns(nNewPoint).Width = dgvPreview.Columns(nCurrentPoint).Width
        dgvPreview.Columns(nCurrentPoint).Width = nSwap2

        'カレントセル再設定
        mblnCmboSet_FromCode = True
        ' The current cell follows the moved column with the flag up, so the selection handler
        ' does not run in the middle of the swap.
        dgvPreview.CurrentCell = dgvPreview.Item(nNewPoint, dgvPreview.CurrentCell.RowIndex)
        mblnCmboSet_FromCode = False

        ' Cell contents belong to grid positions, so both columns' samples are redrawn at their
        ' new places.
        SetCellSample(mnCurColNo)
        SetCellSample(nSwap1)

        SetColInf(mnCurColNo)
        mfrmParent.SetChangedFlag()
    End Sub

    Private Sub tsTxtTableNameJP_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsTxtTableNameJP.TextChanged

        If mblnCmboSet_FromCode Then Exit Sub

        '先頭・末尾の空白・改行をトリム
        Dim strOK As String = GetTrim(tsTxtTableNameJP.Text)

        ' Writing the trimmed text raises this event again, so the second pass handles the trimmed
        ' value and this pass stops.
        If tsTxtTableNameJP.Text <> strOK Then
            '文字列が入っている場合
            tsTxtTableNameJP.Text = strOK
            Exit Sub
        End If

        '日本語テーブル名重複チェック
        Dim nCheck As Integer
        Dim objTmp As clsPublic.clsTableInf

        ' Only other live tables are compared. On a clash a full-width number is appended, e.g.
        ' "支出" becomes "支出２", and the assignment raises this event again to recheck.
        For nCheck = 1 To marTbls.Count - 1
            If nCheck = mnTblNo Then
            Else
                objTmp = marTbls(nCheck)
                If objTmp.blnDeleted Then Continue For      '廃棄アイテム

                '日本語テーブル名が重複していれば
                If objTmp.strNameJP = tsTxtTableNameJP.Text Then
                    tslMsg.Text = "エラー：テーブル名が他のテーブルと重複したためテーブル名を変更しました。"
                    tsTxtTableNameJP.Text = AddNameNum(tsTxtTableNameJP.Text, True)
                    Exit Sub
                End If
            End If
        Next

        '日本語テーブル名決定
        Dim strNameJPBefore As String = mobjTbl.strNameJP
        ' The name is committed only after it is trimmed and unique.
        mobjTbl.strNameJP = tsTxtTableNameJP.Text

        'タイトルバーに日本語テーブル名を表示
        SetFormTitle()
        mfrmParent.SetChangedFlag()

        '内部参照用テーブル名更新　と、表示
        Dim nPoint As Integer = Array.IndexOf(mnFrTblIndexs, mnTblNo)
        ' This table's own entry in the reference-table combo is renamed in place through
        ' mnFrTblIndexs, keeping its index and selection.
        If nPoint >= 0 Then
            tscmbColFr1TblName.Items.Item(nPoint) = mobjTbl.strNameJP
        End If

        ' Every other open table form reloads its toolbars and grid, so its reference-table list
        ' shows the new name.
        For nCheck = 1 To marTbls.Count - 1
            If nCheck = mnTblNo Then
            Else
                objTmp = marTbls(nCheck)
                If objTmp.blnDeleted Then Continue For      '廃棄アイテム

                'テーブル名表示のディスパッチ
                If objTmp.frmDBEtbl IsNot Nothing Then
                    objTmp.frmDBEtbl.UpdateDispInf(True, True)
                End If
            End If
        Next

    End Sub
    Private Sub tstxtTableName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles tstxtTableName.KeyPress

        ' ReadOnly is set by Reload_ToolBars for a table already in the database; the key is
        ' swallowed and an error shown, otherwise each key press shows a warning.
        If tstxtTableName.ReadOnly Then
            tslMsg.Text = "エラー：作成済みのDB上テーブル名は変更できません。新規作成し直して下さい。"
            e.Handled = True
            Exit Sub

        End If
        tslMsg.Text = "警告：DB上テーブル名は一度保存すると二度と変更出来なくなります。"
    End Sub

    ''' <summary>
    ''' Unlike the Japanese-name handler, this one does not test mblnCmboSet_FromCode, so it also
    ''' runs when Reload_ToolBars fills the box.
    ''' </summary>
    Private Sub tstxtTableName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tstxtTableName.TextChanged
        '先頭・末尾の空白・改行をトリム
        Dim strOK As String = GetTrim(tstxtTableName.Text)

        ' Writing the trimmed text raises this event again, and that pass does the checks.
        If tstxtTableName.Text <> strOK Then
            '文字列が入っている場合
            tstxtTableName.Text = strOK
            Exit Sub
        End If

        'DB上テーブル名重複チェック
        Dim nCheck As Integer
        Dim objTmp As clsPublic.clsTableInf

        ' On a clash with another live table a half-width number is appended, e.g. "Tbl" becomes
        ' "Tbl2", and the assignment raises this event again to recheck.
        For nCheck = 1 To marTbls.Count - 1
            If nCheck = mnTblNo Then
            Else
                objTmp = marTbls(nCheck)
                If objTmp.blnDeleted Then Continue For      '廃棄アイテム

                'DB上テーブル名が重複していれば
                If objTmp.strName = tstxtTableName.Text Then
                    tslMsg.Text = "エラー：テーブル名が他のテーブルと重複したためテーブル名を変更しました。"
                    tstxtTableName.Text = AddNameNum(tstxtTableName.Text, False)
                    Exit Sub
                End If
            End If
        Next

        'DB上テーブル名決定
        Dim strNameBefore As String = mobjTbl.strName
        ' strNameBefore is taken before the overwrite so that the references below can still be
        ' found by the old name.
        mobjTbl.strName = tstxtTableName.Text

        mfrmParent.SetChangedFlag()
        'もし他テーブル（自テーブルを含む）がここを参照していた場合の処理 Fr
        For nCheck = 1 To marTbls.Count - 1
            objTmp = marTbls(nCheck)
            If objTmp.blnDeleted Then Continue For      '廃棄アイテム

            '保存項目毎にチェック
            For nCol As Integer = 1 To objTmp.typCols.Length - 1
                With objTmp.typCols(nCol)
                    If .blnDeleted Then Continue For    '廃棄アイテム
                    If Not IsHaveFrKey(objTmp.typCols(nCol)) Then Continue For

                    'テーブル名の比較
                    If .sFrTableName = strNameBefore Then
                        .sFrTableName = mobjTbl.strName
                    End If
                End With
            Next

        Next

    End Sub

    'To Datatype
    Private Sub tscmbColType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tscmbColType.SelectedIndexChanged

        ' Also runs when SetColInf or the shown-field handler calls it directly; it then reads the
        ' combo's current index as the chosen type.
        Dim eColDataType As enmDataType
        If mblnCmboSet_FromCode Then Exit Sub       'コードから変更
        If tscmbColType.SelectedIndex < 0 Then Exit Sub

        If mnCurColNo <= 0 Then
            tscmbColType.Enabled = False
            Exit Sub
        End If

        ' A saved column (nOldColNum of 1 or more) whose saved type is text cannot become numeric;
        ' indices 0, 1, 4 and 5 are the numeric ones. The combo is reset to the saved text type,
        ' which raises this handler again and records that type.
        If mobjTbl.typCols(mnCurColNo).nOldColNum >= 1 AndAlso
            (mobjTbl.typCols(mnCurColNo).eOldDataType = enmDataType.eText Or
            mobjTbl.typCols(mnCurColNo).eOldDataType = enmDataType.eText_IMENG) Then
            Select Case tscmbColType.SelectedIndex
                Case 0, 1, 4, 5
                    tslMsg.Text = "エラー：一度文字型として設定・保存された保存項目は数値型へ変更できません。"
                    If mobjTbl.typCols(mnCurColNo).eOldDataType = enmDataType.eText Then
                        tscmbColType.SelectedIndex = 2
                    Else
                        tscmbColType.SelectedIndex = 3
                    End If
                    Exit Sub
            End Select
        End If

        ' Combo index to type: 0 eInteger, 1 eInt_CURRENCY, 2 eText, 3 eText_IMENG, 4 eInt_DAY, 5
        ' eInt_MON. SetColInf maps types back in the same order.
        Select Case tscmbColType.SelectedIndex
            Case 0
                eColDataType = enmDataType.eInteger
            Case 1
                eColDataType = enmDataType.eInt_CURRENCY
            Case 2
                eColDataType = enmDataType.eText
            Case 3
                eColDataType = enmDataType.eText_IMENG
            Case 4
                eColDataType = enmDataType.eInt_DAY
            Case 5
                eColDataType = enmDataType.eInt_MON
        End Select

        mobjTbl.typCols(mnCurColNo).eDataType = eColDataType

        ' The warning is shown only while the column is unsaved, the time when the restriction can
        ' still be avoided.
        If mobjTbl.typCols(mnCurColNo).nOldColNum <= 0 Then
            tslMsg.Text = "警告：一度文字型として設定・保存された保存項目は、以後は数値型に変更出来なくなります。"
        End If

        ' Only indices 0 and 1 may carry a reference, matching blnInt in SetColInf. Coming from a
        ' type without a reference, the reference resets to none and the size text becomes "-1",
        ' which tstxtColTypeSize_TextChanged stores as the input length.
        Select Case tscmbColType.SelectedIndex
            Case 0, 1
                '内部参照可能

                Dim bln As Boolean = tscmbColFr1TblName.Enabled

                '内部参照可能に
                If Not bln Then
                    ' The direct call makes the reset run even when the index was already 0, in
                    ' which case setting it raises no event.
                    tscmbColFr1TblName.SelectedIndex = 0
                    tscmbColFr1TblName_SelectedIndexChanged(Nothing, Nothing)
                    tstxtColTypeSize.Text = "-1"
                End If

                tscmbColFr1TblName.Enabled = True
                tstxtColTypeSize.Enabled = False

            Case Else

                Dim bln As Boolean = tscmbColFr1TblName.Enabled
                '内部参照不可に
                If bln Then
                    ' Any other type loses its reference; the size box is enabled and set to "10",
                    ' which the size handler stores as the length when the text changes.
                    tscmbColFr1TblName.SelectedIndex = 0
                    tscmbColFr1TblName_SelectedIndexChanged(Nothing, Nothing)
                End If

                tscmbColFr1TblName.Enabled = False

                tstxtColTypeSize.Enabled = True
                tstxtColTypeSize.Text = "10"
        End Select

        SetCellSample(mnCurColNo)
        mfrmParent.SetChangedFlag()

        'もし他テーブルがここを参照していた場合の処理
        For nLoop As Integer = 1 To marTbls.Count - 1
            ' Columns in other tables that reference this column: a key reference is cleared when
            ' the new type fails IsEnmTypeFrKey, and a shown-field reference copies the new type
            ' and length. This table's own columns are skipped.
            Dim objT As clsPublic.clsTableInf = marTbls(nLoop)
            If objT.blnDeleted Then Continue For    '廃棄アイテム

            If nLoop = mnTblNo Then Continue For

            '保存項目毎にチェック
            Dim blnCheck As Boolean = False
            For nCol As Integer = 1 To objT.typCols.Length - 1
                With objT.typCols(nCol)
                    If .blnDeleted Then Continue For    '廃棄アイテム
                    If Not IsHaveFrKey(objT.typCols(nCol)) Then Continue For

                    'テーブル名の比較
                    If .sFrTableName = mobjTbl.strName Then
                        If .sFrTableKey = mobjTbl.typCols(mnCurColNo).sFieldName Then
                            'ここの外部参照は書き換えられている。
                            If Not IsEnmTypeFrKey(mobjTbl.typCols(mnCurColNo).eDataType) Then
                                '外部キーとして使用できないデータ型になった。　データをクリアする

                                Dim str As String = strINI_KEYS(28)
                                .sFrTableName = str
                                .sFrTableKey = str
                                .sFrTableField = str
                                .eFrColDataType = enmDataType.NOTDEFINED
                                tslMsg.Text = "警告：外部キーとして使用できるデータ型ではなくなったため、他テーブルの外部設定を解除しました。"
                                blnCheck = True
                            End If
                        End If
                        If .sFrTableField = mobjTbl.typCols(mnCurColNo).sFieldName Then
                            .iChkInputTxtLen = mobjTbl.typCols(mnCurColNo).iChkInputTxtLen
                            .eFrColDataType = mobjTbl.typCols(mnCurColNo).eDataType
                            blnCheck = True
                        End If

                    End If
                End With

            Next

            ' Only tables that changed are refreshed, and only when an editor form is open for
            ' them.
            If blnCheck Then
                If objT.frmDBEtbl IsNot Nothing Then
                    objT.frmDBEtbl.UpdateDispInf(False, True)
                End If
            End If

        Next
    End Sub


    Private Sub tstxtColTypeSize_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles tstxtColTypeSize.KeyPress

        ' Digits accepted by Char.IsNumber and "-" pass; any other KeyChar, control characters
        ' included, is marked handled. Input that passes here but is not an integer, such as a
        ' lone "-", is undone by TextChanged.
        If Char.IsNumber(e.KeyChar) Then
            '数値入力なら :ok
            Exit Sub

        ElseIf e.KeyChar = "-"c Then
            '-は許可する
            Exit Sub

        End If
        'それ以外の入力はブロック
        e.Handled = True
    End Sub

    Private Sub tstxtColTypeSize_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tstxtColTypeSize.TextChanged

        If mblnCmboSet_FromCode Then Exit Sub

        Dim strString As String = tstxtColTypeSize.Text
        Dim nNum As Integer

        ' SetChangedFlag runs before validation, so it runs even when the text is then reverted.
        mfrmParent.SetChangedFlag()
        '文字種をチェック
        If Not Integer.TryParse(strString, nNum) Then

            ' Empty or non-integer text goes back to the last accepted value, and that assignment
            ' raises this event again with text that parses.
            tstxtColTypeSize.Text = mstrLastColTypeSize

        Else
            ' Only the upper bound of 255 is checked, so the -1 written for numeric types passes.
            If nNum > 255 Then
                tstxtColTypeSize.Text = mstrLastColTypeSize
                tslMsg.Text = "エラー：255文字以上は保存出来ません。"
            Else
                mstrLastColTypeSize = tstxtColTypeSize.Text
                ' The length is stored on the selected column and pushed to columns in other
                ' tables that show this field: if this column is set to 30, each such referencing
                ' column's iChkInputTxtLen also becomes 30.
                mobjTbl.typCols(mnCurColNo).iChkInputTxtLen = nNum

                'もし他テーブルがここを参照していた場合の処理
                For nLoop As Integer = 1 To marTbls.Count - 1
                    Dim objT As clsPublic.clsTableInf = marTbls(nLoop)
                    If objT.blnDeleted Then Continue For    '廃棄アイテム

                    If nLoop = mnTblNo Then Continue For

                    '保存項目毎にチェック
                    Dim blnCheck As Boolean = False
                    For nCol As Integer = 1 To objT.typCols.Length - 1
                        With objT.typCols(nCol)
                            If .blnDeleted Then Continue For    '廃棄アイテム
                            If Not IsHaveFrKey(objT.typCols(nCol)) Then Continue For

                            'テーブル名の比較
                            If .sFrTableName = mobjTbl.strName Then
                                If .sFrTableField = mobjTbl.typCols(mnCurColNo).sFieldName Then
                                    If .iChkInputTxtLen <> mobjTbl.typCols(mnCurColNo).iChkInputTxtLen Then
                                        .iChkInputTxtLen = mobjTbl.typCols(mnCurColNo).iChkInputTxtLen
                                        blnCheck = True
                                    End If
                                End If
                            End If
                        End With

                    Next

                    If blnCheck Then
                        If objT.frmDBEtbl IsNot Nothing Then
                            objT.frmDBEtbl.UpdateDispInf(False, True)
                        End If
                    End If

                Next

            End If
        End If
    End Sub

    Private Sub tstxtColNameJP_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles tstxtColNameJP.TextChanged

        If mblnCmboSet_FromCode Then Exit Sub

        Dim strX As String = GetTrim(tstxtColNameJP.Text)      '半角空白及び先頭・末尾の改行,Tabをトリム

        ' Writing the trimmed text raises this event again, and that pass does the checks.
        If tstxtColNameJP.Text <> strX Then
            '文字列が入っている場合
            tstxtColNameJP.Text = strX
            Exit Sub
        End If
        Dim nLoop As Integer

        ' Compared only with other live columns, and an empty name is never treated as a
        ' duplicate. On a clash a full-width number is appended and the raised event commits it.
        For nLoop = 1 To mobjTbl.typCols.Length - 1
            If nLoop = mnCurColNo Then Continue For     '自分自身は比較対象にしない。
            If mobjTbl.typCols(nLoop).blnDeleted Then Continue For      '廃棄アイテム

            '保存項目名が重複していれば
            If tstxtColNameJP.Text <> "" AndAlso mobjTbl.typCols(nLoop).sJPName = tstxtColNameJP.Text Then
                tslMsg.Text = "エラー：保存項目名が他の保存項目名と重複したため保存項目名を変更しました。"

                tstxtColNameJP.Text = AddNameNum(tstxtColNameJP.Text, True)
                Exit Sub
            End If
        Next

        mobjTbl.typCols(mnCurColNo).sJPName = tstxtColNameJP.Text
        ' The header at the column's grid position shows the new name at once.
        dgvPreview.Columns(mobjTbl.typCols(mnCurColNo).ipointx).HeaderText = mobjTbl.typCols(mnCurColNo).sJPName

        SignalConfUpdated()

        mfrmParent.SetChangedFlag()
    End Sub

    Private Sub tstxtColName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles tstxtColName.KeyPress

        If tstxtColName.ReadOnly Then
            tslMsg.Text = "エラー：作成済みのDB上保存項目名は変更できません。新規作成しなおして下さい。"
            e.Handled = True
            Exit Sub

        End If
        If e.KeyChar = " "c Then
            '半角スペースは入力できない
            e.Handled = True
        End If
        tslMsg.Text = "警告：DB上保存項目名は一度保存すると二度と変更出来なくなります。"
    End Sub

    Private Sub tstxtColName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tstxtColName.TextChanged

        If mblnCmboSet_FromCode Then Exit Sub       'コードから変更

        Dim nLoop As Integer
        Dim strX As String = GetTrim(tstxtColName.Text)      '半角空白及び先頭・末尾の改行,Tabをトリム

        If tstxtColName.Text <> strX Then
            '文字列が入っている場合
            tstxtColName.Text = strX
            Exit Sub
        End If

        ' On a clash, setting Text raises this handler again, which commits the renamed text; this
        ' pass then exits the loop and also stores tstxtColName.Text, which by now holds the
        ' renamed value.
        For nLoop = 1 To mobjTbl.typCols.Length - 1
            If nLoop = mnCurColNo Then Continue For     '自分自身は比較対象にしない。
            If mobjTbl.typCols(nLoop).blnDeleted Then Continue For      '廃棄アイテム
            'DB上保存項目名が重複していれば
            If tstxtColName.Text <> "" AndAlso mobjTbl.typCols(nLoop).sFieldName = tstxtColName.Text Then
                tslMsg.Text = "エラー：DB上保存項目名が他の保存項目名と重複したため保存項目名を変更しました。"
                tstxtColName.Text = AddNameNum(tstxtColName.Text, False)
                Exit For
            End If
        Next

        ' Only reached once the text is trimmed; an empty name is stored as it is.
        mobjTbl.typCols(mnCurColNo).sFieldName = tstxtColName.Text

        mfrmParent.SetChangedFlag()
    End Sub

    Private Sub tsmnuCol1Visible_show_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsmnuCol1Visible_show.Click
        ' Each dropdown caption is set to the chosen item's text, and SetColInf reads the same
        ' item texts back, so the caption mirrors the stored flag.
        tsdrdCol1Visible.Text = tsmnuCol1Visible_show.Text
        mobjTbl.typCols(mnCurColNo).Visible = True

        SignalConfUpdated()
        mfrmParent.SetChangedFlag()
    End Sub

    Private Sub tsmnuCol1Visible_shadow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsmnuCol1Visible_shadow.Click
        tsdrdCol1Visible.Text = tsmnuCol1Visible_shadow.Text
        ' Hidden columns are drawn in grey by SetCellSample.
        mobjTbl.typCols(mnCurColNo).Visible = False

        SignalConfUpdated()
        mfrmParent.SetChangedFlag()
    End Sub

    Private Sub tsmnuCol1Null_permit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsmnuCol1Null_permit.Click

        tsdrdCol1Null.Text = tsmnuCol1Null_permit.Text
        ' When nulls are allowed, the preview's first two rows are blank.
        mobjTbl.typCols(mnCurColNo).blNullPermmit = True

        SignalConfUpdated()
        mfrmParent.SetChangedFlag()
    End Sub

    Private Sub tsmnuCol1Null_ng_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsmnuCol1Null_ng.Click

        tsdrdCol1Null.Text = tsmnuCol1Null_ng.Text
        ' With nulls refused, the sample values start at the top row.
        mobjTbl.typCols(mnCurColNo).blNullPermmit = False

        SignalConfUpdated()
        mfrmParent.SetChangedFlag()
    End Sub

    Private Sub tsmnuCol1InputAdd_on_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsmnuCol1InputAdd_on.Click
        tsdrdCol1InputAdd.Text = tsmnuCol1InputAdd_on.Text
        ' SignalConfUpdated redraws the selected column's samples after the flag changes.
        mobjTbl.typCols(mnCurColNo).blInputPlus = True

        SignalConfUpdated()
        mfrmParent.SetChangedFlag()
    End Sub

    Private Sub tsmnuCol1InputAdd_off_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsmnuCol1InputAdd_off.Click
        tsdrdCol1InputAdd.Text = tsmnuCol1InputAdd_off.Text
        mobjTbl.typCols(mnCurColNo).blInputPlus = False

        SignalConfUpdated()
        mfrmParent.SetChangedFlag()
    End Sub

    Private Sub tsmnuPrimaryKey_on_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsmnuCol2PrimaryKey_on.Click
        tsdrdCol2PrimaryKey.Text = tsmnuCol2PrimaryKey_on.Text
        tsdrdCol3Unique.Text = tsmnuCol3Unique_on.Text
        mobjTbl.typCols(mnCurColNo).blMainKey = True
        mobjTbl.typCols(mnCurColNo).blUnique = True

        '同テーブルの主キー設定をチェックする
        For nLoop As Integer = 1 To mobjTbl.typCols.Length - 1
            ' One primary key per table: every other live column loses blMainKey but keeps its
            ' unique flag.
            With mobjTbl.typCols(nLoop)
                If .blnDeleted Then Continue For    '削除済み項目
                If nLoop = mnCurColNo Then Continue For

                .blMainKey = False
            End With
        Next

        tslMsg.Text = "警告：ほかの場所で設定された主キー設定は全て off されます。"
        SignalConfUpdated()
        mfrmParent.SetChangedFlag()
    End Sub

    Private Sub tsmnuCol2PrimaryKey_off_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsmnuCol2PrimaryKey_off.Click

        ' With this key removed, CheckPrimaryKey promotes the first live numeric column in array
        ' order, or failing that the first live column; if that is this column again, the on
        ' handler refreshes the captions.
        mobjTbl.typCols(mnCurColNo).blMainKey = False

        'サブルーチンの中で
        'PrimaryKey、Uniqueの確認はされる
        CheckPrimaryKey()

        If mobjTbl.typCols(mnCurColNo).blMainKey Then
            'CheckPrimaryKey　で主キーが自動設定された
            tsmnuPrimaryKey_on_Click(Nothing, Nothing)
        Else
            tsdrdCol2PrimaryKey.Text = tsmnuCol2PrimaryKey_off.Text

            SignalConfUpdated()
            mfrmParent.SetChangedFlag()
        End If

    End Sub

    Private Sub tsmnuCol3Unique_off_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsmnuCol3Unique_off.Click

        ' CheckPrimaryKey turns unique back on when this column is the table's only primary key,
        ' and the on handler then restores the caption.
        mobjTbl.typCols(mnCurColNo).blUnique = False

        'サブルーチンの中で
        'PrimaryKey、Uniqueの確認はされる
        CheckPrimaryKey()

        If mobjTbl.typCols(mnCurColNo).blUnique Then
            'CheckPrimaryKey　でUniqueが自動設定された
            tsmnuCol3Unique_on_Click(Nothing, Nothing)
        Else
            tsdrdCol3Unique.Text = tsmnuCol3Unique_off.Text

            SignalConfUpdated()
            mfrmParent.SetChangedFlag()
        End If
    End Sub

    Private Sub tsmnuCol3Unique_on_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsmnuCol3Unique_on.Click

        ' Turning unique on needs no check, because a primary key only requires unique and never
        ' forbids it.
        mobjTbl.typCols(mnCurColNo).blUnique = True
        tsdrdCol3Unique.Text = tsmnuCol3Unique_on.Text

        SignalConfUpdated()
        mfrmParent.SetChangedFlag()
    End Sub

    Private Sub tsdrdCol1Null_DropDownOpened(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsdrdCol1Null.DropDownOpened

    End Sub

    Private Sub tsdrdCol2PrimaryKey_DropDownOpened(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsdrdCol2PrimaryKey.DropDownOpened
        ' The warning is shown as soon as the primary key dropdown opens, before any choice.
        tslMsg.Text = "警告：主キーに設定した保存項目は一度保存すると二度と削除できなくなります。また主キー解除出来なくなります。"

    End Sub

    Private Sub tsdrdCol3Unique_DropDownOpened(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsdrdCol3Unique.DropDownOpened
    End Sub

    Private Sub tscmbColFr1TblName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tscmbColFr1TblName.SelectedIndexChanged

        ' With no selected column the reference-table combo is disabled.
        If mnCurColNo <= 0 Then
            '操作中の保存項目が選択されていない場合
            tscmbColFr1TblName.Enabled = False
            Exit Sub
        End If

        'キーセットのクリア

        If tscmbColFr1TblName.SelectedIndex <= 0 Then
            '設定しない場合、またはNULLをセットした場合

            If Not mblnCmboSet_FromCode Then
                ' Index 0 is the no-reference entry. The stored table name is cleared only for a
                ' user choice; when SetColInf runs this handler with the flag up, the stored
                ' reference is left intact and only the lists are emptied.
                mobjTbl.typCols(mnCurColNo).sFrTableName = strINI_KEYS(28)
            End If

            tscmbColFr1Key.Items.Clear()
            tscmbColFr1Key.SelectedIndex = -1
            tscmbColFr1Key.Enabled = False

            tscmbColFr2DispColName.Items.Clear()
            tscmbColFr2DispColName.SelectedIndex = -1
            tscmbColFr2DispColName.Enabled = False

            ' Both maps shrink to the single -1 that marks an empty list.
            ReDim mnFrKeyIndexs(0)
            mnFrKeyIndexs(0) = -1
            ReDim mnFrColIndexs(0)
            mnFrColIndexs(0) = -1

            SignalConfUpdated()
            mfrmParent.SetChangedFlag()

            Exit Sub
        End If

        '選択した外部テーブル
        Dim nPoint As Integer = tscmbColFr1TblName.SelectedIndex
        ' The combo index goes through mnFrTblIndexs; with the map {0, 1, 3}, choosing item 2
        ' selects marTbls(3).
        nPoint = mnFrTblIndexs(nPoint)
        Dim objTmpTbl As clsPublic.clsTableInf = marTbls(nPoint)

        'データ定義

        tscmbColFr1Key.Items.Clear()
        tscmbColFr2DispColName.Items.Clear()

        ReDim mnFrKeyIndexs(0)
        mnFrKeyIndexs(0) = -1
        ReDim mnFrColIndexs(0)
        mnFrColIndexs(0) = -1

        Dim nLoop As Integer
        Dim nKeyLen As Integer
        Dim nColLen As Integer
        Dim blnKey As Boolean

        ' Both lists are built from the chosen table's live columns: the key list only where
        ' IsEnmTypeFrKey passes, the shown-field list for all. Each map starts with slot 0 at -1
        ' and grows by one per entry, so if only columns 1 and 3 pass, mnFrKeyIndexs is {1, 3}
        ' while mnFrColIndexs is {1, 2, 3}.
        For nLoop = 1 To objTmpTbl.typCols.Length - 1
            If objTmpTbl.typCols(nLoop).blnDeleted Then Continue For    '廃棄アイテム


            blnKey = IsEnmTypeFrKey(objTmpTbl.typCols(nLoop).eDataType)

            If blnKey Then
                'キーの設定が可能な場合
                tscmbColFr1Key.Items.Add(objTmpTbl.typCols(nLoop).sJPName)

                If mnFrKeyIndexs(0) = -1 Then
                    mnFrKeyIndexs(0) = nLoop
                Else
                    nKeyLen = mnFrKeyIndexs.Length

                    ReDim Preserve mnFrKeyIndexs(nKeyLen)
                    mnFrKeyIndexs(nKeyLen) = nLoop
                End If
            End If

            tscmbColFr2DispColName.Items.Add(objTmpTbl.typCols(nLoop).sJPName)

            If mnFrColIndexs(0) = -1 Then
                mnFrColIndexs(0) = nLoop
            Else
                nColLen = mnFrColIndexs.Length

                ReDim Preserve mnFrColIndexs(nColLen)
                mnFrColIndexs(nColLen) = nLoop
            End If

        Next

        ' A table with no key-capable column cannot be referenced: the stored table name is
        ' cleared whatever the flag, and both lists are disabled.
        If tscmbColFr1Key.Items.Count = 0 Then
            mobjTbl.typCols(mnCurColNo).sFrTableName = strINI_KEYS(28)

            tscmbColFr1Key.Enabled = False
            tscmbColFr1Key.SelectedIndex = -1

            tscmbColFr2DispColName.Enabled = False
            tscmbColFr2DispColName.SelectedIndex = -1
        Else
            ' Setting both selections to 0 raises their handlers, which store the first key and
            ' the first shown field; with the flag up those handlers return, and SetColInf selects
            ' the stored entries itself.
            If Not mblnCmboSet_FromCode Then
                mobjTbl.typCols(mnCurColNo).sFrTableName = objTmpTbl.strName
            End If

            tscmbColFr1Key.Enabled = True
            tscmbColFr1Key.SelectedIndex = 0
            tscmbColFr2DispColName.Enabled = True
            tscmbColFr2DispColName.SelectedIndex = 0

            SignalConfUpdated()
            mfrmParent.SetChangedFlag()
        End If


    End Sub

    Private Sub tscmbColFr1Key_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tscmbColFr1Key.SelectedIndexChanged
        Dim nPoint As Integer


        If mblnCmboSet_FromCode Then Exit Sub

        If mnCurColNo <= 0 Then
            '操作中の保存項目が選択されていない場合
            tscmbColFr1Key.Enabled = False
            Exit Sub
        End If


        '選択した外部テーブル
        nPoint = tscmbColFr1TblName.SelectedIndex
        ' Both combo indices go through their maps: mnFrTblIndexs gives the table, and
        ' mnFrKeyIndexs gives the column whose DB field name is stored as the key.
        nPoint = mnFrTblIndexs(nPoint)
        Dim objTmpTbl As clsPublic.clsTableInf = marTbls(nPoint)

        ' With no key selected, the key field takes the same value the other clearing paths write.
        If tscmbColFr1Key.SelectedIndex = -1 Then
            mobjTbl.typCols(mnCurColNo).sFrTableKey = strINI_KEYS(28)
        Else
            nPoint = tscmbColFr1Key.SelectedIndex

            nPoint = mnFrKeyIndexs(nPoint)
            mobjTbl.typCols(mnCurColNo).sFrTableKey = objTmpTbl.typCols(nPoint).sFieldName

        End If

        SignalConfUpdated()
        mfrmParent.SetChangedFlag()
    End Sub

    Private Sub tscmbColFr2DispColName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tscmbColFr2DispColName.SelectedIndexChanged
        Dim nPoint As Integer
        Dim pPoint As Integer

        If mblnCmboSet_FromCode Then Exit Sub

        If mnCurColNo <= 0 Then
            '操作中の保存項目が選択されていない場合
            tscmbColFr2DispColName.Enabled = False
            Exit Sub
        End If

        'データ定義

        '選択した外部テーブル
        pPoint = tscmbColFr1TblName.SelectedIndex
        pPoint = mnFrTblIndexs(pPoint)
        Dim objTmpTbl As clsPublic.clsTableInf = marTbls(pPoint)

        nPoint = tscmbColFr2DispColName.SelectedIndex

        ' Clearing the shown field also resets its type, then reruns the type handler so that the
        ' reference controls and size box are set again for this column's own type.
        If nPoint = -1 Then
            Dim str As String = strINI_KEYS(28)
            mobjTbl.typCols(mnCurColNo).sFrTableField = str
            mobjTbl.typCols(mnCurColNo).eFrColDataType = enmDataType.NOTDEFINED

            tscmbColType_SelectedIndexChanged(Nothing, Nothing)         '内部参照再セット


        Else
            ' The referencing column takes the referenced column's field name, type and input
            ' length.
            nPoint = mnFrColIndexs(nPoint)

            mobjTbl.typCols(mnCurColNo).sFrTableField = objTmpTbl.typCols(nPoint).sFieldName
            mobjTbl.typCols(mnCurColNo).eFrColDataType = objTmpTbl.typCols(nPoint).eDataType
            pPoint = objTmpTbl.typCols(nPoint).iChkInputTxtLen

            mobjTbl.typCols(mnCurColNo).iChkInputTxtLen = pPoint

            ' The size box is disabled and shows the copied length; assigning its text passes
            ' through tstxtColTypeSize_TextChanged, which stores the same length.
            tstxtColTypeSize.Enabled = False
            tstxtColTypeSize.Text = pPoint.ToString()

            SignalConfUpdated()
            mfrmParent.SetChangedFlag()

        End If

    End Sub

    Private Sub dgvPreview_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) _
        Handles dgvPreview.ColumnWidthChanged
        Dim nPoint As Integer = e.Column.Index
        For nLoop As Integer = 1 To mobjTbl.typCols.Length - 1
            If mobjTbl.typCols(nLoop).blnDeleted Then Continue For
            ' The grid column is matched back to its table column by ipointx. This also runs for
            ' widths set by code, as in SetGridCols and SwapCol, and each run calls
            ' SetChangedFlag.
            If mobjTbl.typCols(nLoop).ipointx = nPoint Then
                mobjTbl.typCols(nLoop).CellWidth = e.Column.Width
                Exit For
            End If
        Next
        mfrmParent.SetChangedFlag()

    End Sub

    Private Sub dgvPreview_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvPreview.SelectionChanged

        ' Code that moves the current cell raises the flag so that this handler skips and the
        ' caller refreshes the panel itself.
        If mblnCmboSet_FromCode Then Exit Sub

        If dgvPreview.SelectedCells.Count > 0 Then

            If dgvPreview.CurrentCell Is Nothing Then Exit Sub

            ' The current cell's grid position is matched to the live column with that ipointx; if
            ' none matches, mnCurColNo keeps its previous value. Other methods call this directly
            ' with Nothing after rebuilding the grid.
            Dim nCurrentPoint As Integer = dgvPreview.CurrentCell.ColumnIndex

            For nLoop As Integer = 1 To mobjTbl.typCols.Length - 1
                If mobjTbl.typCols(nLoop).blnDeleted Then Continue For
                If mobjTbl.typCols(nLoop).ipointx = nCurrentPoint Then
                    mnCurColNo = nLoop
                    Exit For
                End If
            Next

            ' The loaded column's settings fill the toolbars with the flag up inside SetColInf, so
            ' nothing is written back.
            SetColInf(mnCurColNo)
            mfrmParent.SetChangedFlag()

        End If
    End Sub

    Private Sub Init_Controls()

        tscmdColEditL.Image = My.Resources.IMG_ALLOWL
        tscmdColEditR.Image = My.Resources.IMG_ALLOWR

        ' Mono lays out a ToolStripTextBox at its preferred width, which is 0, so the boxes get the
        ' designer's widths as minimum widths.
        tsTxtTableNameJP.TextBox.MinimumSize = New Size(150, 0)
        tstxtColNameJP.TextBox.MinimumSize = New Size(150, 0)
        With tstxtTableName.TextBox
            .ImeMode = System.Windows.Forms.ImeMode.Disable 'IME off
            .MinimumSize = New Size(100, 0)
        End With
        With tstxtColName.TextBox
            .ImeMode = System.Windows.Forms.ImeMode.Disable 'IME off
            .MinimumSize = New Size(100, 0)
        End With
        With tstxtColTypeSize.TextBox
            .ImeMode = System.Windows.Forms.ImeMode.Disable 'IME off
            .MinimumSize = New Size(70, 0)
        End With

        With dgvPreview
            '一部ロック
            .EditMode = DataGridViewEditMode.EditProgrammatically   'プログラム処理のみ可
            .SelectionMode = DataGridViewSelectionMode.CellSelect            'シングルセル選択

            .AllowUserToResizeRows = False       '行の大きさ
            .MultiSelect = False

            .AllowUserToAddRows = False         '行の追加は禁止
            .AllowUserToDeleteRows = False      '行の削除は禁止

            .AllowUserToOrderColumns = False     '列の順序は変更不可能
            .AllowUserToResizeColumns = True    '列の幅は可変
            .RowHeadersVisible = False          '行見出しは非表示

            .ColumnHeadersVisible = True        '列見出は常に表示


            .ScrollBars = ScrollBars.Both
        End With

        tslMsg.Text = ""

        ' The maps stay Nothing until Reload_ToolBars and the reference-table handler build them.
        mnFrTblIndexs = Nothing
        mnFrKeyIndexs = Nothing
        mnFrColIndexs = Nothing

        ' DropDownList allows no typed text, so each handler reads only SelectedIndex and maps it
        ' through the index arrays.
        tscmbColType.ComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        tscmbColFr1TblName.ComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        tscmbColFr1Key.ComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        tscmbColFr2DispColName.ComboBox.DropDownStyle = ComboBoxStyle.DropDownList

        tslMsg.BorderStyle = Border3DStyle.Sunken
        tslMsg.BorderSides = ToolStripStatusLabelBorderSides.All
        tslMsg.TextAlign = ContentAlignment.MiddleLeft

        RedrawGra()
    End Sub

    Private Sub Reload_ToolBars()

        mblnCmboSet_FromCode = True       'コードから変更するからイベント処理しない

        tsTxtTableNameJP.Text = mobjTbl.strNameJP
        tstxtTableName.Text = mobjTbl.strName

        ' A table already in the database cannot rename its DB table; the KeyPress handler then
        ' swallows keys.
        If mobjTbl.nOldTblNo >= 1 Then
            'すでにDBに書き込まれたテーブルはDB上テーブル名は変更できない
            tstxtTableName.ReadOnly = True
        Else
            tstxtTableName.ReadOnly = False
        End If

        'テーブル外部参照のデータリストを作成する。
        ReDim mnFrTblIndexs(0)
        ' Rebuilds the reference-table list so that combo item i maps to
        ' marTbls(mnFrTblIndexs(i)).
        mnFrTblIndexs(0) = -1


        Dim nLoop, nLen As Integer
        Dim objTmp As clsPublic.clsTableInf
        Dim cmbTmp As ToolStripComboBox
        cmbTmp = tscmbColFr1TblName

        cmbTmp.Items.Clear()
        cmbTmp.Items.Add("参照なし")
        ' Entry 0 is set to 0 at once, so the -1 test in the loop never passes and each live
        ' table, this one included, is appended as a choice.
        mnFrTblIndexs(0) = 0

        For nLoop = 1 To marTbls.Count - 1

            objTmp = marTbls(nLoop)
            If objTmp.blnDeleted Then Continue For      '廃棄アイテム

            cmbTmp.Items.Add(objTmp.strNameJP)
            If mnFrTblIndexs(0) = -1 Then
                mnFrTblIndexs(0) = nLoop
            Else
                nLen = mnFrTblIndexs.Length
                ReDim Preserve mnFrTblIndexs(nLen)
                mnFrTblIndexs(nLen) = nLoop
            End If
        Next

        ' Setting index 0 raises the reference-table handler; with no selected column it only
        ' disables the combo.
        cmbTmp.SelectedIndex = 0

        cmbTmp = Nothing

        mblnCmboSet_FromCode = False

    End Sub

    Private Sub ResizeControls()
        ' All column toolbars take the form's width, so their items lay out the same way.
        tosColName.Width = Me.Width
        tosColType.Width = tosColName.Width
        tosCol1.Width = tosColType.Width
        tosCol2.Width = tosCol1.Width
        tosCol3.Width = tosCol2.Width

        tosColFr1.Width = tosCol3.Width
        tosColFr2.Width = tosColFr1.Width

        Dim nY As Integer
        ' The grid fills the height left after its top, the button, the status bar and a 60-pixel
        ' margin, floored at 0. Example: height 600, top 200, button 30 and status bar 22 give 600
        ' - 312 = 288.
        nY = Me.Height - (dgvPreview.Top + cmdClose.Height + stsBase.Height + 60)
        If nY <= 0 Then
            nY = 0
        End If
        dgvPreview.Height = nY

        dgvPreview.Left = 15
        ' The grid width leaves 45 pixels: 15 on the left and 30 on the right.
        dgvPreview.Width = Me.Width - (dgvPreview.Left * 3)

        cmdClose.Top = dgvPreview.Top + dgvPreview.Height + 10
        cmdClose.Left = Me.Width - cmdClose.Width - 15

        ' The gradient is regenerated for the new size.
        RedrawGra() 'グラデーション画像再生成

    End Sub

    Private Sub SetColInf(ByVal nColNo As Integer)
        ' The flag is raised so that every assignment below only shows stored values and triggers
        ' no edit handler.
        mblnCmboSet_FromCode = True

        'データ定義

        With mobjTbl

            '必要なら表示を制限
            Dim blnEnable As Boolean
            If nColNo < 1 Then
                blnEnable = False
            Else
                blnEnable = True
            End If

            tstxtColNameJP.Enabled = blnEnable
            tstxtColName.Enabled = blnEnable
            tslblColName1_1.Enabled = blnEnable
            tslblColName1_2.Enabled = blnEnable
            tscmbColType.Enabled = blnEnable
            tstxtColTypeSize.Enabled = blnEnable
            tslblColTypeSize.Enabled = blnEnable
            tslblColType3.Enabled = blnEnable
            tslblCol1Visible.Enabled = blnEnable
            tsdrdCol1Visible.Enabled = blnEnable
            tslblCol1InputAdd.Enabled = blnEnable
            tsdrdCol1InputAdd.Enabled = blnEnable
            tslblCol1Null.Enabled = blnEnable
            tsdrdCol1Null.Enabled = blnEnable


            tslblCol2PrimaryKey.Enabled = blnEnable
            tsdrdCol2PrimaryKey.Enabled = blnEnable
            tslblCol3Unique.Enabled = blnEnable
            tsdrdCol3Unique.Enabled = blnEnable

            tslblColFr1TblName.Enabled = blnEnable
            tscmbColFr1TblName.Enabled = blnEnable
            tslblColFr1Key.Enabled = blnEnable
            tscmbColFr1Key.Enabled = blnEnable

            tslblColFr2DispColName.Enabled = blnEnable
            tscmbColFr2DispColName.Enabled = blnEnable

            ' With no column, the controls are emptied; the flag is lowered before the early exit,
            ' since the end of the method is never reached.
            If nColNo <= 0 Then
                'なしの場合

                tstxtColNameJP.Text = ""
                tstxtColName.Text = ""
                tstxtColTypeSize.Text = ""

                tscmbColType.SelectedIndex = -1

                tsdrdCol1Visible.Text = ""
                tsdrdCol1InputAdd.Text = ""
                tsdrdCol1Null.Text = ""

                tsdrdCol2PrimaryKey.Text = ""
                tsdrdCol3Unique.Text = ""

                tscmbColFr1TblName.SelectedIndex = 0
                tscmbColFr1Key.SelectedIndex = -1
                tscmbColFr2DispColName.SelectedIndex = -1

                mblnCmboSet_FromCode = False
                Exit Sub
            End If

            Dim nLoop As Integer
            Dim nType As Integer
            Dim strTmp As String
            Dim blnInt, blnBuffer, blnUpdate As Boolean

            tstxtColNameJP.Text = .typCols(nColNo).sJPName
            tstxtColName.Text = .typCols(nColNo).sFieldName

            blnInt = False
            blnBuffer = False

            ' eSmallint shares index 0 with eInteger, and unknown types also show index 0. blnInt
            ' marks types that may carry a reference; blnBuffer marks the text types whose size
            ' box is editable.
            Select Case .typCols(nColNo).eDataType
                Case enmDataType.eInteger, enmDataType.eSmallint
                    nType = 0
                    blnInt = True
                Case enmDataType.eInt_CURRENCY
                    nType = 1
                    blnInt = True
                Case enmDataType.eText
                    nType = 2
                    blnBuffer = True
                Case enmDataType.eText_IMENG
                    nType = 3
                    blnBuffer = True
                Case enmDataType.eInt_DAY
                    nType = 4
                Case enmDataType.eInt_MON
                    nType = 5
                Case Else
                    nType = 0
            End Select

            tscmbColType.SelectedIndex = nType
            '数値型、文字列型のサイズ指定コンボボックス設定
            tstxtColTypeSize.Text = .typCols(nColNo).iChkInputTxtLen.ToString
            mstrLastColTypeSize = tstxtColTypeSize.Text

            tstxtColTypeSize.Enabled = blnBuffer


            '内部参照可能な場合
            If Not blnInt Then
                '内部参照不可

                tscmbColFr1TblName.SelectedIndex = 0
                ' Types without a reference get the reference controls reset and disabled.
                tscmbColFr1TblName.Enabled = False
                tscmbColFr1Key.SelectedIndex = -1
                tscmbColFr1Key.Enabled = False
                tscmbColFr2DispColName.SelectedIndex = -1
                tscmbColFr2DispColName.Enabled = False
            Else
                '内部参照可能
                tscmbColFr1TblName.Enabled = True
            End If

            If .typCols(nColNo).Visible Then
                strTmp = tsmnuCol1Visible_show.Text
            Else
                strTmp = tsmnuCol1Visible_shadow.Text
            End If

            tsdrdCol1Visible.Text = strTmp

            If .typCols(nColNo).blInputPlus Then
                strTmp = tsmnuCol1InputAdd_on.Text
            Else
                strTmp = tsmnuCol1InputAdd_off.Text
            End If

            tsdrdCol1InputAdd.Text = strTmp

            If .typCols(nColNo).blNullPermmit Then
                strTmp = tsmnuCol1Null_permit.Text
            Else
                strTmp = tsmnuCol1Null_ng.Text
            End If

            tsdrdCol1Null.Text = strTmp

            If .typCols(nColNo).blMainKey Then
                strTmp = tsmnuCol2PrimaryKey_on.Text
            Else
                strTmp = tsmnuCol2PrimaryKey_off.Text
            End If
            tsdrdCol2PrimaryKey.Text = strTmp

            ' For a table already in the database the primary key dropdown is locked, overriding
            ' the enable set above.
            If mobjTbl.nOldTblNo >= 1 Then
                tsdrdCol2PrimaryKey.Enabled = False
                tslblCol2PrimaryKey.Enabled = False
            Else
                tsdrdCol2PrimaryKey.Enabled = True
                tslblCol2PrimaryKey.Enabled = True
            End If

            If .typCols(nColNo).blUnique Then
                strTmp = tsmnuCol3Unique_on.Text
            Else
                strTmp = tsmnuCol3Unique_off.Text
            End If
            tsdrdCol3Unique.Text = strTmp

            ' The referenced table is found among live tables by DB name, ignoring case, and
            ' chosen in the combo by its JP name; the handler is then run directly because an
            ' unchanged index raises no event.
            If IsHaveFrKey(mobjTbl.typCols(nColNo)) Then
                '外部参照キーがついている場合

                Dim objTmp As clsPublic.clsTableInf = Nothing

                blnUpdate = False

                '参照先テーブルの処理
                For nLoop = 1 To marTbls.Count - 1
                    objTmp = marTbls(nLoop)
                    If objTmp.blnDeleted Then Continue For      '廃棄アイテム

                    Dim str1 As String = objTmp.strName.ToLower
                    Dim str2 As String = .typCols(nColNo).sFrTableName.ToLower()

                    If str1 = str2 Then


                        nType = tscmbColFr1TblName.Items.IndexOf(objTmp.strNameJP)
                        tscmbColFr1TblName.SelectedIndex = nType
                        tscmbColFr1TblName_SelectedIndexChanged(Nothing, Nothing)
                        blnUpdate = True
                        Exit For
                    End If
                Next

                'データ定義

                If Not blnUpdate Then
                    ' If the referenced table is not among the live tables, the combo shows no
                    ' reference; the stored names are kept, since the handler skips the write
                    ' while the flag is up.
                    tscmbColFr1TblName.SelectedIndex = 0
                    tscmbColFr1TblName_SelectedIndexChanged(Nothing, Nothing)
                Else

                    '参照キーの表示
                    Dim nPrevKey As Integer = -1
                    ' The key column is found by field name ignoring case and selected through its
                    ' JP name in the key list, falling back to the first entry when the column is
                    ' not listed there.
                    For nLoop = 1 To objTmp.typCols.Length - 1
                        Dim str1 As String = .typCols(nColNo).sFrTableKey.ToLower()
                        Dim str2 As String = objTmp.typCols(nLoop).sFieldName.ToLower

                        If str1 = str2 Then


                            nPrevKey = nLoop
                            Exit For

                        End If
                    Next

                    If nPrevKey = -1 Then
                        tscmbColFr1Key.SelectedIndex = -1
                    Else
                        nType = tscmbColFr1Key.Items.IndexOf(objTmp.typCols(nPrevKey).sJPName)
                        If nType = -1 Then
                            nType = 0
                        End If
                        tscmbColFr1Key.SelectedIndex = nType
                    End If

                    '参照する外部項目の表示
                    Dim nPrevCol As Integer = -1
                    ' The shown field is found the same way but without a fallback: if its JP name
                    ' is not in the list, the selection becomes -1.
                    For nLoop = 1 To objTmp.typCols.Length - 1

                        Dim str1 As String = .typCols(nColNo).sFrTableField.ToLower()
                        Dim str2 As String = objTmp.typCols(nLoop).sFieldName.ToLower

                        If str1 = str2 Then
                            nPrevCol = nLoop
                            Exit For
                        End If
                    Next

                    If nPrevCol = -1 Then
                        tscmbColFr2DispColName.SelectedIndex = -1
                    Else
                        nType = tscmbColFr2DispColName.Items.IndexOf(objTmp.typCols(nPrevCol).sJPName)
                        tscmbColFr2DispColName.SelectedIndex = nType
                    End If

                End If
            Else
                ' A type that may carry a reference but has none shows the no-reference entry with
                ' its key and field lists disabled.
                If blnInt Then
                    tscmbColFr1TblName.SelectedIndex = 0
                    tscmbColFr1Key.SelectedIndex = -1
                    tscmbColFr1Key.Enabled = False

                    tscmbColFr2DispColName.SelectedIndex = -1
                    tscmbColFr2DispColName.Enabled = False
                End If
            End If
            mblnCmboSet_FromCode = False
            '作成済みの保存項目名は変更できない
            If .typCols(nColNo).nOldColNum >= 1 Then
                ' A saved column (nOldColNum of 1 or more) keeps its DB field name; the KeyPress
                ' handler refuses typing while ReadOnly is set.
                tstxtColName.ReadOnly = True
            Else
                tstxtColName.ReadOnly = False
            End If
        End With
    End Sub

    Private Sub SetGridCols()

        dgvPreview.Rows.Clear()
        dgvPreview.Columns.Clear()

        Dim nLoop, nLen, nCol As Integer

        With mobjTbl
            nLen = 0
            ' Counts the live columns so that the grid gets exactly one column per live entry.
            For nLoop = 1 To .typCols.Length - 1
                If Not mobjTbl.typCols(nLoop).blnDeleted Then
                    nLen += 1
                End If

            Next

            ' Seven rows hold the fixed sample pattern that SetCellSample writes.
            dgvPreview.RowCount = 7
            dgvPreview.ColumnCount = nLen

            For nLoop = 1 To .typCols.Length - 1

                If mobjTbl.typCols(nLoop).blnDeleted Then Continue For      '削除済み項目

                ' Relies on live ipointx values being exactly 0 to count-1: with three live
                ' columns they must be 0, 1 and 2, since Columns.Item needs an existing index.
                nCol = mobjTbl.typCols(nLoop).ipointx

                dgvPreview.Columns.Item(nCol).HeaderText = mobjTbl.typCols(nLoop).sJPName
                dgvPreview.Columns.Item(nCol).Width = mobjTbl.typCols(nLoop).CellWidth

                SetCellSample(nLoop)


            Next

        End With

    End Sub

    Private Sub SetCellSample(ByVal nColNo As Integer)

        ' Seven sample values per type, one per row; index 6 always lands in the last row, and the
        ' earlier indices fill the rows as the pattern below decides.
        Dim iNvalue() As Object = {0L, 1L, 2L, 100L, 1000L, 10000L, CLng(Int32.MaxValue)}
        Dim iMvalue() As Object = {0L, 1L, 2L, 100L, 1000L, 10000L, CLng(Int32.MaxValue)}
        Dim smValue() As Object = {"サンプル", "サンプル２", "サンプル３", "１００", "１０００", "１００００", "１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０"}
        Dim sTemp() As Object = {"Sample", "Sample2", "Sample3", "1-hundred", "1 thousand", "10 thousand", "123456789012345678901234567890"}
        Dim iDay() As Object = {1L, 2L, 3L, 28L, 29L, 30L, 31L}  '日
        Dim iMon() As Object = {1L, 2L, 3L, 9L, 10L, 11L, 12L}   '月

        ' Numbers quoted in the reference samples, one per row index.
        Dim sForeign() As Object = {"０", "１", "２", "１００", "１０００", "１００００", "１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０"}

        '入っているデータ数
        If dgvPreview.RowCount = 0 Or dgvPreview.ColumnCount = 0 Then Exit Sub

        '--------データ定義

        With dgvPreview

            Dim values() As Object = Nothing
            '最初のデフォルト設定
            Dim cellTyle As New DataGridViewCellStyle(.DefaultCellStyle)

            ' The style starts from a copy of the grid's default style, then takes the explain
            ' label's font; hidden columns are drawn in grey text.
            With cellTyle
                .Font = lblGridExplain_2.Font
                .Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            If Not mobjTbl.typCols(nColNo).Visible Then
                'グレーアウトさせる目印
                cellTyle.ForeColor = SystemColors.GrayText
            End If


            Dim nPointX As Integer = mobjTbl.typCols(nColNo).ipointx
            'データ定義


            If IsHaveFrKey(mobjTbl.typCols(nColNo)) Then
                ' A column with a reference shows the referenced column's JP name, looked up by
                ' exact DB table and field name, or 外部テーブル値 when not found; each row reads "(name
                ' の参照値 n)".
                ReDim values(6)
                '外部参照が有り
                Dim strData As String = "外部テーブル値"

                For nTbl As Integer = 1 To marTbls.Count - 1
                    Dim objT As clsPublic.clsTableInf = marTbls(nTbl)
                    If objT.strName = mobjTbl.typCols(nColNo).sFrTableName Then
                        '外部参照がつけられているテーブルを発見
                        For nCol As Integer = 1 To objT.typCols.Length - 1
                            If objT.typCols(nCol).sFieldName = mobjTbl.typCols(nColNo).sFrTableField Then
                                '外部参照の項目名を発見！
                                strData = objT.typCols(nCol).sJPName
                                Exit For
                            End If
                        Next

                        Exit For
                    End If

                Next

                'データ定義

                For nIdx As Integer = 0 To 6
                    values(nIdx) = "(" & strData & "の参照値 " & sForeign(nIdx).ToString & ")"
                Next
            Else

                ' Numeric types are right aligned. The currency format groups thousands, so 10000
                ' shows as 10,000 and the last row as 2,147,483,647.
                Dim cellAlignTo As DataGridViewContentAlignment = DataGridViewContentAlignment.MiddleRight

                Select Case mobjTbl.typCols(nColNo).eDataType
                    Case enmDataType.eInteger, enmDataType.eSmallint
                        values = iNvalue
                        cellTyle.Alignment = cellAlignTo
                    Case enmDataType.eInt_CURRENCY
                        values = iMvalue
                        cellTyle.Format = "###,###,###0"
                        cellTyle.Alignment = cellAlignTo
                    Case enmDataType.eText
                        values = smValue
                    Case enmDataType.eText_IMENG
                        values = sTemp
                    Case enmDataType.eInt_DAY
                        values = iDay
                        cellTyle.Alignment = cellAlignTo
                    Case enmDataType.eInt_MON
                        values = iMon
                        cellTyle.Alignment = cellAlignTo
                    Case Else
                End Select
            End If

            Dim nLenY, nLoop As Integer
            nLenY = 0
            nLoop = 0

            ' Row pattern: nulls allowed and not unique give blank, blank, v0, v0, v1, v1, v6;
            ' nulls allowed and unique give blank, blank, v0, v1, v2, v3, v6; no nulls and not
            ' unique give v0, v0, v1, v1, v2, v3, v6; no nulls and unique give v0, v1, v2, v3, v4,
            ' v5, v6.
            If mobjTbl.typCols(nColNo).blNullPermmit Then

                .Item(nPointX, nLenY).Value = ""
                .Item(nPointX, nLenY).Style = cellTyle
                nLenY += 1
                .Item(nPointX, nLenY).Value = ""
                .Item(nPointX, nLenY).Style = cellTyle
                nLenY += 1

            End If

            .Item(nPointX, nLenY).Style = cellTyle
            .Item(nPointX, nLenY).Value = values(nLoop)
            nLenY += 1
            If Not mobjTbl.typCols(nColNo).blUnique Then
                .Item(nPointX, nLenY).Style = cellTyle
                .Item(nPointX, nLenY).Value = values(nLoop)
                nLenY += 1
            End If

            nLoop += 1
            .Item(nPointX, nLenY).Style = cellTyle
            .Item(nPointX, nLenY).Value = values(nLoop)
            nLenY += 1

            If Not mobjTbl.typCols(nColNo).blUnique Then
                .Item(nPointX, nLenY).Style = cellTyle
                .Item(nPointX, nLenY).Value = values(nLoop)
                nLenY += 1
            End If

            nLoop += 1

            ' Fills the rows up to row 5 with the next values, continuing nLoop after the first
            ' two values.
            While nLenY <= 5
                .Item(nPointX, nLenY).Style = cellTyle
                .Item(nPointX, nLenY).Value = values(nLoop)
                nLenY += 1
                nLoop += 1
            End While


            ' In each of the four cases nLenY is 6 here, so the style and value both go to the
            ' last row.
            .Item(nPointX, nLenY).Style = cellTyle
            .Item(nPointX, 6).Value = values(6)

        End With
    End Sub

    Private Sub SignalConfUpdated()
        ' Redraws only the selected column's sample cells after one of its settings changes.
        SetCellSample(mnCurColNo)
    End Sub

    Private Sub CheckPrimaryKey()
        ' Only slot 0 exists, so there is no column to check.
        If mobjTbl.typCols.Length <= 1 Then Exit Sub

        Dim nLoop, nLen As Integer
        Dim nPrimary() As Integer = {-1}
        With mobjTbl
            'Primarykeyの有無を検索
            For nLoop = 1 To .typCols.Length - 1
                ' Collects the index of every live column marked as primary key.
                If .typCols(nLoop).blnDeleted Then Continue For      '廃棄アイテム

                If .typCols(nLoop).blMainKey Then
                    'Primarykey?
                    If nPrimary(0) = -1 Then
                        '配列初め
                        nPrimary(0) = nLoop
                    Else
                        nLen = nPrimary.Length
                        ReDim Preserve nPrimary(nLen)

                        nPrimary(nLen) = nLoop
                    End If
                End If

            Next
        End With

        ' With more than one primary key, nothing is changed.
        If nPrimary.Length > 1 Then
            '複数の主キーはなし
            Exit Sub
        End If


        ' A single primary key must also be unique; a missing unique flag is turned on with a
        ' message.
        If nPrimary(0) <> -1 Then
            With mobjTbl.typCols(nPrimary(0))
                'Primarykey?
                If Not (.blUnique) Then
                    '想定外の状態だったので自動修復を行った
                    mfrmParent.SetChangedFlag()
                    .blUnique = True
                    tslMsg.Text = "エラー：主キーが一つだけの場合Unique設定が必要です。Uniqueは自動的にオンに設定されます。"
                    SignalConfUpdated()
                End If
            End With
        Else
            'primarykeyがない

            '数値型の保存項目を検索
            For nLoop = 1 To mobjTbl.typCols.Length - 1
                ' With no primary key, the first live numeric column in array order becomes
                ' primary and unique; if there is none, the first live column takes it. With every
                ' column deleted, nothing is assigned.
                If mobjTbl.typCols(nLoop).blnDeleted Then Continue For      '廃棄アイテム

                If IsEnmTypeNum(mobjTbl.typCols(nLoop).eDataType) Then
                    '数値の保存項目なので、自動的にプライマリーキーに変更をかける
                    With mobjTbl.typCols(nLoop)
                        'Primarykey?
                        .blMainKey = True
                        .blUnique = True
                        tslMsg.Text = "エラー：主キー設定が無いため" & mobjTbl.typCols(nLoop).sJPName & "を主キー・Unique設定に自動的に変更しました。"
                        SignalConfUpdated()
                        mfrmParent.SetChangedFlag()
                        Exit Sub
                    End With
                End If
            Next

            '数値の保存項目が見つからない場合、強制変更
            For nLoop = 1 To mobjTbl.typCols.Length - 1
                ' Fallback when no live column has a numeric type.
                If mobjTbl.typCols(nLoop).blnDeleted Then Continue For      '廃棄アイテム
                With mobjTbl.typCols(nLoop)
                    'Primarykey?
                    .blMainKey = True
                    .blUnique = True
                    tslMsg.Text = "エラー：主キー設定が無いため" & mobjTbl.typCols(nLoop).sJPName & "を主キー・Unique設定に自動的に変更しました。"
                    SignalConfUpdated()
                    mfrmParent.SetChangedFlag()
                    Exit For

                End With
            Next
        End If

    End Sub
    ''' <summary>
    ''' テーブル名が重複した場合、末尾に数字を追加して返す
    ''' </summary>
    ''' <param name="strName">末尾に数字が無い文字列を入れて下さい</param>
    ''' <param name="blnJp">Trueなら全角の数字、Falseなら半角の数字を付ける</param>
    ''' <returns>文字列</returns>
    ''' <remarks></remarks>
    Private Function AddNameNum(ByVal strName As String, ByVal blnJp As Boolean) As String

        ' strName must have at least one character. Its last character is narrowed so that a
        ' full-width digit also parses; a digit is replaced by the next number, otherwise 2 is
        ' appended. Example: "NewCol" gives "NewCol2", "NewCol9" gives "NewCol10", and "項目２" with
        ' blnJp True gives "項目３".
        Dim strD As String = strName.Substring(strName.Length - 1)
        Dim strNarrow As String = StrConv(strD, VbStrConv.Narrow, 0)
        Dim nNum As Integer

        Dim vbstc As Microsoft.VisualBasic.VbStrConv

        If blnJp Then
            vbstc = VbStrConv.Wide
        Else
            vbstc = VbStrConv.Narrow
        End If

        ' blnJp picks full-width or half-width digits for the number that is added.
        If Not Integer.TryParse(strNarrow, nNum) Then
            'パースできなかった場合

            Return strName & StrConv((2).ToString, vbstc, 0)
        Else
            Return strName.Substring(0, strName.Length - 1) & StrConv((nNum + 1).ToString(), vbstc, 0)

        End If
    End Function

    ''' <summary>
    ''' 先頭・末尾のタブ、改行、半角スペースを削除する
    ''' </summary>
    ''' <param name="strData">トリムしたい文字列</param>
    ''' <remarks></remarks>
    Private Function GetTrim(ByVal strData As String) As String

        ' Trims only tab, CR, LF and the half-width space at both ends; full-width spaces are
        ' kept.
        Dim chrTmp() As Char = (vbTab & vbCr & vbLf & " ").ToCharArray

        strData = strData.Trim(chrTmp)

        chrTmp = Nothing
        chrTmp = Nothing

        Return strData
    End Function

    Private Sub SetFormTitle()
        ' The title shows the table's current JP name and is refreshed after each JP rename.
        Me.Text = "テーブル編集画面：" & mobjTbl.strNameJP & " の保存項目の変更"
    End Sub

End Class
