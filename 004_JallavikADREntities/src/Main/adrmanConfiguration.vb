Imports System.Data.Common
Imports System.Data.Entity
Imports System.Data.Entity.Core.Common
Imports System.Data.Entity.SqlServer
Imports System.Data.SQLite.EF6
Imports System.Data.SQLite

Imports Jallavik.Framework.Data.Sql

Namespace Main
    Public Class adrmanConfiguration
        Inherits DbConfiguration


#Region " Shared "

'---------------------------------------------------------------------------------
        Public Shared Function CreateConnectionForContext(ByRef cConnectionMan As clConnectionManager) As DbConnection
            Dim MyConnection As DbConnection = Nothing
            ' A DatabaseType of 3 opens SQLite and any value of 900 or above opens SQL Server. Any
            ' other type returns Nothing.
            Select Case If(cConnectionMan Is Nothing, Jallavik.Framework.Data.enDBMSTypes.SQLClient, cConnectionMan.DatabaseType)
                Case Jallavik.Framework.Data.enDBMSTypes.SQLite 'SQLite
                    ' System.Data.SQLite stores a Guid as a blob unless the string says BinaryGUID=False, while its
                    ' EF provider passes Guid parameters as text unless the string names BinaryGUID: the key is
                    ' stated so that both agree.
                    Dim bld As New SQLiteConnectionStringBuilder(cConnectionMan.MyConnection.ConnectionString)
                    If Not bld.ContainsKey("BinaryGUID") Then bld.BinaryGUID = True
                    MyConnection = New SQLiteConnection(bld.ConnectionString)
            Case Is >= Jallavik.Framework.Data.enDBMSTypes.SQLClient 'SQlServer
                    MyConnection = New SqlClient.SqlConnection(cConnectionMan.MyConnection.ConnectionString)
            End Select

            Return MyConnection
        End Function
#End Region

        Public Sub RegisterDbProviderFactories(ByVal sAssemblyName As String)
            ' If the config has no system.data section, nothing is registered.
            Dim dsSystemData As DataSet = CType(System.Configuration.ConfigurationManager.GetSection("system.data"), DataSet)
            If dsSystemData IsNot Nothing Then
                ' First throws if the section has no DbProviderFactories table.
                Dim dtFactories As DataTable = dsSystemData.Tables.OfType(Of DataTable).First(Function(f) f.TableName = GetType(System.Data.Common.DbProviderFactories).Name)

                ' Column 2 is the invariant name. An existing row with that name is removed first
                ' so the Add below does not clash with it when this runs more than once.
                Dim drExisting = dtFactories.Rows.Cast(Of DataRow).FirstOrDefault(Function(x) x.ItemArray(2).ToString() = sAssemblyName)
                If drExisting IsNot Nothing Then
                    dtFactories.Rows.Remove(drExisting)
                End If

                dtFactories.Rows.Add("SQLite Data Provider (Entity Framework 6)", ".NET Framework Data Provider for SQLite (Entity Framework 6)", sAssemblyName, GetType(SQLiteProviderFactory).AssemblyQualifiedName)
            End If
        End Sub

        Public Sub New()
            ' The SQLite EF6 assembly name is the invariant name for both the ADO.NET factory and
            ' the EF provider services.
            Dim sEFAssemblyName = GetType(SQLiteProviderFactory).Assembly.GetName().Name
            RegisterDbProviderFactories(sEFAssemblyName)
            SetProviderFactory(sEFAssemblyName, SQLiteFactory.Instance)
            SetProviderFactory(sEFAssemblyName, SQLiteProviderFactory.Instance)
            SetProviderServices(sEFAssemblyName, SQLiteProviderFactory.Instance.GetService(GetType(DbProviderServices)))
            ' SQL Server connections use the EF SqlClient provider services.
            SetProviderServices("System.Data.SqlClient", SqlProviderServices.Instance)
            ' The SQLiteConnection of the System.Data.SQLite build in use gives no ProviderFactory, through
            ' which EF looks up a connection's provider: the resolver hands EF the SQLite factory instead.
            SetProviderFactoryResolver(New SQLiteProviderFactoryResolver())
        End Sub

        ''' <summary>The provider factory of a connection: SQLite's for a SQLiteConnection, else the registered one.</summary>
        Private NotInheritable Class SQLiteProviderFactoryResolver
            Implements Infrastructure.IDbProviderFactoryResolver

            Public Function ResolveProviderFactory(connection As DbConnection) As DbProviderFactory Implements Infrastructure.IDbProviderFactoryResolver.ResolveProviderFactory
                If TypeOf connection Is SQLiteConnection Then Return SQLiteFactory.Instance
                Return DbProviderFactories.GetFactory(connection)
            End Function
        End Class
    End Class
End Namespace
