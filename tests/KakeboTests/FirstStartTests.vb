Imports Kakebo
Imports clsDBAccess = dbaccess.clsDBAccess
Imports clsDBRecord = dbaccess.clsDBRecord
Imports Xunit

Public Class FirstStartTests
    <Fact>
    Public Sub FirstStartCreatesTheIniAndEveryTableEmpty()
        Dim objPub As clsPublic = TestData.NewPublic()

        ' Builds the ini and the database at objPub's paths; everything below reads them back
        ' through separate calls.
        Assert.True(modKakei.PrepareDefaultMdbIni(True, objPub))

        Dim arTbls As ArrayList = Nothing
        modMdb.GetTblDefsFromIni(arTbls, objPub.sInitFilePath)
        Assert.Equal(8, arTbls.Count)
        Dim objDb As New clsDBAccess
        Assert.True(objDb.Connect(objPub.sDBPath))
        ' The loop starts at 1, so of the 8 entries only 7 are checked as tables and entry 0 is
        ' left out.
        For nTbl As Integer = 1 To arTbls.Count - 1
            Dim objRs = TestData.OpenRecords(objDb, clsPublic.clsTableInf.GetTblInf(arTbls, nTbl).strName)
            Assert.Equal(0, objRs.RowCount)
            objRs.CloseRecordSet()
            ' Each column has a grid column of its own, 0 to n-1.
            Dim typCols() As modKakei.typRecordDataType = clsPublic.clsTableInf.GetTblInf(arTbls, nTbl).typCols
            ' typCols(0) is skipped too: with, say, 9 entries the 8 columns' ipointx values,
            ' sorted, must be exactly 0 to 7, with no gap or repeat.
            Assert.Equal(Enumerable.Range(0, typCols.Length - 1), typCols.Skip(1).Select(Function(c) c.ipointx).OrderBy(Function(n) n))
        Next
        objDb.DisConnect()
    End Sub
End Class
