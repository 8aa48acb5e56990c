' Brings the norCartello table up to the 4.6.0 layout and fills the new values for rows that
' already exist. RunFix first reads the table's schema to decide whether UPD000028.SQL has to run.
' It then issues three UPDATE statements through RunCommand and logs the count each one returns.
' The properties only return constants, and the AutoFix attribute carries the same ID, text and
' product code.
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log

<Framework.Data.Common.AutoFixer.Core.AutoFix(28, "Versione 4.6.0 - Nuova segnaletica", False, "CEMR02", True)> _
Public Class patchDB_028_460
    Inherits Framework.Data.Sql.AutoFixer.Core.absPatchSQL

#Region "Properties"

    ''' <summary>
    ''' Returns the same text given to the AutoFix attribute; DS uses it as its first line.
    ''' </summary>
    Public Overrides ReadOnly Property CI As String
        Get
            Return "Versione 4.6.0 - Nuova segnaletica"
        End Get
    End Property
    Public Overrides ReadOnly Property DS As String
        Get
            ' Builds a multi-line text: CI, then the ID line, then one line for each change RunFix
            ' makes.
            Return Me.CI + Environment.NewLine + _
                   "ID: 28; AN: 1315" + Environment.NewLine + _
                   "- Aggiunta colonna 'Stato' alla tabella norCartello. " + Environment.NewLine + _
                   "- Valorizzazione della colonna 'GruppoTematico' e 'Stato' per i cartelli presenti. "
        End Get
    End Property
    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 28
        End Get
    End Property
    ''' <summary>
    ''' Maps an index to a version part: 1 gives 4, 2 gives 6, and any other index (0, 3, 255) gives
    ''' 0, so the patch reads as 4.6.0.
    ''' </summary>
    Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1
                    Return &H4 'Major
                Case 2
                    Return &H6 'Minor
                Case Else
                    Return &H0 'Patch
            End Select
        End Get
    End Property
    Public Overrides ReadOnly Property Prodotto As String
        Get
            Return "CEMR02"
        End Get
    End Property

#End Region
#Region "Methods"

    ''' <summary>
    ''' The result follows only the column step, True when the script succeeds or is skipped. The
    ''' three UPDATEs run whatever RunScript returns, and they change the result only by throwing
    ''' into the outer Catch.
    ''' </summary>
    Public Overrides Function RunFix() As Boolean
        Dim RetValue As Boolean = False
        Try
            'Inizializzazioni
            Dim ds As New DataSet
            ' Stays 0 when the schema read fails, and the check below then runs the script.
            Dim Numero As Integer = 0
            '-------------------------------------------------------------------------------------
            '1. Aggiunta colonna
            'SQL
            Try
                Using da As New SqlClient.SqlDataAdapter(" SELECT * FROM dbo.norCartello ", ConnectionString)
                    ' FillSchema loads column metadata only, no rows, so this read costs the same
                    ' on any table size.
                    da.FillSchema(ds, SchemaType.Source)
                End Using
                If ds.Tables.Count > 0 Then Numero = ds.Tables(0).Columns.Count
            Catch ex As Exception
                ' Logged and swallowed, so the patch goes on to the count check with Numero still
                ' 0.
                BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
            End Try
            ' The column is judged by the table's total column count, not by its name. A table
            ' with 19 columns runs UPD000028.SQL and one with 20 or more skips it, so adding any
            ' other column changes the outcome.
            If Numero < 20 Then
                'Colonna non presente
                RetValue = RunScript("UPD000028.SQL")
            Else
                'La colonna e' gia' presente nella tabella
                BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, "La colonna 'Stato' nella tabella 'norCartello' risulta essere gia' presente nel database")
                RetValue = True
            End If
            '------------------------------------------------------------------------------------------------------------
            '------------------------------------------------------------------------------------------------------------
            'Impostazione dei dati
            Dim GruppoTematico_IT As String = "(predefinita)"
            Dim GruppoTematico_EN As String = "(default)"
            Dim count As Integer
            '------------------------------------------------------------------------------------------------------------
            'Tutti i cartelli inseriti
            count = RunCommand("UPDATE norCartello SET Stato = 'CRE' WHERE Stato is null")
            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "{0} cartelli impostati come 'In vigore'", count)
            '------------------------------------------------------------------------------------------------------------
            'Cartelli in lingua italiana o in qualsiasi lingua che non sia inglese
            count = RunCommand("UPDATE norCartello SET GruppoTematico = '" + GruppoTematico_IT + "' WHERE GruppoTematico is null AND (Localizzazione is null OR Localizzazione = 'IT') ")
            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "{0} cartelli spostati dentro la raccolta '{1}'", count, GruppoTematico_IT)
            '------------------------------------------------------------------------------------------------------------
            'Cartelli in lingua inglese
            count = RunCommand("UPDATE norCartello SET GruppoTematico = '" + GruppoTematico_EN + "' WHERE GruppoTematico is null AND Localizzazione = 'EN' ")
            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "{0} cartelli spostati dentro la raccolta '{1}'", count, GruppoTematico_EN)
        Catch ex As Exception
            ' An exception here is logged and the patch reports failure, so a failed update is
            ' run again on the next attempt.
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
            RetValue = False
        End Try
        Return RetValue
    End Function

#End Region

End Class
