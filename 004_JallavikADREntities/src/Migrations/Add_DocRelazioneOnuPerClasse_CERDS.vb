' Adds a CERDS text column with no length limit to dbo.DocRelazioneOnuPerClasse and drops it again
' on rollback. Id fixes where this step falls among the other migrations, and Target supplies the
' stored model snapshot.
Imports System.CodeDom.Compiler
Imports System.Data.Entity.Migrations
Imports System.Data.Entity.Migrations.Infrastructure
Imports System.Resources

Namespace Migrations

    <GeneratedCode("EntityFramework.Migrations", "6.2.0-61023")>
    Public NotInheritable Class [Add_DocRelazioneOnuPerClasse_CERDS]
        Inherits DbMigration
        Implements IMigrationMetadata

        Private ReadOnly Resources As ResourceManager = New ResourceManager(GetType(Add_DocRelazioneOnuPerClasse_CERDS))

        Private ReadOnly Property Id() As String Implements IMigrationMetadata.Id
            Get
                Return "202003121651394_Add_DocRelazioneOnuPerClasse_CERDS"
            End Get
        End Property

        Private ReadOnly Property Source() As String Implements IMigrationMetadata.Source
            Get
                Return Nothing
            End Get
        End Property

        Private ReadOnly Property Target() As String Implements IMigrationMetadata.Target
            Get
                ' Reads the serialized model from the resource set named after this class, so this
                ' class and its resource file must stay paired.
                Return Resources.GetString("Target")
            End Get
        End Property

        Public Overrides Sub Up()
            ' Without nullable or a default, existing rows get null in the new column.
            AddColumn("dbo.DocRelazioneOnuPerClasse", "CERDS", Function(c) c.String())
        End Sub

        Public Overrides Sub Down()
            ' Dropping the column discards whatever CERDS values were written after Up ran.
            DropColumn("dbo.DocRelazioneOnuPerClasse", "CERDS")
        End Sub
    End Class
End Namespace
