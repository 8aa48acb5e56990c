#Region " Imports "

Imports Jallavik.Framework.AutoUpdater.Core
Imports System.ComponentModel

#End Region

Namespace Jallavik.Framework.AutoUpdater

    ''' <summary>
    ''' Window that runs an absAutoFixer, mirrors its progress on two bars, and collects log entries
    ''' from the global logger into txtLog.
    ''' </summary>
    Public Class frmFixProgress : Implements App.IAppWinStyle, Jallavik.Framework.Core.Log.IGlobalLoggerExtendedListener, Jallavik.Framework.Core.Log.IGlobalLoggerDumper

#Region " Pather "

        ' Reference to the patcher object that will inform that progress status has changed
        Dim cAutoFixer As absAutoFixer = Nothing

        ''' <summary>
        ''' Moves the progress handler from the old fixer to the new one, so only the current fixer
        ''' drives the bars. Assigning the same instance again does nothing, which avoids a double
        ''' subscription.
        ''' </summary>
        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Overridable Property AutoFixer() As absAutoFixer
            Protected Get
                Return cAutoFixer
            End Get
            Set(ByVal value As absAutoFixer)

                If cAutoFixer Is value Then Exit Property

                If cAutoFixer IsNot Nothing Then
                    RemoveHandler cAutoFixer.eProgressChanged, AddressOf patcher_ProgressChanged
                End If

                If value IsNot Nothing Then AddHandler value.eProgressChanged, AddressOf patcher_ProgressChanged

                cAutoFixer = value

            End Set
        End Property

#End Region

#Region " Start "

        ''' <summary>
        ''' Returns True when there is no fixer, when it was already Fixed, or when RunFix succeeds.
        ''' Fixed is re-read after RunFix, so a run that returns False but sets Fixed still yields
        ''' True.
        ''' </summary>
        Public Function Action() As Boolean

            ' Default value
            Dim boResult As Boolean = True

            ' Check for pather object
            If AutoFixer Is Nothing Then Return boResult

            '-- PRE-START PROGRESS --

            ' Disable actions
            buOk.Enabled = False
            ' While both buttons are disabled, FormClosing cancels any close, so the window stays
            ' open for the whole run.
            buCancel.Enabled = False

            ' Clean the log text
            txtLog.Text = String.Empty

            '-- DO THE PROGRESS --

            If Not AutoFixer.Fixed AndAlso AutoFixer.RunFix Then

                ' Atualizando a grid de Parametros - botao Ok.
                ' <FIX B023>
                ' Bug durante a execução do Servidor com Debug, quando
                ' o EventMan executa o Display na fase Pre Configuration,
                ' o Servidor trava porque o ProgresManager (que usa o EventMan)
                ' não está inicializado, basta colocar o display => Modificacão 
                ' para que o updater funcioe em todas as RUN.
                If App.BaseApp.Current.EventMan.Generate(351) Then App.BaseApp.Current.EventMan.Display()
                ' </FIX B023>

            ElseIf Not AutoFixer.Fixed Then    ' Fail 

                ' Atualizando a grid de Parametros - botao Ok.
                ' <FIX B023>
                ' Bug durante a execução do Servidor com Debug, quando
                ' o EventMan executa o Display na fase Pre Configuration,
                ' o Servidor trava porque o ProgresManager (que usa o EventMan)
                ' não está inicializado, basta colocar o display => Modificacão 
                ' para que o updater funcioe em todas as RUN.
                If App.BaseApp.Current.EventMan.Generate(352) Then App.BaseApp.Current.EventMan.Display()
                ' </FIX B023>

                ' Alterar o valor de retorno para False
                ' se ocorrer um erro na execução do fix
                ' caso contrário, o servidor entende que o fix funcionou bem
                ' <FIX B023>
                boResult = False

            End If

            '-- POST-PROGRESS --

            ' Close button
            buOk.Text = App.BaseApp.GetString("&Chiudi")
            ' After the run, DialogResult OK makes the next click close the form, and buOk_Click
            ' then skips Action.
            buOk.Enabled = True
            ' The save-log link appears only on failure.
            labLink01.Visible = Not boResult
            buOk.DialogResult = DialogResult.OK

            ' Function result
            Return boResult

        End Function

