' Opens windows in the docking host by kind: DOC documents, MAN managers, modal PRO forms, tool
' windows and generic dock windows. It reuses an open window of the same type and key when there
' is one, and otherwise asks the inherited form registry (FormTypes, CreateForm) for a new
' instance. It also maps FT rows to open arguments and report managers. It runs delete, clone,
' import and export commands on a worker thread behind a modal progress dialog that starts, aborts
' and reports the work through three events. Setting Parent wires the panel's ContentAdded and
' ContentRemoved events, which keep the helper-client list in step with the docked windows; the
' EnsureVisibleInTree calls then fan out to that list. DOC and MAN windows opened here are
' recorded in MainDisplaySession, the same object the session-restore methods later load saved
' windows back into.
#Region " Imports "

Imports Jallavik.DataObjects.Library
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.FormManager.Interfaces
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Datasets

#End Region ' Imports 

Namespace WinManager

    ''' <summary>
    ''' The manager implements IWinManagerHelper itself. Its EnsureVisibleInTree members forward to
    ''' every registered client window, so a caller can address this one object instead of each tree
    ''' window in turn.
    ''' </summary>
    Public Class WinManager
        Inherits FormManager.FormManager
        Implements IWinManagerHelper

#Region " Delegates "


#End Region

#Region " Constants "


#End Region

#Region " Variables "

        ''' <summary>
        ''' Collection of child winmanager forms that implement <see cref="Jallavik.Macchine.Core.WinManager.Interfaces.IWinManagerHelper">IWinManagerHelper</see> interface.
        ''' </summary>
        Private lisWinManagerHelperClients As List(Of IWinManagerHelper)
#End Region ' Variables

#Region " Properties "

