''' <summary>
''' Defines the comparison operators for sum conditions and typSumCondInf, which holds one sum's
''' title, integer types, summed column number, two SQL strings (strJpSql and strSql) and table
''' names. It also defines the key names under which these sum settings are stored.
''' </summary>
Module modSum

    Public Enum enmOperator
        enmOpeNone
        enmOpeEqual
        enmOpeLower
        enmOpeEqLower
        enmOpeHigher
        enmOpeEqHigher
    End Enum
    Public Structure typSumCondInf
        Public strTitle As String
        Public intTypes() As Integer
        Public intSumCol As Integer
        Public strJpSql As String
        Public strSql As String
        Public strTbls() As String
    End Structure

    Public Const strINI_SUMTBL As String = "SumTNum"
    Public Const strINI_SUMTBL_SUM As String = "Sum"
    Public Const strINI_SUMTBL_SUM_TITLE As String = "Title"
    Public Const strINI_SUMTBL_SUM_RANGECOND As String = "RCond"
    Public Const strINI_SUMTBL_SUM_SUMCOLNUM As String = "SumColumNumber"
    Public Const strINI_SUMTBL_SUM_JPSQL As String = "JpSql"
    Public Const strINI_SUMTBL_SUM_SQL As String = "Sql"
    Public Const strINI_SUMTBL_SUM_TBLS As String = "Tables"

End Module
