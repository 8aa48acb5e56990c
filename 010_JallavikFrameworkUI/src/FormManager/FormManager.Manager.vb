' The manager of the dockable windows (the programs' WinManager, mdiMain, the document, property and
' tool forms open theirs through it).
Imports System.ComponentModel
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.FormManager.Interfaces
Imports Jallavik.Framework.UI.DockingSuite.Docking

Namespace FormManager

    ''' <summary>
    ''' Opens the program's document (.doc), property (.pro) and tool (.tool) windows by entity
    ''' name. The window types are the forms that carry a <see cref="CALVIVANWindowAttribute"/>
    ''' ("Etichetta.doc" is the document window of Etichetta), read from the forms assemblies of the
    ''' program's folder. Documents and tools are shown in the dock panel given to Init and tracked
    ''' by MainDisplaySession; property windows are shown as dialogs.
    ''' </summary>
    Public Class FormManager

#Region " Current "

        ''' <summary>
        ''' Name of the application event that asks the open windows to reload.
        ''' </summary>
        Public Const RELOAD_EVENT As String = "Reload"

        Private Shared cCurrent As FormManager = Nothing

        ''' <summary>
        ''' The manager in use; a plain FormManager on the program's folder when none was made yet.
        ''' </summary>
        Public Shared ReadOnly Property Current() As FormManager
            Get
                If cCurrent Is Nothing Then cCurrent = New FormManager()
                Return cCurrent
            End Get
        End Property

        ''' <summary>
        ''' The manager in use, made of the given type (a program's own manager) when the current
        ''' one is not of that type.
        ''' </summary>
        Public Shared ReadOnly Property Current(ByVal tManager As Type) As FormManager
            Get
                If cCurrent Is Nothing OrElse Not tManager.IsInstanceOfType(cCurrent) Then
                    cCurrent = CType(Activator.CreateInstance(tManager, True), FormManager)
                End If
                Return cCurrent
            End Get
        End Property

#End Region

#Region " Constructors "

        Public Sub New()
            Me.New(AppDomain.CurrentDomain.BaseDirectory)
        End Sub

        ''' <summary>
        ''' Reads the window types of the forms assemblies in the given folder.
        ''' </summary>
        Public Sub New(ByVal sPercorso As String)
            MyBase.New()
            If Not String.IsNullOrEmpty(sPercorso) AndAlso IO.Directory.Exists(sPercorso) Then
                Me.AddFormTypes(sPercorso)
            End If
        End Sub

#End Region

