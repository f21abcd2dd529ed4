' Starts the application and manages the table and column definitions kept in a Shift-JIS ini file
' beside the .mdb database. main runs InitApp_1st, which creates the shared ObjPublic and its
' paths. It then runs InitApp_2nd, which can rebuild both files through PrepareDefaultMdbIni,
' opens the database and converts an older ini through UpdateInifromVB6, and then GetSectionName,
' which lists the table sections into ObjPublic. Later code reads columns through GetTableDef,
' GetColsNumFromIni and GetRecord, and writes widths, positions and the graph flag back through
' SavColWidth, SaveIni_TblPos and SaveIni_UseGra. The remaining helpers convert, compare and
' classify values by enmDataType, and wrap file delete, move and copy so that a failure comes back
' as False instead of an exception.
Option Explicit On
Imports System.IO
Imports System.Threading
Imports Microsoft.VisualBasic.Compatibility
Module modKakei
    ''' <summary>
    ''' One column's settings as kept in a table section of the ini: GetRecord fills it, WriteTblInf
    ''' writes it back and MakeDefaultTblInf builds the defaults. Arrays of it are used from index
    ''' 1; element 0 is reserved (InitCol0 prepares it, and GetTableDef leaves it at its default).
    ''' </summary>
    Public Structure typRecordDataType
        Public sJPName As String
        Public sFieldName As String
        Public eDataType As modProfile.enmDataType
        ''' <summary>
        ''' GetRecord copies eDataType into this field right after reading, so both hold the loaded
        ''' type until eDataType is changed.
        ''' </summary>
        Public eOldDataType As modProfile.enmDataType
        ''' <summary>
        ''' Position of the column. GetTableDef hands a lookup column's value to its typFrCols entry
        ''' and moves the column itself past the last position.
        ''' </summary>
        Public ipointx As Integer
        ''' <summary>
        ''' Table the stored key refers to. strINI_KEYS(28) in this field means no referenced table,
        ''' which is what IsHaveFrKey tests.
        ''' </summary>
        Public sFrTableName As String
        Public sFrTableField As String
        Public sFrTableKey As String
        Public eFrColDataType As modProfile.enmDataType
        ''' <summary>
        ''' Cross index set by GetTableDef. In typCols it holds the matching typFrCols slot, and in
        ''' typFrCols it holds the typCols index.
        ''' </summary>
        Public iFrColNumber As Short
        Public Visible As Boolean
        Public CellWidth As Integer
        Public blInputPlus As Boolean
        Public blMainKey As Boolean
        Public blNullPermmit As Boolean
        Public blUnique As Boolean
        ''' <summary>
        ''' The defaults give -1 to key, amount and date-part columns and a positive length to text
        ''' and lookup columns.
        ''' </summary>
        Public iChkInputTxtLen As Integer
        ''' <summary>
        ''' WriteTblInf skips columns whose blnDeleted is True and numbers the rest consecutively.
        ''' MakeDefaultTblInf starts every column at False and -1.
        ''' </summary>
        Public nOldColNum As Integer
        Public blnDeleted As Boolean
    End Structure
    '=============================================================
    '　デリゲート定義
    '=============================================================
    Public Delegate Function dlgdef_CmpObj(ByVal objDiffA As Object, ByVal objDiffB As Object) As Integer
    '=============================================================
    '　列挙体定義
    '=============================================================
    Public Enum enmNULLSETTYPE
        ''' <summary>
        ''' GetVntToEDataType returns an empty string for a null input under this setting, and
        ''' DBNull.Value under NULL.
        ''' </summary>
        ZEROSTR          ' 0なら空白、それ以外なら内容の文字列
        [NULL]               ' NULL か　NULL でないか
    End Enum
    '=============================================================
    '　グローバル関数宣言
    '=============================================================
    Public ObjDBAccess As dbaccess.clsDBAccess
    ''' <summary>
    ''' Shared settings object. Functions with an optional clsPublic parameter fall back to it when
    ''' none is passed. It is created in InitApp_1st and released in ExitApp.
    ''' </summary>
    Public ObjPublic As clsPublic
    ''' <summary>
    ''' Shows the title form while the rest of start-up runs. The form stays until five seconds
    ''' after entry or until it is hidden. frmSelect then runs as the main form.
    ''' </summary>
    Public Sub main()
        'フォームを作成
        Dim dtLimit As Date = Date.Now.AddSeconds(5)
        Dim fmTitle As frmTitle
        ' Must come first: it creates ObjPublic and the paths every later step reads.
        InitApp_1st()

        '表示タイトルの表示
        fmTitle = New frmTitle()
        fmTitle.Show()

        ' Runs while the title form is visible. Its dialogs and the database connection use up
        ' part of the same five-second window, which was measured from the top of main.
        Call InitApp_2nd()

        ' Needs the ini in place, which the rebuild in InitApp_2nd may have just created, so it
        ' follows that call.
        Call GetSectionName()

        'フォームの表示(モーダレス)
        While Date.Now < dtLimit
            ' DoEvents lets the title form paint and react while the loop spins. Once the form is
            ' hidden, the wait ends early.
            Application.DoEvents()
            If fmTitle.Visible = False Then
                Exit While
            End If
        End While
        fmTitle.Close()
        fmTitle.Dispose()
        fmTitle = Nothing

        ' Application.Run returns only when frmSelect closes.
        Application.Run(frmSelect)
    End Sub
    ''' <summary>
    ''' Creates ObjPublic and derives every file path from the executable's folder. For example,
    ''' folder X gives X\db\Kakebo.ini, X\db\Kakebo.mdb and X\Icons\.
    ''' </summary>
    Private Sub InitApp_1st()
        'プロパティの初期化
        sNull = Chr(0) 'NULL文字(文字列定数)
        ObjPublic = New clsPublic
        ' App パス、ファイル名の初期設定
        ObjPublic.sAppPath = (My.Application.Info.DirectoryPath)
        ObjPublic.sInitFilePath = ObjPublic.sAppPath + "\db\Kakebo.ini"
        ObjPublic.sDBPath = ObjPublic.sAppPath + "\db\Kakebo.mdb"
        ObjPublic.sIconPath = ObjPublic.sAppPath + "\Icons\"
        'キーボードを使ったグラフ入力が出来るかどうかの情報取得
        ObjPublic.IsGraMode = GetGraFlagFromIni()
    End Sub
    ''' <summary>
    ''' If either the ini or the .mdb is missing, asks twice before rebuilding both. Answering No to
    ''' either question leaves the files as they are and goes on to the connect step.
    ''' </summary>
    Private Sub InitApp_2nd()

        '全テーブル情報の読込み
        If (Not System.IO.File.Exists(ObjPublic.sInitFilePath)) Or (Not System.IO.File.Exists(ObjPublic.sDBPath)) Then
            Dim ans As DialogResult
            ans = MessageBox.Show("データベースの情報を格納した情報ファイル、kakebo.ini が見つかりません。" & vbCrLf & "新規作成すると入力済みの全データが失われます。" & vbCrLf & vbCrLf & "データベースを作り直しますか？", "kakebo.ini/mdb が見つかりません。", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If ans = System.Windows.Forms.DialogResult.Yes Then

                ' Waits ten seconds, polling DoEvents every 100 ms, before the second confirmation
                ' appears.
                Dim dtLimit As Date = Date.Now.AddSeconds(10)
                While (dtLimit > Date.Now())
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(100)
                End While
                ans = MessageBox.Show("本当に全データを初期化して良いですか？" & vbCrLf & "全データが消えて困る場合は一度バックアップを取る事を" & vbCrLf & "強くお勧めします。", "全データの初期化", MessageBoxButtons.YesNoCancel, _
                          MessageBoxIcon.Warning)
                If ans = System.Windows.Forms.DialogResult.Yes Then
                    Dim bl As Boolean = PrepareDefaultMdbIni(True)
                    ' The success message shows only on True. On False, PrepareDefaultMdbIni has
                    ' already shown its own error.
                    If bl = True Then
                        MessageBox.Show("全データの初期化が終わりました。", "全データの初期化", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If
        End If

        Try
            ' A connect failure shows the message together with the path and ends the whole
            ' process with End, so nothing after this point runs without a connection.
            ObjDBAccess = New dbaccess.clsDBAccess()

            ObjDBAccess.Connect(ObjPublic.sDBPath)
        Catch exp As Exception

            MessageBox.Show(exp.Message & " sDBPath : " & ObjPublic.sDBPath)
            End
        End Try

        '旧バージョンの ini ファイルが存在するなら新しいフォーマットへ書き換える。
        Call UpdateInifromVB6()
    End Sub
    ''' <summary>
    ''' Rebuilds the ini and .mdb from MakeDefaultTblInf's definitions and keeps the old files as
    ''' *_bkup until both new ones exist. The steps are: rename the old ini, rename the old mdb,
    ''' write the new ini to *_newdbtmp, create the mdb under its final name, move the temporary ini
    ''' into place, then delete the backups. Returns True only when all steps succeed; on any
    ''' failure the originals are put back and False is returned. For example, Kakebo.ini becomes
    ''' Kakebo.ini_bkup while the new text goes to Kakebo.ini_newdbtmp.
    ''' </summary>
    Public Function PrepareDefaultMdbIni(ByVal blnOverwrite As Boolean, Optional ByVal objPubForNewDb As clsPublic = Nothing) As Boolean
        ' A caller can pass its own clsPublic to build files at that object's paths; otherwise the
        ' shared ObjPublic is used.
        If objPubForNewDb Is Nothing = True Then objPubForNewDb = ObjPublic
        Dim arTbls As ArrayList
        Dim blnRet As Boolean = False
        Dim strInifile As String = objPubForNewDb.sInitFilePath
        Dim strIniFile_Tmp As String = (strInifile & "_newdbtmp")
        Dim strIniFile_Bkup As String = (strInifile & "_bkup")
        Dim strDBFile As String = objPubForNewDb.sDBPath
        Dim strDBFile_Tmp As String = (strDBFile & "_newdbtmp")
        Dim strDBFile_Bkup As String = (strDBFile & "_bkup")
        Dim blnResult As Boolean

        If System.IO.File.Exists(strInifile) = True Then
            ' TryMove fails if the file is locked or the backup name is already taken. Nothing has
            ' been changed at that point, so the function just stops.
            blnResult = TryMove(strInifile, strIniFile_Bkup)
            If blnResult = False Then
                MessageBox.Show("エラー：作業前に非常復旧用に作成する元の" & strInifile & "のファイル名変更が出来ませんでした。" & vbCrLf & "他のプログラムが使用している可能性がありますので、そのプログラムを終了させて下さい。" & vbCrLf & "作業を中断します。", "初期化エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return blnRet
            End If
        Else
            ' Nothing here tells the restore steps below that there was no original file to put
            ' back.
            strIniFile_Bkup = Nothing
        End If

        If File.Exists(strDBFile) Then
            blnResult = (TryMove(strDBFile, strDBFile_Bkup))
            If blnResult = False Then
                MessageBox.Show("エラー：作業前に非常復旧用に作成する元の" & strDBFile & "のファイル名変更が出来ませんでした。" & vbCrLf & "他のプログラムが使用している可能性がありますので、そのプログラムを終了させて下さい。" & vbCrLf & "作業を中断します。", "初期化エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' The ini has already been renamed, so it is moved back before giving up.
                If strIniFile_Bkup Is Nothing = False Then
                    Call TryMove(strIniFile_Bkup, strInifile)
                End If
                Return blnRet
            End If
        Else
            strDBFile_Bkup = Nothing
        End If

        'デフォルトの  mdb、 ini 生成の押し台のデーター作成
        arTbls = Nothing
        ' arTbls is filled by reference, with its placeholder at index 0 and one clsTableInf per
        ' table after it.
        Call MakeDefaultTblInf(arTbls)

        ' ini ファイル作成
        'ini作成用に一旦ファイル名書き換え
        Call modKakei.TryKill(strIniFile_Tmp)
        blnResult = CreateDefIni(arTbls, strIniFile_Tmp)

        If blnResult = False Then
            MessageBox.Show("エラー：新しい ini ファイルを作成するための一時ファイル" & strIniFile_Tmp & "を作成できませんでした。処理を中断します。", "ini 作成エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo TerminateByError
        End If

        'Mdb 作成
        blnResult = CreateDefaultMdb(strDBFile, arTbls)
        If blnResult = False Then GoTo TerminateByError_Mdb

        ' ini 、mdb　一時ファイルを元に戻す。
        blnResult = TryMove(strIniFile_Tmp, strInifile)
        If blnResult = False Then GoTo TerminateByError_Mdb
        If strIniFile_Tmp Is Nothing = False Then Call modKakei.TryKill(strIniFile_Bkup)
        If strDBFile_Tmp Is Nothing = False Then Call modKakei.TryKill(strDBFile_Bkup)

        blnRet = True
        GoTo TerminateNormaly

' The new .mdb is deleted first because the move that restores the backup cannot overwrite an
' existing file.
TerminateByError_Mdb:
        Call modKakei.TryKill(strDBFile)
' Also reached by falling through from the label above. Removes the temporary ini, restores
' whichever originals existed and empties the table list.
TerminateByError:
        Call modKakei.TryKill(strIniFile_Tmp)
        If strIniFile_Bkup Is Nothing = False Then Call TryMove(strIniFile_Bkup, strInifile)
        If strDBFile_Bkup Is Nothing = False Then Call TryMove(strDBFile_Bkup, strDBFile)
        Call ReleasearTblInfs(arTbls)
        arTbls = Nothing

TerminateNormaly:
        Return blnRet
    End Function
    ''' <summary>
    ''' Builds the default table list in arTbls: slot 0 holds Nothing so tables start at 1, then
    ''' buy_tbl, then six lookup tables. buy_tbl keeps integer keys in its lookup columns. Each
    ''' lookup column's sFrTableName, sFrTableKey and sFrTableField name a table and that table's
    ''' key and name columns defined further down, so renaming one side means renaming the other.
    ''' Columns that refer to nothing put strINI_KEYS(28) in all three fields, which IsHaveFrKey
    ''' reads as no reference.
    ''' </summary>
    Public Sub MakeDefaultTblInf(ByRef arTbls As ArrayList)
        'デフォルトの  mdb、 ini 生成の押し台のデーター作成
        arTbls = Nothing

        Dim strNoOwnerTableName As String = strINI_KEYS(28)
        Dim tblInf As clsPublic.clsTableInf

        arTbls = New ArrayList
        ' Placeholder at index 0. CreateDefIni starts at 1 to pass over it, and ReleasearTblInfs
        ' removes it by position.
        arTbls.Add(Nothing)

        '購入テーブル
        tblInf = New clsPublic.clsTableInf
        With tblInf
            .strName = "buy_tbl"
            .strNameJP = "購入テーブル"
            .nOldTblNo = -1
            .blnDeleted = False
            .picTbl = Nothing
            ' Bound 12 gives 13 elements: InitCol0 prepares element 0, and columns 1 to 12 are
            ' filled below.
            .typCols = New typRecordDataType(12) {}
            .InitCol0()

            ' Primary key of buy_tbl. Numeric columns carry -1 as their text length.
            With .typCols(1)
                .blnDeleted = False
                .nOldColNum = -1
                .sFieldName = "buy_no"
                .sJPName = "購入番号"
                .ipointx = 0
                .sFrTableName = strNoOwnerTableName
                .sFrTableField = strNoOwnerTableName
                .sFrTableKey = strNoOwnerTableName
                .eFrColDataType = 0
                .Visible = True
                .CellWidth = 100
                .eDataType = modProfile.enmDataType.eInteger
                .blInputPlus = False        '    Boolean
                .blMainKey = True        '    Boolean
                .blNullPermmit = False        '    Boolean
                .blUnique = True        '    Boolean
                .iChkInputTxtLen = -1        '    Integer
            End With

            With .typCols(2)
                .blnDeleted = False
                .nOldColNum = -1
                .sFieldName = "buy_year"
                .sJPName = "年"
                .ipointx = 1
                .sFrTableName = strNoOwnerTableName
                .sFrTableField = strNoOwnerTableName
                .sFrTableKey = strNoOwnerTableName
                .eFrColDataType = 0
                .Visible = True
                .CellWidth = 35
                ' The year is stored as text with a length of 10, unlike month and day, which use
                ' the integer date-part types.
                .eDataType = modProfile.enmDataType.eText_IMENG
                .blInputPlus = True        '    Boolean
                .blMainKey = False        '    Boolean
                .blNullPermmit = False        '    Boolean
                .blUnique = False        '    Boolean
                .iChkInputTxtLen = 10        '    Integer
            End With

            With .typCols(3)
                .blnDeleted = False
                .nOldColNum = -1
                .sFieldName = "buy_month"
                .sJPName = "月"
                .ipointx = 2
                .sFrTableName = strNoOwnerTableName
                .sFrTableField = strNoOwnerTableName
                .sFrTableKey = strNoOwnerTableName
                .eFrColDataType = 0
                .Visible = True
                .CellWidth = 40
                .eDataType = modProfile.enmDataType.eInt_MON
                .blInputPlus = False
                .blMainKey = False
                .blNullPermmit = False
                .blUnique = False
                .iChkInputTxtLen = -1
            End With

            With .typCols(4)
                .blnDeleted = False
                .nOldColNum = -1
                .sFieldName = "buy_day"
                .sJPName = "日"
                .ipointx = 3
                .sFrTableName = strNoOwnerTableName
                .sFrTableField = strNoOwnerTableName
                .sFrTableKey = strNoOwnerTableName
                .eFrColDataType = 0
                .Visible = True
                .CellWidth = 38
                .eDataType = modProfile.enmDataType.eInt_DAY
                .blInputPlus = False        '    Boolean
                .blMainKey = False        '    Boolean
                .blNullPermmit = True        '    Boolean
                .blUnique = False        '    Boolean
                .iChkInputTxtLen = -1        '    Integer
            End With

            With .typCols(5)
                .blnDeleted = False
                .nOldColNum = -1
                .sFieldName = "buy_bunruino"
                .sJPName = "分類"

                .ipointx = 4
                .sFrTableName = "bunr_tbl"
                .sFrTableField = "bunr_namae"
                .sFrTableKey = "bunr_no"
                ' Lookup column: the row keeps an integer bunr_no value, while eFrColDataType
                ' describes the bunr_namae text that GetSubSql selects for it.
                .eFrColDataType = enmDataType.eText
                .Visible = True
                .CellWidth = 132
                .eDataType = enmDataType.eInteger
                .blInputPlus = True
                .blMainKey = False
                .blNullPermmit = True
                .blUnique = False
                .iChkInputTxtLen = 30
            End With

            With .typCols(6)
                .blnDeleted = False
                .nOldColNum = -1
                .sFieldName = "buy_naiyouno"
                .sJPName = "内容"
                .ipointx = 5
                .sFrTableName = "shina_tbl"
                .sFrTableField = "shina_name"
                .sFrTableKey = "shina_no"
                .eFrColDataType = enmDataType.eText
                .Visible = True
                .CellWidth = 153
                .eDataType = modProfile.enmDataType.eInteger
                .blInputPlus = True
                .blMainKey = False
                .blNullPermmit = False
                .blUnique = False
                .iChkInputTxtLen = 140
            End With

            With .typCols(7)
                .blnDeleted = False
                .nOldColNum = -1
                .sFieldName = "buy_kinaaku"
                .sJPName = "購入金額"
                .ipointx = 6
                .sFrTableName = strNoOwnerTableName
                .sFrTableField = strNoOwnerTableName
                .sFrTableKey = strNoOwnerTableName
                .eFrColDataType = 0
                .Visible = True
                .CellWidth = 100
                .eDataType = modProfile.enmDataType.eInteger
                .blInputPlus = False
                .blMainKey = False
                .blNullPermmit = False
                .blUnique = False
                .iChkInputTxtLen = -1
            End With

            With .typCols(8)
                .blnDeleted = False
                .nOldColNum = -1
                .sFieldName = "buy_shiyousyano"
                .sJPName = "買った人"
                ' Columns 8 and 9 have ipointx 8 and 7, so position order differs from array order
                ' here.
                .ipointx = 8
                .sFrTableName = "hito_tbl"
                .sFrTableField = "hito_name"
                .sFrTableKey = "hito_no"
                .eFrColDataType = enmDataType.eText
                .Visible = True
                .CellWidth = 181
                .eDataType = modProfile.enmDataType.eInteger
                .blInputPlus = True
                .blMainKey = False
                .blNullPermmit = False
                .blUnique = False
                .iChkInputTxtLen = 30
            End With

            With .typCols(9)
                .blnDeleted = False
                .nOldColNum = -1
                .sFieldName = "buy_bashono"
                .sJPName = "購入場所"
                .ipointx = 7
                .sFrTableName = "mise_tbl"
                .sFrTableField = "mise_namae"
                .sFrTableKey = "mise_no"
                .eFrColDataType = enmDataType.eText
                .Visible = True
                .CellWidth = 181
                .eDataType = modProfile.enmDataType.eInteger
                .blInputPlus = True
                .blMainKey = False
                .blNullPermmit = True
                .blUnique = False
                .iChkInputTxtLen = 50
            End With

            With .typCols(10)
                .blnDeleted = False
                .nOldColNum = -1
                .sFieldName = "buy_house"
                .sJPName = "購入した家"
                .ipointx = 9
                .sFrTableName = "house_tbl"
                .sFrTableField = "house_namae"
                .sFrTableKey = "house_no"
                .eFrColDataType = enmDataType.eText
                .Visible = True
                .CellWidth = 100
                .eDataType = modProfile.enmDataType.eInteger
                .blInputPlus = True
                .blMainKey = False
                .blNullPermmit = True
                .blUnique = False
                .iChkInputTxtLen = 15
            End With

            With .typCols(11)
                .blnDeleted = False
                .nOldColNum = -1
                .sFieldName = "buy_biko"
                .sJPName = "備考"
                .ipointx = 10
                .sFrTableName = "biko_tbl"
                .sFrTableField = "biko_naiyo"
                .sFrTableKey = "biko_no"
                .eFrColDataType = enmDataType.eText
                .Visible = True
                .CellWidth = 240
                .eDataType = modProfile.enmDataType.eInteger
                .blInputPlus = True
                .blMainKey = False
                .blNullPermmit = True
                .blUnique = False
                .iChkInputTxtLen = 100
            End With

            With .typCols(12)
                .blnDeleted = False
                .nOldColNum = -1
                .sFieldName = "buy_time"
                .sJPName = "購入時間"
                .ipointx = 11
                .sFrTableName = strNoOwnerTableName
                .sFrTableField = strNoOwnerTableName
                .sFrTableKey = strNoOwnerTableName
                .eFrColDataType = 0
                .Visible = True
                .CellWidth = 80
                .eDataType = modProfile.enmDataType.eInteger
                .blInputPlus = False
                .blMainKey = False
                .blNullPermmit = True
                .blUnique = False
                .iChkInputTxtLen = -1
            End With
        End With
        arTbls.Add(tblInf)

        '分類　テーブル
        tblInf = New clsPublic.clsTableInf
        With tblInf
            .strName = "bunr_tbl"
            .strNameJP = "分類テーブル"
            .nOldTblNo = -1
            .blnDeleted = False
            .picTbl = Nothing
            ' Each lookup table has the same shape: column 1 is a unique integer primary key, and
            ' column 2 is the name that buy_tbl's lookup column selects.
            .typCols = New typRecordDataType(2) {}
            .InitCol0()

            ' 分類番号
            With .typCols(1)

                .blnDeleted = False
                .nOldColNum = -1
                .sFieldName = "bunr_no"
                .sJPName = "参照される際の番号"
                .ipointx = 0
                .sFrTableName = strNoOwnerTableName
                .sFrTableField = strNoOwnerTableName
                .sFrTableKey = strNoOwnerTableName
                .eFrColDataType = 0
                .Visible = True
                .CellWidth = 100
                .eDataType = modProfile.enmDataType.eInteger
                .blInputPlus = False
                .blMainKey = True
                .blNullPermmit = False
                .blUnique = True
                .iChkInputTxtLen = -1
            End With

            ' 分類名称
            With .typCols(2)

                .blnDeleted = False
                .nOldColNum = -1
                .sFieldName = "bunr_namae"
                .sJPName = "分類名称"
                .ipointx = 1
                .sFrTableName = strNoOwnerTableName
                .sFrTableField = strNoOwnerTableName
                .sFrTableKey = strNoOwnerTableName
                .eFrColDataType = 0
                .Visible = True
                .CellWidth = 100
                .eDataType = modProfile.enmDataType.eText
                .blInputPlus = True
                .blMainKey = False
                .blNullPermmit = False
                .blUnique = True
                .iChkInputTxtLen = 30
            End With
        End With
        arTbls.Add(tblInf)

        '商品名テーブル
        tblInf = New clsPublic.clsTableInf
        With tblInf
            .strName = "shina_tbl"
            .strNameJP = "商品内容テーブル"
            .nOldTblNo = -1
            .blnDeleted = False
            .picTbl = Nothing
            .typCols = New typRecordDataType(2) {}
            .InitCol0()
            With .typCols(1)
                .blnDeleted = False
                .nOldColNum = -1
                .sFieldName = "shina_no"
                .sJPName = "参照される際の番号"
                .ipointx = 0
                .sFrTableName = strNoOwnerTableName
                .sFrTableField = strNoOwnerTableName
                .sFrTableKey = strNoOwnerTableName
                .eFrColDataType = 0
                .Visible = True
                .CellWidth = 177
                .eDataType = modProfile.enmDataType.eInteger
                .blInputPlus = False
                .blMainKey = True
                .blNullPermmit = False
                .blUnique = True
                .iChkInputTxtLen = -1
            End With
            With .typCols(2)
                .blnDeleted = False
                .nOldColNum = -1
                .sFieldName = "shina_name"
                .sJPName = "商品名"
                .ipointx = 1
                .sFrTableName = strNoOwnerTableName
                .sFrTableField = strNoOwnerTableName
                .sFrTableKey = strNoOwnerTableName
                .eFrColDataType = 0
                .Visible = True
                .CellWidth = 327
                .eDataType = modProfile.enmDataType.eText
                .blInputPlus = True
                .blMainKey = False
                .blNullPermmit = False
                .blUnique = False
                .iChkInputTxtLen = 140
            End With
        End With
        arTbls.Add(tblInf)

        'お買い物をする人テーブル
        tblInf = New clsPublic.clsTableInf
        With tblInf
            .strName = "hito_tbl"
            .strNameJP = "購入者テーブル"
            .nOldTblNo = -1
            .blnDeleted = False
            .picTbl = Nothing
            .typCols = New typRecordDataType(2) {}
            .InitCol0()
            With .typCols(1)
                .blnDeleted = False
                .nOldColNum = -1
                .sFieldName = "hito_no"
                .sJPName = "参照される際の番号"
                .ipointx = 0
                .sFrTableName = strNoOwnerTableName
                .sFrTableField = strNoOwnerTableName
                .sFrTableKey = strNoOwnerTableName
                .eFrColDataType = 0
                .Visible = True
                .CellWidth = 100
                .eDataType = modProfile.enmDataType.eInteger
                .blInputPlus = False
                .blMainKey = True
                .blNullPermmit = False
                .blUnique = True
                .iChkInputTxtLen = -1
            End With
            With .typCols(2)
                .blnDeleted = False
                .nOldColNum = -1
                .sFieldName = "hito_name"
                .sJPName = "購入者の名前"
                .ipointx = 1
                .sFrTableName = strNoOwnerTableName
                .sFrTableField = strNoOwnerTableName
                .sFrTableKey = strNoOwnerTableName
                .eFrColDataType = 0
                .Visible = True
                .CellWidth = 100
                .eDataType = modProfile.enmDataType.eText
                .blInputPlus = True
                .blMainKey = False
                .blNullPermmit = False
                .blUnique = False
                .iChkInputTxtLen = 30
            End With
        End With
        arTbls.Add(tblInf)

        '店名 テーブル
        tblInf = New clsPublic.clsTableInf
        With tblInf
            .strName = "mise_tbl"
            .strNameJP = "店名テーブル"
            .nOldTblNo = -1
            .blnDeleted = False
            .picTbl = Nothing
            ' mise_tbl is the only lookup table with a third column, an optional location text.
            .typCols = New typRecordDataType(3) {}
            .InitCol0()
            With .typCols(1)
                .blnDeleted = False
                .nOldColNum = -1
                .sFieldName = "mise_no"
                .sJPName = "参照される際の番号"
                .ipointx = 0
                .sFrTableName = strNoOwnerTableName
                .sFrTableField = strNoOwnerTableName
                .sFrTableKey = strNoOwnerTableName
                .eFrColDataType = 0
                .Visible = True
                .CellWidth = 100
                .eDataType = modProfile.enmDataType.eInteger
                .blInputPlus = False
                .blMainKey = True
                .blNullPermmit = False
                .blUnique = True
                .iChkInputTxtLen = -1
            End With
            With .typCols(2)
                .blnDeleted = False
                .nOldColNum = -1
                .sFieldName = "mise_namae"
                .sJPName = "店名"
                .ipointx = 1
                .sFrTableName = strNoOwnerTableName
                .sFrTableField = strNoOwnerTableName
                .sFrTableKey = strNoOwnerTableName
                .eFrColDataType = 0
                .Visible = True
                .CellWidth = 264
                .eDataType = modProfile.enmDataType.eText
                .blInputPlus = True
                .blMainKey = False
                .blNullPermmit = False
                .blUnique = False
                .iChkInputTxtLen = 30
            End With
            With .typCols(3)
                .blnDeleted = False
                .nOldColNum = -1
                .sFieldName = "mise_basyo"
                .sJPName = "店の場所"
                .ipointx = 2
                .sFrTableName = strNoOwnerTableName
                .sFrTableField = strNoOwnerTableName
                .sFrTableKey = strNoOwnerTableName
                .eFrColDataType = 0
                .Visible = True
                .CellWidth = 100
                .eDataType = modProfile.enmDataType.eText
                .blInputPlus = True
                .blMainKey = False
                .blNullPermmit = True
                .blUnique = False
                .iChkInputTxtLen = 50
            End With
        End With
        arTbls.Add(tblInf)

        '備考　テーブル
        tblInf = New clsPublic.clsTableInf
        With tblInf
            .strName = "biko_tbl"
            .strNameJP = "備考テーブル"
            .nOldTblNo = -1
            .blnDeleted = False
            .picTbl = Nothing
            .typCols = New typRecordDataType(2) {}
            .InitCol0()
            With .typCols(1)
                .blnDeleted = False
                .nOldColNum = -1
                .sFieldName = "biko_no"
                .sJPName = "備考番号"
                .ipointx = 0
                .sFrTableName = strNoOwnerTableName
                .sFrTableField = strNoOwnerTableName
                .sFrTableKey = strNoOwnerTableName
                .eFrColDataType = 0
                .Visible = True
                .CellWidth = 100
                .eDataType = modProfile.enmDataType.eInteger
                .blInputPlus = False
                .blMainKey = True
                .blNullPermmit = False
                .blUnique = True
                .iChkInputTxtLen = -1
            End With
            With .typCols(2)
                .blnDeleted = False
                .nOldColNum = -1
                .sFieldName = "biko_naiyo"
                .sJPName = "内容"
                .ipointx = 1
                .sFrTableName = strNoOwnerTableName
                .sFrTableField = strNoOwnerTableName
                .sFrTableKey = strNoOwnerTableName
                .eFrColDataType = 0
                .Visible = True
                .CellWidth = 200
                .eDataType = modProfile.enmDataType.eText
                .blInputPlus = False
                .blMainKey = False
                .blNullPermmit = True
                .blUnique = False
                .iChkInputTxtLen = 100
            End With
        End With
        arTbls.Add(tblInf)

        '家　テーブル
        tblInf = New clsPublic.clsTableInf
        With tblInf
            .strName = "house_tbl"
            .strNameJP = "家テーブル"
            .nOldTblNo = -1
            .blnDeleted = False
            .picTbl = Nothing
            .typCols = New typRecordDataType(2) {}
            .InitCol0()
            With .typCols(1)
                .blnDeleted = False
                .nOldColNum = -1
                .sFieldName = "house_no"
                .sJPName = "家番号"
                .ipointx = 0
                .sFrTableName = strNoOwnerTableName
                .sFrTableField = strNoOwnerTableName
                .sFrTableKey = strNoOwnerTableName
                .eFrColDataType = 0
                .Visible = True
                .CellWidth = 100
                .eDataType = modProfile.enmDataType.eInteger
                .blInputPlus = False
                .blMainKey = True
                .blNullPermmit = False
                .blUnique = True
                .iChkInputTxtLen = -1
            End With
            With .typCols(2)
                .blnDeleted = False
                .nOldColNum = -1
                .sFieldName = "house_namae"
                .sJPName = "家の名前"
                .ipointx = 1
                .sFrTableName = strNoOwnerTableName
                .sFrTableField = strNoOwnerTableName
                .sFrTableKey = strNoOwnerTableName
                .eFrColDataType = 0
                .Visible = True
                .CellWidth = 150
                .eDataType = modProfile.enmDataType.eText
                .blInputPlus = False
                .blMainKey = False
                .blNullPermmit = True
                .blUnique = False
                .iChkInputTxtLen = 15
            End With
        End With
        arTbls.Add(tblInf)
    End Sub
    ''' <summary>
    ''' Writes the ini as Shift-JIS. First comes the strINI_KEYS(0) section with keys strINI_KEYS(1)
    ''' and strINI_KEYS(7). Next is an empty strINI_KEYS(8) section that SaveIni_TblPos fills later.
    ''' Then each table not flagged deleted gets a section with its quoted Japanese name and
    ''' WriteTblInf's column keys. Returns False only when the file cannot be created;
    ''' FileMode.Create replaces any file already at that name.
    ''' </summary>
    Public Function CreateDefIni(ByVal arTbls As ArrayList, ByVal strIniFileName As String) As Boolean
        Dim blnRet As Boolean = False
        Dim swOut As StreamWriter
        Dim nIndex As Integer
        Dim strSect As String
        Dim strLine As String
        Dim strch As String
        Dim fsOut As FileStream
        Dim tblInf As clsPublic.clsTableInf
        Dim strIniPath As String

        '出力ファイルの設定
        strIniPath = strIniFileName
        fsOut = Nothing
        swOut = Nothing
        Try
            fsOut = New FileStream(strIniPath, FileMode.Create)
            ' Uses the same encoding that UpdateInifromVB6 and SavColWidth read and write, so
            ' later rewrites keep the Japanese names intact.
            swOut = New StreamWriter(fsOut, System.Text.Encoding.GetEncoding("SJIS"))
        Catch exp As Exception
            exp = Nothing
            GoTo Err_Handler
        End Try

        'ファイルの流し込み

        strSect = "[" & strINI_KEYS(0) & "]"
        swOut.WriteLine(strSect)

        ' This value is what UpdateInifromVB6 reads back through ObjPublic.SetDBVer to decide
        ' whether the file needs converting.
        strLine = strINI_KEYS(1) & "=" & strINI_KEYS(4)
        swOut.WriteLine(strLine)

        strLine = strINI_KEYS(7) & "=" & GetBoolStr(True)
        swOut.WriteLine(strLine)

        swOut.WriteLine("")
        swOut.WriteLine("")
        swOut.WriteLine("")

        strSect = "[" & strINI_KEYS(8) & "]"
        swOut.WriteLine(strSect)
        swOut.WriteLine("")
        swOut.WriteLine("")
        swOut.WriteLine("")

        ' Starts at 1 to skip the Nothing placeholder at index 0.
        For nIndex = 1 To arTbls.Count - 1
            tblInf = clsPublic.clsTableInf.GetTblInf(arTbls, nIndex)
            If tblInf.blnDeleted = True Then GoTo NextTable

            ' テーブル名
            strSect = "[" & tblInf.strName & "]"
            swOut.WriteLine(strSect)

            strLine = strINI_KEYS(9)
            ' GetPrivateProfileString drops enclosing double quotes when reading, so readers such
            ' as GetTableJPName get the bare name.
            strch = "=" & """" & tblInf.strNameJP & """"
            swOut.WriteLine(strLine & strch)

            swOut.WriteLine("")
            swOut.WriteLine("")
            ' カラムパラメーター

            WriteTblInf(swOut, tblInf.typCols)

            swOut.WriteLine("")
            swOut.WriteLine("")
            swOut.WriteLine("")
            swOut.WriteLine("")

