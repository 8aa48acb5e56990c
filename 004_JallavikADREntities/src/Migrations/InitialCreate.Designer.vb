Imports System.Data.Entity.Migrations
Imports System.Data.Entity.Migrations.Infrastructure

Namespace Migrations

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("EntityFramework.Migrations", "6.2.0-61023")> _
    Partial Public NotInheritable Class InitialCreate
        Inherits DbMigration
        Implements IMigrationMetadata

        Private ReadOnly Resources As New Global.System.Resources.ResourceManager(GetType(InitialCreate))

        Private ReadOnly Property IMigrationMetadata_Id() As String Implements IMigrationMetadata.Id
            Get
                Return "201911291028500_InitialCreate"
            End Get
        End Property

        Private ReadOnly Property IMigrationMetadata_Source() As String Implements IMigrationMetadata.Source
            Get
                Return Nothing
            End Get
        End Property

        Private ReadOnly Property IMigrationMetadata_Target() As String Implements IMigrationMetadata.Target
            Get
                Return Resources.GetString("Target")
            End Get
        End Property

    End Class

End Namespace
