' An Entity Framework 6 migration that adds an entry with a stored model snapshot to the
' migrations history, but runs no schema operations in either direction.
Imports System.CodeDom.Compiler
Imports System.Data.Entity.Migrations
Imports System.Data.Entity.Migrations.Infrastructure
Imports System.Resources

Namespace Migrations
    <GeneratedCodeAttribute("EntityFramework.Migrations", "6.4.4")>
    Public NotInheritable Class _3216_Seed
        Inherits DbMigration
        Implements IMigrationMetadata

        ''' <summary>
        ''' Reads resources embedded under this class's type name; the Target model snapshot comes
        ''' from here.
        ''' </summary>
        Private ReadOnly Resources As ResourceManager = New ResourceManager(GetType(_3216_Seed))

        Private ReadOnly Property IMigrationMetadata_Id As String Implements IMigrationMetadata.Id
            Get
                ' Entity Framework records this Id in its history table and orders migrations by
                ' it.
                Return "202207060816025_3216_Seed"
            End Get
        End Property

        Private ReadOnly Property IMigrationMetadata_Source As String Implements IMigrationMetadata.Source
            Get
                ' Returning Nothing supplies no source model snapshot.
                Return Nothing
            End Get
        End Property

        Private ReadOnly Property IMigrationMetadata_Target As String Implements IMigrationMetadata.Target
            Get
                Return Resources.GetString("Target")
            End Get
        End Property

        Public Overrides Sub Up()
        End Sub

        Public Overrides Sub Down()

        End Sub

    End Class
End Namespace