#Region " Events "

        Private cEvents As EventHandlerList = Nothing

        Protected ReadOnly Property Events() As EventHandlerList
            Get
                If cEvents Is Nothing Then cEvents = New EventHandlerList()
                Return cEvents
            End Get
        End Property

        ''' <summary>
        ''' Raised by Init when no layout was loaded: the handlers build the default layout on the
        ''' dock panel (the sender). Cancel reports a failure.
        ''' </summary>
        Public Custom Event eInitDockPanel As CancelEventHandler
            AddHandler(ByVal value As CancelEventHandler)
                Me.Events.AddHandler("eInitDockPanel", value)
            End AddHandler
            RemoveHandler(ByVal value As CancelEventHandler)
                Me.Events.RemoveHandler("eInitDockPanel", value)
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs)
                Dim d As CancelEventHandler = CType(Me.Events("eInitDockPanel"), CancelEventHandler)
                If d IsNot Nothing Then d.Invoke(sender, e)
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Raised by Init first: the handlers load a saved layout on the dock panel (the sender).
        ''' Cancel means no layout was loaded.
        ''' </summary>
        Public Custom Event eLoadDockPanel As CancelEventHandler
            AddHandler(ByVal value As CancelEventHandler)
                Me.Events.AddHandler("eLoadDockPanel", value)
            End AddHandler
            RemoveHandler(ByVal value As CancelEventHandler)
                Me.Events.RemoveHandler("eLoadDockPanel", value)
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs)
                Dim d As CancelEventHandler = CType(Me.Events("eLoadDockPanel"), CancelEventHandler)
                If d IsNot Nothing Then d.Invoke(sender, e)
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Raised by OnResetDockPanel: the handlers take their panels off the dock panel.
        ''' </summary>
        Public Custom Event eResetDockPanel As EventHandler
            AddHandler(ByVal value As EventHandler)
                Me.Events.AddHandler("eResetDockPanel", value)
            End AddHandler
            RemoveHandler(ByVal value As EventHandler)
                Me.Events.RemoveHandler("eResetDockPanel", value)
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
                Dim d As EventHandler = CType(Me.Events("eResetDockPanel"), EventHandler)
                If d IsNot Nothing Then d.Invoke(sender, e)
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Raised when a window was opened; the sender is the window.
        ''' </summary>
        Public Custom Event eOpenedForm As EventHandler(Of OpenFormEventArgs)
            AddHandler(ByVal value As EventHandler(Of OpenFormEventArgs))
                Me.Events.AddHandler("eOpenedForm", value)
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of OpenFormEventArgs))
                Me.Events.RemoveHandler("eOpenedForm", value)
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As OpenFormEventArgs)
                Dim d As EventHandler(Of OpenFormEventArgs) = CType(Me.Events("eOpenedForm"), EventHandler(Of OpenFormEventArgs))
                If d IsNot Nothing Then d.Invoke(sender, e)
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Raised when a window opened by the manager was closed; the sender is the window.
        ''' </summary>
        Public Custom Event eClosedForm As EventHandler(Of OpenFormEventArgs)
            AddHandler(ByVal value As EventHandler(Of OpenFormEventArgs))
                Me.Events.AddHandler("eClosedForm", value)
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of OpenFormEventArgs))
                Me.Events.RemoveHandler("eClosedForm", value)
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As OpenFormEventArgs)
                Dim d As EventHandler(Of OpenFormEventArgs) = CType(Me.Events("eClosedForm"), EventHandler(Of OpenFormEventArgs))
                If d IsNot Nothing Then d.Invoke(sender, e)
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Returns True when a handler loaded a layout.
        ''' </summary>
        Protected Overridable Function OnLoadDockPanel(ByVal dp As DockPanel) As Boolean
            If Me.Events("eLoadDockPanel") Is Nothing Then Return False
            Dim args As New CancelEventArgs(False)
            RaiseEvent eLoadDockPanel(dp, args)
            Return Not args.Cancel
        End Function

        ''' <summary>
        ''' Returns False when a handler cancelled the default layout.
        ''' </summary>
        Protected Overridable Function OnInitDockPanel(ByVal dp As DockPanel) As Boolean
            Dim args As New CancelEventArgs(False)
            RaiseEvent eInitDockPanel(dp, args)
            Return Not args.Cancel
        End Function

        ''' <summary>
        ''' Asks the handlers to take their panels off the dock panel.
        ''' </summary>
        Public Overridable Sub OnResetDockPanel()
            RaiseEvent eResetDockPanel(Me, EventArgs.Empty)
        End Sub

        Protected Overridable Sub OnOpenedForm(ByVal sender As Object, ByVal args As OpenFormEventArgs)
            RaiseEvent eOpenedForm(sender, args)
        End Sub

        Protected Overridable Sub OnClosedForm(ByVal sender As Object, ByVal args As OpenFormEventArgs)
            RaiseEvent eClosedForm(sender, args)
        End Sub

#End Region

