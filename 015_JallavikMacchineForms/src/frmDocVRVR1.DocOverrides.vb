' Runs a document form over a cemfuDataSet. It maps command names to handlers, keeps two custom
' events in the component's Events list, and prepares the dataset, counter, grid and file-sharing
' profile in Init. On activation it can jump to a row found by GUID. The selection properties
' SelectedRequisito, SelectedCard and SelectedRow each refresh their own view through a priView
' method, and SelectedRow also raises SelectedARChanged. SelectedDocument sets Tipo, and Tipo sets
' iErrorCodeIncrement, which shifts every error code reported by proERRUnsaved and
' proErrUpdateItem. ActivateWithParameters casts ConsumerDataSource to cemfuDataSet, so it relies
' on Init having created that dataset.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.FormManager.Enums
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Trees
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Jallavik.Macchine.Forms.UI.Bars
Imports Jallavik.Macchine.Forms.UI.Trees
Imports Jallavik.Macchine.Core.Files.Sharing
Imports Jallavik.Framework.Data
Imports System.ComponentModel
Imports Jallavik.Macchine.Forms.UI.Utilities

Partial Public Class frmDocVRVR1
    Inherits frmDocVR
    Implements ISupportsEditExtended
    Implements IWinManagerReferenceWindow
    Implements IWinManagerReferenceSelection(Of docFTVRSchedaARRow)

#Region " PROCEDURE RIGUARDANTI LA GESTIONE DEI COMANDI E DEI DELEGATE (ISupportsCommandDelegate) "
    ''' <summary>
    ''' Fills dicCommandDelegate, which CommandDelegate reads to answer window-manager command
    ''' lookups. Until this runs, the dictionary is Nothing and every lookup returns Nothing. The
    ''' keys use the default comparer, so a command string must match its key with the same case,
    ''' e.g. "AddPicture" and not "addpicture".
    ''' </summary>
    Private Sub priInitializeTools()
        dicCommandDelegate = New Dictionary(Of String, EventHandler(Of EventArgs)) From {
            {"Navigate", AddressOf command_Navigate},
            {"SelectObject", AddressOf command_SelectObject},
            {"SelectMasterCartello", AddressOf command_SelectMasterCartello},
            {"UnSelectShadowCartello", AddressOf command_UnSelectShadowCartello},
            {"SelectMasterPericolo", AddressOf command_SelectMasterPericolo},
            {"UnSelectShadowPericolo", AddressOf command_UnSelectShadowPericolo},
            {"SelectRequisito", AddressOf command_SelectRequisito},
            {"UnSelectRequisito", AddressOf command_UnSelectRequisito},
            {"ChangeValue", AddressOf command_ChangeValue},
            {"AddPicture", AddressOf command_AddPicture},
            {"EditPictureText", AddressOf command_EditPictureText},
            {"DeletePicture", AddressOf command_DeletePicture}
        }
    End Sub
    ''' <summary>
    ''' Returns the handler registered for sCommand, or Nothing if there is no handler, so callers
    ''' must check the result before invoking it.
    ''' </summary>
    Public ReadOnly Property CommandDelegate(sCommand As String) As EventHandler(Of EventArgs) Implements IWinManagerReferenceWindow.CommandDelegate
        Get
            Dim e As EventHandler(Of EventArgs) = Nothing
            ' AndAlso short-circuits, so TryGetValue is never called on a Nothing or empty
            ' dictionary. In those cases, and when the key is absent, the result stays Nothing.
            If dicCommandDelegate IsNot Nothing AndAlso dicCommandDelegate.Count > 0 AndAlso
                Not dicCommandDelegate.TryGetValue(sCommand, e) Then e = Nothing
            Return e
        End Get
    End Property

#End Region

#Region " IMPLEMENTAZIONE DEI DELEGATE DICHIARATI"

#End Region

#Region " GESTIONE DEGLI EVENTI D'Interface"

