' Strips the text LQ from the limited-quantity column of every ONU row and writes each changed row
' back at once. The properties supply patch number, title, description, product code and a
' per-index version table. RunFix does the work and moves the inherited ItemCount and ItemCurrent
' progress counters. It returns True only when every changed row was reported as written, and
' False after any exception.
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.ADR.Datasets

''' <summary>
''' The attribute carries the same number, title and product code that the ID, CI and Prodotto
''' properties below return.
''' </summary>
<AutoFix(22, "Versione 2011.5 - Rimozione dicitura LQ dalla colonna Quantita' limitate", False, "ADRFUL")> _
Public Class patchDB_022_201105
    Inherits absPatchSQL

#Region "Proprieta (versioni)"

    ''' <summary>
    ''' Titolo del problema corretto
    ''' </summary>
    Public Overrides ReadOnly Property CI As String
        Get
            Return "Versione 2011.5 - Rimozione dicitura LQ dalla colonna Quantita' limitate"
        End Get
    End Property

    ''' <summary>
    ''' Descrizione del problema
    ''' </summary>
    ''' <history>
    ''' </history>
    Public Overrides ReadOnly Property DS As String
        Get
            ' ID - 1 puts 21 into the text for this patch, whose ID is 22.
            Return CI & Environment.NewLine & "ID: " & (ID - 1).ToString & "; AN: 990" & Environment.NewLine & "Rimozione dicitura LQ dalla colonna Quantita' limitate"
        End Get
    End Property

    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 22
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto As String
        Get
            Return "ADRFUL"
        End Get
    End Property

    ''' <summary>
    ''' Index 1 gives 6, index 2 gives 5, and any other index gives 0.
    ''' </summary>
    Default Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1
                    Return 6
                Case 2
                    Return 5
                Case Else
                    Return 0
            End Select
        End Get
    End Property

#End Region

    Public Overrides Function RunFix() As Boolean
        Dim bTest As Boolean = True

        Try
            Dim iCorretti, iSalvati As Integer

            iCorretti = 0
            iSalvati = 0

            Dim Parcel As New adrfuDataSet

            Using TA As New adrfuDataSetTableAdapters.ONUTableAdapter
                ' Carica tutte le materie
                TA.Fill(Parcel.ONU)
                ' ItemCount is the total number of rows loaded, including rows that need no
                ' change.
                ItemCount = Parcel.ONU.Rows.Count
                ItemCurrent = 0

                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Caricate {0} materie ONU...", ItemCount)

                For Each M In Parcel.ONU
                    Dim Q As String = String.Empty

                    ' A null value stays an empty string and is skipped. Trimming happens before
                    ' the test, so a value of only spaces is skipped too.
                    If Not M.IsQTALimitateNull Then Q = M.QTALimitate.Trim

                    If Q <> String.Empty Then
                        If Q.Contains("LQ") Then
                            ' Correggi
                            Q = Q.Replace("LQ", String.Empty)
                            ' Replace is case-sensitive, removes every occurrence and does not
                            ' trim again, so " LQ 5 L" trims to "LQ 5 L" and is stored as " 5 L".
                            M.QTALimitate = Q
                            iCorretti = iCorretti + 1

                            ' Each row is written on its own right after it is edited. An update
                            ' that reports zero affected rows leaves the row counted as corrected
                            ' but not as saved.
                            If TA.Update(M) > 0 Then
                                ' Salva
                                iSalvati = iSalvati + 1
                            End If

                            System.Windows.Forms.Application.DoEvents()
                        End If
                    End If

                    ItemCurrent = ItemCurrent + 1
                Next
            End Using

            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Rimossa la dicitura 'LQ' da {0} materie ONU", iCorretti)
            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Salvate {0} materie ONU", iSalvati)

            ' With nothing to correct, both counters stay at 0 and the result is True.
            bTest = (iCorretti = iSalvati)
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
            bTest = False
        End Try

        Return bTest
    End Function

End Class
