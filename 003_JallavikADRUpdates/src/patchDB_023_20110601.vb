' Sets fixed limited-quantity texts on three ONU rows, looked up by row ID, and stamps each row
' with revision 11 so later runs leave it alone. All three rows are loaded into one table and each
' is checked and edited in memory with a log entry. A second adapter then writes back only the
' modified rows in a single update. The result is True only if all three rows were found.
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.ADR.Datasets

''' <summary>
''' The attribute carries the same number, title and product code that the ID, CI and Prodotto
''' properties below return.
''' </summary>
<AutoFix(23, "Versione 2011.6.1 - Correzione 3 numeri ONU", False, "ADRFUL")>
Public Class patchDB_023_20110601
    Inherits absPatchSQL

#Region "Proprieta (versioni)"

    ''' <summary>
    ''' Titolo del problema corretto
    ''' </summary>
    Public Overrides ReadOnly Property CI As String
        Get
            Return "Versione 2011.6.1 - Correzione 3 numeri ONU"
        End Get
    End Property

    ''' <summary>
    ''' Descrizione del problema
    ''' </summary>
    ''' <history>
    ''' </history>
    Public Overrides ReadOnly Property DS As String
        Get
            ' ID - 1 puts 22 into the text for this patch, whose ID is 23.
            Return CI & Environment.NewLine & "ID: " & (ID - 1).ToString & "; AN: 1002" & Environment.NewLine & "Correzioni numeri ONU 3425, 3464, 3477"
        End Get
    End Property

    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 23
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto As String
        Get
            Return "ADRFUL"
        End Get
    End Property

    ''' <summary>
    ''' Index 1 gives 6 and index 2 gives 6. Unlike the neighbouring patches, any other index gives
    ''' 1.
    ''' </summary>
    Default Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1
                    Return 6
                Case 2
                    Return 6
                Case Else
                    Return 1
            End Select
        End Get
    End Property

#End Region

    Public Overrides Function RunFix() As Boolean
        Dim bTest As Boolean = False

        Try
            ' One item is counted per targeted row. ItemCurrent advances for every row found,
            ' whether it was edited or already at the revision.
            ItemCount = 3
            ItemCurrent = 0

            ' This is the revision stamp written on corrected rows. Rows whose IDRevisione is
            ' already 11 or more are treated as done.
            Dim lastrev As Integer = 11

            Dim Parcel As New adrfuDataSet
            Dim monu As adrfuDataSet.ONURow

            Using TA As New adrfuDataSetTableAdapters.ONUTableAdapter
                ' With ClearBeforeFill set to False, each FillByID below adds its row to the
                ' table. Otherwise each fill would empty the table and only the last row would
                ' remain.
                TA.ClearBeforeFill = False

                TA.FillByID(Parcel.ONU, 2864) ' 3425
                TA.FillByID(Parcel.ONU, 2910) ' 3464
                TA.FillByID(Parcel.ONU, 2988) ' 3477

            End Using

            ' Correggi ONU 3425 (2864)
            monu = Parcel.ONU.FindByID(2864)
            If Not monu Is Nothing Then

                ' A row at revision 10 gets the new text and revision 11. A row at 11 or above is
                ' only logged, so rerunning the patch changes nothing.
                If monu.IDRevisione < lastrev Then
                    monu.QTALimitate = "1 Kg"
                    monu.IDRevisione = lastrev

                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Corretta materia ONU {0} (ID: {1})", monu.ONU, monu.ID.ToString)
                Else
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "La materia ONU {0} (ID: {1}) risulta essere già corretta", monu.ONU, monu.ID.ToString)
                End If
                ItemCurrent += 1
            Else
                ' A missing row is logged as a warning and not counted, which makes the final
                ' result False.
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, "Impossibile trovare la materia ONU {0} (ID: {1})", "3425", "2864")
            End If

            ' Correggi ONU 3464 (2910)
            monu = Parcel.ONU.FindByID(2910)
            If Not monu Is Nothing Then

                If monu.IDRevisione < lastrev Then
                    monu.QTALimitate = "500 g"
                    monu.IDRevisione = lastrev

                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Corretta materia ONU {0} (ID: {1})", monu.ONU, monu.ID.ToString)
                Else
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "La materia ONU {0} (ID: {1}) risulta essere già corretta", monu.ONU, monu.ID.ToString)
                End If
                ItemCurrent += 1
            Else
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, "Impossibile trovare la materia ONU {0} (ID: {1})", "3464", "2910")
            End If

            ' Correggi ONU 3477 (2988)
            monu = Parcel.ONU.FindByID(2988)
            If Not monu Is Nothing Then

                If monu.IDRevisione < lastrev Then
                    monu.QTALimitate = "1 L o 1 Kg"
                    monu.IDRevisione = lastrev

                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Corretta materia ONU {0} (ID: {1})", monu.ONU, monu.ID.ToString)
                Else
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "La materia ONU {0} (ID: {1}) risulta essere già corretta", monu.ONU, monu.ID.ToString)
                End If
                ItemCurrent += 1
            Else
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, "Impossibile trovare la materia ONU {0} (ID: {1})", "3477", "2988")
            End If

            Using TA As New adrfuDataSetTableAdapters.ONUTableAdapter
                ' Select with ModifiedCurrent passes only the rows edited above. If none changed,
                ' the array is empty and no row is written.
                TA.Update(Parcel.ONU.Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent))
            End Using

            bTest = (ItemCurrent = ItemCount)
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
            bTest = False
        End Try

        Return bTest
    End Function

End Class
