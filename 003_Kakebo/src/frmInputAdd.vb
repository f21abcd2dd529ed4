' Drives the data-entry grid in add mode. On load it adds the table's display name to the title,
' resets menus and toolbars, and reads the table definition; DBAccess_Get2 then shows ten blank
' rows. Before saving, MakeAutoNumberInf_GetMaxNumber stores the largest saved primary key in
' mlngStartKeyNo, and InputCheckAddMode rejects typed keys not above it, so the two must run in
' that order. DBAccess_Put2_SaveMain passes each grid row to the add routine inside the caller's
' transaction and writes them in one batch.
Option Strict Off
Option Explicit On

Friend Class frmInputAdd
	Inherits Kakebo.frmInput
	
	'主キーのスタート値を保持
	Private mlngStartKeyNo As Long
	
	
	''' <summary>
	''' フォームロード時処理
	''' </summary>
	''' <remarks></remarks>
	Protected Overrides Sub frmInput_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
		'クラス・変数初期化
		Dim strCaption As String
		strCaption = modKakei.GetTableJPName(ObjPublic.TableSectionName(mTblNum), Nothing)
		'タイトルを追加
		Me.Text = Me.Text & "（" & strCaption & "）：追加モード"
		
		'検索文字列クリア
		tsTxtSearch.Text = ""
		mnuEditSearchDown.Enabled = False
        mnuEditSearchUp.Enabled = False
		
		'共通画面設定初期化
		'クラス・変数初期化
		Call InitUsrFlg()
		'メニュー・ボタン初期化
		Call InitMenu()
		Call InitToolBars()
		Call InitStatusBars()
		'グラデーションコントロール初期化
		Call InitGradCtls()
		'入力補語リスト初期化
		Call InitInputList()
		'カーソルをビジー状態に
		Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		'テーブル定義読み込み
		Call GetTableDef(mTblNum, mCols, mFrCols)
		'スプレッドの設定
		Call SetUsrFlg()
	End Sub
	
	''' <summary>
	''' スプレッドに表示データを読み込む(追加モード)
	''' </summary>
	Protected Overrides Sub DBAccess_Get2()
		
		'追加モードの時は空の行を表示
		usrFlg.MaxRow = 10
		
		'ステータスバーにメッセージ設定
		SetStatusBarMsg("他テーブルから入力補語データを読み込んでいます…")
		
		'[KEY*]項目の処理を行う
		Call DBAccess_GetFrKeys(1)
		
		'セルの状態をクリア
		usrFlg.IsCellsChanged = False
		'ステータスバーにメッセージ設定
		SetStatusBarMsg("読み込みが完了しました！")
		
		'テーブルロード完了
		mPostLoadInf.blnLoadDone = True
	End Sub
	
	''' <summary>
	''' 選択画面からのデータ取得を行う
	''' [対象テーブル]Mainの1個のキー項目補語のみを追加する場合
	''' </summary>
	Protected Overrides Function DBAccess_Put2_SaveMain(ByVal nTransNo As Integer) As Integer
		
		Dim lngTgtKeyNum As Integer
		Dim objRecSet As dbaccess.clsDBRecord
		Dim strKeyName As String
		Dim udtDispCol As typRecordDataType
		Dim i As Integer
		
		'主キーのカラムインデックスを取得
		lngTgtKeyNum = DBAccess2_Put2_GetMainKeyNum()
		'主キーの項目名を取得
		strKeyName = mCols(lngTgtKeyNum).sFieldName
		'レコードセットを取得
		objRecSet = New dbaccess.clsDBRecord(ObjDBAccess, AddressOf RetObjDiff)
		With objRecSet
			' Joins the caller's transaction nTransNo so the batch update below runs inside it.
			.JoinTrans(ObjDBAccess, nTransNo)
			'ソート項目追加
			.SetSortCol((strKeyName))
			Call SortUfg(-1, mCols(lngTgtKeyNum).eDataType, False, False)
			.GetRecordSet_empty(ObjPublic.TableSectionName(mTblNum))
			.MoveFirst()
		End With
		
		With mCols(lngTgtKeyNum)
			'カラム情報の取得
			udtDispCol = mCols(lngTgtKeyNum)
			'ソート設定（表示カラムにてソート）
			Call SortUfg(.ipointx, .eDataType, , True)
			menmSrtDataType = GetSortTypeFromenmDataType(udtDispCol.eDataType)
			menmSrtOrder = clsPublic.SORTORDER.UP
		End With
		
		'スプレッド上の主キー項目を順に設定
		For i = 0 To usrFlg.MaxRow - 1
			'データを取得
			Dim vntKey As Object = usrFlg.FieldObj(i, mCols(lngTgtKeyNum).ipointx)
			
			'追加処理
			Call DBAccess_Put2_SaveMain_Add(i, objRecSet)
		Next 
		
		With objRecSet
			'更新を確定
			.BatchUpdate()
			'レコード閉じ
			.CloseRecordSet()
		End With
		
		objRecSet = Nothing
	End Function
	
	''' <summary> Overrides
	''' 追加行の場合の自動採番キーの採番開始行から、
	''' スプレッドシート上にある最後の行までのキーの数をチェックする
	''' </summary>
	Protected Overrides Sub MakeAutoNumberInf_GetMaxNumber(ByRef lngLastNum As Long, ByRef lngAutoNumRows As Long)
		Dim i As Integer
		Dim vntKeyNo As Object
		Dim lngTmp As Integer
		
		Dim nTgtKeyNum As Integer = DBAccess_GetMainKeyColNo()
		
		'DBの主キー項目の最終行番号を取得
		Dim objRecSet As New dbaccess.clsDBRecord(ObjDBAccess, AddressOf RetObjDiff)
		'MAXで取得する様指定する
		Dim strGetSQL As String = "SELECT MAX( " & mCols(nTgtKeyNum).sFieldName & " ) as MAXNUM FROM " & ObjPublic.TableSectionName(mTblNum)
		'ソートキーの設定
		objRecSet.SetSortCol(mCols(nTgtKeyNum).sFieldName)
		'ソート定義を変更
		Call SortUfg(nTgtKeyNum, mCols(nTgtKeyNum).eDataType)
		'レコードのオブジェクトを取得する
		Call objRecSet.GetRecordSet_free(strGetSQL)
		
		With objRecSet
			'１レコード目に移動
			Call .MoveFirst()
			'データが存在しない場合は、最初の採番は１が付与される
			If .EOF Or .BOF OrElse IsObjectNull(.Field("MAXNUM", -1)) Then
				lngLastNum = 0
			Else
				lngLastNum = .Field("MAXNUM", -1)
			End If
			'レコードセットを閉じる
			Call .CloseRecordSet()
		End With
		objRecSet = Nothing

		'DBの最後の行の主キー項目番号を、スプレッド上での採番開始行ナンバーとする
		mlngStartKeyNo = lngLastNum
		
		'スプレッド上にある最終レコードから自動採番が始まった場合の採番最終番号を取得
		With usrFlg
			lngAutoNumRows = 0
			'カラム番号取得
			Dim nColNo As Integer = mCols(nTgtKeyNum).ipointx
			'現在行は、フラグのMAXROW-1となる
			For i = 0 To .MaxRow - 1
				'データを取得
				vntKeyNo = .FieldObj(i, nColNo)
				
				'空のデータの場合のみ採番行数を加算する
				If IsObjectNull(vntKeyNo) Then
					'空の場合の採番行数を＋１する
					lngAutoNumRows = lngAutoNumRows + 1
					
					'空でない場合
				ElseIf IsNumeric(vntKeyNo) Then 
					'数値の場合整数に変換
					lngTmp = vntKeyNo
					'数値の場合はより大きい数値に差し替える
					If lngTmp > lngLastNum Then lngLastNum = lngTmp
					
				End If
			Next 
		End With
	End Sub
	
	Protected Overrides Function InputCheckAddMode() As Integer
        Dim lngcnum As Integer
        Dim nColNo As Integer
        '主キー項目のカラムインデックスが、スプレッド上のカラムインデックスとなる
        Dim nTgtKeyNum As Integer = DBAccess_GetMainKeyColNo()
        '主キー項目のスプレッド上のカラムインデックス
        nColNo = mCols(nTgtKeyNum).ipointx

        '日付、数値項目以外はチェックを行わない
        If IsEnmTypeNum(mCols(nTgtKeyNum).eDataType) = False Then
            InputCheckAddMode = 0
            Exit Function
        End If

        '主キー項目の自動採番項目が、スタート値より大きい値があればエラー
        With usrFlg

            'スプレッド上の主キー項目を順にチェック
            For lngcnum = 0 To .MaxRow - 1

                'データを取得
                Dim v As Object = .Field(lngcnum, nColNo)
                If IsObjectNull(v) = True Then
                    Continue For
                End If
                Dim lngtv As Long = 0
                ' Blank cells and values that do not parse as whole numbers, such as 12.5, are
                ' skipped. With a start value of 12, a key of 12 or less fails and 13 passes.
                If Long.TryParse(v.ToString(), lngtv) Then
                    If lngtv <= mlngStartKeyNo Then
                        'バックカラーを変更する
                        .ColorSet(nColNo, lngcnum, Color.Red)
                        '再描画フラグON
                        .Redraw = True
                        'セルの位置を設定
                        .TopRow = lngcnum
                        .TopCol = nColNo
                        'クリップボードのセルを解除
                        .CellDeSelect()
                        'エラーを返して終了
                        InputCheckAddMode = 5
                        Exit Function
                    End If
                End If
            Next lngcnum
        End With

        InputCheckAddMode = 0
    End Function
End Class