#Region " Public "

        ''' <summary>
        ''' The getter reads straight from the base. All panel-dependent wiring (event handlers and
        ''' the float window factory) happens in the setter, which is Protected, so only this class
        ''' and subclasses can change the host panel.
        ''' </summary>
        Public Overrides Property Parent As DockPanel
            Get
                Return MyBase.Parent
            End Get
            Protected Set(ByVal value As DockPanel)
                ' Comparing by reference makes assigning the same panel again a no-op. Without
                ' this guard the handlers below would be attached a second time and each added
                ' content would be processed twice.
                If Parent IsNot value Then
                    ' The old panel is detached before the switch. Otherwise it would keep calling
                    ' Parent_ContentAdded and Parent_ContentRemoved and change the helper-client
                    ' list for windows that no longer belong to this manager.
                    If Parent IsNot Nothing Then
                        RemoveHandler Parent.ContentAdded, AddressOf Parent_ContentAdded
                        RemoveHandler Parent.ContentRemoved, AddressOf Parent_ContentRemoved
                    End If

                    ' The base stores the new panel, so from here on Parent returns it. That is
                    ' why the block below can use Parent instead of value.
                    MyBase.Parent = value

                    ' Assigning Nothing only detaches from the old panel and leaves the manager
                    ' without a host. Every opener below reads Parent, so they need a panel to be
                    ' set again before use.
                    If Parent IsNot Nothing Then
                        AddHandler Parent.ContentAdded, AddressOf Parent_ContentAdded
                        AddHandler Parent.ContentRemoved, AddressOf Parent_ContentRemoved
                        ' Each new host panel gets its own WinManFloatWindowFactory on its theme
                        ' extender. Windows that this panel floats from then on are built by that
                        ' factory and not by the theme default.
                        Parent.Theme.Extender.FloatWindowFactory = New Docking.WinManFloatWindowFactory()
                    End If
                End If
            End Set
        End Property

#End Region ' Public

#Region " Protected "

        ''' <summary>
        ''' Hook for CreateOrSearchDoc: a True result would skip the search for an open window and
        ''' always create a new one. This class always returns False, so the search runs on every
        ''' call unless a subclass overrides the hook.
        ''' </summary>
        Protected Overrides Function proNewItemOnGuidEmpty(ByVal args As Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs) As Boolean
            Return False
        End Function

        ''' <summary>
        ''' The list is created on first read with an initial capacity of ten. All access goes
        ''' through this property, so the field is never used while still Nothing. The Parent
        ''' content handlers fill and empty it, and the EnsureVisibleInTree methods read it.
        ''' </summary>
        Protected Overridable ReadOnly Property WinManagerHelperClients As List(Of IWinManagerHelper)
            Get
                If lisWinManagerHelperClients Is Nothing Then
                    lisWinManagerHelperClients = New List(Of IWinManagerHelper)(10)
                End If
                Return lisWinManagerHelperClients
            End Get
        End Property

#End Region ' Protected

#End Region ' Properties 

#Region " Constructors "

        ''' <summary>
        ''' Parameterless construction; the client list is not created here but lazily on first use.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Friend restricts this path-taking constructor to code in the same assembly. sPercorso is
        ''' handed unchanged to the base constructor.
        ''' </summary>
        Friend Sub New(ByVal sPercorso As String)
            MyBase.New(sPercorso)
        End Sub

        ''' <summary>
        ''' The program's window manager: FormManager.Current as a WinManager (the documents call its Legacy openers
        ''' through WinManager.Current, as FormManager(Of WinManager).Current does).
        ''' </summary>
        Public Shared Shadows ReadOnly Property Current() As WinManager
            Get
                ' Each read goes back to the generic base accessor; nothing is cached in this
                ' class. Shadows hides the base member of the same name, so code that holds a
                ' plain FormManager reference still reaches the base version.
                Return FormManager.FormManager(Of WinManager).Current
            End Get
        End Property
#End Region ' Constructors 

#Region " Methods "

#Region " Public : Doc "

#Region " New "


#End Region ' New

#Region " Open "

        ''' <summary>
        ''' Typed front for the base generic opener, fixed to frmDoc. Item1 of the tuple tells
        ''' whether opening succeeded; Item2 is the frmDoc instance returned by the base. Open below
        ''' keeps only Item1.
        ''' </summary>
        Public Overridable Overloads Function OpenDOC(ByVal args As Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs) As Tuple(Of Boolean, frmDoc)
            Return MyBase.OpenDOC(Of frmDoc)(args)
        End Function

        ''' <summary>
        ''' Single dispatch point: the runtime type of e picks the opener, and the first matching
        ''' test wins. An argument type that matches no test returns False, and nothing is opened or
        ''' created.
        ''' </summary>
        Public Overrides Function Open(ByVal e As FormManager.Events.OpenFormEventArgs) As Boolean

            Dim boOpenned As Boolean

            ' PRO arguments are tested first. OpenPerfClone casts the same argument type to
            ' OpenDocFormEventArgs, so if this test came after the DOC test, PRO requests could be
            ' routed to OpenDOC instead of OpenPROLegacy.
            If TypeOf e Is Jallavik.Macchine.Core.WinManager.Events.OpenProFormConsumerEventArgs Then
                boOpenned = Me.OpenPROLegacy(CType(e, Jallavik.Macchine.Core.WinManager.Events.OpenProFormConsumerEventArgs))
            ElseIf TypeOf e Is OpenDocFormEventArgs Then
                ' Only the success flag of the typed opener is kept here; the window reference in
                ' Item2 is dropped.
                boOpenned = Me.OpenDOC(CType(e, OpenDocFormEventArgs)).Item1
            ElseIf TypeOf e Is OpenManFormEventArgs Then
                boOpenned = Me.OpenMANLegacy(CType(e, OpenManFormEventArgs))
            ElseIf TypeOf e Is Jallavik.Macchine.Core.WinManager.Events.OpenToolFormEventArgs Then
                boOpenned = Me.OpenToolLegacy(CType(e, Jallavik.Macchine.Core.WinManager.Events.OpenToolFormEventArgs))
            ElseIf TypeOf e Is Jallavik.Macchine.Core.WinManager.Events.OpenGenericDockContentEventArgs Then
                boOpenned = Me.OpenGenericDockContentLegacy(CType(e, Jallavik.Macchine.Core.WinManager.Events.OpenGenericDockContentEventArgs))
            Else
                ' The remaining branches call the Legacy openers further down, each of which
                ' builds its own registry key from the arguments (".man", ".tool", or a type for
                ' generic contents).
                boOpenned = False
            End If

            Return boOpenned
        End Function

#Region " Legacy "

#Region " CreateOrSearchDoc override"

        ''' <summary>
        ''' Restituisce la finestra, tra quelle precedentemente aperte, associata al doc richiesto; in caso contrario
        ''' ritorna il riferimento ad una nuova istanza della finestra.
        ''' </summary>
        ''' <param name="sType"></param>
        ''' <param name="args"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function CreateOrSearchDoc(ByVal sType As String, _
                                                    ByRef args As Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs) As Framework.UI.DockingSuite.Docking.DockContent
            ' Result: an open window of the requested type that shows the same object GUID, with
            ' its Parameters replaced by args, or else a fresh instance from CreateForm. When the
            ' panel holds no contents, the search is skipped and a new form is always created.
            Dim fndDoc As Framework.UI.DockingSuite.Docking.DockContent = Nothing

            ' Contents counts every docked item, not only documents, so tool and floating windows
            ' are also candidates in the loop below.
            If Me.Parent.Contents.Count > 0 Then

                If Me.proNewItemOnGuidEmpty(args) = False Then
                    Dim TypeWantedType As Type = Nothing
                    ' The lookup uses sType lowered; the other openers here also query FormTypes
                    ' with lowered keys. An unknown type skips the search entirely and falls
                    ' through to CreateForm.
                    If Me.FormTypes.TryGetValue(sType.ToLower, TypeWantedType) Then

                        ' Parent.Contents is cast to the docking library's read-only collection of
                        ' IDockContent, and each item is then used as a DockContent. The loop
                        ' stops at the first match, so with two matching windows the earlier one
                        ' in panel order is returned.
                        For Each frmContent As Framework.UI.DockingSuite.Docking.DockContent In CType(Me.Parent.Contents, Global.System.Collections.ObjectModel.ReadOnlyCollection(Of Global.WeifenLuo.WinFormsUI.Docking.IDockContent))
                            'Scorro tutte le finestre alla ricerca di quella desiderata
                            If frmContent.GetType Is TypeWantedType AndAlso TypeOf frmContent Is IFormManagerSupport(Of OpenDocFormEventArgs) AndAlso CType(frmContent, IFormManagerSupport(Of OpenDocFormEventArgs)).Parameters.ObjectGUID = args.ObjectGUID Then
                                ' A match needs three things: the exact runtime type (a subclass
                                ' does not count), support for IFormManagerSupport of document
                                ' args, and an equal ObjectGUID. The reused window then takes over
                                ' the new args, so the caller's parameters apply to it just as
                                ' they would to a new form.
                                fndDoc = frmContent
                                CType(fndDoc, IFormManagerSupport(Of OpenDocFormEventArgs)).Parameters = args
                                Exit For
                            End If
                        Next frmContent

                    End If
                End If
            End If

            'Creo una nuova finestra; la restituisco all'esterno
            If fndDoc Is Nothing Then
                ' CreateForm receives sType as passed, not lowered, and its result is returned
                ' unchanged.
                fndDoc = CreateForm(sType)
            End If

            Return fndDoc
        End Function

#End Region  ' CreateOrSearchDoc override

#Region " GetXXXDocArguments FT"

        ''' <summary>
        ''' Gets the arguments to apply to the open method in order to obtain the appropriate window that descibes a table in the fascicolo tecnico 
        ''' for 2008 database.
        ''' </summary>
        ''' <param name="rowFT"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Function GetFTDocArguments(ByVal rowFT As cemfuDataSet.FascicoloTecnicoRow) As FormManager.Events.OpenFormEventArgs

            ' A null Tipo becomes the empty string, which matches no case in the three-argument
            ' overload and so yields Nothing. Tipo is upper-cased with the invariant culture
            ' because every case label there is upper case: "ft1" in the row becomes "FT1". A null
            ' machine GUID becomes Guid.Empty.
            Dim sFTTipo As String = If(rowFT.IsTipoNull, String.Empty, rowFT.Tipo.ToUpperInvariant)
            Dim gGUIDP_Macchina As Guid = If(rowFT.IsGUIDP_MacchinaNull, Guid.Empty, rowFT.GUIDP_Macchina)

            ' The row's own GUID is the item key. Tipo and the machine GUID decide which window
            ' the arguments describe.
            Return Me.GetFTDocArguments(rowFT.GUID, sFTTipo, gGUIDP_Macchina)
        End Function

        ''' <summary>
        ''' Gets the arguments to apply to the open method in order to obtain the appropriate window that descibes a table in the fascicolo tecnico 
        ''' for 2008 database.
        ''' </summary>
        ''' <param name="rowFT"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Function GetFTDocArguments(ByVal rowFT As System.Data.DataRow) As FormManager.Events.OpenFormEventArgs

            ' Accepts any DataRow, not only the typed FT row, and checks columns by name. Without
            ' both a Tipo and a GUID column, the result is Nothing.
            Dim args As FormManager.Events.OpenFormEventArgs = Nothing

            ' Column presence is checked on the row's table, so rows from a projection or view
            ' with other column names give Nothing instead of failing.
            If rowFT.Table.Columns.Contains("Tipo") AndAlso rowFT.Table.Columns.Contains("GUID") Then

                ' A DBNull GUID becomes Guid.Empty. A non-null value must already be a boxed Guid,
                ' because CType unboxes it; a GUID stored as text would throw here.
                Dim gGUID As Guid = If(rowFT.IsNull("GUID"), Guid.Empty, CType(rowFT.Item("GUID"), Guid))
                Dim sTipo As String = If(rowFT.IsNull("Tipo"), String.Empty, rowFT.Item("Tipo").ToString.ToUpperInvariant)

                ' Without a GUIDP_Macchina column the two-argument overload passes Guid.Empty. As
                ' a result, FT index codes (FT1 to FT3, S10 to S60, CAP) give Nothing for such
                ' rows, while every other code still works.
                If rowFT.Table.Columns.Contains("GUIDP_Macchina") Then

                    Dim gGUIDP_Macchina As Guid = If(rowFT.IsNull("GUIDP_Macchina"), Guid.Empty, CType(rowFT.Item("GUIDP_Macchina"), Guid))
                    args = Me.GetFTDocArguments(gGUID, sTipo, gGUIDP_Macchina)

                Else

                    ' Same outcome as passing Guid.Empty explicitly; the two-argument overload
                    ' adds nothing else.
                    args = Me.GetFTDocArguments(gGUID, sTipo)

                End If

            End If

            Return args
        End Function

        ''' <summary>
        ''' Gets the arguments to apply to the open method in order to obtain the appropriate window that descibes a table in the fascicolo tecnico 
        ''' for 2008 database.
        ''' </summary>
        ''' <param name="gGUID"></param>
        ''' <param name="sTipo"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Function GetFTDocArguments(ByVal gGUID As Guid, _
                                                      ByVal sTipo As String) As FormManager.Events.OpenFormEventArgs

            ' Shorthand for callers without a machine GUID. See the next overload for what
            ' Guid.Empty means for FT index codes.
            Return Me.GetFTDocArguments(gGUID, sTipo, Guid.Empty)
        End Function

        ''' <summary>
        ''' Gets the arguments to apply to the open method in order to obtain the appropriate window that descibes a table in the fascicolo tecnico 
        ''' for 2008 database.
        ''' </summary>
        ''' <param name="gGUID"></param>
        ''' <param name="sTipo"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Function GetFTDocArguments(ByVal gGUID As Guid, _
                                                      ByVal sTipo As String, _
                                                      ByVal gGUIDP_Macchina As Guid) As FormManager.Events.OpenFormEventArgs

            ' Maps an upper-case Tipo code to OpenDocFormEventArgs. The window name goes in Object
            ' and the key in ObjectGUID. Codes not listed, including the empty string, leave args
            ' as Nothing, and callers must expect that.
            Dim args As FormManager.Events.OpenFormEventArgs = Nothing

            Select Case sTipo

                ' Index and section codes all open the same FascicoloTecnico window. It is keyed
                ' by the machine GUID, not by the row GUID.
                Case "FT1", "FT2", "FT3", _
                     "S10", "S20", "S30", "S40", "S50", "S60", _
                     "CAP"

                    ' The row GUID travels as the GUIDP default parameter. Example: Tipo "S20",
                    ' machine M and row R give Object "FascicoloTecnico", ObjectGUID M and
                    ' parameters {GUIDP: R}. With machine Guid.Empty nothing is built and Nothing
                    ' is returned.
                    If gGUIDP_Macchina <> Guid.Empty Then
                        args = New OpenDocFormEventArgs("FascicoloTecnico", gGUIDP_Macchina, New Dictionary(Of String, Object)() From {{FormManager.Enums.enDefaultParameters.GUIDP.ToString, gGUID}})
                    End If


                Case "VR1", "VX1", "CK1"
                    ' VR1, VX1 and CK1 share the DOCFTVR.VR1 window, keyed by the row GUID with no
                    ' extra parameters.
                    args = New OpenDocFormEventArgs("DOCFTVR.VR1", gGUID)

                Case "CR2"
                    ' CR2 rows also open the VR1 window. Before that, the data access instance
                    ' registered as "cemfu.sqlclient" is asked for the VR2 record linked to this
                    ' CR2; a link that is found travels as the "VR2.GUID" parameter. This is the
                    ' only place here where building arguments queries the data layer.
                    Dim gVR2 As Guid = App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GetVR2FromCR2(gGUID)

                    If gVR2 <> Guid.Empty Then
                        args = New OpenDocFormEventArgs("DOCFTVR.VR1", gGUID, New Dictionary(Of String, Object)() From {{"VR2.GUID", gVR2}})
                    Else
                        ' No linked VR2 was found (Guid.Empty): same window and key, without the
                        ' extra parameter.
                        args = New OpenDocFormEventArgs("DOCFTVR.VR1", gGUID)
                    End If

                Case "VR2", "VX2"

                    ' Mirror of the CR2 case for VR2 and VX2. The linked CR2 is looked up and,
                    ' when it exists, passed under the key "VR1.GUID" to the DOCFTVR.VR2 window.
                    Dim gCR2 As Guid = App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GetCR2FromVR2(gGUID)
                    If gCR2 <> Guid.Empty Then
                        args = New OpenDocFormEventArgs("DOCFTVR.VR2", gGUID, New Dictionary(Of String, Object)() From {{"VR1.GUID", gCR2}})
                    Else
                        args = New OpenDocFormEventArgs("DOCFTVR.VR2", gGUID)
                    End If

                Case "DC1", "DC2", "DC3", "DC4"
                    ' The code is appended to the window name, so Tipo "DC3" gives "DOCFTDC.DC3".
                    ' DF1, DF2, DI2 and DF3 follow the same pattern with the DOCFTDF prefix.
                    args = New OpenDocFormEventArgs(String.Format("DOCFTDC.{0}", sTipo), gGUID)

                Case "DF1", "DF2", "DI2", "DF3"
                    args = New OpenDocFormEventArgs(String.Format("DOCFTDF.{0}", sTipo), gGUID)

                Case "MC1", "MC2"
                    ' MC1 and MC2 share one window name without a suffix, so the resulting
                    ' arguments are the same for both codes apart from the GUID.
                    args = New OpenDocFormEventArgs("DOCFTMC", gGUID)

                Case "LM2"
                    ' LM2 likewise maps to a bare window name, "DOCFTLM", which GetFTReportManager
                    ' matches by the same spelling.
                    args = New OpenDocFormEventArgs("DOCFTLM", gGUID)

            End Select

            Return args
        End Function

#End Region ' GetXXXDocArguments FT

#Region " GetDocRef FT"

        ''' <summary>
        ''' Gets the instance of the report manager that must be called to retrieve the instance of the Report to pass to the report viewer, in order
        ''' to print the FT table represented by the specified <see cref="Jallavik.Macchine.Datasets.cemfuDataSet.FascicoloTecnicoRow" />.
        ''' </summary>
        ''' <param name="rowFT">Specifying the fascicolo tecnico data row to print.</param>
        ''' <param name="args">Specifying, in output, the arguments to pass to the Report manager GetReport method.</param>
        ''' <returns>The instance of the report manager that must be called to retrieve the instance of the Report to pass to the report viewer, in order
        ''' to print the FT table represented by the specified <see cref="Jallavik.Macchine.Datasets.cemfuDataSet.FascicoloTecnicoRow" />.
        ''' </returns>
        ''' <remarks></remarks>
        Public Function GetFTReportManager(ByVal rowFT As cemfuDataSet.FascicoloTecnicoRow, _
                                           ByRef args As FormManager.Events.OpenFormEventArgs) As Jallavik.Framework.UI.Reports.absReportMan

            ' Only Tipo is read from the row. args must already hold the window arguments, for
            ' example from GetFTDocArguments, because the report is chosen from args.Object.
            Dim sFTTipo As String = If(rowFT.IsTipoNull, String.Empty, rowFT.Tipo.ToUpperInvariant)

            Return Me.GetFTReportManager(sFTTipo, args)
        End Function

        ''' <summary>
        ''' Gets the instance of the report manager that must be called to retrieve the instance of the Report to pass to the report viewer, in order
        ''' to print the FT table represented by the specified tipo.
        ''' </summary>
        ''' <param name="sTipo">Specifying the fascicolo tecnico type to print.</param>
        ''' <param name="args">Specifying, in output, the arguments to pass to the Report manager GetReport method.</param>
        ''' <returns>The instance of the report manager that must be called to retrieve the instance of the Report to pass to the report viewer, in order
        ''' to print the FT table represented by the specified tipo.
        ''' </returns>
        ''' <remarks></remarks>
        Public Function GetFTReportManager(ByVal sTipo As String, _
                                           ByRef args As FormManager.Events.OpenFormEventArgs) As Jallavik.Framework.UI.Reports.absReportMan

            ' Chooses the report manager from the window name in args.Object and, for the index
            ' window, also from sTipo. Every branch passes BaseApp.Localisation lowered, or "it"
            ' when it is empty. An args.Object that is not listed returns Nothing. args is ByRef
            ' but only read; if args is Nothing, reading args.Object throws.
            Dim report As Jallavik.Framework.UI.Reports.absReportMan = Nothing

            Select Case args.Object

                ' Section codes S10 to S60 and CAP share one report. Example: Object
                ' "FascicoloTecnico" with sTipo "S40" gives the name "FascicoloTecnico.FT3.CAP".
                Case "FascicoloTecnico"         'finestra dell'indice del Fascicolo tecnico


                    Select Case sTipo
                        Case "S10", "S20", "S30", "S40", "S50", "S60", "CAP"
                            report = New Reports.clReportMan(String.Format("{0}.FT3.CAP", args.Object), If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant))

                        Case Else
                            ' Other index codes use their own report: "FT2" gives
                            ' "FascicoloTecnico.FT2". An empty sTipo gives "FascicoloTecnico."
                            ' with a trailing dot.
                            report = New Reports.clReportMan(String.Format("{0}.{1}", args.Object, sTipo), If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant))
                    End Select

                Case "DOCFTVR.VR1", "DOCFTVR.VR2"
                    ' Both VR windows build the name from sTipo with the prefix "docFTVR", so the
                    ' row code decides, not the window. Example: a CR2 row opened in the VR1
                    ' window gives "docFTVR.CR2".
                    report = New Reports.clReportMan(String.Format("{0}.{1}", "docFTVR", sTipo), If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant))

                Case "DOCFTDC.DC1"
                    report = New Reports.clReportMan("DOCFTDC001", If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant))

                Case "DOCFTDC.DC2"
                    report = New Reports.clReportMan("DOCFTDC002", If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant))

                Case "DOCFTDC.DC3"
                    report = New Reports.clReportMan("DOCFTDC003", If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant))

                ' The bare window name "DOCFTDC" falls back to the DC4 report; the bare "DOCFTDF"
                ' below falls back to DF3 in the same way.
                Case "DOCFTDC", "DOCFTDC.DC4"
                    report = New Reports.clReportMan("DOCFTDC004", If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant))

                Case "DOCFTDF.DF1"
                    report = New Reports.clReportMan("DOCFTDF001", If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant))

                ' DI2 shares the DF2 report; only the window name differs.
                Case "DOCFTDF.DF2", "DOCFTDF.DI2"
                    report = New Reports.clReportMan("DOCFTDF002", If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant))

                Case "DOCFTDF", "DOCFTDF.DF3"
                    report = New Reports.clReportMan("DOCFTDF003", If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant))

                Case "DOCFTMC"
                    report = New Reports.clReportMan("DOCFTMC", If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant))

                Case "DOCFTLM"
                    report = New Reports.clReportMan("docFTLM", If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant))

            End Select


            Return report
        End Function

#End Region ' GetDocRef FT

#End Region ' Legacy

#Region " Override "

#End Region ' End Override

#End Region ' Open

#End Region ' New - Open 

#Region " Protected "

#Region " New "

        <Obsolete("Use OpenDOC defined in WinManager")> _
        Public Function OpenDOCLegacy(ByVal sObject As String) As Boolean

            ' Each overload only wraps its inputs in OpenDocFormEventArgs and delegates to the
            ' args-based version, which does the search, creation, authorization and display.
            Return Me.OpenDOCLegacy(New Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs(sObject))

        End Function
        ''' <summary>
        ''' Apre una finestra di tipo DOC e la mette in primo piano
        ''' </summary>
        ''' <param name="sObject"></param>
        ''' <param name="gGUID"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Obsolete("Use OpenDOC defined in WinManager")> _
        Public Function OpenDOCLegacy(ByVal sObject As String, _
                                      ByVal gGUID As Guid) As Boolean

            Return Me.OpenDOCLegacy(New Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs(sObject, gGUID))
        End Function

        ''' <summary>
        ''' Apre una finestra di tipo DOC e la mette in primo piano
        ''' </summary>
        ''' <param name="sObject"></param>
        ''' <param name="dicPara"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Obsolete("Use OpenDOC defined in WinManager")> _
        Public Function OpenDOCLegacy(ByVal sObject As String, _
                                      ByVal gGUID As Guid, _
                                      ByVal dicPara As Dictionary(Of String, Object)) As Boolean

            Return OpenDOCLegacy(New Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs(sObject, gGUID, dicPara))
        End Function

#End Region ' New - OpenDOC

#Region " Open "

#Region " Legacy "
        ''' <summary>
        ''' Apre una finestra di tipo DOC e la mette in primo piano
        ''' Tutti gli open doc hanno bisogno per forza del gguid, se però si va al mio documenti si mette a disposizione la voce
        ''' '<Nuovo> che carica l'elemento DOC con il gguid vuoto; nella norma.doc invece c'è il meta nei para (vedi frmNorDoc)
        ''' </summary>
        ''' <param name="e"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Obsolete("Use OpenDOC defined in WinManager")> _
        Public Function OpenDOCLegacy(ByVal e As Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs) As Boolean

            ' Either brings forward an open DOC window of the same form type and object GUID, or
            ' creates one, applies parameters, checks authorization and shows it in Parent.
            ' Returns True only when an existing window was activated or a new one loaded
            ' synchronously.
            Dim fndDoc As frmDoc = Nothing

            Dim boOpenned As Boolean = False
            Dim frmContent As DockContent
            ' The registry key is the object name lowered plus ".doc": Object "Norma" gives
            ' "norma.doc". The same string is the key under which a new window is recorded in
            ' MainDisplaySession.
            Dim sWantedDocType As String = String.Concat(e.Object.ToLowerInvariant, ".doc")

            ' The guard counts Documents, but the loop walks every content. Once any document is
            ' open, tool and floating contents are also passed to proActivateDOC, which ignores
            ' anything that is not a frmDoc.
            If Me.Parent.Documents.Count > 0 Then
                Dim TypeWantedType As Type = Nothing
                If Me.FormTypes.TryGetValue(sWantedDocType, TypeWantedType) Then

                    For Each frmContent In Me.Parent.Contents
                        ' proActivateDOC both tests and activates, so the first matching window
                        ' wins and the loop stops there.
                        boOpenned = Me.proActivateDOC(frmContent, TypeWantedType, e)
                        'verifica di essere in primo piano e se falsa attiva il form
                        If boOpenned Then
                            Exit For
                        End If
                    Next
                End If


            End If


            ' Creation path. proGetDocRef receives e.Object without lowering and builds its own
            ' key.
            If Not boOpenned Then
                'Cerco il form relativo alla lista dei documenti
                fndDoc = Me.proGetDocRef(e.Object, e.ObjectGUID)

                ' Nothing means the registry gave no frmDoc for the key; the method then returns
                ' False without showing anything.
                If fndDoc IsNot Nothing Then
                    'aggiungo eventuali parametri
                    If e.HasParameters Then
                        'dopo aver aperto il form gli passo i parametri
                        fndDoc(String.Empty) = Nothing
                        ' The empty-key assignment resets the form's parameter store first, as the
                        ' manager path also does, so keys already held by the form can be set
                        ' again. Parameters are applied before authorization and Show, so the form
                        ' has them when it loads.
                        For Each sKey As KeyValuePair(Of String, Object) In e.Parameters
                            fndDoc(sKey.Key) = sKey.Value
                        Next sKey

                    End If

                    'se ho i permessi allora lo apro
                    If CheckAuthorization(fndDoc) Then

                        ' Aggiungo l'handler per la chiusura del form
                        AddHandler fndDoc.FormClosed, Sub() Me.OnClosedForm(fndDoc, e)

                        ' The close handler is attached before Show, so no close is missed. The
                        ' lambda captures the variable fndDoc, not its current value, so any later
                        ' assignment to fndDoc changes what OnClosedForm receives.
                        fndDoc.Show(Parent)

                        ' isSync is read right after Show. A synchronous load counts as opened: it
                        ' is announced through OnOpenedForm and recorded for session restore under
                        ' the lowered key. Any other state closes the form and leaves the result
                        ' False.
                        If fndDoc.isSync Then
                            boOpenned = True
                            OnOpenedForm(fndDoc, e)
                            MainDisplaySession.AddContent(sWantedDocType, fndDoc, e)

                        Else
                            'se il caricamento è asincrono e l'utente mi notifica di non aver alcun permesso allora devo chiudere il form
                            'e restituire null
                            fndDoc.Close()
                            ' Setting the local to Nothing after Close also affects the close
                            ' handler, because its lambda reads this same variable.
                            fndDoc = Nothing

                        End If
                    Else
                        'con il checkauthorization quando non ho i permessi gestisce anche un messaggio
                        'per cui devo solo restituire null
                        fndDoc = Nothing
                    End If
                End If
            End If
            Return boOpenned

        End Function
        ''' <summary>
        ''' restituisce il riferimento al form (valutare la possibilità di intercettare la creazione dell'istanza del form doc)
        ''' </summary>
        ''' <param name="sOggetto"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Obsolete("Use OpenDOC defined in WinManager")> _
        Protected Overridable Function proGetDocRef(ByVal sOggetto As String, _
                                                    ByVal gGUID As Guid) As frmDoc

            ' Builds the key without lowering, unlike OpenDOCLegacy. Any CreateForm result that is
            ' not a frmDoc, including Nothing, gives Nothing.
            Dim sWantedDocType As String = sOggetto & ".doc"

            Dim retForm As Form = Me.CreateForm(sWantedDocType)

            'Ritorno il documento se non è nullo ed è di tipo frmDoc
            If TypeOf retForm Is frmDoc Then
                Dim fndDoc As frmDoc = CType(retForm, frmDoc)
                ' Tab and window captions start as the GUID's string form. Text is copied from
                ' TabText, so the two always start equal.
                fndDoc.TabText = gGUID.ToString
                fndDoc.Text = fndDoc.TabText

                Return fndDoc
            Else
                Return Nothing
            End If

        End Function
        <Obsolete("Use OpenDOC defined in WinManager")> _
        Protected Overridable Function proActivateDOC(ByVal frmContent As DockContent, _
                                                      ByVal tyWantedType As Type, _
                                                      ByVal e As FormManager.Events.OpenDocFormEventArgs) As Boolean

            ' Returns True when frmContent is a frmDoc of exactly tyWantedType whose parameter
            ' ObjectGUID equals e.ObjectGUID, after bringing it forward and applying e's
            ' parameters. Other contents leave it untouched and return False.
            Dim boIsActivated As Boolean = False

            If TypeOf frmContent Is frmDoc Then
                Dim fndDoc As frmDoc = CType(frmContent, frmDoc)
                Dim boIsSameType As Boolean = fndDoc.GetType Is tyWantedType

                ' `And` evaluates both sides even when the GUIDs differ. The type test uses Is on
                ' the runtime type, so a subclass of the wanted type never matches.
                If (fndDoc.Parameters.ObjectGUID = e.ObjectGUID And boIsSameType) Then
                    'verifica caso particolare in cui il controllo è floating, in questa casistica
                    'occorre attivare la finestra attraverso l'accesso alla proprietà floatpane
                    If frmContent.DockState = DockState.Float AndAlso frmContent.FloatPane IsNot Nothing AndAlso frmContent.FloatPane.FloatWindow IsNot Nothing Then
                        frmContent.FloatPane.FloatWindow.Activate()
                    End If

                    'porto il form davanti al parent
                    frmContent.Activate()
                    ' Parameters are applied after activation, using the same reset-then-copy
                    ' pattern as for a new window. The window's GUID is not changed, since it
                    ' already matched.
                    If e.HasParameters Then
                        'dopo aver aperto il form gli passo i parametri
                        fndDoc(String.Empty) = Nothing
                        For Each sKey As KeyValuePair(Of String, Object) In e.Parameters
                            fndDoc(sKey.Key) = sKey.Value
                        Next
                    End If
                    boIsActivated = True
                End If
            End If

            Return boIsActivated
        End Function

#Region " OpenMANLegacy "

        ''' <summary>
        ''' Apre un manager
        ''' L'apertura di un manager richiede quasi sempre una entità figlia che deve puntare solo ed esclusivamente ai dati
        ''' iniziali.
        ''' Un Manager ha bisogno di due proprietà pubbliche obbligatorie, e una facolativa in ordine di apparizione ossia:
        ''' oggetto (string) obbligatorio
        ''' Guid del padre (che può essere nullo) obbligatorio
        ''' Filtro (string) facoltativo
        ''' </summary>
        ''' <param name="sObject"></param>
        ''' <param name="sObjectParent"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function OpenMANLegacy(ByVal sObject As String, _
                                      ByVal sObjectParent As String) As Boolean

            ' Two-argument form: no filter and no parameters. Every overload reaches the
            ' args-based version through the four-argument one.
            Return OpenMANLegacy(sObject, sObjectParent, String.Empty, Nothing)

        End Function
        Public Function OpenMANLegacy(ByVal sObject As String, _
                                      ByVal dicPara As Dictionary(Of String, Object)) As Boolean

            ' Parameters without a parent object: the parent and the filter become empty strings.
            Return OpenMANLegacy(sObject, String.Empty, String.Empty, dicPara)

        End Function

        Public Function OpenMANLegacy(ByVal sObject As String, _
                                      ByVal sObjectParent As String, _
                                      ByVal dicPara As Dictionary(Of String, Object)) As Boolean

            Return OpenMANLegacy(sObject, sObjectParent, String.Empty, dicPara)
        End Function

        Public Function OpenMANLegacy(ByVal sObject As String, _
                                      ByVal sObjectParent As String, _
                                      ByVal sFilter As String, _
                                      ByVal dicPara As Dictionary(Of String, Object)) As Boolean

            ' The argument order (object, parent, filter, parameters) follows the
            ' mandatory/optional order described in the summary above.
            Return OpenMANLegacy(New FormManager.Events.OpenManFormEventArgs(sObject, _
                                                                              sObjectParent, _
                                                                              sFilter, _
                                                                              dicPara))
        End Function
        ''' <summary>
        ''' Apre un manager
        ''' L'apertura di un manager richiede quasi sempre una entità figlia che deve puntare solo ed esclusivamente ai dati
        ''' iniziali.
        ''' Un Manager ha bisogno di due proprietà pubbliche obbligatorie, e una facolativa in ordine di apparizione ossia:
        ''' oggetto (string) obbligatorio
        ''' Guid del padre (che può essere nullo) obbligatorio
        ''' Filtro (string) facoltativo
        ''' </summary>
        ''' <param name="e"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function OpenMANLegacy(ByVal e As FormManager.Events.OpenManFormEventArgs) As Boolean

            ' Reuses the first open document of the resolved manager type, reconfiguring and
            ' reloading it when its key, filter or tables differ. Otherwise creates a new manager,
            ' shows it and closes every other manager in the documents area.
            Dim fndMan As frmMan = Nothing

            Dim boOpenned As Boolean = False
            Dim sWantedDocType As String = String.Concat(e.Object, ".man")
            Dim frmContent As DockContent
            Dim GUIDP As Guid = Guid.Empty

            'Test di congruità del generics: ossia esiste dataMemberTable e quella figlia
            Dim formGeneric As Type = Nothing

            ' GUIDP is read from the parameters and stays Guid.Empty when absent. It is compared
            ' with an open manager's KeyValue to decide whether that manager can be reused
            ' unchanged.
            If e.HasParameters Then
                If Not e.Parameters.TryGetValue("GUIDP", GUIDP) Then
                    GUIDP = Guid.Empty
                End If
            End If

            ' Lookup order: "<object>.man" lowered, then "generics.man". Example: Object "Norma"
            ' without a registered "norma.man" switches to the generic manager, which then takes
            ' its tables from e. The comparison below with sWantedDocType relies on the exact
            ' spelling "Generics.man" set here.
            If Me.FormTypes.TryGetValue(sWantedDocType.ToLower, formGeneric) = False Then
                formGeneric = Nothing
                sWantedDocType = "Generics.man"
                ' If neither key is registered, ArgumentException is thrown. This is outside any
                ' Try, so it reaches the caller, and no window is touched.
                If Me.FormTypes.TryGetValue(sWantedDocType.ToLower, formGeneric) = False Then
                    Throw New ArgumentException("Tipo di finestra non trovato: " & sWantedDocType.ToLower)
                End If
            End If

            'Verifico se la pagina è già aperta, se lo è la porto in primo piano (
            ' situazione da valutare quando è minimizzata )
            For Each frmContent In Me.Parent.Documents

                ' Only exact type matches are considered, and both branches below exit the loop.
                ' At most one open manager of that type is ever reused or changed.
                If frmContent.GetType Is formGeneric Then

                    ' A Nothing KeyValue counts as Guid.Empty, and any other KeyValue must be a
                    ' Guid for the cast. Reuse as-is needs four matches: key against GUIDP,
                    ' filter, table against e.Object and child table against e.ObjectParent. `And`
                    ' evaluates all four.
                    Dim frmManToOpen As frmMan = CType(frmContent, frmMan)

                    'Se il manager trovato non contiene informazioni diverse (la dataMemberTable e figlia sono uguali a quelle dell'evento
                    'in corso di attivazione, allora lo porto in primo piano
                    Dim GUIDPApertura As Guid = CType(If(frmManToOpen.KeyValue Is Nothing, Guid.Empty, frmManToOpen.KeyValue), Guid)
                    'Trovo la situazione idonea per attivare il manager allora lo mando in primo piano
                    If (GUIDPApertura = GUIDP And frmManToOpen.GridDataFilter = e.Filter And frmManToOpen.DataMemberTable = e.Object And frmManToOpen.DataMemberChildTable = e.ObjectParent) Then
                        frmManToOpen.Activate()
                        boOpenned = True
                        Exit For
                    Else
                        'Altrimenti setto la nuova datamemberTable per il generics e gli passo la figlia
                        If sWantedDocType = "Generics.man" Then
                            ' Only the generic manager has its tables rewritten. A dedicated
                            ' manager keeps its own tables and only receives the new filter and
                            ' parameters.
                            frmManToOpen.DataMemberTable = e.Object
                            frmManToOpen.DataMemberChildTable = e.ObjectParent
                        End If

                        ' Applica il filtro corrente in Fill
                        frmManToOpen.GridDataFilter = e.Filter

                        ' Apply extra-parameters to target form instance, if any
                        If e.HasParameters Then
                            ' Reset parameters Dictionary (required otherwise this method throws an exception claiming that the key is already present)
                            frmManToOpen(String.Empty) = Nothing

                            ' Each key is set through the form's indexer after the reset, so
                            ' parameters from the previous opening do not linger.
                            For Each sKey As KeyValuePair(Of String, Object) In e.Parameters
                                frmManToOpen(sKey.Key) = sKey.Value
                            Next
                        End If

                        'Reload
                        frmManToOpen.OnReload()
                        ' OnReload runs before Activate, so the manager comes forward already
                        ' showing data for the new filter, tables and parameters.
                        frmManToOpen.Activate()
                        boOpenned = True


                        ' Reconfiguring counts as opened, so the creation block below is skipped.
                        Exit For
                    End If


                End If
            Next

            'Cerco il form relativo alla lista dei documenti (Nuovo Man)
            If boOpenned = False Then
                ' For dedicated managers the key is cleared, so proGetManRef rebuilds
                ' "<object>.man" itself in e.Object's own case. The generic key is passed through
                ' unchanged, so proGetManRef can recognise it and fill the tables.
                If sWantedDocType <> "Generics.man" Then
                    sWantedDocType = String.Empty
                End If
                ' proGetManRef already applies tables and filter, so the code below only adds
                ' parameters, events and display.
                fndMan = Me.proGetManRef(sWantedDocType, e)

                ' Nothing means the registry gave no frmMan for the key, and no window is shown.
                If fndMan IsNot Nothing Then

                    'dopo aver aperto il form gli passo i parametri

                    If e.HasParameters Then
                        fndMan(String.Empty) = Nothing
                        For Each sKey As KeyValuePair(Of String, Object) In e.Parameters
                            fndMan(sKey.Key) = sKey.Value
                        Next sKey
                    End If

                    ' Aggiungo l'handler di chiusura
                    AddHandler fndMan.FormClosed, Sub() Me.OnClosedForm(fndMan, e)

                    ' Parameters are copied before Show and OnOpenedForm, so the manager has them
                    ' from its first load. The close handler lambda captures fndMan as a variable,
                    ' as in the DOC path.
                    fndMan.Show(Parent)

                    OnOpenedForm(fndMan, e)

                    ' Chiudo qualunque manager sia aperto
                    For Each openContent As DockContent In Me.Parent.Documents
                        ' Every other frmMan in the documents area is closed once the new one is
                        ' shown, so at most one manager stays open there. The reference test
                        ' spares the window just opened.
                        If TypeOf openContent Is frmMan And openContent IsNot fndMan Then
                            openContent.Close()
                        End If
                    Next ' openContent

                    ' Aggiungo alle pagine caricate
                    MainDisplaySession.AddContent(sWantedDocType, fndMan, e)

                End If
            End If

            Return boOpenned
        End Function


        ''' <summary>
        ''' Restituisce un riferimento al man; se il FT Filter è presente restituisce
        ''' un nuovo riferimento alla finestra, in caso contrario un riferimento alla
        ''' finestra gia presente 
        ''' </summary>
        ''' <param name="sKey"></param>
        ''' <param name="e"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overridable Function proGetManRef(ByVal sKey As String, _
                                                    ByVal e As FormManager.Events.OpenManFormEventArgs) As frmMan

            ' An empty key means the key is derived from e: Object "Norma" gives "Norma.man".
            ' Returns Nothing when CreateForm yields anything that is not a frmMan.
            If String.IsNullOrEmpty(sKey) Then
                sKey = e.Object & ".man"

            End If
            ' CreateForm gets the key as built; this method does not lower it.
            Dim retForm As Form = Me.CreateForm(sKey)

            'Ritorno il documento se non è nullo ed è di tipo frmMan
            If TypeOf retForm Is frmMan Then
                Dim fndMan As frmMan = CType(retForm, frmMan)

                ' Only the exact fallback key used by OpenMANLegacy makes the manager take its
                ' table and child table from e; dedicated managers keep their own.
                If sKey = "Generics.man" Then
                    fndMan.DataMemberTable = e.Object
                    fndMan.DataMemberChildTable = e.ObjectParent
                End If

                ' Applica il filtro corrente in Fill
                fndMan.GridDataFilter = e.Filter

                Return fndMan
            Else
                Return Nothing
            End If

        End Function

#End Region ' OpenMANLegacy

#Region " OpenPerformance"

#Region " OpenPerfDelete"

        Public Function OpenPerfDelete(ByRef cConsumer As Global.Jallavik.DataObjects.Library.Interfaces.IFactoryConsumer, _
                                       ByVal gGUID As Guid) As Boolean
            ' These overloads pass an empty object name, meaning the consumer's DataMemberTable,
            ' and Nothing for parameters when none are given.
            Return Me.OpenPerfDelete(cConsumer, String.Empty, gGUID, Nothing)
        End Function

        Public Function OpenPerfDelete(ByRef cConsumer As Global.Jallavik.DataObjects.Library.Interfaces.IFactoryConsumer, _
                                       ByVal sObject As String, _
                                       ByVal gGUID As Guid) As Boolean
            Return Me.OpenPerfDelete(cConsumer, sObject, gGUID, Nothing)
        End Function

        Public Function OpenPerfDelete(ByRef cConsumer As Global.Jallavik.DataObjects.Library.Interfaces.IFactoryConsumer, _
                                       ByVal gGUID As Guid, _
                                       ByVal dicPara As Dictionary(Of String, Object)) As Boolean
            Return Me.OpenPerfDelete(cConsumer, String.Empty, gGUID, dicPara)
        End Function

        Public Function OpenPerfDelete(ByVal cConsumer As Global.Jallavik.DataObjects.Library.Interfaces.IFactoryConsumer, _
                                       ByVal sObject As String, _
                                       ByVal gGUID As Guid, _
                                       ByVal dicPara As Dictionary(Of String, Object)) As Boolean

            ' Runs a delete for one record on a worker thread while a modal progress dialog is
            ' shown. Returns True once the dialog has closed, whether the delete finished, failed
            ' or was aborted. Returns False when no object name is found, when the command is not
            ' a performance delete, or when setup throws. A Nothing consumer throws
            ' ArgumentNullException to the caller, because that check is outside the Try.
            Dim boOpenned As Boolean = False

            If cConsumer Is Nothing Then
                Throw New ArgumentNullException("cConsumer")
            End If

            Try

                ' Both values are optional overrides taken from dicPara: "factory" supplies a
                ' ready DataObjectFactory and "name" a command name. Missing keys, or a Nothing or
                ' empty dictionary, keep the defaults.
                Dim factory As DataObjectFactory = Nothing
                Dim sCmdName As String = String.Empty
                ' Example: an empty sObject with a consumer whose DataMemberTable is "Norma" works
                ' on "Norma". If both are empty, everything is skipped and the result is False.
                sObject = If(String.IsNullOrEmpty(sObject), cConsumer.DataMemberTable, sObject)

                'Cerco nei parametri aggiuntivi se c'è l'istanza della factory
                If dicPara IsNot Nothing AndAlso dicPara.Count > 0 Then
                    ' TryGetValue leaves the variable at its type default when the key is missing,
                    ' which the explicit reset here confirms.
                    If Not dicPara.TryGetValue("factory", factory) Then
                        factory = Nothing
                    End If
                    If Not dicPara.TryGetValue("name", sCmdName) Then
                        sCmdName = String.Empty
                    End If
                End If

                ' With no object name nothing is created or shown.
                If Not String.IsNullOrEmpty(sObject) Then

                    ' Default command name pattern. "Norma" and key G give "PerfDeleteNorma(G)".
                    ' The name also names the worker thread and opens its log lines, which helps
                    ' match log entries to runs.
                    Dim sNewCmdName As String = "PerfDelete{0}({1})"

                    If factory Is Nothing Then
                        ' Without a supplied factory, one is built from the consumer's
                        ' configuration and data path, so the delete uses the same data source
                        ' setup as the consumer.
                        factory = New DataObjectFactory(cConsumer.FactoryConfiguration, cConsumer.FactoryDataPath)
                    End If

                    If String.IsNullOrEmpty(sCmdName) Then
                        sCmdName = String.Format(sNewCmdName, sObject, gGUID.ToString)
                    End If

                    ' The data object is created before the command and the dialog, so a failure
                    ' here ends in the outer Catch before anything is shown.
                    Dim dataobj As Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet) = factory.Create(Of DataSet)(sObject)

                    ' The command targets the GUID over the object table plus "Statistiche". The
                    ' Using block ends only after the dialog has closed and the worker has
                    ' stopped, so the command is never disposed while the worker uses it.
                    Using cmdDelete As New DataObjectCommand(sCmdName, gGUID, New String() {sObject, "Statistiche"})

                        ' A command the helper does not accept as a performance delete skips
                        ' everything below, and the result stays False.
                        If DataObjectCommandHelper.IsPerformanceDelete(cmdDelete) Then

                            ' Worker body: logs the start, pushes a progress bar in the "Delete"
                            ' category, and runs Execute on the consumer's data source with the
                            ' command. In Finally it logs the elapsed time and pops the bar
                            ' whatever happened. Exceptions are logged as Critical and do not
                            ' leave the thread.
                            Dim sync As New Threading.ThreadStart(Sub()
                                                                      Dim gGUIDLog As Guid = Guid.Empty
                                                                      Dim stwEsecuzione As Stopwatch = Stopwatch.StartNew
                                                                      Try
                                                                          BaseApp.Current.GlobalLogger.AppendFormatLine("Delete", Global.Jallavik.Framework.Core.Log.enGlobalLoggerSeverity.DBGDebug, "{0} thread started", sCmdName)

                                                                          gGUIDLog = BaseApp.Current.GlobalLogger.PushProgressBar("Delete", 255)

                                                                          dataobj.Execute(cConsumer.ConsumerDataSource, cmdDelete)

                                                                      Catch ex As Exception
                                                                          BaseApp.Current.GlobalLogger.Append("Delete", Global.Jallavik.Framework.Core.Log.enGlobalLoggerSeverity.Critical, ex)
                                                                      Finally
                                                                          stwEsecuzione.Stop()

                                                                          BaseApp.Current.GlobalLogger.AppendFormatLine("Delete", Global.Jallavik.Framework.Core.Log.enGlobalLoggerSeverity.DBGDebug, "{0} thread ended. Elapsed time: {1}.", sCmdName, stwEsecuzione.Elapsed.ToString)

                                                                          stwEsecuzione = Nothing
                                                                          BaseApp.Current.GlobalLogger.PopProgressBar(gGUIDLog)
                                                                      End Try
                                                                  End Sub)

                            ' The thread is created here but started only from the dialog's
                            ' StartingAsyncOperation event, so the work begins when the dialog is
                            ' ready to show progress.
                            Dim fndThread As New Threading.Thread(sync)
                            ' The dialog gets the "Delete;FillIndex" categories; "Delete" is the
                            ' category the worker pushes its bar under.
                            Dim frmProgress As New Framework.UI.frmGenericProgressLog("Delete;FillIndex")

                            Dim startingHandler As EventHandler(Of System.ComponentModel.CancelEventArgs) = Sub(sender As Object, e As System.ComponentModel.CancelEventArgs)

                                                                                                                   ' Name, application culture and UI culture are
                                                                                                                   ' copied to the worker so its log lines and
                                                                                                                   ' localized texts match the UI thread. IsBackground
                                                                                                                   ' stops a worker that is still running from keeping
                                                                                                                   ' the process alive at exit.
                                                                                                                   fndThread.Name = sCmdName
                                                                                                                   fndThread.CurrentCulture = My.Application.Culture
                                                                                                                   fndThread.CurrentUICulture = My.Application.UICulture
                                                                                                                   fndThread.IsBackground = True
                                                                                                                   fndThread.Start()

                                                                                                                   ' Cancel False tells the dialog the operation has
                                                                                                                   ' started and it may go on.
                                                                                                                   e.Cancel = False

                                                                                                               End Sub ' StartingAsyncOperation

                            ' The worker keeps running while the user is asked. A confirmed abort and
                            ' an already ended worker both set e.Cancel to True, and a refusal
                            ' sets it to False.
                            Dim abortingHandler As EventHandler(Of System.ComponentModel.CancelEventArgs) = Sub(sender As Object, e As System.ComponentModel.CancelEventArgs)

                                                                                                                   'Se il thread è attivo
                                                                                                                   If fndThread IsNot Nothing AndAlso fndThread.IsAlive Then

                                                                                                                       ' Event 2403 is raised and displayed, and the user's
                                                                                                                       ' answer decides. Setting Canceled on the command is
                                                                                                                       ' the only signal sent to the worker; the thread
                                                                                                                       ' itself is not stopped here.
                                                                                                                       BaseApp.Current.EventMan.Generate(2403)

                                                                                                                       ' Display returns the answer as enMsgBoxResult; only
                                                                                                                       ' Yes counts as confirming the abort.
                                                                                                                       If BaseApp.Current.EventMan.Display = Global.Jallavik.Framework.Core.Log.enMsgBoxResult.Yes Then
                                                                                                                           'Se l'utente conferma di voler interrompere chiudo
                                                                                                                           e.Cancel = True
                                                                                                                           cmdDelete.Canceled = True
                                                                                                                       Else
                                                                                                                           e.Cancel = False
                                                                                                                       End If

                                                                                                                   Else

                                                                                                                       e.Cancel = True

                                                                                                                   End If

                                                                                                               End Sub ' AbortingAsyncOperation()

                            ' Chooses the final icon and message from the command: a recorded
                            ' LastException comes first, then Canceled, then success. The
                            ' generated event is displayed at the end. The worker's own Catch only
                            ' logs, so this outcome depends on the command's LastException, not on
                            ' that Catch.
                            Dim lastPopHandler As EventHandler(Of EventArgs) = Sub(sender As Object, e As EventArgs)

                                                                                   ' The failure event 2402 carries the exception
                                                                                   ' itself, while the success and canceled events
                                                                                   ' carry no data.
                                                                                   If cmdDelete.LastException Is Nothing Then
                                                                                       'Imposto l'icona di terminato
                                                                                       If cmdDelete.Canceled Then
                                                                                           frmProgress.OperationIcon = Global.Jallavik.Macchine.Core.Resources.Resources.tbrDeleteAborts32
                                                                                           BaseApp.Current.EventMan.Generate(2404)
                                                                                       Else
                                                                                           frmProgress.OperationIcon = Global.Jallavik.Macchine.Core.Resources.Resources.tbrDeleteDones32
                                                                                           BaseApp.Current.EventMan.Generate(2401)
                                                                                       End If

                                                                                   Else
                                                                                       frmProgress.OperationIcon = Global.Jallavik.Macchine.Core.Resources.Resources.tbrDeleteAborts32
                                                                                       BaseApp.Current.EventMan.Generate(2402, cmdDelete.LastException)

                                                                                   End If
                                                                                   BaseApp.Current.EventMan.Display()

                                                                               End Sub ' LastPop()

                            ' The handlers are attached before ShowDialog and removed after it
                            ' returns, so the dialog cannot call into these closures once this
                            ' method moves on.
                            AddHandler frmProgress.StartingAsyncOperation, startingHandler
                            AddHandler frmProgress.AbortingAsyncOperation, abortingHandler
                            AddHandler frmProgress.LastPop, lastPopHandler

                            ' The running icon is set before the dialog opens; lastPopHandler
                            ' replaces it with the done or aborted icon.
                            frmProgress.OperationIcon = Global.Jallavik.Macchine.Core.Resources.Resources.tbrDeleteRunnings32

                            ' Mostro il form in modo modale
                            If TypeOf cConsumer Is Form Then
                                ' A consumer that is a Form owns the dialog, which keeps the
                                ' dialog in front of that form. Otherwise the dialog is shown
                                ' without an explicit owner.
                                frmProgress.ShowDialog(CType(cConsumer, Global.System.Windows.Forms.IWin32Window))
                            Else
                                frmProgress.ShowDialog()
                            End If

                            ' Rimuovo gli handler
                            RemoveHandler frmProgress.StartingAsyncOperation, startingHandler
                            RemoveHandler frmProgress.AbortingAsyncOperation, abortingHandler
                            RemoveHandler frmProgress.LastPop, lastPopHandler
                            ' Disposed right away, because a form closed after ShowDialog is not
                            ' disposed automatically.
                            frmProgress.Dispose()

                            'Chiudo il thread se sopravvissuto
                            If fndThread.IsAlive Then
                                ' A worker still alive after the dialog closes is aborted and
                                ' joined, so it has ended before End Using disposes the command.
                                fndThread.Abort()
                                fndThread.Join()
                                fndThread = Nothing
                            End If

                            ' Success here means the operation ran its course through the dialog;
                            ' the actual outcome is reported to the user by lastPopHandler.
                            boOpenned = True

                        End If

                    End Using 'cmdDelete
                End If
            Catch ex As Exception
                ' Setup failures are logged under "Delete" and reported as False; they are not
                ' rethrown.
                boOpenned = False
                BaseApp.Current.GlobalLogger.Append("Delete", Global.Jallavik.Framework.Core.Log.enGlobalLoggerSeverity.Critical, ex)
            End Try

            Return boOpenned
        End Function

#End Region ' OpenPerfDelete

#Region " OpenPerfClone "

        ''' <summary>
        ''' Clones the record args.ObjectGUID on a worker thread behind a modal progress dialog,
        ''' with the same start, abort and completion handshake as OpenPerfDelete. args and
        ''' args.ParentConsumer are both checked before the Try, so a missing one throws to the
        ''' caller instead of returning False.
        ''' </summary>
        Public Function OpenPerfClone(ByVal args As Jallavik.Macchine.Core.WinManager.Events.OpenProFormConsumerEventArgs) As Boolean

            Dim boOpenned As Boolean = False

            ' Validation comes before any factory or dialog work, so no resources are created for
            ' invalid input.
            If args Is Nothing Then
                Throw New ArgumentNullException("args")
            End If

            If args.ParentConsumer Is Nothing Then
                Throw New ArgumentNullException("args.ParentConsumer")
            End If

            Try

                Dim factory As DataObjectFactory = Nothing
                Dim sCmdName As String = String.Empty
                ' The object name falls back to the consumer's DataMemberTable, as in
                ' OpenPerfDelete.
                Dim sObject As String = If(String.IsNullOrEmpty(args.Object), args.ParentConsumer.DataMemberTable, args.Object)

                'Cerco nei parametri aggiuntivi se c'è l'istanza della factory
                If Not args.Parameters.TryGetValue("factory", factory) Then
                    factory = Nothing
                End If
                If Not args.Parameters.TryGetValue("name", sCmdName) Then
                    sCmdName = String.Empty
                End If

                ' No object name means nothing runs and the result is False.
                If Not String.IsNullOrEmpty(sObject) Then


                    Dim sNewCmdName As String = "Clone{0}({1})"

                    If factory Is Nothing Then
                        ' Default factory from the consumer's configuration and data path.
                        factory = New DataObjectFactory(args.ParentConsumer.FactoryConfiguration, args.ParentConsumer.FactoryDataPath)
                    End If

                    If String.IsNullOrEmpty(sCmdName) Then
                        ' Default name example: "Norma" and key G give "CloneNorma(G)". The cast
                        ' to OpenDocFormEventArgs is only used to reach ObjectGUID.
                        sCmdName = String.Format(sNewCmdName, sObject, CType(args, FormManager.Events.OpenDocFormEventArgs).ObjectGUID.ToString)
                    End If

                    ' The command targets the object table plus "Statistiche". Using disposes it
                    ' only after the worker has been stopped below.
                    Using cmdClone = New DataObjectCommandClone(sCmdName, CType(args, FormManager.Events.OpenDocFormEventArgs).ObjectGUID, _
                                                                New String() {sObject, "Statistiche"})

                        ' A command the helper does not accept as a clone skips all work and
                        ' returns False.
                        If DataObjectCommandHelper.IsClone(cmdClone) Then

                            ' The data object is created once and shared by the worker; it runs
                            ' the whole clone in a single Execute.
                            Dim dataobj As Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet) = factory.Create(Of DataSet)(sObject)

                            ' Defaults when a parameter is missing: one repetition, not a
                            ' revision, not a simulation, no sub-clone, no new father key, an
                            ' empty new name, Date.MinValue as new date and zero for the blob
                            ' setting.
                            Dim iRepeatCount As Integer = 1
                            Dim boIsRevision As Boolean = False
                            Dim boIsSimulation As Boolean = False
                            Dim boSubClone As Boolean = False
                            Dim gKeyNewFatherValue As Guid = Guid.Empty
                            Dim sNewName As String = String.Empty
                            Dim dtNewDate As Date = Date.MinValue
                            Dim iSubCloneBlob As Integer = 0

                            ' Canceled starts False, so the abort and completion handlers see only
                            ' what this run sets.
                            cmdClone.Canceled = False

                            'Leggo i parametri aggiuntivi del comando di clonazione
                            If args.HasParameters Then
                                ' Every parameter passes through the Select below, so no key is
                                ' ignored: unmatched keys become configuration entries.
                                For Each kvPara As KeyValuePair(Of String, Object) In args.Parameters
                                    ' Keys are matched without regard to case because they are
                                    ' lowered first.
                                    Select Case kvPara.Key.ToLowerInvariant
                                        Case "repeatcount"
                                            iRepeatCount = CInt(kvPara.Value)

                                        Case "isrevision"
                                            ' Flag keys count by presence alone and their value is
                                            ' ignored: {"isrevision", False} still makes the clone
                                            ' a revision. The same holds for "issimulation" and
                                            ' "subclone".
                                            boIsRevision = True

                                        Case "issimulation"
                                            boIsSimulation = True

                                        Case "subclone"
                                            boSubClone = True

                                        Case "keynewfathervalue"
                                            ' DirectCast needs an actual boxed Guid here and an
                                            ' actual Date for "newdate". Any other type throws
                                            ' InvalidCastException, which ends in the outer Catch
                                            ' and gives False.
                                            gKeyNewFatherValue = DirectCast(kvPara.Value, Guid)

                                        Case "newname"
                                            sNewName = kvPara.Value.ToString

                                        Case "newdate"
                                            dtNewDate = DirectCast(kvPara.Value, Date)

                                        Case "subcloneblob"
                                            iSubCloneBlob = CInt(kvPara.Value)

                                        Case "childtables"
                                            ' A Nothing value adds no child table.
                                            If kvPara.Value IsNot Nothing Then
                                                ' A String is an IEnumerable of Char, not of String,
                                                ' so a single table name goes to the Else branch and
                                                ' is added as one entry. A list of names is added
                                                ' whole.
                                                If TypeOf kvPara.Value Is IEnumerable(Of String) Then
                                                    cmdClone.ChildTables.AddRange(CType(kvPara.Value, IEnumerable(Of String)))
                                                Else
                                                    cmdClone.ChildTables.Add(kvPara.Value.ToString)
                                                End If
                                            End If

                                        ' Any other key is stored as a configuration entry,
                                        ' including "factory" and "name", which were read earlier
                                        ' and are not matched above.
                                        Case Else
                                            'Parametro di configurazione nel formato [tabella;]chiave
                                            Dim sTable As String = String.Empty
                                            Dim sConfig As String = String.Empty

                                            ' Only the first ';' splits the key: "T;K;X" gives
                                            ' table "T" and setting "K;X". The table is added to
                                            ' ChildTables once, however many settings name it.
                                            If kvPara.Key.Contains(";") Then
                                                Dim sParts As String() = kvPara.Key.Split(New String() {";"}, 2, StringSplitOptions.None)
                                                sTable = sParts(0)
                                                sConfig = sParts(1)

                                                If Not cmdClone.ChildTables.Contains(sTable) Then
                                                    cmdClone.ChildTables.Add(sTable)
                                                End If
                                            Else
                                                ' A key without ';' is stored under the empty table
                                                ' name, for example the "factory" and "name" keys.
                                                sConfig = kvPara.Key
                                            End If

                                            ' LoadParameters returns the per-table parameter set;
                                            ' assigning through Configuration adds or replaces the
                                            ' setting.
                                            cmdClone.LoadParameters(sTable).Configuration(sConfig) = kvPara.Value
                                    End Select
                                Next
                            End If

                            ' All options are written to the command in one place after parsing.
                            ' KeyValue comes from args again, so a parameter cannot redirect which
                            ' record is cloned.
                            cmdClone.Progress.RepeatCount = iRepeatCount
                            cmdClone.IsRevision = boIsRevision
                            cmdClone.IsSimulation = boIsSimulation
                            ' Progress starts at level 0 with RepeatCount taken from
                            ' "repeatcount", which is one by default.
                            cmdClone.Progress.Level = 0
                            cmdClone.SubClone = boSubClone
                            cmdClone.KeyValue = CType(args, FormManager.Events.OpenDocFormEventArgs).ObjectGUID
                            cmdClone.KeyNewFatherValue = gKeyNewFatherValue
                            cmdClone.NewName = sNewName
                            cmdClone.NewDate = dtNewDate
                            cmdClone.SubCloneBlob = iSubCloneBlob

                            ' Worker body identical in shape to the delete worker: "Clone"
                            ' category and log prefix, one Execute on the consumer's data source,
                            ' and logging plus bar pop in Finally.
                            Dim sync As New Threading.ThreadStart(Sub()
                                                                      Dim gGUIDLog As Guid = Guid.Empty
                                                                      Dim stwEsecuzione As Stopwatch = Stopwatch.StartNew
                                                                      Try
                                                                          BaseApp.Current.GlobalLogger.AppendFormatLine("Clone", Global.Jallavik.Framework.Core.Log.enGlobalLoggerSeverity.DBGDebug, "{0} thread started", cmdClone.Name)

                                                                          gGUIDLog = BaseApp.Current.GlobalLogger.PushProgressBar("Clone", 255)

                                                                          dataobj.Execute(args.ParentConsumer.ConsumerDataSource, cmdClone)

                                                                      Catch ex As Exception
                                                                          BaseApp.Current.GlobalLogger.Append("Clone", Global.Jallavik.Framework.Core.Log.enGlobalLoggerSeverity.Critical, ex)
                                                                      Finally
                                                                          stwEsecuzione.Stop()

                                                                          BaseApp.Current.GlobalLogger.AppendFormatLine("Clone", Global.Jallavik.Framework.Core.Log.enGlobalLoggerSeverity.DBGDebug, "{0} thread ended. Elapsed time: {1}.", cmdClone.Name, stwEsecuzione.Elapsed.ToString)

                                                                          stwEsecuzione = Nothing
                                                                          BaseApp.Current.GlobalLogger.PopProgressBar(gGUIDLog)
                                                                      End Try
                                                                  End Sub)

                            ' The thread is started only from the dialog's StartingAsyncOperation
                            ' handler, as in OpenPerfDelete.
                            Dim fndThread As New Threading.Thread(sync)
                            ' The dialog categories include "Update" in addition to the clone and
                            ' index steps.
                            Dim frmProgress As New Framework.UI.frmGenericProgressLog("Clone;FillIndex;Update")

                            ' Same start sequence as for delete: name, cultures and background
                            ' flag are set, then Start, then Cancel False.
                            Dim startingHandler As EventHandler(Of System.ComponentModel.CancelEventArgs) = Sub(sender As Object, e As System.ComponentModel.CancelEventArgs)

                                                                                                                   fndThread.Name = cmdClone.Name
                                                                                                                   fndThread.CurrentCulture = My.Application.Culture
                                                                                                                   fndThread.CurrentUICulture = My.Application.UICulture
                                                                                                                   fndThread.IsBackground = True
                                                                                                                   fndThread.Start()

                                                                                                                   e.Cancel = False

                                                                                                               End Sub ' StartingAsyncOperation

                            ' The worker keeps running during the question. On Yes the command is
                            ' flagged Canceled.
                            Dim abortingHandler As EventHandler(Of System.ComponentModel.CancelEventArgs) = Sub(sender As Object, e As System.ComponentModel.CancelEventArgs)

                                                                                                                   'Se il thread è attivo
                                                                                                                   If fndThread IsNot Nothing AndAlso fndThread.IsAlive Then

                                                                                                                       ' Event 2503 is raised and shown. Yes flags the
                                                                                                                       ' command as Canceled, the only signal the worker
                                                                                                                       ' receives; No lets the clone go on.
                                                                                                                       BaseApp.Current.EventMan.Generate(2503)

                                                                                                                       If BaseApp.Current.EventMan.Display = Global.Jallavik.Framework.Core.Log.enMsgBoxResult.Yes Then
                                                                                                                           'Se l'utente conferma di voler interrompere chiudo
                                                                                                                           e.Cancel = True
                                                                                                                           cmdClone.Canceled = True
                                                                                                                       Else
                                                                                                                           e.Cancel = False
                                                                                                                       End If

                                                                                                                   Else

                                                                                                                       e.Cancel = True

                                                                                                                   End If

                                                                                                               End Sub ' AbortingAsyncOperation()

                            ' Same outcome order as delete: exception first, then Canceled, then
                            ' success, each with its own icon and event.
                            Dim lastPopHandler As EventHandler(Of EventArgs) = Sub(sender As Object, e As EventArgs)

                                                                                   If cmdClone.LastException Is Nothing Then
                                                                                       'Imposto l'icona di terminato
                                                                                       If cmdClone.Canceled Then
                                                                                           frmProgress.OperationIcon = Global.Jallavik.Macchine.Core.Resources.Resources.tbrCloneAborts32
                                                                                           BaseApp.Current.EventMan.Generate(2504)
                                                                                       Else

                                                                                           frmProgress.OperationIcon = Global.Jallavik.Macchine.Core.Resources.Resources.tbrCloneDones32
                                                                                           BaseApp.Current.EventMan.Generate(2501)
                                                                                       End If

                                                                                   Else
                                                                                       frmProgress.OperationIcon = Global.Jallavik.Macchine.Core.Resources.Resources.tbrCloneAborts32
                                                                                       BaseApp.Current.EventMan.Generate(2502, cmdClone.LastException)

                                                                                   End If
                                                                                   BaseApp.Current.EventMan.Display()

                                                                               End Sub ' LastPop()

                            ' Handlers exist only for the lifetime of the dialog; they are removed
                            ' right after ShowDialog returns.
                            AddHandler frmProgress.StartingAsyncOperation, startingHandler
                            AddHandler frmProgress.AbortingAsyncOperation, abortingHandler
                            AddHandler frmProgress.LastPop, lastPopHandler

                            frmProgress.OperationIcon = Global.Jallavik.Macchine.Core.Resources.Resources.tbrCloneRunnings32

                            ' Mostro il form in modo modale
                            If TypeOf args.ParentConsumer Is Form Then
                                ' Owner is the consumer when it is a Form; unlike import and
                                ' export, its visibility is not checked here.
                                frmProgress.ShowDialog(CType(args.ParentConsumer, Global.System.Windows.Forms.IWin32Window))
                            Else
                                frmProgress.ShowDialog()
                            End If

                            ' Rimuovo gli handler
                            RemoveHandler frmProgress.StartingAsyncOperation, startingHandler
                            RemoveHandler frmProgress.AbortingAsyncOperation, abortingHandler
                            RemoveHandler frmProgress.LastPop, lastPopHandler
                            ' Disposed explicitly, as ShowDialog does not dispose the form.
                            frmProgress.Dispose()

                            'Chiudo il thread se sopravvissuto
                            If fndThread.IsAlive Then
                                ' Abort and Join make sure no worker outlives the Using block that
                                ' disposes cmdClone.
                                fndThread.Abort()
                                fndThread.Join()
                                fndThread = Nothing
                            End If

                            ' True once the dialog has closed; the clone's own result is reported
                            ' to the user, not returned.
                            boOpenned = True

                        End If

                    End Using 'cmdClone
                End If
            Catch ex As Exception
                ' Setup failures are logged under "Clone" and return False.
                boOpenned = False
                BaseApp.Current.GlobalLogger.Append("Clone", Global.Jallavik.Framework.Core.Log.enGlobalLoggerSeverity.Critical, ex)
            End Try

            Return boOpenned
        End Function ' OpenPerfClone

#End Region ' OpenPerfClone

#Region " OpenPerfImport "

        ''' <summary>
        ''' Imports records from the file named by the "filename" parameter into the object table on
        ''' a worker thread. Optional pre and post sub-table lists run whole-table imports before
        ''' and after the keyed import of the main table. The user may be asked for decisions while
        ''' it runs. An empty object name or file name returns False without any dialog.
        ''' </summary>
        Public Function OpenPerfImport(ByVal args As Jallavik.Macchine.Core.WinManager.Events.OpenProFormConsumerEventArgs) As Boolean

            Dim boOpenned As Boolean = False

            ' Both checks are outside the Try and throw to the caller.
            If args Is Nothing Then
                Throw New ArgumentNullException("args")
            End If

            If args.ParentConsumer Is Nothing Then
                Throw New ArgumentNullException("args.ParentConsumer")
            End If

            Try

                Dim factory As DataObjectFactory = Nothing
                Dim sCmdName As String = String.Empty
                ' Object name falls back to the consumer's DataMemberTable, as in the clone and
                ' delete paths.
                Dim sObject As String = If(String.IsNullOrEmpty(args.Object), args.ParentConsumer.DataMemberTable, args.Object)
                ' FileName is required; without the "filename" parameter the guard below skips all
                ' work.
                Dim FileName As String = String.Empty

                'Cerco nei parametri aggiuntivi se c'è l'istanza della factory
                If Not args.Parameters.TryGetValue("factory", factory) Then
                    factory = Nothing
                End If
                If Not args.Parameters.TryGetValue("name", sCmdName) Then
                    sCmdName = String.Empty
                End If
                ' TryGetValue with a String target works because the dictionary holds Object
                ' values that are converted on return.
                If Not args.Parameters.TryGetValue("filename", FileName) Then
                    FileName = String.Empty
                End If

                ' Both values must be present; otherwise the method returns False.
                If Not String.IsNullOrEmpty(sObject) AndAlso Not String.IsNullOrEmpty(FileName) Then


                    ' Only the object fills this pattern: "Norma" gives "ImportNorma". The GUID
                    ' passed to String.Format has no placeholder and is ignored.
                    Dim sNewCmdName As String = "Import{0}"

                    If factory Is Nothing Then
                        factory = New DataObjectFactory(args.ParentConsumer.FactoryConfiguration, args.ParentConsumer.FactoryDataPath)
                    End If

                    If String.IsNullOrEmpty(sCmdName) Then
                        ' The name is built only if the "name" parameter did not supply one.
                        sCmdName = String.Format(sNewCmdName, sObject, CType(args, FormManager.Events.OpenDocFormEventArgs).ObjectGUID.ToString)
                    End If

                    'Non ho necessità di creare un wrapper della classe in quanto posso operare direttamente con la dataobjectcommandimpexp
                    Using cmdImport = New DataObjectCommandImpExp(sCmdName)


                        ' Data object for the main table, used by the keyed loop in the worker.
                        ' The sub-tables get their own data objects inside the worker.
                        Dim objectImp As Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet) = factory.Create(Of DataSet)(sObject)

                        'Stabilisco se il file IMP è compresso
                        Dim IsCompress As Boolean = CType(args, FormManager.Events.OpenDocFormEventArgs).Parameters.ContainsKey("iscompress")

                        'Stabilisco se l'importazione è simulata (testing only)
                        Dim IsSimulation As Boolean = CType(args, FormManager.Events.OpenDocFormEventArgs).Parameters.ContainsKey("issimulation")

                        'Stabilisco se devo effettuare importazioni pre e/o post tabelle figlie
                        Dim sSubTables As List(Of String) = Nothing
                        ' Keys to import for the main table; without the "selectedkeys" parameter
                        ' this defaults to the single GUID from args.
                        Dim sSelectedKeys As List(Of Guid) = Nothing
                        Dim sPostSubTables As List(Of String) = Nothing

                        'Calcolo del numero di cicli di importazione come sommatoria delle tabelle figlie
                        Dim iTotLevelCount As Integer = 1

                        ' A fresh dataset is created here and may be replaced by the "dsexternal"
                        ' parameter just below.
                        Dim dsExternal As New Macchine.Datasets.cemfuDataSet

                        'Ciclo di gestione dell'importazione (si presume che la prima figlia sia la tabella
                        'principale, mentre le successive eventuali figlie i dati da integrare/aggiornare
                        If Not args.Parameters.TryGetValue("selectedkeys", sSelectedKeys) Then
                            ' Without "selectedkeys" only the record in args is imported.
                            sSelectedKeys = New List(Of Guid) From {CType(args, FormManager.Events.OpenDocFormEventArgs).ObjectGUID}
                        End If

                        ' A "dsexternal" parameter replaces the dataset built above. Either way it
                        ' becomes the command's external dataset.
                        If Not args.Parameters.TryGetValue("dsexternal", dsExternal) Then
                            dsExternal = New Macchine.Datasets.cemfuDataSet
                        End If

                        ' Steps of the outer progress bar: one for the main table plus one for
                        ' each pre and post table. Example: two pre tables and one post table give
                        ' 4, which matches one LogProgressBar step per pre table, one after the
                        ' main import and one per post table.
                        If Not args.Parameters.TryGetValue("presubtables", sSubTables) Then
                            sSubTables = Nothing
                        Else
                            ' Only list lengths are counted here; the table names are read by the
                            ' worker.
                            iTotLevelCount += sSubTables.Count
                        End If

                        If Not args.Parameters.TryGetValue("postsubtables", sPostSubTables) Then
                            sPostSubTables = Nothing
                        Else
                            iTotLevelCount += sPostSubTables.Count
                        End If

                        ' The external dataset, file, compression and simulation flags are fixed
                        ' before the opening message, so that message can be configured per
                        ' command.
                        cmdImport.dsExternal = dsExternal

                        cmdImport.FileName = FileName
                        ' "iscompress" and "issimulation" count by presence, whatever their value.
                        cmdImport.isCompress = IsCompress
                        cmdImport.IsSimulation = IsSimulation

                        'Ricevo un messaggio.
                        If priShowImportMessage(cmdImport, "CEM464.import:config.Execute.Message") Then

                            ' This part runs only if the configured opening message was accepted
                            ' with OK, or if no such message is configured for the command.
                            Dim sync As New Threading.ThreadStart(Sub()

                                                                      Dim gGUIDLog As Guid = Guid.Empty
                                                                      Dim stwEsecuzione As Stopwatch = Stopwatch.StartNew
                                                                      ' The command is also used through its
                                                                      ' ICommandImporter interface for its events and
                                                                      ' OperationState.
                                                                      Dim cImporter As Global.Jallavik.DataObjects.Library.Interfaces.ICommandImporter = cmdImport
                                                                      Dim requestUserFeedBackHandler As EventHandler(Of Global.Jallavik.DataObjects.Library.Events.RequestUserFeedBackEventArgs) = Nothing
                                                                      Dim operationStateChangedHandler As EventHandler(Of EventArgs) = Nothing
                                                                      Try
                                                                          BaseApp.Current.GlobalLogger.AppendFormatLine("Import", Global.Jallavik.Framework.Core.Log.enGlobalLoggerSeverity.DBGDebug, "{0} thread started", cmdImport.Name)
                                                                          ' The outer bar is sized by iTotLevelCount, so its
                                                                          ' steps line up with the three loops below.
                                                                          gGUIDLog = BaseApp.Current.GlobalLogger.PushProgressBar("Import", iTotLevelCount)

                                                                          'Finestra di richiesta dati all'utente
                                                                          Dim msgForm As New Import.frmImportMessage

                                                                          ' Feedback requests raised during Execute are
                                                                          ' answered with frmImportMessage, which is created
                                                                          ' inside the worker. OK copies the user's choices
                                                                          ' back into the event. Any other result marks the
                                                                          ' import Aborted and Canceled, which the loops test
                                                                          ' before each further Execute.
                                                                          requestUserFeedBackHandler = Sub(sender As Object, ev As Global.Jallavik.DataObjects.Library.Events.RequestUserFeedBackEventArgs)
                                                                                                           msgForm.UserFeedback = ev.UserFeedBack
                                                                                                           msgForm.Init(ev.ExternalData, ev.DatabaseData)
                                                                                                           If msgForm.ShowDialog = DialogResult.OK Then
                                                                                                               ev.SkipFeedBack = msgForm.SkipWindows
                                                                                                               ev.UserFeedBack = msgForm.UserFeedback
                                                                                                           Else
                                                                                                               ' Aborted also stops the closing message after the
                                                                                                               ' dialog, which is skipped for that state.
                                                                                                               cImporter.OperationState = Global.Jallavik.DataObjects.Library.Enums.enImpExpOperationState.Aborted
                                                                                                               cmdImport.Canceled = True
                                                                                                           End If
                                                                                                       End Sub

                                                                          ' Each state change logs
                                                                          ' priGetImportOperationState's text on the outer bar
                                                                          ' without advancing it; steps are counted only by
                                                                          ' the loops.
                                                                          operationStateChangedHandler = Sub(sender As Object, ev As EventArgs) BaseApp.Current.GlobalLogger.LogProgressBar(gGUIDLog, priGetImportOperationState(cImporter))

                                                                          ' The handlers are attached before any Execute, so
                                                                          ' the first request already finds them.
                                                                          AddHandler cImporter.RequestUserFeedBack, requestUserFeedBackHandler
                                                                          AddHandler cImporter.OperationStateChanged, operationStateChangedHandler

                                                                          'Procedo attraverso la lista delle tabelle pre-importazione
                                                                          If sSubTables IsNot Nothing AndAlso sSubTables.Count > 0 Then

                                                                              'Controllo ad ogni iterazione se il cmd non è stato cancellato dall'utente
                                                                              For Each sSubTable As String In sSubTables
                                                                                  ' Canceled is checked before each table. The
                                                                                  ' progress step is logged anyway, so the bar still
                                                                                  ' reaches its total after a cancel.
                                                                                  If cmdImport.Canceled = False Then

                                                                                      ' Each sub-table gets its own data object from the
                                                                                      ' same factory.
                                                                                      Dim childObjectDo As Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet) = factory.Create(Of DataSet)(sSubTable)

                                                                                      ' ChildTables is rebuilt for each sub-table: that
                                                                                      ' table plus "Statistiche". No key is set here
                                                                                      ' (KeyValue Nothing, KeyType Unknown), unlike the
                                                                                      ' main loop, which sets each key as an Item.
                                                                                      cmdImport.ChildTables.Clear()

                                                                                      'Aggiungo la tabella corrente e tutte le tabelle di relazione
                                                                                      cmdImport.ChildTables.Add(sSubTable)
                                                                                      cmdImport.ChildTables.Add("Statistiche")

                                                                                      cmdImport.KeyValue = Nothing
                                                                                      cmdImport.KeyType = Global.Jallavik.DataObjects.Library.Enums.enKeyType.Unknown

                                                                                      ' Runs against the consumer's data source, the same
                                                                                      ' one the main import writes to.
                                                                                      childObjectDo.Execute(args.ParentConsumer.ConsumerDataSource, cmdImport)
                                                                                  End If
                                                                                  BaseApp.Current.GlobalLogger.LogProgressBar(gGUIDLog, priGetImportOperationState(cImporter), 1)
                                                                              Next

                                                                          End If

                                                                          ' A second, inner bar counts the selected keys. It
                                                                          ' is popped after the loop, before the outer bar
                                                                          ' takes its main-table step.
                                                                          Dim gGUIDLogDetail As Guid = BaseApp.Current.GlobalLogger.PushProgressBar("Import", sSelectedKeys.Count)

                                                                          'Importazione della tabella principale
                                                                          cmdImport.ChildTables.Clear()
                                                                          ' The command is reset to the main table plus
                                                                          ' "Statistiche", which replaces whatever the last
                                                                          ' pre table left.
                                                                          cmdImport.ChildTables.Add(sObject)
                                                                          cmdImport.ChildTables.Add("Statistiche")

                                                                          ' The same command serves each key in turn. A
                                                                          ' canceled run still advances the inner bar for
                                                                          ' every remaining key.
                                                                          For Each key As Guid In sSelectedKeys
                                                                              If cmdImport.Canceled = False Then

                                                                                  'Assegno come chiave solo la guid
                                                                                  cmdImport.KeyValue = key
                                                                                  cmdImport.KeyType = Global.Jallavik.DataObjects.Library.Enums.enKeyType.Item

                                                                                  ' Each key is a separate Execute, so a cancel
                                                                                  ' between keys leaves the keys already imported in
                                                                                  ' place.
                                                                                  objectImp.Execute(args.ParentConsumer.ConsumerDataSource, cmdImport)
                                                                              End If
                                                                              'FillIndex + Update
                                                                              BaseApp.Current.GlobalLogger.LogProgressBar(gGUIDLogDetail, priGetImportOperationState(cImporter), 1)

                                                                          Next

                                                                          BaseApp.Current.GlobalLogger.PopProgressBar(gGUIDLogDetail)

                                                                          ' One outer step for the whole main-table import,
                                                                          ' whatever the number of keys.
                                                                          BaseApp.Current.GlobalLogger.LogProgressBar(gGUIDLog, priGetImportOperationState(cImporter), 1)

                                                                          'Procedo attraverso la lista delle tabelle post-importazione
                                                                          If sPostSubTables IsNot Nothing AndAlso sPostSubTables.Count > 0 Then

                                                                              'Controllo ad ogni iterazione se il cmd non è stato cancellato dall'utente
                                                                              For Each sSubTable As String In sPostSubTables
                                                                                  ' Post tables mirror the pre tables: same cancel
                                                                                  ' check, same reset of ChildTables and key, one
                                                                                  ' outer step each.
                                                                                  If cmdImport.Canceled = False Then

                                                                                      Dim childObjectDo As Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet) = factory.Create(Of DataSet)(sSubTable)

                                                                                      cmdImport.ChildTables.Clear()

                                                                                      'Aggiungo la tabella corrente e tutte le tabelle di relazione
                                                                                      cmdImport.ChildTables.Add(sSubTable)
                                                                                      cmdImport.ChildTables.Add("Statistiche")

                                                                                      cmdImport.KeyValue = Nothing
                                                                                      cmdImport.KeyType = Global.Jallavik.DataObjects.Library.Enums.enKeyType.Unknown

                                                                                      childObjectDo.Execute(args.ParentConsumer.ConsumerDataSource, cmdImport)
                                                                                  End If
                                                                                  BaseApp.Current.GlobalLogger.LogProgressBar(gGUIDLog, priGetImportOperationState(cImporter), 1)
                                                                              Next

                                                                          End If

                                                                      Catch ex As Exception
                                                                          BaseApp.Current.GlobalLogger.Append("Import", Global.Jallavik.Framework.Core.Log.enGlobalLoggerSeverity.Critical, ex)
                                                                      Finally

                                                                          ' The handlers are removed in Finally, so the
                                                                          ' command keeps no references to this worker's
                                                                          ' closures after an error.
                                                                          RemoveHandler cImporter.RequestUserFeedBack, requestUserFeedBackHandler
                                                                          RemoveHandler cImporter.OperationStateChanged, operationStateChangedHandler

                                                                          stwEsecuzione.Stop()
                                                                          BaseApp.Current.GlobalLogger.AppendFormatLine("Import", Global.Jallavik.Framework.Core.Log.enGlobalLoggerSeverity.DBGDebug, "{0} thread ended. Elapsed time: {1}.", cmdImport.Name, stwEsecuzione.Elapsed.ToString)

                                                                          stwEsecuzione = Nothing
                                                                          BaseApp.Current.GlobalLogger.PopProgressBar(gGUIDLog)
                                                                      End Try

                                                                  End Sub)

                            ' Thread created now, started by the dialog's StartingAsyncOperation
                            ' handler.
                            Dim fndThread As New Threading.Thread(sync)
                            ' The import dialog has four categories, including "CheckFile" for the
                            ' file check state.
                            Dim frmProgress As New Framework.UI.frmGenericProgressLog("Import;Fill;Update;CheckFile")

                            ' Same start sequence as the other operations.
                            Dim startingHandler As EventHandler(Of System.ComponentModel.CancelEventArgs) = Sub(sender As Object, e As System.ComponentModel.CancelEventArgs)

                                                                                                                   fndThread.Name = cmdImport.Name
                                                                                                                   fndThread.CurrentCulture = My.Application.Culture
                                                                                                                   fndThread.CurrentUICulture = My.Application.UICulture
                                                                                                                   fndThread.IsBackground = True
                                                                                                                   fndThread.Start()

                                                                                                                   e.Cancel = False

                                                                                                               End Sub ' StartingAsyncOperation

                            ' Event 2705 is raised and shown; Yes flags the command as Canceled,
                            ' which the import loops check before each Execute.
                            Dim abortingHandler As EventHandler(Of System.ComponentModel.CancelEventArgs) = Sub(sender As Object, e As System.ComponentModel.CancelEventArgs)

                                                                                                                   'Se il thread è attivo
                                                                                                                   If fndThread IsNot Nothing AndAlso fndThread.IsAlive Then

                                                                                                                       ' The worker is not stopped here; a confirmed abort
                                                                                                                       ' only sets the flag and lets the dialog close.
                                                                                                                       BaseApp.Current.EventMan.Generate(2705)

                                                                                                                       If BaseApp.Current.EventMan.Display = Global.Jallavik.Framework.Core.Log.enMsgBoxResult.Yes Then
                                                                                                                           'Se l'utente conferma di voler interrompere chiudo
                                                                                                                           e.Cancel = True

                                                                                                                           cmdImport.Canceled = True
                                                                                                                       Else
                                                                                                                           e.Cancel = False
                                                                                                                       End If

                                                                                                                   Else

                                                                                                                       e.Cancel = True

                                                                                                                   End If

                                                                                                               End Sub ' AbortingAsyncOperation()

                            ' Same outcome order as the other operations. The file name is passed
                            ' to the success event and, with the exception, to the failure event.
                            Dim lastPopHandler As EventHandler(Of EventArgs) = Sub(sender As Object, e As EventArgs)

                                                                                   If cmdImport.LastException Is Nothing Then
                                                                                       'Imposto l'icona di terminato
                                                                                       If cmdImport.Canceled Then
                                                                                           frmProgress.OperationIcon = Global.Jallavik.Macchine.Core.Resources.Resources.tbrImportAborts32
                                                                                           BaseApp.Current.EventMan.Generate(2704)
                                                                                       Else
                                                                                           frmProgress.OperationIcon = Global.Jallavik.Macchine.Core.Resources.Resources.tbrImportDones32
                                                                                           ' Success event 2701 receives the imported file
                                                                                           ' name.
                                                                                           BaseApp.Current.EventMan.Generate(2701, FileName)
                                                                                       End If

                                                                                   Else
                                                                                       frmProgress.OperationIcon = Global.Jallavik.Macchine.Core.Resources.Resources.tbrImportAborts32
                                                                                       BaseApp.Current.EventMan.Generate(2702, cmdImport.LastException, FileName)

                                                                                   End If
                                                                                   BaseApp.Current.EventMan.Display()

                                                                               End Sub ' LastPop()

                            AddHandler frmProgress.StartingAsyncOperation, startingHandler
                            AddHandler frmProgress.AbortingAsyncOperation, abortingHandler
                            AddHandler frmProgress.LastPop, lastPopHandler

                            frmProgress.OperationIcon = Global.Jallavik.Macchine.Core.Resources.Resources.tbrImportRunnings32

                            ' Mostro il form in modo modale
                            If TypeOf args.ParentConsumer Is Form Then
                                ' A consumer form is used as owner only while it is visible;
                                ' otherwise the dialog is shown without an owner.
                                Dim frmParent As Form = CType(args.ParentConsumer, Form)

                                If frmParent.Visible Then
                                    frmProgress.ShowDialog(frmParent)
                                Else
                                    frmProgress.ShowDialog()
                                End If
                            Else
                                frmProgress.ShowDialog()
                            End If

                            ' Rimuovo gli handler
                            RemoveHandler frmProgress.StartingAsyncOperation, startingHandler
                            RemoveHandler frmProgress.AbortingAsyncOperation, abortingHandler
                            RemoveHandler frmProgress.LastPop, lastPopHandler
                            ' Disposed explicitly after the handlers are removed.
                            frmProgress.Dispose()

                            'Chiudo il thread se sopravvissuto
                            If fndThread.IsAlive Then
                                ' A worker still alive is aborted and joined before the Using
                                ' block disposes cmdImport.
                                fndThread.Abort()
                                fndThread.Join()
                                fndThread = Nothing
                            End If


                            'Ricevo un messaggio.
                            If cmdImport.OperationState <> Global.Jallavik.DataObjects.Library.Enums.enImpExpOperationState.Aborted Then
                                ' The closing message, configured under the Finally key, is
                                ' skipped when the state is Aborted, which the feedback dialog
                                ' sets on a non-OK answer. Its return value is not used.
                                priShowImportMessage(cmdImport, "CEM464.import:config.Execute.Finally.Message")
                            End If

                        End If

                        boOpenned = True
                    End Using 'cmdImport
                End If

            Catch ex As Exception
                ' Setup failures are logged under "Import" and return False.
                boOpenned = False
                BaseApp.Current.GlobalLogger.Append("Import", Global.Jallavik.Framework.Core.Log.enGlobalLoggerSeverity.Critical, ex)
            End Try

            Return boOpenned
        End Function ' OpenPerfImport

#End Region ' OpenPerfImport

#Region " OpenPerfExport "

        ''' <summary>
        ''' Exports the records listed in "selectedkeys" (args.ObjectGUID by default) to FileName,
        ''' in the format chosen by "selectedfilterindex". Indexes 1 and 2 use the import/export
        ''' command; index 3 uses an ePUB command for "FascicoloTecnico" or "Norma" only. Any other
        ''' index, or 3 with another object, builds no command and returns False.
        ''' </summary>
        Public Function OpenPerfExport(ByVal args As Jallavik.Macchine.Core.WinManager.Events.OpenProFormConsumerEventArgs) As Boolean

            Dim boOpenned As Boolean = False

            If args Is Nothing Then
                Throw New ArgumentNullException("args")
            End If

            If args.ParentConsumer Is Nothing Then
                Throw New ArgumentNullException("args.ParentConsumer")
            End If

            Try

                Dim factory As DataObjectFactory = Nothing
                Dim sCmdName As String = String.Empty
                ' Object name falls back to the consumer's DataMemberTable.
                Dim sObject As String = If(String.IsNullOrEmpty(args.Object), args.ParentConsumer.DataMemberTable, args.Object)
                Dim FileName As String = String.Empty
                ' Index 1 is the default when the parameter is absent.
                Dim SelectedFilterIndex As Integer = 1

                'Cerco nei parametri aggiuntivi se c'è l'istanza della factory
                If Not args.Parameters.TryGetValue("factory", factory) Then
                    factory = Nothing
                End If
                If Not args.Parameters.TryGetValue("name", sCmdName) Then
                    sCmdName = String.Empty
                End If
                ' FileName is required; without it nothing is exported.
                If Not args.Parameters.TryGetValue("filename", FileName) Then
                    FileName = String.Empty
                End If
                ' The value is converted to Integer on return from TryGetValue, so it must be
                ' numeric.
                If Not args.Parameters.TryGetValue("selectedfilterindex", SelectedFilterIndex) Then
                    SelectedFilterIndex = 1
                End If

                ' Both the object and the file name must be present.
                If Not String.IsNullOrEmpty(sObject) AndAlso Not String.IsNullOrEmpty(FileName) Then


                    Dim sNewCmdName As String = "Export{0}"

                    ' Stays Nothing unless a case below builds a command, and that decides whether
                    ' anything runs.
                    Dim cmdExport As DataObjectCommand = Nothing
                    Dim ExportConfig As Dictionary(Of String, String) = Nothing

                    ' The export works on this separate typed dataset, not on the consumer's own
                    ' data.
                    Dim dsexport As New cemfuDataSet

                    ' Ricopiatura dei dati del consumer nel dataset per export
                    ' con forzatura sulla DataTable

                    Dim dschanges As DataSet = If(args.ParentConsumer.ConsumerDataSource.GetChanges, New DataSet)
                    ' Only the consumer's pending changes are copied, or nothing when GetChanges
                    ' returns Nothing. Each changed table must exist by name in cemfuDataSet,
                    ' since rows go into the table of the same name. ImportRow keeps each row's
                    ' state and values.
                    For Each dtbl As DataTable In dschanges.Tables
                        For Each drow As DataRow In dtbl.Rows
                            dsexport.Tables(dtbl.TableName).ImportRow(drow)
                        Next
                    Next

                    ' Default factory from the consumer's configuration and data path.
                    If factory Is Nothing Then
                        factory = New DataObjectFactory(args.ParentConsumer.FactoryConfiguration, args.ParentConsumer.FactoryDataPath)
                    End If

                    If String.IsNullOrEmpty(sCmdName) Then
                        ' Only the object fills "Export{0}": "Norma" gives "ExportNorma".
                        sCmdName = String.Format(sNewCmdName, sObject, CType(args, FormManager.Events.OpenDocFormEventArgs).ObjectGUID.ToString)
                    End If
                    ' Optional "exportconfig" settings are copied onto whichever command is built.
                    If Not args.Parameters.TryGetValue("exportconfig", ExportConfig) Then
                        ExportConfig = Nothing
                    End If
                    ' The filter index selects the command type; unlisted values leave cmdExport
                    ' as Nothing.
                    Select Case SelectedFilterIndex

                        ' Index 1 exports compressed and index 2 uncompressed; both share the
                        ' import/export command.
                        Case 1, 2  ' .xml, .zxml La lista è passata nel cmdExport che sarà di tipo IMPEXP

                            'Non ho necessità di creare un wrapper della classe in quanto posso operare direttamente con la dataobjectcommandimpexp
                            Dim cmdImpExp As New DataObjectCommandImpExp(sCmdName)
                            ' File name and source dataset are set on the command before any
                            ' configuration entries.
                            cmdImpExp.FileName = FileName
                            cmdImpExp.dsExternal = dsexport
                            ' isCompress is True only for index 1.
                            cmdImpExp.isCompress = (SelectedFilterIndex = 1)
                            'Setto nel comando l'eventuale configurazione di export
                            If ExportConfig IsNot Nothing AndAlso ExportConfig.Count > 0 Then
                                For Each kv As KeyValuePair(Of String, String) In ExportConfig
                                    cmdImpExp.ExportConfig(kv.Key) = kv.Value
                                Next
                            End If

                            ' Stored in the general command variable that the worker and handlers
                            ' use.
                            cmdExport = cmdImpExp

                        ' Index 3 builds an ePUB command, but only for two object names.
                        Case 3

                            ' cmdacd is declared As Object, so FileName, dsExternal and
                            ' ExportConfig are resolved at run time on whichever ePUB command was
                            ' built.
                            Dim cmdacd As Object = Nothing

                            ' The comparison uses the object name as given, so another spelling
                            ' gets no ePUB command.
                            If sObject = "FascicoloTecnico" Then
                                cmdacd = New Export.ePUB.commandEPUBFascicoloTecnico(sCmdName)
                            ElseIf sObject = "Norma" Then
                                cmdacd = New Export.ePUB.commandEPUBNorma(sCmdName)
                            End If

                            ' With any other object, cmdacd stays Nothing and the export is
                            ' skipped.
                            If cmdacd IsNot Nothing Then
                                cmdacd.FileName = FileName
                                cmdacd.dsExternal = dsexport

                                If ExportConfig IsNot Nothing AndAlso ExportConfig.Count > 0 Then
                                    For Each kv As KeyValuePair(Of String, String) In ExportConfig
                                        cmdacd.ExportConfig(kv.Key) = kv.Value
                                    Next
                                End If

                                cmdExport = cmdacd
                            End If
                    End Select

                    ' No command means no dialog and a False result.
                    If cmdExport IsNot Nothing Then

                        Dim SelectedTables As List(Of String) = Nothing
                        Dim SelectedKeys As List(Of Guid) = Nothing

                        ' The data object is created for the object table and runs every key.
                        Dim dataobj As Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet) = factory.Create(Of DataSet)(sObject)

                        ' Without "selectedtables" the command keeps only its own child tables.
                        If Not args.Parameters.TryGetValue("selectedtables", SelectedTables) Then
                            SelectedTables = Nothing
                        End If

                        ' Without "selectedkeys" only the record in args is exported.
                        If Not args.Parameters.TryGetValue("selectedkeys", SelectedKeys) Then
                            SelectedKeys = New List(Of Guid) From {CType(args, FormManager.Events.OpenDocFormEventArgs).ObjectGUID}
                        End If

                        'Aggiungo le tabelle selezionate senza svuotarle prima del caricamento
                        If SelectedTables IsNot Nothing AndAlso SelectedTables.Count > 0 Then
                            ' Selected tables are added to those the command already has.
                            cmdExport.ChildTables.AddRange(SelectedTables)
                            ' ClearBeforeFill is turned off for every child table, including ones
                            ' the command already had, so filling one key does not empty what
                            ' earlier keys loaded.
                            For Each sTable As String In cmdExport.ChildTables
                                cmdExport.LoadParameters(sTable).ClearBeforeFill = False
                            Next
                        End If

                        ' Worker body: for each key it sets KeyValue and runs Execute against
                        ' dsexport, the copy built above, not the consumer's dataset. The bar has
                        ' one step per key.
                        Dim sync As New Threading.ThreadStart(Sub()

                                                                  Dim gGUIDLog As Guid = Guid.Empty
                                                                  Dim stwEsecuzione As Stopwatch = Stopwatch.StartNew
                                                                  ' The command is treated as an ICommandExporter for
                                                                  ' its state events; an ePUB command is cast the same
                                                                  ' way.
                                                                  Dim cTransfer As Global.Jallavik.DataObjects.Library.Interfaces.ICommandExporter = CType(cmdExport, Global.Jallavik.DataObjects.Library.Interfaces.ICommandExporter)
                                                                  Dim operationStateChangedHandler As EventHandler(Of EventArgs) = Nothing

                                                                  Try

                                                                      BaseApp.Current.GlobalLogger.AppendFormatLine("Export", Global.Jallavik.Framework.Core.Log.enGlobalLoggerSeverity.DBGDebug, "{0} thread started", cmdExport.Name)

                                                                      ' Outer bar sized by the number of keys, so each key
                                                                      ' advances it by one.
                                                                      gGUIDLog = BaseApp.Current.GlobalLogger.PushProgressBar("Export", SelectedKeys.Count)

                                                                      ' State changes log priGetExportOperationState's
                                                                      ' text without advancing the bar.
                                                                      operationStateChangedHandler = Sub(s As Object, ev As EventArgs) BaseApp.Current.GlobalLogger.LogProgressBar(gGUIDLog, priGetExportOperationState(cTransfer))
                                                                      AddHandler cTransfer.OperationStateChanged, operationStateChangedHandler

                                                                      ' Unlike import, there is no Canceled check before
                                                                      ' each key; only the command sees the flag.
                                                                      For Each rKey As Guid In SelectedKeys
                                                                          cmdExport.KeyValue = rKey
                                                                          'FillIndex + Update
                                                                          dataobj.Execute(dsexport, cmdExport)
                                                                          BaseApp.Current.GlobalLogger.LogProgressBar(gGUIDLog, priGetExportOperationState(cTransfer), 1)

                                                                      Next

                                                                  Catch ex As Exception
                                                                      BaseApp.Current.GlobalLogger.Append("Export", Global.Jallavik.Framework.Core.Log.enGlobalLoggerSeverity.Critical, ex)
                                                                  Finally
                                                                      RemoveHandler cTransfer.OperationStateChanged, operationStateChangedHandler
                                                                      stwEsecuzione.Stop()

                                                                      BaseApp.Current.GlobalLogger.AppendFormatLine("Export", Global.Jallavik.Framework.Core.Log.enGlobalLoggerSeverity.DBGDebug, "{0} thread ended. Elapsed time: {1}.", cmdExport.Name, stwEsecuzione.Elapsed.ToString)

                                                                      stwEsecuzione = Nothing
                                                                      BaseApp.Current.GlobalLogger.PopProgressBar(gGUIDLog)
                                                                  End Try

                                                              End Sub)

                        ' Thread created now and started by the dialog's StartingAsyncOperation
                        ' handler.
                        Dim fndThread As New Threading.Thread(sync)
                        ' Same four dialog categories as import, with "Export" instead of
                        ' "Import".
                        Dim frmProgress As New Framework.UI.frmGenericProgressLog("Export;Fill;Update;CheckFile")

                        Dim startingHandler As EventHandler(Of System.ComponentModel.CancelEventArgs) = Sub(sender As Object, e As System.ComponentModel.CancelEventArgs)

                                                                                                               ' Same start sequence as the other operations.
                                                                                                               fndThread.Name = cmdExport.Name
                                                                                                               fndThread.CurrentCulture = My.Application.Culture
                                                                                                               fndThread.CurrentUICulture = My.Application.UICulture
                                                                                                               fndThread.IsBackground = True
                                                                                                               fndThread.Start()

                                                                                                               e.Cancel = False

                                                                                                           End Sub ' StartingAsyncOperation

                        ' The worker keeps running during the question. On Yes the command is flagged
                        ' Canceled.
                        Dim abortingHandler As EventHandler(Of System.ComponentModel.CancelEventArgs) = Sub(sender As Object, e As System.ComponentModel.CancelEventArgs)

                                                                                                               'Se il thread è attivo
                                                                                                               If fndThread IsNot Nothing AndAlso fndThread.IsAlive Then

                                                                                                                   ' Event 2603 is raised and shown; Yes flags the
                                                                                                                   ' command as Canceled.
                                                                                                                   BaseApp.Current.EventMan.Generate(2603)

                                                                                                                   If BaseApp.Current.EventMan.Display = Global.Jallavik.Framework.Core.Log.enMsgBoxResult.Yes Then
                                                                                                                       'Se l'utente conferma di voler interrompere chiudo
                                                                                                                       e.Cancel = True

                                                                                                                       cmdExport.Canceled = True
                                                                                                                   Else
                                                                                                                       e.Cancel = False
                                                                                                                   End If

                                                                                                               Else

                                                                                                                   e.Cancel = True

                                                                                                               End If
                                                                                                           End Sub ' AbortingAsyncOperation

                        ' Same outcome order: exception, then Canceled, then success.
                        Dim lastPopHandler As EventHandler(Of EventArgs) = Sub(sender As Object, e As EventArgs)

                                                                               If cmdExport.LastException Is Nothing Then
                                                                                   'Imposto l'icona di terminato
                                                                                   If cmdExport.Canceled Then
                                                                                       frmProgress.OperationIcon = Global.Jallavik.Macchine.Core.Resources.Resources.tbrExportAborts32
                                                                                       BaseApp.Current.EventMan.Generate(2604)
                                                                                   Else
                                                                                       frmProgress.OperationIcon = Global.Jallavik.Macchine.Core.Resources.Resources.tbrExportDones32
                                                                                       ' Success event 2601 receives the target file name.
                                                                                       BaseApp.Current.EventMan.Generate(2601, FileName)
                                                                                   End If
                                                                               Else

                                                                                   frmProgress.OperationIcon = Global.Jallavik.Macchine.Core.Resources.Resources.tbrExportAborts32
                                                                                   ' Failure event 2602 receives the exception and the
                                                                                   ' file name.
                                                                                   BaseApp.Current.EventMan.Generate(2602, cmdExport.LastException, FileName)

                                                                               End If
                                                                               BaseApp.Current.EventMan.Display()

                                                                           End Sub ' LastPop()

                        AddHandler frmProgress.StartingAsyncOperation, startingHandler
                        AddHandler frmProgress.AbortingAsyncOperation, abortingHandler
                        AddHandler frmProgress.LastPop, lastPopHandler

                        frmProgress.OperationIcon = Global.Jallavik.Macchine.Core.Resources.Resources.tbrExportRunnings32

                        ' Mostro il form in modo modale
                        If TypeOf args.ParentConsumer Is Form Then
                            ' A consumer form is used as owner only while visible, as in import.
                            Dim frmParent As Form = CType(args.ParentConsumer, Form)

                            If frmParent.Visible Then
                                frmProgress.ShowDialog(frmParent)
                            Else
                                frmProgress.ShowDialog()
                            End If

                        Else
                            frmProgress.ShowDialog()
                        End If

                        ' Rimuovo gli handler
                        RemoveHandler frmProgress.StartingAsyncOperation, startingHandler
                        RemoveHandler frmProgress.AbortingAsyncOperation, abortingHandler
                        RemoveHandler frmProgress.LastPop, lastPopHandler
                        frmProgress.Dispose()

                        'Chiudo il thread se sopravvissuto
                        If fndThread.IsAlive Then
                            ' A surviving worker is aborted and joined once the dialog is gone.
                            fndThread.Abort()
                            fndThread.Join()
                            fndThread = Nothing
                        End If

                        ' Set only when a command was built and the dialog ran.
                        boOpenned = True
                    End If
                End If

            Catch ex As Exception
                ' Setup failures are logged under "Export" and return False.
                boOpenned = False
                BaseApp.Current.GlobalLogger.Append("Export", Global.Jallavik.Framework.Core.Log.enGlobalLoggerSeverity.Critical, ex)
            End Try

            Return boOpenned
        End Function ' OpenPerfExport

#End Region ' OpenPerfExport

#Region " Helpers "
        ''' <summary>
        ''' Converte lo stato del dataobjectcommand per Export in un messaggio
        ''' </summary>
        ''' <param name="cmdPerfExport"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function priGetExportOperationState(ByRef cmdPerfExport As Global.Jallavik.DataObjects.Library.Interfaces.ICommandExporter) As String

            ' Turns the exporter's OperationState into a localized status line through
            ' BaseApp.GetString. The line is logged on the progress bar; states not listed give
            ' the empty string.
            Select Case cmdPerfExport.OperationState

                Case Global.Jallavik.DataObjects.Library.Enums.enImpExpOperationState.Aborted
                    Return BaseApp.GetString("Operazione di esportazione annullata.")

                Case Global.Jallavik.DataObjects.Library.Enums.enImpExpOperationState.CheckFile
                    ' The file name is inserted with the format overload of the localized lookup.
                    Return BaseApp.GetStringFormat("Controllo validità del file {0}...", cmdPerfExport.FileName)

                Case Global.Jallavik.DataObjects.Library.Enums.enImpExpOperationState.Completed
                    Return BaseApp.GetString("Esportazione effettuata con successo.")

                Case Global.Jallavik.DataObjects.Library.Enums.enImpExpOperationState.ProcessingData
                    Return BaseApp.GetString("Esportazione elementi in corso...")

                Case Global.Jallavik.DataObjects.Library.Enums.enImpExpOperationState.ProcessingData
                    Return BaseApp.GetString("Salvataggio del file...")

                ' The empty string is returned for states with no message, so logging goes on
                ' without text.
                Case Else
                    Return String.Empty

            End Select

        End Function

        ''' <summary>
        ''' Converte lo stato del dataobjectcommand per Import in un messaggio
        ''' </summary>
        ''' <param name="cmdPerfImport"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function priGetImportOperationState(ByRef cmdPerfImport As Global.Jallavik.DataObjects.Library.Interfaces.ICommandImporter) As String

            ' Import counterpart of the export mapping. The strings are localized keys, and
            ' unlisted states give the empty string.
            Select Case cmdPerfImport.OperationState

                Case Global.Jallavik.DataObjects.Library.Enums.enImpExpOperationState.Aborted
                    Return BaseApp.GetString("Operazione di importazione annullata.")

                Case Global.Jallavik.DataObjects.Library.Enums.enImpExpOperationState.CheckFile
                    Return BaseApp.GetStringFormat("Controllo validità del file {0}...", cmdPerfImport.FileName)

                Case Global.Jallavik.DataObjects.Library.Enums.enImpExpOperationState.Completed
                    ' Completion reports differently for a simulated import, which IsSimulation
                    ' shows.
                    If Not cmdPerfImport.IsSimulation Then
                        Return BaseApp.GetString("Importazione effettuata con successo.")
                    Else
                        Return BaseApp.GetString("La simulazione dell'importazione è stata completata con successo.")
                    End If

                Case Global.Jallavik.DataObjects.Library.Enums.enImpExpOperationState.ProcessingData
                    Return BaseApp.GetString("Importazione elementi in corso...")

                Case Global.Jallavik.DataObjects.Library.Enums.enImpExpOperationState.ProcessingData
                    Return BaseApp.GetString("Salvataggio elementi in corso...")

                Case Global.Jallavik.DataObjects.Library.Enums.enImpExpOperationState.ProcessingData
                    Return BaseApp.GetStringFormat("Caricamento del file {0}...", cmdPerfImport.FileName)

                Case Else
                    Return String.Empty

            End Select

        End Function

        ''' <summary>
        ''' Mostra il messaggio di configurazione dell'importazione associato alla chiave indicata
        ''' </summary>
        ''' <param name="cmdImportCommand"></param>
        ''' <param name="sKey"></param>
        ''' <returns>Valori validi del msgbox: Yes or Ok </returns>
        ''' <remarks></remarks>
        Private Function priShowImportMessage(ByRef cmdImportCommand As Global.Jallavik.DataObjects.Library.Interfaces.ICommandImporter, _
                                              ByVal sKey As String) As Boolean

            ' True when the command has no text under sKey, so a missing message never blocks the
            ' import. With text, shows it read-only and returns True only for OK. Cancel is
            ' offered only for the opening key; the closing key shows no Cancel.
            Dim boRet As Boolean = True

            ' A Nothing command also returns True.
            If cmdImportCommand IsNot Nothing Then
                Dim sMsg As String = cmdImportCommand.ImportConfig(sKey)
                If Not String.IsNullOrEmpty(sMsg) Then
                    ' The message form is created inline and shown modally; its result is compared
                    ' with OK.
                    boRet = (New Framework.UI.frmMsgBoxExtraInfo With {.Info = sMsg, .ReadOnlyInfo = True, .CancelVisible = (sKey = "CEM464.import:config.Execute.Message")}).ShowDialog = Global.System.Windows.Forms.DialogResult.OK
                End If
            End If
            Return boRet
        End Function
