' Registers patch 27 for the ADRFUL product with its title, description and version table. Its
' RunFix makes no data change.
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.ADR.Datasets

<AutoFix(27, "Versione 2013.1 - Aggiornamento classi e kemler", False, "ADRFUL")>
Public Class patchDB_027_201301
    Inherits absPatchSQL

#Region "Proprieta (versioni)"

    ''' <summary>
    ''' Titolo del problema corretto
    ''' </summary>
    Public Overrides ReadOnly Property CI As String
        Get
            Return "Versione 2013.1 - Aggiornamento classi e kemler"
        End Get
    End Property

    ''' <summary>
    ''' Descrizione del problema
    ''' </summary>
    ''' <history>
    ''' </history>
    Public Overrides ReadOnly Property DS As String
        Get
            ' ID - 1 puts 26 into the text for this patch, whose ID is 27.
            Return CI & Environment.NewLine & "ID: " & (ID - 1).ToString & "; AN: 1337" & Environment.NewLine & "Aggiornamento classi e kemler"
        End Get
    End Property

    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 27
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto As String
        Get
            Return "ADRFUL"
        End Get
    End Property

    ''' <summary>
    ''' Index 1 gives 7, index 2 gives 1, and any other index gives 0, the same table as patches 25,
    ''' 26 and 28.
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
        ' Success is reported unconditionally, so the patch counts as applied as soon as it runs,
        ' without touching any rows.
        Return True
    End Function

End Class
