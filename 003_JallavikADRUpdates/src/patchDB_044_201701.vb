' Adds two label rows, the 9A class label and the lithium battery mark, to the Etichetta table and
' stores their images from the project resources. RunFix loads both IDs into one dataset and
' creates each missing row with fixed text. It then calls priUPDEtichetta to write the full image
' and the preview image into the row found by its CI code, and finally saves the whole table in
' one batch. Rows that already exist keep their text and only get new images. The fix fails if
' either image step fails, if the batch writes nothing, or if an exception is raised.
Imports Jallavik.ADR.Datasets
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports System.Drawing
Imports System.Drawing.Imaging

''' <summary> Versione 2017.1 - ADR 2017: Nuova etichetta '9A - Classe 9A pile o batterie al litio' e 'simbolo pile-batterie litio' </summary>
<AutoFix(44, "Versione 2017.1 - ADR 2017: Nuova etichetta '9A - Classe 9A pile o batterie al litio' e 'simbolo pile-batterie litio'", False, "ADRFUL")>
Public Class patchDB_044_201701
    Inherits absPatchSQL

    ''' <summary>ID: 44; AN: 2369
    ''' ADR 2017
    ''' Aggiunta etichetta 9A - Classe 9A pile o batterie al litio
    ''' Aggiunto simbolo LBM - Simbolo pile-batterie litio</summary>
    Public Overrides ReadOnly Property DS As String
        Get
            Return CI & Environment.NewLine & _
                   "ID:  44; AN: 2369" & Environment.NewLine & _
                   "ADR 2017: Nuova etichetta '9A - Classe 9A pile o batterie al litio' e 'simbolo pile-batterie litio'"
        End Get
    End Property

    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 44
        End Get
    End Property

    Public Overrides ReadOnly Property CI As String
        Get
            Return "Versione 2017.1 - ADR 2017: Nuova etichetta '9A - Classe 9A pile o batterie al litio' e 'simbolo pile-batterie litio'"
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto As String
        Get
            Return "ADRFUL"
        End Get
    End Property

    Public Overrides Function RunFix() As Boolean
        Dim fResult As Boolean = True
        Try
            ItemCurrent = 0
            ItemCount = 2

            Dim dsADR As New adrfuDataSet
            Dim rowLBM As adrfuDataSet.EtichettaRow
            Dim row9A As adrfuDataSet.EtichettaRow
            'carichiamo le due etichette
            Using adpt As New adrfuDataSetTableAdapters.EtichettaTableAdapter
                adpt.FillByID(dsADR.Etichetta, 260)
                ' The second fill must not clear the table, otherwise the row loaded for ID 260
                ' would be dropped before the fill for ID 270.
                adpt.ClearBeforeFill = False
                adpt.FillByID(dsADR.Etichetta, 270)
            End Using

            '9A
            row9A = dsADR.Etichetta.FindByID(260)
            ' The row is created only when the database has none with this ID, so a rerun keeps
            ' the stored text and only refreshes the images.
            If row9A Is Nothing Then
                row9A = dsADR.Etichetta.NewEtichettaRow
                row9A.ID = 260
                row9A.CI = "9A"
                row9A.DS = "9A - Classe 9A pile o batterie al litio"
                row9A.Nome = "etichetta21.bmp"
                row9A.Description = "9A - Class 9A Lithium Batteries"
                dsADR.Etichetta.AddEtichettaRow(row9A)
            End If
            ' The images are matched by CI rather than by ID, so an existing row 260 whose CI is
            ' not 9A makes this step return False.
            If priUPDEtichetta(dsADR.Etichetta, "9A", My.Resources.patchDB044_etichetta21, My.Resources.patchDB044_PRW_etichetta21) Then
                ' ItemCurrent only tracks progress; the return value depends on fResult, not on
                ' ItemCurrent reaching ItemCount.
                ItemCurrent += 1
            Else
                fResult = False
            End If

            'LBM
            rowLBM = dsADR.Etichetta.FindByID(270)
            If rowLBM Is Nothing Then
                rowLBM = dsADR.Etichetta.NewEtichettaRow
                rowLBM.ID = 270
                rowLBM.CI = "LBM"
                rowLBM.DS = "Simbolo pile-batterie litio"
                rowLBM.Nome = "litio.bmp"
                rowLBM.Description = "Lithium Batteries mark'"
                dsADR.Etichetta.AddEtichettaRow(rowLBM)
            End If
            If priUPDEtichetta(dsADR.Etichetta, "LBM", My.Resources.patchDB044_litio, My.Resources.patchDB044_PRW_litio) Then
                ItemCurrent += 1
            Else
                fResult = False
            End If

            Using adpt As New adrfuDataSetTableAdapters.EtichettaTableAdapter
                ' A single batch update writes the inserts and image changes for both rows.
                ' The result is True when at least one row was written and both label steps succeeded.
                fResult = (adpt.Update(dsADR.Etichetta) > 0) AndAlso fResult
            End Using

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
            fResult = False
        End Try

        Return fResult
    End Function

    Default Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1 : Return 9
                Case 2 : Return 1
                Case Else : Return 0
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns True only when a row with the given CI is found; the first match gets the image as
    ''' BMP bytes in Immagine and the preview as PNG bytes in ImmaginePRW. The null checks throw
    ''' inside the Try, so a missing argument is logged as critical and returns False instead of
    ''' reaching the caller.
    ''' </summary>
    Private Function priUPDEtichetta(table As adrfuDataSet.EtichettaDataTable, sCI As String, img As Drawing.Image, prw As Drawing.Image) As Boolean
        Dim bResult As Boolean = False
        Try

            If table Is Nothing Then Throw New NullReferenceException("Il parametro 'table' non puo' essere null")
            If img Is Nothing Then Throw New NullReferenceException("Il parametro 'img' non puo' essere null")
            If prw Is Nothing Then Throw New NullReferenceException("Il parametro 'prw' non puo' essere null")

            Dim manBLOB As New clBLOBMan

            For Each Row As adrfuDataSet.EtichettaRow In table
                If Row.CI = sCI Then
                    Row.Immagine = manBLOB.ConvertToByte(img, ImageFormat.Bmp)
                    Row.ImmaginePRW = manBLOB.ConvertToByte(prw, ImageFormat.Png)
                    bResult = True
                    Exit For
                End If
            Next
        Catch ex As Exception
            bResult = False
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
        End Try


        Return bResult
    End Function

End Class
