' A dialog lets the user pick a source and a target locale from two filtered lists, then runs the
' injected translator on a worker thread while a progress dialog is shown. On load, proInit fills
' both combos from the locale table and preselects the LocaleIN and LocaleOUT values set
' beforehand; OK copies the chosen codes back into those properties and opens the progress dialog.
' The nested AsyncTranslation object connects the parts: the progress dialog's start event
' launches the worker, its abort event asks for confirmation and sets the translator's Canceled
' flag, and its LastPop event reads LastException and Canceled to set this form's DialogResult and
' close it.
#Region " Imports "

Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI

#End Region


Namespace Jallavik.Framework.Localisation
''' <summary>
''' The locale and filter properties must be set before the form is shown, because the Load handler
''' reads them only once, through proInit.
''' </summary>
Public Class frmTranslator
    Implements IAppWinStyle

    ''' <summary>
    ''' Shared with the worker thread, which reaches it through the Translator property of m_ACFrm.
    ''' </summary>
    Private cTranslator As ITranslator
    Private sLocaleIN As String
    ''' <summary>
    ''' An extra row filter expression; proInit joins it with AND to the fixed flEnabled condition.
    ''' </summary>
    Private sLocaleINFilter As String
    Private sLocaleOUT As String
    Private sLocaleOUTFilter As String


#Region " Constructors & My.Core "

    Sub New(ByRef cTranslatorNEW As ITranslator)

        ' Change PlugIn
        Me.cTranslator = cTranslatorNEW

        ' Defaults
        Me.sLocaleIN = String.Empty
        ' Empty strings mean no preselected locale and no extra filter; proInit passes Nothing to
        ' the combos in that case.
        Me.sLocaleINFilter = String.Empty
        Me.sLocaleOUT = String.Empty
        Me.sLocaleOUTFilter = String.Empty

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()


        ' Runtime-only setup; font, title, theme and help are skipped while the designer hosts the
        ' form.
        If Not BaseApp.DesignMode Then

            ' Inizializza i controlli con il Font di default dell'applicazione
            BaseApp.FixDefaultFont(Me.Controls)

            ' Imposta il titolo
            Me.Text &= " - " & BaseApp.Current.WindowsTitle

            ' Imposta i colori
            If BaseApp.Current.ThemeMan IsNot Nothing Then
                BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
            End If

            ' Imposta HelpFile link
            Dim _ExtVal As Object = BaseApp.Current.GlobalObject("HelpPage." & Me.Name)
            ' The help topic comes from the global object named "HelpPage." plus the form name;
            ' without one, the Help button is hidden and no help is wired.
            If _ExtVal IsNot Nothing Then
                ' Local Help Navigator
                hlpProv.HelpNamespace = BaseApp.HelpFile
                hlpProv.SetHelpKeyword(Me, _ExtVal.ToString)
                hlpProv.SetHelpNavigator(Me, HelpNavigator.Topic)
                hlpProv.SetShowHelp(Me, True)
                buHelp.Visible = True
            Else
                buHelp.Visible = False
            End If

        End If

    End Sub

#End Region


#Region " Properties "

    Public Overloads ReadOnly Property TitleControls() As Windows.Forms.Control() Implements IAppWinStyle.TitleControls
        Get
            ' panTitolo is the only control reported as title area.
            Return New Control() {panTitolo}
        End Get
    End Property

    ''' <summary>
    ''' The setter is Protected, so only derived forms can swap the translator after construction.
    ''' </summary>
    Public Overridable Property Translator() As ITranslator
        Get
            Return cTranslator
        End Get
        Protected Set(ByVal value As ITranslator)
            cTranslator = value
        End Set
    End Property

    Public Overridable Property LocaleIN() As String
        Get
            Return sLocaleIN
        End Get
        Set(ByVal value As String)
            sLocaleIN = value
        End Set
    End Property

    Public Overridable Property LocaleINFilter() As String
        Get
            Return sLocaleINFilter
        End Get
        Set(ByVal value As String)
            sLocaleINFilter = value
        End Set
    End Property

    Public Overridable Property LocaleOUT() As String
        Get
            Return sLocaleOUT
        End Get
        Set(ByVal value As String)
            sLocaleOUT = value
        End Set
    End Property

    Public Overridable Property LocaleOUTFilter() As String
        Get
            Return sLocaleOUTFilter
        End Get
        Set(ByVal value As String)
            sLocaleOUTFilter = value
        End Set
    End Property

    ''' <summary>
    ''' Stores no value of its own and reads and writes the FROM combo's Enabled state directly.
    ''' </summary>
    Public Overridable Property LocaleINEnabled() As Boolean
        Get
            Return Me.comLocaleFROM.Enabled
        End Get
        Set(ByVal value As Boolean)
            Me.comLocaleFROM.Enabled = value
        End Set
    End Property

    Public Overridable Property LocaleOUTEnabled() As Boolean
        Get
            Return Me.comLocaleTO.Enabled
        End Get
        Set(ByVal value As Boolean)
            Me.comLocaleTO.Enabled = value
        End Set
    End Property

