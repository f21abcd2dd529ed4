' Shows one database table in the usrFlg grid for editing and writes the edits back inside one
' transaction. Each lookup (foreign-key) column appears twice: as a hidden key column and as a
' visible text column filled from the joined lookup table. Loading starts in DBAccess_Get2, which
' fetches a joined record set and fills the first 1000-row page at once; timTask then fills the
' remaining pages, and grid delegates refuse edits to rows that are not loaded yet. Saving through
' DBAccess_Put2 drops empty rows, numbers blank numeric main keys, validates, stores new lookup
' values, merges the grid into the main table by key order, commits and reloads. The comparison
' state in menmSrtDataType and menmSrtOrder is shared: RetObjDiff reads it for grid sorts, record
' set sorts and suggestion matching, so it must be set before each sort or merge. Typing in a
' lookup column builds a prefix-matched candidate list in small chunks from Application.Idle and
' timTask, and a frmInpList window shows it.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.VariantType
Imports dbaccess
Imports usrGrad
Imports System.Threading
Imports Kakebo.modProfile

Partial Friend Class frmInput
    Inherits System.Windows.Forms.Form
    'Defines Of Constants

    '編集中のテーブル番号
    Public mTblNum As Integer

    '編集中のテーブル列情報
    Protected mCols() As typRecordDataType
    ''' <summary>
    ''' Both arrays are filled by modKakei.GetTableDef and are used from index 1, as every loop here
    ''' starts at 1. ipointx is the grid column that shows a field. iFrColNumber links the two
    ''' arrays both ways: in mCols it is an index into mFrCols, and in mFrCols it is an index back
    ''' into mCols.
    ''' </summary>
    Protected mFrCols() As typRecordDataType

    '最大表示レコード数
    Private MAXROW_PER_PAGE As Integer = 1000

    '自動採番用情報（行と数値を対応させる）
    Protected Structure typAutoNumInf
        ''' <summary>
        ''' lngRow is a grid row whose numeric main key is blank, and lngKeyNum is the key number
        ''' that will be written into that row.
        ''' </summary>
        Dim lngRow As Integer
        Dim lngKeyNum As Integer
    End Structure
    ''' <summary>
    ''' An array of one entry whose lngRow is -1 means no row needs a number; SetClrAutoNumber
    ''' checks for exactly that shape.
    ''' </summary>
    Protected mAutoNumInf() As typAutoNumInf

    '初回Activate後に初期設定するのに使う変数
    Protected mblnFirstLoaded As Boolean = False

    '背景の模様をどうにかするためのもの
    Protected mobjBackGrad As usrGrad.clsBackGrad

    '列ソート用
    Protected menmSrtDataType As clsPublic.SORTDATATYPE
    ''' <summary>
    ''' These two fields are the shared comparison state. RetObjDiff reads them on every call,
    ''' whether it is called from a grid sort, a record set sort or suggestion matching, so SortUfg
    ''' or a direct assignment must set them first.
    ''' </summary>
    Protected menmSrtOrder As clsPublic.SORTORDER

    '読み込み・保存結果構造体
    Protected mPostLoadInf As typPostLoadInf
    ''' <summary>
    ''' Holds the progress of the paged background load that DBAccess_Get2 starts, timPostLoad_Tick
    ''' advances and LoadPage finishes.
    ''' </summary>
    Protected Structure typPostLoadInf
        Dim blnLoadDone As Boolean 'データの読み込みが完了しているか否か
        ''' <summary>
        ''' Holds one state per 1000-row page; a row's page index is row \ MAXROW_PER_PAGE, as
        ''' GetPage computes it.
        ''' </summary>
        Dim nPageInf() As PAGE_STATE

        ''' <summary>
        ''' This open record set stays alive across timer ticks so that LoadPage can move to each
        ''' page; LoadPage closes it once every page is loaded.
        ''' </summary>
        Dim objDBRec As clsDBRecord '読み込み中のクラス

        ''' <summary>
        ''' When set, ReleaseResForFormDown waits until Monitor.TryEnter succeeds on this object
        ''' before the form is torn down.
        ''' </summary>
        Dim objLock As Object 'DBへの同時アクセスを避けるために作成するオブジェクト
        ''' <summary>
        ''' Guards against re-entry into timPostLoad_Tick: LoadPage calls DoEvents, so the next tick
        ''' can fire while the current one is still running.
        ''' </summary>
        Dim blnLock As Boolean 'いみないんじゃね？

        'ページ情報を保存する
        Friend Enum PAGE_STATE
            '現在読み込み中
            CURRENT = 0
            '読み込み済み
            LOADED = 1
            '未読み込み
            NOTLOADED = 2
        End Enum
    End Structure

    '入力補語候補
    Private Class clsInpListInf
        'リスト（名前にまちがいあり。ARrayに変換せよ）
        Friend marList As ArrayList = Nothing
        'リストの grid 内参照行
        Private mfrmList As frmInpList = Nothing
        '列 Index
        Friend mnCol As Integer = -1
        '現在のカーソルの随行上部からの何番目のセルを参照しているか
        Friend mnColAddIndex As Integer
        '検索の根源となる文字列
        Friend mstrCoreText As String = Nothing

        'ソートの際のモード退避用
        Friend menmRestore_SrtDataType As clsPublic.SORTDATATYPE
        ''' <summary>
        ''' These fields save the comparison state from InpList_SetSortMode so that
        ''' InpList_RecoverSortMode can restore it afterwards.
        ''' </summary>
        Friend menmRestore_SrtOrder As clsPublic.SORTORDER

        ''' <summary>
        ''' True when the current build step is driven by Application.Idle; InpListMaking then takes
        ''' 30 entries instead of 100. The next timer tick skips its own step and clears the flag.
        ''' </summary>
        Friend mblnLoadedOnIdle As Boolean
        ''' <summary>
        ''' Set while InpListMaking runs, so InpListCoreStrChanged can wait for a running build and
        ''' InpListSelected can ignore clicks during it.
        ''' </summary>
        Friend mblnInpListMaking_Running As Boolean

        'ロードの完了
        Private mblnListLoadCmplete As Boolean = True

        Friend Property frmList() As frmInpList
            Get
                Return mfrmList
            End Get
            Set(ByVal value As frmInpList)
                mfrmList = value
            End Set
        End Property


        ''' <summary>
        ''' True means no candidate build is pending. It starts True, so InpListMaking does nothing
        ''' until InpListCoreStrChanged sets it to False.
        ''' </summary>
        Friend Property IsListLoaded() As Boolean
            Get
                Return mblnListLoadCmplete
            End Get
            Set(ByVal value As Boolean)
                mblnListLoadCmplete = value
            End Set
        End Property
        Sub New()
            mblnInpListMaking_Running = False
        End Sub
        ''' <summary>
        ''' Empties and drops the candidate list, then closes and disposes the list window.
        ''' ExitInputList calls this when the form goes down.
        ''' </summary>
        Friend Sub Dispose()
            If marList IsNot Nothing Then
                Do While marList.Count > 0
                    Dim strTmp As String = CStr(marList.Item(0))
                    marList.RemoveAt(0)
                    strTmp = Nothing
                Loop
                marList.Clear()
                marList = Nothing
            End If
            If mfrmList IsNot Nothing Then
                mfrmList.Close()
                mfrmList.Dispose()
                mfrmList = Nothing
            End If
        End Sub
    End Class
    ''' <summary>
    ''' Created by InitInputList during Load and released by ExitInputList, so the Activated handler
    ''' and all suggestion callbacks run only while it exists.
    ''' </summary>
    Private mobjListInf As clsInpListInf

    ''' <summary>
    ''' Records whether Shift was down during the last key event in the search box, so that Enter
    ''' searches upward when Shift is held.
    ''' </summary>
    Private mblnTxtSearchShift As Boolean
    '選択中の入力補語候補締め切り
#Region "Windowsのイベント"
#Region "フォームのキー変更等の処理"
    Private Sub frmInput_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim intKey As Short
        '        VB6.ResX - イベントを取り込む方法がうまくいかない
        intKey = Asc(CStr(e.KeyValue))
        If intKey = 9 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Marks tab (9) and NUL (0) characters as handled. Every other character is passed on
    ''' unchanged.
    ''' </summary>
    Private Sub frmInput_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim intKeyASDF As Short
        intKeyASDF = Asc(eventArgs.KeyChar)
        If intKeyASDF = 9 Then
            eventArgs.Handled = True
        End If
        eventArgs.KeyChar = Chr(intKeyASDF)
        If intKeyASDF = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
#End Region
#Region "フォームロード等の処理"
    ''' <summary>
    ''' Runs before any data is read. The grid, menus, toolbars and suggestion state are initialised
    ''' here, while the records themselves are fetched on the first Activated.
    ''' </summary>
    Protected Overridable Sub frmInput_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        'タイトル表示
        Dim sBuffer As String = modKakei.GetTableJPName(modKakei.ObjPublic.TableSectionName(mTblNum), Nothing)
        Me.Text = Me.Text & "（" & sBuffer & "）"

        '設定
        Me.tsTxtSearch.Text = ""
        Me.mnuEditSearchDown.Enabled = False
        Me.mnuEditSearchUp.Enabled = False

        InitUsrFlg()
        InitMenu()
        InitToolBars()
        InitStatusBars()
        InitGradCtls()
        InitInputList()

        '初期設定
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' Fills mCols and mFrCols for table mTblNum. SetUsrFlg reads both arrays, so it must run
        ' after this call.
        modKakei.GetTableDef(mTblNum, mCols, mFrCols)
        SetUsrFlg()
    End Sub

    ''' <summary>
    ''' Only the first activation loads the data and creates the suggestion window. Every later
    ''' activation just refreshes the menu and toolbar state, so the Paste state follows clipboard
    ''' changes made in other windows.
    ''' </summary>
    Protected Overridable Sub frmInput_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If Not mblnFirstLoaded Then
            usrFlg.Redraw = False
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            'DBアクセス
            DBAccess_Get2()


            mblnFirstLoaded = True
            System.Windows.Forms.Cursor.Current = Cursors.Default
            usrFlg.Redraw = True
            '表示サイズ調整
            ChangeFormSize(1)

            ' The list window is shown fully transparent so that it exists before typing starts.
            ' Show activates the new window, so Me.Activate hands focus back to the grid form, and
            ' that activation goes through the Else branch.
            With mobjListInf
                .frmList = New frmInpList
                .frmList.Show()
                .frmList.Opacity = 0
                .frmList.ShadowForm()
                'アクティブにする
                Me.Activate()
            End With
        Else
            SetMenuEnable()
        End If
    End Sub
    Private Sub frmInput_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ChangeFormSize(0)
    End Sub
    ''' <summary>
    ''' Asks whether to save unsaved grid edits. On a failed save or on Cancel the close is stopped,
    ''' and frmSelect.EndFlag is cleared when the close did not come from the user. Otherwise
    ''' EndFlag is set and the close goes ahead.
    ''' </summary>
    Private Sub frmInput_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim iMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        '編集結果が保存されていなければユーザに問い合わせる
        If usrFlg.IsCellsChanged Then
            mobjListInf.frmList.ShadowForm()

            ' The loop repeats only when Yes is chosen while the background load is still running:
            ' the message explains why saving is impossible and the question is asked again.
            Do
                '                VB6.ResX - メッセージボックスの仕様が異なる
                Select Case MessageBox.Show("保存しますか？？", Me.Text & "の終了", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Asterisk)
                    Case System.Windows.Forms.DialogResult.Yes
                        ' Column widths are written to the profile before saving the data, even if
                        ' the save then fails.
                        SaveIni()

                        If Not mPostLoadInf.blnLoadDone Then
                            MessageBox.Show("データの読み込み処理が終わっていないので保存できません。" & vbCrLf & _
                                            "しばらく待ってから保存するか、保存しないで終了して下さい。")
                        Else
                            If SaveInputData() = False Then
                                eventArgs.Cancel = True
                                If eventArgs.CloseReason <> CloseReason.UserClosing Then
                                    frmSelect.EndFlag = False
                                End If
                                Exit Sub
                            End If
                            Exit Do
                        End If
                    Case DialogResult.No
                        ' The changes are given up, so the Close that follows FrmMeUnload does not ask again.
                        usrFlg.IsCellsChanged = False
                        Exit Do
                    Case DialogResult.Cancel
                        Cancel = True
                        eventArgs.Cancel = True
                        If eventArgs.CloseReason <> CloseReason.UserClosing Then
                            frmSelect.EndFlag = False
                        End If
                        Exit Sub
                End Select
            Loop
        End If
        ' Reached after a successful save, after No, or when nothing was changed. eventArgs.Cancel
        ' is cleared even when the caller created the arguments with Cancel set, as FrmMeUnload
        ' does.
        Cancel = False
        frmSelect.EndFlag = True
        eventArgs.Cancel = Cancel
    End Sub
    ''' <summary>
    ''' Stops the timer, removes the Idle and text box handlers and disposes the background image,
    ''' so that no callback runs against a closed form.
    ''' </summary>
    Private Sub frmInput_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '終了作業
        ReleaseResForFormDown()
        ExitToolBars()
    End Sub

    ''' <summary>
    ''' The gradient bitmap is prepared by RedrawGra. Here it is only copied onto the form at the
    ''' origin.
    ''' </summary>
    Private Sub frmInput_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        '背景を描き送る
        If ObjPublic.IsGraMode Then
            e.Graphics.DrawImage(mobjBackGrad.GraduationImage, 0, 0)
        End If
    End Sub
#End Region
#Region "フォームのファイルメニューのイベント処理"
    '== File Menu ==
    Private Sub mnuFileReRead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileReRead.Click
        '再描画
        usrFlg.MaxRow = 0
        '列幅の取得
        modKakei.GetColWidth(CShort(mTblNum), mCols)
        '書式設定
        SetUsrFlg()

        ' Reloads everything from the database and restarts the paged load. It runs after a
        ' setting of MaxRow to 0 cleared the rows and SetUsrFlg rebuilt the columns with the
        ' widths just read.
        DBAccess_Get2()

        ' Refreshes the row count shown in the title once the reload has set MaxRow.
        setGridCnt()
    End Sub
    Private Sub mnuFileSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileSave.Click
        SaveInputData()
    End Sub
    '戻り値：保存ができて終了した場合 True 途中で失敗したか中止された場合は False
    Private Function SaveInputData() As Boolean
        '書き込みモードに
        Me.Enabled = False
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor '砂時計

        usrFlg.Redraw = False
        ' A save needs every page in the grid, because DBAccess_Put2_SaveMain deletes table rows
        ' whose keys do not appear in the grid.
        If Not mPostLoadInf.blnLoadDone Then
            SetStatusBarMsg("データの読み込み処理が終わっていないため保存処理がキャンセルされました。")
            SaveInputData = False
        Else
            '書き込み
            SaveInputData = DBAccess_Put2()
        End If

        usrFlg.Redraw = True
        usrFlg.Refresh()

        '待機モードに
        System.Windows.Forms.Cursor.Current = Cursors.Default '砂時計
        ' The form is re-enabled on both paths, so a refused save leaves the window usable.
        Me.Enabled = True

    End Function
    Private Sub mnuFileClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileClose.Click
        Me.Close()
    End Sub
#End Region
#Region "フォームの編集メニューのイベント処理"
    '== 編集 ==
    Private Sub mnuEditRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditRedo.Click
        usrFlg.Redo()
    End Sub
    Private Sub mnuEditUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditUndo.Click
        usrFlg.Undo()
    End Sub
    Private Sub mnuEditClear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEditClear.Click
        usrFlg.EditClear()
    End Sub
    Private Sub mnuEditCopy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEditCopy.Click
        usrFlg.EditCopy()
    End Sub
    Private Sub mnuEditCut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEditCut.Click
        usrFlg.EditCut()
    End Sub
    Private Sub mnuEditPaste_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEditPaste.Click
        usrFlg.EditPaste()
    End Sub
    Private Sub mnuEditSelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditSelAll.Click
        Me.usrFlg.EditSelAll()
    End Sub
    ''' <summary>
    ''' Only moves focus into the toolbar search box; the search itself runs from the Up and Down
    ''' commands.
    ''' </summary>
    Private Sub mnuEditSearch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEditSearch.Click
        If Not mPostLoadInf.blnLoadDone Then
            SetStatusBarMsg("データ読み込み処理中は検索はできません。")
            Exit Sub
        End If
        tsTxtSearch.TextBox.Focus()

    End Sub
    Private Sub mnuEditSearchDown_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEditSearchDown.Click
        ' Searches forward from the current cell for the box text. The matching menu item is
        ' disabled while the box is empty.
        MoveNextWord(True, tsTxtSearch.Text)
    End Sub
    Private Sub mnuEditSearchUp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEditSearchUp.Click
        MoveNextWord(False, tsTxtSearch.Text)
    End Sub
    ''' <summary>
    ''' Sorts the grid by the current column. The direction depends on the column's present order: a
    ''' column already non-increasing is sorted with DOWN, any other with UP.
    ''' </summary>
    Private Sub mnuEditSort_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEditSort.Click
        Dim enmDType As modProfile.enmDataType

        If Not mPostLoadInf.blnLoadDone Then
            SetStatusBarMsg("データ読み込み処理中はソートできません。")
            Exit Sub
        End If

        '待機モードに
        Me.Enabled = False
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor '砂時計
        usrFlg.Redraw = False

        'ソートするフィールドの判断
        Dim nCol As Short
        ' Finds the data type of the current grid column. For a lookup key column it takes
        ' eFrColDataType, the type of the joined value, instead of the key's own type.
        With usrFlg
            Dim nTCol As Integer
            nTCol = .Col
            For nCol = 1 To UBound(mCols)
                If mCols(nCol).ipointx = nTCol Then
                    If IsHaveFrKey(mCols(nCol)) Then
                        enmDType = mCols(nCol).eFrColDataType
                    Else
                        enmDType = mCols(nCol).eDataType
                    End If
                    Exit For
                End If
            Next

            ' If no main column matched, the current column is a lookup text column, which exists
            ' only in mFrCols.
            If nCol > UBound(mCols) Then
                For nCol = 1 To UBound(mFrCols)
                    If mFrCols(nCol).ipointx = nTCol Then
                        enmDType = mFrCols(nCol).eFrColDataType
                        Exit For
                    End If
                Next
            End If

            ' Acts as the default direction when neither state test below passes.
            menmSrtOrder = clsPublic.SORTORDER.UP

            ' Pass 0 succeeds when each adjacent pair is equal or descending, and pass 1 when each
            ' pair is equal or ascending. For 5,3,3 pass 0 runs to the end and gives DOWN; for
            ' 1,2,3 pass 0 stops at row 0 and pass 1 gives UP.
            Dim nState As Short '上昇順になっているか降順になっているか調べる 0:無し 1:上昇 2:降順
            For nState = 0 To 1
                Dim mRow As Integer
                For mRow = 0 To .MaxRow - 2
                    Dim nRTn As Short
                    nRTn = 0
                    'ソート対象の 2 行間のデータを比較
                    Dim vntData, vntDataNext As Object
                    vntData = .FieldObj(mRow, nTCol)
                    vntDataNext = .FieldObj(mRow, nTCol)
                    Dim strBuffCore, strBuffNext As String
                    If enmDType = modProfile.enmDataType.eText Then
                        strBuffCore = .Field(mRow, nTCol)
                        strBuffNext = .Field(mRow + 1, nTCol)
                        nRTn = StrComp(strBuffCore, strBuffNext, CompareMethod.Text)
                    Else
                        strBuffCore = .Field(mRow, nTCol)
                        strBuffNext = .Field(mRow + 1, nTCol)
                        Dim nTCnt As Integer
                        Dim nTNextCnt As Integer
                        ' A non-numeric cell in a numeric column counts as -1, so for example ""
                        ' placed between 0 and 4 counts as smaller than both.
                        If IsNumeric(strBuffCore) Then
                            nTCnt = CInt(strBuffCore)
                        Else
                            nTCnt = -1
                        End If
                        If IsNumeric(strBuffNext) Then
                            nTNextCnt = CInt(strBuffNext)
                        Else
                            nTNextCnt = -1
                        End If
                        If nTCnt = nTNextCnt Then
                            nRTn = 0
                        ElseIf nTCnt < nTNextCnt Then
                            nRTn = -1
                        Else
                            nRTn = 1
                        End If
                    End If
                    ' Continue For skips to the next row pair while the pair matches the direction
                    ' under test; any other unequal pair ends this pass early.
                    If nRTn <> 0 Then

                        Select Case nState
                            Case 0
                                If nRTn = 1 Then
                                    Continue For
                                End If
                            Case 1
                                If nRTn = -1 Then
                                    Continue For
                                End If
                        End Select
                        Exit For
                    End If
                Next mRow
                ' The pass succeeded only if the row loop ran to its end, leaving mRow at MaxRow -
                ' 1. With a single row mRow stays 0 and no pass counts, so the order stays UP.
                If Not (mRow = 0) And mRow = .MaxRow - 1 Then
                    Select Case nState
                        Case 0
                            menmSrtOrder = clsPublic.SORTORDER.DOWN
                            Exit For
                        Case 1
                            menmSrtOrder = clsPublic.SORTORDER.UP
                            Exit For
                    End Select
                End If
            Next nState

            ' STR or INT tells RetObjDiff, which the grid uses for sorting, how to compare this
            ' column's values.
            If enmDType = modProfile.enmDataType.eText Then
                menmSrtDataType = clsPublic.SORTDATATYPE.STR
            Else
                menmSrtDataType = clsPublic.SORTDATATYPE.INT
            End If

            ' Sorts with the direction and type just set; the grid compares values through
            ' RetObjDiff, which InitUsrFlg registered.
            .SortOn(nTCol)
        End With

        '待機モードに
        System.Windows.Forms.Cursor.Current = Cursors.Default '砂時計
        usrFlg.Redraw = True
        usrFlg.Refresh()
        Me.Enabled = True
    End Sub
#End Region
#Region "フォームの行追加メニューのイベント処理"
    ''' <summary>
    ''' Inserts the number of rows the user types. An empty answer, which InputBox also gives on
    ''' Cancel, does nothing.
    ''' </summary>
    Private Sub mnuEditAddRowNum_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEditAddRowNum.Click
        'How many number row want to be added???

        Dim AddNum As Integer
        Dim sAddNum As String
        sAddNum = InputBox("挿入する行数を指定して下さい", "挿入行の指定")
        If sAddNum = "" Then
            Exit Sub
        End If
        ' Zero passes this test and is handed to the grid; only negative numbers and non-numbers
        ' produce the status message.
        If Integer.TryParse(sAddNum, AddNum) Then
            If AddNum >= 0 Then
                usrFlg.RowAddWithNumFromMenu(AddNum)
                setGridCnt()
            Else
                SetStatusBarMsg("行の挿入エラー：0 以上の数字を指定してください。")
            End If
        Else
            SetStatusBarMsg("行の挿入エラー：数字を指定してください。")
        End If
        sAddNum = Nothing

    End Sub
    ''' <summary>
    ''' Only reveals the row toolbar and focuses its count box; the rows are appended by
    ''' tsbtnRowAdd_Click.
    ''' </summary>
    Private Sub mnuEditAddRowLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditAddRowLast.Click
        If Not Me.tosEditRow.Visible Then
            Me.tosEditRow.Visible = True
        End If
        tstxtRowAddNum.Focus()
    End Sub
    Private Sub mnuEditDelRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditDelRow.Click
        Me.usrFlg.EditRowDelete()
    End Sub
    Private Sub mnuEditRowJump_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditRowJump.Click
        Dim Num As Integer
        Dim sNum As String

        sNum = InputBox("ジャンプ先の行を指定して下さい", "ジャンプする行の指定")
        If sNum = "" Then
            Exit Sub
        End If

        If Integer.TryParse(sNum, Num) Then
            ' Accepts 1 to MaxRow; for example, with 250 rows, 300 is refused and the status line
            ' names the range 1 to 250.
            If Num >= 1 And Num <= usrFlg.MaxRow Then
                usrFlg.TopRow = Num
            Else
                SetStatusBarMsg("行のジャンプ先エラー：1 以上 " & usrFlg.MaxRow.ToString & "の数字を指定してください。")
            End If
        Else
            SetStatusBarMsg("行のジャンプ先エラー：1 以上 " & usrFlg.MaxRow.ToString & "の数字を指定してください。")
        End If
    End Sub
#End Region
#Region "フォームのツールバー上のイベント処理"
    ''' <summary>
    ''' The toolbar buttons reuse the menu handlers, so each action lives in one place.
    ''' </summary>
    Private Sub tsbtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnSave.Click
        mnuFileSave_Click(mnuFileSave, New System.EventArgs)
    End Sub
    Private Sub tsbtnReload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnReload.Click
        mnuFileReRead_Click(mnuFileSave, New System.EventArgs)
    End Sub

