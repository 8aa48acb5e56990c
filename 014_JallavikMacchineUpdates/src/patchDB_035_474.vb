' Adds the evaluation-schema tables, their relations and indexes, and extends Macchina, running
' numbered SQL scripts only where the database still lacks them. RunFix first checks the eleven
' tables in TableNames against ExpectedColumns and runs a step-1 script for each one that fails.
' It then checks ten tables for existing relations through priCheckRelations and runs step-2
' scripts for those without any. Finally it runs the index script unconditionally. tableRelations
' caches the relation list for those checks, and success requires all 22 steps to count.
Imports System.Data.SqlClient
Imports Jallavik.Framework
Imports Jallavik.Framework.App.BaseApp
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports Jallavik.Framework.Core.Log

''' <summary>
'''Supporto agli schemi per le valutazioni
''' </summary>
<AutoFix(35, "Versione 4.7.4 - Supporto agli schemi per le valutazioni", False, "CEMR02", "4.7.4", True)>
Public Class patchDB_035_474
    Inherits absPatchSQL
    ''' <summary>
    ''' Relation list loaded on the first priCheckRelations call and reused for later checks in this
    ''' instance. It is not reloaded after scripts run, so relations created during this run do not
    ''' appear in it.
    ''' </summary>
    Private tableRelations As DataTable = Nothing

#Region " Dichiarazioni "

#End Region

#Region " Inizializzazioni "

#End Region

#Region " Finalizzazioni "

#End Region

#Region " Proprietà pubbliche "

    Public Overrides ReadOnly Property CI() As String
        Get
            Return "Supporto agli schemi per le valutazioni"
        End Get
    End Property

    ''' <summary>
    ''' Description made of the title, the ID/reference line, then one line per table, relation set
    ''' and index change made by the scripts.
    ''' </summary>
    Public Overrides ReadOnly Property DS() As String
        Get
            Return CI & Environment.NewLine &
                "ID: 35; AN: 2224" & Environment.NewLine &
                "- Aggiunta nuova tabella 'docFTVR' " & Environment.NewLine &
                "- Aggiunta nuova tabella 'docFTVRScheda' " & Environment.NewLine &
                "- Aggiunta nuova tabella 'docFTVRSchedaAR' " & Environment.NewLine &
                "- Aggiunta nuova tabella 'docFTVRSchedaARCampo' " & Environment.NewLine &
                "- Aggiunta nuova tabella 'relVRSchedaPericolo' " & Environment.NewLine &
                "- Aggiunta nuova tabella 'relVRSchedaRequisito' " & Environment.NewLine &
                "- Aggiunta nuova tabella 'relARCampoCartello' " & Environment.NewLine &
                "- Aggiunta nuova tabella 'relARCampoNorma' " & Environment.NewLine &
                "- Aggiunta nuova tabella 'relARCampoPericolo' " & Environment.NewLine &
                "- Aggiunta nuova tabella 'relARCampoRequisito' " & Environment.NewLine &
                "- Aggiunto campo 'GUID_SchemaVR' nella tabella 'Macchina' " & Environment.NewLine &
                "- Aggiunte relazioni per la tabella 'relARCampoRequisito' " & Environment.NewLine &
                "- Aggiunte relazioni per la tabella 'relARCampoPericolo' " & Environment.NewLine &
                "- Aggiunte relazioni per la tabella 'relARCampoNorma' " & Environment.NewLine &
                "- Aggiunte relazioni per la tabella 'relARCampoCartello' " & Environment.NewLine &
                "- Aggiunte relazioni per la tabella 'relVRSchedaRequisito' " & Environment.NewLine &
                "- Aggiunte relazioni per la tabella 'relVRSchedaPericolo' " & Environment.NewLine &
                "- Aggiunte relazioni per la tabella 'docFTVRSchedaARCampo' " & Environment.NewLine &
                "- Aggiunte relazioni per la tabella 'docFTVRSchedaAR' " & Environment.NewLine &
                "- Aggiunte relazioni per la tabella 'docFTVRScheda' " & Environment.NewLine &
                "- Aggiunte relazioni per la tabella 'docFTVR' " & Environment.NewLine &
                "- Aggiunti indici per le tabelle 'docFTVRScheda', 'docFTVRSchedaAR' e 'docFTVRSchedaARCampo' " & Environment.NewLine
        End Get
    End Property

    Public Overrides ReadOnly Property ID() As Integer
        Get
            Return 35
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
    ''' Index 1 gives 4, index 2 gives 7, and any other index gives 4, which yields 4.7.4.
    ''' </summary>
    Default Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1
                    Return 4
                Case 2
                    Return 7
                Case Else
                    Return 4
            End Select
        End Get
    End Property

