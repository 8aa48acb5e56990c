' Patch 50 converts legacy risk assessments into method-based ones inside the single transaction
' it is given. proRunFixOnTransaction first asks proCountLegacy how many legacy rows exist, and
' stops early with success if there are none. Otherwise it runs a fixed, ordered list of 30 SQL
' steps on the transaction's connection, logging progress and adding up inserted and updated rows.
' Later steps read temporary tables that earlier steps create, and the last two steps drop them.
' Failures in the update, insert and create steps propagate, while failures in the final select
' and the drops are only logged.
Imports System.Data.Common

Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.DataToolsFactory
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core

''' <summary>
''' The ID 50 and the product code here repeat the values returned by the ID and Prodotto
''' properties, so a change to one must be made to the other as well.
''' </summary>
<AutoFix(50, "Versione 4.23.05 - Superamento valutazioni del rischio legacy in favore delle valutazioni del rischio metodo", False, "CEMR02", "4.7.4")> _
Public Class patchDB_050_4230500
    Inherits absPatchSQLOnTransaction

#Region "Proprietà pubbliche"

#Region "Informazioni sull'aggiornamento"

    Public Overrides ReadOnly Property CI() As String
        Get
            Return "Superamento valutazioni del rischio legacy in favore delle valutazioni del rischio metodo"
        End Get
    End Property

    ''' <summary>
    ''' The full description starts with the CI title and adds the analysis number and a summary of
    ''' the conversion, one per line.
    ''' </summary>
    Public Overrides ReadOnly Property DS() As String
        Get
            Return CI & Environment.NewLine & "ID: 50; AN: 3250" & Environment.NewLine & "- Funzione di conversione delle valutazioni del rischio 'legacy' compatibili alle valutazioni del rischio 'metodo' "
        End Get
    End Property

    Public Overrides ReadOnly Property ID() As Integer
        Get
            Return 50
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto() As String
        Get
            Return "CEMR02"
        End Get
    End Property

    Public Overrides ReadOnly Property IsCompatible() As Boolean
        Get
            'Uso la proprietà corretta per indicare che non è necessario aggiornare la macchina dei dati CEM
            Return False
        End Get
    End Property


#End Region

#Region "Indici della versione corrente"

    ''' <summary>
    ''' Index 1 gives 4 and index 2 gives 23, so the patch reports 4.23.5; any other index,
    ''' including 0, falls through to the update number 5.
    ''' </summary>
    Default Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte

        Get

            Select Case byIndice

                Case 1
                    'Versione maggiore
                    Return 4
                Case 2
                    'Versione minore
                    Return 23
                Case Else
                    'Versione di aggiornamento
                    Return 5

            End Select

        End Get

    End Property

#End Region

#End Region

