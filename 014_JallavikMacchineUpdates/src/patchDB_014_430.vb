Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports System.Data.SqlClient
Imports Jallavik.Macchine.Datasets

''' <summary>
''' Classe di autopatch #014
''' </summary>
''' <remarks>18/02/2014 - Versione 4.3.0</remarks>
<AutoFix(14, "Versione 4.3.0 - Localizzazione direttiva 2006/42/CE", False, "CEMR02")> _
Public Class patchDB_014_430
  Inherits absPatchSQL

#Region "Override delle proprieta'"

  ''' <summary>
  ''' Restituisce o imposta il titolo dell'AutoFix (obbligatorio)
  ''' </summary>
  ''' <returns>Stringa di testo</returns>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property CI() As String
    Get
      ' Same text as the AutoFix attribute; DS starts with it.
      Return "Versione 4.3.0 - Localizzazione direttiva 2006/42/CE"
    End Get
  End Property

  ''' <summary>
  ''' Restituisce o imposta la descrizione dell'AutoFix (facoltativo)
  ''' </summary>
  ''' <returns>Stringa di testo</returns>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property DS() As String
    Get
      Return Me.CI & Environment.NewLine & _
             "ID: 14; AN: 598" & Environment.NewLine & _
             "Aggiunta localizzazione direttiva 2006/42/CE"
    End Get
  End Property

  ''' <summary>
  ''' Restituisce o imposta il numero ID dell'AutoFix (obbligatorio"
  ''' </summary>
  ''' <returns>Numero intero</returns>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property ID() As Integer
    Get
      Return 14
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
      ' Targets database 4.3.0; index 3 and any higher index return 0.
      Select Case byIndice
        Case 1 : Return 4 'Il database DEVE essere 4.x.x
        Case 2 : Return 3 'Il database DEVE essere x.3.x
        Case Else : Return 0 'Il database DEVE essere x.x.0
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
    ' Stays False when the archive does not load or lacks the Norma or Requisito table. Neither
    ' path logs an error.
    Dim bResult As Boolean = False

    Try
      Dim ds As DataSet

      'Carico il file ESR
      ds = proLoadDataSet("UPD000014.ZIP")
      If (ds IsNot Nothing) Then

        BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, _
                                                "File di importazione dir. 2006/42/EC aperto con successo")

        'Controllo quali tab sono presenti....
        If (ds.Tables.Contains("Norma") AndAlso _
            ds.Tables.Contains("Requisito")) Then

          'Faccio un conto degli elementi da elaborare
          ItemCount = ds.Tables("Norma").Rows.Count + _
                      ds.Tables("Requisito").Rows.Count
          ' ItemCurrent grows only for imported rows, and only the directive row of Norma is
          ' examined. Example: 1 directive row plus 300 requirements, 290 of them already
          ' stored, ends at 10 of 301.
          ItemCurrent = 0

          ' Holds the saved-row count of each Update call, for the log only.
          Dim i As Integer = 0 'Contatore delle modifiche

          'Apro il dataset di destinazione 
          Dim dsXML As New cemfuDataSet

          'Carico i dati dal database sulla tabella delle statistiche
          Using st As cemfuDataSetTableAdapters.StatisticheTableAdapter = _
                New cemfuDataSetTableAdapters.StatisticheTableAdapter()
            ' The whole statistics table is loaded so that priImportRow can find and reuse a
            ' statistics row already stored for a GUID. Otherwise it would add a second one.
            st.Fill(dsXML.Statistiche)
          End Using

          'Carico i dati dal database sulla tabella delle norme
          Using taN As cemfuDataSetTableAdapters.NormaTableAdapter = _
                New cemfuDataSetTableAdapters.NormaTableAdapter()
            ' Uses the GlobalGUID key "2006/42/EC", not the "2006/42/CE" key of patch 008. The
            ' next lines give the source Norma table a GUID primary key, because Rows.Find
            ' throws without one.
            taN.FillByNormaGUID(dsXML.Norma, BaseApp.Current.GlobalGUID("2006/42/EC"))
          End Using

          'Faccio la stessa cosa con la tabella delle norme...
          'Imposto la chiave della tabella della norma nel file caricato con quella dei dati, in modo
          'da poter fare le ricerche...
          ds.Tables("Norma").PrimaryKey = New DataColumn() {ds.Tables("Norma").Columns("GUID")}
          'Carico la direttiva 2006/42/EC
          If priImportRow(ds.Tables("Norma").Rows.Find(BaseApp.Current.GlobalGUID("2006/42/EC")), _
                          dsXML.Norma) Then ItemCurrent += 1

          'apro il table-adapter per eseguire il caricamento dei requisiti
          Using taR As cemfuDataSetTableAdapters.RequisitoTableAdapter = _
                New cemfuDataSetTableAdapters.RequisitoTableAdapter()
            'Carico i dati dal database in base alla norma da aggiornare
            taR.FillByNormaGUID(dsXML.Requisito, BaseApp.Current.GlobalGUID("2006/42/EC"))

            'Carico in ordine tutti i requisiti
            Dim rMOD As DataRow() = ds.Tables("Requisito").Select(String.Empty, _
                                                                  " NodoSX ASC ")
            ' Every source requirement is considered, in NodoSX order, with no NodoDX filter.
            ' Existing requirements are skipped, not updated.
            For Each rREQ As DataRow In rMOD 'Per ogni requisito nel file di esrtazione...
              ' A skipped or failed row does not stop the loop.
              If priImportRow(rREQ, dsXML.Requisito) Then ItemCurrent += 1
            Next

            'Salvo tutte le modifiche per questa norma....
            Using ast As cemfuDataSetTableAdapters.StatisticheTableAdapter = _
                  New cemfuDataSetTableAdapters.StatisticheTableAdapter()
              ' Statistics are saved first, then norms, then requirements. This save covers
              ' statistics rows added and rows reused by priImportRow.
              i = ast.Update(dsXML.Statistiche)
            End Using
            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, _
                                                          "Salvati {0} record sulla tabella 'Statistiche'", i.ToString)

            'Salvo le norme
            Using atN As cemfuDataSetTableAdapters.NormaTableAdapter = _
                  New cemfuDataSetTableAdapters.NormaTableAdapter()
              ' Only added or modified rows are sent; unchanged rows loaded from the database
              ' are not.
              i = atN.Update(dsXML.Norma.Select(String.Empty, _
                                                String.Empty, _
                                                DataViewRowState.Added Or _
                                                DataViewRowState.ModifiedCurrent))
            End Using
            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, _
                                                          "Salvati {0} record sulla tabella 'Norma'", i)

            'Salvo in via temporanea i requisiti...
            i = taR.Update(dsXML.Requisito.Select(String.Empty, _
                                                  String.Empty, _
                                                  DataViewRowState.Added Or _
                                                  DataViewRowState.ModifiedCurrent))
            ' After this log line the run counts as successful, even when nothing was imported
            ' or saved.
            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, _
                                                          "Salvati {0} record sulla tabella 'Requisito'", i)

            'Completato...
            bResult = True

          End Using 'table adapter

        End If

      End If

    Catch ex As Exception
      ' Logged and reported as False. Saves already completed above are not undone here.
      BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
    End Try

    Return bResult

  End Function

