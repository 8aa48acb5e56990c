' A document form that edits a docFTAS record, backed by a new cemfuDataSet and an optional
' file-sharing profile chosen in Init before the base initialisation runs. It maps known extra
' parameters onto GUID properties (company, project, machine, selection), which the authorisation
' members then use to grant or deny editing for the configuration roles. AbilitaControlli reads
' AutorizzazioneUtente and drives EnableControls, which switches every editing control together.
' Choosing a standards-tree node goes through SelectedNode, which in turn sets SelectedReq and
' SelectedCard and marks the form's Tag with "!" while they change. Selection of a VR row is
' published through a custom event kept in the base Events list.
Imports Jallavik.Framework
Imports Jallavik.Framework.UI
Imports Jallavik.Macchine.Core.Content
Imports Jallavik.Macchine.Core.Files.Sharing
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms.UI
Imports Jallavik.Macchine.Rules

Partial Public Class frmDocAS
    Inherits Jallavik.Macchine.Core.WinManager.Forms.frmDoc

#Region " Private constants "
#End Region

#Region " Private variables "

#End Region

#Region " Constructors "
#End Region

#Region " Events "

    ''' <summary>
    ''' Handlers live in the base Events list under the key "SelectedVRChanged", and the event also
    ''' implements the interface's SelectedRowChanged.
    ''' </summary>
    Public Shadows Custom Event SelectedVRChanged As EventHandler(Of EventArgs(Of cemfuDataSet.docFTASSchedaVRRow)) Implements Core.WinManager.Interfaces.IWinManagerReferenceSelection(Of cemfuDataSet.docFTASSchedaVRRow).SelectedRowChanged
        AddHandler(ByVal value As EventHandler(Of EventArgs(Of cemfuDataSet.docFTASSchedaVRRow)))
            ' With no stored delegate the handler is registered as the first one; otherwise it is
            ' combined with the existing chain and stored back under the same key.
            Dim handler As EventHandler(Of EventArgs(Of cemfuDataSet.docFTASSchedaVRRow)) = CType(MyBase.Events("SelectedVRChanged"), EventHandler(Of EventArgs(Of cemfuDataSet.docFTASSchedaVRRow)))
            If handler Is Nothing Then
                MyBase.Events.AddHandler("SelectedVRChanged", value)
            Else
                MyBase.Events("SelectedVRChanged") = CType([Delegate].Combine(handler, value), EventHandler(Of EventArgs(Of cemfuDataSet.docFTASSchedaVRRow)))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of EventArgs(Of cemfuDataSet.docFTASSchedaVRRow)))
            Dim handler As EventHandler(Of EventArgs(Of cemfuDataSet.docFTASSchedaVRRow)) = CType(MyBase.Events("SelectedVRChanged"), EventHandler(Of EventArgs(Of cemfuDataSet.docFTASSchedaVRRow)))
            If handler Is Nothing Then
                MyBase.Events.RemoveHandler("SelectedVRChanged", value)
            Else
                ' Delegate.Remove returns Nothing once the last handler is gone, so the key then
                ' holds Nothing and the next AddHandler takes the first-registration branch again.
                MyBase.Events("SelectedVRChanged") = CType([Delegate].Remove(handler, value), EventHandler(Of EventArgs(Of cemfuDataSet.docFTASSchedaVRRow)))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs(Of cemfuDataSet.docFTASSchedaVRRow))
            Dim handler As EventHandler(Of EventArgs(Of cemfuDataSet.docFTASSchedaVRRow)) = CType(MyBase.Events("SelectedVRChanged"), EventHandler(Of EventArgs(Of cemfuDataSet.docFTASSchedaVRRow)))
            ' Raising with no subscribers does nothing.
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
#End Region

