' Defines the forward step of an Entity Framework 6 code-first migration that builds eight detail
' tables, each holding ordered rows tied to a parent record by GUIDP_DocRelazione. Every table
' follows the same pattern: a non-null Guid primary key named GUID, the non-null
' GUIDP_DocRelazione column with its own index, a non-null byte Ordine, and a table-specific set
' of mostly nullable descriptive columns. Up only declares operations on DbMigration; the migrator
' turns them into provider SQL when the migration is applied.
Imports System.Data.Entity.Migrations

Namespace Migrations
    Partial Public NotInheritable Class InitialCreate
        Inherits DbMigration

        ''' <summary>
        ''' Each CreateTable call is independent: none of these tables references another. Columns
        ''' default to nullable unless nullable:=False is passed, so every DateTime, Short, Int and
        ''' Decimal column here accepts NULL.
        ''' </summary>
        Public Overrides Sub Up()
            ' String columns without maxLength map to nvarchar(max) under the SQL Server provider.
            ' TipoMansione_DS has no maxLength, so it is unbounded while the other text columns
            ' stop at 200 or 255 characters. Ordine is a byte, so SQL Server stores it as tinyint
            ' with range 0 to 255. The Index call builds a non-unique index on GUIDP_DocRelazione
            ' for lookups by parent.
            CreateTable(
                "dbo.DocRelazioneDipendente",
                Function(c) New With
                    {
                        .GUID = c.Guid(nullable:=False),
                        .GUIDP_DocRelazione = c.Guid(nullable:=False),
                        .Dipendente_Nominativo = c.String(maxLength:=200),
                        .TipoMansione_DS = c.String(),
                        .Dipendente_FormazioneBase = c.String(maxLength:=255),
                        .DipendenteFormazione_Aggiornamento = c.String(maxLength:=255),
                        .DipendenteFormazione_Contenuto = c.String(maxLength:=255),
                        .DipendenteFormazione_dtInizio = c.DateTime(),
                        .DipendenteFormazione_Durata = c.Short(),
                        .Ordine = c.Byte(nullable:=False)
                    }) _
                .PrimaryKey(Function(t) t.GUID) _
                .Index(Function(t) t.GUIDP_DocRelazione)

            ' Four Boolean flags come in opposite pairs (flagApplicabile/flagNonApplicabile,
            ' flagVerificato/flagNonVerificato) and are stored as separate non-null bit columns.
            ' No constraint here ties the two halves of a pair together, so both can be true or
            ' both false at once. CI is capped at 10 characters, while Tipo, DS and Note are
            ' unbounded.
            CreateTable(
                "dbo.DocRelazioneVerifica",
                Function(c) New With
                    {
                        .GUID = c.Guid(nullable:=False),
                        .GUIDP_DocRelazione = c.Guid(nullable:=False),
                        .CI = c.String(maxLength:=10),
                        .Tipo = c.String(),
                        .DS = c.String(),
                        .flagApplicabile = c.Boolean(nullable:=False),
                        .flagNonApplicabile = c.Boolean(nullable:=False),
                        .flagVerificato = c.Boolean(nullable:=False),
                        .flagNonVerificato = c.Boolean(nullable:=False),
                        .flagModifiche = c.Boolean(nullable:=False),
                        .dtFine = c.DateTime(),
                        .dtScadenza = c.DateTime(),
                        .Note = c.String(),
                        .Ordine = c.Byte(nullable:=False)
                    }) _
                .PrimaryKey(Function(t) t.GUID) _
                .Index(Function(t) t.GUIDP_DocRelazione)

            ' Text columns here are capped at 50 or 255 characters. The database rejects longer
            ' values with a truncation error rather than silently cutting them.
            CreateTable(
                "dbo.DocRelazioneEventoParticolare",
                Function(c) New With
                    {
                        .GUID = c.Guid(nullable:=False),
                        .GUIDP_DocRelazione = c.Guid(nullable:=False),
                        .TipoEventoParticolare_DS = c.String(maxLength:=50),
                        .EventoParticolare_dtInizio = c.DateTime(),
                        .EventoParticolare_Luogo = c.String(maxLength:=50),
                        .EventoParticolare_Dinamica = c.String(maxLength:=255),
                        .EventoParticolare_Causa = c.String(maxLength:=255),
                        .EventoParticolare_Conseguenze = c.String(maxLength:=255),
                        .RelazioneIncidente = c.String(maxLength:=50),
                        .Ordine = c.Byte(nullable:=False)
                    }) _
                .PrimaryKey(Function(t) t.GUID) _
                .Index(Function(t) t.GUIDP_DocRelazione)

            ' The three dates, start, end and check, are separate nullable columns, and no check
            ' constraint orders them.
            CreateTable(
                "dbo.DocRelazioneMisuraSicurezza",
                Function(c) New With
                    {
                        .GUID = c.Guid(nullable:=False),
                        .GUIDP_DocRelazione = c.Guid(nullable:=False),
                        .MisuraSicurezza_DS = c.String(maxLength:=255),
                        .MisuraSicurezza_dtInizio = c.DateTime(),
                        .MisuraSicurezza_dtFine = c.DateTime(),
                        .MisuraSicurezza_dtControllo = c.DateTime(),
                        .Ordine = c.Byte(nullable:=False)
                    }) _
                .PrimaryKey(Function(t) t.GUID) _
                .Index(Function(t) t.GUIDP_DocRelazione)

            ' fixedLength:=True with maxLength 3 yields a fixed-width column, so a 2-character
            ' value such as "AB" is stored padded to "AB ". Qta has precision 10 and scale 3, so
            ' its largest value is 9999999.999, which leaves seven digits before the decimal
            ' point.
            CreateTable(
                "dbo.DocRelazioneTrasporto",
                Function(c) New With
                    {
                        .GUID = c.Guid(nullable:=False),
                        .GUIDP_DocRelazione = c.Guid(nullable:=False),
                        .ONUDS = c.String(),
                        .Classe_CI = c.String(maxLength:=5),
                        .Trasporto_Tipo = c.String(maxLength:=3, fixedLength:=True),
                        .TrasportoRiga_Tipo = c.String(maxLength:=3, fixedLength:=True),
                        .Qta = c.Decimal(precision:=10, scale:=3),
                        .TipoUM_CI = c.String(maxLength:=5, fixedLength:=True),
                        .DS = c.String(maxLength:=1024),
                        .Ordine = c.Byte(nullable:=False)
                    }) _
                .PrimaryKey(Function(t) t.GUID) _
                .Index(Function(t) t.GUIDP_DocRelazione)

            ' Qta and TipoUM_CI repeat the same types as in DocRelazioneTrasporto, decimal(10,3)
            ' and a 5-character fixed code, so values move between the two tables without
            ' conversion. Contenitore_flagOmologato is non-null, and AnnoCreazione is a nullable
            ' Int.
            CreateTable(
                "dbo.DocRelazioneContenitore",
                Function(c) New With
                    {
                        .GUID = c.Guid(nullable:=False),
                        .GUIDP_DocRelazione = c.Guid(nullable:=False),
                        .TipoContenitore_DS = c.String(maxLength:=100),
                        .Qta = c.Decimal(precision:=10, scale:=3),
                        .TipoUM_CI = c.String(maxLength:=5, fixedLength:=True),
                        .Contenitore_flagOmologato = c.Boolean(nullable:=False),
                        .AnnoCreazione = c.Int(),
                        .Contenitore_DS = c.String(maxLength:=1024),
                        .Ordine = c.Byte(nullable:=False)
                    }) _
                .PrimaryKey(Function(t) t.GUID) _
                .Index(Function(t) t.GUIDP_DocRelazione)

            ' Tipo is a 3-character fixed-width code padded like the other fixed columns. DS is
            ' limited to 255 characters.
            CreateTable(
                "dbo.DocRelazioneNota",
                Function(c) New With
                    {
                        .GUID = c.Guid(nullable:=False),
                        .GUIDP_DocRelazione = c.Guid(nullable:=False),
                        .DS = c.String(maxLength:=255),
                        .Tipo = c.String(maxLength:=3, fixedLength:=True),
                        .Ordine = c.Byte(nullable:=False)
                    }) _
                .PrimaryKey(Function(t) t.GUID) _
                .Index(Function(t) t.GUIDP_DocRelazione)

            ' Veicolo_Targa holds at most 10 characters. Veicolo_DS allows up to 1024 characters,
            ' the same bound used by the other long descriptions in this migration.
            CreateTable(
                "dbo.DocRelazioneVeicolo",
                Function(c) New With
                    {
                        .GUID = c.Guid(nullable:=False),
                        .GUIDP_DocRelazione = c.Guid(nullable:=False),
                        .Veicolo_CI = c.String(maxLength:=50),
                        .TipoVeicolo_DS = c.String(maxLength:=150),
                        .AnnoCreazione = c.Int(),
                        .Veicolo_Marca = c.String(maxLength:=150),
                        .Veicolo_DS = c.String(maxLength:=1024),
                        .Veicolo_Targa = c.String(maxLength:=10),
                        .Ordine = c.Byte(nullable:=False)
                    }) _
                .PrimaryKey(Function(t) t.GUID) _
                .Index(Function(t) t.GUIDP_DocRelazione)

        End Sub
    End Class
End Namespace
