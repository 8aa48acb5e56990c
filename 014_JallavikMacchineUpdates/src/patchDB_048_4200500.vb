' Patch 48 imports a packaged dataset into the database, merging each row by its GUID into a typed
' cemfuDataSet and saving it at once through table adapters. RunFix loads the package and sizes
' progress from its Statistiche rows. It then walks six tables in a fixed order. For each source
' row it fills the matching target rows and the Statistiche row into one shared dataset, merges
' them with priImportRow or priImportRel, and saves them. Exceptions are logged as Critical and
' turn into a False result.
#Region " Option "

Option Explicit On
Option Infer Off
Option Strict On

#End Region

#Region " Imports "

Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Common
Imports Jallavik.Framework.Data.Common.AutoFixer
Imports Jallavik.Macchine.Datasets

#End Region

#Region " DB 48 Jallavik "

''' <summary>
''' [DB 48] Jallavik 4.20.05 - Nuovi schemi
''' </summary>
<AutoFixer.Core.AutoFix(48, "Versione 4.20.05 - Nuovi schemi", False, "CEMR02", "4.7.4")>
Public Class patchDB_048_4200500
  Inherits Framework.Data.Sql.AutoFixer.Core.absPatchSQL

#Region " Declarations "

  ''' <summary>
  ''' [DB 48] Jallavik 4.20.05 - Nuovi schemi
  ''' </summary>
  Const pkCI As String = "Nuovi schemi"

#End Region

#Region " Implementation "

  ''' <summary>
  ''' Configuration Item della patch
  ''' </summary>
  Public Overrides ReadOnly Property CI() As String
    Get
      ' The same value is also the first line of DS.
      Return pkCI
    End Get
  End Property

  ''' <summary>
  ''' Breve Descrizione della patch
  ''' </summary>
  Public Overrides ReadOnly Property DS() As String
    Get
      ' DS is built on CI, so its first line always matches CI. The ID line and one line per
      ' change follow.
      Return Me.CI & _
             Environment.NewLine & _
             "ID: 48; AN: 2998" & _
             Environment.NewLine & _
             "- CK1: Nuovo schema per valutazioni create a partire dalla check list"
    End Get
  End Property

  ''' <summary>
  ''' ID della patch
  ''' </summary>
  Public Overrides ReadOnly Property ID() As Integer
    Get
      ' Matches the first argument of the AutoFix attribute on the class.
      Return 48
    End Get
  End Property

  ''' <summary>
  ''' Ritorna il nome del prodotto che contiene questa patch.
  ''' </summary>
  Public Overrides ReadOnly Property Prodotto() As String
    Get
      ' Matches the product name given in the AutoFix attribute on the class.
      Return "CEMR02"
    End Get
  End Property

  ''' <summary>
  ''' Versione minima prevista per l'assembly di riferimento <b>CEMR02.exe</b> per <b>compatibilità</b> con la patch.
  ''' </summary>
  ''' <param name="byIndice">
  ''' <b>Indice = 1</b>, versione principale del prodotto, corrispondente al primo numero della versione<br/>
  ''' <b>Indice = 2</b>, release del prodotto, corrispondente al primo numero della versione<br/>
  ''' <b>Indice = 3</b>, fix o rilascio secondario, corrispondente al primo numero della versione
  ''' </param>
  ''' <value>
  ''' Ritorna l'informazione richiesta per ogni valore di <b>Indice</b>.<br/>
  '''<br/>
  ''' <b>Indice = 1</b>, ritorna <b>4</b> (corrispondente a '<b>4</b>.20.05)<br/>
  ''' <b>Indice = 2</b>, ritorna <b>20</b> (corrispondente a 4.'<b>20</b>'.05)<br/>
  ''' <b>Indice = 3</b>, ritorna <b>5</b> (corrispondente a 4.20.'<b>5</b>')
  ''' </value>
  Default Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
    Get
      ' Any index other than 1 or 2, including 0 and values above 3, falls through to Case Else
      ' and yields 5.
      Select Case byIndice
        Case 1
          ' The leading zero is only formatting: the literal 04 is the Byte value 4.
          Return 04
        Case 2
          Return 20
        Case Else
          Return 05
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Esegui la patch sul database
  ''' </summary>
  ''' <returns>
  ''' <para>
  ''' Ritorna TRUE se i risultati ottenuti sono validi 
  ''' (verrà eseguita la procedura di aggiornamento del database)
  ''' </para>
  ''' Ritorna FALSE se i risultati non sono validi 
  ''' (verrà annullata l'operazione e non verrà aggiornato il database)
  ''' </returns>
  Public Overrides Function RunFix() As Boolean

    ' #######################################################
    ' ### INIZIO
    ' ###

#Region " Check Prerequisiti "

    ' Starts False and becomes True only after the whole table loop ends. A package that fails to
    ' load, a missing or empty Statistiche table, or any exception all leave it False.
    Dim bReturn As Boolean = False

#End Region ' Check Prerequisiti

    Try

      ' #######################################################
      ' ### TABELLE
      ' ###

#Region " Tabelle "

#Region " Struttura [DataSet "

#Region "CEMFU"

      ' ###
      ' ### DataSet Xml
      ' ###
      Dim sFileImport As String = "UPD000048.zip"
      ' A Nothing result is tested below and makes RunFix skip all work and return False.
      Dim dsAPP As DataSet = Me.proLoadDataSet(sFileImport)


      ' ###
      ' ### Check del DataSet e delle Tabelle
      ' ###

      ' Verifica che il DataSet sia caricato correttamente.
      If Not dsAPP Is Nothing Then
        App.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, _
                   "File di importazione {0} aperto con successo", sFileImport)

        ' Verifica la presenza delle tabelle necessarie all'importazione
        If dsAPP.Tables.Contains("Statistiche") Then

          ' Imposta il totale del progressivo in base al numero di schede da caricare
          Me.ItemCurrent = 0
          ' Two progress units are counted per Statistiche row, because each imported data row is
          ' saved with two Updates (Statistiche and its own table) whose affected counts feed
          ' ItemCurrent. For example, 30 Statistiche rows give an ItemCount of 60.
          Me.ItemCount = dsAPP.Tables("Statistiche").Rows.Count * 2


          ' #######################################################
          ' ### CARICAMENTO DATI
          ' ###

