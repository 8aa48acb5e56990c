' Extends the base VR document form with the data setup, selection state and editing hooks for a
' VR2 evaluation document bound to cemfuDataSet. Init builds the dataset, helper and counter
' before returning the base initialisation result, and picks a file-sharing profile that also
' drives the status panel. Selection flows through the hazard (norPericolo), card (docFTVRScheda)
' and AR row properties, each refreshing its own view, with the AR row also raising
' SelectedARChanged for window-manager listeners. Commands reach the form by name through a
' dictionary of handlers built in priInitializeTools. Configuration-backed values such as sync
' mode and maximum picture size are read once and cached in fields.
Imports Jallavik.Framework
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.FormManager.Enums
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.FormManager.Interfaces
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.Data
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Core.Translations
Imports Jallavik.Macchine.Core.Paths
Imports Jallavik.Macchine.Core.Files
Imports Jallavik.Macchine.Core.Files.Sharing
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms.UI.Configuration
Imports Jallavik.Macchine.Forms.UI.Trees
Imports Jallavik.Macchine.Forms.UI.Controls
Imports System.Data.SqlTypes
Imports System.ComponentModel
Imports Jallavik.Framework.UI.Dialog
Imports Jallavik.Framework.Win32.UI

Partial Public Class frmDocVRVR2
    Inherits frmDocVR

    Implements ISupportsEditExtended
    Implements IWinManagerReferenceWindow
    Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARRow)

