' Inserts new ONU rows read from a tab-separated CSV with the same layout as the revision 16
' change file. Each record whose RowState field starts with "(2)" and whose ID is negative becomes
' a new detached row. That row is filled column by column from the headers and added to an
' in-memory ONU table, and nothing is written until every record has been read. A single
' table-adapter Update then inserts all added rows together. RunFix returns True only when exactly
' 20 rows were added and 20 were saved.
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.ADR.Datasets
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Csv
Imports System.IO

<AutoFix(37, "Versione 2015.1 - Aggiunta 20 materie ONU - ADR 2015", False, "ADRFUL")>
Public Class patchDB_037_201501
    Inherits absPatchSQL

    ''' <summary>
    ''' Bare file name; RunFix prefixes the application folder and the Update subfolder before
    ''' opening it.
    ''' </summary>
    Private sNomeFile As String = "LogONU-rev16add.csv"

    Public Overrides ReadOnly Property CI As String
        Get
            Return "Versione 2015.1 - Aggiunta 20 materie ONU - ADR 2015"
        End Get
    End Property

    Public Overrides ReadOnly Property DS As String
        Get
            Return String.Concat(CI, Environment.NewLine, _
                                 "ID:  37; AN: 1865", Environment.NewLine, _
                                 "Aggiunte 20 materie ONU (ID Revisione: 16)")
        End Get
    End Property

    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 37
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto As String
        Get
            Return "ADRFUL"
        End Get
    End Property

    Public Overrides Function RunFix() As Boolean
        Dim bReturn As Boolean = True

        Try
            Dim iSalvati As Integer = 0
            'Costruisco il nome del file
            sNomeFile = String.Concat(My.Application.Info.DirectoryPath, "\Update\", sNomeFile)

            Me.ItemCurrent = 0
            ' Exactly 20 rows must be added and saved for True.
            Me.ItemCount = 20

            'Carica il file CSV di aggiornamento
            Using cCSV As New CsvReader(New StreamReader(sNomeFile), True, vbTab)
                Dim iFields As Integer = cCSV.FieldCount - 1
                If iFields >= 0 Then
                    Dim slFields() As String = cCSV.GetFieldHeaders()
                    'Verifio se il file è quello corretto
                    If slFields(0).Trim() = "RowState" AndAlso slFields(1).Trim() = "ID" Then

                        ' The dataset serves as a staging area: new rows accumulate in its ONU
                        ' table until the single Update after the loop.
                        Dim dsadrfu As New adrfuDataSet
                        'Legge i campi del file CSV

                        While cCSV.ReadNextRecord()
                            Dim iCampi As Integer = 0
                            If cCSV(0).Trim().StartsWith("(2)") AndAlso IsNumeric(cCSV(1).Trim()) Then
                                'Iniziamo a caricarci l'anima
                                Dim iIDONU As Integer = CInt(cCSV(1).Trim())
                                Dim sONU As String = cCSV(3).Trim()
                                Dim rONU As adrfuDataSet.ONURow = Nothing
                                ' Only a negative ID marks a record to insert; zero or positive
                                ' IDs are ignored, and the CSV ID itself is never copied because
                                ' the field loop starts at column 2.
                                If iIDONU < 0 Then
                                    rONU = dsadrfu.ONU.NewONURow()
                                End If
                                If rONU IsNot Nothing Then
                                    ' Columns are matched by header name; "=" values and "syscsv"
                                    ' headers are skipped, "<null>" writes DBNull and "<empty>" an
                                    ' empty string.
                                    For i As Integer = 2 To iFields
                                        Dim sValue As String = cCSV(i).Trim()
                                        If sValue <> "=" AndAlso Not slFields(i).Trim().StartsWith("syscsv") Then
                                            Dim sFieldName As String = slFields(i).Trim()
                                            'Se il campo esiste...
                                            If dsadrfu.ONU.Columns.Contains(sFieldName) Then
                                                If sValue = "<null>" Then
                                                    rONU.Item(sFieldName) = DBNull.Value
                                                ElseIf sValue = "<empty>" Then
                                                    rONU.Item(sFieldName) = String.Empty
                                                ElseIf sFieldName = "CT" Or sFieldName = "IDRevisione" Then
                                                    If IsNumeric(sValue) Then
                                                        rONU.Item(sFieldName) = CInt(sValue)
                                                    End If
                                                ElseIf sFieldName = "Divieto" Then
                                                    ' Non-numeric CT, IDRevisione or Divieto values
                                                    ' leave the column unset but still count toward
                                                    ' iCampi; CByte throws above 255 and the Catch ends
                                                    ' the run.
                                                    If IsNumeric(sValue) Then
                                                        rONU.Divieto = CByte(sValue)
                                                    End If
                                                Else
                                                    rONU.Item(sFieldName) = sValue
                                                End If
                                                iCampi += 1
                                            End If
                                        End If
                                    Next
                                    ' A record with no applied column is dropped rather than
                                    ' added.
                                    If iCampi > 0 Then
                                        ' A row from NewONURow stays Detached until AddONURow, so
                                        ' this guard adds each new row once.
                                        If rONU.RowState = DataRowState.Detached Then
                                            dsadrfu.ONU.AddONURow(rONU)
                                            ' ItemCurrent counts rows added to the staging table,
                                            ' not rows saved.
                                            Me.ItemCurrent += 1
                                            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "{0}) Aggiunta nuova materia ONU '{1}'", Me.ItemCurrent.ToString(), rONU.ONU)
                                        End If
                                    End If
                                End If
                            End If
                        End While

                        'Salva le variazioni
                        Using aONU As New adrfuDataSetTableAdapters.ONUTableAdapter()
                            ' Update on the whole table sends every added row as an insert and
                            ' returns how many rows were affected, e.g. 20 when all inserts
                            ' succeed.
                            iSalvati = aONU.Update(dsadrfu.ONU)
                            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Salvate {0} righe su {1} righe totali su {2} righe previste", iSalvati.ToString(), Me.ItemCurrent.ToString(), Me.ItemCount.ToString())
                        End Using
                    Else
                        BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Critical, "I primi campi del file CSV di aggiornamento non corrispondono a quelli richiesti")
                    End If
                Else
                    BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Critical, "Il file CSV di aggiornamento non contiene nessun campo")
                End If
            End Using

            'Controllo se ho fatto tutte le modifiche
            bReturn = (Me.ItemCount = Me.ItemCurrent) And (Me.ItemCurrent = iSalvati)

        Catch ex As Exception
            ' Any exception, from a missing file to a failed insert, is logged with its details
            ' and gives False.
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
            bReturn = False
        End Try

        Return bReturn
    End Function

    Default Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1
                    ' Index 1 gives 8, index 2 gives 1 and any other index gives 0.
                    Return 8
                Case 2
                    Return 1
                Case Else
                    Return 0
            End Select
        End Get
    End Property
End Class
