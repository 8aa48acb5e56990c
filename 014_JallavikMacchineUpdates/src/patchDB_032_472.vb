' Turns each norPericolo row returned by the shadow-migration fill query into a master/shadow
' pair. For every row, RunFix creates a new norPericolo row under a fresh GUID that copies the
' original's data. It also adds a Statistiche row with that same GUID. The original row is then
' marked Stato "SHA" and pointed at the new row through GUIDP_norPericoloMaster. Saves go
' Statistiche, then the new row, then the original, one source row at a time, and ItemCurrent
' against ItemCount decides the Boolean result.
Imports Jallavik.Framework
Imports Jallavik.Framework.App.BaseApp
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports Jallavik.Macchine.Datasets

''' <summary>
'''Migrazione dati tabelle norPericolo
''' </summary>
<AutoFix(32, "Versione 4.7.2 - Nuova gestione dei pericoli", False, "CEMR02", "4.7.4")>
Public Class patchDB_032_472
    Inherits absPatchSQL

#Region " Dichiarazioni " 

#End Region

#Region " Inizializzazioni "

#End Region

#Region " Finalizzazioni "

#End Region

#Region " Proprietà pubbliche "

    ''' <summary>
    ''' Title reused as the first line of DS, so changing it also changes the description.
    ''' </summary>
    Public Overrides ReadOnly Property CI() As String
        Get
            Return "Nuova gestione dei pericoli"
        End Get
    End Property

    ''' <summary>
    ''' Multi-line description: the CI title, then a line with the patch ID and reference number,
    ''' then the change summary, joined with Environment.NewLine.
    ''' </summary>
    Public Overrides ReadOnly Property DS() As String
        Get
            Return CI & Environment.NewLine &
                "ID: 32; AN: 2084" & Environment.NewLine &
                "- Funzione migrazione per compatibilita' con vecchia gestione pericoli. "
        End Get
    End Property

    ''' <summary>
    ''' Same number as the first AutoFix argument and the ID line inside DS.
    ''' </summary>
    Public Overrides ReadOnly Property ID() As Integer
        Get
            Return 32
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto() As String
        Get
            Return "CEMR02"
        End Get
    End Property

    Public Overrides ReadOnly Property IsCompatible As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns the version one part at a time: index 1 gives 4, index 2 gives 7, and any other
    ''' index, including 0 or 3, gives 2. Reading indices 1 to 3 therefore yields 4.7.2.
    ''' </summary>
    Default Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1
                    Return 4
                Case 2
                    Return 7
                Case Else
                    Return 2
            End Select
        End Get
    End Property

#End Region

#Region " Proprietà protette "

#End Region

#Region " Proprietà private "

#End Region

#Region " Metodi pubblici "

    ''' <summary>
    ''' Returns True only when every loaded row got all three saves accepted, or when the fill query
    ''' returned no rows (0 &gt;= 0). Any exception returns False after a Fatal log entry.
    ''' </summary>
    Public Overrides Function RunFix() As Boolean
        Dim bolReturn As Boolean = False

        Try
            Dim ds As New DataSet
            Dim dt As New cemfuDataSet.norPericoloDataTable
            Dim dtShadow As New cemfuDataSet.norPericoloDataTable

            Using tableAdapter As New cemfuDataSetTableAdapters.norPericoloTableAdapter
                ' Loads the rows to convert into dt; dtShadow starts empty and only collects the
                ' new rows built in the loop.
                Call tableAdapter.FillByReferencedMasterToShadowMigration(dt)

                Me.ItemCurrent = 0
                ' ItemCount is fixed here from the loaded rows, while ItemCurrent advances only on
                ' a fully saved row; the two are compared at the end to decide success.
                Me.ItemCount = dt.Rows.Count
                App.BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.DBGDebug, "Trovati {0} pericoli da convertire", Me.ItemCount)

                Using taStatistiche As New cemfuDataSetTableAdapters.StatisticheTableAdapter
                    Dim dtStatistiche As New cemfuDataSet.StatisticheDataTable

                    For Each dr As cemfuDataSet.norPericoloRow In dt.Rows
                        Dim rowlist As Integer = 0
                        Dim gdPericolo As Guid = dr.GUID
                        ' The new row receives a fresh GUID; gdPericolo keeps the original's GUID
                        ' for the log lines.
                        Dim newGuid As Guid = Guid.NewGuid()
                        ' Name used only in log messages; a null CI shows as "<sconosciuto>".
                        Dim nomePericolo As String = If(dr.IsCINull(), "<sconosciuto>", dr.CI)

                        Dim drs As cemfuDataSet.StatisticheRow = dtStatistiche.NewStatisticheRow
                        Dim drShadow As cemfuDataSet.norPericoloRow = dtShadow.NewnorPericoloRow
                        ' Draws new GUIDs until CountDuplicates reports zero matches in
                        ' Statistiche, so the Statistiche row added below never reuses a GUID
                        ' already stored there. A first draw that is free ends the loop after one
                        ' query.
                        Do
                            rowlist = CInt(taStatistiche.CountDuplicates(newGuid))
                            If rowlist <> 0 Then
                                newGuid = Guid.NewGuid()
                            End If
                        Loop While rowlist <> 0

                        ' Statistiche record for the new row: same GUID, Tabella "norPericolo",
                        ' one modification and no imports or exports. Creation and modification
                        ' are stamped with the current time and with
                        ' App.BaseApp.Current.WindowsTitle as the user.
                        With drs
                            .GUID = newGuid
                            .ContatoreEsportazioni = 0
                            .ContatoreImportazioni = 0
                            .ContatoreModifiche = 1
                            .dtCreazione = Now
                            .dtModifica = Now
                            .Tabella = "norPericolo"
                            .UtenteCreazioneCI = App.BaseApp.Current.WindowsTitle
                            .UtenteModificaCI = App.BaseApp.Current.WindowsTitle
                        End With
                        ' Adding the row to dtStatistiche puts it in the Added state, so
                        ' taStatistiche.Update(drs) inserts it.
                        dtStatistiche.AddStatisticheRow(drs)

                        ' The new row copies the original column by column. A null in the source
                        ' is carried over through the matching Set...Null call, since reading a
                        ' null column through a typed row property throws.
                        With drShadow
                            .GUID = newGuid
                            If Not dr.IsCINull Then .CI = dr.CI Else .SetCINull()
                            If Not dr.IsDSNull Then .DS = dr.DS Else .SetDSNull()
                            If Not dr.IsflCIPersonalizzatoNull Then .flCIPersonalizzato = dr.flCIPersonalizzato Else .SetflCIPersonalizzatoNull()
                            If Not dr.IsGruppoTematicoNull Then .GruppoTematico = dr.GruppoTematico Else .SetGruppoTematicoNull()
                            If Not dr.IsGUIDP_SocietaNull Then .GUIDP_Societa = dr.GUIDP_Societa Else .SetGUIDP_SocietaNull()
                            If Not dr.IsLocalizzazioneNull Then .Localizzazione = dr.Localizzazione Else .SetLocalizzazioneNull()
                            If Not dr.IsNodoDXNull Then .NodoDX = dr.NodoDX Else .SetNodoDXNull()
                            If Not dr.IsNodoSXNull Then .NodoSX = dr.NodoSX Else .SetNodoSXNull()
                            If Not dr.IsNormeRiferimentoNull Then .NormeRiferimento = dr.NormeRiferimento Else .SetNormeRiferimentoNull()
                            ' Both numbering columns are copied without a null check.
                            .NumerazioneInterna = dr.NumerazioneInterna
                            .NumerazioneInternaCopia = dr.NumerazioneInternaCopia
                            If Not dr.IsSchedaNull Then .Scheda = dr.Scheda Else .SetSchedaNull()
                            If Not dr.IsSeparatoreNull Then .Separatore = dr.Separatore Else .SetSeparatoreNull()
                            '--- Lo stato dovrebbe essere MAS
                            If Not dr.IsStatoNull Then .Stato = dr.Stato Else .Stato = "CRE"
                            ' SYS is forced to False on the new row, whatever the original held.
                            .SYS = False
                            '--- Il tipo dovrebbe essere CAP
                            If Not dr.IsTipoNull Then .Tipo = dr.Tipo Else .Tipo = "CAP"
                            If Not dr.IsTipoNumerazioneNull Then .TipoNumerazione = dr.TipoNumerazione Else .SetTipoNumerazioneNull()
                            If Not dr.IsTitoloNull Then .Titolo = dr.Titolo Else .SetTitoloNull()
                            ' Leaving GUIDP_norPericoloMaster null makes this new row the master;
                            ' only the original receives a master pointer below.
                            .SetGUIDP_norPericoloMasterNull()
                        End With
                        ' Added to dtShadow so that tableAdapter.Update(drShadow) inserts it
                        ' rather than updating it.
                        dtShadow.AddnorPericoloRow(drShadow)

                        ' The original is edited in place inside dt, so its later Update writes
                        ' changes to the existing record. It becomes a shadow with Stato "SHA",
                        ' loses its GruppoTematico, stops being a system row and points to the new
                        ' master through newGuid.
                        With dr
                            .Stato = "SHA"
                            .SetGruppoTematicoNull()
                            .SYS = False
                            .GUIDP_norPericoloMaster = newGuid
                        End With

                        ' Saves run in a fixed order, each only if the previous one affected at
                        ' least one row: the Statistiche record, then the new master, then the
                        ' original that refers to the new GUID. A failure logs a Warning naming
                        ' the step and moves on to the next row. Saves already made for that row
                        ' stay in the database.
                        rowlist = taStatistiche.Update(drs)
                        If rowlist > 0 Then
                            rowlist = tableAdapter.Update(drShadow)
                            If rowlist > 0 Then
                                rowlist = tableAdapter.Update(dr)
                                If rowlist > 0 Then
                                    ' Counts only rows where all three saves succeeded. For
                                    ' example, 3 loaded rows with one failing leave ItemCurrent at
                                    ' 2, and the method returns False.
                                    Me.ItemCurrent += 1
                                    App.BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.DBGDebug, "{0}/{1} - Conversione shadow/master per il pericolo '{2}' (GUID SHADOW: {3}; GUID MASTER: {4}) riuscita!", Me.ItemCurrent, Me.ItemCount, nomePericolo, gdPericolo.ToString(), newGuid.ToString())
                                Else
                                    App.BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, "{0}/{1} - Impossibile aggiornare il record per il pericolo shadow '{2}' (GUID SHADOW: {3}; GUID MASTER: {4})", Me.ItemCurrent, Me.ItemCount, nomePericolo, gdPericolo.ToString(), newGuid.ToString())
                                End If
                            Else
                                App.BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, "{0}/{1} - Impossibile salvare il record per il duplicato del pericolo '{2}' (GUID SHADOW: {3}; GUID MASTER: {4})", Me.ItemCurrent, Me.ItemCount, nomePericolo, gdPericolo.ToString(), newGuid.ToString())
                            End If
                        Else
                            App.BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, "{0}/{1} - Impossibile salvare il record statistico per il duplicato del pericolo '{2}' (GUID SHADOW: {3}; GUID MASTER: {4})", Me.ItemCurrent, Me.ItemCount, nomePericolo, gdPericolo.ToString(), newGuid.ToString())
                        End If
                    Next
                End Using

                ' Checked only after the loop, so a failed row never stops the remaining rows from
                ' being converted.
                bolReturn = (Me.ItemCurrent >= Me.ItemCount)

            End Using

        Catch ex As Exception
            ' An exception anywhere, including during the fill, makes the result False, though
            ' rows already saved remain saved.
            bolReturn = False
            App.BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Fatal, ex)
        End Try

        Return bolReturn
    End Function

#End Region

#Region " Metodi protetti "

#End Region

#Region " Metodi privati "

#End Region

End Class