#End Region


#Region " Methods & Functions "

    ''' <summary>
    ''' Returns False when the LocalList table is missing or any step throws. The Load handler
    ''' ignores the result.
    ''' </summary>
    Protected Overridable Function proInit() As Boolean

        Dim _vRet As Boolean = False

        Try
            ' Both filters always keep only enabled rows: a LocaleINFilter of "X" gives "X AND (
            ' flEnabled = True ) ", and an empty one gives just the flEnabled test.
            If BaseApp.Current.LocaleDataSet.Tables.Contains("LocalList") Then

                ' Form From
                Me.comLocaleFROM.Filter = If(String.IsNullOrEmpty(LocaleINFilter), " flEnabled = True ", String.Format("{0} AND ( flEnabled = True ) ", LocaleINFilter))
                Me.comLocaleFROM.Sort = " OrderEU ASC "
                Me.comLocaleFROM.Compatibility = "Bing"
                Me.comLocaleFROM.ShowDSExtendedValue = True
                ' A combo whose Init fails is disabled instead of failing the whole setup.
                If Me.comLocaleFROM.Init() Then
                    Me.comLocaleFROM.SelectedLocaleCI = If(String.IsNullOrEmpty(LocaleIN), Nothing, LocaleIN)
                Else
                    Me.LocaleINEnabled = False
                End If

                ' Form To
                Me.comLocaleTO.Filter = If(String.IsNullOrEmpty(LocaleOUTFilter), " flEnabled = True ", String.Format("{0} AND ( flEnabled = True ) ", LocaleOUTFilter))
                Me.comLocaleTO.Sort = " OrderEU ASC "
                Me.comLocaleTO.Compatibility = "Bing"
                Me.comLocaleTO.ShowDSExtendedValue = True
                If Me.comLocaleTO.Init() Then
                    Me.comLocaleTO.SelectedLocaleCI = If(String.IsNullOrEmpty(LocaleOUT), Nothing, LocaleOUT)
                Else
                    Me.LocaleOUTEnabled = False
                End If

                ' Set to True even when one or both combos were disabled above; the disclaimer
                ' loads only on this path.
                _vRet = True

                ' Leggi disclaimer
                Me.proLoadDisclaimer()

            End If
        Catch ex As Exception
            ' The exception is swallowed without logging, so a failed setup leaves the form open
            ' with whatever state it reached.
            _vRet = False
        End Try

        Return _vRet

    End Function

    Protected Overridable Sub proLoadDisclaimer()

        Try
            ' The P1 tab shows the "lingua" string and any other tab shows the "privacyBing"
            ' string.
            Me.txtDisclaimer.Text = If(Me.tabInfo.SelectedTab Is Me.P1, BaseApp.GetString("lingua"), BaseApp.GetString("privacyBing"))
        Catch ex As Exception
            ' The error is written into the text box instead of being rethrown, since callers are
            ' the Load and tab-change handlers.
            Me.txtDisclaimer.Text = ex.Message & Environment.NewLine & ex.StackTrace
        End Try

    End Sub

    ''' <summary>
    ''' Blocks in ShowDialog until the progress dialog closes, then detaches handlers, disposes the
    ''' dialog and deals with a leftover worker.
    ''' </summary>
    Protected Overridable Function proOpenPerfTranslator() As Boolean

        Dim _vRet As Boolean = False

        Try
            ' CERCA DA WEB
            ' #####################################################################################################

            ' Crea Async Thread
            Dim cAT As New AsyncTranslation
            cAT.m_ACFrm = Me
            cAT.m_ACPopUp = "PerfTranslator"
            ' The thread is only created here and is started later by the StartingAsyncOperation
            ' handler. The locale codes below must be stored first, because the worker reads
            ' LocaleIN and LocaleOUT from this form; an empty selection becomes String.Empty.
            cAT.m_ACThread = New System.Threading.Thread(AddressOf cAT.proInvokeInMT)

            ' Imposta i codici delle Lingue
            Me.LocaleIN = If(Me.comLocaleFROM.SelectedLocaleCI Is Nothing, String.Empty, Me.comLocaleFROM.SelectedLocaleCI.ToString)
            Me.LocaleOUT = If(Me.comLocaleTO.SelectedLocaleCI Is Nothing, String.Empty, Me.comLocaleTO.SelectedLocaleCI.ToString)

            ' Crea GTC
            cAT.m_ACGTC = New frmGenericProgressLog("Translator")
            ' Handlers are attached before ShowDialog so the dialog's events reach cAT, and
            ' removed below in the same order.
            AddHandler cAT.m_ACGTC.StartingAsyncOperation, AddressOf cAT.m_ACGTC_StartingAsyncOperation
            AddHandler cAT.m_ACGTC.AbortingAsyncOperation, AddressOf cAT.m_ACGTC_AbortingAsyncOperation
            AddHandler cAT.m_ACGTC.LastPop, AddressOf cAT.m_ACGTC_LastPop
            cAT.m_ACGTC.OperationIcon = My.Resources.tbrTranslatorRunnings32

            ' Visualizza Form
            cAT.m_ACGTC.ShowDialog(Me)

            ' Svuota e rilascia memoria
            RemoveHandler cAT.m_ACGTC.StartingAsyncOperation, AddressOf cAT.m_ACGTC_StartingAsyncOperation
            RemoveHandler cAT.m_ACGTC.AbortingAsyncOperation, AddressOf cAT.m_ACGTC_AbortingAsyncOperation
            RemoveHandler cAT.m_ACGTC.LastPop, AddressOf cAT.m_ACGTC_LastPop
            ' Disposed after the handlers are removed, so no further events reach cAT.
            cAT.m_ACGTC.Dispose()
            ' Only a worker still alive after the dialog closes is aborted.
            If cAT.m_ACThread.IsAlive Then
                ' Join waits for the aborted thread to finish before the reference is cleared.
                cAT.m_ACThread.Abort()
                cAT.m_ACThread.Join()
                cAT.m_ACThread = Nothing
            End If

            ' #####################################################################################################

            ' Completed!
            _vRet = True

        Catch ex As Exception
            _vRet = False
            ' The generated event is held for display; buOk_Click shows it when this method
            ' returns False.
            BaseApp.Current.GlobalLogger.Append("Translator", enGlobalLoggerSeverity.Critical, ex)
            BaseApp.Current.EventMan.Generate(ex)
        End Try

        Return _vRet

    End Function

