' Sets the Titolo of eight Requisito rows identified by fixed GUIDs. guidList and sectionTitleList
' are parallel arrays paired by position, with four Italian titles followed by four English ones.
' Every row is filled into one shared table and given its title if found. All modified rows are
' then saved with a single Update.
Imports System.Data.SqlClient
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters
Imports Jallavik.Framework.Data.Common.AutoFixer.Core

''' <summary>
''' Presenza di RESS senza titolo
''' </summary>
''' <remarks></remarks>
<AutoFix(21, "Versione 4.3.8 - Presenza di RESS senza titolo", False, "CEMR02")>
Public Class patchDB_021_438
  Inherits absPatchSQL

  Public Overrides ReadOnly Property CI() As String
    Get
      Return "Versione 4.3.8 - Presenza di RESS senza titolo"
    End Get
  End Property
  Public Overrides ReadOnly Property DS() As String
    Get
      Return CI & Environment.NewLine & "ID: 21; AN: 1145" & Environment.NewLine & _
        "Ai RESS 1.7.1, 1.7.4, 2.2.1 e 3.3 viene aggiunto il titolo"
    End Get
  End Property
  Public Overrides ReadOnly Property ID() As Integer
    Get
      Return 21
    End Get
  End Property
  Public Overrides ReadOnly Property Prodotto() As String
    Get
      Return "CEMR02"
    End Get
  End Property
  ''' <summary>
  ''' Index 1, 2 and any other give 4, 3 and 8, the 4.3.8 in CI.
  ''' </summary>
  Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
    Get
      Select Case byIndice
        Case 1
          Return 4
        Case 2
          Return 3
        Case Else
          Return 8
      End Select
    End Get
  End Property
  Public Overrides Function RunFix() As Boolean
    Dim boReturn As Boolean = False

    Try
      Dim guidList As Guid() = New Guid() {New Guid("6d7780a4-3b6f-4503-b5af-aa793b6e4363"), _
                                           New Guid("dacba29c-29a9-465a-ad8a-a55acdd5bd63"), _
                                           New Guid("e603a55d-c389-4776-948c-6195288171da"), _
                                           New Guid("d50a79e0-99aa-43bc-a427-bdb953b64e7d"), _
                                           New Guid("037c6355-fa05-4e4f-9482-5db11f356f57"), _
                                           New Guid("ce6dc7df-2aa3-4ece-be81-4b3ed954448f"), _
                                           New Guid("2bfa6197-a1b5-4fdb-90b0-d0f5669e5324"), _
                                           New Guid("529a8aea-c8e7-47c1-ba14-8dde9edeb00b")}

      ' Must keep the same length and order as guidList, since the title at position i goes to the
      ' GUID at position i.
      Dim sectionTitleList As String() = New String() {"Informazioni e avvertenze sulla macchina", _
                                                       "Istruzioni", _
                                                       "Considerazioni generali", _
                                                       "Sistemi di comando", _
                                                       "Information and warnings on the machinery", _
                                                       "Instructions", _
                                                       "General", _
                                                       "CONTROL SYSTEMS"}

      Dim cemADS As New cemfuDataSet
      Dim index As Integer = 0
      ' Matches the eight entries of guidList.
      ItemCount = 8
      ItemCurrent = 0

      Using requisitoTA As New RequisitoTableAdapter
        ' False keeps every filled row in cemADS.Requisito so the single Update after the loop
        ' sees all of them; True would leave only the last one.
        requisitoTA.ClearBeforeFill = False

        For Each guidD As Guid In guidList
          requisitoTA.FillByRequisitoGUID(cemADS.Requisito, guidD)
          Dim rowRequisito As cemfuDataSet.RequisitoRow = cemADS.Requisito.FindByGUID(guidD)

          ' A GUID not found is skipped, but index still advances so later titles stay paired. If
          ' the third GUID is missing, the fourth still gets "Sistemi di comando".
          If rowRequisito IsNot Nothing Then rowRequisito.Titolo = sectionTitleList(index)
          index += 1
          ItemCurrent = index
        Next

        ' Only rows in the ModifiedCurrent state are passed to Update.
        requisitoTA.Update(cemADS.Requisito.Select(String.Empty, String.Empty, DataViewRowState.ModifiedCurrent))
      End Using

      boReturn = True
    Catch ex As Exception
      BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
    End Try

    Return boReturn
  End Function
End Class
