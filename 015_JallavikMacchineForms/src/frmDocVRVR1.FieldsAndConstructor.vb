' Backs a document form that edits a grid of fields, where each cell is identified by a GUID and
' carries a state code. Grid events pass the cell's GUID and its new value or state to
' priEditCampo or priEditCampoStato, and if that call fails, the queued events of
' BaseApp.Current.EventMan are displayed. For rich-text cells, the form attaches picture and model
' insertion commands to the editor when it opens. The form also asks the user for credentials when
' the storage profile needs them. The constructor builds the designer controls and tools first,
' then adds runtime-only components and commands.
Imports Jallavik.Framework
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Collections
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Grids
Imports Jallavik.Framework.UI.Buttons
Imports Jallavik.Framework.UI.SplitContainerExtender
Imports Jallavik.Framework.UI.Tabs
Imports Jallavik.Framework.UI.HtmlRenderer.WinForms
Imports Jallavik.Framework.UI.RTF
Imports Jallavik.Framework.App
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.DataObjects.Library.Collections
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.Macchine.Core.WinManager.Menu
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Core.Files.Sharing
Imports Jallavik.Macchine.Core.Files.Storage
Imports Jallavik.Macchine.Core.DataObjectCommands
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms.UI.Trees
Imports Jallavik.Macchine.Forms.UI.Controls
Imports Jallavik.Macchine.Forms.UI.Selectors
Imports Jallavik.Macchine.Forms.UI.Grids
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports Jallavik.Macchine.Core.Export.RTF

Partial Public Class frmDocVRVR1
    Inherits frmDocVR
    Implements Jallavik.Framework.UI.Menu.ISupportsEditExtended
    Implements Jallavik.Macchine.Core.WinManager.Interfaces.IWinManagerReferenceWindow
    Implements Jallavik.Macchine.Core.WinManager.Interfaces.IWinManagerReferenceSelection(Of Jallavik.Macchine.Datasets.cemfuDataSet.docFTVRSchedaARRow)

    ' frmToolWindowNodoDocVREditor interface

    ' locali all'istanza


    ' gestione struttura



    ' stats LEFT
    ' stats RIGHT

    Private boEnableControls As Boolean = True

    ' Allegati
    ' locazione nel temporaneo per documenti e allegati
    Private sLocalizzazioneDocumento As String = String.Empty
    Private sTipo As String = String.Empty
    Private gGUIDP_Macchina As Guid = Guid.Empty
    Private gGUIDP_Progetto As Guid = Guid.Empty
    Private gGUIDP_Azienda As Guid = Guid.Empty
    Private sSyncMode As String = String.Empty
    Private iPictureMaxSizeByte As Integer = Integer.MinValue
    Private iPictureMaxCount As Integer = Integer.MinValue
    Private iRepositionEditingControlOnValueChange As Integer = Integer.MinValue

    ' Statistiche...
    Private iSchedeNonEsaminate As Integer = 0
    Private iSchedeNonApplicabili As Integer = 0
    Private iSchedeApplicabili As Integer = 0
    Private iSchedeConformi As Integer = 0
    Private iSchedeNonConformi As Integer = 0
    Private iSchedeSelezionate As Integer = 0

    ' Generatore di RTF

    ' Gestione BLOB

    ' Background fill data object

