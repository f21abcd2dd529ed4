Imports Kakebo
Imports Xunit

Public Class IniTests
    <Fact>
    Public Sub DefaultIniReadsBackAsTheDefinitionsItWasWrittenFrom()
        Dim objPub As clsPublic = TestData.NewPublic()
        Dim arWritten As ArrayList = Nothing
        ' Round trip: the definitions built in memory are written by CreateDefIni and parsed back
        ' by GetTblDefsFromIni, so a field lost either way fails below.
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
            ' Comparing lengths first keeps objR.typCols(nCol) in range in the inner loop.
            Assert.Equal(objW.typCols.Length, objR.typCols.Length)
            ' As with the tables, index 0 of each column list is left out, and comparison starts
            ' at 1.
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

    <Fact>
    Public Sub IniWithoutTheVersionKeyIsConvertedAtStartKeepingItsJapaneseNames()
        Dim objPub As clsPublic = TestData.NewPublic()
        modKakei.PrepareDefaultMdbIni(True, objPub)
        ' The same Shift-JIS encoding reads and rewrites the file, so the Japanese names survive,
        ' which the last assert checks.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("SJIS")
        ' As the earlier version wrote it: no version key, widths as CellHeight in tenths.
        IO.File.WriteAllLines(objPub.sInitFilePath, IO.File.ReadAllLines(objPub.sInitFilePath, enc) _
            .Where(Function(s) Not s.StartsWith("DBVER=")).Select(Function(s) s.Replace(" )CellWidth=""100""", " )CellHeight=""1000""")), enc)

        ' InitApp_2nd is not public, so it is called through reflection as the start-up step that
        ' converts the old ini.
        GetType(modKakei).GetMethod("InitApp_2nd", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).Invoke(Nothing, Nothing)
        ' Rereads the section names from the converted file before TableSectionName(1) is used.
        modKakei.GetSectionName(objPub)

        Dim astrLines() As String = IO.File.ReadAllLines(objPub.sInitFilePath, enc)
        ' The version key must be back on the second line, and the width written as 1000 tenths
        ' must read as CellWidth 100.
        Assert.Equal("DBVER=VB2008EXPRESS", astrLines(1))
        Assert.Contains("COL( 01 )CellWidth=""100""", astrLines)
        Assert.Equal("購入テーブル", modKakei.GetTableJPName(objPub.TableSectionName(1), objPub))
    End Sub
End Class