#Region "検索用テキストボックス"
    ''' <summary>
    ''' This handler and the KeyUp handler below are attached by hand in InitToolBars to the inner
    ''' TextBox and removed again in ExitToolBars.
    ''' </summary>
    Private Sub tsTxtSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        mblnTxtSearchShift = e.Shift
    End Sub
    ''' <summary>
    ''' Enter searches downward, and Shift+Enter searches upward.
    ''' </summary>
    Private Sub tsTxtSearch_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        mblnTxtSearchShift = e.Shift

        Select Case e.KeyCode
            Case Keys.Enter
                If Not mblnTxtSearchShift Then
                    tsbtnSeekDown_Click(Nothing, Nothing)
                Else
                    tsbtnSeekUp_Click(Nothing, Nothing)
                End If
                e.Handled = True
        End Select
    End Sub
    Private Sub tsTxtSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsTxtSearch.TextChanged
        ' Load disables search navigation until there is text to search for (F3, Shift+F3).
        mnuEditSearchDown.Enabled = (tsTxtSearch.Text <> "")
        mnuEditSearchUp.Enabled = (tsTxtSearch.Text <> "")
    End Sub
    Private Sub tsbtnSeekUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnSeekUp.Click
        mnuEditSearchUp_Click(Nothing, Nothing)
    End Sub
    Private Sub tsbtnSeekDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnSeekDown.Click
        mnuEditSearchDown_Click(Nothing, Nothing)
    End Sub
#End Region
#Region "行追加編集テキストボックス"
    ''' <summary>
    ''' Appends the number of rows in the count box, which InitToolBars fills with 10, at the end of
    ''' the grid.
    ''' </summary>
    Private Sub tsbtnRowAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnRowAdd.Click
        Dim Num As Integer
        If Integer.TryParse(tstxtRowAddNum.Text, Num) Then
            If Num >= 0 Then
                usrFlg.RowAddLastWithNum(Num)
                setGridCnt()
            Else
                SetStatusBarMsg("行の追加エラー：0 以上の数字を指定してください。")
            End If
        Else
            SetStatusBarMsg("行の追加エラー：数字を指定してください。")
        End If
    End Sub
    ''' <summary>
    ''' &amp;HD is the carriage return that Enter produces, so pressing Enter in the count box
    ''' appends the rows.
    ''' </summary>
    Private Sub tstxtRowAddNum_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tstxtRowAddNum.KeyPress
        Dim c As Integer = AscW(e.KeyChar)
        Select Case c
            Case &HD
                tsbtnRowAdd_Click(Nothing, Nothing)
                e.Handled = True
        End Select
    End Sub
    Private Sub tsbtnRowDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnRowDel.Click
        mnuEditDelRow_Click(Nothing, Nothing)
    End Sub
#End Region
    'タスク処理
    Private Sub timPostLoad_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timTask.Tick
        ' Skips this tick while the previous one is still inside LoadPage or InpListMaking.
        If mPostLoadInf.blnLock Then
            Exit Sub
        Else
            mPostLoadInf.blnLock = True
        End If

        ' Page loading comes first; candidate building in the ElseIf branch starts only after
        ' every page is loaded.
        If Not mPostLoadInf.blnLoadDone Then
            LoadPage()
            If mPostLoadInf.blnLoadDone Then
                timTask.Enabled = False
                SetStatusBarMsg("読み込みが完了しました！")
            End If
            '終わってなくて入力補語一覧を構成中なら
        ElseIf Not mobjListInf.IsListLoaded Then
            '入力補語リストの更新
            If Not mobjListInf.mblnLoadedOnIdle Then
                ' Builds up to 100 candidates per tick, because the flag shows that no Idle pass
                ' ran since the last tick.
                InpListMaking()
                If mobjListInf.IsListLoaded Then
                    timTask.Enabled = False
                End If
            End If
            ' Cleared on each pass, so the timer and Application.Idle take turns building the
            ' list.
            mobjListInf.mblnLoadedOnIdle = False
        Else
            ' Nothing is left to do, so the timer stops until InpListCoreStrChanged starts it
            ' again.
            timTask.Enabled = False
        End If

        ' The lock is released only when the tick runs to its end.
        mPostLoadInf.blnLock = False
    End Sub
#Region "ツールバーの編集項目のイベント"
    Private Sub tsbtnEditCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnEditCut.Click
        mnuEditCut_Click(Nothing, Nothing)
    End Sub

    Private Sub tsbtnEditCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnEditCopy.Click
        mnuEditCopy_Click(Nothing, Nothing)
    End Sub

    Private Sub tsbtnEditPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnEditPaste.Click
        mnuEditPaste_Click(Nothing, Nothing)
    End Sub
    Private Sub tsbtnEditUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnEditUndo.Click
        mnuEditUndo_Click(Nothing, Nothing)
    End Sub

    Private Sub tsbtnEditRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnEditRedo.Click
        mnuEditRedo_Click(Nothing, Nothing)
    End Sub
#End Region

#End Region
#End Region

#Region "データベースアクセス"
    '== データベースアクセス ==
    Protected Overridable Sub DBAccess_Get2()
        SetStatusBarMsg("メインテーブルから読み込んでいます・・・")
        ' The main key column orders both the record set and the paging, so rows reach the grid in
        ' key order.
        Dim mMainkeyCol As Integer = DBAccess_GetMainKeyColNo()
        Dim sSQL As String
        sSQL = DBAccess_Get2MakeSql()

        'データレコードの取得
        Dim clsObj As clsDBRecord
        ' RetObjDiff is handed to the record set as its comparer, so the comparison state must
        ' describe the sort column before the record set is sorted.
        clsObj = New clsDBRecord(ObjDBAccess, AddressOf Me.RetObjDiff)

        mPostLoadInf.objDBRec = clsObj

        'メインキーでソート
        With clsObj
            ' SortUfg with blnSortExecute False only sets the comparison state to the main key's
            ' type and ascending order; the grid itself is not sorted.
            .SetSortCol(mCols(mMainkeyCol).sFieldName)
            SortUfg(mMainkeyCol, mCols(mMainkeyCol).eDataType, False, False)

            '全データ読み込み
            .GetRecordSet_free(sSQL)
            .MoveFirst()
        End With

        ' Paging starts here; LoadPage sets this flag to True once every page is LOADED.
        mPostLoadInf.blnLoadDone = False

        Dim nPageMaxNo, nPageNo As Integer

        ' GetPage(RowCount) plus one gives the number of pages. For 2500 rows that is 3 pages
        ' (0-999, 1000-1999, 2000-2499); for exactly 2000 rows page 2 is empty and is marked
        ' LOADED on its first pass.
        nPageMaxNo = GetPage(clsObj.RowCount)

        ReDim mPostLoadInf.nPageInf(nPageMaxNo)

        For nPageNo = 0 To mPostLoadInf.nPageInf.Length - 1
            mPostLoadInf.nPageInf(nPageNo) = typPostLoadInf.PAGE_STATE.NOTLOADED
        Next

        ' The grid is sized for every record at once, so pages can be filled in any order and
        ' unloaded rows stay blank.
        usrFlg.MaxRow = clsObj.RowCount

        'できたら最初だけ１０００表示
        '一端移動させないと、最後に読み込まれる
        clsObj.MoveFirst()
        ' Page 0 is filled synchronously so the first screen has data before the timer takes over.
        LoadPage(0)

        SetStatusBarMsg("他テーブルから入力補語データを読み込んでいます…")
        '入力データの取得
        DBAccess_GetFrKeys(1)

        'データ読み込み終了！
        usrFlg.IsCellsChanged = False

        ' Tables of fewer than 1000 rows fit in page 0 and finish here, so no delegates or timer
        ' are needed.
        If mPostLoadInf.blnLoadDone Then
            SetStatusBarMsg("主キーでソートしています…")

            SetStatusBarMsg("読み込みが完了しました！")
        Else
            ' While pages are missing, the grid asks these callbacks before editing, fetching or
            ' changing rows. LoadPage removes all three once loading completes.
            usrFlg.Set_delegateRowCanEdit(AddressOf Me.IsRowCanEdit)
            usrFlg.Set_delegateDemandData(AddressOf Me.IsDataLoaded)
            usrFlg.Set_delegateDatasLoadChanged(AddressOf Me.IsRowsPostLoaded)

            ' The lock is cleared before the timer starts so that the first tick is not skipped.
            mPostLoadInf.blnLock = False
            timTask.Enabled = True

        End If

    End Sub
    ''' <summary>
    ''' Builds SELECT * over the main table, with one LEFT OUTER JOIN per lookup column, flagged
    ''' blInputPlus or not. Each join is wrapped in parentheses around everything before it. With lookups A
    ''' and B: "SELECT * FROM  (  ( Main) LEFT OUTER JOIN A ON Main.x = A.k) LEFT OUTER JOIN B ON
    ''' Main.y = B.k". Main rows with a null or unmatched key are kept.
    ''' </summary>
    Private Function DBAccess_Get2MakeSql() As String
        '外部キーのテーブルを結合したSQLの作成
        Dim sSQL As String
        Dim sTables As String
        Dim strSBuff As System.Text.StringBuilder

        Dim sName As String

        '変数の初期化
        sName = ObjPublic.TableSectionName(mTblNum)
        strSBuff = New System.Text.StringBuilder()
        sTables = ""

        '外部キーフィールドへの参照は全てこのループで行っている
        Dim fNum As Integer
        For fNum = 1 To mFrCols.Length - 1
            Dim ColNum As Integer
            ColNum = mFrCols(fNum).iFrColNumber
            sTables = " ( " & sTables
            With mCols(ColNum)
                strSBuff.Append(") LEFT OUTER JOIN ")
                strSBuff.Append(.sFrTableName)
                strSBuff.Append(" ON ")
                strSBuff.Append(sName)
                strSBuff.Append(".")
                strSBuff.Append(.sFieldName)
                strSBuff.Append(" = ")
                strSBuff.Append(.sFrTableName)
                strSBuff.Append(".")
                strSBuff.Append(.sFrTableKey)
            End With
        Next

        'データレコードの取得準備
        sSQL = "SELECT * FROM " & sTables & sName & strSBuff.ToString

        ' The joined SELECT * returns the main fields and each lookup's fields in one record, and
        ' LoadPage reads both from it.
        strSBuff = Nothing
        Return sSQL
    End Function
    'DBへアクセス
    'DB から テーブル(key field) を作成し入力サポート情報に写し込む
    '  引数 TNum ：入力フィールドの se技術用可出力フィールドテーブル番号
    Protected Sub DBAccess_GetFrKeys(ByVal iMode As Short)
        ' Fills the grid's suggestion lists from the lookup tables. One UNION ALL query first
        ' counts the rows of the main table (TableNumber 0) and the distinct values of each
        ' suggesting lookup column (TableNumber i); a second pass then copies the sorted distinct
        ' values into the grid.
        Dim KeyRec, CntRec As clsDBRecord
        Dim vntData As String
        Dim Cnt, CntD As Integer

        Dim i As Integer
        Dim vntTable As String

        Dim sBuffer As String

        Dim nColCount As Integer

        Dim RtnBl As Boolean


        '初期設定
        usrFlg.InputClear()

        ' Reserves one suggestion slot per grid column: main columns, lookup text columns and the
        ' extra flag column.
        usrFlg.InputColsNum = UBound(mCols) + UBound(mFrCols) + 1

        CntRec = New clsDBRecord(ObjDBAccess, AddressOf Me.RetObjDiff)

        CntD = 0


        'データ数の取得
        sBuffer = "Select all Count(*) as Count , 0 as TableNumber From " & ObjPublic.TableSectionName(mTblNum)
        ' Only lookup columns with blInputPlus get a count row; the others are switched off
        ' further down.
        For i = 1 To UBound(mFrCols)
            Dim FrColBufNum As Integer
            FrColBufNum = i
            If mFrCols(FrColBufNum).blInputPlus Then

                With mCols(mFrCols(FrColBufNum).iFrColNumber)
                    sBuffer = sBuffer & " union all select all Count(*) as Count , " & CStr(i) & " as TableNumber  from " & _
                        "(SELECT DISTINCT " & .sFrTableField & " FROM " & .sFrTableName & " ) "
                End With
            End If
        Next
        ' The rows are sorted by TableNumber, but each lookup below still rescans from the first
        ' row to find its own count.
        CntRec.GetRecordSet_free(sBuffer)
        CntRec.Sort("TableNumber")

        CntRec.MoveFirst()
        With CntRec
            Do Until .EOF
                If CInt(.Field("TableNumber", -1)) = 0 Then
                    Exit Do
                End If
                .MoveNext()
            Loop
            If .EOF Then
                If Not mobjListInf.frmList Is Nothing Then
                    mobjListInf.frmList.ShadowForm()
                End If
                MsgBox("メインテーブルの数が見つからない！！")
            End If

            ' The main table count is only read here; CntD is overwritten by the lookup counts
            ' below.
            CntD = CInt(.Field("Count", -1))
        End With

        '外部キー表ごとのデータ数の取得
        For i = 1 To UBound(mFrCols)
            ' For example, 12 distinct values for lookup 1 and 30 for lookup 2 give column limits
            ' of 12 and 30 and a total of 42.
            If mFrCols(i).blInputPlus Then

                With CntRec
                    .MoveFirst()
                    Do Until .EOF
                        If CInt(.Field("TableNumber", -1)) = i Then
                            Exit Do
                        End If
                        .MoveNext()
                    Loop
                    If .EOF Then
                        If Not mobjListInf.frmList Is Nothing Then
                            mobjListInf.frmList.ShadowForm()
                        End If

                        MsgBox("テーブルの数が見つからない！！")
                    End If

                    CntD = CInt(.Field("Count", -1))
                    nColCount = nColCount + CntD

                    '全データ数の取得

                    usrFlg.InputColMax(mFrCols(i).ipointx) = CntD
                    ' InputSW 1 turns suggestions on for this grid column, 0 turns them off. A lookup
                    ' table without rows has no words to suggest.
                    usrFlg.InputSW(mFrCols(i).ipointx) = IIf(CntD > 0, 1, 0)
                End With
            Else
                ' Lookup columns without blInputPlus get no suggestions and no reserved space.
                usrFlg.InputColMax(mFrCols(i).ipointx) = 0
                usrFlg.InputSW(mFrCols(i).ipointx) = 0
            End If
        Next i
        CntRec.CloseRecordSet()

        'データ数の変換
        usrFlg.InputMax = nColCount + 1

        ' Builds the grid's index over the sizes set above, so it must follow the InputColMax and
        ' InputMax settings and precede any InputCol writes.
        usrFlg.InputIndexMake()

        '終わったら、列にデータを移す
        '外部キー表から一覧作成
        RtnBl = False
        ' Second pass: each suggesting lookup's values are read in value order and copied into the
        ' grid's list for its text column.
        For i = 1 To UBound(mFrCols)
            If mFrCols(i).blInputPlus Then

                '主キー順に出力する
                'さぁ。同じフィールドが続く場合を・・・
                Dim FrColBufNum As Integer
                FrColBufNum = mFrCols(i).iFrColNumber
                'SQL文の作成
                sBuffer = "SELECT " & mCols(FrColBufNum).sFrTableField & " , " & _
                        mCols(FrColBufNum).sFrTableKey & " FROM " & _
                        mCols(FrColBufNum).sFrTableName & _
                        " ORDER BY " & mCols(FrColBufNum).sFrTableField
                'ソートを指定
                With mCols(FrColBufNum)
                    ' Sets the comparison state to the lookup value's type with the descending
                    ' flag, without sorting the grid, before the record set is sorted by that
                    ' field.
                    SortUfg(.ipointx, .eFrColDataType, True, False)
                End With

                '結果レコードの作成

                CntRec.GetRecordSet_free(sBuffer)
                ' Grouping equal values together is what lets the loop below drop duplicates by
                ' comparing each value only with the previous one.
                CntRec.Sort(mCols(FrColBufNum).sFrTableField)

                vntTable = Nothing

                With CntRec
                    If CntRec.RowCount <> 0 Then

                        'レコードセットを開始にする
                        CntRec.MoveFirst()

                        'Cnt : グリッドへの書く行目
                        Cnt = 1
                        ' Cnt is the 1-based slot in the column's suggestion list where the next
                        ' distinct value goes.
                        CntD = 0
                        '初回だけレコードが０んの場合でも switch を作動させるための処置
                        If .EOF Then
                            RtnBl = True
                        End If

                        'データレコードに行数が無くなるまで繰り返し
                        Do Until .EOF

                            vntData = .Field(mCols(FrColBufNum).sFrTableField, -1)
                            ' Values are normalised to the column's data type, with nulls turned
                            ' into an empty string, so that the text comparison below treats equal
                            ' values alike.
                            vntData = CStr(GetVntToEDataType(vntData, mCols(FrColBufNum).eFrColDataType, enmNULLSETTYPE.ZEROSTR))

                            ' Adjacent duplicates are skipped; for example, the sorted values A,
                            ' A, B fill slots 1 and 2 only.
                            If vntData <> vntTable Then
                                usrFlg.InputCol(mFrCols(i).ipointx, Cnt) = vntData

                                vntTable = vntData
                                Cnt = Cnt + 1
                            End If

                            'レコードセットを次に移動
                            .MoveNext()

                            If (Cnt And 0) Then
                                System.Windows.Forms.Application.DoEvents()
                            End If
                        Loop
                    End If
                    .CloseRecordSet()
                End With
            Else
                '入力フラグを０に
                usrFlg.InputSW(mCols(i).ipointx) = 0
            End If
        Next

        '入力状態の初期化

        usrFlg.SortInputDatas()

    End Sub
    '返り値：正常に更新できて true できなかった場合 false
    Private Function DBAccess_Put2() As Boolean
        ' Runs the save in a fixed order: drop empty rows, assign blank main keys, validate, trim,
        ' then write lookups and the main table in one transaction. Any refusal returns False
        ' before the database is touched.
        Dim nChkRtn As Integer


        '空の行の削除
        DBAccess_put_DelEmpRow()

        '上書き記録準備
        '自動採番用情報収集ストラクチャー
        '配列：New 時の配列の大きさに注意（自動採番用の初期配列数を０にする必要がある）
        If Not MakeAutoNumberInf() Then
            If Not mobjListInf.frmList Is Nothing Then
                mobjListInf.frmList.ShadowForm()
            End If

            ' MakeAutoNumberInf returns False only when the highest main key already equals
            ' Int32.MaxValue while some rows still lack a key.
            MsgBox("使用可能なキーの限界を超えています。キー番号を全て振り直して下さい。", MsgBoxStyle.OkOnly)
            Return False
        End If


        '自動採番クリア
        SetClrAutoNumber()

        ' The keys numbered above are already in the grid at this point, so the checks see the
        ' final main key values.
        SetStatusBarMsg("入力されたデータが正しいかチェックしています…")
        nChkRtn = CInt(InputCheck())
        ' InputCheck returns its code as a string: 0 means valid and -1 means an empty grid; both
        ' go on to be saved.
        If nChkRtn <> 0 And nChkRtn <> -1 Then
            If Not mobjListInf.frmList Is Nothing Then
                mobjListInf.frmList.ShadowForm()
            End If
            Select Case nChkRtn
                Case 1
                    MsgBox("このフィールドは重複が禁止されています", MsgBoxStyle.OkOnly)
                Case 2
                    MsgBox("このフィールドは空白が禁止されています", MsgBoxStyle.OkOnly)
                Case 3
                    MsgBox("このフィールドは文字型のデータが禁止されています", MsgBoxStyle.OkOnly)
                Case 4
                    MsgBox("保存できる文字の長さを超えました", MsgBoxStyle.OkOnly)
                Case 5
                    ' InputCheck itself returns only 0 to 4 and -1; other codes come from
                    ' InputCheckAddMode, which returns 0 in this class.
                    MessageBox.Show("主キーがデータベース内の最大値以下です。データベース上の最大値より大きい値を指定して下さい。")
            End Select
            Return False
        End If
        '不要なスペースを削除する
        TrimAll()

        'データベースへの登録はトランザクションに置き換え

        With usrFlg
            ' The grid is disabled so that no edits arrive while its cells are rewritten with
            ' lookup keys and written out.
            Dim nTrnCol As Integer
            .Enabled = False

            '開始！

            nTrnCol = ObjDBAccess.BeginTrans()

            SetStatusBarMsg("外部テーブルへの追加を実行中…")

            ' Runs before the main table is written because it puts the lookup keys, including new
            ' ones, into the grid's hidden key columns, which DBAccess_Put2_SaveMain then writes.
            DBAccess_Put2_AddFrKey(nTrnCol)

            SetStatusBarMsg("メインテーブルの更新処理を実行中…")
            ' Both writes share the transaction number from BeginTrans, so CommitTrans applies
            ' them together.
            DBAccess_Put2_SaveMain(nTrnCol)


            'オーケー。んよが終わり・・・
            ObjDBAccess.CommitTrans(nTrnCol)

            SetStatusBarMsg("全データの再読み込み中…")
            ' Reloading replaces the grid with the committed rows, so newly assigned keys and
            ' lookup values are shown.
            mnuFileReRead_Click(mnuFileReRead, New System.EventArgs)
            .Enabled = True
        End With

        SetStatusBarMsg("保存処理が終わりました！")
        Return True

    End Function
    '外部テーブルに無い値を追加し、メインテーブル側のキー列に外部テーブルのキーを書き込む
    Private Function DBAccess_Put2_AddFrKey(ByVal nTransNo As Integer) As Boolean
        ' For each lookup column, merges the grid's text values, sorted ascending, with the lookup
        ' table read in value order. A match writes the existing key into the grid's key column; a
        ' value missing from the table is added with an unused key.
        Dim blnRtn As Boolean
        Dim FrRec As clsDBRecord
        Dim KeyRec As clsDBRecord
        FrRec = New clsDBRecord(ObjDBAccess, AddressOf Me.RetObjDiff)
        KeyRec = New clsDBRecord(ObjDBAccess, AddressOf Me.RetObjDiff)

        Dim lngKey, lngNewKey As Long
        Dim nFrCol, nRow As Integer
        Dim vntTable As Object
        Dim colMain, colFr As typRecordDataType
        Dim nDiff As Integer
        Dim vntData As Object

        ' Each lookup column gets its own pass with a freshly opened pair of record sets, and both
        ' are closed at the end of the pass.
        For nFrCol = 1 To mFrCols.Length - 1
            colFr = mFrCols(nFrCol)
            colMain = mCols(colFr.iFrColNumber)

            '値の順に並べた外部テーブル
            With FrRec
                ' FrRec is the table in value order and drives the merge.
                .JoinTrans(ObjDBAccess, nTransNo)
                .SetSortCol(colMain.sFrTableField)
                SortUfg(-1, colMain.eFrColDataType, False, False)
                .GetRecordSet(colMain.sFrTableName)
                .MoveFirst()
            End With

            'キーの順に並べた外部テーブル
            With KeyRec
                ' KeyRec is the same table in key order; DBAccess_Put2_AddFrKey_GetNextIndex walks
                ' it to find unused key numbers.
                .JoinTrans(ObjDBAccess, nTransNo)
                .SetSortCol(colMain.sFrTableKey)
                SortUfg(-1, colMain.eDataType, False, False)
                .GetRecordSet(colMain.sFrTableName)
                .MoveFirst()
            End With

            ' This call does sort the grid (the last argument is True), so equal text values sit
            ' next to each other in the same order as FrRec.
            SortUfg(colFr.ipointx, colFr.eFrColDataType, False, True)
            menmSrtDataType = GetSortTypeFromenmDataType(colFr.eFrColDataType)
            menmSrtOrder = clsPublic.SORTORDER.UP

            nRow = 0
            ' For an empty lookup table the merge loop below is skipped, and every non-empty row
            ' goes straight to the append branch.
            If Not FrRec.EOF Then
                vntTable = FrRec.Field(colMain.sFrTableField, -1)
                lngKey = CLng(FrRec.Field(colMain.sFrTableKey, -1))
            Else
                vntTable = DBNull.Value
                lngKey = 1
            End If
            ' Key searches start from 1, so the lowest unused key of at least 1 is tried first.
            lngNewKey = 1

            ' Walks the grid rows once; nRow only moves forward, so each row is handled once.
            Do While nRow <= usrFlg.MaxRow - 1
                vntData = usrFlg.FieldObj(nRow, colFr.ipointx)
                ' An empty text cell clears the row's key, so a main row without a lookup value
                ' stores null.
                If IsObjectNull(vntData) Then
                    usrFlg.FieldObj(nRow, colMain.ipointx) = DBNull.Value
                    nRow = nRow + 1
                Else
                    ' A standard sorted merge: the grid value is compared with the current table
                    ' value, and the table side advances while it is smaller.
                    Do While Not FrRec.EOF
                        nDiff = RetObjDiff(vntData, vntTable)
                        Select Case nDiff
                            ' The grid value sorts before the current table value, so the table
                            ' does not contain it; it is added to both record sets under a new
                            ' key.
                            Case -1
                                '外部テーブルに無い値なので追加
                                lngNewKey = DBAccess_Put2_AddFrKey_GetNextIndex(KeyRec, colMain.sFrTableKey, lngNewKey)
                                lngKey = lngNewKey
                                With FrRec
                                    .AddNew(-1)
                                    .Field(colMain.sFrTableKey, -1) = lngKey
                                    .Field(colMain.sFrTableField, -1) = vntData
                                    .RowUpDate(-1)
                                End With
                                With KeyRec
                                    .AddNew(-1)
                                    .Field(colMain.sFrTableKey, -1) = lngKey
                                    .RowUpDate(-1)
                                End With
                                usrFlg.FieldObj(nRow, colMain.ipointx) = lngKey
                                vntTable = vntData
                                Exit Do
                            ' The value already exists, so the row takes that table row's key.
                            ' Later rows with the same value also match here.
                            Case 0
                                usrFlg.FieldObj(nRow, colMain.ipointx) = lngKey
                                Exit Do
                            ' The table value is smaller than the grid value, so the table
                            ' advances and the same row is compared again.
                            Case 1
                                FrRec.MoveNext()
                                If Not FrRec.EOF Then
                                    vntTable = FrRec.Field(colMain.sFrTableField, -1)
                                    lngKey = CLng(FrRec.Field(colMain.sFrTableKey, -1))
                                End If
                        End Select
                    Loop

                    ' The table is used up, so each remaining value is new. Consecutive equal
                    ' values share one new key; for example, the rows X, X, Y get two keys.
                    If FrRec.EOF Then
                        '残りの行は全て追加
                        vntTable = Nothing
                        Do While nRow < usrFlg.MaxRow
                            vntData = usrFlg.FieldObj(nRow, colFr.ipointx)
                            If vntData Is Nothing OrElse IsObjectNull(vntData) Then
                                usrFlg.FieldObj(nRow, colMain.ipointx) = Nothing
                                nRow = nRow + 1
                            Else
                                If vntData <> vntTable Then
                                    lngNewKey = DBAccess_Put2_AddFrKey_GetNextIndex(KeyRec, colMain.sFrTableKey, lngNewKey)
                                    With FrRec
                                        .AddNew(-1)
                                        .Field(colMain.sFrTableKey, -1) = lngNewKey
                                        .Field(colMain.sFrTableField, -1) = vntData
                                        .RowUpDate(-1)
                                    End With
                                    With KeyRec
                                        .AddNew(-1)
                                        .Field(colMain.sFrTableKey, -1) = lngNewKey
                                        .Field(colMain.sFrTableField, -1) = vntData
                                        .RowUpDate(-1)
                                    End With
                                    vntTable = vntData
                                End If
                                usrFlg.FieldObj(nRow, colMain.ipointx) = lngNewKey
                                nRow = nRow + 1
                            End If
                        Loop
                        Exit Do
                    End If
                    ' Reached after a match or an insert inside the merge, moving to the next grid
                    ' row.
                    nRow = nRow + 1
                End If
            Loop

            ' Writes the rows added through FrRec; the rows added through KeyRec are discarded by
            ' BatchUpdateCancel.
            FrRec.BatchUpdate()
            KeyRec.BatchUpdateCancel()
            FrRec.CloseRecordSet()
            KeyRec.CloseRecordSet()
        Next

        FrRec = Nothing
        KeyRec = Nothing
        Return blnRtn
    End Function
    '外部テーブルで使われていない次のキー番号を求める
    Private Function DBAccess_Put2_AddFrKey_GetNextIndex(ByRef objRec As clsDBRecord, ByVal strColName As String, ByVal lngKeyNum As Long) As Long
        ' Walks objRec in ascending key order from its current position and returns the first
        ' number not taken. For keys 1, 3, 4 and a start of 1, 1 is taken, so 2 is tried next and
        ' returned, since 2 < 3. At EOF the start plus one is returned; for example, 5 gives 6.
        Dim lngNum As Long = lngKeyNum

        ' Stops before the increment below could overflow Long.
        If lngNum = Long.MaxValue Then
            Throw New Exception("プログラムエラー：外部テーブルキーのインデックス値が最大値を超えました。")
        End If

        ' Each taken key moves the candidate past that key, so a run such as 1, 2, 3 pushes the
        ' candidate to 4.
        If Not objRec.EOF Then
            Do While Not objRec.EOF
                Dim lngRecNum As Long = CLng(objRec.Field(strColName, -1))
                If lngNum < lngRecNum Then
                    Return lngNum
                End If
                lngNum = lngRecNum + 1
                objRec.MoveNext()
            Loop
        Else
            lngNum = lngNum + 1
        End If

        Return lngNum
    End Function
    'データベースキー操作 (クラスに)
    '  発生事象
    '    データ数が減っていた場合は全てのデータ添削し DB に書き戻す
    '    データが増えていた場合に新しく出てきたデータが不足していた場合
    '    DB 操作で 「新規レコード作成」機能を追加し DB からのデータを添削できるようにする

    Protected Overridable Function DBAccess_Put2_SaveMain(ByVal nTransNo As Integer) As Integer
        ' Merges the grid, sorted by the main key, with the main table read in main key order
        ' inside the transaction: equal keys update, a grid key missing from the table is added,
        ' and a table key missing from the grid is deleted.
        Dim i, Cnt As Integer
        Dim strMainKeyName As String
        Dim vntMainData0 As Object

        Dim vntData As Object

        Dim AllDataRS As clsDBRecord


        '全データの更新準備
        i = DBAccess2_Put2_GetMainKeyNum()  'DBAccess2_Put2_GetMAinKeyName」の返り値は0の可能性がある（引数が０～でないため）
        ' i can be 0 here because DBAccess2_Put2_GetMainKeyNum scans from index 0.
        strMainKeyName = mCols(i).sFieldName
        AllDataRS = New clsDBRecord(ObjDBAccess, AddressOf Me.RetObjDiff)

        With AllDataRS
            '主キー順にする
            .JoinTrans(ObjDBAccess, nTransNo)
            .SetSortCol(strMainKeyName)
            ' Sets the comparison state to the key's type and ascending order for the record set,
            ' without sorting the grid.
            SortUfg(-1, mCols(i).eDataType, False, False)

            '全データ読み出し
            .GetRecordSet(ObjPublic.TableSectionName(mTblNum))

            .MoveFirst()

        End With

        With usrFlg
            ' With the default final argument, SortUfg sorts the grid by the main key, which the
            ' merge relies on.
            SortUfg(mCols(i).ipointx, mCols(i).eDataType)
            menmSrtDataType = GetSortTypeFromenmDataType(mCols(i).eDataType)
            menmSrtOrder = clsPublic.SORTORDER.UP

            Cnt = 0

            'ブックマークを移動する必要も無く、カレントマットでよい
            Do While Cnt < usrFlg.MaxRow
                ' Cnt advances only when a grid row has been written; a deletion compares the same
                ' row again with the next table row.
                vntData = .FieldObj(Cnt, mCols(i).ipointx)
                If Not AllDataRS.EOF Then
                    vntMainData0 = AllDataRS.Field(strMainKeyName, -1)
                    ' For example, grid key 3 against table key 2 is positive, so table row 2 is
                    ' deleted; grid key 3 against table key 4 is negative, so 3 is added.
                    Select Case RetObjDiff(vntData, vntMainData0)
                        Case 0
                            '修正
                            DBAccess_Put2_SaveMain_update(Cnt, AllDataRS)
                            Cnt = Cnt + 1
                        Case Is < 0
                            'キーの順番が逆転してるとき
                            DBAccess_Put2_SaveMain_Add(Cnt, AllDataRS)
                            Cnt = Cnt + 1
                        ' Neither this branch nor the trailing loop moves the record set after
                        ' Delete, so both depend on Delete moving it forward.
                        Case Is > 0
                            '抜けてるキーがある時
                            '今まであったデータを削除
                            With AllDataRS
                                .Delete(-1)
                            End With
                    End Select
                Else
                    '追加
                    DBAccess_Put2_SaveMain_Add(Cnt, AllDataRS)
                    Cnt = Cnt + 1
                End If

            Loop
            ' Table rows left after the last grid row have keys the grid no longer holds, so they
            ' are deleted.
            With AllDataRS
                If Not .EOF Then
                    Do Until .EOF
                        '残りは削除
                        .Delete(-1)
                    Loop
                End If
            End With

            ' The record set collects all updates, inserts and deletes and writes them here in one
            ' batch; the caller's commit makes them final.
            AllDataRS.BatchUpdate()

            AllDataRS.CloseRecordSet()
            AllDataRS = Nothing

        End With

    End Function
    ''' <summary>
    ''' Copies every main column of one grid row into the current record and moves to the next
    ''' record, ready for the next comparison in DBAccess_Put2_SaveMain.
    ''' </summary>
    Private Sub DBAccess_Put2_SaveMain_update(ByVal nRow As Integer, ByVal objRec As clsDBRecord)
        Dim nCol As Integer
        Dim vntData As Object
        Dim mCols_x As modKakei.typRecordDataType
        With objRec
            .RowEdit(-1)
            For nCol = 1 To mCols.Length - 1
                mCols_x = mCols(nCol)
                vntData = usrFlg.FieldObj(nRow, mCols_x.ipointx)
                ' Both Nothing and an empty string are stored as DBNull, so blank cells become
                ' nulls in the table.
                If vntData Is Nothing Then
                    vntData = DBNull.Value
                ElseIf IsObjString(vntData) Then
                    If vntData = "" Then
                        vntData = DBNull.Value
                    End If
                End If
                .Field(mCols_x.sFieldName, -1) = vntData
            Next
            .RowUpDate(-1)
            .MoveNext()
        End With
    End Sub
    ''' <summary>
    ''' Same copy as the update routine, but the values go into a new record started by AddNew.
    ''' </summary>
    Protected Sub DBAccess_Put2_SaveMain_Add(ByVal nRow As Integer, ByVal objRec As clsDBRecord)
        Dim nCol As Integer
        Dim vntData As Object
        Dim mCols_x As modKakei.typRecordDataType
        With objRec
            .AddNew(-1)
            .RowEdit(-1)
            For nCol = 1 To mCols.Length - 1
                mCols_x = mCols(nCol)
                vntData = usrFlg.FieldObj(nRow, mCols_x.ipointx)
                If vntData Is Nothing Then
                    vntData = DBNull.Value
                ElseIf IsObjString(vntData) Then
                    If vntData = "" Then
                        vntData = DBNull.Value
                    End If
                End If
                .Field(mCols_x.sFieldName, -1) = vntData
            Next
            .RowUpDate(-1)
            .MoveNext()
        End With
    End Sub
    ''' <summary>
    ''' Returns the first mCols index with blMainKey, scanning from 0; DBAccess_GetMainKeyColNo
    ''' below scans from 1.
    ''' </summary>
    Protected Function DBAccess2_Put2_GetMainKeyNum() As Integer
        For DBAccess2_Put2_GetMainKeyNum = 0 To mCols.Length
            If mCols(DBAccess2_Put2_GetMainKeyNum).blMainKey Then
                Exit Function
            End If
        Next
    End Function
    Protected Function DBAccess_GetMainKeyColNo() As Integer
        For DBAccess_GetMainKeyColNo = 1 To mCols.Length
            If mCols(DBAccess_GetMainKeyColNo).blMainKey Then
                Exit Function
            End If
        Next
    End Function