#Region " Properties "

        Private cParent As DockPanel = Nothing

        ''' <summary>
        ''' The dock panel of the main window, set by Init.
        ''' </summary>
        Public Overridable Property Parent() As DockPanel
            Get
                Return cParent
            End Get
            Protected Set(ByVal value As DockPanel)
                cParent = value
            End Set
        End Property

        Private dicFormTypes As Dictionary(Of String, Type) = Nothing

        ''' <summary>
        ''' The window types by lower-case key ("etichetta.doc").
        ''' </summary>
        Public ReadOnly Property FormTypes() As Dictionary(Of String, Type)
            Get
                If dicFormTypes Is Nothing Then dicFormTypes = New Dictionary(Of String, Type)(20)
                Return dicFormTypes
            End Get
        End Property

        Private lisFormDescription As List(Of CALVIVANWindowDescription) = Nothing

        ''' <summary>
        ''' The descriptions of the windows that can be created from the "new item" list.
        ''' </summary>
        Public ReadOnly Property FormDescription() As List(Of CALVIVANWindowDescription)
            Get
                If lisFormDescription Is Nothing Then lisFormDescription = New List(Of CALVIVANWindowDescription)
                Return lisFormDescription
            End Get
        End Property

        Private cMainDisplaySession As SesMan = Nothing

        ''' <summary>
        ''' The windows opened in the dock panel, and the closed ones that can be reopened.
        ''' </summary>
        Public ReadOnly Property MainDisplaySession() As SesMan
            Get
                If cMainDisplaySession Is Nothing Then cMainDisplaySession = New SesMan(Me)
                Return cMainDisplaySession
            End Get
        End Property

#End Region

#Region " Window types "

        ''' <summary>
        ''' Reads the window types of the forms assemblies (Jallavik*Forms*.dll) in a folder.
        ''' </summary>
        Public Function AddFormTypes(ByVal sPercorso As String) As Boolean
            For Each sASMFile As String In IO.Directory.GetFiles(sPercorso, "*.dll")
                Dim sName As String = IO.Path.GetFileName(sASMFile).ToLowerInvariant
                If sName Like "jallavik*forms*.dll" Then Me.AddFormTypes(sASMFile, False)
            Next
            Return True
        End Function

        ''' <summary>
        ''' Reads the window types of one assembly file; errors are logged unless boThrow.
        ''' </summary>
        Public Function AddFormTypes(ByVal sASMFile As String, ByVal boThrow As Boolean) As Boolean
            Try
                Return Me.AddFormType(Reflection.Assembly.LoadFrom(sASMFile))
            Catch ex As Exception When Not boThrow
                If BaseApp.Current IsNot Nothing Then BaseApp.Current.GlobalLogger.Append(ex)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Registers the forms of an assembly under the keys of their CALVIVANWindow attributes and
        ''' collects their CALVIVANWindowDescription attributes. A key already taken is replaced only
        ''' by an attribute that sets Override.
        ''' </summary>
        ''' <returns>True when a key was added or replaced.</returns>
        Public Function AddFormType(ByVal asm As Reflection.Assembly) As Boolean
            Dim boRes As Boolean = False
            Dim types() As Type
            Try
                types = asm.GetTypes()
            Catch ex As Reflection.ReflectionTypeLoadException
                types = ex.Types.Where(Function(t) t IsNot Nothing).ToArray()
            End Try

            For Each asmType As Type In types
                If asmType.IsAbstract OrElse asmType.IsGenericTypeDefinition OrElse Not GetType(Form).IsAssignableFrom(asmType) Then Continue For

                For Each att As CALVIVANWindowAttribute In asmType.GetCustomAttributes(GetType(CALVIVANWindowAttribute), False)
                    Dim sKey As String = att.Oggetto.ToLowerInvariant
                    If Not Me.FormTypes.ContainsKey(sKey) Then
                        Me.FormTypes.Add(sKey, asmType)
                        boRes = True
                    ElseIf att.Override Then
                        Me.FormTypes(sKey) = asmType
                        boRes = True
                    End If
                Next

                For Each desc As CALVIVANWindowDescription In asmType.GetCustomAttributes(GetType(CALVIVANWindowDescription), False)
                    If Not Me.FormDescription.Any(Function(d) String.Equals(d.Entity, desc.Entity, StringComparison.OrdinalIgnoreCase)) Then
                        Me.FormDescription.Add(desc)
                    End If
                Next
            Next

            Return boRes
        End Function

        ''' <summary>
        ''' Creates a window of the type registered under the key ("Etichetta.doc").
        ''' </summary>
        ''' <exception cref="ArgumentException">No window type has that key.</exception>
        Public Function CreateForm(ByVal sType As String) As Form
            Dim formType As Type = Nothing
            If Not Me.FormTypes.TryGetValue(sType.ToLowerInvariant, formType) Then
                Throw New ArgumentException("Tipo di finestra non trovato: " & sType.ToLowerInvariant)
            End If
            Return CType(Activator.CreateInstance(formType, True), Form)
        End Function