#End Region

#Region "Funzioni specifiche per questo aggioramento"

  ''' <summary>
  ''' Importa i dati dal file ESR originale senza perdita di dati in caso 
  ''' la riga sia gia' esistente sul databse...
  ''' </summary>
  ''' <param name="rowEXT">La riga in estrazione proveniente dal file avviando</param>
  ''' <param name="tableCEM">La tabella corrispondente dove andare a scrivere i dati</param>
  ''' <returns>True se e' stata eseguita l'operazione con successo, altrimenti false</returns>
  ''' <remarks></remarks>
  Private Function priImportRow(ByRef rowEXT As DataRow, ByRef tableCEM As DataTable) As Boolean
    ' True only when the row was missing and has been added to tableCEM. An existing row, a
    ' Nothing argument or an exception gives False.
    Dim bResult As Boolean = False

    Try
      ' Rows already in tableCEM are never overwritten, so local edits survive and a rerun adds
      ' nothing. A Nothing row, as when Rows.Find found no directive, returns False without
      ' logging. A GUID value that does not parse throws and ends in the catch.
      If rowEXT IsNot Nothing AndAlso _
         tableCEM IsNot Nothing Then

        'Carico il GUID della riga
        Dim guRECORD As Guid = New Guid(rowEXT("GUID").ToString)

        'Carico il CI della riga se e' presente
        Dim sCI As String = String.Empty
        ' The CI column may be absent or null in the source table; the GUID then serves as the
        ' log label.
        If rowEXT.Table.Columns.Contains("CI") AndAlso _
           (Not rowEXT.IsNull("CI")) Then
          sCI = rowEXT("CI").ToString
        Else
          sCI = guRECORD.ToString
        End If

        'Carico la riga sul database locale
        Dim rowCEM As DataRow = tableCEM.Rows.Find(guRECORD)

        'Controllo che la riga sia presente o meno...
        If rowCEM Is Nothing Then
          'La riga non esiste sul database, dunque la devo importare....
          BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, _
                                                        "Elemento '{0} {1}' non trovato! Lo importo sul database... ", _
                                                        tableCEM.TableName, sCI)
          ' Reaching here means Rows.Find, which relies on the GUID primary key of tableCEM,
          ' found no row. iFLD counts copied fields for the log. Null source values and columns
          ' unknown to tableCEM are skipped.
          Dim iFLD As Integer = 0

          'Creo la riga sul database
          rowCEM = tableCEM.NewRow

          'trasferisco i dati dalla tabella in estrazione a quella attuale...
          For Each c As DataColumn In rowEXT.Table.Columns
            If (Not rowEXT.IsNull(c)) AndAlso _
              tableCEM.Columns.Contains(c.ColumnName) Then
              rowCEM(c.ColumnName) = rowEXT(c)
              iFLD += 1
            End If
          Next

          'Imposto le statistiche..
          Dim cemDS As cemfuDataSet = tableCEM.DataSet
          ' tableCEM must belong to a cemfuDataSet; otherwise this conversion throws and the row
          ' is not imported.
          Dim stRow As cemfuDataSet.StatisticheRow = _
                cemDS.Statistiche.FindByGUID(guRECORD)

          ' Statistics are matched by GUID alone, whatever their Tabella value. A row found is
          ' reused with its counters unchanged.
          If stRow Is Nothing Then
            'Aggiungo le statistiche...
            stRow = cemDS.Statistiche.NewStatisticheRow
            ' A new record counts as one import and one modification, with no exports.
            stRow.ContatoreEsportazioni = 0
            stRow.ContatoreImportazioni = 1
            stRow.ContatoreModifiche = 1
            stRow.GUID = guRECORD
            stRow.Tabella = tableCEM.TableName
            stRow.UtenteCreazioneCI = "JallavikMacchine430"
            stRow.UtenteModificaCI = "JallavikMacchine430"
            stRow.dtCreazione = Now
            stRow.dtModifica = Now
            cemDS.Statistiche.AddStatisticheRow(stRow)

          Else
            'Aggiorno le statistiche...
            stRow.UtenteModificaCI = "JallavikMacchine430"
            stRow.dtModifica = Now
          End If

          'E infine lo aggiungo alla collezione...
          tableCEM.Rows.Add(rowCEM)

          ' Example: 12 of 15 means 3 source columns were null or missing from tableCEM.
          BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, _
                                                        " ... importati {0} campi su {1}", iFLD, rowEXT.Table.Columns.Count)
          bResult = True

        Else
          'Il record e' presente, devo saltarlo...
          BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, _
                                                        "Elemento '{0} {1}' gia' presente, non lo importo sul database... ", _
                                                        tableCEM.TableName, sCI)
        End If 'rowCEM is Nothing

      End If

    Catch ex As Exception
      ' The error is logged, and RunFix moves on to the next row without advancing ItemCurrent.
      BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
      bResult = False
    End Try

    Return bResult
  End Function

#End Region

End Class
