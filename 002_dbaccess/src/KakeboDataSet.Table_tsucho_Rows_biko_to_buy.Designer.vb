Partial Public Class KakeboDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class tsucho_tblDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "tsucho_tbl"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property tsucho_meigiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columntsucho_meigi
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property tsucho_yearColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columntsucho_year
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property tsucho_monthColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columntsucho_month
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property tsucho_dayColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columntsucho_day
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property tsucho_tekiyoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columntsucho_tekiyo
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property tsucho_naiyoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columntsucho_naiyo
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property tsucho_kingakuColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columntsucho_kingaku
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property tsucho_bikoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columntsucho_biko
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property tsucho_noColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columntsucho_no
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property tsucho_syoninColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columntsucho_syonin
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As tsucho_tblRow
            Get
                Return CType(Me.Rows(index),tsucho_tblRow)
            End Get
        End Property
        
        Public Event tsucho_tblRowChanging As tsucho_tblRowChangeEventHandler
        
        Public Event tsucho_tblRowChanged As tsucho_tblRowChangeEventHandler
        
        Public Event tsucho_tblRowDeleting As tsucho_tblRowChangeEventHandler
        
        Public Event tsucho_tblRowDeleted As tsucho_tblRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub Addtsucho_tblRow(ByVal row As tsucho_tblRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function Addtsucho_tblRow(ByVal tsucho_meigi As Integer, ByVal tsucho_year As String, ByVal tsucho_month As Integer, ByVal tsucho_day As Integer, ByVal tsucho_tekiyo As Integer, ByVal tsucho_naiyo As Integer, ByVal tsucho_kingaku As Integer, ByVal tsucho_biko As Integer, ByVal tsucho_no As Integer, ByVal tsucho_syonin As Integer) As tsucho_tblRow
            Dim rowtsucho_tblRow As tsucho_tblRow = CType(Me.NewRow,tsucho_tblRow)
            Dim columnValuesArray() As Object = New Object() {tsucho_meigi, tsucho_year, tsucho_month, tsucho_day, tsucho_tekiyo, tsucho_naiyo, tsucho_kingaku, tsucho_biko, tsucho_no, tsucho_syonin}
            rowtsucho_tblRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowtsucho_tblRow)
            Return rowtsucho_tblRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function FindBytsucho_no(ByVal tsucho_no As Integer) As tsucho_tblRow
            Return CType(Me.Rows.Find(New Object() {tsucho_no}),tsucho_tblRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As tsucho_tblDataTable = CType(MyBase.Clone,tsucho_tblDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New tsucho_tblDataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columntsucho_meigi = MyBase.Columns("tsucho_meigi")
            Me.columntsucho_year = MyBase.Columns("tsucho_year")
            Me.columntsucho_month = MyBase.Columns("tsucho_month")
            Me.columntsucho_day = MyBase.Columns("tsucho_day")
            Me.columntsucho_tekiyo = MyBase.Columns("tsucho_tekiyo")
            Me.columntsucho_naiyo = MyBase.Columns("tsucho_naiyo")
            Me.columntsucho_kingaku = MyBase.Columns("tsucho_kingaku")
            Me.columntsucho_biko = MyBase.Columns("tsucho_biko")
            Me.columntsucho_no = MyBase.Columns("tsucho_no")
            Me.columntsucho_syonin = MyBase.Columns("tsucho_syonin")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columntsucho_meigi = New Global.System.Data.DataColumn("tsucho_meigi", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntsucho_meigi)
            Me.columntsucho_year = New Global.System.Data.DataColumn("tsucho_year", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntsucho_year)
            Me.columntsucho_month = New Global.System.Data.DataColumn("tsucho_month", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntsucho_month)
            Me.columntsucho_day = New Global.System.Data.DataColumn("tsucho_day", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntsucho_day)
            Me.columntsucho_tekiyo = New Global.System.Data.DataColumn("tsucho_tekiyo", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntsucho_tekiyo)
            Me.columntsucho_naiyo = New Global.System.Data.DataColumn("tsucho_naiyo", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntsucho_naiyo)
            Me.columntsucho_kingaku = New Global.System.Data.DataColumn("tsucho_kingaku", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntsucho_kingaku)
            Me.columntsucho_biko = New Global.System.Data.DataColumn("tsucho_biko", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntsucho_biko)
            Me.columntsucho_no = New Global.System.Data.DataColumn("tsucho_no", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntsucho_no)
            Me.columntsucho_syonin = New Global.System.Data.DataColumn("tsucho_syonin", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntsucho_syonin)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columntsucho_no}, true))
            Me.columntsucho_year.MaxLength = 10
            Me.columntsucho_no.AllowDBNull = false
            Me.columntsucho_no.Unique = true
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Newtsucho_tblRow() As tsucho_tblRow
            Return CType(Me.NewRow,tsucho_tblRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New tsucho_tblRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(tsucho_tblRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent tsucho_tblRowChanged(Me, New tsucho_tblRowChangeEvent(CType(e.Row,tsucho_tblRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent tsucho_tblRowChanging(Me, New tsucho_tblRowChangeEvent(CType(e.Row,tsucho_tblRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent tsucho_tblRowDeleted(Me, New tsucho_tblRowChangeEvent(CType(e.Row,tsucho_tblRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent tsucho_tblRowDeleting(Me, New tsucho_tblRowChangeEvent(CType(e.Row,tsucho_tblRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Removetsucho_tblRow(ByVal row As tsucho_tblRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence
            Dim ds As KakeboDataSet = New KakeboDataSet
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "tsucho_tblDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class biko_tblRow
        Inherits Global.System.Data.DataRow
        
        Private tablebiko_tbl As biko_tblDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablebiko_tbl = CType(Me.Table,biko_tblDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property biko_naiyo() As String
            Get
                Try 
                    Return CType(Me(Me.tablebiko_tbl.biko_naiyoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'biko_tbl' にある列 'biko_naiyo' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablebiko_tbl.biko_naiyoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property biko_no() As Integer
            Get
                Return CType(Me(Me.tablebiko_tbl.biko_noColumn),Integer)
            End Get
            Set
                Me(Me.tablebiko_tbl.biko_noColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Isbiko_naiyoNull() As Boolean
            Return Me.IsNull(Me.tablebiko_tbl.biko_naiyoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Setbiko_naiyoNull()
            Me(Me.tablebiko_tbl.biko_naiyoColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class bunr_tblRow
        Inherits Global.System.Data.DataRow
        
        Private tablebunr_tbl As bunr_tblDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablebunr_tbl = CType(Me.Table,bunr_tblDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property bunr_namae() As String
            Get
                Try 
                    Return CType(Me(Me.tablebunr_tbl.bunr_namaeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'bunr_tbl' にある列 'bunr_namae' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablebunr_tbl.bunr_namaeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property bunr_no() As Integer
            Get
                Return CType(Me(Me.tablebunr_tbl.bunr_noColumn),Integer)
            End Get
            Set
                Me(Me.tablebunr_tbl.bunr_noColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Isbunr_namaeNull() As Boolean
            Return Me.IsNull(Me.tablebunr_tbl.bunr_namaeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Setbunr_namaeNull()
            Me(Me.tablebunr_tbl.bunr_namaeColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class buy_tblRow
        Inherits Global.System.Data.DataRow
        
        Private tablebuy_tbl As buy_tblDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablebuy_tbl = CType(Me.Table,buy_tblDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property buy_year() As String
            Get
                Try 
                    Return CType(Me(Me.tablebuy_tbl.buy_yearColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'buy_tbl' にある列 'buy_year' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablebuy_tbl.buy_yearColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property buy_month() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablebuy_tbl.buy_monthColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'buy_tbl' にある列 'buy_month' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablebuy_tbl.buy_monthColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property buy_day() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablebuy_tbl.buy_dayColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'buy_tbl' にある列 'buy_day' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablebuy_tbl.buy_dayColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property buy_bunruino() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablebuy_tbl.buy_bunruinoColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'buy_tbl' にある列 'buy_bunruino' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablebuy_tbl.buy_bunruinoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property buy_naiyouno() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablebuy_tbl.buy_naiyounoColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'buy_tbl' にある列 'buy_naiyouno' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablebuy_tbl.buy_naiyounoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property buy_kingaku() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablebuy_tbl.buy_kingakuColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'buy_tbl' にある列 'buy_kingaku' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablebuy_tbl.buy_kingakuColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property buy_shiyousyano() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablebuy_tbl.buy_shiyousyanoColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'buy_tbl' にある列 'buy_shiyousyano' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablebuy_tbl.buy_shiyousyanoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property buy_bashono() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablebuy_tbl.buy_bashonoColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'buy_tbl' にある列 'buy_bashono' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablebuy_tbl.buy_bashonoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property buy_house() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablebuy_tbl.buy_houseColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'buy_tbl' にある列 'buy_house' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablebuy_tbl.buy_houseColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property buy_biko() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablebuy_tbl.buy_bikoColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'buy_tbl' にある列 'buy_biko' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablebuy_tbl.buy_bikoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property buy_no() As Integer
            Get
                Return CType(Me(Me.tablebuy_tbl.buy_noColumn),Integer)
            End Get
            Set
                Me(Me.tablebuy_tbl.buy_noColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
