' Creates SQLite connections for Entity Framework's connection-factory hook by passing the
' connection string to the SQLite DataToolsFactory.
Imports System.Data.Common
Imports System.Data.Entity.Infrastructure
Imports Jallavik.Framework.Launcher

Namespace Jallavik.Framework.Data.Sqlite

    Public Class SQLiteConnectionFactory
        Implements IDbConnectionFactory

        Public Function CreateConnection(ByVal connectionString As String) As DbConnection Implements IDbConnectionFactory.CreateConnection
            Dim factory As DataToolsFactory = DataToolsFactory.Current(enDBMSTypes.SQLite)
            Return factory.Activate(Of DbConnection)(connectionString)
        End Function

    End Class

End Namespace
