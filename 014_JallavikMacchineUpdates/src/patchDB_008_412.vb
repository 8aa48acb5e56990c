Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Macchine.Datasets

''' <summary>
''' Classe di autopatch #008
''' </summary>
''' <remarks>14/04/2011 - Versione 4.1.2</remarks>
<AutoFix(8, "Versione 4.1.2 - Assenza requisito 4.1.3 per direttiva 2006/42/CE All. I", False, "CEMR02")> _
Public Class patchDB_008_412
  Inherits absPatchSQL

#Region "Override delle proprieta'"

  ''' <summary>
  ''' Restituisce o imposta il titolo dell'AutoFix (obbligatorio)
  ''' </summary>
  ''' <returns>Stringa di testo</returns>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property CI() As String
    Get
      ' Same text as the second argument of the AutoFix attribute; DS starts with it, so keep
      ' the two in step.
      Return "Versione 4.1.2 - Assenza requisito 4.1.3 per direttiva 2006/42/CE All. I"
    End Get
  End Property

  ''' <summary>
  ''' Restituisce o imposta la descrizione dell'AutoFix (facoltativo)
  ''' </summary>
  ''' <returns>Stringa di testo</returns>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property DS() As String
    Get
      ' Built from CI, so a change to the title also changes the first line of this description.
      Return Me.CI & Environment.NewLine & _
             "ID: 8; AN: 772" & Environment.NewLine & _
             "Aggiunta del requisito 4.1.3 e riordino degli altri requisiti presenti"
    End Get
  End Property

  ''' <summary>
  ''' Restituisce o imposta il numero ID dell'AutoFix (obbligatorio"
  ''' </summary>
  ''' <returns>Numero intero</returns>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property ID() As Integer
    Get
      ' Matches the first argument of the AutoFix attribute.
      Return 8
    End Get
  End Property

  ''' <summary>
  ''' Restituisce o imposta il codice prodotto dell'AutoFix (facoltativo)
  ''' </summary>
  ''' <returns>Stringa di testo</returns>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property Prodotto() As String
    Get
      Return "CEMR02"
    End Get
  End Property

  ''' <summary>
  ''' Imposta il numero di versione del programma, file o database soggetto al controllo
  ''' </summary>
  ''' <param name="byIndice">Identificativo del pezzo di versione (1..4)</param>
  ''' <returns>Valore numerico da 0 a 255</returns>
  ''' <remarks>12/05/2008</remarks>
  Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
    Get
      ' Indices 1 and 2 give 4 and 1. Any other index, including 3 and 4, gives 2, so this patch
      ' applies to database 4.1.2.
      Select Case byIndice
        Case 1 : Return 4 'Il database DEVE essere 4.x.x
        Case 2 : Return 1 'Il database DEVE essere x.1.x
        Case Else : Return 2 'Il database DEVE essere x.x.2
      End Select
    End Get
  End Property

#End Region

