' Creates adrman contexts over a connection manager and, for database types at or above
' MSSQLServerLatest, migrates the schema to the latest version first.
Imports System.Data.Entity
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.Data.Sql

Namespace Main
    Public Class adrmanDbContextFactory : Inherits DbContextFactory(Of adrman)

        Public Overrides Function Create(ByRef cConnectionMan As clConnectionManager) As adrman
            Return New adrman(cConnectionMan)
        End Function

        Public Overrides Function RunUpdates(ByRef cConnectionMan As clConnectionManager) As Boolean
            Dim bCheck As Boolean = False

            If cConnectionMan.DatabaseType >= enumDatabaseTypes.MSSQLServerLatest Then
                ' The initializer is global for the adrman type, so it is set only around this one
                ' initialization.
                Database.SetInitializer(Of adrman)(New MigrateDatabaseToLatestVersion(Of adrman, Migrations.Configuration))

                Using cConext As New adrman(cConnectionMan)
                    cConext.Database.Initialize(forceCreate:=False)
                End Using

                ' Clearing it stops later contexts from running the migration check again.
                Database.SetInitializer(Of adrman)(Nothing)
                bCheck = True
            Else
                ' Other database types skip migration; both branches return True.
                bCheck = True
            End If

            Return bCheck
        End Function

        Public Sub New(ByRef cParentNew As clConnectionManager)
            MyBase.New(cParentNew)
        End Sub
    End Class
End Namespace
