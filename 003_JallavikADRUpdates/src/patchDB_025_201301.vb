' Rewrites the description of one label row, ID 164. The row is loaded on its own, edited in
' memory, and then only modified rows are written back through a fresh adapter. The result is True
' when the row was found and saved without an exception.
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.ADR.Datasets

<AutoFix(25, "Versione 2013.1 - Aggiornamento etichetta 7D", False, "ADRFUL")>
Public Class patchDB_025_201301
    Inherits absPatchSQL

#Region "Proprieta (versioni)"

    ''' <summary>
    ''' Titolo del problema corretto
    ''' </summary>
    Public Overrides ReadOnly Property CI As String
        Get
            Return "Versione 2013.1 - Aggiornamento etichetta 7D"
        End Get
    End Property

    ''' <summary>
    ''' Descrizione del problema
    ''' </summary>
    ''' <history>
    ''' </history>
    Public Overrides ReadOnly Property DS As String
        Get
            ' ID - 1 puts 24 into the text for this patch, whose ID is 25.
            Return CI & Environment.NewLine & "ID: " & (ID - 1).ToString & "; AN: 1341" & Environment.NewLine & "Aggiornamento descrizione per l'etichetta 7D"
        End Get
    End Property

    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 25
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto As String
        Get
            Return "ADRFUL"
        End Get
    End Property

    ''' <summary>
    ''' Index 1 gives 7, index 2 gives 1, and any other index gives 0.
    ''' </summary>
    Default Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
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

#End Region

    Public Overrides Function RunFix() As Boolean
        Dim bTest As Boolean = False

        Try

            ' 7D - Materie radiottive. Gialla. Etichettatura secondo 5.3.1.7.2

            ItemCount = 1
            ' One item is expected, so a missing row leaves ItemCurrent at 0 and RunFix returns
            ' False.
            ItemCurrent = 0

            Dim Parcel As New adrfuDataSet
            Dim meti As adrfuDataSet.EtichettaRow

            Using TA As New adrfuDataSetTableAdapters.EtichettaTableAdapter
                TA.FillByID(Parcel.Etichetta, 164)
            End Using

            ' FindByID searches only the rows just loaded, so it returns Nothing when ID 164 was
            ' not returned by the fill.
            meti = Parcel.Etichetta.FindByID(164)
            If Not meti Is Nothing Then
                meti.DS = "7D - Materie radiottive. Gialla. Etichettatura secondo 5.3.1.7.2"

                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Corretta la descrizione dell'etichetta {0} (ID: {1})", meti.CI, meti.ID.ToString)
                ItemCurrent += 1
            Else
                ' The missing label is logged at Critical severity and is not counted.
                BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Critical, "Impossibile trovare l'etichetta 7D")
            End If

            Using TA As New adrfuDataSetTableAdapters.EtichettaTableAdapter
                ' Only rows in ModifiedCurrent state are sent. When the label was missing, the
                ' update receives an empty array.
                TA.Update(Parcel.Etichetta.Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent))
            End Using

            bTest = (ItemCurrent = ItemCount)

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
            bTest = False
        End Try

        Return bTest
    End Function

End Class
