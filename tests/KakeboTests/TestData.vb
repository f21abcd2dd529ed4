Imports Kakebo

''' <summary>
''' A fresh data folder for each test: the program's paths (db\Kakebo.ini, db\Kakebo.mdb) point into
''' a new temporary folder, as InitApp_1st sets them beside Kakebo.exe.
''' </summary>
Friend Module TestData
    Friend Function NewPublic() As clsPublic
        modProfile.sNull = Chr(0)
        Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "kakebo-test-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(IO.Path.Combine(strDir, "db"))
        Dim objPub As New clsPublic
        objPub.sAppPath = strDir
        objPub.sInitFilePath = strDir & "\db\Kakebo.ini"
        objPub.sDBPath = strDir & "\db\Kakebo.mdb"
        modKakei.ObjPublic = objPub
        Return objPub
    End Function

    ''' <summary>A table's rows as the program reads them.</summary>
    Friend Function OpenRecords(ByVal objDb As dbaccess.clsDBAccess, ByVal strTbl As String) As dbaccess.clsDBRecord
        Dim objRs As New dbaccess.clsDBRecord(objDb, AddressOf frmDBMaintain.RetObjDiff)
        objRs.GetRecordSet(strTbl)
        Return objRs
    End Function

    ''' <summary>Stores one row as the program does, through clsDBRecord: field name, value, field name, value...</summary>
    Friend Sub AddRow(ByVal objDb As dbaccess.clsDBAccess, ByVal strTbl As String, ByVal ParamArray arFields() As Object)
        Dim objRs As dbaccess.clsDBRecord = OpenRecords(objDb, strTbl)
        objRs.AddNew()
        objRs.RowEdit()
        For n As Integer = 0 To arFields.Length - 1 Step 2
            objRs.Field(CStr(arFields(n))) = arFields(n + 1)
        Next
        objRs.RowUpDate()
        objRs.BatchUpdate()
        objRs.CloseRecordSet()
    End Sub
End Module
