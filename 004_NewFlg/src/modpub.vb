' Shared helpers for selecting all of a grid's valid range, checking whether a Long value fits a
' column type's allowed range, and emptying nested cell-data lists. The helpers share no state,
' and none needs to be called before another.
Imports NewFlg.DGViewEx.DGViewExLib

Imports NewFlg.usrFlg

Module modpub

    ''全選択
    Public Sub SelAll(ByRef objInD As clsInBridge)
        With objInD.DGV
            .SetSelectedRange(.GetAbsValidRange(Nothing), Nothing)
        End With
    End Sub

#Region "データ型関係"

    '''値が各データの許容範囲内にあるか？
    Private Function IsYear(ByVal lngData As Long) As Boolean
        If lngData < 1 Then Return False
        Return True
    End Function
    Private Function IsMonth(ByVal lngData As Long) As Boolean
        If lngData < 1 Then Return False
        If lngData > 12 Then Return False
        Return True
    End Function
    Private Function IsDay(ByVal lngData As Long) As Boolean
        If lngData < 1 Then Return False
        If lngData > 31 Then Return False
        Return True
    End Function

    '指定した型の中に指定された値が範囲内にあるか？
    Public Function IsLngInType(ByVal lngData As Long, ByVal enmType As usrFlg.enmCOL_TYPE) As Boolean


        ' Day allows 1–31 and month allows 1–12, whatever the month or year. For example,
        ' INT_MONTH with 13 returns False.
        Select Case enmType

            ' These types accept any Long value, including zero and negative numbers.
            Case usrFlg.enmCOL_TYPE.INT, usrFlg.enmCOL_TYPE.INT_CURRENCY, usrFlg.enmCOL_TYPE.TEXT
                '入力条件のチェックがOKだったとき
                Return True

            Case usrFlg.enmCOL_TYPE.INT_DAY
                Return IsDay(lngData)
            Case usrFlg.enmCOL_TYPE.INT_MONTH
                Return IsMonth(lngData)
            Case usrFlg.enmCOL_TYPE.INT_YEAR
                Return IsYear(lngData)
            ' Any other column type is treated as a program error: a message is shown and False is
            ' returned.
            Case Else
                MessageBox.Show("プログラムエラー,usrFlg,IsLngInType：Long型データに対してLong型以外のデータチェックを行おうとしました。")
                Return False
        End Select

    End Function

#End Region

    Public Sub RelasearCellData(ByRef arCellData As ArrayList)

        If arCellData Is Nothing Then Exit Sub

        '再初期化
        Do While arCellData.Count > 0
            ' Every element must be a non-Nothing ArrayList. Otherwise DirectCast or .Count
            ' throws.
            With DirectCast(arCellData.Item(arCellData.Count - 1), ArrayList)
                Do While .Count > 0
                    Dim oDmy As Object = .Item(.Count - 1)
                    .RemoveAt(.Count - 1)
                    oDmy = Nothing
                Loop
                .Clear()
                arCellData.RemoveAt(arCellData.Count - 1)
            End With
        Loop
        arCellData.Clear()
        ' The parameter is ByRef, so this sets the caller's variable to Nothing.
        arCellData = Nothing

    End Sub

End Module