#End Region

#Region " Dock panel "

        ''' <summary>
        ''' Takes the main window's dock panel: loads a saved layout (eLoadDockPanel) or, failing
        ''' that, builds the default one (eInitDockPanel).
        ''' </summary>
        Public Overridable Function Init(ByVal dp As DockPanel) As Boolean
            Me.Parent = dp

            dp.SuspendLayout(True)
            Dim boDone As Boolean = Me.OnLoadDockPanel(dp)
            If Not boDone Then boDone = Me.OnInitDockPanel(dp)
            dp.ResumeLayout(True, True)

            Return boDone
        End Function

#End Region

#Region " Authorization "

        ''' <summary>
        ''' Checks that the current user may open the window. Windows that do not implement
        ''' IUserSupportInterface are always allowed.
        ''' </summary>
        Public Overridable Function CheckAuthorization(ByVal obj As Object) As Boolean
            Dim boSuccess As Boolean = True

            Try
                If TypeOf obj Is IUserSupportInterface Then
                    Dim usi As IUserSupportInterface = CType(obj, IUserSupportInterface)
                    If usi.ControllaCondizioni Then
                        If usi.AutorizzazioneMinimaRichiesta IsNot Nothing Then
                            usi.AutorizzazioneUtente = If(clUtente.CurrentUser Is Nothing, Nothing, clUtente.CurrentUser.GetAuthorization(usi.AutorizzazioneMinimaRichiesta))
                            If usi.AutorizzazioneUtente Is Nothing OrElse usi.AutorizzazioneUtente < usi.AutorizzazioneMinimaRichiesta Then
                                ' The window asks for an elevated authorization (another user's).
                                Dim enAut As enAutorizzazioneElevata = usi.GeneraMostraErrore
                                boSuccess = enAut <> enAutorizzazioneElevata.NonApplicato AndAlso enAut <> enAutorizzazioneElevata.Nega
                            Else
                                ' The authorization matches: the window enables its controls for it.
                                usi.AbilitaControlli()
                            End If
                        End If
                    Else
                        boSuccess = False
                        BaseApp.Current.EventMan.Display()
                    End If
                End If
            Catch ex As Exception
                boSuccess = False
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return boSuccess
        End Function

#End Region

