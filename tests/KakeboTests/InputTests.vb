Imports System.Reflection
Imports System.Windows.Forms
Imports Kakebo
Imports Xunit

''' <summary>
''' Main menu and data entry: frmSelect, frmInput (edit mode), frmInputAdd (add mode) and the
''' completion list, on a database made as the first start makes it. The input windows are opened
''' as frmSelect opens them (mTblNum, Show) and loaded as their first activation loads them.
''' </summary>
Public Class InputTests
    Private Shared Function NewDb() As clsPublic
        Dim objPub As clsPublic = TestData.NewPublic()
        Assert.True(modKakei.PrepareDefaultMdbIni(True, objPub))
        modKakei.GetSectionName(objPub)
        modKakei.ObjDBAccess = New dbaccess.clsDBAccess()
        modKakei.ObjDBAccess.Connect(objPub.sDBPath)
        Return objPub
    End Function

    ' The rows a query gives, its values handed as parameters.
    Private Shared Function Sql(ByVal objPub As clsPublic, ByVal strSql As String, ByVal ParamArray args() As Object) As String
        Dim lst As New List(Of String)
        Using cn As New System.Data.Odbc.OdbcConnection("driver={Microsoft Access Driver (*.mdb)};dbq=" & objPub.sDBPath)
            cn.Open()
            Dim cmd As New System.Data.Odbc.OdbcCommand(strSql, cn)
            For Each arg As Object In args
                cmd.Parameters.AddWithValue("", arg)
            Next
            Using rd As System.Data.Odbc.OdbcDataReader = cmd.ExecuteReader()
                While rd.Read()
                    Dim cells As New List(Of String)
                    For i As Integer = 0 To rd.FieldCount - 1
                        cells.Add(rd.GetValue(i).ToString())
                    Next
                    lst.Add(String.Join("|", cells))
                End While
            End Using
        End Using
        Return String.Join(" ", lst)
    End Function

    Private Shared Function CallPrivate(ByVal obj As Object, ByVal strName As String, ByVal ParamArray args() As Object) As Object
        Dim t As Type = obj.GetType()
        Do
            Dim mi As MethodInfo = t.GetMethod(strName, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.DeclaredOnly)
            If mi IsNot Nothing Then Return mi.Invoke(obj, args)
            t = t.BaseType
        Loop
    End Function

    ' The steps DBAccess_Put2 takes before it writes: drop empty rows, number empty keys, check.
    Private Shared Function Check(ByVal frm As frmInput) As String
        frm.DBAccess_put_DelEmpRow()
        CallPrivate(frm, "MakeAutoNumberInf")
        CallPrivate(frm, "SetClrAutoNumber", False)
        Return CStr(CallPrivate(frm, "InputCheck"))
    End Function

    ' Purchases as a user enters them: year, month, day, 分類, 内容, amount, 買った人.
    Private Shared Sub Fill(ByVal frm As IInput, ByVal nRow As Integer, ByVal ParamArray vals() As String)
        Dim cols() As String = {"buy_year", "buy_month", "buy_day", "buy_bunruino", "buy_naiyouno", "buy_kinaaku", "buy_shiyousyano"}
        For i As Integer = 0 To cols.Length - 1
            frm.Grid.PasteClip_CellSet(nRow, frm.ColOf(cols(i)), vals(i))
        Next
    End Sub

    Private Shared Sub Purchases(ByVal objPub As clsPublic)
        Dim frm As New AddForm()
        frm.Open(1)
        Fill(frm, 0, "2026", "12", "1", "食費", "パン", "320", "太郎")
        Fill(frm, 1, "2026", "12", "2", "日用品", "洗剤", "1500", "花子")
        Fill(frm, 2, "2026", "12", "3", "食費", "牛乳", "200", "太郎")
        frm.tsbtnSave.PerformClick()
        frm.Close()
    End Sub

    <Fact>
    Public Sub MainMenuListsTheTablesAndCtrlF5OpensTheSqlWindow()
        Dim objPub As clsPublic = NewDb()
        Dim frm As New frmSelect()
        CallPrivate(frm, "Init_Controls")
        Assert.Equal(objPub.TableNumber, frm.cmbTbl.Items.Count)
        Assert.Equal("購入テーブル", frm.cmbTbl.Items(0))
        Assert.Equal("分類テーブル", frm.cmbTbl.Items(1))

        CallPrivate(frm, "frmSelect_KeyDown", frm, New KeyEventArgs(Keys.Control Or Keys.F5))
        Dim sqlWin As Form = objPub.GetForms().OfType(Of frmSQLExcec)().FirstOrDefault()
        Assert.NotNull(sqlWin)
        sqlWin.Dispose()

        ' 集計 numbers a table's summary windows with the smallest number no open one has.
        frm.cmbTbl.SelectedIndex = 0
        For i As Integer = 1 To 3
            CallPrivate(frm, "cmdSum_Click", frm, EventArgs.Empty)
        Next
        objPub.GetForms().OfType(Of frmSum)().Single(Function(f) f.mSameTblNum = 2).Close()
        CallPrivate(frm, "cmdSum_Click", frm, EventArgs.Empty)
        CallPrivate(frm, "cmdSum_Click", frm, EventArgs.Empty)
        Assert.Equal({1, 2, 3, 4}, objPub.GetForms().OfType(Of frmSum)().Select(Function(f) CInt(f.mSameTblNum)).OrderBy(Function(n) n))
        For Each frmOpen As frmSum In objPub.GetForms().OfType(Of frmSum)().ToArray()
            frmOpen.Close()
        Next
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub AddModeNumbersNewRowsFromOneInAnEmptyTableAndAddsTheLookupNames()
        Dim objPub As clsPublic = NewDb()
        Purchases(objPub)

        Assert.Equal("1|320 2|1500 3|200", Sql(objPub, "SELECT buy_no, buy_kinaaku FROM buy_tbl ORDER BY buy_no"))
        Assert.Equal("日用品|食費", Sql(objPub, "SELECT bunr_namae FROM bunr_tbl ORDER BY bunr_namae").Replace(" ", "|"))
        Assert.Equal("食費|パン", Sql(objPub, "SELECT bunr_namae, shina_name FROM (buy_tbl LEFT JOIN bunr_tbl ON buy_bunruino = bunr_no) LEFT JOIN shina_tbl ON buy_naiyouno = shina_no WHERE buy_no = ?", 1))

        ' Add mode numbers after the table's highest key and refuses a key the table holds.
        Dim frm As New AddForm()
        frm.Open(1)
        ' A space typed after a name is trimmed before the save, whichever row it ends up in.
        Fill(frm, 0, "2026", "12", "4", "衣料 ", "パン", "100", "太郎")
        ' Two new names in one lookup column get two keys of their own.
        Fill(frm, 1, "2026", "12", "5", "医療 ", "パン", "800", "太郎")
        frm.Grid.PasteClip_CellSet(0, frm.ColOf("buy_no"), "3")
        Assert.Equal("5", Check(frm))
        frm.Grid.PasteClip_CellSet(0, frm.ColOf("buy_no"), "")
        frm.tsbtnSave.PerformClick()
        frm.Close()
        Assert.Equal("100|衣料 800|医療", Sql(objPub, "SELECT buy_kinaaku, bunr_namae FROM buy_tbl LEFT JOIN bunr_tbl ON buy_bunruino = bunr_no WHERE buy_no > ? ORDER BY buy_kinaaku", 3))
        Assert.Equal("4", Sql(objPub, "SELECT COUNT(DISTINCT bunr_no) FROM bunr_tbl"))
    End Sub

    <Fact>
    Public Sub EditModeShowsTheNamesAndSavesAChangeAndADeletion()
        Dim objPub As clsPublic = NewDb()
        Purchases(objPub)
        ' 分類 with 自動入力補完 off still shows and saves its names.
        modProfile.Win32Wrap.WritePrivateProfileString("buy_tbl", "COL( 05 )InputPlus", "0", objPub.sInitFilePath)

        Dim frm As New EditForm()
        frm.Open(1)
        Assert.Equal(3, frm.Grid.MaxRow)
        Assert.Equal("食費", frm.Grid.Field(0, frm.ColOf("buy_bunruino")))
        Assert.Equal("洗剤", frm.Grid.Field(1, frm.ColOf("buy_naiyouno")))

        frm.Grid.PasteClip_CellSet(1, frm.ColOf("buy_kinaaku"), "1800")
        frm.Grid.PasteClip_CellSet(1, frm.ColOf("buy_bunruino"), "食費")
        frm.Grid.RowDelWithNum(2, 1)
        frm.tsbtnSave.PerformClick()
        frm.Close()
        Assert.Equal("1|320|食費 2|1800|食費", Sql(objPub, "SELECT buy_no, buy_kinaaku, bunr_namae FROM buy_tbl LEFT JOIN bunr_tbl ON buy_bunruino = bunr_no ORDER BY buy_no"))
        Assert.Equal("2|食費 3|日用品", Sql(objPub, "SELECT bunr_no, bunr_namae FROM bunr_tbl ORDER BY bunr_no"))
    End Sub

    <Fact>
    Public Sub InputCheckRefusesBlanksTextInNumbersAndChecksUniqueLookups()
        Dim objPub As clsPublic = NewDb()
        Dim frm As New AddForm()
        frm.Open(1)
        Fill(frm, 0, "2026", "12", "1", "食費", "", "320", "太郎")
        Assert.Equal("2", Check(frm))
        Fill(frm, 0, "2026", "12", "1", "食費", "パン", "abc", "太郎")
        Assert.Equal("3", Check(frm))
        frm.Grid.IsCellsChanged = False
        frm.Close()
        Assert.Equal("", Sql(objPub, "SELECT * FROM buy_tbl"))

        ' A lookup column flagged unique is checked pair by pair up to the last row.
        modProfile.Win32Wrap.WritePrivateProfileString("buy_tbl", "COL( 05 )Unique", "1", objPub.sInitFilePath)
        frm = New AddForm()
        frm.Open(1)
        Fill(frm, 0, "2026", "12", "1", "食費", "パン", "320", "太郎")
        Fill(frm, 1, "2026", "12", "2", "日用品", "洗剤", "100", "太郎")
        Assert.Equal("0", Check(frm))
        Fill(frm, 0, "2026", "12", "1", "食費", "パン", "320", "太郎")
        Fill(frm, 1, "2026", "12", "2", "食費", "洗剤", "100", "太郎")
        Assert.Equal("1", Check(frm))
        frm.Grid.IsCellsChanged = False
        frm.Close()

        ' A numeric lookup column checks the value typed, not its key, which a new value has yet to get.
        modProfile.Win32Wrap.WritePrivateProfileString("buy_tbl", "COL( 05 )GaibuTableColeDataType", "eInteger", objPub.sInitFilePath)
        frm = New AddForm()
        frm.Open(1)
        Fill(frm, 0, "2026", "12", "1", "12", "パン", "320", "太郎")
        Assert.Equal("0", Check(frm))
        Fill(frm, 0, "2026", "12", "1", "", "パン", "320", "太郎")
        Assert.Equal("0", Check(frm))
        Fill(frm, 0, "2026", "12", "1", "食費", "パン", "320", "太郎")
        Assert.Equal("3", Check(frm))
        frm.Grid.IsCellsChanged = False
        frm.Close()
    End Sub

    <Fact>
    Public Sub CompletionListOffersTheWordsOfALookupColumn()
        Dim objPub As clsPublic = NewDb()
        ' With every lookup table still empty there is no word to complete, and the column offers no list.
        Dim frm As New EditForm()
        frm.Open(1)
        Assert.Equal(0, frm.Grid.InputSW(frm.ColOf("buy_naiyouno")))
        frm.Close()

        Purchases(objPub)
        frm = New EditForm()
        frm.Open(1)
        ' The grid passes the place of the first word that starts with what was typed.
        Dim nCol As Integer = frm.ColOf("buy_naiyouno")
        Assert.Equal(1, frm.Grid.InputSW(nCol))
        Dim nTop As Integer = 1
        Do Until frm.Grid.InputCol(nCol, nTop).StartsWith("パ")
            nTop += 1
        Loop
        CallPrivate(frm, "InpListCoreStrChanged", "パ", nCol, nTop, False)
        Dim objInf As Object = GetType(frmInput).GetField("mobjListInf", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm)
        Dim arList As ArrayList = CType(objInf.GetType().GetField("marList", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(objInf), ArrayList)
        Assert.Equal(New Object() {"パン"}, arList.ToArray())
        frm.Close()
    End Sub

    <Fact>
    Public Sub ToolbarCopyAndSearchWithF3()
        Dim objPub As clsPublic = NewDb()
        Purchases(objPub)
        Dim frm As New EditForm()
        frm.Open(1)

        frm.Grid.Row = 1
        frm.Grid.Col = frm.ColOf("buy_kinaaku")
        frm.tsbtnEditCopy.PerformClick()
        Assert.Equal("1500", Clipboard.GetText().Trim())

        frm.Grid.Row = 0
        frm.Grid.Col = 0
        frm.tsTxtSearch.Text = "太郎"
        Assert.Equal(150, frm.tsTxtSearch.TextBox.Width)
        Assert.True(frm.mnuEditSearchDown.Enabled)
        frm.mnuEditSearchDown.PerformClick()
        frm.mnuEditSearchDown.PerformClick()
        Assert.Equal(2, frm.Grid.Row)
        ' Upward the search reaches the first row.
        frm.tsTxtSearch.Text = "パン"
        frm.mnuEditSearchUp.PerformClick()
        Assert.Equal(0, frm.Grid.Row)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ColumnWidthIsKeptInTheIni()
        Dim objPub As clsPublic = NewDb()
        Assert.True(modKakei.SavColWidth(1, 7, 123))

        Dim typCols() As modKakei.typRecordDataType = Nothing
        Dim typFrCols() As modKakei.typRecordDataType = Nothing
        modKakei.GetTableDef(1, typCols, typFrCols)
        Assert.Equal(123, typCols(7).CellWidth)
        Assert.Equal("購入テーブル", modKakei.GetTableJPName(objPub.TableSectionName(1), objPub))
    End Sub
End Class

Friend Interface IInput
    ReadOnly Property Grid As NewFlg.usrFlg
    Function ColOf(ByVal strField As String) As Integer
End Interface

Friend Module IInputCols
    ' The grid column a user types into: the lookup text column for a lookup key.
    Friend Function ColOf(ByVal mCols() As modKakei.typRecordDataType, ByVal mFrCols() As modKakei.typRecordDataType, ByVal strField As String) As Integer
        For i As Integer = 1 To UBound(mFrCols)
            If mCols(mFrCols(i).iFrColNumber).sFieldName = strField Then Return mFrCols(i).ipointx
        Next
        For i As Integer = 1 To UBound(mCols)
            If mCols(i).sFieldName = strField Then Return mCols(i).ipointx
        Next
        Return -1
    End Function
End Module

''' <summary>The grid and its columns, which the form keeps protected.</summary>
Friend Class EditForm
    Inherits frmInput
    Implements IInput

    Friend Sub Open(ByVal nTbl As Integer)
        mTblNum = nTbl
        Show()
        frmInput_Activated(Me, EventArgs.Empty)
    End Sub
    Friend ReadOnly Property Grid As NewFlg.usrFlg Implements IInput.Grid
        Get
            Return usrFlg
        End Get
    End Property
    Friend Function ColOf(ByVal strField As String) As Integer Implements IInput.ColOf
        Return IInputCols.ColOf(mCols, mFrCols, strField)
    End Function
End Class

Friend Class AddForm
    Inherits frmInputAdd
    Implements IInput

    Friend Sub Open(ByVal nTbl As Integer)
        mTblNum = nTbl
        Show()
        frmInput_Activated(Me, EventArgs.Empty)
    End Sub
    Friend ReadOnly Property Grid As NewFlg.usrFlg Implements IInput.Grid
        Get
            Return usrFlg
        End Get
    End Property
    Friend Function ColOf(ByVal strField As String) As Integer Implements IInput.ColOf
        Return IInputCols.ColOf(mCols, mFrCols, strField)
    End Function
End Class
