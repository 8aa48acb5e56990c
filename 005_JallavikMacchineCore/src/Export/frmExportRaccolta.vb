' Lets the user export one named collection of signs, grouped by the GruppoTematico field, to a
' file chosen in a save dialog. On load the combo box is filled from the data object's
' "FillRaccolte" command. On OK, a lazily built import/export command carries the file name, the
' compression choice and any export settings into the data object's Execute call. The command's
' state and progress events drive the two status labels and the progress bar. A separate dialog,
' shown only for some configurations, lets the user pick export settings that are read when the
' command is first built.
Imports Jallavik.DataObjects.Library
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Extensions
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI


Namespace Export
Public Class frmExportRaccolta : Implements IAppWinStyle

    ''' <summary>
    ''' Created in the constructor when not already set, and shared by loading and exporting to
    ''' build "norCartello" data objects.
    ''' </summary>
    Protected factory As DataObjectFactory
    Private sOggetto As String = "norCartello"
    ''' <summary>
    ''' Stays Nothing until the first export, then holds the same command instance for the rest of
    ''' the form's life.
    ''' </summary>
    Private command As DataObjectCommand = Nothing
    Private dsCEM As New cemfuDataSet
    ''' <summary>
    ''' Filled only when the export configuration dialog closes with OK, and read only when the
    ''' command is first built.
    ''' </summary>
    Private dicExportConfig As Dictionary(Of String, String)
    Private sSystemConfigValue As String = String.Empty
    Private sStatus As String = String.Empty

    ''' <summary>
    ''' Reports the error against the target file and marks the exporter Aborted, so buOk_Click
    ''' skips its success message.
    ''' </summary>
    Private Sub command_ExceptionThrown(ByVal sender As Jallavik.DataObjects.Library.DataObjectCommand, ByVal e As Global.Jallavik.DataObjects.Library.Events.ExceptionThrownEventArgs)
        BaseApp.Current.EventMan.Generate(2602, e.Exception, txtFileName.Text)
        BaseApp.Current.EventMan.Display()
        CType(sender, Global.Jallavik.DataObjects.Library.Interfaces.ICommandExporter).OperationState = enImpExpOperationState.Aborted

    End Sub
    Private Sub command_OperationStateChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' DoEvents before and after the label updates lets them repaint, and lets clicks such as
        ' Cancel be handled while the export runs on the UI thread.
        Application.DoEvents()
        Dim osOperationState As enImpExpOperationState
        osOperationState = CType(sender, Global.Jallavik.DataObjects.Library.Interfaces.ICommandExporter).OperationState
        Select Case osOperationState
            Case enImpExpOperationState.Aborted
                labProgresso.Text = BaseApp.GetString("Operazione di esportazione annullata.")
                If BaseApp.Current.EventMan.Generate(2604) Then
                    BaseApp.Current.EventMan.Display()
                End If

            ' CheckFile and ProcessingFile write to the file label, while the other states write
            ' to the progress label.
            Case enImpExpOperationState.CheckFile
                labFileError.Text = BaseApp.GetString("Controllo validità del file...")

            Case enImpExpOperationState.Completed
                labProgresso.Text = BaseApp.GetString("Esportazione effettuata con successo.")

            Case enImpExpOperationState.ProcessingData
                labProgresso.Text = BaseApp.GetString("Esportazione elementi in corso...")

            Case enImpExpOperationState.ProcessingFile
                labFileError.Text = BaseApp.GetString("Salvataggio del file...")

            Case enImpExpOperationState.SubNew
                labProgresso.Text = BaseApp.GetString("Scegli una raccolta di cartelli da esportare.")
                labFileError.Text = BaseApp.GetString("Nessun file selezionato.")
        End Select
        Application.DoEvents()

    End Sub

    Private Sub command_progress_ProgressChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Application.DoEvents()
        ' sStatus carries a {0} placeholder, so a GlobalProgress of 42.7 shows as "(42.7%)" while
        ' the bar gets Fix(42.7) = 42.
        labProgresso.Text = String.Format(sStatus, command.Progress.GlobalProgress)
        proProgresso.Value = CInt(Fix(command.Progress.GlobalProgress))
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Runs the export synchronously, and the Finally block turns the OK button back on whatever
    ''' the outcome.
    ''' </summary>
    Private Sub priEsporta()

        Try
            buOk.Enabled = False
            Dim dobAgg As Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet) = CType(factory.Create(sOggetto), Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet))
            Dim myDS As New cemfuDataSet
            priCreateCommand(myDS)

            ' The item count is 1 because a single collection is exported per run.
            command.Progress.ItemCount = 1

            ' The key sent to the data object is the string form of the selected combo item.
            command.KeyValue = comRaccolta.SelectedItem.ToString()

            dobAgg.Execute(myDS, command)
        Catch ex As Exception
        Finally
            buOk.Enabled = True
        End Try

    End Sub

    Private Sub priCreateCommand(ByVal dsExternal As DataSet)
        ' Only the first call builds the command, so the file name, compression flag, dataset and
        ' export settings in effect at that call are the ones later exports reuse.
        If command Is Nothing Then
            Dim c As DataObjectCommandImpExp
            Dim iFilterIndex As Integer = diaSave.FilterIndex

            command = New DataObjectCommandImpExp("Export" & sOggetto)

            c = CType(command, DataObjectCommandImpExp)

            AddHandler c.OperationStateChanged, New EventHandler(Of System.EventArgs)(AddressOf command_OperationStateChanged)

            AddHandler c.ExceptionThrown, New ExceptionThrownEventHandler(Of Jallavik.DataObjects.Library.Events.ExceptionThrownEventArgs)(AddressOf command_ExceptionThrown)
            c.FileName = txtFileName.Text
            c.dsExternal = dsExternal

            AddHandler c.Progress.ExceptionThrown, New ExceptionThrownEventHandler(Of Jallavik.DataObjects.Library.Events.ExceptionThrownEventArgs)(AddressOf command_ExceptionThrown)
            AddHandler c.Progress.ProgressChanged, AddressOf command_progress_ProgressChanged

            ' Compression is on only when the first dialog filter is selected; with FilterIndex 2,
            ' isCompress is False.
            c.isCompress = iFilterIndex = 1

            ' Each chosen setting is copied by key into the command's ExportConfig.
            If dicExportConfig IsNot Nothing AndAlso dicExportConfig.Count > 0 Then
                For Each skey As String In dicExportConfig.Keys
                    c.ExportConfig(skey) = dicExportConfig(skey)
                Next
            End If

            ' These tables are exported together with the selected collection.
            command.ChildTables.Add("norCartello")
            command.ChildTables.Add("fraBLOB")
            command.ChildTables.Add("Statistiche")

        End If
    End Sub

    ''' <summary>
    ''' Runs "FillRaccolte" into the shared dsCEM, then rebuilds the combo box from the
    ''' norCartelloGruppoView rows.
    ''' </summary>
    Private Function priLoadRaccolte() As Boolean
        Dim bRes As Boolean = False
        Dim cm As DataObjectCommand
        Dim dobAgg As Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet)
        Try
            dobAgg = CType(factory.Create(sOggetto), Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet))
            cm = New DataObjectCommand("FillRaccolte", Nothing)
            dobAgg.Execute(dsCEM, cm)
            If comRaccolta.Items.Count > 0 Then
                comRaccolta.Items.Clear()
            End If
            If dsCEM.norCartelloGruppoView.Rows.Count > 0 Then
                Dim sRaccolta As String
                Dim cbItem As Framework.UI.ComboBoxes.ImageComboBoxItem
                For Each rwRaccolta As cemfuDataSet.norCartelloGruppoViewRow In dsCEM.norCartelloGruppoView.Rows
                    ' Null or blank group names are skipped; each remaining trimmed name becomes
                    ' one item in row order, and this code does not remove duplicates.
                    If Not rwRaccolta.IsGruppoTematicoNull Then
                        sRaccolta = rwRaccolta.GruppoTematico.Trim
                        If Not String.IsNullOrEmpty(sRaccolta) Then
                            cbItem = New Framework.UI.ComboBoxes.ImageComboBoxItem
                            cbItem.Text = sRaccolta
                            cbItem.Item = sRaccolta
                            comRaccolta.Items.Add(cbItem)
                        End If

                    End If
                Next


            End If
        Catch ex As Exception
            bRes = False
        End Try
        Return bRes
    End Function

