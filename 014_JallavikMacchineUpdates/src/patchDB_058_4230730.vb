' Declares the import patch numbered 58 in both its AutoFix attribute and its ID property. It
' gives the inherited absPatchSQLImportTables base a source archive name, the two table names to
' import, and the creator and modifier user strings. For each table name, proFillBySourceGuid
' loads the rows matching a source GUID into the shared cemfuDataSet. proUpdateDestination later
' writes that same typed table back to the database through a new adapter, so both methods must
' handle the same table names.
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.Common.DataHelper
Imports Jallavik.Framework.Data.SQLClient
Imports Jallavik.Macchine.Datasets

''' <summary>
''' The attribute repeats the number 58, the description text and the product code CEMR02 that the
''' ID, CI and Prodotto properties return, so a change to one of them should be mirrored in the
''' other.
''' </summary>
<AutoFix(58, "Versione 4.23.07 - Regulation (EU) 2023/1230: Documentazione Tecnica (inglese)", False, "CEMR02", "4.23.07.30")>
Public Class patchDB_058_4230730
    Inherits absPatchSQLImportTables

    Public Overrides ReadOnly Property CI As String
        Get
            Return "Regulation (EU) 2023/1230: Documentazione Tecnica (inglese)"
        End Get
    End Property

    Public Overrides ReadOnly Property DS As String
        Get
            ' DS joins CI, an identifier line and one bullet line into a multi-line text, each
            ' part separated by Environment.NewLine.
            Return CI & Environment.NewLine &
            "ID: 58; AN: 3300 " & Environment.NewLine &
            "- Importazione sezioni per le raccolte del Regolamento (UE) 2023/1230 (inglese)"
        End Get
    End Property

    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 58
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto As String
        Get
            Return "CEMR02"
        End Get
    End Property

    Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
        Get
            ' Indices 1 and 2 give 4 and 23, and any other index, including 0 or 3, falls to Case
            ' Else and gives 7, so Version(1), Version(2) and Version(3) read as 4, 23 and 7.
            Select Case byIndice
                Case 1
                    Return 4
                Case 2
                    Return 23
                Case Else
                    Return 7
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property SourceFileName As String
        Get
            Return "UPD000058.zip"
        End Get
    End Property

    Public Overrides ReadOnly Property SourceTableNames As String()
        Get
            Return {
                "Raccolta",
                "FascicoloTecnico"
            }
        End Get
    End Property

    Public Overrides ReadOnly Property UtenteCreazioneCI As String
        Get
            Return "CEM4230730"
        End Get
    End Property

    Public Overrides ReadOnly Property UtenteModificaCI As String
        Get
            ' The modifier string is the creator string, so both are CEM4230730.
            Return UtenteCreazioneCI
        End Get
    End Property

    Protected Overrides Function proFillBySourceGuid(sSourceTableName As String, gSourceGuid As Guid, dsDestination As cemfuDataSet, tableDestination As DataTable) As Integer
        Dim iRigheAggiornate As Integer = 0
        Select Case sSourceTableName
            Case "Raccolta"
                Using TabAdapt As New cemfuDataSetTableAdapters.RaccoltaTableAdapter
                    ' With ClearBeforeFill set to False, the Fill adds the matched rows to
                    ' dsDestination.Raccolta instead of emptying it first, so rows loaded for
                    ' earlier GUIDs stay in the table.
                    TabAdapt.ClearBeforeFill = False
                    iRigheAggiornate = TabAdapt.FillByItem(dsDestination.Raccolta, gSourceGuid)
                End Using
            Case "FascicoloTecnico"
                Using TabAdapt As New cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter
                    TabAdapt.ClearBeforeFill = False
                    iRigheAggiornate = TabAdapt.FillByGUID(dsDestination.FascicoloTecnico, gSourceGuid)
                End Using
        End Select
        ' This is the row count reported by the fill; a table name with no Case leaves it at 0.
        Return iRigheAggiornate
    End Function

    Protected Overrides Function proUpdateDestination(sSourceTableName As String, dsDestination As cemfuDataSet, tableDestination As DataTable) As Integer
        Dim iRigheAggiornate As Integer = 0

        Select Case sSourceTableName
            Case "Raccolta"
                Using TabAdapt As New cemfuDataSetTableAdapters.RaccoltaTableAdapter
                    ' Update sends the table's pending inserted, changed and deleted rows to the
                    ' database and returns how many rows were affected.
                    iRigheAggiornate = TabAdapt.Update(dsDestination.Raccolta)
                End Using
            Case "FascicoloTecnico"
                Using TabAdapt As New cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter
                    iRigheAggiornate = TabAdapt.Update(dsDestination.FascicoloTecnico)
                End Using
        End Select

        Return iRigheAggiornate
    End Function

End Class
