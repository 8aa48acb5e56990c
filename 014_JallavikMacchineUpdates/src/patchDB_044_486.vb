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

#Region " patchDB_044_486 "

''' <summary>
''' Fix per il database.
''' </summary>
''' <remarks>
''' </remarks>
<AutoFixAttribute(44, "Versione 4.8.6 - Aggiornamento riferimenti normativi Direttiva Macchine", False, "CEMR02", "4.7.4")> _
Public Class patchDB_044_486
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
      Return "Aggiornamento riferimenti normativi Direttiva Macchine"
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
                                                   "ID: 44; AN: 2546", System.Environment.NewLine, _
                                                   "- Aggiornamento riferimenti normativi Direttiva Macchine")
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
      Return 44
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
      ' Index 1 gives 4, index 2 gives 8 and any other index, index 0 included, gives 6, which
      ' reads as 4.8.6, the version in the attribute title.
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
      Const stpFATTORE As String = "UPD000044.zip"
      Const strTABELLA As String = "Requisito"

      ' Preambolo
      Dim result As DataSet = proLoadDataSet(stpFATTORE)

      ' Controllo contenuto
      If (result Is Nothing) Then
        Exit Try
      End If

      ' Ora controllo il file
      BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "File di importazione '{0}' aperto con successo", stpFATTORE)
      ' Controllo tabella presente
      If Not result.Tables.Contains(strTABELLA) Then
        Exit Try
      End If

      ' Salvataggio dei nuovi valori
      Dim tblSource As DataTable = result.Tables(strTABELLA)
      ItemCurrent = 0
      ItemCount = tblSource.Rows.Count
      If (ItemCount <= 0) Then
        Exit Try
      End If

      Dim cemDstRe As New cemfuDataSet
      Dim intSal As Integer = 0
      BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Importazione dalla tabella '{0}'", strTABELLA)
      Dim tblCem As cemfuDataSet.RequisitoDataTable = DirectCast(cemDstRe.Tables(strTABELLA), cemfuDataSet.RequisitoDataTable)
      Using cemTARe As New cemfuDataSetTableAdapters.RequisitoTableAdapter
        ' Fills add to the same table instead of clearing it, so after each fill the row for the
        ' current GUID can be found even with rows from earlier iterations still present.
        cemTARe.ClearBeforeFill = False
        For Each RowEXT As DataRow In tblSource.Rows
          ' A missing or malformed GUID throws here and the catch ends the whole import with
          ' False. Rows updated earlier stay saved, because each one is written on its own.
          Dim guidREQ As Guid = New Guid(RowEXT("GUID").ToString)
          ' CI and Titolo are read only for the log messages and are never written to the
          ' database.
          Dim strCI_ As String = If(RowEXT.IsNull("CI"), String.Empty, RowEXT("CI").ToString.Trim)
          Dim strTitolo As String = If(RowEXT.IsNull("Titolo"), String.Empty, RowEXT("Titolo").ToString.Trim)
          ' Controllo prima che non esistano già
          cemTARe.FillByRequisitoGUID(tblCem, guidREQ)
          Dim RowCEM As cemfuDataSet.RequisitoRow = tblCem.FindByGUID(guidREQ)
          If (RowCEM IsNot Nothing) Then
            ' Aggiorno
            Dim strNormeRiferimento As String = If(RowEXT.IsNull("NormeRiferimento"), String.Empty, RowEXT("NormeRiferimento").ToString.Trim)
            Dim strNormeA As String = If(RowEXT.IsNull("NormeA"), String.Empty, RowEXT("NormeA").ToString.Trim)
            Dim strNormeCENELEC As String = If(RowEXT.IsNull("NormeCENELEC"), String.Empty, RowEXT("NormeCENELEC").ToString.Trim)
            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Requisito '{0} - {1}' (GUID: '{2}') trovato, aggiorno il database... ", strCI_, strTitolo, guidREQ.ToString)
            ' Campi
            If Not String.IsNullOrEmpty(strNormeRiferimento) Then
              RowCEM.NormeRiferimento = strNormeRiferimento
            Else
              RowCEM.SetNormeRiferimentoNull()
            End If
            If Not String.IsNullOrEmpty(strNormeA) Then
              RowCEM.NormeA = strNormeA
            Else
              RowCEM.SetNormeANull()
            End If
            If Not String.IsNullOrEmpty(strNormeCENELEC) Then
              RowCEM.NormeCENELEC = strNormeCENELEC
            Else
              RowCEM.SetNormeCENELECNull()
            End If
            ' Salvo
            If (cemTARe.Update(DirectCast(RowCEM, DataRow)) > 0) Then
              ItemCurrent += 1
              intSal += 1
            End If
          Else
            ' Requirements missing from the database are logged and skipped. This fix only
            ' updates and never inserts.
            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Requisito '{0} - {1}' (GUID: '{2}') non trovato! ", strCI_, strTitolo, guidREQ.ToString)
          End If
        Next
      End Using
      BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Salvati {0}/{1} record sulla tabella '{2}'", CStr(intSal), CStr(ItemCount), strTABELLA)
      ' True only if at least one requirement was saved; a missing file, a missing table, an
      ' empty table or no matches all give False. For example, 3 of 5 rows found logs "Salvati
      ' 3/5" and returns True.
      blnAns = (intSal > 0)
    Catch ex As Exception
      BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
    End Try
    Return blnAns
  End Function

#End Region

End Class

#End Region
