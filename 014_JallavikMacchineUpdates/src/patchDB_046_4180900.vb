' Applies database patch 46 by copying the rows of the UPD000046.zip data set into the application
' tables. RunFix takes a fixed list of table names. For each patch row it uses table adapters to
' load the matching database row and its Statistiche row into one shared cemfuDataSet.
' priImportRow then merges the patch values into that in-memory copy, and RunFix writes
' Statistiche and the target table back. Every adapter here fills with ClearBeforeFill off, so the
' shared data set keeps gathering rows across iterations, and that is what lets priImportRow find
' an existing row by GUID. Progress is reported through ItemCurrent and ItemCount.
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.App

''' <summary>
''' The first argument and the product code carry the same values that ID and Prodotto return below,
''' so the attribute and the properties must agree.
''' </summary>
<AutoFix(46, "Versione 4.18.9 - Nuovi schemi", False, "CEMR02", "4.7.4")> _
Public Class patchDB_046_4180900
  Inherits absPatchSQL

  Public Overrides ReadOnly Property CI As String
    Get
      Return "Nuovi schemi"
    End Get
  End Property

  ''' <summary>
  ''' Long description: the short CI text, then a header line and the change note, each on its own
  ''' line.
  ''' </summary>
  Public Overrides ReadOnly Property DS As String
    Get
      Return CI & Environment.NewLine & "ID: 46; AN: 2812" + Environment.NewLine + "- Nuovo schema per pericoli 'Metodo EN ISO 12100 | Operative'"
    End Get
  End Property

  Public Overrides ReadOnly Property ID As Integer
    Get
      Return 46
    End Get
  End Property

  Public Overrides ReadOnly Property Prodotto As String
    Get
      Return "CEMR02"
    End Get
  End Property

  ''' <summary>
  ''' Version part by index: 1 gives 4 and 2 gives 18, and any other index, 0 or 3 included, falls
  ''' to Case Else and gives 9, so the patch reads as 4.18.9.
  ''' </summary>
  Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
    Get
      Select Case byIndice
        Case 1
          Return 4   ' Mag
        Case 2
          Return 18  ' Min
        Case Else
          Return 9   ' Pre-Release
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Returns True only when the patch file loads, contains a non-empty Statistiche table and all
  ''' listed tables are walked without an exception. Rows that priImportRow rejects are skipped and
  ''' logged and do not make the result False. An exception is logged as critical and leaves the
  ''' result False, and rows already written by earlier Update calls are not undone here.
  ''' </summary>
  Public Overrides Function RunFix() As Boolean
    Dim boReturn As Boolean = False

    Try

      Dim strPatchDataFile As String = "UPD000046.zip"

      Dim PatchData As DataSet = proLoadDataSet(strPatchDataFile)

      If PatchData Is Nothing = False Then

        'File di importazione aperto correttamente
        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "File di importazione {0} aperto con successo", strPatchDataFile)

        If PatchData.Tables.Contains("Statistiche") Then

          Me.ItemCurrent = 0
          ' The progress total assumes two writes per Statistiche row, one for the statistics and
          ' one for the data row: 10 Statistiche rows give ItemCount 20.
          Me.ItemCount = PatchData.Tables("Statistiche").Rows.Count * 2

          If Me.ItemCount > 0 Then

            ' This one in-memory copy is shared by all tables and rows. priImportRow reaches
            ' Statistiche through tableCEM.DataSet, so the target tables must belong to this
            ' instance.
            Dim CEMDT As New Macchine.Datasets.cemfuDataSet

            ' Tables are imported in this array's order. A name that is absent from the patch file
            ' is skipped but is still logged as 0 records saved.
            Dim ArrayImportOrder() As String = {"FascicoloTecnico", "docFTVR", "docFTVRScheda", "docFTVRSchedaAR", "docFTVRSchedaARCampo"}

            For Each TableName As String In ArrayImportOrder

              Dim CountRowsImportedTable As Integer = 0

              If PatchData.Tables.Contains(TableName) Then

                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Importazione dalla tabella '{0}'", TableName)

                Dim TableEXT As DataTable = PatchData.Tables(TableName)
                Dim TableCEM As DataTable = CEMDT.Tables(TableName)

                For Each rowEXT As DataRow In TableEXT.Rows

                  ' Every patch table needs a GUID column. A value that is not a valid GUID throws
                  ' here and ends the whole import through the outer Catch.
                  Dim ObjGuidEXT As New Guid(rowEXT.Item("GUID").ToString)

                  Dim CountRowsImported As Integer = 0

                  Using TASStatistiche As New Macchine.Datasets.cemfuDataSetTableAdapters.StatisticheTableAdapter

                    ' With ClearBeforeFill off, Fill appends to CEMDT.Statistiche instead of
                    ' emptying it, so statistics loaded for earlier rows stay in memory beside
                    ' this one.
                    TASStatistiche.ClearBeforeFill = False
                    TASStatistiche.FillByStatisticheGUID(CEMDT.Statistiche, ObjGuidEXT)

                    Select Case TableName

                      Case "FascicoloTecnico"

                        Using TASFascicoloTecnico As New Macchine.Datasets.cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter
                          TASFascicoloTecnico.ClearBeforeFill = False
                          ' Loads the database copy of this row, if there is one, so that
                          ' priImportRow finds it with Rows.Find and updates it instead of
                          ' creating a second row.
                          TASFascicoloTecnico.FillByGUID(CEMDT.FascicoloTecnico, ObjGuidEXT)

                          If priImportRow(rowEXT, TableCEM) = True Then
                            ' Statistics are written before the data row. The first Update assigns
                            ' the count and the second adds to it, so a row whose two updates each
                            ' write one row counts 2.
                            CountRowsImported = TASStatistiche.Update(CEMDT.Statistiche)
                            CountRowsImported += TASFascicoloTecnico.Update(CType(TableCEM, Macchine.Datasets.cemfuDataSet.FascicoloTecnicoDataTable))
                          End If

                        End Using

                      Case "docFTVR"

                        Using TASdocFTVR As New Macchine.Datasets.cemfuDataSetTableAdapters.docFTVRTableAdapter
                          TASdocFTVR.ClearBeforeFill = False
                          TASdocFTVR.FillByItem(CEMDT.docFTVR, ObjGuidEXT)

                          If priImportRow(rowEXT, TableCEM) = True Then
                            CountRowsImported = TASStatistiche.Update(CEMDT.Statistiche)
                            CountRowsImported += TASdocFTVR.Update(CType(TableCEM, Macchine.Datasets.cemfuDataSet.docFTVRDataTable))
                          End If

                        End Using

                      Case "docFTVRScheda"

                        Using TASdocFTVRScheda As New Macchine.Datasets.cemfuDataSetTableAdapters.docFTVRSchedaTableAdapter
                          TASdocFTVRScheda.ClearBeforeFill = False
                          TASdocFTVRScheda.FillByItem(CEMDT.docFTVRScheda, ObjGuidEXT)

                          If priImportRow(rowEXT, TableCEM) = True Then
                            CountRowsImported = TASStatistiche.Update(CEMDT.Statistiche)
                            CountRowsImported += TASdocFTVRScheda.Update(CType(TableCEM, Macchine.Datasets.cemfuDataSet.docFTVRSchedaDataTable))
                          End If

                        End Using

                      Case "docFTVRSchedaAR"

                        Using TASdocFTVRSchedaAR As New Macchine.Datasets.cemfuDataSetTableAdapters.docFTVRSchedaARTableAdapter
                          TASdocFTVRSchedaAR.ClearBeforeFill = False
                          TASdocFTVRSchedaAR.FillByItem(CEMDT.docFTVRSchedaAR, ObjGuidEXT)

                          If priImportRow(rowEXT, TableCEM) = True Then
                            CountRowsImported = TASStatistiche.Update(CEMDT.Statistiche)
                            CountRowsImported += TASdocFTVRSchedaAR.Update(CType(TableCEM, Macchine.Datasets.cemfuDataSet.docFTVRSchedaARDataTable))
                          End If

                        End Using

                      Case "docFTVRSchedaARCampo"

                        Using TASdocFTVRSchedaARCampo As New Macchine.Datasets.cemfuDataSetTableAdapters.docFTVRSchedaARCampoTableAdapter
                          TASdocFTVRSchedaARCampo.ClearBeforeFill = False
                          TASdocFTVRSchedaARCampo.FillByItem(CEMDT.docFTVRSchedaARCampo, ObjGuidEXT)

                          If priImportRow(rowEXT, TableCEM) = True Then
                            CountRowsImported = TASStatistiche.Update(CEMDT.Statistiche)
                            CountRowsImported += TASdocFTVRSchedaARCampo.Update(CType(TableCEM, Macchine.Datasets.cemfuDataSet.docFTVRSchedaARCampoDataTable))
                          End If

                        End Using

                    End Select

                  End Using

                  ' A row rejected by priImportRow adds 0 here, so ItemCurrent can end below
                  ' ItemCount.
                  Me.ItemCurrent += CountRowsImported
                  CountRowsImportedTable += CountRowsImported

                Next

              End If

              BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Salvati {0} record sulla tabella '{1}'", CountRowsImportedTable, TableName)

            Next

            ' Reached once every listed table has been walked, whatever happened to individual
            ' rows.
            boReturn = True

          End If

        End If

      End If


    Catch ex As Exception
      BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
    End Try

    Return boReturn
  End Function

  ''' <summary>
  ''' prova ad importare i dati. 
  ''' </summary>
  Private Function priImportRow(ByRef rowEXT As System.Data.DataRow, ByRef tableCEM As DataTable) As Boolean

    ' Merges one patch row into the in-memory table and updates its statistics row without
    ' touching the database, because RunFix's Update calls do the writing. Returns False when
    ' either argument is Nothing or when any step throws, for example Rows.Find on a table with no
    ' primary key.
    Dim boReturn As Boolean = False

    Try
      If rowEXT Is Nothing = False AndAlso tableCEM Is Nothing = False Then

        Dim ObjGuid As Guid = New Guid(rowEXT("GUID").ToString)
        Dim strCI As String = String.Empty
        Dim intColumnsUpdated As Integer = 0

        ' The log label uses the row's CI text when it has one; with no CI column or a null CI it
        ' falls back to the GUID string.
        If rowEXT.Table.Columns.Contains("CI") = True AndAlso rowEXT.IsNull("CI") = False Then
          strCI = rowEXT("CI").ToString
        Else
          strCI = ObjGuid.ToString
        End If

        ' cerco la riga all'interno della tabella
        Dim rowCEM As DataRow = tableCEM.Rows.Find(ObjGuid)

        ' NewRow gives a detached row holding the table's defaults, and it joins the table only
        ' further down, after its columns are filled.
        If rowCEM Is Nothing = True Then
          rowCEM = tableCEM.NewRow()
          BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Elemento '{0} {1}' non trovato! Lo importo sul database... ", tableCEM.TableName, strCI)
        Else
          BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Elemento '{0} {1}' trovato, aggiorno il database... ", tableCEM.TableName, strCI)
        End If

        ' procedo con l'update delle variabili
        For Each columnEXT As DataColumn In rowEXT.Table.Columns

          ' Columns are matched by name and only those in both tables are copied. Target-only
          ' columns keep their loaded or default values. For example, 12 patch columns of which 10
          ' exist in the target are logged as 10 fields of 12.
          If tableCEM.Columns.Contains(columnEXT.ColumnName) = True Then

            If rowEXT.IsNull(columnEXT) = False Then
              rowCEM.Item(columnEXT.ColumnName) = rowEXT.Item(columnEXT)
            Else
              rowCEM.Item(columnEXT.ColumnName) = Convert.DBNull
            End If

            intColumnsUpdated += 1
          End If
        Next

        Dim dsCEM As Macchine.Datasets.cemfuDataSet = CType(tableCEM.DataSet, Macchine.Datasets.cemfuDataSet)
        ' FindByGUID sees only statistics already filled into this data set, which is why RunFix
        ' fills Statistiche for the GUID before calling here.
        Dim StatRow As Macchine.Datasets.cemfuDataSet.StatisticheRow = dsCEM.Statistiche.FindByGUID(ObjGuid)

        ' A new statistics row starts with one import, one modification and no exports. An
        ' existing row has both import and modification counters raised by one, so 3 imports
        ' become 4.
        If StatRow Is Nothing Then
          StatRow = dsCEM.Statistiche.NewStatisticheRow
          StatRow.ContatoreEsportazioni = 0
          StatRow.ContatoreImportazioni = 1
          StatRow.ContatoreModifiche = 1
          StatRow.GUID = ObjGuid
          StatRow.Tabella = tableCEM.TableName
          StatRow.UtenteCreazioneCI = "CEM4180900"
          StatRow.UtenteModificaCI = "CEM4180900"
          StatRow.dtCreazione = Now
          StatRow.dtModifica = Now
          dsCEM.Statistiche.AddStatisticheRow(StatRow)
        Else
          StatRow.UtenteModificaCI = "CEM4180900"
          StatRow.ContatoreImportazioni = StatRow.ContatoreImportazioni + 1
          StatRow.ContatoreModifiche = StatRow.ContatoreModifiche + 1
          StatRow.dtModifica = Now
        End If

        ' aggiungo la riga se è una nuova riga
        If rowCEM.RowState = DataRowState.Detached Then
          ' A row found by Rows.Find is already attached and is only modified. A new row is added
          ' after the copy, so the table checks its key and constraints against the copied values.
          tableCEM.Rows.Add(rowCEM)
        End If

        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, " ... importati {0} campi su {1}", intColumnsUpdated, rowEXT.Table.Columns.Count)
        boReturn = True

      End If
    Catch ex As Exception
      BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
      boReturn = False
    End Try

    Return boReturn

  End Function
End Class