#Region " Open "

        ''' <summary>
        ''' Opens the window that the arguments ask for: a property window, a document or a tool.
        ''' </summary>
        Public Overridable Function Open(ByVal e As OpenFormEventArgs) As Boolean
            If TypeOf e Is OpenProFormEventArgs Then
                Return Me.OpenPRO(Of Form)(CType(e, OpenProFormEventArgs)).Item1
            ElseIf TypeOf e Is OpenDocFormEventArgs Then
                Return Me.OpenDOC(Of Form)(CType(e, OpenDocFormEventArgs)).Item1
            ElseIf TypeOf e Is OpenToolsFormEventArgs Then
                Return Me.OpenTool(Of Form)(CType(e, OpenToolsFormEventArgs)).Item1
            End If
            Return False
        End Function

        ''' <summary>
        ''' Opens the document window of the entity named in the arguments.
        ''' </summary>
        Public Function OpenDOC(ByVal args As OpenDocFormEventArgs) As Tuple(Of Boolean, Form)
            Return Me.OpenDOC(Of Form)(args)
        End Function

        ''' <summary>
        ''' Opens the document window of args.Object ("Etichetta" opens the window registered as
        ''' "Etichetta.doc"). A window of that type already showing the same object is activated
        ''' with the new arguments; otherwise a new window is created, loaded (a new item when
        ''' ObjectGUID is empty) and shown in the dock panel.
        ''' </summary>
        ''' <returns>Whether the window is open, and the window.</returns>
        Public Overridable Function OpenDOC(Of T As Form)(ByVal args As OpenDocFormEventArgs) As Tuple(Of Boolean, T)
            ' The new-item list names a window with its kind ("DocEsenzione.doc"), the program's calls without it.
            Dim sKey As String = If(args.Object.EndsWith(".doc", StringComparison.OrdinalIgnoreCase), args.Object, String.Concat(args.Object, ".doc")).ToLowerInvariant
            Dim boDone As Boolean = False
            Dim frm As Form = Nothing

            Try
                Dim content As DockContent = Me.CreateOrSearchDoc(sKey, args)
                frm = content

                If content IsNot Nothing Then
                    If content.DockPanel IsNot Nothing AndAlso Not content.IsDisposed Then
                        ' Already open: hand on the new arguments and bring it to front.
                        If TypeOf content Is IFormManagerSupport(Of OpenDocFormEventArgs) Then
                            CType(content, IFormManagerSupport(Of OpenDocFormEventArgs)).ActivateWithParameters(args)
                        End If
                        content.Activate()
                        boDone = True
                    Else
                        boDone = Me.proShowNewDoc(sKey, content, args)
                    End If
                End If
            Catch ex As Exception
                boDone = False
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            If Not boDone Then frm = Nothing
            Return New Tuple(Of Boolean, T)(boDone, TryCast(frm, T))
        End Function

        ''' <summary>
        ''' Loads and shows a new document window; closes it again when it cannot be loaded.
        ''' </summary>
        Protected Overridable Function proShowNewDoc(ByVal sKey As String, ByVal content As DockContent, ByVal args As OpenDocFormEventArgs) As Boolean
            If TypeOf content Is IFormManagerSupport(Of OpenDocFormEventArgs) Then
                CType(content, IFormManagerSupport(Of OpenDocFormEventArgs)).Parameters = args
            End If

            If Not Me.CheckAuthorization(content) Then
                content.Dispose()
                Return False
            End If

            If Not Me.proLoadItem(content) Then
                content.Dispose()
                Return False
            End If

            AddHandler content.FormClosed, Sub(sender As Object, e As FormClosedEventArgs) Me.OnClosedForm(content, args)
            content.Show(Me.Parent)
            If args.HideFormAfterInit Then content.Hide()

            Me.OnOpenedForm(content, args)
            Me.MainDisplaySession.AddContent(sKey, content, CType(args, OpenFormEventArgs))
            Return True
        End Function

        ''' <summary>
        ''' A document or property window reads its data before it shows: a new item when no object is
        ''' given. False when it could not.
        ''' </summary>
        Protected Overridable Function proLoadItem(ByVal frm As Form) As Boolean
            If TypeOf frm Is Global.Jallavik.Framework.Data.IDataCRUDOperations Then
                Dim crud As Global.Jallavik.Framework.Data.IDataCRUDOperations = CType(frm, Global.Jallavik.Framework.Data.IDataCRUDOperations)
                Dim boSync As Boolean = crud.Init()
                If boSync Then boSync = If(crud.isNew, crud.NewItem(), crud.Sync())
                Return boSync
            End If
            Return True
        End Function

        ''' <summary>
        ''' When True, a request without an object (empty ObjectGUID) always gets a new window.
        ''' </summary>
        Protected Overridable Function proNewItemOnGuidEmpty(ByVal args As OpenDocFormEventArgs) As Boolean
            Return args.ObjectGUID = Guid.Empty
        End Function

        ''' <summary>
        ''' Returns the open window of the registered type that shows the same object, or a new
        ''' window of that type.
        ''' </summary>
        ''' <param name="sType">The key of the window type ("etichetta.doc").</param>
        Public Overridable Function CreateOrSearchDoc(ByVal sType As String, ByRef args As OpenDocFormEventArgs) As DockContent
            Dim fndDoc As DockContent = Nothing
            Dim wantedType As Type = Nothing

            If Me.Parent IsNot Nothing AndAlso Not Me.proNewItemOnGuidEmpty(args) AndAlso Me.FormTypes.TryGetValue(sType.ToLowerInvariant, wantedType) Then
                For Each content As WeifenLuo.WinFormsUI.Docking.IDockContent In Me.Parent.Contents
                    If content.GetType Is wantedType AndAlso TypeOf content Is IFormManagerSupport(Of OpenDocFormEventArgs) Then
                        Dim cParameters As OpenDocFormEventArgs = CType(content, IFormManagerSupport(Of OpenDocFormEventArgs)).Parameters
                        If cParameters IsNot Nothing AndAlso cParameters.ObjectGUID = args.ObjectGUID Then
                            fndDoc = CType(content, DockContent)
                            Exit For
                        End If
                    End If
                Next
            End If

            If fndDoc Is Nothing Then fndDoc = CType(Me.CreateForm(sType), DockContent)
            Return fndDoc
        End Function

        ''' <summary>
        ''' Opens the property window of args.Object ("Etichetta.pro") as a dialog of the main
        ''' window; its DialogResult goes to args.FormResult.
        ''' </summary>
        Public Function OpenPRO(ByVal args As OpenProFormEventArgs) As Tuple(Of Boolean, Form)
            Return Me.OpenPRO(Of Form)(args)
        End Function

        ''' <summary>
        ''' Opens the property window of args.Object ("Etichetta.pro") as a dialog of the main
        ''' window; its DialogResult goes to args.FormResult.
        ''' </summary>
        ''' <returns>Whether the window was shown, and the window.</returns>
        Public Overridable Function OpenPRO(Of T As Form)(ByVal args As OpenProFormEventArgs) As Tuple(Of Boolean, T)
            Dim boDone As Boolean = False
            Dim pro As Form = Nothing

            Try
                pro = Me.CreateForm(If(args.Object.EndsWith(".pro", StringComparison.OrdinalIgnoreCase), args.Object, String.Concat(args.Object, ".pro")))

                If TypeOf pro Is IFormManagerSupport(Of OpenProFormEventArgs) Then
                    CType(pro, IFormManagerSupport(Of OpenProFormEventArgs)).Parameters = args
                End If

                If Me.CheckAuthorization(pro) AndAlso Me.proLoadItem(pro) Then
                    Dim owner As Form = If(Me.Parent Is Nothing, Nothing, Me.Parent.FindForm())
                    Me.OnOpenedForm(pro, args)
                    args.FormResult = If(owner Is Nothing OrElse Not owner.Visible, pro.ShowDialog(), pro.ShowDialog(owner))
                    Me.OnClosedForm(pro, args)
                    boDone = True
                Else
                    args.FormResult = DialogResult.None
                End If
            Catch ex As Exception
                boDone = False
                args.FormResult = DialogResult.None
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return New Tuple(Of Boolean, T)(boDone, TryCast(pro, T))
        End Function

        ''' <summary>
        ''' Opens the tool window of args.Object ("ONUDocEsenzione.tool") for the window that asked
        ''' for it (args.Master), docked where args.OptionalDockState says (floating by default).
        ''' </summary>
        ''' <returns>Whether the tool is open, and the tool window.</returns>
        Public Overridable Function OpenTool(Of T As Form)(ByVal args As OpenToolsFormEventArgs) As Tuple(Of Boolean, T)
            Dim boDone As Boolean = False
            Dim tool As Form = Nothing

            Try
                tool = Me.CreateForm(String.Concat(args.Object, ".tool"))

                If Me.CheckAuthorization(tool) Then
                    If TypeOf tool Is IFormManagerToolSupport(Of OpenToolsFormEventArgs) Then
                        Dim tws As IFormManagerToolSupport(Of OpenToolsFormEventArgs) = CType(tool, IFormManagerToolSupport(Of OpenToolsFormEventArgs))
                        tws.Parameters = args
                        boDone = tws.AddHandlerToNewMasterForm(TryCast(args.Master, Form), args)
                    Else
                        boDone = True
                    End If

                    If boDone Then
                        If TypeOf tool Is DockContent AndAlso Me.Parent IsNot Nothing Then
                            Dim content As DockContent = CType(tool, DockContent)
                            AddHandler content.FormClosed, Sub(sender As Object, e As FormClosedEventArgs) Me.OnClosedForm(content, args)
                            Dim iState As Integer = CInt(args.OptionalDockState)
                            If iState <= CInt(WeifenLuo.WinFormsUI.Docking.DockState.Float) OrElse iState >= CInt(WeifenLuo.WinFormsUI.Docking.DockState.Hidden) Then
                                ' Floating at the size of its own layout, in the middle of the dock panel (a float
                                ' window is otherwise 300 x 300, which cut the tool's list and bar)
                                Dim rcPanel As Rectangle = Me.Parent.RectangleToScreen(Me.Parent.ClientRectangle)
                                content.Show(Me.Parent, New Rectangle(rcPanel.X + Math.Max(0, (rcPanel.Width - content.Width) \ 2),
                                                                      rcPanel.Y + Math.Max(0, (rcPanel.Height - content.Height) \ 2), content.Width, content.Height))
                            Else
                                content.Show(Me.Parent, CType(iState, WeifenLuo.WinFormsUI.Docking.DockState))
                            End If
                            Me.MainDisplaySession.AddContent(String.Concat(args.Object.ToLowerInvariant, ".tool"), content, CType(args, OpenFormEventArgs))
                        Else
                            tool.Show(If(Me.Parent Is Nothing, Nothing, Me.Parent.FindForm()))
                        End If
                        Me.OnOpenedForm(tool, args)
                    Else
                        tool.Dispose()
                    End If
                End If
            Catch ex As Exception
                boDone = False
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return New Tuple(Of Boolean, T)(boDone, If(boDone, TryCast(tool, T), Nothing))
        End Function

#End Region

#Region " Reload "

        ''' <summary>
        ''' Asks every open window to reload all its objects.
        ''' </summary>
        Public Overridable Function OnReload() As Boolean
            Return Me.OnReload(String.Empty, Guid.Empty)
        End Function

        ''' <summary>
        ''' Asks the open windows to reload the objects of one entity.
        ''' </summary>
        Public Overridable Function OnReload(ByVal sObject As String) As Boolean
            Return Me.OnReload(sObject, Guid.Empty)
        End Function

        ''' <summary>
        ''' Asks the open windows to reload one object (Guid.Empty: all objects of the entity).
        ''' </summary>
        Public Overridable Function OnReload(ByVal sObject As String, ByVal gGUID As Guid) As Boolean
            Return Me.OnReload(New OpenDocFormEventArgs(sObject, gGUID))
        End Function

        ''' <summary>
        ''' Raises the application's Reload event, which the open windows and panels handle.
        ''' </summary>
        ''' <returns>True when some window handles it.</returns>
        Public Overridable Function OnReload(ByVal e As OpenDocFormEventArgs) As Boolean
            Return BaseApp.Current.RaiseCustomEvent(Of OpenDocFormEventArgs)(RELOAD_EVENT, Me, e)
        End Function

#End Region

    End Class

End Namespace