#End Region


#Region " Events "

    ' MAIN

    Private Sub frmTranslator_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The result is discarded; a failed setup only shows as disabled combos.
        Me.proInit()
    End Sub

    ' PulsanteOK
    Private Sub buOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buOk.Click
        If Not Me.proOpenPerfTranslator Then
            ' Shows the event queued by proOpenPerfTranslator's Catch block.
            BaseApp.Current.EventMan.Display()
        End If
    End Sub

    Private Sub buHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buHelp.Click
        Help.ShowHelp(Me, Me.hlpProv.HelpNamespace, Me.hlpProv.GetHelpKeyword(Me))
    End Sub

    ' Lingue
    Private Sub comLocale_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comLocaleFROM.SelectedIndexChanged, comLocaleTO.SelectedIndexChanged
        ' OK is enabled only while both combos have a selection, e.g. FROM at index 2 and TO at -1
        ' leaves it disabled.
        Me.buOk.Enabled = Not (Me.comLocaleFROM.SelectedIndex < 0 OrElse Me.comLocaleTO.SelectedIndex < 0)
    End Sub

    ' Privacy
    Private Sub tabInfo_SelectedTabChanged(ByVal sender As Object, ByVal e As UI.Tabs.SelectedTabChangedEventArgs) Handles tabInfo.SelectedTabChanged
        ' Switching tabs reloads the disclaimer so it matches the selected tab.
        Me.proLoadDisclaimer()
    End Sub

    Private Sub labNota_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles labNota.Click

    End Sub

    Private Sub buProxy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buProxy.Click
        ' Using disposes the proxy form after its modal dialog closes.
        Using cProxyForm As New App.frmProxySettings
            cProxyForm.ShowDialog(Me)
        End Using
    End Sub

