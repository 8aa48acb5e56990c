' A dockable tool window for picking an ONU row from a grid and passing it to a master form. A
' form manager attaches it to a master with AddHandlerToNewMasterForm, which stores the
' parameters, sets the title, builds the toolbar and watches the master's FormClosed. Grid
' selection loads the row into SelectedONU, which turns the add button on or off. Toolbar commands
' arrive through ExecuteUICommand: the add command sends the selected row to the master's
' OnExecuteUICommand, and other commands have their values saved in Parameters.Parameters. The
' window hides when the master is deactivated and shows again when it is reactivated; a user close
' only hides it, while closing the master really closes it.
Imports System.ComponentModel
Imports Jallavik.Framework
Imports Jallavik.Framework.ADR.GUID
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.FormManager.Interfaces
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Menu.Events
Imports Jallavik.ADR.Datasets

Namespace Tools
<CALVIVANWindow("ONUDocRelazioneIncidenteRiga.tool", False)>
<CALVIVANWindow("ONUDocRelazioneOnuPerClasse.tool", False)>
<CALVIVANWindow("ONUDocEsenzione.tool", False)>
Public Class frmToolONUSelector
    Inherits DockContent
    Implements ISupportContextMenuClickAndOpening
    Implements IFormManagerToolSupport(Of OpenToolsFormEventArgs)
    Implements IFormManagerSupport(Of OpenToolsFormEventArgs)

    ''' <summary>
    ''' Created on first use by DataSource and kept for the window's lifetime, so the ONU table
    ''' collects every row that proGetOnuRow has fetched.
    ''' </summary>
    Private dsDataSource As adrdataDataSet = Nothing
    ''' <summary>
    ''' Backing field for SelectedONU; it is Nothing whenever the grid has no valid selection or the
    ''' lookup failed.
    ''' </summary>
    Private rowSelectedONU As adrdataDataSet.ONURow = Nothing
    ''' <summary>
    ''' Backing field for Parameters; RemoveHandlerFromReferenceForm resets it to Nothing when the
    ''' master is detached.
    ''' </summary>
    Private cParameters As OpenToolsFormEventArgs = Nothing
    Private frmCurrentMaster As Form = Nothing