#Region "Override delle funzioni"

  ''' <summary>
  ''' Funzione principale e obbligatoria che implementa il fix
  ''' </summary>
  ''' <returns>True se corretto</returns>
  ''' <remarks></remarks>
  Public Overrides Function RunFix() As Boolean
    ' Stays False in four cases: the archive does not load, the directive has no requirements in
    ' the database, the save writes no requirement row, or an exception is caught.
    Dim bResult As Boolean = False
    Try
      ' A Nothing result skips the whole patch and returns False, with no log line.
      Dim ds As DataSet = proLoadDataSet("UPD000008.ZIP")
      If (ds IsNot Nothing) Then

        BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, _
                                                "File di importazione dir. 2006/42/CE aperto con successo")

        'Apro il dataset di destinazione 
        Using dsXML As New cemfuDataSet
          'Apro il table-adapter per eseguire il caricamento dei requisiti
          Using ta As New cemfuDataSetTableAdapters.RequisitoTableAdapter
            'Carico i dati dal database in base alla norma da aggiornare
            ta.FillByNormaGUID(dsXML.Requisito, BaseApp.Current.GlobalGUID("2006/42/CE"))
            ' With no rows loaded, every lookup below would find nothing and every source row
            ' would count as new. So the patch stops here and returns False.
            If dsXML.Requisito.Rows.Count = 0 Then
              BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Critical, _
                                                      "Impossibile aprire la direttiva!")
            Else
              ' Counts changes, not rows. Each imported requirement adds one, and each changed
              ' NodoSX, NodoDX or Scheda adds one, so a moved requirement can add up to 3. The
              ' variable is reused below for the saved-row counts.
              Dim i As Integer = 0

              'Apro la tabella dei requisiti presa dall'importazione
              Using tbEXT As DataTable = ds.Tables("Requisito")

                'Carico in ordine tutti i requisiti
                Dim rMOD As DataRow() = tbEXT.Select("(NodoDX >= 272)", " NodoSX ASC")
                ' Used only as a label in log lines.
                Dim sCI As String = ""

                ' rMOD holds only source rows with NodoDX of at least 272, sorted by NodoSX.
                ' Rows below that bound are neither imported nor repositioned. Progress runs
                ' from 0 to rMOD.Length.
                ItemCount = rMOD.Length
                BaseApp.Current.GlobalLogger.AppendFormatLine(("Autofix"), enGlobalLoggerSeverity.Info, "Trovati {0} requisiti da esaminare", ItemCount.ToString)
                ItemCurrent = 0

                For Each r As DataRow In rMOD 'Per ogni requisito nel file di esrtazione...

                  'Carico l'identificativo del requisito
                  Dim idREQ As Guid = New Guid(r("GUID").ToString)
                  ' A row without CI is logged by its GUID instead.
                  If Not r.IsNull("CI") Then
                    sCI = r("CI").ToString
                  Else
                    sCI = idREQ.ToString
                  End If

                  'Trovo il requisito nel database se esiste
                  Dim reqAT As cemfuDataSet.RequisitoRow = dsXML.Requisito.FindByGUID(idREQ)

                  ' FindByGUID searches only the requirements loaded above for this directive.
                  If reqAT Is Nothing Then
                    'Non esiste, dunque devo aggiungerlo al database...
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Requisito '{0}' non trovato! Lo importo sul database... ", sCI)

                    'Creo la riga sul database
                    reqAT = dsXML.Requisito.NewRequisitoRow

                    'trasferisco i dati dalla tabella in estrazione a quella attuale...
                    For Each c As DataColumn In tbEXT.Columns
                      ' Null source values are not copied, so the new row keeps the column
                      ' default. Source columns missing from the database table are only logged.
                      If Not r.IsNull(c) Then
                        If dsXML.Requisito.Columns.Contains(c.ColumnName) Then
                          reqAT(c.ColumnName) = r(c)
                          BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, " ... campo '{0}' importato", c.ColumnName)
                        Else
                          BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, " ... campo '{0}' non presente sul database", c.ColumnName)
                        End If
                      End If
                    Next

                    'Aggiungo le statistiche...
                    Dim stRow As cemfuDataSet.StatisticheRow = dsXML.Statistiche.NewStatisticheRow
                    ' A new requirement counts as one import and one modification, with no
                    ' exports.
                    stRow.ContatoreEsportazioni = 0
                    stRow.ContatoreImportazioni = 1
                    stRow.ContatoreModifiche = 1
                    stRow.dtCreazione = Now
                    stRow.dtModifica = Now
                    ' idREQ was parsed from the same GUID column, and the loop above copied that
                    ' column into reqAT.
                    stRow.GUID = reqAT.GUID
                    stRow.Tabella = "Requisito"
                    stRow.UtenteCreazioneCI = "JallavikMacchine412"
                    stRow.UtenteModificaCI = "JallavikMacchine412"
                    dsXML.Statistiche.AddStatisticheRow(stRow)

                    'E infine lo aggiungo alla collezione...
                    dsXML.Requisito.AddRequisitoRow(reqAT)
                    BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, _
                                                               "Lettura dei campi del nuovo requisito completata")

                    ' An import counts once, whatever the number of fields copied.
                    i += 1

                  Else
                    '------------------------------------------------------------------------------------
                    'Requisito gia' esistente (caso del punto 4.1.3 preso e importato dal manuale utente
                    'Aggiornamento requisiti: 3.2.1, 3.4.2, 3.4.3, 3.4.4, 3.4.5, 3.4.6
                    '------------------------------------------------------------------------------------
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Requisito '{0}' da aggiornare... ", sCI)

                    'Correzione della posizione del requisito...
                    If (Not r.IsNull("NodoSX")) And (Not reqAT.IsNodoSXNull) Then
                      'Devo controllare se il requisito e' da spostare
                      Dim iSX As Integer = r("NodoSX")
                      ' A change counts only when the value differs, so a second run on a
                      ' corrected database counts zero and ends in the no-op branch. A null on
                      ' either side leaves the field unchanged.
                      If reqAT.NodoSX <> iSX Then
                        reqAT.NodoSX = iSX
                        i = i + 1
                      End If
                    End If

                    If (Not r.IsNull("NodoDX")) And (Not reqAT.IsNodoDXNull) Then
                      'Devo controllare se il requisito e' da spostare
                      Dim iDX As Integer = r("NodoDX")
                      If reqAT.NodoDX <> iDX Then
                        reqAT.NodoDX = iDX
                        i = i + 1
                      End If
                    End If

                    If (Not r.IsNull("Scheda")) And (Not reqAT.IsSchedaNull) Then
                      'Devo controllare se il requisito e' da spostare
                      Dim iScheda As Short = r("Scheda")
                      ' Same rule as NodoSX and NodoDX: only a real difference is written and
                      ' counted.
                      If reqAT.Scheda <> iScheda Then
                        reqAT.Scheda = iScheda
                        i = i + 1
                      End If
                    End If
                  End If

                  ' Advances for every examined row, whether it was imported, moved or left
                  ' unchanged.
                  ItemCurrent += 1
                Next

                'Ho finito l'aggiornamento dei dati
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, _
                                                              "Effettuate {0} sostituzioni", i.ToString)

              End Using

              'Adesso devo inviare la query sul database...
              If i > 0 Then
                'Invio delle istruzioni per effettuare la modifica
                i = 0
                'Aggiornamento statistiche...
                Using stTA As New cemfuDataSetTableAdapters.StatisticheTableAdapter
                  ' Statistics rows are written to the database before the requirement rows they
                  ' describe.
                  i = stTA.Update(dsXML.Statistiche)
                End Using
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, _
                                                              "Salvati {0} record sulla tabella 'Statistiche'", i.ToString)

                'Aggiornamento requisiti...
                i = ta.Update(dsXML.Requisito.Select(String.Empty, String.Empty, _
                                                     DataViewRowState.Added Or _
                                                     DataViewRowState.ModifiedCurrent))
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, _
                                                              "Salvati {0} record sulla tabella 'Requisito'", i.ToString)
                ' Only Added and ModifiedCurrent requirement rows are sent. Success depends on
                ' that count alone; the statistics count is logged but ignored.
                bResult = (i > 0)

              Else
                'Non devo fare niente, la misura e' corretta
                bResult = True
              End If

            End If
          End Using
        End Using
      End If

    Catch ex As Exception
      ' Any exception is logged and reported as False. A save that already completed is not
      ' undone here.
      BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
    End Try
    Return bResult
  End Function

#End Region

End Class
