''' <summary>
''' usrFlg の部品をまとめて渡す橋渡し (SelAll, show_r_menu が受け取る)
''' </summary>
Public Class clsInBridge
    Public DGV As DGViewEx
    Public TextBox As TextBox
    Public USRFLG As usrFlg
End Class