#Region " IRESUICommandsClient "

    ''' <summary>
    ''' Handlers are kept in the component's EventHandlerList under a string key and merged with
    ''' Delegate.Combine, so several subscribers share one multicast delegate; OnExecuteUICommand
    ''' raises the event.
    ''' </summary>
    Public Custom Event ExecuteUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) Implements ISupportContextMenuClick.ExecuteUICommand
        AddHandler(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            Dim handler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If handler Is Nothing Then
                Events.AddHandler("ExecuteUICommand", value)
            Else
                Events("ExecuteUICommand") = CType([Delegate].Combine(handler, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            End If
        End AddHandler
        RemoveHandler(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            Dim handler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If handler Is Nothing Then
                Events.RemoveHandler("ExecuteUICommand", value)
            Else
                Events("ExecuteUICommand") = CType([Delegate].Remove(handler, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(sender As Object, e As ExecuteUICommandCancelEventArgs)
            Dim handler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Same storage pattern as ExecuteUICommand, under its own key; inside this class the only
    ''' subscriber is an empty handler attached by InitializeCommands.
    ''' </summary>
    Public Custom Event DropDownOpeningUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) Implements ISupportContextMenuClickAndOpening.DropDownOpeningUICommand
        AddHandler(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            Dim handler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Events("DropDownOpeningUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If handler Is Nothing Then
                Events.AddHandler("DropDownOpeningUICommand", value)
            Else
                Events("DropDownOpeningUICommand") = CType([Delegate].Combine(handler, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            End If
        End AddHandler
        RemoveHandler(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            Dim handler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Events("DropDownOpeningUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If handler Is Nothing Then
                Events.RemoveHandler("DropDownOpeningUICommand", value)
            Else
                Events("DropDownOpeningUICommand") = CType([Delegate].Remove(handler, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(sender As Object, e As ExecuteUICommandCancelEventArgs)
            Dim handler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Events("DropDownOpeningUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Returns True only if at least one handler is attached and no handler set Cancel. With no
    ''' subscribers it returns False without creating the args, so the caller sees the command as
    ''' unhandled.
    ''' </summary>
    Protected Function OnExecuteUICommand(sender As Object, sName As String,
                                          objValue As Object) As Boolean Implements ISupportContextMenuClick.OnExecuteUICommand
        Dim blnManaged As Boolean = False
        If Not Events("ExecuteUICommand") Is Nothing Then
            Dim myArg As New ExecuteUICommandCancelEventArgs(sName, objValue)
            RaiseEvent ExecuteUICommand(sender, myArg)
            blnManaged = Not CType(myArg, CancelEventArgs).Cancel
        End If
        Return blnManaged
    End Function

    ''' <summary>
    ''' Same result rules as OnExecuteUICommand, applied to the drop-down opening event.
    ''' </summary>
    Protected Function OnDropDownOpeningUICommand(sender As Object, sName As String,
                                                  objValue As Object) As Boolean Implements ISupportContextMenuClickAndOpening.OnDropDownOpeningUICommand
        Dim blnManaged As Boolean = False
        If Not Events("DropDownOpeningUICommand") Is Nothing Then
            Dim myArg As New ExecuteUICommandCancelEventArgs(sName, objValue)
            RaiseEvent DropDownOpeningUICommand(sender, myArg)
            blnManaged = Not CType(myArg, CancelEventArgs).Cancel
        End If
        Return blnManaged
    End Function

#End Region

    <Browsable(False),
     EditorBrowsable(EditorBrowsableState.Never),
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable ReadOnly Property BarLayout() As String
        Get
            ' Builds the toolbar layout key from the parameters' Object text, so an Object of
            ' "Abc" gives "ABC.BAR"; with no parameters the fixed "ONUSELECTOR.BAR" is used.
            Return If(Not Parameters Is Nothing,
                      String.Concat(Parameters.Object.ToUpperInvariant, ".BAR"),
                      "ONUSELECTOR.BAR")
        End Get
    End Property

    ''' <summary>
    ''' These are looked up by name after the toolbar is built. Each stays Nothing if the layout has
    ''' no item with that name, which is why every use checks for Nothing first.
    ''' </summary>
    Private tbrAddONU As ToolStripButton = Nothing
    Private labQTA As ToolStripLabel = Nothing
    Private txtQTA As ToolStripTextBox = Nothing
    Private labUM As ToolStripLabel = Nothing

    ''' <summary>
    ''' Matches toolbar items by Name. The quantity text box must be named "QTA", not "txtQTA". The
    ''' add button starts disabled and right-aligned until SelectedONU is set, and the quantity
    ''' items are kept out of the overflow menu.
    ''' </summary>
    Private Sub priAssignControls(ByVal cItems As IEnumerable)

        For Each item As Object In cItems
            If (TypeOf item Is ToolStripItem) Then
                Dim toolstripItem As ToolStripItem = CType(item, ToolStripItem)

                Select Case toolstripItem.Name
                    Case "tbrAddONU"
                        tbrAddONU = CType(toolstripItem, ToolStripButton)
                        tbrAddONU.Enabled = False
                        tbrAddONU.Alignment = ToolStripItemAlignment.Right
                    Case "labQTA"
                        labQTA = CType(toolstripItem, ToolStripLabel)
                        labQTA.Overflow = ToolStripItemOverflow.Never
                    Case "QTA"
                        txtQTA = CType(toolstripItem, ToolStripTextBox)
                        txtQTA.Overflow = ToolStripItemOverflow.Never
                    Case "labUM"
                        labUM = CType(toolstripItem, ToolStripLabel)
                        labUM.Overflow = ToolStripItemOverflow.Never
                End Select
            End If
        Next

    End Sub

    ''' <summary>
    ''' Never sets Cancel, so while it is attached OnDropDownOpeningUICommand returns True for every
    ''' drop-down opening.
    ''' </summary>
    Private Sub frmToolONUSelector_DropDownOpeningUICommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs)
    End Sub

    ''' <summary>
    ''' Acts only on commands that are not yet managed, and only while the parameters reference a
    ''' master form.
    ''' </summary>
    Private Sub frmToolONUSelector_ExecuteUICommand(sender As Object, e As ExecuteUICommandCancelEventArgs)

        If e.Managed = False Then
            If Not Parameters Is Nothing AndAlso
               Not Parameters.Master Is Nothing Then

                ' The add command sends the current ONU row (possibly Nothing) to the master and
                ' uses the master's answer as Managed. It returns early, so this value is not
                ' saved in Parameters.Parameters.
                If e.Name = "tbrAddONU" Then
                    'Inserimento della materia ONU 
                    e.Managed = Parameters.Master.OnExecuteUICommand(Me, e.Name, SelectedONU)
                    Return

                ElseIf e.Name = "StatoFisico" Then
                    Dim sImageLibraryKey As String = String.Empty
                    Dim sUMTooltip As String = String.Empty
                    ' A physical-state choice arrives as a DataRowView; its ImageLibraryKey column
                    ' becomes the unit label text and its ToolTipText column becomes the unit
                    ' hint. Any other value leaves both empty.
                    If Not e.Value Is Nothing AndAlso TypeOf e.Value Is DataRowView Then
                        Dim row As DataRow = CType(e.Value, DataRowView).Row
                        sImageLibraryKey = row.Item("ImageLibraryKey").ToString
                        sUMTooltip = row.Item("ToolTipText").ToString
                    End If
                    ' With a tooltip such as "kg", the hint reads "... calcolo esenzione (kg)";
                    ' with no tooltip it is the plain sentence.
                    Dim sMessage As String = If(String.IsNullOrEmpty(sUMTooltip),
                        BaseApp.GetString("Specifica la quantità di materia da inserire nel calcolo esenzione"),
                        BaseApp.GetStringFormat("Specifica la quantità di materia da inserire nel calcolo esenzione ({0})", sUMTooltip))

                    If Not labUM Is Nothing Then
                        labUM.Text = sImageLibraryKey
                        labUM.ToolTipText = sUMTooltip
                    End If
                    If Not labQTA Is Nothing Then
                        labQTA.ToolTipText = sMessage
                    End If
                    If Not txtQTA Is Nothing Then
                        txtQTA.ToolTipText = sMessage
                    End If
                End If

                ' Saves every command value except the add command under its command name, for
                ' example the StatoFisico DataRowView under "StatoFisico", so the master can read
                ' the chosen options.
                Parameters.Parameters(e.Name) = e.Value
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs once after the window closes and detaches all three command handlers, including itself;
    ''' a newly built delegate removes the earlier one because delegates compare equal by target and
    ''' method.
    ''' </summary>
    Private Sub frmToolONUSelector_FormClosed_Commands(sender As Object, e As System.Windows.Forms.FormClosedEventArgs)
        RemoveHandler DropDownOpeningUICommand, New ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs)(AddressOf frmToolONUSelector_DropDownOpeningUICommand)
        RemoveHandler ExecuteUICommand, New ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs)(AddressOf frmToolONUSelector_ExecuteUICommand)
        RemoveHandler FormClosed, New FormClosedEventHandler(AddressOf frmToolONUSelector_FormClosed_Commands)
    End Sub

    ''' <summary>
    ''' Rebuilds the toolbar from BarLayout and wires up the command events; it is called each time
    ''' a new master is attached.
    ''' </summary>
    Private Sub InitializeCommands()

        If Not String.IsNullOrEmpty(BarLayout) Then

            Try
                ' Removing before adding means repeated calls, one per new master, leave exactly
                ' one subscription of each handler instead of stacking copies.
                RemoveHandler DropDownOpeningUICommand, New ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs)(AddressOf frmToolONUSelector_DropDownOpeningUICommand)
                RemoveHandler ExecuteUICommand, New ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs)(AddressOf frmToolONUSelector_ExecuteUICommand)
                RemoveHandler FormClosed, New FormClosedEventHandler(AddressOf frmToolONUSelector_FormClosed_Commands)
                AddHandler DropDownOpeningUICommand, New ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs)(AddressOf frmToolONUSelector_DropDownOpeningUICommand)
                AddHandler ExecuteUICommand, New ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs)(AddressOf frmToolONUSelector_ExecuteUICommand)
                AddHandler FormClosed, New FormClosedEventHandler(AddressOf frmToolONUSelector_FormClosed_Commands)

                'Aggiunge il menu contestuale
                Dim items() As ToolStripItem =
                    clContextMenuManager.CreateItems(BarLayout,
                                                     Nothing,
                                                     Me)
                ' Old items are dropped before the new ones are added, so items from an earlier
                ' layout never stay on the bar.
                If barTool.Items.Count > 0 Then barTool.Items.Clear()
                If Not items Is Nothing AndAlso items.Length > 0 Then
                    barTool.Items.AddRange(items)
                    ' Item references are taken from the newly added items only, so the fields
                    ' point at the current bar.
                    priAssignControls(items)
                End If

            Catch ex As Exception

                ' On failure the handlers are detached again and the error is only logged; the
                ' toolbar may be left empty because it was cleared before the failing step.
                RemoveHandler DropDownOpeningUICommand, New ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs)(AddressOf frmToolONUSelector_DropDownOpeningUICommand)
                RemoveHandler ExecuteUICommand, New ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs)(AddressOf frmToolONUSelector_ExecuteUICommand)
                RemoveHandler FormClosed, New FormClosedEventHandler(AddressOf frmToolONUSelector_FormClosed_Commands)

                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

        End If

    End Sub

#Region " IFormManagerToolSupport "

    Public Overridable Property Parameters As OpenToolsFormEventArgs Implements IFormManagerToolSupport(Of OpenToolsFormEventArgs).Parameters, IFormManagerSupport(Of OpenToolsFormEventArgs).Parameters
        Get
            Return cParameters
        End Get
        Set(value As OpenToolsFormEventArgs)
            cParameters = value
        End Set
    End Property

    ''' <summary>
    ''' Uses the parameters' Description for both the window caption and the dock tab, and falls
    ''' back to a translated default text when it is missing or empty.
    ''' </summary>
    Protected Overridable Sub proUpdateTitle()
        If Not BaseApp.DesignMode Then
            Dim sDesc As String = If(Parameters Is Nothing, String.Empty, Parameters.Description)
            If String.IsNullOrEmpty(sDesc) Then
                sDesc = BaseApp.GetString("Selezione della materia ONU")

            End If
            Text = sDesc
            TabText = sDesc
        End If
    End Sub

    ''' <summary>
    ''' Returns the ONU row with the given ID. It looks in the cached table first and queries the
    ''' database only on a miss. IDs of zero or below, rows that are not found, and errors all give
    ''' Nothing; errors are logged.
    ''' </summary>
    Protected Overridable Function proGetOnuRow(iIDONU As Integer) As adrdataDataSet.ONURow
        Dim row As adrdataDataSet.ONURow = Nothing

        Try
            If iIDONU > 0 Then
                row = DataSource.ONU.FindByID(iIDONU)

                If row Is Nothing Then
                    Using da As New adrdataDataSetTableAdapters.ONUTableAdapter()
                        ' Turning off ClearBeforeFill keeps rows cached earlier when a new ID is
                        ' loaded, so the later FindByID calls still hit them.
                        da.ClearBeforeFill = False
                        da.FillByID(DataSource.ONU, iIDONU)
                    End Using

                    row = DataSource.ONU.FindByID(iIDONU)

                End If
            End If
        Catch ex As Exception
            row = Nothing
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return row
    End Function

    ''' <summary>
    ''' Replaces the parameters only when a different reference is passed, refreshes the title, then
    ''' shows and focuses the window. An exception gives False without logging, and Activate runs
    ''' again in Finally in every case.
    ''' </summary>
    Public Overridable Function ActivateWithParameters(args As OpenToolsFormEventArgs) As Boolean Implements IFormManagerSupport(Of OpenToolsFormEventArgs).ActivateWithParameters

        Dim bln As Boolean = False

        Try
            If Not args Is Parameters Then
                Parameters = args
            End If

            proUpdateTitle()

            If me.Visible = False Then Show()
            Activate()
            Me.Select()

            bln = True

        Catch ex As Exception
            bln = False
        Finally
            'In ogni caso, forzatura attivazione
            Activate()
        End Try

        Return bln

    End Function

    Public Overridable Property CurrentMaster As Form
        Get
            Return frmCurrentMaster
        End Get
        Protected Set(value As Form)
            frmCurrentMaster = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing as the new master detaches the current one and clears the parameters. Otherwise the
    ''' old master is detached first, and the window is then set up for the new one. CurrentMaster
    ''' and the parameters are stored in Finally only on success. Activated and Deactivate are not
    ''' subscribed here; the VisibleChanged and Deactivate handlers add them later.
    ''' </summary>
    Public Overridable Function AddHandlerToNewMasterForm(ByVal frmNewCurrentMaster As Form, ByVal args As OpenToolsFormEventArgs) As Boolean Implements IFormManagerToolSupport(Of OpenToolsFormEventArgs).AddHandlerToNewMasterForm
        Dim bln As Boolean = False
        Try

            If frmNewCurrentMaster Is Nothing Then

                bln = RemoveHandlerFromReferenceForm()
                Parameters = Nothing

            Else

                'Se esiste già un master, lo rimuove
                If Not CurrentMaster Is Nothing Then RemoveHandlerFromReferenceForm()

                ' Checked again after the removal: if detaching the old master failed,
                ' CurrentMaster is still set, nothing is set up and the result stays False.
                If CurrentMaster Is Nothing Then
                    Parameters = args
                    proUpdateTitle()
                    InitializeCommands()

                    'Imposta il nuovo master
                    AddHandler frmNewCurrentMaster.FormClosed, New FormClosedEventHandler(AddressOf CurrentMaster_FormClosed)

                    bln = True
                End If

            End If

        Catch ex As Exception
            bln = False
            ' Errors here go through EventMan.Generate, not the logger used elsewhere in the
            ' class.
            BaseApp.Current.EventMan.Generate(ex)
        Finally
            If bln = True Then
                CurrentMaster = frmNewCurrentMaster
                Parameters = args
            End If
        End Try

        Return bln

    End Function

    ''' <summary>
    ''' Detaches all three master event handlers and, on success, clears CurrentMaster and the
    ''' parameters. It returns False when there is no master or when an error occurs, and in both
    ''' cases the state is left unchanged.
    ''' </summary>
    Public Overridable Function RemoveHandlerFromReferenceForm() As Boolean Implements IFormManagerToolSupport(Of OpenToolsFormEventArgs).RemoveHandlerFromReferenceForm
        Dim bln As Boolean = False

        Try
            'cerca se è già presente un form attivato
            If Not CurrentMaster Is Nothing Then

                RemoveHandler CurrentMaster.Activated, New EventHandler(AddressOf CurrentMaster_Activated)
                RemoveHandler CurrentMaster.Deactivate, New EventHandler(AddressOf CurrentMaster_Deactivate)
                RemoveHandler CurrentMaster.FormClosed, New FormClosedEventHandler(AddressOf CurrentMaster_FormClosed)
                bln = True
            End If

        Catch ex As Exception
            bln = False
            BaseApp.Current.EventMan.Generate(ex)
        Finally
            If bln = True Then
                CurrentMaster = Nothing
                Parameters = Nothing
            End If
        End Try

        Return bln

    End Function

    ''' <summary>
    ''' When the master loses focus the tool is hidden and its dock state is set to Hidden; an
    ''' Activated handler is armed so the tool comes back with the master.
    ''' </summary>
    Private Sub CurrentMaster_Deactivate(sender As Object, e As EventArgs)
        Try
            Hide()
            DockState = DockState.Hidden
            AddHandler CurrentMaster.Activated, New EventHandler(AddressOf CurrentMaster_Activated)
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A one-shot handler: it removes itself first, so the window is shown again only once per
    ''' deactivation.
    ''' </summary>
    Private Sub CurrentMaster_Activated(sender As Object, e As EventArgs)
        Try
            RemoveHandler CurrentMaster.Activated, New EventHandler(AddressOf CurrentMaster_Activated)
            If Not Visible Then
                Show()
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Swaps the user-close handler for the plain closing handler so this Close is not cancelled
    ''' into a hide; the plain handler then detaches the window from the master.
    ''' </summary>
    Private Sub CurrentMaster_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs)
        Try
            RemoveHandler FormClosing, New FormClosingEventHandler(AddressOf frmToolONUSelector_FormClosing_UserClosing)
            AddHandler FormClosing, New FormClosingEventHandler(AddressOf frmToolONUSelector_FormClosing)
            Close()
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A user close is cancelled and turned into a hide. The activation handlers are dropped so the
    ''' master no longer brings the window back, but FormClosed stays attached so closing the master
    ''' still closes the window. Any other close reason detaches fully.
    ''' </summary>
    Private Sub frmToolONUSelector_FormClosing_UserClosing(sender As Object, e As FormClosingEventArgs)

        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()

            If Not CurrentMaster Is Nothing Then
                RemoveHandler CurrentMaster.Activated, New EventHandler(AddressOf CurrentMaster_Activated)
                RemoveHandler CurrentMaster.Deactivate, New EventHandler(AddressOf CurrentMaster_Deactivate)
            End If
        Else
            frmToolONUSelector_FormClosing(sender, e)
        End If

    End Sub

    Private Sub frmToolONUSelector_FormClosing(sender As Object, e As FormClosingEventArgs)
        RemoveHandlerFromReferenceForm()
    End Sub

    ''' <summary>
    ''' Each time the window becomes visible with a master attached, Deactivate is removed and added
    ''' again, so exactly one subscription exists and the auto-hide cycle restarts.
    ''' </summary>
    Private Sub frmToolONUSelector_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Visible = True AndAlso Not CurrentMaster Is Nothing Then
            RemoveHandler CurrentMaster.Deactivate, New EventHandler(AddressOf CurrentMaster_Deactivate)
            AddHandler CurrentMaster.Deactivate, New EventHandler(AddressOf CurrentMaster_Deactivate)
        End If
    End Sub

#End Region

#Region " Toolstrip button commands implementation "

    ''' <summary>
    ''' Ignores objItem and simply brings the window forward again with its current parameters.
    ''' </summary>
    Public Function ShowItem(objItem As Object) As Boolean Implements IFormManagerToolSupport(Of OpenToolsFormEventArgs).ShowItem
        Return ActivateWithParameters(Parameters)
    End Function

