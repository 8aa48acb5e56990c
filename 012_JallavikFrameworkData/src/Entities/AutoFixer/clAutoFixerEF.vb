' Applies Entity Framework–style patches to the database of the parent connection manager and
' reports progress while doing so. RevisionCheck counts the rows in __MigrationHistory that belong
' to this product, and creates that table when the query fails. RunFix loads the patch types if
' none are loaded yet, then creates an instance of each one. Each instance checks itself against
' the database and is installed and recorded only when it is not yet applied. While a patch runs,
' its progress events are forwarded to this autofixer through patch_ProgressChanged.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Entities.AutoFixer.Core
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports System.Data.Common

Namespace Entities.AutoFixer
    Public Class clAutoFixerEF
        Inherits absAutoFixer

        ''' <summary>
        ''' Returns the number of migration rows whose ContextKey equals the product name. If the
        ''' query throws, it returns instead whatever proCreateMigrationHistoryTable returns: 0 when
        ''' the table was created, or Integer.MinValue when creation also failed.
        ''' </summary>
        Public Overrides Function RevisionCheck() As Integer
            Dim iRes As Integer = 0

            Try
                Dim dtf As DataToolsFactory = DataToolsFactory.Current(Me.Parent.DatabaseType)

                ' Both this method and proCreateMigrationHistoryTable open their own connection
                ' using the connection string registered under "Autofixer" on the parent.
                Using cnT As DbConnection = dtf.Activate(Of DbConnection)(Me.Parent.MyConnection("Autofixer").ConnectionString)
                    cnT.Open()

                    Dim sQueryCheck As String = " SELECT COUNT(MigrationID) FROM __MigrationHistory WHERE ContextKey = @ContextKey "

                    Using cmd As DbCommand = dtf.Activate(Of DbCommand)(sQueryCheck, cnT)
                        Dim prmKey As DbParameter = cmd.CreateParameter()
                        prmKey.ParameterName = "@ContextKey"
                        ' The key is the product name as text, so every migration row recorded for
                        ' this product is counted.
                        prmKey.Value = String.Format("{0}", Me.Product)
                        cmd.Parameters.Add(prmKey)

                        ' COUNT always produces one numeric row, so the cast does not see a null
                        ' scalar on success.
                        iRes = CInt(cmd.ExecuteScalar())
                    End Using

                    If cnT.State = ConnectionState.Open Then
                        cnT.Close()
                    End If
                End Using
            Catch ex As Exception
                ' Any failure is logged as Critical, whether it comes from opening the connection
                ' or from the query itself, and the code then falls through to table creation.
                BaseApp.Current.GlobalLogger.Append(enApplicationLogs.Autofix,
                                                                enGlobalLoggerSeverity.Critical,
                                                                ex)

                'Se siamo arrivati a questo punto presumibilmente la tabella non esiste ed è da creare

                iRes = Me.proCreateMigrationHistoryTable()
            End Try

            Return iRes
        End Function

        ''' <summary>
        ''' Returns True only when at least one patch type exists and every pending patch both
        ''' installed and was recorded. Patches that are already applied count as success. One
        ''' failed patch sets the result to False but the loop still goes on to the rest. An
        ''' exception, however, stops the remaining patches. Fixed is set in every case.
        ''' </summary>
        Public Overrides Function RunFix() As Boolean
            Dim bRes As Boolean = True

            Try
                BaseApp.Current.GlobalLogger.AppendLine(enApplicationLogs.Autofix,
                                                             enGlobalLoggerSeverity.Info,
                                                             BaseApp.GetString("Lettura delle librerie di patch..."))

                'Se le patch non risultavano già lette le leggiamo
                If Me.PatchTypes.Values.Count = 0 Then
                    ' Patch types are loaded from the application folder only once; later calls
                    ' reuse the dictionary that is already filled.
                    Me.AddPatchTypes(My.Application.Info.DirectoryPath)
                End If

                ' ItemCount and ItemCurrent give callers a position counter over all loaded
                ' patches, including those that are skipped.
                Me.ItemCount = Me.PatchTypes.Count

                BaseApp.Current.GlobalLogger.AppendFormatLine(enApplicationLogs.Autofix,
                                                             enGlobalLoggerSeverity.Info,
                                                             BaseApp.GetString("Trovate {0} patch!"),
                                                             Me.ItemCount)


                BaseApp.Current.GlobalLogger.AppendLine(enApplicationLogs.Autofix)

                If Me.ItemCount > 0 Then
                    Me.ItemCurrent = 0 'Inizia a contare da 0

                    For Each afa As AutoFixAttribute In PatchTypes.Keys
                        Dim iIDPatch As String = String.Empty
                        Dim sDescriptionPatch As String = afa.Description

                        'Creiamo una istanza della classe corrispondente
                        Dim patch As absPatchSQLEntityFramework = Activator.CreateInstance(PatchTypes(afa), True)
                        ' The patch must be given the connection manager before its CI or
                        ' RevisionCheck is used.
                        patch.ConnectionMan = Me.Parent
                        iIDPatch = patch.CI

                        'Impostiamo la necessità di un riavvio 
                        If Not patch.RevisionCheck Then
                            ' The flag is assigned, not combined, so after the loop it holds the
                            ' Restart value of the last patch that was pending.
                            Me.NeedRestart = afa.Restart

                            'Stabiliamo la richiesta di lavorazione
                            Dim sLine As String = String.Format(
                                BaseApp.GetString("Avvio installazione patch {0} - '{1}'..."),
                                iIDPatch,
                                sDescriptionPatch)

                            BaseApp.Current.GlobalLogger.AppendLine(enApplicationLogs.Autofix)
                            ' The dashes match the length of the message, so the banner frames it
                            ' exactly.
                            BaseApp.Current.GlobalLogger.AppendLine(enApplicationLogs.Autofix, enGlobalLoggerSeverity.Info, StrDup(sLine.Length, "-"))
                            BaseApp.Current.GlobalLogger.AppendLine(enApplicationLogs.Autofix, enGlobalLoggerSeverity.Info, sLine)
                            BaseApp.Current.GlobalLogger.AppendLine(enApplicationLogs.Autofix, enGlobalLoggerSeverity.Info, StrDup(sLine.Length, "-"))

                            If afa.Restart Then
                                BaseApp.Current.GlobalLogger.AppendLine(enApplicationLogs.Autofix, enGlobalLoggerSeverity.Info, BaseApp.GetString("(Sarà richiesto di riavviare il programma per completare la modifica)"))
                            End If


                            ' Hooked only for the duration of this patch's run, so Progress
                            ' mirrors the patch that is currently running. It is unhooked again
                            ' below whatever the outcome.
                            AddHandler patch.eProgressChanged, AddressOf Me.patch_ProgressChanged

                            'Eseguire una patch

                            If (patch.RunFix()) Then
                                BaseApp.Current.GlobalLogger.AppendFormatLine(enApplicationLogs.Autofix, enGlobalLoggerSeverity.Info, BaseApp.GetString("Patch {0} installata, aggiornamento tabella patch..."), iIDPatch)
                                ' The patch is recorded as applied only after RunFix succeeds. If
                                ' it is not recorded, RevisionCheck will report it as pending on
                                ' the next run.
                                If patch.RevisionApply() Then
                                    BaseApp.Current.GlobalLogger.AppendFormatLine(enApplicationLogs.Autofix, enGlobalLoggerSeverity.Info, BaseApp.GetString("Patch {0} installata con successo!"), iIDPatch)
                                    ' An incompatible version produces only a warning. The patch
                                    ' stays installed and recorded, and the result is unaffected.
                                    If Not patch.IsCompatible Then
                                        Dim sVersione As String = $"{patch.Version(enAppVersPart.Major)}.{patch.Version(enAppVersPart.Minor)}.{patch.Version(enAppVersPart.Release)}"
                                        BaseApp.Current.GlobalLogger.AppendFormatLine(enApplicationLogs.Autofix, enGlobalLoggerSeverity.Warning, BaseApp.GetString("Questa patch richiede la versione {0} o superiore"), sVersione)
                                    End If
                                Else
                                    BaseApp.Current.GlobalLogger.AppendLine(enApplicationLogs.Autofix, enGlobalLoggerSeverity.Warning, BaseApp.GetString("Errore: impossibile aggiornare la tabella delle patch"))
                                    bRes = False
                                End If
                            Else
                                BaseApp.Current.GlobalLogger.AppendFormatLine(enApplicationLogs.Autofix, enGlobalLoggerSeverity.Warning, BaseApp.GetString("Errore: impossibile installare la patch {0}"), iIDPatch)
                                bRes = False
                            End If

                            RemoveHandler patch.eProgressChanged, AddressOf Me.patch_ProgressChanged

                            BaseApp.Current.GlobalLogger.AppendLine(enApplicationLogs.Autofix)
                        Else
                            BaseApp.Current.GlobalLogger.AppendFormatLine(enApplicationLogs.Autofix, enGlobalLoggerSeverity.Info, BaseApp.GetString("Patch {0} - '{1}' risulta essere già installata sul database"), iIDPatch, sDescriptionPatch)
                        End If

                        ' The counter advances for installed and skipped patches alike, so it
                        ' reaches ItemCount when the loop completes normally.
                        Me.ItemCurrent += 1
                    Next
                Else
                    BaseApp.Current.GlobalLogger.AppendLine(enApplicationLogs.Autofix, enGlobalLoggerSeverity.Info, BaseApp.GetString("Non sono state trovate patch installabili."))
                    ' Finding no patches at all is treated as failure.
                    bRes = False
                End If


            Catch ex As Exception
                bRes = False
                BaseApp.Current.GlobalLogger.Append(enApplicationLogs.Autofix, enGlobalLoggerSeverity.Critical, ex)
            Finally
                ' Set even after an exception or a failed patch, so it marks that a run took
                ' place, not that it succeeded.
                Me.Fixed = True
            End Try

            Return bRes
        End Function

        Protected Overrides ReadOnly Property PreferredPatchType As Type
            Get
                ' This is the same type RunFix casts each created patch instance to.
                Return GetType(absPatchSQLEntityFramework)
            End Get
        End Property

        ''' <summary>
        ''' Creates an empty __MigrationHistory table with a composite key on MigrationId and
        ''' ContextKey, using DDL chosen by database type. SQLite gets its own script, and every
        ''' type at or above SQLClient gets the T-SQL script. Returns 0 on success or
        ''' Integer.MinValue on any failure, which RevisionCheck passes on as its own result.
        ''' </summary>
        Protected Overridable Function proCreateMigrationHistoryTable() As Integer
            Dim iRes As Integer = Integer.MinValue

            Try
                Dim dtf As DataToolsFactory = DataToolsFactory.Current(Me.Parent.DatabaseType)

                Using cnT As DbConnection = dtf.Activate(Of DbConnection)(Me.Parent.MyConnection("Autofixer").ConnectionString)
                    cnT.Open()

                    Dim sSQL As String = String.Empty

                    If Me.Parent.DatabaseType = enDBMSTypes.SQlite Then
                        sSQL = "CREATE TABLE ""__MigrationHistory"" (""MigrationId"" TEXT NOT NULL, ""ContextKey"" TEXT NOT NULL, ""Model"" BLOB NOT NULL, ""ProductVersion"" TEXT NOT NULL, PRIMARY KEY(""MigrationId"",""ContextKey""));"
                    ElseIf Me.Parent.DatabaseType >= enDBMSTypes.SQLClient Then
                        sSQL = "CREATE TABLE [__MigrationHistory]([MigrationId] [nvarchar](150) NOT NULL, [ContextKey] [nvarchar](300) NOT NULL, [Model] [varbinary](max) NOT NULL, [ProductVersion] [nvarchar](32) NOT NULL, CONSTRAINT [PK_dbo.__MigrationHistory] PRIMARY KEY CLUSTERED ([MigrationId] ASC, [ContextKey] ASC) WITH (PAD_INDEX  = OFF, STATISTICS_NORECOMPUTE  = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY]) ON [PRIMARY] TEXTIMAGE_ON [PRIMARY]"
                    End If

                    Using cmd As DbCommand = dtf.Activate(Of DbCommand)(sSQL, cnT)
                        iRes = cmd.ExecuteNonQuery()


                    End Using

                    If cnT.State = ConnectionState.Open Then
                        cnT.Close()
                    End If
                End Using

                ' The row count from ExecuteNonQuery is discarded; reaching this point means
                ' success, reported as 0, which equals "no migrations recorded".
                iRes = 0
            Catch ex As Exception
                iRes = Integer.MinValue
                BaseApp.Current.GlobalLogger.Append(enApplicationLogs.Autofix,
                                                                enGlobalLoggerSeverity.Critical,
                                                                ex)
            End Try

            Return iRes
        End Function


        ''' <summary>
        ''' Copies the sending patch's Progress onto this autofixer. Any other sender resets
        ''' Progress to 0. The autofixer's own progress event is raised in both cases.
        ''' </summary>
        Private Sub patch_ProgressChanged(sender As Object, e As EventArgs)
            If (sender IsNot Nothing AndAlso TypeOf sender Is absPatchSQL) Then
                Dim patch As absPatchSQL = sender

                Me.Progress = patch.Progress
            Else
                Me.Progress = 0
            End If

            Me.OnProgressChanged()
        End Sub

        ''' <summary>
        ''' The parent connection manager passed in here is the one that supplies DatabaseType and
        ''' the "Autofixer" connection used above.
        ''' </summary>
        Public Sub New(ByRef cParentNew As clConnectionManager)
            MyBase.New(cParentNew)
        End Sub
    End Class
End Namespace
