' Serves the "Queries" data object. Fill and Update only pass through the DataObjectHelper calls
' before and after each operation. Execute answers four count commands by calling the matching
' Count method on a QueriesTableAdapter and storing its result in command.ReturnValue. Execute
' works on a cemfuDataSet, making a new one when ds is not one, and returns that dataset.
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework
Imports Jallavik.DataObjects.Library.Enums

<DataObjectAttribute("cemfu.sqlclient", "Queries")> _
Public Class doQueries
    Implements IDataObject(Of DataSet)

#Region "Protected Members"
    ''' <summary>
    ''' Helpers di caricamento dati.
    ''' </summary>
    Private m_companions As New List(Of IDataObjectCompanion)

    ''' <summary>
    ''' Factory padre.
    ''' </summary>
    Private fFactoryParent As DataObjectFactory = Nothing

    ''' <summary>
    ''' Tabella di caricamento.
    ''' </summary>
    Private sDataObjectTable As String

#End Region

#Region "Fill method"
    Public Function Fill(ByVal ds As System.Data.DataSet, ByVal command As DataObjectCommand) As System.Data.DataSet Implements IDataObject(Of DataSet).Fill

        Dim theDatadet As cemfuDataSet = TryCast(ds, cemfuDataSet)

        ' The result of BeforeFill is not checked, because no data is loaded either way; ds comes
        ' back unchanged.
        DataObjectHelper.BeforeFill(Me, theDatadet, command)

        DataObjectHelper.AfterFill(Me, ds, command)

        Return ds

    End Function
#End Region

#Region "Update method"
    Public Function Update(ByVal ds As System.Data.DataSet, ByVal command As DataObjectCommand) As System.Data.DataSet Implements IDataObject(Of DataSet).Update
        Dim theDatadet As cemfuDataSet = TryCast(ds, cemfuDataSet)

        ' Likewise, nothing is written here and only the helper calls run.
        DataObjectHelper.BeforeUpdate(Me, theDatadet, command)

        DataObjectHelper.AfterUpdate(Me, theDatadet, command)

        Return ds
    End Function
#End Region

#Region "Execute method"

    Public Function Execute(ByVal ds As System.Data.DataSet, ByVal command As DataObjectCommand) As System.Data.DataSet Implements IDataObject(Of DataSet).Execute
        Dim theDataset As cemfuDataSet = TryCast(ds, cemfuDataSet)
        ' When ds is not a cemfuDataSet, a new empty one is made and returned in place of ds, so
        ' callers must use the returned dataset.
        If theDataset Is Nothing Then
            theDataset = New cemfuDataSet
        End If
        If DataObjectHelper.BeforeExecute(Me, theDataset, command) = True Then
            ' The name is lower-cased with the current culture and compared with the four
            ' lower-case names. Any other name leaves ReturnValue unchanged.
            Dim sCommand As String = command.Name.ToLower()
            Select Case sCommand
                Case "countazienda"
                    ' Each case opens its own adapter for its single count query and disposes of
                    ' it straight after.
                    Using theAdapter As New cemfuDataSetTableAdapters.QueriesTableAdapter
                        command.ReturnValue = theAdapter.CountAzienda
                    End Using

                Case "countprogetto"
                    Using theAdapter As New cemfuDataSetTableAdapters.QueriesTableAdapter
                        command.ReturnValue = theAdapter.CountProgetto
                    End Using

                Case "countmacchina"
                    Using theAdapter As New cemfuDataSetTableAdapters.QueriesTableAdapter
                        command.ReturnValue = theAdapter.CountMacchina
                    End Using

                Case "countautorizzazione"
                    Using theAdapter As New cemfuDataSetTableAdapters.QueriesTableAdapter
                        command.ReturnValue = theAdapter.CountAutorizzazione
                    End Using

            End Select
        End If

        DataObjectHelper.AfterExecute(Me, theDataset, command)
        Return theDataset
    End Function
#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Companions list.
    ''' </summary>
    Public ReadOnly Property Companions() As System.Collections.Generic.List(Of Jallavik.DataObjects.Library.Interfaces.IDataObjectCompanion) Implements IDataObject(Of DataSet).Companions
        Get
            ' Created together with the object, so this never returns Nothing.
            Return m_companions
        End Get
    End Property



    ''' <summary>
    ''' Factory parent.
    ''' </summary>
    Public Property FactoryParent() As Jallavik.DataObjects.Library.DataObjectFactory Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet).FactoryParent
        Get
            Return fFactoryParent
        End Get
        Set(ByVal value As Jallavik.DataObjects.Library.DataObjectFactory)
            fFactoryParent = value
        End Set
    End Property

    ''' <summary>
    ''' Tabella di riferimento.
    ''' </summary>
    Public Property Table() As String Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet).Table
        Get
            ' A Nothing or empty value reads back as "Queries", which is then stored.
            If String.IsNullOrEmpty(sDataObjectTable) = True Then
                sDataObjectTable = "Queries"
            End If
            Return sDataObjectTable
        End Get
        Set(ByVal value As String)
            sDataObjectTable = value
        End Set
    End Property


#End Region

End Class
