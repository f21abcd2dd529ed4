Imports Kakebo
Imports Xunit

Public Class IniTests
    <Fact>
    Public Sub DefaultIniListsEveryTableWithItsJapaneseName()
        Dim objPub As clsPublic = TestData.NewPublic()
        Dim arTbls As ArrayList = Nothing
        modKakei.MakeDefaultTblInf(arTbls)

        Assert.True(modKakei.CreateDefIni(arTbls, objPub.sInitFilePath))
        modKakei.GetSectionName(objPub)

        Assert.Equal(arTbls.Count - 1, objPub.TableNumber)
        Assert.Equal("buy_tbl", objPub.TableSectionName(1))
        Assert.Equal("購入テーブル", modKakei.GetTableJPName(objPub.TableSectionName(1), objPub))
    End Sub
End Class
