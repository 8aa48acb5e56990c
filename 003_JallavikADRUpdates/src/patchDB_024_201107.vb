' Declares patch 24 for the ADRFUL product. Its data work is delegated to the inherited base-class
' runner, which is handed a compressed script archive.
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.ADR.Datasets

<AutoFix(24, "Versione 2011.7 - Correzione 151 numeri ONU", False, "ADRFUL")>
Public Class patchDB_024_201107
    Inherits absPatchSQL

#Region "Proprieta (versioni)"

    ''' <summary>
    ''' Titolo del problema corretto
    ''' </summary>
    Public Overrides ReadOnly Property CI As String
        Get
            Return "Versione 2011.7 - Correzione 151 numeri ONU"
        End Get
    End Property

    ''' <summary>
    ''' Descrizione del problema
    ''' </summary>
    ''' <history>
    ''' </history>
    Public Overrides ReadOnly Property DS As String
        Get
            ' ID - 1 puts 23 into the text for this patch, whose ID is 24.
            Return CI & Environment.NewLine & "ID: " & (ID - 1).ToString & "; AN: 1121" & Environment.NewLine & "Correzione 151 numeri ONU (ID Revisione: 12)"
        End Get
    End Property

    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 24
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto As String
        Get
            Return "ADRFUL"
        End Get
    End Property

    ''' <summary>
    ''' Index 1 gives 6, index 2 gives 7, and any other index gives 0.
    ''' </summary>
    Default Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1
                    Return 6
                Case 2
                    Return 7
                Case Else
                    Return 0
            End Select
        End Get
    End Property

#End Region

    Public Overrides Function RunFix() As Boolean
        ' The archive name UPD000024.zip is passed to the inherited RunCompressedZipScript. Its
        ' Boolean is returned unchanged as the outcome of this patch.
        Return MyBase.RunCompressedZipScript("UPD000024.zip")
    End Function

End Class
