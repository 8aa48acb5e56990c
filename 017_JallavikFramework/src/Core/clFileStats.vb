' Holds file statistics as a one-table DataSet of ID, label and value rows that can be filled from
' a file on disk or from XML, and turned back into XML. SetFileInfo builds a clFileInfo for the
' path, clears the table and adds one row per property, keyed by the clFileInfo.enInfoType member
' name and labelled in Italian. WriteString serialises the set with its schema, and ReadString
' clears the table and loads such text back, so the two form a round trip. The nested row, table
' and event types give typed access to the three columns and forward row events.
Option Explicit On
Imports Jallavik.Framework.Validate
Imports Jallavik.Framework.Translate

Imports System
Imports System.Data
Imports System.ComponentModel
Imports System.Xml

Imports System.IO

Namespace Jallavik.Framework.Core
''' <summary>
''' The constructor builds the statistics table, and the tableStats field must stay bound to it;
''' SchemaChanged rebinds it whenever a table or relation is removed.
''' </summary>
<System.ComponentModel.DesignerCategoryAttribute("code"), System.Diagnostics.DebuggerStepThrough(),  _
 System.ComponentModel.ToolboxItem(true)>  _
Public Class clFileStats
    Inherits System.Data.DataSet
    
    ''' <summary>
    ''' Cached reference to the single statistics table; every public method reads and writes rows
    ''' through it.
    ''' </summary>
    Private tableStats As StatsDataTable
    
    Public ReadOnly Property Stats() As StatsDataTable
        Get
            Return Me.tableStats
        End Get
    End Property
    
    ''' <summary>
    ''' Returns True once every row is added and False on any exception, including the one
    ''' clFileInfo throws for a missing file. The clFileInfo is built before the rows are cleared,
    ''' so a missing file leaves the previous rows in place.
    ''' </summary>
    Public Function SetFileInfo(ByVal sFileName As String) As Boolean

        Dim blnResult As Boolean = False

        Try
            Dim objReturnFileInfo As New Jallavik.Framework.Core.clFileInfo(sFileName)
            '
            ' Pulizia tabella
            '
            Me.tableStats.Rows.Clear()
            '
            ' Caricamento dati
            '
            If Not String.IsNullOrEmpty(objReturnFileInfo.FileName) Then
                ' Text values are added only when non-empty. Each ID is a distinct enInfoType
                ' name, so the unique ID key never rejects a row here.
                Me.tableStats.AddStatsRow(clFileInfo.enInfoType.FileName.ToString(), "Nome del file", objReturnFileInfo.FileName)
            End If
            If Not String.IsNullOrEmpty(objReturnFileInfo.FileExtension) Then
                Me.tableStats.AddStatsRow(clFileInfo.enInfoType.FileExtension.ToString(), "Estensione", objReturnFileInfo.FileExtension)
            End If
            If Not String.IsNullOrEmpty(objReturnFileInfo.FileType) Then
                Me.tableStats.AddStatsRow(clFileInfo.enInfoType.FileType.ToString(), "Tipo di file", objReturnFileInfo.FileType)
            End If
            If Not String.IsNullOrEmpty(objReturnFileInfo.FilePath) Then
                Me.tableStats.AddStatsRow(clFileInfo.enInfoType.FilePath.ToString(), "Percorso", objReturnFileInfo.FilePath)
            End If
            ' Size, both dates and version are always added. Size is the byte count with a suffix,
            ' e.g. 2048 becomes "2048 byte", and the dates use the current culture's default
            ' format.
            Me.tableStats.AddStatsRow(clFileInfo.enInfoType.FileSize.ToString(), "Dimensioni", objReturnFileInfo.FileSize.ToString() & " byte")
            Me.tableStats.AddStatsRow(clFileInfo.enInfoType.FileCreationDate.ToString(), "Data creazione", objReturnFileInfo.FileCreationDate.ToString())
            Me.tableStats.AddStatsRow(clFileInfo.enInfoType.FileModificationDate.ToString(), "Modificato", objReturnFileInfo.FileModificationDate.ToString())
            If Not String.IsNullOrEmpty(objReturnFileInfo.FileTitle) Then
                Me.tableStats.AddStatsRow(clFileInfo.enInfoType.FileTitle.ToString(), "Titolo", objReturnFileInfo.FileTitle)
            End If
            If Not String.IsNullOrEmpty(objReturnFileInfo.FileSubject) Then
                Me.tableStats.AddStatsRow(clFileInfo.enInfoType.FileSubject.ToString(), "Oggetto", objReturnFileInfo.FileSubject)
            End If
            If Not String.IsNullOrEmpty(objReturnFileInfo.FileCategory) Then
                Me.tableStats.AddStatsRow(clFileInfo.enInfoType.FileCategory.ToString(), "Categoria", objReturnFileInfo.FileCategory)
            End If
            If Not String.IsNullOrEmpty(objReturnFileInfo.FileComment) Then
                Me.tableStats.AddStatsRow(clFileInfo.enInfoType.FileComment.ToString(), "Commento", objReturnFileInfo.FileComment)
            End If
            If Not String.IsNullOrEmpty(objReturnFileInfo.FileAuthor) Then
                Me.tableStats.AddStatsRow(clFileInfo.enInfoType.FileAuthor.ToString(), "Autore", objReturnFileInfo.FileAuthor)
            End If
            ' Added even when the value is 0, which is the default clFileInfo keeps for it.
            Me.tableStats.AddStatsRow(clFileInfo.enInfoType.FileVersion.ToString(), "Versione", objReturnFileInfo.FileVersion.ToString())
            If Not String.IsNullOrEmpty(objReturnFileInfo.FullFileName) Then
                Me.tableStats.AddStatsRow(clFileInfo.enInfoType.FullFileName.ToString(), "Nome completo del file", objReturnFileInfo.FullFileName)
            End If
            If Not String.IsNullOrEmpty(objReturnFileInfo.SupportedFileType) Then
                Me.tableStats.AddStatsRow(clFileInfo.enInfoType.SupportedFileType.ToString(), "Tipo di file supportato", objReturnFileInfo.SupportedFileType)
            End If

            ' Reached only after all rows were added; an exception part-way leaves the rows added
            ' so far in the table and returns False.
            blnResult = True
        Catch ex As Exception
            blnResult = False
        End Try

        Return blnResult
    End Function

    ''' <summary>
    ''' Metodo che carica la tabella dell'oggetto da una stringa XML
    ''' </summary>
    ''' <param name="sText">Stringa XML</param>
    Public Sub ReadString(ByVal sText As String)
        '
        ' Pulizia tabella
        '
        Me.tableStats.Rows.Clear()

        ' Rows are cleared first, so null or empty text leaves an empty table rather than the
        ' previous contents.
        If Not String.IsNullOrEmpty(sText) Then
            Using stringMemory As StringReader = New StringReader(sText)
                ' XmlReadMode.Auto decides how to read from the content itself, so text carrying
                ' the inline schema that WriteString produces can be read back.
                Me.ReadXml(stringMemory, XmlReadMode.Auto)
                stringMemory.Close()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Funzione che crea una stringa XML dalla tabella correntemente caricata
    ''' </summary>
    ''' <returns>Stringa XML</returns>
    Public Function WriteString() As String
        Dim sReturn As String = String.Empty

        Using stringMemory As StringWriter = New StringWriter()
            ' WriteSchema puts the schema before the data, which lets ReadString read the text
            ' back without a separate schema.
            Me.WriteXml(stringMemory, XmlWriteMode.WriteSchema)
            stringMemory.Close()
            ' The StringWriter's buffer stays readable after Close, so ToString returns the full
            ' XML.
            sReturn = stringMemory.ToString()
        End Using

        Return sReturn
    End Function
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals matter: InitVars then resets tableStats to whatever the Tables collection
        ' holds under that name, possibly Nothing, and skips column setup in that case.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.tableStats = CType(Me.Tables("Stats"),StatsDataTable)
        If (initTable = true) Then
            If (Not (Me.tableStats)Is Nothing) Then
                Me.tableStats.InitVars
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' EnforceConstraints keeps the unique ID key active when rows are added, and IncludeSchema
    ''' makes serialisation of the set carry its schema.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub InitClass()
        Me.DataSetName = "FileStatsV1"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/cemfuDataSet.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.tableStats = New StatsDataTable()
        Me.Tables.Add(Me.tableStats)
    End Sub
    
    ''' <summary>
    ''' BeginInit and EndInit bracket the setup; the change handlers are attached only after
    ''' InitClass adds the table, so they react to later changes only.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    ''' <summary>
    ''' Signature shared by the four typed row events of StatsDataTable.
    ''' </summary>
    Public Delegate Sub StatsRowChangeEventHandler(ByVal sender As Object, ByVal e As StatsRowChangeEvent)
    
    ''' <summary>
    ''' Event data carrying the typed row and the DataRowAction reported by the underlying DataTable
    ''' event.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class StatsRowChangeEvent
        Inherits System.EventArgs
        
        Private eventRow As StatsRow
        
        Private eventAction As System.Data.DataRowAction
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As StatsRow, ByVal action As System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As StatsRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed view over one row. ID cannot hold DBNull because its column rejects null, but the
    ''' other two getters cast DBNull to String and throw InvalidCastException, so check
    ''' IsPropertyNameNull or IsPropertyValueNull first.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class StatsRow
        Inherits System.Data.DataRow
        
        Private tableStats As StatsDataTable
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' The owning table is cached once so each property can reach its column objects.
            Me.tableStats = CType(Me.Table,StatsDataTable)
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ID() As String
            Get
                Return CType(Me(Me.tableStats.IDColumn),String)
            End Get
            Set
                Me(Me.tableStats.IDColumn) = value
            End Set
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PropertyName() As String
            Get
                Return CType(Me(Me.tableStats.PropertyNameColumn),String)
            End Get
            Set
                Me(Me.tableStats.PropertyNameColumn) = value
            End Set
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PropertyValue() As String
            Get
                Return CType(Me(Me.tableStats.PropertyValueColumn),String)
            End Get
            Set
                Me(Me.tableStats.PropertyValueColumn) = value
            End Set
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPropertyNameNull() As Boolean
            Return Me.IsNull(Me.tableStats.PropertyNameColumn)
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPropertyNameNull()
            ' DBNull is how AddStatsRow stores an empty label or value.
            Me(Me.tableStats.PropertyNameColumn) = System.Convert.DBNull
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPropertyValueNull() As Boolean
            Return Me.IsNull(Me.tableStats.PropertyValueColumn)
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPropertyValueNull()
            Me(Me.tableStats.PropertyValueColumn) = System.Convert.DBNull
        End Sub
    End Class
    
    ''' <summary>
    ''' Three string columns, with ID as a non-null unique primary key; the column objects are
    ''' cached in fields that InitVars must rebind after cloning or any schema change.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class StatsDataTable
        Inherits System.Data.TypedTableBase(Of StatsRow)
        
        Private columnID As System.Data.DataColumn
        
        Private columnPropertyName As System.Data.DataColumn
        
        Private columnPropertyValue As System.Data.DataColumn
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "STATS"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property IDColumn() As System.Data.DataColumn
            Get
                Return Me.columnID
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PropertyNameColumn() As System.Data.DataColumn
            Get
                Return Me.columnPropertyName
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PropertyValueColumn() As System.Data.DataColumn
            Get
                Return Me.columnPropertyValue
            End Get
        End Property
        
        ''' <summary>
        ''' Same as Rows.Count; Item casts the row at a zero-based index, and Rows throws for an
        ''' index out of range.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As StatsRow
            Get
                Return CType(Me.Rows(index),StatsRow)
            End Get
        End Property
        
        ''' <summary>
        ''' Each of these is raised right after the matching base DataTable event, with the row
        ''' already typed as StatsRow.
        ''' </summary>
        Public Event StatsRowChanged As StatsRowChangeEventHandler
        
        Public Event StatsRowChanging As StatsRowChangeEventHandler
        
        Public Event StatsRowDeleted As StatsRowChangeEventHandler
        
        Public Event StatsRowDeleting As StatsRowChangeEventHandler
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddStatsRow(ByVal row As StatsRow)
            Me.Rows.Add(row)
        End Sub
        
        ''' <summary>
        ''' An empty or null label or value is stored as DBNull instead of an empty string; Rows.Add
        ''' throws if the ID is null or already present, because of the key set up in InitClass.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddStatsRow(ByVal ID As String, ByVal PropertyName As String, ByVal PropertyValue As String) As StatsRow
            Dim rowStatsRow As StatsRow = Me.NewStatsRow
            rowStatsRow.ID = ID
            If String.IsNullOrEmpty(PropertyName) Then
                rowStatsRow.SetPropertyNameNull
            Else
                rowStatsRow.PropertyName = PropertyName
            End If
            If String.IsNullOrEmpty(PropertyValue) Then
                rowStatsRow.SetPropertyValueNull
            Else
                rowStatsRow.PropertyValue = PropertyValue
            End If
            Me.Rows.Add(rowStatsRow)
            Return rowStatsRow
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function FindByID(ByVal ID As String) As StatsRow
            ' Uses the primary key on ID and returns Nothing when no row matches; for example,
            ' FindByID("FileSize") finds the size row that SetFileInfo adds.
            Return CType(Me.Rows.Find(New Object() {ID}),StatsRow)
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As System.Data.DataTable
            ' The base Clone copies the schema into a new instance from CreateInstance; InitVars
            ' then points the cached column fields at the clone's own columns, which would
            ' otherwise be Nothing.
            Dim cln As StatsDataTable = CType(MyBase.Clone,StatsDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As System.Data.DataTable
            ' Lets the base Clone produce a StatsDataTable rather than a plain DataTable.
            Return New StatsDataTable()
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            ' Looks the columns up by name, so it works for a table whose columns were created
            ' elsewhere, such as by cloning.
            Me.columnID = MyBase.Columns("ID")
            Me.columnPropertyName = MyBase.Columns("PropertyName")
            Me.columnPropertyValue = MyBase.Columns("PropertyValue")
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            ' ID is made both Unique and the primary key; FindByID and the duplicate check in
            ' AddStatsRow depend on this.
            Me.columnID = New System.Data.DataColumn("ID", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnID)
            Me.columnPropertyName = New System.Data.DataColumn("PropertyName", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyName)
            Me.columnPropertyValue = New System.Data.DataColumn("PropertyValue", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyValue)
            Me.columnID.AllowDBNull = false
            Me.columnID.Unique = true
            Me.PrimaryKey = New System.Data.DataColumn() {Me.columnID}
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewStatsRow() As StatsRow
            ' NewRow goes through NewRowFromBuilder below, which is why the cast to StatsRow
            ' holds.
            Return CType(Me.NewRow,StatsRow)
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
            Return New StatsRow(builder)
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(StatsRow)
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
            ' The MyBase call raises the standard DataTable event first, and the typed event
            ' follows.
            MyBase.OnRowChanged(e)
            RaiseEvent StatsRowChanged(Me, New StatsRowChangeEvent(CType(e.Row,StatsRow), e.Action))
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent StatsRowChanging(Me, New StatsRowChangeEvent(CType(e.Row,StatsRow), e.Action))
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent StatsRowDeleted(Me, New StatsRowChangeEvent(CType(e.Row,StatsRow), e.Action))
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent StatsRowDeleting(Me, New StatsRowChangeEvent(CType(e.Row,StatsRow), e.Action))
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveStatsRow(ByVal row As StatsRow)
            ' Rows.Remove takes the row out of the collection at once instead of marking it
            ' Deleted.
            Me.Rows.Remove(row)
        End Sub
    End Class
    
End Class
End Namespace