#End Region

    '入力データのチェック
    'v1.1.4308
    Private Function InputCheck() As String
        ' Validates the grid in a fixed order: uniqueness, blanks and number format, then text
        ' length, then InputCheckAddMode. It stops at the first failure, colours the failing cell
        ' red, scrolls to it and returns the code as a string.
        Dim sflg As Boolean
        Dim bIsNum As Boolean
        Dim eff As Short
        Dim csn1, csn2 As String

        InputCheck = CStr(0)

        Dim TmpCol1 As Short
        With usrFlg
            ' Earlier red marks are cleared, so only the current failure is shown.
            If .MaxCol > 0 And .MaxRow > 0 Then
                .ColorReset()
            End If
        End With

        ' An empty grid returns -1, which DBAccess_Put2 treats like success.
        If usrFlg.MaxRow = 0 Then
            usrFlg.Redraw = True
            InputCheck = CStr(-1)
            Exit Function

        End If

        'チェックする際は shorting が必要な場合もあるため updateへの登録後に行う
        'チェック右側 null check 内部テーブル
        For TmpCol1 = 1 To UBound(mCols)
            With mCols(TmpCol1)
                ' Uniqueness is tested by sorting the column and comparing neighbours, because
                ' duplicates end up next to each other; lookup key columns are checked through
                ' their text columns below.
                If .blUnique And Not IsHaveFrKey(mCols(TmpCol1)) Then
                    '重複無し
                    'データ型が数値か否かを判断
                    bIsNum = IsEnmTypeNum(mCols(TmpCol1).eDataType)

                    SortUfg(mCols(TmpCol1).ipointx, mCols(TmpCol1).eDataType, , True)

                    With usrFlg
                        For eff = 0 To CShort(.MaxRow - 2)
                            csn1 = .Field(CInt(eff), mCols(TmpCol1).ipointx)
                            csn2 = .Field(eff + 1, mCols(TmpCol1).ipointx)

                            '整数型の primar key で 0 があったら ローソクを入れるとか・・・
                            If mCols(TmpCol1).blMainKey And (csn1 = "" Or csn2 = "") And bIsNum Then
                                ' Blank cells of a numeric main key are replaced by two different
                                ' strings so that they never count as duplicates of each other.
                                csn1 = "a"
                                csn2 = "b"
                            End If

                            ' The comparison is on the cell text, so, for example, two cells
                            ' showing "10" fail with code 1 and both are marked red.
                            If csn1 = csn2 Then
                                .ColorSet(mCols(TmpCol1).ipointx, eff, System.Drawing.Color.Red)
                                .ColorSet(mCols(TmpCol1).ipointx, eff + 1, System.Drawing.Color.Red)
                                usrFlg.Redraw = True
                                .TopRow = eff
                                .TopCol = mCols(TmpCol1).ipointx
                                .CellDeSelect()
                                InputCheck = CStr(1)
                                Exit Function
                            End If

                        Next
                    End With
                End If
            End With
        Next

        '重複チェック 左側 内部
        With usrFlg
            For TmpCol1 = 1 To UBound(mFrCols)
                With mCols(mFrCols(TmpCol1).iFrColNumber)
                    ' The blUnique flag of the lookup's main column decides whether its text
                    ' column must be unique.
                    If .blUnique Then
                        '重複なし

                        SortUfg(mFrCols(TmpCol1).ipointx, .eFrColDataType, , True)

                        With usrFlg
                            For eff = 0 To CShort(.MaxRow - 2)
                                csn1 = .Field(eff, mFrCols(TmpCol1).ipointx)
                                csn2 = .Field(eff + 1, mFrCols(TmpCol1).ipointx)

                                If csn1 = csn2 Then
                                    .ColorSet(mFrCols(TmpCol1).ipointx, eff, System.Drawing.Color.Red)
                                    .ColorSet(mFrCols(TmpCol1).ipointx, eff + 1, System.Drawing.Color.Red)
                                    usrFlg.Redraw = True
                                    .TopRow = CInt(eff)
                                    .TopCol = mFrCols(TmpCol1).ipointx
                                    .CellDeSelect()
                                    InputCheck = CStr(1)
                                    Exit Function
                                End If
                            Next
                        End With
                    End If
                End With
            Next TmpCol1



            '空白チェック 右側
            For TmpCol1 = 1 To UBound(mCols)
                With mCols(TmpCol1)
                    ' Blank and number-format checks cover only main columns whose sFrTableName
                    ' equals strINI_KEYS(28).
                    If .sFrTableName = strINI_KEYS(28) Then
                        With usrFlg
                            For eff = 0 To CShort(.MaxRow - 1)
                                csn1 = .Field(CInt(eff), mCols(TmpCol1).ipointx)
                                If Not mCols(TmpCol1).blNullPermmit Then
                                    ' A blank main key is allowed here, since rows without one
                                    ' were numbered earlier in the save.
                                    If (csn1 = "" Or IsObjectNull(csn1)) And Not mCols(TmpCol1).blMainKey Then
                                        .ColorSet(mCols(TmpCol1).ipointx, CInt(eff), System.Drawing.Color.Red)
                                        usrFlg.Redraw = True
                                        .TopRow = CInt(eff)
                                        .TopCol = mCols(TmpCol1).ipointx
                                        .CellDeSelect()
                                        InputCheck = CStr(2)
                                        Exit Function
                                    End If
                                End If

                                csn1 = .Field(CInt(eff), mCols(TmpCol1).ipointx)
                                sflg = True

                                ' Non-blank cells in numeric columns must pass IsNumeric; for
                                ' example, "12a" fails with code 3, while an empty cell passes
                                ' this test.
                                If IsEnmTypeNum(mCols(TmpCol1).eDataType) And csn1 <> "" Then
                                    sflg = IsNumeric(csn1)
                                End If
                                If Not sflg Then
                                    .ColorSet(mCols(TmpCol1).ipointx, CInt(eff), System.Drawing.Color.Red)
                                    usrFlg.Redraw = True
                                    .TopRow = CInt(eff)
                                    .TopCol = mCols(TmpCol1).ipointx
                                    .CellDeSelect()
                                    InputCheck = CStr(3)
                                    Exit Function
                                End If
                            Next
                        End With

                    End If
                End With
            Next

            Dim nTCols As Integer
            '空白チェック 左側
            For TmpCol1 = 1 To UBound(mFrCols)
                nTCols = mFrCols(TmpCol1).iFrColNumber
                ' Text columns of lookups are checked row by row against the null permission of
                ' the lookup's main column.
                For eff = 0 To CShort(.MaxRow - 1)
                    csn1 = .Field(eff, mFrCols(TmpCol1).ipointx)
                    If Not mCols(nTCols).blNullPermmit Then
                        If (csn1 = "" Or IsObjectNull(csn1)) Then
                            .ColorSet(mFrCols(TmpCol1).ipointx, CInt(eff), System.Drawing.Color.Red)
                            usrFlg.Redraw = True
                            .TopRow = CInt(eff)
                            .TopCol = mFrCols(TmpCol1).ipointx
                            .CellDeSelect()
                            InputCheck = CStr(2)
                            Exit Function
                        End If
                    End If
                    csn1 = .Field(CInt(eff), mFrCols(TmpCol1).ipointx)
                    sflg = True
                    If IsEnmTypeNum(mFrCols(TmpCol1).eFrColDataType) And csn1 <> "" Then
                        sflg = IsNumeric(csn1)
                    End If
                    If Not sflg Then
                        .ColorSet(mFrCols(TmpCol1).ipointx, CInt(eff), System.Drawing.Color.Red)
                        usrFlg.Redraw = True
                        .TopRow = CInt(eff)
                        .TopCol = mFrCols(TmpCol1).ipointx
                        .CellDeSelect()
                        InputCheck = CStr(3)
                        Exit Function
                    End If
                Next
            Next

            '文字型の最大長さをチェック
            For TmpCol1 = 1 To UBound(mCols)
                If Not IsHaveFrKey(mCols(TmpCol1)) Then
                    Dim TCol1 As Short
                    TCol1 = TmpCol1
                    If mCols(TCol1).eDataType = modProfile.enmDataType.eText Then
                        For eff = 0 To CShort(.MaxRow - 1)
                            csn1 = .Field(CInt(eff), mCols(TmpCol1).ipointx)
                            ' The length is measured in UTF-16 bytes, two per character here, so
                            ' "あいう" counts as 6 and fails a limit of 4.
                            If System.Text.Encoding.Unicode.GetByteCount(csn1) > mCols(TCol1).iChkInputTxtLen Then
                                .ColorSet(mCols(TCol1).ipointx, CInt(eff), System.Drawing.Color.Red)
                                usrFlg.Redraw = True
                                .TopRow = CInt(eff)
                                .TopCol = mCols(TCol1).ipointx
                                .CellDeSelect()
                                InputCheck = CStr(4)
                                Exit Function
                            End If
                        Next eff
                    End If
                End If
            Next TmpCol1
            For TmpCol1 = 1 To UBound(mFrCols)
                Dim TCol1 As Short
                Dim nTCnt As Integer
                TCol1 = mFrCols(TmpCol1).iFrColNumber
                ' Lookup text columns are length-checked only when a limit greater than 0 is set,
                ' and null cells count as 0 bytes.
                If mCols(TCol1).eFrColDataType = modProfile.enmDataType.eText And mCols(TCol1).iChkInputTxtLen > 0 Then
                    For eff = 0 To CShort(.MaxRow - 1)
                        csn1 = .Field(CInt(eff), mFrCols(TmpCol1).ipointx)
                        If IsObjectNull(csn1) Then
                            nTCnt = 0
                        Else
                            nTCnt = System.Text.Encoding.Unicode.GetByteCount(csn1)
                        End If
                        If nTCnt > mCols(TCol1).iChkInputTxtLen Then
                            .ColorSet(mFrCols(TmpCol1).ipointx, CInt(eff), System.Drawing.Color.Red)
                            usrFlg.Redraw = True
                            .TopRow = CInt(eff)
                            .TopCol = mFrCols(TmpCol1).ipointx
                            .CellDeSelect()
                            InputCheck = CStr(4)
                            Exit Function
                        End If
                    Next eff
                End If
            Next TmpCol1
            ' All built-in checks passed, so the result of the overridable extra check decides.
            InputCheck = CStr(InputCheckAddMode())

        End With

    End Function
    ''' <summary>
    ''' The base class adds no extra rule; a non-zero value is reported by DBAccess_Put2 as a
    ''' failure.
    ''' </summary>
    Protected Overridable Function InputCheckAddMode() As Integer
        Return 0
    End Function


    '自動採番
    Private Function MakeAutoNumberInf() As Boolean
        ' Plans key numbers for grid rows whose numeric main key is blank: each such row, in grid
        ' order, takes the next number above the highest key present. Returns False only when the
        ' highest key is already Int32.MaxValue.
        Dim clm, ck_inx As Short
        Dim lngMaxKeyNum0, lngMaxKeyNum1 As Integer
        Dim bllngI As Integer
        Dim Bf As Object

        '実際の計算
        MakeAutoNumberInf = False

        '基本エラー
        ReDim mAutoNumInf(0)
        ' The one-entry array with lngRow -1 is the shape that SetClrAutoNumber treats as nothing
        ' to number.
        mAutoNumInf(0).lngRow = -1

        '一番最初のキーを調べる
        For ck_inx = 1 To UBound(mCols)
            If mCols(ck_inx).blMainKey Then
                Exit For
            End If
        Next ck_inx
        ' Without a main key, or below with a non-numeric one, the sentinel stays and True is
        ' returned.
        If ck_inx > UBound(mCols) Then
            MakeAutoNumberInf = True ' チェックできない
            Exit Function
        End If

        If Not IsEnmTypeNum(mCols(ck_inx).eDataType) Then
            MakeAutoNumberInf = True
            Exit Function
        End If

        With usrFlg


            bllngI = 0
            clm = CShort(mCols(ck_inx).ipointx)

            'メインデータの最後の番号と番号の無い行数を取得する
            MakeAutoNumberInf_GetMaxNumber(lngMaxKeyNum1, lngMaxKeyNum0)

            ' If every row has a key, the sentinel array stays and nothing is numbered.
            If lngMaxKeyNum0 = 0 Then
                MakeAutoNumberInf = True '全てに数値が入っており
                Exit Function
            End If

            ' One entry per blank row, so the loop below fills every slot exactly once.
            ReDim mAutoNumInf(lngMaxKeyNum0 - 1)

            ' The return value is still False here, so DBAccess_Put2 reports that the key limit
            ' has been reached.
            If lngMaxKeyNum1 = 2147483647 Then
                '限界です
                Exit Function
            End If

            ' For example, keys 5, blank, 2, blank give a maximum of 5, so row 1 gets 6 and row 3
            ' gets 7.
            lngMaxKeyNum1 = lngMaxKeyNum1 + 1


            bllngI = 0
            lngMaxKeyNum0 = 0
            Do While bllngI < .MaxRow

                Bf = .FieldObj(bllngI, clm)
                If IsObjectNull(Bf) Then
                    '空文字列ならば数字を入れるべくして作られた構造体
                    mAutoNumInf(lngMaxKeyNum0).lngRow = bllngI
                    mAutoNumInf(lngMaxKeyNum0).lngKeyNum = lngMaxKeyNum1
                    lngMaxKeyNum0 = lngMaxKeyNum0 + 1
                    lngMaxKeyNum1 = lngMaxKeyNum1 + 1
                End If
                bllngI = bllngI + 1

            Loop
        End With
        MakeAutoNumberInf = True
    End Function
    ''' <summary>
    ''' Scans the main key column once, counting null cells and taking the largest numeric value.
    ''' Non-numeric text is neither counted nor used, and with no numbers the maximum stays 0.
    ''' </summary>
    Protected Overridable Sub MakeAutoNumberInf_GetMaxNumber(ByRef lngLastNum As Long, ByRef lngAutoNumRows As Long)
        'メインデータの最後の番号を取得する
        Dim nmainkeycol As Integer
        Dim nmainkey As Long
        nmainkeycol = mCols(DBAccess_GetMainKeyColNo()).ipointx

        With usrFlg
            lngAutoNumRows = 0
            lngLastNum = 0
            Do While nmainkey < .MaxRow
                Dim vntBuf As Object
                vntBuf = .FieldObj(CInt(nmainkey), nmainkeycol)
                If IsObjectNull(vntBuf) Then
                    lngAutoNumRows = lngAutoNumRows + 1
                Else
                    ' CInt conversion means a key value outside the Integer range cannot be read
                    ' here.
                    If IsNumeric(vntBuf) Then
                        Dim nNum As Long
                        nNum = CInt(vntBuf)
                        If nNum > lngLastNum Then
                            lngLastNum = nNum
                        End If
                    End If
                End If
                nmainkey = nmainkey + 1
            Loop
        End With
    End Sub
    ''' <summary>
    ''' Writes the planned numbers from mAutoNumInf into the main key cells; with blnClear set it
    ''' writes Nothing instead.
    ''' </summary>
    Private Sub SetClrAutoNumber(Optional ByVal blnClear As Boolean = False)
        '採番する行が無い場合は入れない
        If UBound(mAutoNumInf) = 0 Then
            ' The -1 sentinel from MakeAutoNumberInf means there are no blank keys to fill.
            If mAutoNumInf(0).lngRow = -1 Then
                Exit Sub
            End If
        End If

        With usrFlg

            Dim clm, mainkey As Short
            Dim nIdx As Integer
            Dim vntData As Object

            mainkey = -1
            For clm = 1 To UBound(mCols)
                If mCols(clm).blMainKey Then
                    mainkey = CShort(mCols(clm).ipointx)
                    Exit For
                End If
            Next clm
            If mainkey = -1 Then
                'メインキーの設定が無いとき
                Exit Sub
            End If

            ' Each entry names its own row, so rows keep their positions and only their key cells
            ' change.
            For nIdx = 0 To UBound(mAutoNumInf)
                If blnClear Then
                    vntData = Nothing
                Else
                    vntData = CObj(mAutoNumInf(nIdx).lngKeyNum)
                End If

                '記録
                .FieldObj(mAutoNumInf(nIdx).lngRow, mainkey) = vntData
            Next nIdx

        End With

    End Sub

    '書式設定
    Protected Sub SetUsrFlg()
        'ヘッダー情報の設定
        Dim blViewable As Boolean
        Dim nCNum As Short

        Dim bfF As Boolean

        Dim nMainCNum As Short

        nMainCNum = UBound(mCols)
        ' This first MaxCol value is replaced at once below; the final count is the main columns,
        ' the lookup text columns and one extra flag column.
        usrFlg.MaxCol = nMainCNum

        'コンボボックス等の設定
        Dim nFrCNum As Short
        nFrCNum = 0
        nFrCNum = UBound(mFrCols)
        nFrCNum = nFrCNum + 1

        usrFlg.MaxCol = nMainCNum + nFrCNum
        ' Leaves only the header row; data rows are added later by DBAccess_Get2.
        usrFlg.MaxRow = 1

        'メモ欄変更の為に下のラインの書き込みを中止
        usrFlg.FixedCols = 0
        usrFlg.FixedRows = 1

        bfF = False
        ' A main column is visible only if it is marked Visible and is not a lookup key; lookup
        ' keys are shown through their text columns.
        For nCNum = 1 To nMainCNum
            If bfF Then
                blViewable = True
            Else
                If mCols(nCNum).Visible And Not IsHaveFrKey(mCols(nCNum)) Then
                    blViewable = True
                Else
                    blViewable = False
                End If
            End If
            usrFlg.ColVisible(mCols(nCNum).ipointx) = blViewable
            usrFlg.ColWidth(mCols(nCNum).ipointx) = mCols(nCNum).CellWidth
            usrFlg.ColHeaderText(mCols(nCNum).ipointx) = mCols(nCNum).sJPName

            SetColType(mCols(nCNum).ipointx, mCols(nCNum).eDataType, usrFlg)

        Next nCNum

        ' Lookup text columns take their width and header from the main column they belong to, and
        ' the type of the joined field.
        For nCNum = nMainCNum + 1 To nMainCNum + nFrCNum - 1
            If Not bfF Then
                usrFlg.ColWidth(mFrCols(nCNum - nMainCNum).ipointx) = mCols(mFrCols(nCNum - nMainCNum).iFrColNumber).CellWidth
            Else
                usrFlg.ColWidth(mFrCols(nCNum - nMainCNum).ipointx) = mCols(mFrCols(nCNum - nMainCNum).iFrColNumber).CellWidth
            End If
            usrFlg.ColHeaderText(mFrCols(nCNum - nMainCNum).ipointx) = mCols(mFrCols(nCNum - nMainCNum).iFrColNumber).sJPName

            SetColType(mFrCols(nCNum - nMainCNum).ipointx, mCols(mFrCols(nCNum - nMainCNum).iFrColNumber).eFrColDataType, usrFlg)

        Next nCNum
        ' The last grid column is hidden and carries the header text 修正フラグ. For example, with
        ' UBound(mCols) = 5 and UBound(mFrCols) = 2, MaxCol is 8 and this is column 7.
        usrFlg.ColVisible(nMainCNum - 1 + nFrCNum) = False
        usrFlg.Field(0, nMainCNum - 1 + nFrCNum) = "修正フラグ"

    End Sub