#End Region ' Helpers


#Region " OpenPRO"

        ''' <summary>
        ''' Without a GUID the procedure form opens as new; without parameters none are passed. All
        ''' overloads end in the args-based version.
        ''' </summary>
        Public Function OpenPROLegacy(ByVal sObject As String) As DialogResult

            ' Guid.Empty makes the args-based version mark the form as new.
            Return Me.OpenPROLegacy(sObject, Guid.Empty, Nothing)

        End Function

        Public Function OpenPROLegacy(ByVal sObject As String, _
                                      ByVal dicPara As Dictionary(Of String, Object)) As DialogResult

            ' Parameters with no GUID: a new item with extra parameters.
            Return Me.OpenPROLegacy(sObject, Guid.Empty, dicPara)

        End Function

        Public Function OpenPROLegacy(ByVal sObject As String, _
                                      ByVal gGUID As Guid) As DialogResult

            Return Me.OpenPROLegacy(sObject, gGUID, Nothing)

        End Function

        Public Function OpenPROLegacy(ByVal sObject As String, _
                                      ByVal gGUID As Guid, _
                                      ByVal dicPara As Dictionary(Of String, Object)) As DialogResult

            ' The args object is kept, so its FormResult can be read after the call.
            Dim cEventArgs As New Jallavik.Macchine.Core.WinManager.Events.OpenProFormConsumerEventArgs( _
                                                                                sObject, _
                                                                                gGUID, _
                                                                                dicPara)

            ' Converts the Boolean into a DialogResult. None means the form could not be shown,
            ' for example when authorization failed. Otherwise the caller gets the result the
            ' dialog closed with.
            If (Not Me.OpenPROLegacy(cEventArgs)) Then
                Return DialogResult.None
            Else
                Return cEventArgs.FormResult
            End If

        End Function

        ''' <summary>
        ''' Creates the "&lt;object&gt;.pro" form, shows it modally and writes its result and GUID
        ''' back into e. The CreateForm result is cast directly to frmPro, so the key must resolve
        ''' to that type.
        ''' </summary>
        Public Function OpenPROLegacy(ByVal e As Jallavik.Macchine.Core.WinManager.Events.OpenProFormConsumerEventArgs) As Boolean

            Dim boOpenned As Boolean = False
            ' Unlike the DOC path, the object name is not lowered when building the key.
            Dim sWantedDocType As String = String.Concat(e.Object, ".pro")

            ' Creo il form, imposto il guid e lo apro
            Dim frmPro As frmPro = CType(Me.CreateForm(sWantedDocType), frmPro)

            'assegno le proprietà
            If e.ObjectGUID <> Guid.Empty Then
                ' A non-empty GUID loads that item.
                frmPro.GUID = e.ObjectGUID
            Else
                ' Guid.Empty marks the form as new instead; GUID keeps the form's own value.
                frmPro.isNew = True
            End If

            'Passo le proprietà extra solo se sono diverse dal canonico null
            frmPro.ParentConsumer = If(e.ParentConsumer Is Nothing, Nothing, e.ParentConsumer)

            'aggiungo eventuali parametri
            If e.HasParameters Then

                ' Parameters go to ExtraParameters through its indexer, without the reset step
                ' used for DOC and MAN forms.
                For Each sKey As KeyValuePair(Of String, Object) In e.Parameters
                    frmPro.ExtraParameters(sKey.Key) = sKey.Value
                Next sKey
            End If

            'Controllo se il form ha i permessi ad essere aperto
            If CheckAuthorization(frmPro) Then

                ' Default owner: the control that hosts the dock panel, cast to Form.
                Dim frmParent As Global.System.Windows.Forms.Form = CType(If(Me.Parent IsNot Nothing AndAlso Me.Parent.Parent IsNot Nothing, Me.Parent.Parent, Nothing), Form)

                ' A ParentConsumer that is a Form takes precedence. With neither, ShowDialog runs
                ' without an owner.
                frmParent = If(e.ParentConsumer IsNot Nothing AndAlso TypeOf e.ParentConsumer Is Global.System.Windows.Forms.Form, _
                                    CType(e.ParentConsumer, Global.System.Windows.Forms.Form), _
                                    frmParent)

                'Intercetto la risposta del form
                If frmParent Is Nothing Then
                    ' The dialog result is stored on e before anything else, so callers of the
                    ' DialogResult overload can read it.
                    e.FormResult = frmPro.ShowDialog()
                Else
                    e.FormResult = frmPro.ShowDialog(frmParent)
                End If

                ' ObjectGUIDResult takes the form's GUID as it stands after the dialog, so callers
                ' learn which item the form ended on.
                e.ObjectGUIDResult = frmPro.GUID
                ' Disposed explicitly, as ShowDialog does not dispose the form.
                frmPro.Dispose()

                boOpenned = True

            Else
                'Annullo in qualsiasi caso il riferimento all'oggetto frmpro
                frmPro = Nothing
                ' Not authorized: no dialog is shown and the result is None.
                e.FormResult = System.Windows.Forms.DialogResult.None
                boOpenned = False
            End If

            Return boOpenned

        End Function


#End Region ' OpenPRO

#Region " OpenTOOL"

        ''' <summary>
        ''' Opens a <c>tool window</c> of the specified shortname that will be added to the main dockcontainer.
        ''' </summary>
        ''' <param name="e">The window to open</param>
        ''' <returns>A value that specifies whether the tool window open request is successful.</returns>
        ''' <remarks></remarks>
        Public Function OpenToolLegacy(ByVal e As Jallavik.Macchine.Core.WinManager.Events.OpenToolFormEventArgs) As Boolean

            ' Creates the "<MasterContentName>.tool" window, attaches it to e.MasterContent and
            ' shows it according to the optional dock settings. Returns True, and sets
            ' e.ToolWindow, only when the form is a tool window, is authorized and
            ' AddHandlerToMasterContent succeeds.
            Dim boOpenned As Boolean = False
            Dim sWantedDocType As String = String.Concat(e.MasterContentName, ".tool")

            ' The registry decides which form backs the name; anything that is not an
            ' IWinManagerToolWindow is ignored and gives False.
            Dim formTool As Form = Me.CreateForm(sWantedDocType)

            ' A Nothing form also fails this test.
            If TypeOf formTool Is IWinManagerToolWindow Then
                If Me.CheckAuthorization(formTool) Then

                    Dim toolWindow As IWinManagerToolWindow = CType(formTool, IWinManagerToolWindow)

                    ' A tool window still attached to a master is detached first.
                    If toolWindow.CurrentMasterContent IsNot Nothing Then
                        toolWindow.RemoveHandlerFromMasterContent()
                    End If

                    ' CurrentMasterContent is read again, so attaching happens only if detaching
                    ' really cleared it.
                    If toolWindow.CurrentMasterContent Is Nothing Then

                        ' Apply extra-parameters to target form instance, if any
                        If e.HasParameters Then
                            ' Parameters are applied through the tool window's indexer, just
                            ' before attaching.
                            For Each sKey As KeyValuePair(Of String, Object) In e.Parameters
                                toolWindow(sKey.Key) = sKey.Value
                            Next
                        End If

                        ' The attach call's own result decides success.
                        boOpenned = toolWindow.AddHandlerToMasterContent(e.MasterContent)
                    End If


                    If boOpenned Then

                        ' Shows the  DockContent, setting its behavior based on the DockState of the
                        ' provided master content and the optional argument supplied with the event.
                        If TypeOf formTool Is DockContent Then

                            ' Dock settings from the event decide where the window appears.
                            Dim dckFormTool As DockContent = CType(formTool, DockContent)

                            ' Unknown dock state: the window is placed next to the master's pane
                            ' with the given alignment and proportion.
                            If e.OptionalDockState = DockState.Unknown Then

                                ' This needs a master and a proportion above 0; otherwise Show is
                                ' not called in this branch.
                                If e.MasterContent IsNot Nothing AndAlso e.OptionalAlignmentProportion > 0 Then
                                    dckFormTool.Show(e.MasterContent.Pane, e.OptionalAlignment, e.OptionalAlignmentProportion)
                                End If

                            ElseIf e.OptionalDockState = DockState.Float Then

                                ' Show float content
                                dckFormTool.Show(Me.Parent, e.OptionalDockState)

                            ElseIf e.OptionalDockState < DockState.Hidden Then

                                ' States ordered before Hidden in the docking enumeration (the
                                ' auto-hide sides, Document and the docked sides) show the window
                                ' in Parent with that state; Hidden itself shows nothing.
                                dckFormTool.Show(Me.Parent, e.OptionalDockState)

                            End If

                        Else

                            ' A tool window that is not a DockContent is shown as a plain form.
                            formTool.Show()

                        End If

                    End If

                End If

            End If

            ' The result is published on e, so callers can reach the tool window without another
            ' lookup; on failure it is cleared.
            If boOpenned Then
                e.ToolWindow = CType(formTool, IWinManagerToolWindow)
            Else
                e.ToolWindow = Nothing
            End If


            Return boOpenned
        End Function

#End Region ' OpenTOOL

#Region " OpenGenericDockContent "
        ''' <summary>
        ''' Opens a DockContent of the specified DockContentType on the DockingContainer
        ''' </summary>
        ''' <param name="e">The dock content to open.</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function OpenGenericDockContentLegacy(ByVal e As Jallavik.Macchine.Core.WinManager.Events.OpenGenericDockContentEventArgs) As Boolean

            ' Opens a new instance of e.DockContentType while fewer than e.MaxInstances of that
            ' exact type are open in the documents area; at the limit it activates the first open
            ' one. Example: MaxInstances 1 with one open gives activation and True; MaxInstances 0
            ' never creates and returns False when none is open.
            Dim boOpenned As Boolean = False
            Dim iOpennedInstancesCount As Integer = 0
            Dim opennedContent As List(Of DockContent) = Nothing

            ' Counts the current DockContent instances and their reference
            For Each openDockContentRef As DockContent In Parent.Documents
                ' Exact type only; subclasses are not counted toward the limit.
                If e.DockContentType Is openDockContentRef.GetType() Then
                    iOpennedInstancesCount += 1
                    If opennedContent Is Nothing Then
                        opennedContent = New List(Of DockContent) From {openDockContentRef}
                    Else
                        opennedContent.Add(openDockContentRef)
                    End If
                End If
            Next

            ' CreateInstance is called with nonPublic True, so a type with only a non-public
            ' parameterless constructor still works. The cast throws if the type is not a
            ' DockContent.
            If iOpennedInstancesCount < e.MaxInstances Then

                ' Creates a new instance of the content
                Dim formContent As DockContent = CType(System.Activator.CreateInstance(e.DockContentType, True), DockContent)

                ' A Nothing instance skips everything and leaves the result False.
                If formContent IsNot Nothing Then

                    ' Not authorized: the instance is dropped without being shown.
                    If Me.CheckAuthorization(formContent) Then
                        AddHandler formContent.FormClosed, Sub() Me.OnClosedForm(formContent, e)
                        ' Shown in Parent with its own default dock state; the close handler is
                        ' attached just before.
                        formContent.Show(Parent)

                        boOpenned = True

                        ' OnOpenedForm runs after Show, as in the DOC and MAN paths.
                        Me.OnOpenedForm(formContent, e)
                    Else
                        formContent = Nothing
                    End If

                End If

            Else

                ' Activates the first instance found in document order.
                If opennedContent IsNot Nothing AndAlso opennedContent.Count > 0 Then
                    opennedContent(0).Activate()
                    boOpenned = True
                End If

            End If

            Return boOpenned
        End Function
#End Region ' OpenGenericDockContent

#End Region

#End Region ' Legacy

#End Region ' New / Open

#End Region

#Region " OnNewXXX definitions "

        ''' <summary>
        ''' Only forwards to the base reset.
        ''' </summary>
        Public Overrides Sub OnResetDockPanel()
            MyBase.OnResetDockPanel()


        End Sub


