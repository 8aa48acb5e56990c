' Lets the user choose a source and a target locale and then runs the injected translator's
' Translate on a background thread while a modal progress-log form is open. On Load, proInit
' applies the filter properties to the two locale combo boxes, preselects LocaleIN and LocaleOUT
' and loads the disclaimer text, so these properties only take effect if set before the form
' loads. The OK button calls proOpenPerfTranslator, which writes the chosen locales back into
' LocaleIN and LocaleOUT, where the worker reads them. The progress form drives the run through
' three events: starting launches the thread, aborting asks for confirmation and sets
' Translator.Canceled, and LastPop reports success, cancellation or Translator.LastException, sets
' this dialog's DialogResult and closes it.
Imports System.Drawing.Design
Imports Jallavik.Framework.Localisation
Imports Jallavik.Framework.Core.Log
Imports System.ComponentModel
Imports System.Web
Imports System.Security.Principal
Imports Jallavik.Framework.App


Namespace Localisation
Public Class frmTranslator
    Implements IAppWinStyle

    ''' <summary>
    ''' Assigned by the constructor and then read both by the worker thread and by the progress-form
    ''' handlers in proOpenPerfTranslator.
    ''' </summary>
    Private cTranslator As ITranslator
    ''' <summary>
    ''' The constructor sets all four locale strings to empty, which the IsNullOrEmpty checks in
    ''' proInit treat as "no preselection" and "no extra filter".
    ''' </summary>
    Private sLocaleIN As String
    Private sLocaleINFilter As String
    Private sLocaleOUT As String
    Private sLocaleOUTFilter As String

