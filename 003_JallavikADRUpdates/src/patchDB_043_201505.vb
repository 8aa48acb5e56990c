' Applies revision 17 to the ONU table. It reads a tab-separated update file from the Update
' folder under the application directory and copies its changed values into rows that already
' exist, then makes sure one Safety row exists. RunFix drives the whole flow: it checks the
' header, loads each matched row by ID, overwrites the columns the file marks as changed, saves
' that row at once, and counts the work in ItemCurrent and numSaved. The Safety step runs after
' the ONU loop and has no effect on the result. The fix succeeds only when 75 rows were changed
' and the saves report as many written rows.
Imports Jallavik.ADR.Datasets
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Csv
Imports System.IO

''' <summary> Versione 2015.5 - Corrigendum Luglio 2015 e aggiornamento 75 materie ONU </summary>
<AutoFix(43, "Versione 2015.5 - Corrigendum Luglio 2015 e aggiornamento 75 materie ONU", False, "ADRFUL")> Public Class patchDB_043_201505
    Inherits absPatchSQL
    ''' <summary>
    ''' Holds only the file name until RunFix runs; RunFix then replaces it with the full path built
    ''' from it.
    ''' </summary>
    Private sNomeFile As String = "LogONU-rev17.csv"

    ''' <summary>ID: 43; AN: 2184
    ''' Corrigendum Luglio 2015
    ''' Modificate 75 materie ONU (ID Revisione: 17)</summary>
    Public Overrides ReadOnly Property DS As String
        Get
            Return CI & Environment.NewLine & _
                   "ID:  43; AN: 2184" & Environment.NewLine & _
                   "Corrigendum Luglio 2015" & Environment.NewLine & _
                   "Modificate 75 materie ONU (ID Revisione: 17)"
        End Get
    End Property

    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 43
        End Get
    End Property

    Public Overrides ReadOnly Property CI As String
        Get
            Return "Versione 2015.5 - Corrigendum Luglio 2015 e aggiornamento 75 materie ONU"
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
            Dim numSaved As Integer = 0
            Dim dsADR As New adrfuDataSet()

            ' A missing file makes the StreamReader constructor throw, and the Catch below turns
            ' that into a False result.
            sNomeFile = My.Application.Info.DirectoryPath & "\Update\" & sNomeFile

            ItemCurrent = 0
            ' ItemCount is the number of rows the file is expected to change; the final check
            ' compares it with ItemCurrent.
            ItemCount = 75
            ' The reader takes the first line as headers and splits fields on tab characters.
            Using CSV As New CsvReader(New StreamReader(sNomeFile), True, Chr(9))
                Dim nFields As Integer = CSV.FieldCount - 1
                If nFields >= 0 Then
                    Dim arrFields() As String = CSV.GetFieldHeaders()
                    ' The first two headers must be RowState and ID, because the loop reads the
                    ' state from field 0, the key from field 1 and the name from field 3; any
                    ' other layout is logged as critical and no row is touched.
                    If arrFields(0).Trim() = "RowState" AndAlso arrFields(1).Trim() = "ID" Then

                        Using adpt As New adrfuDataSetTableAdapters.ONUTableAdapter()
                            ' Each fill empties the ONU table first, so the table holds at most
                            ' the row just loaded and FindByID cannot return a row left from an
                            ' earlier record.
                            adpt.ClearBeforeFill = True
                            Do While CSV.ReadNextRecord()
                                'per rindondare al numero del DB
                                Dim numFields As Integer = 0

                                ' Only records whose state starts with (2) and whose ID is numeric
                                ' are applied; all others are skipped with no log line and are not
                                ' counted.
                                If CSV(0).Trim().StartsWith("(2)") AndAlso IsNumeric(CSV(1).Trim()) Then
                                    Dim idONU As Integer = CInt(CSV(1).Trim())
                                    Dim nome As String = CSV(3).Trim()
                                    Dim rig As adrfuDataSet.ONURow = Nothing
                                    If idONU > 0 Then
                                        ' Deleted rows are loaded too, and a row whose ONU name
                                        ' differs from field 3 is treated as not found, so a wrong
                                        ' ID in the file does not overwrite another row; IDs of
                                        ' zero or less also end in the not-found warning.
                                        adpt.FillByIDAlsoDeleted(dsADR.ONU, idONU)
                                        rig = dsADR.ONU.FindByID(idONU)
                                        If Not rig Is Nothing AndAlso rig.ONU <> nome Then rig = Nothing
                                    End If

                                    If Not rig Is Nothing Then
                                        For numField As Integer = 2 To nFields
                                            Dim sVal As String = CSV(numField).Trim()
                                            ' A value of = means unchanged and headers starting
                                            ' with syscsv are skipped; headers with no matching
                                            ' column in the table are ignored as well.
                                            If sVal <> "=" AndAlso _
                                                Not arrFields(numField).Trim().StartsWith("syscsv") Then
                                                Dim colName As String = arrFields(numField).Trim()
                                                If dsADR.ONU.Columns.Contains(colName) Then
                                                    ' <null> and <empty> become DBNull and an empty
                                                    ' string; CT and IDRevisione are stored as Integer
                                                    ' and Divieto as Byte, and a non-numeric value for
                                                    ' these three leaves the column as it was, while a
                                                    ' Divieto above 255 makes CByte throw and fails the
                                                    ' whole fix.
                                                    If sVal = "<null>" Then
                                                        rig(colName) = DBNull.Value
                                                    ElseIf sVal = "<empty>" Then
                                                        rig(colName) = String.Empty
                                                    ElseIf colName = "CT" Or colName = "IDRevisione" Then
                                                        If IsNumeric(sVal) Then rig(colName) = CInt(sVal)
                                                    ElseIf colName = "Divieto" Then
                                                        If IsNumeric(sVal) Then rig.Divieto = CByte(sVal)
                                                    Else
                                                        rig(colName) = sVal
                                                    End If
                                                    ' The count includes values skipped by the numeric
                                                    ' checks above, so a row can be saved even when none
                                                    ' of its columns changed.
                                                    numFields += 1
                                                End If
                                            End If
                                        Next

                                        If numFields > 0 Then
                                            ' Update returns the number of rows written, normally
                                            ' 1, and the sum is compared with ItemCurrent at the
                                            ' end.
                                            numSaved += adpt.Update(rig)
                                            ItemCurrent += 1
                                            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "{0}) Effettuate {1} modifiche alla materia ONU '{2}' (ID: '{3}')", ItemCurrent.ToString(), numFields, rig.ONU, rig.ID)
                                        End If
                                    Else
                                        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, "Impossibile trovare la materia ONU '{0}' (ID: '{1}')", nome, idONU.ToString)
                                    End If
                                End If
                            Loop
                        End Using
                        ' On a full run this logs 75 saved rows out of 75 changed out of 75
                        ' expected.
                        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Salvate {0} righe su {1} righe totali su {2} righe previste", numSaved.ToString, ItemCurrent.ToString, ItemCount.ToString)
                    Else
                        BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Critical, "I primi campi del file CSV di aggiornamento non corrispondono a quelli richiesti")
                    End If
                Else
                    BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Critical, "Il file CSV di aggiornamento non contiene nessun campo")
                End If
            End Using

            'problema Safety 3509
            Using adpt As New adrfuDataSetTableAdapters.SafetyTableAdapter()
                'carichiamo solo l'onu 3509 tramite l'id
                'perché se ne trovaimo due, quella eliminata e quella riattivata
                'accediamo direttamente solo a quella attiva
                Dim idSafety As Integer = 3030
                adpt.FillByID(dsADR.Safety, idSafety)
                Dim rowSafety As adrfuDataSet.SafetyRow = dsADR.Safety.FindByID(idSafety)
                ' When the row is missing it is built with fixed IndiceKS and Area values and
                ' revision 17 and then inserted; when present it is left untouched, so running the
                ' fix again does not add a second row.
                If rowSafety Is Nothing Then
                    rowSafety = dsADR.Safety.NewSafetyRow
                    rowSafety.ID = idSafety
                    rowSafety.IndiceKS = 1.1D
                    rowSafety.Area1 = 300
                    rowSafety.Area2 = 600
                    rowSafety.Area3 = 800
                    rowSafety.Area4 = 1000
                    rowSafety.Area5 = 1300
                    rowSafety.IDRevisione = 17
                    dsADR.Safety.AddSafetyRow(rowSafety)
                    ' A result other than 1 only logs a warning; this step never changes fResult.
                    If adpt.Update(rowSafety) = 1 Then
                        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Aggiunte informazioni Safety per la materia ONU '3509' (ID: '{0}')", idSafety.ToString)
                    Else
                        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, "Impossibile salvare le informazioni Safety per la materia ONU '3509' (ID: '{0}')!", idSafety.ToString)
                    End If
                Else
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Informazioni Safety per la materia ONU '3509' (ID: '{0}') già presenti", idSafety.ToString)
                End If
            End Using


            ' Both conditions must hold: 75 rows changed and 75 written succeeds, while 74
            ' changed, or 75 changed but 74 written, gives False.
            fResult = (ItemCount = ItemCurrent) And (ItemCurrent = numSaved)
        Catch ex As Exception
            ' Any exception, such as a missing file or a failed update, is logged as critical and
            ' the fix reports False; rows already written by earlier Update calls are not undone
            ' here.
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
            fResult = False
        End Try
        Return fResult
    End Function

    Default Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1 : Return 8
                Case 2 : Return 5
                Case Else : Return 0
            End Select
        End Get
    End Property
End Class