#End Region

#Region " Session "

        Public Overridable Function RestorePreviousUserSession(ByVal sName As String) As Boolean
            ' Defaults: current user, and the session is stored as the last restored one.
            Return Me.RestorePreviousUserSession(sName, Framework.Users.clUtente.CurrentUser, True)
        End Function

        Public Overridable Function RestorePreviousUserSession(ByVal sName As String, _
                                                               ByRef cSelectedUser As Framework.Users.clUtente) As Boolean
            ' Selected user with the default of storing the last restored session.
            Return Me.RestorePreviousUserSession(sName, cSelectedUser, True)
        End Function

        Public Overridable Function RestorePreviousUserSession(ByVal sName As String, _
                                                               ByRef cSelectedUser As Framework.Users.clUtente, _
                                                               ByVal boResetCount As Boolean) As Boolean

            ' Restores every restorable content of the named session of cSelectedUser into
            ' MainDisplaySession. A missing session, or one with nothing restorable, counts as
            ' success and shows nothing. Argument errors thrown inside the Try are reported
            ' through EventMan like any other failure and return False instead of an exception.
            Dim boResult As Boolean = False

            Try
                ' An empty name is rejected before any lookup.
                If String.IsNullOrEmpty(sName) Then
                    Throw New ArgumentNullException("name")
                End If

                If cSelectedUser Is Nothing Then
                    Throw New ArgumentNullException("selectedUser")
                End If

                ' The session is looked up by user and name through the user extensions.
                Dim session As SesManPersistor = Extensions.clUtenteExtensions.GetSession(cSelectedUser, sName)

                ' Zero restorable contents skip the wait window entirely.
                If session IsNot Nothing AndAlso session.RestorableContentsCount <> 0 Then

                    ' The wait window shows the session name and the user's "CI" field.
                    frmLoadingWaitWin.ShowWaitWin(BaseApp.GetString("Ripristino sessione"), _
                                                  BaseApp.GetStringFormat("Attendere il ripristino della sessione del computer '{0}' per l'utente '{1}'...", sName, cSelectedUser.Campi("CI").ToString), _
                                                  Global.Jallavik.Macchine.Core.Resources.Resources.sessions64)

                    ' Layout is suspended so the restored windows are laid out once at the end.
                    Parent.SuspendLayout(True)

                    Try
                        ' The False argument is passed to LoadSessionFromDataSet as given; the
                        ' result becomes the method's result.
                        boResult = session.LoadSessionFromDataSet(MainDisplaySession, False)

                        ' With boResetCount the name is stored as the last restored session.
                        If boResetCount Then
                            Extensions.clUtenteExtensions.SetLastRestoredSession(Framework.Users.clUtente.CurrentUser, sName)
                        End If

                    Finally
                        ' Finally makes sure the layout resumes and the wait window closes even
                        ' when loading throws; the exception then reaches the outer Catch.
                        Parent.ResumeLayout(True, True)
                        frmLoadingWaitWin.CloseForm()
                    End Try
                Else
                    ' Nothing to restore counts as success.
                    boResult = True
                End If

            Catch ex As Exception
                boResult = False
                ' The exception goes to EventMan, not to the caller.
                BaseApp.Current.EventMan.Generate(ex)
            End Try

            Return boResult
        End Function

        Public Overridable Function RestorePreviousUserSessionContent(ByVal sName As String, _
                                                                      ByVal gGUIDContent As Guid) As Boolean
            ' Defaults to the current user.
            Return Me.RestorePreviousUserSessionContent(sName, Framework.Users.clUtente.CurrentUser, gGUIDContent)
        End Function

        Public Overridable Function RestorePreviousUserSessionContent(ByVal sName As String, _
                                                                      ByRef cSelectedUser As Framework.Users.clUtente, _
                                                                      ByVal gGUIDContent As Guid) As Boolean

            ' Same checks and wait handling as the full restore, but loads only the content
            ' identified by gGUIDContent and never stores the last restored session.
            Dim boResult As Boolean = False

            Try
                If String.IsNullOrEmpty(sName) Then
                    Throw New ArgumentNullException("name")
                End If

                If cSelectedUser Is Nothing Then
                    Throw New ArgumentNullException("selectedUser")
                End If

                ' Same user-and-name lookup as the full restore.
                Dim session As SesManPersistor = Extensions.clUtenteExtensions.GetSession(cSelectedUser, sName)

                If session IsNot Nothing AndAlso session.RestorableContentsCount <> 0 Then

                    frmLoadingWaitWin.ShowWaitWin(BaseApp.GetString("Ripristino contenuto"), _
                                                  BaseApp.GetStringFormat("Attendere il ripristino del contenuto di sessione del computer '{0}' per l'utente '{1}'...", sName, cSelectedUser.Campi("CI").ToString), _
                                                  Global.Jallavik.Macchine.Core.Resources.Resources.sessions64)

                    Parent.SuspendLayout(True)

                    Try
                        ' Only the content with gGUIDContent is loaded into MainDisplaySession.
                        boResult = session.LoadContentFromGuid(MainDisplaySession, gGUIDContent)

                    Finally
                        Parent.ResumeLayout(True, True)
                        frmLoadingWaitWin.CloseForm()
                    End Try
                Else
                    ' Nothing restorable counts as success.
                    boResult = True
                End If

            Catch ex As Exception
                boResult = False
                BaseApp.Current.EventMan.Generate(ex)
            End Try

            Return boResult
        End Function