#Region "フォームサイズ変更等の処理"
    ''' <summary>
    ''' Fits the grid between the toolbars and the status bar, with a 15-pixel left margin, and
    ''' clamps negative sizes to 0. It then updates the title count and redraws the background for
    ''' the new size.
    ''' </summary>
    Private Sub ChangeFormSize(ByRef i As Short)
        Dim niInTopLine, njFile As Integer

        If tosFile.Visible Then
            niInTopLine = tosFile.Top + tosFile.Height + tosEditSearch.Height
        Else
            niInTopLine = 0
        End If

        'データベース表の設定
        usrFlg.Top = tosFile.Height + tosFile.Top + tosEditSearch.Height
        usrFlg.Left = 15
        ' The height leaves 20 pixels below the top line plus the status bar height plus 3 and the
        ' menu height.
        njFile = Me.Height - (niInTopLine + 20) - (stsMsg.Height + 3) - MainMenu1.Height
        If njFile < 0 Then
            njFile = 0
        End If
        usrFlg.Height = njFile
        njFile = Me.Width - (usrFlg.Left * 2) - 10
        If njFile < 0 Then
            njFile = 0
        End If
        usrFlg.Width = njFile


        setGridCnt()

        RedrawGra()
    End Sub
#End Region
    ''' <summary>
    ''' Returns MaxRow minus the header rows, or 0 when the grid has no rows and the joined row-1
    ''' text of every column is empty.
    ''' </summary>
    Private Function NowRecordNumOnGrid() As Short
        '現在出力中レコードの行数を求める
        Dim TmpCol As Integer
        Dim vntData As String

        If usrFlg.MaxRow = 0 Then
            Dim strRow As String = ""
            For TmpCol = 1 To UBound(mCols)
                If mCols(TmpCol).sFieldName = strINI_KEYS(28) Then
                    vntData = usrFlg.Field(1, mCols(TmpCol).ipointx)
                Else
                    vntData = usrFlg.Field(1, mCols(TmpCol).iFrColNumber)
                End If
                strRow = strRow & vntData
            Next
            If strRow = "" Then Return 0
        End If

        Return CShort(usrFlg.MaxRow - usrFlg.FixedRows)

    End Function

    '一般関数

    '//コントロールパネルから選択時のセル内容設定//

    '== ツールバーのボタン ==
    Public Sub FrmMeUnload(ByRef Cancel As Short, ByRef iMode As Short)
        ' Lets other forms run the same close dialog without a real close. Cancel starts True in
        ' the new arguments, and frmInput_FormClosing overwrites it.
        Me.frmInput_FormClosing(Me, New System.Windows.Forms.FormClosingEventArgs(iMode, True))
    End Sub

    ''' <summary>
    ''' Searches the record set for vntValue in sColumn, first backward from the current row and
    ''' then forward from the start, leaving the record set on the match. A message box appears when
    ''' nothing matches.
    ''' </summary>
    Private Sub SearchNextCurret(ByRef cls_DBRec_in As clsDBRecord, ByVal sColumn As String, ByVal vntValue As Object)
        Dim Forf As Boolean

        With cls_DBRec_in

            Forf = False


            Forf = False

            Do Until .BOF Or Forf
                If .Field(sColumn, -1) = vntValue Then
                    Forf = True
                Else
                    .MovePrevious()
                End If
            Loop

            ' The backward pass may stop at BOF, so the record set moves one step forward before
            ' the forward pass begins.
            If Not Forf Then
                If .BOF Then
                    .MoveNext()
                End If
                Do Until .EOF Or Forf
                    If .Field(sColumn, -1) = vntValue Then
                        Forf = True
                    Else
                        .MoveNext()
                    End If
                Loop
            End If

            '見つからない場合
            If Not Forf Then
                If Not mobjListInf.frmList Is Nothing Then
                    mobjListInf.frmList.ShadowForm()
                End If

                MsgBox("追加したばっかなのに見つからない！！", MsgBoxStyle.OkOnly)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Rewrites the title suffix with the current row count. If MaxRow throws
    ''' InvalidActiveXStateException, the count shows as 0.
    ''' </summary>
    Private Sub setGridCnt()
        Dim vntBuf As String
        Dim ncnt As Integer
        Dim nVnt As String

        vntBuf = Me.Text
        nVnt = "0"
        Try
            nVnt = CStr(usrFlg.MaxRow)
        Catch ae As System.Windows.Forms.AxHost.InvalidActiveXStateException
            ae = Nothing
        Finally
        End Try

        ' Any earlier suffix is cut off first, so repeated calls replace the count instead of
        ' adding another one.
        ncnt = InStr(vntBuf, "　　現在の件数：")
        If ncnt Then
            vntBuf = Microsoft.VisualBasic.Left(vntBuf, ncnt - 1)
        End If

        Me.Text = vntBuf & "　　現在の件数：" & nVnt
    End Sub


    ''' <summary>
    ''' Looks for strKey, case-sensitively, in the visible cells, reading row by row from the cell
    ''' after the current one in the chosen direction. It stops at the grid's start or end without
    ''' wrapping, and scrolls so that a match off screen lands near the middle.
    ''' </summary>
    Private Sub MoveNextWord(ByVal blnDown As Boolean, ByVal strKey As String)

        Activate()

        'セルを探す。
        Dim FlgFileFindIn As Boolean
        Dim nRowPerPage As Short
        Dim dataRowi, dataColi As Integer
        Dim Col0, Row0, FixRiw, FixCol, MaxRowv, MaxColv As Integer
        Dim nInclement As Integer
        Dim strData As String

        With usrFlg

            Col0 = .Col
            Row0 = .Row
            ' The row limit is 0, not FixedRows, so row 0 is searched as well.
            FixRiw = 0
            FixCol = .FixedCols
            MaxRowv = .MaxRow
            MaxColv = .MaxCol

            dataColi = Col0
            dataRowi = Row0
            FlgFileFindIn = False

            If blnDown Then
                nInclement = 1
            Else
                nInclement = -1
            End If

            ' Each step moves one column; leaving the column range wraps to the far column of the
            ' next or previous row.
            Do While (dataRowi >= FixRiw - 1 And dataRowi < MaxRowv) And (dataColi >= FixCol - 1 And dataColi < MaxColv)
                'それぞれのマスを次にすすめて・・・
                dataColi = dataColi + nInclement
                If Not blnDown Then
                    If dataColi < FixCol Then
                        dataColi = MaxColv - 1
                        dataRowi = dataRowi - 1
                        If dataRowi < FixRiw Then
                            Exit Do
                        End If
                    End If
                Else
                    If dataColi >= MaxColv Then
                        dataColi = FixCol
                        dataRowi = dataRowi + 1
                        If dataRowi >= MaxRowv Then
                            Exit Do '見つからなかった場合
                        End If
                    End If
                End If

                ' Hidden columns, such as lookup keys and the flag column, are skipped.
                If .ColVisible(dataColi) Then
                    strData = .Field(dataRowi, dataColi)
                    If InStr(strData, strKey, CompareMethod.Binary) > 0 Then
                        FlgFileFindIn = True
                        Exit Do
                    End If
                End If
            Loop
            strData = ""
            If Not FlgFileFindIn Then
                strData = "検索の結果見つかりませんんでした：" & strKey
            Else
                strData = ""
            End If
            SetStatusBarMsg(strData)

            If FlgFileFindIn Then
                '画面内かの確認・・・
                nRowPerPage = CShort((.Height - (.Height Mod .RowHeight(0))) / .RowHeight(0))
                Dim intQuo As Integer

                nRowPerPage = CShort(nRowPerPage - 2)

                ' A row already strictly between TopRow and TopRow plus the page size is left
                ' where it is.
                If (.TopRow + nRowPerPage > dataRowi And .TopRow < dataRowi) Then
                    '画面に入っている時は何もしない

                Else
                    '画面に入っていない時の処理
                    intQuo = CInt(dataRowi - (nRowPerPage / 2))
                    ' For example, a match at row 100 with 18 rows per page sets TopRow to 91,
                    ' clamped to between 0 and MaxRow - 1.
                    If intQuo >= .MaxRow Then
                        intQuo = .MaxRow - 1
                    ElseIf intQuo < 0 Then
                        intQuo = 0
                    End If
                    .TopRow = intQuo
                End If

                .Row = dataRowi
                .Col = dataColi
            End If
        End With

    End Sub
    ''' <summary>
    ''' Replaces each cell with Trim_CutLBigOnly's result, writing only the cells that change, so
    ''' untouched cells keep their values.
    ''' </summary>
    Private Sub TrimAll()
        Dim rowOki, colOki As Integer
        Dim str0, str1 As String

        With usrFlg
            For rowOki = 0 To CInt(.MaxRow - 1)
                For colOki = CInt(.FixedCols) To CInt(.MaxCol - 1)
                    str0 = .Field(rowOki, colOki)
                    str1 = Trim_CutLBigOnly(str0)
                    If str0 <> str1 Then
                        .Field(rowOki, colOki) = str1
                    End If
                Next
            Next
        End With

    End Sub


    ''' <summary>
    ''' Connects the grid to this form: RetObjDiff becomes the grid's sort and suggestion comparer,
    ''' and the grid reports width, IME, row count, undo and redo state and suggestion events
    ''' through these methods.
    ''' </summary>
    Protected Sub InitUsrFlg()
        usrFlg.Set_DelegateColChanged = New NewFlg.usrFlg.dlgdef_dgvColumnWidthChanged(AddressOf UsrFlg_ColumnWidthChanged)

        '//UsrFlgのソート用//
        usrFlg.SortCmpFunc = New NewFlg.usrFlg.dlgdef_CmpObj(AddressOf RetObjDiff)

        '//IMEの開け閉めを通知するデリゲート登録//
        usrFlg.Set_delegateImeChanged(AddressOf dgtImeChanged)

        ' Any change in the row count made inside the grid updates the title count.
        usrFlg.Set_delegateRowCntChanged(AddressOf setGridCnt)
        '== undo, redo  ステータスバー関係 ==
        usrFlg.Set_DelegateGetUndoStatus(AddressOf SetUndoStatus)
        usrFlg.Set_DelegateGetRedoStatus(AddressOf SetRedoStatus)
        ' These four callbacks drive the suggestion list: a new prefix, a chosen candidate, and
        ' saving and restoring the comparison state around text comparisons.
        usrFlg.Set_DelegateInpList_CoreStrChanged(AddressOf InpListCoreStrChanged)
        usrFlg.Set_DelegateInpList_Selected(AddressOf InpListSelected)
        usrFlg.Set_DelegateInpList_SetStrCompMode(AddressOf InpList_SetSortMode)
        usrFlg.Set_DelegateInpList_RecoverStrCompMode(AddressOf InpList_RecoverSortMode)
        usrFlg.Set_DelegateInpList_StrComp(AddressOf RetObjDiff)
    End Sub
    ''' <summary>
    ''' Shows the IME state the form starts with; later changes come from the grid through
    ''' dgtImeChanged.
    ''' </summary>
    Protected Sub InitStatusBars()
        Dim blnImeOn As Boolean
        If Me.ImeMode = Windows.Forms.ImeMode.On Then
            blnImeOn = True
        Else
            blnImeOn = False
        End If

        dgtImeChanged(blnImeOn)

    End Sub
    Protected Sub InitToolBars()
        tsbtnReload.Image = My.Resources.ICON_BOOK04.ToBitmap
        tsbtnSeekUp.Image = My.Resources.IMG_SEEKUP
        tsbtnSeekDown.Image = My.Resources.IMG_SEEKDOWN

        ' Mono lays out a ToolStripTextBox at its preferred width, which is 0, so the boxes get the
        ' designer's widths as minimum widths, before the row box's text (else Mono misplaces it).
        tsTxtSearch.TextBox.MinimumSize = New Size(150, 0)
        tstxtRowAddNum.TextBox.MinimumSize = New Size(50, 0)
        tstxtRowAddNum.Text = "10"

        tsbtnEditUndo.Image = My.Resources.IMG_UNDO
        tsbtnEditRedo.Image = My.Resources.IMG_REDO

        ' The handlers go on the inner TextBox, not on the ToolStripTextBox, and ExitToolBars
        ' removes them when the form closes.
        AddHandler tsTxtSearch.TextBox.KeyDown, AddressOf tsTxtSearch_KeyDown
        AddHandler tsTxtSearch.TextBox.KeyUp, AddressOf tsTxtSearch_KeyUp

    End Sub
    Protected Sub ExitToolBars()
        RemoveHandler tsTxtSearch.TextBox.KeyUp, AddressOf tsTxtSearch_KeyUp
        RemoveHandler tsTxtSearch.TextBox.KeyDown, AddressOf tsTxtSearch_KeyDown
    End Sub
    ''' <summary>
    ''' Hides two menu items and sets the undo, redo and paste items from the grid and the
    ''' clipboard.
    ''' </summary>
    Protected Sub InitMenu()
        menuEditSyosai.Visible = False
        mnuEditDum2.Visible = False
        SetMenuEnable()
    End Sub
    Protected Sub InitGradCtls()
        RedrawGra()
    End Sub
    ''' <summary>
    ''' Application.Idle is an application-wide event, so the handler stays attached until
    ''' ExitInputList removes it when the form closes.
    ''' </summary>
    Protected Sub InitInputList()
        mobjListInf = New clsInpListInf
        AddHandler Application.Idle, AddressOf DoIdleProcess
    End Sub
    Protected Sub ExitInputList()
        RemoveHandler Application.Idle, AddressOf DoIdleProcess
        mobjListInf.Dispose()
        mobjListInf = Nothing
    End Sub
    ''' <summary>
    ''' Saves a changed column width to the profile, with at least 20 pixels. A lookup text column
    ''' is saved under its main column, and a column that maps to neither array, such as the flag
    ''' column, is not saved.
    ''' </summary>
    Private Sub UsrFlg_ColumnWidthChanged(ByVal sender As Object, ByVal EventArg As System.Windows.Forms.DataGridViewColumnEventArgs)
        Dim ncol As Integer = EventArg.Column.Index

        Dim nWid As Long = usrFlg.ColWidth(ncol)

        If nWid < 20 Then
            nWid = 20
        End If

        '列の再設定
        Dim tmpcol As Integer
        tmpcol = -1

        Dim nTmp0 As Integer
        For nTmp0 = 1 To mCols.Length - 1
            If mCols(nTmp0).ipointx = ncol Then
                tmpcol = nTmp0
                Exit For
            End If
        Next

        ' The main columns are searched first; only if none matches are the lookup text columns
        ' tried.
        If tmpcol = -1 Then
            For nTmp0 = 1 To mFrCols.Length - 1
                If mFrCols(nTmp0).ipointx = ncol Then
                    tmpcol = mFrCols(nTmp0).iFrColNumber
                    Exit For
                End If
            Next
            If tmpcol = -1 Then
                Exit Sub
            End If
        End If

        modKakei.SavColWidth(mTblNum, tmpcol, nWid)

    End Sub
    ''' <summary>
    ''' Saves the width of grid column tmp0 - 1 as column tmp0's width for every main column, and
    ''' stops at the first failure after showing a message.
    ''' </summary>
    Private Sub SaveIni()

        Dim nWid As Long

        Dim tmp0 As Integer
        Dim buf As Integer
        For tmp0 = 1 To UBound(mCols)
            buf = tmp0
            nWid = usrFlg.ColWidth(CInt(buf - 1))
            If Not modKakei.SavColWidth(mTblNum, tmp0, nWid) Then
                MessageBox.Show("プログラムエラー：列の幅情報の保存に失敗しました。")
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Sets the comparison state from the data type and direction, and sorts the grid by nCol only
    ''' when blnSortExecute is True. Many callers pass False to prepare a record set sort.
    ''' </summary>
    Protected Sub SortUfg(ByVal nCol As Integer, _
    ByVal enmDType As enmDataType, _
    Optional ByVal nOrderDown As Boolean = False, _
    Optional ByVal blnSortExecute As Boolean = True)

        menmSrtDataType = modKakei.GetSortTypeFromenmDataType(enmDType)

        If nOrderDown Then
            menmSrtOrder = clsPublic.SORTORDER.DOWN
        Else
            menmSrtOrder = clsPublic.SORTORDER.UP
        End If

        ' A column number of -1 is passed only together with False, so it never reaches SortOn.
        If blnSortExecute Then usrFlg.SortOn(nCol)
    End Sub

    ''' <summary>
    ''' Writes one database value into a cell: null becomes an empty string, numeric types are
    ''' stored as Long through FieldObj, and any other type is stored as text.
    ''' </summary>
    Private Sub SetUsrFlgField(ByVal intCol As Integer, ByVal intRow As Integer, ByVal enmDataType As modProfile.enmDataType, ByVal objValue As Object)
        Dim strValue As String
        Dim nValue As Long

        With usrFlg
            If IsObjectNull(objValue) Then
                strValue = ""
            Else
                ' CLng is used on the raw value, so a numeric column holding non-numeric text
                ' would throw here.
                If modKakei.IsEnmTypeNum(enmDataType) Then
                    nValue = CLng(objValue)
                    usrFlg.FieldObj(intRow, intCol) = nValue
                    Exit Sub
                Else
                    strValue = CStr(objValue)
                End If
            End If

            .Field(intRow, intCol) = strValue
        End With

    End Sub

    '不必要な行を消去
    Public Sub DBAccess_put_DelEmpRow()
        ' Removes rows in which every visible cell is empty: text columns count as empty when the
        ' text is "", and numeric columns when IsNumeric fails. Hidden cells are ignored, so a row
        ' holding only a hidden key or flag is removed.
        Dim blnDelFlg As Boolean
        Dim blnObj As Boolean
        Dim nCol As Integer

        Dim rowCnt, colCnt As Integer

        Dim nTCols() As Boolean
        ' Flags which grid columns hold text (True) and which hold numbers (False); this decides
        ' how emptiness is tested below.
        ReDim nTCols(usrFlg.MaxCol - 1)

        'テキストボックス型かそうでないかを配列に
        For colCnt = 1 To mCols.Length - 1
            If Not IsEnmTypeNum(mCols(colCnt).eDataType) Then
                blnObj = True
            Else
                blnObj = False
            End If
            nTCols(mCols(colCnt).ipointx) = blnObj
        Next

        For colCnt = 1 To mFrCols.Length - 1
            If Not IsEnmTypeNum(mFrCols(colCnt).eFrColDataType) Then
                blnObj = True
            Else
                blnObj = False
            End If
            nTCols(mFrCols(colCnt).ipointx) = blnObj
        Next

        With usrFlg
            ' Rows are scanned from the bottom up, so deleting a row does not shift the rows still
            ' to be checked.
            For rowCnt = CInt(usrFlg.MaxRow - 1) To 0 Step -1
                nCol = 0
                blnDelFlg = True

                Do While nCol < .MaxCol
                    Dim vntObj As Object
                    If .ColVisible(nCol) Then
                        vntObj = .FieldObj(rowCnt, nCol)
                        If Not IsObjectNull(vntObj) Then
                            If nTCols(nCol) Then
                                If vntObj <> "" Then
                                    blnDelFlg = False
                                    Exit Do
                                End If
                            Else
                                If IsNumeric(vntObj) Then
                                    blnDelFlg = False
                                    Exit Do
                                End If
                            End If
                        End If
                    End If
                    nCol = nCol + 1
                Loop

                If blnDelFlg Then
                    '削除処理
                    .RowDelWithNum(rowCnt, 1)
                End If

            Next
        End With

    End Sub

#Region "Delegate interruption"
#End Region
#Region "データ処理デリゲート"
    '== データ処理のデリゲート処理 ==

    Protected Sub SetStatusBarMsg(ByVal strMsg As String)
        ' Refresh repaints the status bar at once, so messages appear even while long work keeps
        ' the UI thread busy.
        Me.stsMsg.Items(0).Text = strMsg
        Me.stsMsg.Refresh()
    End Sub

    ''' <summary>
    ''' The shared comparer: null sorts before every value, STR compares with String.Compare,
    ''' STR_TOUNICDE converts both strings to katakana and compares them ordinally, and INT compares
    ''' CInt values. DOWN then flips the sign, which also moves nulls to the end.
    ''' </summary>
    Protected Function RetObjDiff(ByVal objDiffA As Object, ByVal objDiffB As Object) As Integer
        'Objectデータの大小を返すコールバック関数
        'objDiffA の方が大きいときは プラス 小さいときは マイナスを返す

        Dim nRtn As Integer

        If IsObjectNull(objDiffA) Then
            If IsObjectNull(objDiffB) Then
                nRtn = 0
            Else
                nRtn = -1
            End If
        ElseIf IsObjectNull(objDiffB) Then
            nRtn = 1
        Else
            Select Case menmSrtDataType
                ' Under STR_TOUNICDE, "あ" and "ア" both become "ア" and compare as 0, so hiragana
                ' and katakana spellings sort together.
                Case clsPublic.SORTDATATYPE.STR, clsPublic.SORTDATATYPE.STR_TOUNICDE
                    Dim strCore, strNext As String
                    strCore = objDiffA.ToString
                    strNext = objDiffB.ToString
                    If menmSrtDataType = clsPublic.SORTDATATYPE.STR_TOUNICDE Then
                        strCore = StrConv(strCore, VbStrConv.Katakana)
                        strNext = StrConv(strNext, VbStrConv.Katakana)
                        nRtn = System.String.CompareOrdinal(strCore, strNext)
                    Else
                        nRtn = String.Compare(strCore, strNext)
                    End If
                ' Both values pass through CInt, so a text value that cannot be converted throws
                ' here.
                Case clsPublic.SORTDATATYPE.INT
                    Dim core, nxt As Integer
                    core = CInt(objDiffA)
                    nxt = CInt(objDiffB)
                    If core > nxt Then
                        nRtn = 1
                    ElseIf core = nxt Then
                        nRtn = 0
                    Else
                        nRtn = -1
                    End If
            End Select
        End If

        If menmSrtOrder = clsPublic.SORTORDER.DOWN Then
            If nRtn > 0 Then
                nRtn = -1
            ElseIf nRtn < 0 Then
                nRtn = 1
            End If
        End If

        RetObjDiff = nRtn
    End Function
    ''' <summary>
    ''' Compares two values as ascending strings without changing the caller's comparison state,
    ''' which is saved and restored around the call.
    ''' </summary>
    Private Function RetObjDiffForInpAdd(ByVal objDiffA As Object, ByVal objDiffB As Object) As Integer
        Dim bakType As clsPublic.SORTDATATYPE
        Dim bakOrd As clsPublic.SORTORDER
        Dim nRet As Integer

        bakType = menmSrtDataType
        bakOrd = menmSrtOrder

        menmSrtDataType = clsPublic.SORTDATATYPE.STR
        menmSrtOrder = clsPublic.SORTORDER.UP

        nRet = RetObjDiff(objDiffA, objDiffB)

        menmSrtDataType = bakType
        menmSrtOrder = bakOrd

        Return nRet
    End Function

