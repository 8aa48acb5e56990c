' Adds standards columns to the docFTASScheda and Requisito tables for version 4.6.4. RunFix
' handles the two tables in turn with one pattern: read the schema, compare the column count with
' a threshold, and run that table's script only when the count is below it. A counter of completed
' steps, not the last script result, decides the return value. ItemCount and ItemCurrent are set
' as the steps advance.
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log

<Framework.Data.Common.AutoFixer.Core.AutoFix(29, "Versione 4.6.4 - Funzione di aggiornamento Norme", False, "CEMR02", True)> _
Public Class patchDB_029_464
    Inherits Framework.Data.Sql.AutoFixer.Core.absPatchSQL

#Region "Properties"

    Public Overrides ReadOnly Property CI As String
        Get
            Return "Versione 4.6.4 - Funzione di aggiornamento Norme"
        End Get
    End Property
    Public Overrides ReadOnly Property DS As String
        Get
            Return Me.CI + Environment.NewLine + _
                   "ID: 29; AN: 1707" + Environment.NewLine + _
                   "- Aggiunta colonna 'NormeCENELEC' alla tabella docFTASScheda. " + Environment.NewLine + _
                   "- Aggiunta colonna 'NormeA','NormeC','NormeCENELEC' alla tabella Requisito"
        End Get
    End Property
    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 29
        End Get
    End Property
    ''' <summary>
    ''' Index 1 gives 4, 2 gives 6, and any other index gives 4, so the patch reads as 4.6.4.
    ''' </summary>
    Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1
                    Return &H4 'Major
                Case 2
                    Return &H6 'Minor
                Case Else
                    Return &H4 'Patch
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
    ''' The result is set in Finally: True only when both tables were either patched or found
    ''' already patched. A skipped step counts as done.
    ''' </summary>
    Public Overrides Function RunFix() As Boolean
        Dim RetValue As Boolean = False
        ' Counts finished steps. A step adds 1 when its script returns True or its columns are
        ' judged present.
        Dim Completato As Integer = 0
        Try
            'Inizializzazioni
            Dim ds As New DataSet
            Dim Numero As Integer = 0
            ' ItemCount is 3 for two steps; ItemCurrent moves 0, 1, then 3, so it equals ItemCount
            ' only at the end.
            ItemCount = 3
            ItemCurrent = 0
            '-------------------------------------------------------------------------------------
            '1. tabella docFTASScheda
            Try
                Using da As New SqlClient.SqlDataAdapter(" SELECT * FROM dbo.docFTASScheda ", ConnectionString)
                    da.FillSchema(ds, SchemaType.Source)
                End Using
                ' A failed read is swallowed without logging; Numero stays 0, so the script below
                ' runs.
                If ds.Tables.Count > 0 Then Numero = ds.Tables(0).Columns.Count
            Catch ex As Exception
            End Try
            ' Fewer than 13 columns means the script runs, so 12 runs UPD000029a.SQL and 13 skips
            ' it.
            If Numero < 13 Then
                'Colonna non presente
                RetValue = RunScript("UPD000029a.SQL")
                If RetValue Then Completato += 1
            Else
                'La colonna e' gia' presente nella tabella
                BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, "La colonna 'NormeCENELEC' nella tabella 'docFTASScheda' risulta essere gia' presente nel database")
                Completato += 1
            End If
            ItemCurrent = 1
            '-------------------------------------------------------------------------------------
            '2. tabella Requisito
            Numero = 0
            ' Resetting both values keeps the second check off the first table's data; with the
            ' old DataSet, Tables(0) would still be docFTASScheda.
            ds = New DataSet
            Try
                Using da As New SqlClient.SqlDataAdapter(" SELECT * FROM dbo.Requisito ", ConnectionString)
                    da.FillSchema(ds, SchemaType.Source)
                End Using
                If ds.Tables.Count > 0 Then Numero = ds.Tables(0).Columns.Count
            Catch ex As Exception
            End Try
            ' Fewer than 19 columns runs UPD000029b.SQL; 19 or more counts as already patched.
            If Numero < 19 Then
                'Colonne non presenti
                RetValue = RunScript("UPD000029b.SQL")
                If RetValue Then Completato += 1
            Else
                'Le colonne sono gia' presenti nella tabella
                BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, "Le colonne 'NormeA', 'NormeC', 'NormeCENELEC' nella tabella 'Requisito' risultano essere gia' presenti nel database")
                Completato += 1
            End If
            ItemCurrent = 3
            '------------------------------------------------------------------------------------------------------------
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
        Finally
            ' This compares Completato with 2 and does not assign it. If step 1 succeeds and step
            ' 2 throws, Completato is 1 and the result is False.
            RetValue = Completato = 2
        End Try
        Return RetValue
    End Function

#End Region

End Class
