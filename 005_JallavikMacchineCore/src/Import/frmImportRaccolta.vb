' This form imports one collection of elements from an exchange file into a cemfuDataSet through a
' caller-supplied import/export command. The user picks a file with buBrowse, priPreview loads it
' into a fresh external dataset, checks its version and fills comRaccolta with the group names
' found in it. buOk then calls priImporta, which runs a BLOB pass and a pass filtered on the
' chosen group, using data objects made by the factory. The command's events drive the labels, the
' progress bar and the overwrite dialog. Every method shares the same InternalCommand, whose
' handlers are added in the constructor and removed in FormClosed.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.DataObjects.Library
Imports Jallavik.Macchine.Datasets


Namespace Import
Public Class frmImportRaccolta
    Implements IAppWinStyle

    ''' <summary>
    ''' Built once in the constructor from "cemfu" and the application folder; priImporta asks it
    ''' for data objects by table name.
    ''' </summary>
    Protected factory As DataObjectFactory
    ''' <summary>
    ''' Filled in the constructor; the Load handler shows buImportConfig only when this is "ALL" or
    ''' "IMP".
    ''' </summary>
    Private sSystemConfigValue As String = String.Empty
    ''' <summary>
    ''' Localized format string whose {0} placeholder takes the command's GlobalProgress during
    ''' ProcessingData.
    ''' </summary>
    Private sStatus As String = String.Empty

#Region "Property e Variabili private"

    ''' <summary>
    ''' Created lazily by DataSource, and disposed and set to Nothing in FormClosed, so a later
    ''' access would build a new empty dataset.
    ''' </summary>
    Private dsDataSource As cemfuDataSet
    ''' <summary>
    ''' Supplied by the caller and never disposed here; the form only attaches to and detaches from
    ''' its events.
    ''' </summary>
    Private cmdInternalCommand As DataObjectCommandImpExp
    ''' <summary>
    ''' Created on first use through FormMessage and reused for every feedback request during an
    ''' import.
    ''' </summary>
    Private frmMessage As frmImportMessage

#End Region

#Region "Init"

    ''' <summary>
    ''' Costruttore
    ''' </summary>
    ''' <remarks>
    ''' La form viene inizializzata in 
    ''' modalita' predefinita di IMPORTAZIONE FILE
    ''' E' previsto il caricamento delle relative configurazioni
    ''' </remarks>
    Public Sub New(ByVal refCommand As DataObjectCommandImpExp)
        ' La chiamata è richiesta dalla finestra di progettazione.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        ' Applica lo stile
        Framework.App.BaseApp.Current.ApplyStyle(Me)

        ' The current user's value takes precedence; when it is null or empty, the system user's
        ' value is used. For example, an empty user value and a system value of "IMP" make the
        ' config button visible.
        If String.IsNullOrEmpty(Framework.Users.clUtente.CurrentUser.Configurazione("CEM464.ExpImp.System.Config")) Then
            sSystemConfigValue = Framework.Users.clUtente.SystemUser.Configurazione("CEM464.ExpImp.System.Config")
        Else
            sSystemConfigValue = Framework.Users.clUtente.CurrentUser.Configurazione("CEM464.ExpImp.System.Config")
        End If

        ' Inizializza
        Me.cmdInternalCommand = refCommand

        ' Inizializza l'oggetto
        With Me.InternalCommand
            ' Each handler added here is removed in FormClosed with the same AddressOf target;
            ' without that, the command would keep referencing a closed form.
            AddHandler .ExceptionThrown, AddressOf Me.command_ExceptionThrown
            AddHandler .OperationStateChanged, AddressOf Me.command_OperationStateChanged
            AddHandler .RequestUserFeedBack, AddressOf Me.command_RequestUserFeedBack
            'Per gestire il caso di errori di scrittura del file dovuti per esempio a mancanza di spazio
            'su hard disk.
            AddHandler .Progress.ExceptionThrown, AddressOf Me.command_ExceptionThrown
            ' Progress events feed the label and the bar; Progress.ExceptionThrown shares the
            ' command's error handler, so those errors also abort.
            With .Progress
                AddHandler .ProgressChanged, AddressOf Me.command_progress_ProgressChanged
            End With

            ' Compressed by default, which matches FilterIndex 1 set below; buBrowse_Click
            ' overwrites it from the filter the user actually chose.
            .isCompress = True
        End With

        ' Aiuto
        Me.hlpProv.HelpNamespace = Framework.App.BaseApp.HelpFile

        ' The filter list comes from the application for the "CEM" key; index 1 is treated as the
        ' compressed format throughout the form.
        Me.diaOpen.Filter = Framework.App.BaseApp.Current.GetDialogFilter("CEM")

        ' Localized once here rather than on every progress tick.
        sStatus = Framework.App.BaseApp.GetString("Importazione elementi in corso ({0}%)...")

        ' Init
        Me.diaOpen.FilterIndex = 1
        ' Faccio l'aggiunta automatica dell'estensione in quanto non ci sono estensioni 
        ' diverse per uno stesso formato compresso definite dall'utente.
        Me.diaOpen.AddExtension = True

        Me.diaOpen.FileName = String.Empty

        ' The factory is built only if it is still unset, so it is created once per form.
        If (factory Is Nothing) Then
            factory = New DataObjectFactory("cemfu", My.Application.Info.DirectoryPath)
        End If
    End Sub

