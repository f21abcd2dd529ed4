' Loads the result of a SELECT through an ODBC data adapter into a DataSet and exposes it as a
' cursor-style recordset. It offers a current row, movement, field access by name or number, and
' edits that BatchUpdate writes back. After each load or Sort, the DataTable rows are copied into
' a cache of ArrayLists and sorted by one column, using a caller-supplied comparison delegate
' through the nested comparer. Each cached row keeps its DataTable position in element 0, which is
' how reads, edits and deletes reach the real row. The constructor needs a connected clsDBAccess,
' and a recordset must be closed with CloseRecordSet before it is opened again.
Option Strict Off
Option Explicit On

''' <summary>
''' 検索レコードセットのクラス
''' </summary>
''' <remarks></remarks>
<System.Runtime.InteropServices.ProgId("clsDBaccess_NET.clsDBRecord")> _
Public Class clsDBRecord

    ''' <summary>
    ''' Connection taken from the clsDBAccess given to the constructor; the adapter, command builder
    ''' and DataSet below exist only while a recordset is open and are released by CloseRecordSet.
    ''' </summary>
    Private mobjDBCn As System.Data.Odbc.OdbcConnection
    Private mobjAdapter As System.Data.Odbc.OdbcDataAdapter
    Private mobjSqlCommandBuilder As System.Data.Odbc.OdbcCommandBuilder
    Private mobjDataSet As System.Data.DataSet

    ''' <summary>
    ''' Number of cached rows, kept in step by Sort, AddNew and Delete; EOF and MoveLast read it.
    ''' </summary>
    Private mnRowCount As Integer ' RowCount
    Private mobjTransDBAccess As clsDBAccess  ' Transingdb
    ''' <summary>
    ''' Transaction number in clsPublic.Trans for the clsDBAccess above, -1 when none has been
    ''' joined; both fields survive CloseRecordSet, so a later open joins the same transaction
    ''' again.
    ''' </summary>
    Private mnTransNo As Integer = -1    ' Transno

    Private mblRowEditing As Boolean = False  '編集中フラグ(現在未使用)
    ''' <summary>
    ''' Cached rows in sorted order: each entry is an ArrayList whose element 0 is the row's
    ''' position in the DataTable and whose elements 1 to n hold the column values in table column
    ''' order; row numbers taken by the public members index this list, not the DataTable.
    ''' </summary>
    Private marTable As ArrayList
    ''' <summary>
    ''' Column names in table order, 0-based; the integer Field overload indexes this array.
    ''' </summary>
    Private mstrColTables() As String
    ''' <summary>
    ''' Column name to its 1-based index in a cached row, e.g. columns ID and Name give ID→1 and
    ''' Name→2, so a row's Name value sits at element 2.
    ''' </summary>
    Private mhshCols As Hashtable
    ''' <summary>
    ''' Index into a cached row used as the sort key; 0 would compare the stored DataTable
    ''' positions.
    ''' </summary>
    Private mintSrtColNum As Integer = 1
    ''' <summary>
    ''' Sort column name; kept across closing and reopening and turned into mintSrtColNum each time
    ''' Sort runs.
    ''' </summary>
    Private mstrSrtColName As String
    ''' <summary>
    ''' Current row as an index into marTable; -1 until a recordset is opened, then 0.
    ''' </summary>
    Private mintCurrentRow As Integer = -1

    ''' <summary>
    ''' ソートオーダ定数
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum SORTORDER
        SRTORDER_NOSELECT = -1
        SRTORDER_UP = 1
        SRTORDER_DOWN = 2
    End Enum

    ''' <summary>
    ''' ソート比較の際に利用する delegate の定義
    ''' </summary>
    ''' <param name="objDiffA"></param>
    ''' <param name="objDiffB"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Delegate Function dlgdef_CmpObj(ByVal objDiffA As Object, ByVal objDiffB As Object) As Integer
    ''' <summary>
    ''' Delegate handed to each comparer that Sort builds; it receives two single column values, not
    ''' whole rows.
    ''' </summary>
    Private mdlgt_CmpFunc As dlgdef_CmpObj

    ''' <summary>
    ''' ソートモード定数
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum SORTMODE
        SRTMODE_NOSELECT = -1
        SRTMODE_STR = 1
        SRTMODE_STR_TOUNICDE = 2
        SRTMODE_INTEGER = 3
    End Enum


    ''' <summary>
    ''' ソートに利用する比較オブジェクト
    ''' </summary>
    ''' <remarks></remarks>
    Private Class clsDBSortCompare
        Implements IComparer

        ''' <summary>
        ''' Index into the cached row ArrayList whose values are compared; Sort sets it before
        ''' sorting.
        ''' </summary>
        Private mintCmpSortColNum As Integer = 1
        Private mdlgt_CmpFunc As dlgdef_CmpObj
        ''' <summary>
        ''' 比較オブジェクトを作成する
        ''' </summary>
        ''' <param name="dlgt_CmpFunc">比較関数ポインタ</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal dlgt_CmpFunc As dlgdef_CmpObj)
            mdlgt_CmpFunc = dlgt_CmpFunc
        End Sub


        ''' <summary>
        ''' オブジェクトを実行する
        ''' </summary>
        ''' <param name="intCol">ソートカラムナンバー</param>
        ''' <remarks></remarks>
        Public Overloads Sub SetSortCol(ByVal intCol As Integer)
            mintCmpSortColNum = intCol
        End Sub

        ''' <summary>
        ''' 比較オブジェクトに delegate をセットする
        ''' </summary>
        ''' <value>delegate型定義の関数</value>
        ''' <returns>設定されているdelegate</returns>
        ''' <remarks></remarks>
        Public Property SetCmpDelegate() As dlgdef_CmpObj
            Get
                SetCmpDelegate = mdlgt_CmpFunc
            End Get
            Set(ByVal Value As dlgdef_CmpObj)
                mdlgt_CmpFunc = Value
            End Set
        End Property


        ''' <summary>
        ''' 比較オブジェクトの比較関数
        ''' </summary>
        ''' <param name="x">コレクションオブジェクト(生のobject)</param>
        ''' <param name="y">コレクションオブジェクト(生のobject)</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            ' Each item is one cached row ArrayList, so both keys are picked by the same index and
            ' the delegate's result becomes the comparer's result; with key index 2, rows {0, 5,
            ' "b"} and {1, 7, "a"} pass "b" and "a" to the delegate.
            Dim objDiff_x As Object
            Dim objDiff_y As Object
            '' キャスト
            objDiff_x = CType(x, ArrayList).Item(mintCmpSortColNum)
            objDiff_y = CType(y, ArrayList).Item(mintCmpSortColNum)
            Compare = mdlgt_CmpFunc.Invoke(objDiff_x, objDiff_y)
        End Function

        '未実装
        Public Sub Dispose()
        End Sub
    End Class


    ''' <summary>
    ''' レコードセットを取得する
    ''' </summary>
    ''' <param name="objDBConnect">データベースオブジェクトを指定</param>
    ''' <param name="dlgt_CmpFunc">比較に使う delegate を指定</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal objDBConnect As clsDBAccess, ByVal dlgt_CmpFunc As dlgdef_CmpObj)
        ' The connection is read once here; if the clsDBAccess is not yet connected this stores
        ' Nothing and every later open throws.
        mobjDBCn = objDBConnect.DbObj
        mdlgt_CmpFunc = dlgt_CmpFunc
        ' An empty name means no sort column: Sort finds no entry for it and sorts by index 0, the
        ' stored DataTable positions.
        mstrSrtColName = ""
    End Sub

    ''' <summary>
    ''' レコードセットを取得する
    ''' </summary>
    ''' <param name="strTblName">呼び出し元から取得する任意のテーブルをstring引数で受取りる。</param>
    ''' <remarks></remarks>
    Public Sub GetRecordSet(ByRef strTblName As String)
        ' The table name is joined into the SQL text as given and the whole table is loaded with
        ' its rows.
        GetRecordSet_free("SELECT * FROM " & strTblName)
    End Sub
    ''' <summary>
    ''' レコードセットを取得する
    ''' </summary>
    ''' <param name="strSql">任意のSQL文をstring引数で受取る。</param>
    ''' <remarks></remarks>
    Public Sub GetRecordSet_free(ByRef strSql As String)
        GetRecordSet_FreeOrEmpty(strSql)
    End Sub

    ''' <summary>
    ''' 行なしのレコードセットを取得する
    ''' </summary>
    ''' <param name="strTblName">対象テーブル名</param>
    ''' <remarks></remarks>
    Public Sub GetRecordSet_empty(ByRef strTblName As String)
        ' Loads only the table's schema, so the recordset opens with zero rows, ready for AddNew.
        GetRecordSet_FreeOrEmpty("SELECT * FROM " & strTblName, True)
    End Sub

    ''' <summary>
    ''' Common opening path: builds the adapter and command builder for the SQL, joins any
    ''' remembered transaction, fills rows or only the schema, then builds the sorted cache and puts
    ''' the current row at 0.
    ''' </summary>
    Private Sub GetRecordSet_FreeOrEmpty(ByRef strSql As String, Optional ByVal blnNoRow As Boolean = False)
        Dim i As Integer
        ' Nothing here means the clsDBAccess passed to the constructor had no open connection at
        ' that time.
        If mobjDBCn Is Nothing Then
            Throw New Exception("上位側 DB がない。")
        End If
        ' A leftover adapter, DataSet, command builder or cache means the previous recordset was
        ' not closed; CloseRecordSet clears all four, which is what makes reopening possible.
        If (mobjAdapter Is Nothing = False) Or _
          (mobjDataSet Is Nothing = False) Or _
          (mobjSqlCommandBuilder Is Nothing = False) Or _
          (marTable Is Nothing = False) Then
            Throw New Exception("レコードセットはすでに開いています。")
        End If
        mobjAdapter = New System.Data.Odbc.OdbcDataAdapter(strSql, mobjDBCn)
        ' The command builder derives from this SELECT the INSERT, UPDATE and DELETE commands that
        ' the adapter's Update in BatchUpdate uses.
        mobjSqlCommandBuilder = New System.Data.Odbc.OdbcCommandBuilder(mobjAdapter)
        mobjDataSet = New DataSet
        ' JoinTrans must run after the adapter exists because it sets the transaction on the
        ' adapter's SelectCommand; a transaction joined before opening is applied here.
        If mnTransNo >= 0 AndAlso Not (mobjTransDBAccess Is Nothing) Then
            Call JoinTrans(mobjTransDBAccess, mnTransNo)
        End If

        If (blnNoRow) Then
            ' Only column definitions are loaded; every column is then made to allow DBNull so the
            ' all-DBNull row that AddNew adds to the DataTable is not rejected by a non-null
            ' column.
            mobjAdapter.FillSchema(mobjDataSet, SchemaType.Mapped)
            For i = 0 To mobjDataSet.Tables(0).Columns.Count - 1 Step 1
                mobjDataSet.Tables(0).Columns(i).AllowDBNull = True
            Next i
        Else
            mobjAdapter.Fill(mobjDataSet)
        End If

        ' Sort builds marTable, mhshCols and mstrColTables, which Field and the editing methods
        ' depend on, so it must run before the recordset is used.
        Call Sort(mstrSrtColName)
        ' Right after loading no row is marked deleted, so this equals the cache size Sort just
        ' counted.
        mnRowCount = mobjDataSet.Tables(0).Rows.Count
        mintCurrentRow = 0

    End Sub

    ''' <summary>
    ''' レコードセットを閉じる
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CloseRecordSet()
        ' Empties and drops the cache, the column maps, the DataSet, command builder and adapter,
        ' which is the state the opening path checks; transaction fields, sort name and current
        ' row are left as they are.
        Dim arRow As ArrayList
        If Not (marTable Is Nothing) Then
            While marTable.Count > 0
                arRow = CType(marTable.Item(0), ArrayList)
                arRow.Clear()
                marTable.Remove(arRow)
                arRow = Nothing
            End While
            marTable.Clear()
            marTable = Nothing
            mhshCols.Clear()
            mhshCols = Nothing
        End If
        If Not (mstrColTables Is Nothing) Then
            mstrColTables = Nothing
        End If
        If (mobjDataSet Is Nothing) = False Then
            mobjDataSet.Clear()
            mobjDataSet.Dispose()
            mobjDataSet = Nothing
        End If
        If (mobjSqlCommandBuilder Is Nothing) = False Then
            mobjSqlCommandBuilder.Dispose()
            mobjSqlCommandBuilder = Nothing
        End If
        If (mobjAdapter Is Nothing) = False Then
            mobjAdapter.Dispose()
            mobjAdapter = Nothing
        End If
    End Sub

    ''' <summary>
    ''' レコードセットをソートする(レコードセットは無防備な状態では勝手にはソートされない・・・)
    ''' 　ソートキーはSetSortCol/SetSortCOLメソッドで指定します。
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub [Sort](Optional ByVal strColName As String = "")
        ' Rebuilds the cache from the DataTable every time, so values already written to the
        ' DataTable and rows added by AddNew are placed in sorted order, and rows marked deleted
        ' drop out.
        marTable = New ArrayList
        mhshCols = New Hashtable
        '' set column namematrix
        '' if dataset unknown column vector #2
        ReDim Preserve mstrColTables(mobjDataSet.Tables(0).Columns.Count - 1) ' #2
        '' set column name matrix
        '' if dataset known column vector #1
        For intCol As Integer = 0 To mobjDataSet.Tables(0).Columns.Count - 1 Step 1
            mstrColTables(intCol) = mobjDataSet.Tables(0).Columns.Item(intCol).ColumnName
            ' Indexes are 1-based because element 0 of each cached row holds the DataTable
            ' position.
            mhshCols.Add(mstrColTables(intCol), intCol + 1)
        Next intCol
        ' An empty argument keeps the name set earlier; a name with no entry in mhshCols yields
        ' Nothing, which CInt turns into 0, so the sort then uses the stored DataTable positions.
        If strColName <> "" Then mstrSrtColName = strColName
        mintSrtColNum = CInt(mhshCols(mstrSrtColName))

        '' set record matrix
        '' if dataset set value this vector #3
        For intRow As Integer = 0 To mobjDataSet.Tables(0).Rows.Count - 1 Step 1
            ' Rows marked by Delete but not yet sent by BatchUpdate keep their DataTable position;
            ' they are left out of the cache, while element 0 of the other rows still matches the
            ' DataTable.
            If mobjDataSet.Tables(0).Rows.Item(intRow).RowState = DataRowState.Deleted Then Continue For
            Dim arRow As New ArrayList
            ' Position in the DataTable, used by the Field setter, RowEdit, RowUpDate and Delete
            ' to reach the real DataRow.
            arRow.Add(intRow)
            Dim objRow As DataRow = mobjDataSet.Tables(0).Rows.Item(intRow)
            For intCol As Integer = 0 To mstrColTables.Length - 1 Step 1
                arRow.Add(objRow.Item(mstrColTables(intCol)))
            Next intCol
            objRow = Nothing
            marTable.Add(arRow)
        Next intRow
        '' sort matrix
        '' comparing delegate
        Dim objComparer As New clsDBSortCompare(mdlgt_CmpFunc)
        With objComparer
            .SetSortCol(mintSrtColNum)
        End With
        ' ArrayList.Sort is not stable, so rows with equal keys can come out in any relative
        ' order.
        marTable.Sort(objComparer)
        objComparer = Nothing
        ' Counts only cached rows, so rows deleted but not yet sent are excluded.
        mnRowCount = marTable.Count
    End Sub

    ''' <summary>
    ''' ソートするキーカラムを指定する
    ''' </summary>
    ''' <param name="strColName">カラム名を指定して下さい</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetSortCol(ByVal strColName As String)
        ' Before a recordset is open the name is only stored and resolved by the next Sort; once
        ' open it is checked and its index set at once, but neither case re-sorts until Sort is
        ' called.
        If Not (mhshCols Is Nothing) Then
            If mhshCols.ContainsKey(strColName) = False Then
                Throw New Exception("指定カラムがありません。")
            End If
            mintSrtColNum = CInt(mhshCols(strColName))
        End If
        mstrSrtColName = strColName
    End Sub

    ''' <summary>
    ''' ソートするキーカラムを指定する
    ''' </summary>
    ''' <param name="intCol">[Mode]カラムナンバー:0/[Mode]カラムインデクス:1を指定して下さい</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetSortCol(ByVal intCol As Integer)
        ' Sets the cached-row index directly, where 0 is the stored DataTable position and 1 to n
        ' are columns; the next Sort replaces it with the index of the stored column name.
        mintSrtColNum = intCol
    End Sub


    ''' <summary>
    ''' レコードセットの各行の各項のアクセスは this に行う
    ''' </summary>
    ''' <param name="strField">フィールド指定</param>
    ''' <param name="nRow">行番号(省略可、省略時カレント行)[Input]</param>
    ''' <value>値設定</value>
    ''' <returns>値設定</returns>
    ''' <remarks></remarks>
    Default Public Property Field(ByVal strField As String, Optional ByVal nRow As Integer = -1) As Object
        Get
            Dim objRet As Object
            Dim arRowData As ArrayList

            ' -1 selects the current row; any other value indexes the sorted cache, not the
            ' DataTable.
            If nRow = -1 Then nRow = mintCurrentRow

            arRowData = CType(marTable(nRow), ArrayList)
            ' DataTable column lookup may match a name in different letter case, and ColumnName
            ' then gives the exact key stored in mhshCols; for column Name mapped to 2, cached row
            ' {0, 5, "abc"} returns "abc".
            Dim objCol As DataColumn = mobjDataSet.Tables(0).Columns(strField)
            If objCol Is Nothing Then Throw New Exception("指定カラムがありません。")
            objRet = arRowData.Item(CInt(mhshCols(objCol.ColumnName)))
            ' 取得値はそのまま
            Field = objRet
            objRet = Nothing
        End Get
        Set(ByVal Value As Object)
            Dim arRowData As ArrayList
            If nRow = -1 Then nRow = mintCurrentRow

            arRowData = CType(marTable(nRow), ArrayList)
            Dim objCol As DataColumn = mobjDataSet.Tables(0).Columns(strField)
            If objCol Is Nothing Then Throw New Exception("指定カラムがありません。")
            ' The value goes into the cache, so later reads see it, and into the DataTable row
            ' found through element 0, so the DataSet records the change for BatchUpdate.
            arRowData.Item(CInt(mhshCols(objCol.ColumnName))) = Value
            Dim intID As Integer
            intID = CInt(arRowData.Item(0))
            mobjDataSet.Tables(0).Rows.Item(intID).Item(strField) = Value

        End Set
    End Property

    ''' <summary>
    ''' レコードセットの各行の各項のアクセスは this にて行う
    ''' </summary>
    ''' <param name="nColmnNum">カラムナンバー(自己)</param>
    ''' <param name="nRow"></param>
    ''' <value>値設定</value>
    ''' <returns>値設定</returns>
    ''' <remarks></remarks>
    Default Public Property Field(ByVal nColmnNum As Integer, Optional ByVal nRow As Integer = -1) As Object
        Get
            ' Column numbers are 0-based positions in mstrColTables, one less than the cached-row
            ' index; number 1 is the second column.
            Return Field(mstrColTables(nColmnNum), nRow)
        End Get
        Set(ByVal Value As Object)
            Field(mstrColTables(nColmnNum), nRow) = Value
        End Set
    End Property


    ''' <summary>
    ''' session内のみ管理される編集中の値を反映する
    ''' </summary>
    ''' <remarks>data source 未適用</remarks>
    Public Sub BatchUpdateCancel()
        '' データセットの更新をリセット
        mobjDataSet.RejectChanges()
    End Sub

    ''' <summary>
    ''' 編集中の値をすべてdbを反映する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub BatchUpdate()
        ' Positions of rows marked deleted are collected highest first before Update, because a
        ' successful Update removes those rows from the DataTable and every later row moves down
        ' one place.
        Dim arDeleted As New ArrayList
        For intRow As Integer = mobjDataSet.Tables(0).Rows.Count - 1 To 0 Step -1
            If mobjDataSet.Tables(0).Rows.Item(intRow).RowState = DataRowState.Deleted Then arDeleted.Add(intRow)
        Next intRow
        '' データソースの更新
        mobjAdapter.Update(mobjDataSet)
        ' Example: with rows 1 and 3 deleted and a cached row pointing at 4, shifting for 3 gives
        ' 3, then for 1 gives 2, its new place; taking 1 first would give 3 and then leave it at
        ' 3, one too high.
        For Each intDel As Integer In arDeleted
            ShiftRowIndexes(intDel)
        Next
    End Sub

    ''' <summary>
    ''' Decrements every stored DataTable position above the removed one, keeping element 0 of each
    ''' cached row aligned after a row physically leaves the DataTable.
    ''' </summary>
    Private Sub ShiftRowIndexes(ByVal intRemoved As Integer)
        For Each arRow As ArrayList In marTable
            If CInt(arRow.Item(0)) > intRemoved Then arRow.Item(0) = CInt(arRow.Item(0)) - 1
        Next
    End Sub

    ''' <summary>
    ''' Remembers the clsDBAccess and number so a later open joins too; if a recordset is already
    ''' open, the transaction is fetched from clsPublic.Trans and set on the adapter's
    ''' SelectCommand. The number must be one that BeginTrans on that clsDBAccess returned and that
    ''' is not yet committed or rolled back.
    ''' </summary>
    Public Sub JoinTrans(ByVal objDBAccess As clsDBAccess, ByVal nTransNo As Integer)
        Dim objTrans As System.Data.Odbc.OdbcTransaction

        mobjTransDBAccess = objDBAccess
        mnTransNo = nTransNo

        If Not (mobjAdapter Is Nothing) Then
            objTrans = clsPublic.Trans.Item(objDBAccess, nTransNo)
            mobjAdapter.SelectCommand.Transaction = objTrans
        End If
    End Sub


    ''' <summary>
    ''' -1 when no transaction has been joined.
    ''' </summary>
    Public ReadOnly Property TransingNo() As Integer
        Get
            TransingNo = mnTransNo
        End Get
    End Property

    Public ReadOnly Property TransingDB() As clsDBAccess
        Get
            TransingDB = mobjTransDBAccess
        End Get
    End Property

    Public ReadOnly Property RowCount() As Integer
        Get
            RowCount = mnRowCount
        End Get
    End Property

    Public ReadOnly Property ColCount() As Integer
        Get
            ' Reads the DataTable, so a recordset must be open.
            ColCount = mobjDataSet.Tables(0).Columns.Count
        End Get
    End Property

    ''' <summary>
    ''' レコードセットのEOF
    ''' </summary>
    ''' <value></value>
    ''' <returns>boolean型 TRUE=データなし, FALSE=データあり</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EOF() As Boolean
        Get
            ' True once the current row reaches the cache size, e.g. after MoveNext from the last
            ' row, and at once for an empty recordset because the current row starts at 0.
            If mintCurrentRow >= RowCount Then
                EOF = True
            Else
                EOF = False
            End If
        End Get
    End Property


    ''' <summary>
    ''' レコードセットのBOF
    ''' </summary>
    ''' <value></value>
    ''' <returns>boolean TRUE = BOF, FALSE =データあり</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property BOF() As Boolean
        Get
            ' True before the first row, after MovePrevious from row 0, or whenever the recordset
            ' has no rows.
            If mintCurrentRow < 0 Or RowCount = 0 Then
                BOF = True
            Else
                BOF = False
            End If
        End Get
    End Property


    ''' <summary>
    ''' カレント行を先頭にする
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub MoveFirst()
        ' The move methods change only the index and never check it; EOF and BOF report when it
        ' lies outside the rows, and Field or the editing methods throw on such an index.
        mintCurrentRow = 0
    End Sub


    ''' <summary>
    ''' カレント行を末尾にする
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub MoveLast()
        ' On an empty recordset this gives -1, where BOF is True.
        mintCurrentRow = RowCount - 1
    End Sub


    ''' <summary>
    ''' カレント行を次行にする
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub MoveNext()
        mintCurrentRow += 1
    End Sub


    ''' <summary>
    ''' カレント行を前行にする
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub MovePrevious()
        mintCurrentRow -= 1
    End Sub


    ''' <summary>
    ''' カレント行を指定行にする
    ''' </summary>
    ''' <param name="nPos">カレント行</param>
    ''' <remarks></remarks>
    Public Sub MoveTo(ByVal nPos As Integer)
        mintCurrentRow = nPos
    End Sub

    ''' <summary>
    ''' レコードセットの行を編集モードにする
    ''' </summary>
    ''' <param name="nRow">編集対象行(省略可、省略時カレント行)</param>
    ''' <remarks></remarks>
    Public Sub RowEdit(Optional ByVal nRow As Integer = -1)
        ' A given row also becomes the current row; BeginEdit is called on the DataTable row found
        ' through element 0 of the cached row.
        If nRow <> -1 Then mintCurrentRow = nRow
        Dim arRowData As ArrayList
        arRowData = CType(marTable.Item(mintCurrentRow), ArrayList)
        mobjDataSet.Tables(0).Rows.Item(CInt(arRowData.Item(0))).BeginEdit()
        mblRowEditing = True
    End Sub

    ''' <summary>
    ''' レコードセットに行を付加する
    ''' </summary>
    ''' <param name="nRow">付加した行を編集状態にする場合、その行を省略可 但し未実装[Input]</param>
    ''' <remarks></remarks>
    Public Sub AddNew(Optional ByVal nRow As Integer = -1)
        ' Appends a DataTable row, which starts in the Added state, and inserts a matching
        ' all-DBNull cached row at the current position, where it stays until the next Sort places
        ' it by its key.
        Dim intID As Integer
        Dim objRow As DataRow = mobjDataSet.Tables(0).NewRow
        Dim i As Integer
        Dim intFld As Integer
        mobjDataSet.Tables(0).Rows.Add(objRow)
        ' Rows.Add appends, so this is the last position, e.g. 10 for a table that held rows 0 to
        ' 9.
        intID = mobjDataSet.Tables(0).Rows.IndexOf(objRow)
        mnRowCount += 1
        If nRow <> -1 Then mintCurrentRow = nRow
        Dim arRowData As ArrayList
        arRowData = New ArrayList
        ' The cached row length is copied from an existing cached row, minus element 0, or from
        ' the column count when the cache is empty; either way there is one slot per column.
        If marTable.Count > 0 Then
            Dim ar As ArrayList = marTable.Item(0)
            intFld = ar.Count - 1
        Else
            intFld = ColCount
        End If
        arRowData.Add(intID)
        For i = 1 To intFld Step 1
            arRowData.Add(DBNull.Value)
        Next i
        ' Insert accepts positions 0 up to the cache size, so at EOF the row goes to the end and a
        ' larger current row throws.
        marTable.Insert(mintCurrentRow, arRowData)
    End Sub

    ''' <summary>
    ''' レコードセットの行を更新する
    ''' </summary>
    ''' <param name="nRow">更新済のカレント行を変えたい場合にその行 番号を省略可[Input]</param>
    ''' <remarks></remarks>
    Public Sub RowUpDate(Optional ByVal nRow As Integer = -1)
        ' EndEdit closes an edit begun with RowEdit on the same DataTable row; the DataSet then
        ' holds the change until BatchUpdate or BatchUpdateCancel.
        If nRow <> -1 Then mintCurrentRow = nRow
        Dim arRowData As ArrayList
        arRowData = CType(marTable.Item(mintCurrentRow), ArrayList)
        mobjDataSet.Tables(0).Rows.Item(CInt(arRowData.Item(0))).EndEdit()
        mblRowEditing = False
    End Sub

    ''' <summary>
    ''' レコードセットから行を削除する
    ''' </summary>
    ''' <param name="nRow">行番号を省略可[Input]</param>
    ''' <remarks></remarks>
    Public Sub Delete(Optional ByVal nRow As Integer = -1)
        If nRow <> -1 Then mintCurrentRow = nRow
        Dim arRowData As ArrayList
        arRowData = CType(marTable.Item(mintCurrentRow), ArrayList)
        Dim intCnt As Integer = mobjDataSet.Tables(0).Rows.Count
        ' For a row that came from the data source, Delete only marks it deleted and the DataTable
        ' keeps its size until BatchUpdate; for a row added by AddNew and not yet sent, Delete
        ' removes it at once.
        mobjDataSet.Tables(0).Rows.Item(CInt(arRowData.Item(0))).Delete()
        mnRowCount -= 1
        marTable.Remove(arRowData)
        ' Only that second case shrinks the DataTable, so only then are later stored positions
        ' shifted; removing position 4 decrements rows stored at 5 and above.
        If mobjDataSet.Tables(0).Rows.Count < intCnt Then ShiftRowIndexes(CInt(arRowData.Item(0)))
    End Sub

    ''' <summary>
    ''' 開いているレコードセットの有無をチェック
    ''' </summary>
    ''' <returns>TRUE=レコードセットを開いている</returns>
    ''' <remarks></remarks>
    Public Function IsOpen() As Boolean
        ' Open means a DataSet exists, from a successful load until CloseRecordSet.
        IsOpen = False
        If mobjDataSet Is Nothing = False Then
            IsOpen = True
        Else
            IsOpen = False
        End If
    End Function
End Class
