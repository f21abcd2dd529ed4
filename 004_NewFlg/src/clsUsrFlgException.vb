''' <summary>
''' usrFlg のプロパティに受け付けない値が渡されたときの例外
''' </summary>
Public Class clsUsrFlgException
    Inherits Exception

    Public Enum USRFLG_ERRNUM
        USRFLG_NOTACCEPT_INDEX_COL
        USRFLG_NOTACCEPT_INDEX_ROW
    End Enum

    Public Sub New(ByVal eErrNum As USRFLG_ERRNUM)
        ' The message is just the member's name, for example "USRFLG_NOTACCEPT_INDEX_ROW", with no
        ' further text.
        MyBase.New(eErrNum.ToString)
    End Sub
End Class
