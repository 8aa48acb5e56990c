' Records a migration step that makes no schema change. Applying it still writes its Id to the
' migration history, and it carries its own Target model snapshot for later comparisons.
Imports System.CodeDom.Compiler
Imports System.Data.Entity.Migrations
Imports System.Data.Entity.Migrations.Infrastructure
Imports System.Resources

Namespace Migrations

    <GeneratedCode("EntityFramework.Migrations", "6.4.4")> _
    Public NotInheritable Class An_3216_Seed
        Inherits DbMigration
        Implements IMigrationMetadata

        ''' <summary>
        ''' Target reads its value through this manager, from the resource set named after this
        ''' class.
        ''' </summary>
        Private ReadOnly Resources As ResourceManager = New ResourceManager(GetType(An_3216_Seed))

        Private ReadOnly Property Id() As String Implements IMigrationMetadata.Id
            Get
                Return "202207060816025_3216_Seed"
            End Get
        End Property

        Private ReadOnly Property Source() As String Implements IMigrationMetadata.Source
            Get
                Return Nothing
            End Get
        End Property

        Private ReadOnly Property Target() As String Implements IMigrationMetadata.Target
            Get
                Return Resources.GetString("Target")
            End Get
        End Property

        ''' <summary>
        ''' Empty on purpose in effect: moving past this step issues no SQL, and reverting it
        ''' through Down does nothing either.
        ''' </summary>
        Public Overrides Sub Up()

        End Sub

        Public Overrides Sub Down()

        End Sub
    End Class
End Namespace