#End Region

#Region " Dichiarazione degli elementi da aggiungere sulla form "

    ''' <summary>
    ''' The dataset is created on first access, so proGetOnuRow can use it without any earlier
    ''' setup.
    ''' </summary>
    <Browsable(False),
      EditorBrowsable(EditorBrowsableState.Never),
      DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable ReadOnly Property DataSource() As adrdataDataSet
        Get
            'Crea se necessario il DataSource
            If dsDataSource Is Nothing Then
                dsDataSource = New adrdataDataSet
            End If

            'Restituisce il DataSource
            Return dsDataSource
        End Get
    End Property

    ''' <summary>
    ''' HideOnClose is False so that closing goes through the FormClosing handlers. The user-close
    ''' handler is attached only when InitializeMoreComponent succeeds; if it fails, a user close
    ''' really closes the window.
    ''' </summary>
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        If Not BaseApp.DesignMode Then
            'Imposta il font di default sul contenitore principale e su tutti i controlli esso contenuti
            BaseApp.FixDefaultFont(Controls)
            HideOnClose = False

            'Inizializza gli ulteriori componenti e imposta le interfacce grafiche necessarie al funzionamento
            If InitializeMoreComponent() Then
                AddHandler Me.FormClosing, New FormClosingEventHandler(AddressOf frmToolONUSelector_FormClosing_UserClosing)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Builds the tab's context menu from the "MAIN.DOCK" layout and picks the window icon from the
    ''' severity of the last recorded error. It returns False and logs on any exception, and layout
    ''' always resumes in Finally.
    ''' </summary>
    Private Function InitializeMoreComponent() As Boolean
        Dim bln As Boolean = False

        'Sospende il layout
        SuspendLayout()
        Try
            'Crea il menu contestuale
            TabPageContextMenuStrip = clContextMenuManager.CreateStrip("MAIN.DOCK", Nothing, Me)

            'Imposta l'icona della form in base al messaggio di errore contenuto nel gestore errori della procedura
            Icon = clGlobalLogger.SeverityIcon(BaseApp.Current.EventMan.LastError.Severity)

            bln = True

        Catch ex As Exception
            bln = False
            BaseApp.Current.GlobalLogger.Append(ex)

        Finally
            'Riprende il layout
            ResumeLayout(False)
            PerformLayout()
        End Try

        Return bln
    End Function