#Region " Public methods "
    ''' <summary>
    ''' Event args are created only when someone listens; the row may be Nothing and is passed on
    ''' unchanged.
    ''' </summary>
    Protected Friend Overloads Sub OnSelectedVRChanged(row As cemfuDataSet.docFTASSchedaVRRow)
        If Not Me.Events("SelectedVRChanged") Is Nothing Then
            Dim e As New EventArgs(Of cemfuDataSet.docFTASSchedaVRRow)(row)
            RaiseEvent SelectedVRChanged(Me, e)
        End If
    End Sub
    ''' <summary>
    ''' The dataset and FSProfile are assigned before MyBase.Init is called, and the base result is
    ''' returned as this method's result.
    ''' </summary>
    Public Overrides Function Init() As Boolean
        ConsumerDataSource = New cemfuDataSet

        ' Profile precedence: ImmaginiVRQAllegate when enabled, else Generico when enabled, else
        ' no profile at all.
        If clFileSharingConnectionManager.ImmaginiVRQAllegate.Enabled Then
            FSProfile = clFileSharingConnectionManager.ImmaginiVRQAllegate
        ElseIf clFileSharingConnectionManager.Generico.Enabled Then
            FSProfile = clFileSharingConnectionManager.Generico
        Else
            FSProfile = Nothing
        End If
        Return MyBase.Init()
    End Function

#End Region

#Region " Protected methods "
    Protected Overrides ReadOnly Property FactoryConfiguration() As String
        Get
            Return "cemfu.sqlclient"
        End Get
    End Property
    ''' <summary>
    ''' Data files are looked for in the folder the application runs from.
    ''' </summary>
    Protected Overrides ReadOnly Property FactoryDataPath() As String
        Get
            Return My.Application.Info.DirectoryPath
        End Get
    End Property
    Public Overrides ReadOnly Property DataMemberTable() As String
        Get
            Return "docFTAS"
        End Get
    End Property

    Protected Overrides Sub proUpdateTitle()
        Dim s As String = String.Empty
        ' A new document (empty ObjectGUID) shows only the type description; a saved one shows "CI
        ' (type)", e.g. CI "A12" with type "Checklist" gives "A12 (Checklist)". ToolTipText is set
        ' only in the saved case.
        If Me.Parameters.ObjectGUID = Guid.Empty Then
            s = Me.GetTipologiaDS

        Else
            s = String.Format("{0} ({1})", Me.CI, Me.GetTipologiaDS)
            Me.ToolTipText = s
        End If
        Me.Text = s
        Me.TabText = s
    End Sub

    ''' <summary>
    ''' The base lookup is tried first; only when it fails is the object sought under the
    ''' "FascicoloTecnico" branch by its GUID. Any exception is logged and leaves the result False.
    ''' </summary>
    Protected Overrides Function proEnsureVisibleInTree() As Boolean
        Dim ok As Boolean = False
        Try
            ok = MyBase.proEnsureVisibleInTree()
            If Not ok Then
                ok = Framework.UI.FormManager.FormManager(Of Core.WinManager.WinManager).Current.EnsureVisibleInTree("FascicoloTecnico", Me.Parameters.ObjectGUID, False, False)
            End If
        Catch ex As Exception
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return ok
    End Function

#Region " Eventi Gestione ancora unsavedi "
    ''' <summary>
    ''' Checklists ("CKL") and every other type raise different unsaved-document events, both
    ''' carrying CI; Generate's result is returned as is.
    ''' </summary>
    Protected Overrides Function proERRUnsaved() As Boolean
        If Me.Tipologia = "CKL" Then
            Return Framework.App.BaseApp.Current.EventMan.Generate(13051, Me.CI)
        Else
            Return Framework.App.BaseApp.Current.EventMan.Generate(13050, Me.CI)
        End If
    End Function
    ''' <summary>
    ''' Event numbers form a matrix of document type (CKL or not) by error kind (no exception,
    ''' DBConcurrencyException, any other exception); only the last two pass the exception to
    ''' Generate.
    ''' </summary>
    Protected Overrides Function proErrUpdateItem(ex As Exception) As Boolean
        If Me.Tipologia = "CKL" Then
            If ex Is Nothing Then ' ERRORE DI CONSISTENZA
                Return Framework.App.BaseApp.Current.EventMan.Generate(13045, Me.CI)
            Else
                If TypeOf (ex) Is DBConcurrencyException Then ' ERRORE DI CONCURRENCY
                    Return Framework.App.BaseApp.Current.EventMan.Generate(13047, ex, Me.CI)
                Else ' ERRORE GENERICO
                    Return Framework.App.BaseApp.Current.EventMan.Generate(13046, ex, Me.CI)
                End If
            End If
        Else
            ' FASCICOLO 
            If ex Is Nothing Then ' ERRORE DI CONSISTENZA
                Return Framework.App.BaseApp.Current.EventMan.Generate(13040, Me.CI)
            Else
                If TypeOf (ex) Is DBConcurrencyException Then ' ERRORE DI CONCURRENCY
                    Return Framework.App.BaseApp.Current.EventMan.Generate(13042, ex, Me.CI)
                Else ' ERRORE GENERICO
                    Return Framework.App.BaseApp.Current.EventMan.Generate(13041, ex, Me.CI)
                End If
            End If
        End If
    End Function
