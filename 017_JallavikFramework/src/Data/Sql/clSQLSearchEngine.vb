Imports System.Data.Common

Namespace Jallavik.Framework.Data.Sql
    Public Class clSQLSearchEngine
        Inherits absSearchEngine

#Region "Public Properties"
        Private sConnectionString As String
        Public Property ConnectionString() As String
            Get
                Return sConnectionString
            End Get
            Protected Set(value As String)
                sConnectionString = value
            End Set
        End Property
#End Region

#Region "Public Methods"
        ''' <summary>
        ''' Initializes a new instance of clSQLDataRetriever
        ''' </summary>
        ''' <param name="sTableName">The name of the SQL table</param>
        ''' <returns>The created clSQLDataRetriever instance</returns>
        Protected Overrides Function proGetNewDataRetriever(ByVal sTableName As String) As IDataPageRetrieverParameter
            Return New clSQLDataRetriever(ConnectionString, sTableName)
        End Function
#End Region

#Region "Constructor"
        ''' <summary>
        ''' Creates a new instance of clSQLSearchEngine
        ''' </summary>
        ''' <param name="sConnectionStringNEW">The connection string associated to the database to be searched</param>
        Public Sub New(ByVal sConnectionStringNEW As String)
            MyBase.New()
            ConnectionString = sConnectionStringNEW
        End Sub

        ''' <summary>
        ''' Creates a new instance of clSQLSearchEngine
        ''' </summary>
        ''' <param name="sConnectionStringNEW">The connection string associated to the database to be searched</param>
        ''' <param name="sNameNEW">The user readable name of the search engine</param>
        Public Sub New(ByVal sConnectionStringNEW As String, ByVal sNameNEW As String)
            MyBase.New(sNameNEW)
            ConnectionString = sConnectionStringNEW
        End Sub
#End Region

    End Class
End Namespace
