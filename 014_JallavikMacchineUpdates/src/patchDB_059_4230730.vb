' Declares the import patch numbered 59, which reads its rows from UPD000059.zip and targets the
' Norma and Requisito tables. The base class receives the table names through SourceTableNames.
' proFillBySourceGuid loads each source GUID's rows into the matching table of the shared
' cemfuDataSet, and proUpdateDestination then saves that table through its own adapter. A name
' must appear in all three places for its rows to be both loaded and written.
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.Common.DataHelper
Imports Jallavik.Framework.Data.SQLClient
Imports Jallavik.Macchine.Datasets

<AutoFix(59, "Versione 4.23.07 - Regulation (EU) 2023/1230: Implementazione RESS (inglese)", False, "CEMR02", "4.23.07.30")>
Public Class patchDB_059_4230730
    Inherits absPatchSQLImportTables

    Public Overrides ReadOnly Property CI As String
        Get
            Return "Regulation (EU) 2023/1230: Implementazione RESS (inglese)"
        End Get
    End Property

    Public Overrides ReadOnly Property DS As String
        Get
            ' DS puts CI first, then the identifier line, then three bullet lines, one per change
            ' carried by this patch.
            Return CI & Environment.NewLine &
            "ID: 59; AN: 3298;3306;3304 " & Environment.NewLine &
            "- Importazione RESS di Regulation (EU) 2023/1230 (inglese) " & Environment.NewLine &
            "- Nuovo tipo di norma 'Regolamento'" & Environment.NewLine &
            "- Regolamento (UE) 2023/1230: Correzione titolo RESS 1.2.6"
        End Get
    End Property

    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 59
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto As String
        Get
            Return "CEMR02"
        End Get
    End Property

    Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
        Get
            ' Index 1 gives 4, index 2 gives 23, and every other value gives 7 through Case Else,
            ' so the three parts read 4, 23, 7.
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
            Return "UPD000059.zip"
        End Get
    End Property

    Public Overrides ReadOnly Property SourceTableNames As String()
        Get
            Return {
                "Norma",
                "Requisito"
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
            ' Creation and modification are both recorded under CEM4230730.
            Return UtenteCreazioneCI
        End Get
    End Property

    Protected Overrides Function proFillBySourceGuid(sSourceTableName As String, gSourceGuid As Guid, dsDestination As cemfuDataSet, tableDestination As DataTable) As Integer
        Dim iRigheAggiornate As Integer = 0

        Select Case sSourceTableName
            Case "Norma"
                Using TabAdapt As New cemfuDataSetTableAdapters.NormaTableAdapter
                    ' Keeping ClearBeforeFill False lets successive calls accumulate rows in
                    ' dsDestination.Norma. Without it, each GUID's fill would discard the rows
                    ' loaded before it.
                    TabAdapt.ClearBeforeFill = False
                    ' FillByNormaGUID loads only the Norma rows matching gSourceGuid and returns
                    ' how many it added.
                    iRigheAggiornate = TabAdapt.FillByNormaGUID(dsDestination.Norma, gSourceGuid)
                End Using

            Case "Requisito"
                Using TabAdapt As New cemfuDataSetTableAdapters.RequisitoTableAdapter
                    TabAdapt.ClearBeforeFill = False
                    ' Requisito uses its own query, FillByRequisitoGUID, with the same append
                    ' behaviour as the Norma branch.
                    iRigheAggiornate = TabAdapt.FillByRequisitoGUID(dsDestination.Requisito, gSourceGuid)
                End Using

        End Select

        ' If sSourceTableName matches neither Case, no adapter runs and the result is 0.
        Return iRigheAggiornate
    End Function

    Protected Overrides Function proUpdateDestination(sSourceTableName As String, dsDestination As cemfuDataSet, tableDestination As DataTable) As Integer
        Dim iRigheAggiornate As Integer = 0

        Select Case sSourceTableName
            Case "Norma"
                Using ta As New cemfuDataSetTableAdapters.NormaTableAdapter
                    ' Update saves every pending change in dsDestination.Norma, including rows
                    ' added by earlier fills, and returns the affected-row count.
                    iRigheAggiornate = ta.Update(dsDestination.Norma)
                End Using

            Case "Requisito"
                Using ta As New cemfuDataSetTableAdapters.RequisitoTableAdapter
                    iRigheAggiornate = ta.Update(dsDestination.Requisito)
                End Using
        End Select


        Return iRigheAggiornate
    End Function

End Class
