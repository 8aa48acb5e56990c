Imports Jallavik.DataObjects.Library.Interfaces

''' <summary>
''' Data object of the older kind: a table of TDataSet and the name of its area, with no loading code of its own.
''' Fill, Update and Execute hand the work to its companions (DataObjectHelper: the Before and the After hooks, the
''' After ones also when a Before one canceled, as the other data objects do) and return the dataset.
''' </summary>
Public Class DataObjectLegacy(Of TDataSet As DataSet)
    Implements IDataObject(Of TDataSet)

    Private lisCompanions As List(Of IDataObjectCompanion) = Nothing
    Private cFactoryParent As DataObjectFactory = Nothing
    Private sTable As String
    Private sName As String

    Public Overridable Function Fill(ds As TDataSet, command As DataObjectCommand) As TDataSet Implements IDataObject(Of TDataSet).Fill
        DataObjectHelper.BeforeFill(Me, ds, command)
        DataObjectHelper.AfterFill(Me, ds, command)
        Return ds
    End Function

    Public Overridable Function Update(ds As TDataSet, command As DataObjectCommand) As TDataSet Implements IDataObject(Of TDataSet).Update
        DataObjectHelper.BeforeUpdate(Me, ds, command)
        DataObjectHelper.AfterUpdate(Me, ds, command)
        Return ds
    End Function

    Public Overridable Function Execute(ds As TDataSet, command As DataObjectCommand) As TDataSet Implements IDataObject(Of TDataSet).Execute
        DataObjectHelper.BeforeExecute(Me, ds, command)
        DataObjectHelper.AfterExecute(Me, ds, command)
        Return ds
    End Function

    Public ReadOnly Property Companions As List(Of IDataObjectCompanion) Implements IDataObjectBase.Companions
        Get
            If lisCompanions Is Nothing Then lisCompanions = New List(Of IDataObjectCompanion)(10)
            Return lisCompanions
        End Get
    End Property

    Public Property FactoryParent As DataObjectFactory Implements IDataObjectBase.FactoryParent
        Get
            Return cFactoryParent
        End Get
        Set(value As DataObjectFactory)
            cFactoryParent = value
        End Set
    End Property

    Public Property Table As String Implements IDataObjectBase.Table
        Get
            Return sTable
        End Get
        Set(value As String)
            sTable = value
        End Set
    End Property

    ''' <summary>
    ''' The name of the area the data object serves; the table name when none was given.
    ''' </summary>
    Public ReadOnly Property Name As String
        Get
            Return If(String.IsNullOrEmpty(sName), sTable, sName)
        End Get
    End Property

    Public Sub New()
        Me.New(String.Empty, String.Empty)
    End Sub

    Public Sub New(sTableNEW As String, sNameNEW As String)
        sTable = sTableNEW
        sName = sNameNEW
    End Sub

End Class
