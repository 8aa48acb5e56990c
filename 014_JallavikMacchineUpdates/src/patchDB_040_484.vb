Imports System.Data.SqlClient
Imports Jallavik.Framework.Data.Common.AutoFixer
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports System.Environment
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Enums
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Core.Log

''' <summary>
''' The ID 40 and the product constants must match IDAutoFix and ProductCode, which the properties
''' below return.
''' </summary>
<AutoFix(40, "Versione 4.8.4 - Didascalia e ordine immagini allegate", False, patchDB_040_484.ProductCode, patchDB_040_484.ProductMinVersion, True)> _
Public Class patchDB_040_484
    Inherits absPatchSQL

    Private Const IDAutoFix As Integer = 40
    Friend Const ProductCode As String = "CEMR02"
    Friend Const ProductMinVersion As String = "4.7.4"

    Public Sub New()
    End Sub

#Region " Proprieta' "

    Public Overrides ReadOnly Property CI() As String
        Get
            Return "Didascalia e ordine immagini allegate"
        End Get
    End Property

    Public Overrides ReadOnly Property DS() As String
        Get
            Return String.Concat(CI, Environment.NewLine, _
                    "ID: 40; AN: 1149", Environment.NewLine, _
                    "- Aggiunta dei campi 'Ordine' e 'DS' per la tabella relRTFAllegato", Environment.NewLine, _
                    "- Inserimento valori nei campi 'Ordine' e 'DS' per la tabella relRTFAllegato ")
        End Get
    End Property

    Public Overrides ReadOnly Property ID() As Integer
        Get
            Return IDAutoFix
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto() As String
        Get
            Return ProductCode
        End Get
    End Property

    ''' <summary>
    ''' Index 1 gives 4, index 2 gives 8 and any other index gives 4, so the version reads 4.8.4.
    ''' </summary>
    Default Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1
                    Return 4
                Case 2
                    Return 8
                Case Else
                    Return 4
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Ensures relRTFAllegato has the Ordine and DS columns, then numbers the links of captioned
    ''' images. Returns True when the columns exist or the script succeeds, even if no link needs
    ''' numbering.
    ''' </summary>
    Public Overrides Function RunFix() As Boolean
        Dim bOK As Boolean = False

        Try
            'Ottengo le colonne della tabella relRTFAllegato
            Dim dsDataAdapter As New DataSet
            Dim iCountTestColumns As Integer = 0
            Dim iCountItems As Integer = 0

            'Conto il numero di immagini presenti sul database che hanno la didascalia specificata (necessario per aggiornare correttamente le relazioni)
            Using cn As New SqlConnection(ConnectionString)
                ' Uses the same join and filter as the query read in the loop below, so the count
                ' equals the rows read there and drives the progress total. Change both together.
                Const SQLSelect As String = " SELECT COUNT (relRTFAllegato.GUIDP_RTFField) FROM fraBLOB INNER JOIN relRTFAllegato ON fraBLOB.GUID = relRTFAllegato.GUID_fraBLOB WHERE (fraBLOB.DS IS NOT NULL) "
                cn.Open()
                Using cmd As New SqlCommand(SQLSelect, cn)
                    'Leggo il numero dei record
                    iCountItems = CInt(cmd.ExecuteScalar)
                End Using

                If cn.State = ConnectionState.Open Then cn.Close()
            End Using

            'Aggiungo 1 al conteggio totale, per tener conto dell'estrazione della struttura della tabella relRTFAllegato per verificarne le colonne
            ItemCount = iCountItems + 1
            ' Step 1 is the column check, then there is one step per row read: 25 captioned links
            ' give an ItemCount of 26.
            ItemCurrent = 0

            'Eseguo un'estrazione vuota dei dati considerando solo la sola struttura per verificare se le colonne necessarie per l'aggiornamento della tabella relRTFAllegato sono gia' presenti
            '(situazione che si verifica quando il database utente e' stato creato abbastanza di recente da contenere gia' queste colonne oppure se l'aggiornamento del database e' stato gia' eseguito precedentemente)
            Using da As New SqlDataAdapter(" SELECT * FROM dbo.relRTFAllegato ", ConnectionString)
                ' SchemaType.Source reads only the columns, no rows. The presence of Ordine and DS
                ' is judged by column count alone: fewer than 4 runs UPD000040.SQL, and 4 or more
                ' is taken as already upgraded.
                da.FillSchema(dsDataAdapter, SchemaType.Source)
            End Using

            'Controllo che effettivamente sia stata estratta la tabella relRTFAllegato ed effettuo il controllo del numero di colonne presenti
            If dsDataAdapter.Tables.Count > 0 Then iCountTestColumns = dsDataAdapter.Tables(0).Columns.Count

            'Se la tabella relRTFAllegato non contiene le colonne "Ordine" e "DS", eseguo gli scripts per aggiungerle (che eseguono anche l'aggiornamento delle relazioni con le immagini
            'per le quali e' stata impostata la didascalia)
            If iCountTestColumns < 4 Then
                'Eseguo il patch SQL per l'attuale algoritmo di upgrade (generico) da versione 3 release 4 ad una versione 3 release 5 che prevede
                'l'aggiunta delle colonne "Ordine" e "DS" nella tabella relRTFAllegato e l'aggiornamento delle relazioni basate sulle immagini per le quali
                'e' stata impostata la didascalia
                bOK = RunScript("UPD000040.SQL")     'Nome file *** NON DIMENTICARE MAIUSCOLO ***

                'Se il patch e' andato a buon fine mostro un messaggio
                If bOK Then
                    ' If the script fails, bOK stays False, ItemCurrent stays 0 and the numbering
                    ' step is skipped.
                    BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, "Aggiunte le colonne 'Ordine' e 'DS' nella tabella 'relRTFAllegato'")
                    ItemCurrent = 1
                End If
            Else
                'Informo l'utente che le colonne della tabella esistono gia' e non hanno bisogno di essere aggiunte
                BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, "Le colonne 'Ordine' e 'DS' nella tabella 'relRTFAllegato' risultano essere gia' presenti nel database")

                'Resetto il flag della variabile per gestire correttamente la gestione degli errori
                bOK = True

                'Essendo le colonne gia' presenti e' possibile proseguire con l'aggiornamento delle relazioni/differita
                ItemCurrent = 1
            End If

            'Correggo le relazioni con le immagini collegate in quei casi in cui questi e' stata impostata una didascalia (su sequenza ordinabile)
            'IMPORTANTE: l'algoritmo qui riportato e' comune anche ad altri codici che a breve verranno rilasciati!
            If bOK AndAlso iCountItems > 0 Then
                ' With no captioned image, the numbering step is skipped and the result is already
                ' True.
                Using cn As New SqlConnection(ConnectionString)
                    ' The ORDER BY is what makes the numbering work: links of one field arrive
                    ' together, sorted by caption. Example: captions "Base", "Motore" and
                    ' "Pannello" on one field get Ordine 1, 2 and 3, and the next field restarts
                    ' at 1.
                    Const SQLSelect As String = " SELECT relRTFAllegato.GUIDP_RTFField, fraBLOB.GUID, fraBLOB.Tipo, fraBLOB.CI, fraBLOB.DS, fraBLOB.SYS FROM fraBLOB INNER JOIN relRTFAllegato ON fraBLOB.GUID = relRTFAllegato.GUID_fraBLOB WHERE (fraBLOB.DS IS NOT NULL) ORDER BY relRTFAllegato.GUIDP_RTFField, fraBLOB.DS "
                    cn.Open()
                    Using cmd As New SqlCommand(SQLSelect, cn)
                        Dim dr As SqlDataReader = cmd.ExecuteReader()
                        ' iCount starts at 0, so a first row whose field GUID is null, read as
                        ' Guid.Empty, still gets 1 through the increment branch.
                        Dim prevGUIDP_RTFField As Guid = Guid.Empty, iCount As Integer = 0

                        Dim tmpCEMDS As New Datasets.cemfuDataSet

                        'Leggo tutti i dati dalla tabella selezionata e salvo per chiave primaria (tipo)
                        Using ta As New Datasets.cemfuDataSetTableAdapters.relRTFAllegatoTableAdapter
                            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Modifica di {0} relazioni in corso...", iCountItems)

                            'Leggo tutte le relazioni e aggiorno il valore di default
                            Do While dr.Read()
                                'Acquisisco i valori delle chiavi di join
                                Dim GUIDP_RTFField As Guid = CType(BaseApp.NotNull(Of Object)(dr("GUIDP_RTFField"), Guid.Empty), Guid)
                                Dim GUID_fraBLOB As Guid = CType(BaseApp.NotNull(Of Object)(dr("GUID"), Guid.Empty), Guid)
                                ' A null caption reads as an empty string, which is never copied
                                ' into DS.
                                Dim strNuovaDidascalia As String = CStr(BaseApp.NotNull(Of Object)(dr("DS"), String.Empty))

                                'Aggiorno il contatore delle immagini ordinate dapprima per GUIDP_RTFField, e in seguito per DS (ordine alfabetico)
                                If prevGUIDP_RTFField <> GUIDP_RTFField Then
                                    'Resetto il contatore
                                    iCount = 1

                                    'Confronto ora l'attuale chiave primaria
                                    prevGUIDP_RTFField = GUIDP_RTFField
                                Else
                                    'Incremento il contatore
                                    iCount += 1
                                End If

                                'Carico quindi la relazione
                                '-----------------------------------------------------------------------
                                'Passo 2: Aggiornamento nel DataSet temporaneo
                                '-----------------------------------------------------------------------
                                'Chiamo la FillByParents per aggiornare la relazione specifica
                                'che soddisfa le due chiavi di join dal database esterno e la relazione corrispondente...e' unica
                                ta.ClearBeforeFill = False
                                ' ClearBeforeFill is False so every loaded relation stays in
                                ' tmpCEMDS, and all changes are saved by a single Update after the
                                ' loop.
                                ta.FillByParents(tmpCEMDS.relRTFAllegato, GUIDP_RTFField, GUID_fraBLOB)
                                Dim rowFieldAllegato As relRTFAllegatoRow
                                ' This is Nothing when no relation matches both keys. That row is
                                ' skipped but still counted.
                                rowFieldAllegato = tmpCEMDS.relRTFAllegato.FindByGUIDP_RTFFieldGUID_fraBLOB(GUIDP_RTFField, GUID_fraBLOB)

                                'Aggiorno solo le relazioni che NON hanno una didascalia definita (quelle create correttamente con Cemento.NET e che vanno normalizzate)
                                If rowFieldAllegato IsNot Nothing AndAlso rowFieldAllegato.IsOrdineNull AndAlso rowFieldAllegato.IsDSNull Then
                                    ' Only links with both Ordine and DS null are changed, so
                                    ' running again leaves earlier values alone. The counter
                                    ' advances on skipped rows too, so positions follow caption
                                    ' order, with gaps where rows were skipped.
                                    rowFieldAllegato.Ordine = iCount
                                    If Not String.IsNullOrEmpty(strNuovaDidascalia) Then rowFieldAllegato.DS = strNuovaDidascalia
                                End If

                                'Incremento il contatore della differita in primo piano
                                ItemCurrent += 1
                            Loop

                            'Passo 4: Aggiornamento sul database
                            '-----------------------------------------------------------------------
                            Dim iCountSaved As Integer = ta.Update(tmpCEMDS.relRTFAllegato)
                            ' The saved count can be lower than the read count, since skipped
                            ' relations stay unchanged and are not written.
                            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Salvate {0} di {1} relazioni sul database", iCountSaved, iCountItems)

                            'Se tutto ok, ritorno True
                            bOK = True
                        End Using
                    End Using
                End Using
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
            bOK = False
        End Try

        Return bOK
    End Function

#End Region

End Class