#Region "Subroutine e funzioni"

    Protected Overrides Function proRunFixOnTransaction(ByVal transTransaction As DbTransaction, ByVal factory As Framework.Data.DataToolsFactory) As Boolean

        Dim bolRet As Boolean = False
        ' These are column widths for the progress log: 20 for the step name, 104 for the step
        ' description padded with dots, and 10 for the right-aligned row count.
        Dim intLen1 As Byte = 20
        Dim intLen2 As Byte = 104
        Dim intLen3 As Byte = 10

        ' For an Integer, Nothing is 0, so only a count of exactly zero skips the conversion; any
        ' other return value runs the whole statement list.
        If Me.proCountLegacy(transTransaction, factory) = Nothing Then

            bolRet = True
            ' One item of one is reported so the progress bar shows as complete even though no SQL
            ' was run.
            Me.ItemCount = 1
            Me.ItemCurrent = 1

        Else

            '----------------------------------------------------------
            'Qui elenco gli aggiornamenti da effettuare sulla base dati
            '----------------------------------------------------------

            Dim dicStatement As New Dictionary(Of String, String) From {
                 {"An3250_3913_update", "UPDATE da docFTAS a docFTVR"},
                 {"An3250_3913_insert", "INSERT da docFTAS a docFTVR"},
                 {"An3250_3914_update", "UPDATE da docFTASScheda a docFTVRScheda"},
                 {"An3250_3914_insert_1", "INSERT da docFTASScheda a docFTVRScheda"},
                 {"An3250_3914_insert_2", "INSERT da docFTASScheda a relVRSchedaRequisito"},
                 {"An3250_3915_insert", "INSERT in docFTVRSchedaAR per le schede docFTVRScheda col campo Applicabile diverso da 1"},
                 {"An3250_3916_update", "UPDATE da docFTASSchedaVR a docFTVRSchedaAR"},
                 {"An3250_3916_insert", "INSERT da docFTASSchedaVR a docFTVRSchedaAR"},
                 {"An3250_3918_create", "Creazione della tabella temporanea dove salvare i record di docFTVRSchedaARCampo"},
                 {"An3250_3919_insert", "INSERT da docFTASSchedaVR a docFTVRSchedaARCampo (tabella temporanea)"},
                 {"An3250_3930_insert", "INSERT da docFTASScheda (col campo Applicabile diverso da 1) a docFTVRSchedaARCampo (tabella temporanea)"},
                 {"An3250_3931_insert", "INSERT da docFTVRSchedaARCampo (tabella temporanea) a Statistiche"},
                 {"An3250_3932_insert", "INSERT da docFTVRSchedaARCampo (tabella temporanea) a docFTVRSchedaARCampo (definitivo)"},
                 {"An3250_3933_insert", "INSERT da docFTVRSchedaARCampo (tabella temporanea) a relARCampoCartello"},
                 {"An3250_3934_insert", "INSERT da docFTVRSchedaARCampo (tabella temporanea) a relARCampoPericolo"},
                 {"An3250_3935_insert_1", "INSERT da docFTVRSchedaARCampo (tabella temporanea) a relARCampoRequisito"},
                 {"An3250_3935_insert_2", "INSERT da docFTVRSchedaARCampo (tabella temporanea) a relARCampoNorma"},
                 {"An3250_3936_create", "Creazione della tabella temporanea dove salvare le copie dei modelli di docFTVRScheda"},
                 {"An3250_3936_insert", "INSERT da docFTVRScheda a docFTVRScheda (tabella temporanea modelli)"},
                 {"An3250_3937_insert_1", "INSERT da docFTVRScheda (tabella temporanea modelli) a Statistiche"},
                 {"An3250_3937_insert_2", "INSERT da docFTVRScheda (tabella temporanea modelli) a docFTVRScheda (definitivo)"},
                 {"An3250_3938_insert", "INSERT da docFTVRScheda (tabella temporanea modelli) a docFTVRSchedaAR (definitivo)"},
                 {"An3250_3939_insert_1", "INSERT da docFTVRSchedaARCampo a docFTVRSchedaARCampo (tabella temporanea modelli)"},
                 {"An3250_3939_insert_2", "INSERT da docFTVRSchedaARCampo (tabella temporanea modelli) a Statistiche"},
                 {"An3250_3939_insert_3", "INSERT da docFTVRSchedaARCampo (tabella temporanea modelli) a docFTVRSchedaARCampo (definitivo)"},
                 {"An3250_3939_insert_4", "INSERT da docFTVRSchedaARCampo (tabella temporanea modelli) a relARCampoNorma"},
                 {"An3250_3940_update", "UPDATE campo Tipo del FascicoloTecnico"},
                 {"An3250_3940_select", "SELECT delle valutazioni convertite"},
                 {"DROP TABLE #SOURCE_VR;", String.Empty},
                 {"DROP TABLE #MODEL_SCHEDA;", String.Empty}
            }

            'Fine
            Me.ItemCount = dicStatement.Count
            ' The counter starts at 0 and is raised before each step, so the first step logs as
            ' 01/30 and the last as 30/30.
            Me.ItemCurrent = 0

            ' The steps depend on one another: the _create entries must run before the inserts
            ' that fill their temporary tables, and the two DROP entries must come after every
            ' step that reads those tables.
            For Each dicItem As KeyValuePair(Of String, String) In dicStatement

                Dim strName As String = String.Empty
                Dim strStatement As String = String.Empty
                Dim strMessage As String = String.Empty
                Dim bolRequired As Boolean = True

                Me.ItemCurrent += 1

                ' An entry with an empty value keeps its SQL text directly in the key, and it runs
                ' with an empty name. Because its failure is not required, a failed DROP is only
                ' logged.
                If String.IsNullOrEmpty(dicItem.Value) Then

                    'È solo una riga di commento, che segnalo come valida e risolta
                    Me.CurrentCommand = dicItem.Key
                    strName = String.Empty
                    strStatement = dicItem.Key
                    strMessage = "{0:00}/{1:00} {2}  {3}"
                    bolRequired = False

                Else

                    'comando da eseguire, recupero dalle risorse
                    Me.CurrentCommand = My.Resources.ResourceManager.GetString(dicItem.Key)
                    'e salvo il commento
                    strName = dicItem.Key
                    strStatement = dicItem.Value
                    strMessage = "{0:00}/{1:00} {2}: {3}"

                    ' Only the An3250_3940_select entry matches this test. Every earlier required
                    ' step rethrows on failure, so reaching this point means they all succeeded,
                    ' and the result becomes True even if the select itself then fails.
                    If strName.Contains("select") Then

                        bolRequired = False
                        bolRet = True

                    End If

                End If

                Try

                    ' The command is built from the SQL text in CurrentCommand on the
                    ' transaction's own connection. The command is then bound to that transaction
                    ' and given a one-hour timeout (60 * 60 seconds) for large conversions.
                    Using cmdCommand As DbCommand = factory.Activate(Of DbCommand)(Me.CurrentCommand, transTransaction.Connection)

                        ' For a resource step the output looks like "03/30 An3250_3914_update   :
                        ' UPDATE da ...", with the name padded to 20 characters and the
                        ' description padded to 104 with dots.
                        Dim strDescrizione As String = String.Format(strMessage, Me.ItemCurrent, Me.ItemCount, strName.PadRight(intLen1), strStatement.PadRight(intLen2, "."c))

                        cmdCommand.Transaction = transTransaction
                        cmdCommand.CommandTimeout = 60 * 60

                        BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Info)
                        BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Info, strDescrizione)

                        If strName.Contains("select") Then

                            'SELECT
                            BaseApp.Current.GlobalLogger.AppendLine("Autofix")

                            ' The reader is passed to the logger to print the converted
                            ' assessments. It is closed before the next step runs a command on the
                            ' same connection.
                            Using datReader As DbDataReader = cmdCommand.ExecuteReader

                                BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Info, datReader)
                                datReader.Close()

                            End Using

                        Else

                            'DDL e DML
                            Dim intRowsAffected As Integer = Me.proRunCommand(transTransaction.Connection, cmdCommand)

                            ' The kind of count is chosen from the entry name. Names containing
                            ' update feed TotUpdate, names containing insert feed TotInsert, and
                            ' create steps and the DROP entries (whose name is empty) are logged
                            ' as rows involved.
                            If strName.Contains("update") Then

                                ' For example, 1234 rows logs as "      1234 righe modificate",
                                ' right-aligned in 10 characters.
                                strDescrizione = String.Format("{0} righe modificate{1}", intRowsAffected.ToString.PadLeft(intLen3), Environment.NewLine)

                                ' The > 0 guard keeps a negative result, such as the -1 that
                                ' statements without a row count can return, from lowering the
                                ' totals.
                                If intRowsAffected > 0 Then

                                    Me.TotUpdate += intRowsAffected

                                End If

                            ElseIf strName.Contains("insert") Then

                                strDescrizione = String.Format("{0} righe aggiunte{1}", intRowsAffected.ToString.PadLeft(intLen3), Environment.NewLine)

                                If intRowsAffected > 0 Then

                                    Me.TotInsert += intRowsAffected

                                End If

                            Else

                                strDescrizione = String.Format("{0} righe coinvolte{1}", intRowsAffected.ToString.PadLeft(intLen3), Environment.NewLine)

                            End If

                            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Info, strDescrizione)

                        End If

                    End Using

                Catch ex As Exception

                    'Annullo sempre fin dall'inizio a meno che ci sia una motivazione (unica per ora, vedi N.B.1) che richieda il rollaback
                    BaseApp.Current.GlobalLogger.AppendLine("Autofix")
                    ' A required step's exception leaves the method, so none of the remaining
                    ' steps run and the caller gets the exception instead of a result.
                    If bolRequired Then
                        Throw ex
                    Else
                        ' Non-required steps (the select and the drops) are logged as Critical,
                        ' and the loop goes on to the next entry.
                        BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
                    End If

                End Try

            Next

        End If

        Return bolRet

    End Function

    ''' <summary>
    ''' The method returns the legacy row count produced by the An3250_count resource, or
    ''' Integer.MinValue when any exception occurs.
    ''' </summary>
    Protected Overridable Function proCountLegacy(ByVal transTransaction As DbTransaction, ByVal factory As Framework.Data.DataToolsFactory) As Integer

        ' Nothing gives 0 here, so the Finally block sees a valid non-negative value if the
        ' command returns nothing else.
        Dim intCount As Integer = Nothing

        'Qui elenco gli aggiornamenti da effettuare sulla base dati
        Try

            'comando da eseguire, recupero dalle risorse
            Me.CurrentCommand = My.Resources.ResourceManager.GetString("An3250_count")

            Using cmdCommand As DbCommand = factory.Activate(Of DbCommand)(Me.CurrentCommand, transTransaction.Connection)

                cmdCommand.Transaction = transTransaction
                cmdCommand.CommandTimeout = 60 * 60

                'DDL e DML
                intCount = Me.proRunCommand(transTransaction.Connection, cmdCommand, True)

            End Using

        Catch ex As SqlClient.SqlException

            ' SqlException is caught before DbException because it derives from it. In the reverse
            ' order, the SQL Server error number would never be logged.
            intCount = Integer.MinValue

            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, "Numero eccezione: {0}", ex.Number.ToString)
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Warning, ex)

        Catch ex As DbException

            intCount = Integer.MinValue

            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, "Numero eccezione: {0}", ex.ErrorCode.ToString)
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Warning, ex)

        Catch ex As Exception

            intCount = Integer.MinValue

            BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Warning, "Si è verificato un errore non previsto")
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Warning, ex)

        Finally

            ' The found count is logged, and CurrentCommand cleared, only on success; after a
            ' failure CurrentCommand still holds the count query's text.
            If (intCount >= 0) Then

                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Sono state trovate {0} valutazioni legacy da convertire", intCount)
                Me.CurrentCommand = String.Empty

            End If

        End Try

        Return intCount

    End Function

#End Region


End Class