#Region "Caricamento dati"

          If Me.ItemCount > 0 Then
            ' One dataset is shared by every table and row. Fills never clear it, so rows loaded
            ' for earlier GUIDs stay in it, and later Updates send only rows whose state is not
            ' Unchanged.
            Dim dsCEM As New cemfuDataSet
            ' Tables are imported strictly in this order. A name that is absent from the package
            ' is skipped but still logged with 0 saved records.
            Dim tables As String() = {"FascicoloTecnico", "docFTVR", "docFTVRScheda", _
                                      "docFTVRSchedaAR", "docFTVRSchedaARCampo", "relARCampoNorma"}
            Dim iRelRecordSaved As Integer
            For Each sTable As String In tables
              ' Per-table counter, reset here and logged after the table. For data tables it sums
              ' both Updates, so it also counts Statistiche rows.
              iRelRecordSaved = 0
              If dsAPP.Tables.Contains(sTable) Then
                App.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, _
                           "Importazione dalla tabella '{0}'", sTable)

                Dim tableAPP As DataTable = dsAPP.Tables(sTable)
                ' The same table name in the typed target dataset, which receives the merged rows.
                Dim tableCEM As DataTable = dsCEM.Tables(sTable)
                For Each rowAPP As DataRow In tableAPP.Rows
                  If sTable = "relARCampoNorma" Then
                    ' Parsed outside priImportRel, so a null or malformed GUIDP_ARCampo throws
                    ' here and ends the whole import through the outer Catch rather than skipping
                    ' one row.
                    Dim guidARCampo As Guid = New Guid(rowAPP("GUIDP_ARCampo").ToString)
                    Using adapter As New cemfuDataSetTableAdapters.relARCampoNormaTableAdapter
                      ' With ClearBeforeFill off, each fill appends this parent's relation rows to
                      ' those already loaded instead of replacing them.
                      adapter.ClearBeforeFill = False
                      adapter.FillByParent1(dsCEM.relARCampoNorma, guidARCampo)
                      ' Update runs only after a successful merge. Its affected count is added to
                      ' the table's counter but not to ItemCurrent.
                      If priImportRel(rowAPP, dsCEM) Then
                        iRelRecordSaved = iRelRecordSaved + adapter.Update(CType(tableCEM, cemfuDataSet.relARCampoNormaDataTable))
                      End If
                    End Using
                  Else

                    ' As in the relation branch, a bad GUID here ends the whole import through the
                    ' outer Catch.
                    Dim guidCEM As Guid = New Guid(rowAPP("GUID").ToString)
                    Dim iStatisticheRecordSaved As Integer = 0
                    Using adapter As New cemfuDataSetTableAdapters.StatisticheTableAdapter
                      adapter.ClearBeforeFill = False
                      ' Loads the existing Statistiche row for this GUID, if there is one, so
                      ' priImportRow updates it instead of adding a new entry.
                      adapter.FillByStatisticheGUID(dsCEM.Statistiche, guidCEM)

                      Select Case sTable
                        Case "FascicoloTecnico"
                          Using _MyAdapter As New cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter()
                            _MyAdapter.ClearBeforeFill = False
                            ' Loads the stored row with the same GUID so that Rows.Find in
                            ' priImportRow updates it instead of inserting a new one.
                            _MyAdapter.FillByGUID(dsCEM.FascicoloTecnico, guidCEM)
                            If priImportRow(rowAPP, tableCEM) Then
                              ' In every branch Statistiche is saved before the data table, and
                              ' the data table's count is added to it. A failed merge saves
                              ' neither.
                              iStatisticheRecordSaved = adapter.Update(dsCEM.Statistiche)
                              iStatisticheRecordSaved = iStatisticheRecordSaved + _MyAdapter.Update(CType(tableCEM, cemfuDataSet.FascicoloTecnicoDataTable))
                            End If
                          End Using
                        Case "docFTVR"
                          Using _MyAdapter As New cemfuDataSetTableAdapters.docFTVRTableAdapter()
                            _MyAdapter.ClearBeforeFill = False
                            _MyAdapter.FillByItem(dsCEM.docFTVR, guidCEM)
                            If priImportRow(rowAPP, tableCEM) Then
                              iStatisticheRecordSaved = adapter.Update(dsCEM.Statistiche)
                              iStatisticheRecordSaved = iStatisticheRecordSaved + _MyAdapter.Update(CType(tableCEM, cemfuDataSet.docFTVRDataTable))
                            End If
                          End Using
                        Case "docFTVRScheda"
                          Using _MyAdapter As New cemfuDataSetTableAdapters.docFTVRSchedaTableAdapter()
                            _MyAdapter.ClearBeforeFill = False
                            _MyAdapter.FillByItem(dsCEM.docFTVRScheda, guidCEM)
                            If priImportRow(rowAPP, tableCEM) Then
                              iStatisticheRecordSaved = adapter.Update(dsCEM.Statistiche)
                              iStatisticheRecordSaved = iStatisticheRecordSaved + _MyAdapter.Update(CType(tableCEM, cemfuDataSet.docFTVRSchedaDataTable))
                            End If
                          End Using
                        Case "docFTVRSchedaAR"
                          Using _MyAdapter As New cemfuDataSetTableAdapters.docFTVRSchedaARTableAdapter()
                            _MyAdapter.ClearBeforeFill = False
                            _MyAdapter.FillByItem(dsCEM.docFTVRSchedaAR, guidCEM)
                            If priImportRow(rowAPP, tableCEM) Then
                              iStatisticheRecordSaved = adapter.Update(dsCEM.Statistiche)
                              iStatisticheRecordSaved = iStatisticheRecordSaved + _MyAdapter.Update(CType(tableCEM, cemfuDataSet.docFTVRSchedaARDataTable))
                            End If
                          End Using
                        Case "docFTVRSchedaARCampo"
                          Using _MyAdapter As New cemfuDataSetTableAdapters.docFTVRSchedaARCampoTableAdapter()
                            _MyAdapter.ClearBeforeFill = False
                            _MyAdapter.FillByItem(dsCEM.docFTVRSchedaARCampo, guidCEM)
                            If priImportRow(rowAPP, tableCEM) Then
                              iStatisticheRecordSaved = adapter.Update(dsCEM.Statistiche)
                              iStatisticheRecordSaved = iStatisticheRecordSaved + _MyAdapter.Update(CType(tableCEM, cemfuDataSet.docFTVRSchedaARCampoDataTable))
                            End If
                          End Using
                      End Select

                    End Using
                    ' Progress advances by the rows actually affected. For example, one new data
                    ' row plus its new Statistiche row adds 2, matching the two units counted per
                    ' Statistiche row.
                    Me.ItemCurrent = Me.ItemCurrent + iStatisticheRecordSaved
                    iRelRecordSaved = iRelRecordSaved + iStatisticheRecordSaved
                  End If
                Next
              End If
              App.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, _
                         "Salvati {0} record sulla tabella '{1}'", _
                         CStr(iRelRecordSaved), sTable)

            Next
            ' Reached once every listed table has been walked, even if some rows failed to merge
            ' or some tables were absent.
            bReturn = True
          End If
