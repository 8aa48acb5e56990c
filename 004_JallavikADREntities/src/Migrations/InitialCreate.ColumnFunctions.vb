' Defines the column sets of four tables for the InitialCreate migration, one shared function per
' table, each building its columns from the ColumnBuilder it receives and returning them as an
' anonymous object. The functions keep no state and do not call one another, so they can be used
' in any order. Every set starts with a non-nullable GUID and a non-nullable parent GUID:
' GUIDP_Doc for document lines and reports, GUIDP_DocRelazione for internal checks and staff
' training.
Imports System.Data.Entity.Migrations
Imports System.Data.Entity.Migrations.Builders

Namespace Migrations
    Partial Public NotInheritable Class InitialCreate
        Inherits DbMigration

        ''' <summary>
        ''' Columns of a document line; when passed to CreateTable, each property name becomes a
        ''' column name. Apart from the two GUIDs, every column is nullable. QTA, QTAMax and QTACalc
        ''' have scale 0, so they hold whole numbers only: 12.5 cannot be kept as 12.5. CALVIVAN, ONU and
        ''' Localizzazione are fixed-length, so shorter values are stored padded to 6, 4 and 2
        ''' characters. Divieto and Ordine are bytes, limited to 0 to 255.
        ''' </summary>
        Private Shared Function DocumentLineColumns(c As ColumnBuilder) As Object
            Return New With
                {
                    .GUID = c.Guid(nullable:=False),
                    .GUIDP_Doc = c.Guid(nullable:=False),
                    .IDCER = c.Int(),
                    .IDONU = c.Int(),
                    .StatoFisico = c.String(maxLength:=255),
                    .UltInformazioni = c.String(),
                    .CALVIVAN = c.String(maxLength:=6, fixedLength:=True),
                    .CERDS = c.String(),
                    .ONU = c.String(maxLength:=4, fixedLength:=True),
                    .ONUDS = c.String(),
                    .Classe = c.String(maxLength:=5),
                    .GI = c.String(maxLength:=5),
                    .Kemler = c.String(maxLength:=10),
                    .Etichetta1 = c.String(maxLength:=15),
                    .Etichetta2 = c.String(maxLength:=15),
                    .Etichetta3 = c.String(maxLength:=15),
                    .Etichetta4 = c.String(maxLength:=15),
                    .CT = c.Int(),
                    .Coefficiente = c.Int(),
                    .UMCI = c.String(maxLength:=5),
                    .UMDS = c.String(maxLength:=50),
                    .QTA = c.Decimal(precision:=18, scale:=0),
                    .QTAMax = c.Decimal(precision:=18, scale:=0),
                    .QTACalc = c.Decimal(precision:=18, scale:=0),
                    .Divieto = c.Byte(),
                    .Ordine = c.Byte(),
                    .Trasportatore = c.String(maxLength:=255),
                    .Selezionato = c.Boolean(),
                    .IDRevisione = c.Int(),
                    .Localizzazione = c.String(maxLength:=2, fixedLength:=True)
                }
        End Function

        ''' <summary>
        ''' Columns of a report. Besides the two GUIDs, only flagConsegnaImpresa and
        ''' flagConsegnaAutorita are non-nullable, so every inserted row must give each of them True
        ''' or False. A_Indirizzo and B_Indirizzo have no maxLength and so are unbounded, while
        ''' NoteConsegna is capped at 1024 characters. The DateTime columns get no precision, so the
        ''' provider's default date type applies. Localizzazione is fixed at 2 characters, as in the
        ''' document line columns, so a value such as "I" is stored padded to 2.
        ''' </summary>
        Private Shared Function ReportColumns(c As ColumnBuilder) As Object
            Return New With
                {
                    .GUID = c.Guid(nullable:=False),
                    .GUIDP_Doc = c.Guid(nullable:=False),
                    .A_NomeImpresa = c.String(maxLength:=100),
                    .A_Indirizzo = c.String(),
                    .A_CapoImpresa = c.String(maxLength:=255),
                    .A_MCMT = c.String(maxLength:=50),
                    .A_FlagSecurity = c.Boolean(),
                    .B_Nominativo = c.String(maxLength:=200),
                    .B_Indirizzo = c.String(),
                    .B_FlagInterno = c.Boolean(),
                    .B_CFP = c.String(maxLength:=50),
                    .B_CFPRilasciato = c.String(maxLength:=50),
                    .B_dtInizio = c.DateTime(),
                    .B_dtScadenza = c.DateTime(),
                    .B_dtInizioMandato = c.DateTime(),
                    .C_dtInizio = c.DateTime(),
                    .C_dtFine = c.DateTime(),
                    .C_dtScadenza = c.DateTime(),
                    .C_dtConsegnaDirezione = c.DateTime(),
                    .C_dtRicevuta = c.DateTime(),
                    .C_ConoscenzaDirezione = c.String(maxLength:=50),
                    .flagConsegnaImpresa = c.Boolean(nullable:=False),
                    .flagConsegnaAutorita = c.Boolean(nullable:=False),
                    .MezzoConsegna = c.String(maxLength:=30),
                    .NoteConsegna = c.String(maxLength:=1024),
                    .Localizzazione = c.String(maxLength:=2, fixedLength:=True)
                }
        End Function

        ''' <summary>
        ''' Columns of an internal check. Unlike the document line, Ordine here is non-nullable, so
        ''' every row needs an order value, and as a byte it allows only 256 distinct values, 0 to
        ''' 255. The three ControlloInterno text columns are each capped at 255 characters, and
        ''' ControlloInterno_dtInizio is the only nullable date.
        ''' </summary>
        Private Shared Function InternalCheckColumns(c As ColumnBuilder) As Object
            Return New With
                {
                    .GUID = c.Guid(nullable:=False),
                    .GUIDP_DocRelazione = c.Guid(nullable:=False),
                    .ControlloInterno_dtInizio = c.DateTime(),
                    .ControlloInterno_Processo = c.String(maxLength:=255),
                    .ControlloInterno_Esito = c.String(maxLength:=255),
                    .ControlloInterno_Misure = c.String(maxLength:=255),
                    .Ordine = c.Byte(nullable:=False)
                }
        End Function

        ''' <summary>
        ''' Columns of a staff training entry. It points to its parent through GUIDP_DocRelazione,
        ''' as the internal check does. Colonna and Ordine are both required bytes in the range 0 to
        ''' 255. TipoMansione_DS has no length limit, while DS stops at 1024 characters,
        ''' Dipendente_Nominativo at 200 and Dipendente_CF at 30.
        ''' </summary>
        Private Shared Function StaffTrainingColumns(c As ColumnBuilder) As Object
            Return New With
                {
                    .GUID = c.Guid(nullable:=False),
                    .GUIDP_DocRelazione = c.Guid(nullable:=False),
                    .TipoMansione_DS = c.String(),
                    .Dipendente_Nominativo = c.String(maxLength:=200),
                    .Colonna = c.Byte(nullable:=False),
                    .DS = c.String(maxLength:=1024),
                    .Dipendente_CF = c.String(maxLength:=30),
                    .Ordine = c.Byte(nullable:=False)
                }
        End Function

    End Class

End Namespace
