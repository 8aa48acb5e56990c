' Adds two labels to the Etichetta table: waste label R with ID 240 and label A5 with ID 250. Each
' gets a BMP image and a PNG preview from the resources. RunFix looks up each ID and builds a new
' row only when none is stored, and priUPDEtichetta fills the image columns; the row is added only
' when that worked. Both rows are saved in one Update, and success requires the number of written
' rows to equal ItemCurrent, the number of rows built in this run.
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core

<AutoFix(41, "Versione 2015.4 - Aggiunte etichette A5 e R all'elenco etichette", False, "ADRFUL")>
Public Class patchDB_041_201504
  Inherits absPatchSQL

  Overrides ReadOnly Property CI As String
    Get
      Return "Versione 2015.4 - Aggiunte etichette A5 e R all'elenco etichette"
    End Get
  End Property

  Overrides ReadOnly Property DS As String
    Get
      Return CI & Environment.NewLine & _
        "ID:  41; AN: 2094" & Environment.NewLine & _
        "Aggiunte etichette A5 e R all'elenco etichette"
    End Get
  End Property

  Overrides ReadOnly Property ID As Integer
    Get
      Return 41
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
      Me.ItemCurrent = 0
      ' ItemCount is 2 for the two labels. ItemCurrent counts the rows built in this run and later
      ' serves as the expected number of written rows.
      Me.ItemCount = 2

      Dim dsPatch As New Datasets.adrfuDataSet
      Dim rowEtichetta As Datasets.adrfuDataSet.EtichettaRow, _
          rowEtichettaA5 As Datasets.adrfuDataSet.EtichettaRow

      ' Aggiunta nuova etichetta R
      Using ta As New Datasets.adrfuDataSetTableAdapters.EtichettaTableAdapter
        ta.FillByID(dsPatch.Etichetta, 240)
      End Using

      rowEtichetta = dsPatch.Etichetta.FindByID(240)
      ' An existing row 240 is left as it is, images included, and is not counted.
      If rowEtichetta Is Nothing Then
        rowEtichetta = dsPatch.Etichetta.NewEtichettaRow
        rowEtichetta.ID = 240
        rowEtichetta.CI = "R"
        rowEtichetta.DS = "Etichetta Rifiuto"
        rowEtichetta.Nome = "rifiuto.bmp"
        rowEtichetta.Description = "Waste Label"
        If priUPDEtichetta(rowEtichetta,
                           My.Resources.patchDB041_Eti_R,
                           My.Resources.patchDB041_PRW_Eti_R) Then dsPatch.Etichetta.AddEtichettaRow(rowEtichetta)
        ' The counter rises even when priUPDEtichetta fails and the row is not added. The written
        ' count then falls short, and the patch logs an error.
        Me.ItemCurrent += 1
      End If

      Using ta2 As New Datasets.adrfuDataSetTableAdapters.EtichettaTableAdapter
        ' Turning off ClearBeforeFill keeps the R row built above in the table. With the default
        ' setting, the fill for ID 250 would remove it before the save.
        ta2.ClearBeforeFill = False
        ta2.FillByID(dsPatch.Etichetta, 250)
      End Using

      rowEtichettaA5 = dsPatch.Etichetta.FindByID(250)
      If rowEtichettaA5 Is Nothing Then
        rowEtichettaA5 = dsPatch.Etichetta.NewEtichettaRow
        rowEtichettaA5.ID = 250
        rowEtichettaA5.CI = "A5"
        rowEtichettaA5.DS = "Etichetta A5"
        rowEtichettaA5.Nome = "etichetta16.bmp"
        rowEtichettaA5.Description = "A5 Label"
        If priUPDEtichetta(rowEtichettaA5,
                           My.Resources.patchDB041_Eti_A5,
                           My.Resources.patchDB041_PRW_Eti_A5) Then dsPatch.Etichetta.AddEtichettaRow(rowEtichettaA5)
        Me.ItemCurrent += 1
      End If

      ' Salvataggio delle modifiche
      Using ta1 As New Datasets.adrfuDataSetTableAdapters.EtichettaTableAdapter
        Dim iRowsAffected As Integer = ta1.Update(dsPatch.Etichetta)
        ' Example: both labels missing gives ItemCurrent 2 and needs 2 written rows. Both already
        ' present gives 0 and 0, which counts as success because nothing needed writing.
        If iRowsAffected = Me.ItemCurrent Then
          BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix",
                                                        Log.enGlobalLoggerSeverity.Info,
                                                        "Aggiunte correttamente {0} etichette", iRowsAffected.ToString)
          bReturn = True

        Else
          BaseApp.Current.GlobalLogger.AppendLine("Autofix",
                                                  Log.enGlobalLoggerSeverity.Critical,
                                                  "Errore durante il salvataggio delle etichette!")
          bReturn = False

        End If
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

  ''' <summary>
  ''' Writes img as BMP bytes and prw as PNG bytes into the given row and returns True. A null
  ''' argument throws inside the Try and is logged, so the caller gets False.
  ''' </summary>
  Private Function priUPDEtichetta(row As Datasets.adrfuDataSet.EtichettaRow,
                                   img As Image,
                                   prw As Image) As Boolean
    Dim bReturn As Boolean = False

    Try
      If row Is Nothing Then Throw New NullReferenceException("Il parametro 'row' non puo' essere null")
      If img Is Nothing Then Throw New NullReferenceException("Il parametro 'img' non puo' essere null")
      If prw Is Nothing Then Throw New NullReferenceException("Il parametro 'prw' non puo' essere null")

      Dim objBM As New Framework.Core.clBLOBMan
      ' Immagine
      row.Immagine = objBM.ConvertToByte(img, Drawing.Imaging.ImageFormat.Bmp)
      ' Preview
      row.ImmaginePRW = objBM.ConvertToByte(prw, Drawing.Imaging.ImageFormat.Png)
      bReturn = True

    Catch ex As Exception
      bReturn = False
      BaseApp.Current.GlobalLogger.Append("Autofix",
                                          Log.enGlobalLoggerSeverity.Critical,
                                          ex)
    End Try

    Return bReturn
  End Function

End Class
