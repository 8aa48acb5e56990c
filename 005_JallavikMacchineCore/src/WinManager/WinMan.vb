Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Docking
Imports Jallavik.Framework.UI.Docking.Core
Imports Jallavik.Framework.UI.Docking.Interfaces
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Macchine.Core.WinManager.Events
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Core.WinManager.Extensions
Imports System.Windows.Forms
Imports System.ComponentModel
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Interfaces

Namespace WinManager
    ''' <summary>
    ''' Window manager for the docking UI. It holds the registered form types, the main display
    ''' session and the helper windows that can locate objects in a tree. Use Current; the
    ''' constructors are private.
    ''' </summary>
    Public Class WinMan
        Implements IWinManagerHelper

#Region "Static"
        ''' <summary>
        ''' Current singleton instance
        ''' </summary>
        Private Shared cCurrent As WinMan

        ''' <summary>
        ''' Current singleton
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared ReadOnly Property Current() As WinMan
            Get
                ' Built on first access. The constructor scans the application folder for forms
                ' assemblies, so the first call pays the loading cost and every form type found
                ' there is registered before any open call.
                If cCurrent Is Nothing Then cCurrent = New WinMan()
                Return cCurrent
            End Get
        End Property

        ''' <summary>
        ''' Evento per rigenerare i form on demand
        ''' </summary>
        Public Const RELOAD_EVENT As String = "Reload"

#End Region 'Static

#Region "Constructors"
        Private Sub New()
            ' The singleton always scans the application's own folder.
            Me.New(My.Application.Info.DirectoryPath)
        End Sub

        Private Sub New(ByVal sPercorso As String)
            MyBase.new()

            ' The session is created lazily by MainDisplaySession, and the dock panel is set by
            ' Init.
            Me.cMainDisplaySession = Nothing

            Me.cDockPanelParent = Nothing

            ' Aggiunge i tipi dei form del current appdomain
            AddFormTypes(sPercorso)
        End Sub
#End Region 'Constructors

#Region "Public events"
#Region "eInitDockPanel"
        ''' <summary>
        ''' Handlers live in the shared EventHandlerList under this literal key. The same string
        ''' must be used in AddHandler, RemoveHandler, RaiseEvent and the guard in the matching On
        ''' method; the other events follow the same pattern.
        ''' </summary>
        Public Custom Event eInitDockPanel As CancelEventHandler
            AddHandler(ByVal value As CancelEventHandler)
                Dim d As CancelEventHandler = CType(Me.Events.Item("eInitDockPanel"), CancelEventHandler)
                If d Is Nothing Then
                    Me.Events.AddHandler("eInitDockPanel", value)
                Else
                    Me.Events.Item("eInitDockPanel") = CType([Delegate].Combine(d, value), CancelEventHandler)
                End If
            End AddHandler
            RemoveHandler(ByVal value As CancelEventHandler)
                Dim d As CancelEventHandler = CType(Me.Events.Item("eInitDockPanel"), CancelEventHandler)
                If d Is Nothing Then
                    Me.Events.RemoveHandler("eInitDockPanel", value)
                Else
                    Me.Events.Item("eInitDockPanel") = CType([Delegate].Remove(d, value), CancelEventHandler)
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs)
                Dim d As CancelEventHandler = CType(Me.Events.Item("eInitDockPanel"), CancelEventHandler)
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        Protected Overridable Function OnInitDockPanel(ByVal dp As DockPanel) As Boolean
            'Default: go ahead
            Dim boRet As Boolean = True

            'Call event handlers
            If Me.cEvents IsNot Nothing AndAlso Me.Events.Item("eInitDockPanel") IsNot Nothing Then
                ' Cancel starts False. A handler sets it True to report failure, and the method
                ' returns the inverse.
                Dim args As New CancelEventArgs(Not boRet)
                RaiseEvent eInitDockPanel(dp, args)
                boRet = Not args.Cancel
            End If

            Return boRet
        End Function
#End Region 'eInitDockPanel

#Region "eResetDockPanel"
        Public Custom Event eResetDockPanel As EventHandler
            AddHandler(ByVal value As EventHandler)
                Dim d As EventHandler = CType(Me.Events.Item("eResetDockPanel"), EventHandler)
                If d Is Nothing Then
                    Me.Events.AddHandler("eResetDockPanel", value)
                Else
                    Me.Events.Item("eResetDockPanel") = CType([Delegate].Combine(d, value), EventHandler)
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler)
                Dim d As EventHandler = CType(Me.Events.Item("eResetDockPanel"), EventHandler)
                If d Is Nothing Then
                    Me.Events.RemoveHandler("eResetDockPanel", value)
                Else
                    Me.Events.Item("eResetDockPanel") = CType([Delegate].Remove(d, value), EventHandler)
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
                Dim d As EventHandler = CType(Me.Events.Item("eResetDockPanel"), EventHandler)
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        Public Overridable Sub OnResetDockPanel()
            ' Detaches the ContentAdded handler attached by Init, so DockPanelParent must already
            ' be set. The helper client list is not cleared.
            RemoveHandler DockPanelParent.ContentAdded, AddressOf Me.DockPanelRef_ContentAdded

            'Call event handlers
            If Me.cEvents IsNot Nothing AndAlso Me.Events.Item("eResetDockPanel") IsNot Nothing Then
                RaiseEvent eResetDockPanel(Me, EventArgs.Empty)
            End If
        End Sub
#End Region 'eResetDockPanel

#Region "eLoadDockPanel"
        Public Custom Event eLoadDockPanel As CancelEventHandler
            AddHandler(ByVal value As CancelEventHandler)
                Dim d As CancelEventHandler = CType(Me.Events.Item("eLoadDockPanel"), CancelEventHandler)
                If d Is Nothing Then
                    Me.Events.AddHandler("eLoadDockPanel", value)
                Else
                    Me.Events.Item("eLoadDockPanel") = CType([Delegate].Combine(d, value), CancelEventHandler)
                End If
            End AddHandler
            RemoveHandler(ByVal value As CancelEventHandler)
                Dim d As CancelEventHandler = CType(Me.Events.Item("eLoadDockPanel"), CancelEventHandler)
                If d Is Nothing Then
                    Me.Events.RemoveHandler("eLoadDockPanel", value)
                Else
                    Me.Events.Item("eLoadDockPanel") = CType([Delegate].Remove(d, value), CancelEventHandler)
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs)
                Dim d As CancelEventHandler = CType(Me.Events.Item("eLoadDockPanel"), CancelEventHandler)
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Init raises this first. With no handler attached it returns True, so eInitDockPanel is
        ''' raised only when a load handler sets Cancel. Handlers receive the dock panel as sender.
        ''' </summary>
        Protected Overridable Function OnLoadDockPanel(ByVal dp As DockPanel) As Boolean
            'Default: go ahead
            Dim boRet As Boolean = True

            'Call event handlers
            If Me.cEvents IsNot Nothing AndAlso Me.Events.Item("eLoadDockPanel") IsNot Nothing Then
                Dim args As New CancelEventArgs(Not boRet)
                RaiseEvent eLoadDockPanel(dp, args)
                boRet = Not args.Cancel
            End If

            Return boRet
        End Function
#End Region 'eLoadDockPanel

