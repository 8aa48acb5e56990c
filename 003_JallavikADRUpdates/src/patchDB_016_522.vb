' Corrects single fields of eleven ONU rows chosen by primary key. Each corrected row is stamped
' with revision 8, so running the patch again does not repeat the work. RunFix loads all eleven
' rows into one typed dataset, then for each key looks up the row, changes one column when its
' IDRevisione is below 8, and advances ItemCurrent whenever the row exists. Only modified rows are
' sent back through the adapter, and the result is True only when all eleven rows were found.
' Missing rows produce warnings in the global logger.
Imports System.Data.SqlClient
Imports System.Windows.Forms.Control
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Config
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.AutoUpdater

''' <summary>
''' Versione 5.2.2 - Correzione 11 numeri ONU (814)
''' </summary>
<AutoFix(16, "Versione 5.2.2 - Correzione 11 numeri ONU", False, "ADRFUL")> _
Public Class patchDB_016_522
    Inherits absPatchSQL

#Region " Properties "

    ''' <summary>
    ''' Version 5.2.2: index 1 gives 5, while index 2 and any other index both give 2.
    ''' </summary>
    Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1 : Return 5 ' Major
                Case 2 : Return 2 ' Minor
                Case Else
                    Return 2
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property CI() As String
        Get
            Return "Versione 5.2.2 - Correzione 11 numeri ONU"
        End Get
    End Property

    ''' <summary>
    ''' Description lines: the CI title, "ID: 16; AN: 814", then the list of ONU numbers touched.
    ''' </summary>
    Public Overrides ReadOnly Property DS() As String
        Get
            Dim sb As New System.Text.StringBuilder
            sb.Append(Me.CI)
            sb.Append(Environment.NewLine)
            sb.Append("ID: ")
            sb.Append(Me.ID)
            sb.Append("; AN: 814")
            sb.Append(Environment.NewLine)
            sb.Append("Correzioni numeri ONU 2478, 2480, 2483, 2810, 2811, 2813, 2870, 3131")
            Return sb.ToString
        End Get
    End Property

    Public Overrides ReadOnly Property ID() As Integer
        Get
            Return 16
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto() As String
        Get
            Return "ADRFUL"
        End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Corrections are applied in memory first and written in a single Update at the end. Success
    ''' depends on finding the rows, not on whether any of them still needed changing.
    ''' </summary>
    Public Overrides Function RunFix() As Boolean
        Dim bRes As Boolean = False
        Try
            ' ItemCount equals the number of row keys handled below. ItemCurrent rises by one for
            ' each row found, whether it is corrected now or was corrected earlier.
            Me.ItemCount = 11
            Me.ItemCurrent = 0
            ' Revision stamp for this hotfix. Example: a row at revision 5 gives 5 < 8, so it is
            ' corrected and becomes 8; on the next run 8 < 8 is false and the row is only logged
            ' as already correct.
            Dim iIDHotFix As Integer = 8
            Dim ds As ADR.Datasets.adrfuDataSet = New ADR.Datasets.adrfuDataSet
            ' Riempiamo la tabella "ONU", impedendo di svuotare
            ' la tabella prima di eseguire il caricamento...
            Using ta As ADR.Datasets.adrfuDataSetTableAdapters.ONUTableAdapter = New ADR.Datasets.adrfuDataSetTableAdapters.ONUTableAdapter
                ' Without this, each FillByID would empty ds.ONU first, only the last row loaded
                ' (ID 2274) would remain, and the other ten lookups would all fail.
                ta.ClearBeforeFill = False
                ta.FillByID(ds.ONU, 691)  ' ONU 2478
                ta.FillByID(ds.ONU, 693)  ' ONU 2480
                ta.FillByID(ds.ONU, 1996) ' ONU 2483
                ta.FillByID(ds.ONU, 816)  ' ONU 2810
                ' IDs 816 and 818 are both rows for ONU 2810, and each receives a different
                ' DisposizioniSpeciali value below.
                ta.FillByID(ds.ONU, 818)  ' ONU 2810
                ' Three rows, 819, 820 and 1557, carry ONU 2811, and each gets its own
                ' CodiceRestrizioneGalleria value.
                ta.FillByID(ds.ONU, 819)  ' ONU 2811
                ta.FillByID(ds.ONU, 820)  ' ONU 2811
                ta.FillByID(ds.ONU, 1557) ' ONU 2811
                ta.FillByID(ds.ONU, 1561) ' ONU 2813
                ta.FillByID(ds.ONU, 2099) ' ONU 2870
                ta.FillByID(ds.ONU, 2274) ' ONU 3131
            End Using

            ' Andiamo a cercare la riga tabella "ONU" con l'ID corrispondente...
            Dim drONU As ADR.Datasets.adrfuDataSet.ONURow

            ' ONU 2478
            drONU = ds.ONU.FindByID(691)
            ' The same pattern repeats for every key. A missing row logs a Warning and does not
            ' advance ItemCurrent; an existing row is counted whether it is corrected now or is
            ' already at revision 8.
            If Not drONU Is Nothing Then
                If drONU.IDRevisione < iIDHotFix Then
                    ' Only DisposizioniSpeciali changes for this row; every other column keeps its
                    ' stored value.
                    drONU.DisposizioniSpeciali = "274"
                    drONU.IDRevisione = iIDHotFix
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Info, "Corretta materia ONU {0} (ID: {1})", drONU.ONU, drONU.ID.ToString)
                Else
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Info, "La materia ONU {0} (ID: {1}) risulta essere già corretta", drONU.ONU, drONU.ID.ToString)
                End If
                Me.ItemCurrent += 1
            Else
                ' The ONU number and ID are literal strings here because drONU is Nothing and
                ' cannot supply them.
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Warning, "Impossibile trovare la materia ONU {0} (ID: {1})", "2478", "691")
            End If

            ' ONU 2480
            drONU = ds.ONU.FindByID(693)
            If Not drONU Is Nothing Then
                If drONU.IDRevisione < iIDHotFix Then
                    ' The IDRevisione stamp on the next line is what keeps later runs out of this
                    ' branch; without it the row would be rewritten every time.
                    drONU.CodiceRestrizioneGalleria = "C/D"
                    drONU.IDRevisione = iIDHotFix
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Info, "Corretta materia ONU {0} (ID: {1})", drONU.ONU, drONU.ID.ToString)
                Else
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Info, "La materia ONU {0} (ID: {1}) risulta essere già corretta", drONU.ONU, drONU.ID.ToString)
                End If
                Me.ItemCurrent += 1
            Else
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Warning, "Impossibile trovare la materia ONU {0} (ID: {1})", "2480", "693")
            End If

            ' ONU 2483
            drONU = ds.ONU.FindByID(1996)
            If Not drONU Is Nothing Then
                If drONU.IDRevisione < iIDHotFix Then
                    ' For this row the corrected column is QTAEsenti rather than a provision or
                    ' restriction code.
                    drONU.QTAEsenti = "E0"
                    drONU.IDRevisione = iIDHotFix
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Info, "Corretta materia ONU {0} (ID: {1})", drONU.ONU, drONU.ID.ToString)
                Else
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Info, "La materia ONU {0} (ID: {1}) risulta essere già corretta", drONU.ONU, drONU.ID.ToString)
                End If
                Me.ItemCurrent += 1
            Else
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Warning, "Impossibile trovare la materia ONU {0} (ID: {1})", "2483", "1996")
            End If

            ' ONU 2810
            drONU = ds.ONU.FindByID(816)
            If Not drONU Is Nothing Then
                If drONU.IDRevisione < iIDHotFix Then
                    ' Several provisions are kept in one string separated by semicolons, here two
                    ' values.
                    drONU.DisposizioniSpeciali = "274;614"
                    drONU.IDRevisione = iIDHotFix
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Info, "Corretta materia ONU {0} (ID: {1})", drONU.ONU, drONU.ID.ToString)
                Else
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Info, "La materia ONU {0} (ID: {1}) risulta essere già corretta", drONU.ONU, drONU.ID.ToString)
                End If
                Me.ItemCurrent += 1
            Else
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Warning, "Impossibile trovare la materia ONU {0} (ID: {1})", "2810", "816")
            End If

            drONU = ds.ONU.FindByID(818)
            If Not drONU Is Nothing Then
                If drONU.IDRevisione < iIDHotFix Then
                    ' Same ONU 2810 as ID 816 but a separate row, so it receives its own list of
                    ' three values.
                    drONU.DisposizioniSpeciali = "274;315;614"
                    drONU.IDRevisione = iIDHotFix
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Info, "Corretta materia ONU {0} (ID: {1})", drONU.ONU, drONU.ID.ToString)
                Else
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Info, "La materia ONU {0} (ID: {1}) risulta essere già corretta", drONU.ONU, drONU.ID.ToString)
                End If
                Me.ItemCurrent += 1
            Else
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Warning, "Impossibile trovare la materia ONU {0} (ID: {1})", "2810", "818")
            End If

            ' ONU 2811
            drONU = ds.ONU.FindByID(819)
            If Not drONU Is Nothing Then
                If drONU.IDRevisione < iIDHotFix Then
                    ' ID 819 gets "D/E", while 820 and 1557 below get "E" and "C/E", so each row
                    ' of ONU 2811 is corrected on its own.
                    drONU.CodiceRestrizioneGalleria = "D/E"
                    drONU.IDRevisione = iIDHotFix
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Info, "Corretta materia ONU {0} (ID: {1})", drONU.ONU, drONU.ID.ToString)
                Else
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Info, "La materia ONU {0} (ID: {1}) risulta essere già corretta", drONU.ONU, drONU.ID.ToString)
                End If
                Me.ItemCurrent += 1
            Else
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Warning, "Impossibile trovare la materia ONU {0} (ID: {1})", "2811", "819")
            End If

            drONU = ds.ONU.FindByID(820)
            If Not drONU Is Nothing Then
                If drONU.IDRevisione < iIDHotFix Then
                    drONU.CodiceRestrizioneGalleria = "E"
                    drONU.IDRevisione = iIDHotFix
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Info, "Corretta materia ONU {0} (ID: {1})", drONU.ONU, drONU.ID.ToString)
                Else
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Info, "La materia ONU {0} (ID: {1}) risulta essere già corretta", drONU.ONU, drONU.ID.ToString)
                End If
                Me.ItemCurrent += 1
            Else
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Warning, "Impossibile trovare la materia ONU {0} (ID: {1})", "2811", "820")
            End If

            drONU = ds.ONU.FindByID(1557)
            If Not drONU Is Nothing Then
                If drONU.IDRevisione < iIDHotFix Then
                    drONU.CodiceRestrizioneGalleria = "C/E"
                    drONU.IDRevisione = iIDHotFix
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Info, "Corretta materia ONU {0} (ID: {1})", drONU.ONU, drONU.ID.ToString)
                Else
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Info, "La materia ONU {0} (ID: {1}) risulta essere già corretta", drONU.ONU, drONU.ID.ToString)
                End If
                Me.ItemCurrent += 1
            Else
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Warning, "Impossibile trovare la materia ONU {0} (ID: {1})", "2811", "1557")
            End If

            ' ONU 2813
            drONU = ds.ONU.FindByID(1561)
            If Not drONU Is Nothing Then
                If drONU.IDRevisione < iIDHotFix Then
                    ' IDs 1561, 2099 and 2274 all receive "B/E", each in its own block with its
                    ' own revision check.
                    drONU.CodiceRestrizioneGalleria = "B/E"
                    drONU.IDRevisione = iIDHotFix
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Info, "Corretta materia ONU {0} (ID: {1})", drONU.ONU, drONU.ID.ToString)
                Else
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Info, "La materia ONU {0} (ID: {1}) risulta essere già corretta", drONU.ONU, drONU.ID.ToString)
                End If
                Me.ItemCurrent += 1
            Else
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Warning, "Impossibile trovare la materia ONU {0} (ID: {1})", "2813", "1561")
            End If

            ' ONU 2870
            drONU = ds.ONU.FindByID(2099)
            If Not drONU Is Nothing Then
                If drONU.IDRevisione < iIDHotFix Then
                    drONU.CodiceRestrizioneGalleria = "B/E"
                    drONU.IDRevisione = iIDHotFix
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Info, "Corretta materia ONU {0} (ID: {1})", drONU.ONU, drONU.ID.ToString)
                Else
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Info, "La materia ONU {0} (ID: {1}) risulta essere già corretta", drONU.ONU, drONU.ID.ToString)
                End If
                Me.ItemCurrent += 1
            Else
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Warning, "Impossibile trovare la materia ONU {0} (ID: {1})", "2870", "2099")
            End If

            ' ONU 3131
            drONU = ds.ONU.FindByID(2274)
            If Not drONU Is Nothing Then
                If drONU.IDRevisione < iIDHotFix Then
                    drONU.CodiceRestrizioneGalleria = "B/E"
                    drONU.IDRevisione = iIDHotFix
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Info, "Corretta materia ONU {0} (ID: {1})", drONU.ONU, drONU.ID.ToString)
                Else
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Info, "La materia ONU {0} (ID: {1}) risulta essere già corretta", drONU.ONU, drONU.ID.ToString)
                End If
                Me.ItemCurrent += 1
            Else
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Core.Log.enGlobalLoggerSeverity.Warning, "Impossibile trovare la materia ONU {0} (ID: {1})", "3131", "2274")
            End If

            ' Eseguo l'update della, e delle tabelle modificate...
            Using ta As ADR.Datasets.adrfuDataSetTableAdapters.ONUTableAdapter = New ADR.Datasets.adrfuDataSetTableAdapters.ONUTableAdapter
                ' Select with DataViewRowState.ModifiedCurrent passes only the rows changed in
                ' this run, so rows already at revision 8 generate no UPDATE. If nothing changed,
                ' the array is empty and nothing is written.
                ta.Update(ds.ONU.Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent))
            End Using

            ' Computed after the save, so corrections to the rows that were found are kept even
            ' when the result is False. Example: if ID 1996 is missing, ItemCurrent ends at 10, 10
            ' differs from 11, and the patch reports failure although the other rows were updated.
            bRes = (Me.ItemCurrent = Me.ItemCount)

        Catch ex As Exception
            ' An exception raised before the Update leaves every correction unsaved, since the
            ' changes exist only in the dataset until then.
            BaseApp.Current.GlobalLogger.Append("Autofix", Core.Log.enGlobalLoggerSeverity.Critical, ex)
            bRes = False
        End Try
        Return bRes
    End Function

#End Region

End Class
