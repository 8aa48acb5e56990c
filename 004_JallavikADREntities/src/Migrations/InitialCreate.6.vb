Imports System.Data.Entity.Migrations

Namespace Migrations
    Partial Public NotInheritable Class InitialCreate
        Inherits DbMigration

    End Class
End Namespace
