' Renames the titles of two predefined technical-file rows, each identified by a fixed GUID.
' RunFix loads the whole FascicoloTecnico table into a typed dataset and finds each row by GUID.
' It changes a title only when the current text matches the old one, then saves only the modified
' rows through a second table adapter. Any exception is logged as critical and makes RunFix return
' False.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters

<AutoFix(2, "Versione 4.0.6 - Aggiornamento sezioni predefinite Fascicolo Tecnico", False, "CEMR02")>
Public Class patchDB_002_406
    Inherits absPatchSQL

#Region "Public "

    Public Sub New()
    End Sub

    Public Overrides ReadOnly Property CI As String = "Versione 4.0.6 - Aggiornamento sezioni predefinite Fascicolo Tecnico"
    Public Overrides ReadOnly Property DS As String
        Get
            Return CI & Environment.NewLine &
            "ID: 2; AN: 611" & Environment.NewLine &
            "Dicitura cartella UNI EN 954 sostituita con EN ISO 13849-1;" & Environment.NewLine &
            "Dicitura cartella CEI EN 60204 modificata con CEI EN 60204-1."
        End Get
    End Property
    Public Overrides ReadOnly Property ID As Integer = 2
    Public Overrides ReadOnly Property Prodotto As String = "CEMR02"
    ''' <summary>
    ''' Index 1 gives 4 and index 2 gives 0. Every other byte, including 0 and 3, gives 6, so
    ''' indices 1, 2 and 3 read 4, 0, 6.
    ''' </summary>
    Default Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1
                    Return 4
                Case 2
                    Return 0
                Case Else
                    Return 6
            End Select
        End Get
    End Property

    Public Overrides Function RunFix() As Boolean
        Dim bFix As Boolean = False

        Try

            Dim guidCEI As Guid = Guid.Empty
            Dim cemfuDS As New cemfuDataSet
            Dim FTRowCEI, FTRowUNI As cemfuDataSet.FascicoloTecnicoRow

            Using AdaFT As New FascicoloTecnicoTableAdapter
                AdaFT.Fill(cemfuDS.FascicoloTecnico)
            End Using

            guidCEI = New Guid("c3ac2372-f80d-4981-9d52-47ae8ad77edd")
            ' guidCEI is reused for both lookups, and this first result goes into FTRowUNI.
            FTRowUNI = cemfuDS.FascicoloTecnico().FindByGUID(guidCEI)

            ' The match ignores case and surrounding spaces, so " uni en 954 " is renamed. A
            ' missing row, a null title or any other text leaves the row untouched, so running the
            ' patch again changes nothing.
            If Not FTRowUNI Is Nothing AndAlso
                    Not FTRowUNI.IsTitoloNull AndAlso
                    FTRowUNI.Titolo.ToUpper.Trim = "UNI EN 954" Then

                FTRowUNI.Titolo = "EN ISO 13849-1"

            End If

            guidCEI = New Guid("2e48a766-5373-4b04-8849-204d7185f053")
            FTRowCEI = cemfuDS.FascicoloTecnico().FindByGUID(guidCEI)


            If Not FTRowCEI Is Nothing AndAlso
                    Not FTRowCEI.IsTitoloNull AndAlso
                    FTRowCEI.Titolo.ToUpper.Trim = "CEI EN 60204" Then

                FTRowCEI.Titolo = "CEI EN 60204-1"

            End If

            using ada as new FascicoloTecnicoTableAdapter 
                ' An empty filter and sort with ModifiedCurrent passes only the rows renamed
                ' above. If neither matched, the array is empty and nothing is written.
                ada.Update(CType(cemfuDS.FascicoloTecnico, DataTable).Select(string.empty,string.empty, DataViewRowState.ModifiedCurrent))
            end using

            ' True means the steps completed without an exception, even when no title needed
            ' changing.
            bFix = True

        Catch ex As Exception

            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)

        End Try

        Return bFix

    End Function

#End Region

End Class
