' Part of clAutoFixer that installs and records a single SQL patch, logging each step and relaying
' the patch's progress. ApplyPatch follows the same check, run, record and compatibility-warning
' sequence as the Entity Framework autofixer. Here the patch identifier is taken from the
' attribute rather than from the patch. The caller must create the patch and supply its attribute.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports System.Data.Common

Namespace Sql.AutoFixer
    Partial Public Class clAutoFixer
        Inherits absAutoFixer

        ''' <summary>Log area and connection description of the SQL autofixer.</summary>
        Public Const AREA As String = enApplicationLogs.Autofix

        ''' <summary>
        ''' Installs one patch unless it is already recorded, then records it. Returns False when
        ''' the patch fails to install or to be recorded.
        ''' </summary>
        Protected Overridable Function ApplyPatch(ByVal patch As absPatchSQL, ByVal afa As AutoFixAttribute) As Boolean
            Dim bRes As Boolean = True

            ' The number shown in every log line is the attribute's ID, not a value read from the
            ' patch.
            Dim iIDPatch As Integer = afa.ID
            Dim sDescriptionPatch As String = afa.Description

            'Impostiamo la necessità di un riavvio 
            If Not patch.RevisionCheck Then
                ' Set only for a pending patch, and by assignment. Across repeated calls the last
                ' pending patch decides the value.
                Me.NeedRestart = afa.Restart

                'Stabiliamo la richiesta di lavorazione
                Dim sLine As String = String.Format(
                    BaseApp.GetString("Avvio installazione patch {0} - '{1}'..."),
                    iIDPatch,
                    sDescriptionPatch)

                BaseApp.Current.GlobalLogger.AppendLine(enApplicationLogs.Autofix)
                ' The dashed lines are as long as the message, so it appears framed in the log.
                BaseApp.Current.GlobalLogger.AppendLine(enApplicationLogs.Autofix, enGlobalLoggerSeverity.Info, StrDup(sLine.Length, "-"))
                BaseApp.Current.GlobalLogger.AppendLine(enApplicationLogs.Autofix, enGlobalLoggerSeverity.Info, sLine)
                BaseApp.Current.GlobalLogger.AppendLine(enApplicationLogs.Autofix, enGlobalLoggerSeverity.Info, StrDup(sLine.Length, "-"))

                If afa.Restart Then
                    BaseApp.Current.GlobalLogger.AppendLine(enApplicationLogs.Autofix, enGlobalLoggerSeverity.Info, BaseApp.GetString("(Sarà richiesto di riavviare il programma per completare la modifica)"))
                End If


                ' Progress is relayed only while this patch runs; the handler is detached below on
                ' both success and failure.
                AddHandler patch.eProgressChanged, AddressOf Me.patch_ProgressChanged

                'Eseguire una patch

                If (patch.RunFix()) Then
                    BaseApp.Current.GlobalLogger.AppendFormatLine(enApplicationLogs.Autofix, enGlobalLoggerSeverity.Info, BaseApp.GetString("Patch {0} installata, aggiornamento tabella patch..."), iIDPatch)
                    ' The patch is written to the patch table only after a successful run, so a
                    ' failed install stays pending for a later run.
                    If patch.RevisionApply() Then
                        BaseApp.Current.GlobalLogger.AppendFormatLine(enApplicationLogs.Autofix, enGlobalLoggerSeverity.Info, BaseApp.GetString("Patch {0} installata con successo!"), iIDPatch)
                        ' An incompatible version only logs the minimum version required,
                        ' formatted as major.minor.release, and does not change the result.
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

                ' Without this, a patch object that outlives the call would keep updating this
                ' autofixer's Progress.
                RemoveHandler patch.eProgressChanged, AddressOf Me.patch_ProgressChanged

                BaseApp.Current.GlobalLogger.AppendLine(enApplicationLogs.Autofix)
            Else
                BaseApp.Current.GlobalLogger.AppendFormatLine(enApplicationLogs.Autofix, enGlobalLoggerSeverity.Info, BaseApp.GetString("Patch {0} - '{1}' risulta essere già installata sul database"), iIDPatch, sDescriptionPatch)
            End If

            ' True also when the patch was already installed and nothing was done.
            Return bRes
        End Function


        ''' <summary>
        ''' Mirrors the sending patch's Progress, or resets Progress to 0 for any other sender. It
        ''' then raises the autofixer's own progress notification.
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
    End Class
End Namespace
