''' <summary>
''' Shows a list of strings as a rotating drum: the selected row sits upright in a framed band at
''' mid-height, and neighbouring rows are drawn squashed by the cosine of their angle, as if printed
''' on a cylinder. Two cached bitmaps share the drawing: DrawDramGraduation paints the gradient
''' background into mbmpBack, DrawDramList copies it into mbmpDram and draws the rows, and Paint
''' only blits mbmpDram. Setting SelectedIndex stores a target row and a step size, and timListMove
''' then moves the fractional position dblCurPos toward the target, redrawing on each tick. Dragging
''' with the left button changes SelectedIndex. Items must be set through SetItems before anything
''' is drawn, and the background is rebuilt only by DrawAll or by the Paint that follows a resize.
''' </summary>
Public Class usrGradList
    ''' <summary>
    ''' Animation state shared by the setter, the timer, the drag handler and the drawing code; it
    ''' is created in Load or in SetItems.
    ''' </summary>
    Private mobjAnimeInf As clsAnimeInf

    ''' <summary>
    ''' Set by Resize and cleared by the next Paint, which rebuilds both layers because the new
    ''' bitmaps start blank.
    ''' </summary>
    Private mResizeExecuted As Boolean
    ''' <summary>
    ''' Composed frame: the background copy plus the rows; Paint draws only this bitmap.
    ''' </summary>
    Private mbmpDram As Bitmap
    ''' <summary>
    ''' Background only, so each frame can be restored without repainting the gradients.
    ''' </summary>
    Private mbmpBack As Bitmap

    Private marStrList As ArrayList
    Private mclrGraSta As Color
    Private mclrGraEnd As Color
    Private mclrListStrSta As Color
    Private mclrListStrEnd As Color
    ''' <summary>
    ''' Mouse position at the last left-button press, measured the same way as in MouseMove so that
    ''' only the Y difference matters.
    ''' </summary>
    Private mpntPicClipPos As Point
    Private mblnMouseMoveEnable As Boolean
    ''' <summary>
    ''' Marks a tick in progress; Paint skips drawing while it is set, until mdteTimFlgTimeout has
    ''' passed.
    ''' </summary>
    Private mblnTimerRunning As Boolean
    ''' <summary>
    ''' One second after the last SelectedIndex change; after this, a still-set mblnTimerRunning is
    ''' treated as stale and cleared.
    ''' </summary>
    Private mdteTimFlgTimeout As DateTime
    ''' <summary>
    ''' Set after the timer invalidates the picture and cleared by the Invalidated handler; while
    ''' set, the SelectedIndex setter skips its immediate redraw.
    ''' </summary>
    Private mblnDramRefreshing As Boolean
    ''' <summary>
    ''' Limits the setter's immediate redraws to one every 50 ms.
    ''' </summary>
    Private mdteNextRefresh As DateTime

    ''' <summary>
    ''' Both background colours are read only by DrawDramGraduation and DrawDramList, so a change
    ''' shows after DrawAll or a resize.
    ''' </summary>
    Public Property BackgroundColorStart() As Color
        Get
            Return mclrGraSta
        End Get
        Set(ByVal value As Color)
            mclrGraSta = value
        End Set
    End Property

    Public Property BackgroundColorEnd() As Color
        Get
            Return mclrGraEnd
        End Get
        Set(ByVal value As Color)
            mclrGraEnd = value
        End Set
    End Property
    ''' <summary>
    ''' Only the centre row uses the font colours; the other rows are always drawn in black.
    ''' </summary>
    Public Property FontColorStart() As Color
        Get
            Return mclrListStrSta
        End Get
        Set(ByVal value As Color)
            mclrListStrSta = value
        End Set
    End Property

    Public Property FontColorEnd() As Color
        Get
            Return mclrListStrEnd
        End Get
        Set(ByVal value As Color)
            mclrListStrEnd = value
        End Set
    End Property
    Public Property MouseDragEnable() As Boolean
        Get
            Return mblnMouseMoveEnable
        End Get
        Set(ByVal value As Boolean)
            mblnMouseMoveEnable = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the target row, not the row on screen, so during an animation it can differ from
    ''' what the user sees.
    ''' </summary>
    Public Property SelectedIndex() As Integer
        Get
            If mobjAnimeInf Is Nothing Then
                Return -1
            End If

            Return mobjAnimeInf.intToPos
        End Get
        Set(ByVal value As Integer)
            ' Negative or out-of-range values are ignored silently, as is any value while the list
            ' is empty or unset.
            If value < 0 Then Exit Property
            If marStrList Is Nothing Then Exit Property
            If marStrList.Count = 0 Or value >= marStrList.Count Then Exit Property

            With mobjAnimeInf
                .intToPos = value

                ' Setting the row already shown snaps the fractional position onto it and redraws
                ' without animating.
                If .intToPos = .intCurPos Then
                    .dblCurPos = .intToPos
                    Me.DrawList()
                    Exit Property
                End If

                ' A position of -1 comes from an empty list at load; the animation then starts
                ' from row 0.
                If .intCurPos = -1 Then
                    .intCurPos = 0
                    .dblCurPos = .intCurPos
                End If

                ' The step is 40% of the distance and always positive; the timer picks the
                ' direction by comparing intCurPos with intToPos. Moving from row 0 to row 10
                ' gives a first step of 4.0 rows.
                If .intToPos > .intCurPos Then
                    .dblPosDelta = (.intToPos - .intCurPos) * 0.4
                ElseIf .intToPos < .intCurPos Then
                    .dblPosDelta = (.intCurPos - .intToPos) * 0.4
                End If
            End With

            ' Restarting the timer at 100 ms makes the first tick come a full interval after the
            ' last change.
            With timListMove
                .Stop()
                .Enabled = False
                .Interval = 100
                .Enabled = True
                .Start()
            End With

            timListMove.Enabled = True
            ' Opens a one-second window in which a set mblnTimerRunning is still honoured by Tick
            ' and Paint.
            mdteTimFlgTimeout = DateTime.Now.AddSeconds(1)

            ' During a fast drag the setter runs on every mouse event; this advances one step at
            ' once and paints it synchronously with Refresh, at most once every 50 ms, so the
            ' motion does not have to wait for the timer.
            If mdteNextRefresh < DateTime.Now Then

                If mblnDramRefreshing = False Then
                    Me.RefreshDrambydblCurPos()
                    Me.picFrame.Refresh()
                End If

                mdteNextRefresh = DateTime.Now.AddMilliseconds(50)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the stored list object itself; SetItems may later empty that same object.
    ''' </summary>
    Public Function GetItems() As ArrayList
        Return Me.marStrList
    End Function

    ''' <summary>
    ''' Replaces the list and resets the position to row 0, or to -1 when empty; it does not redraw,
    ''' so DrawList or DrawAll must follow.
    ''' </summary>
    Public Sub SetItems(ByVal arList As ArrayList)

        ' The old list object is emptied in place, so any caller still holding it sees it cleared;
        ' the identity check keeps a second call with the same list from wiping that list.
        If marStrList IsNot Nothing AndAlso marStrList IsNot arList Then

            Do While marStrList.Count > 0
                Dim strItem As String
                strItem = marStrList(0)
                marStrList.RemoveAt(0)
                strItem = Nothing

            Loop

            marStrList.Clear()
            marStrList = Nothing

        End If

        marStrList = arList

        ' SetItems can run before Load, so the state object is created here if needed; Load then
        ' keeps it and the list.
        If mobjAnimeInf Is Nothing Then mobjAnimeInf = New clsAnimeInf

        ' With no rows the timer is stopped so that a pending tick cannot index into an empty
        ' list.
        If marStrList Is Nothing OrElse marStrList.Count = 0 Then
            timListMove.Enabled = False
            timListMove.Stop()
            ' A value of -1 means there is no row, and DrawDramList draws only the background in
            ' that case.
            mobjAnimeInf.intCurPos = -1
            mobjAnimeInf.intToPos = -1
        Else
            ' A new non-empty list starts at row 0 without animation; dblPosDelta keeps its old
            ' value until the next SelectedIndex change.
            mobjAnimeInf.intCurPos = 0
            mobjAnimeInf.intToPos = 0
            mobjAnimeInf.dblCurPos = 0
        End If

    End Sub

    ''' <summary>
    ''' No bounds check: the index must lie in 0 to Count-1, otherwise ArrayList throws, and an
    ''' unset list raises a null reference.
    ''' </summary>
    Public Function GetItem(ByVal nIndex As Integer) As String
        Dim strItem As String
        strItem = marStrList(nIndex)
        Return strItem
    End Function

    ''' <summary>
    ''' Needed after changing the colours: it rebuilds the background and then draws the rows on it.
    ''' </summary>
    Public Sub DrawAll()
        Me.DrawDramGraduation()
        Me.DrawList()
    End Sub

    ''' <summary>
    ''' Redraws the rows at the current fractional position on the existing background; mobjAnimeInf
    ''' must already exist.
    ''' </summary>
    Public Sub DrawList()
        Me.DrawDramList(Me.marStrList, mobjAnimeInf.dblCurPos)
        Me.picFrame.Invalidate()
    End Sub

    ''' <summary>
    ''' dblCurPos is the drawn position in rows, and can be fractional; intCurPos is the row it is
    ''' moving away from; intToPos is the target; dblPosDelta is the step per tick.
    ''' </summary>
    Private Class clsAnimeInf
        Public intCurPos As Integer
        Public intToPos As Integer
        Public dblCurPos As Double
        Public dblPosDelta As Double
    End Class

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    ''' <summary>
    ''' Bitmaps are created at the picture box's size at load; Resize recreates them whenever the
    ''' size changes.
    ''' </summary>
    Private Sub usrGrdList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        mbmpDram = New Bitmap(picFrame.Width, picFrame.Height)
        mbmpBack = New Bitmap(picFrame.Width, picFrame.Height)
        ' Only when SetItems has not run yet; otherwise the list and positions already given are
        ' kept.
        If mobjAnimeInf Is Nothing Then
            marStrList = Nothing

            mobjAnimeInf = New clsAnimeInf
            With mobjAnimeInf
                .dblCurPos = -1
                .intCurPos = -1
                .intToPos = -1
            End With
        End If

        Me.picFrame.BorderStyle = Windows.Forms.BorderStyle.Fixed3D

        ' These defaults overwrite any colours set through the properties before Load, so colours
        ' must be set after the control has loaded.
        mclrGraSta = Color.Black
        mclrGraEnd = Color.White
        mclrListStrSta = Color.Black
        mclrListStrEnd = Color.Black
        mblnTimerRunning = False
        mdteNextRefresh = DateTime.MinValue

        mblnMouseMoveEnable = True

    End Sub

    ''' <summary>
    ''' Stops the timer, waits for an in-progress tick, then releases both bitmaps and the list; the
    ''' list object passed to SetItems is emptied.
    ''' </summary>
    Private Sub usrGrdList_Finalize()
        If mblnTimerRunning Then
            timListMove.Enabled = False
            timListMove.Stop()

            Dim dteTimeout As DateTime
            dteTimeout = DateTime.Now.AddSeconds(1)

            ' Waits at most one second, pumping messages so that a running tick can finish and
            ' clear the flag.
            Do While dteTimeout > DateTime.Now

                If mblnTimerRunning = False Then Exit Do

                Application.DoEvents()

            Loop

        End If

        picFrame.Image = Nothing
        mbmpDram.Dispose()
        mbmpDram = Nothing

        mbmpBack.Dispose()
        mbmpBack = Nothing

        SetItems(Nothing)
        mobjAnimeInf = Nothing

    End Sub

    ''' <summary>
    ''' Keeps the picture box filling the control and reallocates both bitmaps at the new size.
    ''' </summary>
    Private Sub usrGradList_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        With Me.picFrame
            .Left = 0
            .Top = 0
            .Width = Me.Width
            .Height = Me.Height
        End With

        ' The image reference is dropped before the bitmaps are disposed.
        Me.picFrame.Image = Nothing

        If mbmpBack IsNot Nothing Then
            mbmpBack.Dispose()
            mbmpBack = Nothing
        End If

        ' A zero width or height cannot back a Bitmap, so both layers are dropped;
        ' DrawDramGraduation and DrawDramList then return early.
        If (Me.picFrame.Width = 0 Or Me.picFrame.Height = 0) Then

            If mbmpDram IsNot Nothing Then
                mbmpDram.Dispose()
                mbmpDram = Nothing
            End If

            Exit Sub
        End If

        mbmpBack = New Bitmap(Me.picFrame.Width, Me.picFrame.Height)

        If mbmpDram IsNot Nothing Then
            mbmpDram.Dispose()
            mbmpDram = Nothing
        End If

        mbmpDram = New Bitmap(Me.picFrame.Width, Me.picFrame.Height)

        ' The flag must be set before Invalidate so that the resulting Paint rebuilds the blank
        ' layers before blitting.
        mResizeExecuted = True

        Me.picFrame.Invalidate()

    End Sub

    ''' <summary>
    ''' Advances dblCurPos one step toward intToPos per tick, easing the step as the target nears,
    ''' then redraws.
    ''' </summary>
    Private Sub timListMove_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timListMove.Tick
        ' Guards against a tick re-entering while another is still running; after the one-second
        ' timeout the flag is considered stale.
        If mblnTimerRunning Then
            If DateTime.Now < mdteTimFlgTimeout Then
                Exit Sub
            End If
            mblnTimerRunning = False
        End If

        mblnTimerRunning = True

        ' The With block holds the animation state; the drawing target is checked first because it
        ' is missing while the control has zero size.
        With mobjAnimeInf
            If mbmpDram Is Nothing Then
                timListMove.Enabled = False

                mblnTimerRunning = False
                Exit Sub
            End If

            ' Arrival is detected on the integer row, which is why the branches below round toward
            ' the start side.
            If .intCurPos = .intToPos Then
                timListMove.Enabled = False

                mblnTimerRunning = False
                Exit Sub
            End If

            ' While moving up the list (toward index 0), Ceiling keeps intCurPos above the target
            ' until it snaps, so the equality test above cannot stop the timer at a fractional
            ' position.
            If .intCurPos > .intToPos Then

                .dblCurPos -= .dblPosDelta

                If .dblCurPos < 0 Then .dblCurPos = 0

                ' Within 0.05 row of the target the position snaps exactly onto it and the timer
                ' is disabled.
                If .dblCurPos <= .intToPos + 0.05 Then
                    .intCurPos = .intToPos
                    .dblCurPos = .intToPos
                    timListMove.Enabled = False
                Else
                    .intCurPos = Math.Ceiling(.dblCurPos)
                End If

            ElseIf .intCurPos < .intToPos Then

                .dblCurPos += .dblPosDelta
                ' Clamped to the last row so the drum never moves past the end of the list.
                If .dblCurPos >= marStrList.Count - 1 Then .dblCurPos = marStrList.Count - 1

                If .dblCurPos >= .intToPos - 0.05 Then
                    .intCurPos = .intToPos
                    .dblCurPos = .intToPos
                    timListMove.Enabled = False
                Else
                    ' Floor keeps intCurPos below the target while moving down the list, for the
                    ' same reason as Ceiling above.
                    .intCurPos = Math.Floor(.dblCurPos)
                End If

            End If

            ' Within 20 rows the step shrinks to 40% each tick, with a floor of 0.1. Trace for 0
            ' to 10 with no other calls: positions 4, 5.6, 6.24, 6.50, 6.60, then +0.1 per tick
            ' until 9.95 snaps to 10.
            If Math.Abs(.intCurPos - .intToPos) < 20 Then
                timListMove.Interval = 100
                .dblPosDelta *= 0.4

                If .dblPosDelta < 0.1 Then
                    .dblPosDelta = 0.1
                End If

            End If

            ' The frame is composed here; Paint only copies it to the screen.
            Me.DrawDramList(Me.marStrList, .dblCurPos)

            mblnDramRefreshing = True

            Me.picFrame.Invalidate()

        End With

        mblnTimerRunning = False


    End Sub

    ''' <summary>
    ''' Clears the flag set by Tick, letting the SelectedIndex setter draw immediately again.
    ''' </summary>
    Private Sub picFrame_Invalidated(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs) Handles picFrame.Invalidated
        mblnDramRefreshing = False
    End Sub

    ''' <summary>
    ''' Only the left button starts a drag.
    ''' </summary>
    Private Sub picFrame_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picFrame.MouseDown
        If (e.Button And Windows.Forms.MouseButtons.Left) = 0 Then Exit Sub

        Dim pntPos As Point

        pntPos = Control.MousePosition

        Dim intX As Integer
        Dim intY As Integer

        ' Screen position minus the control's and the picture box's offsets; MouseMove applies the
        ' same formula, so only the Y difference is used.
        intX = pntPos.X - Me.Left - Me.picFrame.Left
        mpntPicClipPos.X = intX

        intY = pntPos.Y - Me.Top - Me.picFrame.Top
        mpntPicClipPos.Y = intY

    End Sub

    ''' <summary>
    ''' Turns vertical drag distance into a row offset from the current target; Y is measured from
    ''' the press point, which is not updated while dragging.
    ''' </summary>
    Private Sub picFrame_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picFrame.MouseMove
        If (e.Button And Windows.Forms.MouseButtons.Left) = 0 Then Exit Sub
        If Me.marStrList Is Nothing Then Exit Sub

        Dim pntPos As Point
        pntPos = Control.MousePosition

        Dim intX As Integer
        Dim intY As Integer
        Dim intPosDelta As Integer
        Dim intRow As Integer

        intX = pntPos.X - Me.Left - Me.picFrame.Left
        pntPos.X = intX

        intY = pntPos.Y - Me.Top - Me.picFrame.Top
        pntPos.Y = intY

        ' Positive when the mouse is below the press point, which moves toward higher indexes.
        intPosDelta = pntPos.Y - mpntPicClipPos.Y

        Dim grp As System.Drawing.Graphics
        grp = Graphics.FromImage(Me.mbmpDram)
        Dim fntDraw As Font
        fntDraw = Me.GetDrawStringFont()
        Dim sizDraw As SizeF
        ' A sample string gives the row height used to scale the drag.
        sizDraw = grp.MeasureString("aiueあいうえお", fntDraw)

        fntDraw.Dispose()
        fntDraw = Nothing

        grp.Dispose()
        grp = Nothing

        ' Ten row heights of drag move one row per mouse event, with the result rounded to an
        ' integer. With 15-px rows, 105 px gives 0.7, which rounds to one row; 60 px gives 0.4,
        ' which gives no change.
        intPosDelta = intPosDelta / sizDraw.Height / 10

        ' Added to the target rather than to the shown row, so holding the mouse far from the
        ' press point keeps advancing on each move event.
        intRow = Me.SelectedIndex

        intRow += intPosDelta

        ' Clamped to the list bounds because the setter ignores out-of-range values instead of
        ' clamping them.
        If intRow < 0 Then
            intRow = 0
        ElseIf intRow >= Me.marStrList.Count Then
            intRow = Me.marStrList.Count - 1
        End If

        Me.SelectedIndex = intRow

    End Sub

    ''' <summary>
    ''' Copies the composed frame to the screen, rebuilding the layers first after a resize.
    ''' </summary>
    Private Sub picFrame_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picFrame.Paint
        ' The new bitmaps from Resize are blank until both layers are drawn again.
        If mResizeExecuted Then
            Me.DrawDramGraduation()
            Me.DrawDramList(Me.marStrList, mobjAnimeInf.dblCurPos)

            mResizeExecuted = False
        End If

        ' Skips painting while a tick is marked running within its timeout; after the timeout the
        ' flag is cleared and painting resumes.
        If mblnTimerRunning Then
            If DateTime.Now < mdteTimFlgTimeout Then
                Exit Sub
            End If
            mblnTimerRunning = False
        End If

        e.Graphics.DrawImage(mbmpDram, 0, 0, mbmpDram.Width, mbmpDram.Height)

    End Sub

    ''' <summary>
    ''' Paints the background into mbmpBack: mirrored vertical gradients for the two halves, 15-px
    ''' side bands, 5-px top and 10-px bottom strips, and a frame around the centre row's band.
    ''' </summary>
    Private Sub DrawDramGraduation()
        If mbmpBack Is Nothing Then Exit Sub

        Dim grp As System.Drawing.Graphics
        grp = Graphics.FromImage(mbmpBack)
        ' Cleared to transparent so that nothing from the previous size or colours remains.
        grp.Clear(Color.Transparent)

        '上下の帯
        Dim rctDraw As Rectangle

        Dim clrEnd As Color

        Dim clrSta As Color

        clrSta = mclrGraSta
        clrEnd = mclrGraEnd

        rctDraw.X = 0
        rctDraw.Y = 0
        ' Integer halves: for an odd height the two halves leave the last pixel row unpainted.
        rctDraw.Height = Me.picFrame.Height \ 2
        rctDraw.Width = Me.picFrame.Width
        modDraw.clsDrawGra.DrawGraduation(rctDraw, grp, clrSta, clrEnd, True, True)

        rctDraw.X = 0
        rctDraw.Y = Me.picFrame.Height \ 2
        rctDraw.Height = Me.picFrame.Height \ 2
        rctDraw.Width = Me.picFrame.Width
        modDraw.clsDrawGra.DrawGraduation(rctDraw, grp, clrSta, clrEnd, True, False)

        '端の帯
        rctDraw.X = 0
        ' The side bands are 15 px wide; the rows start at x = 20, just inside them.
        rctDraw.Y = 0
        rctDraw.Height = Me.picFrame.Height
        rctDraw.Width = 15
        modDraw.clsDrawGra.DrawGraduationV(rctDraw, grp, clrSta, clrEnd, False, False)

        rctDraw.X = Me.picFrame.Width - 15
        rctDraw.Y = 0
        rctDraw.Height = Me.picFrame.Height
        rctDraw.Width = 15
        modDraw.clsDrawGra.DrawGraduationV(rctDraw, grp, clrSta, clrEnd, True, True)

        '縁取り
        rctDraw.X = 0
        ' The 5-px top and 10-px bottom strips match the margins within which DrawStringOnCircle
        ' refuses to draw rows.
        rctDraw.Y = 0
        rctDraw.Height = 5
        rctDraw.Width = Me.picFrame.Width
        modDraw.clsDrawGra.DrawGraduation(rctDraw, grp, clrSta, clrEnd, False, False)

        rctDraw.X = 0
        rctDraw.Y = Me.picFrame.Height - 10
        rctDraw.Height = 10
        rctDraw.Width = Me.picFrame.Width
        modDraw.clsDrawGra.DrawGraduation(rctDraw, grp, clrSta, clrEnd, True, True)


        '端の線
        Dim fntDraw As Font
        ' The band frame is sized from the font's row height. For a 200-px-high frame and 16-px
        ' rows it spans y = 90 to 106.
        fntDraw = Me.GetDrawStringFont()
        Dim sizDraw As SizeF
        sizDraw = grp.MeasureString("ABCDあいくえお", fntDraw)
        Dim penPaint As Pen

        penPaint = New Pen(clrSta, 2)
        rctDraw.X = 0
        rctDraw.Y = CInt(Me.picFrame.Height / 2 - sizDraw.Height / 2) - 2
        rctDraw.Height = CInt(sizDraw.Height / 2) + 8
        rctDraw.Width = Me.picFrame.Width - 4

        grp.DrawLine(penPaint, rctDraw.Left, rctDraw.Top, rctDraw.Right, rctDraw.Top)
        grp.DrawLine(penPaint, rctDraw.Left, rctDraw.Top, rctDraw.Left, rctDraw.Bottom)
        grp.DrawLine(penPaint, rctDraw.Right, rctDraw.Top, rctDraw.Right, rctDraw.Bottom)
        grp.DrawLine(penPaint, rctDraw.Left, rctDraw.Bottom, rctDraw.Right, rctDraw.Bottom)

        penPaint.Dispose()
        penPaint = Nothing

        fntDraw.Dispose()
        fntDraw = Nothing

        grp.Dispose()
        grp = Nothing

        ' Copies the new background into the frame bitmap so that the background shows even before
        ' the rows are drawn.
        grp = Graphics.FromImage(Me.mbmpDram)
        grp.Clear(Color.Transparent)
        grp.DrawImage(Me.mbmpBack, 0, 0, Me.mbmpBack.Width, Me.mbmpBack.Height)
        grp.Dispose()
        grp = Nothing

    End Sub

    ''' <summary>
    ''' Rebuilds mbmpDram from the background and draws the rows around position dblCenter: the
    ''' nearest row upright, then rows above and below it until they no longer fit.
    ''' </summary>
    Private Sub DrawDramList(ByVal arDispStrs As ArrayList, ByVal dblCenter As Double)
        If mbmpBack Is Nothing Then Exit Sub
        If mbmpDram Is Nothing Then Exit Sub

        Dim grp As System.Drawing.Graphics
        grp = Graphics.FromImage(Me.mbmpDram)
        grp.Clear(Color.Transparent)
        grp.DrawImage(Me.mbmpBack, 0, 0, Me.mbmpBack.Width, Me.mbmpBack.Height)

        ' With no rows, or with no position (-1), only the background is shown.
        If arDispStrs Is Nothing OrElse arDispStrs.Count <= 0 OrElse mobjAnimeInf.intCurPos < 0 Then

            grp.Dispose()
            grp = Nothing
            Exit Sub

        End If

        '表示位置に固定文字列がある場合該当行を描画

        Dim clrSta As Color
        Dim clrEnd As Color

        clrSta = mclrGraSta
        clrEnd = mclrGraEnd

        Dim i As Integer
        Dim rctDraw As Rectangle
        Dim intIdxCenter As Integer
        Dim dblAmari As Double
        Dim fntDraw As Font
        Dim strDraw As String
        Dim sizDraw As SizeF
        rctDraw = Me.picFrame.Bounds

        ' Rounds to the nearest row: 3.7 gives row 4 with an offset of -0.3, so the offset always
        ' lies between -0.5 and 0.5.
        intIdxCenter = Math.Floor(dblCenter)
        dblAmari = dblCenter - intIdxCenter

        ' Rounding up can pass the last row; the frame then keeps only the background.
        If dblAmari >= 0.5 Then
            intIdxCenter += 1

            If intIdxCenter >= Me.marStrList.Count Then

                grp.Dispose()
                grp = Nothing
                Exit Sub

            End If

        End If

        strDraw = arDispStrs(intIdxCenter)

        fntDraw = Me.GetDrawStringFont()
        sizDraw = grp.MeasureString(strDraw, fntDraw)
        fntDraw.Dispose()
        fntDraw = Nothing

        rctDraw.X = 20
        rctDraw.Y = Me.picFrame.Height / 2 - sizDraw.Height / 2

        grp.Dispose()
        grp = Nothing

        Dim dblR As Double
        Dim dblClipBeta As Double

        dblR = sizDraw.Height

        Dim dblBase As Double
        dblBase = Me.picFrame.Height / 2

        If dblR > dblBase Then dblR = dblBase

        ' Angle tied to one row height on a circle whose radius is half the frame height; the row
        ' height is capped at that radius so Asin stays in range. For 16-px rows in a 200-px frame
        ' it is asin(0.08) = 0.080 rad.
        dblClipBeta = Math.Asin(dblR / (2 * dblBase))

        Dim dblBeta As Double
        ' The fractional offset turns the centre row by part of that angle, so -0.3 gives -0.024
        ' rad.
        dblBeta = dblClipBeta * (dblCenter - intIdxCenter)
        Dim dblBetaHome As Double
        dblBetaHome = dblBeta

        ' Only the centre row uses the font colour properties.
        Me.DrawStringOnCircleCenter(CStr(arDispStrs(intIdxCenter)), mbmpDram, dblBeta, mclrListStrSta, mclrListStrEnd)

        ' Rows above the centre (lower indexes) are drawn at positive angles, each one starting
        ' from the angle returned for the previous row.
        i = intIdxCenter - 1
        Dim dblBetaDash As Double
        If i >= 0 Then
            dblBetaHome = dblBeta
            dblBetaDash = 0

            Do While i >= 0

                ' A result under 3 px means the row fell outside the margins or near the drum's
                ' edge, so the rows beyond it are not drawn.
                If Me.DrawStringOnCircle(CStr(arDispStrs(i)), mbmpDram, dblBeta, dblBetaDash, False, False, Color.Black, Color.Black) < 3 Then Exit Do
                dblBeta = dblBetaDash

                If dblBetaDash > (3 * Math.PI / 4) Then
                    Exit Do
                End If
                i -= 1
            Loop

        End If

        ' The rows below restart from the centre row's angle and step to negative angles.
        dblBeta = dblBetaHome
        dblBetaDash = 0
        i = intIdxCenter + 1
        If i <= Me.marStrList.Count - 1 Then
            For i = i To arDispStrs.Count - 1

                If Me.DrawStringOnCircle(CStr(arDispStrs(i)), mbmpDram, dblBeta, dblBetaDash, False, True, Color.Black, Color.Black) < 3 Then Exit For
                dblBeta = dblBetaDash

                If dblBetaDash > (3 * Math.PI / 4) Then
                    Exit For
                End If

            Next i
        End If

    End Sub

    ''' <summary>
    ''' Draws the centre row at angle dblBeta, scaled vertically by cos(dblBeta), and returns the
    ''' drawn height.
    ''' </summary>
    Private Function DrawStringOnCircleCenter(ByVal strDraw As String, ByVal bmpBase As Bitmap, ByVal dblBeta As Double, ByVal clrSta As Color, ByVal clrEnd As Color) As Integer
        If bmpBase Is Nothing Then Return 0

        Dim grp As System.Drawing.Graphics
        grp = Graphics.FromImage(bmpBase)

        Dim dblY As Double
        Dim intDrawH As Double
        dblY = bmpBase.Height / 2

        Dim fntDraw As Font
        fntDraw = Me.GetDrawStringFont()

        Dim sizDraw As SizeF

        sizDraw = grp.MeasureString(strDraw, fntDraw)

        intDrawH = sizDraw.Height

        ' The text height is capped at the radius so that the placement formula stays on the drum.
        If intDrawH > dblY Then
            intDrawH = dblY
        End If

        Dim dblCursor As Double
        Dim bmpDraw As Bitmap
        ' The text is rendered at full size into a separate bitmap, so that it can then be
        ' squashed when drawn onto the frame.
        bmpDraw = New Bitmap(CInt(sizDraw.Width), CInt(sizDraw.Height))
        Dim grpDraw As System.Drawing.Graphics
        grpDraw = Graphics.FromImage(bmpDraw)

        Dim clrDraw As Color

        clrDraw = modDraw.clsDrawGra.GetMidColor(dblCursor, clrSta, clrEnd)
        Dim bsh As Brush

        bsh = New System.Drawing.SolidBrush(clrDraw)
        grpDraw.DrawString(strDraw, fntDraw, bsh, 0, 0)
        grpDraw.Dispose()
        grpDraw = Nothing

        fntDraw.Dispose()
        fntDraw = Nothing

        bsh.Dispose()
        bsh = Nothing

        Dim rctDraw As Rectangle
        rctDraw.X = 20
        ' Places the row's middle at the projection of angle beta on a circle of radius R, half
        ' the bitmap height: top = R - R·sin(beta) - h/2·cos(beta). At beta 0 a 16-px row in a
        ' 200-px frame starts at y = 92.
        rctDraw.Y = bmpBase.Height / 2 - (dblY * Math.Sin(dblBeta)) - (intDrawH / 2 * Math.Cos(dblBeta))
        rctDraw.Width = sizDraw.Width
        rctDraw.Height = sizDraw.Height * Math.Cos(dblBeta)

        grp.DrawImage(bmpDraw, rctDraw.X, rctDraw.Y, rctDraw.Width, rctDraw.Height)
        grp.Dispose()
        grp = Nothing

        bmpDraw.Dispose()
        bmpDraw = Nothing

        ' The rounded drawn height, which is at most the full text height.
        Return rctDraw.Height

    End Function

    ''' <summary>
    ''' From the angle dblBeta of the previous row's middle, it finds the angle of the next row so
    ''' that the two rows touch, returns that angle through dblBetaDash and draws the row, unless
    ''' blnGetBetaOnly is set.
    ''' </summary>
    Private Function DrawStringOnCircle(ByVal strDraw As String, ByVal bmpBase As Bitmap, ByVal dblBeta As Double, ByRef dblBetaDash As Double, ByVal blnGetBetaOnly As Boolean, ByVal blnMinusRad As Boolean, ByVal clrSta As Color, ByVal clrEnd As Color) As Integer
        If bmpBase Is Nothing Then Return 0

        Dim grp As System.Drawing.Graphics
        grp = Graphics.FromImage(bmpBase)

        Dim dblY As Double
        Dim intDrawH As Double
        dblY = bmpBase.Height / 2

        Dim fntDraw As Font
        fntDraw = Me.GetDrawStringFont()

        Dim sizDraw As SizeF

        sizDraw = grp.MeasureString(strDraw, fntDraw)

        intDrawH = sizDraw.Height

        ' With R the radius and h the text height, the two fractions are the cosine and sine of
        ' phi = 2·atan(h/(2R)), so the result is cos(beta + phi), or cos(beta - phi) when
        ' blnMinusRad is set: each row turns the drum by phi.
        Dim dblCursor As Double
        If blnMinusRad = False Then
            'ax2+bx+c
            dblCursor = (-4 * dblY * intDrawH * Math.Sin(dblBeta)) + ((4 * dblY * dblY) - (intDrawH * intDrawH)) * Math.Cos(dblBeta)
            dblCursor /= ((4 * dblY * dblY) + (intDrawH * intDrawH))
        Else
            'ax2+bx+c
            dblCursor = (4 * dblY * intDrawH * Math.Sin(dblBeta)) + ((4 * dblY * dblY) - (intDrawH * intDrawH)) * Math.Cos(dblBeta)
            dblCursor /= ((4 * dblY * dblY) + (intDrawH * intDrawH))
        End If

        ' Rows at the drum's edge, with a cosine of 0.01 or less, are not drawn; dblBetaDash keeps
        ' the caller's value, and the 0 result ends the caller's loop.
        If dblCursor <= 0.01 Then
            grp.Dispose()
            grp = Nothing

            fntDraw.Dispose()
            fntDraw = Nothing

            Return 0
        End If

        If dblCursor >= 0.9999 Then dblCursor = 1
        ' Acos recovers the new angle, and the sign is restored for rows below the centre. For R =
        ' 100 and h = 16 from beta 0: phi = 0.160, so the next row is 16 px tall with its top at
        ' 76, and its bottom meets the centre row's top at 92.
        dblBetaDash = Math.Acos(dblCursor)

        If blnMinusRad Then
            dblBetaDash *= -1
        End If

        ' Only the angle and the projected height are wanted here; nothing is drawn.
        If blnGetBetaOnly Then

            fntDraw.Dispose()
            fntDraw = Nothing

            grp.Dispose()
            grp = Nothing
            Return CInt(dblCursor * intDrawH)
        End If

        If dblBetaDash > (Math.PI / 2) Then

            fntDraw.Dispose()
            fntDraw = Nothing

            grp.Dispose()
            grp = Nothing

            Return CInt(dblCursor * intDrawH)
        End If

        Dim bmpDraw As Bitmap
        bmpDraw = New Bitmap(CInt(sizDraw.Width), CInt(sizDraw.Height))
        Dim grpDraw As System.Drawing.Graphics
        grpDraw = Graphics.FromImage(bmpDraw)

        Dim clrDraw As Color

        clrDraw = modDraw.clsDrawGra.GetMidColor(dblCursor, clrSta, clrEnd)
        Dim bsh As Brush

        bsh = New System.Drawing.SolidBrush(clrDraw)
        grpDraw.DrawString(strDraw, fntDraw, bsh, 0, 0)
        grpDraw.Dispose()
        grpDraw = Nothing

        fntDraw.Dispose()
        fntDraw = Nothing

        bsh.Dispose()
        bsh = Nothing

        Dim rctDraw As Rectangle
        rctDraw.X = 20
        ' The same projection as the centre row, and the cosine doubles as the vertical scale, so
        ' rows flatten toward the top and bottom.
        rctDraw.Y = bmpBase.Height / 2 - (dblY * Math.Sin(dblBetaDash)) - (intDrawH / 2 * Math.Cos(dblBetaDash))
        rctDraw.Width = sizDraw.Width
        rctDraw.Height = dblCursor * intDrawH

        Dim blnOut As Boolean
        blnOut = False

        ' A row that would reach the 5-px top strip or the 10-px bottom strip is skipped and
        ' reported as 0, which stops the caller from drawing farther rows.
        If rctDraw.Top < 5 Then
            blnOut = True
        End If

        If rctDraw.Bottom > (bmpBase.Height - 10) Then
            blnOut = True
        End If

        If blnOut = False Then
            grp.DrawImage(bmpDraw, rctDraw.X, rctDraw.Y, rctDraw.Width, rctDraw.Height)
        End If

        grp.Dispose()
        grp = Nothing

        bmpDraw.Dispose()
        bmpDraw = Nothing

        If blnOut Then Return 0

        Return rctDraw.Height

    End Function

    ''' <summary>
    ''' Each call returns a new Font that the caller owns and must dispose.
    ''' </summary>
    Private Function GetDrawStringFont() As Font
        Dim fntDraw As Font

        fntDraw = New Font(System.Drawing.SystemFonts.DefaultFont, FontStyle.Regular)

        Return fntDraw
    End Function

    ''' <summary>
    ''' Scales the bitmap by the two factors and replaces the caller's reference with the new one;
    ''' 0.5 and 0.5 give a half-size copy, and a zero-size result makes the Bitmap constructor
    ''' throw.
    ''' </summary>
    Private Sub ResizeBitmap(ByRef bmpConvert As Bitmap, ByVal dblPowX As Double, ByVal dblPowY As Double)
        Dim intX As Integer
        Dim intY As Integer

        intX = bmpConvert.Width * dblPowX
        intY = bmpConvert.Height * dblPowY

        Dim bmpNew As Bitmap
        bmpNew = New Bitmap(intX, intY)
        Dim grp As Graphics
        grp = Graphics.FromImage(bmpNew)

        grp.DrawImage(bmpConvert, 0, 0, intX, intY)

        ' The original bitmap is disposed, so other references to it must no longer be used.
        bmpConvert.Dispose()
        bmpConvert = Nothing
        bmpConvert = bmpNew

        grp.Dispose()
        grp = Nothing

    End Sub

    ''' <summary>
    ''' Applies one animation step at once for the SelectedIndex setter, using the same stepping and
    ''' snapping rules as the timer tick but without touching the timer.
    ''' </summary>
    Private Sub RefreshDrambydblCurPos()
        With Me.mobjAnimeInf

            If .intCurPos > .intToPos Then

                .dblCurPos -= .dblPosDelta

                If .dblCurPos < 0 Then .dblCurPos = 0

                If .dblCurPos <= .intToPos + 0.05 Then
                    .intCurPos = .intToPos
                    .dblCurPos = .intToPos
                Else
                    .intCurPos = Math.Ceiling(.dblCurPos)
                End If

            ElseIf .intCurPos < .intToPos Then

                .dblCurPos += .dblPosDelta
                If .dblCurPos >= marStrList.Count - 1 Then .dblCurPos = marStrList.Count - 1

                If .dblCurPos >= .intToPos - 0.05 Then
                    .intCurPos = .intToPos
                    .dblCurPos = .intToPos
                Else
                    .intCurPos = Math.Floor(.dblCurPos)
                End If

            End If

            ' Eases the step by 10% per call, with a floor of 0.1 row; a 4.0-row step becomes 3.6.
            .dblPosDelta *= 0.9

            If .dblPosDelta < 0.1 Then
                .dblPosDelta = 0.1
            End If

            Me.DrawDramList(Me.marStrList, .dblCurPos)

        End With

    End Sub

End Class