#Region "Gestione Eventi UI"
    Private Sub buBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buBrowse.Click
        If diaSave.ShowDialog = Windows.Forms.DialogResult.OK Then
            If Not String.IsNullOrEmpty(diaSave.FileName) Then
                txtFileName.Text = diaSave.FileName
                ' OK becomes usable only once a file has been chosen and a collection is also
                ' selected.
                buOk.Enabled = (comRaccolta.SelectedItem IsNot Nothing)
            End If
        End If
    End Sub

    Private Sub buOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buOk.Click
        priEsporta()
        ' The success event is raised whenever the final state is anything other than Aborted.
        If Not CType(command, Global.Jallavik.DataObjects.Library.Interfaces.ICommandExporter).OperationState = enImpExpOperationState.Aborted Then
            If BaseApp.Current.EventMan.Generate(2601, txtFileName.Text) Then
                BaseApp.Current.EventMan.Display()
            End If
        End If


    End Sub

    Private Sub buCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buCancel.Click
        If command IsNot Nothing Then
            ' Cancelling has an effect only while data is being processed; in any other state the
            ' click does nothing.
            If CType(command, Global.Jallavik.DataObjects.Library.Interfaces.ICommandExporter).OperationState = enImpExpOperationState.ProcessingData Then
                command.Canceled = True
                CType(command, Global.Jallavik.DataObjects.Library.Interfaces.ICommandExporter).OperationState = enImpExpOperationState.Aborted
            End If
        End If
    End Sub

    Private Sub buHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buHelp.Click
        Help.ShowHelp(Me, hlpProv.HelpNamespace, hlpProv.GetHelpKeyword(Me))
    End Sub

