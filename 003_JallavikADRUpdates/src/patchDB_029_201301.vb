' Applies a tab-separated revision file, LogONU-rev14.csv in the application's Update folder, to
' the ONU table. RunFix reads one record at a time and loads the matching row by ID, or makes a
' new row. It copies each listed column into that row and saves it at once through the table
' adapter. The patch succeeds only when exactly 144 rows were saved. A header mismatch, a missing
' file or a database error logs a critical entry and returns False.
Imports Jallavik.Framework.AutoUpdater.Core

Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data.Csv
Imports Jallavik.Framework.Core.Log


Imports System.Data
Imports System.Data.SqlClient


''' <summary>
''' The attribute repeats the values that ID, CI and Prodotto return, so the two should be changed
''' together.
''' </summary>
<AutoFix(29, "Versione 2013.1 - Correzione 144 numeri ONU", False, "ADRFUL")>
Public Class patchDB_029_201301
    Inherits absPatchSQL

    ''' <summary>
    ''' Holds only the file name until RunFix prefixes it with the application folder and
    ''' "\Update\". The field keeps that full path afterwards.
    ''' </summary>
    Dim sNomeFile As String = "LogONU-rev14.csv"

    Public Overrides ReadOnly Property CI As String
        Get
            Return "Versione 2013.1 - Correzione 144 numeri ONU"
        End Get
    End Property

    Public Overrides ReadOnly Property DS As String
        Get
            Return CI & Environment.NewLine & "ID: 29; AN: 1317" & Environment.NewLine & "Correzione 144 numeri ONU (ID Revisione: 14)"
        End Get
    End Property

    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 29
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto As String
        Get
            Return "ADRFUL"
        End Get
    End Property

    ''' <summary>
    ''' Each record changes at most one ONU row, and each row is saved before the next record is
    ''' read. Rows saved by earlier records stay in the database even if a later record throws.
    ''' </summary>
    Public Overrides Function RunFix() As Boolean
        Dim boRes As Boolean = False

        Try
            ' Dichiarazione variabili
            sNomeFile = My.Application.Info.DirectoryPath & "\Update\" & sNomeFile
            Me.ItemCount = 144

            ' Codice
            Using ooReader As New Jallavik.Framework.Data.Csv.CsvReader(New System.IO.StreamReader(sNomeFile), True, ControlChars.Tab)
                ' The first line of the file is read as headers, returned below by
                ' GetFieldHeaders. iLoop becomes the index of the last field, so a file with no
                ' fields gives -1.
                Dim iLoop As Integer

                ' Leggiamo l'intestazione dei campi
                iLoop = ooReader.FieldCount - 1

                If iLoop >= 0 Then
                    Dim saFields() As String = ooReader.GetFieldHeaders

                    ' Columns 0 and 1 are used as row markers and key, not as data. A header with
                    ' a single field throws IndexOutOfRangeException, which is caught and returns
                    ' False.
                    If saFields(0).Trim = "RowState" AndAlso saFields(1).Trim = "ID" Then
                        Dim oDS As New Jallavik.ADR.Datasets.adrfuDataSet
                        With oDS
                            Using oTA As New Datasets.adrfuDataSetTableAdapters.ONUTableAdapter
                                ' Every FillByID empties the ONU table first. The table therefore
                                ' holds at most the one row just fetched, and FindByID only sees
                                ' that row.
                                oTA.ClearBeforeFill = True

                                Do While ooReader.ReadNextRecord
                                    Dim iCount As Integer = 0

                                    ' Records whose first field lacks the "(2)" prefix, or whose
                                    ' ID is not numeric, are skipped. They do not count toward the
                                    ' 144.
                                    If ooReader.Item(0).Trim.StartsWith("(2)") AndAlso IsNumeric(ooReader.Item(1).Trim) Then
                                        Dim iID As Integer = CInt(ooReader.Item(1).Trim)

                                        Dim oRows As Datasets.adrfuDataSet.ONURow = Nothing

                                        ' An ID of zero or less, or an ID not found in the
                                        ' database, produces a new detached row. That row is
                                        ' inserted rather than updated.
                                        If iID > 0 Then
                                            oTA.FillByID(oDS.ONU, iID)

                                            oRows = .ONU.FindByID(iID)

                                            If oRows Is Nothing Then
                                                oRows = .ONU.NewONURow
                                            End If
                                        Else
                                            oRows = .ONU.NewONURow
                                        End If

                                        With oRows
                                            ' Starts at 2 because fields 0 and 1 are RowState and
                                            ' ID, which were handled above.
                                            For iField As Integer = 2 To iLoop
                                                Dim sValue As String = ooReader.Item(iField).Trim

                                                ' "=" marks a field left unchanged. Headers starting
                                                ' with "syscsv" are never copied.
                                                If Not (sValue = "=" OrElse saFields(iField).Trim.StartsWith("syscsv")) Then
                                                    Dim sCol As String = saFields(iField).Trim

                                                    ' Headers that are not columns of the ONU table are
                                                    ' ignored silently and do not add to iCount.
                                                    If oDS.ONU.Columns.Contains(sCol) Then
                                                        If sValue = "<null>" Then
                                                            .Item(sCol) = Convert.DBNull
                                                        ElseIf sValue = "<empty>" Then
                                                            .Item(sCol) = String.Empty
                                                        ElseIf sCol = "CT" Or sCol = "IDRevisione" Then
                                                            If IsNumeric(sValue) Then
                                                                .Item(sCol) = CInt(sValue)
                                                            End If
                                                        ElseIf sCol = "Divieto" Then
                                                            ' Divieto goes through the typed property as a Byte.
                                                            ' A value above 255 makes CByte throw, and the whole
                                                            ' patch returns False.
                                                            If IsNumeric(sValue) Then
                                                                .Divieto = CByte(sValue)
                                                            End If
                                                        Else
                                                            .Item(sCol) = sValue
                                                        End If

                                                        iCount += 1
                                                    End If
                                                End If
                                            Next

                                            ' A record whose fields were all "=" or ignored is
                                            ' neither saved nor counted. One such record among 144
                                            ' makes the result False.
                                            If iCount > 0 Then
                                                ' Detached means the row came from NewONURow. It
                                                ' must be added to the table before Update, or the
                                                ' adapter would not insert it.
                                                If .RowState = DataRowState.Detached Then
                                                    oDS.ONU.AddONURow(oRows)

                                                    Jallavik.Framework.App.BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Aggiunta nuova materia ONU '{0}'", oRows.ONU)
                                                Else
                                                    Jallavik.Framework.App.BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Effettuate {0} modifiche alla materia ONU '{1}' (ID: '{2}')", iCount, oRows.ONU, oRows.ID)
                                                End If

                                                ' Passing the single row writes an INSERT or an
                                                ' UPDATE according to its RowState.
                                                oTA.Update(oRows)

                                                Me.ItemCurrent += 1
                                            End If
                                        End With
                                    End If
                                Loop
                            End Using
                        End With
                    Else
                        Jallavik.Framework.App.BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Critical, "I primi campi del file CSV di aggiornamento non corrispondono a quelli richiesti")
                    End If
                Else
                    Jallavik.Framework.App.BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Critical, "Il file CSV di aggiornamento non contiene nessun campo")
                End If
            End Using

            ' For example, 143 saved rows give 144 = 143, which is False, even if no error was
            ' raised.
            boRes = (Me.ItemCount = Me.ItemCurrent)
        Catch ex As Exception
            Jallavik.Framework.App.BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)

            boRes = False
        End Try

        Return boRes
    End Function

    ''' <summary>
    ''' Index 1 returns 7, index 2 returns 1, and any other index returns 0.
    ''' </summary>
    Default Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1
                    Return 7

                Case 2
                    Return 1

                Case Else
                    Return 0

            End Select
        End Get
    End Property

End Class