#End Region

    Private Sub frmToolONUSelector_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

#Region " Eventi dalle barre degli strumenti "

    ''' <summary>
    ''' Clearing the grid selection clears SelectedONU, which also disables the add button.
    ''' </summary>
    Private Sub grdONU_eSelectionNone(sender As Object, e As EventArgs) Handles grdONU.eSelectionNone
        SelectedONU = Nothing
    End Sub

    ''' <summary>
    ''' A positive current ID loads its row, and any other ID clears the selection; if the lookup
    ''' fails, SelectedONU becomes Nothing as well.
    ''' </summary>
    Private Sub grdONU_eCurrentIDChanged(sender As Object, e As Framework.EventArgs(Of Integer)) Handles grdONU.eCurrentIDChanged
        If grdONU.CurrentID > 0 Then
            SelectedONU = proGetOnuRow(grdONU.CurrentID)
        Else
            SelectedONU = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Setting this enables the add button only when a row is present, so the add command is
    ''' offered only with a real ONU row.
    ''' </summary>
    <Browsable(False),
     EditorBrowsable(EditorBrowsableState.Never),
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
   Public Overridable Property SelectedONU() As adrdataDataSet.ONURow
        Get
            Return rowSelectedONU
        End Get
        Protected Set(value As adrdataDataSet.ONURow)
            rowSelectedONU = value

            If Not tbrAddONU Is Nothing Then
                tbrAddONU.Enabled = Not rowSelectedONU Is Nothing
            End If
        End Set
    End Property

#End Region


End Class
End Namespace
