' Describes column layouts for the tables of an Entity Framework migration. Each function takes
' the ColumnBuilder it is handed and returns an anonymous object. Each property of that object
' names a column, and its builder call sets the column's type, length, precision and nullability.
' The functions keep no state and depend on no call order, so any of them can be called through
' the shared instance. Only columns passed nullable:=False are declared NOT NULL. The others leave
' nullability to the builder's default.
Imports System.Data.Entity.Migrations
Imports System.Data.Entity.Migrations.Builders

Namespace Migrations

    Partial Public NotInheritable Class InitialCreate
        Inherits DbMigration

        Partial Friend NotInheritable Class ColumnSets

            ''' <summary>
            ''' Created once when the type is first used. The column functions are instance members,
            ''' so callers reach them through this object.
            ''' </summary>
            Public Shared ReadOnly Instance As ColumnSets = New ColumnSets

            ''' <summary>
            ''' Stato is a fixed three-character string, so a shorter code is stored padded to three
            ''' characters. Only GUID is required here. GUID_Logo, like every other column in this
            ''' set, may be left empty.
            ''' </summary>
            Friend Function ImpresaColumns(ByVal c As ColumnBuilder) As Object
                Return New With { _
                    .GUID = c.Guid(nullable:=False), _
                    .Stato = c.String(maxLength:=3, fixedLength:=True), _
                    .NomeImpresa = c.String(maxLength:=100), _
                    .CapoImpresa = c.String(maxLength:=255), _
                    .PIVA = c.String(maxLength:=11), _
                    .MTCT = c.String(maxLength:=50), _
                    .Tel = c.String(maxLength:=50), _
                    .Fax = c.String(maxLength:=50), _
                    .Sito = c.String(maxLength:=255), _
                    .Email = c.String(maxLength:=100), _
                    .GUID_Logo = c.Guid() _
                }
            End Function

            ''' <summary>
            ''' QtaMax uses precision 10 and scale 3, which leaves 7 digits before the decimal
            ''' point. Its largest value is 9999999.999. GUID, GUIDP_Azienda, the type and unit
            ''' GUIDs and flagOmologato must always be supplied. The three dates are optional.
            ''' </summary>
            Friend Function ContenitoreColumns(ByVal c As ColumnBuilder) As Object
                Return New With { _
                    .GUID = c.Guid(nullable:=False), _
                    .GUIDP_Azienda = c.Guid(nullable:=False), _
                    .Stato = c.String(maxLength:=3, fixedLength:=True), _
                    .CI = c.String(maxLength:=50), _
                    .GUID_TipoContenitore = c.Guid(nullable:=False), _
                    .QtaMax = c.Decimal(precision:=10, scale:=3), _
                    .GUID_TipoUM = c.Guid(nullable:=False), _
                    .dtCreazione = c.DateTime(), _
                    .dtInizio = c.DateTime(), _
                    .dtFine = c.DateTime(), _
                    .flagOmologato = c.Boolean(nullable:=False), _
                    .DS = c.String(maxLength:=1024) _
                }
            End Function

            ''' <summary>
            ''' ID is a byte column, so it holds 0 to 255. Note has no maxLength, so its length is
            ''' unbounded. Localizzazione is a required fixed two-character string.
            ''' </summary>
            Friend Function TipoContenitoreColumns(ByVal c As ColumnBuilder) As Object
                Return New With { _
                    .GUID = c.Guid(nullable:=False), _
                    .Stato = c.String(maxLength:=3, fixedLength:=True), _
                    .ID = c.Byte(), _
                    .DS = c.String(maxLength:=100), _
                    .Note = c.String(), _
                    .Tipo = c.String(maxLength:=3, fixedLength:=True), _
                    .GUID_TipoUM = c.Guid(nullable:=False), _
                    .Localizzazione = c.String(nullable:=False, maxLength:=2, fixedLength:=True) _
                }
            End Function

            ''' <summary>
            ''' FattoreConversione has precision 5 and scale 3, which allows only 2 digits before
            ''' the point. The range is up to 99.999, so a factor of 100 or more would not fit. CI,
            ''' FattoreConversione, GruppoDS and Localizzazione are all required.
            ''' </summary>
            Friend Function TipoUMColumns(ByVal c As ColumnBuilder) As Object
                Return New With { _
                    .GUID = c.Guid(nullable:=False), _
                    .Stato = c.String(maxLength:=3, fixedLength:=True), _
                    .CI = c.String(nullable:=False, maxLength:=5, fixedLength:=True), _
                    .DS = c.String(maxLength:=40), _
                    .FattoreConversione = c.Decimal(nullable:=False, precision:=5, scale:=3), _
                    .GruppoDS = c.String(nullable:=False, maxLength:=20), _
                    .Localizzazione = c.String(nullable:=False, maxLength:=2, fixedLength:=True) _
                }
            End Function

            ''' <summary>
            ''' Only GUID and GUIDP_Trasporto are required. The container and vehicle links are
            ''' optional. Here Localizzazione is a variable-length, nullable string of at most 2
            ''' characters, unlike the fixed required form in the type tables. QTAMax and QTACalc
            ''' use precision 18 and scale 2, which gives 16 integer digits. Qta uses precision 10
            ''' and scale 3. CERDS and ONUDS are unbounded text.
            ''' </summary>
            Friend Function TrasportoRigaColumns(ByVal c As ColumnBuilder) As Object
                Return New With { _
                    .GUID = c.Guid(nullable:=False), _
                    .GUIDP_Trasporto = c.Guid(nullable:=False), _
                    .GUID_Contenitore = c.Guid(), _
                    .GUID_Veicolo = c.Guid(), _
                    .Qta = c.Decimal(precision:=10, scale:=3), _
                    .Tipo = c.String(maxLength:=3, fixedLength:=True), _
                    .IDCER = c.Int(), _
                    .IDONU = c.Int(), _
                    .StatoFisico = c.String(maxLength:=255), _
                    .CALVIVAN = c.String(maxLength:=6), _
                    .CERDS = c.String(), _
                    .ONU = c.String(maxLength:=4), _
                    .ONUDS = c.String(), _
                    .Classe = c.String(maxLength:=5), _
                    .GI = c.String(maxLength:=5), _
                    .Kemler = c.String(maxLength:=10), _
                    .Etichetta1 = c.String(maxLength:=15), _
                    .Etichetta2 = c.String(maxLength:=15), _
                    .Etichetta3 = c.String(maxLength:=15), _
                    .Etichetta4 = c.String(maxLength:=15), _
                    .CT = c.Int(), _
                    .Coefficiente = c.Int(), _
                    .QTAMax = c.Decimal(precision:=18, scale:=2), _
                    .QTACalc = c.Decimal(precision:=18, scale:=2), _
                    .Divieto = c.Byte(), _
                    .Ordine = c.Byte(), _
                    .IDRevisione = c.Int(), _
                    .Localizzazione = c.String(maxLength:=2) _
                }
            End Function

            ''' <summary>
            ''' Tipo is required in this set, unlike the optional Tipo of the other sets. The
            ''' company and consultant GUIDs are optional. DS allows up to 1024 characters, and
            ''' Revisione up to 4.
            ''' </summary>
            Friend Function DocumentoColumns(ByVal c As ColumnBuilder) As Object
                Return New With { _
                    .GUID = c.Guid(nullable:=False), _
                    .GUIDP_Azienda = c.Guid(), _
                    .GUIDP_Consulente = c.Guid(), _
                    .Stato = c.String(maxLength:=3, fixedLength:=True), _
                    .dtDoc = c.DateTime(), _
                    .Tipo = c.String(nullable:=False, maxLength:=3, fixedLength:=True), _
                    .CI = c.String(maxLength:=15), _
                    .Revisione = c.String(maxLength:=4), _
                    .DS = c.String(maxLength:=1024) _
                }
            End Function

        End Class

    End Class

End Namespace