NextTable:
        Next

        ' Closing swOut also closes fsOut underneath it; closing fsOut again below has no further
        ' effect.
        swOut.Close()
        swOut.Dispose()
        swOut = Nothing
        If (fsOut Is Nothing = False) Then
            fsOut.Close()
            fsOut.Dispose()
            fsOut = Nothing
        End If

        blnRet = True
        CreateDefIni = blnRet
        Exit Function

Err_Handler:
        ' Reached only when opening failed, so at most fsOut can be open here.
        If (fsOut Is Nothing = False) Then
            fsOut.Close()
            fsOut.Dispose()
            fsOut = Nothing
        End If
        If swOut Is Nothing = False Then
            swOut.Close()
            swOut.Dispose()
            swOut = Nothing
        End If

        CreateDefIni = blnRet

    End Function
    ''' <summary>
    ''' Writes 15 quoted keys per column. It skips index 0 and columns flagged blnDeleted, and
    ''' numbers the written columns consecutively from 01. Each key is strINI_KEYS(11), the padded
    ''' number and the strINI_KEYS entry for the matching enmINI member. GetColsNumFromIni stops
    ''' counting at the first missing number, so this renumbering keeps the written columns free of
    ''' gaps.
    ''' </summary>
    Public Sub WriteTblInf(ByVal swOut As StreamWriter, ByVal typCols() As typRecordDataType)
        Dim nColNum As Integer
        Dim nCol As Integer
        Dim nNameIndx As Integer
        Dim strLine As String
        Dim strch As String
        Dim strColNum As String
        Dim iIndex As modProfile.enmINI

        ' Length 1 means only the reserved element 0 exists, so nothing is written.
        If (typCols.Length = 1) Then GoTo NoCol

        nColNum = 1

        'カラムパラメーター
        For nCol = 1 To (typCols.Length - 1)


            ' A deleted column does not advance nColNum: with column 2 deleted, column 3 is
            ' written as 02.
            If typCols(nCol).blnDeleted = True Then GoTo NextCol


            strColNum = nColNum
            ' Pads to two digits: 1 becomes 01 and 12 stays 12, while 100 and above come out with
            ' three digits.
            If Len(strColNum) = 1 Then
                strColNum = "0" & strColNum
            End If
            ' Each of the 15 steps maps to one field in the Select. Adding a field means raising
            ' this bound and adding a Case.
            For nNameIndx = 0 To 14
                strLine = strINI_KEYS(11) & strColNum
                strch = ""
                Select Case nNameIndx
                    Case 0
                        iIndex = modProfile.enmINI.KEY_FIELDNAME
                        strch = typCols(nCol).sFieldName

                    Case 1
                        iIndex = modProfile.enmINI.KEY_JPNAME
                        strch = typCols(nCol).sJPName

                    Case 2
                        iIndex = enmINI.KEY_IPOINTX
                        strch = typCols(nCol).ipointx.ToString()

                    Case 3
                        iIndex = enmINI.KEY_FRTBLNAME
                        strch = typCols(nCol).sFrTableName

                    Case 4
                        iIndex = enmINI.KEY_FRCOLNAME
                        strch = typCols(nCol).sFrTableField

                    Case 5
                        iIndex = enmINI.KEY_FRCOLKEY
                        strch = typCols(nCol).sFrTableKey

                    Case 6
                        iIndex = enmINI.KEY_FRCOLNAME_DATATYPE
                        ' Data types are written as text from strINI_KEYTYPE_DATATYPES and read
                        ' back through GetDataNumFromStr.
                        strch = GetDataStrFromEnm(typCols(nCol).eFrColDataType)

                    Case 7
                        iIndex = enmINI.KEY_VISIBLE
                        strch = WriteTblInf_GetBoolStr(typCols(nCol).Visible)

                    Case 8
                        iIndex = enmINI.KEY_COL_WIDTH
                        strch = typCols(nCol).CellWidth.ToString()

                    Case 9
                        iIndex = enmINI.KEY_DATATYPE
                        strch = GetDataStrFromEnm(typCols(nCol).eDataType)

                    Case 10
                        iIndex = enmINI.KEY_INPUTPLUS
                        strch = WriteTblInf_GetBoolStr(typCols(nCol).blInputPlus)


                    Case 11
                        iIndex = enmINI.KEY_MAINKEY
                        strch = WriteTblInf_GetBoolStr(typCols(nCol).blMainKey)


                    Case 12
                        iIndex = enmINI.KEY_NULLPERMIT
                        strch = WriteTblInf_GetBoolStr(typCols(nCol).blNullPermmit)

                    Case 13
                        iIndex = enmINI.KEY_UNIQUE
                        strch = WriteTblInf_GetBoolStr(typCols(nCol).blUnique)

                    Case 14
                        iIndex = enmINI.KEY_TEXTLENGTH
                        strch = typCols(nCol).iChkInputTxtLen.ToString()

                End Select

                ' strINI_KEYS is indexed by the enmINI value, so the enum members have to line up
                ' with the key table. The value is always wrapped in double quotes, which the API
                ' strips on read.
                strLine = strLine & strINI_KEYS(iIndex) & "="
                strch = """" & strch & """"
                swOut.WriteLine(strLine & strch)
            Next nNameIndx
            nColNum = nColNum + 1
            swOut.WriteLine("")
            swOut.WriteLine("")
            swOut.WriteLine("")
NextCol:
        Next nCol
NoCol:
    End Sub
    ''' <summary>
    ''' Booleans are written as "1" or "0", and GetRecord treats only "1" as True.
    ''' </summary>
    Private Function WriteTblInf_GetBoolStr(ByVal blnData As Boolean) As String
        If blnData = True Then
            Return "1"
        Else
            Return "0"
        End If
    End Function
    ''' <summary>
    ''' Converts an ini in the older layout, in place. It reads the version value and returns at
    ''' once for DBVER_2008 and DBVER_2008_VER2X. Otherwise it copies every line to *_tmp, rewriting
    ''' old column lines into the strINI_KEYS(21) form with the value divided by 10, and inserting a
    ''' strINI_KEYS(1)=strINI_KEYS(3) line right after the strINI_KEYS(0) header. The original is
    ''' then renamed to *_VB6 and replaced by the copy. Returns True only after the loop has
    ''' finished; the early return and open failures leave False.
    ''' </summary>
    Private Function UpdateInifromVB6() As Boolean

        Dim blnTblSectonJustRead As Boolean
        Dim blnIsColDefLine As Boolean
        Dim bln30E_Chenged As Boolean
        Dim nResult As Integer
        Dim srIn As StreamReader = Nothing
        Dim sTblName As String = New String(ControlChars.NullChar, 255)
        Dim lngResult As Long
        Dim lngValue As Long
        Dim sTextProced As String
        Dim sSourceFileCurLinePart As String
        Dim nEqPIndex As Integer
        Dim nValue As Integer
        Dim nTestChar As Integer
        Dim sColNum As String
        Dim sTextTest As String
        Dim sDestCurLine As String
        Dim sVBOldFilePath As String
        Dim swOut As StreamWriter = Nothing

        ' Reads into a null-filled buffer but offers the API only 50 of its 255 characters. The
        ' text is then cut at the first null.
        nResult = Win32Wrap.GetPrivateProfileString(strINI_KEYS(0), strINI_KEYS(1), "none", _
                                      sTblName, 50, ObjPublic.sInitFilePath)
        nValue = InStr(sTblName, vbNullChar)

        If nValue > 0 Then
            sTextTest = sTblName.Substring(0, nValue - 1)
        Else
            sTextTest = sTblName
        End If

        ' SetDBVer turns the text into ObjPublic.DBVer, which the checks below and later code
        ' read.
        Call ObjPublic.SetDBVer(sTextTest)
        If ObjPublic.DBVer = clsPublic.enmDBVer.DBVER_2008 Then
            GoTo return_normaly
        ElseIf ObjPublic.DBVer = clsPublic.enmDBVer.DBVER_2008_VER2X Then
            GoTo return_normaly
        End If

        UpdateInifromVB6 = False

        sVBOldFilePath = ObjPublic.sInitFilePath & "_tmp"

        ' The file is Shift-JIS, as CreateDefIni writes it (FileOpen reads and writes UTF-8 under Mono).
        ' If the settings file cannot be opened, the function returns False and nothing is
        ' changed.
        On Error GoTo return_normaly
        srIn = New StreamReader(ObjPublic.sInitFilePath, System.Text.Encoding.GetEncoding("SJIS"))
        On Error Resume Next
        ' A leftover *_tmp from an earlier run is removed; any error here is ignored under Resume
        ' Next.
        If File.Exists(sVBOldFilePath) Then Kill(sVBOldFilePath)
        On Error GoTo Err_Handler_1
        swOut = New StreamWriter(sVBOldFilePath, False, System.Text.Encoding.GetEncoding("SJIS"))
        On Error GoTo 0

        Dim strTestCurLine As String

        Dim strSectionLine As String = "[" & strINI_KEYS(0) & "]"
        ' A column line is matched as strINI_KEYS(11), then a number, then strINI_KEYS(12)
        ' followed by "=".
        Dim sTestDBver30D As String = strINI_KEYS(11)
        Dim sTestDBver As String = strINI_KEYS(12) & "="
        blnTblSectonJustRead = False

        While srIn.Peek() >= 0
            sSourceFileCurLinePart = srIn.ReadLine()

            ' 行末の CR 削除
            strTestCurLine = (sSourceFileCurLinePart).Trim(ControlChars.Cr)

            ' The header is compared after the trailing CR is trimmed. The flag is cleared at the
            ' end of every pass, so only the header line itself is followed by the inserted
            ' version line.
            If (strTestCurLine) = strSectionLine Then
                blnTblSectonJustRead = True
            End If

            bln30E_Chenged = False
            blnIsColDefLine = False

            '試し切り
            If strTestCurLine.Length > (sTestDBver30D.Length + sTestDBver.Length) Then

                '切りの長さ延長
                If (strTestCurLine).Substring(0, sTestDBver30D.Length) = (sTestDBver30D) Then blnIsColDefLine = True

                'バージョンキープ
                If (blnIsColDefLine = True) Then
                    ' The text between the prefix and this key must parse as an integer. That
                    ' integer becomes nTestChar, the column number used in the rewritten key.
                    nEqPIndex = strTestCurLine.IndexOf(sTestDBver)
                    If (nEqPIndex >= sTestDBver30D.Length) Then
                        sTextProced = (strTestCurLine).Substring((sTestDBver30D.Length), (nEqPIndex - (sTestDBver30D.Length)))
                        blnIsColDefLine = Int32.TryParse(sTextProced, nTestChar)

                    Else
                        blnIsColDefLine = False
                    End If
                End If

                If blnIsColDefLine = True Then

                    lngValue = -1
                    lngResult = -1
                    ' Searches from the "=" that ends sTestDBver for the =" pair that opens the
                    ' value, then for the closing quote after it.
                    lngValue = (strTestCurLine).IndexOf("=" & """", (nEqPIndex + (sTestDBver.Length)) - 1)

                    'もしあれば

                    If lngValue >= 0 Then
                        lngResult = ((strTestCurLine).IndexOf("""", CInt(lngValue + 2)))
                    End If

                    'ダメなら
                    If lngResult < 0 Then
                        blnIsColDefLine = False
                    Else
                        '中身プロトタイピング
                        blnIsColDefLine = (Int64.TryParse(((strTestCurLine).Substring(lngValue + 2, lngResult - lngValue - 2)), lngValue))
                        If blnIsColDefLine = False Then
                            lngValue = 100
                            blnIsColDefLine = True
                        End If

                    End If
                End If

                If blnIsColDefLine = True Then
                    sColNum = nTestChar.ToString()
                    If (sColNum.Length()) < 2 Then sColNum = "0" & sColNum

                    ' Example: a line for column 3 with value "250" becomes strINI_KEYS(11) & "03"
                    ' & strINI_KEYS(21) & "=" & quoted 25; a non-numeric value becomes 10. The
                    ' division yields a Double, which is rounded back into the Long.
                    lngValue = lngValue / 10

                    sDestCurLine = sTestDBver30D & sColNum & strINI_KEYS(21) & "=""" & lngValue.ToString() & """"

                    swOut.WriteLine(sDestCurLine)
                    bln30E_Chenged = True
                End If

            End If

            If (bln30E_Chenged = False) Then

                ' Lines that did not match are copied unchanged, CR and all, so comments, sections
                ' and other keys survive.
                swOut.WriteLine(sSourceFileCurLinePart)

                If (blnTblSectonJustRead = True) Then
                    Dim sResultText As String = strINI_KEYS(1) & "=" & strINI_KEYS(3)
                    ' Inserted right after the strINI_KEYS(0) header, so the next SetDBVer read
                    ' sees the new version value.
                    swOut.WriteLine(sResultText)
                End If
            End If

            blnTblSectonJustRead = False
            bln30E_Chenged = False
        End While
        On Error GoTo 0

        ' Both streams must be closed before the rename and copy below can touch the files.
        swOut.Close() ' （愛しの）しょっぱいのクローズ…
        srIn.Close() ' （愛しの）しょっぱいのクローズ…


        On Error Resume Next
        ' Errors in these three steps are ignored, and the function still returns True afterwards.
        Rename(ObjPublic.sInitFilePath, ObjPublic.sInitFilePath & "_VB6")
        FileCopy(sVBOldFilePath, ObjPublic.sInitFilePath)
        Kill(sVBOldFilePath)
        On Error GoTo 0
        UpdateInifromVB6 = True
        Exit Function
' Reached when the temporary file cannot be created. Closes the reader and returns False.
Err_Handler_1:
        'しょっぱいファイルのクローズ
        srIn.Close() ' （愛しの）しょっぱいのクローズ…
return_normaly:

    End Function
    Private Sub WaitS(ByRef sec As Single)
        Dim sngEnd As Single
        sngEnd = DateAndTime.Timer + sec '終了時間を計算

        Do While sngEnd >= DateAndTime.Timer
            '秒数を経過するまでループ
            System.Windows.Forms.Application.DoEvents()
        Loop
    End Sub
    ''' <summary>
    ''' Order matters: the graph flag is saved through ObjPublic before ObjPublic is released. End
    ''' then terminates the process without returning to the caller.
    ''' </summary>
    Public Sub ExitApp()

        If ObjDBAccess Is Nothing = False Then
            ObjDBAccess.DisConnect()
            ObjDBAccess = Nothing

        End If

        'グラフが使われているか使われていないかの情報を記録
        Call SaveIni_UseGra()

        ObjPublic = Nothing

        End
    End Sub
    ''' <summary>
    ''' Reads the strINI_KEYS(9) value of a table section. A missing key returns the default "0";
    ''' that case, and any name starting with the digit 0, shows a message and yields a fixed
    ''' placeholder name. Otherwise the text is cut at the first null.
    ''' </summary>
    Public Function GetTableJPName(ByVal sSectionName As String, Optional ByVal objPub As clsPublic = Nothing) As String
        Dim sResultString As String
        Dim nDest As Short
        Dim lngResult As Integer
        Dim sValue2 As New VB6.FixedLengthString(255)
        If objPub Is Nothing Then
            objPub = ObjPublic
        End If
        lngResult = Win32Wrap.GetPrivateProfileString((sSectionName), (strINI_KEYS(9)), "0", sValue2.Value, 255, objPub.sInitFilePath)

        If Left((sValue2.Value), 1) = "0" Then
            MsgBox("テーブル日本語名称がないよ！")
            sResultString = "無名テーブル"
        Else
            nDest = CShort(InStr(1, (sValue2.Value), sNull))
            sResultString = Left((sValue2.Value), nDest - 1)
        End If

        GetTableJPName = sResultString
    End Function
    ''' <summary>
    ''' Passing Nothing for both section and key makes GetPrivateProfileString return every section
    ''' name, each null-terminated, with an extra null after the last. The loop walks that list,
    ''' skips the strINI_KEYS(0) and strINI_KEYS(8) sections and stores the rest as
    ''' TableSectionName(1), (2) and so on in file order, with TableNumber as the count. Example:
    ''' sections strINI_KEYS(0), strINI_KEYS(8), buy_tbl and bunr_tbl give TableSectionName(1) =
    ''' buy_tbl, TableSectionName(2) = bunr_tbl and TableNumber = 2.
    ''' </summary>
    Public Sub GetSectionName(Optional ByVal objPublicRet As clsPublic = Nothing)
        Dim nIndex As Short
        Dim nIndexStartPos As Short
        Dim nIndexEndPos As Short
        Dim lngResult As Integer
        Dim sParseString As String = New String(ControlChars.NullChar, 255)
        Dim sSectionName As String


        If objPublicRet Is Nothing Then objPublicRet = ObjPublic
        ' The buffer holds 255 characters, so the API truncates a longer list of section names.
        lngResult = Win32Wrap.GetPrivateProfileString(Nothing, Nothing, "0", sParseString, 255, objPublicRet.sInitFilePath)

        ' Zero means no names came back, and TableNumber and TableSectionName keep their previous
        ' values.
        If (lngResult = 0) Then
            MessageBox.Show("Failed to read INI file.")
            Exit Sub
        End If

        nIndex = 0
        nIndexStartPos = 1
        ' Stops at the double null that ends the list. Because the following character is checked
        ' too, a one-character section name also ends the scan.
        Do While (Mid(sParseString, nIndexStartPos, 1) <> sNull) And (Mid(sParseString, nIndexStartPos + 1, 1) <> sNull)

            nIndexEndPos = CShort((InStr(nIndexStartPos + 1, sParseString, sNull)))
            ' Takes the characters from the start position up to, but not including, the next
            ' null.
            sSectionName = Mid(sParseString, nIndexStartPos, nIndexEndPos - nIndexStartPos)
            Select Case sSectionName
                Case strINI_KEYS(0), strINI_KEYS(8)

                Case Else
                    nIndex = CShort(nIndex + 1)
                    objPublicRet.TableNumber = nIndex
                    objPublicRet.TableSectionName(nIndex) = sSectionName
            End Select
            nIndexStartPos = nIndexEndPos + 1
        Loop
        ' With no table sections, TableNumber is set to 0 here, because the loop sets it only when
        ' it finds one.
        If nIndex = 0 Then
            objPublicRet.TableNumber = 0
        End If
    End Sub
    ''' <summary>
    ''' Counts columns by probing FieldName keys 01, 02 and so on until one returns the default "0".
    ''' Example: keys 01 to 03 present and 04 missing give 3. The numbering must be contiguous,
    ''' which WriteTblInf's renumbering provides. A field name whose text begins with 0 would also
    ''' end the count.
    ''' </summary>
    Public Function GetColsNumFromIni(ByRef sTablename As String, Optional ByVal objPubForIni As clsPublic = Nothing) As Integer
        Dim nIndex As Short
        Dim nReturn As Integer
        Dim nTest As Short
        Dim lngResult As Integer
        Dim sValue2 As New VB6.FixedLengthString(30)
        Dim sSearchWord As String
        Dim sColNum As String

        If objPubForIni Is Nothing Then
            objPubForIni = ObjPublic
        End If

        nTest = -1
        nIndex = 1

        Do While nTest = -1
            sColNum = CStr(nIndex)

            If Len(sColNum) = 1 Then
                sColNum = "0" & sColNum
            End If
            sSearchWord = "COL( " & sColNum & " )FieldName"
            lngResult = Win32Wrap.GetPrivateProfileString(sTablename, (sSearchWord), "0", sValue2.Value, 30, objPubForIni.sInitFilePath)
            If Mid((sValue2.Value), 1, 1) = "0" Then
                nTest = 0
            Else
                nIndex = CShort(nIndex + 1)
            End If
        Loop
        nReturn = nIndex - 1
        GetColsNumFromIni = nReturn
    End Function
    ''' <summary>
    ''' Loads one column's 15 settings from section sTablename into records. Returns -1 when the
    ''' FieldName key is missing, leaving records untouched, and 0 otherwise. Each read reuses sData
    ''' and offers the API room for 30 characters, so values longer than 29 are cut. Each result is
    ''' then taken up to the first null. Booleans are True only for "1", and numeric keys go through
    ''' CShort or CInt, which throw on non-numeric text.
    ''' </summary>
    Public Function GetRecord(ByRef records As typRecordDataType, ByVal Colnum As Integer, ByVal sTablename As String, Optional ByVal objPubForIni As clsPublic = Nothing) As Short
        Dim nReturn As Short
        Dim nTermIndex As Short
        Dim lngresult As Integer
        Dim sSearchWord As String
        Dim sData As String = New String(ControlChars.NullChar, 255)
        Dim sColNum As String

        If objPubForIni Is Nothing Then objPubForIni = ObjPublic
        sColNum = CStr(Colnum)

        ' Same two-digit padding as WriteTblInf, so column 1 is looked up as 01.
        If Len(sColNum) = 1 Then
            sColNum = "0" & sColNum
        End If

        sSearchWord = "COL( " & sColNum & " )FieldName"
        lngresult = Win32Wrap.GetPrivateProfileString(sTablename, sSearchWord, "0", sData, 30, objPubForIni.sInitFilePath)

        If Left(sData, 1) = "0" Then
            nReturn = -1

        Else
            nTermIndex = CShort(InStr(sData, sNull))
            records.sFieldName = Left(sData, nTermIndex - 1)

            sSearchWord = "COL( " & sColNum & " )JPName"
            lngresult = Win32Wrap.GetPrivateProfileString(sTablename, sSearchWord, "0", sData, 30, objPubForIni.sInitFilePath)
            nTermIndex = CShort(InStr(sData, sNull))
            records.sJPName = Left(sData, nTermIndex - 1)

            sSearchWord = "COL( " & sColNum & " )ipointx"
            lngresult = Win32Wrap.GetPrivateProfileString(sTablename, sSearchWord, "0", sData, 30, objPubForIni.sInitFilePath)
            nTermIndex = CShort(InStr(sData, sNull))
            records.ipointx = CShort(Left(sData, nTermIndex - 1))

            sSearchWord = "COL( " & sColNum & " )GaibuTableName"
            lngresult = Win32Wrap.GetPrivateProfileString(sTablename, sSearchWord, "0", sData, 30, objPubForIni.sInitFilePath)
            nTermIndex = CShort(InStr(sData, sNull))
            records.sFrTableName = Left(sData, nTermIndex - 1)

            sSearchWord = "COL( " & sColNum & " )GaibuTableColName"
            lngresult = Win32Wrap.GetPrivateProfileString(sTablename, sSearchWord, "0", sData, 30, objPubForIni.sInitFilePath)
            nTermIndex = CShort(InStr(sData, sNull))
            records.sFrTableField = Left(sData, nTermIndex - 1)

            sSearchWord = "COL( " & sColNum & " )GaibuTableColKey"
            lngresult = Win32Wrap.GetPrivateProfileString(sTablename, sSearchWord, "0", sData, 30, objPubForIni.sInitFilePath)
            nTermIndex = CShort(InStr(sData, sNull))
            records.sFrTableKey = Left(sData, nTermIndex - 1)

            sSearchWord = "COL( " & sColNum & " )GaibuTableColeDataType"
            lngresult = Win32Wrap.GetPrivateProfileString(sTablename, sSearchWord, "0", sData, 30, objPubForIni.sInitFilePath)
            ' GetDataNumFromStr does its own null trimming and matches without regard to case.
            records.eFrColDataType = CType(GetDataNumFromStr(sData), enmDataType)

            sSearchWord = "COL( " & sColNum & " )Visible"
            lngresult = Win32Wrap.GetPrivateProfileString(sTablename, sSearchWord, "0", sData, 30, objPubForIni.sInitFilePath)
            nTermIndex = CShort(InStr(sData, sNull))
            If Left(sData, nTermIndex - 1) = "1" Then
                records.Visible = True
            Else
                records.Visible = False
            End If

            ' The width key is built with the strINI_KEYS(21) suffix, the same one
            ' UpdateInifromVB6 and SavColWidth write, so the three must stay in step.
            sSearchWord = "COL( " & sColNum & strINI_KEYS(21)
            lngresult = Win32Wrap.GetPrivateProfileString(sTablename, sSearchWord, "0", sData, 30, objPubForIni.sInitFilePath)
            nTermIndex = CShort(InStr(sData, sNull))
            records.CellWidth = CInt(Left(sData, nTermIndex - 1))

            sSearchWord = "COL( " & sColNum & " )eDataType"
            lngresult = Win32Wrap.GetPrivateProfileString(sTablename, sSearchWord, "0", sData, 30, objPubForIni.sInitFilePath)
            records.eDataType = CType(GetDataNumFromStr(sData), enmDataType)
            ' An unknown type only shows a message, and loading goes on with the value returned.
            If records.eDataType = enmDataType.NOTDEFINED Then
                MessageBox.Show("ini ファイル読み取りエラー：" & vbCrLf & sTablename & vbCrLf & sSearchWord & vbCrLf & sSearchWord & ":認められない設定値です。")
            End If

            ' Both fields hold the loaded type from here on.
            records.eOldDataType = records.eDataType


            sSearchWord = "COL( " & sColNum & " )InputPlus"
            lngresult = Win32Wrap.GetPrivateProfileString(sTablename, sSearchWord, "0", sData, 30, objPubForIni.sInitFilePath)
            nTermIndex = CShort(InStr(sData, sNull))
            If Left(sData, nTermIndex - 1) = "1" Then
                records.blInputPlus = True
            Else
                records.blInputPlus = False
            End If

            sSearchWord = "COL( " & sColNum & " )MainKey"
            lngresult = Win32Wrap.GetPrivateProfileString(sTablename, sSearchWord, "0", sData, 30, objPubForIni.sInitFilePath)
            nTermIndex = CShort(InStr(sData, sNull))
            If Left(sData, nTermIndex - 1) = "1" Then
                records.blMainKey = True
            Else
                records.blMainKey = False
            End If

            sSearchWord = "COL( " & sColNum & " )NullPermmit"
            lngresult = Win32Wrap.GetPrivateProfileString(sTablename, sSearchWord, "0", sData, 30, objPubForIni.sInitFilePath)
            nTermIndex = CShort(InStr(sData, sNull))
            If Left(sData, nTermIndex - 1) = "1" Then
                records.blNullPermmit = True
            Else
                records.blNullPermmit = False
            End If

            sSearchWord = "COL( " & sColNum & " )Unique"
            lngresult = Win32Wrap.GetPrivateProfileString(sTablename, sSearchWord, "0", sData, 30, objPubForIni.sInitFilePath)
            nTermIndex = CShort(InStr(sData, sNull))
            If Left(sData, nTermIndex - 1) = "1" Then
                records.blUnique = True
            Else
                records.blUnique = False
            End If

            sSearchWord = "COL( " & sColNum & " )CheckInputTextLength"
            lngresult = Win32Wrap.GetPrivateProfileString(sTablename, sSearchWord, "0", sData, 30, objPubForIni.sInitFilePath)
            nTermIndex = CShort(InStr(sData, sNull))
            records.iChkInputTxtLen = CInt(Left(sData, nTermIndex - 1))
            nReturn = 0
        End If
        GetRecord = nReturn
    End Function
    ''' <summary>
    ''' Reads a table's saved position from section strINI_KEYS(8), under the key made of the table
    ''' name and strINI_KEYS(10), and parses the {X=..,Y=..} text that SaveIni_TblPos writes.
    ''' Example: "{X=10,Y=20}" finds "{X=" at 0 and ",Y=" at 5, takes "10" from index 3 and "20"
    ''' from index 8 up to the closing brace, and returns True. Any other shape, including the
    ''' default "0", sets both coordinates to -1 and returns False.
    ''' </summary>
    Friend Function GetTblPosFromIni(ByVal strTblName As String, ByRef pntPos As Point, ByVal strIniName As String) As Boolean
        Dim lngResult As Integer
        Dim sValue As String
        Dim sNum As String
        Dim nIndexY As Integer
        Dim nIndexX As Integer
        Dim nLength As Integer
        Dim sValue2 As String = New String(ControlChars.NullChar, 255)


        sValue = strTblName & strINI_KEYS(10)
        lngResult = Win32Wrap.GetPrivateProfileString(strINI_KEYS(8), sValue, "0", sValue2, 30, strIniName)
        sValue = Nothing

        nLength = CInt(InStr(sValue2, sNull))
        ' Cuts at the terminator the API wrote; the 30-character limit caps the text at 29
        ' characters.
        sValue = sValue2.Substring(0, nLength - 1)
        sValue2 = Nothing
        nIndexX = sValue.IndexOf("{X=") ' 3 文字分なのでここで抽出。
        If nIndexX < 0 Then
            pntPos.X = -1
            pntPos.Y = -1
            Return False
        End If
        ' Searches only after "{X=", so the Y marker must follow the X marker.
        nIndexY = sValue.IndexOf(",Y=", nIndexX + 3)
        If nIndexY < 0 Then
            pntPos.X = -1
            pntPos.Y = -1
            Return False
        End If
        sNum = sValue.Substring(nIndexX + 3, nIndexY - (nIndexX + 3))
        If Int32.TryParse(sNum, pntPos.X) = False Then
            pntPos.X = -1
            pntPos.Y = -1
            Return False
        End If

        ' The closing brace must be the last character, and the Y text is everything between ",Y="
        ' and that brace.
        If sValue.Chars(sValue.Length - 1) <> "}"c Then
            pntPos.X = -1
            pntPos.Y = -1
            Return False
        End If

        sNum = sValue.Substring(nIndexY + 3, sValue.Length - 1 - (nIndexY + 3))
        If Int32.TryParse(sNum, pntPos.Y) = False Then
            pntPos.X = -1
            pntPos.Y = -1
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Stores a table's position under the same section and key that GetTblPosFromIni reads.
    ''' </summary>
    Public Function SaveIni_TblPos(ByVal strTblName As String, ByVal pntPos As Point, ByVal strIniName As String) As Boolean
        Dim lngResult As Long
        Dim strentry As String
        Dim strValue As String

        strentry = strINI_KEYS(8)
        strValue = strTblName & strINI_KEYS(10)
        ' Point.ToString gives the {X=..,Y=..} form. The quotes are stripped again on read,
        ' leaving exactly the text GetTblPosFromIni parses.
        Dim strWKValue As String = """" & pntPos.ToString() & """"
        lngResult = Win32Wrap.WritePrivateProfileString(strentry, strValue, strWKValue, strIniName)

    End Function
    ''' <summary>
    ''' Skips writing when the ini is missing, since WritePrivateProfileString would otherwise
    ''' create a new file holding only this key.
    ''' </summary>
    Public Sub SaveIni_UseGra(Optional ByVal objPubForIni As clsPublic = Nothing)
        Dim lngResult As Long
        Dim strentry As String
        Dim strValue As String

        If objPubForIni Is Nothing Then
            objPubForIni = ObjPublic
        End If

        If IO.File.Exists(objPubForIni.sInitFilePath) = False Then
            Exit Sub
        End If

        strentry = strINI_KEYS(0)
        ' The flag is written in quotes using GetBoolStr, which is also how CreateDefIni writes
        ' it. GetGraFlagFromIni reads it back.
        strValue = """" & GetBoolStr(objPubForIni.IsGraMode) & """"
        lngResult = Win32Wrap.WritePrivateProfileString(strentry, strINI_KEYS(7), strValue, objPubForIni.sInitFilePath)
    End Sub
    ''' <summary>
    ''' Inverse of GetDataStrFromEnm. Returns the index of the first strINI_KEYTYPE_DATATYPES entry
    ''' equal to the text, ignoring case, so the order of enmDataType must match that array. With no
    ''' match it shows a message and returns 0, the Integer default.
    ''' </summary>
    Private Function GetDataNumFromStr(ByVal strParse As String) As Integer

        Dim i As Integer
        Dim strKeyTypeDatatype As String

        ' GetRecords での文字列の取り方だと文字列の最後にnull文字が入っているのでそこは排除。
        Dim intIndex As Integer
        intIndex = InStr(strParse, vbNullChar)
        If intIndex > 0 Then strParse = Left(strParse, intIndex - 1)

        ' Both sides are lowercased, so "eText" and "ETEXT" in the ini map to the same type.
        strParse = strParse.ToLower

        For i = 0 To strINI_KEYTYPE_DATATYPES.Length - 1
            strKeyTypeDatatype = strINI_KEYTYPE_DATATYPES(i)
            strKeyTypeDatatype = strKeyTypeDatatype.ToLower

            If strParse = strKeyTypeDatatype Then
                GetDataNumFromStr = i
                Exit Function
            End If
        Next


        MessageBox.Show(ObjPublic.sInitFilePath & vbCrLf & "未定義のデータ型指定：" & strParse)
    End Function
    ''' <summary>
    ''' Indexes the array by the enum value; a value outside the array's bounds throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public Function GetDataStrFromEnm(ByVal enmEDataType As enmDataType) As String
        Dim strResult As String
        strResult = strINI_KEYTYPE_DATATYPES(enmEDataType)
        Return strResult
    End Function
    '2006/03/06->001 Add Sta
    Public Function GetSubSql(ByRef tpCols As typRecordDataType, ByVal vntValue As Object) As String
        ' Builds the lookup query for a foreign-key column. With buy_bunruino's settings and value
        ' 5 it gives Select bunr_namae From bunr_tbl Where bunr_no = 5. Integer and Long values go
        ' in as digits. Strings are wrapped in double quotes with inner quotes doubled, so ab"c
        ' becomes "ab""c". Any other runtime type leaves the value text empty.
        Dim strRet As String
        Dim strValue As String = ""
        Select Case TypeName(vntValue)
            Case "Integer", "Long"
                strValue = CStr(vntValue)
            Case "String"
                strValue = """" & Replace(CStr(vntValue), """", """""") & """"
        End Select

        strRet = "Select " & tpCols.sFrTableField & " From " & tpCols.sFrTableName & " Where " _
                            & tpCols.sFrTableKey & " = " & strValue

        GetSubSql = strRet
    End Function
    '2006/03/06<-001
    '2006/03/06->001 Add Sta
    Public Function GetVntToEDataType(ByVal vntValue As Object, ByVal enmDataType As enmDataType, ByVal enmSet As enmNULLSETTYPE) As Object
        ' Converts a raw value to what enmDataType expects. A null value, as judged by
        ' IsObjectNull, gives DBNull.Value under enmNULLSETTYPE.NULL and "" under ZEROSTR. Integer
        ' kinds return an Integer: text that Integer.TryParse rejects becomes 0, so "12" gives 12
        ' while "3.5" and "abc" give 0, and a Double is rounded by CInt, so 2.5 gives 2. eSmallint
        ' parses as Int16 with the same fallback. Text kinds are trimmed by Trim_CutLBigOnly, and
        ' any other kind yields "".
        Dim retVal As Object
        If IsObjectNull(vntValue) = True Then
            If enmSet = enmNULLSETTYPE.NULL Then
                retVal = DBNull.Value
            Else
                retVal = ""
            End If
        Else
            Select Case enmDataType
                Case enmDataType.eInteger, enmDataType.eInt_CURRENCY, enmDataType.eInt_DAY, enmDataType.eInt_MON, enmDataType.eInt_YEAR
                    Dim typ As Type = vntValue.GetType
                    Select Case Type.GetTypeCode(typ)
                        Case TypeCode.String
                            Dim intValue As Integer
                            Dim strValue As String = CType(vntValue, String)
                            If Integer.TryParse(strValue, intValue) = False Then intValue = 0
                            retVal = intValue
                        Case TypeCode.Int16, TypeCode.Int32, TypeCode.Int64, TypeCode.UInt16, TypeCode.UInt32, TypeCode.UInt64
                            ' Converting to Integer throws OverflowException for a 64-bit value
                            ' outside the Integer range.
                            Dim intVal As Integer = CType(vntValue, Integer)
                            retVal = intVal
                        Case TypeCode.Double
                            Dim dblVal As Double = CType(vntValue, Double)
                            retVal = CInt(dblVal)
                        Case Else
                            retVal = CInt(vntValue)
                    End Select
                Case enmDataType.eSmallint
                    Dim typ As Type = vntValue.GetType
                    Select Case Type.GetTypeCode(typ)
                        Case TypeCode.String
                            Dim strValue As String = CType(vntValue, String)
                            Dim intValue As Int16
                            If Int16.TryParse(strValue, intValue) = False Then intValue = 0
                            retVal = intValue
                        Case TypeCode.Int16, TypeCode.Int32, TypeCode.Int64, TypeCode.UInt16, TypeCode.UInt32, TypeCode.UInt64
                            ' The value is narrowed to Int16 and widened back, so the result is
                            ' boxed as Integer; values outside the Int16 range throw.
                            Dim intVal As Integer = CType(vntValue, Int16)
                            retVal = intVal
                        Case TypeCode.Double
                            Dim dblVal As Double = CType(vntValue, Double)
                            retVal = CShort(dblVal)
                        Case Else
                            retVal = CShort(0)
                    End Select
                Case enmDataType.eText, enmDataType.eText_IMENG
                    Dim strValue As String = CType(vntValue, String)
                    strValue = Trim_CutLBigOnly(strValue)
                    retVal = strValue
                Case Else
                    retVal = ""
            End Select
            retVal = retVal
        End If
        GetVntToEDataType = retVal
    End Function

    ''' <summary>
    ''' Three-way comparison by column type. Nulls come first: both null give 0, a null first value
    ''' gives -1, and a null second value gives 1. Text is compared with StrComp in Text mode, so
    ''' case is ignored, and all integer kinds are compared as Integer. Other types reach the empty
    ''' Case Else and return 0.
    ''' </summary>
    Public Function vntComp(ByVal vntValue1 As Object, ByVal vntValue2 As Object, ByRef enmDType As enmDataType) As Short
        Dim blnNULL1 As Boolean

        Dim blnNULL2 As Boolean

        blnNULL1 = IsObjectNull(vntValue1)
        blnNULL2 = IsObjectNull(vntValue2)
        If (blnNULL1 = True) And (blnNULL2 = True) Then
            Return CShort(0)
        End If

        If (blnNULL1 = True) Then Return CShort(-1)
        If (blnNULL2 = True) Then Return CShort(1)

        Dim nValue1 As Integer
        Dim nValue2 As Integer
        Dim strValue1 As String
        Dim strValue2 As String
        Select Case enmDType
            Case enmDataType.eText, enmDataType.eText_IMENG
                strValue1 = CStr(vntValue1)
                strValue2 = CStr(vntValue2)
                Return CShort(StrComp(strValue1, strValue2, CompareMethod.Text))

            Case enmDataType.eInteger, enmDataType.eInt_CURRENCY, enmDataType.eInt_DAY, enmDataType.eInt_MON, enmDataType.eInt_YEAR, enmDataType.eSmallint
                nValue1 = CInt(vntValue1)
                nValue2 = CInt(vntValue2)
                If nValue1 < nValue2 Then
                    Return -1
                ElseIf nValue1 > nValue2 Then
                    Return CShort(1)
                Else
                    Return CShort(0)
                End If
            Case Else
        End Select
    End Function
    ''' <summary>
    ''' Loads the column definitions of the table at ObjPublic.TableSectionName(iTblNum) into
    ''' typCols(1..n), then builds typFrCols(1..k) for the k columns that refer to another table. If
    ''' any column read fails, both arrays are erased and 1 is returned; otherwise 0. With no such
    ''' columns, typFrCols gets only element 0.
    ''' </summary>
    Public Function GetTableDef(ByVal iTblNum As Integer, ByRef typCols() As modKakei.typRecordDataType, ByRef typFrCols() As modKakei.typRecordDataType) As Short
        Dim i As Short
        Dim iRetGetTableDef As Short
        Dim iFrkeyColNum As Short
        Dim iColNum As Short
        Dim iGetRecordsRet As Short
        Dim nReturn As Integer
        Dim nTest As Short

        'カラムレコード

        With ObjPublic
            nReturn = GetColsNumFromIni(.TableSectionName(iTblNum))
        End With

        iColNum = (CType(nReturn, Short))
        ' ReDim with bound n gives n+1 elements; index 0 stays at its default, and columns start
        ' at 1.
        ReDim typCols(iColNum)


        For i = 1 To iColNum
            iGetRecordsRet = GetRecord(typCols(i), (i), ObjPublic.TableSectionName(iTblNum))
            If (iGetRecordsRet <> 0) Then
                MsgBox("カラムのINIファイルからの取得失敗！！")
                Erase typCols
                Erase typFrCols
                iRetGetTableDef = 1
                Return iRetGetTableDef
            End If
        Next i

        iFrkeyColNum = 0
        ' First pass only counts the lookup columns so that typFrCols can be sized in one ReDim.
        For i = 1 To iColNum
            If IsHaveFrKey(typCols(i)) = True Then
                iFrkeyColNum = CType(iFrkeyColNum + 1, Short)
            End If
        Next i


        If iFrkeyColNum <> 0 Then
            ReDim typFrCols(iFrkeyColNum)
            nTest = 0
            For i = 1 To iColNum
                If IsHaveFrKey(typCols(i)) = True Then
                    nTest = CType(nTest + 1, Short)
                    ' Each lookup column hands its position and its InputPlus flag to its
                    ' typFrCols entry, and the column itself moves to position (n-1)+slot, after
                    ' the others. Example for buy_tbl, with 12 columns and 6 lookups: column 5 at
                    ' position 4 gives typFrCols(1).ipointx = 4 and typCols(5).ipointx = 12, with
                    ' iFrColNumber 5 in typFrCols(1) and 1 in typCols(5).
                    typFrCols(nTest).ipointx = typCols(i).ipointx
                    If typCols(i).blInputPlus = True Then
                        typCols(i).blInputPlus = False
                        typFrCols(nTest).blInputPlus = True
                    End If
                    typCols(i).ipointx = (iColNum - 1) + nTest
                    typFrCols(nTest).iFrColNumber = i
                    typCols(i).iFrColNumber = nTest
                    typFrCols(nTest).eFrColDataType = typCols(i).eFrColDataType

                    iFrkeyColNum = CType(iFrkeyColNum + 1, Short)
                End If
            Next i
        Else
            ReDim typFrCols(0)
        End If

        iRetGetTableDef = 0
        Return iRetGetTableDef

    End Function

    ''' <summary>
    ''' Rereads only the width key of each column into typCols, which must already have at least as
    ''' many elements as the section has columns. A key that returns zero characters (the default
    ''' here is empty) shows a message and returns False, and columns read before it stay updated.
    ''' </summary>
    Public Function GetColWidth(ByVal iTblNum As Short, ByRef typCols() As modKakei.typRecordDataType) As Boolean

        Dim iGetColsNumFromIni As Integer
        Dim blnRet As Boolean
        Dim i As Integer
        Dim iTermIndex As Integer
        Dim lngResult As Long
        Dim sValue As String
        Dim sSearchWord As String
        Dim sColNum As String
        Dim strSectionName As String

        blnRet = False
        'カラムレコード


        iGetColsNumFromIni = GetColsNumFromIni(ObjPublic.TableSectionName(iTblNum))
        strSectionName = ObjPublic.TableSectionName(iTblNum)

        For i = 1 To iGetColsNumFromIni
            sValue = New String(ControlChars.NullChar, 255)
            sColNum = i.ToString()
            If sColNum.Length < 2 Then
                sColNum = "0" & sColNum
            End If
            sSearchWord = "COL( " & sColNum & strINI_KEYS(21)
            lngResult = Win32Wrap.GetPrivateProfileString(strSectionName, (sSearchWord), "", sValue, 30, ObjPublic.sInitFilePath)

            If lngResult = 0 Then
                MsgBox("カラムのINIファイルからのcol幅の取得失敗！！")
                blnRet = False
                GoTo return_normaly
            End If

            iTermIndex = InStr(sValue, sNull)
            ' CType to Integer throws on text that is not numeric.
            typCols(i).CellWidth = CType(Left(sValue, iTermIndex - 1), Integer)

        Next i
        blnRet = True
return_normaly:
        GetColWidth = blnRet
    End Function
    ''' <summary>
    ''' Reads key strINI_KEYS(7) of section strINI_KEYS(0); a result of zero characters gives True.
    ''' Otherwise the text up to the first null is compared with strINI_KEYS(30), ignoring case. A
    ''' match gives False, and anything else, including unexpected text, gives True.
    ''' </summary>
    Public Function GetGraFlagFromIni(Optional ByVal objPubForIni As clsPublic = Nothing) As Boolean
        Dim objret As Object = Nothing
        Dim objTempTest As Object

        Dim sColName As String
        Dim sEntry As String

        Dim lngResult As Long
        If objPubForIni Is Nothing Then
            objPubForIni = ObjPublic
        End If
        sEntry = strINI_KEYS(0)

        sColName = strINI_KEYS(7)

        Dim strValue2 As String = New String(ControlChars.NullChar, 255)
        lngResult = Win32Wrap.GetPrivateProfileString(sEntry, sColName, "0", strValue2, 30, objPubForIni.sInitFilePath)
        If lngResult = 0 Then
            Return True '戻り値がないなら True を返す。
        End If

        objret = Nothing
        objTempTest = Nothing

        Dim blnRet As Boolean
        Dim strWKResult2 As String

        Dim nTerm As Integer
        ' The API always leaves a null after the text, so the index is found within the buffer.
        nTerm = strValue2.IndexOf(sNull)
        strWKResult2 = strValue2.Substring(0, nTerm)
        strWKResult2 = strWKResult2.ToLower

        Dim strWKResult3 As String
        strWKResult3 = strINI_KEYS(30)
        strWKResult3 = strWKResult3.ToLower

        If strWKResult2 = strWKResult3 Then
            blnRet = False
        Else
            blnRet = True
        End If
        objTempTest = Nothing
        Return blnRet
    End Function
    ''' <summary>
    ''' Any sFrTableName other than strINI_KEYS(28), including an empty one, counts as a reference.
    ''' </summary>
    Public Function IsHaveFrKey(ByRef typCol As typRecordDataType) As Boolean
        If typCol.sFrTableName <> strINI_KEYS(28) Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Removes trailing spaces with RTrim, then leading spaces by cutting at the first character
    ''' that is not " ". Example: "  abc  " becomes "abc", "a b " becomes "a b", and a string made
    ''' only of spaces becomes "". The leading pass runs only if a space remains after RTrim, which
    ''' is always the case when there is a leading space.
    ''' </summary>
    Public Function Trim_CutLBigOnly(ByVal strSrcText As String) As String
        Dim i As Integer
        Dim strBuff1 As String

        strBuff1 = RTrim(strSrcText)
        If InStr(strBuff1, " ") > 0 Then
            For i = 1 To Len(strBuff1)
                If Mid(strBuff1, i, 1) <> " " Then
                    strBuff1 = Mid(strBuff1, i)
                    Exit For
                End If
            Next i
        End If

        Trim_CutLBigOnly = strBuff1
    End Function
    ''' <summary>
    ''' Rewrites the ini through *_tmp, changing only the width line of column nColNum in the
    ''' section of table nTblNum to the quoted lngWidth; every other line is copied unchanged.
    ''' Returns True once the copy over the original and the delete of *_tmp have gone through; open
    ''' failures return False. Example: nColNum 3 and width 120 produce strINI_KEYS(11) &amp; "03"
    ''' &amp; strINI_KEYS(21) &amp; "=" &amp; quoted 120 in place of the old line. Requires
    ''' TableSectionName to be filled by GetSectionName.
    ''' </summary>
    Public Function SavColWidth(ByVal nTblNum As Integer, ByVal nColNum As Integer, ByVal lngWidth As Long) As Boolean
        Dim nRtNum As Integer
        Dim skipRec As Boolean
        Dim blnWkResult As Boolean
        Dim blnIsColDefLine As Boolean
        Dim srIn As StreamReader = Nothing
        Dim lngResult As Long
        Dim lngValue As Long
        Dim sTextProced As String
        Dim sSourceFileCurLinePart As String
        Dim nEqPIndex As Integer
        Dim sColNum As String
        Dim sDestCurLine As String
        Dim sVBOldFilePath As String
        Dim swOut As StreamWriter = Nothing

        Dim strTestCurLine As String
        Dim strTestCurLine_Long As Long

        sVBOldFilePath = ObjPublic.sInitFilePath & "_tmp"

        ' The file is Shift-JIS, as CreateDefIni writes it (FileOpen reads and writes UTF-8 under Mono).
        On Error GoTo return_normaly
        srIn = New StreamReader(ObjPublic.sInitFilePath, System.Text.Encoding.GetEncoding("SJIS"))
        On Error Resume Next
        If File.Exists(sVBOldFilePath) = True Then Kill(sVBOldFilePath)
        On Error GoTo Err_Handler_1
        swOut = New StreamWriter(sVBOldFilePath, False, System.Text.Encoding.GetEncoding("SJIS"))
        '''''エラートラップ設定！
        On Error GoTo 0

        ' The target section is found by its exact header text, built from the name GetSectionName
        ' stored.
        Dim strSectionLine As String = "[" & ObjPublic.TableSectionName(nTblNum) & "]"
        Dim strTestDBver30D As String = strINI_KEYS(11)
        Dim strTestDBver As String = strINI_KEYS(21) & "="

        skipRec = False

        While srIn.Peek() >= 0
            sSourceFileCurLinePart = srIn.ReadLine()

            ' 行末の CR 削除
            strTestCurLine = (sSourceFileCurLinePart).Trim(ControlChars.Cr)

            ' skipRec is on while inside the target section. It turns on at the exact header line,
            ' which is compared without trimming, and turns off at the next line that starts with
            ' "[".
            If (sSourceFileCurLinePart) = strSectionLine Then
                skipRec = True
            ElseIf (sSourceFileCurLinePart).Length > 0 Then
                If (sSourceFileCurLinePart).Substring(0, 1) = "[" Then
                    skipRec = False
                End If
            End If

            blnWkResult = False
            blnIsColDefLine = False

            '試し切り
            If strTestCurLine.Length > (strTestDBver30D.Length + strTestDBver.Length) Then
                If (skipRec = True) Then

                    '切りの長さ延長
                    If (strTestCurLine).Substring(0, strTestDBver30D.Length) = (strTestDBver30D) Then blnIsColDefLine = True

                    'バージョンキープ
                    If (blnIsColDefLine = True) Then
                        nEqPIndex = strTestCurLine.IndexOf(strTestDBver)
                        If (nEqPIndex >= strTestDBver30D.Length) Then
                            sTextProced = (strTestCurLine).Substring((strTestDBver30D.Length), (nEqPIndex - (strTestDBver30D.Length)))
                            ' The number is parsed rather than compared as text, so "03" and "3"
                            ' both match nColNum 3.
                            blnIsColDefLine = Int32.TryParse(sTextProced, nRtNum)

                        Else
                            blnIsColDefLine = False
                        End If
                    End If

                    If blnIsColDefLine = True Then
                        If nRtNum = nColNum Then

                            lngValue = -1
                            lngResult = -1
                            lngValue = strTestCurLine.IndexOf("=" & """", (nEqPIndex + (strTestDBver.Length)) - 1)

                            'もしあれば

                            If lngValue >= 0 Then
                                lngResult = strTestCurLine.IndexOf("""", CInt(lngValue + 2))
                            End If

                            'ダメなら
                            If lngResult < 0 Then
                                ' If the old value is missing or is not a whole number, the line
                                ' is copied as it is and skipRec is cleared, so no later line in
                                ' the section is changed.
                                blnIsColDefLine = False
                                skipRec = False
                            Else
                                '中身プロトタイピング
                                blnIsColDefLine = (Int64.TryParse((strTestCurLine).Substring(lngValue + 2, lngResult - lngValue - 2), strTestCurLine_Long))
                                If (blnIsColDefLine = False) Then
                                    skipRec = False
                                End If
                            End If
                        Else
                            blnIsColDefLine = False
                        End If
                    End If

                    If blnIsColDefLine = True Then
                        sColNum = nColNum.ToString()
                        If (sColNum.Length()) < 2 Then sColNum = "0" & sColNum
                        ' The new line always uses two-digit padding and strINI_KEYS(21), the form
                        ' GetRecord and GetColWidth look up.
                        sDestCurLine = strTestDBver30D & sColNum & strTestDBver & """" & lngWidth.ToString & """"
                        swOut.WriteLine(sDestCurLine)
                        blnWkResult = True
                    End If
                End If
            End If

            If (blnWkResult = False) Then
                swOut.WriteLine(sSourceFileCurLinePart)
            Else
                blnWkResult = False
            End If
        End While
        On Error GoTo 0

        swOut.Close() ' （愛しの）しょっぱいのクローズ…
        srIn.Close() ' （愛しの）しょっぱいのクローズ…

        On Error Resume Next
        ' The new copy overwrites the settings file in place. If the copy fails, the old file is
        ' left as it was and False is returned. No backup of the old file is kept at this step.
        Err.Clear()
        FileCopy(sVBOldFilePath, ObjPublic.sInitFilePath)
        ' *_tmp stays on disk in this case.
        If Err.Number <> 0 Then
            On Error GoTo 0
            Exit Function
        End If
        Kill(sVBOldFilePath)
        On Error GoTo 0
        SavColWidth = True
        Exit Function
Err_Handler_1:
        'しょっぱいファイルのクローズ
        srIn.Close() ' （愛しの）しょっぱいのクローズ…
return_normaly:
    End Function
    ''' <summary>
    ''' Maps enmDataType to the grid's enmCOL_TYPE and applies it to column nCol; a type not listed
    ''' passes the enum's default value.
    ''' </summary>
    Public Sub SetColType(ByVal nCol As Long, ByVal enmDataType As enmDataType, ByVal ufgCtl As NewFlg.usrFlg)
        Dim eColType As NewFlg.usrFlg.enmCOL_TYPE

        Select Case enmDataType
            Case enmDataType.eSmallint
                eColType = NewFlg.usrFlg.enmCOL_TYPE.SMALLINT
            Case enmDataType.eInteger
                eColType = NewFlg.usrFlg.enmCOL_TYPE.INT
            Case enmDataType.eInt_DAY
                eColType = NewFlg.usrFlg.enmCOL_TYPE.INT_DAY
            Case enmDataType.eInt_MON
                eColType = NewFlg.usrFlg.enmCOL_TYPE.INT_MONTH
            Case enmDataType.eInt_YEAR
                eColType = NewFlg.usrFlg.enmCOL_TYPE.INT_YEAR
            Case enmDataType.eInt_CURRENCY
                eColType = NewFlg.usrFlg.enmCOL_TYPE.INT_CURRENCY
            Case enmDataType.eText
                eColType = NewFlg.usrFlg.enmCOL_TYPE.TEXT
            Case enmDataType.eText_IMENG
                eColType = NewFlg.usrFlg.enmCOL_TYPE.TEXT_IMENG
        End Select
        ufgCtl.ColFormat(nCol) = eColType

    End Sub

    ''' <summary>
    ''' Integer kinds map to INT and text kinds to STR; any other type returns SORTDATATYPE's
    ''' default value. IsEnmTypeNum and IsEnmTypeStr compare against this result.
    ''' </summary>
    Public Function GetSortTypeFromenmDataType(ByVal enmValue As enmDataType) As clsPublic.SORTDATATYPE
        Dim sortRet As clsPublic.SORTDATATYPE
        Select Case enmValue
            Case enmDataType.eInteger, enmDataType.eInt_CURRENCY, enmDataType.eInt_DAY, enmDataType.eInt_MON, enmDataType.eInt_YEAR, enmDataType.eSmallint
                sortRet = clsPublic.SORTDATATYPE.INT

            Case enmDataType.eText, enmDataType.eText_IMENG
                sortRet = clsPublic.SORTDATATYPE.STR

        End Select

        Return sortRet

    End Function
    Public Function IsEnmTypeNum(ByVal enmValue As enmDataType) As Boolean

        Return (GetSortTypeFromenmDataType(enmValue) = clsPublic.SORTDATATYPE.INT)

    End Function
    Public Function IsEnmTypeStr(ByVal enmValue As enmDataType) As Boolean

        Return (GetSortTypeFromenmDataType(enmValue) = clsPublic.SORTDATATYPE.STR)

    End Function
    ''' <summary>
    ''' True only for eInteger, eInt_CURRENCY and eSmallint; the day, month and year kinds return
    ''' False even though they hold integers.
    ''' </summary>
    Public Function IsEnmTypeFrKey(ByVal enmDataType As enmDataType) As Boolean
        Dim blnRet As Boolean

        blnRet = False
        Select Case enmDataType
            Case enmDataType.eInteger, enmDataType.eInt_CURRENCY, enmDataType.eSmallint
                blnRet = True
        End Select

        Return blnRet
    End Function
    ''' <summary>
    ''' Text kinds get SORTMODE value 1, and every other kind gets 3.
    ''' </summary>
    Public Function GetDBSortType(ByVal eDataType As enmDataType) As dbaccess.clsDBRecord.SORTMODE
        Dim RetenmSortMode As dbaccess.clsDBRecord.SORTMODE

        Select Case eDataType
            Case enmDataType.eText, enmDataType.eText_IMENG
                RetenmSortMode = 1
            Case Else
                RetenmSortMode = 3
        End Select

        Return RetenmSortMode
    End Function
    ''' <summary>
    ''' Empties the list from the front. Nothing entries, such as the placeholder at index 0, are
    ''' removed by position; other entries have typCols cleared and are removed by reference. Does
    ''' nothing for a Nothing list.
    ''' </summary>
    Friend Sub ReleasearTblInfs(ByVal arTbls As ArrayList)
        If (arTbls Is Nothing) = True Then Exit Sub
        Dim tblInf As clsPublic.clsTableInf

        While arTbls.Count > 0
            If arTbls(0) Is Nothing = True Then
                arTbls.RemoveAt(0)
            Else
                tblInf = clsPublic.clsTableInf.GetTblInf(arTbls, 0)
                If (tblInf Is Nothing) = False Then
                    tblInf.typCols = Nothing
                    tblInf.typCols = Nothing
                End If
                arTbls.Remove(tblInf)
            End If
        End While

        arTbls.Clear()
        arTbls = Nothing

    End Sub
    ''' <summary>
    ''' File.Delete does not throw for a file that does not exist, so that case returns True; a
    ''' locked file or a bad path returns False.
    ''' </summary>
    Public Function TryKill(ByVal strFileName As String) As Boolean
        Try
            File.Delete(strFileName)

        Catch exp As Exception
            exp = Nothing
            Return False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' File.Move throws when the destination already exists, so callers such as
    ''' PrepareDefaultMdbIni clear or rename it first; any exception becomes False.
    ''' </summary>
    Public Function TryMove(ByVal strSrc As String, ByVal strDest As String) As Boolean
        Try
            File.Move(strSrc, strDest)
        Catch exp As Exception
            exp = Nothing
            Return False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' File.Copy is called without overwrite, so an existing destination returns False.
    ''' </summary>
    Public Function TryCopy(ByVal strSrc As String, ByVal strDest As String) As Boolean
        Try
            File.Copy(strSrc, strDest)

        Catch exp As Exception
            exp = Nothing
            Return False
        End Try

        Return True
    End Function
    Private Sub DBTest()
        Stop
        Dim obj As New dbaccess.clsDBAccess
        Dim cat As ADOX.Catalog
        cat = New ADOX.Catalog

        Dim strCreateFileName As String = ObjPublic.sDBPath
        Dim strDirPath As String = Path.GetDirectoryName(strCreateFileName) & "\" & Path.GetFileNameWithoutExtension(strCreateFileName) & "_2test" & Path.GetExtension(strCreateFileName)
        'mdb作成
        Dim oConn As Object
        oConn = cat.Create("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=""" & strDirPath & """")
        cat.ActiveConnection = Nothing

        Dim lngRet As Integer
        lngRet = 1
        Do While lngRet > 0
            lngRet = System.Runtime.InteropServices.Marshal.ReleaseComObject(cat)
        Loop
        lngRet = 1
        Do While lngRet > 0
            lngRet = System.Runtime.InteropServices.Marshal.ReleaseComObject(oConn)
        Loop
        cat = Nothing
        GC.Collect()
        cat = Nothing
    End Sub


End Module
