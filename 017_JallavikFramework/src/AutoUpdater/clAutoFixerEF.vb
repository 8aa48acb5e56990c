' Applies every patch type gathered by its base class, treating each one as an
' absPatchSQLEntityFramework bound to the parent connection manager. RevisionCheck reports how
' many history rows exist for the product, and it creates the __MigrationHistory table when that
' query fails. RunFix loads patch types from the application folder if none are loaded yet. It
' skips patches already recorded, runs the rest, and records each success through the patch's
' RevisionApply. Progress from the running patch is forwarded as this fixer's own progress, and
' Fixed is set when RunFix ends, whatever the outcome.
Imports System.Data.Common
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log

Namespace Jallavik.Framework.AutoUpdater


    Public Class clAutoFixerEF
        Inherits AutoUpdater.Core.absAutoFixer

        ''' <summary>
        ''' Counts every history row whose ContextKey is Product, across all migrations. If the
        ''' query throws for any reason, the error is logged and table creation is attempted
        ''' instead. The value is then 0 after a successful creation, or Integer.MinValue when
        ''' creation also fails.
        ''' </summary>
        Public Overrides Function RevisionCheck() As Integer
            Dim iVersioneDB As Integer = 0

            Try
                Dim fct As Data.DataToolsFactory = Data.DataToolsFactory.Current(Parent.DatabaseType)

                Using conn As DbConnection = fct.Activate(Of DbConnection)(Parent.MyConnection("Autofixer").ConnectionString)
                    conn.Open()

                    Dim strSQL As String = " SELECT COUNT(MigrationID) FROM __MigrationHistory WHERE ContextKey = @ContextKey "

                    Using cmd As DbCommand = fct.Activate(Of DbCommand)(strSQL, conn)
                        cmd.Parameters.Add(fct.Activate(Of DbParameter)("@ContextKey", Product))
                        iVersioneDB = CInt(cmd.ExecuteScalar)
                    End Using

                    If conn.State = ConnectionState.Open Then conn.Close()
                End Using
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSubject.Autofix, enGlobalLoggerSeverity.Critical, ex)

                'Database non allineato, provo ad aggiornarlo
                iVersioneDB = proCreateMigrationHistoryTable()
            End Try

            Return iVersioneDB
        End Function

        ''' <summary>
        ''' Creates the history table on the Autofixer connection. The row count from
        ''' ExecuteNonQuery is not kept, because result is reset to 0 once the command has run, so
        ''' success always returns 0. Any error, such as the table already existing, returns
        ''' Integer.MinValue.
        ''' </summary>
        Protected Overridable Function proCreateMigrationHistoryTable() As Integer
            Dim result As Integer = Integer.MinValue

            Try
                Dim fct As Data.DataToolsFactory = Data.DataToolsFactory.Current(Parent.DatabaseType)

                Using conn As DbConnection = fct.Activate(Of DbConnection)(Parent.MyConnection("Autofixer").ConnectionString)
                    conn.Open()

                    Dim strSQL As String = String.Empty

                    ' Only SQLite and types at or above SQLClient get a CREATE statement. Both
                    ' forms key the table on (MigrationId, ContextKey), so a migration can be
                    ' recorded only once per context.
                    If Parent.DatabaseType = Jallavik.Framework.Data.enDBMSTypes.SQLite Then
                        strSQL = "CREATE TABLE ""__MigrationHistory"" (""MigrationId"" TEXT NOT NULL, ""ContextKey"" TEXT NOT NULL, ""Model"" BLOB NOT NULL, ""ProductVersion"" TEXT NOT NULL, PRIMARY KEY(""MigrationId"",""ContextKey""));"
                    ElseIf Parent.DatabaseType >= Data.enDBMSTypes.SQLClient Then
                        strSQL = "CREATE TABLE [__MigrationHistory]([MigrationId] [nvarchar](150) NOT NULL, [ContextKey] [nvarchar](300) NOT NULL, [Model] [varbinary](max) NOT NULL, [ProductVersion] [nvarchar](32) NOT NULL, CONSTRAINT [PK_dbo.__MigrationHistory] PRIMARY KEY CLUSTERED ([MigrationId] ASC, [ContextKey] ASC) WITH (PAD_INDEX  = OFF, STATISTICS_NORECOMPUTE  = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY]) ON [PRIMARY] TEXTIMAGE_ON [PRIMARY]"
                    End If

                    Using cmd As DbCommand = fct.Activate(Of DbCommand)(strSQL, conn)
                        result = cmd.ExecuteNonQuery
                    End Using

                    If conn.State = ConnectionState.Open Then conn.Close()

                End Using

                result = 0

            Catch ex As Exception
                result = Integer.MinValue

                BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSubject.Autofix, enGlobalLoggerSeverity.Critical, ex)
            End Try

            Return result
        End Function

        ''' <summary>
        ''' Returns True only when patches were found and each pending one both ran and was
        ''' recorded. A failed patch sets the result to False, but the loop still moves on to the
        ''' next patch. An exception anywhere leaves the loop, and the remaining patches are not
        ''' processed.
        ''' </summary>
        Public Overrides Function RunFix() As Boolean
            Dim result As Boolean = True

            Try
                'Carico tutte le patch
                BaseApp.Current.GlobalLogger.AppendLine(enGlobalLoggerSubject.Autofix, enGlobalLoggerSeverity.Info, BaseApp.GetString("Lettura delle librerie di patch..."))
                ' Patch types are read from the application directory only when none are loaded
                ' yet, so repeated calls reuse the first set.
                If PatchTypes.Values.Count = 0 Then
                    AddPatchTypes(My.Application.Info.DirectoryPath)
                End If
                ' ItemCount includes patches that are already installed, because ItemCurrent is
                ' advanced for every patch type.
                ItemCount = PatchTypes.Count
                BaseApp.Current.GlobalLogger.AppendFormatLine(enGlobalLoggerSubject.Autofix, enGlobalLoggerSeverity.Info, BaseApp.GetString("Trovate {0} patch!"), ItemCount)
                BaseApp.Current.GlobalLogger.AppendLine(enGlobalLoggerSubject.Autofix)

                If ItemCount > 0 Then
                    ItemCurrent = 0

                    For Each cur In PatchTypes.Keys
                        Dim curString As String = String.Empty
                        Dim desString As String = cur.Description

                        ' The second argument lets Activator use a non-public parameterless
                        ' constructor. The instance must be an absPatchSQLEntityFramework, because
                        ' any other type throws on this assignment and ends the whole run through
                        ' the outer Catch.
                        Dim _Patch As Core.absPatchSQLEntityFramework = Activator.CreateInstance(PatchTypes(cur), True)
                        ' The patch's history queries go through this fixer's connection manager,
                        ' so the check and the insert use the same Autofixer connection as
                        ' RevisionCheck here.
                        _Patch.ConnectionMan = Me.Parent
                        curString = _Patch.CI

                        'controllo se la patch e' da fare (== controllo che non sia gia' fatta)
                        If Not _Patch.RevisionCheck() Then
                            'no, non c'e', si fa!
                            'Setto la proprieta' NeedRestart in base a quanto scritto nell'attributo Autofix
                            NeedRestart = NeedRestart OrElse cur.Restart
                            Dim strDesc = String.Format(BaseApp.GetString("Avvio installazione patch {0} - '{1}'..."), curString, desString)
                            BaseApp.Current.GlobalLogger.AppendLine(enGlobalLoggerSubject.Autofix)
                            ' The dashed lines are built to the description's length so they frame
                            ' it exactly in the log.
                            BaseApp.Current.GlobalLogger.AppendLine(enGlobalLoggerSubject.Autofix, enGlobalLoggerSeverity.Info, StrDup(strDesc.Length, "-"))
                            BaseApp.Current.GlobalLogger.AppendLine(enGlobalLoggerSubject.Autofix, enGlobalLoggerSeverity.Info, strDesc)
                            BaseApp.Current.GlobalLogger.AppendLine(enGlobalLoggerSubject.Autofix, enGlobalLoggerSeverity.Info, StrDup(strDesc.Length, "-"))
                            If cur.Restart Then BaseApp.Current.GlobalLogger.AppendLine(enGlobalLoggerSubject.Autofix, enGlobalLoggerSeverity.Info, BaseApp.GetString("(Sarà richiesto di riavviare il programma per completare la modifica)"))

                            ' The handler is attached only around RunFix, so progress from this
                            ' patch drives the fixer's Progress while it runs, and it is detached
                            ' before the next patch.
                            AddHandler _Patch.eProgressChanged, AddressOf patch_ProgressChanged

                            If _Patch.RunFix() Then
                                BaseApp.Current.GlobalLogger.AppendFormatLine(enGlobalLoggerSubject.Autofix, enGlobalLoggerSeverity.Info, BaseApp.GetString("Patch {0} installata, aggiornamento tabella patch..."), curString)
                                ' The history row is written only after RunFix succeeds, so a
                                ' failed patch stays unrecorded and is tried again on the next
                                ' run.
                                If (_Patch.RevisionApply) Then
                                    BaseApp.Current.GlobalLogger.AppendFormatLine(enGlobalLoggerSubject.Autofix, enGlobalLoggerSeverity.Info, BaseApp.GetString("Patch {0} installata con successo!"), curString)

                                    'Se la patch è per una versione superiore avviso il programmatore
                                    If _Patch.IsCompatible = False Then
                                        ' This warning is logged after the row has been written,
                                        ' so an incompatible patch is still recorded as installed.
                                        Dim strTestoMin As String = String.Format("{0}.{1}.{2}", _Patch.Version(Core.absPatchSQL.VersionNumbers.Maggiore), _Patch.Version(Core.absPatchSQL.VersionNumbers.Minore), _Patch.Version(Core.absPatchSQL.VersionNumbers.Revisione))
                                        BaseApp.Current.GlobalLogger.AppendFormatLine(enGlobalLoggerSubject.Autofix, enGlobalLoggerSeverity.Warning, BaseApp.GetString("Questa patch richiede la versione {0} o superiore"), strTestoMin)
                                    End If
                                Else
                                    'Errore in aggiornamento tabella patch
                                    BaseApp.Current.GlobalLogger.AppendLine(enGlobalLoggerSubject.Autofix, enGlobalLoggerSeverity.Warning, BaseApp.GetString("Errore: impossibile aggiornare la tabella delle patch"))
                                    result = False
                                End If
                            Else
                                'Errore in aggiornamento
                                BaseApp.Current.GlobalLogger.AppendFormatLine(enGlobalLoggerSubject.Autofix, enGlobalLoggerSeverity.Warning, BaseApp.GetString("Errore: impossibile installare la patch {0}"), curString)
                                result = False
                            End If

                            RemoveHandler _Patch.eProgressChanged, AddressOf patch_ProgressChanged
                            BaseApp.Current.GlobalLogger.AppendLine(enGlobalLoggerSubject.Autofix)
                        Else
                            BaseApp.Current.GlobalLogger.AppendFormatLine(enGlobalLoggerSubject.Autofix, enGlobalLoggerSeverity.Info, BaseApp.GetString("Patch {0} - '{1}' risulta essere già installata sul database"), curString, desString)
                        End If

                        ' Advanced for installed, failed and skipped patches alike, so it ends
                        ' equal to ItemCount unless an exception cuts the loop short.
                        ItemCurrent += 1
                    Next
                Else
                    BaseApp.Current.GlobalLogger.AppendLine(enGlobalLoggerSubject.Autofix, enGlobalLoggerSeverity.Info, BaseApp.GetString("Non sono state trovate patch installabili."))
                    ' Finding no patch at all counts as a failure for the caller.
                    result = False
                End If
            Catch ex As Exception
                result = False
                BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSubject.Autofix, enGlobalLoggerSeverity.Critical, ex)
            Finally
                ' Set in Finally, so Fixed is True after every call, even when the run failed or
                ' threw.
                Fixed = True
            End Try

            Return result
        End Function

        ''' <summary>
        ''' Copies the sender's Progress when the sender is an absPatchSQL and uses 0 otherwise,
        ''' then raises this fixer's progress event.
        ''' </summary>
        Private Sub patch_ProgressChanged(ByVal sender As Object, ByVal e As EventArgs)
            If sender IsNot Nothing AndAlso TypeOf sender Is Jallavik.Framework.AutoUpdater.Core.absPatchSQL Then
                Progress = DirectCast(sender, Jallavik.Framework.AutoUpdater.Core.absPatchSQL).Progress
            Else
                Progress = 0
            End If

            OnProgressChanged()
        End Sub

        Public Sub New(ByRef cParentNew As Jallavik.Framework.Data.Sql.clConnectionManager)
            MyBase.New(cParentNew)
        End Sub

        ''' <summary>
        ''' Names absPatchSQLEntityFramework as the patch type for this fixer, the same type RunFix
        ''' assigns each created patch to.
        ''' </summary>
        Protected Overrides ReadOnly Property PreferredPatchType() As System.Type
            Get
                Return GetType(AutoUpdater.Core.absPatchSQLEntityFramework)
            End Get
        End Property

    End Class

End Namespace
