' Splits each sign card in norCartello into a new master record plus the existing row kept as its
' shadow, for version 4.7.1. RunFix adds the linking column with UPD000030.SQL, then loads rows
' through the table adapter and, for each one, writes a Statistiche row, a master copy and the
' updated shadow, in that order. The master and its statistics row share one freshly generated
' GUID, which the shadow then points to. Whether or not the migration ran, a final UPDATE clears
' the SYS flag on every card.
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters
Imports Jallavik.Macchine.Datasets.cemfuDataSet

<Framework.Data.Common.AutoFixer.Core.AutoFix(30, "Versione 4.7.1 - Nuova gestione dei cartelli", False, "CEMR02", "4.7.4", True)> _
Public Class patchDB_030_471
    Inherits Framework.Data.Sql.AutoFixer.Core.absPatchSQL

#Region "Properties"

    ''' <summary>
    ''' Returns text that differs from the attribute's, which keeps the version prefix.
    ''' </summary>
    Public Overrides ReadOnly Property CI As String
        Get
            Return "Nuova gestione dei cartelli"
        End Get
    End Property
    Public Overrides ReadOnly Property DS As String
        Get
            Return Me.CI + Environment.NewLine + _
                   "ID: 30; AN: 2085" + Environment.NewLine + _
                   "- Aggiunta colonna 'GUIDP_norCartelloMaster' alla tabella norCartello. " + Environment.NewLine + _
                   "- Funzione migrazione per compatibilita' con vecchia gestione cartelli. " + Environment.NewLine + _
                   "- Azzeramento del flag 'SYS' per i cartelli di sistema. "
        End Get
    End Property
    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 30
        End Get
    End Property
    ''' <summary>
    ''' Index 1 gives 4, 2 gives 7, and anything else gives 1, so the patch reads as 4.7.1.
    ''' </summary>
    Public Overrides ReadOnly Property Version(byVal byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1
                    Return 4 'Major
                Case 2
                    Return 7 'Minor
                Case Else
                    Return 1 'Patch
            End Select
        End Get
    End Property
    Public Overrides ReadOnly Property Prodotto As String
        Get
            Return "CEMR02"
        End Get
    End Property
    Public Overrides ReadOnly Property IsCompatible As Boolean
        Get
            Return False
        End Get
    End Property
#End Region
#Region "Methods"

    ''' <summary>
    ''' Returns True when the column already exists, or when the script ran and every loaded row was
    ''' fully converted. The SYS reset near the end runs in both branches and also after a failed
    ''' script, but it changes the result only by throwing.
    ''' </summary>
    Public Overrides Function RunFix() As Boolean
        Dim RetValue As Boolean = False
        Try

            'Inizializzazioni
            Dim ds As New DataSet
            Dim Numero As Integer = 0
            '-------------------------------------------------------------------------------------
            '1. Aggiunta colonna
            Try
                Using da As New SqlClient.SqlDataAdapter(" SELECT * FROM dbo.norCartello ", ConnectionString)
                    da.FillSchema(ds, SchemaType.Source)
                End Using
                ' Stays 0 when the schema read fails, which sends the code into the
                ' script-and-migration branch.
                If ds.Tables.Count > 0 Then Numero = ds.Tables(0).Columns.Count
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
            End Try
            ' Fewer than 21 columns is read as the link column being absent, so only then are the
            ' rows migrated; 21 or more skips the whole conversion.
            If Numero < 21 Then
                'Colonna non presente
                RetValue = RunScript("UPD000030.SQL")
                If RetValue Then
                    ' Reset so that only a completed migration loop (the comparison after it) can
                    ' turn the result back to True.
                    RetValue = False
                    Dim norCartelloTable As New norCartelloDataTable
                    ' Holds only the new master rows; the loaded rows stay in norCartelloTable and
                    ' become the shadows.
                    Dim norCartelloNewTable As New norCartelloDataTable
                    Using norCartelloTA As New norCartelloTableAdapter
                        norCartelloTA.FillByReferencedMasterToShadowMigration(norCartelloTable)
                        ItemCurrent = 0
                        ' The progress total is the number of loaded rows; ItemCurrent counts only
                        ' rows whose three saves all succeeded.
                        ItemCount = norCartelloTable.Rows.Count
                        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Trovati {0} cartelli da convertire", ItemCount)
                        Using StatisticheTA As New StatisticheTableAdapter
                            Dim StatisticheDT As New StatisticheDataTable
                            ' Each row is saved on its own inside the loop, so a failure on one
                            ' row leaves the rows before it already written.
                            For Each ShadowRe As norCartelloRow In norCartelloTable.Rows
                                Dim Counter As Integer = 0
                                Dim ShadowGUID As Guid = ShadowRe.GUID
                                Dim MasterGUID As Guid = Guid.NewGuid
                                ' Fallback name used only in the log messages below.
                                Dim ShadowCI As String = If(ShadowRe.IsCINull, "<sconosciuto>", ShadowRe.CI)
                                Dim StatisticheNewRe As StatisticheRow = StatisticheDT.NewStatisticheRow
                                Dim norCartelloMasterNewRe As norCartelloRow = norCartelloNewTable.NewnorCartelloRow
                                '-------------------------------------------------------------------------
                                'Creo il record statistico
                                Do
                                    ' Draws new GUIDs until none is already present in
                                    ' Statistiche, so the master key never collides with an
                                    ' existing statistics record.
                                    Counter = CInt(StatisticheTA.CountDuplicates(MasterGUID))
                                    If Counter <> 0 Then
                                        MasterGUID = Guid.NewGuid
                                    End If
                                Loop While Counter <> 0
                                '-------------------------------------------------------------------------
                                StatisticheNewRe.GUID = MasterGUID
                                ' The new record starts with one modification, for this migration,
                                ' and no import or export.
                                StatisticheNewRe.ContatoreEsportazioni = 0
                                StatisticheNewRe.ContatoreImportazioni = 0
                                StatisticheNewRe.ContatoreModifiche = 1
                                StatisticheNewRe.dtCreazione = Now
                                StatisticheNewRe.dtModifica = Now
                                StatisticheNewRe.Tabella = "norCartello"
                                ' The application's window title is stored as both the creating
                                ' and the modifying user.
                                StatisticheNewRe.UtenteCreazioneCI = BaseApp.Current.WindowsTitle
                                StatisticheNewRe.UtenteModificaCI = BaseApp.Current.WindowsTitle
                                StatisticheDT.AddStatisticheRow(StatisticheNewRe)
                                '-------------------------------------------------------------------------
                                'Creo la duplicazione del record shadow pre-esistente (che sarà il master)
                                norCartelloMasterNewRe.GUID = MasterGUID
                                ' Nullable fields are copied null for null. Numerazione fields are
                                ' copied directly with no null check.
                                If Not ShadowRe.IsCINull Then norCartelloMasterNewRe.CI = ShadowRe.CI Else norCartelloMasterNewRe.SetCINull()
                                If Not ShadowRe.IsDSNull Then norCartelloMasterNewRe.DS = ShadowRe.DS Else norCartelloMasterNewRe.SetDSNull()
                                If Not ShadowRe.IsflCIPersonalizzatoNull Then norCartelloMasterNewRe.flCIPersonalizzato = ShadowRe.flCIPersonalizzato Else norCartelloMasterNewRe.SetflCIPersonalizzatoNull()
                                If Not ShadowRe.IsGruppoTematicoNull Then norCartelloMasterNewRe.GruppoTematico = ShadowRe.GruppoTematico Else norCartelloMasterNewRe.SetGruppoTematicoNull()
                                If Not ShadowRe.IsGUIDF_fraBlobNull Then norCartelloMasterNewRe.GUIDF_fraBlob = ShadowRe.GUIDF_fraBlob Else norCartelloMasterNewRe.SetGUIDF_fraBlobNull()
                                If Not ShadowRe.IsGUIDP_SocietaNull Then norCartelloMasterNewRe.GUIDP_Societa = ShadowRe.GUIDP_Societa Else norCartelloMasterNewRe.SetGUIDP_SocietaNull()
                                If Not ShadowRe.IsLocalizzazioneNull Then norCartelloMasterNewRe.Localizzazione = ShadowRe.Localizzazione Else norCartelloMasterNewRe.SetLocalizzazioneNull()
                                If Not ShadowRe.IsNodoDXNull Then norCartelloMasterNewRe.NodoDX = ShadowRe.NodoDX Else norCartelloMasterNewRe.SetNodoDXNull()
                                If Not ShadowRe.IsNodoSXNull Then norCartelloMasterNewRe.NodoSX = ShadowRe.NodoSX Else norCartelloMasterNewRe.SetNodoSXNull()
                                If Not ShadowRe.IsNormeRiferimentoNull Then norCartelloMasterNewRe.NormeRiferimento = ShadowRe.NormeRiferimento Else norCartelloMasterNewRe.SetNormeRiferimentoNull()
                                norCartelloMasterNewRe.NumerazioneInterna = ShadowRe.NumerazioneInterna
                                norCartelloMasterNewRe.NumerazioneInternaCopia = ShadowRe.NumerazioneInternaCopia
                                If Not ShadowRe.IsSchedaNull Then norCartelloMasterNewRe.Scheda = ShadowRe.Scheda Else norCartelloMasterNewRe.SetSchedaNull()
                                If Not ShadowRe.IsSeparatoreNull Then norCartelloMasterNewRe.Separatore = ShadowRe.Separatore Else norCartelloMasterNewRe.SetSeparatoreNull()
                                ' A shadow with no Stato gives a master in state 'CRE', and a
                                ' missing Tipo becomes 'CAP'.
                                If Not ShadowRe.IsStatoNull Then norCartelloMasterNewRe.Stato = ShadowRe.Stato Else norCartelloMasterNewRe.Stato = "CRE"
                                norCartelloMasterNewRe.SYS = False
                                If Not ShadowRe.IsTipoNull Then norCartelloMasterNewRe.Tipo = ShadowRe.Tipo Else norCartelloMasterNewRe.Tipo = "CAP"
                                If Not ShadowRe.IsTipoNumerazioneNull Then norCartelloMasterNewRe.TipoNumerazione = ShadowRe.TipoNumerazione Else norCartelloMasterNewRe.SetTipoNumerazioneNull()
                                If Not ShadowRe.IsTitoloNull Then norCartelloMasterNewRe.Titolo = ShadowRe.Titolo Else norCartelloMasterNewRe.SetTitoloNull()
                                ' The master has no master of its own; only the shadow gets the
                                ' link.
                                norCartelloMasterNewRe.SetGUIDP_norCartelloMasterNull()
                                norCartelloNewTable.AddnorCartelloRow(norCartelloMasterNewRe)
                                'Aggiorno i parametri del cartello SHADOW
                                ShadowRe.Stato = "SHA"
                                ShadowRe.SetGruppoTematicoNull()
                                ShadowRe.SYS = False
                                ShadowRe.GUIDP_norCartelloMaster = MasterGUID
                                '-------------------------------------------------------------------------
                                'Salvo la tabella delle statistiche
                                Counter = StatisticheTA.Update(StatisticheNewRe)
                                If Counter > 0 Then
                                    'Salvo la tabella del nuovo master
                                    Counter = norCartelloTA.Update(norCartelloMasterNewRe)
                                    If Counter > 0 Then
                                        'Salvo il cartello SHADOW
                                        Counter = norCartelloTA.Update(ShadowRe)
                                        If Counter > 0 Then
                                            ' Counts the row only after all three saves report at
                                            ' least one row written.
                                            ItemCurrent += 1
                                            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "{0}/{1} - Conversione shadow/master per il cartello '{2}' (GUID SHADOW: {3}; GUID MASTER: {4}) riuscita!", ItemCurrent, ItemCount, ShadowCI, ShadowGUID.ToString, MasterGUID.ToString)
                                        Else 'SHADOW
                                            ' The first number is the success count so far, not
                                            ' this row's position. For example, after 2 successes
                                            ' a failure on the 4th of 10 rows logs 2/10.
                                            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, "{0}/{1} - Impossibile aggiornare il record per il cartello shadow '{2}' (GUID SHADOW: {3}; GUID MASTER: {4})", ItemCurrent, ItemCount, ShadowCI, ShadowGUID.ToString, MasterGUID.ToString)
                                        End If 'SHADOW
                                    Else 'MASTER
                                        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, "{0}/{1} - Impossibile salvare il record per il duplicato del cartello '{2}' (GUID SHADOW: {3}; GUID MASTER: {4})", ItemCurrent, ItemCount, ShadowCI, ShadowGUID.ToString, MasterGUID.ToString)
                                    End If 'MASTER
                                Else 'STATISTICHE
                                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, "{0}/{1} - Impossibile salvare il record statistico per il duplicato del cartello '{2}' (GUID SHADOW: {3}; GUID MASTER: {4})", ItemCurrent, ItemCount, ShadowCI, ShadowGUID.ToString, MasterGUID.ToString)
                                End If 'STATISTICHE
                            Next
                        End Using
                        ' With 10 rows and one failure, 9 >= 10 gives False. With no rows loaded,
                        ' 0 >= 0 gives True.
                        RetValue = ItemCurrent >= ItemCount
                    End Using
                End If
            Else
                'La colonna e' gia' presente nella tabella
                BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, "La colonna 'GUIDP_norCartelloMaster' nella tabella 'norCartello' risulta essere gia' presente nel database")
                RetValue = True
            End If
            '-------------------------------------------------------------------------------------
            Dim C As Integer = RunCommand("UPDATE norCartello SET SYS = 0 WHERE SYS = 1")
            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Rimosso il flag 'Di sistema' per {0} cartelli", C)
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
        End Try
        Return RetValue
    End Function

#End Region

End Class
