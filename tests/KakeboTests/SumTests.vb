Imports System.Reflection
Imports Kakebo
Imports Xunit

''' <summary>
''' The summary window (frmSum) with the windows its buttons open (frmSelType, frmSelSum, frmRngSel,
''' frmSumExa), on four purchases in two 分類: 食費 300 and 200 (2026), 日用品 500 (2026) and 450
''' (2025).
''' </summary>
Public Class SumTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own settings object from
    ''' TestData.NewPublic, and IniText reads the INI file that object names.
    ''' </summary>
    Private ReadOnly mobjPub As clsPublic
    ''' <summary>
    ''' Every summary window a test opens is kept here, so Dispose can close them even when an
    ''' assertion stops the test partway.
    ''' </summary>
    Private ReadOnly marSums As New List(Of frmSum)

    Public Sub New()
        mobjPub = TestData.NewPublic()
        ' The default database and INI must be in place before GetSectionName reads them and
        ' before the shared connection opens mobjPub.sDBPath; each Assert.True stops the test in
        ' the constructor if its step reports failure.
        Assert.True(modKakei.PrepareDefaultMdbIni(True, mobjPub))
        modKakei.GetSectionName(mobjPub)
        modKakei.ObjDBAccess = New dbaccess.clsDBAccess()
        Assert.True(modKakei.ObjDBAccess.Connect(mobjPub.sDBPath))
        Dim objDb As dbaccess.clsDBAccess = modKakei.ObjDBAccess
        ' Two 分類 rows with keys 1 and 2, and one row each in shina_tbl and hito_tbl, which every
        ' purchase below refers to as buy_naiyouno 1 and buy_shiyousyano 1.
        TestData.AddRow(objDb, "bunr_tbl", "bunr_no", 1, "bunr_namae", "食費")
        TestData.AddRow(objDb, "bunr_tbl", "bunr_no", 2, "bunr_namae", "日用品")
        TestData.AddRow(objDb, "shina_tbl", "shina_no", 1, "shina_name", "パン")
        TestData.AddRow(objDb, "hito_tbl", "hito_no", 1, "hito_name", "太郎")
        ' Each array is buy_no, year, month, day, 分類 key, amount: 食費 gets 300+200 = 500, 日用品 gets
        ' 500+450 = 950, and the grand total is 1450, the numbers the tests expect.
        For Each arBuy As Object() In {New Object() {1, "2026", 1, 5, 1, 300}, New Object() {2, "2026", 1, 6, 1, 200},
                                       New Object() {3, "2026", 2, 1, 2, 500}, New Object() {4, "2025", 12, 30, 2, 450}}
            TestData.AddRow(objDb, "buy_tbl", "buy_no", arBuy(0), "buy_year", arBuy(1), "buy_month", arBuy(2), "buy_day", arBuy(3),
                            "buy_bunruino", arBuy(4), "buy_naiyouno", 1, "buy_kinaaku", arBuy(5), "buy_shiyousyano", 1)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Summary windows are closed while the shared connection is still open; then the
        ' connection is dropped and the module field cleared, so no test inherits it.
        CloseSums()
        modKakei.ObjDBAccess.DisConnect()
        modKakei.ObjDBAccess = Nothing
    End Sub

    ''' <summary>The summary window on 購入テーブル, as the main menu's 集計 opens it.</summary>
    Private Function OpenSum() As frmSum
        Dim frm As New frmSum()
        ' Both numbers are set before Show; with 1 the window's title names 購入テーブル, as the first
        ' test checks.
        frm.mTableNum = 1
        frm.mSameTblNum = 1
        marSums.Add(frm)
        frm.Show()
        Return frm
    End Function

    ''' <summary>Closing a summary window closes the windows it opened.</summary>
    Private Sub CloseSums()
        ' Opened uses Single, which would throw on a second frmSumExa if an earlier one stayed
        ' open, so the preset test calls this between its two sessions.
        For Each frm As frmSum In marSums
            frm.Close()
            frm.Dispose()
        Next
        ' Cleared so that the call from Dispose, after a test has already called this, touches no
        ' disposed window.
        marSums.Clear()
    End Sub

    ''' <summary>The one open window of a kind, after a button of the summary window opened it.</summary>
    Private Shared Function Opened(Of T As Form)() As T
        ' Single throws when no such form is open or more than one is, so a button that opened
        ' nothing, or a window left over, fails the test here.
        Return Application.OpenForms.OfType(Of T)().Single()
    End Function

    ''' <summary>Runs the summary with the Start button and returns "total:group..." per row.</summary>
    Private Shared Function Rows(ByVal frm As frmSum) As String()
        ' Start is clicked on every call, so each call reruns the summary with whatever grouping,
        ' sum column and condition are set at that moment.
        frm.cmdStart.PerformClick()
        Dim arRows As New List(Of String)
        ' Column 0 holds the total and the later columns hold the grouping values, joined with
        ' ':'; grouping by 分類 then 年 gives 450:日用品:2025.
        For nRow As Integer = 0 To frm.usrFlg.MaxRow - 1
            Dim strRow As String = CStr(frm.usrFlg.FieldObj(nRow, 0))
            For nCol As Integer = 1 To frm.usrFlg.MaxCol - 1
                strRow = strRow & ":" & CStr(frm.usrFlg.FieldObj(nRow, nCol))
            Next
            arRows.Add(strRow)
        Next
        Return arRows.ToArray()
    End Function

    Private Shared Function Titles(ByVal frmExa As frmSumExa) As Object()
        Return frmExa.lstRng.Items.Cast(Of Object)().ToArray()
    End Function

    Private Shared Sub Raise(ByVal ctl As Control, ByVal strMethod As String, ByVal objArgs As EventArgs)
        ' OnDoubleClick and OnKeyPress are protected members of Control, so they are found with
        ' NonPublic and invoked on the given control to raise its event as user input would.
        GetType(Control).GetMethod(strMethod, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(ctl, {objArgs})
    End Sub

    Private Function IniText() As String
        ' Code page 932 is Shift-JIS; reading the file with it lets the assertions match the
        ' Japanese keys and titles in the INI.
        Return IO.File.ReadAllText(mobjPub.sInitFilePath, Text.Encoding.GetEncoding(932))
    End Function

    <Fact>
    Public Sub SumWindowOpensWithTableTitleAndPurchaseAmount()
        Dim frm As frmSum = OpenSum()

        Assert.Equal("集計選択( 購入テーブル )", frm.Text)
        Assert.Equal("購入金額", frm.txtSumType.Text)
        ' With no grouping there is one row: the grand total 300+200+500+450 = 1450.
        Assert.Equal(New String() {"1450"}, Rows(frm))
    End Sub

    <Fact>
    Public Sub GroupingColumnsAddDeleteAndClearRebuildTheQuery()
        Dim frm As frmSum = OpenSum()
        frm.cmdTypeCng.PerformClick()
        ' The type button leaves frmSelType open, and each later Add, Delete and Clear on it
        ' changes frm's grouping at once, as each Rows call shows.
        Dim frmType As frmSelType = Opened(Of frmSelType)()

        frmType.lstType.SelectedIndex = 4   ' 分類, added twice
        frmType.cmdAdd.PerformClick()
        frmType.cmdAdd.PerformClick()
        ' The second add still leaves a single 分類 column: 食費 300+200 = 500, 日用品 500+450 = 950.
        Assert.Equal(New String() {"500:食費", "950:日用品"}, Rows(frm))

        frmType.lstType.SelectedIndex = 1   ' 年
        frmType.cmdAdd.PerformClick()
        ' Adding 年 splits 日用品 into 2025 (450) and 2026 (500); 食費 has only purchases from 2026.
        Assert.Equal(New String() {"500:食費:2026", "450:日用品:2025", "500:日用品:2026"}, Rows(frm))

        ' Delete takes off 年, and the rows go back to the 分類 totals.
        frmType.cmdDel.PerformClick()
        Assert.Equal(New String() {"500:食費", "950:日用品"}, Rows(frm))

        frmType.cmdClear.PerformClick()
        ' Clear empties the grouping list on the summary window itself, and the single total row
        ' returns.
        Assert.Empty(frm.lstType.Items)
        Assert.Equal(New String() {"1450"}, Rows(frm))
    End Sub

    <Fact>
    Public Sub SumColumnListsNumericColumnsAndTotalsThePickedOne()
        Dim frm As frmSum = OpenSum()
        ' TypesAdd sets the grouping directly, with 5 as the column number of 分類, the number the
        ' preset test later finds in the INI's RCond entry.
        frm.TypesAdd("分類", 5)
        frm.cmdSumCng.PerformClick()
        Dim frmSumCol As frmSelSum = Opened(Of frmSelSum)()

        Assert.Equal(New Object() {"購入番号", "月", "日", "購入金額", "購入時間"}, frmSumCol.lstType.Items.Cast(Of Object)().ToArray())
        ' Selecting an item is enough to change the sum column, with no button pressed: the months
        ' add up to 1+1 = 2 for 食費 and 2+12 = 14 for 日用品.
        frmSumCol.lstType.SelectedIndex = 1
        Assert.Equal("月", frm.txtSumType.Text)
        Assert.Equal(New String() {"2:食費", "14:日用品"}, Rows(frm))
    End Sub

    <Fact>
    Public Sub RangeConditionListsStoredValuesAndTurnsLookupNamesIntoKeys()
        Dim frm As frmSum = OpenSum()
        frm.TypesAdd("分類", 5)
        frm.CmdRangeCng.PerformClick()
        Dim frmRng As frmRngSel = Opened(Of frmRngSel)()

        frmRng.lstType.SelectedIndex = 1    ' 年
        ' Picking a column lists the distinct values stored in it, here the two years in ascending
        ' order.
        Assert.Equal(New String() {"2025", "2026"}, frmRng.lstDatas.Items.Cast(Of Object)().Select(Function(o) CStr(o)).ToArray())
        ' Each Add appends the selected column, operator or value to the condition, so a column,
        ' an operator and a value take three adds.
        frmRng.cmdAdd.PerformClick()
        frmRng.lstType.SelectedIndex = frmRng.lstType.Items.Count - 1     ' 演算子一覧
        frmRng.lstDatas.SelectedIndex = 0   ' =
        frmRng.cmdAdd.PerformClick()
        frmRng.lstType.SelectedIndex = 1
        frmRng.lstDatas.SelectedIndex = 1   ' 2026
        frmRng.cmdAdd.PerformClick()
        Assert.Equal("年 = 2026", frmRng.RchCond.Text)
        ' The condition takes effect on the summary while the range window stays open: 食費 300+200
        ' = 500, 日用品 500.
        Assert.Equal(New String() {"500:食費", "500:日用品"}, Rows(frm))
        Assert.Equal("年 = 2026", frm.txtRng.Text)

        ' SetJpSql takes a whole condition in Japanese names; 分類 = '日用品' becomes key 2, the key
        ' given to 日用品 in the constructor.
        frmRng.SetJpSql("年 = 2026 AND 購入金額 >= 300 AND 分類 = '日用品'")
        Assert.Contains("buy_tbl.buy_bunruino = 2", frm.txtCond.Text)
        ' Only 日用品 in 2026 at 500 meets all three terms.
        Assert.Equal(New String() {"500:日用品"}, Rows(frm))

        ' Reopened, the range window shows the condition and keeps it.
        frm.CmdRangeCng.PerformClick()
        Assert.Equal("年 = 2026 AND 購入金額 >= 300 AND 分類 = '日用品'", frmRng.RchCond.Text)
        Assert.Equal(New String() {"500:日用品"}, Rows(frm))

        ' A condition broken over lines with Enter, and ending in a line break.
        frmRng.SetJpSql("年 = 2026" & vbLf & "AND 購入金額 >= 300  " & vbCrLf)
        ' An empty status means the LF, the trailing spaces and the CRLF were accepted; the rows
        ' are the 2026 purchases of at least 300: 食費 300 (the 200 drops out) and 日用品 500.
        Assert.Equal("", frmRng.tslStatus.Text)
        Assert.Equal(New String() {"300:食費", "500:日用品"}, Rows(frm))
    End Sub

    <Fact>
    Public Sub PieChartDrawsEachGroupsShareAndZooms()
        Dim frm As frmSum = OpenSum()
        frm.TypesAdd("分類", 5)
        Assert.Equal(New String() {"500:食費", "950:日用品"}, Rows(frm))

        frm.cmdViewCng.PerformClick()
        ' Pumping messages with DoEvents for half a second lets the timer tick; sleeping alone
        ' would let no tick run.
        Dim dtEnd As Date = Date.Now.AddMilliseconds(500)
        While Date.Now < dtEnd  ' the draw timer puts the picture in place
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Assert.True(frm.pnlGraph.Visible)
        Dim bmp As Bitmap = CType(frm.picGraph.Image, Bitmap)
        Assert.NotNull(bmp)
        ' 食費 is filled with the table's first colour, 日用品 (66 %) with its second.
        Dim nFirst As Integer = 0, nSecond As Integer = 0
        For x As Integer = 0 To bmp.Width - 1
            For y As Integer = 0 To bmp.Height - 1
                Dim nArgb As Integer = bmp.GetPixel(x, y).ToArgb()
                If nArgb = Color.CornflowerBlue.ToArgb() Then nFirst += 1
                If nArgb = Color.MediumOrchid.ToArgb() Then nSecond += 1
            Next
        Next
        ' 日用品's share of the coloured pixels should be near 950/1450 ≈ 0.655; the range leaves
        ' room on both sides of that value.
        Assert.InRange(nSecond / (nFirst + nSecond), 0.6, 0.72)

        Dim nWidth As Integer = frm.picGraph.Width
        frm.cmdZoomIn.PerformClick()
        Assert.True(frm.picGraph.Width > nWidth)
        frm.cmdZoomOut.PerformClick()
        ' Zooming out after zooming in brings the width back to within one pixel of where it
        ' started.
        Assert.InRange(frm.picGraph.Width, nWidth - 1, nWidth + 1)

        ' Purchases of 0 yen come to a total of nothing, and the chart has no slice to draw.
        TestData.AddRow(modKakei.ObjDBAccess, "buy_tbl", "buy_no", 5, "buy_year", "2026", "buy_month", 3, "buy_day", 1,
                        "buy_bunruino", 1, "buy_naiyouno", 1, "buy_kinaaku", 0, "buy_shiyousyano", 1)
        frm.cmdViewCng.PerformClick()
        frm.CmdRangeCng.PerformClick()
        ' 購入金額 = 0 keeps only purchase 5, so the one group, 食費, totals 0, and the chart must still
        ' be shown when the sum of all shares is 0.
        Opened(Of frmRngSel)().SetJpSql("購入金額 = 0")
        Assert.Equal(New String() {"0:食費"}, Rows(frm))
        frm.cmdViewCng.PerformClick()
        Assert.True(frm.pnlGraph.Visible)
    End Sub

    <Fact>
    Public Sub SortOrdersTheRowsByTheCurrentColumn()
        Dim frm As frmSum = OpenSum()
        frm.TypesAdd("分類", 5)
        frm.TypesAdd("年", 2)
        Assert.Equal(New String() {"500:食費:2026", "450:日用品:2025", "500:日用品:2026"}, Rows(frm))

        ' Sort puts the smallest total first: 450 (日用品, 2025) moves to row 0, and column 2 holds
        ' its year.
        frm.cmdSort.PerformClick()
        Assert.Equal("450", CStr(frm.usrFlg.FieldObj(0, 0)))
        Assert.Equal("2025", CStr(frm.usrFlg.FieldObj(0, 2)))
    End Sub

    ''' <summary>
    ''' frmSumExa reads each grouping column back with VB6.GetItemData: TypesAdd keeps the column
    ''' number with the list item, else the preset is saved with column 0 and setting it back throws.
    ''' </summary>
    <Fact>
    Public Sub PresetSavedWithGroupingAndConditionComesBackAfterARestart()
        Dim frm As frmSum = OpenSum()
        frm.TypesAdd("分類", 5)
        frm.CmdRangeCng.PerformClick()
        Opened(Of frmRngSel)().SetJpSql("年 = 2026")
        ' The rows under this condition are kept to compare with the rows produced once the preset
        ' is set back after the restart.
        Dim arExpect As String() = Rows(frm)
        Assert.Equal(New String() {"500:食費", "500:日用品"}, arExpect)

        frm.cmdTemp.PerformClick()
        Dim frmExa As frmSumExa = Opened(Of frmSumExa)()
        ' Three presets exist before saving, so the saved one becomes the fourth.
        Assert.Equal(New Object() {"年ごとの総額", "年ごとで分類した総額", "月ごとで分類した総額"}, Titles(frmExa))
        frmExa.cmdSave.PerformClick()
        ' Closing the summary window also closes frmSumExa, so the next Opened(Of frmSumExa) finds
        ' only one.
        CloseSums()

        Dim strIni As String = IniText()
        ' The fourth preset is stored under Sum( 03 ), so numbering counts from 00; RCond( 00 )
        ' holds 5, the column number given to TypesAdd, and JpSql holds the condition text.
        Assert.Contains("SumTNum( 01 )Sum( 03 )Title=""設定中の集計設定""", strIni)
        Assert.Contains("SumTNum( 01 )Sum( 03 )RCond( 00 )=""5""", strIni)
        Assert.Contains("SumTNum( 01 )Sum( 03 )JpSql=""年 = 2026""", strIni)

        frm = OpenSum()
        frm.cmdTemp.PerformClick()
        frmExa = Opened(Of frmSumExa)()
        ' Index 3 is the preset saved above, read back from the INI after the three that were
        ' there before.
        frmExa.lstRng.SelectedIndex = 3
        frmExa.cmdSet.PerformClick()
        Assert.Equal(New Object() {"分類"}, frm.lstType.Items.Cast(Of Object)().ToArray())
        Assert.Equal("年 = 2026", frm.txtRng.Text)
        Assert.Equal("購入金額", frm.txtSumType.Text)
        ' Grouping, condition and sum column all come back, so the summary gives the same rows as
        ' before saving.
        Assert.Equal(arExpect, Rows(frm))
    End Sub

    ''' <summary>
    ''' Each change of the presets rewrites the INI through a copy: the rest of the file, in
    ''' Shift-JIS, must come through with its Japanese names.
    ''' </summary>
    <Fact>
    Public Sub PresetsAreRenamedAndDeletedKeepingTheIniJapaneseText()
        Dim frm As frmSum = OpenSum()
        frm.cmdTemp.PerformClick()
        Dim frmExa As frmSumExa = Opened(Of frmSumExa)()

        frmExa.lstRng.SelectedIndex = 2
        ' A double click on the third title, 月ごとで分類した総額, opens the box for a new name.
        Raise(frmExa.lstRng, "OnDoubleClick", EventArgs.Empty)
        frmExa.txtRngCng.Text = "捨てる名前"
        ' Escape (27) abandons the typed name, and the INI never receives it.
        Raise(frmExa.txtRngCng, "OnKeyPress", New KeyPressEventArgs(ChrW(27)))
        Assert.DoesNotContain("捨てる名前", IniText())
        Raise(frmExa.lstRng, "OnDoubleClick", EventArgs.Empty)
        frmExa.txtRngCng.Text = "月別の分類"
        ' Enter (13) stores the new name.
        Raise(frmExa.txtRngCng, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
        frmExa.lstRng.SelectedIndex = 0
        ' Deleting index 0 removes 年ごとの総額, and the two remaining presets move up one place.
        frmExa.cmdDel.PerformClick()

        Assert.Equal(New Object() {"年ごとで分類した総額", "月別の分類"}, Titles(frmExa))
        Dim strIni As String = IniText()
        ' After the delete, the renamed preset sits at Sum( 01 ) and nothing is left at Sum( 02 ),
        ' so the entries are renumbered from 00.
        Assert.Contains("SumTNum( 01 )Sum( 01 )Title=""月別の分類""", strIni)
        Assert.DoesNotContain("SumTNum( 01 )Sum( 02 )", strIni)
        ' The Japanese table and column names elsewhere in the INI must read back unchanged after
        ' these rewrites.
        Assert.Equal("購入テーブル", modKakei.GetTableJPName(mobjPub.TableSectionName(1), mobjPub))
        Dim typCol As modKakei.typRecordDataType = Nothing
        modKakei.GetRecord(typCol, 5, "buy_tbl", mobjPub)
        Assert.Equal("分類", typCol.sJPName)
    End Sub
End Class
