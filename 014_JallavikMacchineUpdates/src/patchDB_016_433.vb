' Imports the English versions of the predefined Technical File sections from the packaged file
' UPD000016.ZIP into the FascicoloTecnico table. A section is added only when its GUID is not
' already among the locally loaded rows. RunFix loads the FascicoloTecnico rows and the
' Statistiche table into one cemfuDataSet. It then hands each English source row to priImportRow,
' which copies matching columns into a new row and creates or touches the Statistiche row with the
' same GUID. Both tables are saved only after every row has been processed.
Imports System.Data.SqlClient
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters
Imports Jallavik.Framework.Data.Common.AutoFixer.Core

''' <summary>
''' Aggiunta la localizzazione inglese delle sezioni predefinite del Fascicolo Tecnico
''' </summary>
''' <remarks></remarks>
<AutoFix(16, "Versione 4.3.3 - Localizzazione sezioni predefinite del Fascicolo Tecnico", False, "CEMR02")>
Public Class patchDB_016_433
  Inherits absPatchSQL

  Public Overrides ReadOnly Property CI() As String
    Get
      Return "Versione 4.3.3 - Localizzazione sezioni predefinite del Fascicolo Tecnico"
    End Get
  End Property
  Public Overrides ReadOnly Property DS() As String
    Get
      Return CI & Environment.NewLine & "ID: 16; AN: 1086" & Environment.NewLine & _
        "Aggiunta la localizzazione inglese delle sezioni predefinite del Fascicolo Tecnico"
    End Get
  End Property
  Public Overrides ReadOnly Property ID() As Integer
    Get
      Return 16
    End Get
  End Property
  Public Overrides ReadOnly Property Prodotto() As String
    Get
      Return "CEMR02"
    End Get
  End Property
  ''' <summary>
  ''' Index 1 gives 4, index 2 gives 3 and any other index gives 3, the 4.3.3 that appears in CI.
  ''' </summary>
  Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
    Get
      Select Case byIndice
        Case 1
          Return 4
        Case 2
          Return 3
        Case Else
          Return 3
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Returns True only when the file loads, contains a FascicoloTecnico table and both saves finish
  ''' without an exception. A missing file or table gives False with no error logged by this method.
  ''' </summary>
  Public Overrides Function RunFix() As Boolean
    Dim boReturn As Boolean = False

    Try
      ' Carico file con le Sezioni
      '-----------------------------------------------------------------------------------------
      Dim dsLoad As DataSet = proLoadDataSet("UPD000016.ZIP")
      If (Not dsLoad Is Nothing) Then
        BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, "File di importazione sezioni aperto con successo")

        '-----------------------------------------------------------------------------------------
        ' Importo le Sezioni in Lingua Inglese
        '-----------------------------------------------------------------------------------------
        If dsLoad.Tables.Contains("FascicoloTecnico") Then
          ' ItemCount counts every row in the file, including non-English ones, while ItemCurrent
          ' grows only for imported rows. With 10 rows, of which 4 are English and 1 is already
          ' present, progress ends at 3 of 10.
          ItemCount = dsLoad.Tables("FascicoloTecnico").Rows.Count
          ItemCurrent = 0

          Dim intSavedRows As Integer = 0
          Using oDataSetCEM As New cemfuDataSet
            Using taStatistiche As New cemfuDataSetTableAdapters.StatisticheTableAdapter
              ' Statistiche must be filled before the loop, because priImportRow looks up and adds
              ' statistics rows in this dataset.
              taStatistiche.Fill(oDataSetCEM.Statistiche)
            End Using

            Using oTAFascicoloTecnico As New FascicoloTecnicoTableAdapter
              ' Only the rows returned by FillByMacchinaGUIDNull are in memory, so the existence
              ' check in priImportRow searches just those rows.
              oTAFascicoloTecnico.FillByMacchinaGUIDNull(oDataSetCEM.FascicoloTecnico)
            End Using

            With oDataSetCEM
              For Each row As DataRow In dsLoad.Tables("FascicoloTecnico").Select(" Localizzazione = 'EN' ", " NodoSX ASC ")
                If priImportRow(row, .FascicoloTecnico) Then ItemCurrent += 1
              Next
            End With

            '-----------------------------------------------------------------------------------------
            ' Salvo le Statistiche
            Using taStatistiche As New cemfuDataSetTableAdapters.StatisticheTableAdapter
              ' Statistiche is written before FascicoloTecnico, and nothing here rolls it back if
              ' the second save throws.
              intSavedRows = taStatistiche.Update(oDataSetCEM.Statistiche)
            End Using
            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Salvati {0} record sulla tabella 'Statistiche'", intSavedRows.ToString)

            ' Salvo il Fascicolo Tecnico
            Using oTAFascicoloTecnico As New FascicoloTecnicoTableAdapter
              ' Only English rows in the Added or ModifiedCurrent state are sent, so the unchanged
              ' rows loaded for the lookup are not written back.
              intSavedRows = oTAFascicoloTecnico.Update(oDataSetCEM.FascicoloTecnico.Select(" Localizzazione = 'EN' ", String.Empty, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
            End Using
            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Salvati {0} record sulla tabella 'FascicoloTecnico'", intSavedRows)

            boReturn = True
          End Using
        End If
      End If

    Catch ex As Exception
      BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
    End Try

    Return boReturn
  End Function
  ''' <summary>
  ''' Returns True only when it adds a new row. An existing GUID, a null argument or any exception
  ''' returns False. tableCEM needs a primary key on GUID for Rows.Find, and it must belong to a
  ''' cemfuDataSet whose Statistiche table is loaded.
  ''' </summary>
  Private Function priImportRow(ByRef rowEXT As DataRow, ByRef tableCEM As DataTable) As Boolean
    Dim boReturn As Boolean = False
    Dim uiGUID As Guid
    Dim strCI As String
    Dim rowCEM As DataRow
    Dim cols As Integer

    Try
      If rowEXT IsNot Nothing AndAlso tableCEM IsNot Nothing Then
        ' The GUID is parsed from text, so a value that is not a valid GUID throws and the Catch
        ' turns it into False.
        uiGUID = New Guid(rowEXT("GUID").ToString)

        strCI = String.Empty
        ' The CI value only labels log messages; when it is missing or null, the GUID text is
        ' shown instead.
        If rowEXT.Table.Columns.Contains("CI") AndAlso Not rowEXT.IsNull("CI") Then strCI = rowEXT("CI").ToString Else strCI = uiGUID.ToString

        ' cerco il record esistente
        rowCEM = tableCEM.Rows.Find(uiGUID)
        If rowCEM Is Nothing Then
          BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Elemento '{0} {1}' non trovato! Lo importo sul database... ", tableCEM.TableName, strCI)

          cols = 0
          rowCEM = tableCEM.NewRow

          ' Columns are matched by name and copied only when non-null and present in the target.
          ' cols counts them for the log, as in "importati 6 campi su 9".
          For Each col As DataColumn In rowEXT.Table.Columns
            If Not rowEXT.IsNull(col) AndAlso tableCEM.Columns.Contains(col.ColumnName) Then
              rowCEM.Item(col.ColumnName) = rowEXT.Item(col)
              cols += 1
            End If
          Next

          'statistiche
          With CType(tableCEM.DataSet, cemfuDataSet)
            ' The cast reaches the Statistiche table of the dataset that owns tableCEM. A table
            ' outside a cemfuDataSet throws here, before the new row is added.
            Dim rowStatistiche As cemfuDataSet.StatisticheRow = .Statistiche.FindByGUID(uiGUID)

            ' A new statistics row starts with one import and one change. An existing row keeps
            ' its counters and only gets its modification user and date reset.
            If rowStatistiche Is Nothing Then
              rowStatistiche = .Statistiche.NewStatisticheRow
              rowStatistiche.ContatoreEsportazioni = 0
              rowStatistiche.ContatoreImportazioni = 1
              rowStatistiche.ContatoreModifiche = 1
              rowStatistiche.GUID = uiGUID
              rowStatistiche.Tabella = tableCEM.TableName
              rowStatistiche.UtenteCreazioneCI = "JallavikMacchine433"
              rowStatistiche.UtenteModificaCI = "JallavikMacchine433"
              rowStatistiche.dtCreazione = Now
              rowStatistiche.dtModifica = Now

              .Statistiche.AddStatisticheRow(rowStatistiche)
            Else
              rowStatistiche.UtenteModificaCI = "JallavikMacchine433"
              rowStatistiche.dtModifica = Now
            End If
          End With
          'fine statistiche

          tableCEM.Rows.Add(rowCEM)

          BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, " ... importati {0} campi su {1}", cols, rowEXT.Table.Columns.Count)
          boReturn = True
        Else
          BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Elemento '{0} {1}' gia' presente, non lo importo sul database... ", tableCEM.TableName, strCI)
        End If

      End If

    Catch ex As Exception
      BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
      boReturn = False
    End Try

    Return boReturn
  End Function

End Class
