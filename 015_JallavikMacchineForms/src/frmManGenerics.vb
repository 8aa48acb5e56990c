' Hosts one management grid whose behaviour depends on the bound table name at run time:
' DataMemberChildTable when it is set, otherwise DataMemberTable. Copy, Delete and ActionItem read
' the selected grid row, build event arguments and pass them to FormManager or WinManager. Copy
' and Delete first pass CheckAuthorization. The minimum authorization is cached in cAutMin, and
' eAfterSync clears it before it assigns the user authorization, so both follow the table now
' bound. For docFTVR.SCX the three sync handlers work together: eBeforeSync creates an empty join
' table and points the grid at it, eSync adds the child tables to load, and eAfterSync fills the
' join from the loaded docFTVR rows.
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports System.Runtime.CompilerServices
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Macchine.Core.WinManager.Events
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.FormManager.Enums
Imports System.ComponentModel
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.Macchine.Core.WinManager.Forms

''' <summary>
''' A single manager form class serves every table listed below, and each override picks its branch
''' from the bound table name rather than from a fixed table.
''' </summary>
<CALVIVANWindow("Generics.man", False)>
Public Class frmManGenerics
    Inherits frmMan
    Implements IUserSupportInterface

    ''' <summary>
    ''' This is created over ConsumerDataSource in proInit, and the docFTVR.SCX sync handlers use
    ''' it, so proInit must run before any sync.
    ''' </summary>
    Private cDsHelper As clDataSetHelper

    ''' <summary>
    ''' When the bound table is docFTVR.SCX, the grid shows this join table in place of docFTVR, and
    ''' ActionItem recognizes its rows by this table name.
    ''' </summary>
    Private Const DOCFTVR_VIEW As String = "docFTVRFascicoloTecnicoView"
    ''' <summary>
    ''' CreateJoinDataTable and InsertJoinIntoDataTable both receive this same column list with
    ''' aliases, which keeps the schema of the join table and the rows inserted into it aligned.
    ''' </summary>
    Private Const DOCFTVR_VIEW_FIELDS As String = "GUID, FK_docFTVR_FascicoloTecnico.Titolo CI," &
            " FK_docFTVR_FascicoloTecnico.Stato Stato, FK_docFTVR_FascicoloTecnico.Tipo Tipo," &
            " FK_docFTVR_FascicoloTecnico.Revisione Revisione, GUID_Norma, Firma, Mansione," &
            " FK_docFTVR_FascicoloTecnico.CI Maschera, FK_docFTVR_FascicoloTecnico.DS DS," &
            " FK_docFTVR_FascicoloTecnico.Localizzazione Localizzazione"

    Protected Overrides Function proInit() As Boolean
        ' The dataset exists before the helper and before the base initialization runs, so both of
        ' them work on this same instance.
        ConsumerDataSource = New cemfuDataSet
        cDsHelper = New clDataSetHelper(ConsumerDataSource)
        Return MyBase.proInit()
    End Function

    Public Overrides Function Sync() As Boolean
        Return MyBase.Sync()
    End Function

    Protected Overrides ReadOnly Property FactoryConfiguration As String
        Get
            Return "cemfu.sqlclient"
        End Get
    End Property

    ''' <summary>
    ''' Percorsi delle basi dati da caricare
    ''' </summary>
    Protected Overrides ReadOnly Property FactoryDataPath As String
        Get
            Return My.Application.Info.DirectoryPath
        End Get
    End Property


    Public Overrides Property CanCopy As Boolean

        Get
            Dim bCanCopy As Boolean = False
            ' Copy is always refused for Utente, matched after invariant lowercasing, while for
            ' any other table the base class decides.
            If DataMemberTable.ToLowerInvariant = "utente" Then
                bCanCopy = False
            Else
                bCanCopy = MyBase.CanCopy
            End If

            Return bCanCopy
        End Get

        Protected Set(value As Boolean)
            MyBase.CanCopy = value
        End Set

    End Property


    ''' <summary>
    ''' Copy opens frmClone with a filter built from the grid layout and the type of the selected
    ''' row. If the dialog is confirmed, it fills OpenProFormConsumerEventArgs with per-column value
    ''' getters, asks WinManager to clone, and reloads the form when that succeeds.
    ''' </summary>
    Public Overrides Sub Copy()

        If CanCopy AndAlso CheckAuthorization() Then

            ' priGetTipologiaDocumento returns empty in three cases: no selection, a
            ' FascicoloTecnico row without a usable Tipo, or one whose lookup row has Parents null
            ' or "LGC". In those cases event 12301 is raised in place of the clone.
            If Not String.IsNullOrEmpty(priGetTipologiaDocumento()) Then
                Dim sTipologiaMacchina As String = priGetTipologiaMacchina()
                ' A machine type takes precedence, and the Norma type is only queried when there
                ' is none; for example, a Macchina child row with flLinea True and no
                ' GUIDP_Macchina gives "2", while a Norma of Tipo CKL gives "CKL".
                Dim sTipologiaNorma As String = If(String.IsNullOrEmpty(sTipologiaMacchina), priGetTipologiaNorma(), String.Empty)
                Dim sTableName As String = MyBase.GridTableLayout
                Dim sTipologiaColonna As String = If(String.IsNullOrEmpty(sTipologiaMacchina), sTipologiaNorma, sTipologiaMacchina)
                Dim sFilter As String = " Filter = '{0}' "
                If Not String.IsNullOrEmpty(sTipologiaColonna) Then
                    sTableName = $"{sTableName}.{sTipologiaColonna}"
                End If
                ' For example, layout "Layout" with type "2" gives " Filter = 'Layout.2' ", and
                ' with no type the filter names the layout alone.
                sFilter = String.Format(sFilter, sTableName)
                ' ParentGUID becomes Guid.Empty when KeyValue is Nothing, and otherwise KeyValue
                ' must hold a Guid for the DirectCast to succeed.
                Dim frmClone As New Jallavik.Macchine.Core.frmClone(sFilter, Me) With {
                    .SelectedGUID = MyBase.SelectedGUID,
                    .ParentGUID = If(MyBase.KeyValue Is Nothing, Guid.Empty, DirectCast(MyBase.KeyValue, Guid))
                }
                ' Init must return True before the dialog is shown, and any result other than OK
                ' ends Copy without cloning.
                If frmClone.Init AndAlso frmClone.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    Dim oEventArgs As OpenProFormConsumerEventArgs = Nothing
                    ' The child table, when set, names the rows being cloned, which is the same
                    ' choice proDelete and the sync handlers make.
                    Dim sDataMemberTable = If(String.IsNullOrEmpty(Me.DataMemberChildTable), Me.DataMemberTable, Me.DataMemberChildTable)
                    ' This getter ignores the original row and value and returns Nothing for every
                    ' column it is registered on.
                    Dim nullGetter As New DataObjectCommandSingleFieldValueGetterDelegate(Function(rowOriginal As DataRow, valueOriginal As Object,
                                                                       sColumnName As String, sender As DataObjectCommand) As Object
                                                                                                      Return Nothing
                                                                                                  End Function)
                    ' Getters are added to Parameters under keys shaped as
                    ' "Table;GETTER.TABLE.COLUMN", one key per column.
                    Select Case sDataMemberTable.ToLowerInvariant()
                        Case "norma"
                            oEventArgs = New OpenProFormConsumerEventArgs(sDataMemberTable, Me.SelectedGUID, frmClone.Parameters)
                            ' The Requisito TITOLO and DS getters are added only when frmClone's
                            ' parameters already contain IsCustom.
                            If oEventArgs.Parameters.ContainsKey("IsCustom") Then
                                oEventArgs.Parameters.Add("Requisito;GETTER.REQUISITO.TITOLO", nullGetter)
                                oEventArgs.Parameters.Add("Requisito;GETTER.REQUISITO.DS", nullGetter)
                            End If
                        Case "docftvr.scx"
                            ' These ten table names are passed to the clone under the ChildTables
                            ' key.
                            Dim vrdocs As String() = New String() {"docFTVR", "docFTVRScheda", "docFTVRSchedaAR", "docFTVRSchedaARCampo",
                                                               "relARCampoCartello", "relARCampoNorma", "relARCampoPericolo",
                                                                "relARCampoRequisito", "relVRSchedaPericolo", "relVRSchedaRequisito"}
                            ' This getter reads the column from the row's Original version and
                            ' ignores valueOriginal; ADO.NET throws if the row has no original
                            ' version, for example an added row.
                            Dim ftGetter As New DataObjectCommandSingleFieldValueGetterDelegate(Function(rowOriginal As DataRow, valueOriginal As Object,
                                                                       sColumnName As String, sender As DataObjectCommand) As Object
                                                                                                    Return rowOriginal(sColumnName, DataRowVersion.Original)
                                                                                                End Function)
                            ' For a DataObjectCommandClone that is not a revision and has no
                            ' NewName, the title gets the repeat counter appended, so "Titolo A"
                            ' on repeat 3 becomes "Titolo A (3)". A NewName replaces the value
                            ' instead, and either result is cut to 255 characters.
                            Dim ftVVGetter As New DataObjectCommandSingleFieldValueGetterDelegate(Function(rowOriginal As DataRow, valueOriginal As Object,
                                                                       sColumnName As String, sender As DataObjectCommand) As Object
                                                                                                      Dim newValue As Object = valueOriginal
                                                                                                      If sender IsNot Nothing Then
                                                                                                          If TypeOf sender Is DataObjectCommandClone Then
                                                                                                              Dim clone As DataObjectCommandClone = DirectCast(sender, DataObjectCommandClone)
                                                                                                              If Not clone.IsRevision And String.IsNullOrEmpty(clone.NewName) Then
                                                                                                                  newValue = $"{If(valueOriginal Is Nothing, String.Empty, valueOriginal.ToString())} ({DirectCast(sender, DataObjectCommand).Progress.RepeatCurrent})"
                                                                                                                  If newValue.ToString.Length > 255 Then newValue = newValue.ToString.Substring(0, 255)
                                                                                                              End If
                                                                                                              'Se il clone è stato generato usando i dati di una vecchia revisione allora non
                                                                                                              'bisogna apporre modifiche al nome del fascicolo
                                                                                                              If Not String.IsNullOrEmpty(clone.NewName) Then
                                                                                                                  newValue = clone.NewName
                                                                                                                  If newValue.ToString.Length > 255 Then newValue = newValue.ToString.Substring(0, 255)
                                                                                                                  ' NewName is cleared after its first use, so later
                                                                                                                  ' calls on the same clone return the original value
                                                                                                                  ' for a revision and the numbered form otherwise.
                                                                                                                  clone.NewName = String.Empty
                                                                                                              End If
                                                                                                          End If
                                                                                                      End If
                                                                                                      Return newValue
                                                                                                  End Function)
                            ' This branch targets FascicoloTecnico instead of docFTVR.SCX, using
                            ' the selected GUID.
                            oEventArgs = New OpenProFormConsumerEventArgs("FascicoloTecnico", Me.SelectedGUID, frmClone.Parameters)
                            oEventArgs.Parameters.Add("ChildTables", vrdocs)
                            oEventArgs.Parameters.Add("FascicoloTecnico;GETTER.FASCICOLOTECNICO.CI", ftGetter)
                            oEventArgs.Parameters.Add("FascicoloTecnico;GETTER.FASCICOLOTECNICO.NODOSX", ftGetter)
                            oEventArgs.Parameters.Add("FascicoloTecnico;GETTER.FASCICOLOTECNICO.NODODX", ftGetter)
                            ' TITOLO uses the renaming getter, while CI, NODOSX and NODODX are
                            ' copied from the original row version.
                            oEventArgs.Parameters.Add("FascicoloTecnico;GETTER.FASCICOLOTECNICO.TITOLO", ftVVGetter)
                            ' The GUID_NORMA column of the docFTVR rows receives the Nothing
                            ' getter.
                            oEventArgs.Parameters.Add("docFTVR;GETTER.DOCFTVR.GUID_NORMA", nullGetter)
                        Case Else
                            oEventArgs = New OpenProFormConsumerEventArgs(sDataMemberTable, Me.SelectedGUID, frmClone.Parameters)
                    End Select
                    ' Every branch of the Select gets ParentConsumer and the factory entry added
                    ' here.
                    oEventArgs.ParentConsumer = Me
                    oEventArgs.Parameters.Add("factory", factory)
                    ' OnReload runs only when OpenPerfClone reports success.
                    If FormManager(Of WinManager).Current.OpenPerfClone(oEventArgs) Then
                        FormManager.Current.OnReload(oEventArgs)
                    End If
                End If
            Else
                ' Display is called only when Generate returns True.
                If BaseApp.Current.EventMan.Generate(12301) Then BaseApp.Current.EventMan.Display()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Cancella la riga o le righe selezionate
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Delete()
        ' Delete checks authorization first. For Utente it then compares the selected GUID with
        ' the current user's GUID and with the "Mono" global GUID, and a match shows its event and
        ' blocks the delete.
        If CheckAuthorization() Then
            Dim flOK As Boolean = True

            'nel caso di un delete di un utente vanno fatte le verifiche se sono il mono o l'utente stesso perchè così non
            ' mi cancella un utente a caso
            If DataMemberTable = "Utente" Then
                ' CType requires SelectedGUID to hold a Guid, and the first matching Case wins.
                Select Case CType(SelectedGUID, Guid)
                    Case clUtente.CurrentUser.UserGUID
                        'Errore 9671 - Non e' possibile cancellare l'utente corrente
                        If BaseApp.Current.EventMan.Generate(9671) Then
                            'Cancellazione di un utenbte non possibile
                            BaseApp.Current.EventMan.Display()
                        End If
                        flOK = False

                    Case BaseApp.Current.GlobalGUID("Mono")
                        'Errore 9672 - Non e' possibile cancellare l'utente PC
                        If BaseApp.Current.EventMan.Generate(9672) Then
                            'Cancellazione di un utenbte non possibile
                            BaseApp.Current.EventMan.Display()
                        End If
                        flOK = False

                    Case Else
                        'a posto va cancellato l'utente
                End Select
            End If
            If flOK Then
                MyBase.Delete()
            End If
        End If

    End Sub

    ''' <summary>
    ''' The delete is first offered to WinManager.OpenPerfDelete with the selected GUID and the
    ''' factory, and the base proDelete runs only when that call returns False. If the form is not
    ''' initialized, the method returns False and neither runs.
    ''' </summary>
    Protected Overrides Function proDelete() As Boolean
        Dim isThrown As Boolean = False
        If IsInit Then
            ' The child table takes precedence over the main table, as it does in Copy.
            Dim sTableName As String = If(String.IsNullOrEmpty(DataMemberChildTable), DataMemberTable, DataMemberChildTable)
            Dim guidSel As Guid = grdMan.SelectedGUID
            Dim parameters As New Dictionary(Of String, Object) From {{"factory", MyBase.factory}}
            isThrown = FormManager(Of WinManager).Current.OpenPerfDelete(Me, sTableName, guidSel, parameters)
            If Not isThrown Then isThrown = MyBase.proDelete()
        End If
        Return isThrown
    End Function

    ''' <summary>
    ''' The action is hidden only for Utente, matched with exact case, and shown for every other
    ''' table.
    ''' </summary>
    Public Overrides ReadOnly Property ActionVisible As Boolean
        Get
            Dim bVis As Boolean
            If DataMemberTable = "Utente" Then
                bVis = False
            Else
                bVis = True
            End If

            Return bVis
        End Get
    End Property

    ''' <summary>
    ''' The selected row's type decides what opens. Azienda rows open the Progetto manager and
    ''' Progetto rows open the Macchina manager. Macchina, FascicoloTecnico, Norma and docFTVR view
    ''' rows open document forms. Exceptions are logged and give False.
    ''' </summary>
    Public Overrides Function ActionItem() As Boolean
        Dim bRis As Boolean = False

        Try
            ' Nothing here means there is no selected row, and the method returns False.
            Dim oRig As DataRow = grdMan.ObjectToDataRow

            If oRig IsNot Nothing Then
                Dim frmEvent As OpenFormEventArgs = Nothing
                Dim guidMacSup As Guid = Guid.Empty

                If TypeOf oRig Is AziendaRow Then
                    Dim rAzienda As AziendaRow = DirectCast(oRig, AziendaRow)
                    Dim htPar As New Dictionary(Of String, Object)
                    htPar.Add("GUIDP", rAzienda.GUID)
                    ' Titles go through BaseApp.GetStringFormat, and the grid title gets an empty
                    ' string for its placeholder.
                    htPar.Add(enDefaultParameters.WinDocTitle.ToString, BaseApp.GetStringFormat("Gestione progetti di {0}", rAzienda.RagioneSociale))
                    htPar.Add(enDefaultParameters.GridTitle.ToString, BaseApp.GetStringFormat("Tutti i progetti dell'azienda {0}", String.Empty))
                    htPar.Add(enDefaultParameters.ParentToken.ToString, rAzienda.RagioneSociale)
                    htPar.Add("ORDER", " CI ASC ")
                    htPar.Add("ICON32", Jallavik.Framework.UI.Icons.absIconManager.Current.Library(Jallavik.Framework.UI.Icons.enIconSize.Size32x32).Images("PrZZZ"))

                    frmEvent = New Global.Jallavik.Framework.UI.FormManager.Events.OpenManFormEventArgs("Azienda", "Progetto", htPar)
                    ' ICON32 stays in htPar but is flagged as excluded on the event.
                    frmEvent.ExcludeParameter("ICON32") = True
                    ' guidMacSup is only set for Azienda and Progetto rows, so only those openings
                    ' are followed by EnsureVisibleInTree.
                    guidMacSup = rAzienda.GUID
                ElseIf TypeOf oRig Is ProgettoRow Then
                    Dim rProgetto As ProgettoRow = DirectCast(oRig, ProgettoRow)
                    Dim htPar As New Dictionary(Of String, Object)
                    htPar.Add("GUIDP", rProgetto.GUID)
                    htPar.Add(enDefaultParameters.WinDocTitle.ToString, BaseApp.GetStringFormat("Gestione macchine in {0}", rProgetto.CI))
                    htPar.Add(enDefaultParameters.GridTitle.ToString, BaseApp.GetStringFormat("Tutte le macchine del progetto {0}", String.Empty))
                    htPar.Add(enDefaultParameters.ParentToken.ToString, rProgetto.CI)
                    htPar.Add("ORDER", " CI ASC ")
                    htPar.Add("ICON32", Jallavik.Framework.UI.Icons.absIconManager.Current.Library(Jallavik.Framework.UI.Icons.enIconSize.Size32x32).Images("Ma0ZZZ"))

                    frmEvent = New Global.Jallavik.Framework.UI.FormManager.Events.OpenManFormEventArgs("Progetto", "Macchina", htPar)
                    frmEvent.ExcludeParameter("ICON32") = True
                    guidMacSup = rProgetto.GUID
                ElseIf TypeOf oRig Is MacchinaRow Then
                    Dim rMacchina As MacchinaRow = DirectCast(oRig, MacchinaRow)
                    frmEvent = New OpenDocFormEventArgs("FascicoloTecnico", rMacchina.GUID)
                ElseIf TypeOf oRig Is FascicoloTecnicoRow Then
                    Dim rFascicoloTecnico As FascicoloTecnicoRow = DirectCast(oRig, FascicoloTecnicoRow)
                    ' WinManager may supply the arguments. When it returns Nothing and the row has
                    ' a GUIDP_Macchina, that Macchina's FascicoloTecnico document opens with this
                    ' row passed as SelectedGUID.
                    frmEvent = FormManager(Of WinManager).Current.GetFTDocArguments(rFascicoloTecnico)
                    If frmEvent Is Nothing AndAlso Not rFascicoloTecnico.IsGUIDP_MacchinaNull Then frmEvent = New OpenDocFormEventArgs("FascicoloTecnico", rFascicoloTecnico.GUIDP_Macchina, New Dictionary(Of String, Object) From {{enDefaultParameters.SelectedGUID.ToString, rFascicoloTecnico.GUID}})
                    '************** BEGIN SEZIONE NORME ********************
                ElseIf TypeOf oRig Is NormaRow Then
                    Dim rNorma As NormaRow = DirectCast(oRig, NormaRow)
                    frmEvent = New OpenDocFormEventArgs("Norma", rNorma.GUID)
                ElseIf oRig.Table.TableName = DOCFTVR_VIEW Then
                    frmEvent = New OpenDocFormEventArgs("docFTVR.SCX", DirectCast(oRig("GUID"), Guid))
                    '************** END SEZIONE NORME ********************
                End If

                ' Rows of any other type leave frmEvent as Nothing, and the method returns False.
                If frmEvent IsNot Nothing Then
                    bRis = FormManager.Current.Open(frmEvent)
                    ' The tree is only touched when Open succeeded and a parent GUID was recorded.
                    If guidMacSup <> Guid.Empty Then
                        If bRis Then FormManager(Of WinManager).Current.EnsureVisibleInTree(frmEvent.Object, guidMacSup, False, True)
                    End If
                End If
            End If

        Catch exErr As Exception
            BaseApp.Current.GlobalLogger.Append(exErr)
            bRis = False
        End Try

        Return bRis
    End Function

    ''' <summary>
    ''' CheckAuthorization calls this when the user authorization meets the minimum, and the body
    ''' here is empty.
    ''' </summary>
    Public Sub AbilitaControlli() Implements IUserSupportInterface.AbilitaControlli

    End Sub

    ''' <summary>
    ''' This field is filled lazily by AutorizzazioneMinimaRichiesta and cleared in eAfterSync, so
    ''' the minimum is recomputed for the table that is now bound.
    ''' </summary>
    Private cAutMin As clAutorizzazioneUtente = Nothing
    ''' <summary>
    ''' eAfterSync sets this from the current user's authorization for the required minimum, and the
    ''' public setter can also replace it.
    ''' </summary>
    Private cAutUte As clAutorizzazioneUtente = Nothing

    ''' <summary>
    ''' The minimum is chosen from clUtente.LibreriaAutorizzazioni by the lowercased table name,
    ''' with the child table taking precedence, and is cached until cAutMin is cleared.
    ''' </summary>
    Public ReadOnly Property AutorizzazioneMinimaRichiesta As clAutorizzazioneUtente Implements IUserSupportInterface.AutorizzazioneMinimaRichiesta
        Get
            If cAutMin Is Nothing Then
                Dim sTableName As String = DataMemberTable.ToLowerInvariant()

                If Not String.IsNullOrEmpty(DataMemberChildTable) Then sTableName = DataMemberChildTable.ToLower

                Select Case sTableName
                    Case "azienda"
                        cAutMin = clUtente.LibreriaAutorizzazioni(11075)

                    Case "progetto"
                        cAutMin = clUtente.LibreriaAutorizzazioni(11274)

                    Case "macchina"
                        cAutMin = clUtente.LibreriaAutorizzazioni(11174)

                    Case "utente"
                        cAutMin = clUtente.LibreriaAutorizzazioni(9675)

                    Case "norma"
                        cAutMin = clUtente.LibreriaAutorizzazioni(11875)

                    Case "docftvr.scx"
                        cAutMin = clUtente.LibreriaAutorizzazioni(14905)

                    ' Any table name not listed above falls back to ID 12374.
                    Case Else
                        cAutMin = clUtente.LibreriaAutorizzazioni(12374)

                End Select
            End If

            Return (cAutMin)
        End Get
    End Property


    'SCHEMATURA AUTORIZZAZIONI
    Public Property AutorizzazioneUtente As clAutorizzazioneUtente Implements IUserSupportInterface.AutorizzazioneUtente
        Get
            Return cAutUte
        End Get
        Set(value As clAutorizzazioneUtente)
            cAutUte = value
        End Set
    End Property

    ''' <summary>
    ''' The cached minimum must exist for anything to be checked, and without one the result is
    ''' NonApplicato. The seven listed IDs, the same ones requested in
    ''' AutorizzazioneMinimaRichiesta, ask GetAuthorizationFromAnotherUser for a grant. Any other ID
    ''' raises event 206, displays it and returns Consenti.
    ''' </summary>
    Public Function GeneraMostraErrore() As enAutorizzazioneElevata Implements IUserSupportInterface.GeneraMostraErrore
        Dim eRis As enAutorizzazioneElevata

        If cAutMin IsNot Nothing Then
            Select Case AutorizzazioneMinimaRichiesta.ID
                Case 9675, 11075, 11174, 11274, 11875, 12374, 14905
                    eRis = clUtente.CurrentUser.GetAuthorizationFromAnotherUser(AutorizzazioneMinimaRichiesta.ID, cAutMin, clUtente.CurrentUser.ToString)
                Case Else
                    'Utente {0} non ha le autorizzazioni necessarie per aprire la maschera, autorizzazioni necessarie: {1}
                    If BaseApp.Current.EventMan.Generate(206, cAutMin, clUtente.CurrentUser.ToString) Then BaseApp.Current.EventMan.Display()
                    eRis = enAutorizzazioneElevata.Consenti
            End Select
        Else
            eRis = enAutorizzazioneElevata.NonApplicato
        End If

        Return eRis
    End Function

    Public Overridable Function ControllaCondizioni() As Boolean Implements IUserSupportInterface.ControllaCondizioni
        Return True
    End Function

    ''' <summary>
    ''' When the user authorization is not below the minimum, the method returns True without
    ''' prompting. When it is below, or there is no user authorization, the result of
    ''' GeneraMostraErrore must reach Consenti in the enum order. An exception is logged and leaves
    ''' the result True.
    ''' </summary>
    Public Function CheckAuthorization() As Boolean
        Dim cRis As Boolean = True

        Try
            'SCHEMATURA AUTORIZZAZIONI
            If AutorizzazioneUtente Is Nothing Then
                BaseApp.Current.GlobalLogger.AppendLine("Authorizations", enGlobalLoggerSeverity.DBGInfo, "The user has no authorizations")
                cRis = GeneraMostraErrore() >= enAutorizzazioneElevata.Consenti

            Else
                BaseApp.Current.GlobalLogger.AppendFormatLine("Authorizations", enGlobalLoggerSeverity.DBGInfo, "The user provided authorization {0}", AutorizzazioneUtente.ToString())
                ' The comparison uses the < operator of clAutorizzazioneUtente, and reading
                ' AutorizzazioneMinimaRichiesta here also fills cAutMin if it is still empty.
                If AutorizzazioneUtente < AutorizzazioneMinimaRichiesta Then
                    cRis = GeneraMostraErrore() >= enAutorizzazioneElevata.Consenti
                Else
                    AbilitaControlli()
                End If
            End If

        Catch exErr As Exception
            BaseApp.Current.GlobalLogger.Append(exErr)
        End Try

        Return cRis
    End Function

    ''' <summary>
    ''' The result is "CKL" only when the bound table is Norma, a row is selected and its Tipo is
    ''' exactly CKL, and empty otherwise. Errors are logged and also give empty.
    ''' </summary>
    Private Function priGetTipologiaNorma() As String
        Dim sTipologia As String = String.Empty

        Try
            If Me.DataMemberTable = "Norma" AndAlso Not grdMan.SelectedItem Is Nothing Then
                Dim oRig As DataRow = grdMan.ObjectToDataRow

                If TypeOf oRig Is NormaRow Then
                    Dim rNorma As NormaRow = DirectCast(oRig, NormaRow)
                    If Not rNorma.IsTipoNull AndAlso rNorma.Tipo = "CKL" Then sTipologia = rNorma.Tipo
                End If
            End If
        Catch exErr As Exception
            'questo codice gira nel copy solo vale la pena bloccare i toux
            sTipologia = String.Empty
            BaseApp.Current.GlobalLogger.Append(exErr)
        End Try


        Return sTipologia
    End Function

    ''' <summary>
    ''' A selected Macchina child row is encoded as follows. Without GUIDP_Macchina, flLinea True
    ''' gives "2" and False or null gives "0". With GUIDP_Macchina, flLinea True gives "1" and False
    ''' or null gives "2". The result is empty when the child table is not Macchina or nothing is
    ''' selected.
    ''' </summary>
    Private Function priGetTipologiaMacchina() As String
        Dim sTipologia As String = String.Empty

        Try
            If Me.DataMemberChildTable = "Macchina" AndAlso Not grdMan.SelectedItem Is Nothing Then
                Dim oRig As DataRow = grdMan.ObjectToDataRow

                If TypeOf oRig Is MacchinaRow Then
                    Dim rMacchina As MacchinaRow = DirectCast(oRig, MacchinaRow)
                    If rMacchina.IsGUIDP_MacchinaNull Then
                        If rMacchina.IsflLineaNull Then
                            sTipologia = "0"
                        Else
                            sTipologia = If(rMacchina.flLinea, "2", "0")
                        End If
                    Else
                        If Not rMacchina.IsflLineaNull Then
                            sTipologia = If(rMacchina.flLinea, "1", "2")
                        Else
                            sTipologia = "2"
                        End If
                    End If
                End If
            End If
        Catch exErr As Exception
            'questo codice gira nel copy solo vale la pena bloccare i toux
            sTipologia = String.Empty
            BaseApp.Current.GlobalLogger.Append(exErr)
        End Try


        Return sTipologia
    End Function

    ''' <summary>
    ''' A FascicoloTecnico row yields its upper-cased Tipo only when TipoFascicoloTecnico has a row
    ''' keyed by it whose Parents value is set and is not "LGC". A row of any other table yields its
    ''' table name, which lets Copy proceed.
    ''' </summary>
    Private Function priGetTipologiaDocumento() As String
        Dim sTipologia As String = String.Empty

        Try
            If Not grdMan.SelectedItem Is Nothing Then
                Dim oRig As DataRow = grdMan.ObjectToDataRow

                If TypeOf oRig Is FascicoloTecnicoRow Then
                    Dim rFascicolo As FascicoloTecnicoRow = DirectCast(oRig, FascicoloTecnicoRow)
                    Dim sTipo As String = If(rFascicolo.IsTipoNull, String.Empty, rFascicolo.Tipo).ToUpperInvariant()
                    If Not String.IsNullOrEmpty(sTipo) Then
                        ' Rows.Find requires TipoFascicoloTecnico to have a primary key, and the
                        ' key is matched against the upper-cased Tipo.
                        Dim rLookUpRow As DataRow = BaseApp.Current.LocaleDataSet.Tables("TipoFascicoloTecnico").Rows.Find(sTipo.ToUpperInvariant)
                        If Not rLookUpRow Is Nothing Then
                            If Not rLookUpRow.IsNull("Parents") Then
                                If Not rLookUpRow("Parents").ToString = "LGC" Then
                                    sTipologia = sTipo
                                End If
                            End If
                        End If
                    End If
                Else
                    sTipologia = oRig.Table.TableName
                End If
            End If
        Catch exErr As Exception
            'questo codice gira nel copy solo vale la pena bloccare i toux
            sTipologia = String.Empty
            BaseApp.Current.GlobalLogger.Append(exErr)
        End Try


        Return sTipologia
    End Function

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' RowHeight is set after InitializeComponent has created grdMan, and only outside the
        ' designer.
        If Not BaseApp.DesignMode Then grdMan.RowHeight = 30
    End Sub

    ''' <summary>
    ''' For docFTVR.SCX this makes sure the join table exists and is empty before loading, then
    ''' binds the grid to it. If the helper returns Nothing, the grid falls back to docftvr, and any
    ''' exception cancels the sync.
    ''' </summary>
    Private Sub frmManGenerics_eBeforeSync(sender As Object, e As CancelEventArgs) Handles Me.eBeforeSync
        Try
            Dim sTableName As String = (If(String.IsNullOrEmpty(DataMemberChildTable), DataMemberTable, DataMemberChildTable)).ToLowerInvariant()
            Select Case sTableName
                Case "docftvr.scx"
                    Dim newDT As DataTable = cDsHelper.CreateJoinDataTable(DOCFTVR_VIEW, ConsumerDataSource.Tables("docFTVR"), DOCFTVR_VIEW_FIELDS)
                    If newDT IsNot Nothing Then
                        ' Rows left from an earlier sync are removed so the refill in eAfterSync
                        ' does not duplicate them.
                        If newDT.Rows.Count > 0 Then newDT.Rows.Clear()
                        Me.GridDataMember = DOCFTVR_VIEW
                    Else
                        Me.GridDataMember = "docftvr"
                    End If

            End Select
        Catch exErr As Exception
            e.Cancel = True
            BaseApp.Current.GlobalLogger.Append(exErr)
        End Try

    End Sub

    ''' <summary>
    ''' docFTVR and FascicoloTecnico are added to the command's ChildTables so both are loaded,
    ''' because the join in eAfterSync reads docFTVR and FascicoloTecnico parent columns.
    ''' </summary>
    Private Sub frmManGenerics_eSync(sender As Object, e As FactoryConsumerOperationEventArgs) Handles Me.eSync
        Dim sTableName As String = (If(String.IsNullOrEmpty(DataMemberChildTable), DataMemberTable, DataMemberChildTable)).ToLowerInvariant()
        Select Case sTableName
            Case "docftvr.scx"
                e.Command.ChildTables.Add("docFTVR")
                e.Command.ChildTables.Add("FascicoloTecnico")
        End Select
    End Sub

    Private Sub frmManGenerics_eAfterSync(sender As Object, e As FactoryConsumerCancelEventArgs) Handles Me.eAfterSync
        ' Clearing the cache first makes the property read on the next line pick the minimum for
        ' the table now bound, and the user authorization is then derived from that minimum.
        cAutMin = Nothing
        AutorizzazioneUtente = clUtente.CurrentUser.GetAuthorization(AutorizzazioneMinimaRichiesta)
        Try
            Dim sTableName As String = (If(String.IsNullOrEmpty(DataMemberChildTable), DataMemberTable, DataMemberChildTable)).ToLowerInvariant()
            Select Case sTableName
                Case "docftvr.scx"
                    ' The join table created in eBeforeSync is filled from the newly loaded
                    ' docFTVR rows, using the same column list.
                    cDsHelper.InsertJoinIntoDataTable(Me.ConsumerDataSource.Tables(DOCFTVR_VIEW), Me.ConsumerDataSource.Tables("docFTVR"), DOCFTVR_VIEW_FIELDS)
            End Select
            ' When ExtraParameters carries GUIDSEL, that row is selected after loading, and a
            ' failed Find is logged without cancelling the event.
            If Me.ExtraParameters("GUIDSEL") IsNot Nothing Then
                Try
                    grdMan.Find(Me.ExtraParameters("GUIDSEL"))
                Catch exErr As Exception
                    BaseApp.Current.GlobalLogger.Append(exErr)
                End Try
            End If
        Catch exErr As Exception
            ' Any other failure in this handler sets e.Cancel and is logged.
            e.Cancel = True
            BaseApp.Current.GlobalLogger.Append(exErr)
        End Try
    End Sub
End Class
