' Declares patch 14 for product "ADRFUL". RunFix passes the archive name "UPD000014.zip" to the
' inherited RunCompressedZipScript and returns its Boolean result unchanged. The other properties
' only report the patch number, the product code and the CI title that DS repeats with two extra
' lines.
Imports Jallavik.Framework.AutoUpdater.Core

<AutoFix(14, "Versione 5.2.0 - Aggiornamento ADR 2010", False, "ADRFUL")> _
Public Class patchDB_014_520
    Inherits absPatchSQL

    Public Overrides ReadOnly Property CI() As String
        Get
            Return "Versione 5.2.0 - Aggiornamento ADR 2010"
        End Get
    End Property

    Public Overrides ReadOnly Property DS() As String
        Get
            Return CI & Global.System.Environment.NewLine & _
            "ID: 14; AN: 726,692,727" & Global.System.Environment.NewLine & _
            "Aggiornamento ADR 2010"
        End Get
    End Property

    Public Overrides ReadOnly Property ID() As Integer
        Get
            Return 14
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto() As String
        Get
            Return "ADRFUL"
        End Get
    End Property

    Public Overrides Function RunFix() As Boolean
        Return Me.RunCompressedZipScript("UPD000014.zip")
    End Function

    ''' <summary>
    ''' Index 1 yields 5 and index 2 yields 2; any other index falls to Case Else and yields 0.
    ''' </summary>
    Default Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1
                    Return 5
                Case 2
                    'versionamento DBTypes
                    Return 2
                Case Else
                    Return 0
            End Select
        End Get
    End Property
End Class
