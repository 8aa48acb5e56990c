' Declares patch 13 for product "ADRFUL". RunFix hands the script name "UPD000013.SQL" to the
' inherited RunScript and returns its Boolean result. The remaining properties only report the
' patch number, the product code and the CI title, which DS extends with two further lines.
Imports Jallavik.Framework.AutoUpdater.Core

<AutoFix(13, "Versione 5.2.0 - Nuova tabella nel database: 'Security' ", False, "ADRFUL")> _
Public Class patchDB_013_520
    Inherits absPatchSQL

    Public Overrides ReadOnly Property CI() As String
        Get
            Return "Versione 5.2.0 - Nuova tabella nel database: 'Security'"
        End Get
    End Property

    Public Overrides ReadOnly Property DS() As String
        Get
            Return CI & Global.System.Environment.NewLine & _
             "ID: 13; AN: 749" & Global.System.Environment.NewLine & _
            "Aggiunta tabella 'Security' per le materie ONU"
        End Get
    End Property

    Public Overrides ReadOnly Property ID() As Integer
        Get
            Return 13
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto() As String
        Get
            Return "ADRFUL"
        End Get
    End Property

    Public Overrides Function RunFix() As Boolean
        Return Me.RunScript("UPD000013.SQL")
    End Function

    ''' <summary>
    ''' Index 1 yields 5 and index 2 yields 2, matching patch 12; every other index, including 0,
    ''' yields 0.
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
