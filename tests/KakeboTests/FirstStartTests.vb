Imports Kakebo
Imports clsDBAccess = dbaccess.clsDBAccess
Imports clsDBRecord = dbaccess.clsDBRecord
Imports Xunit

Public Class FirstStartTests
    <Fact>
    Public Sub FirstStartCreatesTheIniAndEveryTableEmpty()
        Dim objPub As clsPublic = TestData.NewPublic()

        Assert.True(modKakei.PrepareDefaultMdbIni(True, objPub))

        Dim arTbls As ArrayList = Nothing
        modMdb.GetTblDefsFromIni(arTbls, objPub.sInitFilePath)
        Assert.Equal(8, arTbls.Count)
        Dim objDb As New clsDBAccess
        Assert.True(objDb.Connect(objPub.sDBPath))
        For nTbl As Integer = 1 To arTbls.Count - 1
            Dim objRs = TestData.OpenRecords(objDb, clsPublic.clsTableInf.GetTblInf(arTbls, nTbl).strName)
            Assert.Equal(0, objRs.RowCount)
            objRs.CloseRecordSet()
        Next
        objDb.DisConnect()
    End Sub

    <Fact>
    Public Sub AlterColumnBuiltFromTheDefinitionKeepsTheRows()
        Dim objPub As clsPublic = TestData.NewPublic()
        modKakei.PrepareDefaultMdbIni(True, objPub)
        Dim arTbls As ArrayList = Nothing
        modMdb.GetTblDefsFromIni(arTbls, objPub.sInitFilePath)
        Dim objBunr As clsPublic.clsTableInf = clsPublic.clsTableInf.GetTblInf(arTbls, 2)
        Dim objDb As New clsDBAccess
        objDb.Connect(objPub.sDBPath)
        TestData.AddRow(objDb, objBunr.strName, "bunr_no", 1, "bunr_namae", "食費")

        objBunr.typCols(2).iChkInputTxtLen = 40
        Assert.True(objDb.ExecQry("ALTER TABLE [" & objBunr.strName & "] ALTER COLUMN " & modMdb.GetColBuildSql(objBunr, 2, False)))

        Dim objRs = TestData.OpenRecords(objDb, objBunr.strName)
        Assert.Equal(1, objRs.RowCount)
        Assert.Equal("食費", objRs.Field("bunr_namae", 0))
        objRs.CloseRecordSet()
        objDb.DisConnect()
    End Sub
End Class