#Region " EditTitolo - Dictionary di Item di gestione Ribbon "

    ''' <summary>
    ''' Handlers are kept in the base component's Events list under the key
    ''' "GettingISupportsEditState" rather than in a field; add and remove combine or strip
    ''' delegates on that stored entry.
    ''' </summary>
    Public Custom Event GettingISupportsEditState As EventHandler(Of EventArgs(Of enEditMenuState)) Implements ISupportsEditExtended.GettingISupportsEditState
        AddHandler(value As EventHandler(Of EventArgs(Of enEditMenuState)))
            ' Nothing here means no subscriber yet, in which case the list's own AddHandler
            ' creates the entry.
            Dim e As EventHandler(Of EventArgs(Of enEditMenuState)) = DirectCast(MyBase.Events("GettingISupportsEditState"), EventHandler(Of EventArgs(Of enEditMenuState)))
            If e Is Nothing Then
                MyBase.Events.AddHandler("GettingISupportsEditState", value)
            Else
                MyBase.Events("GettingISupportsEditState") = DirectCast([Delegate].Combine(e, value), EventHandler(Of EventArgs(Of enEditMenuState)))
            End If
        End AddHandler
        RemoveHandler(value As EventHandler(Of EventArgs(Of enEditMenuState)))
            ' When an entry exists, Delegate.Remove strips the handler and the result is written
            ' back; it is Nothing once the last handler is gone.
            Dim e As EventHandler(Of EventArgs(Of enEditMenuState)) = DirectCast(MyBase.Events("GettingISupportsEditState"), EventHandler(Of EventArgs(Of enEditMenuState)))
            If e Is Nothing Then
                MyBase.Events.RemoveHandler("GettingISupportsEditState", value)
            Else
                MyBase.Events("GettingISupportsEditState") = DirectCast([Delegate].Remove(e, value), EventHandler(Of EventArgs(Of enEditMenuState)))
            End If
        End RemoveHandler
        RaiseEvent(sender As Object, e As EventArgs(Of enEditMenuState))
            ' The chain is fetched fresh on every raise, so handlers added after construction are
            ' included; with no subscribers nothing is invoked.
            Dim handler As EventHandler(Of EventArgs(Of enEditMenuState)) = DirectCast(MyBase.Events("GettingISupportsEditState"), EventHandler(Of EventArgs(Of enEditMenuState)))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

#End Region

#Region " ToolsInit - Inizializzazione dei Tool associati ai Command "

    ''' <summary>
    ''' Builds the name-to-handler map that CommandDelegate serves. Keys use the default
    ''' case-sensitive comparison, so callers must pass "Navigate" and not "navigate"; until this
    ''' runs the map is Nothing and every lookup yields Nothing.
    ''' </summary>
    Private Sub priInitializeTools()
        'nota che gli eventi vengono impostati qui perchè su un form che eredita da un base resta occupata la signature di quell'evento
        dicCommandDelegate = New Dictionary(Of String, EventHandler(Of EventArgs)) From {
            {"Navigate", New EventHandler(Of EventArgs)(AddressOf command_Navigate)},
            {"SelectObject", New EventHandler(Of EventArgs)(AddressOf command_SelectObject)},
            {"SelectMasterCartello", New EventHandler(Of EventArgs)(AddressOf command_SelectMasterCartello)},
            {"UnSelectShadowCartello", New EventHandler(Of EventArgs)(AddressOf command_UnSelectShadowCartello)},
            {"SelectRequisito", New EventHandler(Of EventArgs)(AddressOf command_SelectRequisito)},
            {"UnSelectRequisito", New EventHandler(Of EventArgs)(AddressOf command_UnSelectRequisito)},
            {"ChangeValue", New EventHandler(Of EventArgs)(AddressOf command_ChangeValue)},
            {"AddPicture", New EventHandler(Of EventArgs)(AddressOf command_AddPicture)},
            {"EditPictureText", New EventHandler(Of EventArgs)(AddressOf command_EditPictureText)},
            {"DeletePicture", New EventHandler(Of EventArgs)(AddressOf command_DeletePicture)}
            }
    End Sub

    ''' <summary>
    ''' Resolves a command name to its handler for the window manager. An unknown name, an empty map
    ''' or a map not yet built all return Nothing, so callers must check the result before invoking
    ''' it.
    ''' </summary>
    Public ReadOnly Property CommandDelegate(sCommand As String) As EventHandler(Of EventArgs) Implements IWinManagerReferenceWindow.CommandDelegate
        Get
            Dim value As EventHandler(Of EventArgs) = Nothing
            If dicCommandDelegate IsNot Nothing AndAlso dicCommandDelegate.Count > 0 Then
                If Not dicCommandDelegate.TryGetValue(sCommand, value) Then
                    value = Nothing
                End If
            End If
            Return value
        End Get
    End Property

#End Region

#Region " Private DataMembers "



#End Region

#Region " Overrides "


    ''' <summary>
    ''' Sets up the form's own data objects first and only then returns the base Init result, so
    ''' everything built here already exists when the base initialisation runs.
    ''' </summary>
    Public Overrides Function Init() As Boolean

        ConsumerDataSource = New cemfuDataSet
        cDsHelper = New clDataSetHelper(ConsumerDataSource)
        ' The counter takes its connection string from the connection named "Counter" and shares
        ' the dataset just created.
        cCount = New clContatore(BaseApp.Current.ConnectionMan.MyConnection("Counter").ConnectionString, ConsumerDataSource)

        If grdMan IsNot Nothing Then
            ' The grid manager, when present, is bound to the norPericolo table of the new
            ' dataset.
            grdMan.Init(ConsumerDataSource, "norPericolo")
        End If

        ' The attached-images profile wins when enabled, otherwise the generic one, otherwise
        ' none; the FSProfile setter then shows or hides panFSInfo accordingly.
        If clFileSharingConnectionManager.ImmaginiVRQAllegate.Enabled Then
            FSProfile = clFileSharingConnectionManager.ImmaginiVRQAllegate
        ElseIf clFileSharingConnectionManager.Generico.Enabled Then
            FSProfile = clFileSharingConnectionManager.Generico
        Else
            FSProfile = Nothing
        End If

        Return MyBase.Init()


    End Function

    ''' <summary>
    ''' Handles an activation request aimed at one object by GUID; only the sync case acts. The GUID
    ''' may name a field row, an AR row or a card.
    ''' </summary>
    Public Overrides Function ActivateWithParameters(args As OpenDocFormEventArgs) As Boolean

        Dim oRes As Object = Nothing

        Try
            If isSync Then
                ' The GUID arrives boxed in the parameter map under the ObjectGUID enum name; a
                ' missing key, a non-Guid value or Guid.Empty stops here without changing the
                ' selection.
                If args.Parameters.TryGetValue(enDefaultParameters.ObjectGUID.ToString, oRes) Then
                    If oRes IsNot Nothing AndAlso TypeOf oRes Is Guid Then
                        Dim g As Guid = DirectCast(oRes, Guid)
                        If g <> Guid.Empty Then
                            ' The wait cursor covers the lookup and selection and is restored when
                            ' the Using block ends, including when an exception leaves it.
                            Using wait As New clWaitCursor

                                ' ConsumerDataSource is the cemfuDataSet created in Init; the cast
                                ' relies on that.
                                With DirectCast(ConsumerDataSource, cemfuDataSet)
                                    ' Walks up from the most specific match: a field row yields
                                    ' its AR parent, an AR row its card, otherwise the GUID is
                                    ' tried as a card directly. Example: an AR row GUID gives rSA
                                    ' = Nothing, rA = that row and r = its card.
                                    Dim rSA = .docFTVRSchedaARCampo.FindByGUID(g)
                                    Dim rA As cemfuDataSet.docFTVRSchedaARRow = If(rSA Is Nothing, .docFTVRSchedaAR.FindByGUID(g), rSA.docFTVRSchedaARRow)
                                    Dim r = If(rA Is Nothing, .docFTVRScheda.FindByGUID(g), rA.docFTVRSchedaRow)
                                    ' Hazards are reached through the card's relation rows;
                                    ' without a card, al stays Nothing and nothing is selected.
                                    Dim al = If(r Is Nothing, Nothing, r.GetrelVRSchedaPericoloRows())
                                    If al IsNot Nothing AndAlso al.Length > 0 Then
                                        Dim p As cemfuDataSet.norPericoloRow = Nothing
                                        ' Takes the first relation whose hazard row is present;
                                        ' relation rows with a missing hazard are skipped.
                                        For Each rp As cemfuDataSet.relVRSchedaPericoloRow In al
                                            If rp.norPericoloRow IsNot Nothing Then
                                                p = rp.norPericoloRow
                                                Exit For
                                            End If
                                        Next
                                        ' Selection runs hazard, tree visibility, card, then AR
                                        ' row, each setter refreshing its own view. If no hazard
                                        ' was found, neither the card nor the AR row is selected.
                                        If p IsNot Nothing Then
                                            Me.SelectedPericolo = p
                                            tvStruttura.EnsureVisibleInTree(Me.SelectedPericolo, False)
                                            If r IsNot Nothing Then
                                                Me.SelectedCard = r
                                                If rA IsNot Nothing Then
                                                    Me.SelectedRow = rA
                                                End If
                                            End If
                                        End If
                                    End If
                                End With

                            End Using
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors are logged and not rethrown, so a bad activation request does not reach the
            ' caller.
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        ' Returns False on every path, whether or not a selection was made.
        Return False

    End Function

#End Region   'OVERRIDES


#Region " Properties "

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Protected Overloads Overrides ReadOnly Property FactoryConfiguration As String
        Get
            ' Configuration name handed to the base form's data factory.
            Return "cemfu.sqlclient"
        End Get
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Protected Overloads Overrides ReadOnly Property FactoryDataPath As String
        Get
            ' The factory data path is the folder of the running application.
            Return My.Application.Info.DirectoryPath
        End Get
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides ReadOnly Property DataMemberTable As String
        Get
            ' Root table of the data member this form edits.
            Return "docFTVR"
        End Get
    End Property

    Protected Overrides Sub proUpdateTitle()

        Dim sTitle As String = String.Empty

        ' The CI fills the {0} slot, so CI "X12" gives "X12 (Valutazione)"; the same text becomes
        ' tooltip, caption and tab text.
        sTitle = BaseApp.GetStringFormat("{0} (Valutazione)", CI)

        ToolTipText = sTitle
        Text = sTitle
        TabText = sTitle

    End Sub

    Protected Overrides Function proEnsureVisibleInTree() As Boolean
        proEnsureVisibleInTree = False
        Try
            ' Tries the base lookup first; only if its node is not found does it fall back to the
            ' owning FascicoloTecnico node for Parameters.ObjectGUID through the window manager.
            ' Any exception is logged and the result stays False.
            proEnsureVisibleInTree = MyBase.proEnsureVisibleInTree()
            If Not proEnsureVisibleInTree Then
                proEnsureVisibleInTree = FormManager(Of WinManager).Current.EnsureVisibleInTree("FascicoloTecnico", Parameters.ObjectGUID, False, False)
            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Function

    Protected Overrides Function proERRUnsaved() As Boolean
        ' Reports unsaved changes as the DocVR_Unsaved event tagged with the document CI; the
        ' event manager's return value is passed straight back.
        Return BaseApp.Current.EventMan.Generate(CEM.enEvents.DocVR_Unsaved, CI)
    End Function

    ''' <summary>
    ''' Maps save failures to three events: no exception means a generic save error, a
    ''' DBConcurrencyException a concurrency conflict, and anything else is reported with the
    ''' exception attached.
    ''' </summary>
    Protected Overrides Function proErrUpdateItem(ex As Exception) As Boolean
        If ex Is Nothing Then
            Return BaseApp.Current.EventMan.Generate(CEM.enEvents.DocVR_ERR_SaveData, CI)
        ElseIf TypeOf ex Is DBConcurrencyException Then
            Return BaseApp.Current.EventMan.Generate(CEM.enEvents.DocVR_ERR_UpdateConcurrency, ex, CI)
        Else
            Return BaseApp.Current.EventMan.Generate(CEM.enEvents.DocVR_ERR_UpdateOther, ex, CI)
        End If
    End Function

    Public Overrides Property ExtraParameters(sKey As String) As Object
        Get
            Return MyBase.ExtraParameters(sKey)
        End Get
        Set(value As Object)
            ' The value is always stored in the base first; GUID values for three known keys are
            ' then also copied into typed properties.
            MyBase.ExtraParameters(sKey) = value
            If value Is Nothing Then Exit Property
            ' Accepts either a boxed Guid or any value whose text parses as one, so a GUID string
            ' under "GUIDP" sets GUIDP_Macchina; an unparsable value or Guid.Empty leaves the
            ' typed properties unchanged.
            Dim g As Guid = If(TypeOf value Is Guid, DirectCast(value, Guid), Guid.Empty)
            If g = Guid.Empty AndAlso Not Guid.TryParse(value.ToString(), g) Then
                g = Guid.Empty
            End If
            If g = Guid.Empty Then Exit Property
            ' Keys other than these three are kept only in the base storage.
            Select Case sKey
                Case "GUIDP"
                    GUIDP_Macchina = g
                Case "GUIDP_AZIENDA"
                    GUIDP_Azienda = g
                Case "GUIDP_PROGETTO"
                    GUIDP_Progetto = g
            End Select
        End Set
    End Property

