' Updates existing ONU rows to revision 18 from a tab-separated file in the Update folder under
' the application directory. RunFix follows the same path as the revision 17 update: it checks the
' header and loads each applicable record's row by ID into a helper dataset. It rejects a row
' whose stored name differs from the file, overwrites the changed columns and saves the row at
' once. Unlike the revision 17 update, 234 is only a minimum number of changed rows, and the
' written count must still equal the changed count.
Imports Jallavik.ADR.Datasets
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Csv
Imports System.IO

''' <summary> Versione 2017.1 - ADR 2017: Aggiornamento 234 materie ONU </summary>
<AutoFix(46, "Versione 2017.1 - ADR 2017: Aggiornamento 234 materie ONU", False, "ADRFUL")> Public Class patchDB_046_201701
    Inherits absPatchSQL
    ''' <summary>
    ''' Holds only the file name until RunFix runs; RunFix then replaces it with the full path built
    ''' from it.
    ''' </summary>
    Private sNomeFile As String = "LogONU-rev18.csv"

    ''' <summary>ID: 46; AN: 2371
    ''' Modificate 234 materie ONU (ID Revisione: 18)</summary>
    Public Overrides ReadOnly Property DS As String
        Get
            Return CI & Environment.NewLine & _
                   "ID:  46; AN: 2371" & Environment.NewLine & _
                   "Modificate 234 materie ONU (ID Revisione: 18)"
        End Get
    End Property

    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 46
        End Get
    End Property

    Public Overrides ReadOnly Property CI As String
        Get
            Return "Versione 2017.1 - ADR 2017: Aggiornamento 234 materie ONU"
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
            Dim dsTmp As New DataSet()
            Dim numSaved As Integer = 0

            ' A missing file makes the StreamReader constructor throw, and the Catch turns that
            ' into False.
            sNomeFile = My.Application.Info.DirectoryPath & "\Update\" & sNomeFile

            ItemCurrent = 0
            ' ItemCount is a lower bound here, since the final check also accepts more changed
            ' rows than expected.
            ItemCount = 234
            Using CSV As New CsvReader(New StreamReader(sNomeFile), True, Chr(9))
                ' nFields is the index of the last column. For example, 20 columns give
                ' nFields 19, so fields 2 to 19 are read. A file with a single column goes
                ' to the "no fields" branch.
                Dim nFields As Integer = CSV.FieldCount - 1
                If nFields >= 1 Then
                    Dim arrFields() As String = CSV.GetFieldHeaders()
                    ' The first two headers must be RowState and ID, because the loop reads the
                    ' state from field 0, the key from field 1 and the name from field 3; any
                    ' other layout is logged as critical and no row is touched.
                    If arrFields(0).Trim() = "RowState" AndAlso arrFields(1).Trim() = "ID" Then
                        Dim hlp As New adrfuDataSet
                        Using adpt As New adrfuDataSetTableAdapters.ONUTableAdapter()
                            ' Each fill empties the helper ONU table first, so it holds at most
                            ' the row just loaded and FindByID cannot return a row from an earlier
                            ' record.
                            adpt.ClearBeforeFill = True
                            Do While CSV.ReadNextRecord()
                                'per rindondare al numero del DB
                                Dim numFields As Integer = 0

                                ' Only records whose state starts with (2) and whose ID is numeric
                                ' are applied; others are skipped with no log line and are not
                                ' counted.
                                If CSV(0).Trim().StartsWith("(2)") AndAlso IsNumeric(CSV(1).Trim()) Then
                                    Dim idONU As Integer = CInt(CSV(1).Trim())
                                    Dim nome As String = CSV(3).Trim()
                                    Dim rig As adrfuDataSet.ONURow = Nothing
                                    If idONU > 0 Then
                                        ' Deleted rows are loaded too, and a row whose ONU name
                                        ' differs from field 3 is treated as not found; IDs of
                                        ' zero or less also end in the not-found warning.
                                        adpt.FillByIDAlsoDeleted(hlp.ONU, idONU)
                                        rig = hlp.ONU.FindByID(idONU)
                                        If Not rig Is Nothing AndAlso rig.ONU <> nome Then rig = Nothing
                                    End If

                                    If Not rig Is Nothing Then
                                        ' The loop starts at 2, so RowState and ID are never
                                        ' written, and it runs up to the last column.
                                        For numField As Integer = 2 To nFields
                                            Dim sVal As String = CSV(numField).Trim()
                                            ' A value of = means unchanged and headers starting
                                            ' with syscsv are skipped; headers with no matching
                                            ' column are ignored.
                                            If sVal <> "=" AndAlso _
                                                Not arrFields(numField).Trim().StartsWith("syscsv") Then
                                                Dim colName As String = arrFields(numField).Trim()
                                                If hlp.ONU.Columns.Contains(colName) Then
                                                    ' <null> and <empty> become DBNull and an empty
                                                    ' string; a non-numeric value for CT, IDRevisione or
                                                    ' Divieto leaves the column as it was, and a Divieto
                                                    ' above 255 makes CByte throw and fails the whole
                                                    ' fix.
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
                                                    ' checks, so a row can be saved even when none of
                                                    ' its columns changed.
                                                    numFields += 1
                                                End If
                                            End If
                                        Next

                                        If numFields > 0 Then
                                            ' Update returns the number of rows written, normally
                                            ' 1, and the sum must match ItemCurrent at the end.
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
                        ' Logs saved rows, changed rows and expected rows, for example 234, 234
                        ' and 234 on a full run.
                        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Salvate {0} righe su {1} righe totali su {2} righe previste", numSaved.ToString, ItemCurrent.ToString, ItemCount.ToString)
                    Else
                        BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Critical, "I primi campi del file CSV di aggiornamento non corrispondono a quelli richiesti")
                    End If
                Else
                    BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Critical, "Il file CSV di aggiornamento non contiene nessun campo")
                End If
            End Using
            ' 240 changed and 240 written succeeds; 233 changed gives False, and so does 234
            ' changed but 233 written.
            fResult = (ItemCurrent >= ItemCount) And (ItemCurrent = numSaved)
        Catch ex As Exception
            ' Any exception is logged as critical and the fix reports False; rows already written
            ' by earlier Update calls are not undone here.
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
End Class
