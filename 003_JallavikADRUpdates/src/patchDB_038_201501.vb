' Adds, or refreshes, the exempted-quantities label in the Etichetta table: the row with ID 230
' and code EQ, holding a BMP image and a PNG preview taken from the resources. RunFix loads that
' ID into a fresh typed dataset and builds a new row only when none is stored. It then passes the
' whole table to priUPDEtichetta, which finds the row by its code and fills both image columns.
' The table is saved only when that step succeeded, and any exception is logged as critical and
' turns the result to False.
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core

<AutoFix(38, "Versione 2015.1 - Nuova etichetta ADR 2015 - Quantità Esenti", False, "ADRFUL")>
Public Class patchDB_038_201501
  Inherits absPatchSQL

  Overrides ReadOnly Property CI As String
    Get
      Return "Versione 2015.1 - Nuova etichetta ADR 2015 - Quantità Esenti"
    End Get
  End Property

  Overrides ReadOnly Property DS As String
    Get
      Return CI & Environment.NewLine & _
        "ID:  38; AN: 1824" & Environment.NewLine & _
        "Nuova Etichetta ADR 2015 - Quantità esenti"
    End Get
  End Property

  Overrides ReadOnly Property ID As Integer
    Get
      Return 38
    End Get
  End Property

  Overrides ReadOnly Property Prodotto As String
    Get
      Return "ADRFUL"
    End Get
  End Property

  Overrides Function RunFix() As Boolean
    Dim bReturn As Boolean = True

    Try
      ' Progress runs from 0 to an ItemCount of 1, and it reaches 1 only when the images were set.
      Me.ItemCurrent = 0
      Me.ItemCount = 1

      Dim dsPatch As New Datasets.adrfuDataSet
      Dim rowEtichetta As Datasets.adrfuDataSet.EtichettaRow

      ' Aggiunta nuova etichetta ADR 2015 - Quantità Esenti
      Using ta As New Datasets.adrfuDataSetTableAdapters.EtichettaTableAdapter
        ' Only ID 230 is requested, so the table holds at most that one row before the lookup.
        ta.FillByID(dsPatch.Etichetta, 230)
      End Using

      rowEtichetta = dsPatch.Etichetta.FindByID(230)
      If rowEtichetta Is Nothing Then
        rowEtichetta = dsPatch.Etichetta.NewEtichettaRow
        rowEtichetta.ID = 230
        rowEtichetta.CI = "EQ"
        rowEtichetta.DS = "Quantità esenti"
        rowEtichetta.Nome = "EQ.bmp"
        rowEtichetta.Description = "Exempted quantities"
        dsPatch.Etichetta.AddEtichettaRow(rowEtichetta)
      End If

      ' The match is by code EQ, not by ID. If the stored row 230 carries another code, no row
      ' matches, the images stay unset and the patch returns False.
      If priUPDEtichetta(dsPatch.Etichetta, "EQ",
                         My.Resources.patchDB038_Eti_EQ,
                         My.Resources.patchDB038_PRW_Eti_EQ) Then
        Me.ItemCurrent += 1
      Else
        bReturn = False
      End If

      ' Salvataggio delle modifiche
      Using ta1 As New Datasets.adrfuDataSetTableAdapters.EtichettaTableAdapter
        ' The save runs only when the images were set; the step is true only when at least one
        ' label row is written.
        bReturn = bReturn AndAlso ta1.Update(dsPatch.Etichetta) > 0
      End Using

    Catch ex As Exception
      BaseApp.Current.GlobalLogger.Append("Autofix",
                                          Log.enGlobalLoggerSeverity.Critical,
                                          ex)
      bReturn = False
    End Try

    Return bReturn
  End Function

  ''' <summary>
  ''' Index 1 yields 8, index 2 yields 1 and any other index yields 0.
  ''' </summary>
  Default Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
    Get
      Select Case byIndice
        Case 1 : Return 8
        Case 2 : Return 1
        Case Else : Return 0
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Scans the given table for the first row whose CI equals sCI and writes img as BMP bytes and
  ''' prw as PNG bytes into it. Returns True only when a row matched. A null argument throws inside
  ''' the Try and is logged, so the caller gets False rather than an exception.
  ''' </summary>
  Private Function priUPDEtichetta(table As Datasets.adrfuDataSet.EtichettaDataTable,
                              sCI As String,
                              img As Image,
                              prw As Image) As Boolean
    Dim bReturn As Boolean = False

    Try
      If table Is Nothing Then Throw New NullReferenceException("Il parametro 'table' non puo' essere null")
      If img Is Nothing Then Throw New NullReferenceException("Il parametro 'img' non puo' essere null")
      If prw Is Nothing Then Throw New NullReferenceException("Il parametro 'prw' non puo' essere null")

      Dim objBM As New Framework.Core.clBLOBMan

      For Each rowEtichetta As Datasets.adrfuDataSet.EtichettaRow In table
        If rowEtichetta.CI = sCI Then
          rowEtichetta.Immagine = objBM.ConvertToByte(img, Drawing.Imaging.ImageFormat.Bmp)
          rowEtichetta.ImmaginePRW = objBM.ConvertToByte(prw, Drawing.Imaging.ImageFormat.Png)
          bReturn = True
          Exit For
        End If
      Next

    Catch ex As Exception
      bReturn = False
      BaseApp.Current.GlobalLogger.Append("Autofix",
                                          Log.enGlobalLoggerSeverity.Critical,
                                          ex)
    End Try

    Return bReturn
  End Function

End Class