#Region " PROPERTIES "
    ''' <summary>
    ''' ITranslator object to access translating tools
    ''' </summary>
    Public Overridable Property Translator As ITranslator
        Get
            Return Me.cTranslator
        End Get
        Protected Set(ByVal value As ITranslator)
            Me.cTranslator = value
        End Set
    End Property

    ''' <summary>
    ''' Specifies the Language input
    ''' </summary>
    Public Overridable Property LocaleIN As String
        Get
            Return Me.sLocaleIN
        End Get
        Set(ByVal value As String)
            Me.sLocaleIN = value
        End Set
    End Property

    ''' <summary>
    ''' Specifies the input Language Filter
    ''' </summary>
    Public Overridable Property LocaleINFilter As String
        Get
            Return Me.sLocaleINFilter
        End Get
        Set(ByVal value As String)
            Me.sLocaleINFilter = value
        End Set
    End Property

    ''' <summary>
    ''' Specifies the Language output
    ''' </summary>
    Public Overridable Property LocaleOUT As String
        Get
            Return Me.sLocaleOUT
        End Get
        Set(ByVal value As String)
            Me.sLocaleOUT = value
        End Set
    End Property

    ''' <summary>
    ''' Specifies the output Language Filter
    ''' </summary>
    Public Overridable Property LocaleOUTFilter As String
        Get
            Return Me.sLocaleOUTFilter
        End Get
        Set(ByVal value As String)
            Me.sLocaleOUTFilter = value
        End Set
    End Property

    ''' <summary>
    ''' Specifies if it's possible to choose the input Language
    ''' </summary>
    Public Overridable Property LocaleINEnabled As Boolean
        Get
            ' Delegates straight to the combo's Enabled; proInit sets it to False when the combo's
            ' Init fails.
            Return Me.comLocaleFROM.Enabled
        End Get
        Set(ByVal value As Boolean)
            Me.comLocaleFROM.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' Specifies if it's possible to choose the output Language
    ''' </summary>
    Public Overridable Property LocaleOUTEnabled As Boolean
        Get
            Return Me.comLocaleTO.Enabled
        End Get
        Set(ByVal value As Boolean)
            Me.comLocaleTO.Enabled = value
        End Set
    End Property

#End Region

#Region " PRIVATE FORM METHODS "

    ''' <summary>
    ''' Returns True only when the LocaleDataSet holds a "LocalList" table and no exception occurs;
    ''' without that table the combos are left unconfigured and False is returned, and the Load
    ''' handler ignores the result.
    ''' </summary>
    Protected Overridable Function proInit() As Boolean
        Dim bResult As Boolean = False
        Try

            If BaseApp.Current.LocaleDataSet.Tables.Contains("LocalList") Then
                ' Example: with LocaleINFilter "X = 1" the combo filter becomes "X = 1 AND (
                ' flEnabled = True ) "; with an empty filter only " flEnabled = True " is applied.
                Dim FilterFormat As String = "{0} AND ( flEnabled = True ) "

                'INPUT
                Me.comLocaleFROM.Filter = If(String.IsNullOrEmpty(Me.LocaleINFilter), " flEnabled = True ", String.Format(FilterFormat, Me.LocaleINFilter))

                Me.comLocaleFROM.Sort = " OrderEU ASC "
                Me.comLocaleFROM.Compatibility = "Bing"
                Me.comLocaleFROM.ShowDSExtendedValue = True
                If Me.comLocaleFROM.Init Then
                    ' An empty LocaleIN is passed as Nothing rather than as an empty string.
                    Me.comLocaleFROM.SelectedLocaleCI = If(String.IsNullOrEmpty(Me.LocaleIN), Nothing, Me.LocaleIN)
                Else
                    ' A failed Init disables the source combo instead of aborting the
                    ' initialisation; the target combo is still configured.
                    Me.LocaleINEnabled = False
                End If

                'OUTPUT
                Me.comLocaleTO.Filter = If(String.IsNullOrEmpty(Me.LocaleOUTFilter), " flEnabled = True ", String.Format(FilterFormat, Me.LocaleOUTFilter))

                Me.comLocaleTO.Sort = " OrderEU ASC "
                Me.comLocaleTO.Compatibility = "Bing"
                Me.comLocaleTO.ShowDSExtendedValue = True

                If Me.comLocaleTO.Init Then
                    Me.comLocaleTO.SelectedLocaleCI = If(String.IsNullOrEmpty(Me.LocaleOUT), Nothing, Me.LocaleOUT)
                Else
                    Me.LocaleOUTEnabled = False
                End If

                ' Set before the disclaimer load, whose own Try/Catch keeps its errors from
                ' changing this result.
                bResult = True

                '
                ' Disclaimer
                '
                Me.proLoadDisclaimer()

            End If
        Catch ex As Exception
            ' Any exception is swallowed here and only reported through the False return value.
            bResult = False
        End Try

        Return bResult
    End Function

    ''' <summary>
    ''' Shows the "lingua" string while tab P1 is selected and "privacyBing" for any other tab; on
    ''' error the message and stack trace are written into the textbox instead of being raised.
    ''' Called from proInit and on every tab change.
    ''' </summary>
    Protected Overridable Sub proLoadDisclaimer()
        Try
            Me.txtDisclaimer.Text = If(Me.tabInfo.SelectedTab Is Me.P1, BaseApp.GetString("lingua"), BaseApp.GetString("privacyBing"))
        Catch ex As Exception
            Me.txtDisclaimer.Text = ex.Message & System.Environment.NewLine & ex.StackTrace
        End Try
    End Sub

    Protected Overridable Function proOpenPerfTranslator() As Boolean
        Dim bResult As Boolean = False

        Try
            Dim sThreadID As String = "PerfTranslator"

            ' The selections are copied into the properties before the thread exists because the
            ' worker reads LocaleIN and LocaleOUT, not the combos; no selection becomes an empty
            ' string.
            Me.LocaleIN = If(Me.comLocaleFROM.SelectedLocaleCI Is Nothing, String.Empty, Me.comLocaleFROM.SelectedLocaleCI.ToString)
            Me.LocaleOUT = If(Me.comLocaleTO.SelectedLocaleCI Is Nothing, String.Empty, Me.comLocaleTO.SelectedLocaleCI.ToString)

            Dim Tha As New Threading.ThreadStart(
                Sub()
                    ' Starts as Guid.Empty so the Finally block has an id to pass to
                    ' PopProgressBar even when the push did not complete.
                    Dim oOpID As Guid = Guid.Empty
                    Dim oSW As Stopwatch = Stopwatch.StartNew

                    Try
                        BaseApp.Current.GlobalLogger.AppendFormatLine("Translator", enGlobalLoggerSeverity.Info, "{0} thread started", sThreadID)

                        ' istanzio la prima Progress Bar in modalità Determinate per tenere testa a tutto lo Stack rimanente
                        oOpID = BaseApp.Current.GlobalLogger.PushProgressBar("Translator", 255)

                        ' avvio l'elaborazione
                        Me.Translator.Translate(Me.LocaleIN, Me.LocaleOUT)

                    Catch ex As Exception
                        ' Exceptions from Translate are logged and not rethrown; the dialog
                        ' outcome is later decided from Translator.LastException.
                        BaseApp.Current.GlobalLogger.Append("Translator", enGlobalLoggerSeverity.Critical, ex)

                    Finally

                        ' Runs whether Translate finished, threw or was aborted, so the
                        ' end-of-thread log line and the progress-bar pop always happen.
                        oSW.Stop()

                        BaseApp.Current.GlobalLogger.AppendFormatLine("Translator", enGlobalLoggerSeverity.Info, "{0} thread ended. Elapsed time: {1}.", sThreadID, oSW.Elapsed.ToString)

                        oSW = Nothing

                        ' rimuovo l'ultima Progress Bar dallo Stack
                        BaseApp.Current.GlobalLogger.PopProgressBar(oOpID)

                    End Try

                End Sub)

            ' istanzio un nuovo thread
            Dim ThNew = New Threading.Thread(Tha)

            ' The worker's whole lifetime is tied to this form: it starts the thread, requests
            ' aborts and signals the end through the three handlers below.
            Dim oLogFRM As New frmGenericProgressLog("Translator")

            '
            ' punta alla procedura di avvio del thread
            '
            Dim hStarting As New EventHandler(Of CancelEventArgs)(
                Sub(sender As Object, e As System.ComponentModel.CancelEventArgs)

                    ' The thread is only configured and started when the progress form raises
                    ' StartingAsyncOperation, i.e. from inside ShowDialog; copying the application
                    ' cultures makes formatting and resource lookups on the worker match the UI
                    ' thread.
                    ThNew.Name = sThreadID
                    ThNew.IsBackground = True
                    ThNew.CurrentCulture = My.Application.Culture
                    ThNew.CurrentUICulture = My.Application.UICulture
                    ThNew.Start()

                    e.Cancel = False

                End Sub)

            '
            ' punta alla procedura di terminazione del thread
            '
            Dim hAborting As New EventHandler(Of CancelEventArgs)(
                Sub(sender As Object, e As System.ComponentModel.CancelEventArgs)

                    If ThNew IsNot Nothing AndAlso ThNew.IsAlive Then

                        ' The worker keeps running while the confirmation is shown.

                        ' avviso il programmatore che tutti i thread saranno TERMINTI
                        BaseApp.Current.EventMan.Generate(253)

                        If BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes Then

                            ' A Yes answer does not stop the worker here. It goes on with
                            ' Translator.Canceled set, and hLastPop later reports the abort from
                            ' that flag.
                            e.Cancel = True

                            Me.Translator.Canceled = True

                        Else
                            e.Cancel = False

                        End If
                    Else
                        ' A worker that is no longer alive gets Cancel = True, the same value as a
                        ' confirmed abort.
                        e.Cancel = True

                    End If

                End Sub)

            '
            ' punta alla procedura di terminazione dell'ultima pagina del FRM
            '
            Dim hLastPop As New EventHandler(Of EventArgs)(
                Sub(sender As Object, e As EventArgs)
                    ' A LastException takes precedence over the Canceled flag; the three outcomes
                    ' raise event 252 with the exception, 254 or 250, and only the last sets
                    ' DialogResult.OK.
                    If Me.Translator.LastException Is Nothing Then
                        ' Check abort
                        If Me.Translator.Canceled Then
                            oLogFRM.OperationIcon = My.Resources.tbrTranslatorAborts32
                            BaseApp.Current.EventMan.Generate(254)
                            Me.DialogResult = DialogResult.Cancel
                        Else
                            oLogFRM.OperationIcon = My.Resources.tbrTranslatorDones32
                            BaseApp.Current.EventMan.Generate(250)
                            Me.DialogResult = DialogResult.OK
                        End If
                    Else
                        oLogFRM.OperationIcon = My.Resources.tbrTranslatorAborts32
                        BaseApp.Current.EventMan.Generate(252, Me.Translator.LastException)
                        Me.DialogResult = DialogResult.Cancel
                    End If

                    ' Shows the event generated just above before this dialog closes with the
                    ' DialogResult chosen here.
                    BaseApp.Current.EventMan.Display()

                    Me.Close()

                End Sub)

            AddHandler oLogFRM.StartingAsyncOperation, hStarting
            AddHandler oLogFRM.AbortingAsyncOperation, hAborting
            AddHandler oLogFRM.LastPop, hLastPop

            oLogFRM.OperationIcon = My.Resources.tbrTranslatorRunnings32

            ' Blocks until the progress form closes; the handlers must already be attached because
            ' the worker is started from its StartingAsyncOperation event.
            oLogFRM.ShowDialog(Me)

            ' Detaching the handlers before disposing stops the form's events from referencing the
            ' closures that hold ThNew and oLogFRM.
            RemoveHandler oLogFRM.StartingAsyncOperation, hStarting
            RemoveHandler oLogFRM.AbortingAsyncOperation, hAborting
            RemoveHandler oLogFRM.LastPop, hLastPop
            oLogFRM.Dispose()

            ' chiamo l'istruzione di terminazione
            If ThNew.IsAlive Then
                ' The worker is aborted only if it is still alive once the log form has closed.
                ThNew.Abort()
                ' Join waits until the aborted worker has finished, including its Finally block,
                ' which logs the elapsed time and pops the progress bar.
                ThNew.Join()
                ThNew = Nothing
            End If

            ' True only means the dialog sequence ran without an exception; the translation
            ' outcome is carried by DialogResult.
            bResult = True
        Catch ex As Exception
            bResult = False
            ' The exception is both logged and queued with EventMan, and buOk_Click displays the
            ' queued event when this returns False.
            BaseApp.Current.GlobalLogger.Append("Translator", enGlobalLoggerSeverity.Critical, ex)
            BaseApp.Current.EventMan.Generate(ex)

        End Try

        Return bResult

    End Function

#End Region

#Region "CONTROLS EVENTS"

    Private Sub frmTranslator_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.proInit()
    End Sub

    Private Sub buOk_Click(sender As Object, e As EventArgs) Handles buOk.Click
        If Not Me.proOpenPerfTranslator() Then
            BaseApp.Current.EventMan.Display()
        End If
    End Sub

    Private Sub buHelp_Click(sender As Object, e As EventArgs) Handles buHelp.Click
        ' buHelp is only visible when the constructor found a help key, so hlpProv is configured
        ' whenever this runs.
        Help.ShowHelp(Me, Me.hlpProv.HelpNamespace, Me.hlpProv.GetHelpKeyword(Me))
    End Sub

    Private Sub comLocale_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comLocaleTO.SelectedIndexChanged, comLocaleFROM.SelectedIndexChanged
        ' Shared by both combos: OK is enabled only while each has a selection (SelectedIndex of 0
        ' or more).
        Me.buOk.Enabled = Not Me.comLocaleFROM.SelectedIndex < 0 AndAlso Not Me.comLocaleTO.SelectedIndex < 0
    End Sub

    Private Sub tabInfo_SelectedTabChanged(sender As Object, e As Tabs.SelectedTabChangedEventArgs) Handles tabInfo.SelectedTabChanged
        Me.proLoadDisclaimer()
    End Sub

    Private Sub labNota_Click(sender As Object, e As EventArgs) Handles labNota.Click

    End Sub

    Private Sub buProxy_Click(sender As Object, e As EventArgs) Handles buProxy.Click
        Using frmV As New frmProxySettings
            frmV.ShowDialog(Me)
        End Using
    End Sub

#End Region

    ''' <summary>
    ''' The translator is taken ByRef but only read. Outside design mode the constructor fixes
    ''' fonts, appends the application title, applies the theme when a ThemeMan exists and sets up
    ''' help.
    ''' </summary>
    Public Sub New(ByRef cTranslatorNEW As ITranslator)

        ' La chiamata è richiesta dalla finestra di progettazione.
        Me.InitializeComponent()

        ' impostazione della property
        Me.cTranslator = cTranslatorNEW
        Me.sLocaleIN = String.Empty
        Me.sLocaleINFilter = String.Empty
        Me.sLocaleOUT = String.Empty
        Me.sLocaleOUTFilter = String.Empty

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        If Not BaseApp.DesignMode Then

            BaseApp.FixDefaultFont(Me.Controls)

            ' imposto il nome della window
            Me.Text &= " - " & BaseApp.Current.WindowsTitle

            ' imposto lo stile del FORM
            If Not BaseApp.Current.ThemeMan Is Nothing Then
                BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
            End If

            ' Determino se la  sia trovata TAG di riferimento alla Help
            Dim oHelpKey = BaseApp.Current.GlobalObject("HelpPage." & Me.Name)

            If oHelpKey IsNot Nothing Then

                ' Imposto le proprietà del componente Help
                Me.hlpProv.HelpNamespace = BaseApp.HelpFile
                Me.hlpProv.SetShowHelp(Me, True)
                Me.hlpProv.SetHelpNavigator(Me, HelpNavigator.Topic)
                Me.hlpProv.SetHelpKeyword(Me, oHelpKey.ToString)
                Me.buHelp.Visible = True

            Else
                Me.buHelp.Visible = False
            End If

        End If

    End Sub

    ''' <summary>
    ''' Builds a new single-element array on every call, containing only the title panel.
    ''' </summary>
    Public ReadOnly Property TitleControls As System.Windows.Forms.Control() Implements IAppWinStyle.TitleControls
        Get
            Return New Control() {Me.panTitolo}
        End Get
    End Property

End Class
End Namespace