#End Region

    ''' <summary>
    ''' Holds the state shared by the worker thread and the progress dialog's handlers; the fields
    ''' are public and are filled in by proOpenPerfTranslator before the dialog opens.
    ''' </summary>
    Friend NotInheritable Class AsyncTranslation

        ' Async
        Public m_ACThread As Threading.Thread
        ''' <summary>
        ''' Progress dialog whose events drive the start, abort and final steps of the run.
        ''' </summary>
        Public m_ACGTC As UI.frmGenericProgressLog
        Public m_ACPopUp As String
        ''' <summary>
        ''' The owning form; the worker reads its locale codes and translator through it, and
        ''' LastPop sets its DialogResult and closes it.
        ''' </summary>
        Public m_ACFrm As frmTranslator


        Friend Sub proInvokeInMT()

            ' Stays Guid.Empty if the logging before PushProgressBar throws, and that value then
            ' reaches PopProgressBar in Finally.
            Dim _ViD As Guid = Guid.Empty
            Dim _ViWatch As Stopwatch = Stopwatch.StartNew
            Try
                ' Crea PopUpBar
                BaseApp.Current.GlobalLogger.AppendFormatLine("Translator", enGlobalLoggerSeverity.DBGInfo, "{0} thread started", New String() {m_ACPopUp})
                ' The returned id lets Finally pop exactly this progress bar.
                _ViD = BaseApp.Current.GlobalLogger.PushProgressBar("Translator", 255)

                ' Leggi
                Me.m_ACFrm.Translator.Translate(Me.m_ACFrm.LocaleIN, Me.m_ACFrm.LocaleOUT)

            Catch ex As Exception
                ' Exceptions are logged, not rethrown; LastPop checks the translator's own
                ' LastException, not this Catch.
                BaseApp.Current.GlobalLogger.Append("Translator", enGlobalLoggerSeverity.Critical, ex)
            Finally
                ' Kill du Thread
                _ViWatch.Stop()
                ' The elapsed time is logged on every exit path, including after an exception.
                BaseApp.Current.GlobalLogger.AppendFormatLine("Translator", enGlobalLoggerSeverity.Info, "{0} thread ended. Elapsed time: {1}.", New String() {m_ACPopUp, _ViWatch.Elapsed.ToString})
                _ViWatch = Nothing
                BaseApp.Current.GlobalLogger.PopProgressBar(_ViD)
            End Try
        End Sub

        Friend Sub m_ACGTC_StartingAsyncOperation(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

            ' Async
            m_ACThread.Name = m_ACPopUp
            ' As a background thread it does not keep the process running on shutdown.
            m_ACThread.IsBackground = True
            ' The worker uses the application's cultures rather than the thread defaults.
            m_ACThread.CurrentCulture = My.Application.Culture
            m_ACThread.CurrentUICulture = My.Application.UICulture
            m_ACThread.Start()
            ' Cancel is set to False after the thread starts.
            e.Cancel = False

        End Sub

        Friend Sub m_ACGTC_AbortingAsyncOperation(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

            ' Abort
            If m_ACThread IsNot Nothing AndAlso m_ACThread.IsAlive Then
                ' The worker keeps running while the confirmation is shown.
                ' Stopping is only signalled through Translator.Canceled; the thread is not
                ' aborted here.
                BaseApp.Current.EventMan.Generate(253)
                ' Conferma interruzione..
                If BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes Then
                    ' On a Yes answer, Cancel is set to True and the translator's Canceled flag is
                    ' raised for the running translation to read.
                    e.Cancel = True
                    ' Abort
                    m_ACFrm.Translator.Canceled = True
                Else
                    e.Cancel = False
                End If
            Else
                ' With no live worker, Cancel is set to True without asking.
                e.Cancel = True
            End If

        End Sub

        ''' <summary>
        ''' An exception takes precedence: a non-null LastException gives Cancel even if Canceled is
        ''' also set. Only a clean, uncanceled run gives OK.
        ''' </summary>
        Friend Sub m_ACGTC_LastPop(ByVal sender As Object, ByVal e As System.EventArgs)

            ' Exceptions
            If m_ACFrm.Translator.LastException Is Nothing Then
                ' Abort
                If m_ACFrm.Translator.Canceled Then
                    Me.m_ACGTC.OperationIcon = My.Resources.tbrTranslatorAborts32
                    BaseApp.Current.EventMan.Generate(254)
                    m_ACFrm.DialogResult = Windows.Forms.DialogResult.Cancel
                Else
                    Me.m_ACGTC.OperationIcon = My.Resources.tbrTranslatorDones32
                    BaseApp.Current.EventMan.Generate(250)
                    m_ACFrm.DialogResult = Windows.Forms.DialogResult.OK
                End If
            Else
                Me.m_ACGTC.OperationIcon = My.Resources.tbrTranslatorAborts32
                BaseApp.Current.EventMan.Generate(252, m_ACFrm.Translator.LastException)
                m_ACFrm.DialogResult = Windows.Forms.DialogResult.Cancel
            End If
            ' Shows whichever event the branch above generated.
            BaseApp.Current.EventMan.Display()
            ' Closing the translator form after setting DialogResult makes that result its
            ' outcome.
            m_ACFrm.Close()

        End Sub

    End Class


End Class
End Namespace
