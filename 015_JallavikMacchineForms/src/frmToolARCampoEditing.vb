' Hosts a dockable tool window that edits the field rows (docFTVRSchedaARCampo) of the record row
' currently selected in a master document window. AddHandlerToMasterContent attaches a master: it
' reads the factory, dataset and localisation from ExtraParameters, binds a filtered, sorted
' BindingSource to a toolbar combo box and subscribes to the master's selection, dock and close
' events. A new record from the master goes into SelectedAR, whose handler picks a field row, and
' that row goes into SelectedARCampo, whose handler shows an editing control chosen by the row's
' Tipo. Editing controls are created lazily and cached per Tipo. The combo box handler is detached
' while code moves the binding position, so those moves do not loop back through ShowItem. A user
' close only hides the window, while the master's closure detaches, closes and disposes it.
Imports System.ComponentModel
Imports Jallavik.Framework
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Framework.App
Imports System.Windows.Forms
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Datasets
Imports Jallavik.DataObjects.Library
Imports System.Data

''' <summary>
''' The class implements the selection interface twice, once per row type, so one window publishes
''' both its selected record row and its selected field row; the two SelectedRowChanged members
''' appear here as SelectedARChanged and SelectedARCampoChanged.
''' </summary>
<CALVIVANWindow("frmDocVRVR1.tool", False)> _
<CALVIVANWindow("frmDocVRVR2.tool", False)> _
Public Class frmToolARCampoEditing
    Inherits DockContent
    Implements IWinManagerToolWindow
    Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARRow)
    Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARCampoRow)

#Region " Events & Dispatchers "

#Region " IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARRow) - SelectedRowChanged Event"

    ''' <summary>
    ''' The delegate is kept in the component's Events list under the string key "SelectedARChanged"
    ''' rather than in a field. When the last handler is removed, Delegate.Remove returns Nothing,
    ''' so the key then holds Nothing and the raise path sees no subscribers.
    ''' </summary>
    Public Custom Event SelectedARChanged As EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARRow)) Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARRow).SelectedRowChanged
        AddHandler(ByVal value As EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARRow)))
            Dim handler As EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARRow)) = CType(Me.Events.Item("SelectedARChanged"), EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARRow)))
            ' The first subscriber creates the list entry; later subscribers are combined into the
            ' stored multicast delegate, so they run in subscription order.
            If handler Is Nothing Then
                Me.Events.AddHandler("SelectedARChanged", value)
            Else
                Me.Events.Item("SelectedARChanged") = CType([Delegate].Combine(handler, value), EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARRow)))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARRow)))
            Dim handler As EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARRow)) = CType(Me.Events.Item("SelectedARChanged"), EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARRow)))
            ' With no stored delegate there is nothing to remove, and the list call leaves the
            ' list unchanged.
            If handler Is Nothing Then
                Me.Events.RemoveHandler("SelectedARChanged", value)
            Else
                Me.Events.Item("SelectedARChanged") = CType([Delegate].Remove(handler, value), EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARRow)))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs(Of cemfuDataSet.docFTVRSchedaARRow))
            ' The delegate is read at raise time, so subscriptions changed by earlier handlers in
            ' the same chain are taken into account.
            Dim handler As EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARRow)) = CType(Me.Events.Item("SelectedARChanged"), EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARRow)))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
    ''' <summary>
    ''' The constructor subscribes this window's own handler first, so in normal use a raise reaches
    ''' frmToolARCampoEditing_SelectedARChanged before any external subscriber. If
    ''' InitializeMoreComponent failed, only external subscribers are reached.
    ''' </summary>
    Protected Friend Sub OnSelectedARChanged(ByVal row As cemfuDataSet.docFTVRSchedaARRow)
        If Not Me.Events.Item("SelectedARChanged") Is Nothing Then
            RaiseEvent SelectedARChanged(Me, New EventArgs(Of cemfuDataSet.docFTVRSchedaARRow)(row))
        End If
    End Sub

#End Region

#Region " IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARCampoRow) - SelectedRowChanged Event"

    ''' <summary>
    ''' Same storage scheme as SelectedARChanged, under the separate key "SelectedARCampoChanged",
    ''' so the two events never share delegates.
    ''' </summary>
    Public Custom Event SelectedARCampoChanged As EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)) Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARCampoRow).SelectedRowChanged
        AddHandler(ByVal value As EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)))
            Dim handler As EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)) = CType(Me.Events.Item("SelectedARCampoChanged"), EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)))
            If handler Is Nothing Then
                Me.Events.AddHandler("SelectedARCampoChanged", value)
            Else
                Me.Events.Item("SelectedARCampoChanged") = CType([Delegate].Combine(handler, value), EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)))
            Dim handler As EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)) = CType(Me.Events.Item("SelectedARCampoChanged"), EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)))
            If handler Is Nothing Then
                Me.Events.RemoveHandler("SelectedARCampoChanged", value)
            Else
                Me.Events.Item("SelectedARCampoChanged") = CType([Delegate].Remove(handler, value), EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow))
            Dim handler As EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)) = CType(Me.Events.Item("SelectedARCampoChanged"), EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
    ''' <summary>
    ''' The constructor subscribes frmToolARCampoEditing_SelectedARCampoChanged here, which is what
    ''' actually swaps the editing control when the field selection changes.
    ''' </summary>
    Protected Friend Sub OnSelectedARCampoChanged(ByVal row As cemfuDataSet.docFTVRSchedaARCampoRow)
        If Not Me.Events.Item("SelectedARCampoChanged") Is Nothing Then
            RaiseEvent SelectedARCampoChanged(Me, New EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)(row))
        End If
    End Sub

#End Region

#End Region ' Events & Dispatchers

#Region " Properties "

    ''' <summary>
    ''' Holds the Ordine of the last selected field row, or 0 when there is none or Ordine is null.
    ''' When the record changes, the field with the same Ordine in the new record is preselected.
    ''' For example, if field 3 of record A was open and record B has a field with Ordine 3, that
    ''' field opens; otherwise B's first field by Ordine opens.
    ''' </summary>
    Private iBeforeOrder As Integer = 0

#Region " Protected ComboBox "

    ''' <summary>
    ''' These three are created in code rather than by the designer. The combo and its host are
    ''' built in InitializeMoreComponent, and the BindingSource is built on the first successful
    ''' attach to a master.
    ''' </summary>
    Protected comFields As Jallavik.Framework.UI.ComboBoxes.ucComboBox
    Protected itmFieldsContainer As Jallavik.Framework.UI.Bars.ToolStripSpringableControlHost
    Protected bsFields As BindingSource

