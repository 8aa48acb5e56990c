' Loads and saves the relMacchinaNorma table through its generated table adapter, with no child
' data objects involved. Fill reads command.KeyValue: a Guid, or a single string that parses as a
' Guid, loads by that machine key; a string containing ';' loads by key list; no key or an empty
' string loads the whole table. Update writes added and modified rows first, then deleted rows,
' and reports the counts or the error text in command.ReturnValue.
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.Macchine.Datasets
Imports System.Data

<DataObjectAttribute("cemfu.sqlclient", "relMacchinaNorma")> _
Public Class doRelMacchinaNorma
    Implements Interfaces.IDataObject(Of DataSet)
    'PRIVATE DECLARATION
    Private m_companions As New List(Of Interfaces.IDataObjectCompanion)
    Dim fFactoryParent As DataObjectFactory = Nothing


    Public Function Fill(ds As DataSet, command As DataObjectCommand) As DataSet Implements Interfaces.IDataObject(Of DataSet).Fill
        Dim cDs As Jallavik.Macchine.Datasets.cemfuDataSet = TryCast(ds, Jallavik.Macchine.Datasets.cemfuDataSet)
        ' BeforeFill receives the cast dataset, which is Nothing when ds is not a cemfuDataSet,
        ' while AfterFill below receives the original ds.
        If DataObjectHelper.BeforeFill(Me, cDs, command) Then
            Dim sKeyParent As String = String.Empty
            Dim vKeyParent As System.Guid = Guid.Empty
            ' Key classification examples: "a;b" stays in sKeyParent for a list load, a single
            ' Guid string is parsed into vKeyParent and sKeyParent is cleared, and an empty string
            ' leaves both empty for a full load.
            If Not command.KeyValue Is Nothing Then
                If TypeOf command.KeyValue Is System.Guid Then
                    vKeyParent = command.KeyValue
                Else
                    sKeyParent = command.KeyValue.ToString
                    If Not String.IsNullOrEmpty(sKeyParent) AndAlso sKeyParent.Contains(";") = False Then
                        If Not System.Guid.TryParse(sKeyParent, vKeyParent) Then
                            ' A single key that does not parse as a Guid returns the dataset
                            ' immediately, before the adapter runs and without calling AfterFill.
                            Return ds
                        End If
                        sKeyParent = String.Empty
                    End If

                End If
            End If

            Using cAdapter As New cemfuDataSetTableAdapters.relMacchinaNormaTableAdapter()
                If Not command.LoadParameters(String.Empty) Is Nothing Then
                    cAdapter.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
                    cAdapter.GetAdapter.FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption
                End If
                ' sKeyParent is non-empty only for keys containing ';', so it takes priority over
                ' the Guid path.
                If Not String.IsNullOrEmpty(sKeyParent) Then
                    cAdapter.FillByParentList(cDs.relMacchinaNorma, sKeyParent, ";")
                Else
                    If vKeyParent = [Guid].Empty Then
                        cAdapter.Fill(cDs.relMacchinaNorma)
                    Else
                        cAdapter.FillByMacchinaGUID(cDs.relMacchinaNorma, vKeyParent)
                    End If
                End If

            End Using
        End If
        DataObjectHelper.AfterFill(Me, ds, command)
        Return ds
    End Function


    Public ReadOnly Property Companions As System.Collections.Generic.List(Of Interfaces.IDataObjectCompanion) Implements Interfaces.IDataObject(Of DataSet).Companions
        Get
            Return m_companions
        End Get
    End Property

    Public Function Update(ds As DataSet, command As DataObjectCommand) As DataSet Implements Interfaces.IDataObject(Of DataSet).Update
        Dim cDs As Jallavik.Macchine.Datasets.cemfuDataSet = TryCast(ds, Jallavik.Macchine.Datasets.cemfuDataSet)
        If DataObjectHelper.BeforeUpdate(Me, cDs, command) Then
            Dim lCount As Integer = 0
            ' With two changed rows and one deletion the log reads " returns  relMacchinaNorma=2
            ' relMacchinaNorma=1", and any exception message is appended at the end.
            Dim sSqlLog As String = " returns "
            Try
                Using cAdapter As New cemfuDataSETTableAdapters.relMacchinaNormaTableAdapter()
                    ' Added and modified rows are sent before deleted rows, and each call adds its
                    ' own count to the log. An exception skips whatever calls remain.
                    lCount = cAdapter.Update(cDs.relMacchinaNorma.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                    sSqlLog &= " relMacchinaNorma=" & CType(lCount, String)
                    lCount = cAdapter.Update(cDs.relMacchinaNorma.Select(Nothing, Nothing, DataViewRowState.Deleted))
                    sSqlLog &= " relMacchinaNorma=" & CType(lCount, String)
                End Using
            Catch dbex As DBConcurrencyException
                sSqlLog &= " " & dbex.Message
                command.LastException = dbex
                command.CommandState = enDataObjectCommandState.Aborted
            Catch ex As Exception
                sSqlLog &= " " & ex.Message
                command.LastException = ex
                command.CommandState = enDataObjectCommandState.Aborted
            Finally
                command.ReturnValue = sSqlLog
            End Try
        End If
        DataObjectHelper.AfterUpdate(Me, cDs, command)
        Return ds
    End Function

    Public Function Execute(ds As DataSet, command As DataObjectCommand) As DataSet Implements Interfaces.IDataObject(Of DataSet).Execute
        Dim cDs As Jallavik.Macchine.Datasets.cemfuDataSet = TryCast(ds, Jallavik.Macchine.Datasets.cemfuDataSet)
        ' When ds is not a cemfuDataSet, a new cemfuDataSet is created and returned in its place,
        ' so the caller may get back a different instance.
        If cDs Is Nothing Then
            cDs = New Jallavik.Macchine.Datasets.cemfuDataSet
        End If
        If DataObjectHelper.BeforeExecute(Me, cDs, command) Then
            ' The command name is compared in lower case.
            Select Case command.Name.ToLower
                Case "fillindex"
            End Select
        End If
        DataObjectHelper.AfterExecute(Me, cDs, command)
        Return cDs
    End Function
    Public Property FactoryParent As DataObjectFactory Implements Interfaces.IDataObject(Of DataSet).FactoryParent
        Get
            Return fFactoryParent
        End Get
        Set(value As DataObjectFactory)
            fFactoryParent = value
        End Set
    End Property
    Private sDataObjectTable As String
    Public Property Table As String Implements Interfaces.IDataObject(Of DataSet).Table
        Get
            If String.IsNullOrEmpty(sDataObjectTable) Then
                sDataObjectTable = "relMacchinaNorma"
            End If
            Return sDataObjectTable
        End Get
        Set(value As String)
            sDataObjectTable = value
        End Set
    End Property
End Class
