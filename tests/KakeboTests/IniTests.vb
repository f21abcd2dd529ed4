Imports Kakebo
Imports Xunit

Public Class IniTests
    <Fact>
    Public Sub DefaultIniReadsBackAsTheDefinitionsItWasWrittenFrom()
        Dim objPub As clsPublic = TestData.NewPublic()
        Dim arWritten As ArrayList = Nothing
        modKakei.MakeDefaultTblInf(arWritten)
        modKakei.CreateDefIni(arWritten, objPub.sInitFilePath)

        Dim arRead As ArrayList = Nothing
        modMdb.GetTblDefsFromIni(arRead, objPub.sInitFilePath)

        Assert.Equal(arWritten.Count, arRead.Count)
        For nTbl As Integer = 1 To arWritten.Count - 1
            Dim objW = clsPublic.clsTableInf.GetTblInf(arWritten, nTbl)
            Dim objR = clsPublic.clsTableInf.GetTblInf(arRead, nTbl)
            Assert.Equal(objW.strName, objR.strName)
            Assert.Equal(objW.strNameJP, objR.strNameJP)
            Assert.Equal(objW.typCols.Length, objR.typCols.Length)
            For nCol As Integer = 1 To objW.typCols.Length - 1
                Dim w = objW.typCols(nCol), r = objR.typCols(nCol)
                Assert.Equal(w.sFieldName, r.sFieldName)
                Assert.Equal(w.sJPName, r.sJPName)
                Assert.Equal(w.eDataType, r.eDataType)
                Assert.Equal(w.sFrTableName, r.sFrTableName)
                Assert.Equal(w.blMainKey, r.blMainKey)
                Assert.Equal(w.blNullPermmit, r.blNullPermmit)
                Assert.Equal(w.blUnique, r.blUnique)
                Assert.Equal(w.iChkInputTxtLen, r.iChkInputTxtLen)
            Next
        Next
    End Sub
End Class
