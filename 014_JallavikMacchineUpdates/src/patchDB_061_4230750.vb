' Declares the import patch numbered 61, which reads UPD000061.zip and imports only the Requisito
' table. The base class takes the archive name, the table list and the user strings from the
' properties below. proFillBySourceGuid appends the Requisito rows for a given source GUID to the
' shared cemfuDataSet, and proUpdateDestination writes that table back through its own adapter.
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.Common.DataHelper
Imports Jallavik.Framework.Data.SQLClient
Imports Jallavik.Macchine.Datasets

<AutoFix(61, "Versione 4.23.07 - Regolamento (UE) 2023/1230: Titolo per RESS 2.4.1 e 4.1.1", False, "CEMR02", "4.23.07.30")>
Public Class patchDB_061_4230750
    Inherits absPatchSQLImportTables

    Public Overrides ReadOnly Property CI As String
        Get
            Return "Regolamento (UE) 2023/1230: Titolo per RESS 2.4.1 e 4.1.1"
        End Get
    End Property

    Public Overrides ReadOnly Property DS As String
        Get
            ' DS stacks CI, the identifier line and one bullet repeating the title.
            Return CI & Environment.NewLine &
            "ID: 61; AN: 3313 " & Environment.NewLine &
            "- Regolamento (UE) 2023/1230: Titolo per RESS 2.4.1 e 4.1.1 "
        End Get
    End Property

    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 61
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto As String
        Get
            Return "CEMR02"
        End Get
    End Property

    Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
        Get
            ' Indices 1 and 2 give 4 and 23, and any other index, such as 3, gives 7.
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
            Return "UPD000061.zip"
        End Get
    End Property

    Public Overrides ReadOnly Property SourceTableNames As String()
        Get
            Return {
                "Requisito"
                }
        End Get
    End Property

    Public Overrides ReadOnly Property UtenteCreazioneCI As String
        Get
            ' The creator string for this patch is CEM4230750, and UtenteModificaCI returns the
            ' same value.
            Return "CEM4230750"
        End Get
    End Property

    Public Overrides ReadOnly Property UtenteModificaCI As String
        Get
            Return UtenteCreazioneCI
        End Get
    End Property

    Protected Overrides Function proFillBySourceGuid(sSourceTableName As String, gSourceGuid As Guid, dsDestination As cemfuDataSet, tableDestination As DataTable) As Integer
        Dim iRigheAggiornate As Integer = 0

        Select Case sSourceTableName
            Case "Requisito"
                Using TabAdapt As New cemfuDataSetTableAdapters.RequisitoTableAdapter
                    ' With ClearBeforeFill False, rows already loaded into dsDestination.Requisito
                    ' for earlier GUIDs stay in place when this GUID's rows are added.
                    TabAdapt.ClearBeforeFill = False
                    ' FillByRequisitoGUID loads the rows whose GUID equals gSourceGuid and returns
                    ' how many were added.
                    iRigheAggiornate = TabAdapt.FillByRequisitoGUID(dsDestination.Requisito, gSourceGuid)
                End Using

        End Select

        ' Any name other than Requisito skips the Select Case and returns 0.
        Return iRigheAggiornate
    End Function

    Protected Overrides Function proUpdateDestination(sSourceTableName As String, dsDestination As cemfuDataSet, tableDestination As DataTable) As Integer
        Dim iRigheAggiornate As Integer = 0

        Select Case sSourceTableName
            Case "Requisito"
                Using TabAdapt As New cemfuDataSetTableAdapters.RequisitoTableAdapter
                    ' Update sends all pending changes in dsDestination.Requisito to the database
                    ' and returns the number of rows affected.
                    iRigheAggiornate = TabAdapt.Update(dsDestination.Requisito)
                End Using
        End Select

        Return iRigheAggiornate
    End Function

End Class
