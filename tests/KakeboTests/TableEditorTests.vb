Imports System.Reflection
Imports Kakebo
Imports clsDBAccess = dbaccess.clsDBAccess
Imports clsDBRecord = dbaccess.clsDBRecord
Imports Xunit

''' <summary>
''' The table editor of maintenance (frmDBEcTbls, and frmDBETbl for one table) on the default
''' database holding three purchases.
''' </summary>
Public Class TableEditorTests
    Implements IDisposable

    ''' <summary>
    ''' The settings for this test, whose database and INI paths every reader below opens on its
    ''' own.
    ''' </summary>
    Private ReadOnly mobjPub As clsPublic
    ''' <summary>
    ''' Set by OpenTables; Dispose closes it only if a test opened it and it is still alive.
    ''' </summary>
    Private mfrmTbls As frmDBEcTbls

    ''' <summary>
    ''' Every message box is answered at once, with the next of manAnswers or else OK, and its text
    ''' kept in marBoxes, so no test waits on a box nobody closes.
    ''' </summary>
    Private ReadOnly mtmrBoxes As New Timer With {.Interval = 100}
    ''' <summary>
    ''' Answers for the coming boxes, in order; once the queue is empty each box gets OK.
    ''' </summary>
    Private ReadOnly manAnswers As New Queue(Of DialogResult)
    ''' <summary>
    ''' The text of each answered box; the tests check that it stays empty after an update, or read
    ''' the wording of a box.
    ''' </summary>
    Private ReadOnly marBoxes As New List(Of String)

    Public Sub New()
        mobjPub = TestData.NewPublic()
        Assert.True(modKakei.PrepareDefaultMdbIni(True, mobjPub))
        Dim objDb As New clsDBAccess
        objDb.Connect(mobjPub.sDBPath)
        ' Three purchases of 100, 200 and 300, which the saving tests expect to find as 3 rows
        ' after the tables are rebuilt.
        For nNo As Integer = 1 To 3
            TestData.AddRow(objDb, "buy_tbl", "buy_no", nNo, "buy_year", "2024", "buy_month", 3, "buy_naiyouno", 1,
                            "buy_kinaaku", 100 * nNo, "buy_shiyousyano", 1)
        Next
        ' Disconnected here because each reader below opens and closes its own connection.
        objDb.DisConnect()

        ' A Windows Forms timer ticks on the UI thread only while messages are pumped, as they are
        ' inside a modal box's loop, so AnswerBox runs while a box is waiting.
        AddHandler mtmrBoxes.Tick, AddressOf AnswerBox
        mtmrBoxes.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If mfrmTbls IsNot Nothing AndAlso Not mfrmTbls.IsDisposed Then
            ' The private change flag is cleared first so that Close does not stop at the save
            ' question that the last test shows appearing on close.
            SetField(mfrmTbls, "mblnTblChanged", False)
            mfrmTbls.Close()
        End If
        ' The timer is disposed only after Close, so a box raised while closing still gets an
        ' answer.
        mtmrBoxes.Dispose()
    End Sub

    Private Sub AnswerBox(ByVal sender As Object, ByVal e As EventArgs)
        ' The first visible modal form is taken to be the box; when there is none the tick does
        ' nothing.
        Dim frmBox As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal AndAlso f.Visible)
        If frmBox Is Nothing Then Exit Sub
        ' Mono's message box draws its text, which it keeps in a private String field.
        marBoxes.Add(String.Join(" ", frmBox.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance) _
                     .Where(Function(f) f.FieldType Is GetType(String)).Select(Function(f) f.GetValue(frmBox))))
        ' Setting DialogResult on a modal form ends its modal loop and closes the box.
        frmBox.DialogResult = If(manAnswers.Count > 0, manAnswers.Dequeue(), DialogResult.OK)
    End Sub

    Private Shared Function GetField(ByVal obj As Object, ByVal strName As String) As Object
        ' Private instance fields are looked up on the object's runtime type; with a wrong name
        ' GetField returns Nothing and the call throws.
        Return obj.GetType().GetField(strName, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(obj)
    End Function

    Private Shared Sub SetField(ByVal obj As Object, ByVal strName As String, ByVal objValue As Object)
        obj.GetType().GetField(strName, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(obj, objValue)
    End Sub

    Private Shared Sub Invoke(ByVal obj As Object, ByVal strName As String, ParamArray aobjArgs() As Object)
        ' Private event handlers are called directly, so the arguments must match their
        ' parameters: the sender, then the event args.
        obj.GetType().GetMethod(strName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(obj, aobjArgs)
    End Sub

    ''' <summary>Maintenance's table editing button: the table boxes.</summary>
    Private Function OpenTables() As frmDBEcTbls
        mfrmTbls = New frmDBEcTbls()
        modKakei.ObjPublic.RegisterForm(mfrmTbls)
        mfrmTbls.Show()
        Return mfrmTbls
    End Function

    Private Function Table(ByVal nTblNo As Integer) As clsPublic.clsTableInf
        ' The form's private marTbls list holds the table entries, and GetTblInf picks the one
        ' with number nTblNo.
        Return clsPublic.clsTableInf.GetTblInf(CType(GetField(mfrmTbls, "marTbls"), ArrayList), nTblNo)
    End Function

    ''' <summary>A double click on a table's box opens its editor.</summary>
    Private Function OpenEditor(ByVal nTblNo As Integer) As frmDBETbl
        ' The table's picture box is passed as the sender; afterwards that table's entry holds the
        ' editor the double click opened.
        Invoke(mfrmTbls, "picTbls_DoubleClick", Table(nTblNo).picTbl, EventArgs.Empty)
        Return Table(nTblNo).frmDBEtbl
    End Function

    ''' <summary>A click on the preview column of the editor's table column nColNo.</summary>
    Private Shared Sub SelectColumn(ByVal frm As frmDBETbl, ByVal nColNo As Integer)
        Dim objTbl As clsPublic.clsTableInf = CType(GetField(frm, "mobjTbl"), clsPublic.clsTableInf)
        ' The cell in row 2 at the column's preview position is made current, which selects that
        ' table column in the editor, as the name box then shows.
        frm.dgvPreview.CurrentCell = frm.dgvPreview.Item(objTbl.typCols(nColNo).ipointx, 2)
    End Sub

    ''' <summary>保存項目を追加, then the names, the type and the text length typed in.</summary>
    Private Shared Sub AddColumn(ByVal frm As frmDBETbl, ByVal strJP As String, ByVal strName As String,
                                 ByVal nType As Integer, ByVal nLen As Integer)
        ' After Add, the name, type and size boxes edit the new column; nType is an index in the
        ' type box (0 gives an integer column, 3 stands for eText_IMENG, as the assertions show),
        ' and nLen 0 leaves the size box as it is.
        frm.tscmdColEditAdd.PerformClick()
        frm.tstxtColNameJP.Text = strJP
        frm.tstxtColName.Text = strName
        frm.tscmbColType.SelectedIndex = nType
        If nLen > 0 Then frm.tstxtColTypeSize.Text = nLen.ToString()
    End Sub

    ''' <summary>追加, then in its editor the names and a key column and a text column.</summary>
    Private Sub AddPayTable()
        mfrmTbls.cmdTblAdd.PerformClick()
        ' The added table gets number 8, after the seven tables of the default database.
        Dim frm As frmDBETbl = OpenEditor(8)
        frm.tsTxtTableNameJP.Text = "支払方法マスタ"
        frm.tstxtTableName.Text = "pay_tbl"
        AddColumn(frm, "支払番号", "pay_no", 0, 0)
        ' This menu makes the first column, pay_no, the key and forbids nulls in it, as the INI
        ' assertions later show.
        frm.tsmnuCol1Null_ng.PerformClick()
        AddColumn(frm, "支払方法名", "pay_name", 2, 20)
        frm.cmdClose.PerformClick()
    End Sub

    ''' <summary>The columns of a table in Kakebo.mdb with their text length, and its row count.</summary>
    Private Function ReadTable(ByVal strTbl As String, ByRef nRows As Integer) As Dictionary(Of String, Integer)
        Dim objDb As New clsDBAccess
        objDb.Connect(mobjPub.sDBPath)
        Dim objRs As clsDBRecord = TestData.OpenRecords(objDb, strTbl)
        ' Rows are counted on a full recordset; an empty one is then opened to read the columns
        ' alone.
        nRows = objRs.RowCount
        objRs.CloseRecordSet()
        objRs.GetRecordSet_empty(strTbl)
        Dim dicCols As New Dictionary(Of String, Integer)
        ' Each DataColumn's MaxLength, taken from the recordset's private data set, gives the
        ' stored text length.
        For Each objCol As DataColumn In CType(GetField(objRs, "mobjDataSet"), DataSet).Tables(0).Columns
            dicCols.Add(objCol.ColumnName, objCol.MaxLength)
        Next
        objRs.CloseRecordSet()
        objDb.DisConnect()
        Return dicCols
    End Function

    Private Function TableNamesInDb() As List(Of String)
        Dim objDb As New clsDBAccess
        objDb.Connect(mobjPub.sDBPath)
        Dim objRs As New clsDBRecord(objDb, AddressOf frmDBMaintain.RetObjDiff)
        ' sqlite_master lists indexes and other objects as well as tables, so only rows of type
        ' table are kept.
        objRs.GetRecordSet_free("SELECT type, name FROM sqlite_master")
        Dim arNames As New List(Of String)
        For nRow As Integer = 0 To objRs.RowCount - 1
            If CStr(objRs.Field("type", nRow)) = "table" Then arNames.Add(CStr(objRs.Field("name", nRow)))
        Next
        objRs.CloseRecordSet()
        objDb.DisConnect()
        Return arNames
    End Function

    Private Function TablesInIni() As ArrayList
        Dim arTbls As ArrayList = Nothing
        modMdb.GetTblDefsFromIni(arTbls, mobjPub.sInitFilePath)
        Return arTbls
    End Function

    Private Shared Function Named(ByVal arTbls As ArrayList, ByVal strName As String) As clsPublic.clsTableInf
        ' Entries in the list may be Nothing and are skipped; when no name matches the result is
        ' Nothing, which the delete test asserts.
        Return arTbls.Cast(Of clsPublic.clsTableInf).FirstOrDefault(Function(t) t IsNot Nothing AndAlso t.strName = strName)
    End Function

    <Fact>
    Public Sub BoxesShowNumberAndJapaneseNameAndADraggedBoxKeepsItsPlaceInTheIni()
        OpenTables()
        Dim objBunr As clsPublic.clsTableInf = Table(2)
        Assert.Equal("分類テーブル", objBunr.strNameJP)
        ' The box's Tag holds the table number.
        Assert.Equal(2, objBunr.picTbl.Tag)
        Assert.NotNull(objBunr.picTbl.Image)

        Dim pnt As Point = objBunr.picTbl.PointToScreen(New Point(5, 5))
        ' The drag uses real cursor positions: MouseDown 5,5 inside the box, then the cursor moved
        ' 40 right and 90 down before MouseMove goes to picCursol.
        Cursor.Position = pnt
        Invoke(mfrmTbls, "picTbls_MouseDown", objBunr.picTbl, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Cursor.Position = pnt + New Size(40, 90)
        Invoke(mfrmTbls, "picTbls_MouseMove", mfrmTbls.picCursol, New MouseEventArgs(MouseButtons.Left, 0, 5, 5, 0))

        Dim pntIni As Point
        ' The moved box's new location must already be in the INI, with no save pressed.
        Assert.True(modKakei.GetTblPosFromIni("bunr_tbl", pntIni, mobjPub.sInitFilePath))
        Assert.Equal(objBunr.picTbl.Location, pntIni)
        ' Table 1 sits elsewhere, so the match is not a coincidence of default places.
        Assert.NotEqual(Table(1).pntPos, pntIni)
    End Sub

    <Fact>
    Public Sub SavedColumnAndTableReachTheDatabaseAndTheIniAndTheDataEntryKeepingThePurchases()
        OpenTables()
        Dim frm As frmDBETbl = OpenEditor(1)
        Assert.Equal("購入テーブル", frm.tsTxtTableNameJP.Text)
        Assert.True(frm.tsTxtTableNameJP.TextBox.Width >= 150)
        SelectColumn(frm, 2)
        Assert.Equal("buy_year", frm.tstxtColName.Text)
        ' Selecting another column renames nothing.
        SelectColumn(frm, 3)
        Assert.DoesNotContain("重複", frm.tslMsg.Text)
        Assert.Equal({"buy_year", "buy_month"}, {Table(1).typCols(2).sFieldName, Table(1).typCols(3).sFieldName})
        SelectColumn(frm, 2)
        ' Text length 12 is set on buy_year, and both the INI and the rebuilt column are later
        ' expected to carry it.
        frm.tstxtColTypeSize.Text = "12"
        AddColumn(frm, "支払方法", "buy_payment", 2, 20)
        frm.cmdClose.PerformClick()
        AddPayTable()
        mfrmTbls.cmdDbUpdate.PerformClick()

        ' No box at all means the update raised no message.
        Assert.Empty(marBoxes)
        Dim nRows As Integer
        Dim dicBuy As Dictionary(Of String, Integer) = ReadTable("buy_tbl", nRows)
        ' The three purchases survive the rebuild of buy_tbl.
        Assert.Equal(3, nRows)
        Assert.Equal(12, dicBuy("buy_year"))
        Assert.Equal(20, dicBuy("buy_payment"))
        Assert.Equal({"pay_no", "pay_name"}, ReadTable("pay_tbl", nRows).Keys)

        Dim arIni As ArrayList = TablesInIni()
        Dim objBuy As clsPublic.clsTableInf = Named(arIni, "buy_tbl")
        ' The added column lands at index 13 and allows nulls.
        Assert.Equal(12, objBuy.typCols(2).iChkInputTxtLen)
        Assert.Equal("支払方法", objBuy.typCols(13).sJPName)
        Assert.True(objBuy.typCols(13).blNullPermmit)
        Dim objPay As clsPublic.clsTableInf = Named(arIni, "pay_tbl")
        Assert.Equal("支払方法マスタ", objPay.strNameJP)
        Assert.True(objPay.typCols(1).blMainKey)
        Assert.False(objPay.typCols(1).blNullPermmit)
        Assert.Equal(modProfile.enmDataType.eInteger, objPay.typCols(1).eDataType)

        ' As the data entry window reads the table after a restart, and stores a purchase.
        modKakei.GetSectionName(mobjPub)
        Dim typCols() As modKakei.typRecordDataType = Nothing, typFrCols() As modKakei.typRecordDataType = Nothing
        ' GetTableDef returns 0 here and fills typCols with the new column visible, as the data
        ' entry window reads the table.
        Assert.Equal(0S, modKakei.GetTableDef(1, typCols, typFrCols))
        Assert.Contains(typCols, Function(c) c.sFieldName = "buy_payment" AndAlso c.sJPName = "支払方法" AndAlso c.Visible)
        Dim objDb As New clsDBAccess
        objDb.Connect(mobjPub.sDBPath)
        TestData.AddRow(objDb, "buy_tbl", "buy_no", 4, "buy_year", "2024", "buy_month", 4, "buy_naiyouno", 1,
                        "buy_kinaaku", 500, "buy_shiyousyano", 1, "buy_payment", "クレジットカード")
        Dim objRs As clsDBRecord = TestData.OpenRecords(objDb, "buy_tbl")
        ' The new purchase is stored with its payment text in the added column.
        Assert.Contains(Enumerable.Range(0, objRs.RowCount), Function(n) objRs.Field("buy_no", n) = 4 AndAlso objRs.Field("buy_payment", n) = "クレジットカード")
        objRs.CloseRecordSet()
        objDb.DisConnect()
    End Sub

    <Fact>
    Public Sub DeletedTableAndColumnLeaveTheDatabaseAndTheIni()
        OpenTables()
        AddPayTable()
        Dim frm As frmDBETbl = OpenEditor(1)
        AddColumn(frm, "メモ", "buy_memo", 2, 40)
        frm.cmdClose.PerformClick()
        mfrmTbls.cmdDbUpdate.PerformClick()
        Assert.Contains("pay_tbl", TableNamesInDb())

        ' The new table's box number is searched for among 1 to 8 rather than assumed.
        Dim nPay As Integer = Enumerable.Range(1, 8).First(Function(n) Table(n).strName = "pay_tbl")
        ' MouseDown selects the box that the delete button then removes.
        Invoke(mfrmTbls, "picTbls_MouseDown", Table(nPay).picTbl, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        mfrmTbls.cmdTblDel.PerformClick()
        frm = OpenEditor(1)
        ' The column added earlier is at 13.
        SelectColumn(frm, 13)
        Assert.Equal("buy_memo", frm.tstxtColName.Text)
        frm.tscmdColEditDel.PerformClick()
        frm.cmdClose.PerformClick()
        mfrmTbls.cmdDbUpdate.PerformClick()

        Assert.Empty(marBoxes)
        Assert.DoesNotContain("pay_tbl", TableNamesInDb())
        Dim nRows As Integer
        Dim dicBuy As Dictionary(Of String, Integer) = ReadTable("buy_tbl", nRows)
        Assert.False(dicBuy.ContainsKey("buy_memo"))
        Assert.Equal(3, nRows)
        Dim arIni As ArrayList = TablesInIni()
        Assert.Null(Named(arIni, "pay_tbl"))
        ' 13 entries remain in buy_tbl's column list once buy_memo is gone.
        Assert.Equal(13, Named(arIni, "buy_tbl").typCols.Length)
        ' The deleted table's box position is gone from the INI as well.
        Assert.False(modKakei.GetTblPosFromIni("pay_tbl", New Point, mobjPub.sInitFilePath))
    End Sub

    <Fact>
    Public Sub PreviewShowsSamplesOfTheColumnsTypeAndReferenceAndFollowsAMove()
        OpenTables()
        Dim frm As frmDBETbl = OpenEditor(1)
        AddColumn(frm, "支払日", "buy_payday", 4, 0)
        Dim objTbl As clsPublic.clsTableInf = Table(1)
        ' Table column 13 appears in preview grid column 12.
        Dim nX As Integer = objTbl.typCols(13).ipointx
        Assert.Equal(12, nX)
        Assert.Equal("支払日", frm.dgvPreview.Columns(nX).HeaderText)
        ' For type 4, row 6 shows the sample 31.
        Assert.Equal(31L, frm.dgvPreview.Item(nX, 6).Value)

        frm.tscmbColType.SelectedIndex = 1
        ' Type 1 shows Int32.MaxValue as its sample, with thousands grouping.
        Assert.Equal(2147483647L, frm.dgvPreview.Item(nX, 6).Value)
        Assert.Equal("###,###,###0", frm.dgvPreview.Item(nX, 6).Style.Format)
        ' Table index 2 is bunr_tbl and display column 1 is bunr_namae; the sample in row 2
        ' becomes a placeholder that names the referenced column.
        frm.tscmbColFr1TblName.SelectedIndex = 2
        frm.tscmbColFr2DispColName.SelectedIndex = 1
        Assert.Equal("bunr_tbl", objTbl.typCols(13).sFrTableName)
        Assert.Equal("bunr_namae", objTbl.typCols(13).sFrTableField)
        Assert.Equal("(分類名称の参照値 ０)", frm.dgvPreview.Item(nX, 2).Value)

        ' Moving left swaps places with column 12: column 13 goes from 12 to 11 and column 12 from
        ' 11 to 12, and the header and reference sample move too.
        frm.tscmdColEditL.PerformClick()
        Assert.Equal(11, objTbl.typCols(13).ipointx)
        Assert.Equal(12, objTbl.typCols(12).ipointx)
        Assert.Equal("支払日", frm.dgvPreview.Columns(11).HeaderText)
        Assert.Equal("(分類名称の参照値 ０)", frm.dgvPreview.Item(11, 2).Value)

        ' A saved text column cannot become a number.
        SelectColumn(frm, 2)
        ' buy_year is already in the database as text, so choosing index 0 is undone: the box
        ' returns to 3 and the type stays eText_IMENG.
        frm.tscmbColType.SelectedIndex = 0
        Assert.Equal(3, frm.tscmbColType.SelectedIndex)
        Assert.Equal(modProfile.enmDataType.eText_IMENG, objTbl.typCols(2).eDataType)
    End Sub

    <Fact>
    Public Sub DeletingAColumnAnotherTableShowsClearsThatReference()
        OpenTables()
        Dim frm As frmDBETbl = OpenEditor(3)
        ' Column 2 of table 3 is shina_name.
        SelectColumn(frm, 2)
        Assert.Equal("shina_name", frm.tstxtColName.Text)
        frm.tscmdColEditDel.PerformClick()
        ' buy_tbl's column 6, buy_naiyouno, loses its reference to the deleted column at once,
        ' before any update.
        Assert.False(modKakei.IsHaveFrKey(Table(1).typCols(6)))
        frm.cmdClose.PerformClick()
        mfrmTbls.cmdDbUpdate.PerformClick()

        Assert.Empty(marBoxes)
        Dim nRows As Integer
        Assert.False(ReadTable("shina_tbl", nRows).ContainsKey("shina_name"))
        Dim objNaiyou As modKakei.typRecordDataType = Named(TablesInIni(), "buy_tbl").typCols(6)
        Assert.Equal("buy_naiyouno", objNaiyou.sFieldName)
        ' After the update the INI also holds the cleared reference.
        Assert.False(modKakei.IsHaveFrKey(objNaiyou))
    End Sub

    ''' <summary>Names are cleared on the way to new ones: two cleared names are no duplicates.</summary>
    <Fact>
    Public Sub NamesOfTwoColumnsCanBothBeCleared()
        OpenTables()
        Dim frm As frmDBETbl = OpenEditor(1)
        AddColumn(frm, "支払方法", "buy_payment", 2, 20)
        AddColumn(frm, "支払日", "buy_payday", 4, 0)
        ' Columns 13 and 14 are the two just added; clearing the names of both must not be
        ' reported as a duplicate.
        For nColNo As Integer = 13 To 14
            SelectColumn(frm, nColNo)
            frm.tstxtColNameJP.Text = ""
            frm.tstxtColName.Text = ""
        Next
        Dim typCols() As modKakei.typRecordDataType = Table(1).typCols
        Assert.Equal({"", "", "", ""}, {typCols(13).sJPName, typCols(13).sFieldName, typCols(14).sJPName, typCols(14).sFieldName})
        Assert.DoesNotContain("重複", frm.tslMsg.Text)
    End Sub

    <Fact>
    Public Sub ClosingAsksToSaveAndAFailedSavePutsBothFilesBack()
        ' The INI bytes are kept to show later that the file is put back exactly.
        Dim abIni() As Byte = IO.File.ReadAllBytes(mobjPub.sInitFilePath)
        OpenTables()
        ' Table 7 is selected and deleted, then a table with no columns is added.
        Invoke(mfrmTbls, "picTbls_MouseDown", Table(7).picTbl, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        mfrmTbls.cmdTblDel.PerformClick()
        mfrmTbls.cmdTblAdd.PerformClick()

        ' The dropped house_tbl is put back when the new table without columns cannot be created.
        manAnswers.Enqueue(DialogResult.Yes)
        ' With Yes queued for the save question, the second box, which shows the CREATE TABLE
        ' statement, gets OK.
        mfrmTbls.Close()
        Assert.Equal(2, marBoxes.Count)
        Assert.Contains("保存しますか", marBoxes(0))
        Assert.Contains("CREATE TABLE Table1", marBoxes(1))
        ' The window stays open after the save is rolled back.
        Assert.False(mfrmTbls.IsDisposed)
        Assert.Contains("house_tbl", TableNamesInDb())
        Assert.Equal(abIni, IO.File.ReadAllBytes(mobjPub.sInitFilePath))
        ' marTbls.Count - 1 gives the table count here, 7 again, so the in-memory list is restored
        ' too.
        Assert.Equal(7, CType(GetField(mfrmTbls, "marTbls"), ArrayList).Count - 1)
        ' The temporary copy of the database is removed after the rollback.
        Assert.False(IO.File.Exists(IO.Path.Combine(mobjPub.sAppPath, "db", "Kakebo_tmp.mdb")))
    End Sub
End Class