#End Region
    'ツールバーのステータスを変える

    Private Sub dgtImeChanged(ByVal blnImeOn As Boolean)
        ' Shows the IME state in the status bar as a pink "on" or a sky-blue "off" label.
        Dim objColor As Color
        Dim strIME As String
        If blnImeOn Then
            objColor = System.Drawing.Color.Pink
            strIME = "IME  on "
        Else
            objColor = System.Drawing.Color.SkyBlue
            strIME = "IME  off"
        End If
        tslIME.BackColor = objColor
        tslIME.Text = strIME

    End Sub

    ''' <summary>
    ''' Loads one 1000-row page from the open record set into the grid and marks it LOADED. With no
    ''' argument it picks page 0 first, then the last page, then the lowest page not yet loaded.
    ''' Once all pages are LOADED it closes the record set and removes the paging callbacks.
    ''' </summary>
    Private Sub LoadPage(Optional ByVal nPage As Integer = -1)
        If nPage = -1 Then
            Dim nMaxPage, npage1 As Integer
            nMaxPage = mPostLoadInf.nPageInf.Length - 1
            ' Loading the last page second makes the rows near the end available early, and those
            ' are the only rows IsRowCanEdit lets users add to during the load.
            If mPostLoadInf.nPageInf(0) <> typPostLoadInf.PAGE_STATE.LOADED Then
                nPage = 0
            ElseIf mPostLoadInf.nPageInf(nMaxPage) <> typPostLoadInf.PAGE_STATE.LOADED Then
                nPage = nMaxPage
            Else
                For npage1 = 1 To nMaxPage
                    If mPostLoadInf.nPageInf(npage1) <> typPostLoadInf.PAGE_STATE.LOADED Then
                        nPage = CInt(npage1)
                        Exit For
                    End If
                Next

            End If
            If nPage = -1 Then
                MessageBox.Show("プログラムエラー：LoadPage:ページ計算後に-1ロードが指定された")
                nPage = 0
            End If
        End If

        ' A page already loaded, or one being loaded by an outer call that reached DoEvents, is
        ' skipped.
        If mPostLoadInf.nPageInf(nPage) = typPostLoadInf.PAGE_STATE.LOADED Or mPostLoadInf.nPageInf(nPage) = typPostLoadInf.PAGE_STATE.CURRENT Then
            Exit Sub
        End If


        SetStatusBarMsg("バックグラウンド読み込み処理中です・・・")
        Dim startCnt As Integer
        Dim EndCnt As Integer
        Dim i, nFld As Integer
        Dim vntData As Object
        Dim rs As clsDBRecord

        ' CURRENT tells IsDataLoaded and later calls that this page is under way.
        mPostLoadInf.nPageInf(nPage) = typPostLoadInf.PAGE_STATE.CURRENT

        rs = mPostLoadInf.objDBRec

        ' For example, page 2 covers rows 2000 to 2999, and EndCnt is clamped to RowCount, so with
        ' 2500 rows it ends before row 2500.
        startCnt = MAXROW_PER_PAGE * nPage

        startCnt = Math.Max(startCnt, 0)
        If rs.RowCount < 0 Then
            startCnt = 1
        End If

        EndCnt = MAXROW_PER_PAGE * (nPage + 1)

        EndCnt = Math.Min(EndCnt, rs.RowCount)

        ' The record set is positioned by row number, so grid row startCnt receives record
        ' startCnt.
        rs.MoveTo(startCnt)

        Do While startCnt < EndCnt

            For nFld = 1 To mCols.Length - 1

                vntData = rs.Field(mCols(nFld).sFieldName, -1)
                SetUsrFlgField(mCols(nFld).ipointx, startCnt, mCols(nFld).eDataType, vntData)

                '外部キーのフィールドの処理
                If modKakei.IsHaveFrKey(mCols(nFld)) Then
                    ' A lookup column also gets its joined text value, taken by field name from
                    ' the same joined record, in its text column.
                    vntData = rs.Field(mCols(nFld).sFrTableField, -1)
                    i = mCols(nFld).iFrColNumber

                    SetUsrFlgField(mFrCols(i).ipointx, startCnt, mCols(nFld).eFrColDataType, vntData)
                End If

                ' Called after every field, this keeps the window responsive during a large page,
                ' at the cost of letting timer ticks and user input run inside the load.
                System.Windows.Forms.Application.DoEvents()
            Next

            setGridCnt()

            If (startCnt And 0) Then
                Me.Refresh()
            End If

            rs.MoveNext()
            startCnt = startCnt + 1
        Loop
        mPostLoadInf.nPageInf(nPage) = typPostLoadInf.PAGE_STATE.LOADED
        Dim blnLoadCmplt As Boolean
        blnLoadCmplt = True
        For i = 0 To mPostLoadInf.nPageInf.Length - 1
            If mPostLoadInf.nPageInf(i) <> typPostLoadInf.PAGE_STATE.LOADED Then
                blnLoadCmplt = False
                Exit For
            End If
        Next
        ' The load counts as done only when every page is LOADED; an earlier page still CURRENT
        ' keeps this False.
        mPostLoadInf.blnLoadDone = blnLoadCmplt

        ' After the last page the record set and the three grid callbacks are no longer needed,
        ' and saving, searching and sorting become possible.
        If blnLoadCmplt Then
            With rs
                .CloseRecordSet()
                rs = Nothing
            End With
            mPostLoadInf.objDBRec = Nothing
            usrFlg.Set_delegateRowCanEdit(Nothing)
            usrFlg.Set_delegateDemandData(Nothing)
            usrFlg.Set_delegateDatasLoadChanged(Nothing)
            SetStatusBarMsg("バックグラウンド読み込み処理が完了しました。")
        End If
    End Sub

    ''' <summary>
    ''' Asked by the grid before an edit while pages are missing. Deletions are refused, and
    ''' additions are allowed only on the same page as the last row; for example, with 2500 rows
    ''' (page 2), adding at row 2100 is allowed but at row 500 is refused.
    ''' </summary>
    Private Function IsRowCanEdit(ByVal nRow As Integer, ByVal blnAdd As Boolean) As Boolean
        If mPostLoadInf.blnLoadDone Then
            ' Once loading has finished the callback unregisters itself, so the grid stops asking.
            usrFlg.Set_delegateRowCanEdit(Nothing)
            Return True
        Else

            If Not blnAdd Then
                SetStatusBarMsg("データの読み込み処理中は行の削除は出来ません。")
                Return False
            Else
                Dim nPage0, nPage2 As Integer
                nPage0 = GetPage(nRow)
                nPage2 = GetPage(usrFlg.MaxRow)
                If (Math.Abs(nPage2 - nPage0) > 0) Then
                    If blnAdd Then
                        SetStatusBarMsg("データの読み込み処理中は最終行付近しか行追加できません。")
                    Else
                        SetStatusBarMsg("データの読み込み処理中は行の削除はできません。")
                    End If
                    Return False
                Else
                    Return True
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Runs from FormClosed: stops the timer, waits for objLock if it is set, unregisters the form
    ''' from ObjPublic, releases the suggestion state and disposes the background image.
    ''' </summary>
    Private Sub ReleaseResForFormDown()
        timTask.Enabled = False

        '急に落ちて listLock が あいていないときは待つ
        If Not mPostLoadInf.objLock Is Nothing Then
            ' Keeps pumping messages until the lock can be entered, so the close does not block
            ' the UI thread while waiting.
            Do While Not System.Threading.Monitor.TryEnter(mPostLoadInf.objLock)
                System.Windows.Forms.Application.DoEvents()
            Loop
            mPostLoadInf.objLock = Nothing
        End If

        '影あり形態として登録解除
        ObjPublic.UnegisterForm(Me)
        '入力補語候補の終了
        ExitInputList()

        'グラデーション
        If Not (mobjBackGrad Is Nothing) Then
            mobjBackGrad.Dispose()
            mobjBackGrad = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Answers the grid's question whether a row holds real data: every row does once loading is
    ''' done, and before that only rows on LOADED pages.
    ''' </summary>
    Private Function IsDataLoaded(ByVal nRow As Integer) As Boolean
        If mPostLoadInf.blnLoadDone Then
            Return True
        End If

        '読み込み完了してなくて
        Dim nPage As Integer
        nPage = GetPage(nRow)
        Select Case mPostLoadInf.nPageInf(nPage)
            Case typPostLoadInf.PAGE_STATE.LOADED
                '読み込み完了してる
                Return True
            Case typPostLoadInf.PAGE_STATE.CURRENT
                '読み込み中の部分
                Return False
            Case typPostLoadInf.PAGE_STATE.NOTLOADED
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Integer division maps rows to pages: rows 0-999 are page 0 and row 1000 is page 1.
    ''' </summary>
    Private Function GetPage(ByVal nRow As Integer) As Integer
        Dim nPage As Integer

        nPage = nRow \ MAXROW_PER_PAGE
        Return nPage
    End Function
    ''' <summary>
    ''' Reads undo, redo and clipboard state directly; SetUndoStatus and SetRedoStatus update the
    ''' same controls when the grid reports a change.
    ''' </summary>
    Private Sub SetMenuEnable()
        '== undo, redo  ステータスバー関係 ==
        Dim blnUndo, blnRedo, blnPaste As Boolean
        blnUndo = usrFlg.IsCanUndo
        blnRedo = usrFlg.IsCanRedo
        blnPaste = My.Computer.Clipboard.ContainsText

        tsbtnEditUndo.Enabled = blnUndo
        mnuEditUndo.Enabled = blnUndo
        tsbtnEditRedo.Enabled = blnRedo
        mnuEditRedo.Enabled = blnRedo

        tsbtnEditPaste.Enabled = blnPaste
        mnuEditPaste.Enabled = blnPaste

    End Sub
    Private Sub SetUndoStatus(ByVal blnIsCanUndo As Boolean)
        Me.tsbtnEditUndo.Enabled = blnIsCanUndo
        Me.mnuEditUndo.Enabled = blnIsCanUndo
    End Sub
    Private Sub SetRedoStatus(ByVal blnIsCanRedo As Boolean)
        Me.tsbtnEditRedo.Enabled = blnIsCanRedo
        Me.mnuEditRedo.Enabled = blnIsCanRedo
    End Sub
    ''' <summary>
    ''' True only if every page spanned by the two rows, given in either order, is LOADED. Otherwise
    ''' the status label explains the refusal.
    ''' </summary>
    Private Function IsRowsPostLoaded(ByVal nRow0 As Integer, ByVal nRow1 As Integer) As Boolean
        Dim nPage0, nPage1, nMinPage, nMaxPage As Integer
        Dim blnLoadCmplt As Boolean
        Dim n As Integer


        ' Despite their names, these two variables hold row numbers; GetPage turns them into pages
        ' below.
        nMinPage = Math.Min(nRow0, nRow1)
        nMaxPage = Math.Max(nRow0, nRow1)

        nPage0 = GetPage(nMinPage)
        nPage1 = GetPage(nMaxPage)

        blnLoadCmplt = True

        For n = nPage0 To nPage1
            If mPostLoadInf.nPageInf(n) <> typPostLoadInf.PAGE_STATE.LOADED Then
                blnLoadCmplt = False
                Exit For
            End If
        Next

        If (blnLoadCmplt) Then
            Return True
        Else
            tslMsg.Text = "データの読み込みが終わっていない箇所の編集は出来ません。"
            Return False
        End If
    End Function
    ''' <summary>
    ''' Each idle moment builds up to 30 candidates; the flag also makes the next timer tick skip
    ''' its own build step.
    ''' </summary>
    Private Sub DoIdleProcess(ByVal sender As Object, ByVal e As System.EventArgs)
        mobjListInf.mblnLoadedOnIdle = True
        InpListMaking()
    End Sub


#Region "入力補語の一覧"
    ''' <summary>
    ''' Called by the grid when the typed prefix in a suggestion column changes. It resets the
    ''' candidate list for the new prefix, starting at the grid's index nColPlusNoTop, builds a
    ''' first chunk and starts timTask to finish the rest.
    ''' </summary>
    Private Sub InpListCoreStrChanged(ByVal strCoreKey As String, ByVal nCol As Integer, ByVal nColPlusNoTop As Integer, ByVal blnFrmClose As Boolean)
        Dim Bf As String
        With mobjListInf
            ' A close request only calls ShadowForm on the list window and marks the list as
            ' loaded, so no build continues.
            If blnFrmClose Then
                .frmList.ShadowForm()
                .IsListLoaded = True
                Exit Sub
            End If
            If nCol < 0 Or nColPlusNoTop < 0 Then
                .IsListLoaded = True
                Exit Sub
            End If

            ' If a build is running, this waits up to 3 seconds with DoEvents for it to finish
            ' before the shared list state is reset.
            If .mblnInpListMaking_Running Then
                .IsListLoaded = True
                Dim timeout As DateTime

                timeout = DateTime.Now.AddSeconds(3)
                Do While DateTime.Compare(timeout, DateTime.Now) > 0
                    System.Windows.Forms.Application.DoEvents()
                    If Not .mblnInpListMaking_Running Then
                        Exit Do
                    End If
                Loop
                .mblnInpListMaking_Running = False
            End If

            .mnCol = nCol
            .mnColAddIndex = nColPlusNoTop
            .mstrCoreText = strCoreKey

            ' Marks a build as pending; InpListMaking, the Idle handler and the timer keep adding
            ' candidates until this is set back to True.
            .IsListLoaded = False
            If Not .frmList Is Nothing Then
                .frmList.SetList(Nothing)
            End If

            If .marList Is Nothing Then
                .marList = New ArrayList
            End If
            .marList.Clear()
            ' Setting the flag limits this first synchronous chunk to 30 entries, so typing stays
            ' responsive.
            .mblnLoadedOnIdle = True

            '最初はアタマの確認
            Bf = usrFlg.InputCol(.mnCol, .mnColAddIndex)
            ' The head entry is tested for an exact match here because InpListMaking stops at any
            ' entry that is not longer than the prefix. For prefix "食" and entries "食", "食費",
            ' "食料", "日用", "食" is added here, the next two are added by InpListMaking, and "日用"
            ' ends the build.
            If .mstrCoreText = Bf Then
                '追加
                .marList.Add(Bf)
                .mnColAddIndex += 1
            End If

            InpListMaking()

            If Not .IsListLoaded Then
                .frmList.ShadowForm()
            End If
        End With

        ' The timer carries the build on when neither the first chunk nor Idle finished it.
        If Not timTask.Enabled Then
            timTask.Enabled = True
            timTask.Start()
        End If
    End Sub
    ''' <summary>
    ''' Adds entries that start with the prefix and are longer than it from the column's suggestion
    ''' list, beginning at mnColAddIndex. It stops at the first entry that does not match, or after
    ''' the column's last index. When the build finishes it places the list window next to the
    ''' edited cell.
    ''' </summary>
    Private Sub InpListMaking()
        With mobjListInf
            .mblnInpListMaking_Running = True

            If .IsListLoaded Then
                .mblnInpListMaking_Running = False
                Exit Sub
            End If

            Dim CNT, LOOP_TIMES As Integer
            Dim str0, str1 As String
            ' Timer-driven chunks take 100 entries and Idle-driven ones 30.
            If Not mobjListInf.mblnLoadedOnIdle Then
                LOOP_TIMES = 100
            Else
                LOOP_TIMES = 30
            End If

            '入ってるのは「リスト」とはみ出し寸前のindex
            CNT = 0
            Do While CNT < LOOP_TIMES
                '入ってる個数を数える
                '入ってるケース見つかったときの処理
                str1 = usrFlg.InputCol(.mnCol, .mnColAddIndex)
                If str1 Is Nothing Then str1 = ""

                ' An entry no longer than the prefix cannot extend it; since the entries start at
                ' the grid's index for this prefix, the build ends there.
                If .mstrCoreText.Length >= str1.Length Then
                    .IsListLoaded = True
                    Exit Do
                Else
                    ' Matching entries are expected to be contiguous, so the first entry with a
                    ' different start ends the build.
                    str0 = str1.Substring(0, .mstrCoreText.Length)
                    If str0 <> .mstrCoreText Then
                        .IsListLoaded = True
                        Exit Do
                    Else
                        .marList.Add(str1)
                        CNT = CNT + 1
                        .mnColAddIndex += 1
                        ' Reaching the end of the column's suggestions also completes the build.
                        If .mnColAddIndex > usrFlg.InputColLastIndex(.mnCol) Then
                            .IsListLoaded = True
                            Exit Do
                        End If
                    End If
                End If

            Loop
            ' The window is updated only when the build is complete; while it is partial, only a
            ' status message shows the count so far.
            If .IsListLoaded Then
                .frmList.SetList(.marList)

                Dim barrListRect As Rectangle
                barrListRect = usrFlg.GettxtFocusRect()
                ' Converts the focused cell's rectangle to screen coordinates by adding the grid
                ' and form offsets, so that the list opens 15 pixels right of the cell and
                ' vertically centred on it.
                barrListRect.X = barrListRect.Left + barrListRect.Width + usrFlg.Left + Me.Left
                barrListRect.Y = barrListRect.Top + usrFlg.Top + Me.Top

                .frmList.Left = barrListRect.Left + 15
                .frmList.Top = barrListRect.Top + 15 - _
                               .frmList.Height \ 2

                'アクティブなセルの項目のリストでの参照行としてとる
                str0 = usrFlg.GettxtFocusText()
                ' Highlights the candidate equal to the cell's current text, or the first
                ' candidate if none matches.
                CNT = .marList.IndexOf(str0)
                If CNT < 0 Then
                    CNT = 0
                End If

                .frmList.Index = CNT
                .frmList.RedrawList()

                SetStatusBarMsg("入力補語候補の読み込みが終了。先頭文字：""" & .mstrCoreText & """")
            Else
                SetStatusBarMsg("入力補語候補を読み込み中…(現在 " & CStr(.marList.Count) & " 件読み込み中")
            End If
            .mblnInpListMaking_Running = False
        End With
    End Sub
#End Region

#Region "背景の模様データの保存・初期化"
    '背景の模様をどうにかするためのもの
    Private Sub RedrawGra()
        ' Creates or reuses the gradient bitmap when gradient mode is on, and disposes it when the
        ' mode is off. Invalidate makes frmInput_Paint redraw either way.
        Dim blnGrad As Boolean
        blnGrad = ObjPublic.IsGraMode
        If blnGrad Then
            '模様使用中
            If mobjBackGrad Is Nothing Then
                mobjBackGrad = New usrGrad.clsBackGrad
            End If
            ' The bitmap is redrawn for the current form bounds, which is why ChangeFormSize calls
            ' this on every resize.
            mobjBackGrad.DrawBackgroundImage(Me.Bounds)
        Else
            '模様なし
            If Not (mobjBackGrad Is Nothing) Then
                mobjBackGrad.Dispose()
            End If
            mobjBackGrad = Nothing
        End If
        Me.Invalidate()
    End Sub
#End Region

#Region "入力補語候補のコールバック"
    ''' <summary>
    ''' Called when the grid moves to another candidate in column mnCol. The list window highlights
    ''' the same string; the call is ignored while a build is pending or running, or when the string
    ''' is not in the list.
    ''' </summary>
    Private Sub InpListSelected(ByVal nColPlusNo As Integer)
        '現在のセルを元に返していた列の候補リストを操作する

        Dim strBuf As String
        Dim nindex As Integer

        With mobjListInf

            If Not .IsListLoaded Then Exit Sub

            If .frmList Is Nothing Then Exit Sub
            If .mblnInpListMaking_Running Then Exit Sub

            strBuf = usrFlg.InputCol(.mnCol, nColPlusNo)

            nindex = .marList.IndexOf(strBuf)
            If nindex < 0 Then Exit Sub

            .frmList.Index = nindex
            .frmList.RedrawList()

        End With

    End Sub
    ''' <summary>
    ''' Saves the current comparison state and switches to ascending strings for the grid's
    ''' suggestion comparisons; InpList_RecoverSortMode must follow, or later sorts keep the string
    ''' mode.
    ''' </summary>
    Private Sub InpList_SetSortMode()
        With mobjListInf
            .menmRestore_SrtDataType = menmSrtDataType
            .menmRestore_SrtOrder = menmSrtOrder
        End With
        menmSrtDataType = clsPublic.SORTDATATYPE.STR
        menmSrtOrder = clsPublic.SORTORDER.UP
    End Sub
    ''' <summary>
    ''' Restores the state saved by InpList_SetSortMode; called without a prior save, it would
    ''' restore whatever values those fields still hold.
    ''' </summary>
    Private Sub InpList_RecoverSortMode()
        With mobjListInf
            menmSrtDataType = .menmRestore_SrtDataType
            menmSrtOrder = .menmRestore_SrtOrder
        End With
    End Sub
#End Region
End Class