#End Region

#Region "Classe principale"

    ''' <summary>
    ''' EVENTO: notifica un errore
    ''' </summary>
    ''' <param name="sender">Informazioni sull'oggetto che ha scatenato l'evento</param>
    ''' <param name="e">Parametri dell'evento</param>
    Private Sub command_ExceptionThrown(ByVal sender As DataObjectCommand, ByVal e As ExceptionThrownEventArgs)
        ' Reports event 2702 with the exception and the current file name, then shows it.
        Framework.App.BaseApp.Current.EventMan.Generate(2702, e.Exception, Me.InternalCommand.FileName)
        Framework.App.BaseApp.Current.EventMan.Display()
        ' Stato: Operazione annullata
        Me.InternalCommand.OperationState = enImpExpOperationState.Aborted
    End Sub

    ''' <summary>
    ''' EVENTO: notifica il cambio dello stato operativo
    ''' </summary>
    ''' <param name="sender">Informazioni sull'oggetto che ha scatenato l'evento</param>
    ''' <param name="e">Parametri dell'evento</param>
    Private Sub command_OperationStateChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' DoEvents before and after lets labels repaint during a long synchronous run. It also
        ' lets other UI events, such as a Cancel click, run inside this handler.
        Application.DoEvents()

        ' File-phase states (CheckFile, ProcessingFile) write labFileError and data-phase states
        ' write labProgresso; a state not listed leaves both labels unchanged.
        Select Case Me.InternalCommand.OperationState
            Case enImpExpOperationState.Aborted
                ' Stato: Operazione annulata
                Me.labProgresso.Text = Framework.App.BaseApp.GetString("Operazione di importazione annullata.")
                ' Generate returns a Boolean, and the event is displayed only when it returns
                ' True.
                If (Framework.App.BaseApp.Current.EventMan.Generate(2704)) Then
                    Framework.App.BaseApp.Current.EventMan.Display()
                End If

            Case enImpExpOperationState.CheckFile
                ' Stato: Controllo della versione del file
                Me.labFileError.Text = Framework.App.BaseApp.GetString("Controllo validità del file...")

            Case enImpExpOperationState.Completed
                ' IsSimulation follows cheSimulation, so the completion text tells the user
                ' whether anything was actually written.
                If (Not Me.InternalCommand.IsSimulation) Then
                    ' Stato: Importazione completata
                    Me.labProgresso.Text = Framework.App.BaseApp.GetString("Importazione effettuata con successo.")
                Else
                    Me.labProgresso.Text = Framework.App.BaseApp.GetString("La simulazione dell'importazione è stata completata con successo.")
                End If


            Case enImpExpOperationState.ProcessingData
                ' Stato: Esecuzione dell'operazione
                Me.labProgresso.Text = Framework.App.BaseApp.GetString("Importazione elementi in corso...")

            Case enImpExpOperationState.ProcessingFile
                ' Stato: Caricamento del file
                Me.labFileError.Text = Framework.App.BaseApp.GetString("Caricamento del file...")

            ' SubNew resets both labels to the initial "choose a file" state.
            Case enImpExpOperationState.SubNew
                ' Stato: Pronto
                Me.labProgresso.Text = Framework.App.BaseApp.GetString("Scegli un file per iniziare l'importazione.")
                Me.labFileError.Text = Framework.App.BaseApp.GetString("Nessun file selezionato.")
        End Select

        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' EVENTO: notifica lo stato dell'avanzamento dell'operazione
    ''' </summary>
    ''' <param name="sender">Informazioni sull'oggetto che ha scatenato l'evento</param>
    ''' <param name="e">Parametri dell'evento</param>
    Private Sub command_progress_ProgressChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' These DoEvents calls are what let buCancel_Click run while data is processed, since that
        ' button only acts in ProcessingData.
        Application.DoEvents()

        ' The percentage text is shown only in ProcessingData, but the bar below is updated in
        ' every state.
        If (Me.InternalCommand.OperationState = enImpExpOperationState.ProcessingData) Then
            Me.labProgresso.Text = String.Format(Me.sStatus, Me.InternalCommand.Progress.GlobalProgress)
        End If

        ' Fix truncates toward zero before conversion, so 42.9 becomes 42 rather than rounding to
        ' 43. A value outside the bar's Minimum..Maximum range would make ProgressBar throw.
        Me.proProgresso.Value = CInt(Fix(Me.InternalCommand.Progress.GlobalProgress))

        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Invoca il dialogo per chiedere all'utente
    ''' quali elementi NON sovrascrivere durante l'importazione
    ''' </summary>
    ''' <param name="sender">oggetto sender</param>
    ''' <param name="e">RequestUserFeedBackEventArgs parameters</param>
    Private Sub command_RequestUserFeedBack(ByVal sender As Object, _
                                            ByVal e As RequestUserFeedBackEventArgs)

        ' The dialog starts from the command's current feedback and lets the user edit it against
        ' the external and database rows.
        FormMessage.UserFeedback = e.UserFeedBack
        FormMessage.Init(e.ExternalData, e.DatabaseData)
        ' On OK the choices are copied back into the event args for the command to read. Any other
        ' result aborts and cancels the import.
        If FormMessage.ShowDialog(Me) = DialogResult.OK Then
            e.SkipFeedBack = FormMessage.SkipWindows
            e.UserFeedBack = FormMessage.UserFeedback
        Else
            ' Stato: Operazione annullata
            Me.InternalCommand.OperationState = enImpExpOperationState.Aborted
            ' Canceled is the flag priImporta checks before each Execute pass, so closing the
            ' dialog stops the remaining passes.
            Me.InternalCommand.Canceled = True
        End If
    End Sub


#End Region

#Region "Propertys pubbliche"
    ''' <summary>
    ''' DataSource di periferica
    ''' </summary>
    Public ReadOnly Property DataSource() As cemfuDataSet
        Get
            ' Lazy creation: the first caller, such as CheckVersion in priPreview, gets a new
            ' empty dataset.
            If dsDataSource Is Nothing Then
                dsDataSource = New cemfuDataSet
            End If
            Return dsDataSource
        End Get
    End Property

    ''' <summary>
    ''' Command interna
    ''' </summary>
    Public ReadOnly Property InternalCommand() As DataObjectCommandImpExp
        Get
            Return Me.cmdInternalCommand
        End Get
    End Property

    ''' <summary>
    ''' Riferimento al form dei messaggi
    ''' </summary>
    Protected ReadOnly Property FormMessage() As frmImportMessage
        Get
            ' Created once and reused, so settings left on the dialog carry over to the next
            ' feedback request.
            If (Me.frmMessage Is Nothing) Then Me.frmMessage = New frmImportMessage
            Return Me.frmMessage
        End Get
    End Property

