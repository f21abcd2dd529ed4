' Builds, rebuilds and reads Jet (Access .mdb) database files from table definitions.
' GetTblDefsFromIni turns the ini file into an ArrayList of clsTableInf whose slot 0 is Nothing.
' CreateDefaultMdb makes an empty file with CreateNewDb, then sends one CREATE TABLE per
' definition through AddTable, which builds each column clause with GetColBuildSql. RebuildMdb
' chains these: it builds a temporary file beside the live database, fills it with
' RebuildMdb_CopyTblsData, moves the live file to a backup name and moves the temporary file into
' its place. LoadTblInfsFromMdb goes the other way, reading a file's schema into table
' definitions.
Option Strict On
Option Explicit On 

Imports ADOX
Imports System.Windows.Forms
Imports usrGrad
Imports dbaccess

Module modMdb

    ''' <summary>
    ''' access形式の空ファイルを作成する
    ''' </summary>
    ''' <param name="strMdbName">作成するファイル名</param>
    ''' <returns>成功なら true</returns>
    ''' <remarks></remarks>
    Friend Function CreateNewDb(ByVal strMdbName As String) As Boolean
        ' The ADOX Catalog makes the file itself. The path is wrapped in double quotes inside the
        ' connection string so that a path containing spaces or semicolons stays one Data Source
        ' value.
        Dim objCat As New ADOX.Catalog

        Dim obj As Object

        Try

            ' Create fails when the target file already exists, which is why RebuildMdb deletes
            ' its temporary path before calling CreateDefaultMdb. Any exception here makes the
            ' function return False.
            obj = objCat.Create("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=""" & strMdbName & """")

            ' Clearing the connection and fully releasing both COM objects drops the catalog's
            ' hold on the new file, so CreateDefaultMdb can connect to it right after this
            ' returns.
            objCat.ActiveConnection = Nothing
            Dim intResult As Integer

            intResult = 1
            ' ReleaseComObject returns the remaining reference count, so the loop repeats until it
            ' reaches 0. IsComObject guards against calling it on a non-COM value.
            Do While intResult > 0 AndAlso System.Runtime.InteropServices.Marshal.IsComObject(objCat)
                intResult = System.Runtime.InteropServices.Marshal.ReleaseComObject(objCat)
            Loop
            intResult = 1
            Do While intResult > 0 AndAlso System.Runtime.InteropServices.Marshal.IsComObject(obj)
                intResult = System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            Loop

        Catch e As Exception
            e = Nothing
            objCat = Nothing
            Return False
        End Try
        objCat = Nothing


        CreateNewDb = True
    End Function

    ''' <summary>
    ''' 空のaccess　mdbファイルを作成して、アクセスDBクラスを初期化する
    ''' </summary>
    ''' <param name="strMdbName">作成するファイル名</param>
    ''' <param name="arTbls">作成するデータベースのテーブル情報2</param>
    ''' <returns>成功すれば True</returns>
    ''' <remarks></remarks>
    Friend Function CreateDefaultMdb(ByVal strMdbName As String, ByVal arTbls As ArrayList) As Boolean
        ' Creates the file, connects, then adds the tables in index order. If creation or
        ' connection fails, it returns False before any table is added.
        Dim blnResult As Boolean
        blnResult = CreateNewDb(strMdbName)
        If Not blnResult Then Return False
        Dim objDbcn As New clsDBAccess

        blnResult = objDbcn.Connect(strMdbName)
        If Not blnResult Then Return False

        Dim nRowNumber As Integer

        Dim objTbl As clsPublic.clsTableInf

        '0行目使用せず
        For nRowNumber = 1 To arTbls.Count - 1
            ' Index 0 is skipped because GetTblDefsFromIni leaves that slot as Nothing, so table n
            ' sits at index n.
            objTbl = clsPublic.clsTableInf.GetTblInf(arTbls, nRowNumber)
            Try
                ' AddTable signals a bad CREATE TABLE by throwing rather than returning False. The
                ' Catch shows the message and turns the exception into False.
                blnResult = AddTable(objDbcn, objTbl)
            Catch ex As Exception
                blnResult = False
                MessageBox.Show("プログラムエラー modMdb.CreateDefaultMdb : " & ex.Message & vbCrLf & "処理を中断します。", _
                                "テーブル追加エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            ' The first failing table stops the loop. The connection is closed before TryKill so
            ' the partly built file is not held open when it is deleted, and the remaining tables
            ' are never tried.
            If Not blnResult Then
                objDbcn.DisConnect()
                objDbcn = Nothing
                modKakei.TryKill(strMdbName)
                Return False
            End If
        Next
        objDbcn.DisConnect()
        objDbcn = Nothing

        Return True
    End Function

    ''' <summary>
    ''' ms access mdbファイルを修復する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function RebuildMdb(Optional ByVal frmProg As frmProgress = Nothing, Optional ByVal objPubForRebuild As clsPublic = Nothing) As Boolean
        ' Runs six steps shown on progress bar 0 as 1/6 to 6/6: read the ini, create the temporary
        ' file, copy data, back up the live file, move the new file in, and delete the backup.
        ' Steps 3 and 4 run only when a live database already exists.
        Dim blnResult As Boolean

        Dim nWait As DateTime = Date.Now.AddSeconds(1)

        ' Without an explicit clsPublic, the module-level ObjPublic supplies the ini path and the
        ' database path.
        If objPubForRebuild Is Nothing Then
            objPubForRebuild = ObjPublic
        End If
        If frmProg IsNot Nothing Then
            frmProg.SetFormShowTime(nWait)
        End If

        '初期設定ファイルからテーブル定義情報を読み込む
        If Not System.IO.File.Exists(objPubForRebuild.sInitFilePath) Then Return False
        '再構築　作業の進捗状況を表示
        If frmProg IsNot Nothing Then
            frmProg.SetPrgressSetting(0, 1, 6, "１／６　ini ファイル読み込み中...")
            frmProg.SetValue(0, 1)
        End If
        Dim arTbls As ArrayList = Nothing
        ' On failure arTbls is released before returning, because GetTblDefsFromIni may already
        ' have filled part of it.
        blnResult = GetTblDefsFromIni(arTbls, objPubForRebuild.sInitFilePath)
        If Not blnResult Then
            ReleasearTblInfs(arTbls)
            Return False
        End If

        '新規データベースを作成
        If frmProg IsNot Nothing Then
            frmProg.SetPrgressSetting(0, 1, 6, "２／６　新規データベースファイルを作成しています...")
            frmProg.SetValue(0, 2)
        End If

        'データベースファイルパス                  
        'データベースファイル作成用のテンポラリ    
        'データベースファイルのバックアップ        
        Dim sAccPath As String = objPubForRebuild.sDBPath
        ' Example: with sDBPath C:\data\kakei.mdb, the backup is C:\data\kakei.mdb_BkUp and the
        ' temporary file is C:\data\kakei_RebuiltTmp.mdb, both in the same folder as the live
        ' file.
        Dim sAccBkUpPath As String = sAccPath & "_BkUp"
        Dim sAccTmpPath As String = System.IO.Path.GetDirectoryName(sAccPath) & "\" & _
                                    System.IO.Path.GetFileNameWithoutExtension(sAccPath) & "_RebuiltTmp" & _
                                    System.IO.Path.GetExtension(sAccPath)


        '使われていない一時ファイルを消去
        modKakei.TryKill(sAccTmpPath)

        '作成する
        blnResult = CreateDefaultMdb(sAccTmpPath, arTbls)

        ' CreateDefaultMdb deletes the temporary file itself when a table fails. This TryKill also
        ' covers a file that was created but could not be connected to.
        If blnResult = False Then
            ReleasearTblInfs(arTbls)
            modKakei.TryKill(sAccTmpPath)
            Return False
        End If

        '現行の定義されているデータベースが存在するのなら、内容をコピー
        If System.IO.File.Exists(sAccPath) Then
            If frmProg IsNot Nothing Then
                frmProg.SetPrgressSetting(0, 1, 6, "３／６　テーブルのデータをコピーしています...")
                frmProg.SetValue(0, 3)
            End If

            ' Data is copied into the temporary file while the live file stays untouched, so a
            ' copy failure or an abort leaves the original database as it was.
            blnResult = RebuildMdb_CopyTblsData(sAccPath, sAccTmpPath, arTbls, frmProg)

            If blnResult = False Then
                Dim sMessage As String
                Dim sTitle As String
                ' IsAbort separates a user cancel from a real copy error, so each gets its own
                ' message text.
                If frmProg IsNot Nothing AndAlso frmProg.IsAbort Then
                    sMessage = "最適化処理を中断しました。"
                    sTitle = "最適化の中断"
                Else
                    sMessage = "エラー：mdbファイルの入力データのコピーが出来ませんでした。" & vbCrLf & "処理を中断します。"
                    sTitle = "データペースの入力データコピーエラー"
                End If

                MessageBox.Show(sMessage, sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Nothing has been moved yet, so the jump skips the restore step and only cleans
                ' up the temporary file.
                GoTo MdbRebuildFailure
            End If


            If frmProg IsNot Nothing Then
                frmProg.SetPrgressSetting(0, 1, 6, "４／６　古いデータベースを退避中です...")
                frmProg.SetValue(0, 4)
            End If
            ' The live file is renamed rather than deleted, so it can be moved back if installing
            ' the new file fails.
            blnResult = modKakei.TryMove(sAccPath, sAccBkUpPath)
            If blnResult = False Then
                MessageBox.Show("エラー：" & sAccPath & "を非常時の復旧用ファイル" & sAccBkUpPath & _
                                "へとファイル名変更が出来ませんでした。他のプログラムで使用中の可能性があります。" & _
                                "外部のプログラムを終了させた後、再度実行して下さい。" & vbCrLf & "処理を中断します。", _
                                "データペースのファイルリネームエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' The rename failed, so the live file is still in place and there is no backup to
                ' restore.
                GoTo MdbRebuildFailure
            End If
        Else
                '退避していない
                sAccBkUpPath = Nothing
        End If
        If frmProg IsNot Nothing Then
            frmProg.SetPrgressSetting(0, 1, 6, "５／６　新しいデータベースを導入中です...")
            frmProg.SetValue(0, 5)
        End If
        ' After this move succeeds, the rebuilt file is the live database.
        blnResult = modKakei.TryMove(sAccTmpPath, sAccPath)
        If blnResult = False Then
            MessageBox.Show("エラー：新しく作成したファイル" & sAccTmpPath & "を" & sAccPath & "へとファイル名変更が出来ませんでした。" & vbCrLf & "処理を中断します。", _
                            "データペースのファイルリネームエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If frmProg IsNot Nothing Then
                frmProg.SetPrgressSetting(0, 1, 6, "６／６　古いデータベースを消去しています...")
                frmProg.SetValue(0, 6)
            End If
            ' The backup is deleted only after the new file is in place. Nothing means there was
            ' no earlier database, so there is nothing to remove.
            If sAccBkUpPath IsNot Nothing Then
                'テンポラリのバックアップファイルは消去
                modKakei.TryKill(sAccBkUpPath)
            End If

            Return True
        End If

        '失敗
        If sAccBkUpPath IsNot Nothing Then
            '一時的なデータベースを退避した元に戻す
            modKakei.TryMove(sAccBkUpPath, sAccPath)
        End If


' Reached by falling through after the backup is restored, or by a GoTo from earlier failures.
' Both paths release the definitions and delete any leftover temporary file.
MdbRebuildFailure:
        ReleasearTblInfs(arTbls)
        modKakei.TryKill(sAccTmpPath)
        Return False

    End Function

    ''' <summary>
    ''' 移し替え元に存在していて、移し替え先にも定義されているテーブルがあれば、そのテーブルのデータ部分を移し替える
    ''' </summary>
    ''' <param name="strMdbSrc">移し替え元</param>
    ''' <param name="strMdbDst">移し替え先</param>
    ''' <param name="arTbls">新しいワークスペースのテーブルのスキーマ</param>
    ''' <returns>成功なら True</returns>
    ''' <remarks></remarks>
    Friend Function RebuildMdb_CopyTblsData(ByVal strMdbSrc As String, ByVal strMdbDst As String, _
                                            ByVal arTbls As ArrayList, Optional ByVal frmProg As frmProgress = Nothing) As Boolean

        ' Opens both files and copies every defined table, row by row, into the destination inside
        ' one transaction. Source rows are read in primary-key order and matched to destination
        ' columns by field name. Returns False on a connection failure or on an abort from the
        ' progress form.
        Dim blnResult As Boolean

        Dim objDbCnSrc As New clsDBAccess

        blnResult = objDbCnSrc.Connect(strMdbSrc)
        If Not blnResult Then
            objDbCnSrc = Nothing
            Return False
        End If

        Dim objDbCnDst As New clsDBAccess

        blnResult = objDbCnDst.Connect(strMdbDst)
        ' If the destination cannot be opened, the source connection that is already open is
        ' closed before returning.
        If Not blnResult Then
            objDbCnSrc.DisConnect()
            objDbCnDst = Nothing
            Return False
        End If

        '誰にも書き換えさせない
        blnResult = True

        Dim objRs As clsDBRecord
        Dim objWkRs As clsDBRecord
        ' A single transaction number covers the inserts for all tables. It is committed once, at
        ' AbortCopy, which every path after this point reaches, including an abort.
        Dim nTranNo As Integer = objDbCnDst.BeginTrans()
        Dim nTblsNo As Integer
        For nTblsNo = 1 To arTbls.Count - 1
            Dim objTbl As clsPublic.clsTableInf = clsPublic.clsTableInf.GetTblInf(arTbls, nTblsNo)
            ' A table with no main-key column (GetMainKeyColNo returns -1) has nothing to sort by,
            ' so it is skipped and stays empty in the new file.
            Dim nMainColNo As Integer = objTbl.GetMainKeyColNo()
            If nMainColNo = -1 Then
                'ありえない。プログラムエラー
                Continue For
            End If
            objWkRs = New clsDBRecord(objDbCnSrc, AddressOf frmDBMaintain.RetObjDiff)
            With objWkRs
                'レコードセットのすべてのレコードを昇順にソートした状態で取得する
                .SetSortCol(objTbl.typCols(nMainColNo).sFieldName)
                ' A table the old file does not hold has no data to copy, and stays empty.
                Try
                    .GetRecordSet(objTbl.strName)
                Catch ex As Exception
                    ex = Nothing
                    Continue For
                End Try
                'レコードポインタを移動させるので昇順にしておいた
                .MoveFirst()
            End With
            ' JoinTrans ties the destination record set to the transaction opened above, so its
            ' inserts commit together with the other tables.
            objRs = New clsDBRecord(objDbCnDst, AddressOf frmDBMaintain.RetObjDiff)
            With objRs
                .JoinTrans(objDbCnDst, nTranNo)
                '新規作成中のデータはソートを config.mdb の ClmTyp_sort で指示する方法行きたいところだが
                '簡単にするためここではプライマリキーを昇順にソートすることとしよう。
                .SetSortCol(objTbl.typCols(nMainColNo).sFieldName)
                .GetRecordSet(objTbl.strName)
                .MoveFirst()
            End With
            If frmProg IsNot Nothing Then
                ' The inner bar, index 1, runs from 0 to this table's row count, so an empty table
                ' gives a valid range too.
                frmProg.SetPrgressSetting(1, 0, objWkRs.RowCount, objTbl.strNameJP & "のデータをコピー中...")
                frmProg.SetValue(1, 0)

                ' This abort check runs once per table, before any of its rows are copied. Exit
                ' For goes straight to the commit.
                If frmProg.IsAbort Then
                    blnResult = False
                    Exit For
                End If
                System.Windows.Forms.Application.DoEvents()
            End If
            ' nCnt counts copied rows from 1 and becomes the value of inner bar 1, whose maximum
            ' is the source row count.
            Dim nCnt As Integer = 1
            Do While objWkRs.EOF = False
                Dim nColNo As Integer
                Dim obj As Object
                ' Each source row becomes a new destination row: AddNew, RowEdit, the field
                ' assignments, then RowUpDate.
                objRs.AddNew()
                objRs.RowEdit()
                ' Columns start at 1, so the column 0 entry set by InitCol0 is not copied. Lookups
                ' are by field name, so a different column order in the old table does not matter.
                For nColNo = 1 To objTbl.typCols.Length - 1
                    With objTbl
                        ' A column the old table does not hold stays empty.
                        Try
                            obj = objWkRs(.typCols(nColNo).sFieldName)
                        Catch ex As Exception
                            ex = Nothing
                            Continue For
                        End Try
                        ' This line runs only when the source lookup succeeded. A missing column
                        ' keeps the new row's default for that field.
                        objRs.Field(.typCols(nColNo).sFieldName) = obj
                    End With
                Next
                objRs.RowUpDate()
                objRs.MoveNext()
                objWkRs.MoveNext()
                If frmProg IsNot Nothing Then
                    frmProg.SetValue(1, nCnt)
                    ' The window is repainted and messages are pumped only every 50 rows (50, 100,
                    ' 150...), which keeps the form responsive without paying that cost on each
                    ' row.
                    If nCnt Mod 50 = 0 Then
                        frmProg.Refresh()
                        System.Windows.Forms.Application.DoEvents()
                    End If
                    nCnt += 1
                    If frmProg.IsAbort Then
                        blnResult = False
                        ' An abort inside the row loop jumps straight to the commit, so the
                        ' BatchUpdate and CloseRecordSet steps below are not run for the current
                        ' table.
                        GoTo AbortCopy
                    End If
                End If
            Loop
            With objWkRs
                .CloseRecordSet()
                objWkRs = Nothing
            End With
            With objRs
                ' BatchUpdate sends this table's added rows before the record set is closed.
                .BatchUpdate()
                .CloseRecordSet()
                objRs = Nothing
            End With
            ' Here blnResult is False only after an abort. A table that fails to open on the
            ' source side is skipped by Continue For instead.
            If blnResult = False Then
                Exit For
            End If
        Next
AbortCopy:

        ' The commit runs on both the success path and the abort path, and both connections are
        ' closed afterwards.
        objDbCnDst.CommitTrans(nTranNo)
        objDbCnSrc.DisConnect()
        objDbCnDst.DisConnect()
        objDbCnSrc = Nothing
        objDbCnDst = Nothing
        Return blnResult
    End Function

    ''' <summary>
    ''' access mdb データベースにテーブルを作成する
    ''' </summary>
    ''' <param name="objDbcn">データベース</param>
    ''' <param name="objTblInf">テーブル情報</param>
    ''' <returns>成功なら True、エラーが起これば以上終了</returns>
    ''' <remarks></remarks>
    Friend Function AddTable(ByVal objDbcn As clsDBAccess, ByVal objTblInf As clsPublic.clsTableInf) As Boolean
        'テーブル名作成
        Dim blnCols As Boolean = False
        ' Builds a statement such as "CREATE TABLE T ( A long  Not Null  PRIMARY KEY  , B text(20)
        ' Null )". The opening parenthesis comes before the first column kept, and a comma comes
        ' before each later one.
        Dim strSql As String
        strSql = "CREATE TABLE " & objTblInf.strName
        For nColNum As Integer = 1 To objTblInf.typCols.Length - 1
            With objTblInf
                ' Columns marked as deleted are left out of the new table. Column 0 is never used
                ' because the loop starts at 1.
                If .typCols(nColNum).blnDeleted Then Continue For
                Dim strWk As String = ""
                If Not blnCols Then
                    strWk &= " ( "
                    blnCols = True
                Else
                    strWk &= " , "
                End If
                strWk &= modMdb.GetColBuildSql(objTblInf, nColNum, True)
                strSql &= strWk
            End With
        Next
        ' When every column is deleted or there are none, no parenthesis is added and only "CREATE
        ' TABLE name" is sent.
        If blnCols Then
            strSql &= " );"
        End If

        Try
            ' A failing statement is rethrown with the SQL text and the provider's message, and
            ' CreateDefaultMdb catches it.
            objDbcn.ExecQry(strSql)
        Catch ex As Exception
            Dim strErrMsg As String = ex.Message
            ex = Nothing
            Throw New System.Exception("mdb 編集 プログラムエラー：ModMdb.AddTable : SQL=" & strSql & vbCrLf & strErrMsg)
        End Try
        'インデックス
        'プライマリキーはテーブルを作る時に作る指定をする 

        Return True
    End Function

    ''' <summary>
    ''' Reads the table count and section names with GetSectionName, then for each table its
    ''' Japanese name, its columns and its layout position. Builds a fresh list that holds Nothing
    ''' at index 0 and table n at index n, and returns True once the loop finishes.
    ''' </summary>
    Friend Function GetTblDefsFromIni(ByRef arTbls As ArrayList, ByVal strIniName As String) As Boolean
        Dim nResult As Integer

        Dim objPub As New clsPublic
        objPub.sInitFilePath = strIniName
        modKakei.GetSectionName(objPub)
        ' arTbls is ByRef, so any list the caller passes in is cleared and replaced by the new
        ' one.
        If arTbls IsNot Nothing Then
            arTbls.Clear()
            arTbls = Nothing
        End If
        arTbls = New ArrayList
        ' This placeholder keeps table numbers 1-based, matching every loop in this module that
        ' starts at 1.
        arTbls.Add(Nothing)
        Dim nTableNo As Integer
        Dim nColsNumber As Integer
        For nTableNo = 1 To objPub.TableNumber
            Dim objTblInf As New clsPublic.clsTableInf
            nColsNumber = modKakei.GetColsNumFromIni(objPub.TableSectionName(nTableNo), objPub)
            objTblInf.strName = objPub.TableSectionName(nTableNo)
            objTblInf.strNameJP = modKakei.GetTableJPName(objTblInf.strName, objPub)
            'エラーの代わりに何も項目の無い情報を返す
            ReDim objTblInf.typCols(nColsNumber)
            ' ReDim gives indexes 0 through nColsNumber. Slot 0 is filled by InitCol0, and the ini
            ' columns go into 1 through nColsNumber.
            objTblInf.InitCol0()
            Dim nColNum As Integer
            For nColNum = 1 To nColsNumber
                nResult = modKakei.GetRecord(objTblInf.typCols(nColNum), nColNum, objPub.TableSectionName(nTableNo), objPub)
                ' The original positions are kept in nOldColNum and nOldTblNo, alongside
                ' blnDeleted = False.
                objTblInf.typCols(nColNum).nOldColNum = nColNum
                objTblInf.typCols(nColNum).blnDeleted = False
            Next
            Dim pnt As Point
            ' Tables with no complete position in the ini are laid out in a grid in millimetres,
            ' continuing from the previous table's position, whether that came from the ini or
            ' from this grid.
            If Not modKakei.GetTblPosFromIni(objTblInf.strName, pnt, objPub.sInitFilePath) Then
                '配置情報がない、あるいは不完全な指定
                Dim MAX_4COLWIDTH As Integer = 111 'mm
                Dim MAX_4ROWHEIGHT As Integer = 42 'mm
                'まだ座標を保持していない項目
                'とりあえず設定
                If nTableNo = 1 Then
                    pnt.X = 13
                    pnt.Y = 21
                Else
                    Dim objWkTbl As clsPublic.clsTableInf = clsPublic.clsTableInf.GetTblInf(arTbls, nTableNo - 1)
                    pnt = objWkTbl.pntPos
                    ' Worked example: table 1 is at (13,21). Each step adds 111 + 111\16 = 117,
                    ' giving X values 130, 247, 364 and then 481. Since 481\111 = 4, X wraps to
                    ' 111\8 = 13 and Y grows by 42 + 42\8 = 47 to 68, so four tables fit on each
                    ' row.
                    pnt.X = pnt.X + (MAX_4COLWIDTH + MAX_4COLWIDTH \ 16)
                    If pnt.X \ MAX_4COLWIDTH >= 4 Then
                        pnt.X = MAX_4COLWIDTH \ 8
                        pnt.Y = pnt.Y + (MAX_4ROWHEIGHT + MAX_4ROWHEIGHT \ 8)
                    End If
                End If
            End If
            objTblInf.pntPos = pnt
            objTblInf.nOldTblNo = nTableNo
            objTblInf.blnDeleted = False
            arTbls.Add(objTblInf)
        Next

        Return True
    End Function


    ''' <summary>
    ''' Produces one column clause: the name, a Jet type word, Null or Not Null, then PRIMARY KEY
    ''' when blnPrimaryGen is set and the column is the main key, then UNIQUE. Integer and
    ''' integer-currency types map to long, while day, month, year and smallint map to integer. Text
    ''' maps to text(n) using iChkInputTxtLen. Any other data type gets no type word, for example
    ''' "NAME text(20)  Not Null  UNIQUE ".
    ''' </summary>
    Friend Function GetColBuildSql(ByVal objTbl As clsPublic.clsTableInf, ByVal nColNo As Integer, ByVal blnPrimaryGen As Boolean) As String
        'フィールド名
        Dim strRet As String = ""
        strRet &= objTbl.typCols(nColNo).sFieldName
        'データ型、精度
        strRet &= " "
        With objTbl
            Select Case .typCols(nColNo).eDataType
                Case modProfile.enmDataType.eInteger, modProfile.enmDataType.eInt_CURRENCY
                    strRet &= "long "
                Case modProfile.enmDataType.eInt_DAY, modProfile.enmDataType.eInt_MON, _
                     modProfile.enmDataType.eInt_YEAR, modProfile.enmDataType.eSmallint
                    strRet &= "integer "
                Case modProfile.enmDataType.eText, modProfile.enmDataType.eText_IMENG
                    strRet &= "text(" & .typCols(nColNo).iChkInputTxtLen.ToString & ") "
            End Select
            'Nullは不許可なら記述、ただしプライマリキーの場合にはブランクでOK
            If .typCols(nColNo).blNullPermmit = True Then
                ' Nullability is always written out, so every column states Null or Not Null
                ' explicitly.
                strRet &= " Null "
            Else
                strRet &= " Not Null "
            End If
            'プライマリキー
            If blnPrimaryGen AndAlso .typCols(nColNo).blMainKey Then
                strRet &= " PRIMARY KEY "
            End If
            'ユニーク
            If .typCols(nColNo).blUnique Then
                strRet &= " UNIQUE "
            End If
        End With

        Return strRet
    End Function

    ''' <summary>
    ''' 何か見つからなくてもok 情報を最小限にしてでも作り上げる
    ''' MdbをAccessフォルダに作成する
    ''' </summary>
    ''' <param name="strMdbFileName"></param>
    ''' <param name="frmProg"></param>
    ''' <param name="objPubForBuild"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function MakeIniMdb_FromMdb(ByVal strMdbFileName As String, _
                                    Optional ByVal frmProg As frmProgress = Nothing, _
                                    Optional ByVal objPubForBuild As clsPublic = Nothing) As Boolean
        ' Checks that the source file exists, works out the temporary file names, and copies the
        ' mdb to its temporary name. After a successful copy it returns True.
        Dim blnResult As Boolean

        If Not System.IO.File.Exists(strMdbFileName) Then
            MessageBox.Show("指定されたaccess形式ファイル " & strMdbFileName & vbCrLf & _
                           "が見つかりません。処理を中断します。", "mdbファイルが見つかりません。", _
                           MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Dim nWait As DateTime = Date.Now.AddSeconds(1)

        If objPubForBuild Is Nothing Then
            objPubForBuild = ObjPublic
        End If
        If frmProg IsNot Nothing Then
            frmProg.SetFormShowTime(nWait)
        End If

        '作業用ファイル名
        Dim strTmpMdbFileName As String
        Dim strTmpIniFileName As String
        ' Example: C:\a\book.mdb gives C:\a\book_tmp.mdb. The ini temporary name is built the same
        ' way from sInitFilePath.
        strTmpMdbFileName = System.IO.Path.GetDirectoryName(strMdbFileName) & "\" & _
                            System.IO.Path.GetFileNameWithoutExtension(strMdbFileName)
        strTmpMdbFileName &= "_tmp" & System.IO.Path.GetExtension(strMdbFileName)

        strTmpIniFileName = System.IO.Path.GetDirectoryName(objPubForBuild.sInitFilePath) & "\" & _
                            System.IO.Path.GetFileNameWithoutExtension(objPubForBuild.sInitFilePath)
        strTmpIniFileName &= "_tmp" & System.IO.Path.GetExtension(objPubForBuild.sInitFilePath)

        '一時的に作成（変換は失敗するかもしれない）
        If frmProg IsNot Nothing Then
            frmProg.SetPrgressSetting(0, 1, 6, "１／６　mdb ファイルをコピー中...")
            frmProg.SetValue(0, 1)
        End If
        ' If the copy fails, any partial copy is deleted and the function returns False.
        blnResult = modKakei.TryCopy(strMdbFileName, strTmpMdbFileName)
        If blnResult = False Then
            MessageBox.Show(strMdbFileName & "の一時的な作業ファイルを作るためのコピーに失敗しました。" & _
                            " 処理を中断します。")
            modKakei.TryKill(strTmpMdbFileName)
            Return False
        End If

        '作業ファイルのスキーマ情報から定義を取得する  
        If frmProg IsNot Nothing Then
            frmProg.SetValue(1, 1)
        End If
        Dim arTbls As New ArrayList

        Return True
    End Function

    ''' <summary>
    ''' mdb データベースファイルのスキーマ情報からテーブル情報オブジェクトのリストを作成する
    ''' </summary>
    ''' <param name="arTbls"></param>
    ''' <param name="strMdbFileName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    
    Friend Function LoadTblInfsFromMdb(ByRef arTbls As ArrayList, ByVal strMdbFileName As String) As Boolean
        ' GetTableNames fills arTblInf with the table names. Unlike GetTblDefsFromIni, the list
        ' built here starts at index 0 with the first table and has no Nothing slot.
        Dim arTblInf As ArrayList = Nothing
        Dim blnResult As Boolean
        Dim objDb As New clsDBAccess
        blnResult = objDb.Connect(strMdbFileName)
        If Not blnResult Then
            GoTo Error_1
        End If
        blnResult = objDb.GetTableNames(arTblInf)
        If Not blnResult Then
            MessageBox.Show("データベースファイルからテーブル情報、インデックス情報（スキーマ）の取得に失敗しました。" & vbCrLf & _
                            "処理を中断します。", "ＤＢスキーマ情報取得の失敗", MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Error_1
        Else
            If arTbls IsNot Nothing Then
                arTbls.Clear()
                arTbls = Nothing
            End If
            arTbls = New ArrayList
            Dim nTblNo As Integer
            For nTblNo = 0 To arTblInf.Count - 1
                Dim strTblName As String = CStr(arTblInf(nTblNo))
                Dim arCols As ArrayList = Nothing
                ' A table whose columns cannot be read is left out of arTbls without any message.
                blnResult = objDb.GetColumns(strTblName, arCols)
                If blnResult Then
                    Dim objTblInf As New clsPublic.clsTableInf
                    With objTblInf
                        .strName = strTblName
                        .strNameJP = strTblName
                        .blnDeleted = False

                        ReDim .typCols(arCols.Count)
                        objTblInf.InitCol0()
                        Dim nColNo As Integer
                        For nColNo = 1 To arCols.Count
                            ' Each column entry is an IList holding 0 the name, 1 the type name, 2
                            ' the size, 3 the flag stored as blNullPermmit and 4 the primary-key
                            ' flag.
                            Dim arCol As IList = CType(arCols(nColNo - 1), IList)
                            With .typCols(nColNo)
                                .sFieldName = CStr(arCol(0))
                                .sJPName = .sFieldName
                                .iChkInputTxtLen = -1
                                Dim sTypeName As String
                                sTypeName = CStr(arCol(1))
                                ' Binary types and COUNTER set no eDataType, so they keep the
                                ' field's default. Lower-case integer and long are matched
                                ' separately because string Select Case compares case-sensitively
                                ' by default. Any other name becomes eInteger.
                                Select Case sTypeName
                                    Case "LONGBINARY", "VARBINARY", "BINARY"
                                    Case "CURRENCY"
                                        .eDataType = modProfile.enmDataType.eCurrency
                                    Case "GUID"
                                        .eDataType = modProfile.enmDataType.eGuid
                                    Case "BIT"
                                        .eDataType = modProfile.enmDataType.eBit
                                    Case "BYTE"
                                        .eDataType = modProfile.enmDataType.eByte
                                    Case "INTEGER"
                                        .eDataType = modProfile.enmDataType.eInteger
                                    Case "COUNTER"
                                    Case "SMALLINT"
                                        .eDataType = modProfile.enmDataType.eSmallint
                                    Case "REAL"
                                        .eDataType = modProfile.enmDataType.eReal
                                    Case "DOUBLE"
                                        .eDataType = modProfile.enmDataType.eDouble
                                    Case "VARCHAR", "LONGCHAR", "CHAR"
                                        .eDataType = modProfile.enmDataType.eText
                                        Dim nTmp As Integer
                                        ' The text length is set only when the size parses as an
                                        ' integer. Otherwise it stays -1 from above.
                                        If Integer.TryParse(arCol(2).ToString, nTmp) Then
                                            .iChkInputTxtLen = nTmp
                                        End If
                                    Case "DATETIME"
                                        .eDataType = modProfile.enmDataType.eDatetime
                                    Case "integer"
                                        .eDataType = modProfile.enmDataType.eSmallint
                                    Case "long"
                                        .eDataType = modProfile.enmDataType.eInteger
                                    Case Else
                                        .eDataType = modProfile.enmDataType.eInteger
                                End Select
                            End With
                            Dim blnAllowZeroLen As Boolean
                            blnAllowZeroLen = CBool(arCol(3))
                            .typCols(nColNo).blNullPermmit = blnAllowZeroLen
                            Dim blnPk As Boolean
                            blnPk = CBool(arCol(4))
                            .typCols(nColNo).blMainKey = blnPk
                            .typCols(nColNo).blInputPlus = False
                            .typCols(nColNo).blnDeleted = False
                            .typCols(nColNo).blUnique = False
                            'srcはおおまかなデータベースのスキーマ情報
                            'ユーザーによる制約'デフォルト値はない
                        Next
                    End With
                    arTbls.Add(objTblInf)
                End If
            Next
        End If

        ' The jump skips Error_1. Both labels clear the name list and disconnect, and they differ
        ' only in the value they return.
        GoTo HasData
        
Error_1:

        If arTblInf IsNot Nothing Then
            arTblInf.Clear()
            arTblInf = Nothing
        End If
        objDb.DisConnect()
        objDb = Nothing
        Return False
HasData:
        If arTblInf IsNot Nothing Then
            arTblInf.Clear()
            arTblInf = Nothing
        End If
        objDb.DisConnect()
        objDb = Nothing

        Return True
    End Function

End Module