#End Region

#Region " Proprietà protette "

#End Region

#Region " Proprietà private "

#End Region

#Region " Metodi pubblici "

    ''' <summary>
    ''' Returns True only when nFixCorrects reaches 22: eleven table checks, ten relation checks and
    ''' the index step. A step counts when its check passes or its script succeeds. An exception
    ''' stops the remaining steps and leaves the count short.
    ''' </summary>
    Public Overrides Function RunFix() As Boolean
        Dim bolReturn As Boolean = False
        Dim nFixCorrects As Integer = 0

        Try
            ' Script name pattern: step, two-digit position, table name. For example, step 1,
            ' position 3 and docFTVRSchedaARCampo give UPD000035-1-03-docFTVRSchedaARCampo.sql;
            ' the index script is UPD000035-2-10-Index.sql.
            Dim SQLFile As String = "UPD000035-{0}-{1:00}-{2}.sql"
            Dim FullSQLFile As String = String.Empty
            ' Tables for step 1, in the order their scripts run; position 10 is Macchina, which is
            ' altered rather than created.
            Dim TableNames() As String = {
                                         "docFTVR",
                                         "docFTVRScheda",
                                         "docFTVRSchedaAR",
                                         "docFTVRSchedaARCampo",
                                         "relVRSchedaPericolo",
                                         "relVRSchedaRequisito",
                                         "relARCampoCartello",
                                         "relARCampoNorma",
                                         "relARCampoPericolo",
                                         "relARCampoRequisito",
                                         "Macchina"
                                     }
            ' Tables for step 2, in the reverse order of the first ten TableNames entries.
            ' Position 10, "Index", is not a table and only names the index script.
            Dim RelationTableNames() As String = {
                                         "relARCampoRequisito",
                                         "relARCampoPericolo",
                                         "relARCampoNorma",
                                         "relARCampoCartello",
                                         "relVRSchedaRequisito",
                                         "relVRSchedaPericolo",
                                         "docFTVRSchedaARCampo",
                                         "docFTVRSchedaAR",
                                         "docFTVRScheda",
                                         "docFTVR",
                                         "Index"
                                     }
            ' Parallel to TableNames: ExpectedColumns(n) is the column count checked for
            ' TableNames(n), e.g. 22 for Macchina.
            Dim ExpectedColumns() As Integer = New Int32() {
                                         9,
                                         9,
                                         4,
                                         10,
                                         2,
                                         2,
                                         3,
                                         3,
                                         3,
                                         3,
                                         22
                                     }
            ' Step number written into the script name: 1 for tables, 2 for relations and indexes.
            Dim CurrentStep As Integer = 1
            ' 11 table steps + 10 relation steps + 1 index step = 22.
            Me.ItemCount = 22
            Me.ItemCurrent = 0

            '----------------------------------------------------------------------------------------
            '--- Controllo struttura tabelle ------------------------------------------------------
            '----------------------------------------------------------------------------------------
            For n As Integer = 0 To 10
                ' Positions 0 to 10 cover every entry of the two parallel arrays.
                Dim sCurrentTable As String = TableNames(n)
                Dim CurrentColumns As Integer = ExpectedColumns(n)

                '--- Controlla se la tabella e' da aggiornare o da creare.
                If Not proCheckTableStructureFromDatabase(sCurrentTable, CurrentColumns) Then
                    '--- La tabella non esiste e va quindi creata.
                    FullSQLFile = String.Format(SQLFile,
                                      CurrentStep,
                                      n,
                                      sCurrentTable)

                    ' Runs the script named for this step and position; e.g. n = 0 runs
                    ' UPD000035-1-00-docFTVR.sql. A True check is logged below as the table
                    ' already having at least the expected columns.
                    bolReturn = MyBase.RunScript(FullSQLFile)
                    If bolReturn Then
                        '--- Tabella aggiornata correttamente. 
                        nFixCorrects += 1
                        ' Position 10 is Macchina, reported as modified; the other tables are
                        ' reported as added.
                        Dim actionTaken As String = If(n = 10, "modificata", "aggiunta")
                        App.BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.DBGDebug, "La tabella '{0}' e' stata {1} correttamente.", sCurrentTable, actionTaken)
                    Else
                        ' A failed script is logged but does not stop the loop; the missing count
                        ' makes the final result False.
                        App.BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, "Errore in fase di modifica struttura per la tabella '{0}'!", sCurrentTable)
                    End If
                Else
                    App.BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.DBGDebug, "La tabella '{0}' risulta gia' della dimensione prevista ({1} colonne o superiore).", sCurrentTable, CurrentColumns.ToString)
                    nFixCorrects += 1
                End If
                ' Advances once per table, whatever the outcome.
                Me.ItemCurrent += 1
            Next

            CurrentStep = 2
            '----------------------------------------------------------------------------------------
            '--- Controllo e aggiornamento relazioni ----------------------------------------------
            '----------------------------------------------------------------------------------------
            For n As Integer = 0 To 9
                ' Positions 0 to 9 only; position 10 is handled after the loop as the index step.
                Dim sCurrentTable As String = RelationTableNames(n)

                '--- Controlla se le relazioni per la tabella sono da creare.
                If Not priCheckRelations(sCurrentTable) Then
                    '--- Le relazioni non esistono e vanno quindi create.
                    FullSQLFile = String.Format(SQLFile,
                                      CurrentStep,
                                      n,
                                      sCurrentTable)

                    ' Script names here use step 2; e.g. n = 0 runs
                    ' UPD000035-2-00-relARCampoRequisito.sql.
                    bolReturn = MyBase.RunScript(FullSQLFile)
                    If bolReturn Then
                        '--- Relazioni create correttamente 
                        nFixCorrects += 1
                        App.BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.DBGDebug, "Le relazioni per la tabella '{0}' sono state create correttamente.", sCurrentTable)
                    Else
                        App.BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, "Errore in fase di modifica relazioni per la tabella '{0}'!", sCurrentTable)
                    End If
                Else
                    '--- Le relazioni sono gia' esistenti.
                    App.BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.DBGDebug, "La tabella '{0}' possiede gia' delle relazioni con altre tabelle.", sCurrentTable)
                    ' Any existing relation row for the table counts as done; the check does not
                    ' compare which relations exist.
                    nFixCorrects += 1
                End If
                Me.ItemCurrent += 1
            Next


            '---------------------------------------------------------------------------------------
            '--- Creazione indici -------------------------------------------------------------------
            '---------------------------------------------------------------------------------------

            FullSQLFile = String.Format(SQLFile,
                          CurrentStep,
                          10,
                          RelationTableNames(10))


            ' The index script runs every time, with no prior check.
            If MyBase.RunScript(FullSQLFile) Then
                App.BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.DBGDebug, "Gli indici sono stati creati correttamente.")
            Else
                App.BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Warning, "Errore in fase di creazione degli indici!")
            End If
            ' Counted whether or not the index script succeeded, so the result depends only on the
            ' table and relation steps.
            nFixCorrects += 1
            Me.ItemCurrent += 1

        Catch ex As Exception
            App.BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Fatal, ex)
        Finally
            ' Evaluated in Finally, so it also runs after an exception, when the count is below 22
            ' and the result is False.
            bolReturn = (nFixCorrects = 22)
        End Try

        Return bolReturn
    End Function

#End Region

#Region " Metodi protetti "

#End Region

#Region " Metodi privati "
    ''' <summary>
    ''' Returns True when the cached relation list has at least one row whose K_Table equals
    ''' sTableName. An empty name, a list that failed to load, no matching rows or an exception all
    ''' give False, which makes RunFix run the relation script.
    ''' </summary>
    Private Function priCheckRelations(ByVal sTableName As String) As Boolean
        priCheckRelations = False

        Try
            '--- Controllo se la tabella esiste.
            If String.IsNullOrEmpty(sTableName) Then Exit Function

            '--- Se le relazioni non sono state caricate, lo faccio.
            If tableRelations Is Nothing Then
                ' Loaded only while still Nothing, so if loading returns Nothing, the next call
                ' tries again.
                tableRelations = proLoadRelationsFromDatabase()
            End If

            If Not tableRelations Is Nothing Then

                '--- Cerco la tabella in questione tra quelle caricate.
                Dim relationFilter As String = String.Format(" K_Table = '{0}' ", sTableName)
                Dim currentRows() As DataRow = tableRelations.Select(relationFilter)

                If Not currentRows Is Nothing AndAlso currentRows.Length > 0 Then
                    '--- Se trovo delle relazioni, dico che la tabella e' corretta.
                    priCheckRelations = True
                End If

            End If
        Catch ex As Exception
            priCheckRelations = False
            ' Errors are logged as Warning, not Fatal, and reach RunFix only as a False result.
            App.BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Warning, ex)
        End Try
    End Function

#End Region


End Class