#Region " Specific Grids Event Hook "

    ''' <summary>
    ''' Runs each time a cell editor is shown. The reposition setting is copied every time, but each
    ''' command delegate and its menu visibility flag are set only while that delegate is still
    ''' Nothing, so an editor that already has a delegate keeps it.
    ''' </summary>
    Private Sub grdAR_eEditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs)
        ' Gestione Picture, ImageEditor, MacroEditor extra properties
        If TypeOf e.Control Is rtfEditor Then
            ' imposto la posizione del RichEditControl
            ' a seconda che ReposizionaDopoCambiamento
            ' sia True oppure False
            CType(e.Control, rtfEditor).RepositionEditingControlOnValueChange = Me.RepositionEditingControlOnValueChange
            ' inserimento be richiamato dal menu contestuale
            If CType(e.Control, rtfEditor).CommandDelegate("InsertPictureInSelection") Is Nothing Then
                CType(e.Control, rtfEditor).CommandDelegate("InsertPictureInSelection") = AddressOf command_InsertPictureInSelection
                CType(e.Control, rtfEditor).VisibleInsertPictures = True
            End If
            If CType(e.Control, rtfEditor).CommandDelegate("InsertModelInSelection") Is Nothing Then
                CType(e.Control, rtfEditor).CommandDelegate("InsertModelInSelection") = AddressOf command_InsertModelInSelection
                CType(e.Control, rtfEditor).VisibleInsertModels = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The sender is cast to DataGridViewGeneralCell, not to the grid, so these handlers expect the
    ''' cell itself to raise the event. If the edit fails, queued messages are shown and the cell
    ''' value is not touched here.
    ''' </summary>
    Private Sub grdAR_eCellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Dim thiscell As DataGridViewGeneralCell
        thiscell = CType(sender, DataGridViewGeneralCell)
        If Not priEditCampo(thiscell.GUID, thiscell.Value) Then
            BaseApp.Current.EventMan.Display()
        End If
    End Sub

    ''' <summary>
    ''' Flips the middle letter of the four-letter state code between O and W and keeps the last
    ''' letter, so "ROX" becomes "RWX" and "RWR" becomes "ROR". Any other code is passed on
    ''' unchanged. When controls are disabled, the handler returns before touching e.Value or
    ''' e.Cancel.
    ''' </summary>
    Private Sub grdAR_eChangingCellStateReadWrite(ByVal sender As Object, ByVal e As Framework.CancelEventArgs(Of String))
        If Not EnableControls Then Exit Sub
        Dim thiscell As DataGridViewGeneralCell
        thiscell = CType(sender, DataGridViewGeneralCell)
        Select Case e.Value
            Case "ROR"
                e.Value = "RWR"
            Case "ROX"
                e.Value = "RWX"
            Case "RWR"
                e.Value = "ROR"
            Case "RWX"
                e.Value = "ROX"
        End Select
        ' e.Value already holds the toggled code, even when the change is rejected. Only e.Cancel
        ' tells the caller whether it was accepted.
        e.Cancel = Not priEditCampoStato(thiscell.GUID, e.Value)
        If e.Cancel Then
            BaseApp.Current.EventMan.Display()
        End If
    End Sub

    ''' <summary>
    ''' Flips the last letter between R and X and keeps the middle letter, so "RWR" becomes "RWX"
    ''' and "ROX" becomes "ROR". It uses the same enable check and cancellation path as the
    ''' read/write toggle.
    ''' </summary>
    Private Sub grdAR_eChangingCellStateScope(ByVal sender As Object, ByVal e As Jallavik.Framework.CancelEventArgs(Of String))
        If Not EnableControls Then Exit Sub
        Dim thiscell As DataGridViewGeneralCell
        thiscell = CType(sender, DataGridViewGeneralCell)
        Select Case e.Value
            Case "ROR"
                e.Value = "ROX"
            Case "ROX"
                e.Value = "ROR"
            Case "RWR"
                e.Value = "RWX"
            Case "RWX"
                e.Value = "RWR"
        End Select
        e.Cancel = Not priEditCampoStato(thiscell.GUID, e.Value)
        If e.Cancel Then
            BaseApp.Current.EventMan.Display()
        End If
    End Sub
#End Region
#Region " Generic Form Event Hook "
    ''' <summary>
    ''' The password field is cleared before the dialog opens, so the user must type it in. The user
    ''' name is copied back only when the event allows it to be edited. e.Cancel is set on both
    ''' paths, and the dialog is disposed after either.
    ''' </summary>
    Protected Overrides Sub FSProfile_CredentialsRequired(ByVal sender As Object, ByVal e As CredentialsRequiredEventArgs)
        Dim frmCreds As New Jallavik.Framework.UI.frmGenericCredentials
        frmCreds.UserName = e.UserName
        frmCreds.UserNameReadOnly = e.UserNameReadOnly
        ' enforce password change always
        frmCreds.Password = String.Empty
        If frmCreds.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            If Not e.UserNameReadOnly Then
                e.UserName = frmCreds.UserName
            End If
            e.Password = frmCreds.Password
            e.Cancel = False
        Else
            e.Cancel = True
        End If
        frmCreds.Dispose()
    End Sub
#End Region

#Region "Costruttore"
    ''' <summary>
    ''' Costruttore not in design mode 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Index 0 is the front of the WinForms z-order. For docked controls, WinForms lays out the
        ' highest index first, so with this order barMenu, then barMain, then panMain take their
        ' space.
        Controls.SetChildIndex(Me.panMain, 0)
        Controls.SetChildIndex(Me.barMain, 1)
        Controls.SetChildIndex(Me.barMenu, 2)

        ' inizializzo L'interfaccia base
        priInitializeTools()

        ' check We are not in DesignMode
        If Not BaseApp.DesignMode Then
            ' The font fix, the extra components and the command setup run only outside design
            ' mode, while priInitializeTools above also runs in the designer.
            BaseApp.FixDefaultFont(Me.Controls)
            InitializeMoreComponent()
            priInitializeCommands()
        End If
    End Sub
#End Region
End Class
