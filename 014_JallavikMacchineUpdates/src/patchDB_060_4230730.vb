' Declares the import patch numbered 60, which reads UPD000060.zip and targets five tables:
' FascicoloTecnico and four docFTVR tables. The base class gets the table names from
' SourceTableNames and the user strings from UtenteCreazioneCI and UtenteModificaCI.
' proFillBySourceGuid turns a table name and source GUID into rows appended to the matching typed
' table of the shared cemfuDataSet. proUpdateDestination saves that typed table through a fresh
' adapter. Both methods switch on the same five names, so each listed table has one fill branch
' and one save branch.
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.Common.DataHelper
Imports Jallavik.Framework.Data.SQLClient
Imports Jallavik.Macchine.Datasets

<AutoFix(60, "Versione 4.23.07 - Regulation (EU) 2023/1230: Nuovi schemi per valutazioni del rischio di tipo AR1/AR2/CR2 (inglese)", False, "CEMR02", "4.23.07.30")>
Public Class patchDB_060_4230730
    Inherits absPatchSQLImportTables

    Public Overrides ReadOnly Property CI As String
        Get
            Return "Regulation (EU) 2023/1230: Nuovi schemi per valutazioni del rischio di tipo AR1/AR2/CR2 (inglese)"
        End Get
    End Property

    Public Overrides ReadOnly Property DS As String
        Get
            ' DS is CI followed by the identifier line and a single bullet describing the import.
            Return CI & Environment.NewLine &
            "ID: 60; AN: 3297 " & Environment.NewLine &
            "- Importazione Regulation (EU) 2023/1230: Nuovi schemi per valutazioni del rischio di tipo AR1/AR2/CR2 (inglese) "
        End Get
    End Property

    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 60
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto As String
        Get
            Return "CEMR02"
        End Get
    End Property

    Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
        Get
            ' Case Else covers every index other than 1 and 2, so index 3 and index 0 both give 7,
            ' next to 4 for index 1 and 23 for index 2.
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
            Return "UPD000060.zip"
        End Get
    End Property

    Public Overrides ReadOnly Property SourceTableNames As String()
        Get
            ' Each name here must match a Case in both proFillBySourceGuid and
            ' proUpdateDestination. A name with no Case in one of them makes that method return 0
            ' and do nothing for that table.
            Return {
                "FascicoloTecnico",
                "docFTVR",
                "docFTVRScheda",
                "docFTVRSchedaAR",
                "docFTVRSchedaARCampo"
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
            ' Both user strings are CEM4230730.
            Return UtenteCreazioneCI
        End Get
    End Property

    Protected Overrides Function proFillBySourceGuid(sSourceTableName As String, gSourceGuid As Guid, dsDestination As cemfuDataSet, tableDestination As DataTable) As Integer
        Dim iRigheAggiornate As Integer = 0

        Select Case sSourceTableName
            Case "FascicoloTecnico"
                Using TabAdapt As New cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter
                    ' ClearBeforeFill False makes the fill add to dsDestination.FascicoloTecnico
                    ' rather than replace it, so rows from several GUIDs can sit together before
                    ' the save.
                    TabAdapt.ClearBeforeFill = False
                    ' FascicoloTecnico is filtered by GUID through FillByGUID, while the four
                    ' docFTVR tables below use their FillByItem queries with the same GUID
                    ' argument.
                    iRigheAggiornate = TabAdapt.FillByGUID(dsDestination.FascicoloTecnico, gSourceGuid)
                End Using
            Case "docFTVR"
                Using TabAdapt As New cemfuDataSetTableAdapters.docFTVRTableAdapter
                    TabAdapt.ClearBeforeFill = False
                    iRigheAggiornate = TabAdapt.FillByItem(dsDestination.docFTVR, gSourceGuid)
                End Using
            Case "docFTVRScheda"
                Using TabAdapt As New cemfuDataSetTableAdapters.docFTVRSchedaTableAdapter
                    TabAdapt.ClearBeforeFill = False
                    iRigheAggiornate = TabAdapt.FillByItem(dsDestination.docFTVRScheda, gSourceGuid)
                End Using
            Case "docFTVRSchedaAR"
                Using TabAdapt As New cemfuDataSetTableAdapters.docFTVRSchedaARTableAdapter
                    TabAdapt.ClearBeforeFill = False
                    iRigheAggiornate = TabAdapt.FillByItem(dsDestination.docFTVRSchedaAR, gSourceGuid)
                End Using
            Case "docFTVRSchedaARCampo"
                Using ta As New cemfuDataSetTableAdapters.docFTVRSchedaARCampoTableAdapter
                    ' The same append setting applies to docFTVRSchedaARCampo, so every branch
                    ' keeps rows loaded for earlier GUIDs.
                    ta.ClearBeforeFill = False
                    iRigheAggiornate = ta.FillByItem(dsDestination.docFTVRSchedaARCampo, gSourceGuid)
                End Using
        End Select

        ' This is the count returned by whichever Fill ran, or 0 when the name matched no Case.
        Return iRigheAggiornate
    End Function

    Protected Overrides Function proUpdateDestination(sSourceTableName As String, dsDestination As cemfuDataSet, tableDestination As DataTable) As Integer
        Dim iRigheAggiornate As Integer = 0

        ' Each branch creates a new adapter, separate from the one used to fill, and saves only
        ' the typed table named by sSourceTableName.
        Select Case sSourceTableName
            Case "FascicoloTecnico"
                Using TabAdapt As New cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter
                    iRigheAggiornate = TabAdapt.Update(dsDestination.FascicoloTecnico)
                End Using
            Case "docFTVR"
                Using TabAdapt As New cemfuDataSetTableAdapters.docFTVRTableAdapter
                    iRigheAggiornate = TabAdapt.Update(dsDestination.docFTVR)
                End Using
            Case "docFTVRScheda"
                Using TabAdapt As New cemfuDataSetTableAdapters.docFTVRSchedaTableAdapter
                    iRigheAggiornate = TabAdapt.Update(dsDestination.docFTVRScheda)
                End Using
            Case "docFTVRSchedaAR"
                Using TabAdapt As New cemfuDataSetTableAdapters.docFTVRSchedaARTableAdapter
                    iRigheAggiornate = TabAdapt.Update(dsDestination.docFTVRSchedaAR)
                End Using
            Case "docFTVRSchedaARCampo"
                Using ta As New cemfuDataSetTableAdapters.docFTVRSchedaARCampoTableAdapter
                    ' Update writes the pending inserts, changes and deletions of
                    ' docFTVRSchedaARCampo and returns the affected-row count.
                    iRigheAggiornate = ta.Update(dsDestination.docFTVRSchedaARCampo)
                End Using
        End Select

        ' This is 0 when the name matched no Case, otherwise the count from that table's Update.
        Return iRigheAggiornate
    End Function

End Class
