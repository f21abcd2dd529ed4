Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Kakebo
Imports Xunit

''' <summary>
''' Database maintenance as the main menu's DB button opens it (frmDBMaintain, with the main menu
''' hidden and the shared connection dropped): export and import, reset, optimise (frmProgress), the
''' SQL window (frmSQLExcec), the gradient setting (frmDBMetc) and Back. The file dialogs and message
''' boxes the buttons open are answered by <see cref="Answers"/>, in the order they come.
''' </summary>
Public Class MaintenanceTests
    Implements IDisposable

    Private ReadOnly mobjPub As clsPublic
    Private ReadOnly mfrmMenu As frmSelect
    Private ReadOnly mfrmMaint As frmDBMaintain

    ' A database as the first start makes it, three purchases entered, and the maintenance window open.
    Public Sub New()
        mobjPub = TestData.NewPublic()
        Assert.True(modKakei.PrepareDefaultMdbIni(True, mobjPub))
        modKakei.GetSectionName(mobjPub)
        Dim objDb As New dbaccess.clsDBAccess()
        Assert.True(objDb.Connect(mobjPub.sDBPath))
        TestData.AddRow(objDb, "bunr_tbl", "bunr_no", 1, "bunr_namae", "食費")
        TestData.AddRow(objDb, "shina_tbl", "shina_no", 1, "shina_name", "パン")
        TestData.AddRow(objDb, "hito_tbl", "hito_no", 1, "hito_name", "太郎")
        For n As Integer = 1 To 3
            TestData.AddRow(objDb, "buy_tbl", "buy_no", n, "buy_year", "2026", "buy_month", 12, "buy_day", n,
                            "buy_bunruino", 1, "buy_naiyouno", 1, "buy_kinaaku", 100 * n, "buy_shiyousyano", 1)
        Next
        objDb.DisConnect()
        modKakei.ObjDBAccess = Nothing
        mfrmMenu = New frmSelect()
        mfrmMaint = New frmDBMaintain(mfrmMenu)
        mfrmMaint.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not mfrmMaint.IsDisposed Then mfrmMaint.Dispose()
        ' Disposing raises no FormClosing, so the menu does not end the program.
        mfrmMenu.Dispose()
        If modKakei.ObjDBAccess IsNot Nothing Then modKakei.ObjDBAccess.DisConnect()
        modKakei.ObjDBAccess = Nothing
    End Sub

    ' Clicks a button's handler as a click would (the handlers read neither sender nor e).
    Private Shared Sub Click(ByVal frm As Form, ByVal strHandler As String)
        frm.GetType().GetMethod(strHandler, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing,
                                {GetType(Object), GetType(EventArgs)}, Nothing).Invoke(frm, {frm, EventArgs.Empty})
    End Sub

    ' Rows of a table in key order, each as "v1,v2,...".
    Private Shared Function Rows(ByVal strMdb As String, ByVal strTbl As String) As String
        Dim objDb As New dbaccess.clsDBAccess()
        Assert.True(objDb.Connect(strMdb))
        Dim objRs As New dbaccess.clsDBRecord(objDb, AddressOf frmDBMaintain.RetObjDiff)
        objRs.SetSortCol(0)
        objRs.GetRecordSet(strTbl)
        Dim lst As New List(Of String)
        For nRow As Integer = 0 To objRs.RowCount - 1
            Dim cells As New List(Of String)
            For nCol As Integer = 0 To objRs.ColCount - 1
                cells.Add(Convert.ToString(objRs.Field(nCol, nRow)))
            Next
            lst.Add(String.Join(",", cells))
        Next
        objRs.CloseRecordSet()
        objDb.DisConnect()
        Return String.Join(" ", lst)
    End Function

    Private Function IniLines() As String()
        Return File.ReadAllLines(mobjPub.sInitFilePath, System.Text.Encoding.GetEncoding(932))
    End Function

    ' The files in the data folder, by name.
    Private Function DbFiles() As String()
        Return Directory.GetFiles(Path.Combine(mobjPub.sAppPath, "db")).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray()
    End Function

    ''' <summary>
    ''' Answers the modal windows a handler opens, one answer each, in order: a String is typed as the
    ''' file name of a file dialog and confirmed; a DialogResult closes a message box with that
    ''' button. The texts of the message boxes are kept in Messages.
    ''' </summary>
    Private NotInheritable Class Answers
        Implements IDisposable
        Private ReadOnly mqAnswers As Queue(Of Object)
        Private ReadOnly mobjTimer As New Timer() With {.Interval = 100}
        Private mfrmLast As Form
        Friend ReadOnly Messages As New List(Of String)

        Friend Sub New(ByVal ParamArray answers() As Object)
            mqAnswers = New Queue(Of Object)(answers)
            AddHandler mobjTimer.Tick, AddressOf Answer
            mobjTimer.Start()
        End Sub

        Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
            For Each frm As Form In Application.OpenForms
                If Not frm.Modal OrElse Not frm.Visible OrElse frm Is mfrmLast OrElse mqAnswers.Count = 0 Then Continue For
                mfrmLast = frm
                Dim objAnswer As Object = mqAnswers.Dequeue()
                Dim fldOwner As FieldInfo = frm.GetType().GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic)
                If fldOwner IsNot Nothing AndAlso TypeOf fldOwner.GetValue(frm) Is FileDialog Then
                    Dim dlg As Object = fldOwner.GetValue(frm)
                    Dim tFd As Type = GetType(FileDialog)
                    CType(tFd.GetField("fileNameComboBox", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dlg), ComboBox).Text = CStr(objAnswer)
                    CType(tFd.GetField("openSaveButton", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dlg), Button).PerformClick()
                Else
                    Messages.Add(CStr(frm.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm)))
                    frm.DialogResult = CType(objAnswer, DialogResult)
                End If
                Exit For
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            mobjTimer.Stop()
            mobjTimer.Dispose()
        End Sub
    End Class

    <Fact>
    Public Sub ExportResetAndImportBringThePurchasesBackAndTheFolderIsRemembered()
        ' A folder longer than 29 characters, as most folders are.
        Dim strDir As String = Path.Combine(mobjPub.sAppPath, "家計簿のバックアップ")
        Directory.CreateDirectory(strDir)
        Using ans As New Answers(Path.Combine(strDir, "backup"), DialogResult.OK)
            Click(mfrmMaint, "cmdDbExport_Click")
            Assert.Equal({"エクスポートが終了しました。"}, ans.Messages)
        End Using
        Assert.Equal("1,2026,12,1,1,1,100,1,,,, 2,2026,12,2,1,1,200,1,,,, 3,2026,12,3,1,1,300,1,,,,", Rows(Path.Combine(strDir, "backup.mdb"), "buy_tbl"))
        Assert.True(File.Exists(Path.Combine(strDir, "backup.ini")))
        Assert.Contains("DBBackup_LastDirDone=" & strDir, IniLines())

        ' The reset, with its three confirmations (and a ten-second pause before each of the last two).
        Using ans As New Answers(DialogResult.Yes, DialogResult.Yes, DialogResult.Yes, DialogResult.OK)
            Click(mfrmMaint, "cmdDbReset_Click")
            Assert.Equal("全データの初期化が終わりました。", ans.Messages.Last())
        End Using
        Assert.Equal("", Rows(mobjPub.sDBPath, "buy_tbl"))
        Assert.DoesNotContain(IniLines(), Function(l) l.StartsWith("DBBackup_LastDirDone"))

        ' A backup whose mdb another program holds open is not taken, and the live pair stays as it was.
        modProfile.Win32Wrap.WritePrivateProfileString("buy_tbl", "COL( 02 )CellWidth", "99", mobjPub.sInitFilePath)
        Dim strIni() As String = IniLines()
        Using fsOpen As New FileStream(Path.Combine(strDir, "backup.mdb"), FileMode.Open, FileAccess.Read, FileShare.None), _
              ans As New Answers(Path.Combine(strDir, "backup.mdb"), DialogResult.OK)
            Click(mfrmMaint, "cmdDbImport_Click")
            Assert.EndsWith("にコピーできません。処理を中断します。", ans.Messages.Single())
        End Using
        Assert.Equal(strIni, IniLines())
        Assert.Equal("", Rows(mobjPub.sDBPath, "buy_tbl"))
        Assert.Equal({"Kakebo.ini", "Kakebo.mdb"}, DbFiles())

        Using ans As New Answers(Path.Combine(strDir, "backup.mdb"), DialogResult.OK)
            Click(mfrmMaint, "cmdDbImport_Click")
            Assert.Equal({"インポートが終了しました。"}, ans.Messages)
        End Using
        Assert.Equal(Rows(Path.Combine(strDir, "backup.mdb"), "buy_tbl"), Rows(mobjPub.sDBPath, "buy_tbl"))
        Assert.Equal({"Kakebo.ini", "Kakebo.mdb"}, DbFiles())
        ' The folder comes back whole for the next dialog.
        Dim args() As Object = {"", Nothing}
        Assert.True(CBool(GetType(frmDBMaintain).GetMethod("LoadIni_DBMaintainDir", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(mfrmMaint, args)))
        Assert.Equal(strDir, args(0))
    End Sub

    <Fact>
    Public Sub ImportRefusesTheLivePairAndLeavesItAsItIs()
        Dim strBefore As String = Rows(mobjPub.sDBPath, "buy_tbl")
        Using ans As New Answers(mobjPub.sDBPath.Replace("\", "/"), DialogResult.OK)
            Click(mfrmMaint, "cmdDbImport_Click")
            Assert.Single(ans.Messages)
            Assert.EndsWith("は使用中の DB のためインポートできません。別のファイルを指定して下さい。", ans.Messages(0))
        End Using
        Assert.Equal(strBefore, Rows(mobjPub.sDBPath, "buy_tbl"))
        Assert.DoesNotContain(IniLines(), Function(l) l.StartsWith("DBBackup_LastDirDone"))
    End Sub

    <Fact>
    Public Sub OptimiseKeepsEveryRowOfEveryTableAlsoTheEmptyOnes()
        Dim arTbls As ArrayList = Nothing
        modMdb.GetTblDefsFromIni(arTbls, mobjPub.sInitFilePath)
        Dim dicBefore As New Dictionary(Of String, String)
        For n As Integer = 1 To arTbls.Count - 1
            Dim strTbl As String = clsPublic.clsTableInf.GetTblInf(arTbls, n).strName
            dicBefore(strTbl) = Rows(mobjPub.sDBPath, strTbl)
        Next
        Assert.Equal("", dicBefore("mise_tbl"))

        ' The second time the file lacks a table and a column that the ini defines, and they come back empty.
        For Each arDrops As String() In {New String() {}, New String() {"DROP TABLE mise_tbl", "ALTER TABLE buy_tbl DROP COLUMN buy_biko"}}
            Dim objDb As New dbaccess.clsDBAccess()
            Assert.True(objDb.Connect(mobjPub.sDBPath))
            For Each strSql As String In arDrops
                objDb.ExecQry(strSql)
            Next
            objDb.DisConnect()
            Using ans As New Answers(DialogResult.Yes, DialogResult.OK)
                Click(mfrmMaint, "cmdOptimize_Click")
                Assert.Equal("最適化処理が終了しました。", ans.Messages(1))
            End Using
            For Each kv As KeyValuePair(Of String, String) In dicBefore
                Assert.Equal(kv.Value, Rows(mobjPub.sDBPath, kv.Key))
            Next
            Assert.Equal({"Kakebo.ini", "Kakebo.mdb"}, DbFiles())
        Next
    End Sub

    <Fact>
    Public Sub OptimiseAbortedLeavesTheDatabaseAndNoWorkFile()
        Dim strBefore As String = Rows(mobjPub.sDBPath, "buy_tbl")
        Dim frmP As New frmProgress()
        Click(frmP, "cmdAbort_Click")
        Using ans As New Answers(DialogResult.OK)
            Assert.False(modMdb.RebuildMdb(frmP, mobjPub))
            Assert.Equal({"最適化処理を中断しました。"}, ans.Messages)
        End Using
        frmP.Dispose()
        Assert.Equal(strBefore, Rows(mobjPub.sDBPath, "buy_tbl"))
        Assert.Equal({"Kakebo.ini", "Kakebo.mdb"}, DbFiles())
    End Sub

    <Fact>
    Public Sub SqlWindowCreatesAFileAndRunsTheTypedStatementsSeenInTheDataEntryWindow()
        ' A second click finds the open window and opens no other.
        Click(mfrmMaint, "cmdSqlDInput_Click")
        Click(mfrmMaint, "cmdSqlDInput_Click")
        Dim frm As frmSQLExcec = mobjPub.GetForms().OfType(Of frmSQLExcec)().Single()
        Dim grid As NewFlg.usrFlg = CType(GetType(frmSQLExcec).GetProperty("usrFlg", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm), NewFlg.usrFlg)

        ' A new empty file, then the statements on it.
        Dim strNew As String = Path.Combine(mobjPub.sAppPath, "sql.mdb")
        Using ans As New Answers(strNew, DialogResult.OK)
            Click(frm, "cmdCreateMdb_Click")
            Assert.Equal({"mdb ファイルを新規作成しました。" & vbCrLf & strNew}, ans.Messages)
        End Using
        ' A missing file leaves the window unconnected.
        frm.txtpath.Text = Path.Combine(mobjPub.sAppPath, "none.mdb")
        Using ans As New Answers(DialogResult.OK)
            Click(frm, "cmdConnect_Click")
            Assert.Equal({"dbファイルが見つからない！"}, ans.Messages)
        End Using
        Assert.False(frm.cmdSQLExec.Enabled)
        frm.txtpath.Text = strNew
        Click(frm, "cmdConnect_Click")
        Assert.True(frm.cmdSQLExec.Enabled)
        grid.Field(0, 0) = "CREATE TABLE memo (memo_no long, memo_text text(20))"
        grid.Field(1, 0) = "INSERT INTO memo VALUES (1, 'hello')"
        Click(frm, "cmdSQLExec_Click")
        Click(frm, "cmdConnect_Click")
        Assert.False(frm.cmdSQLExec.Enabled)
        Assert.Equal("1,hello", Rows(strNew, "memo"))

        ' The live file: a 分類 added here is in the data entry window afterwards.
        frm.txtpath.Text = mobjPub.sDBPath
        Click(frm, "cmdConnect_Click")
        grid.Field(0, 0) = "INSERT INTO bunr_tbl (bunr_no, bunr_namae) VALUES (2, '外食')"
        grid.Field(1, 0) = ""
        Click(frm, "cmdSQLExec_Click")
        Using New Answers(DialogResult.OK)
            Click(frm, "cmdEnd_Click")
        End Using
        Assert.Empty(mobjPub.GetForms())

        Click(mfrmMaint, "cmdBack_Click")
        Dim frmIn As New EditForm()
        frmIn.Open(2)
        Assert.Equal("外食", frmIn.Grid.Field(1, frmIn.ColOf("bunr_namae")))
        frmIn.Close()
    End Sub

    <Fact>
    Public Sub GradientsOffRedrawEveryWindowAndAreKeptInTheIniAtTheEnd()
        mobjPub.IsGraMode = True
        Click(mfrmMaint, "cmdSqlDInput_Click")
        Dim frmSql As frmSQLExcec = mobjPub.GetForms().OfType(Of frmSQLExcec)().Single()
        Click(mfrmMaint, "cmdEtcFrm_Click")
        Dim frmEtc As frmDBMetc = CType(GetType(frmDBMaintain).GetField("mfrmDBMetc", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(mfrmMaint), frmDBMetc)
        Assert.True(frmEtc.optGraOn.Checked)
        Assert.Equal(Color.Transparent, mfrmMaint.cmdBack.BackColor)

        frmEtc.optGraOff.Checked = True
        Assert.False(mobjPub.IsGraMode)
        Assert.Equal(SystemColors.Control, mfrmMaint.cmdBack.BackColor)
        Assert.Equal(SystemColors.Control, frmSql.cmdSQLExec.BackColor)
        Assert.Equal(SystemColors.Control, frmEtc.cmdClose.BackColor)
        ' What the end of the program stores, and the next start reads.
        modKakei.SaveIni_UseGra()
        Assert.False(modKakei.GetGraFlagFromIni())

        frmEtc.optGraOn.Checked = True
        Assert.Equal(Color.Transparent, frmSql.cmdSQLExec.BackColor)
        modKakei.SaveIni_UseGra()
        Assert.True(modKakei.GetGraFlagFromIni())
        frmEtc.Close()
        frmSql.Dispose()
    End Sub

    <Fact>
    Public Sub BackShowsTheMenuReconnectedWithTheTablesReloaded()
        mfrmMenu.cmbTbl.Items.Clear()
        Click(mfrmMaint, "cmdBack_Click")
        Assert.True(mfrmMaint.IsDisposed)
        Assert.True(mfrmMenu.Visible)
        Assert.Equal(mobjPub.TableNumber, mfrmMenu.cmbTbl.Items.Count)
        Assert.NotNull(modKakei.ObjDBAccess)
        Dim objRs As New dbaccess.clsDBRecord(modKakei.ObjDBAccess, AddressOf frmDBMaintain.RetObjDiff)
        objRs.GetRecordSet("buy_tbl")
        Assert.Equal(3, objRs.RowCount)
        objRs.CloseRecordSet()
    End Sub
End Class