#End Region

#Region " Properties: Controls Script "

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property EnableControls As Boolean
        Get
            Return boEnableControls
        End Get
        Set(boValue As Boolean)
            ' Switches every editing surface between editable and read-only in one place; each
            ' control is checked for Nothing so the setter works whatever controls exist at that
            ' time.
            boEnableControls = boValue
            If barStruttura IsNot Nothing Then
                barStruttura.CommandEnabled(UI.Bars.enGenericTreeStructureEditCommandTypes.Add) = boValue
                barStruttura.CommandEnabled(UI.Bars.enGenericTreeStructureEditCommandTypes.Tool) = boValue
                barStruttura.CommandEnabled(UI.Bars.enGenericTreeStructureEditCommandTypes.Edit) = boValue
            End If
            If tvStruttura IsNot Nothing Then
                ' The tree gets write access when enabled and read-only access when not.
                tvStruttura.AccessType = If(boValue = True, enTipoAccesso.WriteOnlyAccess, enTipoAccesso.ReadOnlyAccess)
            End If

            If barTitolo IsNot Nothing Then barTitolo.ReadOnly = Not boValue

            If uEditorPericoloDS IsNot Nothing Then uEditorPericoloDS.EnableControls = boValue
            If mnuARAdd IsNot Nothing Then mnuARAdd.Enabled = boValue
            If buAROpzioni IsNot Nothing Then buAROpzioni.Enabled = boValue
            If grdAR IsNot Nothing Then grdAR.ReadOnly = Not boValue

            If barScheda IsNot Nothing Then barScheda.ReadOnly = Not boValue

            ' Rename is only ever disabled here; turning controls on does not re-enable it.
            If mnuEditRename IsNot Nothing Then If Not boValue Then mnuEditRename.Enabled = False
        End Set
    End Property

