' Adds a Titolo column of at most 30 characters to dbo.Consulente and a Note column of unbounded
' length to dbo.DocProcedura, and Down removes both. Entity Framework orders and records the
' migration by its Id, and compares the current model against the model snapshot that Target reads
' from this class's resources.
Imports System.CodeDom.Compiler
Imports System.Data.Entity.Migrations
Imports System.Data.Entity.Migrations.Infrastructure
Imports System.Resources

Namespace Migrations

    <GeneratedCode("EntityFramework.Migrations", "6.2.0-61023")>
    Public NotInheritable Class [Add_Consulente_Titolo_DocProcedura_Note_Columns]
        Inherits DbMigration
        Implements IMigrationMetadata

        Private ReadOnly Resources As ResourceManager = New ResourceManager(GetType(Add_Consulente_Titolo_DocProcedura_Note_Columns))

        Private ReadOnly Property Id() As String Implements IMigrationMetadata.Id
            Get
                Return "201912061523391_Add_Consulente_Titolo_DocProcedura_Note_Columns"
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

        Public Overrides Sub Up()
            ' Neither column sets nullable, so both are created nullable and rows that already
            ' exist get null rather than needing a default.
            AddColumn("dbo.Consulente", "Titolo", Function(c) c.String(maxLength := 30))
            AddColumn("dbo.DocProcedura", "Note", Function(c) c.String())
        End Sub

        Public Overrides Sub Down()
            ' Columns are dropped in the reverse order of Up, and any values stored in them are
            ' lost.
            DropColumn("dbo.DocProcedura", "Note")
            DropColumn("dbo.Consulente", "Titolo")
        End Sub
    End Class
End Namespace
