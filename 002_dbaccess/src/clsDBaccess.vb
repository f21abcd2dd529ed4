' Opens an ODBC connection to a Microsoft Access database file and offers SQL execution, table and
' column listings from the driver's schema, and transaction control on that connection. BeginTrans
' starts a transaction and keeps it as the one ExecQry runs in. It also registers the transaction
' in clsPublic.Trans under a number that CommitTrans, RollbackTrans and clsDBRecord.JoinTrans use
' to find it again. DbObj hands the open connection to clsDBRecord, so Connect must succeed before
' a recordset is created. Connect reports failures with message boxes and a False result rather
' than exceptions.
Option Strict Off
Option Explicit On
Imports System.Data.Odbc
Imports System.Windows.Forms

''' <summary>
''' データベースオブジェクト定義
''' </summary>
''' <remarks></remarks>
<System.Runtime.InteropServices.ProgId("clsDBaccess_NET.clsDBAccess")> _
Public Class clsDBAccess
    ''' <summary>
    ''' Open connection, or Nothing when not connected; a non-Nothing value makes Connect refuse.
    ''' </summary>
    Private mobjDBCn As OdbcConnection
    Private mstrDBFileName As String
    ''' <summary>
    ''' Most recent transaction from BeginTrans; ExecQry attaches it to each command, and committing
    ''' or rolling back that same transaction clears it.
    ''' </summary>
    Private mobjTrans As OdbcTransaction
    ''' <summary>
    ''' データベースに接続
    ''' </summary>
    ''' <param name="strFileName">ファイル接続要パス("db:\abc.mdb")</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Connect(ByVal strFileName As String) As Boolean
        ' A second Connect on a connected object returns False and keeps the existing connection.
        If Not (mobjDBCn Is Nothing) Then
            Connect = False
            Exit Function
        End If
        If IO.File.Exists(strFileName) = False Then
            MessageBox.Show("dbファイルが見つからない！")
            Connect = False
            Exit Function
        End If

        mstrDBFileName = strFileName
        mobjDBCn = New OdbcConnection()
        If mobjDBCn Is Nothing Then
            MessageBox.Show("mobjDBCn の new に失敗。")
            mobjDBCn = Nothing
            Connect = False
            Exit Function
        End If
        ' Connection string for the Access ODBC driver, with the checked file path as dbq.
        mobjDBCn.ConnectionString = "driver={Microsoft Access Driver (*.mdb)};" + _
            "dbq=" + strFileName
        Try
            mobjDBCn.Open()
        Catch ex As Exception
            MessageBox.Show("odbcConnectionのopenが失敗。")
            MessageBox.Show(ex.Message) : ex = Nothing
            ' After a failed Open the field goes back to Nothing, so Connect can be called again.
            mobjDBCn = Nothing
            Connect = False
            Exit Function
        End Try

        Connect = True
    End Function

    ''' <summary>
    ''' データベースから切断
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DisConnect()
        ' Only the local reference to the transaction is dropped; numbers registered in
        ' clsPublic.Trans for this object stay registered.
        If Not (mobjDBCn Is Nothing) Then
            mobjDBCn.Close()
            mobjDBCn.Dispose()
            mobjTrans = Nothing
            mobjDBCn = Nothing
        End If
    End Sub

    ''' <summary>
    ''' SQL 文を実行する(insert/update/delte)
    ''' </summary>
    ''' <remarks></remarks>
    Public Function ExecQry(ByVal strSql As String) As Boolean
        ' Runs on the connection, inside the pending transaction when one has been begun.
        Dim mobjCmd As New OdbcCommand(strSql, mobjDBCn)
        mobjCmd.Transaction = mobjTrans
        ExecQry = False
        Try
            Dim nRowCount As Integer
            ' True means only that the statement ran; the affected row count is not returned, and
            ' any error is thrown again to the caller after the command is disposed.
            nRowCount = mobjCmd.ExecuteNonQuery()
            ExecQry = True
        Catch ex As Exception
            Throw ex
        Finally
            mobjCmd.Dispose()
        End Try
    End Function


     ''' <summary>
    ''' テーブル名(ビュー名)の一覧を返す
    ''' 返値は tbl1, view2, view2　のようになります
    ''' </summary>
    ''' <param name="arTbls">[Input] 配列を格納すべき変数,[Output]</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTableNames(ByRef arTbls As ArrayList) As Boolean
        'odbc ドライバで枠組み情報を取得
        Dim TblList As DataTable
        Try
            ' The driver returns one row per table or view; on failure the method returns False
            ' and leaves arTbls as it was.
            TblList = mobjDBCn.GetSchema("Tables")
        Catch ex As Exception
            ex = Nothing
            GetTableNames = False
            Exit Function
        End Try
        '' コレクションオブジェクトの生成
        If arTbls Is Nothing Then
            arTbls = New ArrayList
        Else
            arTbls.Clear()
        End If
        Dim intCount As Integer
        Dim intStr As String
        For intCount = 0 To TblList.Rows.Count - 1 Step 1
            intStr = TblList.Rows(intCount)("TABLE_NAME").ToString()
            ' The prefix match is case-sensitive, and the length test comes first so Substring
            ' cannot fail on shorter names.
            If (intStr.Length >= 4) AndAlso intStr.Substring(0, 4) = "MSys" Then
                '' ms access の内部で使用しているシステムテーブルは除外
                Continue For
            End If

            '' コレクションオブジェクトへの追加
            arTbls.Add(intStr)
        Next
        GetTableNames = True
    End Function

     ''' <summary>
    ''' テーブルの各columns名を返す
    ''' 取得項目は name,type,長さ,Not Null許可, プライマリキー, Unique, Not Nullとなる
    ''' 返値は tbl_name, col1, 2, 3, 4,...のようになります
    ''' </summary>
    ''' <param name="arTbls">[Input] 配列を格納すべき変数,[Output]</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' 今の所自分が使っている型 Guid,
    ''' bit,byte,longbinary,varbinary,binary等のバイナリ
    ''' longchar,char,
    ''' </remarks>
    Public Function GetColumns(ByVal strTblName As String, ByRef arTbls As ArrayList) As Boolean
        ' Fills arTbls with one ArrayList per column of strTblName, holding name, type name,
        ' length, nullable from the driver, primary key, unique, and AllowDBNull from the DataSet
        ' schema. A GetSchema failure returns False with arTbls unchanged, while errors from
        ' FillSchema, such as an unknown table, are thrown.
        Dim bOK As Boolean = False
        Dim strColName As String
        Dim strTypeName As String
        Dim vLng As Object
        Dim blnNull As Boolean
        Dim blnKey As Boolean
        Dim blnUnique As Boolean
        Dim TblList As DataTable = Nothing
        Dim arCol As ArrayList
        '' befor 設定データ
        Dim ds As DataSet
        ' The adapter's SELECT joins the table name as given; FillSchema below loads column
        ' definitions and the primary key without rows.
        Dim da As OdbcDataAdapter
        '' 作成
        da = New OdbcDataAdapter("SELECT * FROM " & strTblName, mobjDBCn)
        '' DataSetオブジェクトの生成
        ds = New DataSet
        '' DataSetにデータ項目定義を設定する
        da.FillSchema(ds, SchemaType.Mapped)
        '' KeyColumn を取得しなければならないので
        Dim colList As ArrayList
        colList = New ArrayList
        '' キーカラムの名称を配列に格納する
        For intStr As Integer = 0 To ds.Tables(0).PrimaryKey.Length - 1 Step 1
            colList.Add(ds.Tables(0).PrimaryKey(intStr).ColumnName)
        Next

        Try
            ' Requested without restrictions, so it lists columns of every table and the loop
            ' filters by name.
            TblList = mobjDBCn.GetSchema("Columns")
        Catch ex As Exception
            ex = Nothing
            GoTo Done_GetColumns
        End Try
        '' コレクションオブジェクトの生成
        If arTbls Is Nothing Then
            arTbls = New ArrayList
        Else
            arTbls.Clear()
        End If
        Dim nColCount As Integer
        For nColCount = 0 To TblList.Rows.Count - 1 Step 1
            ' Table names are compared exactly, including letter case.
            If Not TblList.Rows(nColCount)("TABLE_NAME").ToString() = strTblName Then
                Continue For
            End If
            '------------------------------------
            ' Columnの情報取得用リストを初期化
            '------------------------------------
            'コレクション オブジェクト生成
            arCol = New ArrayList
            ' カラム名から取得する
            strColName = TblList.Rows(nColCount)("COLUMN_NAME").ToString()
            ' 既に列が存在している場合、処理をスキップ
            If Not (arTbls.IndexOf(strColName) < 0) Then
                GoTo NextColNameStore
            End If
            arCol.Add(strColName)
            strTypeName = TblList.Rows(nColCount)("TYPE_NAME").ToString()
            Dim strReType As String = strTypeName.ToUpper()
            ' Type names in this list are kept as the driver reported them, and any other becomes
            ' "unknown": COUNTER stays COUNTER while DECIMAL becomes unknown; the match is on the
            ' upper-cased name but the stored text keeps the original case.
            Select Case strReType
                Case "GUID" 'ほんまやろか？
                    GoTo ConvertVBTypes
                Case "BIT"
                    GoTo ConvertVBTypes
                Case "BYTE"
                    GoTo ConvertVBTypes
                Case "LONGBINARY"
                    GoTo ConvertVBTypes
                Case "VARBINARY"
                    GoTo ConvertVBTypes
                Case "BINARY"
                    GoTo ConvertVBTypes
                Case "LONGCHAR"
                    GoTo ConvertVBTypes
                Case "CHAR"
                    GoTo ConvertVBTypes
                Case "CURRENCY"
                    GoTo ConvertVBTypes
                Case "INTEGER"
                    GoTo ConvertVBTypes
                Case "COUNTER"
                    GoTo ConvertVBTypes
                Case "SMALLINT"
                    GoTo ConvertVBTypes
                Case "REAL"
                    GoTo ConvertVBTypes
                Case "DOUBLE"
                    GoTo ConvertVBTypes
                Case "VARCHAR"
                    GoTo ConvertVBTypes
                Case "DATETIME"
                    GoTo ConvertVBTypes
            End Select
NotConvertType:
            strTypeName = "unknown"
ConvertVBTypes:
            arCol.Add(strTypeName)
            ' LENGTH becomes text; empty or DBNull gives Nothing, and text that parses as an
            ' Integer is kept as a String, so "255" is stored as "255", not as a number.
            vLng = TblList.Rows(nColCount)("LENGTH").ToString()
            If IsObjectNull(vLng) = False Then
                If Integer.TryParse(vLng.ToString(), Nothing) Then
                Else
                    vLng = Nothing
                End If
            Else
                vLng = Nothing
            End If
            arCol.Add(vLng)
            ' nullable該当値 0:不可, 1:可, 2:不明
            Dim nNullable As Short
            ' Only 1 counts as nullable; 0 and 2 both give False.
            nNullable = TblList.Rows(nColCount)("NULLABLE")
            If nNullable = 1 Then
                blnNull = True
            Else
                blnNull = False
            End If
            arCol.Add(blnNull)
            ' keyの判断
            '       ※PrimaryKeyが取得できねぇSchema の用意ってぇ何？
            '         とりあえず、とりあえず強引だけど、matchしないってぇ方法でしのぐ？
            If colList.IndexOf(strColName) >= 0 Then
                blnKey = True
            Else
                blnKey = False
            End If

            arCol.Add(blnKey)
            ' Unique,Not Nullの判断
            blnUnique = False
            ' blnNull is reused: the driver's value was already added, and this second value is
            ' the DataSet column's AllowDBNull, False when the column is absent from the DataSet
            ' schema.
            blnNull = False
            If ds.Tables(0).Columns.IndexOf(strColName) >= 0 Then
                Dim dtCol As DataColumn = ds.Tables(0).Columns(strColName)
                blnUnique = dtCol.Unique
                blnNull = dtCol.AllowDBNull
                dtCol = Nothing
            End If
            arCol.Add(blnUnique)
            arCol.Add(blnNull)
            '------------------------------------
            ' setting
            '------------------------------------
            arTbls.Add(arCol)
NextColNameStore:
        Next
        bOK = True
' Both the success path and the GetSchema failure reach this cleanup; bOK stays False on the
' failure path.
Done_GetColumns:
        If Not (TblList Is Nothing) Then TblList.Dispose()
        TblList = Nothing

        If Not (da Is Nothing) Then da.Dispose()
        da = Nothing

        If Not (ds Is Nothing) Then ds.Dispose()
        ds = Nothing

        colList.Clear() : colList = Nothing
        GetColumns = bOK
    End Function


    ''' <summary>
    ''' トランザクションマネージャにトランザクション開始を伝える
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function BeginTrans() As Integer
        Dim objTrans As OdbcTransaction
        ' The new transaction replaces any earlier one as ExecQry's transaction and is registered
        ' under a number for this object, which commit, rollback and JoinTrans need later.
        objTrans = mobjDBCn.BeginTransaction()
        mobjTrans = objTrans
        BeginTrans = clsPublic.Trans.Add(Me, objTrans)
    End Function

    ''' <summary>
    ''' トランザクションリバートを伝える
    ''' </summary>
    ''' <param name="nTransNo"></param>
    ''' <remarks></remarks>
    Public Sub RollbackTrans(ByVal nTransNo As Integer)
        CommitorTransTrans(nTransNo, False)
    End Sub

    ''' <summary>
    ''' トランザクションをコミットする
    ''' </summary>
    ''' <param name="nTransNo"></param>
    ''' <remarks></remarks>
    Public Sub CommitTrans(ByVal nTransNo As Integer)
        CommitorTransTrans(nTransNo, True)
    End Sub
    ''' <summary>
    ''' Looks the transaction up by number for this object, ends it and removes its registration;
    ''' mobjTrans is cleared only when it is that same transaction, so finishing an older number
    ''' leaves ExecQry's transaction in place.
    ''' </summary>
    Private Sub CommitorTransTrans(ByVal nTransNo As Integer, ByVal blnCommit As Boolean)
        Dim objTrans As OdbcTransaction
        objTrans = clsPublic.Trans.Item(Me, nTransNo)
        If blnCommit Then
            objTrans.Commit()
        Else
            objTrans.Rollback()
        End If
        clsPublic.Trans.Delete(Me, nTransNo)
        If objTrans Is mobjTrans Then mobjTrans = Nothing
    End Sub

    ''' <summary>
    ''' db オブジェクト(OdbcConnection)を返す
    ''' </summary>
    ''' <remarks>主に接続確認とか使用。</remarks>
    Public ReadOnly Property DbObj() As OdbcConnection
        Get
            ' Nothing before Connect or after DisConnect; clsDBRecord reads it once in its
            ' constructor.
            DbObj = mobjDBCn
        End Get
    End Property
End Class
