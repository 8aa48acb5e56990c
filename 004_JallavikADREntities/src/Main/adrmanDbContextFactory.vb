Imports System.Data.Entity
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.ADR.Entities.Migrations
Namespace Main
''' <summary>
''' The Main instantiation of the DbContextFactory so that the context can easily be instanciated from anywhere in the program.
''' The context factory is used to write out tables that go into specified databases.
''' </summary>
Public Class adrmanDbContextFactory
    Inherits DbContextFactory(Of adrman)


    Public Sub New(ByRef cParentNew As Jallavik.Framework.Data.Sql.clConnectionManager)
        MyBase.New(cParentNew)
    End Sub

    Public Overrides Function Create(ByRef cConnectionMan As Jallavik.Framework.Data.Sql.clConnectionManager) As adrman
        Return New adrman(cConnectionMan)
    End Function

    ''' <summary>
    ''' Migrates only database types numbered 900 or above; lower types return at once with no
    ''' schema change. Both branches return True, so callers never get False from here.
    ''' </summary>
    Public Overrides Function RunUpdates(ByRef cConnectionMan As Jallavik.Framework.Data.Sql.clConnectionManager) As Boolean
        Dim bResult As Boolean = False

        'We can only update if we are storing data elsewhere
        If cConnectionMan.DatabaseType >= Jallavik.Framework.Data.enDBMSTypes.SQLClient Then
            'Reload all Adrman updates
            Database.SetInitializer(Of adrman)(New MigrateDatabaseToLatestVersion(Of adrman, Configuration)())

            'We launch a new DB Context to use as a funnel to the main database
            Using cContext As New adrman(cConnectionMan)
                cContext.Database.Initialize(False)
            End Using

            'Reset DB Context for future requests
            Database.SetInitializer(Of adrman)(New NullDatabaseInitializer(Of adrman))

            ' The initializer is reset only after the one-off Initialize call above, so later
            ' contexts do not check for migrations again.
            bResult = True
        Else
            bResult = True
        End If

        Return bResult
    End Function
End Class
End Namespace