#Region " InterfaceRowSelection(Of T) "
    ''' <summary>Dichiara che la struttura è cambiata</summary>
    Protected Friend Overloads Sub OnSelectedARChanged(ByVal row As docFTVRSchedaARRow)
        ' Creates the event arguments only when at least one handler is stored, so no object is
        ' allocated for a selection change nobody listens to.
        If Events("SelectedARChanged") IsNot Nothing Then
            Dim e As New Framework.EventArgs(Of docFTVRSchedaARRow)(row)
            RaiseEvent SelectedARChanged(Me, e)
        End If
    End Sub
    ''' <summary>
    ''' Stores the handlers in the component's Events list under the key "SelectedARChanged" rather
    ''' than in a field of its own. The interface's SelectedRowChanged event is served by this same
    ''' storage, so subscribing through either name reaches the same handlers.
    ''' </summary>
    Public Custom Event SelectedARChanged As EventHandler(Of Framework.EventArgs(Of docFTVRSchedaARRow)) Implements IWinManagerReferenceSelection(Of docFTVRSchedaARRow).SelectedRowChanged
        AddHandler(ByVal value As EventHandler(Of Framework.EventArgs(Of docFTVRSchedaARRow)))
            ' The first subscriber goes in through Events.AddHandler. Later subscribers are
            ' combined with the stored delegate and written back under the same key.
            Dim e As EventHandler(Of Framework.EventArgs(Of docFTVRSchedaARRow)) = CType(Events("SelectedARChanged"), EventHandler(Of Framework.EventArgs(Of docFTVRSchedaARRow)))
            If e Is Nothing Then
                Events.AddHandler("SelectedARChanged", value)
                Return
            End If
            Events("SelectedARChanged") = CType([Delegate].Combine(e, value), EventHandler(Of Framework.EventArgs(Of docFTVRSchedaARRow)))
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of Framework.EventArgs(Of docFTVRSchedaARRow)))
            ' Delegate.Remove returns Nothing once the last handler is gone, which leaves the
            ' entry empty. The next AddHandler then takes the first-subscriber branch again.
            Dim e As EventHandler(Of Framework.EventArgs(Of docFTVRSchedaARRow)) = CType(Events("SelectedARChanged"), EventHandler(Of Framework.EventArgs(Of docFTVRSchedaARRow)))
            If e Is Nothing Then
                Events.RemoveHandler("SelectedARChanged", value)
                Return
            End If
            Events("SelectedARChanged") = CType([Delegate].Remove(e, value), EventHandler(Of Framework.EventArgs(Of docFTVRSchedaARRow)))
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As Framework.EventArgs(Of docFTVRSchedaARRow))
            ' Reads the combined delegate at raise time and invokes each subscribed handler in
            ' subscription order. With no subscribers it does nothing.
            Dim g As EventHandler(Of Framework.EventArgs(Of docFTVRSchedaARRow)) = CType(Events("SelectedARChanged"), EventHandler(Of Framework.EventArgs(Of docFTVRSchedaARRow)))
            If g IsNot Nothing Then
                g.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

#End Region

#Region " GESTIONE AL PASSAGGIO DELL'INTERFACCIA lSupportsEditState"
    ''' <summary>Bubbling event that will be risen when controls invoke "RequestEditState"</summary>
    ''' <remarks>Private to avoid accidental invoke from derivated class</remarks>
    Public Custom Event GettingISupportsEditState As EventHandler(Of Framework.EventArgs(Of enEditMenuState)) Implements ISupportsEditExtended.GettingISupportsEditState
        AddHandler(ByVal value As EventHandler(Of Framework.EventArgs(Of enEditMenuState)))
            ' Uses the same Events-list storage as SelectedARChanged, under its own key
            ' "GettingISupportsEditState", so the two events never share handlers.
            Dim e As EventHandler(Of Framework.EventArgs(Of enEditMenuState)) = CType(Events("GettingISupportsEditState"), EventHandler(Of Framework.EventArgs(Of enEditMenuState)))
            If e Is Nothing Then
                Events.AddHandler("GettingISupportsEditState", value)
                Return
            End If
            Events("GettingISupportsEditState") = CType([Delegate].Combine(e, value), EventHandler(Of Framework.EventArgs(Of enEditMenuState)))
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of Framework.EventArgs(Of enEditMenuState)))
            Dim e As EventHandler(Of Framework.EventArgs(Of enEditMenuState)) = CType(Events("GettingISupportsEditState"), EventHandler(Of Framework.EventArgs(Of enEditMenuState)))
            If e Is Nothing Then
                Events.RemoveHandler("GettingISupportsEditState", value)
                Return
            End If
            Events("GettingISupportsEditState") = CType([Delegate].Remove(e, value), EventHandler(Of Framework.EventArgs(Of enEditMenuState)))
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As Framework.EventArgs(Of enEditMenuState))
            Dim g As EventHandler(Of Framework.EventArgs(Of enEditMenuState)) = CType(Events("GettingISupportsEditState"), EventHandler(Of Framework.EventArgs(Of enEditMenuState)))
            If g IsNot Nothing Then
                g.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

