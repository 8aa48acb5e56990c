Imports Jallavik.Framework.App
Imports Jallavik.Framework.AutoUpdater
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports System.Data.Common

Namespace Sql.AutoFixer
    Public Class clAutoFixer
        Inherits absAutoFixer

        ''' <summary>
        ''' Counts fraVersione rows for this product. Unlike the EF variant, a failure creates no
        ''' table.
        ''' </summary>
        Public Overrides Function RevisionCheck() As Integer
            Dim iRes As Integer = 0

            Try
                Dim dtf As DataToolsFactory = DataToolsFactory.Current(Me.Parent.DatabaseType)

                Using cnT As DbConnection = dtf.Activate(Of DbConnection)(Me.Parent.MyConnection("Autofixer").ConnectionString)
                    cnT.Open()

                    ' The Prodotto filter keeps other products' rows out of the count.
                    Dim sQueryCheck As String = " SELECT COUNT(ID) FROM fraVersione WHERE Prodotto = @Prodotto "

                    Using cmd As DbCommand = dtf.Activate(Of DbCommand)(sQueryCheck, cnT)
                        Dim prmProdotto As DbParameter = cmd.CreateParameter()
                        prmProdotto.ParameterName = "@Prodotto"
                        ' Nothing as Product becomes an empty string here.
                        prmProdotto.Value = String.Format("{0}", Me.Product)
                        cmd.Parameters.Add(prmProdotto)

                        ' COUNT always returns a number, so CInt never receives Nothing from this
                        ' query.
                        iRes = CInt(cmd.ExecuteScalar())
                    End Using

                    If cnT.State = ConnectionState.Open Then
                        cnT.Close()
                    End If
                End Using
            Catch ex As Exception
                ' Errors return 0, the same value as no rows. Callers cannot tell a failure from
                ' an empty table.
                iRes = 0
                BaseApp.Current.GlobalLogger.Append(enApplicationLogs.Autofix,
                                                                enGlobalLoggerSeverity.Error,
                                                                ex)
            End Try

            Return iRes
        End Function

        ''' <summary>
        ''' Returns False when no patches are found, or when any patch fails to install or be
        ''' recorded. Remaining patches still run after a failure, and Fixed is always set.
        ''' </summary>
        Public Overrides Function RunFix() As Boolean
            Dim bRes As Boolean = True

            Try
                BaseApp.Current.GlobalLogger.AppendLine(enApplicationLogs.Autofix,
                                                             enGlobalLoggerSeverity.Info,
                                                             BaseApp.GetString("Lettura delle librerie di patch..."))

                'Se le patch non risultavano già lette le leggiamo
                If Me.PatchTypes.Values.Count = 0 Then
                    ' Patch libraries are read only when none are loaded yet.
                    Me.AddPatchTypes(My.Application.Info.DirectoryPath)
                End If

                ' Skipped, already installed patches are counted as well, so ItemCurrent reaches
                ' ItemCount.
                Me.ItemCount = Me.PatchTypes.Count

                BaseApp.Current.GlobalLogger.AppendFormatLine(enApplicationLogs.Autofix,
                                                             enGlobalLoggerSeverity.Info,
                                                             BaseApp.GetString("Trovate {0} patch!"),
                                                             Me.ItemCount)


                BaseApp.Current.GlobalLogger.AppendLine(enApplicationLogs.Autofix)

                If Me.ItemCount > 0 Then
                    Me.ItemCurrent = 0 'Inizia a contare da 0

                    For Each afa As AutoFixAttribute In PatchTypes.Keys
                        ' Here the ID comes from the attribute, so it is known before the patch
                        ' instance exists.
                        Dim iIDPatch As Integer = afa.ID
                        Dim sDescriptionPatch As String = afa.Description

                        'Creiamo una istanza della classe corrispondente
                        Dim patch As absPatchSQL = Activator.CreateInstance(PatchTypes(afa), True)
                        ' Needed before RevisionCheck, because the patch queries through this
                        ' connection manager.
                        patch.ConnectionMan = Me.Parent

                        'Impostiamo la necessità di un riavvio 
                        If Not patch.RevisionCheck Then
                            Me.NeedRestart = afa.Restart

                            'Stabiliamo la richiesta di lavorazione
                            Dim sLine As String = String.Format(
                                BaseApp.GetString("Avvio installazione patch {0} - '{1}'..."),
                                iIDPatch,
                                sDescriptionPatch)

                            BaseApp.Current.GlobalLogger.AppendLine(enApplicationLogs.Autofix)
                            BaseApp.Current.GlobalLogger.AppendLine(enApplicationLogs.Autofix, enGlobalLoggerSeverity.Info, StrDup(sLine.Length, "-"))
                            BaseApp.Current.GlobalLogger.AppendLine(enApplicationLogs.Autofix, enGlobalLoggerSeverity.Info, sLine)
                            BaseApp.Current.GlobalLogger.AppendLine(enApplicationLogs.Autofix, enGlobalLoggerSeverity.Info, StrDup(sLine.Length, "-"))

                            If afa.Restart Then
                                BaseApp.Current.GlobalLogger.AppendLine(enApplicationLogs.Autofix, enGlobalLoggerSeverity.Info, BaseApp.GetString("(Sarà richiesto di riavviare il programma per completare la modifica)"))
                            End If


                            ' Attached only for this patch's run and detached after it.
                            AddHandler patch.eProgressChanged, AddressOf Me.patch_ProgressChanged

                            'Eseguire una patch

                            If (patch.RunFix()) Then
                                BaseApp.Current.GlobalLogger.AppendFormatLine(enApplicationLogs.Autofix, enGlobalLoggerSeverity.Info, BaseApp.GetString("Patch {0} installata, aggiornamento tabella patch..."), iIDPatch)
                                ' Recorded as applied only after RunFix has returned True.
                                If patch.RevisionApply() Then
                                    BaseApp.Current.GlobalLogger.AppendFormatLine(enApplicationLogs.Autofix, enGlobalLoggerSeverity.Info, BaseApp.GetString("Patch {0} installata con successo!"), iIDPatch)
                                    ' A version mismatch only logs a warning and does not change
                                    ' bRes.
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

                        Me.ItemCurrent += 1
                    Next
                Else
                    BaseApp.Current.GlobalLogger.AppendLine(enApplicationLogs.Autofix, enGlobalLoggerSeverity.Info, BaseApp.GetString("Non sono state trovate patch installabili."))
                    ' Finding no patches counts as a failure.
                    bRes = False
                End If


            Catch ex As Exception
                bRes = False
                BaseApp.Current.GlobalLogger.Append(enApplicationLogs.Autofix, enGlobalLoggerSeverity.Error, ex)
            Finally
                ' Set even when an exception occurred.
                Me.Fixed = True
            End Try

            Return bRes
        End Function

        Protected Overrides ReadOnly Property PreferredPatchType As Type
            Get
                Return GetType(absPatchSQL)
            End Get
        End Property


        Private Sub patch_ProgressChanged(sender As Object, e As EventArgs)
            ' Any sender that is not an absPatchSQL reports 0 progress.
            If (sender IsNot Nothing AndAlso TypeOf sender Is absPatchSQL) Then
                Dim patch As absPatchSQL = sender

                Me.Progress = patch.Progress
            Else
                Me.Progress = 0
            End If

            Me.OnProgressChanged()
        End Sub

        Public Sub New(ByRef cParentNew As clConnectionManager)
            MyBase.New(cParentNew)
        End Sub
    End Class
End Namespace
