' Declares the patch that adds the fraTaskScheduler table, versioned 4.7.5. The class defines no
' RunFix of its own; it supplies identity, version and the TableName, ExpectedColumns and
' SQLFileName overrides of absPatchSQLFixTable.
Imports System.Data.SqlClient
Imports Jallavik.Framework
Imports Jallavik.Framework.App.BaseApp
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports Jallavik.Framework.Core.Log

''' <summary>
'''Supporto attività pianificate
''' </summary>
<AutoFix(36, "Versione 4.7.5 - Supporto attività pianificate", False, "CEMR02", "4.7.4", True)>
Public Class patchDB_036_475
    Inherits absPatchSQLFixTable

#Region " Dichiarazioni "

#End Region

#Region " Inizializzazioni "

#End Region

#Region " Finalizzazioni "

#End Region

#Region " Proprietà pubbliche "

    Public Overrides ReadOnly Property CI() As String
        Get
            Return "Supporto attività pianificate"
        End Get
    End Property
    ''' <summary>
    ''' Description made of the title, the ID/reference line and the added table.
    ''' </summary>
    Public Overrides ReadOnly Property DS() As String
        Get
            Return CI & Environment.NewLine &
                "ID: 36; AN: 2300 " & Environment.NewLine &
                "- Aggiunta nuova tabella 'fraTaskScheduler' "
        End Get
    End Property

    ''' <summary>
    ''' Same number as the first AutoFix argument, 36.
    ''' </summary>
    Public Overrides ReadOnly Property ID() As Integer
        Get
            Return 36
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto() As String
        Get
            Return "CEMR02"
        End Get
    End Property

    ''' <summary>
    ''' Index 1 gives 4, index 2 gives 7, and any other index gives 5, which yields 4.7.5.
    ''' </summary>
    Default Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1
                    Return 4
                Case 2
                    Return 7
                Case Else
                    Return 5
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Table name, column count and script name supplied through the absPatchSQLFixTable overrides:
    ''' fraTaskScheduler, 19 columns and UPD000036.sql.
    ''' </summary>
    Public Overrides ReadOnly Property TableName As String
        Get
            Return "fraTaskScheduler"
        End Get
    End Property

    Public Overrides ReadOnly Property ExpectedColumns As Integer
        Get
            Return 19
        End Get
    End Property

    Public Overrides ReadOnly Property SQLFileName As String
        Get
            Return "UPD000036.sql"
        End Get
    End Property

#End Region

#Region " Proprietà protette "

#End Region

#Region " Proprietà private "

#End Region

End Class
