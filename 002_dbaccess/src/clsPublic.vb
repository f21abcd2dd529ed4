' Keeps a shared registry of open ODBC transactions, grouped per clsDBAccess object and numbered
' within each group, so code holding only the object and a number can find the transaction.
' clsDBAccess adds and deletes entries and clsDBRecord looks them up. A helper module decides
' whether a value counts as empty: Nothing, DBNull, or certain strings.
Option Strict Off
Option Explicit On
Imports System.Data.Odbc

Public Class clsPublic
    ''' <summary>
    ''' アクセス間で使用するトランザクションを管理する
    ''' </summary>
    ''' <remarks></remarks>
    Public Class Trans
        ''' <remarks>Key=CLSDBACCESSオブジェクト, ITEM=トランザクションリスト(Key=トランザクションレコードセット番号, ITEM=odbcTransaction)</remarks>
        Private Shared mhshDBTranses As Hashtable

        ''' <summary>
        ''' DBアクセス毎にトランザクションオブジェクトをデータベースアクセスに対応させる
        ''' </summary>
        ''' <param name="objDBaccess">dbアクセスオブジェクト(kakeboの場合</param>
        ''' <param name="objTrans"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Add(ByVal objDBaccess As dbaccess.clsDBAccess, ByVal objTrans As OdbcTransaction) As Integer
            ' Keys are clsDBAccess instances, compared by reference, so each connection object
            ' gets its own SortedList of numbered transactions; the table is created on first use
            ' and again after Delete has set it to Nothing.
            If mhshDBTranses Is Nothing Then mhshDBTranses = New Hashtable
            If mhshDBTranses.ContainsKey(objDBaccess) = False Then
                Dim objSrtTras As New SortedList
                mhshDBTranses.Add(objDBaccess, objSrtTras)
            End If
            Dim objSrtLstTrans As SortedList = CType(mhshDBTranses.Item(objDBaccess), SortedList)
            Dim nKeyNo As Integer
            Dim nMax As Integer

            ' SortedList keeps keys ascending, so the last key is the largest and the new number
            ' is one above it; with keys 0 and 2 the next is 3, and numbering restarts at 0 once
            ' all are deleted.
            If objSrtLstTrans.Keys.Count > 0 Then
                nMax = objSrtLstTrans.Keys.Count - 1
                nKeyNo = CInt(objSrtLstTrans.GetKey(nMax))
                nKeyNo += 1
            Else
                nKeyNo = 0
            End If
            objSrtLstTrans.Add(nKeyNo, objTrans)
            Add = nKeyNo
        End Function

        ''' <summary>
        ''' トランザクションの管理を削除する
        ''' </summary>
        ''' <param name="objDBaccess">dbアクセスオブジェクト(kakeboの場合</param>
        ''' <param name="nTransNo">トランザクションレコードセット番号</param>
        ''' <remarks></remarks>
        Public Shared Sub Delete(ByVal objDBaccess As dbaccess.clsDBAccess, ByVal nTransNo As Integer)
            ' Removing the last number drops the object's list, and removing the last list sets
            ' the table to Nothing; Delete and Item expect the object to still have at least one
            ' registered number.
            Dim objSrtLstTrans As SortedList = CType(mhshDBTranses.Item(objDBaccess), SortedList)
            objSrtLstTrans.Remove(nTransNo)
            If objSrtLstTrans.Count = 0 Then
                mhshDBTranses.Remove(objDBaccess)
                objSrtLstTrans.Clear() : objSrtLstTrans = Nothing
                If mhshDBTranses.Count = 0 Then
                    mhshDBTranses = Nothing
                End If
            End If
        End Sub

        ''' <summary>
        ''' トランザクションオブジェクトを返す(dbアクセス毎にトランザクションレコードセット番号により問合せ)
        ''' </summary>
        ''' <param name="objDBaccess">dbアクセスオブジェクト(kakeboの場合</param>
        ''' <param name="nTransNo">[Input] dbアクセス毎に管理しているトランザクション番号(Key)</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Item(ByVal objDBaccess As dbaccess.clsDBAccess, ByVal nTransNo As Integer) As OdbcTransaction
            Dim objSrtLstTrans As SortedList = CType(mhshDBTranses.Item(objDBaccess), SortedList)
            ' A number not in the list gives Nothing from SortedList.Item.
            Item = CType(objSrtLstTrans.Item(nTransNo), OdbcTransaction)
        End Function

    End Class
End Class

Module modPub
    ''' <summary>
    ''' Returns True for Nothing, DBNull, and strings that are empty, Chr(0) or equal to
    ''' DBNull.Value.ToString; every other value, including non-string objects, gives False.
    ''' </summary>
    Friend Function IsObjectNull(ByVal vntValue As Object) As Boolean
        Dim lintTypeCode As TypeCode
        Dim lstrTemp As String

        IsObjectNull = False
        If vntValue Is Nothing Then
            IsObjectNull = True
        Else
            'Type値をTypeCode値に変換
            lintTypeCode = Type.GetTypeCode(vntValue.GetType)
            If lintTypeCode = TypeCode.DBNull Then
                'DBNullの場合、Null扱い
                IsObjectNull = True
            ElseIf lintTypeCode = TypeCode.String Then
                'Stringの場合、空文字はNull扱い
                lstrTemp = CType(vntValue, String)
                ' The first two cases have empty bodies and drop through to the True assignment
                ' below; only Case Else leaves with False, so "abc" gives False and "" gives True.
                Select Case lstrTemp
                    Case "", Chr(0)
                    Case DBNull.Value.ToString
                    Case Else
                    Exit Function
                End Select

                '上記のケースに該当すればTrue
                IsObjectNull = True
            End If
        End If
    End Function
End Module
