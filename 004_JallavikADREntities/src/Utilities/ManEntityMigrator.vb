' Migrates and copies the entities of the Main.adrman model between two databases, on top of
' EntityMigrator. Migrate either copies a whole SQLite file directly or opens a data context on
' each side and transfers everything or a selection. When the destination is SQLite, Migrate may
' first rebuild it empty from a shipped SQL script. Handlers attached to the base
' BeforeDeReferencingSelection event set the IsEnabled column of a References table according to
' filter keywords; each handler is cached in a field so the same delegate can be detached
' afterwards. After a selection is dereferenced, optional steps add blob links and
' Azienda–Dipendente or Azienda–Consulente relations to the Selection table before
' MigrateSelection or CopySelection writes it out.
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.Data.LINQ

Namespace Utilities

    ''' <summary>
    ''' Context walking and writing come from EntityMigrator; this class adds the entity type list,
    ''' the References filters for each keyword, and the blob and relation steps that extend a
    ''' dereferenced selection.
    ''' </summary>
    Public Class ManEntityMigrator

        Inherits EntityMigrator

        ''' <summary>
        ''' Holds the DisableTipo handler; the four fields below follow the same pattern. Each
        ''' starts as Nothing and is filled by its property getter on first read, so later reads
        ''' return the same delegate instance. RemoveHandler in Migrate and Copy needs that same
        ''' instance to detach what AddHandler attached.
        ''' </summary>
        Private deleBeforeDeReferencingSelectionDisableTipo As EventHandler(Of CancelEventArgs(Of DataSet)) = Nothing
        Private deleBeforeDeReferencingSelectionEnableAnagraficaOnly As EventHandler(Of CancelEventArgs(Of DataSet)) = Nothing
        Private deleBeforeDeReferencingSelectionEnableEventiOnly As EventHandler(Of CancelEventArgs(Of DataSet)) = Nothing
        Private deleBeforeDeReferencingSelectionEnableDocumentiOnly As EventHandler(Of CancelEventArgs(Of DataSet)) = Nothing
        Private deleBeforeDeReferencingSelectionEnableForCopy As EventHandler(Of CancelEventArgs(Of DataSet)) = Nothing

        Public Sub New()
            ' Gives the base class the Main entity types, from the Tipo lookup tables and
            ' Indirizzo through Azienda, Dipendente, Doc and its subtypes, to the rel link tables.
            ' The filter dictionaries below name types from this list.
            MyBase.New(New List(Of Type) From {
                GetType(Main.fraBLOB),
                GetType(Main.TipoUM),
                GetType(Main.TipoContenitore),
                GetType(Main.TipoContenitoreDifetto),
                GetType(Main.TipoEventoParticolare),
                GetType(Main.TipoMansione),
                GetType(Main.TipoVeicolo),
                GetType(Main.Indirizzo),
                GetType(Main.Azienda),
                GetType(Main.Consulente),
                GetType(Main.Contenitore),
                GetType(Main.Veicolo),
                GetType(Main.ControlloInterno),
                GetType(Main.Dipendente),
                GetType(Main.DipendenteFormazione),
                GetType(Main.Doc),
                GetType(Main.DocEsenzione),
                GetType(Main.DocProcedura),
                GetType(Main.DocRelazione),
                GetType(Main.DocRelazioneControlloInterno),
                GetType(Main.DocRelazioneDipendente),
                GetType(Main.DocRelazioneDipendenteFormazione),
                GetType(Main.DocRelazioneDisposizione),
                GetType(Main.DocRelazioneEventoParticolare),
                GetType(Main.DocRelazioneMisuraSicurezza),
                GetType(Main.DocRelazioneOnuPerClasse),
                GetType(Main.DocRelazioneOnuPerTipoContenitore),
                GetType(Main.DocRelazioneRaccomandazione),
                GetType(Main.DocRelazioneVeicolo),
                GetType(Main.DocRelazioneIncidente),
                GetType(Main.DocRelazioneIncidenteRiga),
                GetType(Main.DocRevisione),
                GetType(Main.DocRicerca),
                GetType(Main.DocScheda),
                GetType(Main.EventoParticolare),
                GetType(Main.MisuraSicurezza),
                GetType(Main.Trasporto),
                GetType(Main.TrasportoRiga),
                GetType(Main.relAziendaConsulente),
                GetType(Main.relAziendaDipendente),
                GetType(Main.relAziendaIndirizzo),
                GetType(Main.relConsulenteIndirizzo),
                GetType(Main.relDipendenteIndirizzo),
                GetType(Main.relDipendenteTipoMansione),
                GetType(Main.relDocProceduraTipoMansione),
                GetType(Main.relItemFraBLOB),
                GetType(Main.relTrasportoDipendente),
                GetType(Main.relTrasportoIndirizzo)})
        End Sub

        ''' <summary>
        ''' Turns off every References row whose TypeName starts with "Tipo", so types such as
        ''' TipoUM or TipoVeicolo are left out of the selection. Protected Set lets a subclass
        ''' supply its own delegate; setting Nothing makes the next read rebuild this default.
        ''' </summary>
        Public Overridable Property BeforeDeReferencingSelectionDisableTipo As EventHandler(Of CancelEventArgs(Of DataSet))
            Get
                If deleBeforeDeReferencingSelectionDisableTipo Is Nothing Then
                    deleBeforeDeReferencingSelectionDisableTipo = Sub(sender As Object, e As CancelEventArgs(Of DataSet))
                                                                      ' LIKE 'Tipo%' is a prefix match in
                                                                      ' DataTable.Select. The sort by IsCollectionType
                                                                      ' does not change the outcome here, because every
                                                                      ' matched row gets the same value.
                                                                      Dim aRow() As DataRow = e.Value.Tables("References").Select(String.Format(" TypeName LIKE '{0}%' ", "Tipo"), " IsCollectionType ASC ")
                                                                      For Each rowReference As DataRow In aRow
                                                                          rowReference("IsEnabled") = False
                                                                      Next
                                                                  End Sub
                End If
                Return deleBeforeDeReferencingSelectionDisableTipo
            End Get
            Protected Set(value As EventHandler(Of CancelEventArgs(Of DataSet)))
                deleBeforeDeReferencingSelectionDisableTipo = value
            End Set
        End Property

        ''' <summary>
        ''' For each dictionary key, References rows whose TypeName starts with the key keep
        ''' IsEnabled only when their PropertyName is in that key's list, and a Nothing list
        ''' disables them all. Rows that match no key are not touched, so they keep whatever value
        ''' they already had.
        ''' </summary>
        Public Overridable Property BeforeDeReferencingSelectionEnableAnagraficaOnly As EventHandler(Of CancelEventArgs(Of DataSet))
            Get
                If deleBeforeDeReferencingSelectionEnableAnagraficaOnly Is Nothing Then
                    deleBeforeDeReferencingSelectionEnableAnagraficaOnly = Sub(sender As Object, e As CancelEventArgs(Of DataSet))
                                                                               ' Because matching is by prefix, the "Dipendente"
                                                                               ' key also matches "DipendenteFormazione" rows, and
                                                                               ' those rows are judged against the Dipendente list.
                                                                               ' "Contenitore" does not match TipoContenitore,
                                                                               ' since that name starts with Tipo.
                                                                               Dim dicEnabled As New Dictionary(Of String, List(Of String)) From {
                                                                                   {"fraBLOB", Nothing},
                                                                                   {"Indirizzo", Nothing},
                                                                                   {"Azienda", New List(Of String) From {"relAziendaIndirizzo", "fraBLOB"}},
                                                                                   {"Consulente", New List(Of String) From {"relAziendaConsulente", "relConsulenteIndirizzo"}},
                                                                                   {"Contenitore", New List(Of String) From {"Azienda", "TipoContenitore", "TipoUM"}},
                                                                                   {"Veicolo", New List(Of String) From {"Azienda", "TipoVeicolo"}},
                                                                                   {"Dipendente", New List(Of String) From {"DipendenteFormazione", "relAziendaDipendente", "relDipendenteIndirizzo", "relDipendenteTipoMansione"}}}
                                                                               Dim tblReferences As DataTable = e.Value.Tables("References")
                                                                               For Each sTypeName As String In dicEnabled.Keys
                                                                                   ' The key becomes the LIKE prefix, so one key can
                                                                                   ' select rows of several types whose names begin
                                                                                   ' with it.
                                                                                   Dim sWhere As String = String.Format(" TypeName LIKE '{0}%' ", sTypeName)
                                                                                   Dim aRow() As DataRow = tblReferences.Select(sWhere, " IsCollectionType ASC ")
                                                                                   Dim lisProperties As List(Of String) = dicEnabled(sTypeName)
                                                                                   ' DataTable.Select returns an empty array when
                                                                                   ' nothing matches, and that case skips the loop.
                                                                                   If aRow IsNot Nothing AndAlso aRow.Length > 0 Then
                                                                                       For Each rowReference As DataRow In aRow
                                                                                           Dim sPropertyName As String = rowReference("PropertyName").ToString
                                                                                           ' A row with TypeName "Azienda" and PropertyName
                                                                                           ' "fraBLOB" gets True, while "Azienda" with
                                                                                           ' "Veicolo" gets False. Any "Indirizzo" row gets
                                                                                           ' False because its list is Nothing.
                                                                                           Dim bEnabled As Boolean = lisProperties IsNot Nothing AndAlso lisProperties.Contains(sPropertyName)
                                                                                           rowReference("IsEnabled") = bEnabled
                                                                                       Next
                                                                                   End If
                                                                               Next
                                                                           End Sub
                End If
                Return deleBeforeDeReferencingSelectionEnableAnagraficaOnly
            End Get
            Protected Set(value As EventHandler(Of CancelEventArgs(Of DataSet)))
                deleBeforeDeReferencingSelectionEnableAnagraficaOnly = value
            End Set
        End Property

        ''' <summary>
        ''' Uses the same rules as the Anagrafica handler, with one extra "Doc" key. As a prefix,
        ''' "Doc" matches every type starting with Doc (DocEsenzione, DocRelazione…, DocScheda and
        ''' so on). On those rows only the properties DocEsenzione, DocScheda, Azienda, Consulente
        ''' and EventoParticolare stay enabled.
        ''' </summary>
        Public Overridable Property BeforeDeReferencingSelectionEnableEventiOnly As EventHandler(Of CancelEventArgs(Of DataSet))
            Get
                If deleBeforeDeReferencingSelectionEnableEventiOnly Is Nothing Then
                    deleBeforeDeReferencingSelectionEnableEventiOnly = Sub(sender As Object, e As CancelEventArgs(Of DataSet))
                                                                           Dim dicEnabled As New Dictionary(Of String, List(Of String)) From {
                                                                               {"fraBLOB", Nothing},
                                                                               {"Indirizzo", Nothing},
                                                                               {"Azienda", New List(Of String) From {"relAziendaIndirizzo", "fraBLOB"}},
                                                                               {"Consulente", New List(Of String) From {"relAziendaConsulente", "relConsulenteIndirizzo"}},
                                                                               {"Contenitore", New List(Of String) From {"Azienda", "TipoContenitore", "TipoUM"}},
                                                                               {"Doc", New List(Of String) From {"DocEsenzione", "DocScheda", "Azienda", "Consulente", "EventoParticolare"}},
                                                                               {"Veicolo", New List(Of String) From {"Azienda", "TipoVeicolo"}},
                                                                               {"Dipendente", New List(Of String) From {"DipendenteFormazione", "relAziendaDipendente", "relDipendenteIndirizzo", "relDipendenteTipoMansione"}}}
                                                                           Dim tblReferences As DataTable = e.Value.Tables("References")
                                                                           For Each sTypeName As String In dicEnabled.Keys
                                                                               Dim sWhere As String = String.Format(" TypeName LIKE '{0}%' ", sTypeName)
                                                                               Dim aRow() As DataRow = tblReferences.Select(sWhere, " IsCollectionType ASC ")
                                                                               Dim lisProperties As List(Of String) = dicEnabled(sTypeName)
                                                                               ' A Doc type with no References rows simply yields
                                                                               ' an empty array and is skipped.
                                                                               If aRow IsNot Nothing AndAlso aRow.Length > 0 Then
                                                                                   For Each rowReference As DataRow In aRow
                                                                                       Dim sPropertyName As String = rowReference("PropertyName").ToString
                                                                                       ' A row with TypeName "DocRelazioneVeicolo" and
                                                                                       ' PropertyName "Azienda" is enabled by the "Doc"
                                                                                       ' key. The same TypeName with PropertyName "Veicolo"
                                                                                       ' is disabled.
                                                                                       Dim bEnabled As Boolean = lisProperties IsNot Nothing AndAlso lisProperties.Contains(sPropertyName)
                                                                                       rowReference("IsEnabled") = bEnabled
                                                                                   Next
                                                                               End If
                                                                           Next
                                                                       End Sub
                End If
                Return deleBeforeDeReferencingSelectionEnableEventiOnly
            End Get
            Protected Set(value As EventHandler(Of CancelEventArgs(Of DataSet)))
                deleBeforeDeReferencingSelectionEnableEventiOnly = value
            End Set
        End Property

        ''' <summary>
        ''' Matches the Anagrafica handler except that Consulente keeps only relConsulenteIndirizzo,
        ''' which turns off its relAziendaConsulente reference. There is no Doc key, so Doc rows are
        ''' left as they were.
        ''' </summary>
        Public Overridable Property BeforeDeReferencingSelectionEnableDocumentiOnly As EventHandler(Of CancelEventArgs(Of DataSet))
            Get
                If deleBeforeDeReferencingSelectionEnableDocumentiOnly Is Nothing Then
                    deleBeforeDeReferencingSelectionEnableDocumentiOnly = Sub(sender As Object, e As CancelEventArgs(Of DataSet))
                                                                              Dim dicEnabled As New Dictionary(Of String, List(Of String)) From {
                                                                                  {"fraBLOB", Nothing},
                                                                                  {"Indirizzo", Nothing},
                                                                                  {"Azienda", New List(Of String) From {"relAziendaIndirizzo", "fraBLOB"}},
                                                                                  {"Consulente", New List(Of String) From {"relConsulenteIndirizzo"}},
                                                                                  {"Contenitore", New List(Of String) From {"Azienda", "TipoContenitore", "TipoUM"}},
                                                                                  {"Veicolo", New List(Of String) From {"Azienda", "TipoVeicolo"}},
                                                                                  {"Dipendente", New List(Of String) From {"DipendenteFormazione", "relAziendaDipendente", "relDipendenteIndirizzo", "relDipendenteTipoMansione"}}}
                                                                              Dim tblReferences As DataTable = e.Value.Tables("References")
                                                                              For Each sTypeName As String In dicEnabled.Keys
                                                                                  Dim sWhere As String = String.Format(" TypeName LIKE '{0}%' ", sTypeName)
                                                                                  Dim aRow() As DataRow = tblReferences.Select(sWhere, " IsCollectionType ASC ")
                                                                                  Dim lisProperties As List(Of String) = dicEnabled(sTypeName)
                                                                                  If aRow IsNot Nothing AndAlso aRow.Length > 0 Then
                                                                                      For Each rowReference As DataRow In aRow
                                                                                          Dim sPropertyName As String = rowReference("PropertyName").ToString
                                                                                          ' A row with TypeName "Consulente" and PropertyName
                                                                                          ' "relAziendaConsulente" is set to False here, but
                                                                                          ' to True by the Anagrafica handler.
                                                                                          Dim bEnabled As Boolean = lisProperties IsNot Nothing AndAlso lisProperties.Contains(sPropertyName)
                                                                                          rowReference("IsEnabled") = bEnabled
                                                                                      Next
                                                                                  End If
                                                                              Next
                                                                          End Sub
                End If
                Return deleBeforeDeReferencingSelectionEnableDocumentiOnly
            End Get
            Protected Set(value As EventHandler(Of CancelEventArgs(Of DataSet)))
                deleBeforeDeReferencingSelectionEnableDocumentiOnly = value
            End Set
        End Property

        ''' <summary>
        ''' Used only by Copy, and it inverts the list meaning: the list names the properties to
        ''' disable. A Nothing list disables every reference of types starting with that key. Types
        ''' that match no key are not touched.
        ''' </summary>
        Public Overridable Property BeforeDeReferencingSelectionEnableForCopy As EventHandler(Of CancelEventArgs(Of DataSet))
            Get
                If deleBeforeDeReferencingSelectionEnableForCopy Is Nothing Then
                    deleBeforeDeReferencingSelectionEnableForCopy = Sub(sender As Object, e As CancelEventArgs(Of DataSet))
                                                                        ' Several keys overlap as prefixes: "Doc" also
                                                                        ' matches DocProcedura, DocRelazione and
                                                                        ' DocRelazioneIncidente, "DocRelazione" matches
                                                                        ' DocRelazioneIncidente, and "Trasporto" matches
                                                                        ' TrasportoRiga. Such a row is rewritten once for
                                                                        ' each matching key, and the last key enumerated
                                                                        ' decides the value. A list holding only " "
                                                                        ' disables only a property named with a single
                                                                        ' space, so the other references of Azienda and
                                                                        ' relItemFraBLOB stay enabled.
                                                                        Dim dicDisabled As New Dictionary(Of String, List(Of String)) From {
                                                                            {"fraBLOB", Nothing},
                                                                            {"TipoUM", Nothing},
                                                                            {"TipoContenitore", Nothing},
                                                                            {"TipoEventoParticolare", Nothing},
                                                                            {"TipoMansione", Nothing},
                                                                            {"TipoVeicolo", Nothing},
                                                                            {"Indirizzo", Nothing},
                                                                            {"Azienda", New List(Of String) From {" "}},
                                                                            {"Consulente", New List(Of String) From {"ControlloInterno", "Doc", "EventoParticolare", "MisuraSicurezza"}},
                                                                            {"Contenitore", Nothing},
                                                                            {"Veicolo", Nothing},
                                                                            {"ControlloInterno", Nothing},
                                                                            {"Dipendente", New List(Of String) From {"relTrasportoDipendente"}},
                                                                            {"DipendenteFormazione", Nothing},
                                                                            {"Doc", New List(Of String) From {"EventoParticolare", "TrasportoRiga", "Azienda", "Consulente"}},
                                                                            {"DocEsenzione", Nothing},
                                                                            {"DocProcedura", New List(Of String) From {"Doc"}},
                                                                            {"DocRelazione", New List(Of String) From {"Doc"}},
                                                                            {"DocRelazioneIncidente", New List(Of String) From {"Doc"}},
                                                                            {"DocRevisione", Nothing},
                                                                            {"DocRicerca", Nothing},
                                                                            {"DocScheda", Nothing},
                                                                            {"EventoParticolare", Nothing},
                                                                            {"MisuraSicurezza", Nothing},
                                                                            {"Trasporto", New List(Of String) From {"Azienda"}},
                                                                            {"TrasportoRiga", Nothing},
                                                                            {"relAziendaConsulente", New List(Of String) From {"Azienda"}},
                                                                            {"relAziendaDipendente", New List(Of String) From {"Azienda"}},
                                                                            {"relAziendaIndirizzo", New List(Of String) From {"Azienda"}},
                                                                            {"relConsulenteIndirizzo", New List(Of String) From {"Consulente"}},
                                                                            {"relDipendenteIndirizzo", New List(Of String) From {"Dipendente"}},
                                                                            {"relDipendenteTipoMansione", Nothing},
                                                                            {"relDocProceduraTipoMansione", Nothing},
                                                                            {"relItemFraBLOB", New List(Of String) From {" "}},
                                                                            {"relTrasportoDipendente", Nothing},
                                                                            {"relTrasportoIndirizzo", New List(Of String) From {"Trasporto"}}}
                                                                        Dim tblReferences As DataTable = e.Value.Tables("References")
                                                                        For Each sTypeName As String In dicDisabled.Keys
                                                                            Dim sWhere As String = String.Format(" TypeName LIKE '{0}%' ", sTypeName)
                                                                            Dim aRow() As DataRow = tblReferences.Select(sWhere, " IsCollectionType ASC ")
                                                                            Dim lisProperties As List(Of String) = dicDisabled(sTypeName)
                                                                            If aRow IsNot Nothing AndAlso aRow.Length > 0 Then
                                                                                For Each rowReference As DataRow In aRow
                                                                                    Dim sPropertyName As String = rowReference("PropertyName").ToString
                                                                                    ' The test is inverted compared with the other
                                                                                    ' handlers. For TypeName "Doc", PropertyName
                                                                                    ' "Azienda" gives False and "DocScheda" gives True.
                                                                                    ' For TypeName "Veicolo", every property gives False
                                                                                    ' because its list is Nothing.
                                                                                    Dim bEnabled As Boolean = lisProperties IsNot Nothing AndAlso Not lisProperties.Contains(sPropertyName)
                                                                                    rowReference("IsEnabled") = bEnabled
                                                                                Next
                                                                            End If
                                                                        Next
                                                                    End Sub
                End If
                Return deleBeforeDeReferencingSelectionEnableForCopy
            End Get
            Protected Set(value As EventHandler(Of CancelEventArgs(Of DataSet)))
                deleBeforeDeReferencingSelectionEnableForCopy = value
            End Set
        End Property

        ''' <summary>
        ''' Trasfierisce tutto il database del mittente nel destinatario
        ''' </summary>
        Public Overridable Function Migrate(ByRef cnnSourceConnection As clConnectionManager, ByRef cnnDestinationConnection As clConnectionManager) As DataSet

            ' Whole-database transfer with no keywords. With SQLite on both sides and
            ' OverwriteExistingDestinationFile set, it ends in the plain file copy of
            ' proMigrateIFeelLucky.
            Return Migrate(cnnSourceConnection, cnnDestinationConnection, Nothing, String.Empty)
        End Function

        ''' <summary>
        ''' Trasfierisce la selezione del database mittente nel database destinatario
        ''' </summary>
        Public Overridable Function Migrate(ByRef cnnSourceConnection As clConnectionManager, ByRef cnnDestinationConnection As clConnectionManager, lisOriginal As IEnumerable) As DataSet

            ' String.Empty contains none of the keywords, so no handler is attached and no extra
            ' dereferencing step runs; only the base rules shape the selection.
            Return Migrate(cnnSourceConnection, cnnDestinationConnection, lisOriginal, String.Empty)
        End Function

        ''' <summary>
        ''' Trasferisce parte del database del mittente nel destinatario
        ''' </summary>
        Public Overridable Function Migrate(ByRef cnnSourceConnection As clConnectionManager, ByRef cnnDestinationConnection As clConnectionManager, sFilter As String) As DataSet

            ' With no selection the MigrateAll branch is taken, so the "Blob" and "Relation"
            ' keywords have no effect here. Only the keywords that attach handlers apply, and only
            ' when the file copy is not done.
            Return Migrate(cnnSourceConnection, cnnDestinationConnection, Nothing, sFilter)
        End Function

        ''' <summary>
        ''' Trasferisce tutto il database del mittente nel destinatario con un filtro
        ''' </summary>
        ''' <remarks>
        ''' Filtri supportati:
        ''' DisableTipo : Trasferisce tutto con l'esclusione delle tabelle dei tipi
        ''' Anagrafica  : Trasferisce solo le anagrafiche (Aziende, Dipendenti, Consulenti, Indirizziari, etc...)
        ''' </remarks>
        Public Overridable Function Migrate(ByRef cnnSourceConnection As clConnectionManager, ByRef cnnDestinationConnection As clConnectionManager, lisOriginal As IEnumerable, sFilter As String) As DataSet

            Dim DS As DataSet 'Dataset di migrazione

            ' The direct file copy is tried first. It returns Nothing unless it actually copied
            ' the file. When it does copy, sFilter is never read and the base GetMigrationDataset
            ' result is returned.
            DS = proMigrateIFeelLucky(cnnSourceConnection, cnnDestinationConnection, lisOriginal)
            ' sFilter must not be Nothing from here on, because Contains is called on it.
            If DS Is Nothing Then

                'Applica eventuali filtri alla migrazione
                If sFilter.Contains("DisableTipo") Then AddHandler BeforeDeReferencingSelection, BeforeDeReferencingSelectionDisableTipo
                ' Keywords are found as substrings, so one string such as
                ' "Anagrafica;Blob;Relation" turns on several options. The handlers are attached
                ' in the order written here. A handler attached later overwrites IsEnabled on any
                ' rows it also matches.
                If sFilter.Contains("Anagrafica") Then AddHandler BeforeDeReferencingSelection, BeforeDeReferencingSelectionEnableAnagraficaOnly
                If sFilter.Contains("Eventi") Then AddHandler BeforeDeReferencingSelection, BeforeDeReferencingSelectionEnableEventiOnly
                If sFilter.Contains("Documenti") Then AddHandler BeforeDeReferencingSelection, BeforeDeReferencingSelectionEnableDocumentiOnly

                'Ripristina modello vuoto se necessario
                If cnnDestinationConnection.DatabaseType = enDBMSTypes.SQLite Then
                    ' Runs even when the caller gave a selection, so a selection migrated into a
                    ' replaced SQLite file lands in an empty model.
                    Dim sTargetFile As String
                    Dim bCopy As Boolean
                    Dim sSourceFile As String

                    'Recupera i dati dei file di default
                    sTargetFile = CType(cnnDestinationConnection.MyConnection.Item("Data Source"), String)
                    ' A missing file is always rebuilt. An existing file is rebuilt only when
                    ' OverwriteExistingDestinationFile is set; otherwise its current contents stay
                    ' and the migrated rows are written into them.
                    bCopy = Not File.Exists(sTargetFile)
                    If Not bCopy Then bCopy = OverwriteExistingDestinationFile
                    If bCopy Then
                        ' The empty model is made from the script the program ships (Resources\adrman.sql): the
                        ' adrman.sqlite beside it is the program's own database, not an empty one.
                        sSourceFile = Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, "Resources"), "adrman.sql")
                        ' This runs before either context is created, so the destination context
                        ' opens the fresh file. A missing script throws and nothing is migrated.
                        File.Delete(sTargetFile)
                        ' A bare SQLiteConnection on the file path, outside the connection
                        ' manager, builds the schema. It is disposed before the contexts below
                        ' open the same file.
                        Using cnnTarget As New System.Data.SQLite.SQLiteConnection("Data Source=" & sTargetFile)
                            cnnTarget.Open()
                            ' The whole script text is passed as a single command text.
                            Using cmdScript As New System.Data.SQLite.SQLiteCommand(File.ReadAllText(sSourceFile), cnnTarget)
                                cmdScript.ExecuteNonQuery()
                            End Using
                        End Using
                    End If
                End If

                'Effettua la migrazione
                Using cSourceContext As Main.adrman = DirectCast(cnnSourceConnection.DbContextFactory.Create, Main.adrman)
                    ' Both contexts come from the connection managers' factories. DirectCast
                    ' throws InvalidCastException if either factory creates a context other than
                    ' Main.adrman. Both contexts are disposed when the migration ends.
                    Using cDestinationContext As Main.adrman = DirectCast(cnnDestinationConnection.DbContextFactory.Create, Main.adrman)

                        ' Without a selection everything is transferred, and the "Blob" and
                        ' "Relation" keywords are ignored.
                        If lisOriginal Is Nothing Then

                            DS = MigrateAll(cSourceContext, cDestinationContext)
                        Else

                            ' This builds the DataSet whose Selection and Translator tables the
                            ' two optional steps below extend. When it returns Nothing, nothing is
                            ' written and Nothing is returned.
                            DS = DeReferenceSelection(cSourceContext, lisOriginal)
                            If DS IsNot Nothing Then

                                ' Both optional steps run before MigrateSelection so their added
                                ' rows are written too, with blobs first. Their Boolean results
                                ' are not checked, so a failure is only logged and the migration
                                ' continues with whatever rows were added.
                                If sFilter.Contains("Blob") Then proDeReferenceBlobInternal(cSourceContext, DS, cDestinationContext)
                                If sFilter.Contains("Relation") Then proDeReferenceRelationsInternal(cSourceContext, DS, cDestinationContext)
                                DS = MigrateSelection(cSourceContext, DS, cDestinationContext)
                            End If
                        End If
                    End Using
                End Using
                ' Uses the cached delegates, so these are the same instances that were attached
                ' above. All four are removed whatever sFilter contained.
                RemoveHandler BeforeDeReferencingSelection, BeforeDeReferencingSelectionDisableTipo
                RemoveHandler BeforeDeReferencingSelection, BeforeDeReferencingSelectionEnableAnagraficaOnly
                RemoveHandler BeforeDeReferencingSelection, BeforeDeReferencingSelectionEnableEventiOnly
                RemoveHandler BeforeDeReferencingSelection, BeforeDeReferencingSelectionEnableDocumentiOnly
            End If

            ' Holds the file-copy dataset, the result of MigrateAll or MigrateSelection, or
            ' Nothing.
            Return DS
        End Function

        Public Overridable Function Copy(lisOriginal As IEnumerable) As DataSet

            ' Source and destination are both the application's current connection, so the copy is
            ' made inside the same database.
            Return Copy(BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey), lisOriginal)
        End Function

        Public Overridable Function Copy(lisOriginal As IEnumerable, tableConfigs() As DataTable) As DataSet

            ' Like the overload above, with extra DataTables handed on to the main Copy.
            Return Copy(BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey), lisOriginal, tableConfigs)
        End Function

        Public Overridable Function Copy(ByRef cnnDestinationConnection As clConnectionManager, lisOriginal As IEnumerable) As DataSet

            ' Passing one connection as both source and destination copies within that database.
            ' Nothing is passed for both tableConfigs and cNewParent.
            Return Copy(cnnDestinationConnection, cnnDestinationConnection, lisOriginal, Nothing, Nothing)
        End Function

        Public Overridable Function Copy(ByRef cnnDestinationConnection As clConnectionManager, lisOriginal As IEnumerable, tableConfigs() As DataTable) As DataSet

            Return Copy(cnnDestinationConnection, cnnDestinationConnection, lisOriginal, tableConfigs, Nothing)
        End Function

        Public Overridable Function Copy(ByRef cnnDestinationConnection As clConnectionManager, lisOriginal As IEnumerable, cNewParent As Object) As DataSet

            ' Same-database copy under cNewParent, without extra tables.
            Return Copy(cnnDestinationConnection, cnnDestinationConnection, lisOriginal, Nothing, cNewParent)
        End Function

        Public Overridable Function Copy(ByRef cnnDestinationConnection As clConnectionManager, lisOriginal As IEnumerable, tableConfigs() As DataTable, cNewParent As Object) As DataSet

            Return Copy(cnnDestinationConnection, cnnDestinationConnection, lisOriginal, tableConfigs, cNewParent)
        End Function

        Public Overridable Function Copy(ByRef cnnSourceConnection As clConnectionManager, ByRef cnnDestinationConnection As clConnectionManager, lisOriginal As IEnumerable) As DataSet

            ' Copies between two databases, with no extra tables and no new parent.
            Return Copy(cnnSourceConnection, cnnDestinationConnection, lisOriginal, Nothing, Nothing)
        End Function

        Public Overridable Function Copy(ByRef cnnSourceConnection As clConnectionManager, ByRef cnnDestinationConnection As clConnectionManager, lisOriginal As IEnumerable, tableConfigs() As DataTable) As DataSet

            Return Copy(cnnSourceConnection, cnnDestinationConnection, lisOriginal, tableConfigs, Nothing)
        End Function

        ''' <summary>
        ''' Trasferisce la selezione del database mittente nel database destinatario come nuovo inserimento
        ''' </summary>
        Public Overridable Function Copy(ByRef cnnSourceConnection As clConnectionManager, ByRef cnnDestinationConnection As clConnectionManager, lisOriginal As IEnumerable, tableConfigs() As DataTable, cNewParent As Object) As DataSet

            ' Stays Nothing when lisOriginal is Nothing, and is then returned unchanged. There is
            ' no filter string here; only the EnableForCopy handler is attached.
            Dim DS As DataSet = Nothing 'Dataset di migrazione

            'Applica eventuali filtri alla migrazione
            AddHandler BeforeDeReferencingSelection, BeforeDeReferencingSelectionEnableForCopy

            'Effettua la migrazione
            Using cSourceContext As Main.adrman = DirectCast(cnnSourceConnection.DbContextFactory.Create, Main.adrman)
                ' Each side gets its own Main.adrman context even when both come from the same
                ' connection manager.
                Using cDestinationContext As Main.adrman = DirectCast(cnnDestinationConnection.DbContextFactory.Create, Main.adrman)

                    If lisOriginal IsNot Nothing Then

                        DS = DeReferenceSelection(cSourceContext, lisOriginal)
                        ' The extra tables are added to the dereferenced DataSet before
                        ' CopySelection reads it. A DataTable can belong to only one DataSet, so
                        ' AddRange throws ArgumentException if a table is still attached to
                        ' another one, for example from an earlier Copy call.
                        If DS IsNot Nothing AndAlso tableConfigs IsNot Nothing AndAlso tableConfigs.Length > 0 Then
                            DS.Tables.AddRange(tableConfigs)
                        End If
                        If Not DS Is Nothing Then
                            ' Blob dereferencing always runs for a copy, so the linked non-SYS
                            ' blobs of the selection get Translator entries with fresh GUIDs.
                            proDeReferenceBlobInternal(cSourceContext, DS, cDestinationContext)
                        End If
                        ' cNewParent is passed on as given; the shorter overloads pass Nothing.
                        DS = CopySelection(cSourceContext, DS, cDestinationContext, cNewParent)
                    End If
                End Using
            End Using
            ' Detaches the cached instance, so the next Copy or Migrate starts without this
            ' filter.
            RemoveHandler BeforeDeReferencingSelection, BeforeDeReferencingSelectionEnableForCopy

            Return DS
        End Function

        ''' <summary>
        ''' Succeeds only for a full migration between two SQLite databases with
        ''' OverwriteExistingDestinationFile set. It then replaces the destination file with the
        ''' source file byte for byte. Any other case returns Nothing, and so does any failure,
        ''' which makes Migrate fall back to the context-based path.
        ''' </summary>
        Protected Overridable Function proMigrateIFeelLucky(ByRef cnnSourceConnection As clConnectionManager, ByRef cnnDestinationConnection As clConnectionManager, lisOriginal As IEnumerable) As DataSet

            Dim DS As DataSet = Nothing

            Try
                ' Requires a Nothing selection, since copying the file moves everything; any
                ' selection goes through the contexts instead.
                If cnnSourceConnection.DatabaseType = enDBMSTypes.SQLite AndAlso cnnDestinationConnection.DatabaseType = enDBMSTypes.SQLite AndAlso OverwriteExistingDestinationFile AndAlso lisOriginal Is Nothing Then
                    Dim sSourceFile As String 'Recupera i dati dei file sorgente e destinarione
                    Dim sTargetFile As String

                    sSourceFile = CType(cnnSourceConnection.MyConnection.Item("Data Source"), String)
                    sTargetFile = CType(cnnDestinationConnection.MyConnection.Item("Data Source"), String)
                    ' The third argument allows overwriting an existing target. A missing source
                    ' or a locked target throws, the error is logged below, and Nothing is
                    ' returned.
                    File.Copy(sSourceFile, sTargetFile, True)
                    ' The base method supplies the dataset that Migrate returns for this path.
                    DS = GetMigrationDataset()
                End If
            Catch ex As Exception
                DS = Nothing 'Qualcuno ha annullata l'operazione
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return DS
        End Function

        ''' <summary>
        ''' Extends a dereferenced selection with the relItemFraBLOB links of every selected entity
        ''' and with the fraBLOB rows they point to. Each newly seen blob also gets a Translator
        ''' entry. It returns True when all rows were processed. On an exception it logs and returns
        ''' False, and rows added before the failure stay in the tables.
        ''' </summary>
        Protected Overridable Function proDeReferenceBlobInternal(ByRef cSourceContext As Main.adrman, ByRef dsSourceSelection As DataSet, ByRef cDestinationContext As Main.adrman) As Boolean

            Dim bReturn As Boolean = False

            Try
                Dim lisItemFraBLOB As List(Of Main.relItemFraBLOB)
                Dim guidInternalProgressBar As Guid
                Dim tblSelection As DataTable
                Dim tblTranslator As DataTable
                Dim aRow() As DataRow
                Dim iRow As Integer
                Dim rowItem As DataRow

                'Recupera la selezione
                tblSelection = dsSourceSelection.Tables("Selection")
                ' Both tables are expected in the DataSet that DeReferenceSelection returned. If
                ' either is missing, the Select below throws and the method returns False.
                tblTranslator = dsSourceSelection.Tables("Translator")

                'Dereferenzia tutti i blob di ogni tipo di entità
                aRow = tblSelection.Select(String.Empty, " TypeName ")
                ' The sort by TypeName only sets the order of processing and of progress messages.
                If aRow IsNot Nothing AndAlso aRow.Length > 0 Then
                    ' The progress bar counts all selected rows, but only EntityBase rows report
                    ' progress.
                    guidInternalProgressBar = BaseApp.Current.GlobalLogger.PushProgressBar("Migrator", aRow.Length, BaseApp.GetString("Dereferenziazione elementi binari..."))
                    ' aRow is a snapshot. The relItemFraBlob and fraBLOB rows added inside the
                    ' loop are not in it, so their own blob links are never scanned.
                    For iRow = 0 To aRow.Length - 1
                        rowItem = aRow(iRow)

                        ' Rows whose Entity column does not hold an EntityBase are skipped.
                        If TypeOf rowItem("Entity") Is EntityBase Then

                            Dim cItem As EntityBase
                            cItem = CType(rowItem("Entity"), EntityBase)
                            BaseApp.Current.GlobalLogger.LogProgressBar(guidInternalProgressBar, BaseApp.GetStringFormat("Dereferenziazione elemento binario per '{0}'", cItem.DSComplete), 0)
                            ' Queries the source context for every link whose GUIDP_Item equals
                            ' the item's GUID. An item with no links adds nothing.
                            lisItemFraBLOB = (From cRel As Main.relItemFraBLOB In cSourceContext.relItemFraBlob Where cRel.GUIDP_Item = cItem.GUID Select cRel).ToList
                            If lisItemFraBLOB IsNot Nothing AndAlso lisItemFraBLOB.Count > 0 Then
                                For Each cRel As Main.relItemFraBLOB In lisItemFraBLOB
                                    ' Selection rows are filled by position as TypeName then
                                    ' Entity. The link row is added even when its blob is skipped
                                    ' below.
                                    tblSelection.Rows.Add("relItemFraBlob", cRel)

                                    Dim cBLOB As Main.fraBLOB
                                    cBLOB = cRel.fraBLOB
                                    If cBLOB IsNot Nothing Then

                                        ' A SYS value of Nothing counts as False. A blob with SYS
                                        ' True is never added. A blob already in column 0 of
                                        ' Translator, for example one shared by two items, is
                                        ' added only the first time.
                                        If Not If(cBLOB.SYS, False) AndAlso Not tblTranslator.Rows.Cast(Of DataRow).Any(Function(r) cBLOB.GUID.Equals(r(0))) Then

                                            'Memorizza la dereferenziazione effettuata
                                            tblSelection.Rows.Add("fraBLOB", cBLOB)
                                            ' Translator columns are, by position: old GUID, type
                                            ' name, new GUID. A blob already in Translator is
                                            ' not added again, so it keeps a single new GUID.
                                            tblTranslator.Rows.Add(cBLOB.GUID, "fraBLOB", Guid.NewGuid)
                                        End If
                                    End If
                                Next
                            End If
                            ' Logs the item as done, matching the start message logged before the
                            ' query.
                            BaseApp.Current.GlobalLogger.LogProgressBar(guidInternalProgressBar, BaseApp.GetStringFormat("Dereferenziazione elemento binario per '{0}'", cItem.DSComplete), 1)
                        End If
                    Next
                    BaseApp.Current.GlobalLogger.PopProgressBar(guidInternalProgressBar)
                End If

                ' Reached only after every row has been processed, or when the selection was
                ' empty.
                bReturn = True
            Catch ex As Exception
                bReturn = False
                BaseApp.Current.GlobalLogger.Append("Migrator", ex)
            End Try

            Return bReturn
        End Function

        ''' <summary>
        ''' For each selected Azienda, looks up its relAziendaDipendente link to every selected
        ''' Dipendente and its relAziendaConsulente link to every selected Consulente in the source
        ''' context. Each link found is added to Selection. It returns True on completion; on an
        ''' exception it logs, returns False, and keeps the rows already added.
        ''' </summary>
        Protected Overridable Function proDeReferenceRelationsInternal(ByRef cSourceContext As Main.adrman, ByRef dsSourceSelection As DataSet, ByRef cDestinationContext As Main.adrman) As Boolean

            Dim bReturn As Boolean = False

            Try
                Dim tblSelection As DataTable
                Dim sWhereTemplate As String
                Dim aRowAziende() As DataRow
                Dim aRowDipendenti() As DataRow
                Dim aRowConsulenti() As DataRow
                Dim lngTotAziendaDipendente As Integer
                Dim lngTotAziendaConsulente As Integer

                'Recupera la selezione
                tblSelection = dsSourceSelection.Tables("Selection")

                'Recupera aziende, dipendenti e consulenti selezionati
                sWhereTemplate = " TypeName = '{0}' "
                ' Uses '=' rather than the LIKE prefix of the handlers, so only rows whose
                ' TypeName is exactly Azienda, Dipendente or Consulente are picked.
                aRowAziende = tblSelection.Select(String.Format(sWhereTemplate, "Azienda"))
                aRowDipendenti = tblSelection.Select(String.Format(sWhereTemplate, "Dipendente"))
                aRowConsulenti = tblSelection.Select(String.Format(sWhereTemplate, "Consulente"))

                'Dereferenzia tutto quanto legato alle aziende
                lngTotAziendaDipendente = 0
                lngTotAziendaConsulente = 0
                ' The work grows as Aziende × (Dipendenti + Consulenti). For example, 2 Aziende, 3
                ' Dipendenti and 1 Consulente give 8 lookups, and a row is added only for pairs
                ' that have a link.
                If aRowAziende IsNot Nothing AndAlso aRowAziende.Length > 0 Then
                    Dim guidProgressBarAzienda As Guid
                    guidProgressBarAzienda = BaseApp.Current.GlobalLogger.PushProgressBar("Migrator", aRowAziende.Length, BaseApp.GetString("Dereferenziazione relazioni tra aziende e dipendenti o consulenti..."))
                    For Each aziendaRow As DataRow In aRowAziende
                        Dim cAzienda As Main.Azienda
                        ' CType throws InvalidCastException if the Entity column holds something
                        ' other than a Main.Azienda; the Catch then turns that into False.
                        cAzienda = CType(aziendaRow("Entity"), Main.Azienda)

                        'Dereferenzia tutti i dipendenti per relAziendaDipendente
                        If aRowDipendenti IsNot Nothing AndAlso aRowDipendenti.Length > 0 Then
                            Dim guidProgressBarInternal As Guid
                            ' A fresh inner progress bar is pushed for each Azienda and popped
                            ' after its Dipendenti loop.
                            guidProgressBarInternal = BaseApp.Current.GlobalLogger.PushProgressBar("Migrator", aRowDipendenti.Length, BaseApp.GetString("Dereferenziazione relazioni dei dipendenti..."))

                            BaseApp.Current.GlobalLogger.LogProgressBar(guidProgressBarAzienda, BaseApp.GetStringFormat("Dereferenziazione dell'azienda '{0}'", cAzienda.DSComplete), 0)
                            For Each dipendenteRow As DataRow In aRowDipendenti
                                Dim cDipendente As Main.Dipendente
                                cDipendente = CType(dipendenteRow("Entity"), Main.Dipendente)
                                BaseApp.Current.GlobalLogger.LogProgressBar(guidProgressBarInternal, BaseApp.GetStringFormat("Dereferenziazione del dipendente '{0}'", cDipendente.DSComplete), 0)
                                With cSourceContext
                                    Dim cRel As Main.relAziendaDipendente = Nothing
                                    ' Find takes the key values in the order Azienda GUID, then
                                    ' Dipendente GUID, and returns Nothing when the pair has no
                                    ' link.
                                    cRel = .relAziendaDipendente.Find(cAzienda.GUID, cDipendente.GUID)
                                    If cRel IsNot Nothing Then
                                        tblSelection.Rows.Add("relAziendaDipendente", cRel)
                                        lngTotAziendaDipendente += 1
                                    End If
                                End With

                                BaseApp.Current.GlobalLogger.LogProgressBar(guidProgressBarInternal, BaseApp.GetStringFormat("Dereferenziazione del dipendente '{0}'", cDipendente.DSComplete), 1)
                            Next

                            BaseApp.Current.GlobalLogger.PopProgressBar(guidProgressBarInternal)
                        End If

                        ' Uses the same pattern as the Dipendenti loop, with its own inner
                        ' progress bar for each Azienda.
                        If aRowConsulenti IsNot Nothing AndAlso aRowConsulenti.Length > 0 Then
                            Dim guidProgressBarInternal As Guid
                            guidProgressBarInternal = BaseApp.Current.GlobalLogger.PushProgressBar("Migrator", aRowConsulenti.Length, BaseApp.GetString("Dereferenziazione relazioni dei consulenti..."))
                            For Each consulenteRow As DataRow In aRowConsulenti
                                Dim cConsulente As Main.Consulente
                                cConsulente = CType(consulenteRow("Entity"), Main.Consulente)
                                BaseApp.Current.GlobalLogger.LogProgressBar(guidProgressBarInternal, BaseApp.GetStringFormat("Dereferenziazione del consulente '{0}'", cConsulente.DSComplete), 0)
                                With cSourceContext
                                    Dim cRel As Main.relAziendaConsulente = Nothing
                                    ' The key order is Azienda GUID, then Consulente GUID; Nothing
                                    ' means the two are not linked.
                                    cRel = .relAziendaConsulente.Find(cAzienda.GUID, cConsulente.GUID)
                                    If cRel IsNot Nothing Then
                                        tblSelection.Rows.Add("relAziendaConsulente", cRel)
                                        lngTotAziendaConsulente += 1
                                    End If
                                End With
                                BaseApp.Current.GlobalLogger.LogProgressBar(guidProgressBarInternal, BaseApp.GetStringFormat("Dereferenziazione del consulente '{0}'", cConsulente.DSComplete), 1)
                            Next
                            BaseApp.Current.GlobalLogger.PopProgressBar(guidProgressBarInternal)
                        End If
                        BaseApp.Current.GlobalLogger.LogProgressBar(guidProgressBarAzienda, BaseApp.GetStringFormat("Dereferenziazione dell'azienda '{0}'", cAzienda.DSComplete), 1)
                    Next
                    ' Pops the outer bar only after all Aziende are done, so the inner bars nest
                    ' inside it.
                    BaseApp.Current.GlobalLogger.PopProgressBar(guidProgressBarAzienda)
                End If

                ' Also reached when no Azienda is selected, in which case nothing is added.
                bReturn = True
            Catch ex As Exception
                bReturn = False
                BaseApp.Current.GlobalLogger.Append("Migrator", ex)
            End Try

            Return bReturn
        End Function

    End Class

End Namespace
