''' <summary>
''' Extends the DataGridView base so it can show many more rows than it holds. The grid keeps only
''' one window of RowPerPage rows, which starts on a whole-page or half-page boundary, while a
''' separate VScrollBar beside it spans all VRowCount rows. Moving the bar or the wheel restarts a
''' short timer, and its tick moves the window with ResetPage and scrolls the grid. Keys and clicks
''' instead build a new selection directly and go through ProccessDataGridKey_UpdatePageEtc. The
''' selection is held twice in shared state: in absolute rows (objAbsSel) and in grid rows of the
''' loaded window (objGridSel). Up to three highlighted cells are remembered by absolute position
''' and repainted after every window move.
''' </summary>
Public Class DGViewEx

#Region "Inner"
    ''' <summary>
    ''' Holds the paging, scroll, selection and highlight state that all handlers of the control
    ''' share. One instance is created by Init_VirtualRow and owned by the control. The handlers
    ''' read and write its public fields directly, so each change here is seen at once everywhere.
    ''' </summary>
    Protected Class clsVituralRowInf
        Sub New()

            ' A window holds 200 rows by default. nCurVirtualPage of -1 marks that no window is
            ' loaded yet. That forces ResetPage to load one and makes GetAbsRowNum return 0.
            intRowPerPage = 200
            nMaxRow = 0
            nCurVirtualPage = -1
            blnCurVirtualPageHalf = False

            blnTimerRunning = False
            blnScrollbyProgram = False


            ' objCellClr is declared with upper bound 2, so this fills three empty highlight
            ' slots. SetCellColor and the paint helpers rely on every slot being an object, with
            ' empty ones marked by SetNull.
            For nCntClr As Integer = 0 To objCellClr.Length - 1
                objCellClr(nCntClr) = New clsCellColorInf
            Next

            ' Both selections start empty, so GetCurCursolPos falls back to the grid's CurrentCell
            ' until something is selected.
            objAbsSel = New clsCelRange
            objAbsSel.SetNull()
            objGridSel = New clsCelRange
            objGridSel.SetNull()

        End Sub

        ''' <summary>
        ''' Valid absolute rows run from 0 to nMaxRow - 1.
        ''' </summary>
        Public nMaxRow As Integer   '縦行数
        Public intRowPerPage As Integer
        ''' <summary>
        ''' Together with the half flag this fixes the first absolute row held by the grid:
        ''' nCurVirtualPage * intRowPerPage, plus intRowPerPage \ 2 when the flag is set. With 200
        ''' rows per page, page 1 with the flag starts at row 300.
        ''' </summary>
        Public nCurVirtualPage As Integer   '現在のページ
        Public blnCurVirtualPageHalf As Boolean '現在のページが半点

        ''' <summary>
        ''' Three remembered highlights, kept in insertion order by SetCellColor, so slot 0 is the
        ''' oldest.
        ''' </summary>
        Public objCellClr(2) As clsCellColorInf

        Public scrVScrollBar As ScrollBar
        ''' <summary>
        ''' Debounce timer started by HandleScroll. Its tick applies the scroll bar's final
        ''' position.
        ''' </summary>
        Public timScrollUpdate As Timer
        ''' <summary>
        ''' Set by the tick handler for its whole run. WaitTimer spins on it.
        ''' </summary>
        Public blnTimerRunning As Boolean   'タイマー実行中にタイマーイベントが発生するのを防ぐ
        Public blnScrollbyProgram As Boolean    'プログラムでスクロールしているか？

        ''' <summary>
        ''' X0 is the anchor and X1 the moving end. A null X1 means a single cell.
        ''' </summary>
        Public objAbsSel As clsCelRange   '現在選択している範囲(絶対座標)

        ''' <summary>
        ''' The same selection clipped to the loaded window, in grid rows. ReSelectGrid compares
        ''' against it to know which cells to deselect.
        ''' </summary>
        Public objGridSel As clsCelRange   '現在選択している範囲(GRIDにおける座標)

        '同期処理の為、タイマーの実行を待つ。最大インターバル分だけ待つ(インターバルは非常に短い為ビジーで解決)
        Public Sub WaitTimer()
            ' Application.DoEvents lets a pending Tick message run, so the loop ends once the
            ' handler clears blnTimerRunning. It returns at once when no tick is in progress.
            Do While blnTimerRunning
                Application.DoEvents()
            Loop
        End Sub

        Public Sub StopTimer()
            ' Called at the end of each tick, so a burst of scroll events is applied once. The
            ' timer then stays idle until HandleScroll restarts it.
            With timScrollUpdate
                .Stop()
                .Enabled = False
            End With
        End Sub

        ''' <summary>
        ''' A highlight entry: an absolute cell position and the back color to paint there. A
        ''' position with -1 in either coordinate marks an empty slot.
        ''' </summary>
        Public Class clsCellColorInf
            Public Color As System.Drawing.Color
            Public pos As System.Drawing.Point

            Public Sub New()
                SetNull()
            End Sub

            ''' <summary>
            ''' Entries are equal only when both position and color match. The same cell with a
            ''' different color therefore counts as a different entry.
            ''' </summary>
            Public Shared Operator =(ByVal objCelClrA As clsCellColorInf, ByVal objCelClrB As clsCellColorInf) As Boolean
                If objCelClrA.pos <> objCelClrB.pos Then
                    Return False
                End If

                If objCelClrA.Color <> objCelClrB.Color Then
                    Return False
                End If

                Return True
            End Operator

            Public Shared Operator <>(ByVal objCelClrA As clsCellColorInf, ByVal objCelClrB As clsCellColorInf) As Boolean
                ' Defined through the = operator, so the two operators always agree.
                If objCelClrA = objCelClrB Then
                    Return False
                Else
                    Return True
                End If
            End Operator

            ''' <summary>
            ''' Copies position and color from another entry. Both are structures, so the two
            ''' entries share nothing afterwards.
            ''' </summary>
            Public Sub SetColor(ByVal objCelClr As clsCellColorInf)
                With objCelClr
                    Me.pos = .pos
                    Me.Color = .Color
                End With
            End Sub

            Public Function IsNull() As Boolean
                If pos.X = -1 OrElse pos.Y = -1 Then
                    Return True
                End If

                Return False
            End Function

            ''' <summary>
            ''' An emptied slot carries the window background color. Painting it through
            ''' ClearGridColor therefore restores the default cell appearance.
            ''' </summary>
            Public Sub SetNull()
                pos.X = -1 : pos.Y = -1
                ClearColor()
            End Sub

            Public Sub ClearColor()
                Me.Color = System.Drawing.SystemColors.Window()
            End Sub

        End Class

    End Class

    ''' <summary>
    ''' A cell or rectangle in column/row coordinates, with X0 as the first corner and X1 as the
    ''' second. Each corner has its own null marker: Int32.MaxValue for X0 and Int32.MinValue for
    ''' X1. An empty range can therefore start a min/max accumulation (see GetDgvPos), and IsScopeL
    ''' rejects every point for it. X0 set with X1 null means a single cell.
    ''' </summary>
    Public Class clsCelRange
        Public X0 As System.Drawing.Point
        Public X1 As System.Drawing.Point

        ''' <summary>
        ''' Copies both corners by value; the target keeps its own identity.
        ''' </summary>
        Public Sub SetRange(ByVal objRange As clsCelRange)
            With objRange
                X0 = .X0
                X1 = .X1
            End With
        End Sub

        ''' <summary>NullCell設定</summary>
        Public Sub SetNull(ByVal enmPos As POS)
            Select Case enmPos
                Case POS.X0
                    X0.X = Int32.MaxValue
                    X0.Y = Int32.MaxValue
                Case POS.X1
                    X1.X = Int32.MinValue
                    X1.Y = Int32.MinValue
            End Select
        End Sub

        ''' <summary>NullCell設定</summary>
        Public Sub SetNull()
            SetNull(POS.X0)
            SetNull(POS.X1)
        End Sub

        ''' <summary>Nullか？(両方が)</summary>
        Public Function IsNull() As Boolean
            ' True only when both corners are null; a single cell is not null.
            If IsNull(POS.X0) = True And IsNull(POS.X1) = True Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>Null座標指定</summary>
        Public Function IsNull(ByVal enmPos As POS) As Boolean
            ' A corner counts as null if either of its coordinates carries the marker value.
            Select Case enmPos
                Case POS.X0
                    If X0.X = Int32.MaxValue OrElse X0.Y = Int32.MaxValue Then
                        Return True
                    Else
                        Return False
                    End If
                Case POS.X1
                    If X1.X = Int32.MinValue OrElse X1.Y = Int32.MinValue Then
                        Return True
                    Else
                        Return False
                    End If
            End Select
        End Function

        ''' <summary>座標入れ替え(左上X0 右下X1 にする)null処理付</summary>
        Public Sub SwapPos()
            ' Normalizes so that X0 is the top-left and X1 the bottom-right corner, taking the
            ' minimum and maximum of each coordinate separately. For example (5,10)-(2,3) becomes
            ' (2,3)-(5,10), and (2,10)-(5,3) also becomes (2,3)-(5,10). A range with only X1 set
            ' becomes a single cell at X1. A single cell or an empty range is left as it is.
            Dim blnIsNullL As Boolean = IsNull(POS.X0)
            Dim blnIsNullR As Boolean = IsNull(POS.X1)

            If blnIsNullL = True And blnIsNullR = True Then
                '何もしない
            ElseIf blnIsNullL = False And blnIsNullR = True Then
                Exit Sub
            ElseIf blnIsNullL = True And blnIsNullR = False Then
                X0 = X1 : SetNull(POS.X1)
            Else
                Dim intUy As Integer = Math.Min(X0.Y, X1.Y)
                Dim intLx As Integer = Math.Min(X0.X, X1.X)
                Dim intDy As Integer = Math.Max(X0.Y, X1.Y)
                Dim intRx As Integer = Math.Max(X0.X, X1.X)
                X0.Y = intUy : X1.Y = intDy
                X0.X = intLx : X1.X = intRx
            End If

        End Sub

        ''' <summary>データがX0～X1に含まれるか？</summary>
        Public Function IsScope(ByVal pntData As System.Drawing.Point) As Boolean
            ' A single cell contains only itself. A range is tested by IsScopeL, which expects the
            ' corners already normalized by SwapPos.
            If IsNull(POS.X1) Then
                If IsNull(POS.X0) Then
                    Return False
                End If
                If X0 = pntData Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return IsScopeL(pntData)
            End If
        End Function

        ''' <summary>データがX0～X1に含まれるか？</summary>
        Public Function IsScopeL(ByVal pntData As System.Drawing.Point) As Boolean
            ' Bounds are inclusive at both ends. If X0 lies right of or below X1, no point passes,
            ' so callers normalize first.
            If pntData.X < X0.X OrElse pntData.X > X1.X Then Return False
            If pntData.Y < X0.Y OrElse pntData.Y > X1.Y Then Return False
            Return True
        End Function

        ''' <summary>データがX0～X1のX範囲に含まれるか？</summary>
        Public Function IsScopeX(ByVal pntData As System.Drawing.Point) As Boolean
            ' Checks only the column span. Hidden columns between the two corners still count as
            ' inside.
            If pntData.X < X0.X OrElse pntData.X > X1.X Then Return False
            Return True
        End Function

        ''' <summary>データがX0～X1のY範囲に含まれるか？</summary>
        Public Function IsScopeY(ByVal pntData As System.Drawing.Point) As Boolean
            ' Checks only the row span, inclusive at both ends.
            If pntData.Y < X0.Y OrElse pntData.Y > X1.Y Then Return False
            Return True
        End Function

        ''' <summary>座標かどうか？</summary>
        Public Function IsPoint() As Boolean
            ' True when only X0 is set, that is, for a single cell.
            If IsNull(POS.X0) = False Then
                If IsNull(POS.X1) = True Then
                    Return True
                End If
            End If

            Return False
        End Function

        ''' <summary>範囲かどうか？</summary>
        Public Function IsRange() As Boolean
            ' True whenever both corners are set, even when they name the same cell.
            If IsNull(POS.X0) = False Then
                If IsNull(POS.X1) = False Then
                    Return True
                End If
            End If
            Return False
        End Function

        ''' <summary>渡された範囲で　この範囲を切り取る　なお、X0,X1入れ替え後切り取る</summary>
        Public Sub CutOffRange(ByVal objCutRange As clsCelRange)
            ' Clamps each set corner of this range into the normalized bounds of objCutRange,
            ' moving it to the nearest edge rather than dropping it. For example, cut range
            ' (0,0)-(5,449) turns a selection (2,500)-(3,700) into (2,449)-(3,449). An empty cut
            ' range empties this range, and a single-cell cut range replaces this range with that
            ' cell.
            If objCutRange.IsNull() Then
                SetNull()
                Exit Sub

            ElseIf objCutRange.IsNull(POS.X1) Then
                X0 = objCutRange.X0
                SetNull(POS.X1)

            Else

                ' A normalized copy is used so the caller's cut range is not changed.
                Dim objCut As New clsCelRange
                objCut.SetRange(objCutRange)
                objCut.SwapPos()

                If IsNull(POS.X1) = False Then
                    If X1.X < objCut.X0.X Then
                        X1.X = objCut.X0.X
                    ElseIf X1.X > objCut.X1.X Then
                        X1.X = objCut.X1.X
                    End If
                    If X1.Y < objCut.X0.Y Then
                        X1.Y = objCut.X0.Y
                    ElseIf X1.Y > objCut.X1.Y Then
                        X1.Y = objCut.X1.Y
                    End If
                End If

                If IsNull(POS.X0) = False Then
                    If X0.X < objCut.X0.X Then
                        X0.X = objCut.X0.X
                    ElseIf X0.X > objCut.X1.X Then
                        X0.X = objCut.X1.X
                    End If
                    If X0.Y < objCut.X0.Y Then
                        X0.Y = objCut.X0.Y
                    ElseIf X0.Y > objCut.X1.Y Then
                        X0.Y = objCut.X1.Y
                    End If
                End If
            End If
        End Sub

        ''' <summary>Y軸の要素数を返す</summary>
        Public Function GetYLength() As Integer
            'もしポイントならば「１」を　範囲が有るならば、番号の差分を返します
            '(2-1)x0y0 (2-2)x0y4 (2-3)x0y5 "1" ならば 0-4
            '（変換して)(3-1)(3-2)
            If IsNull(POS.X1) Then
                If IsNull(POS.X0) Then
                    Return 0
                Else
                    Return 1
                End If
            Else
                ' Rows are counted inclusively whichever corner is lower: rows 4 and 0 give |4 -
                ' 0| + 1 = 5.
                Return Math.Abs(X0.Y - X1.Y) + 1
            End If
        End Function
    End Class

    ''' <summary>
    ''' Selects which corner of a clsCelRange a call reads or nulls.
    ''' </summary>
    Public Enum POS As Integer
        X0
        X1
    End Enum

#End Region

#Region "Properties"

    ''' <summary>
    ''' Created by Init_VirtualRow during construction. Every member below assumes it exists.
    ''' </summary>
    Dim mVirRowInf As clsVituralRowInf

    ''' <summary>縦行数、latePaint方式</summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property VRowCount() As Integer
        Get
            Return mVirRowInf.nMaxRow
        End Get
        Set(ByVal value As Integer)
            With mVirRowInf
                ' The new total is stored first because ResetPage, GetAbsValidRange and the
                ' clipping below all read nMaxRow. The timer is then waited out so a pending tick
                ' cannot move the window halfway through this update.
                .nMaxRow = value

                '【同期処理】スクロールの種類を変更する前にタイマーの処理を待つ
                .blnScrollbyProgram = True : .WaitTimer()

                'スクロールバー「最大」「値」変更
                With .scrVScrollBar
                    ' The bar's value is an absolute row, so its Maximum is the last row index, or
                    ' 0 when there are no rows. Value is pulled down to the new Maximum so a
                    ' shrinking total leaves the bar in range.
                    Dim v As Integer = If(value = 0, 0, value - 1)

                    .Maximum = v
                    .Value = Math.Min(.Maximum, .Value) 'こうしないと制御が難しい
                End With


                '現在の状態を更新
                Dim pntCur As Point
                ' The cursor row is clamped and the window is reloaded unconditionally, so the
                ' grid's RowCount follows the new total even when the cursor's page does not
                ' change.
                pntCur = GetCurCursolPos()
                pntCur.Y = Math.Min(pntCur.Y, .nMaxRow)
                ResetPage(pntCur.Y, True)

                '選択範囲等を対応
                Dim objAbs As clsCelRange = GetAbsValidRange()
                ' The absolute selection is clipped to the visible columns and all rows. The grid
                ' selection is clipped to that same range as projected onto the freshly loaded
                ' window.
                .objAbsSel.CutOffRange(objAbs)

                Dim objGrid As clsCelRange = ConvRangeToGrid(objAbs)
                .objGridSel.CutOffRange(objGrid)

                .blnScrollbyProgram = False

                'スクロールバーのサイズ等変更処理
                ResizeScroolBar()

            End With
        End Set
    End Property

    ''' <summary>1ページの行数</summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property RowPerPage() As Integer
        Get
            Return mVirRowInf.intRowPerPage
        End Get
        Set(ByVal value As Integer)
            ' Only stores the size; the loaded window is not reloaded here. GetRerRowNum,
            ' GetAbsRowNum and ResetPage read the current page number with the new size from their
            ' next call onward.
            mVirRowInf.intRowPerPage = value
        End Set
    End Property

    Public Property VWidth() As Integer
        Get
            ' Reports the width including the external bar placed at the grid's right edge. The
            ' setter gives the grid what remains, never below zero: 300 with a 20-pixel bar leaves
            ' a grid width of 280.
            Return Me.Width + mVirRowInf.scrVScrollBar.Width
        End Get
        Set(ByVal value As Integer)
            Dim workVWidth As Integer
            workVWidth = value - mVirRowInf.scrVScrollBar.Width
            workVWidth = Math.Max(workVWidth, 0)
            Me.Width = workVWidth
        End Set
    End Property

