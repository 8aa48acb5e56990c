' Declares patch 15, which corrects one field in each of six ONU rows identified by fixed IDs.
' RunFix loads the six rows into one adrfuDataSet. For each found row with IDRevisione below 6 it
' sets the corrected value, raises IDRevisione to 6 and logs it; rows already at revision 6 or
' higher are only logged. Missing rows are logged as warnings, only modified rows are then saved,
' and the result reports whether all six rows were found.
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.App
Imports Jallavik.ADR.Datasets
Imports Jallavik.Framework.Core.Log

<AutoFix(15, "Versione 5.2.1 - Correzione 6 numeri ONU", False, "ADRFUL")> _
Public Class patchDB_015_521
    Inherits global.Jallavik.Framework.AutoUpdater.Core.absPatchSQL

    Public Overrides ReadOnly Property CI() As String
        Get
            Return "Versione 5.2.1 - Correzione 6 numeri ONU"
        End Get
    End Property

    Public Overrides ReadOnly Property DS() As String
        Get
            Return CI & Global.System.Environment.NewLine & _
            "ID: 15; AN: 779" & Global.System.Environment.NewLine & _
            "Correzioni ortografiche numeri ONU 0006, 0007, 0404, 1963, 2038, 3373"
        End Get
    End Property

    Public Overrides ReadOnly Property ID() As Integer
        Get
            Return 15
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto() As String
        Get
            Return "ADRFUL"
        End Get
    End Property

    Public Overrides Function RunFix() As Boolean
        Dim bResult As Boolean = False
        Try
            ' ItemCount is the number of rows expected; ItemCurrent counts rows found, whether
            ' corrected now or already at revision 6.
            ItemCount = 6
            ItemCurrent = 0

            Dim dsADR As New adrfuDataSet
            Using ta As New adrfuDataSetTableAdapters.ONUTableAdapter
                ' With ClearBeforeFill off, each FillByID appends to dsADR.ONU; left on, every
                ' fill would empty the table and only ID 2982 would remain for the lookups below.
                ta.ClearBeforeFill = False
                ta.FillByID(dsADR.ONU, 2446)
                ta.FillByID(dsADR.ONU, 2447)
                ta.FillByID(dsADR.ONU, 2665)

                ta.FillByID(dsADR.ONU, 642)
                ta.FillByID(dsADR.ONU, 1677)

                ta.FillByID(dsADR.ONU, 2982)
            End Using

            Dim row As adrfuDataSet.ONURow

            ' IDs 2446, 2447 and 2665 get QTALimitate "LQ0"; the warning texts pair them with ONU
            ' numbers 0006, 0007 and 0404.
            row = dsADR.ONU.FindByID(2446)
            If Not row Is Nothing Then
                ' The revision check makes a rerun harmless: a row already at 6 keeps its values
                ' and is not marked modified.
                If row.IDRevisione < 6 Then
                    row.QTALimitate = "LQ0"
                    row.IDRevisione = 6
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Corretta materia ONU {0} (ID: {1})", row.ONU, row.ID.ToString)
                Else
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "La materia ONU {0} (ID: {1}) risulta essere già corretta", row.ONU, row.ID.ToString)
                End If
                ' Counted even when unchanged, so a rerun on an already corrected database still
                ' reaches 6.
                ItemCurrent += 1
            Else
                ' The ONU number and ID are written as literals because row is Nothing here and
                ' has no fields to read.
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, "Impossibile trovare la materia ONU {0} (ID: {1})", "0006", "2446")
            End If

            row = dsADR.ONU.FindByID(2447)
            If Not row Is Nothing Then
                If row.IDRevisione < 6 Then
                    row.QTALimitate = "LQ0"
                    row.IDRevisione = 6
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Corretta materia ONU {0} (ID: {1})", row.ONU, row.ID.ToString)
                Else
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "La materia ONU {0} (ID: {1}) risulta essere già corretta", row.ONU, row.ID.ToString)
                End If
                ItemCurrent += 1
            Else
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, "Impossibile trovare la materia ONU {0} (ID: {1})", "0007", "2447")
            End If

            row = dsADR.ONU.FindByID(2665)
            If Not row Is Nothing Then
                If row.IDRevisione < 6 Then
                    row.QTALimitate = "LQ0"
                    row.IDRevisione = 6
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Corretta materia ONU {0} (ID: {1})", row.ONU, row.ID.ToString)
                Else
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "La materia ONU {0} (ID: {1}) risulta essere già corretta", row.ONU, row.ID.ToString)
                End If
                ItemCurrent += 1
            Else
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, "Impossibile trovare la materia ONU {0} (ID: {1})", "0404", "2665")
            End If

            ' ID 642 (ONU 1963) gets "LQ1" here, and ID 1677 (ONU 2038) gets "LQ17" below, in the
            ' same field.
            row = dsADR.ONU.FindByID(642)
            If Not row Is Nothing Then
                If row.IDRevisione < 6 Then
                    row.QTALimitate = "LQ1"
                    row.IDRevisione = 6
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Corretta materia ONU {0} (ID: {1})", row.ONU, row.ID.ToString)
                Else
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "La materia ONU {0} (ID: {1}) risulta essere già corretta", row.ONU, row.ID.ToString)
                End If
                ItemCurrent += 1
            Else
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, "Impossibile trovare la materia ONU {0} (ID: {1})", "1963", "642")
            End If

            row = dsADR.ONU.FindByID(1677)
            If Not row Is Nothing Then
                If row.IDRevisione < 6 Then
                    row.QTALimitate = "LQ17"
                    row.IDRevisione = 6
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Corretta materia ONU {0} (ID: {1})", row.ONU, row.ID.ToString)
                Else
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "La materia ONU {0} (ID: {1}) risulta essere già corretta", row.ONU, row.ID.ToString)
                End If
                ItemCurrent += 1
            Else
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, "Impossibile trovare la materia ONU {0} (ID: {1})", "2038", "1677")
            End If

            ' ID 2982 (ONU 3373) is the only row where Etichetta1 changes instead of QTALimitate.
            row = dsADR.ONU.FindByID(2982)
            If Not row Is Nothing Then
                If row.IDRevisione < 6 Then
                    row.Etichetta1 = "6.2"
                    row.IDRevisione = 6
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Corretta materia ONU {0} (ID: {1})", row.ONU, row.ID.ToString)
                Else
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "La materia ONU {0} (ID: {1}) risulta essere già corretta", row.ONU, row.ID.ToString)
                End If
                ItemCurrent += 1
            Else
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, "Impossibile trovare la materia ONU {0} (ID: {1})", "3373", "2982")
            End If

            Using ta As New adrfuDataSetTableAdapters.ONUTableAdapter
                ' Select with DataViewRowState.ModifiedCurrent passes only rows edited above, so
                ' rows left alone are not sent; the count returned by Update is not checked.
                ta.Update(dsADR.ONU.Select(Nothing, Nothing, Global.System.Data.DataViewRowState.ModifiedCurrent))
            End Using

            ' For example, if ID 642 is missing, ItemCurrent ends at 5 and the result is False,
            ' even though the other rows were already passed to Update.
            bResult = (ItemCurrent = ItemCount)

        Catch ex As Global.System.Exception
            ' An exception from any fill or from Update is logged as critical and turns the result
            ' into False.
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
            bResult = False
        End Try
        Return bResult
    End Function

    Default Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1
                    Return 5
                Case 2
                    'versionamento DBTypes
                    Return 2
                ' Here any index other than 1 or 2 yields 1, whereas patches 7 to 14 yield 0;
                ' index 2 still yields 2.
                Case Else
                    Return 1
            End Select
        End Get
    End Property
End Class
