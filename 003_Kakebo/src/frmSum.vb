' Builds and runs a grouped SUM query over the table selected by mTableNum, then shows the result
' as a sortable grid (usrFlg) or as a pie chart drawn into picGraph. Grouping columns are kept in
' lstType, and the WHERE text and extra FROM tables arrive from sub-forms through PutSQLWhere,
' SetSumSetting, TypesAdd/TypesDel and PutSumCol. Each of those setters ends by calling
' MakeAndSetSQL, which rewrites the SQL shown in txtCond. cmdStart_Click runs that text through
' DBAccess_Get to fill the grid. MakeGraph reads the grid back into mtypGraphDatas and renders a
' bitmap that the timGraphDraw tick hands to picGraph. Zooming and dragging then only resize or
' move picGraph inside pnlGraph, kept in range by CutOffGraphPos.
Option Strict Off
Option Explicit On
Imports dbaccess
Imports usrGrad
Imports Microsoft.VisualBasic.Compatibility
Friend Class frmSum
	Inherits System.Windows.Forms.Form
	
    '----------------------------------------------------------
    'フィールド-------------------------------------------------
    '集計画面に渡されるテーブル番号
    Public mTableNum As Short
	''' <summary>
	''' Both mTableNum and mSameTblNum are read in frmSum_Load, so the caller must set them before
	''' the form is shown. mSameTblNum above 1 is appended to the caption as a wide-form digit, and
	''' both values are passed on to every sub-form.
	''' </summary>
	Public mSameTblNum As Short

    '当テーブルの定義
    Private mCols() As typRecordDataType

    '参照先のテーブルの定義（１．主ではなく非主の参照テーブルを入れる
    '２．参照を多段的に行っていない）
    Private mFrCols() As typRecordDataType

    '日本語表示のsql文字列
    Private mRangeStr As String

    ''' <summary>
    ''' Set to False on load and not read anywhere else in this form.
    ''' </summary>
    Private blDEBUG As Boolean

    'サブ画面
    Private mfrmRngSel As frmRngSel
    ''' <summary>
    ''' Sub-forms are created lazily on first use, reused afterwards, and closed and disposed in
    ''' frmSum_FormClosed.
    ''' </summary>
    Private mfrmSelType As frmSelType
    Private mfrmSelSum As frmSelSum
    Private mfrmSumExa As frmSumExa

    ''' <summary>
    ''' Holds the recordset only while DBAccess_Get runs; it is closed and set to Nothing at the end
    ''' of that method.
    ''' </summary>
    Private clsDBRec As clsDBRecord
    Private mobjBackGrad As clsBackGrad
    ''' <summary>
    ''' WHERE body without the keyword, as handed in by PutSQLWhere or SetSumSetting; an empty
    ''' string means MakeAndSetSQL adds no where clause.
    ''' </summary>
    Private mStrSqlWhere As String
    ''' <summary>
    ''' Extra FROM tables; when element 0 is an empty string the list counts as empty, which is how
    ''' frmSum_Load initialises it.
    ''' </summary>
    Private mStrFrTbls() As String
    ''' <summary>
    ''' Index into mCols of the column being summed; index 0 of mCols is never chosen by the load
    ''' logic or by GetColNumFromJpName, which both start at 1.
    ''' </summary>
    Private mnSqlSumCol As Integer
    Private mblnGraphMode As Boolean
    ''' <summary>
    ''' Read by RetObjDiff to decide how two cells compare; DBAccess_Get resets it to INT and
    ''' cmdSort_Click sets it from the selected column.
    ''' </summary>
    Private menmSrtType As clsPublic.SORTDATATYPE

    ' データ格納型
    Private Structure stGraphData
        ''' <summary>
        ''' Raw summed value of one grid row, taken from column 0 of usrFlg.
        ''' </summary>
        Public lngValue As Long
        ''' <summary>
        ''' Share of the total in thousandths, so 1000 is the whole circle; the label divides it by
        ''' 10 to show a percentage.
        ''' </summary>
        Public lngPercent As Long
        ''' <summary>
        ''' Texts of the grouping columns of the row joined by single spaces, drawn as the slice
        ''' label.
        ''' </summary>
        Public strCol As String
    End Structure
    ''' <summary>
    ''' Total of all chartable rows, filled through the ByRef argument of MakeGraph_MakeData.
    ''' </summary>
    Private mlngCurrentSum As Long
    Private mtypGraphDatas() As stGraphData
    ''' <summary>
    ''' Last pointer position over pnlGraph, used to turn successive MouseMove events into a drag
    ''' delta.
    ''' </summary>
    Private mintMouseX As Integer
    Private mintMouseY As Integer
    ''' <summary>
    ''' Offset of the pointer from picGraph's top-left at MouseDown, kept so a drag moves the
    ''' picture without it jumping under the cursor.
    ''' </summary>
    Private mintPicMouseX As Integer = 0
    Private mintPicMouseY As Integer = 0

    ' 描画
    Private mblnTimerRunning As Boolean
    ''' <summary>
    ''' MakeGraph_Draw only fills mbmpNew; timGraphDraw_Tick disposes mbmpCurrent, moves mbmpNew
    ''' into it and shows it, so a new drawing is refused while mbmpNew is still set.
    ''' </summary>
    Private mbmpCurrent As Bitmap   '現在表示中のビットマップ
    Private mbmpNew As Bitmap       '新しく表示予定のビットマップ

    ' 定数
    Private Const mlngGRAPH_POS_MAX As Integer = 1000
    ''' <summary>
    ''' Circle diameter is the smaller of 800/1000 of the picture width and 900/1000 of its height;
    ''' mlngGRAPH_MAXVALUE is the per-mille scale used for lngPercent.
    ''' </summary>
    Private Const mlngGRAPH_POS_CIRCLE_WIDTH As Integer = 800
    Private Const mlngGRAPH_POS_CIRCLE_HEIGHT As Integer = 900
    Private Const mlngGRAPH_MAXVALUE As Integer = 1000
    ''' <summary>
    ''' Slice i is painted with entry i Mod 44, so the 45th slice reuses the first brush.
    ''' </summary>
    Private mColorTable() As Brush = {Brushes.CornflowerBlue, Brushes.MediumOrchid, _
                                      Brushes.LightGoldenrodYellow, Brushes.LightCyan, _
                                      Brushes.Purple, Brushes.LightSalmon, _
                                      Brushes.RoyalBlue, Brushes.Lavender, _
                                      Brushes.DarkBlue, Brushes.Magenta, _
                                      Brushes.Yellow, Brushes.Cyan, _
                                      Brushes.DarkViolet, Brushes.DarkRed, _
                                      Brushes.Teal, Brushes.Blue, _
                                      Brushes.Turquoise, Brushes.LightCyan, _
                                      Brushes.DarkSeaGreen, Brushes.LightGoldenrodYellow, _
                                      Brushes.SkyBlue, Brushes.Pink, _
                                      Brushes.Plum, Brushes.PeachPuff, _
                                      Brushes.DodgerBlue, Brushes.MediumTurquoise, _
                                      Brushes.YellowGreen, Brushes.Gold, _
                                      Brushes.Orange, Brushes.Tomato, _
                                      Brushes.MediumSlateBlue, Brushes.DarkGray, _
                                      Brushes.MediumBlue, Brushes.MediumAquamarine, _
                                      Brushes.DarkSlateGray, Brushes.DarkOliveGreen, _
                                      Brushes.Peru, Brushes.MediumOrchid, _
                                      Brushes.RoyalBlue, Brushes.DimGray, _
                                      Brushes.Black, Brushes.White, _
                                      Brushes.Red, Brushes.Lime _
                                     }
    ''' <summary>
    ''' Re-entry flag for frmSum_MouseWheel, which can pump messages with Application.DoEvents while
    ''' it waits.
    ''' </summary>
    Private blnRunning As Boolean = False   ' クリティカルセクション


    Private mintTestX As Integer
    ''' <summary>
    ''' Tracks whether Ctrl was held at the last key event on the form.
    ''' </summary>
    Private mCtrlKeyDown As Boolean
    '--------------------------------------------------------------------
	'----- メソッド呼び出し用 -----
    '--------------------------------------------------------------------

    '---------------------------------------
    '--- プロパティ ---
    '---------------------------------------
    Public Function RetmStrFrTbls_data(ByRef intArg As Short) As String
        ' Returns one entry of the current FROM table list; intArg must lie between 0 and
        ' RetmStrFrTbls_ubound.
        RetmStrFrTbls_data = mStrFrTbls(intArg)
    End Function
    ''' <summary>
    ''' Upper bound of the FROM table list; it is 0 both for a single table and for the empty list
    ''' whose only element is an empty string.
    ''' </summary>
    Public Function RetmStrFrTbls_ubound() As Integer
        RetmStrFrTbls_ubound = UBound(mStrFrTbls)
    End Function

    '---------------------------------------
    '--- 集計設定を返す ---
    '---------------------------------------
    Public Sub ReturnSumSetting(ByRef intSumCol As Integer, ByRef strJpSql As String, ByRef strSql As String)
        ' The range form is asked to run ForceSetSql before the values are read, so anything that
        ' call writes back into this form is included in the returned WHERE text, display text and
        ' sum column.
        If Not mfrmRngSel Is Nothing Then
            mfrmRngSel.ForceSetSql()
        End If
        strJpSql = txtRng.Text
        strSql = mStrSqlWhere
        intSumCol = mnSqlSumCol
    End Sub
    '---------------------------------------
    '--- 集計設定をセットする ---
    '---------------------------------------
    Public Sub SetSumSetting(ByRef intTyps() As Integer, ByRef intSumCol As Short, ByRef strJpSql As String, ByRef strSql As String, ByRef strTbls() As String)
        ' A one-element intTyps holding -1 means no grouping columns, so the loop starts at 1 and
        ' adds nothing. Each TypesAdd call also regenerates the SQL, and MakeAndSetSQL runs once
        ' more at the end with the final WHERE and FROM values.
        Dim i As Integer
        Dim intInd As Integer
        intInd = 0
        If UBound(intTyps) = 0 Then
            If intTyps(0) = -1 Then
                intInd = 1
            End If
        End If
        lstType.Items.Clear()
        For i = intInd To UBound(intTyps)
            TypesAdd(mCols(intTyps(i)).sJPName, intTyps(i))
        Next i
        '  集計の項目
        mnSqlSumCol = intSumCol
        txtSumType.Text = mCols(mnSqlSumCol).sJPName

        '  What
        txtRng.Text = strJpSql

        '  Where
        mStrSqlWhere = strSql

        ' 一度このフォームをよびだして設定しておく.
        If mfrmRngSel Is Nothing Then LoadFrmRngSel()
        mfrmRngSel.SetJpSql(strJpSql)

        '  FROM
        ReDim mStrFrTbls(UBound(strTbls))
        For i = 0 To UBound(strTbls)
            mStrFrTbls(i) = strTbls(i)
        Next i

        '  集計の項目
        mnSqlSumCol = intSumCol

        ' SQL文の再生成
        MakeAndSetSQL()
    End Sub
    '---------------------------------------
    '--- 集計対象項目の変更を行う ---
    '---------------------------------------
    Public Sub PutSumCol(ByRef intColNum As Short)
        ' 値のセット
        mnSqlSumCol = intColNum
        ' intColNum indexes mCols directly; MakeAndSetSQL refuses to build SQL and shows a message
        ' if that column is not numeric.
        txtSumType.Text = mCols(intColNum).sJPName
        MakeAndSetSQL()
    End Sub
    '---------------------------------------
    '--- 項目タイプ追加 ---
    '---------------------------------------
    Public Sub TypesAdd(ByRef strJpNames As String, ByRef intCols As Integer)
        ' The text stored in lstType is taken from mCols(intCols).sJPName, and the column index is
        ' kept as the item data. A name already in the list makes the method return early without
        ' rebuilding the SQL.
        Dim i As Integer
        Dim strJpName As String
        strJpName = mCols(intCols).sJPName
        With lstType
            'これは２番めより上の場合の処理
            If .Items.Count > 0 Then
                '既に追加しようとしているタイプが入っているかチェック
                For i = 0 To .Items.Count - 1
                    If CStr(.Items(i)) = strJpName Then
                        Exit Sub
                    End If
                Next i
            End If
            VB6.SetItemData(lstType, .Items.Add(strJpName), intCols)
        End With
        MakeAndSetSQL()
    End Sub
    ''' <summary>
    ''' Removes the first lstType entry whose text equals the column's sJPName and rebuilds the SQL
    ''' only when an entry was actually removed.
    ''' </summary>
    Public Sub TypesDel(ByVal intCol As Integer)
        Dim blTypeDelFg As Boolean
        Dim i As Integer
        Dim strJpName As String
        blTypeDelFg = False
        strJpName = mCols(intCol).sJPName
        With lstType
            'これは２番めより上の場合の処理
            If .Items.Count > 0 Then
                '削除しようとしているタイプが入っているかチェック
                For i = 0 To .Items.Count - 1
                    If CStr(.Items(i)) = strJpName Then
                        .Items.RemoveAt(i)
                        blTypeDelFg = True
                        Exit For
                    End If
                Next i
            End If
        End With
        If blTypeDelFg Then
            MakeAndSetSQL()
        End If
    End Sub

    ''' <summary>
    ''' Unlike SetSumSetting, this also stores the display text in mRangeStr, which LoadFrmRngSel
    ''' passes back to the range form the next time it is prepared.
    ''' </summary>
    Public Sub PutSQLWhere(ByVal strJpSql As String, ByVal strSql As String, ByRef strTbls() As String)
        '  Where
        mStrSqlWhere = strSql

        '  FROM
        mStrFrTbls = strTbls.Clone()

        '  What
        txtRng.Text = strJpSql
        mRangeStr = strJpSql

        ' SQL文の再生成
        MakeAndSetSQL()
    End Sub
    ''' <summary>
    ''' With no items left, MakeAndSetSQL builds a query with no grouping, so it returns one overall
    ''' sum row.
    ''' </summary>
    Public Sub TypesClear()
        With lstType
            .Items.Clear()
        End With
        MakeAndSetSQL()
    End Sub


    '--------------------------------------------------------------------
    '----- フォーム内でのメソッド -----
    '--------------------------------------------------------------------

    '---------------------------------------
    'データ入力欄の初期化
    '---------------------------------------
	Private Sub Init_UsrFlg()
        ' Starts the grid with zero rows and columns 0 to 2, and hooks RetObjDiff as the
        ' comparison used by SortOn.
        With usrFlg
            .Visible = True
            .MaxRow = 0
            .MaxCol = 2
            .InputClear()
            .InputColsNum = .MaxCol + 1
            .InputMax = 1
            .InputIndexMake()
            .InputColMax(0) = 0
            .InputColMax(1) = 0
            .InputSW(0) = 0
            .InputSW(1) = 0
            .SortCmpFunc = New NewFlg.usrFlg.dlgdef_CmpObj(AddressOf RetObjDiff)
        End With
    End Sub
	
    '---------------------------------------
    'グラフ表示用領域の初期化
    '---------------------------------------
    Private Sub Init_Graph()
        ' The graph panel is placed exactly over the grid so the two views can swap by toggling
        ' Visible; the timer stays enabled so it can pick up any bitmap MakeGraph_Draw leaves in
        ' mbmpNew.
        pnlGraph.Left = usrFlg.Left
        pnlGraph.Top = usrFlg.Top
        pnlGraph.Visible = False
        cmdZoomIn.Visible = False
        cmdZoomOut.Visible = False
        mtypGraphDatas = Nothing
        timGraphDraw.Enabled = True
    End Sub

	''' <summary>
	''' GetTableDef must fill mCols before the default sum column is chosen. The buy_tbl table
	''' always sums column 7. Any other table takes the first currency column from index 1, then the
	''' first numeric column, and falls back to column 1 when neither exists.
	''' </summary>
	Private Sub frmSum_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        mStrSqlWhere = ""
        ReDim mStrFrTbls(0)
        mStrFrTbls(0) = ""
		mRangeStr = ""
		
		blDEBUG = False

        mblnGraphMode = False

		Init_UsrFlg()  '---リストの設定を行う---
        Init_Graph()
        cmdSort.Enabled = False

        Me.Text = "集計選択( " & GetTableJPName(ObjPublic.TableSectionName(mTableNum), Nothing) & " )"
        If mSameTblNum > 1 Then
            Me.Text = Me.Text & StrConv(mSameTblNum, VbStrConv.Wide)
        End If
        With lstType
            .Items.Clear()
        End With

        '項目名の設定
        Call GetTableDef(mTableNum, mCols, mFrCols)

        ' 集計項目の初期化
        If StrConv(ObjPublic.TableSectionName(mTableNum), VbStrConv.Lowercase) = "buy_tbl" Then
            mnSqlSumCol = 7
        Else
            Dim eType As enmDataType = enmDataType.eInt_CURRENCY
            Dim intCnt As Integer = 1

            ' 通貨タイプから
            mnSqlSumCol = (-1)
            For intCnt = 1 To UBound(mCols)
                eType = mCols(intCnt).eDataType
                If eType = enmDataType.eInt_CURRENCY Then
                    mnSqlSumCol = intCnt
                    Exit For
                End If
            Next intCnt

            ' 数値タイプから
            If mnSqlSumCol = (-1) Then
                For intCnt = 1 To UBound(mCols)
                    eType = mCols(intCnt).eDataType
                    If IsEnmTypeNum(eType) Then
                        mnSqlSumCol = intCnt
                        Exit For
                    End If
                Next intCnt
            End If

            ' 初期化失敗、仕方がないので１を強制的に選択する.
            If mnSqlSumCol = (-1) Then mnSqlSumCol = 1
        End If
        txtSumType.Text = mCols(mnSqlSumCol).sJPName
        txtRng.Text = ""
		MakeAndSetSQL()

        frmSum_Resize(Nothing, Nothing)
        RedrawGra()
	End Sub
	
    '---------------------------------------
    '--- フォーム終了時に描画の終了を待つ ---
    '---------------------------------------
	Private Sub frmSum_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The wait pumps messages with Application.DoEvents and ends as soon as mblnTimerRunning
        ' is False or ten seconds have passed; the close is never cancelled.
        Dim dtTime As DateTime

        ' 描画停止
        timGraphDraw.Enabled = False
        timGraphDraw.Stop()

        ' 描画中であれば最大10秒待つ
        dtTime = DateTime.Now.AddSeconds(10)
        While (mblnTimerRunning And (dtTime > DateTime.Now))
            Application.DoEvents()
        End While

        e.Cancel = False
    End Sub

    '---------------------------------------
    '--- フォームの終了時にすでにロードされている subformがあって
    '--- その子どもが残っていたらそれも消す
    '---------------------------------------
	Private Sub frmSum_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		' Each sub-form is closed and disposed so none stays open after this form, and the
		' gradient image is released.
		ObjPublic.UnegisterForm(Me)
        If Not mfrmRngSel Is Nothing Then
            mfrmRngSel.Close()
            mfrmRngSel.Dispose()
            mfrmRngSel = Nothing
        End If
        If Not mfrmSelType Is Nothing Then
            mfrmSelType.Close()
            mfrmSelType.Dispose()
            mfrmSelType = Nothing
        End If
        If Not mfrmSelSum Is Nothing Then
            mfrmSelSum.Close()
            mfrmSelSum.Dispose()
            mfrmSelSum = Nothing
        End If
        If Not mfrmSumExa Is Nothing Then
            mfrmSumExa.Close()
            mfrmSumExa.Dispose()
            mfrmSumExa = Nothing
        End If
        If Not mtypGraphDatas Is Nothing Then
            mtypGraphDatas = Nothing
        End If
        If mobjBackGrad Is Nothing Then
        Else
            mobjBackGrad.Dispose()
            mobjBackGrad = Nothing
        End If
    End Sub

    '---------------------------------------
    '--- フォーム上に画像描画 ---
    '---------------------------------------
    Private Sub frmSum_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Paints the gradient image only when RedrawGra created one; otherwise the system
        ' background is left as is.
        If mobjBackGrad Is Nothing Then
        Else
            e.Graphics.DrawImage(mobjBackGrad.GraduationImage, 0, 0)
        End If
    End Sub

    '---------------------------------------
    '--- フォームのリサイズ時に usrFlgのサイズを変えてやる       ---
    '---------------------------------------
    Private Sub frmSum_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' Recomputes the grid size, places the graph panel over it, clamps the picture position
        ' and redraws the chart and background.
        Dim lngVal As Integer
        Dim lngPB As Integer
        Dim lngPT As Integer

        ' ----------------------------------------------------------------
        ' リサイズ
        With usrFlg
            ' The gap between the bottom of cmdStart and the top of the grid is reserved three
            ' times under the grid. For example, height 600, grid top 100 and cmdStart top 50 with
            ' height 30 give a gap of 20, so the grid gets 600 - 100 - 60 = 440. A negative result
            ' is clamped to 0.
            lngVal = Me.Height - .Top - (.Top - (cmdStart.Height + cmdStart.Top)) * 3
            If lngVal < 0 Then
                lngVal = 0
            End If
            .Height = lngVal

            lngVal = Me.Width - .Left * 3
            If lngVal < 0 Then
                lngVal = 0
            End If
            .Width = lngVal

            pnlGraph.Left = .Left
            pnlGraph.Top = .Top
            pnlGraph.Width = .Width
            pnlGraph.Height = .Height

            ' 位置の確認
            lngPB = picGraph.Left
            lngPT = picGraph.Top
            CutOffGraphPos(lngPB, lngPT)
            picGraph.Left = lngPB
            picGraph.Top = lngPT
            ' 描画
            DrawGraph()
        End With
        '----------------------------------------------------------------
        'background 描画
        RedrawGra()
    End Sub

    '---------------------------------------
    '--- 表・グラフへの表示切替 ---
    '--- usrFlgの可視を切り替える。 ---
    '---------------------------------------
    Private Sub cmdViewCng_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewCng.Click
        ' グラフモード反転
        mblnGraphMode = (mblnGraphMode = False)
        ' Entering graph mode rebuilds the chart data from the grid each time. Sorting is only
        ' enabled in table mode, because the chart is built from the grid's row order.
        If mblnGraphMode = True Then
            ' グラフ図の作成
            picGraph.SuspendLayout()
            MakeGraph()
            picGraph.ResumeLayout()

            ' グラフの表示
            pnlGraph.Visible = True
            picGraph.Visible = True
            cmdZoomIn.Visible = True
            cmdZoomOut.Visible = True
            usrFlg.Visible = False

            ' ボタンインターフェース表示名変更
            cmdViewCng.Text = "データ表示"

            ' ソート機能無効
            cmdSort.Enabled = False
        Else
            ' 表の表示
            pnlGraph.Visible = False
            picGraph.Visible = False
            cmdZoomIn.Visible = False
            cmdZoomOut.Visible = False
            usrFlg.Visible = True

            ' ボタンインターフェース表示名変更
            cmdViewCng.Text = "グラフ表示"

            ' ソート機能有効
            cmdSort.Enabled = True
        End If
    End Sub

    '---------------------------------------
    '--- データグリッドのソート ---
    '---------------------------------------
    Private Sub cmdSort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSort.Click

        ' Sorting uses the selected grid column. Column 0 holds the sums and compares as integers,
        ' and every other column compares as text. Grids with two or fewer rows are left unsorted.
        Dim intKeyCol As Integer

        ' ソート対象が２行以下の場合は処理をしない
        If usrFlg.MaxRow <= 2 Then
            Exit Sub
        End If

        ' ソートタイプ決定
        intKeyCol = usrFlg.Col
        If intKeyCol = 0 Then
            Me.menmSrtType = clsPublic.SORTDATATYPE.INT
        Else
            Me.menmSrtType = clsPublic.SORTDATATYPE.STR
        End If

        ' ソート
        usrFlg.SortOn(usrFlg.Col)

        ' 再描画
        usrFlg.Refresh()
    End Sub

    '---------------------------------------
    '--- グラフズーム(+) ---
    '---------------------------------------
    Private Sub cmdZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZoomIn.Click

        ' グラフズーム(+)
        GraphZoom(True)
    End Sub

    '---------------------------------------
    '--- グラフズーム(-) ---
    '---------------------------------------
    Private Sub cmdZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZoomOut.Click

        ' グラフズーム(-)
        GraphZoom(False)
    End Sub

	'---------------------------------------
	'--- 集計範囲指定 ---
	'---------------------------------------
    Private Sub CmdRangeCng_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdRangeCng.Click
        '範囲画面呼び出し
        LoadFrmRngSel()
        ' LoadFrmRngSel re-initialises the range form with the table and the last stored display
        ' text before it is shown.
        mfrmRngSel.Show()
        mfrmRngSel.Activate()
    End Sub
	
	'---------------------------------------
	'--- 集計スタート ---
	'---------------------------------------
	Private Sub cmdStart_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStart.Click
        ' Any pending condition in the range form is settled first, then the SQL currently in
        ' txtCond is executed, so the query reflects the last MakeAndSetSQL call.
        Dim intWk As Integer

        ' 範囲指定画面の条件を確定
        If Not mfrmRngSel Is Nothing Then mfrmRngSel.ForceSetSql()

        ' SQL発行
        DBAccess_Get(txtCond.Text)

        'グラフ位置初期化
        mblnGraphMode = True
        ' The picture starts 10 pixels inside the panel and is sized to the panel less 20 on each
        ' axis, never below 20. For example, a 300 by 15 panel gives a 280 by 20 picture.
        picGraph.Top = 10
        picGraph.Left = 10
        ' mblnGraphMode was set to True above, so the toggle below flips it to False and the grid
        ' is shown, rather than the graph.
        intWk = (pnlGraph.Width - 20)
        If intWk < 20 Then
            intWk = 20
        End If
        picGraph.Width = intWk
        intWk = (pnlGraph.Height - 20)
        If intWk < 20 Then
            intWk = 20
        End If
        picGraph.Height = intWk

        ' 表示をデータに切り替える
        cmdViewCng_Click(Nothing, Nothing)

        ' 再描画
        usrFlg.Refresh()
	End Sub
	
	
	'---------------------------------------
	'--- 集計対象項目の変更 ---
	'---------------------------------------
	Private Sub cmdSumCng_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSumCng.Click
		'項目選択画面呼び出し
        If mfrmSelSum Is Nothing Then
            ' The sum-column picker gets this form as its parent after creation; it is reused on
            ' later clicks, not recreated.
            mfrmSelSum = New frmSelSum()
        End If
        With mfrmSelSum
            .SetTblNum(mTableNum, mSameTblNum)
            .SetParentFrm(Me)
            .Show()
        End With
    End Sub
	
	
	'*******α項目の設定α*******
	'---------------------------------------
	'--- 項目タイプ 一括追加 ---
	'---------------------------------------
    Private Sub cmdTemp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdTemp.Click
        ' The same frmSumExa instance is reused and told the table numbers and this form each time
        ' it is shown.
        If mfrmSumExa Is Nothing Then
            mfrmSumExa = New frmSumExa()
        End If
        mfrmSumExa.SetTblNumFrm(mTableNum, mSameTblNum, Me)
        mfrmSumExa.Show()
    End Sub
	
	
	'------------------------------------
	' --- 分類表示項目を選ぶ ---
	'------------------------------------
	Private Sub cmdTypeCng_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdTypeCng.Click
		'項目選択画面呼び出し
        If mfrmSelType Is Nothing Then
            ' The grouping-column picker is reused and brought to the front on each click.
            mfrmSelType = New frmSelType()
        End If
        With mfrmSelType
            .SetTblNum(mTableNum, mSameTblNum)
            .SetParentFrm(Me)
            .Show()
            .Activate()
        End With
    End Sub


    '---------------------------------------
    '--- 貼り付け ---
    '--- データグリッドへの貼り付け ---
    '---------------------------------------
    Private Sub mnuEditPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditPaste.Click
        usrFlg.EditPaste()
    End Sub

    '---------------------------------------
    '--- コピー ---
    '--- データグリッドのコピー ---
    '---------------------------------------
    Private Sub mnuEditCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditCopy.Click
        usrFlg.EditCopy()
    End Sub

    '---------------------------------------
    '--- 切り取り ---
    '--- データグリッドの切り取り ---
    '---------------------------------------
    Private Sub mnuEditCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditCut.Click
        usrFlg.EditCut()
    End Sub
	
	'+++関数+++ 
	'--------------------------------------------------------------------
	'--- User Flg表示のための関数 ---
	'--- 項目タイプを整理してSQL文を作る             ---
	'--------------------------------------------------------------------
	Private Sub MakeAndSetSQL()
        ' Builds the grouped SUM query and shows it in txtCond. For table T with sum field A and
        ' one plain grouping field B, the text is select sum( T.A ) as SUM , T.B as TB from T
        ' group by T.B. A grouping field with a foreign key instead becomes a correlated subquery.
        Dim sSQL As String
        Dim strWork As String
        Dim ntypes As Integer
        Dim ntblnums As Integer
        Dim obj As System.Windows.Forms.ListBox


        '集計項目がnumタイプでない場合警告をだす
        If Not IsEnmTypeNum(mCols(mnSqlSumCol).eDataType) Then
            ' The query is not rebuilt, so txtCond keeps its previous text.
            MsgBox("合計を求める項目が数字ではありません。")
            Exit Sub
        End If

        sSQL = ""
        ' The sum is always aliased SUM, which is the name DBAccess_Get reads back.
        sSQL = "select sum( " & ObjPublic.TableSectionName(mTableNum) & "." & mCols(mnSqlSumCol).sFieldName & " ) as SUM"

        obj = lstType
        With obj
            'これは２番めより上の場合の処理
            If .Items.Count > 0 Then
                'このループは項目タイプが複数個設定されている場合を考慮している
                '複数設定されている場合はその数だけのループが必要になるから
                For ntypes = 0 To CInt(.Items.Count - 1)
                    Dim strJPValue As String
                    '変更後のタイプ
                    strJPValue = .Items(ntypes)
                    'タイプの数字化（このタイプは選択されたタイプつまりSQLに必要なタイプ
                    ntblnums = GetColNumFromJpName(strJPValue)
                    ' The subquery fetches the referenced table's display field for this row's key
                    ' and is aliased as the referenced table name joined to the field name.
                    ' DBAccess_Get rebuilds that same alias to read the value.
                    If IsHaveFrKey(mCols(ntblnums)) Then
                        strWork = ", (select " & mCols(ntblnums).sFrTableName & "." & mCols(ntblnums).sFrTableField
                        strWork = strWork & " from " & mCols(ntblnums).sFrTableName
                        strWork = strWork & " where " & mCols(ntblnums).sFrTableName & "." & mCols(ntblnums).sFrTableKey & " = " & ObjPublic.TableSectionName(mTableNum) & "." & mCols(ntblnums).sFieldName
                        strWork = strWork & " ) AS " & mCols(ntblnums).sFrTableName & mCols(ntblnums).sFrTableField
                    Else
                        ' Plain columns are aliased as table name plus field name with no
                        ' separator, matching the name DBAccess_Get looks up.
                        strWork = " , " & ObjPublic.TableSectionName(mTableNum) & "." & mCols(ntblnums).sFieldName & " as " & ObjPublic.TableSectionName(mTableNum) & mCols(ntblnums).sFieldName
                    End If
                    sSQL = sSQL & strWork
                Next ntypes
            End If
        End With

        sSQL = sSQL & " from " & ObjPublic.TableSectionName(mTableNum)

        ' from文追加 
        If Not mStrFrTbls(0) = "" Then
            ' The extra tables are appended comma-separated, so any join between them and the main
            ' table must come through the WHERE text.
            For ntypes = 0 To UBound(mStrFrTbls)
                sSQL = sSQL & ", " & mStrFrTbls(ntypes)
            Next ntypes
        End If

        ' where
        If Not mStrSqlWhere = "" Then
            sSQL = sSQL & " where " & mStrSqlWhere
        End If
        '----------------------------------------------------------------
        '----group byの項目を探してくる----------------------------------

        obj = lstType
        With obj
            'これは２番めより上の場合の処理
            If .Items.Count > 0 Then
                ' Grouping always uses the main table's own field, including foreign-key columns;
                ' the subquery in the select list depends only on that field, so it stays valid
                ' under the grouping.
                sSQL = sSQL & " group by"
                'このループは項目タイプが複数個設定されている場合を考慮している
                '複数設定されている場合はその数だけのループが必要になるから
                ntypes = 0
                strWork = ""
                For ntypes = 0 To CInt(.Items.Count - 1)
                    Dim strJPValue As String
                    '変更後のタイプ
                    strJPValue = .Items(ntypes)
                    'タイプの数字化（このタイプは選択されたタイプつまりSQLに必要なタイプ
                    ntblnums = GetColNumFromJpName(strJPValue)

                    ' 選択された項目をqueryの最終文にはっつける
                    ' sqlの作文
                    If (strWork <> "") Then strWork = strWork & ","
                    ' Fields are joined with commas; strWork starts empty, so no comma is placed
                    ' before the first one.
                    strWork = strWork & " " & ObjPublic.TableSectionName(mTableNum) & "." & mCols(ntblnums).sFieldName
                Next ntypes
                sSQL = sSQL & strWork
            End If
        End With
        '-------------------------------------------
		txtCond.Text = sSQL

    End Sub
	
	'目的：ＤＢアクセス用関数（select)
    Private Sub DBAccess_Get(ByVal strSql As String)
        ' Runs strSql, then rebuilds the grid. Column 0 holds the sums, and columns 1 onwards hold
        ' one grouping column each, in lstType order. Cell values are read back by the same
        ' aliases MakeAndSetSQL produced.
        Dim intColCnt As Integer
        Dim intCmunum As Integer
        Dim vntTmp As Object
        Dim intTyp As enmDataType
        Dim strCol As String
        Dim intRowId As Integer
        Dim strJPValue As String
        Dim blNotData As Boolean
        Dim cnt As Integer
        '------------------------------

        '定義
        If Not clsDBRec Is Nothing Then
            ' A recordset left from an earlier call is closed before a new clsDBRecord replaces
            ' it.
            If clsDBRec.IsOpen() Then
                clsDBRec.CloseRecordSet()
            End If
            clsDBRec = Nothing
        End If

        '新たに生成する
        clsDBRec = New clsDBRecord(ObjDBAccess, _
                             New clsDBRecord.dlgdef_CmpObj(AddressOf RetObjDiff))

        ' ソートタイプ
        menmSrtType = clsPublic.SORTDATATYPE.INT

        ' SQL発行
        Call clsDBRec.GetRecordSet_free(strSql)

        'usrFlgコントロールの初期化して、設定
        Dim intColmax As Integer
        ' The grid gets one column per grouping item plus the sum column. For example, two items
        ' give MaxCol 3.
        intColmax = lstType.Items.Count ' 現在表示中の項目数
        With usrFlg
            '～＊＊データを入れる行数＊＊～
            .MaxRow = clsDBRec.RowCount
            .MaxCol = intColmax + 1
            .InputClear()
            .InputColsNum = .MaxCol + 1
            .InputMax = 1
            .InputIndexMake()
            intCmunum = mnSqlSumCol
            ' The second SetColType call overrides this one, so column 0 ends up typed as currency
            ' whatever the sum column's own type is.
            SetColType(0, mCols(intCmunum).eDataType, usrFlg)
            .FixedRows = 1
            .FixedCols = 0
            .ColHeaderText(0) = "合計"
            .ColWidth(0) = 90
            ' Every column first gets width 90; grouping columns are widened below to twice their
            ' CellWidth.
            SetColType(0, enmDataType.eInt_CURRENCY, usrFlg)
            ' Column
            For cnt = 0 To intColmax
                .ColWidth(cnt) = 90
            Next cnt
            If lstType.Items.Count > 0 Then
                intColCnt = 0
                While intColCnt <= lstType.Items.Count - 1
                    '変更後のタイプ
                    strJPValue = lstType.Items(intColCnt)
                    'タイプの数字化（このタイプは選択されたタイプつまりSQLに必要なタイプ
                    intCmunum = GetColNumFromJpName(strJPValue)
                    ' ＊＊見出しの変数名を選択された項目名にする＊＊
                    .ColHeaderText(intColCnt + 1) = mCols(intCmunum).sJPName
                    ' ＊＊項目の番号に応じて項目の幅を合わせる＊＊(ソートのため基準幅X2にしている)
                    .ColWidth(intColCnt + 1) = mCols(intCmunum).CellWidth * 2
                    ' The counter is advanced before the InputSW, InputColMax and SetColType
                    ' calls, so these settings apply to grid column intColCnt + 1, the column
                    ' whose header was just set.
                    intColCnt = intColCnt + 1
                    .InputSW(intColCnt) = 0
                    .InputColMax(intColCnt) = 0
                    SetColType(intColCnt, enmDataType.eText, usrFlg)
                End While
            End If
        End With

        ' 行データの追加
        intRowId = 0
        With clsDBRec
            ' The test passes unless the recordset is both at EOF and at BOF.
            If Not .EOF Or Not .BOF Then
                .MoveFirst()
                ' データはあったので
                blNotData = False  ' ok
                ' A zero row count, or a NULL SUM in the first row (as a SUM over no rows
                ' returns), both count as no data.
                If (clsDBRec.RowCount = 0) Then
                    blNotData = True
                ElseIf IsObjectNull(clsDBRec("SUM", -1)) Then
                    blNotData = True
                End If

                If blNotData Then
                    ' sql実行した結果カラ
                    usrFlg.MaxRow = 0
                    ' Moving past the last row leaves EOF set, so the row loop below adds nothing
                    ' and the grid stays at zero rows.
                    .MoveLast()
                    .MoveNext()
                ElseIf IsObjectNull(clsDBRec("SUM", -1)) Then
                    '  何もしない
                End If
            End If
            ' Each result row becomes grid row intRowId, in the order the recordset returns them.
            While Not .EOF
                ' SUM のセット
                If IsEnmTypeNum(mCols(mnSqlSumCol).eDataType) Then
                    vntTmp = clsDBRec("SUM", -1)
                    usrFlg.FieldObj(intRowId, 0) = vntTmp
                End If

                ' タイプ分のカラムのセット
                If lstType.Items.Count > 0 Then
                    For intColCnt = 0 To lstType.Items.Count - 1
                        ' 選択された番号に　＊＊＊カラムのセット
                        '変更後のタイプ
                        strJPValue = lstType.Items(intColCnt)
                        'タイプの数字化（このタイプは選択されたタイプつまりSQLに必要なタイプ
                        intCmunum = GetColNumFromJpName(strJPValue)
                        ' Foreign-key columns are converted with the referenced field's type and
                        ' read by the subquery alias; other columns use their own type and the
                        ' table-plus-field alias.
                        If IsHaveFrKey(mCols(intCmunum)) Then
                            intTyp = mCols(intCmunum).eFrColDataType
                            strCol = mCols(intCmunum).sFrTableName & mCols(intCmunum).sFrTableField
                        Else
                            intTyp = mCols(intCmunum).eDataType
                            strCol = ObjPublic.TableSectionName(mTableNum) & mCols(intCmunum).sFieldName
                        End If
                        ' NULL cells become an empty string; other values are converted to the
                        ' column's data type, with GetVntToEDataType given ZEROSTR for null
                        ' handling.
                        vntTmp = clsDBRec(strCol, -1)
                        If IsObjectNull(vntTmp) Then
                            vntTmp = ""
                        Else
                            vntTmp = GetVntToEDataType(vntTmp, intTyp, enmNULLSETTYPE.ZEROSTR)
                        End If
                        usrFlg.FieldObj(intRowId, intColCnt + 1) = vntTmp
                    Next intColCnt
                End If
                intRowId = intRowId + 1
                .MoveNext()
            End While

        End With

        'レコードセットを閉じる
        clsDBRec.CloseRecordSet()
        clsDBRec = Nothing
    End Sub

    ''' <summary>
    ''' Searches mCols from index 1 for the first entry whose sJPName equals strJpKey. When nothing
    ''' matches it shows an error message and returns -1.
    ''' </summary>
    Private Function GetColNumFromJpName(ByVal strJpKey As String) As Integer
        Dim intCmuNum As Integer
        Dim i As Integer
        intCmuNum = -1
        For i = 1 To mCols.Length
            If strJpKey = mCols(i).sJPName Then
                intCmuNum = i
                Exit For
            End If
        Next i
        If intCmuNum = -1 Then
            MessageBox.Show("プログラムエラー：存在しない日本語col名")
        End If
        GetColNumFromJpName = intCmuNum
    End Function

    ' rowの比較関数
    Private Function RetObjDiff(ByVal objDiffA As Object, ByVal objDiffB As Object) As Integer
        ' Comparison used for grid sorting. A Nothing or null A sorts first even when B is also
        ' null, and a null B sorts after a non-null A.
        Dim intDiff As Integer
        Dim intNumA As Integer
        Dim intNumB As Integer
        Dim strStrA As String
        Dim strStrB As String

        If IsObjectNull(objDiffA) Then
            intDiff = (-1)
        Else
            If IsObjectNull(objDiffB) Then
                intDiff = 1
            Else
                ' ソートタイプ
                Select Case menmSrtType
                    ' STR compares with String.Compare. STR_TOUNICDE first converts both texts to
                    ' Katakana and then compares ordinally, so hiragana and katakana spellings of
                    ' the same word compare equal.
                    Case clsPublic.SORTDATATYPE.STR, clsPublic.SORTDATATYPE.STR_TOUNICDE
                        strStrA = objDiffA.ToString
                        strStrB = objDiffB.ToString
                        If (menmSrtType = clsPublic.SORTDATATYPE.STR_TOUNICDE) Then
                            strStrA = StrConv(strStrA, VbStrConv.Katakana)
                            strStrB = StrConv(strStrB, VbStrConv.Katakana)
                            intDiff = String.CompareOrdinal(strStrA, strStrB)
                        Else
                            intDiff = String.Compare(strStrA, strStrB)
                        End If
                    ' INT converts both values with CInt, so any value CInt cannot convert raises
                    ' an error here.
                    Case clsPublic.SORTDATATYPE.INT
                        intNumA = CInt(objDiffA)
                        intNumB = CInt(objDiffB)
                        If (intNumA > intNumB) Then
                            intDiff = 1
                        ElseIf (intNumA = intNumB) Then
                            intDiff = 0
                        Else
                            intDiff = (-1)
                        End If
                End Select
            End If
        End If

        RetObjDiff = intDiff
    End Function

    '---------------------------------------
    ' グラフズーム(+),(-)関連
    '---------------------------------------
    Private Sub GraphZoom(ByVal blZoomIn As Boolean)
        ' The buttons reuse the wheel handler with a fake event at point (0,0). A delta of -80
        ' enters the branch that divides the size by 0.8, growing a 400 pixel picture to 500. A
        ' delta of +80 multiplies the size by 0.8, shrinking it to 320.
        Dim event_arg As MouseEventArgs
        Dim intZoom As Integer
        If blZoomIn = True Then
            intZoom = (-80)
        Else
            intZoom = 80
        End If
        event_arg = New MouseEventArgs(Windows.Forms.MouseButtons.None, 0, 0, 0, intZoom)
        ' The call does nothing unless pnlGraph is visible, because the handler returns early
        ' otherwise.
        frmSum_MouseWheel(Nothing, event_arg)
        event_arg = Nothing
    End Sub

    ''' <summary>
    ''' Creates the range form once, then sets its table, last display text and parent on every
    ''' call. SetSumSetting relies on this to have a form to pass the display text to.
    ''' </summary>
    Private Sub LoadFrmRngSel()
        If mfrmRngSel Is Nothing Then
            mfrmRngSel = New frmRngSel()
        End If
        With mfrmRngSel
            .FormInit(mTableNum)
            .SetSqlStr(mRangeStr)
            Call .SetParent(Me)
        End With
    End Sub

    ''' <summary>
    ''' When ObjPublic.IsGraMode is set, the form gets a gradient image sized to Bounds and the
    ''' buttons become transparent. Otherwise the gradient object is disposed and the buttons use
    ''' the system Control color.
    ''' </summary>
    Private Sub RedrawGra()
        Dim boAppMode As Boolean
        Dim clrWindow As Color

        ' 描画モード判定
        boAppMode = ObjPublic.IsGraMode

        ' フォーム描画
        If boAppMode Then
            clrWindow = Color.Transparent

            ' グラデーション用変数生成
            If mobjBackGrad Is Nothing Then
                mobjBackGrad = New clsBackGrad()
            End If

            ' フォームサイズが決まったのでグラデーション画像作成・描画
            mobjBackGrad.DrawBackgroundImage(Bounds)
        Else
            clrWindow = SystemColors.Control
            If mobjBackGrad Is Nothing Then
            Else
                mobjBackGrad.Dispose()
            End If
            mobjBackGrad = Nothing
        End If
        ' Invalidate triggers frmSum_Paint, which draws the gradient image when one exists.
        Invalidate()

        '配置コントロールの背景色を変える
        CmdRangeCng.BackColor = clrWindow
        cmdTemp.BackColor = clrWindow
        cmdTypeCng.BackColor = clrWindow
        cmdSumCng.BackColor = clrWindow
        cmdSort.BackColor = clrWindow
        cmdViewCng.BackColor = clrWindow
        cmdStart.BackColor = clrWindow
    End Sub


