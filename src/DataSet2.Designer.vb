'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
Partial Public Class DataSet2
    Inherits Global.System.Data.DataSet
    
    Private tableDefaultData As DefaultDataDataTable
    
    Private tableTED_minData As TED_minDataDataTable
    
    Private tableTED_hourData As TED_hourDataDataTable
    
    Private tableTED_monthData As TED_monthDataDataTable
    
    Private tableMTUBPeriodData As MTUBPeriodDataDataTable
    
    Private tableMTUMinuteData As MTUMinuteDataDataTable
    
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
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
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
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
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
        Dim cln As DataSet2 = CType(MyBase.Clone,DataSet2)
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
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet
            ds.ReadXml(reader)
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
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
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
        Me.tableDefaultData = CType(MyBase.Tables("DefaultData"),DefaultDataDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDefaultData) Is Nothing) Then
                Me.tableDefaultData.InitVars
            End If
        End If
        Me.tableTED_minData = CType(MyBase.Tables("TED_minData"),TED_minDataDataTable)
        If (initTable = true) Then
            If (Not (Me.tableTED_minData) Is Nothing) Then
                Me.tableTED_minData.InitVars
            End If
        End If
        Me.tableTED_hourData = CType(MyBase.Tables("TED_hourData"),TED_hourDataDataTable)
        If (initTable = true) Then
            If (Not (Me.tableTED_hourData) Is Nothing) Then
                Me.tableTED_hourData.InitVars
            End If
        End If
        Me.tableTED_monthData = CType(MyBase.Tables("TED_monthData"),TED_monthDataDataTable)
        If (initTable = true) Then
            If (Not (Me.tableTED_monthData) Is Nothing) Then
                Me.tableTED_monthData.InitVars
            End If
        End If
        Me.tableMTUBPeriodData = CType(MyBase.Tables("MTUBPeriodData"),MTUBPeriodDataDataTable)
        If (initTable = true) Then
            If (Not (Me.tableMTUBPeriodData) Is Nothing) Then
                Me.tableMTUBPeriodData.InitVars
            End If
        End If
        Me.tableMTUMinuteData = CType(MyBase.Tables("MTUMinuteData"),MTUMinuteDataDataTable)
        If (initTable = true) Then
            If (Not (Me.tableMTUMinuteData) Is Nothing) Then
                Me.tableMTUMinuteData.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub InitClass()
        Me.DataSetName = "DataSet2"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/DataSet2.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.tableDefaultData = New DefaultDataDataTable
        MyBase.Tables.Add(Me.tableDefaultData)
        Me.tableTED_minData = New TED_minDataDataTable
        MyBase.Tables.Add(Me.tableTED_minData)
        Me.tableTED_hourData = New TED_hourDataDataTable
        MyBase.Tables.Add(Me.tableTED_hourData)
        Me.tableTED_monthData = New TED_monthDataDataTable
        MyBase.Tables.Add(Me.tableTED_monthData)
        Me.tableMTUBPeriodData = New MTUBPeriodDataDataTable
        MyBase.Tables.Add(Me.tableMTUBPeriodData)
        Me.tableMTUMinuteData = New MTUMinuteDataDataTable
        MyBase.Tables.Add(Me.tableMTUMinuteData)
        MyBase.Tables.Add(New HistoryDataDataTable)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeDefaultData() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeTED_minData() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeTED_hourData() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeTED_monthData() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeMTUBPeriodData() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeMTUMinuteData() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    Public Delegate Sub DefaultDataRowChangeEventHandler(ByVal sender As Object, ByVal e As DefaultDataRowChangeEvent)
    
    Public Delegate Sub TED_minDataRowChangeEventHandler(ByVal sender As Object, ByVal e As TED_minDataRowChangeEvent)
    
    Public Delegate Sub TED_hourDataRowChangeEventHandler(ByVal sender As Object, ByVal e As TED_hourDataRowChangeEvent)
    
    Public Delegate Sub TED_monthDataRowChangeEventHandler(ByVal sender As Object, ByVal e As TED_monthDataRowChangeEvent)
    
    Public Delegate Sub MTUBPeriodDataRowChangeEventHandler(ByVal sender As Object, ByVal e As MTUBPeriodDataRowChangeEvent)
    
    Public Delegate Sub MTUMinuteDataRowChangeEventHandler(ByVal sender As Object, ByVal e As MTUMinuteDataRowChangeEvent)
    
End Class