#End Region

#End Region

#Region " INIZIALIZZAZIONE DEL FORM (ISupportsInitialize) "
    ''' <summary>
    ''' Creates the dataset, then the helper and counter that wrap it. The counter takes its
    ''' connection string from the "Counter" connection. The grid is then bound to the dataset's
    ''' "Requisito" table, and MyBase.Init runs last, after all of these objects exist.
    ''' </summary>
    Public Overrides Function Init() As Boolean
        ConsumerDataSource = New cemfuDataSet
        cDsHelper = New clDataSetHelper(ConsumerDataSource)
        cCount = New clContatore(BaseApp.Current.ConnectionMan.MyConnection("Counter").ConnectionString,
                                 ConsumerDataSource)

        If grdMan IsNot Nothing Then
            grdMan.Init(ConsumerDataSource, "Requisito")
        End If

        ' Prefers the ImmaginiVRQAllegate profile, falls back to Generico, and otherwise uses
        ' none. Assigning Nothing through FSProfile also hides panFSInfo.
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
    ''' Acts only in sync mode, and only when the ObjectToSearch parameter is a non-empty Guid.
    ''' Errors are logged, never rethrown, and the function returns False whether or not anything
    ''' was selected.
    ''' </summary>
    Public Overrides Function ActivateWithParameters(args As OpenDocFormEventArgs) As Boolean
        Dim vs As Object = Nothing
        Dim rowRISK As cemfuDataSet.docFTVRSchedaRow
        Dim rows() As cemfuDataSet.relVRSchedaRequisitoRow
        Dim rowReq As cemfuDataSet.RequisitoRow

        Try
            If IsSync AndAlso args.Parameters.TryGetValue(enDefaultParameters.ObjectToSearch.ToString, vs) AndAlso vs IsNot Nothing AndAlso TypeOf (vs) Is System.Guid Then
                Dim gSearch As Guid = CType(vs, Guid)
                If gSearch <> Guid.Empty Then
                    Using New clWaitCursor
                        With CType(ConsumerDataSource, cemfuDataSet)
                            ' Resolves the GUID from the innermost table outward. A GUID of a
                            ' docFTVRSchedaARCampo row yields its parent AR row and then that
                            ' row's card. A GUID of an AR row yields that row and its card. A GUID
                            ' of a card yields only the card, with rowAR left as Nothing.
                            Dim rowARField As cemfuDataSet.docFTVRSchedaARCampoRow = .docFTVRSchedaARCampo.FindByGUID(gSearch)
                            Dim rowAR As docFTVRSchedaARRow = If(rowARField Is Nothing, .docFTVRSchedaAR.FindByGUID(gSearch), rowARField.docFTVRSchedaARRow)
                            rowRISK = If(rowAR Is Nothing, .docFTVRScheda.FindByGUID(gSearch), rowAR.docFTVRSchedaRow)
                            ' When no card is found, rows is Nothing and nothing gets selected,
                            ' even if the GUID matched an AR or field row.
                            rows = If(rowRISK Is Nothing, Nothing, rowRISK.GetrelVRSchedaRequisitoRows)
                            If rows IsNot Nothing AndAlso rows.Length > 0 Then
                                rowReq = Nothing
                                ' Takes the first relation row whose RequisitoRow is set and
                                ' ignores the rest. If none has one, no selection is made at all.
                                For Each relRow As relVRSchedaRequisitoRow In rows
                                    If relRow.RequisitoRow IsNot Nothing Then
                                        rowReq = relRow.RequisitoRow
                                        Exit For
                                    End If
                                Next
                                If rowReq IsNot Nothing Then
                                    ' Selects from outer to inner: the requisito first, then its
                                    ' tree node, then the card, and finally the AR row when the
                                    ' GUID reached that deep. Each setter refreshes its own view
                                    ' as it goes.
                                    Me.SelectedRequisito = rowReq
                                    Me.tvStruttura.EnsureVisibleInTree(Me.SelectedRequisito, False)
                                    If rowRISK IsNot Nothing Then
                                        Me.SelectedCard = rowRISK
                                        If rowAR IsNot Nothing Then Me.SelectedRow = rowAR
                                    End If
                                End If
                            End If
                        End With
                    End Using
                End If
            End If

        Catch ex As Exception
            ' Logs any failure during lookup or selection, so a bad GUID or a missing dataset
            ' leaves the form as it was instead of propagating.
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return False
    End Function
#End Region

#Region " Properties "
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Protected Overrides ReadOnly Property FactoryConfiguration() As String
        Get
            Return "cemfu.sqlclient"
        End Get
    End Property
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Protected Overrides ReadOnly Property FactoryDataPath() As String
        Get
            ' Data files are looked up in the directory the application runs from.
            Return My.Application.Info.DirectoryPath
        End Get
    End Property
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overrides ReadOnly Property DataMemberTable() As String
        Get
            Return "docFTVR"
        End Get
    End Property
    ''' <summary>
    ''' Builds one title from CI and Tipo and writes it to the tooltip, the window text and the tab.
    ''' "CR2" and "CK1" get their own suffix, and any other value, including an empty Tipo, gets
    ''' "(Valutazione)". For example, a document with CI "A12" and Tipo "ck1" is uppercased to "CK1"
    ''' by SelectedDocument and becomes "A12 (Check list)".
    ''' </summary>
    Protected Overrides Sub proUpdateTitle()
        Dim sTitle As String = String.Empty
        If Tipo = "CR2" Then
            sTitle = BaseApp.GetStringFormat("{0} (Conformità RESS)", CI)
        ElseIf Tipo = "CK1" Then
            sTitle = BaseApp.GetStringFormat("{0} (Check list)", CI)
        Else
            sTitle = BaseApp.GetStringFormat("{0} (Valutazione)", CI)
        End If

        ToolTipText = sTitle
        Me.Text = sTitle
        TabText = sTitle
    End Sub
    ''' <summary>
    ''' Tries the base lookup first. If that fails, it asks the window manager to show the
    ''' "FascicoloTecnico" node for Parameters.ObjectGUID. Exceptions are logged and give False.
    ''' </summary>
    Protected Overrides Function proEnsureVisibleInTree() As Boolean
        Dim boOK As Boolean = False
        Try
            boOK = MyBase.proEnsureVisibleInTree()
            If Not boOK Then
                boOK = Jallavik.Framework.UI.FormManager.FormManager(Of Core.WinManager.WinManager).Current.EnsureVisibleInTree("FascicoloTecnico", Me.Parameters.ObjectGUID, False, False)
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boOK
    End Function

    Protected Overrides Function proERRUnsaved() As Boolean
        ' Every error code here is shifted by iErrorCodeIncrement. Only the Tipo setter changes
        ' it, to 2000 for "CR2" and 4000 for "CK1".
        Return BaseApp.Current.EventMan.Generate(14050 + iErrorCodeIncrement, CI)
    End Function
    Protected Overrides Function proErrUpdateItem(ex As System.Exception) As Boolean
        ' Chooses the code by the kind of failure. No exception gives 14045, a
        ' DBConcurrencyException gives 14047 and anything else gives 14046, each plus the offset.
        ' For example, a concurrency failure on a "CK1" document reports 14047 + 4000 = 18047.
        If ex Is Nothing Then
            Return BaseApp.Current.EventMan.Generate(14045 + iErrorCodeIncrement, CI)
        ElseIf TypeOf ex Is DBConcurrencyException Then
            Return BaseApp.Current.EventMan.Generate(14047 + iErrorCodeIncrement, ex, CI)
        Else
            Return BaseApp.Current.EventMan.Generate(14046 + iErrorCodeIncrement, ex, CI)
        End If
    End Function

    ''' <summary>See base class for description</summary>
    ''' <value>The name key</value>
    ''' <returns>Current key</returns>
    ''' <remarks>Key never empty/null/nothing</remarks>
    Public Overrides Property ExtraParameters(sKey As String) As Object
        Get
            Return MyBase.ExtraParameters(sKey)
        End Get
        Set(ByVal value As Object)
            ' The base class stores every value first, so the three GUID properties are an
            ' additional effect on top of that storage.
            MyBase.ExtraParameters(sKey) = value
            If value IsNot Nothing Then
                ' A Guid value is used as is. Anything else is converted to a string and parsed,
                ' and a value that cannot be parsed leaves gUnit as Guid.Empty.
                Dim gUnit As Guid = If(TypeOf (value) Is Guid, CType(value, Guid), Guid.Empty)
                If gUnit = Guid.Empty AndAlso Not Guid.TryParse(value.ToString, gUnit) Then
                    gUnit = Guid.Empty
                End If
                ' Empty GUIDs and keys other than the three below change nothing beyond the base
                ' storage. Keys are matched with exact case.
                If gUnit <> Guid.Empty Then
                    Select Case sKey
                        Case "GUIDP"
                            Me.GUIDP_Macchina = gUnit
                        Case "GUIDP_AZIENDA"
                            Me.GUIDP_Azienda = gUnit
                        Case "GUIDP_PROGETTO"
                            Me.GUIDP_Progetto = gUnit
                    End Select
                End If
            End If
        End Set
    End Property
#End Region

#Region " Proprieta aggiuntive "
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overrides Property EnableControls As Boolean
        Get
            Return boEnableControls
        End Get
        Set(ByVal value As Boolean)
            ' The flag is stored before the controls are touched. Each control is null-checked, so
            ' this can be set before the controls exist.
            boEnableControls = value

            If barStruttura IsNot Nothing Then
                ' Enables or disables the Add, Tool and Edit commands together, so the structure
                ' bar never has only some of them available.
                barStruttura.CommandEnabled(enGenericTreeStructureEditCommandTypes.Add) = value
                barStruttura.CommandEnabled(enGenericTreeStructureEditCommandTypes.Tool) = value
                barStruttura.CommandEnabled(enGenericTreeStructureEditCommandTypes.Edit) = value
            End If

            '@@@ GESTIONE DEGLI ACTIONPACKS
            If barTitolo IsNot Nothing Then barTitolo.ReadOnly = (Not value)
            If mnuARAdd IsNot Nothing Then mnuARAdd.Enabled = value
            If buAROpzioni IsNot Nothing Then buAROpzioni.Enabled = value

            '@@@ GESTIONE DEI CONTROLLI
            If grdAR IsNot Nothing Then grdAR.ReadOnly = (Not value)
            If barScheda IsNot Nothing Then barScheda.ReadOnly = (Not value)
        End Set
    End Property
    ''' <summary>Documento da cui si è partiti per creare questa VR</summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedDocument As cemfuDataSet.FascicoloTecnicoRow
        Get
            Return rowSelectedDocument
        End Get
        Protected Set(ByVal value As cemfuDataSet.FascicoloTecnicoRow)
            ' Derives the document state from the row. Localizzazione is trimmed and uppercased,
            ' defaulting to "IT", so " en " becomes "EN". Tipo is uppercased and defaults to
            ' "VR1", and CI defaults to empty. Assigning Nothing clears all three to empty.
            ' Setting Tipo runs its own setter, which can change tooltips and the error-code
            ' offset.
            rowSelectedDocument = value
            If value IsNot Nothing Then
                LocalizzazioneDocumento = If(value.IsLocalizzazioneNull, "IT", value.Localizzazione.Trim.ToUpperInvariant)
                Tipo = If(value.IsTipoNull, "VR1", value.Tipo.ToUpperInvariant)
                CI = If(value.IsCINull, String.Empty, value.CI)
            Else
                LocalizzazioneDocumento = String.Empty
                Tipo = String.Empty
                CI = String.Empty
            End If
        End Set
    End Property
    ''' <summary>Requisito attivamente selezionato in tvStruttura</summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedRequisito As cemfuDataSet.RequisitoRow
        Get
            Return rowSelectedRequisito
        End Get
        Protected Set(ByVal value As cemfuDataSet.RequisitoRow)
            ' Assigning Nothing always refreshes the view, even when nothing was selected. A
            ' non-null value refreshes it only when it is a different row object, since IsNot
            ' compares references, not contents.
            If value Is Nothing Then
                rowSelectedRequisito = Nothing
                priViewRequisito(rowSelectedRequisito)
            ElseIf rowSelectedRequisito IsNot value Then
                rowSelectedRequisito = value
                priViewRequisito(rowSelectedRequisito)
            End If
        End Set
    End Property
    ''' <summary>RischioSchedaRow attivamente selezionato</summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedCard As cemfuDataSet.docFTVRSchedaRow
        Get
            Return rowSelectedCard
        End Get
        Protected Set(ByVal value As cemfuDataSet.docFTVRSchedaRow)
            ' Follows the same rule as SelectedRequisito: Nothing always refreshes the card view,
            ' and the same row object is ignored.
            If value Is Nothing Then
                rowSelectedCard = Nothing
                priViewScheda(rowSelectedCard)
            ElseIf rowSelectedCard IsNot value Then
                rowSelectedCard = value
                priViewScheda(rowSelectedCard)
            End If
        End Set
    End Property
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Private Property SelectedRow As docFTVRSchedaARRow Implements IWinManagerReferenceSelection(Of docFTVRSchedaARRow).SelectedRow
        Get
            Return rowSelectedAR
        End Get
        Set(ByVal value As docFTVRSchedaARRow)
            ' Commits any pending grid edit before a new row is shown, so the edit is not lost
            ' when the grid moves to another row.
            If value IsNot Nothing AndAlso grdAR IsNot Nothing Then grdAR.EndEdit()
            ' Nothing always refreshes the view and raises SelectedARChanged. Reassigning the
            ' current row does neither.
            If value Is Nothing Then
                rowSelectedAR = Nothing
                priViewAR(rowSelectedAR)
                OnSelectedARChanged(value)
            ElseIf rowSelectedAR IsNot value Then
                rowSelectedAR = value
                priViewAR(rowSelectedAR)
                OnSelectedARChanged(value)
            End If
        End Set
    End Property
    ''' <summary>Codice tecnico della qualifica</summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property LocalizzazioneDocumento As String
        Get
            Return sLocalizzazioneDocumento
        End Get
        Protected Set(ByVal value As String)
            sLocalizzazioneDocumento = value
        End Set
    End Property
    ''' <summary>Codice tecnico della qualifica</summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Tipo As String
        Get
            Return sTipo
        End Get
        Protected Set(ByVal value As String)
            sTipo = value
            ' Compares with exact case, which matches the uppercased value that SelectedDocument
            ' supplies. "CR2" also needs mnuARAdd and buAROpzioni to exist, since they are used
            ' without a null check. Other values leave iErrorCodeIncrement unchanged.
            If value = "CR2" Then
                Me.mnuARAdd.ToolTipText = BaseApp.GetString("Aggiungi nuova conformità RESS (CR)")
                Me.buAROpzioni.ToolTipText = BaseApp.GetString("Strumenti di gestione per le conformità RESS (CR)")
                Me.buAROpzioni.Tag = "VR1.DOC.CR"
                iErrorCodeIncrement = 2000
            ElseIf value = "CK1" Then
                iErrorCodeIncrement = 4000
            End If
        End Set
    End Property