#Region "グラフ関係"

    ''' <summary>
    ''' Old chart data is dropped first, so when the grid has no chartable rows mtypGraphDatas stays
    ''' Nothing and DrawGraph does nothing on later resizes.
    ''' </summary>
    Private Sub MakeGraph()
        Dim blnRtn As Boolean

        ' 元になるデータの作成
        mtypGraphDatas = Nothing
        blnRtn = MakeGraph_MakeData(mlngCurrentSum)
        If blnRtn = False Then Exit Sub

        ' 描画
        MakeGraph_Draw(mlngCurrentSum)
    End Sub

    ''' <summary>
    ''' Redraws from the existing chart data, for example after a resize, without reading the grid
    ''' again.
    ''' </summary>
    Private Sub DrawGraph()
        If (mtypGraphDatas Is Nothing) Then Exit Sub

        ' 描画
        MakeGraph_Draw(mlngCurrentSum)
    End Sub

    ''' <summary>
    ''' Works in two passes over the grid. The first pass counts the rows whose sum is usable and
    ''' totals them. The second pass fills an array sized exactly to that count, so rows that cannot
    ''' be read are skipped, not left as empty slots.
    ''' </summary>
    Private Function MakeGraph_MakeData(ByRef lngSum As Long) As Boolean
        Dim lngLoopCnt As Long
        Dim lngVal As Long
        Dim lngNum As Long
        Dim lngPer As Long
        Dim lngTmp As Long
        Dim strTmp As String

        ' データが一件もない場合は制御をはずす.
        If usrFlg.MaxRow = 0 Then
            MakeGraph_MakeData = False
            Exit Function
        End If

        ' 全体の大きさを取得する.
        mtypGraphDatas = Nothing
        ' lngSum is the caller's mlngCurrentSum passed ByRef, so the total is stored there as
        ' well.
        lngNum = 0
        lngSum = 0
        For lngLoopCnt = 0 To usrFlg.MaxRow - 1
            If MakeGraph_MakeData_GetRow(lngLoopCnt, lngVal) Then
                lngNum = lngNum + 1
                lngSum = lngSum + lngVal
            End If
        Next lngLoopCnt
        If (lngNum = 0) Then
            ' データがないよう・・・
            MakeGraph_MakeData = False
            Exit Function
        End If

        ' The array is sized to the usable rows. For example, 5 grid rows with 1 unreadable give
        ' indexes 0 to 3.
        ReDim mtypGraphDatas(lngNum - 1)
        lngNum = 0
        For lngLoopCnt = 0 To usrFlg.MaxRow - 1
            ' 以下はgrid部より値を取得し、グラフデータへの登録処理
            If MakeGraph_MakeData_GetRow(lngLoopCnt, lngTmp) = False Then Continue For

            ' 表示データの整理
            With mtypGraphDatas(lngNum)
                ' 該当する数値を取得
                .lngValue = lngTmp
                ' The share is kept in thousandths. Values 1, 1 and 1 give 1000/3 = 333.3, stored
                ' as 333 each, and a zero total gives 0 to avoid dividing by zero.
                lngPer = lngTmp * mlngGRAPH_MAXVALUE
                If lngSum <> 0 Then lngPer = lngPer / lngSum Else lngPer = 0
                .lngPercent = lngPer

                ' 表示データについて数値を列毎に設定
                strTmp = ""
                ' Grouping columns 1 to MaxCol - 1 are joined with spaces; with only the sum
                ' column, the label is empty.
                If usrFlg.MaxCol > 1 Then
                    For lngVal = 1 To usrFlg.MaxCol - 1
                        If strTmp <> "" Then strTmp = strTmp & " "
                        strTmp = strTmp & usrFlg.Field(lngLoopCnt, lngVal)
                    Next lngVal
                Else
                    strTmp = ""
                End If
                .strCol = strTmp
            End With

            ' カウントアップ
            lngNum = lngNum + 1
        Next lngLoopCnt
        MakeGraph_MakeData = True
    End Function

    ''' <summary>
    ''' Reads grid column 0 of row nRow as a Long. Nothing, or text that Long.TryParse rejects,
    ''' returns False. A value that is neither numeric nor text returns True with lngData left
    ''' unchanged.
    ''' </summary>
    Private Function MakeGraph_MakeData_GetRow(ByVal nRow As Long, ByRef lngData As Long) As Boolean
        Dim vntWk As Object

        ' データの取得
        vntWk = usrFlg.FieldObj(nRow, 0)
        If (vntWk Is Nothing) Then
            MakeGraph_MakeData_GetRow = False
            Exit Function
        End If

        ' データを変換
        If IsObjNum(vntWk) Then
            lngData = CLng(vntWk)
        ElseIf IsObjString(vntWk) Then
            ' もしここに存在するデータが文字列でそれを数字にしてみる
            Dim strWk As String
            ' Text sums, such as ones pasted into the grid, are accepted when they parse as whole
            ' numbers.
            strWk = CStr(vntWk)
            If Long.TryParse(strWk, lngData) = False Then
                MakeGraph_MakeData_GetRow = False
                Exit Function
            End If
        End If

        ' 終了
        MakeGraph_MakeData_GetRow = True
    End Function

    Private Function MakeGraph_Draw(ByRef lngSum As Long) As Boolean
        Dim rectCircle As Rectangle
        Dim bmpWk As Bitmap
        Dim penWk As Pen
        Dim fontWk As Font
        Dim g As Graphics
        Dim intCircleSize As Integer

        ' 多重。
        If (Not (mbmpNew Is Nothing)) Then
            ' A bitmap not yet shown by the timer is still in mbmpNew, so this request is dropped
            ' and False is returned.
            MakeGraph_Draw = False
            Exit Function
        End If

        ' 変数定義
        Dim nWidth As Integer
        Dim nHeight As Integer
        Dim iCircleWidth As Integer
        Dim iCircleHight As Integer
        Dim iLoopCnt As Integer
        Dim lngStart As Single
        Dim sngSagger As Single
        Dim lngColorCnt As Integer
        Dim sngLast As Single
        Dim dblPi180 As Double
        Dim sngR As Single
        Dim sngRX As Single
        Dim sngRY As Single
        Dim sngX As Single
        Dim sngY As Single
        Dim lngAtX As Single
        Dim lngAtY As Single
        Dim strDraw As String
        Dim objWk As Object = Nothing

        ' 中心位置取得
        nWidth = picGraph.Width
        ' Each side is capped at 50000 pixels before the bitmap is allocated; a zero side returns
        ' True without drawing.
        If (nWidth >= 50000) Then nWidth = 50000  'disp x limit
        nHeight = picGraph.Height
        If (nHeight >= 50000) Then nHeight = 50000 'disp y limit

        ' サイズに関しては０なくす
        If (nWidth = 0) Or (nHeight = 0) Then
            ' 何もしない
            MakeGraph_Draw = True
            Exit Function
        End If

        ' 作画面のセットアップ
        mbmpNew = New Bitmap(nWidth, nHeight)
        objWk = Nothing
        g = Graphics.FromImage(mbmpNew)
        g.Clear(Color.White)
        rectCircle.X = 0
        rectCircle.Y = 0
        ' For example, a 500 by 400 picture gives 400 and 360, so the circle is 360 pixels across
        ' and sits at the top-left corner.
        iCircleWidth = Me.picGraph.Width * mlngGRAPH_POS_CIRCLE_WIDTH / mlngGRAPH_POS_MAX
        iCircleHight = Me.picGraph.Height * mlngGRAPH_POS_CIRCLE_HEIGHT / mlngGRAPH_POS_MAX
        If iCircleWidth < iCircleHight Then
            intCircleSize = iCircleWidth
        Else
            intCircleSize = iCircleHight
        End If
        rectCircle.Width = intCircleSize
        rectCircle.Height = intCircleSize
        ' The circle is zero when the picture is tiny. For example, a 1 pixel wide picture gives 1
        ' * 800 / 1000, which rounds to 0.
        If intCircleSize = 0 Then
            ' これは値がないということ
            MakeGraph_Draw = False
            Exit Function
        End If

        ' グラフを書くよ
        g.DrawEllipse(System.Drawing.Pens.Black, rectCircle)

        rectCircle.X = 0
        rectCircle.Y = 0
        rectCircle.Width = intCircleSize
        rectCircle.Height = intCircleSize

        ' GDI+ measures angles clockwise from the positive x axis, so 270 degrees is twelve
        ' o'clock and slices follow each other clockwise from the top.
        lngStart = 270
        For iLoopCnt = 0 To (mtypGraphDatas.Length - 1)
            sngSagger = 360 * mtypGraphDatas(iLoopCnt).lngPercent / mlngGRAPH_MAXVALUE
            sngLast = lngStart + sngSagger

            ' データ分の円を描画する
            lngColorCnt = iLoopCnt Mod mColorTable.Length
            ' A share of 250 thousandths sweeps 360 * 250 / 1000 = 90 degrees; slices with zero
            ' share are not filled.
            If sngSagger > 0 Then
                g.FillPie(mColorTable(lngColorCnt), rectCircle, lngStart, sngSagger)
            End If

            lngStart = sngLast
        Next iLoopCnt

        ' 境界線の描画
        penWk = New Pen(Color.Black)
        lngStart = 270
        ' The border pen is 1.5 times the default width, converted to an integer with CInt.
        penWk.Width = CInt(1.5 * penWk.Width)
        For iLoopCnt = 0 To (mtypGraphDatas.Length - 1)
            sngSagger = 360 * mtypGraphDatas(iLoopCnt).lngPercent / mlngGRAPH_MAXVALUE
            sngLast = lngStart + sngSagger

            ' データ分の境界線を描画する
            If sngSagger > 0 Then
                g.DrawArc(penWk, rectCircle, lngStart, sngSagger)

                ' 数値計算
                sngR = rectCircle.Width / 2
                sngRX = rectCircle.X + (rectCircle.Width / 2)
                sngRY = rectCircle.Y + (rectCircle.Height / 2)
                dblPi180 = lngStart / 360 * 6.2831853
                lngAtX = sngRX + (sngR * Math.Cos(dblPi180))
                lngAtY = sngRY + (sngR * Math.Sin(dblPi180))
                g.DrawLine(penWk, sngRX, sngRY, lngAtX, lngAtY)
                dblPi180 = sngLast / 360 * 6.2831853
                lngAtX = sngRX + (sngR * Math.Cos(dblPi180))
                lngAtY = sngRY + (sngR * Math.Sin(dblPi180))
                g.DrawLine(penWk, sngRX, sngRY, lngAtX, lngAtY)
            End If

            lngStart = sngLast
        Next iLoopCnt
        penWk.Dispose()
        penWk = Nothing


        ' 文字列セット
        fontWk = New System.Drawing.Font("Arial", (16))
        lngStart = 270
        For iLoopCnt = 0 To (mtypGraphDatas.Length - 1)
            ' Get Point
            sngSagger = 360 * mtypGraphDatas(iLoopCnt).lngPercent / mlngGRAPH_MAXVALUE
            sngLast = lngStart + sngSagger

            ' 位置計算
            sngR = rectCircle.Width / 2
            sngRX = rectCircle.X + (rectCircle.Width / 2)
            sngRY = rectCircle.Y + (rectCircle.Height / 2)
            ' The label is anchored on the circle's edge at the angle midway through the slice,
            ' with the percentage drawn 18 pixels below the text. Zero-share rows still get a
            ' label at their start angle.
            dblPi180 = (lngStart + sngLast) / 2 / 360 * 6.2831853
            sngX = sngRX + (sngR * Math.Cos(dblPi180))
            sngY = sngRY + (sngR * Math.Sin(dblPi180))

            ' 文字列配置
            g.DrawString(mtypGraphDatas(iLoopCnt).strCol, fontWk, Brushes.Black, sngX, sngY)
            ' Thousandths are shown as a percentage. For example, 333 gives CInt(33.3) = 33 and
            ' the label 33%.
            strDraw = CInt(mtypGraphDatas(iLoopCnt).lngPercent / 10) & "%"
            g.DrawString(strDraw, fontWk, Brushes.Black, sngX, sngY + 18)

            ' 次へ
            lngStart = sngLast
        Next iLoopCnt
        fontWk.Dispose()
        fontWk = Nothing

        '-------- Start Draw
        picGraph.SuspendLayout()

        ' 現在の画像を消し
        bmpWk = CType(picGraph.Image, Bitmap)
        ' The old picture is removed and disposed here; the new bitmap stays in mbmpNew until
        ' timGraphDraw_Tick assigns it.
        If (Not (bmpWk Is Nothing)) Then
            picGraph.Image = Nothing
            bmpWk.Dispose()
            bmpWk = Nothing
        End If

        ' Graphics の破棄
        Call g.Dispose()
        g = Nothing

        MakeGraph_Draw = True
    End Function

    ''' <summary>
    ''' Handles both the real wheel and GraphZoom. A positive delta multiplies the size by
    ''' delta/100, so 120 gives 1.2. A negative delta divides by |delta|/100, so -120 gives 1.2 and
    ''' -80 gives 0.8. The point under the pointer is kept in place where possible, and the chart is
    ''' then redrawn at the new size.
    ''' </summary>
    Private Sub frmSum_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        Dim dblSagga As Single
        Dim intW As Integer
        Dim intH As Integer
        Dim blChanged As Boolean
        Dim dtmStart As DateTime
        Dim intBefMepicX As Integer
        Dim intBefMepicY As Integer
        Dim intWheelX As Integer
        Dim intWheelY As Integer
        Dim intLeft As Integer
        Dim intTop As Integer

        ' 変更がない
        If pnlGraph.Visible = False Then Exit Sub
        If e.Delta = 0 Then Exit Sub

        ' 前回の処理が実行中か
        If (blnRunning = True) Then
            ' If a previous call is still running, the handler waits up to ten seconds while
            ' pumping messages. If that call still has not finished, the flag is cleared and this
            ' event is dropped.
            dtmStart = DateTime.Now
            dtmStart = dtmStart.AddSeconds(10)
            While (dtmStart > DateTime.Now)
                Application.DoEvents()
                If (blnRunning = False) Then Exit While
            End While
            ' 今実行中でそれが終わらない場合は次へ
            If (blnRunning = True) Then
                blnRunning = False
                Exit Sub
            End If
        End If

        ' 実行中にする
        blnRunning = True

        ' 動作
        With picGraph
            intBefMepicX = .Width
            intBefMepicY = .Height
            ' 正方向ならば大きくなる
            If (e.Delta > 0) Then
                ' A zero-width picture is first given an initial size from the panel. For example,
                ' a 450 pixel panel uses divisor 100, so the picture becomes 5 pixels wide.
                If (.Width = 0) Then
                    ' まだ何もなく現在でっかさ０のため
                    If pnlGraph.Width <= 0 Then
                        .Width = 1  ' dammy
                    Else
                        ' 横の比率決定
                        If (pnlGraph.Width < 10) Then
                            intW = 1
                        ElseIf (pnlGraph.Width < 100) Then
                            intW = 10
                        ElseIf (pnlGraph.Width < 1000) Then
                            intW = 100
                        ElseIf (pnlGraph.Width < 10000) Then
                            intW = 1000
                        End If
                        ' Set横の大きさ
                        .Width = (pnlGraph.Width / intW)
                    End If

                    ' 高さの比率決定
                    If pnlGraph.Height <= 0 Then
                        .Height = 1
                    Else
                        ' 高さの比率決定
                        If (pnlGraph.Height < 10) Then
                            intH = 1
                        ElseIf (pnlGraph.Height < 100) Then
                            intH = 10
                        ElseIf (pnlGraph.Height < 1000) Then
                            intH = 100
                        ElseIf (pnlGraph.Height < 10000) Then
                            intH = 1000
                        End If

                        ' Set高さの大きさ
                        .Height = (pnlGraph.Height / intH)
                    End If
                Else
                    ' すでに大きさは設定されている
                    dblSagga = CDbl(e.Delta) / 100 * 1      ' 割合
                    ' Growth is capped at four times the panel size. For example, a 400 pixel
                    ' picture at delta 120 becomes 480, limited to 1600 in a 400 pixel panel. When
                    ' a small picture below 100 does not change after scaling, 10 pixels are added
                    ' so repeated steps still grow it.
                    blChanged = False

                    ' 横幅の変更
                    intW = .Width * dblSagga
                    If (intW > (pnlGraph.Width * 4)) Then
                        intW = pnlGraph.Width * 4
                    ElseIf (intW < 100) AndAlso (.Width = intW) Then
                        intW = intW + 10
                    End If
                    If (.Width <> intW) Then
                        blChanged = True
                        .Width = intW
                    End If

                    ' 高さ変更
                    intH = .Height * dblSagga
                    If (intH > (pnlGraph.Height * 4)) Then
                        intH = pnlGraph.Height * 4
                    ElseIf (intH < 100) AndAlso (.Height = intH) Then
                        intH = intH + 10
                    End If
                    If (.Height <> intH) Then
                        blChanged = True
                        .Height = intH
                    End If

                    ' 表示位置もかえる
                    If (blChanged = True) Then
                        ' The pointer's offset inside the picture is clamped to the picture's old
                        ' size and scaled by the same factor. The new left is then chosen so that
                        ' the scaled point lands under the pointer. For example, an offset of 100
                        ' at factor 1.2 becomes 120, and left = e.X - 120 - pnlGraph.Left.
                        intWheelX = e.X - pnlGraph.Left - picGraph.Left ' マウスの位置でPicがいくらか移動している
                        If (intWheelX > intBefMepicX) Then
                            intWheelX = intBefMepicX - 10
                            If (intWheelX < 0) Then intWheelX = 0
                        ElseIf (intWheelX < 0) Then
                            intWheelX = 10
                            If (intBefMepicX < 10) Then intWheelX = intBefMepicX
                        End If
                        intWheelX = intWheelX * dblSagga  ' マウスの位置を変換
                        intLeft = e.X - intWheelX - pnlGraph.Left

                        intWheelY = e.Y - pnlGraph.Top - picGraph.Top
                        If (intWheelY > intBefMepicY) Then
                            intWheelY = intBefMepicY - 10
                            If intWheelY < 0 Then intWheelY = 0
                        ElseIf (intWheelY < 0) Then
                            intWheelY = 10
                            If (intBefMepicY < 10) Then intWheelY = intBefMepicY
                        End If
                        intWheelY = intWheelY * dblSagga  ' マウスの位置を変換
                        intTop = e.Y - intWheelY - pnlGraph.Top

                        ' チェック
                        CutOffGraphPos(intLeft, intTop)

                        ' top
                        .Top = intTop
                        ' left
                        .Left = intLeft
                    End If
                End If
            Else
                ' 事前に現在の大きさを計算する
                dblSagga = CDbl(0 - e.Delta) / 100 * 1      ' 割合

                ' 横幅の変更
                .Width = .Width / dblSagga
                ' 高さ変更
                .Height = .Height / dblSagga

                ' 次のグラフの位置を計算する
                intWheelX = e.X - pnlGraph.Left - picGraph.Left ' マウスポインタの位置
                ' Shrinking divides the pointer offset by the factor, mirroring the growth branch
                ' but without the cap and small-size step.
                intWheelX = intWheelX / dblSagga
                intLeft = e.X - intWheelX - pnlGraph.Left

                intWheelY = e.Y - pnlGraph.Top - picGraph.Top
                intWheelY = intWheelY / dblSagga
                intTop = e.Y - intWheelY - pnlGraph.Top

                ' チェック
                CutOffGraphPos(intLeft, intTop)
                ' top
                .Top = intTop
                ' left
                .Left = intLeft
            End If
        End With

        ' グラフを再描画
        MakeGraph_Draw(mlngCurrentSum)

        ' 実動作中からセマフォ解除
        blnRunning = False
    End Sub

    ''' <summary>
    ''' Records where inside picGraph the drag started, using screen coordinates minus the form,
    ''' panel and picture offsets.
    ''' </summary>
    Private Sub picGraph_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picGraph.MouseDown
        Dim pntClick As Point

        pntClick = Windows.Forms.Control.MousePosition
        mintPicMouseX = pntClick.X - Me.Left - pnlGraph.Left - picGraph.Left
        mintPicMouseY = pntClick.Y - Me.Top - pnlGraph.Top - picGraph.Top
    End Sub

    ''' <summary>
    ''' While the left button is down, the picture is moved so that the offset recorded at MouseDown
    ''' stays under the cursor, then clamped by CutOffGraphPos.
    ''' </summary>
    Private Sub picGraph_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picGraph.MouseMove
        Dim intLeft As Integer
        Dim intTop As Integer
        Dim intWk As Integer
        Dim pntClick As Point

        If (e.Button And System.Windows.Forms.MouseButtons.Left) = System.Windows.Forms.MouseButtons.Left Then
            pntClick = Windows.Forms.Control.MousePosition

            ' 左
            intWk = pntClick.X
            intWk = intWk - (Me.Left + pnlGraph.Left)
            intWk = intWk - mintPicMouseX
            intLeft = intWk

            ' 上
            intWk = pntClick.Y
            intWk = intWk - (Me.Top + pnlGraph.Top)
            intWk = intWk - mintPicMouseY
            intTop = intWk

            ' チェック
            CutOffGraphPos(intLeft, intTop)

            ' Set
            picGraph.Top = intTop
            picGraph.Left = intLeft
        End If
    End Sub

    ''' <summary>
    ''' Dragging on the panel outside the picture moves the picture by the pointer's movement since
    ''' the last event. The last position is stored on every move, so a drag begins relative to
    ''' where the button was pressed.
    ''' </summary>
    Private Sub pnlGraph_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlGraph.MouseMove
        If (e.Button And System.Windows.Forms.MouseButtons.Left) <> 0 Then

            ' 位置が変わっていなければ何もしない.
            If ((e.X = mintMouseX) And (e.Y = mintMouseY)) Then Exit Sub

            Dim intLeft As Integer
            Dim intTop As Integer
            intTop = picGraph.Top + e.Y - mintMouseY
            intLeft = picGraph.Left + e.X - mintMouseX

            ' Cut Off
            CutOffGraphPos(intLeft, intTop)

            ' top
            picGraph.Top = intTop
            ' left
            picGraph.Left = intLeft
        End If

        ' マウスイベント値保存
        mintMouseX = e.X
        mintMouseY = e.Y
    End Sub

    ''' <summary>
    ''' Limits the picture so that it always spans the panel's center lines. For example, a 400
    ''' pixel high panel with a 300 pixel picture allows a top from -100 to 200; the same rule
    ''' applies to left and width.
    ''' </summary>
    Private Sub CutOffGraphPos(ByRef intLeft As Integer, ByRef intTop As Integer)
        Dim intHigh As Integer
        Dim intLow As Integer
        intLow = CInt(pnlGraph.Height / 2) - picGraph.Height
        intHigh = (pnlGraph.Height / 2)

        If intTop < intLow Then
            intTop = intLow
        ElseIf intTop > intHigh Then
            intTop = intHigh
        End If

        intLow = CInt(pnlGraph.Width / 2) - picGraph.Width
        intHigh = (pnlGraph.Width / 2)

        If intLeft < intLow Then
            intLeft = intLow
        ElseIf intLeft > intHigh Then
            intLeft = intHigh
        End If
    End Sub

    '---------------------------------------
    ' 描画タイマー
    '---------------------------------------
    Private Sub timGraphDraw_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timGraphDraw.Tick
        ' Runs only when MakeGraph_Draw has left a new bitmap. The previous bitmap is disposed,
        ' the new one is shown, and mbmpNew is cleared so the next drawing is accepted.
        If (mbmpNew Is Nothing) Then Exit Sub

        ' Draw
        With picGraph

            'Draw Start
            picGraph.SuspendLayout()

            ' 現在の画像を消し
            .Image = Nothing
            If (Not (mbmpCurrent Is Nothing)) Then mbmpCurrent.Dispose()
            mbmpCurrent = Nothing

            ' 新規に変更
            mbmpCurrent = mbmpNew
            mbmpNew = Nothing

            ' 割り当て、表示
            picGraph.Image = mbmpCurrent

            ' Draw End
            picGraph.ResumeLayout()
        End With
    End Sub
#End Region

    ''' <summary>
    ''' The state is taken from the event, so it is true only while Ctrl is part of the last key
    ''' event.
    ''' </summary>
    Private Sub frmSum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        mCtrlKeyDown = e.Control
    End Sub

    Private Sub frmSum_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        mCtrlKeyDown = e.Control
    End Sub
End Class
