' Brings the ONU table up to revision 16 in two steps. It first reads the table's schema without
' data, and if DisposizioniSpeciali or QTAEsenti is still shorter than 50 characters it runs the
' script UPD000036.SQL. A failing script stops the patch before any data is changed. It then
' applies a tab-separated CSV of row changes: each marked record names an existing row by ID and
' code, every non-skipped column is copied into that row, and the row is saved on its own. RunFix
' returns True only when 566 rows were changed and the saves affected as many rows.
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.App
Imports System.Data.SqlClient
Imports Jallavik.Framework.Core.Log
Imports Jallavik.ADR.Datasets
Imports System.IO
Imports Jallavik.Framework.Data.Csv

<AutoFix(36, "Versione 2015.1 - Aggiornamento 566 materie ONU - ADR 2015", False, "ADRFUL")>
Public Class patchDB_036_201501
    Inherits absPatchSQL

    ''' <summary>
    ''' Bare file name; RunFix prefixes the application folder and the Update subfolder before
    ''' opening it.
    ''' </summary>
    Private sNomeFile As String = "LogONU-rev16.csv"

    Public Overrides ReadOnly Property CI As String
        Get
            Return "Versione 2015.1 - Aggiornamento 566 materie ONU - ADR 2015"
        End Get
    End Property

    Public Overrides ReadOnly Property DS As String
        Get
            Return String.Concat(CI, Environment.NewLine, _
                                 "ID:  36; AN: 1865", Environment.NewLine, _
                                 "Ridimensionamento colonne 6 e 7b della Tabella A - ADR", Environment.NewLine, _
                                 "Modificate 566 materie ONU (ID Revisione: 16)")
        End Get
    End Property

    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 36
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto As String
        Get
            Return "ADRFUL"
        End Get
    End Property

    Public Overrides Function RunFix() As Boolean
        ' Starts True so the data step can run when the schema is already current; the schema
        ' branch below sets it either way.
        Dim bReturn As Boolean = True

        Try
            Dim dsLividazione As New DataSet

            'Verifico se lo schema è già stato aggiornato
            Dim bLividazioneVecchia As Boolean = False
            Using daLividazione As New SqlDataAdapter(" SELECT * FROM dbo.ONU ", MyBase.ConnectionString)
                ' FillSchema with SchemaType.Source loads column definitions, including MaxLength,
                ' without reading any rows.
                daLividazione.FillSchema(dsLividazione, SchemaType.Source)
            End Using
            'Controllo se la tabella esiste e se i campi vecchi sono ancora lì dentro
            If dsLividazione.Tables.Count > 0 Then
                ' Example: a DisposizioniSpeciali column of length 30 marks the schema as old; a
                ' length of 50 or more, or a missing column, falls through to the QTAEsenti check.
                bLividazioneVecchia = dsLividazione.Tables(0).Columns.Contains("DisposizioniSpeciali") AndAlso _
                    dsLividazione.Tables(0).Columns("DisposizioniSpeciali").MaxLength < 50
                If Not bLividazioneVecchia Then
                    bLividazioneVecchia = dsLividazione.Tables(0).Columns.Contains("QTAEsenti") AndAlso _
                        dsLividazione.Tables(0).Columns("QTAEsenti").MaxLength < 50
                End If
            End If

            ' When no table came back, or both columns are missing or already at least 50 long,
            ' the schema counts as current and the script is not run.
            If bLividazioneVecchia Then
                ' The script's result decides whether the CSV step below runs at all.
                bReturn = MyBase.RunScript("UPD000036.SQL")
                If bReturn Then
                    BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, "Aggiornato lo schema della tabella 'ONU'")
                Else
                    BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, "Impossibile aggiornare lo schema della tabella 'ONU': le materie non verranno modificate!")
                End If
            Else
                BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, "Lo schema della tabella 'ONU' risulta essere aggiornato")
                bReturn = True
            End If

            If bReturn Then
                Dim iSalvati As Integer = 0
                'Costruisco il nome del file
                sNomeFile = String.Concat(My.Application.Info.DirectoryPath, "\Update\", sNomeFile)

                Me.ItemCurrent = 0
                ' Target for the result: exactly 566 rows must be changed and saved.
                Me.ItemCount = 566

                'Carica il file CSV di aggiornamento
                Using cCSV As New CsvReader(New StreamReader(sNomeFile), True, vbTab)
                    Dim iFields As Integer = cCSV.FieldCount - 1
                    If iFields >= 0 Then
                        ' GetFieldHeaders returns header names by column position; the check below
                        ' requires the first two to be RowState and ID, otherwise nothing is
                        ' changed and a critical line is logged.
                        Dim slFields() As String = cCSV.GetFieldHeaders()
                        'Verifio se il file è quello corretto
                        If slFields(0).Trim() = "RowState" AndAlso slFields(1).Trim() = "ID" Then

                            Dim dsadrfu As New adrfuDataSet
                            Using aONU As New adrfuDataSetTableAdapters.ONUTableAdapter()
                                ' With ClearBeforeFill each fill replaces the table's content, so
                                ' FindByID below sees only the row just requested.
                                aONU.ClearBeforeFill = True
                                'Legge i campi del file CSV

                                While cCSV.ReadNextRecord()
                                    Dim iCampi As Integer = 0
                                    ' Only records whose RowState field starts with "(2)" and
                                    ' whose ID is numeric are applied; other records are skipped
                                    ' without touching any counter.
                                    If cCSV(0).Trim().StartsWith("(2)") AndAlso IsNumeric(cCSV(1).Trim()) Then
                                        'Iniziamo a caricarci l'anima
                                        Dim iIDONU As Integer = CInt(cCSV(1).Trim())
                                        ' Column 3 holds the ONU code, used only to confirm that
                                        ' the row found by ID is the expected one.
                                        Dim sONU As String = cCSV(3).Trim()
                                        Dim rONU As adrfuDataSet.ONURow = Nothing
                                        ' An ID of zero or less is never looked up, so such a
                                        ' record ends in the not-found log.
                                        If iIDONU > 0 Then
                                            'Cerco la materia ONU
                                            aONU.FillByIDAlsoDeleted(dsadrfu.ONU, iIDONU)
                                            rONU = dsadrfu.ONU.FindByID(iIDONU)
                                            ' The stored code is compared untrimmed with the
                                            ' trimmed CSV value; any difference drops the row and
                                            ' logs it as not found.
                                            If rONU IsNot Nothing AndAlso rONU.ONU <> sONU Then rONU = Nothing
                                        End If
                                        If rONU IsNot Nothing Then
                                            'Categorie trovata: aggiorno i campi
                                            For i As Integer = 2 To iFields
                                                Dim sValue As String = cCSV(i).Trim()
                                                ' A value of "=" leaves the column as it is, and
                                                ' headers starting with "syscsv" are never applied.
                                                If sValue <> "=" AndAlso Not slFields(i).Trim().StartsWith("syscsv") Then
                                                    Dim sFieldName As String = slFields(i).Trim()
                                                    'Se il campo esiste...
                                                    If dsadrfu.ONU.Columns.Contains(sFieldName) Then
                                                        ' The token "<null>" writes DBNull, which no plain
                                                        ' CSV value can produce; "<empty>" writes an empty
                                                        ' string.
                                                        If sValue = "<null>" Then
                                                            rONU.Item(sFieldName) = DBNull.Value
                                                        ElseIf sValue = "<empty>" Then
                                                            rONU.Item(sFieldName) = String.Empty
                                                        ElseIf sFieldName = "CT" Or sFieldName = "IDRevisione" Then
                                                            ' A non-numeric CT or IDRevisione value is skipped,
                                                            ' yet the column still counts in iCampi below.
                                                            If IsNumeric(sValue) Then
                                                                rONU.Item(sFieldName) = CInt(sValue)
                                                            End If
                                                        ElseIf sFieldName = "Divieto" Then
                                                            If IsNumeric(sValue) Then
                                                                ' CByte throws for values outside 0 to 255, e.g.
                                                                ' "300", and the Catch then ends the whole run with
                                                                ' False.
                                                                rONU.Divieto = CByte(sValue)
                                                            End If
                                                        Else
                                                            rONU.Item(sFieldName) = sValue
                                                        End If
                                                        iCampi += 1
                                                    End If
                                                End If
                                            Next
                                            ' A row with no applied column is neither saved nor
                                            ' counted, so the 566 target counts only rows with at
                                            ' least one change.
                                            If iCampi > 0 Then
                                                ' Update on a single row returns the rows affected,
                                                ' which is added to iSalvati and later compared with
                                                ' ItemCurrent.
                                                iSalvati += aONU.Update(rONU)
                                                Me.ItemCurrent += 1
                                                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "{0}) Effettuate {1} modifiche alla materia ONU '{2}' (ID: '{3}')", Me.ItemCurrent.ToString(), iCampi, rONU.ONU, rONU.ID)
                                            End If
                                        Else
                                            'Categoria NON trovata
                                            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Critical, "Impossibile trovare la materia ONU '{0}' (ID: '{1}')", sONU, iIDONU.ToString())
                                        End If
                                    End If
                                End While
                            End Using

                            'Salva le variazioni
                            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Salvate {0} righe su {1} righe totali su {2} righe previste", iSalvati.ToString(), Me.ItemCurrent.ToString(), Me.ItemCount.ToString())
                        Else
                            BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Critical, "I primi campi del file CSV di aggiornamento non corrispondono a quelli richiesti")
                        End If
                    Else
                        BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Critical, "Il file CSV di aggiornamento non contiene nessun campo")
                    End If
                End Using

                'Controllo se ho fatto tutte le modifiche
                bReturn = (Me.ItemCount = Me.ItemCurrent) And (Me.ItemCurrent = iSalvati)
            End If


        Catch ex As Exception
            ' An exception, for example a missing CSV file, replaces the result computed above,
            ' which needed ItemCurrent to equal both 566 and iSalvati.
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