#End Region

#Region " Event Handlers / Notification "

#Region " Autofixer "

        ''' <summary>
        ''' DoEvents before and after lets pending messages be processed, so the bars and log
        ''' repaint while the fix runs. Maximum is updated before Value so the item index is set
        ''' against the current count.
        ''' </summary>
        Private Sub patcher_ProgressChanged(ByVal sender As Object, ByVal e As EventArgs)

            ' Processamento Assincrono da messagem
            Application.DoEvents()

            ' Update the Progress bars
            If pro1.Maximum <> AutoFixer.ItemCount Then pro1.Maximum = AutoFixer.ItemCount
            If pro1.Value <> AutoFixer.ItemCurrent Then pro1.Value = AutoFixer.ItemCurrent
            If pro2.Value <> AutoFixer.Progress Then pro2.Value = AutoFixer.Progress

            ' Processamento Assincrono da messagem
            Application.DoEvents()

        End Sub

#End Region

#Region " Form Closed "

        Private Sub frmFixProgress_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

            ' Release the semaphor listener
            If Not App.BaseApp.DesignMode Then App.BaseApp.Current.GlobalLogger.UnSubscribe(Me)
            deleLogEventTriggeredDelegate = Nothing
            If AutoFixer IsNot Nothing Then
                AutoFixer = Nothing
            End If

        End Sub

        Private Sub frmBackupRestoreProgress_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
            ' Both buttons are disabled only while Action is running.
            If Not buOk.Enabled AndAlso Not buCancel.Enabled Then
                e.Cancel = True
            End If

        End Sub

#End Region

#End Region

#Region " Events "

        Private Sub labLink01_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles labLink01.LinkClicked

            Dim boToBrowse As Boolean = False
            ' Each save overwrites the same desktop file, written in the system default ANSI code
            ' page.
            Dim sFileName As String = App.BaseApp.Current.ProductInternalCode & "-log.txt"
            Dim sFilePath As String = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, sFileName)

            Try

                Dim sMessagge01 As String = App.BaseApp.GetStringFormat("Questo file ha come nome '{0}' ed è stato salvato sul desktop.", sFileName)
                Dim sMessagge02 As String = App.BaseApp.GetString("Si prega di inviarlo all'assistenza Jallavik. Grazie.")
                Using sw As New IO.StreamWriter(sFilePath, False, System.Text.Encoding.Default)
                    sw.WriteLine(sMessagge01)
                    sw.WriteLine(sMessagge02)
                    sw.WriteLine()
                    sw.Write(txtLog.Text)
                End Using
                boToBrowse = True

            Catch ex As Exception
                boToBrowse = False
                App.BaseApp.Current.GlobalLogger.Append("Autofix", Jallavik.Framework.Core.Log.enGlobalLoggerSeverity.Warning, ex)
            Finally
                ' The link is hidden and the file opened only when the write succeeded. On failure
                ' the exception is logged as a warning.
                If boToBrowse Then
                    labLink01.Visible = False
                    App.BaseApp.OpenURL(sFilePath)
                End If
            End Try

        End Sub

        Private Sub buOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buOk.Click

            ' The first click runs Action. Once Action sets DialogResult, clicks close the form
            ' through DialogResult instead.
            If buOk.DialogResult <> DialogResult.None Then Exit Sub

            Action()
            Return

        End Sub

#End Region

#Region " Constructors / Destructors "

        ''' <summary>
        ''' DialogResult is reset after InitializeComponent so the first OK click starts the fix
        ''' instead of closing. In design mode the logger subscription is skipped.
        ''' </summary>
        Public Sub New()

            ' This call is required by the designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
            buOk.DialogResult = Windows.Forms.DialogResult.None

            If App.BaseApp.DesignMode Then Exit Sub

            ' Default Font
            App.BaseApp.FixDefaultFont(Me.Controls)

            ' Color Theme
            If App.BaseApp.Current.ThemeMan IsNot Nothing Then App.BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)

            ' Subscribe for notifications
            deleLogEventTriggeredDelegate = Sub(sender As Object, e As Jallavik.Framework.Core.Log.ExtendedLogEventArgs)
                                                ' Processamento Assincrono da messagem
                                                Application.DoEvents()
                                                ' A negative IndexPosition appends. Otherwise the
                                                ' text is inserted at that position, which rebuilds
                                                ' the whole Text, and the index must not exceed the
                                                ' current length or Insert throws.
                                                If e.IndexPosition < 0 Then
                                                    txtLog.AppendText(e.Text)
                                                Else
                                                    txtLog.Text = txtLog.Text.Insert(e.IndexPosition, e.Text)
                                                End If
                                                ' Processamento Assincrono da messagem
                                                Application.DoEvents()
                                            End Sub
            ' The delegate is assigned first; the logger reaches it through
            ' LogEventTriggeredDelegate.
            App.BaseApp.Current.GlobalLogger.Subscribe(Me)


        End Sub

#End Region

#Region " IAppWinStyle "

        Public ReadOnly Property TitleControls() As System.Windows.Forms.Control() Implements App.IAppWinStyle.TitleControls
            Get
                Return New Control() {panTitolo}
            End Get
        End Property

        Public ReadOnly Property ApplyFormatMask() As Boolean
            Get
                Return False
            End Get
        End Property

#End Region

#Region " IGlobalLogger "

        Private ReadOnly Property LogClearedDelegate() As EventHandler(Of EventArgs(Of String)) Implements Jallavik.Framework.Core.Log.IGlobalLogger.LogClearedDelegate
            Get
                ' Nothing means this form does not react to the log being cleared.
                Return Nothing
            End Get
        End Property

        Private ReadOnly Property MinimalSeverity() As Jallavik.Framework.Core.Log.enGlobalLoggerSeverity Implements Jallavik.Framework.Core.Log.IGlobalLogger.MinimalSeverity
            Get
                ' Follows the global logger's current minimal severity rather than a fixed level.
                Return App.BaseApp.Current.GlobalLogger.MinimalSeverity
            End Get
        End Property

        Private ReadOnly Property TargetArea() As String Implements Jallavik.Framework.Core.Log.IGlobalLogger.TargetArea
            Get
                Return "Autofix;Event"
            End Get
        End Property

#End Region

#Region " IGlobalLoggerListener "

        Private deleLogEventTriggeredDelegate As Jallavik.Framework.Core.Log.ExtendedLogEventTriggeredEventHandler(Of Jallavik.Framework.Core.Log.ExtendedLogEventArgs) = Nothing

        Public ReadOnly Property LogEventTriggeredDelegate() As Jallavik.Framework.Core.Log.ExtendedLogEventTriggeredEventHandler(Of Jallavik.Framework.Core.Log.ExtendedLogEventArgs) Implements Jallavik.Framework.Core.Log.IGlobalLoggerExtendedListener.LogEventTriggeredDelegate
            Get
                Return deleLogEventTriggeredDelegate
            End Get
        End Property

#End Region

#Region " IGlobalLoggerDumper "

        Private ReadOnly Property DumpTitle() As String Implements Jallavik.Framework.Core.Log.IGlobalLoggerDumper.DumpTitle
            Get
                Return String.Format("{0} - {1}", Me.TargetArea, Me.MinimalSeverity)
            End Get
        End Property

        Public ReadOnly Property DumpContent() As String Implements Jallavik.Framework.Core.Log.IGlobalLoggerDumper.DumpContent
            Get
                ' The dump is exactly what the window shows, the same text that the link saves to
                ' the desktop.
                Return txtLog.Text
            End Get
        End Property
#End Region

    End Class

End Namespace
