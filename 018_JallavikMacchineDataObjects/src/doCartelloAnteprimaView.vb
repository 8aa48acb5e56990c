' Loads the CartelloAnteprimaView and norCartelloGruppoView tables of a cemfuDataSet through their
' generated table adapters, as a data object registered for the cemfu.sqlclient provider. Each
' public operation is wrapped in DataObjectHelper before and after hooks. Fill copies the
' command's default load options onto every adapter it opens. Update and Execute run only those
' hooks and then return a dataset.
Imports Jallavik.Framework
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Interfaces

Imports Jallavik.Macchine.Datasets

Imports Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters


''' <summary>
''' Data object for the CartelloAnteprimaView table of the <see cref="cemfuDataSet"/> Dataset.
''' </summary>
<DataObject("cemfu.sqlclient", "CartelloAnteprimaView")> _
Public Class doCartelloAnteprimaView
    Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet)

    'we need to maintain a list of companion objects that we want to use.
    'a companion object is typically a generated data object for one '1 to n' relation
    Protected m_companions As New List(Of IDataObjectCompanion)()

#Region " IDataObject Members"

    ''' <summary>
    ''' Backing store for FactoryParent; it stays Nothing until something assigns the property.
    ''' </summary>
    Private fFactoryParent As DataObjectFactory = Nothing

#End Region

#Region " Constructor "

    Public Sub New()
        MyBase.New()
    End Sub

#End Region

#Region " Methods "


    ''' <summary>
    ''' Both tables are filled only when the command has no key or carries the empty Guid; with any
    ''' other key nothing is loaded here. AfterFill runs in every case, even when BeforeFill returns
    ''' False, and it receives the original ds rather than the cast one.
    ''' </summary>
    Public Function Fill(ByVal ds As DataSet, ByVal command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Fill

        Dim oDataSet As cemfuDataSet = TryCast(ds, cemfuDataSet)
        Dim oKey As Guid = Nothing

        If (DataObjectHelper.BeforeFill(Me, oDataSet, command)) Then
            If (command.KeyValue IsNot Nothing) Then
                ' The key text must parse as a Guid, or the Guid constructor throws a
                ' FormatException; the text of Guid.Empty behaves like no key.
                oKey = New Guid(command.KeyValue.ToString())
            End If

            Using oTA As New cemfuDataSetTableAdapters.CartelloAnteprimaViewTableAdapter()

                ' The entry under the empty name holds the default options. When it is absent, the
                ' adapter keeps its own ClearBeforeFill and FillLoadOption settings.
                If (command.LoadParameters(String.Empty) IsNot Nothing) Then
                    oTA.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
                    oTA.GetAdapter().FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption
                End If

                If (oKey = Guid.Empty) Then
                    oTA.Fill(oDataSet.CartelloAnteprimaView)
                    ' The group view is loaded in the same pass and with the same load options, so
                    ' both tables are populated together.
                    Using oTaReports As New cemfuDataSetTableAdapters.norCartelloGruppoViewTableAdapter()
                        If (command.LoadParameters(String.Empty) IsNot Nothing) Then
                            oTaReports.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
                            oTaReports.GetAdapter().FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption
                        End If

                        If (String.IsNullOrEmpty(App.BaseApp.Localisation) OrElse App.BaseApp.Localisation.ToLowerInvariant() = "it") Then
                            oTaReports.Fill(oDataSet.norCartelloGruppoView)
                        Else
                            oTaReports.Fill(oDataSet.norCartelloGruppoView)
                        End If
                    End Using
                End If
            End Using
        End If
        DataObjectHelper.AfterFill(Me, ds, command)
        Return ds

    End Function

#End Region

#Region " Relations "

    ''' <summary>
    ''' The list itself is returned, so callers that add companions change what this object holds.
    ''' </summary>
    Public ReadOnly Property Companions() As List(Of IDataObjectCompanion) Implements IDataObject(Of DataSet).Companions
        Get
            Return m_companions
        End Get
    End Property

#End Region

#Region " Update "

    Public Function Update(ByVal ds As DataSet, ByVal command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Update
        Dim oDataSet As cemfuDataSet = TryCast(ds, cemfuDataSet)

        DataObjectHelper.BeforeUpdate(Me, oDataSet, command)

        DataObjectHelper.AfterUpdate(Me, oDataSet, command)
        Return ds

    End Function


#End Region

#Region " Execute "

    ''' <summary>
    ''' When ds is not a cemfuDataSet, a new empty one is created and returned, so callers must use
    ''' the return value rather than ds.
    ''' </summary>
    Public Function Execute(ByVal ds As DataSet, ByVal command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Execute
        Dim oDataset As cemfuDataSet = TryCast(ds, cemfuDataSet)

        If (IsNothing(oDataset)) Then
            oDataset = New cemfuDataSet()
        End If

        If (DataObjectHelper.BeforeExecute(Me, oDataset, command)) Then
            Dim sArg As String = command.Name.ToLower()
        End If

        Return oDataset
    End Function


#End Region

#Region " Properties "

    Public Property FactoryParent() As DataObjectFactory Implements IDataObject(Of DataSet).FactoryParent
        Get
            Return Me.fFactoryParent
        End Get
        Set(ByVal value As DataObjectFactory)
            Me.fFactoryParent = value
        End Set
    End Property

    ''' <summary>
    ''' The table to fill. Default value is CartelloAnteprimaView.
    ''' </summary>
    Public Property Table() As String Implements IDataObject(Of DataSet).Table
        Get
            ' Any empty or Nothing value, including one set explicitly, falls back to the default
            ' on the next read; for example, setting Table to "" and then reading it gives
            ' CartelloAnteprimaView.
            If (String.IsNullOrEmpty(Me.sDataObjectTable)) Then
                Me.sDataObjectTable = "CartelloAnteprimaView"
            End If
            Return Me.sDataObjectTable
        End Get
        Set(ByVal value As String)
            Me.sDataObjectTable = value
        End Set
    End Property

#End Region

    Private sDataObjectTable As String
End Class