#End Region

#Region "MyBase Events"
    'Normal Mode でカーソルキーを押した時に動く
    Private mblnShift As Boolean    'Button開放ではShiftキーは判定できない
    ''' <summary>
    ''' Updated by the key handlers and by OnKeyDown/OnKeyUp, and set for one call by MoveCellByTab.
    ''' The mouse, Home, End and page handlers read these flags instead of the keyboard.
    ''' </summary>
    Private mblnCtrl As Boolean     'Button開放ではCtrllキーは判定できない,Pageキー共用

    ''' <summary>
    ''' Takes cursor movement away from the base grid, because movement here is in absolute rows and
    ''' may need another window loaded. Navigation keys return True, so the base does nothing
    ''' further. Enter is swallowed so the current cell does not move. Every other key goes to the
    ''' base.
    ''' </summary>
    Protected Overrides Function ProcessDataGridViewKey(ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        '「Shift」「Ctrl」キーを取得
        mblnCtrl = e.Control
        mblnShift = e.Shift

        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Tab, System.Windows.Forms.Keys.Down, System.Windows.Forms.Keys.Up, _
                    System.Windows.Forms.Keys.Left, System.Windows.Forms.Keys.Right, System.Windows.Forms.Keys.Home, _
                    System.Windows.Forms.Keys.End, System.Windows.Forms.Keys.PageUp, System.Windows.Forms.Keys.PageDown
                ProcessDataGridViewKeyAll(e.KeyCode)
                Return True

            Case System.Windows.Forms.Keys.Enter
                Return True     'セル変更が行われるので全てを受け持つ(可能性あり) 

            Case Else
                Return MyBase.ProcessDataGridViewKey(e)

        End Select

    End Function

    ''' <summary>キーを置き換える</summary>
    Private Sub ProcessDataGridViewKeyAll(ByVal nKey As System.Windows.Forms.Keys)

        Dim objAbsNewRange As clsCelRange
        objAbsNewRange = Nothing

        ' Each helper returns the complete new absolute selection, or Nothing when the move is not
        ' possible, for example at the edge of the data or onto a hidden column.
        Select Case nKey
            Case System.Windows.Forms.Keys.Tab, System.Windows.Forms.Keys.Down, System.Windows.Forms.Keys.Up, _
                    System.Windows.Forms.Keys.Left, System.Windows.Forms.Keys.Right
                objAbsNewRange = ProcessDataGridViewKey_Tab_CursolKeyPos(nKey)

            Case System.Windows.Forms.Keys.Home
                objAbsNewRange = ProcessDataGridViewKey_GetHomeKeyPos()

            Case System.Windows.Forms.Keys.End
                objAbsNewRange = ProcessDataGridViewKey_GetEndKeyPos()

            Case System.Windows.Forms.Keys.PageUp, System.Windows.Forms.Keys.PageDown
                objAbsNewRange = ProcessDataGridViewKey_GetPageUpDownKeyPos(nKey)

        End Select

        If objAbsNewRange Is Nothing Then
            'あたらしい現在値位置が無ければ、何もしない
            Exit Sub
        End If

        ' The cursor is the moving end: X1 when the new selection is a range, otherwise X0.
        Dim pntNewCur As Point = GetCurCursolPos(objAbsNewRange)

        ' Window loading, scrolling, current-cell and selection updates all happen in this one
        ' call.
        ProccessDataGridKey_UpdatePageEtc(objAbsNewRange, pntNewCur)

        objAbsNewRange = Nothing

        Exit Sub

    End Sub

    ''' <summary>キーを処理し、新しい絶対座標選択範囲を返す(Tab,Down,Up,Left,Right) 無効ならばNulを返す</summary>
    Private Function ProcessDataGridViewKey_Tab_CursolKeyPos(ByVal nKey As System.Windows.Forms.Keys) As clsCelRange
        'Tabキーのときは前回の選択範囲Ｈ座標の可視と1列選択モードの変更
        Dim objAbs As New clsCelRange
        ' This is the stored selection object itself, not a copy, so the changes below are made to
        ' it in place.
        objAbs = mVirRowInf.objAbsSel

        Dim blnTabCheckLast As Boolean              '(Tabキー最終、Newは常にセル、変更)
        Dim blnTabCheckLast_Only1Range As Boolean   '(Tabキー最終時強制的に範囲選択)

        blnTabCheckLast_Only1Range = False

        '処理前キー値変換
        Select Case nKey
            ' Tab becomes a horizontal move, to the left with Shift. It always collapses to a
            ' single cell and, unlike the arrow keys, wraps onto the adjacent row at the edge.
            Case System.Windows.Forms.Keys.Tab
                blnTabCheckLast = False
                If mblnShift = True Then
                    nKey = System.Windows.Forms.Keys.Left
                Else
                    nKey = System.Windows.Forms.Keys.Right
                End If
                blnTabCheckLast_Only1Range = True

            Case System.Windows.Forms.Keys.Down, System.Windows.Forms.Keys.Up _
                    , System.Windows.Forms.Keys.Left, System.Windows.Forms.Keys.Right
                ' An arrow key with Shift extends the range by moving X1. Without Shift the
                ' selection collapses to the moved cell.
                If mblnShift = True Then
                    blnTabCheckLast = True
                    blnTabCheckLast_Only1Range = False
                Else
                    blnTabCheckLast = False
                End If

        End Select

        ' Receives the visibility of each column by column index. The returned range spans all
        ' rows and the outermost visible columns.
        Dim blnVisible(0) As Boolean
        Dim objAbsLastRange As clsCelRange = GetAbsValidRange(blnVisible)

        Dim pntDrvFirst As Point

        ' A plain move from a range starts at the anchor X0. Otherwise it starts at the cursor,
        ' which is X1 of a range or the single cell.
        If blnTabCheckLast = False AndAlso objAbs.IsRange() = True Then
            pntDrvFirst = objAbs.X0 'x0とする
        Else
            pntDrvFirst = Me.GetCurCursolPos(objAbs) 'x1とする
        End If

        Dim pntDrvMovStart As Point
        Select Case nKey
            Case System.Windows.Forms.Keys.Left, System.Windows.Forms.Keys.Right
                Dim intXDirection As Integer
                Select Case nKey
                    Case System.Windows.Forms.Keys.Left
                        ' Left is measured against the top-left visible corner and Right against
                        ' the bottom-right one; standing exactly on that corner means there is
                        ' nowhere to go.
                        pntDrvMovStart = objAbsLastRange.X0
                        intXDirection = -1
                    Case System.Windows.Forms.Keys.Right
                        pntDrvMovStart = objAbsLastRange.X1
                        intXDirection = 1
                End Select

                If pntDrvFirst = pntDrvMovStart Then
                    Return Nothing
                End If

                ' Arrow keys stop at the outer visible column. Only Tab goes on to the next or
                ' previous row.
                If blnTabCheckLast_Only1Range = False Then
                    If pntDrvFirst.X = pntDrvMovStart.X Then
                        Return Nothing
                    End If
                End If

                ' Steps one column at a time. Moving right past the last visible column goes to
                ' the first visible column of the next row. Moving left past the first goes to the
                ' last visible column of the previous row. Leaving the row range ends the move
                ' with Nothing.
                Do
                    '次位置へ移動
                    pntDrvFirst.X = pntDrvFirst.X + intXDirection

                    '折り返し
                    If pntDrvFirst.X < objAbsLastRange.X0.X Then
                        pntDrvFirst.Y = pntDrvFirst.Y - 1
                        pntDrvFirst.X = objAbsLastRange.X1.X

                    ElseIf pntDrvFirst.X > objAbsLastRange.X1.X Then
                        pntDrvFirst.Y = pntDrvFirst.Y + 1
                        pntDrvFirst.X = objAbsLastRange.X0.X

                    End If

                    '見える範囲を超えたならば選択を無効とする
                    If objAbsLastRange.IsScopeY(pntDrvFirst) = False Then
                        Return Nothing
                    End If
                Loop While objAbsLastRange.IsScopeX(pntDrvFirst) = False

            Case System.Windows.Forms.Keys.Up
                ' Up stops at row 0, the top row of the valid range.
                If pntDrvFirst.Y = objAbsLastRange.X0.Y Then
                    Return Nothing
                End If

                pntDrvFirst.Y = pntDrvFirst.Y - 1

                If objAbsLastRange.IsScopeY(pntDrvFirst) = False Then
                    Return Nothing
                End If

            Case System.Windows.Forms.Keys.Down
                ' Down stops at the last row, nMaxRow - 1.
                If pntDrvFirst.Y = objAbsLastRange.X1.Y Then
                    Return Nothing
                End If

                pntDrvFirst.Y = pntDrvFirst.Y + 1

                ' The target column must be visible; blnVisible is indexed by column number.
                If blnVisible(pntDrvFirst.X) = False Then
                    Return Nothing
                End If

        End Select

        ' A plain move collapses to the new cell. An extending move sets X1 and falls back to a
        ' single cell when it lands on the anchor.
        If blnTabCheckLast = False Then
            objAbs.X0 = pntDrvFirst
            objAbs.SetNull(POS.X1)
        Else
            objAbs.X1 = pntDrvFirst
            If objAbs.X0 = objAbs.X1 Then
                objAbs.SetNull(POS.X1)
            End If
        End If

        Return objAbs
    End Function

    ''' <summary>キーを処理し、新しい絶対座標選択範囲を返す(Home) 無効ならばNulを返す</summary>
    Private Function ProcessDataGridViewKey_GetHomeKeyPos() As clsCelRange
        Dim intXmin As Integer
        Dim nCnt As Integer
        Dim objAbs As New clsCelRange

        'まず
        objAbs.SetRange(mVirRowInf.objAbsSel)

        If objAbs.IsNull = True Then
            objAbs.X0 = GetCurCursolPos()
        End If

        '次に(x0が、可視位置となった時を採用)
        For nCnt = 0 To Me.ColumnCount - 1
            If Me.Columns(nCnt).Visible = True Then
                intXmin = nCnt
                Exit For
            End If
        Next

        ' Nothing is returned only when the grid has no columns at all.
        If intXmin >= Me.ColumnCount Then
            objAbs = Nothing
            Return Nothing
        Else
            ' Plain Home goes to the leftmost column of the moving end's row, and Ctrl+Home goes
            ' to row 0. Shift+Home extends X1 to the leftmost column of the same row, and
            ' Ctrl+Shift+Home extends X1 to row 0. When X1 is null, Shift copies X0's row into it
            ' first so the new end stays on the anchor's row.
            If mblnCtrl = False And mblnShift = False Then
                '一番左↓へ行く
                If objAbs.IsRange = True Then
                    objAbs.X0.X = intXmin
                    objAbs.X0.Y = objAbs.X1.Y
                    objAbs.SetNull(POS.X1)
                Else
                    objAbs.X0.X = intXmin
                    objAbs.SetNull(POS.X1)
                End If
            ElseIf mblnCtrl = True And mblnShift = False Then
                objAbs.X0.Y = 0
                objAbs.X0.X = intXmin
                objAbs.SetNull(POS.X1)
            ElseIf mblnCtrl = False And mblnShift = True Then
                If objAbs.IsRange = False Then
                    objAbs.X1.Y = objAbs.X0.Y
                End If
                objAbs.X1.X = intXmin
            ElseIf mblnCtrl = True And mblnShift = True Then
                objAbs.X1.X = intXmin
                objAbs.X1.Y = 0
            End If

            Return objAbs
        End If
    End Function

    ''' <summary>キーを処理し、新しい絶対座標選択範囲を返す(End) 無効ならばNulを返す</summary>
    Private Function ProcessDataGridViewKey_GetEndKeyPos() As clsCelRange
        ' Mirrors the Home handler: it searches for the rightmost visible column, and Ctrl uses
        ' the last absolute row, nMaxRow - 1.
        Dim intXmax As Integer
        Dim nCnt As Integer
        Dim objAbs As New clsCelRange

        'まず
        objAbs.SetRange(mVirRowInf.objAbsSel)

        If objAbs.IsNull = True Then
            objAbs.X0 = GetCurCursolPos()
        End If

        '次に(x0が、可視位置となった時を採用)
        For nCnt = Me.ColumnCount - 1 To 0 Step -1
            If Me.Columns(nCnt).Visible = True Then
                intXmax = nCnt
                Exit For
            End If
        Next

        ' The backward loop leaves nCnt at -1 when no column is visible or there are none, and
        ' then no move is made.
        If nCnt < 0 Then
            objAbs = Nothing
            Return Nothing
        Else
            If mblnCtrl = False And mblnShift = False Then
                '一番右↓へ行く
                If objAbs.IsRange = True Then
                    objAbs.X0.Y = objAbs.X1.Y
                End If
                objAbs.X0.X = intXmax
                objAbs.SetNull(POS.X1)
            ElseIf mblnCtrl = True And mblnShift = False Then
                objAbs.X0.X = intXmax
                objAbs.X0.Y = mVirRowInf.nMaxRow - 1
                objAbs.SetNull(POS.X1)
            ElseIf mblnCtrl = False And mblnShift = True Then
                If objAbs.IsRange = False Then
                    objAbs.X1.Y = objAbs.X0.Y
                End If
                objAbs.X1.X = intXmax
            ElseIf mblnCtrl = True And mblnShift = True Then
                objAbs.X1.X = intXmax
                objAbs.X1.Y = mVirRowInf.nMaxRow - 1
            End If

            Return objAbs
        End If

    End Function

    ''' <summary>キーを処理し、新しい絶対座標選択範囲を返す(PageUp PageDown) 無効ならばNulを返す</summary>
    Private Function ProcessDataGridViewKey_GetPageUpDownKeyPos(ByVal nKey As System.Windows.Forms.Keys) As clsCelRange
        Dim objAbs As New clsCelRange
        ' As in the arrow handler, this is the stored selection object, edited in place.
        objAbs = mVirRowInf.objAbsSel

        Dim objAbsLastRange As clsCelRange = GetAbsValidRange()
        Dim pntDrvFirst As Point = GetCurCursolPos(objAbs)

        If objAbs.IsNull(POS.X0) = True Then
            objAbs.X0 = pntDrvFirst
            objAbs.SetNull(POS.X1)
        End If

        'ページアップ用の動作をしよう
        Dim intRowPerPage As Integer = DisplayedRowCount(False)
        Select Case nKey
            Case System.Windows.Forms.Keys.PageUp
                pntDrvFirst.Y = pntDrvFirst.Y - intRowPerPage
            Case System.Windows.Forms.Keys.PageDown
                pntDrvFirst.Y = pntDrvFirst.Y + intRowPerPage
        End Select

        ' No clamping is done: a step that would pass row 0 or the last row is ignored entirely.
        ' From row 5 with 20 rows displayed, PageUp does nothing.
        If objAbsLastRange.IsScopeY(pntDrvFirst) = False Then
            'Pageの両端を超えたならば無効
            objAbs = Nothing
            objAbsLastRange = Nothing
            Return Nothing
        End If

        ' Shift extends the range to the new row; otherwise the selection collapses to it.
        If mblnShift = False Then
            objAbs.X0 = pntDrvFirst
            objAbs.SetNull(POS.X1)
        Else
            objAbs.X1 = pntDrvFirst
        End If

        objAbsLastRange = Nothing

        Return objAbs
    End Function

    ''' <summary>データグリッド表示キー最重要処理(絶対座標選択範囲と現在座標から、個々のパラメータを変更))</summary>
    Private Sub ProccessDataGridKey_UpdatePageEtc(ByRef objAbsNewRange As clsCelRange, ByVal pntNewCur As System.Drawing.Point)

        ' GetCurCursolPos yields (-1, -1) when nothing is selected and there is no current cell;
        ' both selections are then emptied.
        If pntNewCur.X = -1 And pntNewCur.Y = -1 Then
            'グリッドに1行もない場合
            mVirRowInf.objAbsSel.SetNull()
            mVirRowInf.objGridSel.SetNull()
            Exit Sub
        End If

        '色を全部サヨウナラ
        ClearGridColors()

        'ページ上あたらしい位置があるページでなければ戻す
        Dim blnNeedCheckDisplay As Boolean = ResetPage(pntNewCur.Y)

        'あたらしい座標によるグリッドにおける選択範囲を求める
        Dim intAbsRerRow As Integer = GetRerRowNum(pntNewCur.Y)

        ' The grid scrolls when the cursor row is off screen or when ResetPage reloaded the
        ' window, because a reload changes which absolute row each grid row holds. Highlights were
        ' removed before ResetPage because they are painted by grid row and would otherwise stay
        ' on the wrong rows.
        If IsRowDisplayed(intAbsRerRow) = False Or blnNeedCheckDisplay = True Then
            'グリッドにおける現在行が非表示(今回表示範囲外)ならば
            '見える状態にする

            '行を先頭にする
            Dim intGrdFirstRow As Integer = intAbsRerRow - (DisplayedRowCount(False) \ 2)
            ' The cursor row is placed about half a screen from the top: grid row 130 with 20 rows
            ' displayed gives first displayed row 120. Rows near the top clamp to 0.
            If intGrdFirstRow < 0 Then intGrdFirstRow = 0
            Me.FirstDisplayedScrollingRowIndex = intGrdFirstRow

            'スクロールバーの位置の行が表示されていなければ、スクロールバーを変更する
            If Not (IsAbsRowInScope(mVirRowInf.scrVScrollBar.Value) AndAlso _
                    IsRowDisplayed(GetRerRowNum(mVirRowInf.scrVScrollBar.Value)) = True) Then
                ' The external bar moves to the cursor row only when its own row is outside the
                ' window or off screen, so a small move within the view leaves it alone. The flag
                ' keeps HandleScroll from starting the timer while the bar is being set.
                mVirRowInf.blnScrollbyProgram = True
                mVirRowInf.scrVScrollBar.Value = pntNewCur.Y
                mVirRowInf.blnScrollbyProgram = False
            End If

            'Rfresh
            Me.Refresh()
        End If

        ' Columns scroll separately: an off-screen cursor column becomes the first displayed one.
        If IsColDisplayed(pntNewCur.X) = False Then
            'コラムに無ければ代入
            Me.FirstDisplayedScrollingColumnIndex = pntNewCur.X
        End If

        ' The grid range is built only after any reload, because it depends on the window now
        ' loaded.
        Dim objGrdNewRange As clsCelRange = ConvRangeToGrid(objAbsNewRange)

        ' Only a single-cell selection moves the current cell; extending a range leaves it in
        ' place.
        If objGrdNewRange.IsPoint Then
            'カレントセル入れ替え
            Dim intGrdRow As Integer = GetRerRowNum(pntNewCur.Y)
            CurrentCell = Me.Item(pntNewCur.X, intGrdRow)
        End If

        'あたらしいグリッド範囲に対し、以前の選択範囲と一度リセットしてから選択
        'あたらしいグリッド範囲で、カレントのグリッド選択位置がセレクト状態でなければDisable
        ReSelectGrid(objGrdNewRange, mVirRowInf.objGridSel)

        'セレクト状態要素反映＆書きだし
        mVirRowInf.objAbsSel.SetRange(objAbsNewRange)
        ' The grid selection is saved only after ReSelectGrid has used the old value. The absolute
        ' copy above may be onto the same object when a key handler edited the stored selection in
        ' place.
        mVirRowInf.objGridSel.SetRange(objGrdNewRange)

        objGrdNewRange = Nothing

        ' Highlights are repainted at their positions in the window now loaded.
        SetGridColors()
    End Sub

    ''' <summary>コラム追加時にスクロールバーのサイズ等変更</summary>
    Protected Overrides Sub OnColumnAdded(ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
        ' A column change alters the grid's layout, so the external bar is repositioned after the
        ' base handles it.
        MyBase.OnColumnAdded(e)

        'スクロールバーリサイズ
        ResizeScroolBar()
    End Sub

    ''' <summary>コラム削除時にスクロールバーのサイズ等変更</summary>
    Protected Overrides Sub OnColumnRemoved(ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
        ' Same repositioning after a column is removed.
        MyBase.OnColumnRemoved(e)

        'スクロールバーリサイズ
        ResizeScroolBar()
    End Sub

    ''' <summary>リサイズ時にスクロールバーのサイズ等変更</summary>
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        ' The bar follows the grid's new size and position.
        MyBase.OnResize(e)

        'スクロールバーリサイズ
        ResizeScroolBar()
    End Sub

    ''' <summary>マウスダウン時に処理</summary>
    Protected Overrides Sub OnCellMouseDown(ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)

        ' Header clicks and non-left buttons go straight to the base without touching the stored
        ' selection.
        If e.RowIndex < 0 Then
            MyBase.OnCellMouseDown(e)
            Exit Sub
        End If

        If (e.Button And MouseButtons.Left) <> MouseButtons.Left Then
            MyBase.OnCellMouseDown(e)
            Exit Sub
        End If

        'ctrlが押されている場合
        If mblnCtrl = True Then
            ' Ctrl+click starts a new single-cell selection at the clicked cell in absolute rows.
            ' ReSelectGrid deselects the previous grid range before the base sees the click.
            Dim objAbs As clsCelRange
            objAbs = mVirRowInf.objAbsSel

            objAbs.X0.X = e.ColumnIndex
            objAbs.X0.Y = GetAbsRowNum(e.RowIndex)
            objAbs.SetNull(POS.X1)

            'グリッド上更新
            Dim objGrd As clsCelRange = ConvRangeToGrid(mVirRowInf.objAbsSel)
            ReSelectGrid(objGrd, mVirRowInf.objGridSel)
            mVirRowInf.objGridSel.SetRange(objGrd)
            objGrd = Nothing

            'カレントセル更新
            Me.CurrentCell = Me.Item(e.ColumnIndex, e.RowIndex)

            objAbs = Nothing

            MyBase.OnCellMouseDown(e)

        ElseIf mblnShift = True Then
            ' Shift+click extends the selection. With no anchor, the clicked cell becomes the
            ' anchor. Otherwise X1 moves to the clicked cell, collapsing to a single cell when it
            ' equals the anchor, and the grid's selected cells are redrawn from the stored range.
            Dim objAbs As clsCelRange
            Dim objGrd As clsCelRange
            objAbs = mVirRowInf.objAbsSel

            If objAbs.IsNull(POS.X0) = True Then
                objAbs.X0.X = e.ColumnIndex
                objAbs.X0.Y = GetAbsRowNum(e.RowIndex)
                objAbs.SetNull(POS.X1)
                Me.CurrentCell = Me.Item(e.ColumnIndex, e.RowIndex)
                MyBase.OnCellMouseDown(e)
                Exit Sub
            Else
                objAbs.X1.X = e.ColumnIndex
                objAbs.X1.Y = GetAbsRowNum(e.RowIndex)

                If objAbs.X0 = objAbs.X1 Then objAbs.SetNull(POS.X1)

                'グリッド上更新
                objGrd = ConvRangeToGrid(mVirRowInf.objAbsSel)
                ReSelectGrid(objGrd, mVirRowInf.objGridSel)
                mVirRowInf.objGridSel.SetRange(objGrd)
                objGrd = Nothing
            End If

            objAbs = Nothing
            MyBase.OnCellMouseDown(e)
        Else
            ' A plain click resets the selection to the clicked cell. The visible selection is
            ' left to the base grid's own click handling.
            Dim objAbs As clsCelRange
            objAbs = mVirRowInf.objAbsSel

            If e.RowIndex = -1 Then
                'シフトコールによりセルが準備できていない
                Exit Sub
            End If

            objAbs.X0.X = e.ColumnIndex
            objAbs.X0.Y = GetAbsRowNum(e.RowIndex)
            objAbs.SetNull(POS.X1)
            Me.CurrentCell = Me.Item(e.ColumnIndex, e.RowIndex)

            objAbs = Nothing
            MyBase.OnCellMouseDown(e)

        End If

    End Sub

    ''' <summary>マウスアップ時に処理</summary>
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim objGrd As clsCelRange
        Dim pntPos As System.Drawing.Point

        ' After a left-button release, the current cell completes the selection. It becomes the
        ' anchor when none exists, otherwise X1, which collapses to a single cell when it equals
        ' the anchor. Only the stored grid range is refreshed here.
        If (e.Button And MouseButtons.Left) <> MouseButtons.Left Then
            '無視
        Else
            ' (-1, -1) stands for no current cell or a header cell.
            pntPos.X = -1
            pntPos.Y = -1
            If CurrentCell Is Nothing = False Then
                If CurrentCell.RowIndex >= 0 And CurrentCell.ColumnIndex >= 0 Then
                    pntPos.X = Me.CurrentCell.ColumnIndex   'まぁ
                    pntPos.Y = GetAbsRowNum(Me.CurrentCell.RowIndex)
                End If
            End If

            Dim objAbs As clsCelRange
            objAbs = mVirRowInf.objAbsSel

            If objAbs.IsNull(POS.X0) = True Then
                objAbs.X0 = pntPos
                objAbs.SetNull(POS.X1)
            Else
                objAbs.X1 = pntPos
                If objAbs.X0 = objAbs.X1 Then
                    objAbs.SetNull(POS.X1)
                End If
            End If

            objAbs = Nothing

            '表示グリッド選択範囲更新
            objGrd = ConvRangeToGrid(mVirRowInf.objAbsSel)
            mVirRowInf.objGridSel.SetRange(objGrd)
            objGrd = Nothing
        End If

        MyBase.OnMouseUp(e)
    End Sub

    ''' <summary>マウス押されながらマウス移動時処理</summary>
    Protected Overrides Sub OnCellMouseMove(ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        Dim objGrd As clsCelRange
        Dim pntPos As System.Drawing.Point

        ' Only left-button drags over real cells extend the selection. X1 follows the cell under
        ' the pointer, converted to an absolute row.
        If e.RowIndex < 0 Or e.ColumnIndex < 0 Then
            MyBase.OnCellMouseMove(e)
            Exit Sub
        ElseIf (e.Button And MouseButtons.Left) <> MouseButtons.Left Then
            MyBase.OnCellMouseMove(e)
            Exit Sub
        End If

        pntPos.X = e.ColumnIndex
        pntPos.Y = GetAbsRowNum(e.RowIndex)

        Dim objAbs As clsCelRange
        objAbs = mVirRowInf.objAbsSel

        If objAbs.IsNull(POS.X0) = True Then
            objAbs.X0 = pntPos
            objAbs.SetNull(POS.X1)
        Else
            objAbs.X1 = pntPos

            If objAbs.X0 = objAbs.X1 Then
                objAbs.SetNull(POS.X1)
            End If
        End If

        objAbs = Nothing

        '表示グリッド選択範囲更新
        objGrd = ConvRangeToGrid(mVirRowInf.objAbsSel)
        ' Only the stored grid range is updated; the base grid draws the drag selection itself.
        mVirRowInf.objGridSel.SetRange(objGrd)
        objGrd = Nothing

        MyBase.OnCellMouseMove(e)
    End Sub

    ''' <summary>マウスホイール動作時</summary>
    Private Sub DGViewEx_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel

        ' A hidden bar means every row of the window fits on screen, so the wheel does nothing
        ' here.
        If mVirRowInf.scrVScrollBar.Visible = False Then
            Exit Sub
        End If

        If e.Delta = 0 Then Exit Sub

        '継承時　ビジーループ　スイッチ無しならば　同期し、タイマー開始となった時点で、色んな処理が行われる

        Dim intChangeVal As Integer
        ' One standard notch (Delta 120) gives CInt(1.2) = 1 row, and two notches give 2. Because
        ' the change is subtracted, wheeling forward lowers the bar value and moves up: value 50
        ' with Delta 120 becomes 49.
        intChangeVal = CInt(e.Delta / 100 * 1)

        With mVirRowInf.scrVScrollBar
            Dim intScrValue As Integer = .Value
            intScrValue = intScrValue - intChangeVal
            ' The value is clamped to the bar's range. Nothing happens when the clamped value
            ' equals the current one.
            intScrValue = Math.Max(intScrValue, .Minimum)
            intScrValue = Math.Min(intScrValue, .Maximum)
            If .Value <> intScrValue Then
                .Value = intScrValue
                ' HandleScroll is called directly to start the same debounce timer that the bar's
                ' Scroll event starts.
                HandleScroll(Nothing, Nothing)
            End If
        End With

    End Sub

#End Region

#Region "Scroll"
    'スクロール実行プロシジャ
    Private Sub HandleScroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs)

        ' Scroll events raised while the control itself moves the bar are ignored, so they cannot
        ' start a second window move.
        If mVirRowInf.blnScrollbyProgram = True Then
            'プログラムによるscrollイベント発生なのでリターン
            Exit Sub
        End If

        ' Stop then Start restarts the interval, so a run of scroll events yields a single tick
        ' about 50 ms after the last one.
        With mVirRowInf.timScrollUpdate
            .Enabled = True
            .Stop()
            .Start()
        End With

    End Sub

    'Scroll完了時に動かすタイマー
    Protected Sub timScrollUpdate_tick(ByVal sender As Object, ByVal e As EventArgs)

        ' The flag keeps a tick from re-entering while one is running and tells WaitTimer when the
        ' work is done.
        If mVirRowInf.blnTimerRunning = True Then
            Exit Sub
        Else
            mVirRowInf.blnTimerRunning = True
        End If

        'キーイベントの後にタイマーイベントが発生したとしても、同期は必要である
        '最後にグリッドを反映するだけだが特に貴重でもない

        'スクロールの最終位置決定
        MoveGrdByScr()

        ' The timer stays stopped until the next scroll event restarts it.
        mVirRowInf.StopTimer()

        mVirRowInf.blnTimerRunning = False

    End Sub

    'グリッドの表示位置をスクロールバーに合わせる
    Private Sub MoveGrdByScr()

        '色を全部サヨウナラ
        ClearGridColors()

        'ページ上あたらしい位置があるページでなければ戻す
        Dim blnNeedCheckDisplay As Boolean = ResetPage(mVirRowInf.scrVScrollBar.Value)

        ' Highlights are removed before ResetPage may reload the window and repainted afterwards,
        ' because they are stored by absolute row but painted by grid row. The bar value is an
        ' absolute row; once the window is settled it is converted to a grid row and made the
        ' first displayed row.
        Dim pntCur As Point
        pntCur.X = Me.FirstDisplayedScrollingColumnIndex
        pntCur.Y = GetRerRowNum(mVirRowInf.scrVScrollBar.Value)

        Me.FirstDisplayedScrollingRowIndex = pntCur.Y

        'Rfresh
        Me.Refresh()

        ' The stored absolute selection is projected onto the current window, and the grid's
        ' selected cells are brought in line with it.
        Dim objGrd As clsCelRange = ConvRangeToGrid(mVirRowInf.objAbsSel)
        ReSelectGrid(objGrd, mVirRowInf.objGridSel)
        mVirRowInf.objGridSel.SetRange(objGrd)
        objGrd = Nothing

        SetGridColors()
    End Sub

#End Region

#Region "Methord"

    ''' <summary>絶対行から相対行が判る</summary>
    Public Function GetRerRowNum(ByVal nAbsRow As Integer) As Integer
        ' Subtracts the first absolute row of the loaded window. With 200 rows per page, page 1
        ' with the half flag starts at 200 + 100 = 300, so absolute row 430 is grid row 130. The
        ' result is not range-checked; IsAbsRowInScope tells whether it falls in the window.
        With mVirRowInf
            ''現在の表示開始先頭
            Dim intPageTopAbsRowNum As Integer
            intPageTopAbsRowNum = .intRowPerPage * .nCurVirtualPage
            If .blnCurVirtualPageHalf = True Then
                intPageTopAbsRowNum = intPageTopAbsRowNum + .intRowPerPage \ 2
            End If

            nAbsRow -= intPageTopAbsRowNum
        End With

        Return nAbsRow
    End Function

    Public Function GetAbsRowNum(ByVal nGrdOffsetRow As Integer) As Integer
        ' Inverse of GetRerRowNum: grid row 130 on page 1 with the half flag is absolute row 430.
        ' Before any window is loaded, every grid row maps to 0.
        If mVirRowInf.nCurVirtualPage = -1 Then
            Return 0
        End If

        Dim nAbsRow As Integer
        nAbsRow = nGrdOffsetRow

        nAbsRow = nAbsRow + mVirRowInf.nCurVirtualPage * mVirRowInf.intRowPerPage
        If mVirRowInf.blnCurVirtualPageHalf = True Then
            nAbsRow = nAbsRow + mVirRowInf.intRowPerPage \ 2
        End If

        Return nAbsRow
    End Function

    ''' <summary>絶対行からページ数が判る</summary>
    Private Sub GetPage(ByVal nAbsRow As Integer, ByRef nPage As Integer, ByRef blnHalf As Boolean)
        Dim nPageOffset As Integer
        ' Same as the four-argument form; the offset within the page is discarded.
        GetPage(nAbsRow, nPage, blnHalf, nPageOffset)
    End Sub
    Private Sub GetPage(ByVal nAbsRow As Integer, ByRef nPage As Integer, ByRef blnHalf As Boolean, ByRef nPageOffset As Integer)
        ' -1 means no row. The page becomes -1, the same value that marks no window loaded.
        If nAbsRow = -1 Then
            nPage = -1
            Exit Sub
        End If

        With mVirRowInf

            Dim intWork As Integer

            '通常ページ位置
            nPageOffset = nAbsRow Mod .intRowPerPage
            nPage = nAbsRow \ .intRowPerPage

            '半点位置(4分の1を中心とする)
            blnHalf = False
            intWork = nPageOffset

            If intWork < .intRowPerPage \ 4 Then
                If nPage > 0 Then
                    nPage = nPage - 1
                    blnHalf = True
                End If

            ElseIf intWork > .intRowPerPage - .intRowPerPage \ 4 Then
                blnHalf = True
            Else
            End If

        End With
    End Sub
    ''' <summary>最大行数及び絶対行が同一の値である前提</summary>
    Private Function ResetPage(ByVal nAbsRow As Integer, _
                            Optional ByVal blnForceUpdate As Boolean = False) As Boolean

        ' Decides whether the loaded window must move so nAbsRow can be shown. It moves the window
        ' if so, or when forced, and sets the grid's RowCount to the rows the new window holds. It
        ' returns True when it reloaded. A row of -1 is treated as row 0.
        If nAbsRow = -1 Then
            nAbsRow = 0
        End If

        Dim nAbsRowGet As Integer = nAbsRow
        Dim nTmpMaxRow As Integer = mVirRowInf.nMaxRow

        Dim nTmpMaxPage As Integer
        ' nTmpMaxPage is the index of the last page: 450 rows at 200 per page give (450 - 1) \ 200
        ' = 2.
        If nTmpMaxRow = 0 Then
            nTmpMaxPage = 0
        Else
            nTmpMaxPage = (mVirRowInf.nMaxRow - 1) \ mVirRowInf.intRowPerPage
        End If

        '開始最小
        Dim nPageMinimumAbs As Integer = mVirRowInf.nCurVirtualPage * mVirRowInf.intRowPerPage

        If mVirRowInf.blnCurVirtualPageHalf = True Then
            nPageMinimumAbs = nPageMinimumAbs + mVirRowInf.intRowPerPage \ 2
        End If

        '開始+１ページ数
        Dim nPageMaximumAbs As Integer = nPageMinimumAbs + mVirRowInf.intRowPerPage

        '規定外なら範囲変更
        If nPageMaximumAbs > mVirRowInf.nMaxRow Then
            nPageMaximumAbs = mVirRowInf.nMaxRow
        End If

        Dim blnInPage As Boolean
        ' The current window covers its start row up to, but not including, start + RowPerPage,
        ' cut at the total. On page 1 with the half flag and 450 rows, that is rows 300 to 449.
        If nAbsRowGet >= nPageMinimumAbs And nAbsRowGet < nPageMaximumAbs Then
            blnInPage = True
        Else
            blnInPage = False
        End If

        '強制リセット行数決定
        Dim blnReset As Boolean
        ' Rules in order: no window yet, reload. All data on page 0, or the target in the last
        ' page's window, keep. The target in a half-page window that already reaches the end of
        ' the data, keep. The target inside with a full screen of rows still below it, keep,
        ' unless the grid's last row shows with empty space beneath. Anything else reloads,
        ' including a target near the window's bottom.
        If mVirRowInf.nCurVirtualPage = -1 Then
            blnReset = True
        ElseIf nTmpMaxPage = 0 Then
            blnReset = False
        ElseIf blnInPage = True And mVirRowInf.nCurVirtualPage = nTmpMaxPage Then
            blnReset = False
        ElseIf blnInPage = True And mVirRowInf.nCurVirtualPage = nTmpMaxPage - 1 _
                And mVirRowInf.blnCurVirtualPageHalf = True _
                And mVirRowInf.nMaxRow - nTmpMaxPage * mVirRowInf.intRowPerPage < mVirRowInf.intRowPerPage \ 2 Then
            blnReset = False
        ElseIf blnInPage = True And nAbsRowGet + DisplayedRowCount(False) < nPageMaximumAbs Then
            '画面内がすでに更新されているならば
            '最後の一行分より上ということである
            blnReset = False

            'その場合、末尾表示の有無のチェック
            If Me.RowCount > 0 AndAlso Me.Rows(Me.RowCount - 1).Displayed = True Then
                ' Empty space under the last loaded row, above the horizontal bar, means the
                ' window ends on screen, so a reload is requested to bring in more rows.
                Dim rect As Rectangle = Me.GetCellDisplayRectangle(Me.FirstDisplayedScrollingColumnIndex, Me.RowCount - 1, True)
                Dim rect2 As Rectangle = Me.HorizontalScrollBar.Bounds
                '水平スクロールバー＋TOP＋高さが自身の高さを超える場合、省略可能
                If rect.Bottom + rect2.Height < Me.Height Then
                    blnReset = True
                End If
            End If
        Else
            blnReset = True
        End If

        ' VRowCount forces a reload so RowCount follows a new total.
        If blnForceUpdate = True Then
            blnReset = True
        End If

        If blnReset = True Then

            '現在のページを設定
            Dim intNewPage As Integer
            Dim blnNewPageHalf As Boolean
            Dim intNewPageOffset As Integer
            ' The new window is chosen by GetPage from nAbsRow alone, not from the current window.
            GetPage(nAbsRow, intNewPage, blnNewPageHalf, intNewPageOffset)
            mVirRowInf.nCurVirtualPage = intNewPage
            mVirRowInf.blnCurVirtualPageHalf = blnNewPageHalf

            'データライン数変更決定
            Dim blnIsRowCountChanged As Boolean = False
            ' On the last page the window holds the remainder. 580 rows at 200 per page leave 180
            ' on page 2, or 80 when the window starts half way at row 500. A total that is an
            ' exact multiple gives a full page, and 0 rows give 0.
            If mVirRowInf.nCurVirtualPage = nTmpMaxPage Then
                Dim L As Integer = mVirRowInf.nMaxRow Mod mVirRowInf.intRowPerPage
                If mVirRowInf.nMaxRow = 0 Then
                    L = 0
                ElseIf L = 0 Then
                    L = mVirRowInf.intRowPerPage
                End If
                If mVirRowInf.blnCurVirtualPageHalf = True Then
                    L = L - mVirRowInf.intRowPerPage \ 2
                End If
                MyBase.RowCount = L
                blnIsRowCountChanged = True
            ElseIf mVirRowInf.nCurVirtualPage = nTmpMaxPage - 1 And mVirRowInf.blnCurVirtualPageHalf = True Then
                '半点で最後のページなら条件付き変更
                If mVirRowInf.nMaxRow < nTmpMaxPage * mVirRowInf.intRowPerPage + mVirRowInf.intRowPerPage \ 2 Then
                    ' A half-page window on the second-to-last page can reach past the data. With
                    ' 450 rows it starts at 300 and holds 450 mod 200 + 100 = 150 rows.
                    Dim L As Integer = mVirRowInf.nMaxRow Mod mVirRowInf.intRowPerPage
                    L = L + mVirRowInf.intRowPerPage \ 2
                    MyBase.RowCount = L
                    blnIsRowCountChanged = True
                Else
                    If MyBase.RowCount <> mVirRowInf.intRowPerPage Then
                        MyBase.RowCount = mVirRowInf.intRowPerPage
                        blnIsRowCountChanged = True
                    End If
                End If

            Else
                ' RowCount is assigned only when it differs, so moving between two full windows
                ' keeps the grid's row count unchanged.
                If MyBase.RowCount <> mVirRowInf.intRowPerPage Then
                    MyBase.RowCount = mVirRowInf.intRowPerPage
                    blnIsRowCountChanged = True
                End If
            End If

            '変更
            If blnIsRowCountChanged = True Then
                ' After a change, the stored grid selection is clamped to the new last grid row,
                ' so later selection loops stay inside the grid.
                If mVirRowInf.objGridSel.IsNull(POS.X0) = False Then
                    mVirRowInf.objGridSel.X0.Y = Math.Min(mVirRowInf.objGridSel.X0.Y, Me.RowCount - 1)
                    If mVirRowInf.objGridSel.IsNull(POS.X1) = False Then
                        mVirRowInf.objGridSel.X1.Y = Math.Min(mVirRowInf.objGridSel.X1.Y, Me.RowCount - 1)
                    End If
                End If
            End If

        End If

        Return blnReset

    End Function

    ''' <summary>絶対座標範囲をグリッドの表示座標範囲に変換する NotNullを返す</summary>
    Private Function ConvRangeToGrid(ByVal objAbsRange As clsCelRange) As clsCelRange
        Dim objGrdRange As clsCelRange
        objGrdRange = New clsCelRange
        Dim X0In As Boolean
        Dim X1In As Boolean
        Dim pntMin As Integer
        Dim pntMax As Integer

        With objAbsRange
            ' Projects an absolute selection onto the loaded window. The result is always an
            ' object, and it is empty when nothing of the selection lies in the window.
            If .IsNull(POS.X0) Then
                objGrdRange.SetNull()
                Return objGrdRange
            End If

            'オートスクロールノ影響がある
            If .IsNull(POS.X1) Then
                ' A single cell maps only when its row is in the window.
                If IsAbsRowInScope(.X0.Y) = False Then
                    objGrdRange.SetNull()
                Else
                    objGrdRange.X0.X = .X0.X
                    objGrdRange.X0.Y = GetRerRowNum(.X0.Y)
                    objGrdRange.SetNull(POS.X1)
                End If
                Return objGrdRange
            End If

            Dim objAbsBase As New clsCelRange
            objAbsBase.SetRange(objAbsRange)
            ' The range is normalized first, so X0 is the upper end when deciding which ends fall
            ' inside.
            objAbsBase.SwapPos()

            X0In = IsAbsRowInScope(objAbsBase.X0.Y)
            X1In = IsAbsRowInScope(objAbsBase.X1.Y)
            If X0In Then
                objAbsBase.X0.Y = GetRerRowNum(objAbsBase.X0.Y)
            End If
            If X1In Then
                objAbsBase.X1.Y = GetRerRowNum(objAbsBase.X1.Y)
            End If

            ' An end outside the window is cut to the window edge on its side: an upper end above
            ' it becomes grid row 0, and a lower end below it becomes the last grid row. With a
            ' window of rows 300 to 499, selection rows 250 to 320 become grid rows 0 to 20.
            If X0In And X1In Then
                '座標も範囲表示内ならば
                objGrdRange.X0.Y = objAbsBase.X0.Y
                objGrdRange.X0.X = objAbsBase.X0.X
                objGrdRange.X1.Y = objAbsBase.X1.Y
                objGrdRange.X1.X = objAbsBase.X1.X
                objGrdRange.SwapPos()
            ElseIf X0In = False And X1In = False Then
                '共に上あるいは下にはみ出している場合
                Dim B0 As Boolean = False   '範囲より上か？
                Dim B1 As Boolean = False   '範囲より上か？

                With mVirRowInf
                    pntMin = .nCurVirtualPage * .intRowPerPage
                    If .blnCurVirtualPageHalf = True Then pntMin = pntMin + .intRowPerPage \ 2
                    pntMax = Math.Min(.nMaxRow, pntMin + .intRowPerPage)
                End With

                ' When both ends are outside, the range either lies wholly above or below the
                ' window, giving an empty result, or covers it entirely, giving all grid rows.
                If objAbsBase.X0.Y < pntMin Then B0 = True
                If objAbsBase.X1.Y < pntMin Then B1 = True

                'Y両方ともに範囲より上の場合
                If B0 = B1 Then
                    objGrdRange.SetNull()
                Else
                    objGrdRange.X0.Y = 0
                    objGrdRange.X0.X = objAbsBase.X0.X
                    objGrdRange.X1.Y = Me.RowCount - 1
                    objGrdRange.X1.X = objAbsBase.X1.X
                End If
            ElseIf X0In = True And X1In = False Then
                objGrdRange.X0.Y = objAbsBase.X0.Y
                objGrdRange.X0.X = objAbsBase.X0.X
                objGrdRange.X1.Y = Me.RowCount - 1
                objGrdRange.X1.X = objAbsBase.X1.X
            ElseIf X0In = False And X1In = True Then
                objGrdRange.X0.Y = 0
                objGrdRange.X0.X = objAbsBase.X0.X
                objGrdRange.X1.Y = objAbsBase.X1.Y
                objGrdRange.X1.X = objAbsBase.X1.X
            End If
            objAbsBase = Nothing
            Return objGrdRange
        End With
    End Function

    ''' <summary>グリッド範囲を絶対範囲やに変換する。格納対象をNotnullならば省略場合は省略</summary>
    Private Function ConvRangeToAbs(ByRef objGrdRange As clsCelRange) As clsCelRange
        ' Converts each set corner's row with GetAbsRowNum and normalizes a range. No clipping is
        ' needed, since every grid row has an absolute row.
        Dim objAbsRange As New clsCelRange
        With objGrdRange
            If .IsNull(POS.X0) Then
                objAbsRange.SetNull()
            Else
                objAbsRange.X0 = .X0
                objAbsRange.X0.Y = GetAbsRowNum(objAbsRange.X0.Y)
                If .IsNull(POS.X1) Then
                    objAbsRange.SetNull(POS.X1)
                Else
                    objAbsRange.X1 = .X1
                    objAbsRange.X1.Y = GetAbsRowNum(objAbsRange.X1.Y)
                    objAbsRange.SwapPos()
                End If
            End If
        End With

        Return objAbsRange
    End Function

    ''' <summary>グリッドをリセットしてから新しい範囲を選択する</summary>
    Private Sub ReSelectGrid(ByVal objSetRange As clsCelRange, ByVal objSelectedRange As clsCelRange)
        Dim objSummaryRange As clsCelRange
        objSummaryRange = New clsCelRange

        ' Changes Selected only on cells that can change, meaning those in the old grid selection
        ' or the new one, instead of the whole grid. An empty new range deselects every cell of
        ' the old range.
        If objSetRange.IsNull = True Then
            Dim objClearRange As New clsCelRange
            objClearRange.SetRange(objSelectedRange)

            If objClearRange.IsNull = True Then
                Exit Sub
            End If

            If objClearRange.IsNull(POS.X1) Then
                ' A single cell is widened to a one-cell range so the loops below cover it.
                objClearRange.X1 = objClearRange.X0
            End If

            With objClearRange
                .SwapPos()

                For nCntx As Integer = .X0.X To .X1.X
                    For nCntY As Integer = .X0.Y To .X1.Y
                        Me.Item(nCntx, nCntY).Selected = False
                    Next
                Next
            End With

            objClearRange = Nothing
        Else
            '選択された範囲と選択範囲を1セットで考える
            '選択
            Dim objNewRange As New clsCelRange
            Dim objOldRange As New clsCelRange
            'objNewRangeを考える
            objNewRange.SetRange(objSetRange)
            objOldRange.SetRange(objSelectedRange)
            ' With no old selection, only the new range is walked.
            If objOldRange.IsNull Then objOldRange.SetRange(objNewRange)

            '引数的に、あたらしい範囲は必ず範囲(ポイントでは無い)なので
            If objNewRange.IsPoint = True Then objNewRange.X1 = objNewRange.X0
            objNewRange.SwapPos()

            If objOldRange.IsPoint = True Then objOldRange.X1 = objOldRange.X0
            objOldRange.SwapPos()

            ' The bounding box of the old and new ranges holds every cell whose state may change,
            ' and each cell in it is selected exactly when it lies in the new range. With old
            ' (0,0)-(2,2) and new (1,1)-(3,1), the box (0,0)-(3,2) is walked and only (1,1), (2,1)
            ' and (3,1) end up selected.
            With objSummaryRange
                'AニューレンジとオールドRANGE総合
                .X0.X = Math.Min(objNewRange.X0.X, objNewRange.X1.X)
                .X0.X = Math.Min(.X0.X, objOldRange.X0.X)
                .X0.X = Math.Min(.X0.X, objOldRange.X1.X)

                .X0.Y = Math.Min(objNewRange.X0.Y, objNewRange.X1.Y)
                .X0.Y = Math.Min(.X0.Y, objOldRange.X0.Y)
                .X0.Y = Math.Min(.X0.Y, objOldRange.X1.Y)

                .X1.X = Math.Max(objNewRange.X0.X, objNewRange.X1.X)
                .X1.X = Math.Max(.X1.X, objOldRange.X0.X)
                .X1.X = Math.Max(.X1.X, objOldRange.X1.X)

                .X1.Y = Math.Max(objNewRange.X0.Y, objNewRange.X1.Y)
                .X1.Y = Math.Max(.X1.Y, objOldRange.X0.Y)
                .X1.Y = Math.Max(.X1.Y, objOldRange.X1.Y)
            End With

            Dim pnt As Point
            Dim X0, Y0 As Integer
            With objSummaryRange
                For X0 = .X0.X To .X1.X
                    pnt.X = X0
                    For Y0 = .X0.Y To .X1.Y
                        pnt.Y = Y0
                        Me.Item(pnt.X, pnt.Y).Selected = objNewRange.IsScopeL(pnt)
                    Next
                Next
            End With

            objSummaryRange = Nothing
            objNewRange = Nothing
            objOldRange = Nothing
        End If

    End Sub

    ''' <summary>現在の選択範囲を返す(絶対座標)</summary>
    Public Function GetSelectedRange() As clsCelRange
        ' Returns a copy, so callers cannot change the stored selection through it.
        Dim objRange As New clsCelRange
        objRange.SetRange(mVirRowInf.objAbsSel)
        Return objRange
    End Function

    ''' <summary>絶対選択範囲を強制設定</summary>
    Public Sub SetSelectedRange(ByVal objAbsRange As clsCelRange, Optional ByVal objCursol As clsCelRange = Nothing)
        ' The cursor decides which window is loaded and where the view scrolls, and it defaults to
        ' the current one. An empty cursor range gives (-1, -1), which makes the update empty both
        ' selections.
        Dim pntCursol As Point
        If objCursol Is Nothing Then
            pntCursol = GetCurCursolPos()
        Else
            If objCursol.IsNull = False Then
                pntCursol = objCursol.X0
            Else
                pntCursol.X = -1 : pntCursol.Y = -1
            End If
        End If

        ProccessDataGridKey_UpdatePageEtc(objAbsRange, pntCursol)
    End Sub

    ''' <summary>指定範囲の最終座標を返す</summary>
    Private Function GetCurCursolPos(ByVal objRange As clsCelRange) As Drawing.Point
        ' An empty range falls back to the stored selection's cursor.
        If objRange.IsNull = True Then
            'もしエラーならデフォルトパラメーター
            Return GetCurCursolPos()
        End If

        If objRange.IsNull(POS.X1) = False Then
            '範囲が有る場合、x1(後入力)
            Return objRange.X1
        Else
            '無い場合x0
            Return objRange.X0
        End If
    End Function

    ''' <summary>現在の座標を返す(絶対座標)</summary>
    Public Function GetCurCursolPos() As Drawing.Point
        Dim pntRet As Point

        Dim objRange As clsCelRange
        With mVirRowInf
            ' Reads the stored selection directly. The cursor is X1 of a range, otherwise X0. With
            ' no selection it is the grid's current cell converted to an absolute row, or (-1, -1)
            ' when there is none.
            objRange = .objAbsSel

            If objRange.IsNull(POS.X1) = True Then
                If objRange.IsNull(POS.X0) = True Then
                    'もしエラーならば
                    If CurrentCell IsNot Nothing Then
                        pntRet.X = CurrentCell.ColumnIndex
                        pntRet.Y = GetAbsRowNum(CurrentCell.RowIndex)
                    Else
                        pntRet.X = -1
                        pntRet.Y = -1
                    End If
                Else
                    pntRet = objRange.X0
                End If
            Else
                pntRet = objRange.X1
            End If
        End With

        objRange = Nothing

        Return pntRet
    End Function

    ''' <summary>絶対座標を受けて表示中か否か。無効座標ならばもちろん　falseである</summary>
    Public Function IsRowDisplayed(ByVal nRelRow As Integer) As Boolean
        'もし0行ならば必ずfalse
        If VRowCount = 0 Then Return False

        ' Takes a grid row of the loaded window and measures it in the first displayed column,
        ' once with overflow cut and once without. A partly hidden row gives two different
        ' rectangles and an off-screen row gives zero height, so only fully shown rows count.
        Dim nSavedCol As Integer
        nSavedCol = Me.FirstDisplayedScrollingColumnIndex

        ' A negative first column index means no column is on screen.
        If nSavedCol < 0 Then Return False

        Dim rectBefore As Rectangle
        Dim rectAfter As Rectangle

        rectBefore = Me.GetCellDisplayRectangle(nSavedCol, nRelRow, True)
        rectAfter = Me.GetCellDisplayRectangle(nSavedCol, nRelRow, False)

        If rectBefore <> rectAfter _
            OrElse rectBefore.Height = 0 Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>絶対行を受けて表示中か否か。無効座標ならばもちろん　falseである</summary>
    Public Function IsRowAbsDisplayed(ByVal nAbsRow As Integer) As Boolean
        ' Rows outside the loaded window are never displayed.
        If IsAbsRowInScope(nAbsRow) = False Then Return False

        Dim nRerRow As Integer = GetRerRowNum(nAbsRow)

        Return IsRowDisplayed(nRerRow)
    End Function

    ''' <summary>指定行番号を受けて表示中か否か否か</summary>
    Public Function IsColDisplayed(ByVal nCol As Integer) As Boolean

        'もし0行ならば必ずfalse
        If VRowCount = 0 Then Return False

        ' Same test as IsRowDisplayed, measured in the first displayed row, so a partly visible
        ' column counts as not displayed.
        Dim nSavedRow As Integer
        nSavedRow = Me.FirstDisplayedScrollingRowIndex

        Dim rectBefore As Rectangle
        Dim rectAfter As Rectangle
        rectBefore = Me.GetCellDisplayRectangle(nCol, nSavedRow, True)
        rectAfter = Me.GetCellDisplayRectangle(nCol, nSavedRow, False)

        'rectBefore.HeightはCollumnの行がアウトサイドならば非ゼロ
        If rectBefore <> rectAfter _
            OrElse rectBefore.Height = 0 Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>スクロールバーをサイズ調整等(作成時必須)</summary>
    Private Sub ResizeScroolBar()
        'Visibleプロパティ
        Dim blnVisible As Boolean
        ' The bar is hidden when every row of the grid is fully displayed. The comparison is with
        ' RowCount of the loaded window, not with VRowCount.
        If Me.DisplayedRowCount(False) = Me.RowCount Then
            blnVisible = False
            mVirRowInf.scrVScrollBar.Visible = False
        Else
            blnVisible = True
        End If
        mVirRowInf.scrVScrollBar.Visible = blnVisible

        '横が１ならば
        mVirRowInf.scrVScrollBar.LargeChange = Me.DisplayedRowCount(False)
        ' LargeChange is one screen of rows, so a click on the bar's track moves by a screen. The
        ' bar is attached to the grid's parent if it has none yet and laid just right of the grid,
        ' matching its top and height.
        With mVirRowInf.scrVScrollBar
            If .Parent Is Nothing Then
                .Parent = Me.Parent
            End If
            .Width = 20
            .Left = Me.Left + Me.Width
            .Top = Me.Top
            .Height = Me.Height
        End With

    End Sub

    ''' <summary>絶対座標での行（列）が現在の生絶対値の範囲に含まれるか否か 無効ならばもちろん　falseである</summary>
    Private Function IsAbsRowInScope(ByVal nAbsRow As Integer) As Boolean
        Dim nStt As Integer
        Dim nEnd As Integer
        With mVirRowInf
            ' Uses the same window bounds as ResetPage: from the start row to start + RowPerPage,
            ' cut at nMaxRow, with the upper end excluded. A row outside falls through to the
            ' default False.
            If VRowCount = 0 Then
                Return False
            End If

            nStt = .nCurVirtualPage * .intRowPerPage
            If .blnCurVirtualPageHalf = True Then nStt = nStt + .intRowPerPage \ 2
            nEnd = Math.Min(.nMaxRow, nStt + .intRowPerPage)

            If nAbsRow >= nStt And nAbsRow < nEnd Then
                Return True
            End If

        End With
    End Function


#End Region

#Region "Public Functions"

    ''' <summary>TABキーを押したようにセルを移動させる</summary>
    Public Sub MoveCellByTab(ByVal blnShift As Boolean, ByVal blnCtrl As Boolean)
        ' Emulates Tab or Shift+Tab. The modifier flags are set for this one call and then
        ' cleared, not restored to their earlier values.
        mblnShift = blnShift
        mblnCtrl = blnCtrl

        ProcessDataGridViewKeyAll(Keys.Tab)

        mblnShift = False
        mblnCtrl = False
    End Sub

    ''' <summary>見えるセル範囲を取得(0 to -1)</summary>
    Public Function GetAbsValidRange(Optional ByRef blnColVisible() As Boolean = Nothing) As clsCelRange

        ' The visibility array is filled first and handed back through the ByRef parameter whether
        ' or not there are rows.
        Dim blnVisible(ColumnCount - 1) As Boolean
        For nCnt As Integer = 0 To ColumnCount - 1
            blnVisible(nCnt) = Me.Columns(nCnt).Visible
        Next

        Dim objReturn As New clsCelRange

        If VRowCount > 0 Then
            '最大範囲
            objReturn.X0.X = 0
            ' Starts from the full data area, then moves the left edge right past hidden columns
            ' and the right edge left past hidden ones. X0.X and X1.X become the outermost visible
            ' columns, and hidden columns between them stay inside.
            objReturn.X0.Y = 0
            objReturn.X1.X = ColumnCount - 1
            objReturn.X1.Y = mVirRowInf.nMaxRow - 1

            '不可視ならば右に not Visble
            Do While blnVisible(objReturn.X0.X) = False : objReturn.X0.X += 1 : Loop
            Do While blnVisible(objReturn.X1.X) = False : objReturn.X1.X -= 1 : Loop
        Else
            '無効範囲
            objReturn.SetNull()
        End If

        blnColVisible = blnVisible
        Return objReturn
    End Function

    ''' <summary>指定座標にカラーをかける</summary>
    Public Sub SetCellColor(ByVal pntPos As Point, ByVal clrColor As System.Drawing.Color)
        ' Keeps at most three highlights, first in first out. An identical entry (same cell and
        ' color) is ignored; otherwise the first empty slot is used. When all slots are taken, the
        ' oldest is unpainted, the others shift down and the new entry goes last. The same cell
        ' with another color is stored separately, and later slots paint over earlier ones.
        Dim objNewClr As New clsVituralRowInf.clsCellColorInf
        objNewClr.pos = pntPos
        objNewClr.Color = clrColor

        Dim blnExists As Boolean = False
        Dim i As Integer
        With mVirRowInf
            For i = 0 To mVirRowInf.objCellClr.Length - 1
                If .objCellClr(i) = objNewClr Then
                    blnExists = True
                    Exit For
                End If
            Next
            If blnExists = True Then
                Exit Sub
            End If

            Dim j As Integer

            'ポジションが無い場合、加える 最後まで無い場合
            For j = 0 To mVirRowInf.objCellClr.Length - 1
                If mVirRowInf.objCellClr(j).IsNull Then
                    ' Painting happens only if the row is in the loaded window. The entry is
                    ' stored either way and painted after later window moves.
                    SetGridColor(objNewClr)
                    mVirRowInf.objCellClr(j).SetColor(objNewClr)
                    Exit Sub
                End If
            Next

            'ポジションがなく、空き地もない場合
            ClearGridColor(mVirRowInf.objCellClr(0))
            For j = 0 To mVirRowInf.objCellClr.Length - 2
                mVirRowInf.objCellClr(j).SetColor(mVirRowInf.objCellClr(j + 1))
            Next

            SetGridColor(objNewClr)
            mVirRowInf.objCellClr(mVirRowInf.objCellClr.Length - 1).SetColor(objNewClr)
        End With
    End Sub

    ''' <summary>すべてのカラー状態をリセットする</summary>
    Public Sub ClearAllCellColor()
        ' Each slot is unpainted at its old position before it is emptied.
        Dim i As Integer
        With mVirRowInf
            For i = 0 To mVirRowInf.objCellClr.Length - 1
                ClearGridColor(.objCellClr(i))
                .objCellClr(i).SetNull()
            Next
        End With
    End Sub

    ''' <summary>指定された座標にカラーを設定する①</summary>
    Private Sub SetGridColor(ByVal objCelClr As DGViewEx.clsVituralRowInf.clsCellColorInf)
        ' Rows outside the loaded window are skipped; they are painted when a later window
        ' contains them.
        If objCelClr.IsNull Then Exit Sub

        Dim nRer As Integer

        If IsAbsRowInScope(objCelClr.pos.Y) = True Then
            nRer = GetRerRowNum(objCelClr.pos.Y)
            Me.Item(objCelClr.pos.X, nRer).Style.BackColor = objCelClr.Color
        End If
    End Sub
    ''' <summary>指定された座標のカラーをクリアする①</summary>
    Private Sub ClearGridColor(ByVal objCelClr As DGViewEx.clsVituralRowInf.clsCellColorInf)
        ' Paints the entry's cell with the default window color through a temporary entry, so the
        ' stored one keeps its color.
        Dim objNullClr As New clsVituralRowInf.clsCellColorInf
        objNullClr.SetColor(objCelClr)
        objNullClr.ClearColor()

        SetGridColor(objNullClr)

        objNullClr = Nothing
    End Sub
    ''' <summary>指定された座標にカラーを設定するALL</summary>
    Private Sub ClearGridColors()
        ' Only unpaints. The stored entries stay so SetGridColors can repaint them after a window
        ' move.
        Dim i As Integer
        With mVirRowInf
            For i = 0 To mVirRowInf.objCellClr.Length - 1
                ClearGridColor(.objCellClr(i))
            Next
        End With
    End Sub
    ''' <summary>Grididに色受け渡し</summary>
    Private Sub SetGridColors()
        Dim i As Integer
        With mVirRowInf
            For i = 0 To mVirRowInf.objCellClr.Length - 1
                SetGridColor(mVirRowInf.objCellClr(i))
            Next
        End With
    End Sub

    ''' <summary>現在の表示位置を先頭位置データを返す</summary>
    Public Function GetFirstAbsCellPos() As System.Drawing.Point
        ' The top-left scrolled-in cell, with its row converted to an absolute row.
        Dim pntAbs As System.Drawing.Point

        pntAbs.X = FirstDisplayedScrollingColumnIndex
        pntAbs.Y = FirstDisplayedScrollingRowIndex
        pntAbs.Y = GetAbsRowNum(pntAbs.Y)

        Return pntAbs
    End Function

    ''' <summary>現在のDGVにおいてSelectしている範囲を返す</summary>
    Private Sub GetDgvPos(ByRef objRange As DGViewEx.clsCelRange)

        ' Computes the bounding rectangle of the base grid's selected cells, in grid rows. It
        ' starts from an empty range: X0 holds Int32.MaxValue and X1 Int32.MinValue, so the first
        ' Math.Min and Math.Max calls take the first cell's coordinates.
        objRange.SetNull()

        If SelectedCells.Count <= 0 Then
            Exit Sub
        End If

        ' Up to five selected cells are scanned directly; larger selections use the search in
        ' GetDrvPoses_fast.
        If SelectedCells.Count - 1 < 5 Then
            With objRange
                Dim sSeltd, sRow, sCol As Integer

                For sSeltd = 0 To SelectedCells.Count - 1
                    sRow = SelectedCells(sSeltd).RowIndex
                    sCol = SelectedCells(sSeltd).ColumnIndex

                    '順番が入れ替わっているのは設定中
                    .X0.Y = Math.Min(.X0.Y, sRow)
                    .X1.Y = Math.Max(.X1.Y, sRow)
                    .X0.X = Math.Min(.X0.X, sCol)
                    .X1.X = Math.Max(.X1.X, sCol)
                Next

                ' A one-cell selection is stored as a single cell.
                If .X0 = .X1 Then
                    .SetNull(POS.X1)
                End If
            End With


        Else
            '５セル以上の場合
            Me.GetDrvPoses_fast(objRange)

        End If

    End Sub
    ''' <summary>
    ''' Finds the edges of the selected block by binary search outward from one selected cell,
    ''' treating the selection as a solid rectangle. The left and right edges are found along that
    ''' cell's row. The top edge is then found along the left-edge column and the bottom edge along
    ''' the right-edge column.
    ''' </summary>
    Private Sub GetDrvPoses_fast(ByRef objRange As DGViewEx.clsCelRange)
        Dim X0_Cel As Integer
        Dim X1_Cel As Integer
        Dim Y0_Cel As Integer
        Dim Y1_Cel As Integer
        Dim X_Sel As Integer
        Dim Y_Sel As Integer

        With Me
            ' SelectedCells(0) serves as a cell known to be selected.
            X_Sel = .SelectedCells(0).ColumnIndex
            Y_Sel = .SelectedCells(0).RowIndex
        End With

        With Me
            Dim X0_Lim As Integer
            ' X0_Lim stays on a selected column and X0_Cel on an unselected one to its left, or on
            ' column 0. With columns 5 to 8 selected and a start at 8: 0/8, probe 4 is unselected,
            ' 4/8; probe 6 is selected, 4/6; probe 5 is selected, 4/5. The adjacent check then
            ' returns 5.
            X0_Cel = 0
            X0_Lim = X_Sel
            Do While X0_Cel < X0_Lim
                Dim intHalfLen0 As Integer          'X0_Celがxの何割か
                intHalfLen0 = X0_Lim - X0_Cel

                'ヒットしてない場合
                If intHalfLen0 <= 1 Then
                    '隣り合っている可能性がある
                    If .Item(X0_Cel, Y_Sel).Selected = True Then
                        If .Item(X0_Lim, Y_Sel).Selected = True Then
                            Exit Do
                        Else
                            Stop
                        End If
                    Else
                        If .Item(X0_Lim, Y_Sel).Selected = True Then
                            X0_Cel = X0_Lim
                            Exit Do
                        Else
                            Stop
                        End If
                    End If
                End If

                ' The step is half the gap rounded down: a gap of 5 gives 2.
                If intHalfLen0 Mod 2 = 1 Then intHalfLen0 = intHalfLen0 - 1
                intHalfLen0 = intHalfLen0 \ 2

                ' A hidden column is not probed. The probe moves to the nearest visible column to
                ' its left, or failing that to its right.
                If .Item(X0_Cel + intHalfLen0, Y_Sel).Visible = False Then
                    Dim nWork As Integer
                    For nWork = X0_Cel + intHalfLen0 - 1 To X0_Cel Step -1
                        If .Item(nWork, Y_Sel).Visible = True Then
                            intHalfLen0 = nWork - X0_Cel
                            Exit For
                        End If
                    Next

                    If nWork < X0_Cel Then
                        For nWork = X0_Cel + intHalfLen0 + 1 To .ColumnCount - 1
                            If .Item(nWork, Y_Sel).Visible = True Then
                                intHalfLen0 = nWork - X0_Cel
                                Exit For
                            End If
                        Next
                        If nWork >= .ColumnCount Then Stop
                    End If

                    If intHalfLen0 = 0 Then
                        If .Item(X0_Cel, Y_Sel).Selected = True Then
                            Exit Do
                        End If
                    Else
                        If .Item(X0_Lim, Y_Sel).Selected = True Then
                            X0_Cel = X0_Lim
                            Exit Do
                        Else
                            Stop
                        End If
                    End If
                End If

                If .Item(X0_Cel + intHalfLen0, Y_Sel).Selected = True Then
                    X0_Lim = X0_Cel + intHalfLen0
                Else
                    X0_Cel = X0_Cel + intHalfLen0
                End If
            Loop
        End With

        With Me
            Dim X1_Lim As Integer
            ' Mirrors the left search: X1_Cel stays on a selected column while X1_Lim moves left
            ' over unselected ones until the two are adjacent.
            X1_Cel = X_Sel
            X1_Lim = .ColumnCount - 1
            Do While X1_Cel < X1_Lim
                Dim intHalfLen1 As Integer          'X1_Celがxの何割か
                intHalfLen1 = X1_Lim - X1_Cel

                'ヒットしてない場合
                If intHalfLen1 <= 1 Then
                    '隣り合っている可能性がある
                    If .Item(X1_Cel, Y_Sel).Selected = True Then
                        If .Item(X1_Lim, Y_Sel).Selected = True Then
                            X1_Cel = X1_Lim
                        End If
                        Exit Do
                    Else
                        Stop
                    End If
                End If

                If intHalfLen1 Mod 2 = 1 Then intHalfLen1 = intHalfLen1 - 1
                intHalfLen1 = intHalfLen1 \ 2

                If .Item(X1_Cel + intHalfLen1, Y_Sel).Visible = False Then
                    Dim nWork As Integer
                    For nWork = X1_Cel + intHalfLen1 - 1 To X1_Cel Step -1
                        If .Item(nWork, Y_Sel).Visible = True Then
                            intHalfLen1 = nWork - X1_Cel
                            Exit For
                        End If
                    Next

                    If nWork < X1_Cel Then
                        For nWork = X1_Cel + intHalfLen1 + 1 To .ColumnCount - 1
                            If .Item(nWork, Y_Sel).Visible = True Then
                                intHalfLen1 = nWork - X1_Cel
                                Exit For
                            End If
                        Next
                        If nWork >= .ColumnCount Then Stop
                    End If

                    If intHalfLen1 = 0 Then
                        If .Item(X1_Cel, Y_Sel).Selected = True Then
                            If .Item(X1_Lim, Y_Sel).Selected = True Then
                                X1_Cel = X1_Lim
                            End If
                            Exit Do
                        Else
                            Stop
                        End If
                    End If
                End If

                If .Item(X1_Cel + intHalfLen1, Y_Sel).Selected = True Then
                    X1_Cel = X1_Cel + intHalfLen1
                Else
                    X1_Lim = X1_Cel + intHalfLen1
                End If
            Loop
        End With

        With Me
            Dim Y0_Lim As Integer
            ' Top edge search along the left-edge column, probing rows and row visibility the same
            ' way.
            Y0_Cel = 0
            Y0_Lim = Y_Sel
            Do While Y0_Cel < Y0_Lim
                Dim intHalfLen0 As Integer          'Y0_Celがyの何割か
                intHalfLen0 = Y0_Lim - Y0_Cel

                'ヒットしてない場合
                If intHalfLen0 <= 1 Then
                    '隣り合っている可能性がある
                    If .Item(X0_Cel, Y0_Cel).Selected = True Then
                        If .Item(X0_Cel, Y0_Lim).Selected = True Then
                            Exit Do
                        Else
                            Stop
                        End If
                    Else
                        If .Item(X0_Cel, Y0_Lim).Selected = True Then
                            Y0_Cel = Y0_Lim
                            Exit Do
                        Else
                            Stop
                        End If
                    End If
                End If

                If intHalfLen0 Mod 2 = 1 Then intHalfLen0 = intHalfLen0 - 1
                intHalfLen0 = intHalfLen0 \ 2

                If .Item(X0_Cel, Y0_Cel + intHalfLen0).Visible = False Then
                    Dim nWork As Integer
                    For nWork = Y0_Cel + intHalfLen0 - 1 To Y0_Cel Step -1
                        If .Item(X0_Cel, nWork).Visible = True Then
                            intHalfLen0 = nWork - Y0_Cel
                            Exit For
                        End If
                    Next

                    If nWork < Y0_Cel Then
                        For nWork = Y0_Cel + intHalfLen0 + 1 To .RowCount - 1
                            If .Item(X0_Cel, nWork).Visible = True Then
                                intHalfLen0 = nWork - Y0_Cel
                                Exit For
                            End If
                        Next
                        If nWork >= .RowCount Then Stop
                    End If
                End If

                If .Item(X0_Cel, Y0_Cel + intHalfLen0).Selected = True Then
                    Y0_Lim = Y0_Cel + intHalfLen0
                Else
                    Y0_Cel = Y0_Cel + intHalfLen0
                End If
            Loop
        End With

        With Me
            Dim Y1_Lim As Integer
            ' Bottom edge search along the right-edge column.
            Y1_Cel = Y_Sel
            Y1_Lim = .RowCount - 1
            Do While Y1_Cel < Y1_Lim
                Dim intHalfLen1 As Integer          'Y1_Celがyの何割か
                intHalfLen1 = Y1_Lim - Y1_Cel

                'ヒットしてない場合
                If intHalfLen1 <= 1 Then
                    '隣り合っている可能性がある
                    If .Item(X1_Cel, Y1_Cel).Selected = True Then
                        If .Item(X1_Cel, Y1_Lim).Selected = True Then
                            Y1_Cel = Y1_Lim
                        End If
                        Exit Do
                    Else
                        Stop
                    End If
                End If

                If intHalfLen1 Mod 2 = 1 Then intHalfLen1 = intHalfLen1 - 1
                intHalfLen1 = intHalfLen1 \ 2

                If .Item(X1_Cel, Y1_Cel + intHalfLen1).Visible = False Then
                    Dim nWork As Integer
                    For nWork = Y1_Cel + intHalfLen1 - 1 To Y1_Cel Step -1
                        If .Item(X1_Cel, nWork).Visible = True Then
                            intHalfLen1 = nWork - Y1_Cel
                            Exit For
                        End If
                    Next

                    If nWork < Y1_Cel Then
                        For nWork = Y1_Cel + intHalfLen1 + 1 To .RowCount - 1
                            If .Item(X1_Cel, nWork).Visible = True Then
                                intHalfLen1 = nWork - Y1_Cel
                                Exit For
                            End If
                        Next
                        If nWork >= .RowCount Then Stop
                    End If
                End If

                If .Item(X1_Cel, Y1_Cel + intHalfLen1).Selected = True Then
                    Y1_Cel = Y1_Cel + intHalfLen1
                Else
                    Y1_Lim = Y1_Cel + intHalfLen1
                End If
            Loop
        End With

        ' The results are grid coordinates; nothing is converted to absolute rows here.
        With objRange
            .X0.X = X0_Cel
            .X0.Y = Y0_Cel
            .X1.X = X1_Cel
            .X1.Y = Y1_Cel
        End With

    End Sub
#End Region

#Region "MyBase"
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Runs after InitializeComponent, so these defaults override any designer settings.
        Control_Initializing()
    End Sub

    Private Sub Control_Initializing()
        mblnCtrl = False
        mblnShift = False

        '属性
        With Me
            ' Cells are edited only from code and are selected cell by cell with multi-select,
            ' which the range tracking above works with.
            .EditMode = DataGridViewEditMode.EditProgrammatically

            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .AllowUserToDeleteRows = False
            .MultiSelect = True

            '以下　重要
            .AllowUserToAddRows = False
            ' Rows cannot be added or deleted by the user, because the grid's rows are only the
            ' loaded window and ResetPage sets RowCount.
            .AllowUserToDeleteRows = False
            ' Rows size to their contents, so heights vary and page steps use DisplayedRowCount
            ' rather than a fixed height.
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
            ' Row headers are hidden and only the horizontal bar is shown, because vertical
            ' scrolling over all virtual rows is done by the separate bar.
            .RowHeadersVisible = False
            .ColumnHeadersVisible = True
            .ScrollBars = ScrollBars.Horizontal
        End With

        Init_VirtualRow()

    End Sub

    ''' <summary>仮想行情報とスクロールバー、タイマーの初期化</summary>
    Private Sub Init_VirtualRow()
        ' The timer ticks every 50 ms but stays disabled until HandleScroll starts it.
        mVirRowInf = New clsVituralRowInf
        With mVirRowInf
            .scrVScrollBar = New VScrollBar
            .timScrollUpdate = New Timer
        End With

        With mVirRowInf.timScrollUpdate
            .Enabled = False
            .Interval = 50
            AddHandler .Tick, AddressOf timScrollUpdate_tick
        End With

        With mVirRowInf.scrVScrollBar
            ' If the grid has no parent yet, the bar gets none here. ResizeScroolBar attaches it
            ' to the grid's parent later and replaces this size and position.
            .Parent = Me.Parent
            .Height = Me.Height
            .Width = 50
            .Top = 0
            .Left = 0
            .Visible = True
            .Show()
            AddHandler mVirRowInf.scrVScrollBar.Scroll, AddressOf HandleScroll
        End With
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Modifier state is recorded on every key down and up, so mouse handlers see whether Ctrl
        ' or Shift is held at click time.
        mblnShift = e.Shift
        mblnCtrl = e.Control

        MyBase.OnKeyDown(e)
    End Sub

    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        mblnShift = e.Shift
        mblnCtrl = e.Control

        MyBase.OnKeyUp(e)
    End Sub

    ''' <summary>空白部分の色を透明化</summary>
    Protected Overrides Sub PaintBackground(ByVal graphics As System.Drawing.Graphics, ByVal clipBounds As System.Drawing.Rectangle, ByVal gridBounds As System.Drawing.Rectangle)
        ' After the base paints, the strip below the last loaded row is filled with
        ' BackgroundColor, as wide as that row and down to the horizontal bar. Nothing is drawn
        ' when there are no rows or the last row is not on screen.
        MyBase.PaintBackground(graphics, clipBounds, gridBounds)

        Dim brs As Drawing.Brush
        Dim clr As Drawing.Color

        Dim rectDispArea As Drawing.Rectangle

        If Me.RowCount = 0 Then Exit Sub

        '残り高さをのばしても一応は有効範囲
        Dim rectLast As Rectangle = Me.GetCellDisplayRectangle(Me.FirstDisplayedScrollingColumnIndex, Me.RowCount - 1, False)
        If rectLast.Height = 0 Or rectLast.Width = 0 Then
            Exit Sub
        End If

        '基準奥行
        Dim rectBase As Rectangle = Me.GetRowDisplayRectangle(Me.RowCount - 1, False)

        '残り空きエリア
        rectDispArea.X = rectLast.X
        rectDispArea.Y = rectLast.Y + rectLast.Height
        ' The height runs from the last row's bottom to the control's bottom; the horizontal bar's
        ' height is taken off below when that bar is visible.
        rectDispArea.Height = Me.Height - rectLast.Y - rectLast.Height
        rectDispArea.Width = rectBase.Width

        If rectDispArea.Height <= 0 Or rectDispArea.Width <= 0 Then
            '空きがないなら抜ける
            Exit Sub
        End If

        '横スクロールバーがある場合
        If Me.HorizontalScrollBar.Visible = True Then
            rectDispArea.Height = rectDispArea.Height - Me.HorizontalScrollBar.Height
        End If

        clr = Me.BackgroundColor

        brs = New SolidBrush(clr)
        graphics.FillRectangle(brs, rectDispArea)
        brs.Dispose()


    End Sub

#End Region

End Class
