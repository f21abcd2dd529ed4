' Tests and converts boxed values by their CLR TypeCode. GetObjTypeCode underlies the IsObj type
' tests, and IsObjNum combines three of them. IsObjectNull treats Nothing, DBNull and certain
' strings as empty. The private GetobjString and GetobjInteger convert a value using a TypeCode
' the caller has already worked out.
Option Strict On
Option Explicit On 

Module modObj

    ''' <summary>
    ''' オブジェクトから clr の型を見つける
    ''' </summary>
    ''' <param name="objValue">変数</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetObjTypeCode(ByVal objValue As Object) As Integer
        ' GetType is called directly on the value, so passing Nothing raises
        ' NullReferenceException. This holds for every IsObj test that calls this function.
        Dim objType As Type = objValue.GetType
        Dim intType As Integer = CInt(Type.GetTypeCode(objType))

        Return intType
    End Function

    ''' <summary>
    ''' オブジェクトの型が Int32 ならば True
    ''' </summary>
    ''' <param name="objValue">オブジェクト</param>
    ''' <returns></returns>
    ''' <remarks>桁落ちする場合によっては使いたく無い</remarks>
    Public Function IsObjInteger(ByVal objValue As Object) As Boolean
        Dim intType As Integer = GetObjTypeCode(objValue)

        ' Only a boxed Int32 passes. A Short, Byte or Decimal holding a whole number returns
        ' False.
        If intType = TypeCode.Int32 Then
            IsObjInteger = True
        Else
            IsObjInteger = False
        End If

    End Function

    ''' <summary>
    ''' オブジェクトの型が Int64 ならば True
    ''' </summary>
    ''' <param name="objValue">オブジェクト</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsObjLong(ByVal objValue As Object) As Boolean
        Dim intType As Integer = GetObjTypeCode(objValue)

        If intType = TypeCode.Int64 Then
            IsObjLong = True
        Else
            IsObjLong = False
        End If

    End Function

    ''' <summary>
    ''' オブジェクトの型が Double ならば True
    ''' </summary>
    ''' <param name="objValue">オブジェクト</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsObjDouble(ByVal objValue As Object) As Boolean
        Dim intType As Integer = GetObjTypeCode(objValue)

        If intType = TypeCode.Double Then
            IsObjDouble = True
        Else
            IsObjDouble = False
        End If

    End Function

    ''' <summary>
    '''  オブジェクトの型が Int32,64 あるいは 実数double のとき true
    ''' </summary>
    ''' <param name="objValue">オブジェクトの型"</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsObjNum(ByVal objValue As Object) As Boolean
        ' Only Int64, Int32 and Double count as numbers. Single, Decimal and Int16 values return
        ' False.
        If IsObjLong(objValue) OrElse IsObjInteger(objValue) OrElse IsObjDouble(objValue) Then
            IsObjNum = True
        Else
            IsObjNum = False
        End If
    End Function

    ''' <summary>
    ''' オブジェクトの型が 文字列 ならば True
    ''' </summary>
    ''' <param name="objValue">オブジェクト</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsObjString(ByVal objValue As Object) As Boolean
        Dim intType As Integer = GetObjTypeCode(objValue)

        If intType = TypeCode.String Then
            IsObjString = True
        Else
            IsObjString = False
        End If

    End Function

    ''' <summary>
    ''' オブジェクトのデータは 空の値を示しているので真を返す
    ''' </summary>
    ''' <param name="vntValue">string, integer, long, double のtypeCodeとvbnull空の文字列を受け付ける</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsObjectNull(ByVal vntValue As Object) As Boolean
        Dim blnRet As Boolean = False

        ' Nothing is handled before GetType is called, so unlike the IsObj tests this function
        ' accepts it.
        If vntValue Is Nothing Then
            Return True
        End If

        Dim objType As Type = vntValue.GetType
        Dim strTemp As String

        ' Only DBNull and the listed strings count as empty. A numeric zero or a whitespace string
        ' returns False.
        Select Case Type.GetTypeCode(objType)

            Case TypeCode.DBNull
                blnRet = True
            Case TypeCode.String
                strTemp = CStr(vntValue)
                Select Case strTemp
                    Case "", sNull, DBNull.Value.ToString
                        blnRet = True
                End Select
        End Select

        Return blnRet
    End Function

    ''' <summary>
    ''' オブジェクトから文字列を取得する
    ''' </summary>
    ''' <param name="objValue">変数</param>
    ''' <param name="intTypeCode">オブジェクトのtypeCode</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetobjString(ByRef objValue As Object, ByVal intTypeCode As TypeCode) As String

        ' The caller must pass the TypeCode that matches objValue. Types not listed fall back to
        ' ToString, and Double.ToString follows the current culture's number format.
        If intTypeCode = TypeCode.String Then
            Dim strRet As String
            strRet = CStr(objValue)
            GetobjString = strRet
        ElseIf intTypeCode = TypeCode.Int32 Then
            Dim nTmp As Integer
            nTmp = CInt(objValue)
            GetobjString = nTmp.ToString
        ElseIf intTypeCode = TypeCode.Int64 Then
            Dim nTmp As Long
            nTmp = CLng(objValue)
            GetobjString = nTmp.ToString
        ElseIf intTypeCode = TypeCode.Double Then
            Dim dblTmp As Double
            dblTmp = CDbl(objValue)
            GetobjString = dblTmp.ToString
        Else
            GetobjString = objValue.ToString
        End If

    End Function

    ''' <summary>
    ''' オブジェクトから 32 bit整数値を取得する
    ''' </summary>
    ''' <param name="objValue">データは整数値であるべき変数</param>
    ''' <param name="intTypeCode">オブジェクトの型</param>
    ''' <returns>変換した整数値</returns>
    ''' <remarks>32 bit と64 bitの間で桁あふれするかもしれないLong型オブジェクトの扱いに注意</remarks>
    Private Function GetobjInteger(ByRef objValue As Object, ByVal intTypeCode As TypeCode) As Integer
        Dim nItmp As Integer


        ' Any TypeCode not listed here leaves nItmp at 0.
        Select Case intTypeCode
            Case TypeCode.String
                ' Strings are not parsed. Any string, even "12", returns Integer.MinValue.
                nItmp = Integer.MinValue
            Case TypeCode.Int32, TypeCode.Int64
                ' CInt on an Int64 outside the Int32 range throws OverflowException.
                nItmp = CInt(objValue)
            Case TypeCode.Double
                Dim dTmp As Double
                dTmp = CDbl(objValue)
                ' CInt rounds halves to the nearest even number, so 2.5 gives 2 and 3.5 gives 4.
                nItmp = CInt(dTmp) '範囲外の値はオーバーフローで例外送出する
        End Select

        Return CInt(nItmp)
    End Function

End Module
