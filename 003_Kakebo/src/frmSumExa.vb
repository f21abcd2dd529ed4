' Keeps a per-table list of saved aggregation presets, each with classification types, a summed
' column, two SQL strings and referenced tables, and lets the user add, rename, delete and apply
' them. SetTblNumFrm must run before the form loads, since the table number shapes the window
' title and every INI key. Load reads presets from the INI file into mtypSumConds, and each change
' rewrites that table's INI entries through SaveList and then rebuilds the list box through
' UpdateList. Save copies the current settings out of frmSum into a new preset, and Set pushes the
' selected preset back into it. A list box row index equals its array index.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility

Friend Class frmSumExa
	Inherits System.Windows.Forms.Form
	' <FUNCTION OVERVIEW>
	'ファイル名    : formSumExa.frm
	'機能          : よく使う集計パターンをセットする
	'機能説明      : よく使われる集計パターンを作成、変更、保存する
	' </FUNCTION OVERVIEW>

	Private mtypSumConds() As typSumCondInf
	''' <summary>
	''' Table number, written as two hex digits into every INI key, so presets are kept apart per
	''' table.
	''' </summary>
	Private mTblNum As Short
	''' <summary>
	''' Appended to the title in full-width digits when it is not 1.
	''' </summary>
	Private mSameTblNum As Short
	''' <summary>
	''' Form whose settings are copied into a new preset and into which a chosen preset is set;
	''' given by SetTblNumFrm.
	''' </summary>
	Private frmSum_Renamed As frmSum
    ''' <summary>
    ''' Gradient painter; it exists only while graphics mode is on, see RedrawGra.
    ''' </summary>
    Private mobjBackGrad As usrGrad.clsBackGrad

    Private Enum enmFOCUS
        ENMFOCUS_TXTRNGCNG
        ENMFOCUS_LSTRNG
    End Enum

	Private mLastFocus As Short
	''' <summary>
	''' Array index of the preset whose title is being edited in txtRngCng.
	''' </summary>
	Private mEditListIndex As Short
	''' <summary>
	''' True while LostFocus_txtRngCng runs; the button handlers wait on it so they see the
	''' committed title.
	''' </summary>
	Private blnLostFocusing As Boolean
	''' <summary>
	''' Reentrancy guard: handlers spin on DoEvents until it is False and then set it, since
	''' DoEvents lets another click start a second change of the array.
	''' </summary>
	Private blnAddDelRunning As Boolean

    ''' <summary>
    ''' Default returned for a missing key; a stored value equal to this text reads as missing.
    ''' </summary>
    Private Const mNOTFOUND As String = "NotFound"

	''' <summary>
	''' Must be called before the form loads, because Load reads the table number.
	''' </summary>
	Public Sub SetTblNumFrm(ByRef intTblNum As Short, ByRef intSameTblNum As Short, ByRef frmSumArg As frmSum)
		mTblNum = intTblNum
		mSameTblNum = intSameTblNum
		frmSum_Renamed = frmSumArg
	End Sub

	''' <summary>
	''' Fills slot intAddNum from the current state of frmSum; the slot must already exist. An empty
	''' classification list is stored as a single -1, the same form ReadSumConsFromIni uses, so
	''' intTypes keeps at least one element.
	''' </summary>
	Private Sub LoadfrmSumSetting(ByRef intAddNum As Short)
		Dim intNum As Short
		Dim intTypeUBound As Short
		Dim intTblUbound As Short
		
		With mtypSumConds(intAddNum)
			
			'集計設定の取得
			Call frmSum_Renamed.ReturnSumSetting(.intSumCol, .strJpSql, .strSql)
			
			'分類項目
			intTypeUBound = frmSum_Renamed.lstType.Items.Count - 1
			If intTypeUBound < 0 Then
				intTypeUBound = 0
			End If
			ReDim Preserve mtypSumConds(intAddNum).intTypes(intTypeUBound)
			If frmSum_Renamed.lstType.Items.Count = 0 Then
				.intTypes(0) = -1
			Else
				intNum = 0
				Do While intNum < frmSum_Renamed.lstType.Items.Count
					.intTypes(intNum) = VB6.GetItemData(frmSum_Renamed.lstType, intNum)
					intNum = intNum + 1
				Loop 
			End If
			
			'参照項目
			intTblUbound = frmSum_Renamed.RetmStrFrTbls_ubound
			ReDim Preserve mtypSumConds(intAddNum).strTbls(intTblUbound)
			intNum = 0
			' Copies the table list from index 0 through the upper bound that frmSum reports.
			Do While intNum <= intTblUbound
				.strTbls(intNum) = frmSum_Renamed.RetmStrFrTbls_data(intNum)
				intNum = intNum + 1
			Loop 
		End With
	End Sub
	
	''' <summary>
	''' Rebuilds mtypSumConds from the INI file, reading presets 00, 01 and on until a Title key is
	''' missing, at most 100; the RCond and Tables lists are read the same way. Example with table
	''' 10 and preset 3: keys begin "SumTNum( 0A )Sum( 03 )" followed by Title, RCond( 00 ),
	''' SumColumNumber, JpSql, Sql or Tables( 00 ).
	''' </summary>
	Private Sub ReadSumConsFromIni()
		Dim intAddNum As Short
		Dim intNum As Short
		Dim intTblNum As Short
		Dim strReturn As String
		Dim strID As String
		Dim strTblID As String
		Dim strKey As String
		
		'初期化
		strReturn = New String(Chr(0), 600)
		
		'定番の集計パターン数.SumTNumとTblNum
		intAddNum = 0
		' Starts from the empty-list marker, which stays if no Title key is found.
		Erase mtypSumConds
		ReDim mtypSumConds(0)
		mtypSumConds(0).intSumCol = -1
		Do While intAddNum < 100 'Max 100
			
			'定番の集計パターン数.SumTNumとTblNumの設定
			strID = Hex(intAddNum)
			If Len(strID) < 2 Then strID = "0" & strID
			strTblID = Hex(mTblNum)
			If Len(strTblID) < 2 Then strTblID = "0" & strTblID
			
			strKey = "SumTNum( " & strTblID & " )Sum( " & strID & " )"
			
			'定番の集計パターン名
			strID = GetSumInfFromIni((strKey & "Title"))
			If strID = mNOTFOUND Then Exit Do
			
			' The first preset reuses the marker element; each later one grows the array by one.
			If (intAddNum = 0) And (mtypSumConds(0).intSumCol = -1) Then
			Else
				ReDim Preserve mtypSumConds(intAddNum)
			End If
			
			With mtypSumConds(intAddNum)
				
				.strTitle = strID
				
				'分類項目
				ReDim Preserve .intTypes(0)
				' With no RCond( 00 ) key the list stays a single -1, the form SaveList writes
				' back for an empty list.
				.intTypes(0) = -1
				intNum = 0
				Do While intNum < 100 'Max 100
					strReturn = GetSumInfFromIni((strKey & "RCond( " & ToHex((intNum)) & " )"))
					If strReturn = mNOTFOUND Then Exit Do
					ReDim Preserve .intTypes(intNum)
					.intTypes(intNum) = CShort(strReturn)
					intNum = intNum + 1
				Loop 
				
				'集計する項目タイプの値
				strReturn = GetSumInfFromIni((strKey & "SumColumNumber"))
				.intSumCol = CShort(strReturn)
				
				'簡単集計のＳＱＬ文
				.strJpSql = GetSumInfFromIni((strKey & "JpSql"))
				
				'実際に使用するＳＱＬ文
				.strSql = GetSumInfFromIni((strKey & "Sql"))
				
				'参照項目
				ReDim Preserve .strTbls(0)
				' With no Tables keys the list is one empty string; SaveList writes it as Tables(
				' 00 ) with an empty value, which reads back as an empty string, not as missing.
				.strTbls(0) = ""
				intTblNum = 0
				Do While intTblNum < 100 'Max 100
					strReturn = GetSumInfFromIni((strKey & "Tables( " & ToHex((intTblNum)) & " )"))
					If strReturn = mNOTFOUND Then Exit Do
					ReDim Preserve .strTbls(intTblNum)
					.strTbls(intTblNum) = strReturn
					intTblNum = intTblNum + 1
				Loop 
			End With
			
			'次の定番の集計パターン
			intAddNum = intAddNum + 1
		Loop 
		
		'定番の集計パターンのアップグレード
        If intAddNum = 0 Then
            If GetTableJPName(ObjPublic.TableSectionName(mTblNum), Nothing) = "購入テーブル" Then
                '必ず作成される定番の集計パターン
                ReDim mtypSumConds(2)

                intNum = 0
                With mtypSumConds(intNum)
                    .strTitle = "年ごとの総額"
                    ReDim Preserve .intTypes(0) : .intTypes(0) = 2
                    .strJpSql = ""
                    .strSql = ""
                    ReDim Preserve .strTbls(0) : .strTbls(0) = ""
                    .intSumCol = 7
                End With

                intNum = 1
                With mtypSumConds(intNum)
                    .strTitle = "年ごとで分類した総額"
                    ReDim Preserve .intTypes(1)
                    .intTypes(0) = 2
                    .intTypes(1) = 5
                    .strJpSql = ""
                    .strSql = ""
                    ReDim Preserve .strTbls(0) : .strTbls(0) = ""
                    .intSumCol = 7
                End With

                intNum = 2
                With mtypSumConds(intNum)
                    .strTitle = "月ごとで分類した総額"
                    ReDim Preserve .intTypes(2)
                    .intTypes(0) = 2
                    .intTypes(1) = 3
                    .intTypes(2) = 5
                    .strJpSql = ""
                    .strSql = ""
                    ReDim Preserve .strTbls(0) : .strTbls(0) = ""
                    .intSumCol = 7
                End With
            End If
        End If
	End Sub
	
	''' <summary>
	''' Reads one key from the section named by strINI_KEYS(0) into a 600-character buffer, which
	''' limits the length read. The text is cut at the first sNull, a leading and a trailing double
	''' quote are removed if present, and the rest is trimmed; a stored value of a quoted " abc "
	''' comes back as abc.
	''' </summary>
	Private Function GetSumInfFromIni(ByRef strKey As String) As String
		Dim strReturn As String
		Dim lngAnsNum As Integer
		Dim intPos As Short
		
		'初期化
		strReturn = New String(Chr(0), 600)
		
		'実行
        lngAnsNum = Win32Wrap.GetPrivateProfileString(strINI_KEYS(0), strKey, mNOTFOUND, strReturn, strReturn.Length, ObjPublic.sInitFilePath)
		
		'戻り値の確認
		intPos = InStr(strReturn, sNull)
		If intPos <> 0 Then strReturn = VB.Left(strReturn, intPos - 1)
		
		If VB.Left(strReturn, 1) = """" Then strReturn = Mid(strReturn, 2)
		If VB.Right(strReturn, 1) = """" Then strReturn = VB.Left(strReturn, Len(strReturn) - 1)
		strReturn = Trim(strReturn)
		
		'戻り値のセット
		GetSumInfFromIni = strReturn
	End Function
	
	''' <summary>
	''' Writes one key in the same section, trimmed and wrapped in double quotes, which
	''' GetSumInfFromIni strips again. DoEvents after each write keeps the window responsive during
	''' the many writes of SaveList.
	''' </summary>
	Private Sub SetSumInfFromIni(ByVal strKey As String, ByVal strData As String)
		Dim lngAnsNum As Integer
		
		strData = Trim(strData)
		strData = """" & strData & """"
        lngAnsNum = Win32Wrap.WritePrivateProfileString(strINI_KEYS(0), strKey, strData, ObjPublic.sInitFilePath)
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	Private Sub cmdDel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDel.Click
		Dim intNum, intDelNum As Short
		Dim intType As Short
		
		' Lets a pending title edit finish first, then waits for any other add, delete or rename.
		WaitTxtRngCng_LostFocusEvent()
		Do While blnAddDelRunning
			System.Windows.Forms.Application.DoEvents()
		Loop 
		blnAddDelRunning = True
		Me.Enabled = False
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
		' List rows map one-to-one to array indexes, so the selected row is the element to remove;
		' with nothing selected the form state is restored before leaving.
		intDelNum = CShort(lstRng.SelectedIndex)
		If intDelNum < 0 Then
			Me.Enabled = True
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			blnAddDelRunning = False
			Exit Sub
		End If
		
		' Shifts every later preset down by one, copying each field and resizing the inner arrays
		' to the source size. Example: with upper bound 3 and row 1 deleted, 2 moves to 1 and 3 to
		' 2, then the array shrinks to upper bound 2.
		intNum = intDelNum
		Do While intNum < UBound(mtypSumConds)
			With mtypSumConds(intNum)
				.strTitle = mtypSumConds(intNum + 1).strTitle
				intType = UBound(mtypSumConds(intNum + 1).intTypes)
				ReDim Preserve .intTypes(intType)
				Do While intType >= 0
					.intTypes(intType) = mtypSumConds(intNum + 1).intTypes(intType)
					intType = intType - 1
				Loop 
				.intSumCol = mtypSumConds(intNum + 1).intSumCol
				.strSql = mtypSumConds(intNum + 1).strSql
				.strJpSql = mtypSumConds(intNum + 1).strJpSql
				
				intType = UBound(mtypSumConds(intNum + 1).strTbls)
				ReDim Preserve .strTbls(intType)
				Do While intType >= 0
					.strTbls(intType) = mtypSumConds(intNum + 1).strTbls(intType)
					intType = intType - 1
				Loop 
			End With
			intNum = intNum + 1
		Loop 
		
		intNum = UBound(mtypSumConds)
		' Removing the last preset leaves upper bound 0, so that element is reset to the
		' empty-list marker.
		If intNum = 0 Then
			ReDim mtypSumConds(0)
			mtypSumConds(0).intSumCol = -1
		Else
			ReDim Preserve mtypSumConds(intNum - 1)
		End If
		
		' Saved before the list is rebuilt so the file and the list both match the array.
		Call SaveList()
		Call UpdateList()
		
		Me.Enabled = True
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		blnAddDelRunning = False
	End Sub
	
	''' <summary>
	''' Adds the settings now on frmSum as a new preset at the end, under the first free name: the
	''' base name, then the base plus "：" and a full-width number from 2 up. Example: if the base
	''' name and its "：２" form exist, the new preset gets "：３".
	''' </summary>
	Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
		Dim intAddNum, intNum As Short
		Dim blnExine, blnExist As Boolean
		Dim strName, strNumName As String
		
		WaitTxtRngCng_LostFocusEvent()
		Do While blnAddDelRunning
			System.Windows.Forms.Application.DoEvents()
		Loop 
		blnAddDelRunning = True
		Me.Enabled = False
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
		' This handler allows at most 99 presets; the reader stops at 100.
		If lstRng.Items.Count = 99 Then 'Max 99
			MsgBox("これ以上登録できません。")
			Me.Enabled = True
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			blnAddDelRunning = False
			Exit Sub
		End If
		
		strName = "設定中の集計設定"
		intNum = 1
		Do While intNum < 100
			Select Case intNum
				Case 1
					strNumName = strName
				Case Else
					strNumName = strName & "：" & StrConv(CStr(intNum), VbStrConv.Wide)
			End Select
			
			blnExine = False
			intAddNum = 0
			' Skips the empty-list marker so its blank title is not compared.
			If (UBound(mtypSumConds) = 0) AndAlso (mtypSumConds(0).intSumCol = -1) Then intAddNum = 1
			Do While intAddNum <= UBound(mtypSumConds)
				If strNumName = mtypSumConds(intAddNum).strTitle Then
					blnExine = True
					Exit Do
				End If
				intAddNum = intAddNum + 1
			Loop 
			If Not blnExine Then Exit Do
			intNum = intNum + 1
		Loop 
		
		' The marker slot is reused for the first preset; otherwise one slot is appended.
		blnExist = False
		intAddNum = UBound(mtypSumConds)
		If intAddNum = 0 Then
			If mtypSumConds(0).intSumCol = -1 Then
				blnExist = True
			End If
		End If
		If Not blnExist Then
			intAddNum = intAddNum + 1
			ReDim Preserve mtypSumConds(intAddNum)
		End If
		
		Call LoadfrmSumSetting(intAddNum)
		mtypSumConds(intAddNum).strTitle = strNumName
		
		Call SaveList()
		Call UpdateList()
		' Scrolls so the appended last row is in view.
		lstRng.TopIndex = lstRng.Items.Count - 1
		
		Me.Enabled = True
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		blnAddDelRunning = False
	End Sub
	
	''' <summary>
	''' Sends the selected preset's fields to frmSum, which applies them; the array is not changed.
	''' </summary>
	Private Sub cmdSet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSet.Click
		Dim intRng As Integer
		
        WaitTxtRngCng_LostFocusEvent()
        intRng = lstRng.SelectedIndex
		If intRng < 0 Then
			Exit Sub
		End If
        With mtypSumConds(intRng)
            frmSum_Renamed.SetSumSetting(.intTypes, .intSumCol, .strJpSql, .strSql, .strTbls)
        End With
	End Sub
	
	''' <summary>
	''' InitCtrl hides the edit box and sets up the background before presets are read and shown;
	''' mTblNum must already be set by SetTblNumFrm.
	''' </summary>
	Private Sub frmSumExa_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Text = "定番の集計方法をセット：" & GetTableJPName(ObjPublic.TableSectionName(mTblNum), Nothing) & " )"
		If mSameTblNum <> 1 Then Me.Text = Me.Text & StrConv(CStr(mSameTblNum), VbStrConv.Wide)
		Call InitCtrl()
		Call ReadSumConsFromIni()
		Call UpdateList()
	End Sub
	
	''' <summary>
	''' Parks txtRngCng far off screen; LostFocus_txtRngCng reads that position as no edit in
	''' progress.
	''' </summary>
	Private Sub InitCtrl()
		With txtRngCng
			.Top = -1000
			.Left = -1000
		End With
		
		blnLostFocusing = False
		blnAddDelRunning = False
		Call RedrawGra()
	End Sub
	
	''' <summary>
	''' Refills lstRng from the array, keeping the selection and scroll position where they still
	''' fit. With only the marker, no rows are added. Insert at intNum appends, since every earlier
	''' index is already filled. Indexes past the new end are clamped to the last row; on an empty
	''' list SelectedIndex becomes -1 and TopIndex 0.
	''' </summary>
	Private Sub UpdateList()
		Dim intNum As Short
		Dim intSelectedIndex, intTopIndex As Short
		
		With lstRng
			intSelectedIndex = CShort(.SelectedIndex)
			intTopIndex = CShort(.TopIndex)
			.Items.Clear()
			
			intNum = 0
			If (UBound(mtypSumConds) = 0) And (mtypSumConds(0).intSumCol = -1) Then intNum = 1
			Do While intNum <= UBound(mtypSumConds)
				If intNum = 0 Then
					.Items.Add((mtypSumConds(intNum).strTitle))
				Else
					.Items.Insert(intNum, (mtypSumConds(intNum).strTitle))
				End If
				intNum = intNum + 1
			Loop 
			If intSelectedIndex >= .Items.Count Then intSelectedIndex = .Items.Count - 1
			If intTopIndex >= .Items.Count Then
				intTopIndex = (.Items.Count - 1)
				If intTopIndex < 0 Then intTopIndex = 0
			End If
			.SelectedIndex = intSelectedIndex
			.TopIndex = intTopIndex
		End With
	End Sub
	
	''' <summary>
	''' A user close only hides the form, so this instance, its presets and its link to frmSum
	''' remain for the next show; other close reasons go ahead.
	''' </summary>
	Private Sub frmSumExa_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
		If UnloadMode = System.Windows.Forms.CloseReason.UserClosing Then
			Cancel = True
			Me.Visible = False
		End If
		eventArgs.Cancel = Cancel
	End Sub

    ''' <summary>
    ''' Frees the gradient image when the form really closes.
    ''' </summary>
    Private Sub frmSumExa_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If Not mobjBackGrad Is Nothing Then
            mobjBackGrad.Dispose()
            mobjBackGrad = Nothing
        End If
    End Sub

    Private Sub frmSumExa_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        If Not mobjBackGrad Is Nothing Then
            e.Graphics.DrawImage(mobjBackGrad.GraduationImage, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Stretches the list to fill the form, keeps cmdDel and lblExplain under it and cmdSet to its
    ''' right, and keeps cmdSave near the bottom right but never left of cmdDel or above cmdSet.
    ''' Floors of 40 keep the list visible on a tiny form. Example: a form 400 high with the list at
    ''' 10 and cmdDel 30 high gives a list 310 high.
    ''' </summary>
    Private Sub frmSumExa_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        Dim intHeight As Integer
        Dim intWidth As Integer

        intHeight = Me.Height - lstRng.Top - cmdDel.Height - 50
        If intHeight < 40 Then intHeight = 40
        lstRng.Height = intHeight
        cmdDel.Top = lstRng.Top + lstRng.Height + 10
        lblExplain.Top = cmdDel.Top
        lblExplain.Left = cmdDel.Left + cmdDel.Width + 50

        intWidth = Me.Width - cmdSet.Width - 50
        If intWidth < 40 Then intWidth = 40
        lstRng.Width = intWidth
        cmdSet.Left = lstRng.Left + lstRng.Width + 20

        intWidth = Me.Width - cmdSave.Width - 30
        If intWidth <= cmdDel.Left + cmdDel.Width + 30 Then intWidth = cmdDel.Left + cmdDel.Width + 30
        cmdSave.Left = intWidth
        intHeight = Me.Height - cmdSave.Height - 50
        If intHeight <= cmdSet.Top + cmdSet.Height + 30 Then intHeight = cmdSet.Top + cmdSet.Height + 30
        cmdSave.Top = intHeight

        ' The gradient is sized to the form bounds, so it is rebuilt on each resize.
        Call RedrawGra()
    End Sub
	
	''' <summary>
	''' Rewrites this table's section of the INI file. First every line starting with "SumTNum( xx
	''' )" is dropped by copying the file through "_tmp". Then each preset is written again,
	''' numbered from 00. Dropping first keeps entries past the new count, or past a shorter inner
	''' list, from being read back later. Returns -1 if the files cannot be opened or the copy
	''' cannot be put back, 0 once all presets are written.
	''' </summary>
	Private Function SaveList() As Short
		Dim intNum, intItem As Short
		Dim intRCondNum As Short
		Dim strName, strData As String
		Dim strKey As String
		Dim strSumKey As String
		Dim intResult As Short
		Dim strTmpFileName As String
		Dim srIni As System.IO.StreamReader, swTmp As System.IO.StreamWriter
		Dim st As String
		
		strTmpFileName = ObjPublic.sInitFilePath & "_tmp"
		
		intResult = -1
		On Error GoTo SaveList_ERR_Renamed
		' The file is Shift-JIS, as CreateDefIni writes it (FileOpen reads and writes UTF-8 under Mono).
		srIni = New System.IO.StreamReader(ObjPublic.sInitFilePath, System.Text.Encoding.GetEncoding("SJIS"))
		On Error Resume Next
		' A temp file left by an earlier run is removed; a missing one is ignored.
		Kill(strTmpFileName)
		On Error GoTo SaveList_ERR_INIFILE
		swTmp = New System.IO.StreamWriter(strTmpFileName, False, System.Text.Encoding.GetEncoding("SJIS"))
		On Error GoTo SaveList_ERR_TMPFILE
		
		strName = Hex(mTblNum)
		If Len(strName) < 2 Then strName = "0" & strName
		
		' For table 10 the prefix is "SumTNum( 0A )"; lines of other tables and other settings are
		' copied with CRLF endings.
		strKey = "SumTNum( " & strName & " )"
		
		Do While Not srIni.EndOfStream
			st = srIni.ReadLine()
			If VB.Left(st, Len(strKey)) <> strKey Then
				swTmp.Write(st & vbCrLf)
			End If
		Loop 
		
		On Error GoTo 0
		
		swTmp.Close()
		srIni.Close()
		
		On Error Resume Next
		' The copy overwrites the settings file in place, so a failed copy leaves it as it was.
		Err.Clear()
		FileCopy(strTmpFileName, ObjPublic.sInitFilePath)
		' On failure the temp file is left in place and -1 is returned before any preset is
		' written.
		If Err.Number <> 0 Then GoTo SaveList_ERR_Renamed
		Kill(strTmpFileName)
		On Error GoTo 0
		
		intNum = 0
		' No keys are written for the marker, so an empty list leaves no presets for this table.
		If UBound(mtypSumConds) = 0 Then
			If mtypSumConds(0).intSumCol = -1 Then intNum = 1
		End If
		Do While intNum <= UBound(mtypSumConds)
			
			'定番の集計パターン数.SumTNumとTblNum
			strName = ToHex((intNum))
			strSumKey = strKey & "Sum( " & strName & " )"
			
			With mtypSumConds(intNum)
				
				'定番の集計パターン名
				Call SetSumInfFromIni((strSumKey & "Title"), .strTitle)
				
				'分類項目
				intRCondNum = 0
				Do While intRCondNum <= UBound(.intTypes)
					strName = strSumKey & "RCond( " & ToHex((intRCondNum)) & " )"
					strData = CStr(.intTypes(intRCondNum))
					Call SetSumInfFromIni((strName), (strData))
					intRCondNum = intRCondNum + 1
				Loop 
				
				'集計する項目タイプの値
				strName = strSumKey & "SumColumNumber"
				strData = CStr(.intSumCol)
				Call SetSumInfFromIni((strName), (strData))
				
				'簡単集計のＳＱＬ文
				strName = strSumKey & "JpSql"
				strData = .strJpSql
				Call SetSumInfFromIni((strName), (strData))
				
				'実際に使用するＳＱＬ文
				strName = strSumKey & "Sql"
				strData = .strSql
				Call SetSumInfFromIni((strName), (strData))
				
				'参照項目
				intItem = 0
				Do While intItem <= UBound(.strTbls)
					strName = strSumKey & "Tables( " & ToHex((intItem)) & " )"
					strData = .strTbls(intItem)
					Call SetSumInfFromIni((strName), (strData))
					intItem = intItem + 1
				Loop 
				
			End With
			
			'次のパターン名へ
			intNum = intNum + 1
		Loop 
		
		intResult = 0
		SaveList = intResult
		Exit Function
		
' The labels fall through: a temp-file error closes both streams, an INI-file error only the
' reader, and an earlier error just returns intResult.
SaveList_ERR_TMPFILE: 
		swTmp.Close()
SaveList_ERR_INIFILE: 
		srIni.Close()
SaveList_ERR_Renamed: 
		SaveList = intResult
	End Function
	
	''' <summary>
	''' Pads Hex output to two digits so keys match those ReadSumConsFromIni builds: 3 gives "03",
	''' 10 gives "0A", and 256 or more gives three digits.
	''' </summary>
	Private Function ToHex(ByVal intNum As Short) As String
		Dim strData As String
		strData = Hex(intNum)
		If Len(strData) < 2 Then
			ToHex = "0" & strData
		Else
			ToHex = strData
		End If
	End Function
	
	''' <summary>
	''' Opens inline editing of the selected title by placing txtRngCng over its row. Each row is
	''' taken as the font size in points times 20 twips high, counted from TopIndex. Example: a
	''' 9-point font and the row two below the top put the box 2 * 9 * 20 + 20 = 380 twips below the
	''' list top.
	''' </summary>
	Private Sub lstRng_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstRng.DoubleClick
		Dim intNum As Short
		intNum = CShort(lstRng.SelectedIndex)
		If intNum < 0 Then
			Exit Sub
		End If
		With txtRngCng
			.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(lstRng.Left) + 25)
			.Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(lstRng.Width) - 50)
			.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(lstRng.Top) + (intNum - lstRng.TopIndex) * lstRng.Font.SizeInPoints * 20 + 20)
			.Height = VB6.TwipsToPixelsY(lstRng.Font.SizeInPoints + 40)
		End With
		' Recorded so the commit writes to this preset even if the selection changes meanwhile.
		mEditListIndex = intNum
		txtRngCng.Text = mtypSumConds(intNum).strTitle
		With txtRngCng
			.Visible = True
			.Focus()
			.SelectionStart = Len(.Text)
		End With
	End Sub

    Private Sub lstRng_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstRng.Enter
        mLastFocus = enmFOCUS.ENMFOCUS_LSTRNG
    End Sub
	
	Private Sub lstRng_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles lstRng.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Select Case KeyAscii
			' Enter opens the same inline editor as a double click.
			Case 13 'ENTER
				lstRng_DoubleClick((lstRng), New System.EventArgs())
		End Select
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

    Private Sub txtRngCng_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtRngCng.Enter
        mLastFocus = enmFOCUS.ENMFOCUS_TXTRNGCNG
    End Sub
	
	Private Sub txtRngCng_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtRngCng.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Select Case KeyAscii
			' Esc drops the typed text and Enter commits it; setting KeyAscii to 0 marks the key
			' handled so it is not typed into the box.
			Case 27 'ESC
				KeyAscii = 0
				Call LostFocus_txtRngCng(False)
				' Moving focus raises Leave, which calls LostFocus_txtRngCng again; by then the
				' box is parked off screen, so that call returns at once and nothing is saved
				' twice.
				lstRng.Focus()
			Case 13 'ENTER
				KeyAscii = 0
				Call LostFocus_txtRngCng(True)
				lstRng.Focus()
		End Select
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''' <summary>
	''' Leaving the box by other means, such as a click elsewhere, commits the typed title.
	''' </summary>
	Private Sub txtRngCng_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtRngCng.Leave
		Do While blnAddDelRunning
			System.Windows.Forms.Application.DoEvents()
		Loop 
		blnAddDelRunning = True
		Me.Enabled = False
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
		Call LostFocus_txtRngCng((True))
		
		Me.Enabled = True
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		blnAddDelRunning = False
	End Sub
	
	''' <summary>
	''' Ends an inline edit: with blnUpdate the title at mEditListIndex is replaced, saved and the
	''' list rebuilt; in both cases the box is parked off screen. The first line returns at once
	''' when the box is already parked, so repeated calls do nothing.
	''' </summary>
	Private Sub LostFocus_txtRngCng(Optional ByVal blnUpdate As Boolean = False)
		If VB6.PixelsToTwipsY(txtRngCng.Top) <= -1000 Then Exit Sub
		
		blnLostFocusing = True
		
		Dim intNum As Integer
		
		If blnUpdate Then
			intNum = mEditListIndex
			mtypSumConds(intNum).strTitle = txtRngCng.Text
			Call SaveList()
			Call UpdateList()
		End If
		
		With txtRngCng
			.Top = VB6.TwipsToPixelsY(-1000)
			.Left = VB6.TwipsToPixelsX(-1000)
			.Visible = False
		End With
		
		blnLostFocusing = False
	End Sub
	
	''' <summary>
	''' Spins on DoEvents until a running title commit finishes, so a button handler works on the
	''' committed array.
	''' </summary>
	Private Sub WaitTxtRngCng_LostFocusEvent()
		Do While blnLostFocusing
			System.Windows.Forms.Application.DoEvents()
		Loop 
	End Sub
	
	''' <summary>
	''' In graphics mode builds or reuses the gradient painter, renders it for the current bounds
	''' and makes the buttons transparent over it; otherwise frees it and uses the system control
	''' color. Invalidate makes Paint draw the new background.
	''' </summary>
	Private Sub RedrawGra()
		Dim enmColRet As System.Drawing.Color
        If ObjPublic.IsGraMode Then
            enmColRet = System.Drawing.Color.Transparent
            If mobjBackGrad Is Nothing Then mobjBackGrad = New usrGrad.clsBackGrad()
            mobjBackGrad.DrawBackgroundImage(Me.Bounds)
        Else
            enmColRet = System.Drawing.SystemColors.Control
            If Not mobjBackGrad Is Nothing Then '描画用オブジェクトが定義されていた場合にdispose
                mobjBackGrad.Dispose()
            End If
            mobjBackGrad = Nothing
        End If
        Me.Invalidate()

        cmdSet.BackColor = enmColRet
        cmdDel.BackColor = enmColRet
        cmdSave.BackColor = enmColRet
    End Sub
End Class
