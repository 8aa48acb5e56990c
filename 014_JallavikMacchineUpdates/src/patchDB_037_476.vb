' Widens the Valore column of dbo.docFTVRSchedaARCampo by running the script UPD000037.SQL, but
' only after reading the table's schema and finding the column still in its narrow form. If the
' column is not in that form, RunFix logs that it is already sized and reports success. RunFix
' does all the work and reports progress through ItemCount and ItemCurrent. The read-only
' properties give the patch's identity, description, product and version.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Core
Imports System.Data.SqlClient

''' <summary>
''' The identifier and product code in the attribute repeat the values returned by ID and Prodotto
''' below.
''' </summary>
<AutoFix(37, "Versione 4.7.6 - Aumento delle dimensioni del campo 'Valore' per singoli campi di analisi del rischio (AR)", , "CEMR02", "4.7.4", True)>
Public Class patchDB_037_476
    Inherits absPatchSQL


    Public Sub New()
    End Sub

    Public Overrides Function RunFix() As Boolean
        Dim bReturn As Boolean = False

        Try
            Dim dsTMP As New DataSet
            Dim bPerformFix As Boolean = False

            'preparo il conteggio dei rami SQL da eseguire
            '     potrebbe non essere piu' aderente al valore effettivo per
            '     effetto della esclusione di rami
            ItemCount = 1
            ItemCurrent = 0

            ' FillSchema reads only column metadata, so no data rows are loaded, and the adapter
            ' is disposed straight after.
            Using daTMP As New SqlDataAdapter(" SELECT * FROM dbo.docFTVRSchedaARCampo ", ConnectionString)
                daTMP.FillSchema(dsTMP, SchemaType.Source)
            End Using
            If dsTMP.Tables.Count > 0 Then
                Dim dtTMP As DataTable = dsTMP.Tables(0)

                ' The script runs only when the table has at most 10 columns, contains Valore, and
                ' that column's MaxLength is 512 or less. For example, a length of 512 qualifies,
                ' while a column already widened fails the length test and is treated as up to
                ' date.
                If dtTMP.Columns.Count <= 10 _
                  AndAlso dtTMP.Columns.Contains("Valore") _
                  AndAlso dtTMP.Columns("Valore").MaxLength <= 512 _
                  Then
                    bPerformFix = True
                End If
            End If

            If bPerformFix Then
                ' The result of the script becomes the result of the fix, so a failed script
                ' returns False without logging the success message.
                bReturn = RunScript("UPD000037.SQL")

                If bReturn Then
                    BaseApp.Current.GlobalLogger.AppendLine(Name, enGlobalLoggerSeverity.Info, "Aumentata la dimensione della colonna 'Valore' nella tabella 'docFTVRSchedaARCampo' da 512 a MAX caratteri.")
                End If
            Else
                BaseApp.Current.GlobalLogger.AppendLine(Name, enGlobalLoggerSeverity.Info, "La colonna 'Valore' nella tabella 'docFTVRSchedaARCampo' risulta gia' della dimensione corretta.")
                bReturn = True
            End If

            ' Reached only when no exception occurs, so a failed run leaves ItemCurrent at 0 and
            ' RunFix returns False.
            ItemCurrent = 1
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(Name, enGlobalLoggerSeverity.Critical, ex)
        End Try

        Return bReturn
    End Function

    Public Overrides ReadOnly Property CI() As String
        Get
            Return "Aumento campo 'Valore' per AR"
        End Get
    End Property

    Public Overrides ReadOnly Property DS() As String
        Get
            Return String.Concat(CI, Environment.NewLine _
                                 , "ID: 37; AN: 2412", Environment.NewLine _
                                 , "- Incremento numero di caratteri del campo 'Valore' per singoli campi di analisi del rischio (AR)")
        End Get
    End Property

    Public Overrides ReadOnly Property ID() As Integer
        Get
            Return 37
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto() As String
        Get
            Return "CEMR02"

        End Get
    End Property

    ''' <summary>
    ''' Index 1 gives 4, index 2 gives 7, and any other index, including 0 or 3, gives 6.
    ''' </summary>
    Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
        Get

            Select Case byIndice
                Case Is = 1 : Return 4
                Case Is = 2 : Return 7
                Case Else : Return 6
            End Select


        End Get
    End Property

End Class
