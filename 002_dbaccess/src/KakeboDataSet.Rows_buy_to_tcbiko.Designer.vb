Option Strict Off
Option Explicit On

Partial Public Class KakeboDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class buy_tblRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property buy_time() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablebuy_tbl.buy_timeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'buy_tbl' にある列 'buy_time' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablebuy_tbl.buy_timeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Isbuy_yearNull() As Boolean
            Return Me.IsNull(Me.tablebuy_tbl.buy_yearColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setbuy_yearNull()
            Me(Me.tablebuy_tbl.buy_yearColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Isbuy_monthNull() As Boolean
            Return Me.IsNull(Me.tablebuy_tbl.buy_monthColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setbuy_monthNull()
            Me(Me.tablebuy_tbl.buy_monthColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Isbuy_dayNull() As Boolean
            Return Me.IsNull(Me.tablebuy_tbl.buy_dayColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setbuy_dayNull()
            Me(Me.tablebuy_tbl.buy_dayColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Isbuy_bunruinoNull() As Boolean
            Return Me.IsNull(Me.tablebuy_tbl.buy_bunruinoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setbuy_bunruinoNull()
            Me(Me.tablebuy_tbl.buy_bunruinoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Isbuy_naiyounoNull() As Boolean
            Return Me.IsNull(Me.tablebuy_tbl.buy_naiyounoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setbuy_naiyounoNull()
            Me(Me.tablebuy_tbl.buy_naiyounoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Isbuy_kingakuNull() As Boolean
            Return Me.IsNull(Me.tablebuy_tbl.buy_kingakuColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setbuy_kingakuNull()
            Me(Me.tablebuy_tbl.buy_kingakuColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Isbuy_shiyousyanoNull() As Boolean
            Return Me.IsNull(Me.tablebuy_tbl.buy_shiyousyanoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setbuy_shiyousyanoNull()
            Me(Me.tablebuy_tbl.buy_shiyousyanoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Isbuy_bashonoNull() As Boolean
            Return Me.IsNull(Me.tablebuy_tbl.buy_bashonoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setbuy_bashonoNull()
            Me(Me.tablebuy_tbl.buy_bashonoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Isbuy_houseNull() As Boolean
            Return Me.IsNull(Me.tablebuy_tbl.buy_houseColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setbuy_houseNull()
            Me(Me.tablebuy_tbl.buy_houseColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Isbuy_bikoNull() As Boolean
            Return Me.IsNull(Me.tablebuy_tbl.buy_bikoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setbuy_bikoNull()
            Me(Me.tablebuy_tbl.buy_bikoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Isbuy_timeNull() As Boolean
            Return Me.IsNull(Me.tablebuy_tbl.buy_timeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setbuy_timeNull()
            Me(Me.tablebuy_tbl.buy_timeColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")> _
    Public Class hito_tblRow
        Inherits Global.System.Data.DataRow
        
        Private tablehito_tbl As hito_tblDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablehito_tbl = CType(Me.Table,hito_tblDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property hito_name() As String
            Get
                Try 
                    Return CType(Me(Me.tablehito_tbl.hito_nameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'hito_tbl' にある列 'hito_name' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablehito_tbl.hito_nameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property hito_no() As Integer
            Get
                Return CType(Me(Me.tablehito_tbl.hito_noColumn),Integer)
            End Get
            Set
                Me(Me.tablehito_tbl.hito_noColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Ishito_nameNull() As Boolean
            Return Me.IsNull(Me.tablehito_tbl.hito_nameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Sethito_nameNull()
            Me(Me.tablehito_tbl.hito_nameColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")> _
    Public Class house_tblRow
        Inherits Global.System.Data.DataRow
        
        Private tablehouse_tbl As house_tblDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablehouse_tbl = CType(Me.Table,house_tblDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property house_namae() As String
            Get
                Try 
                    Return CType(Me(Me.tablehouse_tbl.house_namaeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'house_tbl' にある列 'house_namae' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablehouse_tbl.house_namaeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property house_no() As Integer
            Get
                Return CType(Me(Me.tablehouse_tbl.house_noColumn),Integer)
            End Get
            Set
                Me(Me.tablehouse_tbl.house_noColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Ishouse_namaeNull() As Boolean
            Return Me.IsNull(Me.tablehouse_tbl.house_namaeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Sethouse_namaeNull()
            Me(Me.tablehouse_tbl.house_namaeColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")> _
    Public Class hspay_tblRow
        Inherits Global.System.Data.DataRow
        
        Private tablehspay_tbl As hspay_tblDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablehspay_tbl = CType(Me.Table,hspay_tblDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property hspay_year() As String
            Get
                Try 
                    Return CType(Me(Me.tablehspay_tbl.hspay_yearColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'hspay_tbl' にある列 'hspay_year' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablehspay_tbl.hspay_yearColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property hspay_month() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablehspay_tbl.hspay_monthColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'hspay_tbl' にある列 'hspay_month' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablehspay_tbl.hspay_monthColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property hspay_kingaku() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablehspay_tbl.hspay_kingakuColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'hspay_tbl' にある列 'hspay_kingaku' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablehspay_tbl.hspay_kingakuColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property hspay_tesuryo() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablehspay_tbl.hspay_tesuryoColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'hspay_tbl' にある列 'hspay_tesuryo' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablehspay_tbl.hspay_tesuryoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property hspay_payback() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablehspay_tbl.hspay_paybackColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'hspay_tbl' にある列 'hspay_payback' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablehspay_tbl.hspay_paybackColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property hspay_paybackok() As String
            Get
                Try 
                    Return CType(Me(Me.tablehspay_tbl.hspay_paybackokColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'hspay_tbl' にある列 'hspay_paybackok' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablehspay_tbl.hspay_paybackokColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property hspay_payyear() As String
            Get
                Try 
                    Return CType(Me(Me.tablehspay_tbl.hspay_payyearColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'hspay_tbl' にある列 'hspay_payyear' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablehspay_tbl.hspay_payyearColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property hspay_paymonth() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablehspay_tbl.hspay_paymonthColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'hspay_tbl' にある列 'hspay_paymonth' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablehspay_tbl.hspay_paymonthColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property hspay_payday() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablehspay_tbl.hspay_paydayColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'hspay_tbl' にある列 'hspay_payday' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablehspay_tbl.hspay_paydayColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property hspay_tcnameno() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablehspay_tbl.hspay_tcnamenoColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'hspay_tbl' にある列 'hspay_tcnameno' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablehspay_tbl.hspay_tcnamenoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property hspay_bikono() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablehspay_tbl.hspay_bikonoColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'hspay_tbl' にある列 'hspay_bikono' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablehspay_tbl.hspay_bikonoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property hspay_no() As Integer
            Get
                Return CType(Me(Me.tablehspay_tbl.hspay_noColumn),Integer)
            End Get
            Set
                Me(Me.tablehspay_tbl.hspay_noColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Ishspay_yearNull() As Boolean
            Return Me.IsNull(Me.tablehspay_tbl.hspay_yearColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Sethspay_yearNull()
            Me(Me.tablehspay_tbl.hspay_yearColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Ishspay_monthNull() As Boolean
            Return Me.IsNull(Me.tablehspay_tbl.hspay_monthColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Sethspay_monthNull()
            Me(Me.tablehspay_tbl.hspay_monthColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Ishspay_kingakuNull() As Boolean
            Return Me.IsNull(Me.tablehspay_tbl.hspay_kingakuColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Sethspay_kingakuNull()
            Me(Me.tablehspay_tbl.hspay_kingakuColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Ishspay_tesuryoNull() As Boolean
            Return Me.IsNull(Me.tablehspay_tbl.hspay_tesuryoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Sethspay_tesuryoNull()
            Me(Me.tablehspay_tbl.hspay_tesuryoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Ishspay_paybackNull() As Boolean
            Return Me.IsNull(Me.tablehspay_tbl.hspay_paybackColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Sethspay_paybackNull()
            Me(Me.tablehspay_tbl.hspay_paybackColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Ishspay_paybackokNull() As Boolean
            Return Me.IsNull(Me.tablehspay_tbl.hspay_paybackokColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Sethspay_paybackokNull()
            Me(Me.tablehspay_tbl.hspay_paybackokColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Ishspay_payyearNull() As Boolean
            Return Me.IsNull(Me.tablehspay_tbl.hspay_payyearColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Sethspay_payyearNull()
            Me(Me.tablehspay_tbl.hspay_payyearColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Ishspay_paymonthNull() As Boolean
            Return Me.IsNull(Me.tablehspay_tbl.hspay_paymonthColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Sethspay_paymonthNull()
            Me(Me.tablehspay_tbl.hspay_paymonthColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Ishspay_paydayNull() As Boolean
            Return Me.IsNull(Me.tablehspay_tbl.hspay_paydayColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Sethspay_paydayNull()
            Me(Me.tablehspay_tbl.hspay_paydayColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Ishspay_tcnamenoNull() As Boolean
            Return Me.IsNull(Me.tablehspay_tbl.hspay_tcnamenoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Sethspay_tcnamenoNull()
            Me(Me.tablehspay_tbl.hspay_tcnamenoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Ishspay_bikonoNull() As Boolean
            Return Me.IsNull(Me.tablehspay_tbl.hspay_bikonoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Sethspay_bikonoNull()
            Me(Me.tablehspay_tbl.hspay_bikonoColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")> _
    Public Class hspbiko_tblRow
        Inherits Global.System.Data.DataRow
        
        Private tablehspbiko_tbl As hspbiko_tblDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablehspbiko_tbl = CType(Me.Table,hspbiko_tblDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property hspbiko_biko() As String
            Get
                Try 
                    Return CType(Me(Me.tablehspbiko_tbl.hspbiko_bikoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'hspbiko_tbl' にある列 'hspbiko_biko' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablehspbiko_tbl.hspbiko_bikoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property hspbiko_no() As Integer
            Get
                Return CType(Me(Me.tablehspbiko_tbl.hspbiko_noColumn),Integer)
            End Get
            Set
                Me(Me.tablehspbiko_tbl.hspbiko_noColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Ishspbiko_bikoNull() As Boolean
            Return Me.IsNull(Me.tablehspbiko_tbl.hspbiko_bikoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Sethspbiko_bikoNull()
            Me(Me.tablehspbiko_tbl.hspbiko_bikoColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")> _
    Public Class mise_tblRow
        Inherits Global.System.Data.DataRow
        
        Private tablemise_tbl As mise_tblDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablemise_tbl = CType(Me.Table,mise_tblDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property mise_namae() As String
            Get
                Try 
                    Return CType(Me(Me.tablemise_tbl.mise_namaeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'mise_tbl' にある列 'mise_namae' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablemise_tbl.mise_namaeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property mise_basyo() As String
            Get
                Try 
                    Return CType(Me(Me.tablemise_tbl.mise_basyoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'mise_tbl' にある列 'mise_basyo' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablemise_tbl.mise_basyoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property mise_no() As Integer
            Get
                Return CType(Me(Me.tablemise_tbl.mise_noColumn),Integer)
            End Get
            Set
                Me(Me.tablemise_tbl.mise_noColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Ismise_namaeNull() As Boolean
            Return Me.IsNull(Me.tablemise_tbl.mise_namaeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setmise_namaeNull()
            Me(Me.tablemise_tbl.mise_namaeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Ismise_basyoNull() As Boolean
            Return Me.IsNull(Me.tablemise_tbl.mise_basyoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setmise_basyoNull()
            Me(Me.tablemise_tbl.mise_basyoColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")> _
    Public Class shina_tblRow
        Inherits Global.System.Data.DataRow
        
        Private tableshina_tbl As shina_tblDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableshina_tbl = CType(Me.Table,shina_tblDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property shina_name() As String
            Get
                Try 
                    Return CType(Me(Me.tableshina_tbl.shina_nameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'shina_tbl' にある列 'shina_name' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableshina_tbl.shina_nameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property shina_no() As Integer
            Get
                Return CType(Me(Me.tableshina_tbl.shina_noColumn),Integer)
            End Get
            Set
                Me(Me.tableshina_tbl.shina_noColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Isshina_nameNull() As Boolean
            Return Me.IsNull(Me.tableshina_tbl.shina_nameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setshina_nameNull()
            Me(Me.tableshina_tbl.shina_nameColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")> _
    Partial Public Class tcbiko_tblRow
        Inherits Global.System.Data.DataRow
        
        Private tabletcbiko_tbl As tcbiko_tblDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tabletcbiko_tbl = CType(Me.Table,tcbiko_tblDataTable)
        End Sub
        
    End Class
    
End Class
