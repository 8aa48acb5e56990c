' Brings docFTASScheda up to date with UPD000017.SQL and then copies each requirement's reference
' norms into the NormeA field of its linked sheets. RunFix reads the table schema and runs the
' script only when fewer than 12 columns exist. It then streams Requisito rows with a non-null
' NormeRiferimento, loading and saving each requirement's sheets in turn. intScript counts the two
' stages, and the Finally block turns that count into the result, so success needs both stages to
' complete.
Imports System.Data.SqlClient
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters
Imports Jallavik.Framework.Data.Common.AutoFixer.Core

''' <summary>
''' Gestione norme tipo A, B, C su tre campi separati
''' </summary>
''' <remarks></remarks>
<AutoFix(17, "Versione 4.3.5 - Gestione norme tipo A, B, C su tre campi separati", False, "CEMR02", True)>
Public Class patchDB_017_435
  Inherits absPatchSQL

  Public Overrides ReadOnly Property CI() As String
    Get
      Return "Versione 4.3.5 - Gestione norme tipo A, B, C su tre campi separati"
    End Get
  End Property
  Public Overrides ReadOnly Property DS() As String
    Get
      Return CI & Environment.NewLine & "ID: 17; AN: 1095" & Environment.NewLine & _
        "Aggiunte colonne 'NormeA' e 'NormeC' nella tabella docFTASScheda"
    End Get
  End Property
  Public Overrides ReadOnly Property ID() As Integer
    Get
      Return 17
    End Get
  End Property
  Public Overrides ReadOnly Property Prodotto() As String
    Get
      Return "CEMR02"
    End Get
  End Property
  ''' <summary>
  ''' Index 1, 2 and any other give 4, 3 and 5, the 4.3.5 in CI.
  ''' </summary>
  Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
    Get
      Select Case byIndice
        Case 1
          Return 4
        Case 2
          Return 3
        Case Else
          Return 5
      End Select
    End Get
  End Property
  Public Overrides Function RunFix() As Boolean
    Dim boReturn As Boolean = False
    Dim intScript As Integer = 0

    Try
      Dim intColumnsNow As Integer = 0
      Dim ds As New DataSet

      ItemCurrent = 0

      Using da As New SqlDataAdapter(" SELECT * FROM dbo.docFTASScheda ", ConnectionString)
        ' FillSchema reads column definitions without data. Twelve or more columns are taken to
        ' mean the table is already updated.
        da.FillSchema(ds, SchemaType.Source)
      End Using

      If ds.Tables.Count > 0 Then
        intColumnsNow = ds.Tables(0).Columns.Count
      End If

      If intColumnsNow < 12 Then
        ' A failed script leaves intScript at 0, but the copy loop still runs; the Finally then
        ' sees 1 and returns False.
        boReturn = RunScript("UPD000017.SQL")
        If boReturn Then intScript += 1
      Else
        BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, "La tabella 'docFTASScheda' risulta gia' essere aggiornata")
        intScript += 1
      End If


      ' N.B.: questo codice potrebbe far andare in time-out il processo di aggiornamento.

      ' Aggiungo la norma agli ASS del requisito
      '-----------------------------------------------------------------------------------------
      Dim oDatasetASS As New cemfuDataSet

      Using cn As New SqlConnection(ConnectionString)
        Dim strSQLCount As String = "SELECT Count(GUID) FROM dbo.Requisito WHERE Requisito.NormeRiferimento is not null; "
        Dim strSQLReq As String = "SELECT GUID, CI, NormeRiferimento FROM Requisito WHERE Requisito.NormeRiferimento is not null; "

        cn.Open()

        ' Verifico se ci sono requisiti da aggiornare
        Using cmd As New SqlCommand(strSQLCount, cn)
          ' ExecuteScalar returns an Object that is converted to the integer progress total.
          ItemCount = cmd.ExecuteScalar()
        End Using
        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Trovati {0} requisiti con possibili norme di riferimento da copiare", ItemCount)

        ' Aggiorno i requisiti con le norme di riferimento aggiornando anche tutti gli ASS a cui risulta collegato. 
        Using cmd As New SqlCommand(strSQLReq, cn)
          Dim dr As SqlDataReader = cmd.ExecuteReader

          Using ta As New docFTASSchedaTableAdapter

            While dr.Read

              If Not BaseApp.IsNull(dr("GUID")) Then
                Dim uiGUID As Guid = dr("GUID")
                Dim strNorma As String = CStr(BaseApp.NotNull(dr("NormeRiferimento"), String.Empty)).Trim

                If strNorma <> String.Empty Then
                  Dim strCI As String = CStr(BaseApp.NotNull(dr("CI"), String.Empty)).Trim

                  ' Clearing before each fill keeps only the current requirement's sheets in the
                  ' table, so the loop below never revisits sheets of an earlier requirement.
                  ta.ClearBeforeFill = True

                  If ta.FillByRequisitoGUID(oDatasetASS.docFTASScheda, uiGUID) > 0 Then

                    ' copio e salvo la norma su tutti gli ASS collegati
                    '---------------------------------------------------------------------------------------------
                    intColumnsNow = 0
                    For Each rowASS As cemfuDataSet.docFTASSchedaRow In oDatasetASS.docFTASScheda.Rows

                      Dim strNormaASS As String = String.Empty

                      ' A non-blank NormeA is kept; a null or whitespace-only value is replaced by
                      ' the requirement's trimmed norm.
                      If Not rowASS.IsNormeANull Then strNormaASS = rowASS.NormeA.Trim

                      If strNormaASS = String.Empty Then
                        rowASS.NormeA = strNorma
                      End If

                      ' Each sheet is saved on its own. An unchanged row is not sent, so Update
                      ' returns 0 and intColumnsNow, reused as a counter here, counts only
                      ' rewritten sheets.
                      If ta.Update(rowASS) > 0 Then
                        intColumnsNow += 1
                      End If
                    Next

                    If intColumnsNow > 0 Then BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Modificate '{0}' schede per il requisito '{1}'", intColumnsNow, strCI)

                  End If
                End If
              End If

              ' The cap keeps progress from passing the count read earlier if the reader returns
              ' more rows than that count.
              If ItemCurrent < ItemCount Then ItemCurrent += 1
            End While
          End Using

          dr.Close()

        End Using

        cn.Close()
        intScript += 1
      End Using


    Catch ex As Exception
      BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
    Finally
      ' Runs even after an exception. If the script succeeded (1) and the loop then threw, the
      ' count stays 1 and the result is False.
      boReturn = (intScript = 2)
    End Try

    Return boReturn
  End Function

End Class
