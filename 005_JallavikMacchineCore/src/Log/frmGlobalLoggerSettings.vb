' A settings dialog that loads the global logger's saving options into radio buttons, a check box,
' a path box and a severity combo, and writes them back when OK is pressed. The load handler fills
' the controls from the logger's settings fields and then builds a hint sentence describing the
' chosen behaviour. Change handlers keep the frames enabled consistently and rebuild that hint
' after every edit. On OK the controls are mapped back into the settings fields and the severity,
' and the logger is stored in the database through a data-object command. A failure keeps the
' dialog open and shows the queued events.
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Macchine.Datasets
Namespace Log
Public Class frmGlobalLoggerSettings : Implements IAppWinStyle

    ''' <summary>
    ''' Returns False only if reading the settings or setting a control throws; the exception is
    ''' appended to the global logger.
    ''' </summary>
    Private Function priLoadSettings() As Boolean
        Dim bolRet As Boolean = False

        Try
            Dim oParams(5) As Object

            oParams(0) = _
                BaseApp.Current.GlobalLogger.Settings.Field("SaverDestination")
            oParams(1) = _
                BaseApp.Current.GlobalLogger.Settings.Field("SaverMode")
            oParams(2) = _
                BaseApp.Current.GlobalLogger.Settings.Field("BufferLimit")
            oParams(3) = _
                BaseApp.Current.GlobalLogger.Settings.Field("SaverMinimalSeverity")
            oParams(4) = _
                BaseApp.Current.GlobalLogger.Settings.Field("SaverTargetArea")
            oParams(5) = _
                BaseApp.Current.GlobalLogger.Settings.Field("SaverDefaultPath")

            ' The combo index and the severity value are treated as the same number, both here and
            ' when saving.
            comMinimalSeverity.SelectedIndex = BaseApp.Current.GlobalLogger.MinimalSeverity

            ' Param1: Destination
            ' Param2: Mode
            If ((oParams(0) IsNot Nothing) And (oParams(1) IsNot Nothing)) Then

                Dim strDestination As String = oParams(0).ToString().Trim()
                Dim strDefaultPath As String = If(oParams(5) Is Nothing, String.Empty, oParams(5).ToString())
                ' A non-numeric mode becomes 0, which matches none of the cases below and so
                ' selects the no-save option.
                Dim intMode As Integer = If(IsNumeric(oParams(1)), CInt(oParams(1)), 0)

                ' Destination is set before mode on purpose: checking a destination option fires
                ' opiSave_CheckedChanged, which resets the mode controls to that destination's
                ' defaults, and the stored mode below then overrides them.
                If strDestination = "FILE" Then
                    opiSaveFile.Checked = True
                ElseIf strDestination = "DB" Then
                    opiSaveDB.Checked = True
                Else
                    opiSaveNo.Checked = True
                End If

                If intMode = enGlobalLoggerSaverMode.OnNewEntries Then
                    opiSaveModeOnNewEntries.Checked = True
                    cheSaveModeIdle.Checked = False
                ElseIf intMode = enGlobalLoggerSaverMode.OnBufferFull Then
                    opiSaveModeOnBufferFull.Checked = True
                    cheSaveModeIdle.Checked = False
                ElseIf intMode = 17 Then
                    opiSaveModeOnNewEntries.Checked = True
                    cheSaveModeIdle.Checked = True
                ElseIf intMode = 18 Then
                    opiSaveModeOnBufferFull.Checked = True
                    cheSaveModeIdle.Checked = True
                Else
                    opiSaveNo.Checked = True
                End If

                ' An empty or missing stored path selects the default folder and clears the custom
                ' box.
                If (String.IsNullOrEmpty(strDefaultPath)) Then
                    opiSaveFileDefaultPath.Checked = True
                    txtSaveFileCustomPath.Text = String.Empty
                Else
                    opiSaveFileCustomPath.Checked = True
                    txtSaveFileCustomPath.Text = strDefaultPath
                End If

            Else
                opiSaveNo.Checked = True
            End If

            bolRet = True

        Catch ex As Exception
            bolRet = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return (bolRet)
    End Function

    ''' <summary>
    ''' Returns False after raising an application event if any step fails; a concurrency error and
    ''' any other error are reported as different event types.
    ''' </summary>
    Private Function priSaveSettings() As Boolean
        Dim bolRet As Boolean = False

        Try
            Dim objParams(5) As Object

            ' The severity is taken from the combo index, matching how it was loaded.
            objParams(3) = comMinimalSeverity.SelectedIndex

            If opiSaveFile.Checked Then
                objParams(0) = "FILE"
                ' An empty path or the default-folder option is stored as Nothing so the next load
                ' selects the default folder.
                objParams(5) = If( _
                    opiSaveFileDefaultPath.Checked OrElse String.IsNullOrEmpty(txtSaveFileCustomPath.Text), Nothing, txtSaveFileCustomPath.Text)
            ElseIf opiSaveDB.Checked Then
                objParams(0) = "DB"
            End If

            ' Mode is built only when a destination was chosen; otherwise objParams(1) stays
            ' Nothing and CByte turns it into 0 below.
            If Not (objParams(0) Is Nothing) Then

                Dim intMode As enGlobalLoggerSaverMode

                If opiSaveModeOnBufferFull.Checked Then
                    intMode = enGlobalLoggerSaverMode.OnBufferFull
                Else
                    intMode = enGlobalLoggerSaverMode.OnNewEntries
                End If

                ' The idle flag is OR-ed onto the base mode, so for example buffer-full with the
                ' box checked stores OnBufferFull Or Idle.
                If cheSaveModeIdle.Checked Then
                    intMode = intMode Or enGlobalLoggerSaverMode.Idle
                End If

                objParams(1) = intMode

            End If

            BaseApp.Current.GlobalLogger.Settings.Field("SaverDestination") = _
                objParams(0)
            BaseApp.Current.GlobalLogger.Settings.Field("SaverMode") = _
                CByte(objParams(1))
            BaseApp.Current.GlobalLogger.Settings.Field("SaverMinimalSeverity") = _
                CByte(objParams(3))
            BaseApp.Current.GlobalLogger.Settings.Field("SaverDefaultPath") = _
                objParams(5)

            ' The live logger severity is updated too, so the new value is the one that is stored
            ' along with the logger object.
            BaseApp.Current.GlobalLogger.MinimalSeverity = _
                CByte(objParams(3))

            ' Serializza nel database
            Dim objDO As IDataObject(Of DataSet)
            Dim objDOC As DataObjectCommand
            Dim objDS As cemfuDataSet

            ' The data object is created from the application folder and executes the
            ' SetGlobalLogger command with the whole logger as its return value.
            objDO = CType(New DataObjectFactory("cemfu.sqlclient", My.Application.Info.DirectoryPath).Create("UtenteConfigurazione"), IDataObject(Of DataSet))
            objDOC = New DataObjectCommand("SetGlobalLogger", Nothing, {"UtenteConfigurazione"})
            objDS = New Datasets.cemfuDataSet()
            objDOC.ReturnValue = BaseApp.Current.GlobalLogger
            objDO.Execute(objDS, objDOC)
            ' Errors reported by the command rather than thrown are rethrown so the catch blocks
            ' below report them.
            If objDOC.LastException IsNot Nothing Then Throw objDOC.LastException

            bolRet = True

        Catch ex As DBConcurrencyException

            bolRet = False
            BaseApp.Current.EventMan.Generate(enAppEventType.Configurator_UnableToStoreParamBecauseConcurency, ex)

        Catch ex As Exception

            bolRet = False
            BaseApp.Current.EventMan.Generate(enAppEventType.Configurator_UnableToStoreSingleParam, ex)

        End Try

        Return (bolRet)
    End Function

    Private Function priRefreshHint() As String
        ' Builds the hint from the current control state, shows it in the hint label and returns
        ' it so the OK handler can inspect it.
        Dim enuSeverity As enGlobalLoggerSeverity = CByte(comMinimalSeverity.SelectedIndex)
        ' The {0:X} format shows the severity byte in hexadecimal, so a value of 10 appears as
        ' "A".
        Dim strHint As String = BaseApp.GetStringFormat( _
            "Al riavvio, il software traccerà gli eventi con gravità '{0:X} - {1}' o superiore", _
            CByte(enuSeverity), enuSeverity.ToString())

        ' Destination, idle and mode phrases are appended only when some form of saving is
        ' selected.
        If Not opiSaveNo.Checked Then

            Dim bolIdle As Boolean = cheSaveModeIdle.Checked

            If opiSaveFile.Checked Then
                strHint &= " " & BaseApp.GetString("salvandoli su un file")
            ElseIf opiSaveDB.Checked Then
                strHint &= " " & BaseApp.GetString("salvandoli sul database")
            End If
            If bolIdle Then
                strHint &= " " & BaseApp.GetString("nei momenti di inattività e")
            End If
            If opiSaveModeOnBufferFull.Checked Then
                strHint &= " " & BaseApp.GetString("al riempimento del buffer di scrittura")
            ElseIf opiSaveModeOnNewEntries.Checked Then
                strHint &= " " & BaseApp.GetString("quando si verifica un evento")
                ' The resource warning is added only for saving on every new entry without the
                ' idle option.
                If (Not bolIdle) Then
                    strHint &= ". " & Environment.NewLine & BaseApp.GetString("Attenzione: questa modalità può consumare molte risorse di sistema!")
                End If
            End If

        End If

        labSaveModeHint.Text = strHint

        Return strHint
    End Function

    ''' <summary>
    ''' Loading first and refreshing second makes the hint reflect the values just read.
    ''' </summary>
    Private Sub frmGlobalLoggerSettings_Load(sender As Object, e As EventArgs) Handles Me.Load
        priLoadSettings()
        priRefreshHint()
    End Sub

    ''' <summary>
    ''' Bound to all three destination options and also runs for the option being unchecked;
    ''' choosing file defaults to new-entries without idle, choosing database to buffer-full with
    ''' idle.
    ''' </summary>
    Private Sub opiSave_CheckedChanged(sender As Object, e As EventArgs)
        If opiSaveNo.Checked Then
            fraSaveFile.Enabled = False
            fraSaveMode.Enabled = False
        ElseIf opiSaveFile.Checked Then
            fraSaveFile.Enabled = True
            fraSaveMode.Enabled = True
            opiSaveModeOnNewEntries.Checked = True
            cheSaveModeIdle.Checked = False
        ElseIf opiSaveDB.Checked Then
            fraSaveFile.Enabled = False
            fraSaveMode.Enabled = True
            opiSaveModeOnBufferFull.Checked = True
            cheSaveModeIdle.Checked = True
        End If
        priRefreshHint()
    End Sub

    ''' <summary>
    ''' The custom path box and browse button are usable only while the custom path option is
    ''' checked.
    ''' </summary>
    Private Sub opiSaveFile_CheckedChanged(sender As Object, e As EventArgs)
        If opiSaveFileDefaultPath.Checked Then
            txtSaveFileCustomPath.ReadOnly = True
            buSaveFileBrowsePath.Enabled = False
        ElseIf opiSaveFileCustomPath.Checked Then
            txtSaveFileCustomPath.ReadOnly = False
            buSaveFileBrowsePath.Enabled = True
        End If
        priRefreshHint()
    End Sub

    Private Sub opiSaveMode_CheckedChanged(sender As Object, e As EventArgs)
        priRefreshHint()
    End Sub

    Private Sub cheSaveModeIdle_CheckedChanged(sender As Object, e As EventArgs)
        priRefreshHint()
    End Sub

    Private Sub comMinimalSeverity_SelectedIndexChanged(sender As Object, e As EventArgs)
        priRefreshHint()
    End Sub

    Private Sub buSaveFileBrowsePath_Click(sender As Object, e As EventArgs) Handles buSaveFileBrowsePath.Click
        ' The chosen folder replaces the custom path text only when the dialog is confirmed.
        Dim enuResult As DialogResult = diaFolder.ShowDialog()

        If enuResult = Windows.Forms.DialogResult.OK Then
            txtSaveFileCustomPath.Text = diaFolder.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' On failure the form's DialogResult is reset to None so the dialog stays open after the
    ''' events are displayed.
    ''' </summary>
    Private Sub buOk_Click(sender As Object, e As EventArgs) Handles buOk.Click
        If Not priSaveSettings() Then
            BaseApp.Current.EventMan.Display()
            DialogResult = Windows.Forms.DialogResult.None
        Else
            Dim strHint As String = priRefreshHint()

            ' The hint ends with "!" when the resource warning was appended, and that case raises
            ' a different stored-parameter event.
            If strHint.EndsWith("!") Then
                BaseApp.Current.EventMan.Generate(enAppEventType.Configurator_SingleParamStored, strHint)
            Else
                BaseApp.Current.EventMan.Generate(enAppEventType.Configurator_SingleParamStoredNoMatterChanged, strHint)
            End If
        End If
    End Sub

    Private Sub buHelp_Click(sender As Object, e As EventArgs) Handles buHelp.Click
        Help.ShowHelp(Me, hlpProv.HelpNamespace, hlpProv.GetHelpKeyword(Me))
    End Sub

    ''' <summary>
    ''' Supplies the title panel to the application styling interface.
    ''' </summary>
    Public ReadOnly Property TitleControls() As Control() Implements IAppWinStyle.TitleControls
        Get
            Return (New Control() {panTitolo})
        End Get
    End Property

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        If Not (BaseApp.DesignMode) Then

            Const strSeverityHint As String = "{0:X} - {1}"

            Me.Text &= " - " & BaseApp.Current.WindowsTitle
            BaseApp.FixDefaultFont(Me.Controls)
            If (BaseApp.Current.ThemeMan IsNot Nothing) Then
                BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
            End If

            hlpProv.HelpNamespace = BaseApp.HelpFile
            diaFolder.Description = BaseApp.GetString("Seleziona il percorso dove salvare i file di log")

            ' Each item shows a severity as its hexadecimal byte and name, and the selected index
            ' is what gets saved as the severity.
            comMinimalSeverity.Items.Add(String.Format(strSeverityHint, _
                CByte(enGlobalLoggerSeverity.None), enGlobalLoggerSeverity.None))
            comMinimalSeverity.Items.Add(String.Format(strSeverityHint, _
                CByte(enGlobalLoggerSeverity.Critical), enGlobalLoggerSeverity.Critical))
            comMinimalSeverity.Items.Add(String.Format(strSeverityHint, _
                CByte(enGlobalLoggerSeverity.Warning), enGlobalLoggerSeverity.Warning))
            comMinimalSeverity.Items.Add(String.Format(strSeverityHint, _
                CByte(enGlobalLoggerSeverity.Warning), enGlobalLoggerSeverity.Warning))
            comMinimalSeverity.Items.Add(String.Format(strSeverityHint, _
                CByte(enGlobalLoggerSeverity.Info), enGlobalLoggerSeverity.Info))
            comMinimalSeverity.Items.Add(String.Format(strSeverityHint, _
                CByte(enGlobalLoggerSeverity.DBGInfo), enGlobalLoggerSeverity.DBGInfo))
            comMinimalSeverity.Items.Add(String.Format(strSeverityHint, _
                CByte(enGlobalLoggerSeverity.Info), enGlobalLoggerSeverity.Info))
            comMinimalSeverity.Items.Add(String.Format(strSeverityHint, _
                CByte(enGlobalLoggerSeverity.Info), enGlobalLoggerSeverity.Info))
            comMinimalSeverity.Items.Add(String.Format(strSeverityHint, _
                CByte(enGlobalLoggerSeverity.DBGDebug), enGlobalLoggerSeverity.DBGDebug))
            comMinimalSeverity.Items.Add(String.Format(strSeverityHint, _
                CByte(enGlobalLoggerSeverity.DBGInfo), enGlobalLoggerSeverity.DBGInfo))
            comMinimalSeverity.Items.Add(String.Format(strSeverityHint, _
                CByte(enGlobalLoggerSeverity.DBGDebug), enGlobalLoggerSeverity.DBGDebug))
            comMinimalSeverity.SelectedIndex = BaseApp.Current.GlobalLogger.MinimalSeverity
            ' The handler is attached only after the initial selection so that setting it does not
            ' rebuild the hint before the load handler runs.
            AddHandler comMinimalSeverity.SelectedIndexChanged, AddressOf comMinimalSeverity_SelectedIndexChanged

            ' The default-path label shows the real temporary folder in place of the %TEMP%
            ' placeholder.
            opiSaveFileDefaultPath.Text = _
                opiSaveFileDefaultPath.Text.Replace("%TEMP%", My.Computer.FileSystem.SpecialDirectories.Temp)

            ' Handlers are attached at run time rather than declared with Handles, so none of them
            ' fire while InitializeComponent sets the controls up.
            AddHandler opiSaveNo.CheckedChanged, AddressOf opiSave_CheckedChanged
            AddHandler opiSaveFile.CheckedChanged, AddressOf opiSave_CheckedChanged
            AddHandler opiSaveDB.CheckedChanged, AddressOf opiSave_CheckedChanged

            AddHandler opiSaveFileCustomPath.CheckedChanged, AddressOf opiSaveFile_CheckedChanged
            AddHandler opiSaveFileDefaultPath.CheckedChanged, AddressOf opiSaveFile_CheckedChanged

            AddHandler opiSaveModeOnBufferFull.CheckedChanged, AddressOf opiSaveMode_CheckedChanged
            AddHandler opiSaveModeOnNewEntries.CheckedChanged, AddressOf opiSaveMode_CheckedChanged

            AddHandler cheSaveModeIdle.CheckedChanged, AddressOf cheSaveModeIdle_CheckedChanged

        End If

    End Sub

End Class
End Namespace
