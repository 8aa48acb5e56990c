' Applies a fixed data patch to the ONU table. It reads a tab-separated CSV from the Update folder
' beside the executable. For each marked record it loads the matching database row by ID, checks
' the row's description, copies the changed columns and saves the row. The properties give the
' patch number, product code, description text and version bytes that the update framework reads.
' RunFix does the work and reports progress through ItemCurrent and ItemCount, and it returns True
' only when exactly the expected number of rows were changed and saved.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Csv
Imports Jallavik.Framework.AutoUpdater
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.ADR.Datasets

''' <summary>
''' The attribute repeats the patch number 47, the description and the product code that ID, CI and
''' Prodotto return, so keep both places in step when changing either.
''' </summary>
<AutoFix(47, "Versione 2017.2 - ADR 2017: Modificate 7 materie ONU", False, "ADRFUL")> _
Public Class patchDB_047_201702
    Inherits absPatchSQL


    Public Overrides ReadOnly Property CI() As String
        Get
            Return "Versione 2017.2 - ADR 2017: Modificate 7 materie ONU"
        End Get
    End Property

    Public Overrides ReadOnly Property DS() As String
        Get
            ' The detail text starts with the short description from CI and adds fixed lines; it
            ' is for display and drives nothing in RunFix.
            Return CI & Environment.NewLine & _
                   "ID:  47; 2542;2722" & Environment.NewLine & _
                   "Emendamento 1 in vigore dal 3 gen. 2018 (ECE/TRANS/WP.15/237)" & Environment.NewLine & _
                   "Corrigendum 1 ADR 2017" & Environment.NewLine & _
                   "(ID Revisione: 19)"
        End Get
    End Property

    Public Overrides ReadOnly Property ID() As Integer
        Get
            Return 47
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto() As String
        Get
            Return "ADRFUL"
        End Get
    End Property

    ''' <summary>
    ''' This is a bare file name that RunFix turns into a full path before opening it.
    ''' </summary>
    Private sNomeFile As String = "LogONU-rev19.csv"

    Public Overrides Function RunFix() As Boolean
        Dim bFixOK As Boolean = True
        Try
            Dim iNumTot As Integer = 0
            Dim db As New adrfuDataSet

            ' The file is expected at the application directory plus \Update\LogONU-rev19.csv.
            sNomeFile = My.Application.Info.DirectoryPath & "\Update\" & sNomeFile

            ItemCurrent = 0
            ' Seven rows are expected, and the final success test compares this with the rows
            ' actually changed, so it must match the records in the CSV that should apply.
            ItemCount = 7

            ' The reader treats the first line as headers and splits fields on tabs.
            Using cCSV As New CsvReader(New IO.StreamReader(sNomeFile), True, CChar(vbTab))

                ' This is the index of the last column, not a count, so a file with no fields
                ' yields -1 and is rejected below.
                Dim iNumColonne As Integer = cCSV.FieldCount - 1

                If iNumColonne >= 0 Then
                    Dim aFieldNames() As String = cCSV.GetFieldHeaders()

                    ' The first two headers must be RowState and ID, because the loop reads the
                    ' state marker from column 0 and the key from column 1 by position.
                    If aFieldNames(0).Trim = "RowState" AndAlso _
                       aFieldNames(1).Trim = "ID" Then

                        Using TbAdpONU As New adrfuDataSetTableAdapters.ONUTableAdapter
                            ' Each fill empties db.ONU first, so the table holds at most the row
                            ' for the current ID and FindByID cannot return a row from an earlier
                            ' record.
                            TbAdpONU.ClearBeforeFill = True

                            Dim drONU As adrfuDataSet.ONURow

                            While cCSV.ReadNextRecord()
                                Dim iNumCampiAggiornati As Integer = 0
                                ' Only records whose state field starts with "(2)" and whose ID is
                                ' numeric are applied; all others are skipped without logging or
                                ' counting.
                                If cCSV.Item(0).Trim.StartsWith("(2)") AndAlso _
                                   IsNumeric(cCSV.Item(1).Trim) Then

                                    Dim iIDONU As Integer = CInt(cCSV.Item(1).Trim)
                                    ' Column 3 holds the expected current description, used as a
                                    ' guard against changing the wrong row.
                                    Dim sDescrizioneONU As String = cCSV.Item(3).Trim
                                    drONU = Nothing

                                    If iIDONU > 0 Then
                                        TbAdpONU.FillByIDAlsoDeleted(db.ONU, iIDONU)
                                        drONU = db.ONU.FindByID(iIDONU)

                                        ' If the stored description differs from the CSV one, the
                                        ' row is treated as not found, so a record for ID 2542
                                        ' with non-matching text is logged as a warning and left
                                        ' unchanged.
                                        If drONU IsNot Nothing AndAlso _
                                           drONU.ONU <> sDescrizioneONU Then

                                            drONU = Nothing
                                        End If
                                    End If

                                    If drONU IsNot Nothing Then
                                        ' Columns from index 2 onward are applied, which includes
                                        ' the description column, so that value is rewritten
                                        ' unchanged when its header names a table column.
                                        For iCol As Integer = 2 To iNumColonne
                                            Dim sCampoValore As String = cCSV.Item(iCol).Trim
                                            ' "=" marks a field to leave as it is, and headers
                                            ' starting with syscsv never reach the database.
                                            If sCampoValore <> "=" AndAlso _
                                               Not aFieldNames(iCol).Trim.StartsWith("syscsv") Then

                                                Dim sCampoDB As String = aFieldNames(iCol).Trim
                                                ' Headers with no matching table column are ignored
                                                ' and do not count as updates.
                                                If db.ONU.Columns.Contains(sCampoDB) Then
                                                    ' The markers "<null>" and "<empty>" tell a database
                                                    ' null apart from an empty string, which a plain CSV
                                                    ' field cannot express.
                                                    If sCampoValore = "<null>" Then
                                                        drONU(sCampoDB) = Convert.DBNull
                                                    ElseIf sCampoValore = "<empty>" Then
                                                        drONU(sCampoDB) = String.Empty
                                                    ElseIf sCampoDB = "CT" Or _
                                                           sCampoDB = "IDRevisione" Then
                                                        ' CT and IDRevisione are stored as integers and
                                                        ' Divieto as a byte; a non-numeric value leaves the
                                                        ' field as it was but is still counted below.
                                                        If IsNumeric(sCampoValore) Then
                                                            drONU(sCampoDB) = CInt(sCampoValore)
                                                        End If
                                                    ElseIf sCampoDB = "Divieto" Then
                                                        If IsNumeric(sCampoValore) Then
                                                            drONU.Divieto = CByte(sCampoValore)
                                                        End If
                                                    Else
                                                        drONU(sCampoDB) = sCampoValore
                                                    End If

                                                    iNumCampiAggiornati += 1
                                                End If
                                            End If
                                        Next

                                        ' A row is saved only if at least one field was set, and
                                        ' Update returns the rows written, normally 1, which
                                        ' accumulates in iNumTot.
                                        If iNumCampiAggiornati > 0 Then
                                            iNumTot += TbAdpONU.Update(drONU)

                                            ' ItemCurrent serves both as the progress value and as
                                            ' the sequence number in the log line.
                                            ItemCurrent += 1

                                            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, _
                                                                                        "{0}) Effettuate {1} modifiche alla materia ONU '{2}' (ID: '{3}')", _
                                                                                        ItemCurrent.ToString, _
                                                                                        CStr(iNumCampiAggiornati), _
                                                                                        drONU.ONU, _
                                                                                        CStr(drONU.ID))
                                        End If
                                    Else
                                        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, _
                                                                                      "Impossibile trovare la materia ONU '{0}' (ID: '{1}')", _
                                                                                      sDescrizioneONU, _
                                                                                      iIDONU.ToString)
                                    End If
                                End If
                            End While
                        End Using

                        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, _
                                                                      "Salvate {0} righe su {1} righe totali su {2} righe previste", _
                                                                      iNumTot.ToString, _
                                                                      ItemCurrent.ToString, _
                                                                      ItemCount.ToString)

                    Else
                        BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Critical, _
                                                                "I primi campi del file CSV di aggiornamento non corrispondono a quelli richiesti")
                    End If

                Else
                    BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Critical, _
                                                            "Il file CSV di aggiornamento non contiene nessun campo")
                End If
            End Using

            ' Comparisons bind tighter than And, so this reads (ItemCount = ItemCurrent) And
            ' (ItemCurrent = iNumTot). With 7 rows changed and 7 saved it is True. If one
            ' description mismatches, ItemCurrent is 6 and the fix fails, and a bad header or
            ' empty file leaves ItemCurrent at 0.
            bFixOK = ItemCount = ItemCurrent And ItemCurrent = iNumTot
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
            ' Any exception, such as an unreadable CSV file, is logged as critical and makes the
            ' fix fail.
            bFixOK = False
        End Try

        Return bFixOK
    End Function


    Default Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
        Get
            ' Index 1 returns 9, index 2 returns 2 and any other index returns 0.
            Select Case byIndice
                Case 1 : Return 9
                Case 2 : Return 2
                Case Else : Return 0
            End Select
        End Get
    End Property

End Class
