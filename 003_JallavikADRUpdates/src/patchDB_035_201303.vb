' Runs in two phases that share one adrfuDataSet and one iSalvati counter. The first phase
' restores leading zeros on five ONU codes, looked up by ID, when the stored code equals the
' unpadded number. The second reads a tab-separated CSV of ID, code and description and writes the
' description and revision 15 into each database row whose ID and trimmed code match. Each phase
' saves row by row through its own ONUTableAdapter and logs failures instead of stopping. RunFix
' returns True only when the saves of both phases together reach ItemCount.
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.ADR.Datasets
Imports Jallavik.Framework.Data.Csv
Imports System.IO

<AutoFix(35, "Versione 2013.3 - Valorizzazione colonna 'Description' della tabella ONU", False, "ADRFUL")>
Public Class patchDB_035_201303
    Inherits absPatchSQL

    ''' <summary>
    ''' Bare file name; RunFix prefixes the application folder and the Update subfolder before
    ''' opening it.
    ''' </summary>
    Private sNomeFile As String = "LogONU-rev15.csv"

    Public Overrides ReadOnly Property CI As String
        Get
            Return "Versione 2013.3 - Valorizzazione colonna 'Description' della tabella ONU"
        End Get
    End Property

    Public Overrides ReadOnly Property DS As String
        Get
            Return String.Concat(CI, Environment.NewLine, _
                "ID:  35; AN: 1451", Environment.NewLine, _
                "Localizzazione in lingua inglese", Environment.NewLine, _
                "Valorizzazione colonna 'Description' della tabella ONU")
        End Get
    End Property

    Public Overrides ReadOnly Property ID As Integer
        Get
            ' Matches the first argument of the AutoFix attribute on the class.
            Return 35
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto As String
        Get
            Return "ADRFUL"
        End Get
    End Property

    Public Overrides Function RunFix() As Boolean
        Dim bReturn As Boolean = False

        'Il dizionario contiene:
        ' - Key: l'ID dell'ONU
        ' - Value: il nuovo codice ONU

        Dim dONUCorreggere As New Dictionary(Of Integer, String)(5)
        Try
            Dim iSalvati As Integer = 0
            ' One typed dataset serves both phases; each FillByID loads the requested ONU row
            ' before FindByID picks it out.
            Dim ds As New adrfuDataSet()

            'Costruisco l'elenco di materie ONU da correggere
            dONUCorreggere.Add(1574, "0055")
            ' Keys are ONU row IDs and values the corrected codes kept as text so their leading
            ' zeros survive, e.g. ID 1574 gets "0055".
            dONUCorreggere.Add(2450, "0012")
            dONUCorreggere.Add(2451, "0014")
            dONUCorreggere.Add(2474, "0144")
            dONUCorreggere.Add(2592, "0331")

            'Imposto il numero di ONU da correggere
            Me.ItemCount = 2895 + dONUCorreggere.Count

            'Corregge i codici degli ONU sbagliati
            Using adp As New adrfuDataSetTableAdapters.ONUTableAdapter()
                ' ItemCount was set to 2895 plus the five corrections, i.e. 2900, so True needs
                ' exactly 2900 successful saves across both phases.
                For Each iID As Integer In dONUCorreggere.Keys
                    Dim sONUNuovo As String = dONUCorreggere(iID)
                    If adp.FillByID(ds.ONU, iID) > 0 Then
                        'Ho trovato la materia ONU: vado ad aggiornare il codice
                        Dim ronu As adrfuDataSet.ONURow = ds.ONU.FindByID(iID)
                        ' Only a code stored without its leading zeros is rewritten: for "0055",
                        ' CInt gives 55 and ToString gives "55", so a row holding "55" becomes
                        ' "0055", while one already holding "0055" is logged as not found and left
                        ' alone.
                        If ronu.ONU.Trim() = CInt(sONUNuovo).ToString() Then
                            ronu.ONU = sONUNuovo
                            If adp.Update(ronu) <= 0 Then
                                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", _
                                                                              enGlobalLoggerSeverity.Critical, _
                                                                              "Impossibile salvare la modifica per la materia ONU '{0}' (ID: {1})", _
                                                                              sONUNuovo, iID.ToString())
                            Else
                                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", _
                                                                              enGlobalLoggerSeverity.Info, _
                                                                              "Corretto il codice per la materia ONU '{0}' (ID: {1})", _
                                                                              sONUNuovo, iID.ToString())
                                iSalvati += 1
                            End If
                        Else
                            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", _
                                                                          enGlobalLoggerSeverity.Critical, _
                                                                          "Impossibile trovare la materia ONU '{0}' (ID: {1})", _
                                                                          sONUNuovo, iID.ToString())
                        End If
                    End If
                    ' Counted even when the ID was not found, a case this phase skips without a
                    ' log line.
                    Me.ItemCurrent += 1
                Next
            End Using

            'Costruisco il nome del file
            sNomeFile = String.Concat(My.Application.Info.DirectoryPath, "\Update\", sNomeFile)

            'Carica il file CSV di aggiornamento
            Using cCSV As New CsvReader(New StreamReader(sNomeFile), True, vbTab)
                ' True when the header gave at least one field; otherwise the file is reported as
                ' not loadable and no description is touched.
                If cCSV.FieldCount - 1 >= 0 Then

                    'Se la tabella contiene dati...
                    Using daONU As New adrfuDataSetTableAdapters.ONUTableAdapter()
                        'Legge i campi del file CSV
                        While cCSV.ReadNextRecord()
                            ' Column 0 holds the row ID, column 1 the expected code and column 2
                            ' the new description; a non-numeric ID throws and the Catch ends the
                            ' run with False.
                            Dim iONUID As Integer = CInt(cCSV(0).Trim())
                            Dim sONUCode As String = cCSV(1).Trim()

                            If daONU.FillByID(ds.ONU, iONUID) > 0 Then
                                Dim ronu As adrfuDataSet.ONURow = ds.ONU.FindByID(iONUID)
                                ' Both sides are trimmed, so surrounding spaces do not block the
                                ' match, but a code that differs in leading zeros does.
                                If ronu IsNot Nothing AndAlso ronu.ONU.Trim() = sONUCode.Trim() Then
                                    'Ho trovato la riga da aggiornare: vado ad aggiornare la descrizione
                                    ronu.Description = cCSV(2).Trim()
                                    ' Each row this phase updates is stamped with revision 15
                                    ' alongside its new description.
                                    ronu.IDRevisione = 15
                                    If daONU.Update(ronu) <= 0 Then
                                        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Critical, "Impossibile salvare la modifica per la materia ONU '{0}' (ID: {1})", sONUCode, iONUID.ToString())
                                    Else
                                        iSalvati += 1
                                    End If
                                Else
                                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Critical, "Impossibile trovare la materia ONU '{0}' (ID: {1})", sONUCode, iONUID.ToString())
                                End If
                            Else
                                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Critical, "Impossibile trovare la materia ONU '{0}' (ID: {1})", sONUCode, iONUID.ToString())
                            End If

                            ' Advanced for every CSV record, matched or not, so progress follows
                            ' the file rather than the saves.
                            Me.ItemCurrent += 1
                        End While
                    End Using

                Else
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Critical, "Impossibile caricare il file {0}", sNomeFile)
                End If
            End Using

            'Controllo se ho fatto tutte le modifiche
            bReturn = (iSalvati = Me.ItemCount)

            ' The result computed just above compares the combined save count with 2900; e.g. 5
            ' code fixes plus 2894 descriptions gives 2899 and False.
            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Salvate {0} materie su {1} totali previsti", iSalvati, Me.ItemCount)

        Catch ex As Exception
            ' Any exception, including a missing CSV file, is logged with its details and turns
            ' the result into False.
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
            bReturn = False
        End Try

        Return bReturn
    End Function

    Default Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1
                    ' Index 1 gives 7, index 2 gives 3 and any other index gives 0.
                    Return 7
                Case 2
                    Return 3
                Case Else
                    Return 0
            End Select
        End Get
    End Property

End Class