#Region "eOpenedForm"
        Public Custom Event eOpenedForm As OpenFormEventHandler(Of OpenFormEventArgs)
            AddHandler(ByVal value As OpenFormEventHandler(Of OpenFormEventArgs))
                Dim d As OpenFormEventHandler(Of OpenFormEventArgs) = CType(Me.Events.Item("eOpenedForm"), OpenFormEventHandler(Of OpenFormEventArgs))
                If d Is Nothing Then
                    Me.Events.AddHandler("eOpenedForm", value)
                Else
                    Me.Events.Item("eOpenedForm") = CType([Delegate].Combine(d, value), OpenFormEventHandler(Of OpenFormEventArgs))
                End If
            End AddHandler
            RemoveHandler(ByVal value As OpenFormEventHandler(Of OpenFormEventArgs))
                Dim d As OpenFormEventHandler(Of OpenFormEventArgs) = CType(Me.Events.Item("eOpenedForm"), OpenFormEventHandler(Of OpenFormEventArgs))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("eOpenedForm", value)
                Else
                    Me.Events.Item("eOpenedForm") = CType([Delegate].Remove(d, value), OpenFormEventHandler(Of OpenFormEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As OpenFormEventArgs)
                Dim d As OpenFormEventHandler(Of OpenFormEventArgs) = CType(Me.Events.Item("eOpenedForm"), OpenFormEventHandler(Of OpenFormEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        Protected Overridable Sub OnOpenedForm(ByVal sender As Object, ByVal args As OpenFormEventArgs)
            ' Checking cEvents first avoids creating the handler list just to find it empty.
            If Me.cEvents IsNot Nothing AndAlso Me.Events.Item("eOpenedForm") IsNot Nothing Then
                RaiseEvent eOpenedForm(sender, args)
            End If
        End Sub
#End Region 'eOpenedForm

#Region "eClosedForm"
        Public Custom Event eClosedForm As OpenFormEventHandler(Of OpenFormEventArgs)
            AddHandler(ByVal value As OpenFormEventHandler(Of OpenFormEventArgs))
                Dim d As OpenFormEventHandler(Of OpenFormEventArgs) = CType(Me.Events.Item("eClosedForm"), OpenFormEventHandler(Of OpenFormEventArgs))
                If d Is Nothing Then
                    Me.Events.AddHandler("eClosedForm", value)
                Else
                    Me.Events.Item("eClosedForm") = CType([Delegate].Combine(d, value), OpenFormEventHandler(Of OpenFormEventArgs))
                End If
            End AddHandler
            RemoveHandler(ByVal value As OpenFormEventHandler(Of OpenFormEventArgs))
                Dim d As OpenFormEventHandler(Of OpenFormEventArgs) = CType(Me.Events.Item("eClosedForm"), OpenFormEventHandler(Of OpenFormEventArgs))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("eClosedForm", value)
                Else
                    Me.Events.Item("eClosedForm") = CType([Delegate].Remove(d, value), OpenFormEventHandler(Of OpenFormEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As OpenFormEventArgs)
                Dim d As OpenFormEventHandler(Of OpenFormEventArgs) = CType(Me.Events.Item("eClosedForm"), OpenFormEventHandler(Of OpenFormEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        Protected Overridable Sub OnClosedForm(ByVal sender As Object, ByVal args As OpenFormEventArgs)
            If Me.cEvents IsNot Nothing AndAlso Me.Events.Item("eClosedForm") IsNot Nothing Then
                RaiseEvent eClosedForm(sender, args)
            End If
        End Sub
#End Region 'eClosedForm
#End Region 'Public events

#Region "Private events"
#Region "Events"
        ''' <summary>
        ''' The list of event handler delegates
        ''' </summary>
        ''' <remarks></remarks>
        Private cEvents As EventHandlerList = Nothing

        ''' <summary>
        ''' Gets a collection of event handlers delegates for delegate types
        ''' </summary>
        ''' <value></value>
        Protected ReadOnly Property Events() As System.ComponentModel.EventHandlerList
            Get
                If cEvents Is Nothing Then cEvents = New EventHandlerList()
                Return cEvents
            End Get
        End Property
#End Region 'Events

        ''' <summary>
        ''' Riferimento incapsulato al Dockpanel del MDI Parent form
        ''' </summary>
        ''' <remarks></remarks>
        Private cDockPanelParent As DockPanel

#End Region

#Region "Public properties"
        ''' <summary>
        ''' Riferimento al Dockpanel del MDI Parent form
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property DockPanelParent() As DockPanel
            Get
                Return Me.cDockPanelParent
            End Get
            Protected Set(ByVal value As DockPanel)
                Me.cDockPanelParent = value
            End Set
        End Property

#End Region 'Public properties

#Region "Protected properties"
        ''' <summary>
        ''' Contiene ad ogni istante il riferimento agli helper aggiornati
        ''' </summary>
        ''' <remarks></remarks>
        Private lisWinManagerHelperClients As List(Of IWinManagerHelper)

        ''' <summary>
        ''' Gets a list of all available WinManagerHelper clients
        ''' </summary>
        ''' <value></value>
        Protected Overridable ReadOnly Property WinManagerHelperClients() As List(Of IWinManagerHelper)
            Get
                If Me.lisWinManagerHelperClients Is Nothing Then Me.lisWinManagerHelperClients = New List(Of IWinManagerHelper)(10)
                Return Me.lisWinManagerHelperClients
            End Get
        End Property
#End Region 'Protected properties

#Region "Private properties"
        Private dicFormTypes As Dictionary(Of String, Type)
#End Region 'Private properties

#Region "Read only properties"
        ''' <summary>
        ''' Tipi di form da rendere disponibili
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property FormTypes() As Dictionary(Of String, Type)
            Get
                If dicFormTypes Is Nothing Then Me.dicFormTypes = New Dictionary(Of String, Type)(20)
                Return Me.dicFormTypes
            End Get
        End Property

        Private cMainDisplaySession As SesMan
        ''' <summary>
        ''' Gets the quick access to te main default session
        ''' </summary>
        ''' <value></value>
        Public ReadOnly Property MainDisplaySession() As SesMan
            Get
                ' Created on first use and bound to this manager. OpenDOC, OpenMAN and session
                ' restore all register windows through it.
                If cMainDisplaySession Is Nothing Then cMainDisplaySession = New SesMan(Me)
                Return cMainDisplaySession
            End Get
        End Property
#End Region 'Read only properties

#Region "Public methods"
        ''' <summary>
        ''' Aggiorna la lista dei tipi da rendere disponibili
        ''' considerando gli assemblies dei form nel percorso specificato
        ''' </summary>
        ''' <remarks></remarks>
        Public Function AddFormTypes(ByVal sPercorso As String) As Boolean
            'Carica gli assemblies dei form
            For Each sASMFile As String In IO.Directory.GetFiles(sPercorso, "Jallavik*forms*.dll")
                ' Each file is loaded with boThrow False, so an assembly that fails to load or
                ' reflect is logged and the scan moves on. Directory.GetFiles does not guarantee
                ' an order, so which overriding type wins across files is not fixed.
                Me.AddFormTypes(sASMFile, False)
            Next

            ' True even when some files failed.
            Return True
        End Function

        ''' <summary>
        ''' Carica dal file specificato i tipi dei form da rendere disponibili
        ''' </summary>
        ''' <param name="sASMFile">The file containing the assemblies to load</param>
        ''' <param name="boThrow">Se lasciare lanciare l'eccezione al caller nel caso di errori</param>
        ''' <remarks></remarks>
        Public Function AddFormTypes(ByVal sASMFile As String, ByVal boThrow As Boolean) As Boolean
            ' With boThrow True, load and reflection errors, such as a ReflectionTypeLoadException
            ' from GetTypes, reach the caller; otherwise the filter lets the Catch log them.
            Try
                'Add forms assembly
                Dim asm As Reflection.Assembly = Reflection.Assembly.LoadFile(sASMFile)
                'Aggiorna anche i tipi
                Me.AddFormType(asm)
            Catch ex As Exception When Not boThrow
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Function

        ''' <summary>
        ''' Carica i tipi dei form disponibili dall'assembly specificato
        ''' </summary>
        ''' <param name="asm">The assembly to check</param>
        ''' <returns><c>True</c> se sono stati aggiunti o sostuituiti uno o più componenti, <c>False</c> altrimenti</returns>
        ''' <remarks></remarks>
        Public Function AddFormType(ByVal asm As Reflection.Assembly) As Boolean
            'Default: failure
            Dim boRes As Boolean = False

            'Aggiorna anche i tipi
            Dim types() As Type = asm.GetTypes
            ' Registers every Form-derived type that carries CALVIVANWindowAttribute under the
            ' attribute's Oggetto, lowercased. The key must include the window kind suffix the
            ' open methods append: an Oggetto of "Item.Doc" is stored as "item.doc" and found by
            ' OpenDOC("Item"). Non-form types with the attribute are ignored.
            If types IsNot Nothing AndAlso types.Length > 0 Then
                Dim attributes() As CALVIVANWindowAttribute
                For Each asmType As Type In types
                    'Read window attributes
                    attributes = CType(Attribute.GetCustomAttributes(asmType, GetType(CALVIVANWindowAttribute), False), CALVIVANWindowAttribute())
                    If attributes IsNot Nothing AndAlso attributes.Length > 0 Then
                        ' A type with several attributes is registered once per Oggetto, so one
                        ' form can serve several keys.
                        For Each att As CALVIVANWindowAttribute In attributes
                            If att IsNot Nothing Then
                                'If the type is a form add to list
                                If GetType(Form).IsAssignableFrom(asmType) Then
                                    'Get dictionary key
                                    Dim sKey As String = att.Oggetto.ToLowerInvariant
                                    ' The first registration wins. A later type replaces it only
                                    ' when its attribute sets Override, and among several
                                    ' overriding types the one loaded last wins.
                                    If Not Me.FormTypes.ContainsKey(sKey) Then
                                        Me.FormTypes.Add(sKey, asmType)
                                        'Set flag
                                        boRes = True

                                    ElseIf att.Override Then
                                        Me.FormTypes.Remove(sKey)
                                        Me.FormTypes.Add(sKey, asmType)
                                        'Set flag
                                        boRes = True
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            End If

            ' True when at least one key was added or replaced.
            Return boRes
        End Function

        ''' <summary>
        ''' Initializes deafult dock panel UI
        ''' </summary>
        ''' <param name="dp">The dock panel to initialize</param>
        ''' <remarks></remarks>
        Public Function Init(ByRef dp As DockPanel) As Boolean
            'Default: Fail
            Dim boDone As Boolean = False

            'Store the dock panel reference
            Me.DockPanelParent = dp
            ' Request to kwow when new documents are added to the dock panel
            AddHandler Me.DockPanelParent.ContentAdded, AddressOf Me.DockPanelRef_ContentAdded

            'Ensure mdiparent is not visible, if the active content is auto hide
            Me.DockPanelParent.ActiveAutoHideContent = Nothing

            'No screen update!
            Me.DockPanelParent.SuspendLayout(True)

            'Try to load the layout
            boDone = Me.OnLoadDockPanel(Me.DockPanelParent)

            'If error. create new layout
            If Not boDone Then boDone = Me.OnInitDockPanel(Me.DockPanelParent)

            'Resume screen updates
            Me.DockPanelParent.ResumeLayout(True, True)

            'Return done flag
            Return boDone
        End Function

        ''' <summary>
        ''' Crea un form del tipo richiesto
        ''' </summary>
        ''' <param name="sType">The window type name to open called by [Oggetto].[doc]</param>
        ''' <returns>A <c>Form</c></returns>
        ''' <remarks>La chiave utilizzata è [Oggetto].[doc]</remarks>
        Public Function CreateForm(ByVal sType As String) As Form
            'Cerca il tipo richiesto
            Dim formType As Type = Nothing
            ' Lowercased to match the keys built by AddFormType. An unregistered name throws
            ' ArgumentException instead of returning Nothing. The instance is created with
            ' nonPublic True, so a form type may keep a non-public parameterless constructor.
            If Not Me.FormTypes.TryGetValue(sType.ToLower, formType) Then
                Throw New ArgumentException("Tipo di finestra non trovato: " & sType.ToLower)
            End If

            'Istanzia un form
            Return CType(Activator.CreateInstance(formType, True), Form)
        End Function

        ''' <summary>
        ''' Controlla l'autorizzazione per creare l'oggetto specificato
        ''' </summary>
        ''' <param name="obj">L'oggetto da controllare</param>
        ''' <returns>True se l'oggetto può essere aperto</returns>
        Public Function CheckAuthorization(ByVal obj As Object) As Boolean

            ' Objects that do not implement IUserSupportInterface are always allowed. For those
            ' that do, ControllaCondizioni False denies outright and shows the pending errors.
            ' Otherwise the authorization the user holds for the required level decides.
            Dim boSuccess As Boolean = True

            Try
                If TypeOf obj Is IUserSupportInterface Then
                    Dim usi As IUserSupportInterface = CType(obj, IUserSupportInterface)
                    If usi.ControllaCondizioni Then
                        'Se lo definisce, controlla i livelli autorizzativi
                        BaseApp.Current.GlobalLogger.AppendFormatLine("Authorizations", enGlobalLoggerSeverity.Info, "The object {0} requires authorization {1} or better", New String() {usi.ToString, usi.AutorizzazioneMinimaRichiesta.ToString})
                        'Retrieve the best user authroization
                        usi.AutorizzazioneUtente = clUtente.CurrentUser.GetAuthorization(usi.AutorizzazioneMinimaRichiesta)

                        'No authoizations objects means no authorizaions provided
                        If usi.AutorizzazioneUtente Is Nothing Then
                            ' No authorization at all and an insufficient one take the same path.
                            ' The result is whatever GeneraMostraErrore returns, compared with 10.
                            BaseApp.Current.GlobalLogger.AppendLine("Authorizations", enGlobalLoggerSeverity.Info, "The user has no authorizations")
                            'Generate and show the authorization error if necessary
                            boSuccess = usi.GeneraMostraErrore >= 10
                        Else
                            'Report authorizations found
                            BaseApp.Current.GlobalLogger.AppendFormatLine("Authorizations", enGlobalLoggerSeverity.Info, "The user provided authorization {0}", New String() {usi.AutorizzazioneUtente.ToString})

                            ' An authorization equal to the required level passes. Controls are
                            ' enabled only on this passing branch.
                            If usi.AutorizzazioneUtente < usi.AutorizzazioneMinimaRichiesta Then
                                'Generate and show the authorization error if necessary
                                boSuccess = usi.GeneraMostraErrore >= 10
                            Else
                                'Autorizations match
                                usi.AbilitaControlli()
                            End If
                        End If
                    Else
                        boSuccess = False
                        'Ensure errors are generated
                        BaseApp.Current.EventMan.Display()
                    End If
                End If

            Catch ex As Exception
                'Hide this kind of errors for any reason!
                boSuccess = False
                ' Any exception denies access and is only logged, so a form that throws here shows
                ' as not authorized instead of failing the open.
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            'Ritorno
            Return boSuccess
        End Function

        ''' <summary>
        ''' Apre un form secondo le specifiche degli argomenti
        ''' </summary>
        ''' <param name="e">Gli argomenti che specificano l'oggetto da aprire</param>
        ''' <remarks></remarks>
        Public Function Open(ByVal e As OpenFormEventArgs) As Boolean
            ' Tested in this order and the first match wins. If one args class derives from
            ' another, the derived test must come first. Any other args type returns False.
            If TypeOf e Is OpenProFormEventArgs Then
                'Open form pro
                Return Me.OpenPRO(CType(e, OpenProFormEventArgs))

            ElseIf TypeOf e Is OpenDocFormEventArgs Then
                'Open form doc
                Return Me.OpenDOC(CType(e, OpenDocFormEventArgs))

            ElseIf TypeOf e Is OpenManFormEventArgs Then
                'Open form man
                Return Me.OpenMAN(CType(e, OpenManFormEventArgs))

            ElseIf TypeOf e Is OpenToolFormEventArgs Then
                Return Me.OpenTool(CType(e, OpenToolFormEventArgs))

            ElseIf TypeOf e Is OpenGenericDockContentEventArgs Then
                Return Me.OpenGenericDockContent(CType(e, OpenGenericDockContentEventArgs))
            End If

            'Rifiuta
            Return False
        End Function

        ''' <summary>
        ''' Apre un form pro for new item
        ''' </summary>
        ''' <param name="sObject">The object to add</param>
        ''' <remarks></remarks>
        Public Function OpenPRO(ByVal sObject As String) As System.Windows.Forms.DialogResult
            'Delega
            Return OpenPRO(sObject, Guid.Empty, Nothing)
        End Function

        ''' <summary>
        ''' Apre un form pro for new item
        ''' </summary>
        ''' <param name="sObject">The object to add</param>
        ''' <remarks></remarks>
        Public Function OpenPRO(ByVal sObject As String, ByVal dicPara As Dictionary(Of String, Object)) As System.Windows.Forms.DialogResult
            'Delega
            Return OpenPRO(sObject, Guid.Empty, dicPara)
        End Function

        ''' <summary>
        ''' Apre un form pro per il gguid specificato
        ''' </summary>
        ''' <param name="sObject">L'oggetto da aggiungere</param>
        ''' <param name="gGUID">Il GUID dell'elemento da aprire</param>
        ''' <remarks></remarks>
        Public Function OpenPRO(ByVal sObject As String, ByVal gGUID As Guid) As System.Windows.Forms.DialogResult
            'Delega
            Return OpenPRO(sObject, gGUID, Nothing)
        End Function

        ''' <summary>
        ''' Apre un form pro per il gguid specificato
        ''' </summary>
        ''' <param name="sObject">L'oggetto da aggiungere</param>
        ''' <param name="gGUID">Il GUID dell'elemento da aprire</param>
        ''' <remarks></remarks>
        Public Function OpenPRO(ByVal sObject As String, ByVal gGUID As Guid, ByVal dicPara As Dictionary(Of String, Object)) As System.Windows.Forms.DialogResult
            'Default
            Dim args As New OpenProFormEventArgs(sObject, gGUID, dicPara)

            'Delega
            If Not OpenPRO(args) Then Return DialogResult.None

            'Ritorno
            Return args.FormResult
        End Function

        ''' <summary>
        ''' Apre un form pro per il gguid specificato
        ''' </summary>
        ''' <param name="e">Gli argomenti che specificano l'oggetto da aprire</param>
        ''' <remarks></remarks>
        Public Function OpenPRO(ByVal e As OpenProFormEventArgs) As Boolean
            'Default
            Dim boRes As Boolean = False

            'Crea l'oggetto form
            Dim pro As frmPro = CType(Me.CreateForm(e.Object & ".pro"), frmPro)

            ' Guid.Empty means a new record: isNew is set and no GUID is assigned. Any other GUID
            ' opens that record.
            If e.ObjectGUID <> Guid.Empty Then
                'Imposta il GUID dell'elemento da aprire
                'Imposta il flag IsNew a false di default
                pro.GUID = e.ObjectGUID
            Else
                'Imposta il flag IsNew a true. Non ha senso di cercare un GUID per il new item
                'ma lo lasciamo all'atto del salvataggio tramite pro.SaveNewRecord
                pro.isNew = True
            End If
            pro.ParentConsumer = If(e.ParentConsumer Is Nothing, Nothing, e.ParentConsumer)

            'Controlla se sono necessari parameters
            If e.HasParameters Then
                'Compila i parametri extra definiti solo dal pro se inviati
                For Each key As String In e.Parameters.Keys
                    pro.ExtraParameters(key) = e.Parameters(key)
                Next
            End If

            'Controlla l'autorizzazione
            If Me.CheckAuthorization(pro) Then
                'Cerca un form owner valido
                Dim owner As Form = CType(If(DockPanelParent IsNot Nothing AndAlso DockPanelParent.Parent IsNot Nothing, DockPanelParent.Parent, Nothing), Form)
                ' Owner preference: the parent consumer when it is a Form, else the form hosting
                ' the dock panel, else none. The dock panel's parent must be a Form or empty, or
                ' the cast above throws.
                owner = If(e.ParentConsumer IsNot Nothing AndAlso TypeOf e.ParentConsumer Is Form, CType(e.ParentConsumer, Form), owner)

                '**********************************
                'Cater for abnormal behaviour
                'If owner result is null, it means this is most likely a tool opening a new pro new item from own toolstrip button 
                'script base command or thorugh a CmdSubMenu.
                'In every other condition, it means that pro form is opening in a mess because some referenced component is being disposed
                'Try to resolve this by setting, in that case, the parameters and owner of the form to be a toplevel form window owner:
                'This should happen only in specific cases for tools or very "special" environments.
                '**********************Start**********************
                'Open, disregard the result...
                If owner Is Nothing Then
                    ' ShowDialog blocks until the pro form closes, and its DialogResult goes back
                    ' to the caller through e.FormResult.
                    e.FormResult = pro.ShowDialog()
                Else
                    e.FormResult = pro.ShowDialog(owner)
                End If
                '************************End**********************
                pro.Dispose()

                'Aperto
                boRes = True

            Else
                'Elimina il form
                pro = Nothing

                'Non è stato aperto
                e.FormResult = DialogResult.None
                ' Not authorized: FormResult is None, which the string overloads also return when
                ' opening fails.
                boRes = False
            End If

            'Ritorno
            Return boRes
        End Function

        ''' <summary>
        ''' Apre un form doc
        ''' </summary>
        ''' <param name="sObject">The object to open, calling its [object].doc</param>
        ''' <remarks></remarks>
        Public Function OpenDOC(ByVal sObject As String) As Boolean
            'Passa il guid nullo
            Return OpenDOC(sObject, Guid.Empty, Nothing)
        End Function

        ''' <summary>
        ''' Apre un form doc
        ''' </summary>
        ''' <param name="sObject">The object to open, calling its [object].doc</param>
        ''' <param name="gGUID">The GUID to open</param>
        ''' <remarks></remarks>
        Public Function OpenDOC(ByVal sObject As String, ByVal gGUID As Guid) As Boolean
            'Delega
            Return OpenDOC(sObject, gGUID, Nothing)
        End Function

        ''' <summary>
        ''' Apre un form doc
        ''' </summary>
        ''' <param name="sObject">The object to open, calling its [object].doc</param>
        ''' <param name="gGUID">The GUID to open</param>
        ''' <param name="dicPara">The extra parameters</param>
        ''' <remarks></remarks>
        Public Function OpenDOC(ByVal sObject As String, ByVal gGUID As Guid, ByVal dicPara As Dictionary(Of String, Object)) As Boolean
            'Delega
            Dim args As New OpenDocFormEventArgs(sObject, gGUID, dicPara)

            'Delega e ritorna
            Return OpenDOC(args)
        End Function

        ''' <summary>
        ''' Apre un form doc
        ''' </summary>
        ''' <param name="e">Gli argomenti col nome dell'oggetto da aprire, chiamando il suo [Object].doc, e il suo GUID</param>
        ''' <remarks></remarks>
        Public Function OpenDOC(ByVal e As OpenDocFormEventArgs) As Boolean

            'Flag di apertura
            Dim boDone As Boolean = False

            'Cerca se istanziato il form
            Dim sKey As String = e.Object.ToLowerInvariant & ".doc"
            ' An open document is reused only if its GUID matches and it is exactly the type
            ' registered for this key. If the key is not registered, no reuse is tried and the
            ' proGetDocRef call below throws from CreateForm.
            If DockPanelParent.Documents.Count() > 0 Then
                Dim wndType As Type = Nothing
                If Me.FormTypes.TryGetValue(sKey, wndType) Then
                    For Each content As DockContent In DockPanelParent.Documents
                        'Ensure we re converting selections to frmDoc before checking the GUID
                        If TypeOf content Is frmDoc Then
                            Dim doc As frmDoc = CType(content, frmDoc)
                            ' Exact type comparison: a subclass of the registered form does not
                            ' count as the same window.
                            Dim isSameType As Boolean = doc.GetType Is wndType
                            'Compara il GUID dopo aver effettuato un cast
                            If doc.GUID = e.ObjectGUID And isSameType Then
                                'Focus nel form
                                content.Activate()

                                'Check if there are extra parameters
                                If e.HasParameters Then
                                    'Reset extra parameters layer
                                    doc.ExtraParameters(String.Empty) = Nothing
                                    'Load new parameters layer
                                    For Each key As String In e.Parameters.Keys
                                        doc.ExtraParameters(key) = e.Parameters(key)
                                    Next
                                End If

                                boDone = True : Exit For
                            End If
                        End If
                    Next
                End If
            End If

            'Apre il form
            If Not boDone Then
                'Crea il document
                Dim doc As frmDoc = Me.proGetDocRef(e.Object, e.ObjectGUID)

                ' Parameters are applied before the authorization check, so they are already set
                ' when the form's authorization members are queried.
                If doc IsNot Nothing Then
                    'Controlla se sono disponibili parameters
                    If e.HasParameters Then
                        'Reset extra parameters layer
                        doc.ExtraParameters(String.Empty) = Nothing
                        'Load new parameters layer
                        For Each key As String In e.Parameters.Keys
                            doc.ExtraParameters(key) = e.Parameters(key)
                        Next
                    End If

                    'Controlla l'autorizzazione
                    If Me.CheckAuthorization(doc) Then
                        'Apre il form
                        AddHandler doc.FormClosed, Sub(closedSender As Object, closedArgs As FormClosedEventArgs) Me.OnClosedForm(doc, e)
                        ' The document is shown before isSync is known. A document that turns out
                        ' not to be sync is closed again, which raises eClosedForm through the
                        ' handler above although eOpenedForm never fired for it.
                        doc.Show(DockPanelParent)

                        'If document is sync, return ok so that the processing may continue to calling code
                        If doc.isSync Then
                            ' Only sync documents count as opened. They raise eOpenedForm and are
                            ' registered in the session under the lowercased key; object "Item"
                            ' gives "item.doc".
                            boDone = True
                            'Raise the specific event
                            Me.OnOpenedForm(doc, e)
                            'Register in session
                            Me.MainDisplaySession.AddContent(sKey, doc, e)
                        Else
                            'Close to close the hadling "events" as well
                            doc.Close()
                            ' A document that is not sync makes OpenDOC return False.
                            doc = Nothing
                        End If
                    Else
                        'Not authorized: release the form
                        doc = Nothing
                    End If
                End If
            End If

            'Ritorno
            Return boDone
        End Function

        ''' <summary>
        ''' Apre un form man
        ''' </summary>
        ''' <param name="sObject">L'oggetto da aprire</param>
        ''' <param name="sObjectParent">L'oggetto parent da aprire</param>
        ''' <remarks></remarks>
        Public Function OpenMAN(ByVal sObject As String, ByVal sObjectParent As String) As Boolean
            'Delega
            Return OpenMAN(sObject, sObjectParent, String.Empty, Nothing)
        End Function

        ''' <summary>
        ''' Apre un form man
        ''' </summary>
        ''' <param name="sObject">L'oggetto da aprire</param>
        ''' <param name="dicPara">Extra parameters to set</param>
        ''' <remarks></remarks>
        Public Function OpenMAN(ByVal sObject As String, ByVal dicPara As Dictionary(Of String, Object)) As Boolean
            'Delega
            Return OpenMAN(sObject, String.Empty, String.Empty, dicPara)
        End Function

        ''' <summary>
        ''' Apre un form man
        ''' </summary>
        ''' <param name="sObject">L'oggetto da aprire</param>
        ''' <param name="sObjectParent">L'oggetto parent da aprire</param>
        ''' <param name="dicPara">Extra parameters to set</param>
        ''' <remarks></remarks>
        Public Function OpenMAN(ByVal sObject As String, ByVal sObjectParent As String, ByVal dicPara As Dictionary(Of String, Object)) As Boolean
            'Delega
            Return OpenMAN(sObject, sObjectParent, String.Empty, dicPara)
        End Function

        ''' <summary>
        ''' Apre un form man
        ''' </summary>
        ''' <param name="sObject">L'oggetto da aprire</param>
        ''' <param name="sObjectParent">L'oggetto parent da aprire</param>
        ''' <param name="sFilter">Il filter da impostare</param>
        ''' <param name="dicPara">Extra parameters to set</param>
        ''' <remarks></remarks>
        Public Function OpenMAN(ByVal sObject As String, ByVal sObjectParent As String, ByVal sFilter As String, ByVal dicPara As Dictionary(Of String, Object)) As Boolean
            'Delega
            Dim args As New OpenManFormEventArgs(sObject, sObjectParent, sFilter, dicPara)

            'Ritorna
            Return OpenMAN(args)
        End Function

        ''' <summary>
        ''' Apre un form man
        ''' </summary>
        ''' <param name="e">Gli argomenti che specificano l'oggetto da aprire</param>
        ''' <remarks></remarks>
        Public Function OpenMAN(ByVal e As OpenManFormEventArgs) As Boolean

            'Default
            Dim boRes As Boolean = False

            Dim sKeyValue As String = e.Object & ".man"
            Dim nType As Type = Nothing

            'Cerca il GUID parent
            Dim dfGUIDP As Guid = Guid.Empty
            If e.HasParameters Then
                ' Without parameters, or without a GUIDP entry, the parent GUID stays Guid.Empty.
                If Not e.Parameters.TryGetValue("GUIDP", dfGUIDP) Then dfGUIDP = Guid.Empty
            End If
            'Get dictionary key
            If Not Me.FormTypes.TryGetValue(sKeyValue.ToLower, nType) Then
                'Not found, try with generic form
                nType = Nothing
                ' The fallback key keeps this exact casing because later tests compare sKeyValue
                ' with = against the same literal, to decide whether to swap the table keys and
                ' whether to pass the key on. Only the dictionary lookup lowercases it.
                sKeyValue = "Generics.man"
                If Not Me.FormTypes.TryGetValue(sKeyValue.ToLower, nType) Then
                    Throw New ArgumentException("Tipo di finestra non trovato: " & sKeyValue.ToLower)
                End If
            End If

            'Cerca se istanziato il form
            For Each content As DockContent In DockPanelParent.Documents
                If content.GetType Is nType Then
                    Dim man As frmMan = CType(content, frmMan)
                    ' A list with no key value counts as Guid.Empty, so it matches a request that
                    ' carries no GUIDP parameter.
                    Dim dfMANGUIDP As Guid = If(man.KeyValue Is Nothing, Guid.Empty, CType(man.KeyValue, Guid))

                    ' An open list is reused unchanged only when parent GUID, filter, table and
                    ' child table all match. Otherwise the first list of this type is reconfigured
                    ' in place, reloaded and activated, so no second list of the same type is
                    ' created here.
                    If dfMANGUIDP = dfGUIDP And man.GridDataFilter = e.Filter And man.DataMemberTable = e.Object And man.DataMemberChildTable = e.ObjectParent Then
                        'Focus nel form
                        man.Activate()
                        boRes = True
                        Exit For
                    Else
                        'Overwrite ch keys only for generics
                        If sKeyValue = "Generics.man" Then
                            ' For the generic list the table gets e.Object and the child table
                            ' gets e.ObjectParent, the same assignment proGetManRef makes for a
                            ' new generic list.
                            man.DataMemberTable = e.Object
                            man.DataMemberChildTable = e.ObjectParent
                        End If
                        'Overwrite other parameters
                        man.GridDataFilter = e.Filter
                        'Check if there are extra parameters
                        If e.HasParameters Then
                            'Reset extra parameters layer
                            man(String.Empty) = Nothing
                            'Load new parameters layer
                            For Each key As String In e.Parameters.Keys
                                man(key) = e.Parameters(key)
                            Next
                        End If
                        ' Reloaded so the new filter and parameters take effect. On this reuse
                        ' path no eOpenedForm is raised and the session is not updated.
                        man.OnReload()
                        man.Activate()
                        boRes = True
                        Exit For
                    End If

                End If
            Next

            ' An empty key makes proGetManRef rebuild the key from e.Object. So a non-generic list
            ' is also registered in the session under the cleared key; only the generic fallback
            ' keeps its key.
            If Not boRes Then
                'Only the generic key is passed on, otherwise the default key is used
                If sKeyValue <> "Generics.man" Then sKeyValue = String.Empty

                'Cerca un form man valido
                Dim man As frmMan = Me.proGetManRef(sKeyValue, e)

                If man IsNot Nothing Then
                    'Check if there are extra parameters
                    If e.HasParameters Then
                        'Reset extra parameters layer
                        man(String.Empty) = Nothing
                        'Load new parameters layer
                        For Each key As String In e.Parameters.Keys
                            man(key) = e.Parameters(key)
                        Next
                    End If

                    'Apre il form
                    AddHandler man.FormClosed, Sub(closedSender As Object, closedArgs As FormClosedEventArgs) Me.OnClosedForm(man, e)
                    man.Show(DockPanelParent)

                    'Raise the specific event
                    Me.OnOpenedForm(man, e)

                    'Ensure only one instance only. Otherwise, a twin of the "same" form will be opened.
                    'using different parameters. This way, key fields such as SelectedField update properly
                    Dim frm As DockContent
                    ' Every other list document is closed, whatever its form type, so at most one
                    ' frmMan stays in the panel. This is why the reuse loop above only ever meets
                    ' one candidate.
                    For Each frm In DockPanelParent.Documents
                        If TypeOf frm Is frmMan And frm IsNot man Then
                            frm.Close()
                        End If
                    Next

                    'Register in session
                    Me.MainDisplaySession.AddContent(sKeyValue, man, e)

                End If
            End If

            'Ritorno
            Return boRes
        End Function

        ''' <summary>
        ''' Opens a tool window
        ''' </summary>
        ''' <param name="e">The arguments of the tool window</param>
        ''' <returns><c>True</c> or <c>False</c> if opening fails</returns>
        ''' <remarks></remarks>
        Public Function OpenTool(ByVal e As OpenToolFormEventArgs) As Boolean

            'Init
            Dim boDone As Boolean = False

            'Create the form
            Dim tool As Form = Me.CreateForm(e.ReferenceFormName & ".tool")

            ' A form that is not an IWinManagerToolWindow, or that fails authorization, is created
            ' and dropped: the result is False and e.ToolWindow is Nothing.
            If TypeOf tool Is IWinManagerToolWindow AndAlso Me.CheckAuthorization(tool) Then
                'Enable interactions
                Dim wtw As IWinManagerToolWindow = CType(tool, IWinManagerToolWindow)

                'Controlla la reference in essere
                If wtw.ReferenceForm IsNot Nothing Then
                    ' Any previous reference is detached first. The tool goes on only if that left
                    ' ReferenceForm empty.
                    wtw.RemoveHandlerFromReferenceForm()
                End If

                'Check if the tool window is reusable
                If wtw.ReferenceForm Is Nothing Then
                    ' Parameters are applied before binding, so they are in place when
                    ' AddHandlerToReferenceForm runs. Its result alone decides whether the tool is
                    ' shown.
                    If e.HasParameters Then
                        For Each key As String In e.Parameters.Keys
                            wtw(key) = e.Parameters(key)
                        Next
                    End If

                    'Set flag
                    boDone = wtw.AddHandlerToReferenceForm(e.ReferenceForm)
                End If

                'Visualizza
                If boDone Then

                    'Now show the dialog
                    If TypeOf tool Is DockContent Then
                        With CType(tool, DockContent)
                            ' Relies on DockState ordering. Values up to Float open a floating
                            ' window centred on screen at the tool's own size, values between
                            ' Float and Hidden dock in that state, and Hidden or above shows
                            ' nothing while the call still returns True.
                            If e.OptionalDockState <= DockState.Float Then
                                'If floating or unknow show in default location
                                .Show(DockPanelParent, New FloatWindowModelArguments(tool.Size, tool.Size, FormStartPosition.CenterScreen))

                            ElseIf e.OptionalDockState < DockState.Hidden Then
                                'Show in the specified location
                                .Show(DockPanelParent, e.OptionalDockState)
                            End If
                        End With

                    Else
                        ' A tool that is not dock content is shown as a plain form with no owner.
                        tool.Show()
                    End If
                End If
            End If

            'Ritorna
            If boDone Then
                e.ToolWindow = CType(tool, IWinManagerToolWindow)
            Else
                e.ToolWindow = Nothing
            End If
            Return boDone
        End Function

        ''' <summary>
        ''' Opens a generic dock content
        ''' </summary>
        ''' <param name="e">The arguments of the dock content</param>
        ''' <returns><c>True</c> or <c>False</c> if opening fails</returns>
        ''' <remarks></remarks>
        Public Function OpenGenericDockContent(ByVal e As OpenGenericDockContentEventArgs) As Boolean
            'Init
            Dim boDone As Boolean = False

            ' Only documents of exactly e.DockContentType are counted; subclasses are not. Below
            ' MaxInstances a new instance is created, at or above it the first existing one is
            ' activated. With MaxInstances zero or less and none open, nothing happens and the
            ' result is False.
            Dim instances As Integer = 0
            Dim newContent As DockContent = Nothing
            Dim existingDockContent As List(Of DockContent) = Nothing

            'Check for existing dockcontent
            For Each content As DockContent In DockPanelParent.Documents
                If e.DockContentType Is content.GetType Then
                    instances += 1
                    If existingDockContent Is Nothing Then
                        existingDockContent = New List(Of DockContent) From {content}
                    Else
                        existingDockContent.Add(content)
                    End If
                End If
            Next

            'Attempt to open
            If instances < e.MaxInstances Then
                'Create the form
                newContent = CType(Activator.CreateInstance(e.DockContentType, True), DockContent)

                'Check it's not null
                If newContent IsNot Nothing Then
                    'Check authorizations
                    If Me.CheckAuthorization(newContent) Then
                        'Show
                        AddHandler newContent.FormClosed, Sub(closedSender As Object, closedArgs As FormClosedEventArgs) Me.OnClosedForm(newContent, e)
                        ' Unlike doc and list windows, this content is not registered in the
                        ' session.
                        newContent.Show(DockPanelParent)

                        'Set flag
                        boDone = True

                        'Raise the specific event
                        Me.OnOpenedForm(newContent, e)

                    Else
                        newContent = Nothing
                    End If
                End If

            Else
                'Try activate one existing instance
                If existingDockContent IsNot Nothing AndAlso existingDockContent.Count > 0 Then
                    ' At the limit the first matching document is activated and the call counts as
                    ' a success.
                    existingDockContent(0).Activate()

                    'Set flag
                    boDone = True
                End If
            End If

            'Ritorna
            Return boDone
        End Function

        ''' <summary>
        ''' Esegue la cancellazione veloce dell'oggetto specificato nel consumer
        ''' </summary>
        ''' <param name="cConsumer"></param>
        ''' <param name="gGUID"></param>
        ''' <returns></returns>
        Public Function OpenPerfDelete(ByRef cConsumer As IFactoryConsumer, ByVal gGUID As Guid) As Boolean
            'Delega
            Return Me.OpenPerfDelete(cConsumer, String.Empty, gGUID, Nothing)
        End Function

        ''' <summary>
        ''' Esegue la cancellazione veloce dell'oggetto specificato nel consumer
        ''' </summary>
        ''' <param name="cConsumer">Il consumer base da cui verificare le dipendenze</param>
        ''' <param name="sObject">L'oggetto di riferimento per la factory</param>
        ''' <param name="gGUID">L'oggetto nel consumer da cancellare</param>
        ''' <returns></returns>
        Public Function OpenPerfDelete(ByRef cConsumer As IFactoryConsumer, ByVal sObject As String, ByVal gGUID As Guid) As Boolean
            'Delega
            Return Me.OpenPerfDelete(cConsumer, sObject, gGUID, Nothing)
        End Function

        ''' <summary>
        ''' Esegue la cancellazione veloce dell'oggetto specificato nel consumer
        ''' </summary>
        ''' <param name="gGUID">L'oggetto nel consumer da cancellare</param>
        ''' <returns></returns>
        Public Function OpenPerfDelete(ByRef cConsumer As IFactoryConsumer, ByVal gGUID As Guid, ByVal dicPara As Dictionary(Of String, Object)) As Boolean
            'Delega
            Return Me.OpenPerfDelete(cConsumer, String.Empty, gGUID, dicPara)
        End Function

        ''' <summary>
        ''' Esegue la cancellazione veloce dell'oggetto specificato nel consumer
        ''' </summary>
        ''' <param name="sObject">L'oggetto di riferimento per la factory</param>
        ''' <param name="gGUID">L'oggetto nel consumer da cancellare</param>
        ''' <returns></returns>
        Public Function OpenPerfDelete(ByVal cConsumer As IFactoryConsumer, ByVal sObject As String, ByVal gGUID As Guid, ByVal dicPara As Dictionary(Of String, Object)) As Boolean
            'Default
            Dim boSuccess As Boolean = False

            'Check parameters
            If cConsumer Is Nothing Then
                ' Checked outside the Try, so a missing consumer reaches the caller instead of
                ' being logged.
                Throw New ArgumentNullException("cConsumer")
            End If

            Try
                'Thread safe: create new data source
                Dim cFactory As DataObjectFactory = Nothing
                Dim sNome As String = String.Empty
                ' An empty object falls back to the consumer's table. If both are empty nothing
                ' runs and the result is False.
                Dim sObjectToUse As String = If(String.IsNullOrEmpty(sObject), cConsumer.DataMemberTable, sObject)

                If dicPara IsNot Nothing AndAlso dicPara.Count > 0 Then
                    ' Optional parameters: "factory" supplies a ready factory, "name" the command
                    ' name. Without a factory, one is built from the consumer's configuration and
                    ' data path.
                    If Not dicPara.TryGetValue("factory", cFactory) Then cFactory = Nothing
                    If Not dicPara.TryGetValue("name", sNome) Then sNome = String.Empty
                End If

                If Not String.IsNullOrEmpty(sObjectToUse) Then
                    Dim sCommandDefaultName As String = "PerfDelete{0}({1})"
                    If cFactory Is Nothing Then
                        cFactory = New DataObjectFactory(cConsumer.FactoryConfiguration, cConsumer.FactoryDataPath)
                    End If

                    ' Default name example: object "Item" gives "PerfDeleteItem(" followed by the
                    ' GUID string and ")".
                    If String.IsNullOrEmpty(sNome) Then sNome = String.Format(sCommandDefaultName, sObjectToUse, gGUID.ToString)

                    Dim oDataObject As IDataObject(Of DataSet) = cFactory.Create(Of DataSet)(sObjectToUse)

                    ' The command is disposed when this block ends, after the dialog has closed
                    ' and a worker still running has been aborted. The worker and all three dialog
                    ' handlers reference it, so that order must be kept. When the helper does not
                    ' flag the command as a performance delete, nothing is shown and the result
                    ' stays False.
                    Using oDataObjectCommand As New DataObjectCommand(sNome, gGUID, New String() {sObjectToUse, "Statistiche"})
                        'Just for the performance delete command
                        If DataObjectCommandHelper.get_IsPerformanceDelete(oDataObjectCommand) Then
                            ' The worker is only built here. It starts when the dialog raises
                            ' StartingAsyncOperation. A True result means the dialog ran until it
                            ' closed, not that the delete succeeded; the outcome is reported to
                            ' the user from LastPop.
                            Dim thdDelete As New Threading.Thread(Sub()
                                                                      'Init the default user id and progress bar value
                                                                      Dim gUserProgressBar As Guid = Guid.Empty

                                                                      Dim oTimer As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew
                                                                      ' An exception escaping Execute is only logged here.
                                                                      ' The LastPop report relies on the command's own
                                                                      ' LastException and Canceled, not on this catch.
                                                                      Try
                                                                          'Just log the start
                                                                          BaseApp.Current.GlobalLogger.AppendFormatLine("Delete", enGlobalLoggerSeverity.Info, "{0} thread started", New String() {sNome})

                                                                          'Push the default progress bar with general messages only (INfo or greater severity) and default usage/index base (255)
                                                                          gUserProgressBar = BaseApp.Current.GlobalLogger.PushProgressBar("Delete", 255)

                                                                          'Executes
                                                                          oDataObject.Execute(cConsumer.ConsumerDataSource, oDataObjectCommand)

                                                                      Catch ex As Exception
                                                                          'Log the error, using the default thread
                                                                          BaseApp.Current.GlobalLogger.Append("Delete", enGlobalLoggerSeverity.Critical, ex)
                                                                      Finally
                                                                          'Get rid of and cleanup pending threads
                                                                          oTimer.Stop()
                                                                          ' The end line and the pop run in Finally, so they
                                                                          ' happen even when Execute throws. If
                                                                          ' PushProgressBar itself failed, Guid.Empty is
                                                                          ' popped.
                                                                          BaseApp.Current.GlobalLogger.AppendFormatLine("Delete", enGlobalLoggerSeverity.Info, "{0} thread ended. Elapsed time: {1}.", New String() {sNome, oTimer.Elapsed.ToString})
                                                                          oTimer = Nothing

                                                                          'Dispose here
                                                                          BaseApp.Current.GlobalLogger.PopProgressBar(gUserProgressBar)
                                                                      End Try
                                                                  End Sub)
                            Dim frmProgress As New frmGenericProgressLog("Delete;FillIndex")
                            Dim startingHandler As EventHandler(Of CancelEventArgs) =
                                Sub(sender As Object, e As CancelEventArgs)
                                    'Set the name
                                    thdDelete.Name = sNome

                                    'Start the delete
                                    thdDelete.CurrentCulture = My.Application.Culture
                                    ' The worker takes the application's culture and UI culture,
                                    ' so its log text and formatting match the UI thread.
                                    thdDelete.CurrentUICulture = My.Application.UICulture
                                    ' Background thread, so a worker still running does not keep
                                    ' the process alive at exit.
                                    thdDelete.IsBackground = True
                                    thdDelete.Start()

                                    'Always go ahead
                                    e.Cancel = False
                                End Sub
                            ' When the worker has already finished, e.Cancel is set True and no
                            ' question is asked.
                            Dim abortingHandler As EventHandler(Of CancelEventArgs) =
                                Sub(sender As Object, e As CancelEventArgs)
                                    'Check if thread is alive and running
                                    If thdDelete IsNot Nothing AndAlso thdDelete.IsAlive Then
                                        'When here the thread is running. Ask the user if really want to 
                                        'stop the async operation
                                        'Ask the user for confirmation
                                        BaseApp.Current.EventMan.Generate(2403)
                                        ' The worker keeps running while the question is open.
                                        ' Yes sets the command's Canceled flag so
                                        ' Execute can stop; e.Cancel is True on Yes and False on
                                        ' No.
                                        If BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes Then
                                            'A) If the user chooses Abort, cancel the close, abort the async command
                                            e.Cancel = True
                                            oDataObjectCommand.Canceled = True
                                        Else
                                            'B) If the user chooses Ignore, cancel th close, and let the thread run until it's done
                                            e.Cancel = False
                                        End If

                                    Else
                                        'When here, the async reload is not stopping the GUI behaviour. So, go ahead
                                        'and close without any further warning
                                        e.Cancel = True
                                    End If
                                End Sub
                            Dim lastPopHandler As EventHandler(Of EventArgs) =
                                Sub(sender As Object, e As EventArgs)
                                    'Once finished, check the object states
                                    'Async command finished. Check if there are and errors or is cancelled
                                    'to generate error or information message
                                    If oDataObjectCommand.LastException Is Nothing Then
                                        ' LastException takes precedence over Canceled. Canceled
                                        ' without an exception picks the abort icon and message;
                                        ' neither flag set picks the done ones.
                                        If oDataObjectCommand.Canceled Then
                                            frmProgress.OperationIcon = Jallavik.Macchine.Core.Resources.Resources.tbrDeleteAborts32
                                            BaseApp.Current.EventMan.Generate(2404)
                                        Else
                                            frmProgress.OperationIcon = Jallavik.Macchine.Core.Resources.Resources.tbrDeleteDones32
                                            BaseApp.Current.EventMan.Generate(2401)
                                        End If
                                    Else
                                        'Show the error
                                        frmProgress.OperationIcon = Jallavik.Macchine.Core.Resources.Resources.tbrDeleteAborts32
                                        BaseApp.Current.EventMan.Generate(2402, oDataObjectCommand.LastException)
                                    End If
                                    BaseApp.Current.EventMan.Display()
                                End Sub
                            AddHandler frmProgress.StartingAsyncOperation, startingHandler
                            AddHandler frmProgress.AbortingAsyncOperation, abortingHandler
                            AddHandler frmProgress.LastPop, lastPopHandler
                            frmProgress.OperationIcon = Jallavik.Macchine.Core.Resources.Resources.tbrDeleteRunnings32
                            ' With a Form consumer the dialog is owned by it. Either way this call
                            ' blocks until the dialog closes.
                            If TypeOf cConsumer Is Windows.Forms.Form Then
                                frmProgress.ShowDialog(CType(cConsumer, IWin32Window))
                            Else
                                frmProgress.ShowDialog()
                            End If

                            'Release handlers
                            RemoveHandler frmProgress.StartingAsyncOperation, startingHandler
                            RemoveHandler frmProgress.AbortingAsyncOperation, abortingHandler
                            RemoveHandler frmProgress.LastPop, lastPopHandler
                            frmProgress.Dispose()

                            'Cleanup
                            If thdDelete.IsAlive Then
                                ' Only a thread still alive is aborted, and this
                                ' happens before End Using disposes the command.
                                thdDelete.Abort()
                                thdDelete.Join()
                                thdDelete = Nothing
                            End If

                            'Done here
                            boSuccess = True
                        End If
                    End Using
                End If

            Catch ex As Exception
                'Default: failure
                boSuccess = False
                'Hide this kind of errors for any reason!
                BaseApp.Current.GlobalLogger.Append("Delete", enGlobalLoggerSeverity.Critical, ex)
            End Try

            'Return
            Return boSuccess
        End Function

        ''' <summary>
        ''' Esegue la clonazione dell'oggetto specificato negli argomenti
        ''' </summary>
        ''' <param name="args">The cloning arguments</param>
        ''' <returns></returns>
        Public Function OpenPerfClone(ByVal args As OpenProFormEventArgs) As Boolean
            'Default
            Dim boSuccess As Boolean = False

            'Check parameters
            If args Is Nothing Then
                ' Both argument checks sit outside the Try, so they reach the caller instead of
                ' being logged.
                Throw New ArgumentNullException("args")
            End If
            If args.ParentConsumer Is Nothing Then
                Throw New ArgumentNullException("args.ParentConsumer")
            End If

            Try
                'Thread safe: create new data source
                Dim cFactory As DataObjectFactory = Nothing
                Dim sNome As String = String.Empty
                'Questo workaround serve per modificare gli oggetti di classificazione:
                'questi sono già impostati all'atto della creazione con gli oggetti di riferimento
                Dim sObjectToUse As String = If(String.IsNullOrEmpty(args.Object), args.ParentConsumer.DataMemberTable, args.Object)

                ' "factory" and "name" are honoured as in OpenPerfDelete.
                If Not args.Parameters.TryGetValue("factory", cFactory) Then cFactory = Nothing
                If Not args.Parameters.TryGetValue("name", sNome) Then sNome = String.Empty

                If Not String.IsNullOrEmpty(sObjectToUse) Then
                    Dim sCommandDefaultName As String = "Clone{0}({1})"
                    If cFactory Is Nothing Then
                        cFactory = New DataObjectFactory(args.ParentConsumer.FactoryConfiguration, args.ParentConsumer.FactoryDataPath)
                    End If

                    ' Default name example: object "Item" gives "CloneItem(" followed by the GUID
                    ' string and ")".
                    If String.IsNullOrEmpty(sNome) Then sNome = String.Format(sCommandDefaultName, sObjectToUse, args.ObjectGUID.ToString)

                    Dim oDataObject As IDataObject(Of DataSet) = cFactory.Create(Of DataSet)(sObjectToUse)

                    'Dato che l'operazione di clonazione potrebbe essere disponibile tramite altre implementazioni
                    'non implementato nella libreria DOL, vengono controllati i tipi qui
                    Using oDataObjectCommand As New DataObjectCommandClone(sNome, args.ObjectGUID, New String() {sObjectToUse, "Statistiche"})
                        'Just for the clone command
                        If DataObjectCommandHelper.get_IsClone(oDataObjectCommand) Then
                            'Retrieve parameters
                            Dim nRepeatCount As Integer = 1
                            Dim boIsRevision As Boolean = False
                            Dim boIsSimulation As Boolean = False
                            Dim boIsSubClone As Boolean = False
                            Dim cKeyNewFather As Guid = Guid.Empty
                            Dim cName As String = String.Empty
                            Dim [cDate] As Date = Nothing
                            ' Canceled starts False, so only the Yes answer in the abort handler
                            ' can turn the outcome into a cancel.
                            oDataObjectCommand.Canceled = False
                            If args.HasParameters Then
                                'Gets extra goodies
                                For Each key As String In args.Parameters.Keys
                                    ' Keys are matched case-insensitively. The three flags are set
                                    ' by the key's presence alone: an "IsRevision" entry holding
                                    ' False still makes a revision. Other keys, including factory
                                    ' and name, are ignored here.
                                    Select Case key.ToLowerInvariant
                                        Case "repeatcount"
                                            ' CType converts any convertible value, so 3, 3L or
                                            ' "3" all give 3. A value that cannot convert throws;
                                            ' the outer Catch logs it, the clone is not started
                                            ' and the result is False.
                                            nRepeatCount = CType(args.Parameters(key), Integer)
                                        Case "isrevision"
                                            boIsRevision = True
                                        Case "issimulation"
                                            boIsSimulation = True
                                        Case "subclone"
                                            boIsSubClone = True
                                        Case "keynewfathervalue"
                                            ' DirectCast needs a boxed Guid. A GUID held as a
                                            ' string throws InvalidCastException and the clone is
                                            ' not started.
                                            cKeyNewFather = DirectCast(args.Parameters(key), Guid)
                                        Case "newname"
                                            cName = args.Parameters(key).ToString
                                        Case "newdate"
                                            ' Needs a boxed Date. When the key is absent, NewDate
                                            ' gets Nothing, which for Date is Date.MinValue.
                                            [cDate] = DirectCast(args.Parameters(key), Date)
                                    End Select
                                Next
                            End If
                            ' RepeatCount is 1 when the parameter is absent.
                            oDataObjectCommand.Progress.RepeatCount = nRepeatCount
                            oDataObjectCommand.IsRevision() = boIsRevision
                            oDataObjectCommand.IsSimulation() = boIsSimulation
                            'Always a clone with cascading
                            oDataObjectCommand.Progress.Level = 0
                            'Set subclone
                            oDataObjectCommand.SubClone() = boIsSubClone
                            oDataObjectCommand.KeyValue = args.ObjectGUID
                            oDataObjectCommand.KeyNewFatherValue() = cKeyNewFather
                            oDataObjectCommand.NewName() = cName
                            oDataObjectCommand.NewDate() = [cDate]

                            'Create the working thread
                            Dim thdClone As New Threading.Thread(Sub()
                                                                     'Init the default user id and progress bar value
                                                                     Dim gUserProgressBar As Guid = Guid.Empty

                                                                     Dim oTimer As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew
                                                                     Try
                                                                         'Just log the start
                                                                         BaseApp.Current.GlobalLogger.AppendFormatLine("Clone", enGlobalLoggerSeverity.Info, "{0} thread started", New String() {oDataObjectCommand.Name})

                                                                         'Push the default progress bar with general messages only (INfo or greater severity) and default usage/index base (255)
                                                                         gUserProgressBar = BaseApp.Current.GlobalLogger.PushProgressBar("Clone", 255)

                                                                         'Executes
                                                                         oDataObject.Execute(args.ParentConsumer.ConsumerDataSource, oDataObjectCommand)

                                                                     Catch ex As Exception
                                                                         'Log the error, using the default thread
                                                                         BaseApp.Current.GlobalLogger.Append("Clone", enGlobalLoggerSeverity.Critical, ex)
                                                                     Finally
                                                                         'Get rid of and cleanup pending threads
                                                                         oTimer.Stop()
                                                                         BaseApp.Current.GlobalLogger.AppendFormatLine("Clone", enGlobalLoggerSeverity.Info, "{0} thread ended. Elapsed time: {1}.", New String() {oDataObjectCommand.Name, oTimer.Elapsed.ToString})
                                                                         oTimer = Nothing

                                                                         'Dispose here
                                                                         BaseApp.Current.GlobalLogger.PopProgressBar(gUserProgressBar)
                                                                     End Try
                                                                 End Sub)
                            Dim frmProgress As New frmGenericProgressLog("Clone;FillIndex;Update")
                            ' Same start, abort and LastPop pattern as OpenPerfDelete, with the
                            ' clone message numbers, icons and progress channels.
                            Dim startingHandler As EventHandler(Of CancelEventArgs) =
                                Sub(sender As Object, e As CancelEventArgs)
                                    'Set the name
                                    thdClone.Name = oDataObjectCommand.Name

                                    'Start the clone
                                    thdClone.CurrentCulture = My.Application.Culture
                                    thdClone.CurrentUICulture = My.Application.UICulture
                                    thdClone.IsBackground = True
                                    thdClone.Start()

                                    'Always go ahead
                                    e.Cancel = False
                                End Sub
                            Dim abortingHandler As EventHandler(Of CancelEventArgs) =
                                Sub(sender As Object, e As CancelEventArgs)
                                    'Check if thread is alive and running
                                    If thdClone IsNot Nothing AndAlso thdClone.IsAlive Then
                                        'When here the thread is running. Ask the user if really want to 
                                        'stop the async operation
                                        'Ask the user for confirmation
                                        BaseApp.Current.EventMan.Generate(2503)
                                        ' As in OpenPerfDelete, only Yes sets Canceled.
                                        If BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes Then
                                            'A) If the user chooses Abort, cancel the close, abort the async command
                                            e.Cancel = True
                                            oDataObjectCommand.Canceled = True
                                        Else
                                            'B) If the user chooses Ignore, cancel th close, and let the thread run until it's done
                                            e.Cancel = False
                                        End If

                                    Else
                                        'When here, the async reload is not stopping the GUI behaviour. So, go ahead
                                        'and close without any further warning
                                        e.Cancel = True
                                    End If
                                End Sub
                            Dim lastPopHandler As EventHandler(Of EventArgs) =
                                Sub(sender As Object, e As EventArgs)
                                    'Once finished, check the object states
                                    'Async command finished. Check if there are and errors or is cancelled
                                    'to generate error or information message
                                    If oDataObjectCommand.LastException Is Nothing Then
                                        If oDataObjectCommand.Canceled Then
                                            frmProgress.OperationIcon = Jallavik.Macchine.Core.Resources.Resources.tbrCloneAborts32
                                            BaseApp.Current.EventMan.Generate(2504)
                                        Else
                                            frmProgress.OperationIcon = Jallavik.Macchine.Core.Resources.Resources.tbrCloneDones32
                                            BaseApp.Current.EventMan.Generate(2501)
                                        End If
                                    Else
                                        'Show the error
                                        frmProgress.OperationIcon = Jallavik.Macchine.Core.Resources.Resources.tbrCloneAborts32
                                        BaseApp.Current.EventMan.Generate(2502, oDataObjectCommand.LastException)
                                    End If
                                    BaseApp.Current.EventMan.Display()
                                End Sub
                            AddHandler frmProgress.StartingAsyncOperation, startingHandler
                            AddHandler frmProgress.AbortingAsyncOperation, abortingHandler
                            AddHandler frmProgress.LastPop, lastPopHandler
                            frmProgress.OperationIcon = Jallavik.Macchine.Core.Resources.Resources.tbrCloneRunnings32
                            If TypeOf args.ParentConsumer Is Windows.Forms.Form Then
                                frmProgress.ShowDialog(CType(args.ParentConsumer, IWin32Window))
                            Else
                                frmProgress.ShowDialog()
                            End If

                            'Release handlers
                            RemoveHandler frmProgress.StartingAsyncOperation, startingHandler
                            RemoveHandler frmProgress.AbortingAsyncOperation, abortingHandler
                            RemoveHandler frmProgress.LastPop, lastPopHandler
                            frmProgress.Dispose()

                            'Cleanup
                            If thdClone.IsAlive Then
                                ' Aborted only if still alive, before End Using disposes the
                                ' command.
                                thdClone.Abort()
                                thdClone.Join()
                                thdClone = Nothing
                            End If

                            'Done here
                            boSuccess = True
                        End If
                    End Using
                End If

            Catch ex As Exception
                'Default: failure
                boSuccess = False
                'Hide this kind of errors for any reason!
                BaseApp.Current.GlobalLogger.Append("Clone", enGlobalLoggerSeverity.Critical, ex)
            End Try

            'Return
            Return boSuccess
        End Function

        ''' <summary>
        ''' Cerca e richiede al parent form il reload di tutti gli oggetti
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Function OnReload() As Boolean
            Return Me.OnReload(String.Empty, Guid.Empty)
        End Function

        ''' <summary>
        ''' Cerca e richiede al parent form il reload dell'oggetto interessato
        ''' </summary>
        ''' <param name="sObject">The object to relaod. If empty, must reload all objects</param>
        ''' <remarks></remarks>
        Public Overridable Function OnReload(ByVal sObject As String) As Boolean
            Return Me.OnReload(sObject, Guid.Empty)
        End Function

        ''' <summary>
        ''' For OneReloadForm contract
        ''' Cerca e richiede al parent form il reload dell'oggetto interessato
        ''' </summary>
        ''' <param name="sObject"></param>
        ''' <param name="gGUID"></param>
        ''' <remarks></remarks>
        Public Overridable Function OnReload(ByVal sObject As String, ByVal gGUID As Guid) As Boolean
            'Crea gli argomenti
            Dim args As New OpenDocFormEventArgs(sObject, gGUID)

            'Delega
            Return Me.OnReload(args)
        End Function

        ''' <summary>
        ''' For OneReloadForm contract
        ''' Cerca e richiede al parent form il reload dell'oggetto interessato
        ''' </summary>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Public Overridable Function OnReload(ByVal e As OpenDocFormEventArgs) As Boolean
            ' No reload happens here. It is published as the application-wide RELOAD_EVENT, and
            ' the result is whatever RaiseCustomEvent returns. An empty object and Guid.Empty ask
            ' for every object.
            Return BaseApp.Current.RaiseCustomEvent(Of OpenDocFormEventArgs)(RELOAD_EVENT, Me, e)
        End Function

        ''' <summary>
        ''' Restores a previously saved user session for current user
        ''' </summary>
        ''' <param name="sName">The name of the session</param>
        ''' <returns><c>True</c> if no errors occur restoring the session, <c>False</c> otherwise</returns>
        ''' <remarks>
        ''' Notes:
        ''' Load sessions from params. If sessions are stored, re-load all mans and docs. 
        ''' Then remove extra sessions from the settings
        ''' The leaf object (docuemnt or manager) will take care of GUIP, selectedfield or folder info
        ''' 14/03/17 - Add manual restore loic if session has "restorablecount>0"
        ''' </remarks>
        Public Overridable Function RestorePreviousUserSession(ByVal sName As String) As Boolean
            ' Uses the current user and resets the restorable count after loading.
            Return Me.RestorePreviousUserSession(sName, clUtente.CurrentUser, True)
        End Function

        ''' <summary>
        ''' Restores a previously saved user session for current user
        ''' </summary>
        ''' <param name="sName">The name of the session</param>
        ''' <returns><c>True</c> if no errors occur restoring the session, <c>False</c> otherwise</returns>
        ''' <remarks>
        ''' Notes:
        ''' Load sessions from params. If sessions are stored, re-load all mans and docs. 
        ''' Then remove extra sessions from the settings
        ''' The leaf object (docuemnt or manager) will take care of GUIP, selectedfield or folder info
        ''' 14/03/17 - Add manual restore loic if session has "restorablecount>0"
        ''' </remarks>
        Public Overridable Function RestorePreviousUserSession(ByVal sName As String, ByRef cSelectedUser As clUtente, ByVal boResetCount As Boolean) As Boolean

            'Default
            Dim boRes As Boolean = False

            ' Errors, the argument checks included, do not reach the caller. They become
            ' user-visible messages and the result is False.
            Try
                'Check parameters
                If String.IsNullOrEmpty(sName) Then Throw New ArgumentNullException("name")
                If cSelectedUser Is Nothing Then Throw New ArgumentNullException("selectedUser")

                'Get the current session for current user
                Dim cSession As SesManPersistor = cSelectedUser.GetSession(sName)

                ' No saved session, or a count of zero, means nothing to restore and the result is
                ' True. Any other count, negative included, triggers the restore into
                ' MainDisplaySession, where OpenDOC and OpenMAN register their windows.
                If cSession IsNot Nothing AndAlso cSession.RestorableContentsCount <> 0 Then
                    'Gives feedback
                    frmLoadingWaitWin.ShowWaitWin(BaseApp.GetString("Ripristino sessione"), _
                        BaseApp.GetStringFormat("Attendere il ripristino della sessione del computer '{0}' per l'utente '{1}'...", sName, cSelectedUser.Campi("CI").ToString), _
                        Jallavik.Macchine.Core.Resources.Resources.sessions64)

                    'Don't visualize a thing
                    DockPanelParent.SuspendLayout(True)

                    Try
                        'Now load session from DataSet
                        boRes = cSession.LoadSessionFromDataSet(Me.MainDisplaySession, False)

                        'Manually requested the restore
                        If boResetCount Then
                            ' Reset after loading and whatever the load result, so a later call with
                            ' this name finds nothing to restore. With boResetCount False the count is
                            ' kept.
                            cSession.RestorableContentsCount = 0
                        End If

                    Finally
                        'Enable interface
                        DockPanelParent.ResumeLayout(True, True)

                        'Close the wait win
                        frmLoadingWaitWin.CloseForm()
                    End Try
                Else
                    'Ok, nothing to restore
                    boRes = True
                End If

            Catch ex As Exception
                'Default: fail
                boRes = False
                'Force errors to be displayed
                'Probably fails during checks of local exisiting files
                BaseApp.Current.EventMan.Generate(ex)
            End Try

            'Return
            Return boRes
        End Function

        ''' <summary>
        ''' Retrieve doc ref for docmonitor window
        ''' </summary>
        ''' <param name="sOggetto">The object to get doc type fro</param>
        ''' <param name="sGUID">The guid of the object</param>
        ''' <returns>The requested form</returns>
        ''' <remarks></remarks>
        Public Overridable Function GetDocRef(ByVal sOggetto As String, ByVal sGUID As String) As frmDoc
            ' A malformed GUID string, like any CreateForm failure, is logged and gives Nothing.
            ' The form is neither authorized nor shown here.
            Try
                Return proGetDocRef(sOggetto, New Guid(sGUID))

            Catch ex As Exception
                'Log
                BaseApp.Current.GlobalLogger.Append(ex)

                'Return nothing converts string guid
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Retrieve doc ref through the form manager function 
        ''' </summary>
        ''' <param name="sOggetto">The object to get doc type for</param>
        ''' <param name="gGUID">The guid of the object</param>
        ''' <returns>The requested form</returns>
        ''' <remarks>Registered event handler will perform the binding</remarks>
        Protected Overridable Function proGetDocRef(ByVal sOggetto As String, ByVal gGUID As Guid) As frmDoc
            'Cerca un form doc valido
            Dim sKeyValue As String = sOggetto & ".doc"
            ' TryCast gives Nothing for a registered type that is not a frmDoc, but an
            ' unregistered key still throws from CreateForm.
            Dim doc As frmDoc = TryCast(Me.CreateForm(sKeyValue), frmDoc)

            If doc IsNot Nothing Then
                doc.GUID = gGUID
                'Change names to have meaningful display text
                doc.TabText = gGUID.ToString
                doc.Text = doc.TabText

                'Return this value
                Return doc
            End If

            'Return
            Return Nothing
        End Function

        ''' <summary>
        ''' Retrieve man ref through the form manager function 
        ''' </summary>
        ''' <param name="sKey"></param>
        ''' <param name="e">Argomenti</param>
        ''' <returns>The requested form</returns>
        ''' <remarks>Registered event handler will perform the binding</remarks>
        Protected Overridable Function proGetManRef(ByVal sKey As String, ByVal e As OpenManFormEventArgs) As frmMan
            'Cerca un form man valido
            'When the key is empty, use the default key of the object
            If String.IsNullOrEmpty(sKey) Then sKey = e.Object & ".man"
            ' An empty key means the object's own list key; OpenMAN passes a key only for the
            ' generic fallback.
            Dim man As frmMan = TryCast(Me.CreateForm(sKey), frmMan)

            If man IsNot Nothing Then
                'Add available optional handlers
                man.eAfterNewItemExtender = e.eAfterNewItemExtender
                ' The extender handlers are copied from the args as given, Nothing included,
                ' before the list is shown.
                man.eAfterSyncExtender = e.eAfterSyncExtender
                man.eAfterUpdateExtender = e.eAfterUpdateExtender
                man.eBeforeNewItemExtender = e.eBeforeNewItemExtender
                man.eBeforeSyncExtender = e.eBeforeSyncExtender
                man.eBeforeUpdateExtender = e.eBeforeUpdateExtender
                man.eInitExternalExtender = e.eInitExternalExtender
                man.eSyncExtender = e.eSyncExtender
                man.eUpdateExtender = e.eUpdateExtender

                'Overwrite ch keys only for generics
                If sKey = "Generics.man" Then
                    man.DataMemberTable = e.Object
                    man.DataMemberChildTable = e.ObjectParent
                End If
                'Overwrite other parameters
                man.GridDataFilter = e.Filter

                'Return the access to the object
                Return man
            End If

            'Return
            Return Nothing
        End Function

#End Region 'Public methods

#Region "IWinManagerHelper Members"
        ''' <summary>
        ''' Makes the specified object visibe and active in the treeview, on demand
        ''' </summary>
        ''' <param name="nObject">The object this request is referred to</param>
        ''' <returns>True se l'oggetto è presente nella lista, false altrimenti</returns>
        ''' <remarks></remarks>
        Public Function EnsureVisibleInTree(ByVal nObject As Object) As Boolean Implements IWinManagerHelper.EnsureVisibleInTree
            'Default
            Dim boRes As Boolean = False

            'Cerca nella lista il primo form che implementa l'helper
            For Each iwmh As IWinManagerHelper In Me.WinManagerHelperClients
                'Cast
                Dim dcClient As DockContent = CType(iwmh, DockContent)
                ' Clients are asked in the order they were added, and hidden ones are skipped. The
                ' first visible one that finds the object is activated and ends the search; the
                ' result is False when none finds it. Every helper client must be a DockContent or
                ' the cast above throws.
                If dcClient.Visible Then
                    boRes = iwmh.EnsureVisibleInTree(nObject)

                    If boRes Then
                        If DockPanelParent.ActivePane Is dcClient Then
                            'Already the active pane
                            Exit For
                        Else
                            dcClient.Activate()
                            Exit For
                        End If
                    End If
                End If
            Next

            'Return
            Return boRes
        End Function

        ''' <summary>
        ''' Makes the specified object visibe and active in the treeview, on demand
        ''' </summary>
        ''' <param name="sObject">The object this request is referred to</param>
        ''' <param name="gGUID">The guid of the object this request is referred to</param>
        ''' <returns>True se l'oggetto è presente nella lista, false altrimenti</returns>
        ''' <remarks></remarks>
        Public Function EnsureVisibleInTree(ByVal sObject As String, ByVal gGUID As System.Guid, ByVal boEventi As Boolean, ByVal boEspandi As Boolean) As Boolean Implements IWinManagerHelper.EnsureVisibleInTree
            'Default
            Dim boRes As Boolean = False

            'Cerca nella lista il primo form che implementa l'helper
            For Each iwmh As IWinManagerHelper In Me.WinManagerHelperClients
                'Cast
                Dim dbcClient As DockContent = CType(iwmh, DockContent)
                ' Same search as the overload above, forwarding the event and expand flags.
                If dbcClient.Visible Then
                    boRes = iwmh.EnsureVisibleInTree(sObject, gGUID, boEventi, boEspandi)

                    If boRes Then
                        If DockPanelParent.ActivePane Is dbcClient Then
                            'Already the active pane
                            Exit For
                        Else
                            dbcClient.Activate()
                            Exit For
                        End If
                    End If
                End If
            Next

            'Return
            Return boRes
        End Function

        Private Sub DockPanelRef_ContentAdded(ByVal sender As Object, ByVal e As DockContentEventArgs)
            ' Only helper windows are tracked, each once, even if Init attached this handler more
            ' than once. Entries are not removed here.
            If TypeOf e.Content Is IWinManagerHelper Then
                If Not Me.WinManagerHelperClients.Contains(CType(e.Content, IWinManagerHelper)) Then
                    Me.WinManagerHelperClients.Add(CType(e.Content, IWinManagerHelper))
                End If
            End If
        End Sub

        Private Sub DockPanelRef_ContentRemoved(ByVal sender As Object, ByVal e As DockContentEventArgs)
            If TypeOf e.Content Is IWinManagerHelper Then
                If Me.WinManagerHelperClients.Contains(CType(e.Content, IWinManagerHelper)) Then
                    Me.WinManagerHelperClients.Remove(CType(e.Content, IWinManagerHelper))
                End If
            End If
        End Sub
#End Region 'IWinManagerHelper Members
    End Class
End Namespace
