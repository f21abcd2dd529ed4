Option Strict Off
Option Explicit On

''' <summary>
''' Lets the user build a filter condition in the rich text box RchCond. The user picks fields from
''' lstType and values or operators from lstDatas, and can also type. Inserted field names and
''' values are drawn red and bold. Typed text and operators keep the default colour. Each edit
''' restarts a 5-second timer, and when it fires the text is parsed into SQL; only a clean parse is
''' passed to the parent frmSum through PutSQLWhere. FormInit must run before the form is used, and
''' SetParent before the first clean parse.
''' </summary>
Friend Class frmRngSel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' RichTextBox that watches the IME composition window messages, so the timer can tell when a
    ''' composition is still under way.
    ''' </summary>
    Public Class RichTextBoxEx
        Inherits System.Windows.Forms.RichTextBox

        ''' <summary>
        ''' Window message numbers for the start, end and progress of an IME composition.
        ''' </summary>
        Private Const WM_IME_STARTCOMPOSITION As Int32 = &H10D
        Private Const WM_IME_ENDCOMPOSITION As Int32 = &H10E
        Private Const WM_IME_COMPOSITION As Int32 = &H10F
        ''' <summary>
        ''' True from the start-composition message until the end-composition message. timInput_Tick
        ''' reads it and skips parsing while it is set.
        ''' </summary>
        Friend mblnImeUsing As Boolean = False

        Private mdteImeExitTimer As DateTime = DateTime.MinValue
        ''' <summary>
        ''' Only updates the composition flag. Every message, IME ones included, is still passed to
        ''' the base RichTextBox.
        ''' </summary>
        Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

            Dim blnIsBlkMsg As Boolean = False
            Select Case m.Msg
                Case WM_IME_STARTCOMPOSITION
                    mblnImeUsing = True
                    blnIsBlkMsg = True
                Case WM_IME_ENDCOMPOSITION
                    mblnImeUsing = False
                    blnIsBlkMsg = True
                Case WM_IME_COMPOSITION
                    blnIsBlkMsg = True
                Case Else
            End Select
            ' Passing the message on keeps the normal IME input working. Only the flag above is
            ' extra.
            MyBase.WndProc(m)

        End Sub
    End Class

    ''' <summary>
    ''' Record set used while lstDatas is being filled. Each fill closes and releases it, so a new
    ''' one is created for each field chosen.
    ''' </summary>
    Private mclsDBRec As dbaccess.clsDBRecord

    ''' <summary>
    ''' Table index used with ObjPublic.TableSectionName and GetTableDef. Its section name is the
    ''' table prefix in generated SQL.
    ''' </summary>
    Public mTableNum As Short
    ''' <summary>
    ''' Shown in the title in full-width digits when it is not 1.
    ''' </summary>
    Public mSameTblNum As Short
    Private mRangeStr As String
    ''' <summary>
    ''' Column definitions from GetTableDef, used from index 1. lstType item i stands for mCols(i +
    ''' 1).
    ''' </summary>
    Private mCols() As modKakei.typRecordDataType
    Private mFrCols() As modKakei.typRecordDataType
    Private mUsingTbls() As String

    ''' <summary>
    ''' Guard flags. While one list clears the other's selection, the flag for the other list is set
    ''' so that list's SelectedIndexChanged handler returns at once.
    ''' </summary>
    Private mDisableLstType As Boolean
    Private mDisableLstDatas As Boolean
    ''' <summary>
    ''' Last lstType index chosen, which tells which field or operator list fed lstDatas. It is -1
    ''' until the first choice. lstType.Items.Count - 1 means the operator list.
    ''' </summary>
    Private mLastTyp As Short
    Private mFrmParent As frmSum

    ''' <summary>
    ''' Selection colour of the empty box, read in FormInit. Text in this colour counts as freely
    ''' editable; red counts as an inserted token.
    ''' </summary>
    Private m_clrDefColor As System.Drawing.Color
    ''' <summary>
    ''' Busy flag taken by WaitRchUse and handed back by each handler that takes it, by setting it
    ''' True at its end.
    ''' </summary>
    Private m_blnRchCanEdit As Boolean

    ''' <summary>
    ''' Data type read by the RetObjDiff comparer. It is set just before a query, so the comparer
    ''' matches the column being loaded.
    ''' </summary>
    Private menmSrtDataType As modProfile.enmDataType
    ''' <summary>
    ''' Bold copy of the box font for inserted tokens. It is created in FormInit and disposed when
    ''' the form really closes.
    ''' </summary>
    Private mfntRchBold As Font


    ''' <summary>
    ''' Gradient background, present only while ObjPublic.IsGraMode is on (see RedrawGra).
    ''' </summary>
    Private mobjBackGrad As usrGrad.clsBackGrad
    Dim mIMERunning As Boolean

    ''' <summary>
    ''' Must be called before a valid condition reaches timInput_Tick, which passes the result to
    ''' this parent.
    ''' </summary>
    Public Sub SetParent(ByRef frmParent As frmSum)
        mFrmParent = frmParent
    End Sub

    ''' <summary>
    ''' Runs the parse at once instead of waiting for the timer. It still returns early while an IME
    ''' composition is open.
    ''' </summary>
    Public Sub ForceSetSql()

        timInput_Tick(timInput, New System.EventArgs())

    End Sub
    ''' <summary>
    ''' Loads a condition and paints all of it in the default colour. No red tokens remain, so the
    ''' delete and typing guards treat the loaded text as ordinary text. The parse then runs at
    ''' once.
    ''' </summary>
    Public Sub SetJpSql(ByRef strJpSql As String)

        With RchCond
            .Text = strJpSql
            .SelectionStart = 0
            .SelectionLength = Len(strJpSql)
            ' Recolouring the whole text removes any red left over from earlier tokens.
            .SelectionColor = m_clrDefColor
            .SelectionLength = 0
        End With

        timInput_Tick(timInput, New System.EventArgs())


    End Sub

    ''' <summary>
    ''' Sets the text only. It does not recolour it or start a parse.
    ''' </summary>
    Public Sub SetSqlStr(ByVal strRangeStr As String)

        mRangeStr = strRangeStr
        RchCond.Text = mRangeStr


    End Sub


    ''' <summary>
    ''' Fills lstType from the table definition and resets the box. Both list guard flags stay set
    ''' while the lists are rebuilt and are cleared before the user can click.
    ''' </summary>
    Public Sub FormInit(ByVal nTblNo As Integer)

        mTableNum = nTblNo
        mSameTblNum = nTblNo

        m_blnRchCanEdit = True
        mDisableLstType = True
        mDisableLstDatas = True

        ' Derived from the box font, so tokens differ from typed text only in weight and colour.
        mfntRchBold = New Font(RchCond.Font, FontStyle.Bold)
        'タイトルの変更
        Me.Text = "集計対象の条件を指定(" & GetTableJPName(ObjPublic.TableSectionName(mTableNum)) & " )"
        ' For example, mSameTblNum = 2 appends the full-width digit 2 to the title.
        If mSameTblNum <> 1 Then
            Me.Text = Me.Text & StrConv(mSameTblNum, VbStrConv.Wide)
        End If

        Dim index As Integer
        GetTableDef(mTableNum, mCols, mFrCols)
        With lstType
            .Items.Clear()
            'フィールド名を前面に出す
            For index = 1 To UBound(mCols)
                .Items.Insert(index - 1, mCols(index).sJPName)
            Next
            ' Sentinel last item. Choosing it loads comparison operators into lstDatas instead of
            ' field values.
            .Items.Add("演算子一覧")
        End With

        tslStatus.Text = ""

        mDisableLstType = False
        mDisableLstDatas = False


        cmdAdd.Enabled = False
        ' -1 matches no list index, so the first choice of any item passes the "same as last" test
        ' in lstType_SelectedIndexChanged and loads its values.
        mLastTyp = -1

        ' The colour is read with the caret at 0 and nothing selected, before the text is cleared.
        ' That gives the box's plain colour, which later recolouring uses.
        With RchCond
            .SelectionStart = 0
            .SelectionLength = 0
            m_clrDefColor = .SelectionColor
            .Text = ""
        End With
    End Sub

    Private Sub frmRngSel_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Five seconds after the last edit the condition is parsed. The timer stays off until the
        ' first edit.
        With timInput
            .Interval = 5000
            .Enabled = False
        End With

        Me.RedrawGra()
    End Sub


    Private Sub frmRngSel_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' A user close only hides the form so the same instance can be shown again. The bold font
        ' is kept for that reuse and disposed only on other close reasons.
        If eventArgs.CloseReason = CloseReason.UserClosing Then
            Me.Visible = False
            eventArgs.Cancel = True
            Return
        End If
        eventArgs.Cancel = False

        mfntRchBold.Dispose()
        mfntRchBold = Nothing

    End Sub

    Private Sub frmRngSel_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' The gradient object is released when the form is finally closed.
        If mobjBackGrad Is Nothing = False Then
            mobjBackGrad.Dispose()
            mobjBackGrad = Nothing
        End If
    End Sub


    ''' <summary>
    ''' Paints the pre-rendered gradient at the top left corner. Without a gradient the normal
    ''' background shows.
    ''' </summary>
    Private Sub frmRngSel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        If mobjBackGrad Is Nothing = False Then
            e.Graphics.DrawImage(mobjBackGrad.GraduationImage, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Inserts the current list choice at the caret. A field name and a data value are inserted red
    ''' and bold. An operator is inserted with a space on each side in the default colour, so it
    ''' stays editable text. The timer is then restarted.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click

        '何も選択されてなければ終わる
        If lstType.SelectedIndex < 0 And lstDatas.SelectedIndex < 0 Then
            Return
        End If

        Dim blntype As Boolean = False
        Dim strAdd As String 'ボックスに追加する文字列

        'タイプリストが選択されていれば
        If lstType.SelectedIndex >= 0 Then

            ' The sentinel operator item adds nothing itself. The user must pick an operator from
            ' lstDatas.
            If lstType.SelectedIndex = lstType.Items.Count - 1 Then
                Return
            End If
            strAdd = lstType.Items(lstType.SelectedIndex)
        Else

            '直前が演算子で値リストが選択されていればタイプリストが選択されているのと同じ
            If lstDatas.SelectedIndex >= 0 AndAlso mLastTyp = lstType.Items.Count - 1 Then
                strAdd = " " & lstDatas.Items(lstDatas.SelectedIndex) & " "
                blntype = True
                '値リストが選択されていれば
            ElseIf lstDatas.SelectedIndex >= 0 Then

                Dim nDataType As Short
                strAdd = lstDatas.Items(lstDatas.SelectedIndex)
                ' mLastTyp + 1 turns the list index into a column. For example, mLastTyp = 2 reads
                ' mCols(3). A foreign-key column takes the foreign field's type, because lstDatas
                ' was filled from the foreign table.
                If IsHaveFrKey(mCols(mLastTyp + 1)) = True Then
                    nDataType = mCols(mLastTyp + 1).eFrColDataType
                Else
                    nDataType = mCols(mLastTyp + 1).eDataType
                End If
                'テキストならば'で囲む
                If nDataType = modProfile.enmDataType.eText Then
                    strAdd = "'" & strAdd & "'"
                End If
            Else
                Return
            End If
        End If

        Dim nSelStart As Short

        With RchCond
            ' Takes the busy flag. It is handed back at the end of this block.
            WaitRchUse()

            'コントロール内での現在選択されているテキストの先頭位置
            nSelStart = .SelectionStart

            .SelectionLength = 0
            ' With length 0, the new text is inserted at the caret and nothing is replaced.
            .SelectedText = strAdd
            'もとの選択位置へ戻る
            .SelectionStart = nSelStart

            'もとの選択位置で追加した新しいテキストを選択して、内容にそった書式を設定
            .SelectionLength = Len(strAdd)
            ' Operators are not painted red, so Delete and Backspace treat them as plain text
            ' rather than whole tokens.
            If blntype = False Then
                .SelectionColor = System.Drawing.Color.Red
                .SelectionFont = mfntRchBold
            End If

            ' One character after the insertion is reset to the default colour, so text typed
            ' after a token does not take on red. For example, inserting "'abc'" at 5 resets
            ' position 10.
            .SelectionStart = nSelStart + Len(strAdd)
            .SelectionLength = 1
            .SelectionColor = m_clrDefColor
            .SelectionFont = RchCond.Font

            ' Turning the timer off and on again restarts the five-second wait, so parsing happens
            ' five seconds after the last edit.
            timInput.Enabled = False
            timInput.Stop()
            timInput.Enabled = True
            timInput.Start()

            m_blnRchCanEdit = True
        End With

    End Sub


    ''' <summary>
    ''' One-shot parse: it checks the text, shows any message in the status bar, and on success
    ''' passes the text, the SQL and the table list to the parent. The timer is then turned off
    ''' until the next edit restarts it.
    ''' </summary>
    Private Sub timInput_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles timInput.Tick

        With RchCond
            ' Returns before disabling the timer, so the tick comes back every five seconds until
            ' the composition ends.
            If .mblnImeUsing = True Then Return
        End With

        WaitRchUse()

        Dim strTables() As String
        Dim strRtn As String
        Dim strSql As String

        strSql = ""
        ReDim strTables(0)

        strRtn = ChkRchCondRule(strSql, strTables)

        tslStatus.Text = strRtn

        ' An empty message means the text parsed cleanly. Only then does the parent get the SQL.
        If strRtn <> "" Then
        Else
            mFrmParent.PutSQLWhere(RchCond.Text, strSql, strTables)
        End If
        m_blnRchCanEdit = True

        timInput.Enabled = False

    End Sub

    Private Sub SetRchCond()

        With RchCond
            .Text = ""
        End With
    End Sub

    ''' <summary>
    ''' Clears lstType's selection while its handler is suppressed, so mLastTyp keeps the field or
    ''' operator list that filled lstDatas. Add is enabled only while a value is selected.
    ''' </summary>
    Private Sub lstDatas_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstDatas.SelectedIndexChanged

        If mDisableLstDatas = True Then Return

        mDisableLstType = True
        lstType.SelectedIndex = -1
        mDisableLstType = False

        If lstDatas.SelectedIndex >= 0 Then
            cmdAdd.Enabled = True
        Else
            cmdAdd.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Double-click does the same as pressing Add.
    ''' </summary>
    Private Sub lstDatas_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstDatas.DoubleClick
        cmdAdd_Click(cmdAdd, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' On a new field, loads that field's distinct values into lstDatas. On the sentinel item,
    ''' loads the operator list. lstDatas' selection is cleared first, with its handler suppressed.
    ''' </summary>
    Private Sub lstType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstType.SelectedIndexChanged

        '選択項目が変更されてなければ終わる
        If mDisableLstType = True Then Return

        mDisableLstDatas = True
        lstDatas.SelectedIndex = -1
        mDisableLstDatas = False


        '直前と同じアイテムが選択されていれば終わる
        If mLastTyp = lstType.SelectedIndex Then
            cmdAdd.Enabled = True
            Return
        End If

        mLastTyp = lstType.SelectedIndex

        If lstType.SelectedIndex < 0 Then
            cmdAdd.Enabled = False
        ElseIf lstType.SelectedIndex = lstType.Items.Count - 1 Then
            ' Fixed operator and bracket list. Add stays disabled until one is picked, and
            ' cmdAdd_Click inserts it with spaces around it.
            lstDatas.Items.Clear()
            lstDatas.Items.Add("=")
            lstDatas.Items.Add("<")
            lstDatas.Items.Add(">")
            lstDatas.Items.Add(">=")
            lstDatas.Items.Add("<=")
            lstDatas.Items.Add("<>")
            lstDatas.Items.Add("AND")
            lstDatas.Items.Add("OR")
            lstDatas.Items.Add("(")
            lstDatas.Items.Add(")")
            cmdAdd.Enabled = False
        Else
            Dim intColNum As Short
            Dim strTableName As String
            Dim strColName As String
            Dim strSql As String
            Dim nDataType As Short
            Dim objData As Object
            Dim blnIsNumType As Boolean
            Dim intLoopCnt As Integer

            cmdAdd.Enabled = True
            ' List index + 1 gives the mCols index, as set up in FormInit.
            intColNum = lstType.SelectedIndex + 1
            lstDatas.Items.Clear()

            '判明できるならフィールド名、検索条件を記録する場所、テーブル名を取得
            If IsHaveFrKey(mCols(intColNum)) Then
                strColName = mCols(intColNum).sFrTableField
                strSql = "select " & strColName & " from " & mCols(intColNum).sFrTableName & _
                                  " group by " & strColName & " order by " & strColName
                nDataType = mCols(intColNum).eFrColDataType

            Else
                strColName = mCols(intColNum).sFieldName
                strSql = "select " & strColName & " from " & ObjPublic.TableSectionName(mTableNum) & _
                                  " group by " & strColName & " order by " & strColName
                nDataType = mCols(intColNum).eDataType

            End If

            ' Any earlier record set is closed and dropped before a new one is made.
            If (mclsDBRec Is Nothing) = False Then

                If mclsDBRec.IsOpen() Then
                    mclsDBRec.CloseRecordSet()
                End If
                mclsDBRec = Nothing
            End If

            ' RetObjDiff is passed in as the comparison callback and reads menmSrtDataType. That
            ' is why the type is stored before GetRecordSet_free runs.
            mclsDBRec = New dbaccess.clsDBRecord(ObjDBAccess, AddressOf RetObjDiff)
            With mclsDBRec
                .SetSortCol(strColName)
                menmSrtDataType = nDataType
                .GetRecordSet_free(strSql)

                ' This condition is false only when both EOF and BOF are set, which is an empty
                ' result. An empty result skips MoveFirst and the loop below.
                If (Not .EOF) Or (Not .BOF) Then
                    .MoveFirst()
                End If

                blnIsNumType = False
                If IsEnmTypeNum(nDataType) Then blnIsNumType = True

                intLoopCnt = 0

                While Not .EOF
                    objData = .Field(0)

                    ' A Null value is listed as an empty string.
                    If VarType(objData) = VariantType.Null Then
                        objData = ""
                    End If
                    lstDatas.Items.Add(objData)
                    .MoveNext()

                    '対象が実数なら、個数制限をかける
                    If blnIsNumType = True Then
                        intLoopCnt = intLoopCnt + 1
                        If intLoopCnt > 400 Then Exit While
                    End If
                End While
                mclsDBRec.CloseRecordSet()
                mclsDBRec = Nothing
            End With

        End If
    End Sub

    Private Sub lstType_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstType.DoubleClick
        cmdAdd_Click(cmdAdd, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Makes Delete and Backspace remove whole red tokens. It finds the range under the caret or
    ''' selection and widens it to the edges of the red runs it touches. It then deletes every red
    ''' character in that range and swallows the key. With no red characters to delete, the old
    ''' selection is restored and the key works as usual.
    ''' </summary>
    Private Sub RchCond_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles RchCond.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        With RchCond

            WaitRchUse()

            ' Any key restarts the five-second parse wait.
            timInput.Enabled = False
            timInput.Stop()
            timInput.Enabled = True
            timInput.Start()

            Dim nSelStart As Short
            Dim nSelLen As Short
            Dim nSelRange As Short

            Dim nDelSta As Short
            Dim nDelEnd As Short
            Dim nTextLen As Short
            Dim blnDelOK As Boolean

            Select Case KeyCode

                Case System.Windows.Forms.Keys.Delete, System.Windows.Forms.Keys.Back
                    '選択範囲の開始位置を取得
                    nSelStart = .SelectionStart
                    '選択範囲の長さを取得
                    nSelLen = .SelectionLength
                    nSelRange = .SelectionLength

                    '選択範囲がマイナスなら始まりと終わりのポジションを調整する
                    If nSelRange < 0 Then
                        nDelSta = .SelectionStart + nSelRange
                        nDelEnd = .SelectionStart - 1
                    Else
                        ' With a selection the range is its characters: start 4, length 3 gives 4
                        ' to 6. With no selection it is the character before the caret: caret 4
                        ' gives 3 to 3. At caret 0 it stays 0 to 0.
                        nDelSta = .SelectionStart
                        nDelEnd = nDelSta + nSelRange
                        If nSelRange > 0 Then
                            nDelEnd = nDelEnd - 1
                        ElseIf nDelSta > 0 Then
                            nDelSta = nDelSta - 1
                            nDelEnd = nDelSta
                        End If
                    End If

                    .SelectionStart = nDelEnd
                    .SelectionLength = 1
                    nTextLen = Len(.Text)

                    ' If the range ends on red, the end moves right to the last red character of
                    ' that run. Otherwise it moves left to the nearest red character.
                    If System.Drawing.ColorTranslator.ToOle(.SelectionColor) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Red) Then
                        While System.Drawing.ColorTranslator.ToOle(.SelectionColor) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Red) And nDelEnd < nTextLen
                            nDelEnd = nDelEnd + 1
                            .SelectionStart = nDelEnd
                            .SelectionLength = 1
                        End While
                        '最後に選択できたのは、取り除く文字のより後なので一文字戻る
                        nDelEnd = nDelEnd - 1
                    Else
                        While Not (System.Drawing.ColorTranslator.ToOle(.SelectionColor) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Red)) And nDelEnd > 0
                            nDelEnd = nDelEnd - 1
                            .SelectionStart = nDelEnd
                            .SelectionLength = 1
                        End While
                    End If

                    'とにかく、最初の位置に選択位置を戻す
                    .SelectionStart = nDelSta
                    .SelectionLength = 1

                    '取り除く部分の終わりよりも前に選択できる位置がある
                    If System.Drawing.ColorTranslator.ToOle(.SelectionColor) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Red) Then
                        While System.Drawing.ColorTranslator.ToOle(.SelectionColor) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Red) And nDelSta > 0
                            nDelSta = nDelSta - 1
                            .SelectionStart = nDelSta
                            .SelectionLength = 1
                        End While
                        ' The loop stops on the non-red character before the run, so adding 1
                        ' lands on the run's first character. If the loop reached position 0, no
                        ' step is added.
                        If nDelSta > 0 Then
                            nDelSta = nDelSta + 1
                        End If
                    Else
                        While Not (System.Drawing.ColorTranslator.ToOle(.SelectionColor) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Red)) And nDelSta <= nTextLen
                            nDelSta = nDelSta + 1
                            .SelectionStart = nDelSta
                            .SelectionLength = 1
                        End While
                    End If

                    blnDelOK = False

                    ' Deletes from the right end toward the start, so removing a character does
                    ' not shift positions still to be visited. Non-red characters in the range
                    ' stay. For example, with red at 3 to 5 and 7 to 8, positions 8, 7, 5, 4 and 3
                    ' are removed.
                    While nDelEnd >= nDelSta
                        .SelectionStart = nDelEnd
                        .SelectionLength = 1
                        If System.Drawing.ColorTranslator.ToOle(.SelectionColor) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Red) Then
                            .SelectionColor = m_clrDefColor
                            .Font = RchCond.Font
                            .SelectedText = ""
                            blnDelOK = True
                        End If
                        nDelEnd = nDelEnd - 1
                    End While

                    ' The key is swallowed so the control does not also delete a character after
                    ' the token was removed.
                    If blnDelOK = True Then
                        KeyCode = 0
                        eventArgs.SuppressKeyPress = True
                    Else
                        .SelectionStart = nSelStart
                        .SelectionLength = nSelLen
                    End If

            End Select

            m_blnRchCanEdit = True

        End With
    End Sub

    ''' <summary>
    ''' Blocks typing inside red tokens. Some characters are inserted by hand in the default colour,
    ''' and then the key is cancelled so the control does not insert them a second time. Otherwise
    ''' the key is let through only where editing is allowed.
    ''' </summary>
    Private Sub RchCond_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles RchCond.KeyPress

        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim nSelNowPos As Short
        Dim nSelLen As Short
        Dim blnInputOK As Boolean

        Const nStartNum As Short = 0
        Const nLenVal As Short = 1

        ' Typing restarts the five-second parse wait.
        timInput.Enabled = False

        timInput.Stop()

        timInput.Enabled = True
        timInput.Start()

        With RchCond

            WaitRchUse()

            '選択位置と長さを取得
            nSelNowPos = .SelectionStart
            nSelLen = .SelectionLength

            blnInputOK = False


            '選択範囲がなければ
            If nSelLen = 0 Then
                If .SelectionStart = 0 Then
                    Select Case KeyAscii
                        Case 8, 13
                            m_blnRchCanEdit = True
                            GoTo EventExitSub
                        Case Else
                            '末端なら文字を追加
                            .SelectionStart = 0
                            .SelectionLength = 0
                            .SelectedText = Chr(KeyAscii)

                            .SelectionStart = nStartNum
                            .SelectionLength = nLenVal
                            .SelectionColor = m_clrDefColor
                            .SelectionFont = RchCond.Font

                            '末端に追加した文字を選択状態にしておくと繰り返し押しても、一文字入力になる
                            .SelectionStart = 1
                            .SelectionLength = 0


                            KeyAscii = 0
                            m_blnRchCanEdit = True
                            GoTo EventExitSub
                    End Select
                End If
                ' At the end of the text, the insertion colour is set back to default so new text
                ' is not red.
                If .SelectionStart = Len(.Text) Then
                    .SelectionStart = Len(.Text)
                    .SelectionLength = 0
                    .SelectionColor = m_clrDefColor
                    .SelectionFont = RchCond.Font
                    blnInputOK = True
                End If
                .SelectionStart = nSelNowPos
                .SelectionLength = nLenVal

                '現在選択している場所に文字を追加できる
                If .SelectionColor <> System.Drawing.Color.Red Then

                    Select Case KeyAscii

                        Case 8
                            blnInputOK = True

                        Case Else
                            .SelectionStart = nSelNowPos
                            .SelectionLength = 0
                            .SelectedText = Chr(KeyAscii)

                            .SelectionStart = nSelNowPos
                            .SelectionLength = 1
                            .SelectionColor = m_clrDefColor
                            .SelectionFont = RchCond.Font

                            ' Moves the saved caret past the inserted character, so the restore
                            ' below leaves the caret after it.
                            nSelNowPos = nSelNowPos + 1
                            blnInputOK = False

                    End Select
                Else

                    '文頭なので追加できない
                    If nSelNowPos > 0 Then
                        .SelectionStart = nSelNowPos - 1
                        .SelectionLength = nLenVal

                        If System.Drawing.ColorTranslator.ToOle(.SelectionColor) <> System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Red) Then
                            .SelectionStart = nSelNowPos
                            .SelectionLength = 0
                            .SelectionColor = m_clrDefColor
                            .SelectionFont = RchCond.Font
                            blnInputOK = True

                        End If
                    End If
                End If
            End If

            ' With a selection, the key goes through only when no selected character is red. Any
            ' red character cancels it, so a replacement cannot cut into a token. For example,
            ' start 2, length 3 checks positions 2, 3 and 4.
            If nSelLen > 0 Then
                Dim nCount As Short
                Dim nSelendPos As Short

                nSelendPos = nSelNowPos + nSelLen - 1

                blnInputOK = True
                '選択範囲から赤い部分が無かったら選択している部分は文字の追加をしない
                nCount = nSelNowPos
                While nCount <= nSelendPos
                    .SelectionStart = nCount
                    .SelectionLength = 1
                    If .SelectionColor = System.Drawing.Color.Red Then
                        blnInputOK = False
                        Exit While
                    End If
                    nCount = nCount + 1
                End While
            End If

            If blnInputOK = False Then
                KeyAscii = 0
            End If

            ' The caret and selection are restored after the colour checks moved them.
            .SelectionStart = nSelNowPos
            .SelectionLength = nSelLen
            m_blnRchCanEdit = True
        End With