#End Region

    Public Sub New()

        ' Chiamata fondamentale per Progettazione Windows Form.
        InitializeComponent()

        BaseApp.Current.ApplyStyle(Me)

        ' The current user's setting is used, falling back to the system user's value when the
        ' current user's is null or empty.
        sSystemConfigValue = If(String.IsNullOrEmpty(clUtente.CurrentUser.Configurazione("CEM464.ExpImp.System.Config")), clUtente.SystemUser.Configurazione("CEM464.ExpImp.System.Config"), clUtente.CurrentUser.Configurazione("CEM464.ExpImp.System.Config"))

        hlpProv.HelpNamespace = BaseApp.HelpFile
        diaSave.Filter = BaseApp.Current.GetDialogFilter("CEM")
        ' Kept as a format pattern for command_progress_ProgressChanged.
        sStatus = BaseApp.GetString("Esportazione elementi in corso ({0}%)...")

        diaSave.AddExtension = True
        ' Index 1 is the filter that turns compression on in priCreateCommand.
        diaSave.FilterIndex = 1

        diaSave.FileName = BaseApp.GetDefaultFileName(BaseApp.GetString("Raccolte"), " ")

        If factory Is Nothing Then
            factory = New DataObjectFactory("cemfu", My.Application.Info.DirectoryPath)
        End If
    End Sub

#Region "IAppWinStyle Members"

    Public ReadOnly Property TitleControls() As System.Windows.Forms.Control() Implements Jallavik.Framework.App.IAppWinStyle.TitleControls
        Get
            Return New Control() {Me.panTitolo}
        End Get
    End Property
#End Region

    Private Sub frmExportRaccolta_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The settings button appears only for the values "ALL" or "EXP"; for any other value it
        ' keeps its designer visibility.
        If sSystemConfigValue = "ALL" Or sSystemConfigValue = "EXP" Then
            buExportConfig.Visible = True
        End If
        priLoadRaccolte()

    End Sub

    Private Sub buExportConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buExportConfig.Click
        ' Selects the configuration rows whose Dato mentions either export or import settings.
        Dim sWhere As String = " Dato LIKE '%export:config%' OR Dato LIKE '%import:config%' "

        Dim drgConfig() As DataRow = clUtente.SystemUser.EsportaConfigurazione(sWhere, DataViewRowState.None)

        Dim frm As New frmSubExpImpAboutConfig
        frm.Text = buExportConfig.Text

        frm.TitleWin = String.Format(frm.TitleWin, buExportConfig.Text, BaseApp.GetString("Esportare").ToLower, BaseApp.GetString("Esportati su").ToLower)

        'Apro per forza le configurazioni di sistema
        If Not drgConfig Is Nothing AndAlso drgConfig.Length > 0 Then
            Dim sDato, sValore As String
            For Each drConfig As DataRow In drgConfig
                sDato = If(drConfig.IsNull("Dato"), String.Empty, drConfig("Dato").ToString.Trim)
                sValore = If(drConfig.IsNull("Valore"), String.Empty, drConfig("Valore").ToString.Trim)

                If Not String.IsNullOrEmpty(sDato) AndAlso Not String.IsNullOrEmpty(sValore) Then
                    frm.GlobalScope.Add(sDato, sValore)
                End If
            Next
        End If

        'leggo e inserisco dati adeguati 
        Dim drgConfigUser() As DataRow = clUtente.CurrentUser.EsportaConfigurazione(sWhere, DataViewRowState.None)
        If Not drgConfigUser Is Nothing AndAlso drgConfigUser.Length > 0 Then
            Dim sDato, sValore As String
            For Each drConfig As DataRow In drgConfigUser
                sDato = If(drConfig.IsNull("Dato"), String.Empty, drConfig("Dato").ToString.Trim)
                sValore = If(drConfig.IsNull("Valore"), String.Empty, drConfig("Valore").ToString.Trim)

                If Not String.IsNullOrEmpty(sDato) AndAlso Not String.IsNullOrEmpty(sValore) Then
                    frm.UserScope.Add(sDato, sValore)
                End If
            Next
        End If

        If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' The chosen settings reach the export only if the command has not yet been built.
            dicExportConfig = frm.SelectedScope
        End If
        frm.Dispose()
    End Sub
End Class
End Namespace
