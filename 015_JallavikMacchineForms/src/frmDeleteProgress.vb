' A progress dialog for a delete run by a DataObjectCommand. Init stores the command, the DataSet
' and the data object, and hooks the progress events. Load binds the grid to command.Progress and
' starts a timer, and the timer tick calls doOggetto.Execute. Command state changes and exceptions
' then update the labels, raise system messages and set DialogResult. The UseThreadForDelete
' setting decides whether the UI is written directly or through ThreadSafeCalls. Init must run
' before the form loads, or the grid is hidden and nothing executes.
Option Explicit On 

Imports System

Imports Jallavik.DataObjects.Library
Imports Jallavik.Framework.Core.Exceptions
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI


Public Class frmDeleteProgress
    Implements IAppWinStyle


    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Styling runs after InitializeComponent so the controls it works on already exist.
        BaseApp.Current.ApplyStyle(Me)
    End Sub

    ' ####################################################################################################################################
    ' ### Dichiarazione variabili locali
    ' ####################################################################################################################################
    Private WithEvents command As DataObjectCommand
    Private dsDataSource As DataSet = Nothing
    Private doOggetto As IDataObject(Of DataSet) = Nothing
    ''' <summary>
    ''' Set by Init and read by Load to decide whether the grid is shown and the timer started.
    ''' </summary>
    Private boInit As Boolean = False



    ''' <summary>
    ''' Only the first call stores the references and adds handlers. Later calls return True without
    ''' replacing anything, so handlers are never attached twice. The result is always True.
    ''' </summary>
    Public Function Init(ByRef cmd As DataObjectCommand, ByRef ds As DataSet, ByRef doObj As IDataObject(Of DataSet)) As Boolean


        If Not boInit Then

            command = cmd
            dsDataSource = ds
            doOggetto = doObj

            ' Gestione eccezioni.
            AddHandler command.Progress.ExceptionThrown, AddressOf command_ExceptionThrown

            ' Gestione del progresso.
            AddHandler command.Progress.ProgressChanged, AddressOf command_progress_ProgressChanged

            ' Ho correttamente inizializzato l'oggetto.
            boInit = True

        End If

        Return boInit

    End Function

    ''' <summary>
    ''' Shows the message, raises the exception event and marks the command canceled. Setting
    ''' DialogResult closes the form when it was shown with ShowDialog.
    ''' </summary>
    Private Sub command_ExceptionThrown(ByVal sender As Jallavik.DataObjects.Library.DataObjectCommand, ByVal e As ExceptionThrownEventArgs) Handles command.ExceptionThrown
        proSafeSetLabel(labMessage, BaseApp.GetString("Eccezione") & ": " & e.Exception.Message.ToString)
        BaseApp.Current.EventMan.Generate(enuSystemMessage.DataObjectExceptionThrown, e.Exception)
        BaseApp.Current.EventMan.Display()

        command.Canceled = True
        DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub command_CommandStateChanged(sender As Object, e As EventArgs) Handles command.CommandStateChanged

        ' Each state writes the same text to both labels. Only Canceled and Succeeded also raise a
        ' message and set DialogResult, which ends the dialog.
        Select Case command.CommandState

            Case enDataObjectCommandState.Fetching
                proSafeSetLabel(labMessage, BaseApp.GetString("Caricamento dati dal database..."))
                proSafeSetLabel(labJunk, BaseApp.GetString("Caricamento dati dal database..."))

            Case enDataObjectCommandState.Updating
                proSafeSetLabel(labMessage, BaseApp.GetString("Salvataggio dati sul database..."))
                proSafeSetLabel(labJunk, BaseApp.GetString("Salvataggio dati sul database..."))

            Case enDataObjectCommandState.Deleting
                proSafeSetLabel(labMessage, BaseApp.GetString("Eliminazione in corso..."))
                proSafeSetLabel(labJunk, BaseApp.GetString("Eliminazione in corso..."))

            Case enDataObjectCommandState.Canceled
                proSafeSetLabel(labMessage, BaseApp.GetString("Operazione annullata"))
                proSafeSetLabel(labJunk, BaseApp.GetString("Operazione annullata"))
                BaseApp.Current.EventMan.Generate(enuSystemMessage.DatabaseCopyCanceled)
                BaseApp.Current.EventMan.Display()
                DialogResult = Windows.Forms.DialogResult.Cancel

            Case enDataObjectCommandState.Succeeded
                proSafeSetLabel(labMessage, BaseApp.GetString("Operazione completata"))
                proSafeSetLabel(labJunk, BaseApp.GetString("Operazione completata"))
                BaseApp.Current.EventMan.Generate(enuSystemMessage.DatabaseCopySucceded)
                BaseApp.Current.EventMan.Display()
                DialogResult = Windows.Forms.DialogResult.OK

        End Select

    End Sub

    Private Sub command_progress_ProgressChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' On the unthreaded path the controls are set directly. DoEvents before and after the
        ' updates pumps pending window messages so the form can repaint and respond.
        If My.Settings.UseThreadForDelete = False Then

            System.Windows.Forms.Application.DoEvents()

            proProgresso.Value = command.Progress.GlobalProgress
            labMessage.Text = command.Progress.GlobalMessage

            ' Makes the grid reread the values of the progress rows it is bound to.
            grdProgresso.BindingSourceInstance.ResetBindings(False)

            System.Windows.Forms.Application.DoEvents()

        Else

            ' The threaded path updates only the bar and the label through ThreadSafeCalls. The
            ' grid is not refreshed here.
            BaseApp.Current.ThreadSafeCalls.SetProperty(Me, proProgresso, "Value", command.Progress.GlobalProgress)
            BaseApp.Current.ThreadSafeCalls.SetProperty(Me, labMessage, "Text", command.Progress.GlobalMessage)

        End If

    End Sub


    ''' <summary>
    ''' Only flags the command as canceled after the user confirms. The form closes later, when the
    ''' command reports the Canceled state.
    ''' </summary>
    Private Sub buCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buCancel.Click

        ' Stiamo chiudendo la form.
        ' chiediamo conferma se uscire
        BaseApp.Current.EventMan.Generate(enuSystemMessage.DeleteAbort)

        If BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes Then

            If command IsNot Nothing Then command.Canceled = True

        End If

    End Sub

    Private Sub frmCloneProgress_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' Gestione della chiusura della form quando il comando è in esecuzione.
        If e.CloseReason = CloseReason.UserClosing Then 'il tasto ESC non ha effetto

            ' Stiamo chiudendo la form.
            ' chiediamo conferma se uscire.
            BaseApp.Current.EventMan.Generate(enuSystemMessage.DeleteAbort)
            If BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes Then

                ' Confirmed: the command is flagged canceled and the close goes ahead.
                If command IsNot Nothing Then command.Canceled = True
                e.Cancel = False

            Else

                ' Declined: the close is blocked and the command keeps running.
                e.Cancel = True

            End If

        End If

    End Sub

    Private Sub frmCloneProgress_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' Without Init the grid is hidden and boInit stays False, so the timer is never enabled
        ' and Execute never runs.
        If boInit Then

            ' The grid is bound to the command's progress table only if the PROGRESS.CLONE layout
            ' loads.
            If grdProgresso.LoadLayout("PROGRESS.CLONE") Then

                grdProgresso.SetDataSource(command.Progress, command.Progress.ProgressTable.TableName)

                grdProgresso.OwnerDraw = True
                Dim r As New BrightIdeasSoftware.RowFormatterDelegate(AddressOf proRowFormatter)
                grdProgresso.RowFormatter = r

                grdProgresso.GridLines = False

            End If

        Else

            ' Ho passato come datasource un DataSet vuoto, e come DataObject di processi nulla:
            ' non ho quindi nessuna informazione da caricare nella griglia
            grdProgresso.Visible = False

        End If

        ' Lets the form paint before the timer is enabled.
        System.Windows.Forms.Application.DoEvents()

        ' Cominciamo....
        timStart.Enabled = boInit

    End Sub

    Private Sub timStart_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timStart.Tick

        ' Disabled first so Execute starts only once. Deferring the start to the tick lets the
        ' form appear before the delete begins.
        timStart.Enabled = False

        ' ####################################################################################################################################
        ' ### La form è stata caricata, iniziamo ad eseguire le operazioni di eliminazione.
        ' ####################################################################################################################################
        doOggetto.Execute(dsDataSource, command)

    End Sub

    ''' <summary>
    ''' Paints every row with the grid's own background colour.
    ''' </summary>
    Protected Sub proRowFormatter(olvItem As BrightIdeasSoftware.OLVListItem)

        olvItem.BackColor = grdProgresso.BackColor

    End Sub

    ''' <summary>
    ''' Uses the same setting as the progress handler to choose between a direct write and a
    ''' ThreadSafeCalls property set.
    ''' </summary>
    Protected Sub proSafeSetLabel(ByRef lab As Label, sNewText As String)

        If My.Settings.UseThreadForDelete Then
            BaseApp.Current.ThreadSafeCalls.SetProperty(Me, lab, "Text", sNewText)
        Else
            lab.Text = sNewText
        End If

    End Sub

    ''' <summary>
    ''' Exposes panTitolo as the title area for IAppWinStyle.
    ''' </summary>
    Public ReadOnly Property TitleControls As System.Windows.Forms.Control() Implements Jallavik.Framework.App.IAppWinStyle.TitleControls
        Get
            Return {panTitolo}
        End Get
    End Property

End Class
