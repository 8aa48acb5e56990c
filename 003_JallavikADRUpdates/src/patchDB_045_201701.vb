' Inserts new ONU rows for revision 18 from a tab-separated file in the Update folder under the
' application directory. RunFix checks the header and turns each applicable record with a negative
' ID into a new row. It fills that row's columns from the file with the same markers the update
' patches use and adds it to one dataset. A single Update after the loop writes all the new rows.
' Success requires 13 added rows and 13 rows reported as written.
Imports Jallavik.ADR.Datasets
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Csv
Imports System.IO

''' <summary> Versione 2017.1 - ADR 2017: Aggiunte 13 materie ONU </summary>
<AutoFix(45, "Versione 2017.1 - ADR 2017: Aggiunte 13 materie ONU", False, "ADRFUL")> Public Class patchDB_045_201701
    Inherits absPatchSQL
    ''' <summary>
    ''' Holds only the file name until RunFix runs; RunFix then replaces it with the full path built
    ''' from it.
    ''' </summary>
    Private sNomeFile As String = "LogONU-rev18add.csv"

    ''' <summary>ID: 45; AN: 2371
    ''' Aggiunte 13 materie ONU (ID Revisione: 18)</summary>
    Public Overrides ReadOnly Property DS As String
        Get
            Return CI & Environment.NewLine & _
                   "ID:  45; AN: 2371" & Environment.NewLine & _
                   "Aggiunte 13 materie ONU (ID Revisione: 18)"
        End Get
    End Property

    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 45
        End Get
    End Property

    Public Overrides ReadOnly Property CI As String
        Get
            Return "Versione 2017.1 - ADR 2017: Aggiunte 13 materie ONU"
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
            ' A missing file makes the StreamReader constructor throw, and the Catch turns that
            ' into False.
            sNomeFile = My.Application.Info.DirectoryPath & "\Update\" & sNomeFile

            ItemCurrent = 0
            ItemCount = 13
            Using CSV As New CsvReader(New StreamReader(sNomeFile), True, Chr(9))
                Dim nFields As Integer = CSV.FieldCount - 1
                If nFields >= 0 Then
                    Dim arrFields() As String = CSV.GetFieldHeaders()
                    ' The first two headers must be RowState and ID, because the loop reads the
                    ' state from field 0, the key from field 1 and the name from field 3; any
                    ' other layout is logged as critical and nothing is inserted.
                    If arrFields(0).Trim() = "RowState" AndAlso arrFields(1).Trim() = "ID" Then

                        ' One dataset collects every new row so they can be written together after
                        ' the loop; nothing reaches the database before the loop ends.
                        Dim dsADR As New adrfuDataSet
                        Do While CSV.ReadNextRecord()
                            'per rindondare al numero del DB
                            Dim numFields As Integer = 0

                            ' Only records whose state starts with (2) and whose ID is numeric are
                            ' considered.
                            If CSV(0).Trim().StartsWith("(2)") AndAlso IsNumeric(CSV(1).Trim()) Then
                                Dim idONU As Integer = CInt(CSV(1).Trim())
                                Dim nome As String = CSV(3).Trim()
                                Dim rig As adrfuDataSet.ONURow = Nothing

                                ' A negative ID marks a record to insert; zero or positive IDs
                                ' leave rig as Nothing and the record is skipped with no log line.
                                ' The ID value itself is never copied into the row, because the
                                ' column loop starts at field 2.
                                If idONU < 0 Then
                                    rig = dsADR.ONU.NewONURow
                                End If

                                If Not rig Is Nothing Then
                                    For numField As Integer = 2 To nFields
                                        Dim sVal As String = CSV(numField).Trim()
                                        ' A value of = means unchanged and headers starting with
                                        ' syscsv are skipped; headers with no matching column are
                                        ' ignored.
                                        If sVal <> "=" AndAlso _
                                            Not arrFields(numField).Trim().StartsWith("syscsv") Then
                                            Dim colName As String = arrFields(numField).Trim()
                                            If dsADR.ONU.Columns.Contains(colName) Then
                                                ' <null> and <empty> become DBNull and an empty
                                                ' string; a non-numeric value for CT, IDRevisione or
                                                ' Divieto leaves the new row's default in place, and
                                                ' a Divieto above 255 makes CByte throw and fails
                                                ' the whole fix.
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
                                                numFields += 1
                                            End If
                                        End If
                                    Next

                                    ' A record with no applied column is neither added to the
                                    ' table nor counted.
                                    If numFields > 0 AndAlso rig.RowState = DataRowState.Detached Then
                                        dsADR.ONU.AddONURow(rig)
                                        ItemCurrent += 1
                                        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "{0}) Aggiunta nuova materia ONU '{1}'", ItemCurrent.ToString, rig.ONU)
                                    End If
                                End If
                            End If
                        Loop

                        Using adpt As New adrfuDataSetTableAdapters.ONUTableAdapter()
                            ' Update inserts every row added to the table and returns how many it
                            ' wrote, for example 13 after a full file; if it throws, the summary
                            ' is not logged and the fix returns False.
                            numSaved = adpt.Update(dsADR.ONU)
                            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Salvate {0} righe su {1} righe totali su {2} righe previste", numSaved.ToString, ItemCurrent.ToString, ItemCount.ToString)
                        End Using
                    Else
                        BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Critical, "I primi campi del file CSV di aggiornamento non corrispondono a quelli richiesti")
                    End If
                Else
                    BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Critical, "Il file CSV di aggiornamento non contiene nessun campo")
                End If
            End Using
            ' 13 rows added and 13 written succeeds; 12 added, or 13 added but 12 written, gives
            ' False.
            fResult = (ItemCount = ItemCurrent) And (ItemCurrent = numSaved)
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
End Class