#End Region

#Region " Objects & DataSources "

    ''' <summary>
    ''' Filled from ExtraParameters("Factory") each time a master is attached.
    ''' </summary>
    Private cFactory As DataObjectFactory = Nothing
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Factory() As DataObjectFactory
        Get
            Return cFactory
        End Get
        Protected Set(ByVal value As DataObjectFactory)
            cFactory = value
        End Set
    End Property

    ''' <summary>
    ''' The setter moves the ColumnChanged subscription from the old dataset's docFTVRSchedaARCampo
    ''' table to the new one, so at most one table is watched. A dataset without that table gets no
    ''' subscription. The reference comparison keeps a repeated assignment of the same dataset from
    ''' subscribing twice.
    ''' </summary>
    Private dsDataSourceReference As DataSet = Nothing
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property DataSourceReference() As DataSet
        Get
            Return dsDataSourceReference
        End Get
        Protected Set(ByVal value As DataSet)
            If dsDataSourceReference IsNot value Then
                If (dsDataSourceReference IsNot Nothing) AndAlso (dsDataSourceReference.Tables.Contains("docFTVRSchedaARCampo")) Then
                    RemoveHandler dsDataSourceReference.Tables("docFTVRSchedaARCampo").ColumnChanged, AddressOf Me.SelectedARCampo_Column_Changed
                End If
                dsDataSourceReference = value
                If (dsDataSourceReference IsNot Nothing) AndAlso (dsDataSourceReference.Tables.Contains("docFTVRSchedaARCampo")) Then
                    AddHandler dsDataSourceReference.Tables("docFTVRSchedaARCampo").ColumnChanged, AddressOf Me.SelectedARCampo_Column_Changed
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Created empty on first read, then handed to each editing control through
    ''' ExtraParameters("DataSourceInternal") when that control is shown.
    ''' </summary>
    Private dsDataSourceInternal As cemfuDataSet = Nothing
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DataSourceInternal() As cemfuDataSet
        Get
            If dsDataSourceInternal Is Nothing Then
                dsDataSourceInternal = New cemfuDataSet
            End If
            Return dsDataSourceInternal
        End Get
    End Property

    ''' <summary>
    ''' The setter raises SelectedARChanged only when the reference actually changes.
    ''' AddHandlerToMasterContent writes rowSelectedAR directly, so attaching a master does not
    ''' start the selection chain.
    ''' </summary>
    Private rowSelectedAR As cemfuDataSet.docFTVRSchedaARRow = Nothing
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Private Property SelectedAR() As cemfuDataSet.docFTVRSchedaARRow Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARRow).SelectedRow
        Get
            Return rowSelectedAR
        End Get
        Set(ByVal value As cemfuDataSet.docFTVRSchedaARRow)
            If rowSelectedAR IsNot value Then
                rowSelectedAR = value
                Me.OnSelectedARChanged(rowSelectedAR)
            End If
        End Set
    End Property

    ''' <summary>
    ''' SelectedARChanged is raised only on a real change, but the caption is refreshed on every
    ''' assignment, so reassigning the same row still updates the title.
    ''' </summary>
    Private rowSelectedARCampo As cemfuDataSet.docFTVRSchedaARCampoRow = Nothing
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Private Property SelectedARCampo() As cemfuDataSet.docFTVRSchedaARCampoRow Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARCampoRow).SelectedRow
        Get
            Return rowSelectedARCampo
        End Get
        Set(ByVal value As cemfuDataSet.docFTVRSchedaARCampoRow)
            If rowSelectedARCampo IsNot value Then
                rowSelectedARCampo = value
                Me.OnSelectedARCampoChanged(rowSelectedARCampo)
            End If
            Me.proRefreshFormTitle()
        End Set
    End Property

    ''' <summary>
    ''' The getter falls back to BaseApp.Localisation in upper case, or "IT" when that is empty. The
    ''' setter upper-cases the value, and a Nothing value throws from ToUpperInvariant; during
    ''' attach that exception lands in the Catch and the attach fails.
    ''' </summary>
    Private sLocalizzazioneDocumento As String = String.Empty
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property LocalizzazioneDocumento() As String
        Get
            If String.IsNullOrEmpty(sLocalizzazioneDocumento) Then
                sLocalizzazioneDocumento = If(String.IsNullOrEmpty(BaseApp.Localisation), "IT", BaseApp.Localisation.ToUpperInvariant)
            End If
            Return sLocalizzazioneDocumento
        End Get
        Protected Set(ByVal value As String)
            If Not (sLocalizzazioneDocumento = value.ToUpperInvariant) Then
                sLocalizzazioneDocumento = value.ToUpperInvariant
            End If
        End Set
    End Property

    ''' <summary>
    ''' Maps an upper-cased Tipo code to the editing control type created for it. A field whose Tipo
    ''' is not a key here gets no editing control, and the editing area is left empty.
    ''' </summary>
    Private dicEditingControlTypes As New Dictionary(Of String, Type) From {{"CAR", GetType(UI.Controls.ucCampoCAREditingControl)},
                                                  {"REQ", GetType(UI.Controls.ucCampoREQEditingControl)},
                                                  {"STI", GetType(UI.Controls.ucCampoSTIEditingControl)},
                                                  {"EDI", GetType(UI.Controls.ucCampoEDIEditingControl)},
                                                  {"PER", GetType(UI.Controls.ucCampoPEREditingControl)}}
    ''' <summary>
    ''' Cache of editing controls by Tipo, so switching between fields of the same Tipo reuses one
    ''' instance.
    ''' </summary>
    Private dicEditingControls As Dictionary(Of String, IWinManagerToolWindowEditingControl)
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Default Public ReadOnly Property EditingControls(ByVal sTipoCampo As String) As IWinManagerToolWindowEditingControl
        Get
            Dim ctrlCurrentEditingControl As IWinManagerToolWindowEditingControl = Nothing

            If dicEditingControls Is Nothing Then
                ctrlCurrentEditingControl = Me.priActivateNewEditingControl(sTipoCampo)
                If ctrlCurrentEditingControl IsNot Nothing Then
                    dicEditingControls = New Dictionary(Of String, IWinManagerToolWindowEditingControl) From {{sTipoCampo, ctrlCurrentEditingControl}}
                End If
            Else
                If Not dicEditingControls.TryGetValue(sTipoCampo, ctrlCurrentEditingControl) Then
                    ctrlCurrentEditingControl = Me.priActivateNewEditingControl(sTipoCampo)
                    If ctrlCurrentEditingControl IsNot Nothing Then
                        dicEditingControls.Add(sTipoCampo, ctrlCurrentEditingControl)
                    End If
                End If
            End If

            Return ctrlCurrentEditingControl
        End Get
    End Property

    ''' <summary>
    ''' The control currently docked in the editing area. It is one of the cached instances, so it
    ''' must not be disposed when it is replaced.
    ''' </summary>
    Private ctrlCurrentEditingControl As Control
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property CurrentEditingControl() As Control
        Get
            Return ctrlCurrentEditingControl
        End Get
        Protected Set(ByVal Value As Control)
            ' The old control is undocked and taken off its parent but kept alive in the cache.
            ' The new one is added with Fill docking and brought to the front. Docking is laid out
            ' from the back of the z-order, so the front-most Fill control is laid out last and
            ' takes only the space left by the toolbar.
            If Not (ctrlCurrentEditingControl Is Value) Then
                If ctrlCurrentEditingControl IsNot Nothing Then
                    ctrlCurrentEditingControl.Dock = DockStyle.None
                    If ctrlCurrentEditingControl.Parent IsNot Nothing Then
                        ctrlCurrentEditingControl.Parent.Controls.Remove(ctrlCurrentEditingControl)
                    End If
                End If

                If Value IsNot Nothing Then
                    Me.Controls.Add(Value)
                    Value.Dock = DockStyle.Fill
                    Value.BringToFront()
                End If

                ctrlCurrentEditingControl = Value
            End If
        End Set
    End Property

#End Region

#End Region ' Properties

#Region " Methods "

    ''' <summary>
    ''' Builds the caption as "record CI - master document CI - [record Titolo]", using
    ''' "&lt;null&gt;" for any missing part. For example, CI "AR1", document "D7" and Titolo
    ''' "Rischio" give "AR1 - D7 - [Rischio]". With no record, the caption reads "Nessuna selezione
    ''' - D7" and the label and combo are hidden. Any exception falls back to a fixed localised
    ''' caption, and Finally writes the caption to both TabText and Text.
    ''' </summary>
    Protected Overridable Sub proRefreshFormTitle()
        Dim sFormTitle As String = String.Empty

        Try
            Dim sCiAR As String = String.Empty
            Dim sCiDoc As String = String.Empty
            Dim sTitolo As String = String.Empty

            If Me.SelectedAR IsNot Nothing Then
                sCiAR = If(Me.SelectedAR.IsCINull, "<null>", Me.SelectedAR.CI)
                ' The document CI is read only when the master is a frmDoc; any other master shows
                ' "<null>".
                sCiDoc = If(CurrentMasterContent IsNot Nothing AndAlso TypeOf CurrentMasterContent Is frmDoc, TryCast(CurrentMasterContent, frmDoc).CI, "<null>")
                sTitolo = If(Me.SelectedAR IsNot Nothing AndAlso (Not Me.SelectedAR.IsTitoloNull), Me.SelectedAR.Titolo, "<null>")
                sFormTitle = String.Format("{0} - {1} - [{2}]", sCiAR, sCiDoc, sTitolo)

                Me.labCI.Text = sCiAR & ":"
                Me.labCI.Visible = True
                Me.comFields.Visible = True
            Else
                sCiDoc = If(CurrentMasterContent IsNot Nothing AndAlso TypeOf CurrentMasterContent Is frmDoc, TryCast(CurrentMasterContent, frmDoc).CI, "<null>")
                sFormTitle = BaseApp.GetStringFormat("Nessuna selezione - {0}", sCiDoc)
                Me.labCI.Visible = False
                Me.comFields.Visible = False
            End If
        Catch ex As Exception
            sFormTitle = BaseApp.GetString("Modifica dati analisi del rischio")
        Finally
            MyBase.TabText = sFormTitle
            MyBase.Text = sFormTitle
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the control type for the Tipo and creates it with its parameterless constructor,
    ''' cast to the editing-control interface. An unknown Tipo returns Nothing without logging. A
    ''' constructor failure or a failed cast is logged and also returns Nothing.
    ''' </summary>
    Private Function priActivateNewEditingControl(ByVal sTipoCampo As String) As IWinManagerToolWindowEditingControl
        Dim ctrlCurrentEditingControl As IWinManagerToolWindowEditingControl = Nothing

        Try
            If (Me.dicEditingControlTypes IsNot Nothing) AndAlso (Me.dicEditingControlTypes.Count > 0) Then
                Dim ctrlEditingControl As Type = Nothing
                If Me.dicEditingControlTypes.TryGetValue(sTipoCampo, ctrlEditingControl) Then
                    ctrlCurrentEditingControl = CType(Activator.CreateInstance(ctrlEditingControl), IWinManagerToolWindowEditingControl)
                End If
            End If
        Catch ex As Exception
            ctrlCurrentEditingControl = Nothing
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return ctrlCurrentEditingControl
    End Function
#End Region ' Methods

#Region " Private Event Handling "

    ''' <summary>
    ''' Forwards the master's new record row into SelectedAR, which starts the record-then-field
    ''' selection chain.
    ''' </summary>
    Private Sub frmCurrentMasterContent_SelectedARChanged(ByVal sender As Object, ByVal e As EventArgs(Of cemfuDataSet.docFTVRSchedaARRow))
        Me.SelectedAR = e.Value
    End Sub

    ''' <summary>
    ''' The ActiveDocumentChanged subscription is always removed first and added back only when the
    ''' master is docked as a document. This keeps at most one subscription, and only while the
    ''' master is a document.
    ''' </summary>
    Private Sub frmCurrentMasterContent_DockStateChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If (Me.CurrentMasterContent IsNot Nothing) AndAlso (Me.CurrentMasterContent.DockPanel IsNot Nothing) Then
            RemoveHandler Me.CurrentMasterContent.DockPanel.ActiveDocumentChanged, AddressOf Me.frmCurrentMasterContent_DockPanel_ActiveDocumentChanged
            If Me.CurrentMasterContent.DockState = DockState.Document Then
                AddHandler Me.CurrentMasterContent.DockPanel.ActiveDocumentChanged, AddressOf Me.frmCurrentMasterContent_DockPanel_ActiveDocumentChanged
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the master in the dock panel. The window shows when the master becomes the active
    ''' document, and hides with DockState Hidden when another document becomes active. The sender
    ''' check ignores events from any panel other than the master's.
    ''' </summary>
    Private Sub frmCurrentMasterContent_DockPanel_ActiveDocumentChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If (Me.CurrentMasterContent IsNot Nothing) AndAlso (sender Is Me.CurrentMasterContent.DockPanel) Then
                If (Me.CurrentMasterContent.DockPanel.ActiveDocument Is Me.CurrentMasterContent) Then
                    If Not Me.Visible Then
                        Me.Show()
                    End If
                ElseIf Me.Visible Then
                    Me.Hide()
                    Me.DockState = DockState.Hidden
                End If
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The master has closed. The cancelling user-close handler is swapped for the plain one so
    ''' this Close is not turned into a hide, and the window is then closed and disposed.
    ''' </summary>
    Private Sub frmCurrentMasterContent_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Try
            RemoveHandler MyBase.FormClosing, AddressOf Me.frmToolARCampoEditing_FormClosing_UserClosing
            AddHandler MyBase.FormClosing, AddressOf Me.frmToolARCampoEditing_FormClosing
            MyBase.Close()
            MyBase.Dispose()
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Asks the master for its "Navigate" command delegate and calls it with a step of -1 for
    ''' Previous or +1 for Next, wrapped in EventArgs(Of Integer). The receiver gets it as plain
    ''' EventArgs and must cast it back. Nothing happens when the master lacks the interface or the
    ''' command.
    ''' </summary>
    Private Sub buNav_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buNavPrevious.Click, buNavNext.Click
        Dim winSchedeAR As IWinManagerReferenceWindow = Nothing
        If (Me.CurrentMasterContent IsNot Nothing) AndAlso (TypeOf CurrentMasterContent Is IWinManagerReferenceWindow) Then
            winSchedeAR = DirectCast(CurrentMasterContent, IWinManagerReferenceWindow)
        End If

        If winSchedeAR IsNot Nothing Then
            Dim value As EventHandler(Of System.EventArgs) = winSchedeAR.CommandDelegate("Navigate")
            If value IsNot Nothing Then
                Dim iStep As Integer = If(sender Is Me.buNavPrevious, -1, 1)
                value(Me, New EventArgs(Of Integer)(iStep))
            End If
        End If
    End Sub
    ''' <summary>
    ''' SelectedValue is the row GUID, because ValueMember is "GUID", so ShowItem resolves the row
    ''' by Guid. This handler is attached only after the first selection handler runs.
    ''' </summary>
    Private Sub comFields_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.ShowItem(comFields.SelectedValue)
    End Sub
    ''' <summary>
    ''' A user close is cancelled and becomes a hide. The dock listeners are dropped, but the
    ''' master's selection subscription stays, so the window keeps tracking the selected record and
    ''' can be shown again. Any other close reason performs the full detach.
    ''' </summary>
    Private Sub frmToolARCampoEditing_FormClosing_UserClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        If (e.CloseReason = CloseReason.UserClosing) Then
            e.Cancel = True
            MyBase.Hide()
            If (Me.CurrentMasterContent IsNot Nothing) Then
                RemoveHandler Me.CurrentMasterContent.DockStateChanged, AddressOf Me.frmCurrentMasterContent_DockStateChanged
                If (Me.CurrentMasterContent.DockPanel IsNot Nothing) Then
                    RemoveHandler Me.CurrentMasterContent.DockPanel.ActiveDocumentChanged, AddressOf Me.frmCurrentMasterContent_DockPanel_ActiveDocumentChanged
                End If
            End If
        Else
            Me.frmToolARCampoEditing_FormClosing(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Detaches from the master, which also clears ExtraParameters.
    ''' </summary>
    Private Sub frmToolARCampoEditing_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        Me.RemoveHandlerFromMasterContent()
    End Sub

    ''' <summary>
    ''' DockStateChanged is watched only while the window is visible. Removing the handler first
    ''' avoids a double subscription when Visible is set to True repeatedly.
    ''' </summary>
    Private Sub frmToolARCampoEditing_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If (Me.CurrentMasterContent IsNot Nothing) Then
            RemoveHandler Me.CurrentMasterContent.DockStateChanged, AddressOf Me.frmCurrentMasterContent_DockStateChanged
            If Me.Visible Then
                AddHandler Me.CurrentMasterContent.DockStateChanged, AddressOf Me.frmCurrentMasterContent_DockStateChanged
            End If
        End If
    End Sub

    ''' <summary>
    ''' The combo handler is detached so that moving the binding position here does not call
    ''' ShowItem. The local rowSelectedARCampo hides the field of the same name. Finally reattaches
    ''' the combo handler and assigns the chosen row, which raises SelectedARCampoChanged; when no
    ''' record is selected, or an error occurs, that row is Nothing.
    ''' </summary>
    Private Sub frmToolARCampoEditing_SelectedARChanged(ByVal sender As Object, ByVal e As EventArgs(Of cemfuDataSet.docFTVRSchedaARRow))
        Dim rowSelectedARCampo As cemfuDataSet.docFTVRSchedaARCampoRow = Nothing
        RemoveHandler comFields.SelectedValueChanged, AddressOf Me.comFields_SelectedValueChanged

        Try
            If (Me.rowSelectedAR Is Nothing) Then
                ' With no record, the filter shows only field rows that have no parent record, and
                ' no row is chosen.
                Me.bsFields.Filter = " GUIDP_AR IS NULL AND Titolo IS NOT NULL "
            Else
                Dim dsTarget As cemfuDataSet = CType(Me.DataSourceReference, cemfuDataSet)
                Dim sFilter As String = String.Format(" GUIDP_AR = '{0}' AND Titolo IS NOT NULL ", Me.rowSelectedAR.GUID.ToString)
                ' Select applies the same filter as the BindingSource and sorts by Ordine, so
                ' rowsARCampo(0) is the lowest-ordered field of the record.
                Dim rowsARCampo As cemfuDataSet.docFTVRSchedaARCampoRow() = CType(dsTarget.docFTVRSchedaARCampo.Select(sFilter, " Ordine ASC "), cemfuDataSet.docFTVRSchedaARCampoRow())
                Dim guidSelected As Guid = Guid.Empty

                Me.bsFields.Filter = sFilter

                If (rowsARCampo IsNot Nothing) AndAlso (rowsARCampo.Length > 0) Then
                    rowSelectedARCampo = rowsARCampo(0)
                End If

                ' The Ordine match overrides the first-row default. A null Ordine counts as 0 and
                ' iBeforeOrder must be above 0, so rows with Ordine 0 or null are never matched
                ' this way.
                If (Me.iBeforeOrder > 0) AndAlso (rowsARCampo IsNot Nothing) Then
                    For Each row As cemfuDataSet.docFTVRSchedaARCampoRow In rowsARCampo
                        If (If(row.IsOrdineNull(), 0, row.Ordine) = Me.iBeforeOrder) Then
                            rowSelectedARCampo = row
                            Exit For
                        End If
                    Next
                End If

                If (rowSelectedARCampo IsNot Nothing) Then
                    guidSelected = rowSelectedARCampo.GUID
                End If
                ' Find returns -1 when the GUID is not in the filtered view, which is the case for
                ' Guid.Empty when the record has no titled fields.
                Me.bsFields.Position = Me.bsFields.Find("GUID", guidSelected)
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            AddHandler comFields.SelectedValueChanged, AddressOf Me.comFields_SelectedValueChanged
            Me.SelectedARCampo = rowSelectedARCampo
        End Try
    End Sub
    ''' <summary>
    ''' Records the new Ordine for the next record switch, moves the combo to the row, and picks the
    ''' editing control by the upper-cased Tipo. A Nothing row, an empty Tipo or an unmapped Tipo
    ''' leaves the control Nothing, which empties the editing area. The combo handler is detached
    ''' for the same reason as in the record handler.
    ''' </summary>
    Private Sub frmToolARCampoEditing_SelectedARCampoChanged(ByVal sender As Object, ByVal e As EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow))
        RemoveHandler comFields.SelectedValueChanged, AddressOf Me.comFields_SelectedValueChanged

        Try
            Dim ctrlCurrentEditingControl As IWinManagerToolWindowEditingControl = Nothing
            If e.Value Is Nothing Then
                Me.bsFields.Position = Me.bsFields.Find("GUID", Guid.Empty)
                Me.iBeforeOrder = 0
            Else
                Dim sTipo As String = If(e.Value.IsTipoNull, String.Empty, e.Value.Tipo.ToUpperInvariant)
                Me.iBeforeOrder = If(e.Value.IsOrdineNull, 0, e.Value.Ordine)
                Me.bsFields.Position = Me.bsFields.Find("GUID", e.Value.GUID)
                If Not String.IsNullOrEmpty(sTipo) Then
                    ctrlCurrentEditingControl = Me.EditingControls(sTipo)
                End If
            End If

            If (ctrlCurrentEditingControl IsNot Nothing) Then
                ' Reset on every switch, because RemoveHandlerFromMasterContent clears the whole
                ' dictionary.
                Me.ExtraParameters("DataSourceInternal") = Me.DataSourceInternal
                ctrlCurrentEditingControl.ReferenceForm = Me

                If TypeOf ctrlCurrentEditingControl Is IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARCampoRow) Then
                    ' Only controls that implement the field-row selection interface receive the
                    ' row directly; the others get only ReferenceForm.
                    TryCast(ctrlCurrentEditingControl, IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARCampoRow)).SelectedRow = e.Value
                End If
                ctrlCurrentEditingControl.OnEnableControl(True)
                ' A cached control is refreshed only until it reports IsControlRefreshed, so
                ' switching back to a Tipo does not reload it.
                If (Not ctrlCurrentEditingControl.IsControlRefreshed) Then ctrlCurrentEditingControl.OnRefreshControl()
            End If

            ' DirectCast of Nothing yields Nothing, so the same assignment clears the editing area
            ' when no control applies.
            Me.CurrentEditingControl = DirectCast(ctrlCurrentEditingControl, Control)
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            AddHandler comFields.SelectedValueChanged, AddressOf Me.comFields_SelectedValueChanged
        End Try
    End Sub

    ''' <summary>
    ''' ColumnChanged fires for every row of the table. Only a change to Stato on the currently
    ''' selected field row re-enables the current editing control, so it reapplies its enabled
    ''' state.
    ''' </summary>
    Private Sub SelectedARCampo_Column_Changed(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        If (e IsNot Nothing) AndAlso (e.Row IsNot Nothing) AndAlso (e.Column IsNot Nothing) AndAlso (e.Column.ColumnName = "Stato") AndAlso (e.Row Is Me.SelectedARCampo) AndAlso (Me.CurrentEditingControl IsNot Nothing) AndAlso (TypeOf Me.CurrentEditingControl Is IWinManagerToolWindowEditingControl) Then
            TryCast(Me.CurrentEditingControl, IWinManagerToolWindowEditingControl).OnEnableControl(True)
        End If
    End Sub

#End Region ' Private Event Handling

#Region " Constructor & Loading "
    ''' <summary>
    ''' At design time the constructor stops right after InitializeComponent, and nothing is wired.
    ''' HideOnClose is False so closes go through the FormClosing handlers below. Those handlers and
    ''' the two internal selection handlers are attached only when InitializeMoreComponent succeeds.
    ''' </summary>
    Public Sub New()

        Me.InitializeComponent()
        If BaseApp.DesignMode Then Return
        BaseApp.FixDefaultFont(Me.Controls)
        MyBase.TabText = MyBase.Text
        MyBase.HideOnClose = False
        If Me.InitializeMoreComponent Then
            AddHandler MyBase.FormClosing, AddressOf Me.frmToolARCampoEditing_FormClosing_UserClosing
            AddHandler Me.SelectedARChanged, AddressOf Me.frmToolARCampoEditing_SelectedARChanged
            AddHandler Me.SelectedARCampoChanged, AddressOf Me.frmToolARCampoEditing_SelectedARCampoChanged
        End If
    End Sub

    ''' <summary>
    ''' Sets the localised button texts, the tab context menu and the owner-drawn combo box in a
    ''' springable toolbar host. Layout is resumed in Finally even after a failure, and any
    ''' exception is logged and returns False.
    ''' </summary>
    Private Function InitializeMoreComponent() As Boolean
        Dim bResult As Boolean = False

        MyBase.SuspendLayout()

        Try

            Me.buNavPrevious.Text = BaseApp.GetString("Precedente")
            Me.buNavPrevious.ToolTipText = BaseApp.GetString("Visualizza l'analisi precedente")
            Me.buNavNext.Text = BaseApp.GetString("Successivo")
            Me.buNavNext.ToolTipText = BaseApp.GetString("Visualizza l'analisi successiva")


            MyBase.TabPageContextMenuStrip = Jallavik.Framework.UI.Menu.clContextMenuManager.CreateStrip("MAIN.DOCK", Nothing, Me)

            Me.comFields = New Jallavik.Framework.UI.ComboBoxes.ucComboBox
            Me.comFields.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
            Me.comFields.DropDownStyle = ComboBoxStyle.DropDownList
            Me.comFields.FlatStyle = FlatStyle.Flat
            Me.comFields.FormattingEnabled = True
            Me.comFields.ImageList = Nothing
            Me.comFields.Indent = 0
            Me.comFields.Name = "comFields"
            Me.comFields.SetIconLibrary(True)

            Me.itmFieldsContainer = New Jallavik.Framework.UI.Bars.ToolStripSpringableControlHost(Me.comFields, "itmRaccoltaContainer")
            Me.itmFieldsContainer.CanSpring = True
            Me.itmFieldsContainer.Overflow = ToolStripItemOverflow.Never
            ' Inserting at index 2 needs barMain to hold at least two items already; otherwise
            ' Insert throws and the method returns False.
            Me.barMain.Items.Insert(2, Me.itmFieldsContainer)

            bResult = True
        Catch ex As Exception
            bResult = False
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            MyBase.ResumeLayout(False)
            MyBase.PerformLayout()
        End Try

        Return bResult
    End Function

#End Region


#Region " IWinManagerToolWindow "
    ''' <summary>
    ''' The master window this tool follows, or Nothing when detached; it is set only through
    ''' CurrentMasterContent.
    ''' </summary>
    Private frmCurrentMasterContent As DockContent = Nothing
    ''' <summary>
    ''' Passing Nothing detaches. Otherwise the caller must first put "Factory", "DataSource" and
    ''' "LocalizzazioneDocumento" into ExtraParameters. An existing master is detached, and a copy
    ''' of the parameters is restored afterwards because the detach clears them. Only a master that
    ''' implements record-row selection is accepted; any other master returns False.
    ''' CurrentMasterContent is set in Finally and only on success, so a failure leaves the window
    ''' detached.
    ''' </summary>
    Public Function AddHandlerToMasterContent(ByVal frmNewMasterContent As DockContent) As Boolean Implements IWinManagerToolWindow.AddHandlerToMasterContent
        Dim boResult As Boolean = False

        Try
            If frmNewMasterContent Is Nothing Then
                boResult = Me.RemoveHandlerFromMasterContent
            Else
                If (Me.CurrentMasterContent IsNot Nothing) Then
                    Dim dicSaved As Dictionary(Of String, Object) = If(Me.dicExtraParameters Is Nothing, Nothing, New Dictionary(Of String, Object)(Me.dicExtraParameters))
                    Me.RemoveHandlerFromMasterContent()
                    Me.dicExtraParameters = dicSaved
                End If

                If (Me.CurrentMasterContent Is Nothing) Then
                    If TypeOf frmNewMasterContent Is IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARRow) Then
                        Dim winSelection As IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARRow) = CType(frmNewMasterContent, IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARRow))
                        Me.Factory = CType(Me.ExtraParameters("Factory"), DataObjectFactory)
                        Me.DataSourceReference = CType(Me.ExtraParameters("DataSource"), DataSet)
                        Me.LocalizzazioneDocumento = CStr(Me.ExtraParameters("LocalizzazioneDocumento"))

                        ' Assigned straight to the fields so that no selection event fires while
                        ' attaching. The field row is cleared, but iBeforeOrder keeps its last
                        ' value.
                        Me.rowSelectedAR = winSelection.SelectedRow
                        Me.rowSelectedARCampo = Nothing

                        ' The BindingSource is built once with the "docFTVRSchedaARCampo" data
                        ' member; later attaches only replace its DataSource and keep that member.
                        If (Me.bsFields Is Nothing) Then
                            Me.bsFields = New BindingSource(Me.DataSourceReference, "docFTVRSchedaARCampo")
                        ElseIf (Not Me.bsFields.DataSource Is Me.DataSourceReference) Then
                            Me.bsFields.DataSource = Me.DataSourceReference
                        End If

                        If (Me.rowSelectedAR Is Nothing) Then
                            Me.bsFields.Filter = " GUIDP_AR IS NULL AND Titolo IS NOT NULL "
                        Else
                            Me.bsFields.Filter = String.Format(" GUIDP_AR = '{0}' AND Titolo IS NOT NULL ", Me.SelectedAR.GUID.ToString)
                        End If
                        Me.bsFields.Sort = " Ordine ASC "

                        Me.comFields.DisplayMember = "Titolo"
                        Me.comFields.ValueMember = "GUID"
                        ' The combo handler is not attached on the first attach, so moving the
                        ' position here does not reach ShowItem. Positioning on Guid.Empty starts
                        ' with no field matched.
                        Me.comFields.DataSource = Me.bsFields
                        Me.bsFields.Position = Me.bsFields.Find("GUID", Guid.Empty)
                        Me.proRefreshFormTitle()

                        AddHandler winSelection.SelectedRowChanged, AddressOf Me.frmCurrentMasterContent_SelectedARChanged
                        AddHandler frmNewMasterContent.DockStateChanged, AddressOf Me.frmCurrentMasterContent_DockStateChanged
                        ' ActiveDocumentChanged is watched only when the master is docked as a
                        ' document, matching the rule in frmCurrentMasterContent_DockStateChanged.
                        If frmNewMasterContent.DockState = DockState.Document Then
                            If Not (frmNewMasterContent.DockPanel Is Nothing) Then
                                AddHandler frmNewMasterContent.DockPanel.ActiveDocumentChanged, AddressOf Me.frmCurrentMasterContent_DockPanel_ActiveDocumentChanged
                            End If
                        End If
                        AddHandler frmNewMasterContent.FormClosed, AddressOf Me.frmCurrentMasterContent_FormClosed

                        boResult = True
                    End If
                End If
            End If
        Catch ex As Exception
            boResult = False
            BaseApp.Current.EventMan.Generate(ex)
        Finally
            If boResult Then
                Me.CurrentMasterContent = frmNewMasterContent
            End If
        End Try

        Return boResult
    End Function

    <CLSCompliant(False), Browsable(False), Localizable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property CurrentMasterContent() As DockContent Implements IWinManagerToolWindow.CurrentMasterContent
        Get
            Return Me.frmCurrentMasterContent
        End Get
        Protected Set(ByVal value As DockContent)
            Me.frmCurrentMasterContent = value
        End Set
    End Property

    ''' <summary>
    ''' Clears ExtraParameters with the empty-key, Nothing-value form, then removes every
    ''' subscription made on the master. DataSourceReference, bsFields and both selections are left
    ''' as they were. Returns False when no master is attached.
    ''' </summary>
    Public Function RemoveHandlerFromMasterContent() As Boolean Implements IWinManagerToolWindow.RemoveHandlerFromMasterContent
        Dim boResult As Boolean = False

        Try
            If (Me.CurrentMasterContent IsNot Nothing) Then
                Me.ExtraParameters(String.Empty) = Nothing
                RemoveHandler Me.CurrentMasterContent.DockStateChanged, AddressOf Me.frmCurrentMasterContent_DockStateChanged
                If Not (Me.CurrentMasterContent.DockPanel Is Nothing) Then
                    RemoveHandler Me.CurrentMasterContent.DockPanel.ActiveDocumentChanged, AddressOf Me.frmCurrentMasterContent_DockPanel_ActiveDocumentChanged
                End If
                RemoveHandler DirectCast(Me.CurrentMasterContent, Form).FormClosed, AddressOf Me.frmCurrentMasterContent_FormClosed

                If TypeOf Me.CurrentMasterContent Is IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARRow) Then
                    RemoveHandler TryCast(Me.CurrentMasterContent, IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARRow)).SelectedRowChanged, AddressOf Me.frmCurrentMasterContent_SelectedARChanged
                End If
                boResult = True
            End If
        Catch ex As Exception
            boResult = False
            BaseApp.Current.EventMan.Generate(ex)
        Finally
            If boResult Then
                Me.CurrentMasterContent = Nothing
            End If
        End Try

        Return boResult
    End Function

    ''' <summary>
    ''' Getter: returns Nothing for a missing key or an empty dictionary. Setter: a Nothing value
    ''' removes the key; an empty key with Nothing clears and drops the whole dictionary; the first
    ''' non-Nothing value with a non-empty key creates the dictionary. While no dictionary exists,
    ''' an empty key with a value is ignored.
    ''' </summary>
    Private dicExtraParameters As Dictionary(Of String, Object) = Nothing
    <CLSCompliant(False), Browsable(False), Localizable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property ExtraParameters(ByVal sKey As String) As Object Implements IWinManagerToolWindow.ExtraParameters
        Get
            Dim objCurrent As Object = Nothing

            If (Not Me.dicExtraParameters Is Nothing) AndAlso (Me.dicExtraParameters.Count > 0) Then
                If Not Me.dicExtraParameters.TryGetValue(sKey, objCurrent) Then
                    objCurrent = Nothing
                End If
            End If

            Return objCurrent
        End Get
        Set(ByVal Value As Object)
            If dicExtraParameters Is Nothing Then
                If (Not String.IsNullOrEmpty(sKey)) AndAlso (Not Value Is Nothing) Then
                    dicExtraParameters = New Dictionary(Of String, Object) From {{sKey, Value}}
                End If
            Else
                If String.IsNullOrEmpty(sKey) AndAlso Value Is Nothing Then
                    dicExtraParameters.Clear()
                    dicExtraParameters = Nothing
                Else
                    If Value Is Nothing Then
                        If dicExtraParameters.ContainsKey(sKey) Then
                            dicExtraParameters.Remove(sKey)
                        End If
                    Else
                        If Not dicExtraParameters.ContainsKey(sKey) Then
                            dicExtraParameters.Add(sKey, Value)
                        Else
                            dicExtraParameters.Item(sKey) = Value
                        End If
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shows the window, then resolves the item. A Guid is looked up in DataSourceReference's field
    ''' table, which must be a cemfuDataSet, and a field row is used as it is. Anything else, or an
    ''' unknown Guid, clears the selection. Returns True only when a row was resolved; the row is
    ''' not checked against the selected record.
    ''' </summary>
    Public Function ShowItem(ByVal objItem As Object) As Boolean Implements Jallavik.Macchine.Core.WinManager.Interfaces.IWinManagerToolWindow.ShowItem
        Dim boResult As Boolean
        Dim guidItem As Guid = Guid.Empty
        Dim rowItem As cemfuDataSet.docFTVRSchedaARCampoRow = Nothing

        If Not Me.Visible Then Me.Show()

        If objItem IsNot Nothing Then
            If TypeOf objItem Is Guid Then
                guidItem = CType(objItem, Guid)
                rowItem = CType(Me.DataSourceReference, cemfuDataSet).docFTVRSchedaARCampo.FindByGUID(guidItem)
            ElseIf TypeOf objItem Is cemfuDataSet.docFTVRSchedaARCampoRow Then
                rowItem = CType(objItem, cemfuDataSet.docFTVRSchedaARCampoRow)
            End If
        End If

        Me.SelectedARCampo = rowItem
        boResult = (rowItem IsNot Nothing)
        Me.Activate()
        Me.Select()
        Return boResult
    End Function


    ''' <summary>
    ''' A forced close swaps the cancelling handler for the plain one, so the form really closes and
    ''' detaches from the master. Without boForce, the existing FormClosing handler decides, and a
    ''' close reported as UserClosing only hides.
    ''' </summary>
    Public Overloads Sub [Close](ByVal boForce As Boolean) Implements IWinManagerToolWindow.Close
        If boForce Then
            RemoveHandler MyBase.FormClosing, AddressOf Me.frmToolARCampoEditing_FormClosing_UserClosing
            AddHandler MyBase.FormClosing, AddressOf Me.frmToolARCampoEditing_FormClosing
        End If
        MyBase.Close()
    End Sub
#End Region

End Class