#End Region

#End Region

#Region " Public properties "
    Public Overrides Property ExtraParameters(ByVal sKey As String) As Object
        Get
            Return MyBase.ExtraParameters(sKey)
        End Get
        Set(ByVal value As Object)
            ' The raw value is stored in the base first, then mirrored into a typed GUID property
            ' for the four known keys. A Guid is copied, a String is parsed with New Guid and
            ' throws FormatException when malformed, after the base already holds it; any other
            ' type or Nothing is ignored.
            MyBase.ExtraParameters(sKey) = value
            If sKey = "GUIDP" And Not value Is Nothing Then
                If TypeOf value Is Guid Then
                    Me.GUIDP_Macchina = CType(value, Guid)
                ElseIf TypeOf value Is String Then
                    Me.GUIDP_Macchina = New Guid(CType(value, String))
                End If
            ElseIf sKey = "GUIDP_AZIENDA" And Not value Is Nothing Then
                If TypeOf value Is Guid Then
                    Me.GUIDP_Azienda = CType(value, Guid)
                ElseIf TypeOf value Is String Then
                    Me.GUIDP_Azienda = New Guid(CType(value, String))
                End If
            ElseIf sKey = "GUIDP_PROGETTO" And Not value Is Nothing Then
                If TypeOf value Is Guid Then
                    Me.GUIDP_Progetto = CType(value, Guid)
                ElseIf TypeOf value Is String Then
                    Me.GUIDP_Progetto = New Guid(CType(value, String))
                End If
            ElseIf sKey = "GUIDSEL" And Not value Is Nothing Then
                If TypeOf value Is Guid Then
                    Me.GUIDSelected = CType(value, Guid)
                ElseIf TypeOf value Is String Then
                    Me.GUIDSelected = New Guid(CType(value, String))
                End If
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property AutorizzazioneMinimaRichiesta() As Framework.Users.clAutorizzazioneUtente

        Get
            ' The result is cached in cAutMin, so role checks and lookups run only until a
            ' non-Nothing value is obtained.
            If cAutMin Is Nothing Then
                If Framework.Users.clUtente.CurrentUser.Ruolo = Framework.Users.enRuoliUtente.Config_2 Or Framework.Users.clUtente.CurrentUser.Ruolo = Framework.Users.enRuoliUtente.Config_1 Then
                    ' Relations are loaded before GUIDP_Azienda and GUIDP_Progetto are read below.
                    MyBase.proLoadRelazioni()


                    cAutMin = Framework.Users.clUtente.LibreriaAutorizzazioni(12354)

                    ' Config_2 is granted Tutto on the company GUID, Config_1 on the project GUID;
                    ' any other role uses authorisation 12305 unchanged.
                    If cAutMin IsNot Nothing AndAlso Framework.Users.clUtente.CurrentUser.Ruolo = Framework.Users.enRuoliUtente.Config_2 Then
                        cAutMin.ValorePerGUID(Me.GUIDP_Azienda) = Framework.Users.enValoreAutorizzazione.Tutto
                    ElseIf cAutMin IsNot Nothing Then
                        cAutMin.ValorePerGUID(Me.GUIDP_Progetto) = Framework.Users.enValoreAutorizzazione.Tutto
                    End If

                Else
                    cAutMin = Framework.Users.clUtente.LibreriaAutorizzazioni(12305)
                End If
            End If
            ' When the library has no entry, the base requirement is used and cached as well.
            If cAutMin Is Nothing Then
                cAutMin = MyBase.AutorizzazioneMinimaRichiesta
            End If
            Return cAutMin
        End Get
    End Property


    Public Overrides Property AutorizzazioneUtente() As Framework.Users.clAutorizzazioneUtente
        Get
            Return MyBase.AutorizzazioneUtente
        End Get

        Set(ByVal value As Framework.Users.clAutorizzazioneUtente)
            'Imposto l'autorizzazione top del documento sia quella GUID dell'impianto oppure quella generica
            If (Framework.Users.clUtente.CurrentUser.Ruolo = Framework.Users.enRuoliUtente.Config_1 Or Framework.Users.clUtente.CurrentUser.Ruolo = Framework.Users.enRuoliUtente.Config_2) AndAlso (value.ID = 12354 Or value.ID = 12374) _
            AndAlso value.ValorePerGUID(Me.Parameters.ObjectGUID) = Framework.Users.enValoreAutorizzazione.Nega Then

                ' Imposto il valore in funzione della GUID
                Me.proLoadRelazioni()
                If value.ValorePerGUID(Me.GUIDP_Azienda) = 255 Or value.ValorePerGUID(Me.GUIDP_Progetto) = 255 Then
                    If Not Me.Parameters.ObjectGUID = Guid.Empty Then
                        value.ValorePerGUID(Me.Parameters.ObjectGUID) = Framework.Users.enValoreAutorizzazione.Tutto
                    End If
                End If
            End If

            MyBase.AutorizzazioneUtente = value

        End Set
    End Property

    Overrides Function ControllaCondizioni() As Boolean
        ' Conditions pass only when the database revision check succeeds.
        Return Framework.App.BaseApp.Current.EventMan.DBRevisionCheck(32)
    End Function
    Overrides Property EnableControls() As Boolean
        Get
            Return Me.boEnableControls
        End Get
        Set(ByVal Value As Boolean)
            ' The flag is stored first so the getter reflects it; grid and note editor become
            ' read-only instead of disabled.
            Me.boEnableControls = Value
            Me.buApp.Enabled = Value
            Me.buCon.Enabled = Value
            Me.buTecnico.Enabled = Value
            Me.buData.Enabled = Value
            buVRNew.Enabled = Value
            buVROpzioni.Enabled = Value
            buTreeTools.Enabled = Value
            grdVR.ReadOnly = Not Value
            rtfEditorNote.ReadOnlyText = Not Value
            ' disabilito le norme
            txtNormeBC.Enabled = Value
            txtNormeC.Enabled = Value
            txtNormeA.Enabled = Value
            txtNormeCENELEC.Enabled = Value
            ' The picture toolbar may not exist, so it is switched only when present.
            If Me.tbrPictures IsNot Nothing Then
                Me.tbrPictures.Enabled = Value
            End If

        End Set
    End Property

    Overrides Sub AbilitaControlli()
        Dim aut As Framework.Users.clAutorizzazioneUtente = Me.AutorizzazioneUtente
        ' For authorisations 12354 and 12374, editing is enabled when any one of the company,
        ' project or document GUID values equals 255. Example: project 255, others Nega, gives
        ' enabled. Other authorisations use the base rule.
        If aut.ID = 12354 Or aut.ID = 12374 Then
            If aut.ValorePerGUID(Me.GUIDP_Azienda) = 255 Or aut.ValorePerGUID(Me.GUIDP_Progetto) = 255 Or aut.ValorePerGUID(Me.Parameters.ObjectGUID) = 255 Then
                Me.EnableControls = True
            Else
                Me.EnableControls = False
            End If
        Else
            MyBase.AbilitaControlli()
        End If
    End Sub

    Public Property FiltroSchede() As String
        Get
            Return sFiltroSchede
        End Get
        Set(ByVal Value As String)
            sFiltroSchede = Value
        End Set
    End Property

    Public Property SelectedNode() As clNodoNorma
        Get
            Return nSelectedNode
        End Get
        Set(ByVal Value As clNodoNorma)
            nSelectedNode = Value
            ' Setting Nothing only clears the field; the requirement, card and panels keep their
            ' current state.
            If nSelectedNode Is Nothing Then
            Else

                ' Tag holds "!" while the dependent selections below are changed and is reset to
                ' empty at the end.
                Me.Tag = "!"

                Me.uRequisito.Codice = Me.nSelectedNode.CompleteIndex
                Me.uRequisito.Titolo = Me.nSelectedNode.Title
                Me.labScheda.Text = Framework.App.BaseApp.GetString("Scheda") & Environment.NewLine & Me.nSelectedNode.Scheda

                ' Only non-chapter nodes map to a Requisito row, found by the node's GUID.
                If Me.nSelectedNode.IsCapitolo = False Then
                    Dim uRequisito As cemfuDataSet.RequisitoRow = CType(Me.ConsumerDataSource, cemfuDataSet).Requisito.FindByGUID(Me.nSelectedNode.GUID)
                    If uRequisito IsNot Nothing Then
                        Me.SelectedReq = uRequisito
                        ' genero la selected Card necessaria comunque al controllo formule a prescindere dallo schow formule
                        Dim schede() As cemfuDataSet.docFTASSchedaRow = uRequisito.GetdocFTASSchedaRows()
                        Dim uScheda As cemfuDataSet.docFTASSchedaRow = Nothing
                        ' The card is the first row not marked Deleted, e.g. [deleted, A, B] gives
                        ' A; if all are deleted the card is Nothing.
                        If schede.Length = 1 Then
                            If schede(0).RowState <> DataRowState.Deleted Then
                                uScheda = schede(0)
                            End If
                        Else
                            For Each s As cemfuDataSet.docFTASSchedaRow In schede
                                If s.RowState <> DataRowState.Deleted Then
                                    uScheda = s
                                    Exit For
                                End If
                            Next
                        End If

                        Me.SelectedCard = uScheda
                    Else
                        ' Requirement, card and row are cleared together; when a requirement is
                        ' found SelectedRow is left untouched.
                        Me.SelectedReq = Nothing
                        Me.SelectedCard = Nothing
                        Me.SelectedRow = Nothing

                    End If
                Else
                    Me.SelectedReq = Nothing
                    Me.SelectedCard = Nothing
                    Me.SelectedRow = Nothing
                End If
                Me.Tag = String.Empty

            End If
        End Set
    End Property
    Public Property SelectedReq() As cemfuDataSet.RequisitoRow
        Get
            Return rowSelectedReq
        End Get
        Set(ByVal Value As cemfuDataSet.RequisitoRow)
            rowSelectedReq = Value
            ' SelectedNode is read only when Value is not Nothing, so a requirement must be set
            ' after its node. A null DS shows as empty rich text.
            If rowSelectedReq IsNot Nothing AndAlso Me.SelectedNode.IsCapitolo = False Then
                Dim s As String = If(rowSelectedReq.IsDSNull, String.Empty, rowSelectedReq.DS)
                Me.rtfRequisito.Rtf = s
                Me.rtfRequisito.Enabled = True
                Me.panSchedaRequisito.Visible = True
            Else
                ' Clearing also hides the icon and details panels, which the found case leaves as
                ' they are.
                Me.rtfRequisito.Enabled = False
                Me.rtfRequisito.Text = String.Empty
                Me.panIcona.Visible = False
                Me.panSchedaRequisito.Visible = False
                Me.panSchedaDettagli.Visible = False
            End If
        End Set
    End Property

#End Region

End Class