#End Region ' Caricamento dati

        End If
      End If

#End Region ' CEMFU

#End Region ' Struttura DataSet

#End Region ' Tabelle

    Catch ex As Exception
      ' Any exception, such as an adapter or GUID error, is logged as Critical and leaves bReturn
      ' False.
      App.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
    End Try

    ' #######################################################
    ' ### FINE
    ' ###

    Return bReturn
  End Function

#End Region ' Implementation

#Region " Private "

  ''' <summary>
  ''' Merges one relation row, keyed by the pair GUIDP_ARCampo and GUID_Norma, into
  ''' dsCEM.relARCampoNorma without writing to the database; RunFix saves it afterwards. Returns
  ''' False if either argument is Nothing or any step throws, for example on a malformed GUID or a
  ''' missing column.
  ''' </summary>
  Private Function priImportRel(ByRef rowEXT As DataRow, ByRef dsCEM As cemfuDataSet) As Boolean
    Dim ret As Boolean = False
    Try
      If Not rowEXT Is Nothing AndAlso Not dsCEM Is Nothing Then

        Dim guidCampo As New Guid(rowEXT("GUIDP_ARCampo").ToString)
        Dim guidNorma As New Guid(rowEXT("GUID_Norma").ToString)


        ' Searches only rows already in the dataset. The caller has to fill this parent's
        ' relations first, or a stored pair is treated as new.
        Dim rowCEM As cemfuDataSet.relARCampoNormaRow = dsCEM.relARCampoNorma.FindByGUIDP_ARCampoGUID_Norma(guidCampo, guidNorma)
        If rowCEM Is Nothing Then
          rowCEM = dsCEM.relARCampoNorma.NewrelARCampoNormaRow()
          rowCEM.GUIDP_ARCampo = guidCampo
          rowCEM.GUID_Norma = guidNorma
          App.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, _
                                                    "Relazione '{0} {1}' non trovata! La importo sul database... ", _
                                                    dsCEM.relARCampoNorma.TableName, _
                                                    guidCampo.ToString)
        Else
          App.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, _
                                                    "Relazione '{0} {1}' trovata, aggiorno il database... ", _
                                                    dsCEM.relARCampoNorma.TableName, _
                                                    guidCampo.ToString)
        End If

        ' Ordine is the only non-key value copied. A null source value sets it to null in the
        ' target.
        If rowEXT.IsNull("Ordine") Then
          rowCEM.SetOrdineNull()
        Else
          rowCEM.Ordine = CInt(rowEXT("Ordine"))
        End If

        ' A newly created row stays Detached until it is added here and becomes Added. A found row
        ' is already attached, so its edits are tracked in place.
        If rowCEM.RowState = DataRowState.Detached Then
          dsCEM.relARCampoNorma.AddrelARCampoNormaRow(rowCEM)
        End If

        ret = True
      End If
    Catch ex As Exception
      App.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
      ret = False
    End Try
    Return ret
  End Function


  ''' <summary>
  ''' Merges one source row into tableCEM by its GUID column and records the import in the dataset's
  ''' Statistiche table, without saving; RunFix then updates both. tableCEM needs a primary key for
  ''' Rows.Find on the GUID, and it must belong to a cemfuDataSet; otherwise the call throws and the
  ''' method returns False.
  ''' </summary>
  Private Function priImportRow(ByRef rowEXT As DataRow, ByRef tableCEM As DataTable) As Boolean

    Dim ret As Boolean = False
    Try

      If Not rowEXT Is Nothing AndAlso Not tableCEM Is Nothing Then


        Dim guidRow As New Guid(rowEXT("GUID").ToString)
        Dim sCI As String = String.Empty
        Dim iCols As Integer = 0

        ' Label used only in the log messages: the CI value when the source has a non-null CI
        ' column, otherwise the GUID text.
        If rowEXT.Table.Columns.Contains("CI") AndAlso Not rowEXT.IsNull("CI") Then
          sCI = rowEXT("CI").ToString
        Else
          sCI = guidRow.ToString
        End If

        Dim row As DataRow = tableCEM.Rows.Find(guidRow)
        If row Is Nothing Then
          row = tableCEM.NewRow
          Framework.App.BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, _
                                                                       "Elemento '{0} {1}' non trovato! Lo importo sul database... ", _
                                                                       tableCEM.TableName, sCI)

        Else
          Framework.App.BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, _
                                                                      "Elemento '{0} {1}' trovato, aggiorno il database... ", _
                                                                       tableCEM.TableName, sCI)
        End If

        ' Caricamento dati
        ' ================
        For Each col As DataColumn In rowEXT.Table.Columns
          ' Only columns present in both tables are copied, matched by name. Extra source columns
          ' are ignored, and target-only columns keep their current or default value. For example,
          ' 12 source columns of which 10 exist in the target log '10 campi su 12'.
          If tableCEM.Columns.Contains(col.ColumnName) Then
            If Not rowEXT.IsNull(col) Then
              row.Item(col.ColumnName) = rowEXT.Item(col)
            Else
              ' A source null overwrites the target value with DBNull instead of leaving it
              ' unchanged.
              row.Item(col.ColumnName) = DBNull.Value
            End If
            iCols = iCols + 1
          End If
        Next

        ' Aggiornamento Statistiche
        ' ================
        Dim dsCEM As cemfuDataSet = CType(tableCEM.DataSet, cemfuDataSet)

        Dim rs As cemfuDataSet.StatisticheRow
        ' Relies on RunFix having filled this GUID's Statistiche row beforehand. An entry that was
        ' not loaded is not found here, and a new one is created.
        rs = dsCEM.Statistiche.FindByGUID(guidRow)
        If rs Is Nothing Then
          ' A first import starts with one import, one modification and zero exports, stamped with
          ' the patch's user code and the current time.
          rs = dsCEM.Statistiche.NewStatisticheRow
          rs.ContatoreEsportazioni = 0
          rs.ContatoreImportazioni = 1
          rs.ContatoreModifiche = 1
          rs.GUID = guidRow
          rs.Tabella = tableCEM.TableName
          rs.UtenteCreazioneCI = "CEM4200500"
          rs.UtenteModificaCI = "CEM4200500"
          rs.dtCreazione = Now
          rs.dtModifica = Now
          dsCEM.Statistiche.AddStatisticheRow(rs)
        Else
          rs.UtenteModificaCI = "CEM4200500"
          ' For example, an entry with ContatoreImportazioni 3 and ContatoreModifiche 5 becomes 4
          ' and 6. Creation fields and the export counter are left as they were.
          rs.ContatoreImportazioni = rs.ContatoreImportazioni + 1
          rs.ContatoreModifiche = rs.ContatoreModifiche + 1

          rs.dtModifica = Now
        End If


        ' The Statistiche row is already added at this point. A found data row is already attached
        ' and was updated in place.
        If row.RowState = DataRowState.Detached Then
          tableCEM.Rows.Add(row)
        End If

        Framework.App.BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, _
                   " ... importati {0} campi su {1}", _
                   CStr(iCols), CStr(rowEXT.Table.Columns.Count))
        ret = True
      End If
    Catch ex As Exception
      App.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
      ' Columns copied before the exception remain changed in the dataset row, while RunFix skips
      ' both Updates for this row.
      ret = False
    End Try
    Return ret
  End Function

#End Region

End Class

#End Region ' DB 48 Jallavik
