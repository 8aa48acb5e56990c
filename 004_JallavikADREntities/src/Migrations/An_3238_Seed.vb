' Marks a point in the migration sequence without changing the schema. Its Id places it in order,
' and its Target snapshot becomes the baseline that the next scaffolded migration is compared
' against.
Imports System.CodeDom.Compiler
Imports System.Data.Entity.Migrations
Imports System.Data.Entity.Migrations.Infrastructure
Imports System.Resources

Namespace Migrations

    <GeneratedCode("EntityFramework.Migrations", "6.4.4")> _
    Public NotInheritable Class An_3238_Seed
        Inherits DbMigration
        Implements IMigrationMetadata

        Private ReadOnly Resources As ResourceManager = New ResourceManager(GetType(An_3238_Seed))

        Private ReadOnly Property Id() As String Implements IMigrationMetadata.Id
            Get
                Return "202212300958307_3238_Seed"
            End Get
        End Property

        Private ReadOnly Property Source() As String Implements IMigrationMetadata.Source
            Get
                Return Nothing
            End Get
        End Property

        Private ReadOnly Property Target() As String Implements IMigrationMetadata.Target
            Get
                ' The snapshot lives in this class's resources under the key Target.
                Return Resources.GetString("Target")
            End Get
        End Property

        Public Overrides Sub Up()

        End Sub

        ''' <summary>
        ''' Reverting this step leaves the database unchanged, because Up made no changes to undo.
        ''' </summary>
        Public Overrides Sub Down()

        End Sub
    End Class
End Namespace
