' Declares patch 12 for product "ADRFUL". RunFix hands the script name "UPD000012.SQL" to the
' inherited RunScript and returns its Boolean result. The remaining properties only report the
' patch number, the product code and the CI title, which DS extends with two further lines.
Imports Jallavik.Framework.AutoUpdater.Core

<AutoFix(12, "Versione 5.2.0 - Nuova tabella nel database: 'Safety' ", False, "ADRFUL")> _
Public Class patchDB_012_520
    Inherits absPatchSQL

    Public Overrides ReadOnly Property CI() As String
        Get
            Return "Versione 5.2.0 - Nuova tabella nel database: 'Safety'"
        End Get
    End Property

    Public Overrides ReadOnly Property DS() As String
        Get
            Return CI & Global.System.Environment.NewLine & _
             "ID: 12; AN: 748" & Global.System.Environment.NewLine & _
            "Aggiunta tabella 'Safety' per le materie ONU"
        End Get
    End Property

    Public Overrides ReadOnly Property ID() As Integer
        Get
            Return 12
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto() As String
        Get
            Return "ADRFUL"
        End Get
    End Property

    Public Overrides Function RunFix() As Boolean
        Return Me.RunScript("UPD000012.SQL")
    End Function

    ''' <summary>
    ''' Index 1 yields 5 and index 2 yields 2, one higher at index 2 than patches 7 to 11; any other
    ''' index yields 0.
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
