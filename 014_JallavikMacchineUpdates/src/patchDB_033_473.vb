''' <summary>
''' Aggiornamento CEMR02 dalla versione 4.7.2 alla 4.7.3.
''' </summary>
<Framework.Data.Common.AutoFixer.Core.AutoFix(33, "Versione 4.7.3 - Nuove direttive per la Dichiarazione di Conformità", False, "CEMR02", "4.7.4", True)>
Public Class patchDB_033_473
    Inherits Framework.Data.Sql.AutoFixer.Core.absPatchSQLFixTable

#Region " Dichiarazioni "

#End Region

#Region " Inizializzazioni "

#End Region

#Region " Finalizzazioni "

#End Region

#Region " Proprietà pubbliche "

    ''' <summary>
    ''' Title reused as the first line of DS.
    ''' </summary>
    Public Overrides ReadOnly Property CI() As String
        Get
            Return "Nuove direttive per la Dichiarazione di Conformità"
        End Get
    End Property

    ''' <summary>
    ''' Description made of the title, the ID/reference line, then the change summary naming
    ''' docFTDCDato.
    ''' </summary>
    Public Overrides ReadOnly Property DS() As String
        Get
            Return CI & Environment.NewLine &
                "ID: 33; AN: 2215" & Environment.NewLine &
                "- Aggiunta tabella 'docFTDCDato' e relative relazioni"
        End Get
    End Property

    ''' <summary>
    ''' Same number as the first AutoFix argument, 33.
    ''' </summary>
    Public Overrides ReadOnly Property ID() As Integer
        Get
            Return 33
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto() As String
        Get
            Return "CEMR02"
        End Get
    End Property

    Public Overrides ReadOnly Property IsCompatible As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Version read part by part: index 1 gives 4, index 2 gives 7, and any other index gives 3,
    ''' which yields 4.7.3.
    ''' </summary>
    Default Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1
                    Return 4
                Case 2
                    Return 7
                Case Else
                    Return 3
            End Select
        End Get
    End Property

    ''' <summary>
    ''' TableName, ExpectedColumns and SQLFileName are the settings this patch supplies through the
    ''' absPatchSQLFixTable overrides: table docFTDCDato, 10 columns and script UPD000033.SQL.
    ''' </summary>
    Public Overrides ReadOnly Property TableName As String
        Get
            Return "docFTDCDato"
        End Get
    End Property

    Public Overrides ReadOnly Property ExpectedColumns As Integer
        Get
            Return 10
        End Get
    End Property

    Public Overrides ReadOnly Property SQLFileName As String
        Get
            Return "UPD000033.SQL"
        End Get
    End Property

#End Region

#Region " Proprietà protette "

#End Region

#Region " Proprietà private "

#End Region

End Class
