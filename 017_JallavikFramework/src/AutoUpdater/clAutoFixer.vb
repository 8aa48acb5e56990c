' Runs the database patches for the current product and reports their progress. RevisionCheck
' counts the fraVersione rows for the product over a connection that the factory builds for the
' parent's database type. RunFix loads the patch types from the application folder when none are
' registered yet, creates an absPatchSQL for each one and skips those whose own RevisionCheck says
' they are already present. For each remaining patch it calls RunFix and then RevisionApply. While
' a patch runs, its progress events are relayed through patch_ProgressChanged, and ItemCurrent
' against ItemCount tracks the position in the loop.
Imports System.Data.Common
Imports Jallavik.Framework.App
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.Core.Log

Namespace Jallavik.Framework.AutoUpdater
Public Class clAutoFixer
    Inherits absAutoFixer

    ''' <summary>
    ''' Returns the number of fraVersione rows for Me.Product. Any failure (connection, SQL or cast)
    ''' is logged as critical and gives 0, so a caller cannot tell an empty table from an error.
    ''' </summary>
    Public Overrides Function RevisionCheck() As Integer
        Dim iReturn As Integer = 0

        Try
            Dim objDataTools As DataToolsFactory = DataToolsFactory.Current(Parent.DatabaseType)

            Using objCN As DbConnection = objDataTools.Activate(Of DbConnection)(Parent.MyConnection("Autofixer").ConnectionString)
                objCN.Open()

                ' Single quotes in the product name are doubled before it is put into the literal,
                ' so O'Neil becomes O''Neil and the value stays a single SQL string.
                Dim strSQLStmt As String = String.Format(" SELECT COUNT(ID) FROM fraVersione WHERE Prodotto = '{0}' ", Replace(Me.Product, "'", "''"))
                Using objCMD As DbCommand = objDataTools.Activate(Of DbCommand)(strSQLStmt, objCN)
                    iReturn = CInt(objCMD.ExecuteScalar)
                End Using


                ' Closes explicitly before the Using block disposes the connection, and only when
                ' it is not already closed.
                If ConnectionState.Closed <> objCN.State Then objCN.Close()
            End Using
        Catch ex As Exception
            iReturn = 0
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
        End Try

        Return iReturn
    End Function

    ''' <summary>
    ''' Returns True only when every pending patch both runs and records its revision. A failed
    ''' patch sets the result to False, but the loop goes on so later patches still run. An empty
    ''' patch set or an exception also gives False.
    ''' </summary>
    Public Overrides Function RunFix() As Boolean
        Dim boReturn As Boolean = True

        Try
            BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, BaseApp.GetString("Lettura delle librerie di patch..."))
            ' Patch types are scanned from the application folder only the first time; later calls
            ' reuse the dictionary.
            If Me.PatchTypes.Values.Count = 0 Then
                Me.AddPatchTypes(My.Application.Info.DirectoryPath)
            End If

            Me.ItemCount = Me.PatchTypes.Count
            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, BaseApp.GetString("Trovate {0} patch!"), Me.ItemCount)
            BaseApp.Current.GlobalLogger.AppendLine("Autofix")

            If Me.ItemCount > 0 Then
                Me.ItemCurrent = 0

                ' Keys are the AutoFixAttribute instances, which carry the ID, description and
                ' restart flag; values are the types to create. Patches run in the dictionary's
                ' key order.
                For Each objAttribute As AutoFixAttribute In Me.PatchTypes.Keys
                    Dim iPatchID As Integer = objAttribute.ID
                    Dim strPatchDescr As String = objAttribute.Description
                    ' The type must have a parameterless constructor and derive from absPatchSQL;
                    ' otherwise the call throws and the outer Catch ends the whole run.
                    Dim objPatch As absPatchSQL = CType(Activator.CreateInstance(Me.PatchTypes.Item(objAttribute)), absPatchSQL)

                    objPatch.ConnectionMan = Parent

                    If Not objPatch.RevisionCheck() Then
                        ' NeedRestart is only ever raised here, so one pending patch that is
                        ' flagged for restart is enough to set it.
                        If objAttribute.Restart Then Me.NeedRestart = True

                        Dim strMsg As String = String.Format(BaseApp.GetString("Avvio installazione patch {0} - '{1}'..."), iPatchID, strPatchDescr)
                        BaseApp.Current.GlobalLogger.AppendLine("Autofix")
                        ' A dash rule of the same length as the message frames it in the log.
                        BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, StrDup(strMsg.Length, "-"))
                        BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, strMsg)
                        BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, StrDup(strMsg.Length, "-"))

                        If objAttribute.Restart Then
                            BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, BaseApp.GetString("(Sarà richiesto di riavviare il programma per completare la modifica)"))
                        End If

                        ' The handler is attached only around this patch's work, so the fixer's
                        ' Progress follows only the patch that is currently running.
                        AddHandler objPatch.eProgressChanged, AddressOf Me.patch_ProgressChanged
                        If objPatch.RunFix() Then
                            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, BaseApp.GetString("Patch {0} installata, aggiornamento tabella patch..."), iPatchID)

                            ' The patch is recorded only after RunFix succeeds; if RevisionApply
                            ' fails, the patch has run but is not recorded, and the result becomes
                            ' False.
                            If objPatch.RevisionApply() Then
                                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, BaseApp.GetString("Patch {0} installata con successo!"), iPatchID)
                                If Not objPatch.IsCompatible Then
                                    ' MinVersion elements 1 to 3 are joined with dots, so 4, 2, 7
                                    ' gives 4.2.7; an incompatible patch only draws a warning and
                                    ' still counts as installed.
                                    Dim strMinVersion As String = String.Format("{0}.{1}.{2}", objPatch.MinVersion(1), objPatch.MinVersion(2), objPatch.MinVersion(3))
                                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, BaseApp.GetString("Questa patch richiede la versione {0} o superiore"), strMinVersion)
                                End If
                            Else
                                BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Critical, BaseApp.GetString("Errore: impossibile aggiornare la tabella delle patch"))
                                boReturn = False
                            End If
                        Else
                            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, BaseApp.GetString("Errore: impossibile installare la patch {0}"), iPatchID)
                            boReturn = False
                        End If
                        RemoveHandler objPatch.eProgressChanged, AddressOf Me.patch_ProgressChanged

                        BaseApp.Current.GlobalLogger.AppendLine("Autofix")
                    Else
                        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, BaseApp.GetString("Patch {0} - '{1}' risulta essere già installata sul database"), iPatchID, strPatchDescr)
                    End If

                    ' Advances for skipped and failed patches too, so after a full pass it equals
                    ' ItemCount.
                    Me.ItemCurrent += 1
                Next

            Else
                BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, BaseApp.GetString("Non sono state trovate patch installabili."))
                boReturn = False
            End If

        Catch ex As Exception
            boReturn = False
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
        Finally
            ' Set in Finally, so Fixed becomes True even after an exception or when no patches
            ' were found.
            Me.Fixed = True
        End Try

        Return boReturn
    End Function

    ''' <summary>
    ''' Copies the sending patch's Progress, or 0 when the sender is not an absPatchSQL, and then
    ''' raises this fixer's own progress notification.
    ''' </summary>
    Private Sub patch_ProgressChanged(ByVal sender As Object, ByVal e As EventArgs)
        If sender IsNot Nothing AndAlso TypeOf sender Is absPatchSQL Then
            Dim objPatch As absPatchSQL = CType(sender, absPatchSQL)
            Me.Progress = objPatch.Progress
        Else
            Me.Progress = 0
        End If

        Me.OnProgressChanged()
    End Sub

    ''' <summary>
    ''' The code above relies on Parent for the database type, the Autofixer connection string and
    ''' each patch's ConnectionMan.
    ''' </summary>
    Public Sub New(ByRef cParentNew As clConnectionManager)
        MyBase.New(cParentNew)
    End Sub

End Class
End Namespace
