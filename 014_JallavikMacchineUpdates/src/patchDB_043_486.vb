#Region " Imports "

Option Explicit On
Option Infer Off
Option Strict On

Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Common.AutoFixer
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.Core
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports Jallavik.Framework.Data.Sql.Core
Imports Jallavik.Macchine.Datasets
Imports System.IO

#End Region

#Region " patchDB_043_486 "

''' <summary>
''' Fix per il database.
''' </summary>
''' <remarks>
''' </remarks>
<AutoFixAttribute(43, "Versione 4.8.6 - Nuovi schemi", False, "CEMR02", "4.7.4")> _
Public Class patchDB_043_486
  Inherits absPatchSQL

#Region " Properties "

  ''' <summary>
  ''' Descrizione dell'AutoFix.
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks>
  ''' </remarks>
  Public Overrides ReadOnly Property CI() As String
    Get
      Return "Nuovi schemi"
    End Get
  End Property

  ''' <summary>
  ''' Descrizione estesa dell'AutoFix.
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks>
  ''' </remarks>
  Public Overrides ReadOnly Property DS() As String
    Get
      Dim stbDescription As String = String.Concat(Me.CI, System.Environment.NewLine, _
                                                   "ID: 43; AN: 2607; AN: 2462", System.Environment.NewLine, _
                                                   "- Nuovo schema per pericoli 'Metodo EN ISO 12100 | Standard'", System.Environment.NewLine, _
                                                   "- Nuova valutazione per requisiti (documento AR1)")
      Return stbDescription
    End Get
  End Property

  ''' <summary>
  ''' Restituisce l'ID dell'AutoFix.
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks>
  ''' </remarks>
  Public Overrides ReadOnly Property ID() As Integer
    Get
      Return 43
    End Get
  End Property

  ''' <summary>
  ''' Prodotto di riferimento.
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks>
  ''' Questo valore viene utilizzato per raggruppare i fix per prodotto.
  ''' E' consigliabile utilizzare costanti definite su una classe globale condivisa 
  ''' dalle varie dll Jallavik, in modo da mantenere un'univocità nei nomi utilizzati.
  ''' Ad esempio: Jallavik.Framework.App.BaseApp.cnsPrdModuloBase, oppure 
  ''' Jallavik.DiD.Data.dtmdiddsDziDoc.cnsPrdModuloBase
  ''' </remarks>
  Public Overrides ReadOnly Property Prodotto() As String
    Get
      Return "CEMR02"
    End Get
  End Property

  ''' <summary>
  ''' Indicizzatore che permette di recuperare le versioni 
  ''' necessarie per l'applicazione del fix.
  ''' </summary>
  ''' <param name="byIndice"></param>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks>
  ''' L'indice 0 indica la versione MINIMA richiesta, mentre le versioni
  ''' superiori possono essere utilizzate per altri scopi: ad esempio l'indice
  ''' 1 può indicare la versione MASSIMA, oltre la quale il fix viene ignorato.
  ''' </remarks>
  Default Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
    Get
      Select Case byIndice
        Case 1
          Return 4 ' Master 04.00.00
        Case 2
          Return 8 ' Master 04.08.00
        Case Else
          Return 6
      End Select
    End Get
  End Property

#End Region

#Region " Methods "

  ''' <summary>
  ''' Esegue il fix.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks>
  ''' </remarks>
  Public Overrides Function RunFix() As Boolean
    Dim blnAns As Boolean = False
    Try
      ' Nome file 
      Const stpFATTORE As String = "UPD000043.zip"

      ' Aprire lo zip
      Dim result As DataSet = proLoadDataSet(stpFATTORE)

      ' Controllo contenuto
      If (result Is Nothing) Then
        Exit Try
      End If

      ' Ora controllo il file
      BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "File di importazione {0} aperto con successo", stpFATTORE)
      ' Controllo tabella presente
      If Not result.Tables.Contains("Statistiche") Then
        ' The Statistiche table must be present in the file even though its rows are not
        ' imported directly. Without it nothing is imported and the fix returns False.
        Exit Try
      End If
      ' Progress bar
      ItemCurrent = 0
      ' Each imported item should write one statistics row and one data row, so the progress
      ' total is twice the statistics rows in the file; 40 statistics rows give 80.
      ItemCount = (result.Tables("Statistiche").Rows.Count * 2)
      If (ItemCount <= 0) Then
        Exit Try
      End If

      ' Ciclo le tabelle
      Dim dstCEM As New cemfuDataSet
      ' Tables are imported in this fixed sequence into one shared dataset. A name missing from
      ' the file is skipped but still logged with 0 saved records.
      Dim strTabelle() As String = {"FascicoloTecnico", "docFTVR", "docFTVRScheda", "docFTVRSchedaAR", "docFTVRSchedaARCampo"}
      For Each TAB As String In strTabelle
        ' Salvataggio
        Dim intSal As Integer = 0
        If result.Tables.Contains(TAB) Then
          BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Importazione dalla tabella '{0}'", TAB)
          Dim tblEXT As DataTable = result.Tables(TAB)
          Dim tblCEM As DataTable = dstCEM.Tables(TAB)
          ' Ciclo le righe
          For Each RowEXT As DataRow In tblEXT.Rows
            ' Cerco la riga nella statistica
            Dim guidITM As Guid = New Guid(RowEXT("GUID").ToString)
            Dim intMod As Integer = 0
            Using cemTAST As New cemfuDataSetTableAdapters.StatisticheTableAdapter
              cemTAST.ClearBeforeFill = False
              ' Statistics rows pile up across iterations because the table is never cleared, so
              ' priImportRow can find the existing statistics row for this GUID in the shared
              ' dataset.
              cemTAST.FillByStatisticheGUID(dstCEM.Statistiche, guidITM)
              Select Case TAB
                Case "FascicoloTecnico"
                  Using cemTAFT As New cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter
                    cemTAFT.ClearBeforeFill = False
                    cemTAFT.FillByGUID(dstCEM.FascicoloTecnico, guidITM)
                    ' Importo
                    If priImportRow(RowEXT, tblCEM) Then
                      ' Salvo
                      intMod = cemTAST.Update(dstCEM.Statistiche)
                      intMod += cemTAFT.Update(DirectCast(tblCEM, cemfuDataSet.FascicoloTecnicoDataTable))
                    End If
                  End Using
                Case "docFTVR"
                  Using cemTADF As New cemfuDataSetTableAdapters.docFTVRTableAdapter
                    cemTADF.ClearBeforeFill = False
                    cemTADF.FillByItem(dstCEM.docFTVR, guidITM)
                    ' Importo
                    If priImportRow(RowEXT, tblCEM) Then
                      ' Salvo
                      intMod = cemTAST.Update(dstCEM.Statistiche)
                      intMod += cemTADF.Update(DirectCast(tblCEM, cemfuDataSet.docFTVRDataTable))
                    End If
                  End Using
                Case "docFTVRScheda"
                  Using cemTADS As New cemfuDataSetTableAdapters.docFTVRSchedaTableAdapter
                    cemTADS.ClearBeforeFill = False
                    cemTADS.FillByItem(dstCEM.docFTVRScheda, guidITM)
                    ' Importo
                    If priImportRow(RowEXT, tblCEM) Then
                      ' Salvo
                      intMod = cemTAST.Update(dstCEM.Statistiche)
                      intMod += cemTADS.Update(DirectCast(tblCEM, cemfuDataSet.docFTVRSchedaDataTable))
                    End If
                  End Using
                Case "docFTVRSchedaAR"
                  Using cemTARC As New cemfuDataSetTableAdapters.docFTVRSchedaARTableAdapter
                    cemTARC.ClearBeforeFill = False
                    cemTARC.FillByItem(dstCEM.docFTVRSchedaAR, guidITM)
                    ' Importo
                    If priImportRow(RowEXT, tblCEM) Then
                      ' Salvo
                      intMod = cemTAST.Update(dstCEM.Statistiche)
                      intMod += cemTARC.Update(DirectCast(tblCEM, cemfuDataSet.docFTVRSchedaARDataTable))
                    End If
                  End Using
                Case "docFTVRSchedaARCampo"
                  Using cemTADS As New cemfuDataSetTableAdapters.docFTVRSchedaARCampoTableAdapter
                    cemTADS.ClearBeforeFill = False
                    cemTADS.FillByItem(dstCEM.docFTVRSchedaARCampo, guidITM)
                    ' Importo
                    If priImportRow(RowEXT, tblCEM) Then
                      ' Salvo
                      intMod = cemTAST.Update(dstCEM.Statistiche)
                      intMod += cemTADS.Update(DirectCast(tblCEM, cemfuDataSet.docFTVRSchedaARCampoDataTable))
                    End If
                  End Using
              End Select
            End Using
            ' intMod stays 0 when priImportRow fails, so a failed row leaves progress and the
            ' saved count unchanged and the loop goes on with the next row.
            ItemCurrent += intMod
            intSal += intMod
          Next
        End If
        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Salvati {0} record sulla tabella '{1}'", CStr(intSal), TAB)
      Next
      ' Success means the loop finished without an exception, not that any record was saved.
      blnAns = True
    Catch ex As Exception
      BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
    End Try
    Return blnAns
  End Function

  ''' <summary>
  ''' Importa un elemento dall'esterno, in base alla chiave.
  ''' </summary>
  ''' <param name="rowEXT"></param>
  ''' <param name="tableCEM"></param>
  ''' <returns></returns>
  ''' <remarks>
  ''' </remarks>
  Private Function priImportRow(ByRef rowEXT As DataRow, _
                                ByRef tableCEM As DataTable) As Boolean
    Dim blnAns As Boolean = False
    Try
      If (rowEXT IsNot Nothing _
      AndAlso tableCEM IsNot Nothing) Then
        ' Cerco di recuperare l'elemento dal database
        Dim guidITM As Guid = New Guid(rowEXT("GUID").ToString)
        Dim strCI_ As String = String.Empty
        Dim intMod As Integer = 0

        ' * Cerco il CI
        If (rowEXT.Table.Columns.Contains("CI") _
        AndAlso Not rowEXT.IsNull("CI")) Then
          strCI_ = rowEXT("CI").ToString
        Else
          ' The CI is used only in log messages; without one, the GUID text takes its place.
          strCI_ = guidITM.ToString
        End If

        ' * Cerco la versione destinazione
        Dim rowCEM As DataRow = tableCEM.Rows.Find(guidITM)
        If rowCEM Is Nothing Then
          ' A new row stays detached until all columns and statistics are set, so a failure in
          ' between leaves no partial row in the table.
          rowCEM = tableCEM.NewRow
          BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Elemento '{0} {1}' non trovato! Lo importo sul database... ", tableCEM.TableName, strCI_)
        Else
          BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Elemento '{0} {1}' trovato, aggiorno il database... ", tableCEM.TableName, strCI_)
        End If

        ' * Copio accoppiando le colonne delle tabelle
        For Each COL As DataColumn In rowEXT.Table.Columns
          ' Only columns with the same name in both tables are copied; extra columns in the file
          ' are ignored and not counted. With 8 file columns and 2 unmatched, the log reads 6 of
          ' 8.
          If Not tableCEM.Columns.Contains(COL.ColumnName) Then
            Continue For
          ElseIf Not rowEXT.IsNull(COL) Then
            rowCEM(COL.ColumnName) = rowEXT(COL)
          Else
            ' A null in the file is written as DBNull, so an import can clear a value in the
            ' database.
            rowCEM(COL.ColumnName) = DBNull.Value
          End If
          intMod += 1
        Next

        ' * Statistiche: aggiorno
        Dim dstCEM As cemfuDataSet = DirectCast(tableCEM.DataSet, cemfuDataSet)
        Dim rowSTA As cemfuDataSet.StatisticheRow = dstCEM.Statistiche.FindByGUID(guidITM)
        If rowSTA Is Nothing Then
          ' ... non trovato
          rowSTA = dstCEM.Statistiche.NewStatisticheRow
          ' A new statistics row starts as imported once and modified once, and never exported.
          rowSTA.ContatoreEsportazioni = 0
          rowSTA.ContatoreImportazioni = 1
          rowSTA.ContatoreModifiche = 1
          rowSTA.GUID = guidITM
          rowSTA.Tabella = tableCEM.TableName
          rowSTA.UtenteCreazioneCI = "CEM486"
          rowSTA.UtenteModificaCI = "CEM486"
          rowSTA.dtCreazione = DateAndTime.Now
          rowSTA.dtModifica = DateAndTime.Now
          dstCEM.Statistiche.AddStatisticheRow(rowSTA)
        Else
          ' ... trovato
          rowSTA.UtenteModificaCI = "CEM486"
          ' Counters on an existing statistics row grow by one per import, for example 3 becomes
          ' 4.
          rowSTA.ContatoreImportazioni += 1
          rowSTA.ContatoreModifiche += 1
          rowSTA.dtModifica = DateAndTime.Now
        End If

        ' * Aggiungo
        If (rowCEM.RowState = DataRowState.Detached) Then
          tableCEM.Rows.Add(rowCEM)
        End If

        ' * Fine!
        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, " ... importati {0} campi su {1}", CStr(intMod), CStr(rowEXT.Table.Columns.Count))
        blnAns = True
      End If
    Catch ex As Exception
      BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
      ' Errors are logged and reported as False, so the caller saves nothing for this row and
      ' continues with the next.
      blnAns = False
    End Try
    Return blnAns
  End Function

#End Region

End Class

#End Region