' A zero character sets Handled, so the control inserts nothing.
EventExitSub:
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If


    End Sub

    ''' <summary>
    ''' Builds SQL from the box by colour. Default-coloured characters are copied as they are, and
    ''' each red run is read as one token. Quoted and numeric tokens are copied. A lstType name is
    ''' taken as a field, and its foreign table, if any, is added to strFrTbls. Other tokens are
    ''' resolved through the name to their left. Returns "" or a message.
    ''' </summary>
    Private Function GetRealSql(ByRef strRealSql As String, ByRef strFrTbls() As String) As String

        '赤字の範囲を取り出しつつ取っている文字列を実際の文字列に直す
        '集計可能かリアルタイムにSQLを生成してみる
        Const nStartNum As Short = 0 'フォントチェックを開始する場所(0基準)
        Const nLenVal As Short = 1
        Dim nSelStart As Short 'チェック中の場所
        Dim strItemName As String
        Dim nItemNum As Short
        Dim nOprtStart As Short
        Dim nTblNameStart As Short
        Dim blnOprtSerched As Boolean
        Dim blnItemSerched As Boolean
        Dim blnOprtSerching As Boolean
        Dim blnIsOK As Boolean
        Dim strToCh As String
        Dim nTextLen As Short
        Dim nFrmStart As Short
        Dim nFrmLen As Short
        Dim nColNum As Short
        Dim strHTablName As String
        Dim strHFldName As String
        Dim blnOtherTbl As Boolean
        Dim nTypeIdx As Short
        ' This default message is returned unless the scan reaches its end or hits the
        ' unregistered-value case.
        Dim strRet As String = "とにかくエラー"

        ' A single empty entry stands for an empty table list, the same rule AddFrTbl uses.
        ReDim strFrTbls(0)
        strFrTbls(0) = ""

        With RchCond
            nTextLen = Len(.Text)
            strRealSql = ""

            For nSelStart = nStartNum To nTextLen - 1
                .SelectionStart = nSelStart
                .SelectionLength = 1
                If .SelectedText = vbCrLf Then Continue For

                ' A red character starts a token. The inner loop gathers characters while they
                ' stay red, which leaves nSelStart past the run.
                If System.Drawing.ColorTranslator.ToOle(.SelectionColor) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Red) Then
                    strItemName = ""
                    '赤くなくなる(初めの赤を作った場所にくる)までは連結
                    Do Until System.Drawing.ColorTranslator.ToOle(.SelectionColor) <> System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Red) Or nSelStart >= nTextLen
                        strItemName = strItemName & .SelectedText
                        nSelStart = nSelStart + 1
                        .SelectionStart = nSelStart
                        .SelectionLength = 1
                    Loop
                    'SQLに:FrmCondtionになる部分を取得できた
                    If Strings.Left(strItemName, 1) = "'" And Strings.Right(strItemName, 1) = "'" Then
                        strRealSql = strRealSql & strItemName
                    ElseIf IsNumeric(strItemName) Then
                        strRealSql = strRealSql & strItemName
                    Else
                        '一部でも当てはまるものがあれば


                        nTypeIdx = 0
                        blnIsOK = False
                        blnOtherTbl = False
                        While nTypeIdx < lstType.Items.Count
                            If strItemName = lstType.Items.Item(nTypeIdx) Then
                                blnIsOK = True
                                Exit While
                            End If
                            nTypeIdx = nTypeIdx + 1
                        End While
                        If blnIsOK Then

                            If IsHaveFrKey(mCols(nTypeIdx)) Then
                                strItemName = mCols(nTypeIdx).sFrTableName & "." & mCols(nTypeIdx).sFrTableField
                                blnOtherTbl = True
                                '外部テーブル文字列を追加
                                Dim bytRetTbl As Boolean
                                bytRetTbl = False
                                ' The first foreign table fills the empty slot. Later ones grow
                                ' the array by one.
                                If UBound(strFrTbls) = 0 Then
                                    If strFrTbls(0) = "" Then
                                        strFrTbls(0) = mCols(nTypeIdx).sFrTableName
                                        bytRetTbl = True
                                    End If
                                End If

                                If bytRetTbl = False Then
                                    ReDim Preserve strFrTbls(UBound(strFrTbls) + 1)
                                    strFrTbls(UBound(strFrTbls)) = mCols(nTypeIdx).sFrTableName
                                End If

                            Else
                                strItemName = ObjPublic.TableSectionName(mTableNum) & "." & mCols(nTypeIdx).sFieldName
                            End If
                            strRealSql = strRealSql & .SelectedText
                        Else
                            '1つ前の文字まで戻る
                            nOprtStart = nSelStart - 1
                            '演算子の1つ前の項目の前の文字まで戻る
                            blnOprtSerching = False
                            blnOprtSerched = False
                            While (nOprtStart >= 0) And (blnOprtSerched = False)
                                .SelectionStart = nOprtStart
                                .SelectionLength = nLenVal
                                strToCh = .SelectedText
                                Select Case strToCh
                                    Case "=", ">", "<"
                                        blnOprtSerching = True
                                    Case " "
                                    Case Else
                                        If blnOprtSerching = True Then
                                            nItemNum = nSelStart
                                            blnOprtSerched = True
                                        End If
                                End Select
                                nOprtStart = nOprtStart - 1
                            End While
                            '選択テーブル名が始まる場所の直前へ戻る
                            blnItemSerched = False
                            nTblNameStart = nItemNum - 1
                            While (nTblNameStart >= 0) And (blnItemSerched = False)
                                .SelectionStart = nTblNameStart
                                .SelectionLength = nLenVal
                                strToCh = .SelectedText
                                Select Case strToCh
                                    Case "a" To "z", "A" To "Z", "0" To "9", "."
                                        '対象が半角英数字と"."ならチェック継続
                                    Case Else
                                        nFrmStart = nTblNameStart + 1
                                        blnItemSerched = True
                                End Select
                                nTblNameStart = nTblNameStart - 1
                            End While

                            .SelectionStart = nFrmStart
                            .SelectionLength = nItemNum - nFrmStart + 1
                            strItemName = .SelectedText


                            'テーブル名を分ける
                            nFrmLen = InStr(strItemName, ".")

                            ' With no dot, the text is copied unchanged. With a dot, it is split
                            ' there and compared with this table's name and with the foreign table
                            ' and field of each column.
                            If nFrmLen = 0 Then
                                'タイプリストに無いし、xx.yyでもないので追加しない
                                strRealSql = strRealSql & strItemName
                            Else
                                strHFldName = Strings.Left(strItemName, nFrmLen)
                                strHTablName = Mid$(strItemName, nFrmLen + 1)

                                If strHFldName <> ObjPublic.TableSectionName(mTableNum) Then

                                    blnOtherTbl = False
                                    For nColNum = 1 To UBound(mCols)
                                        If (mCols(nColNum).sFrTableName = strHFldName) And _
                                            (mCols(nColNum).sFrTableField = strHTablName) Then
                                            blnOtherTbl = True
                                            Exit For
                                        End If
                                    Next
                                    If blnOtherTbl = False Then
                                        'タイプリストに無いし、xx.yyでもないので追加せず赤字で通過
                                        strRealSql = strRealSql & strItemName

                                    Else
                                        Dim nColno As Short

                                        nColno = GetFieldNum(nColNum, strItemName)

                                        If nColno = "" Then
                                            strRet = "外部テーブルに未登録の文字列 " & strItemName & _
                                                    " が指定されています。正しい外部テーブルの値を設定してください。"
                                            GetRealSql = strRet
                                            Exit Function
                                        End If
                                        strRealSql = strRealSql & nColno
                                    End If
                                Else
                                    strRealSql = strRealSql & strItemName
                                End If

                            End If

                        End If
                    End If
                Else
                    ' Text that is not red, including operators, is copied unchanged.
                    strRealSql = strRealSql & .SelectedText
                End If
            Next
        End With

        strRet = ""

        GetRealSql = strRet

    End Function

    ''' <summary>
    ''' Returns the foreign key for one foreign display value. It selects the key column where the
    ''' foreign field equals strData and converts the first row with the column's own data type. It
    ''' returns "" when no row matches.
    ''' </summary>
    Private Function GetFieldNum(ByRef intColNum As Short, ByRef strData As String) As String

        Dim objDBRec As dbaccess.clsDBRecord

        objDBRec = New dbaccess.clsDBRecord(ObjDBAccess, AddressOf RetObjDiff)
        Dim strSql As String
        Dim strRetData As String
        Dim vntData As Object

        With objDBRec
            ' strData goes into the WHERE clause as it is, so a text value must arrive with its
            ' quotes, for example 'abc'.
            strSql = "select " & mCols(intColNum).sFrTableKey & " AS RESULT from " & mCols(intColNum).sFrTableName & _
                              " where " & mCols(intColNum).sFrTableField & " = " & strData
            .GetRecordSet_free(strSql)
            If (Not .EOF) Or (Not .BOF) Then
                .MoveFirst()
            End If

            ' A row exists only when the cursor is at neither end.
            If Not .EOF And Not .BOF Then
                vntData = .Field("RESULT")
                strRetData = GetVntToEDataType(vntData, mCols(intColNum).eDataType, enmNULLSETTYPE.ZEROSTR)
            Else
                strRetData = ""
            End If

            .CloseRecordSet()
            objDBRec = Nothing

        End With


        GetFieldNum = strRetData
    End Function

    ''' <summary>
    ''' Entry point for checking the condition. It clears the outputs, parses from position 1 (Mid
    ''' counts from 1), and turns the parser's result into a status message. "" means the text is
    ''' valid.
    ''' </summary>
    Private Function ChkRchCondRule(ByRef strSql As String, ByRef strTbls() As String) As String
        Dim strRtn As String
        Dim nLen, nSearch As Short
        Dim strCheck As String

        strSql = ""
        ReDim strTbls(0)
        strTbls(0) = ""

        strCheck = RchCond.Text
        ' Spaces and line breaks after the last token are no characters left over.
        nLen = Len(strCheck.TrimEnd(" "c, ControlChars.Cr, ControlChars.Lf))

        nSearch = 1
        strRtn = ChkRchCondRule_Sub(strCheck, nSearch, strSql, strTbls)

        Select Case strRtn
            Case "" 'エラーなし
                ' Catches text left after the parser stopped. For example, "a = 1" leaves nSearch
                ' at 6 with nLen 5, so there is no message. Trailing spaces do not count because
                ' of the trim above.
                If nSearch < nLen Then
                    strRtn = "条件ではない文字があります :" & Mid(strCheck, nSearch)
                End If
            ' A ")" reaching the top level has no matching "(".
            Case ")" '　（エラーでない場合で返ってくる ) を処理
                strRtn = "不要な ) があります"
            Case Else 'エラー
        End Select

        ChkRchCondRule = strRtn
    End Function

    ''' <summary>
    ''' Recursive parser. A condition is either a bracketed condition or "operand operator operand",
    ''' optionally followed by and/or and another condition. One operand must be a field found by
    ''' IsField, the other a number or a quoted string. Pieces go to strSql with a leading space,
    ''' and intSearch moves forward by reference. It returns "", ")" when a ")" follows a complete
    ''' condition, or an error message.
    ''' </summary>
    Private Function ChkRchCondRule_Sub(ByVal strString As String, ByRef intSearch As Short, _
                                  ByRef strSql As String, _
                                  ByRef strTbls() As String) As String
        Dim nSaveSearch As Short 'キー検索を開始した最初の場所を保存
        Dim nKeyPos As Short
        Dim strKey As String 'トークン関数の結果
        Dim KeyType As Short 'トークン関数の識別値

        '項目の条件にあたる部分の検索用
        Const nScpItemTP As Short = 0
        Dim IsItemOK As Boolean
        Dim nKwdPos As Short
        Dim nOprPos As Short
        Dim sRLitem As String
        Dim sLLitem As String
        Dim nDataType As Short
        Dim IsBadDType As Boolean
        Dim sFieldNum As String
        Dim nBaseSearchStart As Short
        Dim nBaseSearchEnd As Short
        Dim nColNum As Short
        Dim IsOtherTbl As Boolean

        '関数が呼び出された場所を必ず保存
        nSaveSearch = intSearch

        '初期化
        nColNum = -1
        sLLitem = ""
        nOprPos = -1
        sRLitem = ""
        nKwdPos = -1
        nBaseSearchEnd = -1
        strKey = ""

        ' GetToken codes: 1 nothing left, 2 ordinary token, 3 quoted string, 4 opening quote with
        ' no closing quote.
        KeyType = GetToken(strString, intSearch, nKeyPos, strKey)

        'エラー処理
        Select Case KeyType
            Case 1 'キーが見つからない
                ChkRchCondRule_Sub = ""
                Exit Function
            ' A quoted left operand counts as the value. nKwdPos not being -1 marks that a value
            ' has been seen.
            Case 3 ' で囲まれた文字列なら値として使用
                sRLitem = strKey
                nKwdPos = nKeyPos
            Case 4
                ChkRchCondRule_Sub = "' で始まっているのに ' で終わっていません:" & Mid(strString, intSearch, 10)
                Exit Function
        End Select

        '識別子をこえて検索を再開
        intSearch = nKeyPos + Len(strKey)
        ' Bracket group. The inner call must end on ")" and leaves intSearch on that ")", so it is
        ' read again below. For "(a = 1)", the inner call stops at 7 and the ")" at 7 is read
        ' here.
        If strKey = "(" Then

            'SQLに追加
            strSql = strSql & " " & strKey
            'セクション内で閉じたカッコがくるまでチェック実行
            ChkRchCondRule_Sub = ChkRchCondRule_Sub(strString, intSearch, strSql, strTbls)

            ' An empty result means the text ran out before the closing bracket.
            If ChkRchCondRule_Sub <> ")" Then
                If ChkRchCondRule_Sub = "" Then
                    ChkRchCondRule_Sub = "( に対応する ) がありません :" & Mid(strString, nSaveSearch, 10)
                End If
                Exit Function
            End If

            '　キーのタイプをチェック。正しい条件になっている)の後はANDかORか余分な文字列となる
            KeyType = GetToken(strString, intSearch, nKeyPos, strKey)
            Select Case KeyType
                Case 1 'キーがない
                    ChkRchCondRule_Sub = "( に対応する ) がありません : " & Mid(strString, nSaveSearch, 10)
                    Exit Function
                Case 3
                    ChkRchCondRule_Sub = "( に対応する ) がありません : " & Mid(strString, nSaveSearch, 10)
                    Exit Function
                Case 4
                    ChkRchCondRule_Sub = "' で始まっているのに ' で終わっていません:" & Mid(strString, intSearch, 10)
                    Exit Function
            End Select

            '　キーが")"でなかった場合のエラー処理
            If strKey <> ")" Then
                ChkRchCondRule_Sub = "( に対応する ) がありません : " & Mid(strString, nSaveSearch, 10)
                Exit Function
            End If
            intSearch = nKeyPos + Len(strKey)

            'SQLに追加
            strSql = strSql & " " & strKey

            ' After ")" the text may end, go on with and/or, or close an outer group.
            nBaseSearchStart = intSearch

            KeyType = GetToken(strString, intSearch, nKeyPos, strKey)
            Select Case KeyType
                Case 1 'キーがない
                    intSearch = nKeyPos + Len(strKey)
                    ChkRchCondRule_Sub = ""
                    Exit Function
                Case 3
                    ChkRchCondRule_Sub = "条件式でない "" で始まる文字列です : " & Mid(strString, nKeyPos, 10)
                    Exit Function
                Case 4
                    ChkRchCondRule_Sub = "' で始まっているのに ' で終わっていません:" & Mid(strString, intSearch, 10)
                    Exit Function
            End Select

            Select Case StrConv(strKey, VbStrConv.Lowercase)
                Case "and", "or"
                    'SQLに追加
                    strSql = strSql & " " & strKey

                    intSearch = nKeyPos + Len(RTrim$(strKey))

                    ' and/or with nothing after it is reported here.
                    If intSearch >= Len(strString) Then
                        '右側に式がない
                        ChkRchCondRule_Sub = "右側に式が無い" & strKey & "です :" & Mid(strString, nKeyPos, 10)
                        Exit Function
                    End If

                    ChkRchCondRule_Sub = ChkRchCondRule_Sub(strString, intSearch, strSql, strTbls)
                ' Nested closing bracket, for example the second ")" in "((a = 1))". intSearch
                ' still points just past the first ")", so the caller's GetToken finds this one
                ' again.
                Case ")"
                    '閉じカッコがきたら、返して抜ける()がセクションの最後の場合
                    ChkRchCondRule_Sub = ")"
                    Exit Function
                Case Else
                    ChkRchCondRule_Sub = "条件式でない文字列です : " & Mid(strString, nKeyPos, 10)
            End Select

            'ネストした閉じカッコないしは閉じカッコで引き上げられた場合
            Exit Function
        End If

        Select Case strKey
            Case ")"
                ChkRchCondRule_Sub = ") に対応する ( がありません : " & Mid(strString, nKeyPos, 10)
                Exit Function
            Case "<", ">", "=", "<>", ">=", "<="
                ChkRchCondRule_Sub = "左辺の指定がありません : " & Mid(strString, nKeyPos, 10)
                Exit Function

            Case Else

                ' The left operand was not quoted, so it must be a field or a number.
                If nKwdPos = -1 Then
                    '項目（フィールドも外部キーも)なら指定した項目に切り替え
                    KeyType = IsField(strKey, nColNum, IsOtherTbl)
                    ' IsField returns 0 when a column matched.
                    If KeyType = nScpItemTP Then
                        sLLitem = strKey
                        nOprPos = nKeyPos
                    Else
                        '左辺が数字という可能性がある
                        If IsNumeric(strKey) = False Then
                            ChkRchCondRule_Sub = "左辺に項目でも値でもない文字が指定されました : " & _
                                       Mid(strString, nKeyPos, 10)
                            Exit Function
                        Else
                            sRLitem = strKey
                            ' A numeric left operand is the value, and the field has to appear on
                            ' the right.
                            nKwdPos = intSearch
                        End If
                    End If
                End If
        End Select

        '識別子をこえて検索を再開
        intSearch = nKeyPos + Len(strKey)
        nBaseSearchStart = intSearch

        IsItemOK = False

        ' A field on the left is written as table.field at once. A value is written as it is, and
        ' nBaseSearchEnd records where it starts so a foreign key can replace it later.
        If nColNum <> -1 Then

            strSql = strSql & " " & ObjPublic.TableSectionName(mTableNum) & "." & mCols(nColNum).sFieldName
            IsItemOK = True
        Else
            'SQLのキーの末尾を記録
            nBaseSearchEnd = Len(strSql)
            strSql = strSql & " " & strKey
        End If


        ' The next token must be a comparison operator.
        KeyType = GetToken(strString, intSearch, nKeyPos, strKey)
        Select Case KeyType
            Case 1 '演算子がない
                ChkRchCondRule_Sub = "比較を行う演算子がありません  : " & Mid(strString, nBaseSearchStart, 10)
                Exit Function
            Case 3 '演算子があるべき個所に '
                ChkRchCondRule_Sub = "演算子があるべき個所に "" があります : " & Mid(strString, nKeyPos, 10)
                Exit Function
            Case 4
                ChkRchCondRule_Sub = "' で始まっているのに ' で終わっていません:" & Mid(strString, intSearch, 10)
                Exit Function
        End Select

        Select Case strKey
            Case "<", ">", "<>", "=", "<=", ">="
                'それぞれ正しい場合
                '右辺の識別へ
            Case Else
                ChkRchCondRule_Sub = "比較を行う演算子がありません  : " & Mid(strString, nBaseSearchStart, 10)
                Exit Function
        End Select

        intSearch = nKeyPos + Len(strKey)
        nBaseSearchStart = intSearch

        'SQLに追加
        strSql = strSql & " " & strKey

        ' Right operand. A quoted string is allowed only when the left side was not a value.
        KeyType = GetToken(strString, intSearch, nKeyPos, strKey)
        Select Case KeyType
            Case 1 '項目がない
                ChkRchCondRule_Sub = "右辺の指定がありません  : " & Mid(strString, nBaseSearchStart, 10)
                Exit Function
            Case 3 '右辺が値という可能性がある
                If nKwdPos <> -1 Then
                    ChkRchCondRule_Sub = "右辺と左辺に値が指定されました。  : " & Mid(strString, nBaseSearchStart, 10)
                    Exit Function
                End If
                nKwdPos = intSearch
                sRLitem = strKey
            Case 4
                ChkRchCondRule_Sub = "' で始まっているのに ' で終わっていません:" & Mid(strString, intSearch, 10)
                Exit Function
        End Select

        Select Case strKey
            Case "<", ">", "<>", "=", "<=", ">=", "(", ")"
                ChkRchCondRule_Sub = "右辺に無効な記号を指定しています。  : " & Mid(strString, nBaseSearchStart, 10)
                Exit Function
        End Select

        ' The left side was a value, so the right side must be a field. Two values cannot be
        ' compared.
        If nKwdPos <> -1 Then
            If KeyType <> 3 Then
                KeyType = IsField(strKey, nColNum, IsOtherTbl)
                If KeyType <> 0 Then
                    ChkRchCondRule_Sub = "右辺と左辺に値が指定されました : " & Mid(strString, nKeyPos, 10)
                    Exit Function
                Else
                    sLLitem = strKey
                    nOprPos = nKeyPos
                End If
            End If
        Else
            '右辺が値なら記録
            If IsNumeric(strKey) Then
                nKwdPos = nKeyPos
                sRLitem = strKey
            Else
                ChkRchCondRule_Sub = "右辺に無効な形式の値が指定されました : " & Mid(strString, nKeyPos, 10)
                Exit Function
            End If
        End If

        ' Checks the value against the column type. Numeric types need a number and text needs
        ' quotes; other types are not checked. For example, 123 against a text column gives an
        ' error.
        If IsOtherTbl = True Then
            nDataType = mCols(nColNum).eFrColDataType
        Else
            nDataType = mCols(nColNum).eDataType
        End If


        IsBadDType = False

        If IsEnmTypeNum(nDataType) = True Then

            If IsNumeric(sRLitem) = False Then
                IsBadDType = True
            End If
        ElseIf nDataType = modProfile.enmDataType.eText Then
            If (Not Strings.Left(sRLitem, 1) = "'") Or (Not Strings.Right(sRLitem, 1) = "'") Then
                IsBadDType = True
            End If
        End If

        If IsBadDType Then
            ChkRchCondRule_Sub = sLLitem & "には無効な指定のデータ型です : " & Mid(strString, nKwdPos, 10)
            Exit Function
        End If

        intSearch = nKeyPos + Len(strKey)
        '左辺が項目である場合とそうでない場合でSQLに追加するものを入れ替える
        If IsItemOK = False Then
            strSql = strSql & " " & ObjPublic.TableSectionName(mTableNum) & "." & mCols(nColNum).sFieldName
        Else
            nBaseSearchEnd = Len(strSql)
            strSql = strSql & " " & strKey
        End If

        ' For a foreign-key column, the literal value in strSql is replaced by its key. Left keeps
        ' everything up to the space before the value, and Mid resumes just after it. For example,
        ' with nBaseSearchEnd = 10 and "'abc'", 11 characters are kept and copying resumes at 17.
        If (IsOtherTbl = True) Then

            '外部テーブルのキーを検索

            sFieldNum = GetFieldNum(nColNum, sRLitem)
            If sFieldNum = "" Then
                ChkRchCondRule_Sub = "指定のデータは外部テーブルに存在しません。" & Mid(strString, nKwdPos, 10)
                Exit Function
            End If

            strSql = Strings.Left(strSql, nBaseSearchEnd + 1) & sFieldNum & Mid$(strSql, nBaseSearchEnd + Len(sRLitem) + 2)
        End If

        '右値の確認
        nBaseSearchStart = intSearch
        ' After a full comparison the text may end (success), go on with and/or (recursion), or
        ' close a bracket.
        KeyType = GetToken(strString, intSearch, nKeyPos, strKey)
        Select Case KeyType
            Case 1
                ChkRchCondRule_Sub = ""
                Exit Function
            Case 3
                ChkRchCondRule_Sub = "無効な条件指定です  : " & Mid(strString, nBaseSearchStart, 10)
                Exit Function
            Case 4
                ChkRchCondRule_Sub = "' で始まっているのに ' で終わっていません:" & Mid(strString, intSearch, 10)
                Exit Function
        End Select

        Select Case StrConv(strKey, VbStrConv.Lowercase)
            Case "and", "or"
                intSearch = nKeyPos + Len(strKey)
                ' and/or followed only by spaces is reported here.
                If intSearch >= Len(RTrim(strString)) Then
                    ChkRchCondRule_Sub = "右側に式無い" & strKey & "です :" & Mid(strString, nKeyPos, 10)
                    Exit Function
                End If

                'SQLに追加
                strSql = strSql & " " & strKey
                ChkRchCondRule_Sub = ChkRchCondRule_Sub(strString, intSearch, strSql, strTbls)
            Case ")"
                'キーの操作開始位置まで戻り上位で処理できる
                intSearch = nBaseSearchStart
                ChkRchCondRule_Sub = ")"
            Case Else
                ChkRchCondRule_Sub = "無効な条件指定です  : " & Mid(strString, nBaseSearchStart, 10)
        End Select
    End Function

    ''' <summary>
    ''' Reads the next token from a 1-based position. intSearch is passed by value, so the caller
    ''' moves on with intKeySta + Len(strKey). It skips spaces and line breaks, then tries in order:
    ''' two-character operators, single symbols, the and/or keywords, a quoted string, and a word
    ''' ending at a delimiter.
    ''' </summary>
    Private Function GetToken(ByVal strOrig As String, ByVal intSearch As Short, _
                                ByRef intKeySta As Short, ByRef strKey As String) As Short
        'strOrig       :　文字列全体
        'intSearch     :　検索を開始する場所
        'intKeySta     :　検索した文字列が始まったバイトポジション
        'strKey        :　検索した戻り値
        '関数の戻り値   : 1 文字列が存在しない（空欄まで）
        '                 2 正常終了
        '                 3 ' で囲まれた文字列
        '                 4 ' で始まっているが終端の ' がない

        Dim intType As Short
        Dim strKwd As String
        Dim strTarget As String
        Dim nOrigLen As Short

        nOrigLen = Len(strOrig)

        '次の識別を開始する場所を探す
        Do While intSearch <= nOrigLen
            strTarget = Mid(strOrig, intSearch, 1)
            Select Case strTarget
                Case " ", vbCr, vbLf
                Case Else
                    Exit Do
            End Select
            intSearch = intSearch + 1
        Loop

        '識別子がなかった場合
        If intSearch > nOrigLen Then
            intKeySta = intSearch
            GetToken = 1
            Exit Function
        End If

        ' Two-character operators are tried first so ">=" is not split into ">" and "=".
        strKey = Mid(strOrig, intSearch, 2)
        '２バイトならそのまま終了
        Select Case strKey
            Case ">=", "<=", "<>"
                intKeySta = intSearch
                GetToken = 2
                Exit Function
        End Select

        strKey = Mid(strOrig, intSearch, 1)
        '１バイト単語の場合はそのまま終了
        Select Case strKey
            Case "(", ")", "<", ">", "="
                intKeySta = intSearch
                GetToken = 2
                Exit Function
        End Select

        Dim nTmpSearch As Short

        nTmpSearch = intSearch
        intType = 0

        ' Tries "and" on the first pass and "or" on the second, ignoring case. A match counts only
        ' if a space, CR or the end of text follows. For example, "order" starts with "or" but is
        ' followed by "d", so it is read as a word. A keyword match is returned in lower case.
        Do
            strKwd = "and"
            Select Case intType
                Case 1
                    strKwd = "or"
            End Select

            strKey = StrConv(Mid(strOrig, intSearch, Len(strKwd)), VbStrConv.Lowercase)

            If strKey = strKwd Then
                Select Case Mid(strOrig, intSearch + Len(strKwd), 1)
                    Case " ", vbCr, vbCrLf, ""
                        intKeySta = intSearch
                        GetToken = 2
                        Exit Function
                    Case Else
                        'andやor に隣接して文字列がある場合はべつ文字列として認識
                End Select
            End If
            intType = intType + 1
        Loop Until intType > 1

        intSearch = nTmpSearch

        'and、or 、カッコと隣接がない限りスペースまでとする
        strKey = Mid(strOrig, intSearch, 1)

        Select Case strKey
            ' The quoted token includes both quotes and any spaces inside, for example "'a b'".
            ' Without a closing quote, code 4 is returned.
            Case "'" '文字列の指定なら次の終端が出現するまで検索
                intKeySta = intSearch
                intSearch = intSearch + 1
                While (Not Mid(strOrig, intSearch, 1) = "'") And intSearch <= nOrigLen
                    intSearch = intSearch + 1
                End While
                If intSearch > nOrigLen Then
                    GetToken = 4
                Else
                    strKey = Mid(strOrig, intKeySta, intSearch - intKeySta + 1)
                    GetToken = 3
                End If
            ' A word runs up to a bracket, space, line break or comparison sign, and the position
            ' steps back onto its last character. For example, "abc=1" gives "abc".
            Case Else
                intKeySta = intSearch
                While intSearch <= nOrigLen
                    strTarget = Mid(strOrig, intSearch, 1)
                    Select Case strTarget
                        Case "(", ")", vbCrLf, vbCr, vbLf, " ", "<", ">", "="
                            '新しい処理に移れる場所までポジションを戻す
                            intSearch = intSearch - 1
                            Exit While
                        Case Else
                    End Select
                    intSearch = intSearch + 1
                End While

                If intSearch < intKeySta Then
                    intSearch = intKeySta
                End If
                strKey = Mid(strOrig, intKeySta, intSearch - intKeySta + 1)
                GetToken = 2
                Exit Function
        End Select

    End Function

    ''' <summary>
    ''' Returns 0 and the column index when strKey names a column, and 1 otherwise. It tries the
    ''' lstType display names first (list index + 1), then each column's own name, this table's
    ''' table.field, and the foreign table.field. blnColIsFr is set by a display-name match on a
    ''' foreign-key column or by a foreign table.field match. A match on the column's own name
    ''' leaves it False.
    ''' </summary>
    Private Function IsField(ByVal strKey As String, ByRef intColNum As Short, _
                            ByRef blnColIsFr As Boolean) As Short
        'strKey        -> 項目リストから一致するものを検索
        '               -> .RchCond に存在する "項目"　を検索
        'intColNum     -> 見つかった項目の項目番号を返す
        'blnColIsFr    　>　外部キーから指定された値が参照されているならTrue

        Dim nIdx As Short

        IsField = 1
        blnColIsFr = False
        nIdx = 0

        With lstType
            Do While nIdx < .Items.Count
                If strKey = lstType.Items.Item(nIdx) Then
                    intColNum = nIdx + 1
                    If IsHaveFrKey(mCols(intColNum)) = True Then blnColIsFr = True
                    IsField = 0
                    Exit Function
                End If
                nIdx += 1
            Loop
        End With

        Dim strItem As String

        For nIdx = 1 To UBound(mCols)
            '項目名で検索
            If strKey = mCols(nIdx).sFieldName Then
                intColNum = nIdx
                IsField = 0
                Exit For
            Else
                strItem = ObjPublic.TableSectionName(mTableNum) & "." & mCols(nIdx).sFieldName
                If strKey = strItem Then
                    intColNum = nIdx
                    IsField = 0
                    Exit For
                End If
            End If

            If IsHaveFrKey(mCols(nIdx)) Then
                strItem = mCols(nIdx).sFrTableName & "." & mCols(nIdx).sFrTableField

                'テーブル名.項目名でマッチしたら
                If strKey = strItem Then
                    intColNum = nIdx
                    blnColIsFr = True
                    IsField = 0
                    Exit For
                End If
            End If
        Next

    End Function

    ''' <summary>
    ''' Waits for the busy flag to be free, letting other events run, then takes it. The caller must
    ''' set m_blnRchCanEdit back to True, or the next caller will wait forever.
    ''' </summary>
    Private Sub WaitRchUse()

        While Not m_blnRchCanEdit
            Application.DoEvents()
        End While
        m_blnRchCanEdit = False
    End Sub

    ''' <summary>
    ''' Adds a table name only if it is not there yet. A single empty entry counts as an empty list.
    ''' For example, {""} plus "A" gives {"A"}, adding "A" again changes nothing, and adding "B"
    ''' gives {"A","B"}.
    ''' </summary>
    Private Sub AddFrTbl(ByRef strTbls() As String, ByVal strAdd As String)
        Dim nIdx As Short
        Dim blnAdd As Boolean

        blnAdd = False

        If UBound(strTbls) = 0 Then
            If strTbls(0) = "" Then
                strTbls(0) = strAdd
                blnAdd = True
            End If
        End If
        If blnAdd = False Then
            For nIdx = 0 To UBound(strTbls)
                If strTbls(nIdx) = strAdd Then
                    blnAdd = True
                    Exit For
                End If
            Next
            If blnAdd = False Then
                ReDim Preserve strTbls(UBound(strTbls) + 1)
                strTbls(UBound(strTbls)) = strAdd
            End If
        End If
    End Sub

    ''' <summary>
    ''' Comparer returning -1, 0 or 1. Null values sort before all others, and two nulls are equal.
    ''' Text types use String.Compare. Integer-like types are converted to Integer and compared as
    ''' numbers.
    ''' </summary>
    Private Function RetObjDiff(ByVal objDiffA As Object, ByVal objDiffB As Object) As Integer
        Dim intRtn As Integer
        Dim strDiffA As String, strDiffB As String
        Dim intLRslt As Integer, intRRslt As Integer


        If modObj.IsObjectNull(objDiffA) = True Then
            If modObj.IsObjectNull(objDiffB) = True Then
                intRtn = 0
                RetObjDiff = intRtn
                Exit Function
            End If

            intRtn = -1
            RetObjDiff = intRtn
            Exit Function
        End If

        If modObj.IsObjectNull(objDiffB) = True Then
            intRtn = 1
            RetObjDiff = intRtn
            Exit Function
        End If

        Select Case menmSrtDataType

            Case modProfile.enmDataType.eText, modProfile.enmDataType.eText_IMENG
                strDiffA = objDiffA.ToString()

                strDiffB = objDiffB.ToString()

                '日付項目の場合半角カタカナをストアドのVIEWで全角カタカナに直しているので、
                'Like演算子でも大丈夫なはずだからカタカナもそのままあわせれば
                '検索でヒットする
                If menmSrtDataType = modProfile.enmDataType.eInt_DAY Then
                    strDiffA = StrConv(strDiffA, VbStrConv.Katakana)
                    strDiffB = StrConv(strDiffB, VbStrConv.Katakana)
                    intRtn = String.CompareOrdinal(strDiffA, strDiffB)
                Else
                    intRtn = String.Compare(strDiffA, strDiffB)
                End If


            Case modProfile.enmDataType.eInteger, modProfile.enmDataType.eInt_CURRENCY, _
                 modProfile.enmDataType.eInt_DAY, modProfile.enmDataType.eInt_MON, _
                 modProfile.enmDataType.eInt_YEAR, modProfile.enmDataType.eSmallint
                ' With Option Strict Off these assignments convert the values to Integer
                ' implicitly.
                intLRslt = objDiffA
                intRRslt = objDiffB

                If intLRslt > intRRslt Then
                    intRtn = 1
                ElseIf intLRslt = intRRslt Then
                    intRtn = 0
                Else
                    intRtn = -1
                End If


            ' Other data types leave intRtn at 0, so their values compare as equal.
            Case Else
        End Select
        RetObjDiff = intRtn

    End Function


    ''' <summary>
    ''' In gradient mode, creates the gradient once, renders it for the current bounds and makes Add
    ''' transparent. Otherwise it disposes the gradient and uses the system control colour.
    ''' Invalidate repaints through the Paint handler.
    ''' </summary>
    Private Sub RedrawGra()
        Dim blnIsGraMode As Boolean
        Dim clrBackColor As System.Drawing.Color

        blnIsGraMode = ObjPublic.IsGraMode

        If blnIsGraMode Then

            clrBackColor = Color.Transparent

            If mobjBackGrad Is Nothing Then
                mobjBackGrad = New usrGrad.clsBackGrad()
            End If

            mobjBackGrad.DrawBackgroundImage(Bounds)

        Else

            clrBackColor = SystemColors.Control

            If (mobjBackGrad Is Nothing) = False Then
                mobjBackGrad.Dispose()
            End If
            mobjBackGrad = Nothing

        End If

        Invalidate()

        cmdAdd.BackColor = clrBackColor
    End Sub

    ''' <summary>
    ''' Keeps Add 40 pixels from the right edge, but never left of x = 400. lstDatas stretches to 20
    ''' pixels before it, and RchCond to lstDatas' right edge. For example, a width of 800 with a
    ''' 100-pixel button puts Add at 660.
    ''' </summary>
    Private Sub frmRngSel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Dim nParts As Integer


        nParts = Me.Width - cmdAdd.Width - 40
        If nParts <= 400 Then nParts = 400

        cmdAdd.Left = nParts

        lstDatas.Width = cmdAdd.Left - lstDatas.Left - 20

        RchCond.Width = lstDatas.Width + lstDatas.Left - RchCond.Left

        ' Both lists get the height left after the status bar, the box and fixed margins, at least
        ' 180. The sample labels and the box are stacked below them.
        nParts = Me.Height - stsStatus.Height - RchCond.Height - 85 - 50 - lstType.Top

        If nParts <= 180 Then nParts = 180

        lstType.Height = nParts
        lstDatas.Height = nParts

        lblSample.Top = lstType.Bottom + 15
        lblSample11.Top = lblSample.Top + 24
        lblSample12.Top = lblSample11.Top
        lblSample13.Top = lblSample12.Top

        lblSample21.Top = lblSample11.Top + 25
        lblSample22.Top = lblSample21.Top + 4
        lblSample23.Top = lblSample21.Top

        RchCond.Top = lblSample23.Top + 30

        ' The gradient is rendered again because the bounds changed.
        RedrawGra()
    End Sub


End Class