#End Region

#Region "Preview"

    ''' <summary>
    ''' Effettua un preview del dataset sorgente di periferica.
    ''' </summary>
    Private Sub priPreview()
        Try
            ' Both buttons stay disabled unless the load succeeds; buOk comes back only when a
            ' collection is selected in comRaccolta.
            Me.buOk.Enabled = False
            Me.buImportConfig.Enabled = False
            Me.comRaccolta.Items.Clear()
            ' A new external dataset is created for every preview, so rows from a previously
            ' chosen file are not mixed in; it is read back after LoadFile.
            Dim dsExternal As New cemfuDataSet
            'Setto il dataset esterno.
            Me.InternalCommand.dsExternal = dsExternal
            'Setto il nome file nel comando.
            Me.InternalCommand.FileName = Me.txtFileName.Text
            Me.InternalCommand.isLoaded = False
            Me.labRaccolta.Text = Framework.App.BaseApp.GetString("Raccolte contenute nel file:")
            ' Outcomes: a load failure shows "cannot load", a failed version check shows "invalid
            ' format", otherwise the collections are listed.
            If Me.InternalCommand.LoadFile Then
                If InternalCommand.CheckVersion(Me.DataSource) Then
                    If Me.buImportConfig.Visible Then
                        Me.buImportConfig.Enabled = True
                    End If

                    ' Each row whose trimmed GruppoTematico is non-null and non-blank adds one
                    ' entry. The same group appearing in two rows yields two entries.
                    If dsExternal.norCartelloGruppoView.Rows.Count > 0 Then
                        For Each grpRow As cemfuDataSet.norCartelloGruppoViewRow In dsExternal.norCartelloGruppoView.Rows
                            If (grpRow.IsGruppoTematicoNull = False) Then
                                Dim gruppo As String = grpRow.GruppoTematico.Trim
                                If (String.IsNullOrEmpty(gruppo) = False) Then
                                    Dim item As New Framework.UI.ComboBoxes.ImageComboBoxItem
                                    item.Text = gruppo
                                    ' priImporta reads the selected entry back through ToString
                                    ' and trims it, so the text stored here becomes the import
                                    ' filter.
                                    item.Item = gruppo
                                    Me.comRaccolta.Items.Add(item)
                                End If
                            End If
                        Next
                        ' ItemCount is read from the command's Progress after the load, so it
                        ' counts the file's elements, not the listed collections.
                        Me.labRaccolta.Text = String.Format(Framework.App.BaseApp.GetString("Scegliere una raccolta da importare. In totale il file contiene {0} elementi."), Me.InternalCommand.Progress.ItemCount)
                        Me.labFileError.Text = Framework.App.BaseApp.GetString("Il file è valido.")
                        Me.labProgresso.Text = Framework.App.BaseApp.GetString("Scegliere una raccolta dal menù a tendina per iniziare l'importazione.")
                    Else
                        Me.labFileError.Text = Framework.App.BaseApp.GetString("Questo file non contiene alcuna raccolta.")
                        Me.labProgresso.Text = Framework.App.BaseApp.GetString("Scegli un file per iniziare l'importazione.")
                    End If

                    'visualizzo configurazione
                    priShowMessage("CEM464.import:config.CheckVersion.Message")

                Else
                    Me.labFileError.Text = Framework.App.BaseApp.GetString("Il formato o la versione del file non è valido.")
                End If
            Else
                Me.labFileError.Text = Framework.App.BaseApp.GetString("Non è stato possibile caricare il file.")
            End If
            ' The bar is reset so a later import starts from zero.
            Me.proProgresso.Value = 0
        Catch ex As Exception
            ' Any exception only sets a generic message; the buttons stay disabled and the combo
            ' stays cleared.
            Me.labFileError.Text = Framework.App.BaseApp.GetString("Si è verificata un'eccezione non prevista.")
        End Try
    End Sub

    ''' <summary>
    ''' Effettua l'import oppure la simulazione del dataset sorgente.
    ''' </summary>
    Private Sub priImporta()
        Try
            ' With no selection the name is empty, so nothing is executed and only the Finally
            ' message can appear.
            Dim nome As String = If(Me.comRaccolta.SelectedItem Is Nothing, String.Empty, Me.comRaccolta.SelectedItem.ToString.Trim)

            If (String.IsNullOrEmpty(nome) = False) Then
                ' The configured pre-execution message, if any, is shown before either pass
                ' starts.
                priShowMessage("CEM464.import:config.Execute.Message")

                ' The BLOB pass runs first, and only when the external dataset has a fraBLOB table
                ' with rows and the user has not cancelled.
                If (Me.InternalCommand.dsExternal IsNot Nothing _
                AndAlso Me.InternalCommand.dsExternal.Tables.Contains("fraBLOB") _
                AndAlso Me.InternalCommand.dsExternal.Tables("fraBLOB").Rows.Count > 0 _
                AndAlso Me.InternalCommand.Canceled = False) Then
                    Dim Obj As Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet) = DirectCast(factory.Create("fraBLOB"),  _
                                                                    Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet))
                    ' ChildTables is cleared and refilled before each Execute because the same
                    ' command carries the table list for both passes.
                    Me.InternalCommand.ChildTables.Clear()
                    Me.InternalCommand.ChildTables.Add("fraBLOB")
                    Me.InternalCommand.ChildTables.Add("Statistiche")
                    Me.InternalCommand.KeyValue = Nothing
                    Obj.Execute(Me.DataSource, Me.InternalCommand)
                End If

                'salvo raccolta tramite 'norCartello'.
                If (Me.InternalCommand.Canceled = False) Then
                    Me.InternalCommand.ChildTables.Clear()
                    Me.InternalCommand.ChildTables.Add("norCartello")
                    Me.InternalCommand.ChildTables.Add("Statistiche")
                    ' Single quotes are doubled for the row filter. For example, the name
                    ' Dell'Arte gives " GruppoTematico = 'Dell''Arte' ".
                    Me.InternalCommand.KeyValue = " GruppoTematico = '" & nome.Replace("'", "''") & "' "
                    ' OK is disabled before execution, and only a new combo selection enables it
                    ' again.
                    Me.buOk.Enabled = False
                    Dim Obj As Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet) = DirectCast(factory.Create("norCartello"),  _
                                                                    Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet))
                    Obj.Execute(Me.DataSource, Me.InternalCommand)
                End If

            End If


        Catch ex As Exception
            ' Reports event 2702 and aborts the import, so buOk_Click raises no 2701.
            Me.InternalCommand.LastException = ex
        Finally

            ' Runs in every case, whether the import succeeded, was skipped for an empty name or
            ' threw an exception.
            priShowMessage("CEM464.import:config.Execute.Finally.Message")

        End Try
    End Sub

    ''' <summary>
    ''' Looks up the message text by key in the command's ImportConfig. The dialog appears only when
    ''' the text is non-empty, and it is read-only.
    ''' </summary>
    Private Sub priShowMessage(ByVal sKey As String)
        If Not InternalCommand Is Nothing Then

            Dim sMessage As String = InternalCommand.ImportConfig(sKey)

            If (Not String.IsNullOrEmpty(sMessage)) Then

                ' Using disposes the message dialog once it is closed.
                Using frmMsg As New Framework.UI.frmMsgBoxExtraInfo
                With frmMsg

                    .Info = sMessage
                    .ReadOnlyInfo = True
                    .ShowDialog(Me)

                End With
                End Using

            End If


        End If
    End Sub

    ''' <summary>
    ''' Deallocazione della finestra e dell'oggetto Command.
    ''' </summary>
    ''' <param name="sender">oggetto sender</param>
    ''' <param name="e">FormClosedEventArgs parameters</param>
    Private Sub frmImportRaccolta_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) _
    Handles Me.FormClosed
        ' Disposing here and clearing the field releases the target dataset when the form closes.
        If Not Me.dsDataSource Is Nothing Then
            Me.dsDataSource.Dispose()
            Me.dsDataSource = Nothing
        End If

        ' Deregistra dalla Evento
        With Me.InternalCommand
            ' Mirrors the constructor's AddHandler calls one for one, with the same handler
            ' targets.
            RemoveHandler .ExceptionThrown, AddressOf Me.command_ExceptionThrown
            RemoveHandler .OperationStateChanged, AddressOf Me.command_OperationStateChanged
            RemoveHandler .RequestUserFeedBack, AddressOf Me.command_RequestUserFeedBack
            RemoveHandler .Progress.ExceptionThrown, AddressOf Me.command_ExceptionThrown
            With .Progress
                RemoveHandler .ProgressChanged, AddressOf Me.command_progress_ProgressChanged
            End With
        End With
    End Sub

    Private Sub frmImportRaccolta_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' This only makes the button visible; priPreview enables it only when it is visible and
        ' the file passes the version check.
        If sSystemConfigValue = "ALL" Or sSystemConfigValue = "IMP" Then
            Me.buImportConfig.Visible = True
        End If
    End Sub
#End Region

#Region "Bottoni"

    Private Sub buBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buBrowse.Click
        ' A cancelled dialog or an empty file name leaves the current file and preview untouched.
        If Me.diaOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If Not String.IsNullOrEmpty(Me.diaOpen.FileName) Then
                Me.txtFileName.Text = Me.diaOpen.FileName
                ' The compression flag must be set before priPreview, because LoadFile reads the
                ' file with it.
                If Me.diaOpen.FilterIndex = 1 Then
                    'Compresso.
                    Me.InternalCommand.isCompress = True
                Else
                    'Non compresso.
                    Me.InternalCommand.isCompress = False
                End If
                Me.priPreview()
            End If
        End If
    End Sub

    Private Sub buOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buOk.Click
        Me.priImporta()
        ' Event 2701 is raised only when the state is not Aborted after priImporta. An error, a
        ' dialog cancel or the Cancel button all set Aborted.
        If (Me.InternalCommand.OperationState <> enImpExpOperationState.Aborted) Then
            If (Framework.App.BaseApp.Current.EventMan.Generate(2701)) Then
                Framework.App.BaseApp.Current.EventMan.Display()
            End If
        End If
    End Sub


    Private Sub buCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buCancel.Click
        ' Cancel has an effect only during ProcessingData; in any other state the click is
        ' ignored.
        If (Me.InternalCommand.OperationState = enImpExpOperationState.ProcessingData) Then
            Me.InternalCommand.Canceled = True
            Me.InternalCommand.OperationState = enImpExpOperationState.Aborted
        End If
    End Sub

    Private Sub buHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buHelp.Click
        Help.ShowHelp(Me, Me.hlpProv.HelpNamespace, Me.hlpProv.GetHelpKeyword(Me))
    End Sub

#End Region

    Private Sub comRaccolta_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comRaccolta.SelectedIndexChanged
        ' OK is enabled exactly when an entry is selected. Clearing the combo in priPreview leaves
        ' it disabled until a new selection is made.
        Me.buOk.Enabled = (Me.comRaccolta.SelectedItem IsNot Nothing)
    End Sub

    Private Sub cheSimulation_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cheSimulation.CheckedChanged
        ' The command's flag and the warning label follow the checkbox, and the OK caption
        ' switches between Simula and Importa.
        Me.InternalCommand.IsSimulation = Me.cheSimulation.Checked
        Me.labAvvisoSimulato.Visible = Me.InternalCommand.IsSimulation

        If Me.InternalCommand.IsSimulation Then
            Me.buOk.Text = Framework.App.BaseApp.GetString("&Simula")
        Else
            Me.buOk.Text = Framework.App.BaseApp.GetString("&Importa")
        End If
    End Sub

    Private Sub buImportConfig_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buImportConfig.Click
        If Not InternalCommand Is Nothing Then
            'dati in Import
            Dim sImportConfigValue As String = InternalCommand.ImportConfig("*")
            Using frmConfig As New frmSubExpImpAboutConfig
            With frmConfig
                .SetUnCheckAsStringEmpty = True
                .Text = Me.buImportConfig.Text
                ' The dialog's current TitleWin is used as the format string and filled with the
                ' button text and two lowercased localized words.
                .TitleWin = String.Format(.TitleWin, Me.buImportConfig.Text, Framework.App.BaseApp.GetString("Importare").ToLower, Framework.App.BaseApp.GetString("Importati da").ToLower)
                If Not String.IsNullOrEmpty(sImportConfigValue) Then
                    ' Splitting on commas and skipping blanks handles doubled separators; for
                    ' example, "a,,b" yields the keys a and b. Keys whose value is empty are not
                    ' added.
                    Dim sMakeArray() As String = sImportConfigValue.Split(CChar(","))
                    Dim iCounter As Integer = 1
                    For Each sKey As String In sMakeArray
                        If Not String.IsNullOrEmpty(sKey) Then
                            Dim sValue As String = InternalCommand.ImportConfig(sKey)
                            If Not String.IsNullOrEmpty(sValue) Then
                                .GlobalScope.Add(sKey, sValue)
                            End If
                        End If
                    Next
                End If

                'dati utente
                Dim sSelect As String = " Dato LIKE '%export:config%' OR Dato LIKE '%import:config%' "
                ' User settings whose Dato contains export:config or import:config are collected;
                ' rows with a null or blank key or value are skipped.
                Dim rsDati() As DataRow = Framework.Users.clUtente.CurrentUser.EsportaConfigurazione(sSelect, DataViewRowState.None)
                If Not rsDati Is Nothing AndAlso rsDati.Length > 0 Then
                    For Each dr As DataRow In rsDati
                        Dim sKey As String = If(dr.IsNull("Dato"), String.Empty, dr("Dato").ToString.Trim)
                        Dim sValue As String = If(dr.IsNull("Valore"), String.Empty, dr("Valore").ToString.Trim)
                        If Not String.IsNullOrEmpty(sKey) AndAlso Not String.IsNullOrEmpty(sValue) Then
                            .UserScope.Add(sKey, sValue)
                        End If
                    Next
                End If

                'visualizzo dialog
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                    'Registro le modifiche effettuate nell'immediato
                    Dim htValues As Dictionary(Of String, String) = .SelectedScope
                    ' On OK every key in SelectedScope is written straight into the command's
                    ' ImportConfig, so it affects the next priShowMessage and priImporta calls.
                    For Each k As String In htValues.Keys
                        InternalCommand.ImportConfig(k) = htValues(k)
                    Next

                End If

            End With
            End Using
        End If
    End Sub

    Public ReadOnly Property TitleControls() As System.Windows.Forms.Control() Implements Framework.App.IAppWinStyle.TitleControls
        Get
            ' Only the title panel is reported to the style framework as title area.
            Return New Windows.Forms.Control() {Me.panTitolo}
        End Get
    End Property
End Class
End Namespace
