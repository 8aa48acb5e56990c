' RunFix finds a stored row for each XML row, by ID or by CALVIVAN code. It copies every non-ID
' column that the typed table also has, counting only real changes. The same table adapter then
' updates modified rows and inserts unmatched ones, while rows needing no change count as done
' without a database call. Progress runs over the XML rows. The patch succeeds only when every XML
' row ends up saved or already current; any exception is logged as critical and yields False.
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core

''' <summary>
''' Patch 40 reads CALVIVAN rows from an XML file in the Update folder beside the executable. Each row
''' is either merged into the matching stored row or inserted as a new one.
''' </summary>
<AutoFix(40, "Versione 2015.4 -  Aggiornamento rifiuti CALVIVAN - ADR 2015", False, "ADRFUL")>
Public Class patchDB_040_201504
  Inherits absPatchSQL

  ''' <summary>
  ''' Holds the bare file name, which RunFix replaces with the full path before reading.
  ''' </summary>
  Private sNomeFile As String = "CALVIVAN-ENIT-rev02.xml"

  Overrides ReadOnly Property CI As String
    Get
      Return "Versione 2015.4 -  Aggiornamento rifiuti CALVIVAN - ADR 2015"
    End Get
  End Property

  Overrides ReadOnly Property DS As String
    Get
      Return CI & Environment.NewLine & _
        "ID:  40; AN: 2093" & Environment.NewLine & _
        "Aggiunti 3 nuovi rifiuti CALVIVAN" & Environment.NewLine & _
        "Modificati e corretti 311 rifiuti CALVIVAN"
    End Get
  End Property

  Overrides ReadOnly Property ID As Integer
    Get
      Return 40
    End Get
  End Property

  Overrides ReadOnly Property Prodotto As String
    Get
      Return "ADRFUL"
    End Get
  End Property

  Overrides Function RunFix() As Boolean
    Dim bReturn As Boolean = False

    Try
      Dim dsFile As New DataSet
      Dim iRowsOK As Integer = 0

      ' The path is built from the executable's folder plus an Update subfolder. ReadXml throws if
      ' the file cannot be read, and the Catch then logs the error and fails the patch.
      sNomeFile = My.Application.Info.DirectoryPath & "\Update\" & sNomeFile
      dsFile.ReadXml(sNomeFile)

      ' The file must contain a table named CALVIVAN with at least one row. Otherwise nothing is
      ' touched, iRowsOK stays at 0 and the result is False.
      If dsFile.Tables.Contains("CALVIVAN") AndAlso dsFile.Tables("CALVIVAN").Rows.Count > 0 Then

        Dim dtCALVIVAN As DataTable = dsFile.Tables("CALVIVAN")

        ' ItemCount is the number of XML rows, and it is also the target that iRowsOK must reach
        ' for success.
        ItemCount = dtCALVIVAN.Rows.Count

        Dim dsPatch As New Datasets.adrfuDataSet
        Using ta As New Datasets.adrfuDataSetTableAdapters.CALVIVANTableAdapter

          ' Matching rule: a positive ID matches by primary key. Otherwise the row matches by
          ' CALVIVAN code, and the highest ID wins when several stored rows share the code.
          For Each rowCALVIVAN As DataRow In dtCALVIVAN.Rows
            Dim rowCALVIVANPatch As Datasets.adrfuDataSet.CALVIVANRow = Nothing
            ' The XML ID must convert to Integer. A missing or non-numeric value throws and aborts
            ' the whole patch through the Catch.
            Dim iID As Integer = CType(rowCALVIVAN("ID"), Integer)
            Dim sCALVIVAN As String = rowCALVIVAN("CALVIVAN").ToString
            Dim iRowsChanged As Integer = 0

            If iID > 0 Then
              ' Generated table adapters clear the table before each fill by default, so
              ' dsPatch.CALVIVAN holds only the rows for the current XML entry.
              ta.FillByID(dsPatch.CALVIVAN, iID)
              rowCALVIVANPatch = dsPatch.CALVIVAN.FindByID(iID)

            Else
              ta.FillByCALVIVAN(dsPatch.CALVIVAN, sCALVIVAN)

              ' Single quotes in the code are doubled so the Select filter stays a valid string
              ' literal. Example: stored IDs 12 and 47 sharing one code select row 47.
              Dim rowsFound() As Datasets.adrfuDataSet.CALVIVANRow = _
                CType(dsPatch.CALVIVAN.Select(" CALVIVAN = '" & sCALVIVAN.Replace("'", "''") & "'", " ID DESC "), Datasets.adrfuDataSet.CALVIVANRow())

              If (Not rowsFound Is Nothing) AndAlso (rowsFound.Length > 0) Then
                rowCALVIVANPatch = rowsFound(0)
              End If

            End If

            ' With no match, a new Detached row is used. The loop below skips the ID column, so
            ' the new row's ID is not taken from the XML.
            If rowCALVIVANPatch Is Nothing Then rowCALVIVANPatch = dsPatch.CALVIVAN.NewCALVIVANRow

            For Each colCALVIVAN As DataColumn In dtCALVIVAN.Columns
              If colCALVIVAN.ColumnName.ToUpperInvariant <> "ID" Then
                ' XML columns that the typed CALVIVAN table lacks are ignored.
                If dsPatch.CALVIVAN.Columns.Contains(colCALVIVAN.ColumnName) Then
                  ' For a new row, every non-null value is copied and counted. Nulls are set
                  ' without being counted, so iRowsChanged reports the filled columns.
                  If rowCALVIVANPatch.RowState = DataRowState.Detached Then
                    If rowCALVIVAN.IsNull(colCALVIVAN) Then
                      rowCALVIVANPatch(colCALVIVAN.ColumnName) = Convert.DBNull
                    Else
                      rowCALVIVANPatch(colCALVIVAN.ColumnName) = rowCALVIVAN(colCALVIVAN)
                      iRowsChanged += 1
                    End If

                  Else
                    ' For a stored row, a column is written only when its value differs, so
                    ' identical data leaves the row Unchanged and it is not saved.
                    If rowCALVIVAN.IsNull(colCALVIVAN) Then
                      If Not rowCALVIVANPatch.IsNull(colCALVIVAN.ColumnName) Then
                        rowCALVIVANPatch(colCALVIVAN.ColumnName) = Convert.DBNull
                        iRowsChanged += 1
                      End If

                    Else
                      If rowCALVIVANPatch.IsNull(colCALVIVAN.ColumnName) OrElse _
                         (rowCALVIVANPatch(colCALVIVAN.ColumnName) <> rowCALVIVAN(colCALVIVAN)) Then
                        rowCALVIVANPatch(colCALVIVAN.ColumnName) = rowCALVIVAN(colCALVIVAN)
                        iRowsChanged += 1
                      End If

                    End If

                  End If

                End If

              End If

            Next

            ' Modified means at least one column changed. A failed update logs a warning and the
            ' row is not counted, which makes the whole patch return False.
            If rowCALVIVANPatch.RowState = DataRowState.Modified Then
              If ta.Update(rowCALVIVANPatch) <= 0 Then
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix",
                                                              Log.enGlobalLoggerSeverity.Warning,
                                                              "Impossibile salvare la modifica per il CALVIVAN '{0}' (ID: {1})",
                                                              sCALVIVAN, iID.ToString)

              Else
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix",
                                                              Log.enGlobalLoggerSeverity.Info,
                                                              "{0}) Effettuate {1} modifiche per il CALVIVAN '{2}' (ID: {3})",
                                                              ItemCurrent.ToString, iRowsChanged.ToString, sCALVIVAN, iID.ToString)
                iRowsOK += 1
              End If

            ElseIf rowCALVIVANPatch.RowState = DataRowState.Detached Then
              dsPatch.CALVIVAN.AddCALVIVANRow(rowCALVIVANPatch)
              If ta.Update(rowCALVIVANPatch) <= 0 Then
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix",
                                                              Log.enGlobalLoggerSeverity.Warning,
                                                              "Impossibile salvare il nuovo CALVIVAN '{0}'",
                                                              sCALVIVAN)

              Else
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix",
                                                              Log.enGlobalLoggerSeverity.Info,
                                                              "{0}) Effettuate {1} modifiche per il nuovo CALVIVAN '{2}'",
                                                              ItemCurrent.ToString, iRowsChanged.ToString, sCALVIVAN)
                iRowsOK += 1
              End If

            Else
              iRowsOK += 1
            End If

            ' The counter advances for each XML row, saved or not, so the index shown in the log
            ' starts at 0.
            ItemCurrent += 1
          Next
        End Using

      Else
        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix",
                                                      Log.enGlobalLoggerSeverity.Critical,
                                                      "Impossibile caricare il file {0}",
                                                      sNomeFile)
      End If

      ' Example: 10 XML rows with 9 saved gives False; all 10 saved gives True.
      bReturn = (iRowsOK > 0) AndAlso (iRowsOK = ItemCount)
      BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix",
                                                    Log.enGlobalLoggerSeverity.Info,
                                                    "Salvati {0} CALVIVAN su {1} totali previsti",
                                                    iRowsOK, ItemCount)

    Catch ex As Exception
      BaseApp.Current.GlobalLogger.Append("Autofix",
                                          Log.enGlobalLoggerSeverity.Critical,
                                          ex)
      bReturn = False
    End Try

    Return bReturn
  End Function

  ''' <summary>
  ''' Index 1 yields 8, index 2 yields 4 and any other index yields 0.
  ''' </summary>
  Default Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
    Get
      Select Case byIndice
        Case 1 : Return 8
        Case 2 : Return 4
        Case Else : Return 0
      End Select
    End Get
  End Property

End Class
