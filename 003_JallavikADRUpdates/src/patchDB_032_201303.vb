' Loads the whole Etichetta table and fills Description with English text for 30 label IDs. It
' adds the AXF label with ID 220 when that label is missing. It then stores the AXF bitmap and
' preview images, taken from the project resources, into the AXF row. All changes stay in memory
' until one final Update writes them together. Progress runs over 31 steps, one for each label ID
' plus one for the images. Only a failed image step or a failed save makes the result False;
' missing label IDs are only logged.
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.Core

Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log

Imports Jallavik.ADR.Datasets

Imports System.Drawing

Imports System.Data.SqlClient

<AutoFix(32, "Versione 2013.3 - Nuova Etichetta ADR 2013 - Asfissiante; valorizzazione colonna 'Description'", False, "ADRFUL")>
Public Class patchDB_032_201303
    Inherits absPatchSQL


    Public Overrides ReadOnly Property CI As String
        Get
            Return "Versione 2013.3 - Nuova Etichetta ADR 2013 - Asfissiante; valorizzazione colonna 'Description'"
        End Get
    End Property

    Public Overrides ReadOnly Property DS As String
        Get
            Return CI & Environment.NewLine & "ID:  32; AN: 1404;1451" & Environment.NewLine & "Nuova Etichetta ADR 2013 - Asfissiante" & Environment.NewLine & "Valorizzazione colonna 'Description'"
        End Get
    End Property

    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 32
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto As String
        Get
            Return "ADRFUL"
        End Get
    End Property

    Public Overrides Function RunFix() As Boolean
        Dim boRes As Boolean = True

        ' The capacity of 5 is only a starting size, and the dictionary grows as the entries are
        ' added. Add throws on a repeated key, which is caught and returns False. Several keys may
        ' share the same text, such as 20 and 30.
        Dim loLabels As New Dictionary(Of Integer, String)(5)

        Try
            Dim oDS As New adrfuDataSet

            Using oTA As New adrfuDataSetTableAdapters.EtichettaTableAdapter
                ' Fill loads every row, so FindByID below searches in memory and needs no call per
                ' label.
                oTA.Fill(oDS.Etichetta)
            End Using

            ' Dichiarazione variabili
            loLabels.Add(10, "1 - Explosive substances or articles. Division 1.1, 1.2 e 1.3")
            loLabels.Add(11, "1.4 - Explosive substances or articles. Division 1.4")
            loLabels.Add(12, "1.5 - Explosive substances or articles. Division 1.5")
            loLabels.Add(13, "1.6 - Explosive substances or articles. Division 1.6")

            loLabels.Add(20, "2.1 - Flammable gases")
            loLabels.Add(30, "2.1 - Flammable gases")
            loLabels.Add(40, "2.2 - Non flammable, non-toxic gases")
            loLabels.Add(50, "2.2 - Non flammable, non-toxic gases")
            loLabels.Add(60, "2.3 - Toxic gases")

            loLabels.Add(70, "3 - Flammable liquids")
            loLabels.Add(80, "3 - Flammable liquids")

            loLabels.Add(90, "4.1 - Flammable solids, self-reactive substances and solid desensitized explosives")
            loLabels.Add(100, "4.2 - Substances liable to spontaneous combustion")
            loLabels.Add(110, "4.3 - Substances which, in contact with water, emit flammable gases")
            loLabels.Add(120, "4.3 - Substances which, in contact with water, emit flammable gases")

            loLabels.Add(130, "5.1 - Oxidizing substances")
            loLabels.Add(140, "5.2 - Organic peroxides")
            loLabels.Add(141, "5.2 - Organic peroxides")

            loLabels.Add(150, "6.1 - Toxic substances")

            loLabels.Add(160, "6.2 - Infectious substances")

            loLabels.Add(161, "7A - Radioactive material. Category I. White")
            loLabels.Add(162, "7B - Radioactive material. Category II. Yellow")
            loLabels.Add(163, "7C - Radioactive material. Category III. Yellow")
            loLabels.Add(164, "7D - Radioactive material. Yellow. Label according to 5.3.1.7.2")
            loLabels.Add(165, "7E - Class 7 fissile material")

            loLabels.Add(170, "8 - Corrosive substances")
            loLabels.Add(180, "9 - Miscellaneous dangerous substances and articles")
            loLabels.Add(190, "AA - Substance toxic to aquatic environment")
            loLabels.Add(200, "MC - Substance subjected to Special Provision 580, mark at 5.3.3")
            loLabels.Add(210, "LQ - Limited Quantities")

            Me.ItemCount = loLabels.Count + 1
            Me.ItemCurrent = 0

            For Each iLabelID As Integer In loLabels.Keys
                Dim oRow As adrfuDataSet.EtichettaRow = oDS.Etichetta.FindByID(iLabelID)

                ' A missing label is logged as a warning but still advances progress.
                If oRow Is Nothing Then
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, "Impossibile trovare l'etichetta con id {0}", iLabelID)
                Else
                    oRow.Description = loLabels.Item(iLabelID)

                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Aggiunta la descrizione in inglese per l'etichetta {0} (ID: {1})", oRow.CI, oRow.ID)
                End If

                Me.ItemCurrent += 1
            Next

            ' Aggiungiamo l'etichetta asfissiante
            Dim oRowAXF As adrfuDataSet.EtichettaRow = oDS.Etichetta.FindByID(220)

            ' When row 220 already exists it is kept as it is. Its text is not rewritten, but its
            ' images are still replaced below.
            If oRowAXF Is Nothing Then
                oRowAXF = oDS.Etichetta.NewEtichettaRow
                oRowAXF.ID = 220
                oRowAXF.CI = "AXF"
                oRowAXF.DS = "Attenzione materia asfissiante"
                oRowAXF.Nome = "AXF.bmp"
                oRowAXF.Description = "Warning asphyxiant substance"

                ' The new row must be in the table before priUPDEtichetta runs, because that
                ' method looks for the row by scanning the table.
                oDS.Etichetta.AddEtichettaRow(oRowAXF)
            End If

            ' priUPDEtichetta finds the row by CI "AXF", not by ID 220. On failure ItemCurrent
            ' stays at 30 and boRes becomes False, but the description changes are still saved
            ' below.
            If Not Me.priUPDEtichetta(oDS.Etichetta, "AXF", My.Resources.patchDB031_Eti_AXF, My.Resources.patchDB031_PRW_Eti_AXF) Then
                boRes = False
            Else
                Me.ItemCurrent += 1
            End If

            Using oTA As New adrfuDataSetTableAdapters.EtichettaTableAdapter
                ' True when Update wrote at least one row and the AXF images were stored. If zero
                ' rows are written, the result is False.
                boRes = (oTA.Update(oDS.Etichetta) > 0) AndAlso boRes
            End Using
        Catch ex As Exception
            Jallavik.Framework.App.BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)

            boRes = False
        End Try

        Return boRes
    End Function

    ''' <summary>
    ''' Index 1 returns 7, index 2 returns 3, and any other index returns 0.
    ''' </summary>
    Default Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1
                    Return 7

                Case 2
                    Return 3

                Case Else
                    Return 0

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Writes img as BMP bytes into Immagine and prw as PNG bytes into ImmaginePRW, on the first
    ''' row whose CI equals sCI. It returns True only when such a row exists. A null argument throws
    ''' inside the Try, is logged, and returns False instead of propagating.
    ''' </summary>
    Private Function priUPDEtichetta(table As adrfuDataSet.EtichettaDataTable, sCI As String, img As Image, prw As Drawing.Image) As Boolean
        Dim boRes As Boolean = False

        Try
            If table Is Nothing Then
                Throw New NullReferenceException("Il parametro 'table' non puo' essere null")
            End If

            If img Is Nothing Then
                Throw New NullReferenceException("Il parametro 'img' non puo' essere null")
            End If

            If prw Is Nothing Then
                Throw New NullReferenceException("Il parametro 'prw' non puo' essere null")
            End If

            Dim oBLOB As New Jallavik.Framework.Core.clBLOBMan

            ' Compares CI exactly, so case or trailing spaces prevent a match and leave the result
            ' False.
            For Each oRow As adrfuDataSet.EtichettaRow In table
                If oRow.CI = sCI Then
                    oRow.Immagine = oBLOB.ConvertToByte(img, Imaging.ImageFormat.Bmp)
                    oRow.ImmaginePRW = oBLOB.ConvertToByte(prw, Imaging.ImageFormat.Png)

                    boRes = True

                    ' Only the first matching row receives the images, even if other rows share
                    ' the same CI.
                    Exit For
                End If
            Next

        Catch ex As Exception
            boRes = False

            Jallavik.Framework.App.BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
        End Try

        Return boRes
    End Function

End Class