#End Region

#Region " Properties "


    ''' <summary>
    ''' Selected Document
    ''' </summary>
    ''' <value>DataRow of cemfuDataSet.FascicoloTecnicoRow</value>
    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedDocument As cemfuDataSet.FascicoloTecnicoRow
        Get
            Return rowSelectedDocument
        End Get
        Protected Set(value As cemfuDataSet.FascicoloTecnicoRow)
            ' Derives language, type and CI from the row, with defaults for null columns:
            ' Localizzazione " it " becomes "IT", a null Tipo becomes "VR2" and a null CI becomes
            ' empty. Tipo is uppercased but not trimmed. Clearing the document clears all three.
            rowSelectedDocument = value
            If value IsNot Nothing Then
                LocalizzazioneDocumento = If(value.IsLocalizzazioneNull(), "IT", value.Localizzazione.Trim().ToUpperInvariant())
                Tipo = If(value.IsTipoNull(), "VR2", value.Tipo.ToUpperInvariant())
                CI = If(value.IsCINull(), String.Empty, value.CI)
            Else
                LocalizzazioneDocumento = String.Empty
                Tipo = String.Empty
                CI = String.Empty
            End If
        End Set
    End Property
    ''' <summary>
    ''' Selected Pericolo
    ''' </summary>
    ''' <value>DataRow of cemfuDataSet.norPericoloRow</value>
    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedPericolo As cemfuDataSet.norPericoloRow
        Get
            Return rowSelectedPericolo
        End Get
        Protected Set(value As cemfuDataSet.norPericoloRow)
            ' Nothing always re-renders the empty view; a non-null row re-renders only when it is
            ' a different row object, so assigning the current hazard again does no work.
            If value Is Nothing Then
                rowSelectedPericolo = Nothing
                priViewPericolo(rowSelectedPericolo)
            Else
                If rowSelectedPericolo IsNot value Then
                    rowSelectedPericolo = value
                    priViewPericolo(rowSelectedPericolo)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Selected Card
    ''' </summary>
    ''' <value>DataRow of cemfuDataSet.docFTVRSchedaRow</value>
    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedCard As cemfuDataSet.docFTVRSchedaRow
        Get
            Return rowSelectedCard
        End Get
        Protected Set(value As cemfuDataSet.docFTVRSchedaRow)
            ' Same rule as SelectedPericolo: clearing always refreshes the card view, reassigning
            ' the same row does not.
            If value Is Nothing Then
                rowSelectedCard = Nothing
                priViewScheda(rowSelectedCard)
            Else
                If rowSelectedCard IsNot value Then
                    rowSelectedCard = value
                    priViewScheda(rowSelectedCard)
                End If
            End If
        End Set
    End Property


    ''' <summary>
    ''' Exposed to the window manager as the selection interface's SelectedRowChanged; handlers live
    ''' in the base Events list under "SelectedARChanged", handled as for GettingISupportsEditState.
    ''' </summary>
    Public Custom Event SelectedARChanged As EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARRow)) Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARRow).SelectedRowChanged
        AddHandler(value As EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARRow)))
            Dim e As EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARRow)) = DirectCast(MyBase.Events("SelectedARChanged"), EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARRow)))
            If e Is Nothing Then
                MyBase.Events.AddHandler("SelectedARChanged", value)
            Else
                MyBase.Events("SelectedARChanged") = DirectCast([Delegate].Combine(e, value), EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARRow)))
            End If
        End AddHandler
        RemoveHandler(value As EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARRow)))
            Dim e As EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARRow)) = DirectCast(MyBase.Events("SelectedARChanged"), EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARRow)))
            If e Is Nothing Then
                MyBase.Events.RemoveHandler("SelectedARChanged", value)
            Else
                MyBase.Events("SelectedARChanged") = DirectCast([Delegate].Remove(e, value), EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARRow)))
            End If
        End RemoveHandler
        RaiseEvent(sender As Object, e As EventArgs(Of cemfuDataSet.docFTVRSchedaARRow))
            Dim handler As EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARRow)) = DirectCast(MyBase.Events("SelectedARChanged"), EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARRow)))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Skips building the event arguments when no handler is stored; otherwise raises with this
    ''' form as sender and the new row, which may be Nothing.
    ''' </summary>
    Protected Friend Sub OnSelectedARChanged(row As cemfuDataSet.docFTVRSchedaARRow)
        If MyBase.Events("SelectedARChanged") IsNot Nothing Then
            Dim e As New EventArgs(Of cemfuDataSet.docFTVRSchedaARRow)(row)
            RaiseEvent SelectedARChanged(Me, e)
        End If
    End Sub

    ''' <summary>
    ''' Private, so outside code reaches it only through the IWinManagerReferenceSelection
    ''' interface.
    ''' </summary>
    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Private Property SelectedRow As cemfuDataSet.docFTVRSchedaARRow Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARRow).SelectedRow
        Get
            Return rowSelectedAR
        End Get
        Set(value As cemfuDataSet.docFTVRSchedaARRow)
            ' Ends any edit in progress on grdAR before a new row is shown; clearing the selection
            ' skips this.
            If value IsNot Nothing AndAlso grdAR IsNot Nothing Then grdAR.EndEdit()
            ' Clearing always refreshes the AR view and raises the event, even when nothing was
            ' selected; a non-null row does both only when it differs from the current one.
            If value Is Nothing Then
                rowSelectedAR = Nothing
                priViewAR(rowSelectedAR)
                OnSelectedARChanged(value)
            Else
                If rowSelectedAR IsNot value Then
                    rowSelectedAR = value
                    priViewAR(rowSelectedAR)
                    OnSelectedARChanged(value)
                End If
            End If
        End Set
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property LocalizzazioneDocumento As String
        Get
            Return sLocalizzazioneDocumento
        End Get
        Protected Set(value As String)
            sLocalizzazioneDocumento = value
        End Set
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Tipo As String
        Get
            Return sTipo
        End Get
        Protected Set(value As String)
            sTipo = value
        End Set
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property FSProfile As clFileSharingProfile
        Get
            Return cFSProfile
        End Get
        Set(value As clFileSharingProfile)
            ' Only a profile enabled at assignment time is kept; a disabled one is treated like
            ' Nothing. The status panel shows the server name with the profile text as tooltip, or
            ' is hidden.
            If value IsNot Nothing AndAlso value.Enabled Then
                cFSProfile = value
                panFSInfo.Visible = True
                panFSInfo.Text = cFSProfile.Server
                panFSInfo.ToolTipText = cFSProfile.ToString()
            Else
                cFSProfile = Nothing
                panFSInfo.Visible = False
            End If

        End Set
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property GUIDP_Macchina As Guid
        Get
            Return gGUIDP_Macchina
        End Get
        Protected Set(value As Guid)
            gGUIDP_Macchina = value
        End Set
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property GUIDP_Progetto As Guid
        Get
            Return gGUIDP_Progetto
        End Get
        Protected Set(value As Guid)
            gGUIDP_Progetto = value
        End Set
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property GUIDP_Azienda As Guid
        Get
            Return gGUIDP_Azienda
        End Get
        Protected Set(value As Guid)
            gGUIDP_Azienda = value
        End Set
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SyncMode As String
        Get
            ' Read lazily and cached in sSyncMode: the system user's setting wins, then the
            ' current user's, and "FOREGROUND" is the default. Values are uppercased, so
            ' "background" becomes "BACKGROUND"; once the cache is non-empty the configuration is
            ' not read again.
            If String.IsNullOrEmpty(sSyncMode) Then
                sSyncMode = clUtente.SystemUser.Configurazione("CEM476.docFTVR.VR2.Sync.Mode").ToUpperInvariant()
                If String.IsNullOrEmpty(sSyncMode) Then
                    sSyncMode = clUtente.CurrentUser.Configurazione("CEM476.docFTVR.VR2.Sync.Mode").ToUpperInvariant()
                End If
                If String.IsNullOrEmpty(sSyncMode) Then sSyncMode = "FOREGROUND"
            End If
            Return sSyncMode
        End Get
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides ReadOnly Property PictureMaxSizeByte As Integer
        Get
            Try
                ' A negative cache means not read yet. Unlike SyncMode, the current user's setting
                ' is checked before the system user's; a missing or non-numeric value in both
                ' yields Integer.MaxValue. Example: "500000" gives 500000.
                If iPictureMaxSizeByte < 0 Then
                    Dim sVal As String = clUtente.CurrentUser.Configurazione("CEM41C.docFTASSchedaVR.Immagini.Max.Byte")
                    If Not String.IsNullOrEmpty(sVal) AndAlso IsNumeric(sVal) Then
                        iPictureMaxSizeByte = CInt(sVal)
                    Else
                        sVal = clUtente.SystemUser.Configurazione("CEM41C.docFTASSchedaVR.Immagini.Max.Byte")
                        If Not String.IsNullOrEmpty(sVal) AndAlso IsNumeric(sVal) Then
                            iPictureMaxSizeByte = CInt(sVal)
                        Else
                            iPictureMaxSizeByte = Integer.MaxValue
                        End If
                    End If
                End If
            Catch ex As Exception
                ' A failure, such as a number beyond Integer range making CInt throw, stores
                ' Integer.MinValue; this read returns it, and being negative it makes the next
                ' read try the configuration again.
                iPictureMaxSizeByte = Integer.MinValue
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
            Return iPictureMaxSizeByte
        End Get
    End Property

#End Region


End Class
