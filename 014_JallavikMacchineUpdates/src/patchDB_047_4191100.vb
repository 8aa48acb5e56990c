' Applies database patch 47 by importing the rows of UPD000047.zip into the application tables.
' RunFix walks a fixed list of tables and fills one shared cemfuDataSet with the current database
' row and its Statistiche row. priImportRow merges the patch values in memory, and RunFix then
' writes both tables back. RevisionCheck separately reads this patch's record from fraVersione and
' reports whether the stored CI equals this class's CI, recording in FirstTimePatched whether the
' record was absent. In this class only RevisionCheck sets FirstTimePatched, so its value means
' something only after that call.
Imports System.Data.Common
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data

''' <summary>
''' The ID and product code in the attribute repeat what the ID and Prodotto properties return
''' below, and the two must agree.
''' </summary>
<AutoFix(47, "Versione 4.19.11 - Nuovi schemi", False, "CEMR02", "4.7.4")>
Public Class patchDB_047_4191100
  Inherits absPatchSQL

  ''' <summary>
  ''' Backing field for FirstTimePatched; it stays False unless RevisionCheck finds no fraVersione
  ''' row for this ID.
  ''' </summary>
  Private boFirstTimePatched As Boolean = False

  Public Overrides ReadOnly Property CI As String
    Get
      Return "Nuovi schemi (AN: 3280)"
    End Get
  End Property

  ''' <summary>
  ''' The short CI, then two change notes, each under its own header line.
  ''' </summary>
  Public Overrides ReadOnly Property DS As String
    Get
      Return CI & Environment.NewLine &
      "ID: 47; AN: 2976" & Environment.NewLine &
      "- Nuovo schema 'VR RESS/Norme' con campi 'CEN' e 'CENELEC | Altro'" & Environment.NewLine &
      "ID: 47; AN: 3280" & Environment.NewLine &
      "- AR1/VX1: Errore generazione campi 'CEN' e 'CENELEC' per le valutazioni con metodo in inglese 'EHSR RA/rules'"
    End Get
  End Property

  Public Overrides ReadOnly Property ID As Integer
    Get
      Return 47
    End Get
  End Property

  Public Overrides ReadOnly Property Prodotto As String
    Get
      Return "CEMR02"
    End Get
  End Property

  ''' <summary>
  ''' Index 1 gives 4, index 2 gives 19 and any other index gives 11, so the patch reads as 4.19.11.
  ''' </summary>
  Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
    Get
      Select Case byIndice
        Case 1
          Return 4   ' Mag
        Case 2
          Return 19  ' Min
        Case Else
          Return 11   ' Pre-Release
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Callers outside the class can only read this; the Protected setter is used by RevisionCheck
  ''' and is open to subclasses.
  ''' </summary>
  Public Property FirstTimePatched As Boolean
    Get
      Return Me.boFirstTimePatched
    End Get
    Protected Set(value As Boolean)
      boFirstTimePatched = value
    End Set
  End Property

  ''' <summary>
  ''' Returns True only when fraVersione holds a row for this ID whose CI text equals the CI
  ''' property exactly, case and spacing included. With no row, FirstTimePatched becomes True and
  ''' the result is False. A row holding a different CI gives False with FirstTimePatched False. On
  ''' an exception the result is False and FirstTimePatched keeps its earlier value.
  ''' </summary>
  Public Overrides Function RevisionCheck() As Boolean

    Dim boReturn As Boolean = False

    Try

      ' The factory is picked by the configured database type and builds a connection, command and
      ' parameter of the matching provider kind.
      Dim DataToolFactory As DataToolsFactory = DataToolsFactory.Current(Me.ConnectionMan.DatabaseType)

      Using MyConnection As Data.Common.DbConnection = DataToolFactory.Activate(Of Data.Common.DbConnection)(Me.ConnectionMan.MyConnection("Autofix").ConnectionString)

        MyConnection.Open()

        ' Legge la release corrente direttamente dal database
        Dim strSQL As String = " SELECT [CI] FROM [dbo].[fraVersione] WHERE [ID] = @ID; "

        Using MyCommand As Data.Common.DbCommand = DataToolFactory.Activate(Of DbCommand)(strSQL, MyConnection)

          ' The ID goes in as a parameter rather than being concatenated into the SQL text.
          MyCommand.Parameters.Add(DataToolFactory.Activate(Of DbParameter)("@ID", Me.ID))

          ' ExecuteScalar returns the first column of the first row, or Nothing when no row
          ' matches. A stored NULL comes back as DBNull, which takes the Else branch and compares
          ' as an empty string.
          Dim CurrentCI As Object = MyCommand.ExecuteScalar

          If CurrentCI Is Nothing = True Then
            FirstTimePatched = True
          Else
            FirstTimePatched = False
            boReturn = CurrentCI.ToString() = CI
          End If

        End Using

        ' Closes the connection before the Using block disposes it, and only when it is still
        ' open.
        If MyConnection.State = ConnectionState.Open Then MyConnection.Close()

      End Using

    Catch ex As Exception
      boReturn = False

      BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
    End Try

    Return boReturn

  End Function

  ''' <summary>
  ''' Succeeds only when the patch file loads, has a non-empty Statistiche table and all listed
  ''' tables are walked without an exception. Rows that priImportRow rejects are skipped without
  ''' changing the result. Any exception is logged as critical and returns False, and earlier
  ''' per-row writes stay in place.
  ''' </summary>
  Public Overrides Function RunFix() As Boolean
    Dim boReturn As Boolean = False

    Try

      Dim strPatchDataFile As String = "UPD000047.zip"

      Dim PatchData As DataSet = proLoadDataSet(strPatchDataFile)

      If PatchData Is Nothing = False Then

        'File di importazione aperto correttamente
        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "File di importazione {0} aperto con successo", strPatchDataFile)

        If PatchData.Tables.Contains("Statistiche") Then

          Me.ItemCurrent = 0
          ' Expects two writes per Statistiche row, one for statistics and one for data, so 7
          ' Statistiche rows set ItemCount to 14.
          Me.ItemCount = PatchData.Tables("Statistiche").Rows.Count * 2

          If Me.ItemCount > 0 Then

            ' Every table of this single data set gathers rows for the whole run, and priImportRow
            ' finds Statistiche through the table's parent data set.
            Dim CEMDT As New Macchine.Datasets.cemfuDataSet

            ' Import order is fixed by this array. A table absent from the patch is skipped and
            ' logged with 0 records.
            Dim ArrayImportOrder() As String = {"FascicoloTecnico", "docFTVR", "docFTVRScheda", "docFTVRSchedaAR", "docFTVRSchedaARCampo"}

            For Each TableName As String In ArrayImportOrder

              Dim CountRowsImportedTable As Integer = 0

              If PatchData.Tables.Contains(TableName) Then

                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Importazione dalla tabella '{0}'", TableName)

                Dim TableEXT As DataTable = PatchData.Tables(TableName)
                Dim TableCEM As DataTable = CEMDT.Tables(TableName)

                For Each rowEXT As DataRow In TableEXT.Rows

                  ' A missing or malformed GUID throws here and aborts the run through the outer
                  ' Catch.
                  Dim ObjGuidEXT As New Guid(rowEXT.Item("GUID").ToString)

                  Dim CountRowsImported As Integer = 0

                  Using TASStatistiche As New Macchine.Datasets.cemfuDataSetTableAdapters.StatisticheTableAdapter

                    TASStatistiche.ClearBeforeFill = False
                    ' ClearBeforeFill False keeps statistics loaded for previous rows instead of
                    ' clearing the table on each fill.
                    TASStatistiche.FillByStatisticheGUID(CEMDT.Statistiche, ObjGuidEXT)

                    Select Case TableName

                      Case "FascicoloTecnico"

                        Using TASFascicoloTecnico As New Macchine.Datasets.cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter
                          TASFascicoloTecnico.ClearBeforeFill = False
                          ' Loading the existing database row lets Rows.Find in priImportRow match
                          ' it, so the row is updated rather than inserted again.
                          TASFascicoloTecnico.FillByGUID(CEMDT.FascicoloTecnico, ObjGuidEXT)

                          If priImportRow(rowEXT, TableCEM) = True Then
                            ' Statistiche is saved first. The sum of both Update results is the
                            ' number of rows this patch row wrote.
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

                  ' Rows that priImportRow refuses add 0, so ItemCurrent may finish below
                  ' ItemCount.
                  Me.ItemCurrent += CountRowsImported
                  CountRowsImportedTable += CountRowsImported

                Next

              End If

              BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Salvati {0} record sulla tabella '{1}'", CountRowsImportedTable, TableName)

            Next

            ' Set once the loop finishes, regardless of how many individual rows were saved.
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

    ' Copies one patch row into the in-memory table and adjusts its Statistiche row; nothing
    ' reaches the database until RunFix calls Update. Returns False for a Nothing argument or on
    ' any exception, such as a table without a primary key for Rows.Find.
    Dim boReturn As Boolean = False

    Try
      If rowEXT Is Nothing = False AndAlso tableCEM Is Nothing = False Then

        Dim ObjGuid As Guid = New Guid(rowEXT("GUID").ToString)
        Dim strCI As String = String.Empty
        Dim intColumnsUpdated As Integer = 0

        ' The label shown in the log is the CI value when present and not null, otherwise the GUID
        ' text.
        If rowEXT.Table.Columns.Contains("CI") = True AndAlso rowEXT.IsNull("CI") = False Then
          strCI = rowEXT("CI").ToString
        Else
          strCI = ObjGuid.ToString
        End If

        ' cerco la riga all'interno della tabella
        Dim rowCEM As DataRow = tableCEM.Rows.Find(ObjGuid)

        ' A new row stays detached while its values are filled and is attached only at the end.
        If rowCEM Is Nothing = True Then
          rowCEM = tableCEM.NewRow()
          BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Elemento '{0} {1}' non trovato! Lo importo sul database... ", tableCEM.TableName, strCI)
        Else
          BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Elemento '{0} {1}' trovato, aggiorno il database... ", tableCEM.TableName, strCI)
        End If

        ' procedo con l'update delle variabili
        For Each columnEXT As DataColumn In rowEXT.Table.Columns

          ' Only same-named columns are copied, and patch nulls become DBNull. With 9 patch
          ' columns of which 8 exist in the target, the log reads 8 fields of 9.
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
        ' This lookup sees only rows already filled into the data set, which RunFix does for this
        ' GUID just before the call.
        Dim StatRow As Macchine.Datasets.cemfuDataSet.StatisticheRow = dsCEM.Statistiche.FindByGUID(ObjGuid)

        ' New statistics start at 0 exports, 1 import and 1 modification. An existing row gains
        ' one import and one modification, so 5 modifications become 6.
        If StatRow Is Nothing Then
          StatRow = dsCEM.Statistiche.NewStatisticheRow
          StatRow.ContatoreEsportazioni = 0
          StatRow.ContatoreImportazioni = 1
          StatRow.ContatoreModifiche = 1
          StatRow.GUID = ObjGuid
          StatRow.Tabella = tableCEM.TableName
          StatRow.UtenteCreazioneCI = "CEM4191100"
          StatRow.UtenteModificaCI = "CEM4230600"
          StatRow.dtCreazione = Now
          StatRow.dtModifica = Now
          dsCEM.Statistiche.AddStatisticheRow(StatRow)
        Else
          StatRow.UtenteModificaCI = "CEM4230600"
          StatRow.ContatoreImportazioni = StatRow.ContatoreImportazioni + 1
          StatRow.ContatoreModifiche = StatRow.ContatoreModifiche + 1
          StatRow.dtModifica = Now
        End If

        ' aggiungo la riga se è una nuova riga
        If rowCEM.RowState = DataRowState.Detached Then
          ' Adding after the copy means the key and constraints are checked against the imported
          ' values; rows found earlier are already attached.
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

  ''' <summary>
  ''' Parameterless constructor with an empty body; the field keeps its declared initial value.
  ''' </summary>
  Public Sub New()
  End Sub
End Class
