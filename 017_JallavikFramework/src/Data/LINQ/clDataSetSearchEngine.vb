Imports System.Data

Namespace Jallavik.Framework.Data.LINQ
  ''' <summary>
  ''' Exposes the tables of one DataSet to the search engine and builds a clDataSetRetriever per
  ''' table.
  ''' </summary>
  Public Class clDataSetSearchEngine : Inherits absSearchEngine

#Region " Data Source "

    ''' <summary>
    ''' Provides access to a DataSet as a Datasource allowing the search engine to
    ''' Perform searches and so on.
    ''' </summary>
    Public Overridable Property Source() As DataSet
      Get
        Return dsSource
      End Get

      Protected Set(ByVal value As DataSet)
        dsSource = value
      End Set
    End Property
    Private dsSource As DataSet

#End Region

#Region " Overrides "

    ''' <summary>
    ''' Overrides <see cref="absSearchEngine.proGetNewDataRetriever" />.
    ''' </summary>
    Protected Overrides Function proGetNewDataRetriever(ByVal sTableName As String) As IDataPageRetrieverParameter
      ' Each call builds a new retriever. It throws ArgumentNullException when Source is Nothing
      ' or the table name is null or empty.
      Return New clDataSetRetriever(Source, sTableName)
    End Function

    ''' <summary>
    ''' Overrides <see cref="absSearchEngine.CriteriaTables" />.
    ''' </summary>
    Public Overrides ReadOnly Property CriteriaTables() As List(Of String)
      Get
        ' The list is cached once it holds a name. If no table has rows, the DataSet is rescanned
        ' on every read. Rows added or removed later do not change a cached list.
        If (lisCriteriaTables Is Nothing OrElse lisCriteriaTables.Count = 0) Then
          lisCriteriaTables = New List(Of String)(Source.Tables.Count)
          Dim dt As DataTable
          For Each dt In Source.Tables
            ' Tables with zero rows are never offered as criteria tables.
            If (dt.Rows.Count > 0) Then
              lisCriteriaTables.Add(dt.TableName)
            End If
          Next
        End If
        Return lisCriteriaTables
      End Get
    End Property
    Private lisCriteriaTables As List(Of String) = Nothing

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Constructor for <see cref="clDataSetSearchEngine" /> class.
    ''' </summary>
    ''' <param name="dsSourceNEW">DataSet that will be used as a datasource.  May not be null.</param>
    Public Sub New(ByVal dsSourceNEW As DataSet)
      ' Nothing is checked here. A null DataSet only fails later, in CriteriaTables or when a
      ' retriever is created.
      Source = dsSourceNEW
    End Sub

    ''' <summary>
    ''' Constructor for <see cref="clDataSetSearchEngine" /> class.
    ''' </summary>
    ''' <param name="dsSourceNEW">DataSet that will be used as a datasource.  May not be null.</param>
    ''' <param name="sNameNEW">Initial name of this data retriever object.</param>
    Public Sub New(ByVal dsSourceNEW As DataSet, ByVal sNameNEW As String)
      MyBase.New(sNameNEW)
      Source = dsSourceNEW
    End Sub

#End Region

  End Class
End Namespace