#End Region

#Region " Variabili varie"
    ''' <summary>File Sharing Profile associato al contenitore</summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overrides Property FSProfile As clFileSharingProfile
        Get
            Return cFSProfile
        End Get
        Set(ByVal value As clFileSharingProfile)
            ' Keeps only an enabled profile. An enabled profile shows panFSInfo with the server as
            ' text and the profile's ToString as tooltip. Nothing or a disabled profile is stored
            ' as Nothing and hides the panel.
            If value IsNot Nothing AndAlso value.Enabled Then
                cFSProfile = value
                panFSInfo.Visible = True
                panFSInfo.Text = cFSProfile.Server
                panFSInfo.ToolTipText = cFSProfile.ToString
            Else
                cFSProfile = Nothing
                panFSInfo.Visible = False
            End If
        End Set
    End Property

    ''' <summary>GUID Macchina relativo al macrosistema gestito all'interno del progetto importato</summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property GUIDP_Macchina As Guid
        Get
            Return gGUIDP_Macchina
        End Get
        Protected Set(ByVal value As Guid)
            gGUIDP_Macchina = value
        End Set
    End Property

    ''' <summary>GUID Progetto da cui e' stata originata questa macchina</summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property GUIDP_Progetto As Guid
        Get
            Return gGUIDP_Progetto
        End Get
        Protected Set(ByVal value As Guid)
            gGUIDP_Progetto = value
        End Set
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property GUIDP_Azienda As Guid
        Get
            Return gGUIDP_Azienda
        End Get
        Protected Set(ByVal value As Guid)
            gGUIDP_Azienda = value
        End Set
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property SyncMode As String
        Get
            ' Resolves the mode lazily: first the system user's configuration, then the current
            ' user's, and finally "FOREGROUND". Once sSyncMode holds a non-empty value, the
            ' configuration is not read again.
            If String.IsNullOrEmpty(sSyncMode) Then
                sSyncMode = clUtente.SystemUser.Configurazione("CEM476.docFTVR.VR1.Sync.Mode")
                If String.IsNullOrEmpty(sSyncMode) Then sSyncMode = clUtente.CurrentUser.Configurazione("CEM476.docFTVR.VR1.Sync.Mode")
                If String.IsNullOrEmpty(sSyncMode) Then sSyncMode = "FOREGROUND"
            End If
            Return sSyncMode
        End Get
    End Property
#End Region

End Class
