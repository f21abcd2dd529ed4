'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
 Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("KakeboDataSet"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Partial Public Class KakeboDataSet
    Inherits Global.System.Data.DataSet
    
    Private tablebiko_tbl As biko_tblDataTable
    
    Private tablebunr_tbl As bunr_tblDataTable
    
    Private tablebuy_tbl As buy_tblDataTable
    
    Private tablehito_tbl As hito_tblDataTable
    
    Private tablehouse_tbl As house_tblDataTable
    
    Private tablehspay_tbl As hspay_tblDataTable
    
    Private tablehspbiko_tbl As hspbiko_tblDataTable
    
    Private tablemise_tbl As mise_tblDataTable
    
    Private tableshina_tbl As shina_tblDataTable
    
    Private tabletcbiko_tbl As tcbiko_tblDataTable
    
    Private tabletcnaiyo_tbl As tcnaiyo_tblDataTable
    
    Private tabletcname_tbl As tcname_tblDataTable
    
    Private tabletctekiyo_tbl As tctekiyo_tblDataTable
    
    Private tabletsucho_tbl As tsucho_tblDataTable
    
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, false)
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("biko_tbl")) Is Nothing) Then
                MyBase.Tables.Add(New biko_tblDataTable(ds.Tables("biko_tbl")))
            End If
            If (Not (ds.Tables("bunr_tbl")) Is Nothing) Then
                MyBase.Tables.Add(New bunr_tblDataTable(ds.Tables("bunr_tbl")))
            End If
            If (Not (ds.Tables("buy_tbl")) Is Nothing) Then
                MyBase.Tables.Add(New buy_tblDataTable(ds.Tables("buy_tbl")))
            End If
            If (Not (ds.Tables("hito_tbl")) Is Nothing) Then
                MyBase.Tables.Add(New hito_tblDataTable(ds.Tables("hito_tbl")))
            End If
            If (Not (ds.Tables("house_tbl")) Is Nothing) Then
                MyBase.Tables.Add(New house_tblDataTable(ds.Tables("house_tbl")))
            End If
            If (Not (ds.Tables("hspay_tbl")) Is Nothing) Then
                MyBase.Tables.Add(New hspay_tblDataTable(ds.Tables("hspay_tbl")))
            End If
            If (Not (ds.Tables("hspbiko_tbl")) Is Nothing) Then
                MyBase.Tables.Add(New hspbiko_tblDataTable(ds.Tables("hspbiko_tbl")))
            End If
            If (Not (ds.Tables("mise_tbl")) Is Nothing) Then
                MyBase.Tables.Add(New mise_tblDataTable(ds.Tables("mise_tbl")))
            End If
            If (Not (ds.Tables("shina_tbl")) Is Nothing) Then
                MyBase.Tables.Add(New shina_tblDataTable(ds.Tables("shina_tbl")))
            End If
            If (Not (ds.Tables("tcbiko_tbl")) Is Nothing) Then
                MyBase.Tables.Add(New tcbiko_tblDataTable(ds.Tables("tcbiko_tbl")))
            End If
            If (Not (ds.Tables("tcnaiyo_tbl")) Is Nothing) Then
                MyBase.Tables.Add(New tcnaiyo_tblDataTable(ds.Tables("tcnaiyo_tbl")))
            End If
            If (Not (ds.Tables("tcname_tbl")) Is Nothing) Then
                MyBase.Tables.Add(New tcname_tblDataTable(ds.Tables("tcname_tbl")))
            End If
            If (Not (ds.Tables("tctekiyo_tbl")) Is Nothing) Then
                MyBase.Tables.Add(New tctekiyo_tblDataTable(ds.Tables("tctekiyo_tbl")))
            End If
            If (Not (ds.Tables("tsucho_tbl")) Is Nothing) Then
                MyBase.Tables.Add(New tsucho_tblDataTable(ds.Tables("tsucho_tbl")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property biko_tbl() As biko_tblDataTable
        Get
            Return Me.tablebiko_tbl
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property bunr_tbl() As bunr_tblDataTable
        Get
            Return Me.tablebunr_tbl
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property buy_tbl() As buy_tblDataTable
        Get
            Return Me.tablebuy_tbl
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property hito_tbl() As hito_tblDataTable
        Get
            Return Me.tablehito_tbl
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property house_tbl() As house_tblDataTable
        Get
            Return Me.tablehouse_tbl
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property hspay_tbl() As hspay_tblDataTable
        Get
            Return Me.tablehspay_tbl
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property hspbiko_tbl() As hspbiko_tblDataTable
        Get
            Return Me.tablehspbiko_tbl
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property mise_tbl() As mise_tblDataTable
        Get
            Return Me.tablemise_tbl
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property shina_tbl() As shina_tblDataTable
        Get
            Return Me.tableshina_tbl
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property tcbiko_tbl() As tcbiko_tblDataTable
        Get
            Return Me.tabletcbiko_tbl
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property tcnaiyo_tbl() As tcnaiyo_tblDataTable
        Get
            Return Me.tabletcnaiyo_tbl
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property tcname_tbl() As tcname_tblDataTable
        Get
            Return Me.tabletcname_tbl
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property tctekiyo_tbl() As tctekiyo_tblDataTable
        Get
            Return Me.tabletctekiyo_tbl
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property tsucho_tbl() As tsucho_tblDataTable
        Get
            Return Me.tabletsucho_tbl
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.BrowsableAttribute(true),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As KakeboDataSet = CType(MyBase.Clone,KakeboDataSet)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("biko_tbl")) Is Nothing) Then
                MyBase.Tables.Add(New biko_tblDataTable(ds.Tables("biko_tbl")))
            End If
            If (Not (ds.Tables("bunr_tbl")) Is Nothing) Then
                MyBase.Tables.Add(New bunr_tblDataTable(ds.Tables("bunr_tbl")))
            End If
            If (Not (ds.Tables("buy_tbl")) Is Nothing) Then
                MyBase.Tables.Add(New buy_tblDataTable(ds.Tables("buy_tbl")))
            End If
            If (Not (ds.Tables("hito_tbl")) Is Nothing) Then
                MyBase.Tables.Add(New hito_tblDataTable(ds.Tables("hito_tbl")))
            End If
            If (Not (ds.Tables("house_tbl")) Is Nothing) Then
                MyBase.Tables.Add(New house_tblDataTable(ds.Tables("house_tbl")))
            End If
            If (Not (ds.Tables("hspay_tbl")) Is Nothing) Then
                MyBase.Tables.Add(New hspay_tblDataTable(ds.Tables("hspay_tbl")))
            End If
            If (Not (ds.Tables("hspbiko_tbl")) Is Nothing) Then
                MyBase.Tables.Add(New hspbiko_tblDataTable(ds.Tables("hspbiko_tbl")))
            End If
            If (Not (ds.Tables("mise_tbl")) Is Nothing) Then
                MyBase.Tables.Add(New mise_tblDataTable(ds.Tables("mise_tbl")))
            End If
            If (Not (ds.Tables("shina_tbl")) Is Nothing) Then
                MyBase.Tables.Add(New shina_tblDataTable(ds.Tables("shina_tbl")))
            End If
            If (Not (ds.Tables("tcbiko_tbl")) Is Nothing) Then
                MyBase.Tables.Add(New tcbiko_tblDataTable(ds.Tables("tcbiko_tbl")))
            End If
            If (Not (ds.Tables("tcnaiyo_tbl")) Is Nothing) Then
                MyBase.Tables.Add(New tcnaiyo_tblDataTable(ds.Tables("tcnaiyo_tbl")))
            End If
            If (Not (ds.Tables("tcname_tbl")) Is Nothing) Then
                MyBase.Tables.Add(New tcname_tblDataTable(ds.Tables("tcname_tbl")))
            End If
            If (Not (ds.Tables("tctekiyo_tbl")) Is Nothing) Then
                MyBase.Tables.Add(New tctekiyo_tblDataTable(ds.Tables("tctekiyo_tbl")))
            End If
            If (Not (ds.Tables("tsucho_tbl")) Is Nothing) Then
                MyBase.Tables.Add(New tsucho_tblDataTable(ds.Tables("tsucho_tbl")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.tablebiko_tbl = CType(MyBase.Tables("biko_tbl"),biko_tblDataTable)
        If (initTable = true) Then
            If (Not (Me.tablebiko_tbl) Is Nothing) Then
                Me.tablebiko_tbl.InitVars
            End If
        End If
        Me.tablebunr_tbl = CType(MyBase.Tables("bunr_tbl"),bunr_tblDataTable)
        If (initTable = true) Then
            If (Not (Me.tablebunr_tbl) Is Nothing) Then
                Me.tablebunr_tbl.InitVars
            End If
        End If
        Me.tablebuy_tbl = CType(MyBase.Tables("buy_tbl"),buy_tblDataTable)
        If (initTable = true) Then
            If (Not (Me.tablebuy_tbl) Is Nothing) Then
                Me.tablebuy_tbl.InitVars
            End If
        End If
        Me.tablehito_tbl = CType(MyBase.Tables("hito_tbl"),hito_tblDataTable)
        If (initTable = true) Then
            If (Not (Me.tablehito_tbl) Is Nothing) Then
                Me.tablehito_tbl.InitVars
            End If
        End If
        Me.tablehouse_tbl = CType(MyBase.Tables("house_tbl"),house_tblDataTable)
        If (initTable = true) Then
            If (Not (Me.tablehouse_tbl) Is Nothing) Then
                Me.tablehouse_tbl.InitVars
            End If
        End If
        Me.tablehspay_tbl = CType(MyBase.Tables("hspay_tbl"),hspay_tblDataTable)
        If (initTable = true) Then
            If (Not (Me.tablehspay_tbl) Is Nothing) Then
                Me.tablehspay_tbl.InitVars
            End If
        End If
        Me.tablehspbiko_tbl = CType(MyBase.Tables("hspbiko_tbl"),hspbiko_tblDataTable)
        If (initTable = true) Then
            If (Not (Me.tablehspbiko_tbl) Is Nothing) Then
                Me.tablehspbiko_tbl.InitVars
            End If
        End If
        Me.tablemise_tbl = CType(MyBase.Tables("mise_tbl"),mise_tblDataTable)
        If (initTable = true) Then
            If (Not (Me.tablemise_tbl) Is Nothing) Then
                Me.tablemise_tbl.InitVars
            End If
        End If
        Me.tableshina_tbl = CType(MyBase.Tables("shina_tbl"),shina_tblDataTable)
        If (initTable = true) Then
            If (Not (Me.tableshina_tbl) Is Nothing) Then
                Me.tableshina_tbl.InitVars
            End If
        End If
        Me.tabletcbiko_tbl = CType(MyBase.Tables("tcbiko_tbl"),tcbiko_tblDataTable)
        If (initTable = true) Then
            If (Not (Me.tabletcbiko_tbl) Is Nothing) Then
                Me.tabletcbiko_tbl.InitVars
            End If
        End If
        Me.tabletcnaiyo_tbl = CType(MyBase.Tables("tcnaiyo_tbl"),tcnaiyo_tblDataTable)
        If (initTable = true) Then
            If (Not (Me.tabletcnaiyo_tbl) Is Nothing) Then
                Me.tabletcnaiyo_tbl.InitVars
            End If
        End If
        Me.tabletcname_tbl = CType(MyBase.Tables("tcname_tbl"),tcname_tblDataTable)
        If (initTable = true) Then
            If (Not (Me.tabletcname_tbl) Is Nothing) Then
                Me.tabletcname_tbl.InitVars
            End If
        End If
        Me.tabletctekiyo_tbl = CType(MyBase.Tables("tctekiyo_tbl"),tctekiyo_tblDataTable)
        If (initTable = true) Then
            If (Not (Me.tabletctekiyo_tbl) Is Nothing) Then
                Me.tabletctekiyo_tbl.InitVars
            End If
        End If
        Me.tabletsucho_tbl = CType(MyBase.Tables("tsucho_tbl"),tsucho_tblDataTable)
        If (initTable = true) Then
            If (Not (Me.tabletsucho_tbl) Is Nothing) Then
                Me.tabletsucho_tbl.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub InitClass()
        Me.DataSetName = "KakeboDataSet"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/KakeboDataSet.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.tablebiko_tbl = New biko_tblDataTable()
        MyBase.Tables.Add(Me.tablebiko_tbl)
        Me.tablebunr_tbl = New bunr_tblDataTable()
        MyBase.Tables.Add(Me.tablebunr_tbl)
        Me.tablebuy_tbl = New buy_tblDataTable()
        MyBase.Tables.Add(Me.tablebuy_tbl)
        Me.tablehito_tbl = New hito_tblDataTable()
        MyBase.Tables.Add(Me.tablehito_tbl)
        Me.tablehouse_tbl = New house_tblDataTable()
        MyBase.Tables.Add(Me.tablehouse_tbl)
        Me.tablehspay_tbl = New hspay_tblDataTable()
        MyBase.Tables.Add(Me.tablehspay_tbl)
        Me.tablehspbiko_tbl = New hspbiko_tblDataTable()
        MyBase.Tables.Add(Me.tablehspbiko_tbl)
        Me.tablemise_tbl = New mise_tblDataTable()
        MyBase.Tables.Add(Me.tablemise_tbl)
        Me.tableshina_tbl = New shina_tblDataTable()
        MyBase.Tables.Add(Me.tableshina_tbl)
        Me.tabletcbiko_tbl = New tcbiko_tblDataTable()
        MyBase.Tables.Add(Me.tabletcbiko_tbl)
        Me.tabletcnaiyo_tbl = New tcnaiyo_tblDataTable()
        MyBase.Tables.Add(Me.tabletcnaiyo_tbl)
        Me.tabletcname_tbl = New tcname_tblDataTable()
        MyBase.Tables.Add(Me.tabletcname_tbl)
        Me.tabletctekiyo_tbl = New tctekiyo_tblDataTable()
        MyBase.Tables.Add(Me.tabletctekiyo_tbl)
        Me.tabletsucho_tbl = New tsucho_tblDataTable()
        MyBase.Tables.Add(Me.tabletsucho_tbl)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializebiko_tbl() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializebunr_tbl() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializebuy_tbl() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializehito_tbl() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializehouse_tbl() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializehspay_tbl() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializehspbiko_tbl() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializemise_tbl() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeshina_tbl() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializetcbiko_tbl() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializetcnaiyo_tbl() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializetcname_tbl() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializetctekiyo_tbl() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializetsucho_tbl() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    Public Delegate Sub biko_tblRowChangeEventHandler(ByVal sender As Object, ByVal e As biko_tblRowChangeEvent)
    
    Public Delegate Sub bunr_tblRowChangeEventHandler(ByVal sender As Object, ByVal e As bunr_tblRowChangeEvent)
    
    Public Delegate Sub buy_tblRowChangeEventHandler(ByVal sender As Object, ByVal e As buy_tblRowChangeEvent)
    
    Public Delegate Sub hito_tblRowChangeEventHandler(ByVal sender As Object, ByVal e As hito_tblRowChangeEvent)
    
    Public Delegate Sub house_tblRowChangeEventHandler(ByVal sender As Object, ByVal e As house_tblRowChangeEvent)
    
    Public Delegate Sub hspay_tblRowChangeEventHandler(ByVal sender As Object, ByVal e As hspay_tblRowChangeEvent)
    
    Public Delegate Sub hspbiko_tblRowChangeEventHandler(ByVal sender As Object, ByVal e As hspbiko_tblRowChangeEvent)
    
    Public Delegate Sub mise_tblRowChangeEventHandler(ByVal sender As Object, ByVal e As mise_tblRowChangeEvent)
    
    Public Delegate Sub shina_tblRowChangeEventHandler(ByVal sender As Object, ByVal e As shina_tblRowChangeEvent)
    
    Public Delegate Sub tcbiko_tblRowChangeEventHandler(ByVal sender As Object, ByVal e As tcbiko_tblRowChangeEvent)
    
    Public Delegate Sub tcnaiyo_tblRowChangeEventHandler(ByVal sender As Object, ByVal e As tcnaiyo_tblRowChangeEvent)
    
    Public Delegate Sub tcname_tblRowChangeEventHandler(ByVal sender As Object, ByVal e As tcname_tblRowChangeEvent)
    
    Public Delegate Sub tctekiyo_tblRowChangeEventHandler(ByVal sender As Object, ByVal e As tctekiyo_tblRowChangeEvent)
    
    Public Delegate Sub tsucho_tblRowChangeEventHandler(ByVal sender As Object, ByVal e As tsucho_tblRowChangeEvent)
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As KakeboDataSet = New KakeboDataSet()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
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
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
     Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class biko_tblDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnbiko_naiyo As Global.System.Data.DataColumn
        
        Private columnbiko_no As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "biko_tbl"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Public Event biko_tblRowChanging As biko_tblRowChangeEventHandler
        
        Public Event biko_tblRowChanged As biko_tblRowChangeEventHandler
        
        Public Event biko_tblRowDeleting As biko_tblRowChangeEventHandler
        
        Public Event biko_tblRowDeleted As biko_tblRowChangeEventHandler
        
    End Class
    
    
End Class
