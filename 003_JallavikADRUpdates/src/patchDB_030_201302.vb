' Applies a fixed list of 16 single-column changes to ONU rows identified by ID. Each change first
' checks that the row's ONU number matches the expected one. It then writes the value, stamps
' IDRevisione 14 and saves the row on its own. A number mismatch leaves the row untouched and
' makes the patch fail. A row that is absent is only logged.
Imports Jallavik.Framework.AutoUpdater.Core

Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.ADR.Datasets


Imports System.Data
Imports System.Data.SqlClient


<AutoFix(30, "Versione 2013.2 - Aggiornamento 16 materie ONU - ADR 2013", False, "ADRFUL")>
Public Class patchDB_030_201302
    Inherits absPatchSQL


    Public Overrides ReadOnly Property CI As String
        Get
            Return "Versione 2013.2 - Versione 2013.2 - Aggiornamento 16 materie ONU - ADR 2013"
        End Get
    End Property

    Public Overrides ReadOnly Property DS As String
        Get
            Return CI & Environment.NewLine & "ID:  30; AN: 1359" & Environment.NewLine & "Versione 2013.2 - Aggiornamento 16 materie ONU - ADR 2013"
        End Get
    End Property

    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 30
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto As String
        Get
            Return "ADRFUL"
        End Get
    End Property

    Public Overrides Function RunFix() As Boolean
        Dim boRes As Boolean = True

        Try
            ' Each entry names the row ID, the ONU number expected on that row, the column to
            ' change and the new value.
            Dim loChanges As List(Of strONU) = New List(Of strONU)

            loChanges.Add(New strONU(515, "1286", "QtaEsenti", "E1"))
            loChanges.Add(New strONU(516, "1286", "QtaEsenti", "E1"))
            loChanges.Add(New strONU(518, "1286", "QtaEsenti", "E1"))
            loChanges.Add(New strONU(519, "1286", "QtaEsenti", "E1"))
            loChanges.Add(New strONU(520, "1286", "QtaEsenti", "E1"))
            loChanges.Add(New strONU(521, "1286", "QtaEsenti", "E1"))
            loChanges.Add(New strONU(522, "1286", "QtaEsenti", "E1"))

            loChanges.Add(New strONU(735, "1298", "QtaEsenti", "E0"))

            ' Value is typed Object, so the same list carries both strings and the numeric Divieto
            ' value.
            loChanges.Add(New strONU(1434, "1845", "Divieto", 0))

            loChanges.Add(New strONU(1648, "3064", "DisposizioniSpeciali", "359"))

            loChanges.Add(New strONU(2214, "3091", "DisposizioniSpeciali", "188;230;360;636;661"))

            loChanges.Add(New strONU(2313, "3150", "ImballaggioIstruzioni", "P208"))

            loChanges.Add(New strONU(1397, "3171", "Divieto", 0))

            loChanges.Add(New strONU(410, "3276", "ONUDS", "Nitrili liquidi tossici, n.a.s."))
            loChanges.Add(New strONU(411, "3276", "ONUDS", "Nitrili liquidi tossici, n.a.s."))
            loChanges.Add(New strONU(412, "3276", "ONUDS", "Nitrili liquidi tossici, n.a.s."))

            Me.ItemCurrent = 0
            ' The count comes from the list, so it is 16 here and follows any entries added or
            ' removed.
            Me.ItemCount = loChanges.Count

            Dim oDS As New adrfuDataSet

            Using oTA As New adrfuDataSetTableAdapters.ONUTableAdapter
                oTA.ClearBeforeFill = True

                For Each item As strONU In loChanges
                    ' ClearBeforeFill empties the table first. FindByID can then only return the
                    ' row for this entry's ID.
                    oTA.FillByID(oDS.ONU, item.ID)

                    Dim oONU As adrfuDataSet.ONURow = oDS.ONU.FindByID(item.ID)

                    If Not oONU Is Nothing Then
                        If oONU.ONU <> item.ONU Then
                            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, "Errore: all'ID {0} non corrisponde il numero ONU {1} ma il numero ONU {2}", item.ID, item.ONU, oONU.ONU)
                        Else
                            ' Writes through the column-name indexer. A Field that is not a column
                            ' of ONU throws, the loop stops, and rows already saved stay changed.
                            oONU(item.Field) = item.Value

                            ' Every changed row is stamped with revision 14, whatever column was
                            ' changed.
                            oONU.IDRevisione = 14

                            oTA.Update(oONU)

                            Me.ItemCurrent += 1

                            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Modificato il campo '{0}' per la materia ONU '{1}' (ID: '{2}')", item.Field, item.ONU, item.ID)
                        End If
                    Else
                        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, "Attenzione: impossibile trovare la materia ONU '{0}' (ID: '{1}'). ", item.ONU, item.ID)

                        ' A missing row is counted as done. Absent IDs therefore do not make the
                        ' patch fail.
                        Me.ItemCurrent += 1
                    End If
                Next
            End Using

            boRes = (Me.ItemCurrent = Me.ItemCount)
        Catch ex As Exception
            Jallavik.Framework.App.BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)

            boRes = False
        End Try

        Return boRes
    End Function

    ''' <summary>
    ''' Index 1 returns 7, index 2 returns 2, and any other index returns 0.
    ''' </summary>
    Default Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1
                    Return 7

                Case 2
                    Return 2

                Case Else
                    Return 0
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Describes one change. It is a Structure, so copies made by For Each are independent values.
    ''' </summary>
    Private Structure strONU

        Public ID As Integer
        Public ONU As String
        Public Field As String
        Public Value As Object

        Public Sub New(iID As Integer, sONU As String, sField As String, objValue As Object)
            Me.ID = iID
            Me.Field = sField
            Me.ONU = sONU
            Me.Value = objValue
        End Sub

    End Structure

End Class