#End Region ' Session

#Region " Private "
#End Region ' Private

#Region " Events handlers"

        ''' <summary>
        ''' Registers the added content as a WinManager helper client when the ContentAdded event of Parent is fired.
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub Parent_ContentAdded(ByVal sender As Object, _
                                        ByVal e As WeifenLuo.WinFormsUI.Docking.DockContentEventArgs)


            ' Contains keeps each client only once, even if the panel reports the same content
            ' twice.
            If TypeOf e.Content Is IWinManagerHelper AndAlso Not Me.WinManagerHelperClients.Contains(e.Content) Then
                Me.WinManagerHelperClients.Add(e.Content)
            End If

        End Sub

        ''' <summary>
        ''' Unregisters the removed content from the WinManager helper clients when the ContentRemoved event of Parent is fired.
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub Parent_ContentRemoved(ByVal sender As Object, _
                                          ByVal e As WeifenLuo.WinFormsUI.Docking.DockContentEventArgs)

            ' Only registered helper clients are removed.
            If TypeOf e.Content Is IWinManagerHelper AndAlso Me.WinManagerHelperClients.Contains(e.Content) Then
                Me.WinManagerHelperClients.Remove(e.Content)
            End If

        End Sub

#End Region ' Events handlers

#Region " Public XXX "

