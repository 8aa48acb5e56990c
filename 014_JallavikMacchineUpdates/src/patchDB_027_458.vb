' Rewrites the Titolo of four norCartello rows for product CEMR02, each identified by a hard-coded
' GUID. RunFix pairs each GUID with the title at the same index and sends one parameterised UPDATE
' per pair through RunCommand. It counts the pairs for which RunCommand returns more than zero and
' succeeds when that count is positive.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core


<AutoFixAttribute(27, "Versione 4.5.8 - Definizione errata cartelli di obbligo 3.1.7 e 3.1.8", False, "CEMR02")>
Public Class patchDB_027_458
    Inherits absPatchSQL

    Public Overrides ReadOnly Property CI As String
        Get
            Return "Versione 4.5.8 - Definizione errata cartelli di obbligo 3.1.7 e 3.1.8"
        End Get
    End Property

    Public Overrides ReadOnly Property DS As String
        Get
            Return CI & Environment.NewLine &
                   "ID: " & ID & "; AN: 1394" & Environment.NewLine &
                   "La dicitura 'poggiapiedi' nel titolo dei cartelli 3.1.7 e 3.1.8 viene corretta con poggia-pezzi."
        End Get
    End Property

    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 27
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto As String
        Get
            Return "CEMR02"
        End Get
    End Property

    Default Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
        Get
            ' Index 1 gives 4, index 2 gives 5, and any other index gives 8.
            Select Case byIndice
                Case 1
                    Return 4
                Case 2
                    Return 5
                Case Else
                    Return 8
            End Select
        End Get
    End Property

    Public Overrides Function RunFix() As Boolean
        Dim blnFatto As Boolean = False

        Try
            ' eGUID and arrTitoli are matched by position, so both must keep the same length and
            ' order. A title array shorter than eGUID would throw inside the loop; the exception
            ' is logged and the method returns False.
            Dim eGUID() As Guid = {New Guid("668EF311-AA08-4BFB-940B-56F01CB278B3"),
                                   New Guid("D2C27529-6F42-4401-972E-6694CCD86145"),
                                   New Guid("0E0546C4-B130-41CE-A3B7-BD18B6EBEC68"),
                                   New Guid("7D5B9E30-6500-4F41-8D5A-DA80D024FF82")}
            Dim arrTitoli() As String = {"Adjust the pieces support according to the wear of the grinding wheel",
                                         "Adjust the pieces support according to the wear of the grinding wheel",
                                         "Regolare il poggia-pezzi secondo l'usura della mola",
                                         "Regolare il poggia-pezzi secondo l'usura della mola"}
            Dim intIndice As Integer = 0
            Dim intLavorazioni As Integer = 0
            ' The title and GUID are passed as parameters, so apostrophes in the titles need no
            ' escaping in the SQL text.
            Dim strSQL As String = "UPDATE norCartello SET Titolo = @titoloParam WHERE GUID = @guidParam"

            ItemCount = eGUID.Length
            ItemCurrent = 0

            For Each rGUID In eGUID
                ' intIndice walks both arrays in step with the For Each. ItemCurrent follows it,
                ' so progress reaches 4 even when some GUIDs match no row.
                If RunCommand(strSQL, "@titoloParam", arrTitoli(intIndice), "@guidParam", rGUID) > 0 Then intLavorazioni += 1
                intIndice += 1
                ItemCurrent = intIndice
            Next

            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Modificati {0} cartelli di sistema", intLavorazioni)
            ' Any positive count gives True. If only 2 of the 4 GUIDs update, 2 is logged and the
            ' fix succeeds. If none do, the result is False, just as it is after a logged
            ' exception.
            blnFatto = intLavorazioni > 0

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
        End Try

        Return blnFatto
    End Function

    Public Function RunFixOLD() As Boolean
        Dim blnFatto As Boolean = False

        Try
            Dim eGUID() As Guid = {New Guid("668EF311-AA08-4BFB-940B-56F01CB278B3"),
                                   New Guid("D2C27529-6F42-4401-972E-6694CCD86145"),
                                   New Guid("0E0546C4-B130-41CE-A3B7-BD18B6EBEC68"),
                                   New Guid("7D5B9E30-6500-4F41-8D5A-DA80D024FF82")}
            Dim arrTitoli() As String = {"Adjust the pieces support according to the wear of the grinding wheel",
                                         "Adjust the pieces support according to the wear of the grinding wheel",
                                         "Regolare il poggia-pezzi secondo l'usura della mola",
                                         "Regolare il poggia-pezzi secondo l'usura della mola"}
            Dim dsCem As New cemfuDataSet
            Dim intIndice As Integer = 0

            ItemCount = eGUID.Length
            ItemCurrent = 0

            'apre le connessione al database
            Using taCartello As New cemfuDataSetTableAdapters.norCartelloTableAdapter
                taCartello.ClearBeforeFill = False
                For Each rGUID In eGUID
                    'preleva il cartello dal database
                    taCartello.FillByCartelloGUID(dsCem.norCartello, rGUID)
                    Dim rowCartello = dsCem.norCartello.FindByGUID(rGUID)
                    'modifica il titolo
                    If rowCartello IsNot Nothing Then
                        rowCartello.Titolo = arrTitoli(intIndice)
                    End If
                    intIndice += 1
                    ItemCurrent = intIndice
                Next

                'salva le modifiche
                Dim intSalvati As Integer = taCartello.Update(dsCem.norCartello.Select(String.Empty, String.Empty, DataViewRowState.ModifiedCurrent))
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Modificati {0} cartelli di sistema", intSalvati)
            End Using

            blnFatto = True

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
        End Try

        Return blnFatto
    End Function

End Class
