' Members of the main window that its files use: the fields behind its delegate
' properties, the callbacks of the backup and restore wizards, the general filter of the add-item window and the
' query that the archive manager opens on.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.AutoUpdater.Core.Enums
Imports Jallavik.Framework.AutoUpdater.Core.Events
Imports Jallavik.Framework.Nduja.Core.Enums
Imports Jallavik.Framework.Nduja.Core.Events

Namespace App

    Partial Public Class mdiMain

        Private deleUpdatesAvailableChangedDelegate As UpdatesAvailableChangedEventHandler(Of Jallavik.Framework.EventArgs(Of Boolean))
        Private deleUpdatesStateChangedEventDelegate As StateChangedEventHandler(Of Jallavik.Framework.EventArgs(Of enDownloaderState))
        Private deleNdujaCheckStatusAsyncDelegate As NdujaCheckStatusAsyncCancelEventHandler(Of Jallavik.Framework.CancelEventArgs(Of enNdujaKeyStatus))
        Private deleNdujaCheckUpdatesAsyncDelegate As NdujaCheckUpdatesAsyncCancelEventHandler(Of System.ComponentModel.CancelEventArgs)

        ''' <summary>
        ''' A wizard opens: its notice goes to the status bar, as the main window's own windows do.
        ''' </summary>
        Private Sub Backup_Opening(sender As Object, e As EventArgs)
            BaseApp(Of ADRApp).Current.Indicate("HTML_frmWizardBackupDB_Load")
        End Sub

        Private Sub Restore_Opening(sender As Object, e As EventArgs)
            BaseApp(Of ADRApp).Current.Indicate("HTML_frmWizardRestoreDB_Load")
        End Sub

        ''' <summary>
        ''' A wizard asks for help: the help page it names (e.Value), or the help file's contents.
        ''' </summary>
        Private Sub Backup_RequestHelp(sender As Object, e As Jallavik.Framework.EventArgs(Of String))
            If String.IsNullOrEmpty(e.Value) Then
                Help.ShowHelp(Me, BaseApp.HelpFile)
            Else
                Help.ShowHelp(Me, BaseApp.HelpFile, HelpNavigator.Topic, e.Value)
            End If
        End Sub

        Private Sub Restore_RequestHelp(sender As Object, e As Jallavik.Framework.EventArgs(Of String))
            Backup_RequestHelp(sender, e)
        End Sub

        ''' <summary>
        ''' The add-item window's filter when companies and consultants both exist: every kind of item may be added.
        ''' </summary>
        Private Sub frmEntityMigratorConfiguration_FilterItems(sender As Object, e As Jallavik.Framework.CancelEventArgs(Of Jallavik.Framework.App.CALVIVANWindowDescription))
            e.Cancel = e.Value Is Nothing
        End Sub

        ''' <summary>
        ''' The entities of one kind (an entity name of the ADR database, "Azienda") as the archive manager lists them
        ''' (its query generator: rows with the entity as Item, its GUID, DS, Elemento and Stato, the columns of the
        ''' "Azienda.MAN" layouts), and the manager's title; Nothing when no entity has that name.
        ''' </summary>
        Private Function priGetQuery(sEntity As String, cContext As Entities.Main.adrman, ByRef sDescription As String) As IEnumerable
            If cContext Is Nothing Then Return Nothing
            Dim cGenerator As New Entities.Utilities.ManLinqQueryGenerator(cContext)
            Dim lisQueries As List(Of IEnumerable) = cGenerator.GenerateQueries(sEntity)
            If lisQueries Is Nothing OrElse lisQueries.Count = 0 Then Return Nothing
            sDescription = cGenerator.Description
            Return lisQueries(0)
        End Function

    End Class

End Namespace