#End Region ' Public XXX

#Region " Tree "

        ''' <summary>
        ''' Asks every visible client window. Each call overwrites boResult, so the value returned
        ''' is that of the last visible client asked. Hidden clients are skipped, and every client
        ''' must be a DockContent for the cast.
        ''' </summary>
        Public Function EnsureVisibleInTree(ByVal nObject As Object) As Boolean Implements Jallavik.Macchine.Core.WinManager.Interfaces.IWinManagerHelper.EnsureVisibleInTree
            Dim boResult As Boolean = False

            ' Try to perform item selection
            For Each client As Interfaces.IWinManagerHelper In Me.WinManagerHelperClients
                ' Select ONLY if window is actually displayed
                If (CType(client, DockContent)).Visible Then boResult = client.EnsureVisibleInTree(nObject)
            Next
            ' False when there are no clients or none is visible.
            Return boResult
        End Function


        Public Function EnsureVisibleInTree(ByVal sObject As String, _
                                            ByVal gGUID As System.Guid) As Boolean
            ' Default: activate the window and expand the node.
            Return Me.EnsureVisibleInTree(sObject, gGUID, True, True)
        End Function

        ''' <summary>
        ''' Performs node visibility (expands/selects the node)
        ''' </summary>
        ''' <param name="sObject">Specifiing the object data member associated with the node</param>
        ''' <param name="gGUID">Specifiing the key id associated with the node</param>
        ''' <param name="boEventi">Determines whether to activate the window</param>
        ''' <param name="boEspandi">Determines whether the node should be expanded</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function EnsureVisibleInTree(ByVal sObject As String, _
                                            ByVal gGUID As Guid, _
                                            ByVal boEventi As Boolean, _
                                            ByVal boEspandi As Boolean) As Boolean Implements Jallavik.Macchine.Core.WinManager.Interfaces.IWinManagerHelper.EnsureVisibleInTree

            ' Tries each client in registration order. With boEventi True, the first success
            ' activates that client's window and stops the loop; with False every client is asked
            ' and the last result is returned. An exception from one client is swallowed, boResult
            ' keeps the previous value, and the loop goes on.
            Dim boResult As Boolean = False

            For Each client As Interfaces.IWinManagerHelper In Me.WinManagerHelperClients
                Dim Child As DockContent = CType(client, DockContent)

                Try
                    ' Note that typically the function should be called only
                    ' on the visible object, but, without such a control, if
                    ' calling on a not visible object generates a Win32 exception,
                    ' simply ignore it
                    boResult = client.EnsureVisibleInTree(sObject, gGUID, boEventi, boEspandi)

                    ' Focalizza sulla pagina dell'albero
                    If boResult Then
                        ' Only with boEventi does a success stop the loop.
                        If boEventi Then
                            If Me.Parent.ActivePane IsNot Child Then
                                ' Activation brings the tree window forward before the loop exits.
                                Child.Activate()
                            End If
                            Exit For
                        End If
                    End If
                Catch ex As Exception
                    ' Swallow it
                End Try
            Next

            ' Result of the last client asked, or of the client that stopped the loop.
            Return boResult
        End Function

#End Region ' Tree

#End Region ' Methods

#Region " Nested Classes "

#End Region ' Nested Classes


    End Class ' WinManager


End Namespace
