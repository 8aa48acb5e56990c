' Shows and edits the properties of one project record, using a typed dataset filled through a SQL
' client data factory. On load it fills the owning-company grid and a user grid. Each user's
' authorizations are loaded through a UserMan into dicUtenti, and users that fail to load are
' logged in dicUtentiErrori. Ticking or unticking a user sets that user's per-project
' authorization values in memory and raises boIsAutModi. Before the project is saved, SaveAut
' writes those authorizations, and the update adds UtenteAutorizzazione as a child table so they
' are stored with the project. The minimum authorization is picked from the user's role, whether
' the item is new, and the parent company GUID, then cached in cAutMin.
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI.ComboBoxes
Imports Jallavik.DataObjects.Library
Imports Jallavik.Framework.UI.List
Imports System.ComponentModel
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.Items
Imports Jallavik.Framework.Core.Collections
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Core.Users
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework.UI.List.Events
Imports System.Windows.Forms
Imports Jallavik.Framework.Core.Log
Imports System.Drawing
Imports Jallavik.DataObjects.Library.Events

<Framework.App.CALVIVANWindowAttribute("Progetto.pro", False)>
Public Class frmProProgetto : Inherits frmPro

    ''' <summary>
    ''' Holds the 16x16 status icons for comStato. It is built in the constructor, and only when the
    ''' locale dataset has tables.
    ''' </summary>
    Private il16 As ImageList = Nothing
    ''' <summary>
    ''' These three fallback painters are created only when the native cue banner cannot be set on
    ''' their date control, so each may stay Nothing.
    ''' </summary>
    Private cusdtInizio As ucCustomPaintTextBox
    Private cusdtFine As ucCustomPaintTextBox
    Private cusdtScadenza As ucCustomPaintTextBox

    ''' <summary>
    ''' Created on first call to proLoadUtentiAutorizzazioni and kept for the life of the form.
    ''' SaveAut relies on it already existing.
    ''' </summary>
    Private cUserMan As UserMan = Nothing
    ''' <summary>
    ''' The four library authorizations, select and update at global and company scope, that make a
    ''' user eligible for project rights. Null entries are skipped wherever the list is walked.
    ''' </summary>
    Private lisAutUtenti As List(Of clAutorizzazioneUtente)
    ''' <summary>
    ''' Maps a user GUID to the loaded user. A Nothing value means the key exists but loading that
    ''' user failed. The dictionary is created only when the Utente table has rows.
    ''' </summary>
    Private dicUtenti As Dictionary(Of Guid, clUtente)
    ''' <summary>
    ''' Maps a user GUID to an error list: item 0 is the event code, and the remaining items are
    ''' that event's message arguments.
    ''' </summary>
    Private dicUtentiErrori As Dictionary(Of Guid, List(Of Object))
    ''' <summary>
    ''' The project count to publish after a new item is saved. It stays 0 unless eAfterNewItem ran.
    ''' </summary>
    Private iNewTot As Integer = 0
    ''' <summary>
    ''' Raised whenever a user check changes authorization values. It decides whether SaveAut runs
    ''' and whether UtenteAutorizzazione joins the update.
    ''' </summary>
    Private boIsAutModi As Boolean = False
    ''' <summary>
    ''' Cache for AutorizzazioneMinimaRichiesta, computed on first read only.
    ''' </summary>
    Private cAutMin As clAutorizzazioneUtente = Nothing
    ''' <summary>
    ''' Backing store for the parent company. It is set through ExtraParameters("GUIDP") and left as
    ''' Guid.Empty when none was passed.
    ''' </summary>
    Private gGUIDP_Azienda As Guid = Guid.Empty

    ''' <summary>
    ''' Assigns a fresh typed dataset as ConsumerDataSource before base initialisation, so every
    ''' later Fill call and grid binding on this form works on this one instance.
    ''' </summary>
    Protected Overrides Function proInit() As Boolean

        ConsumerDataSource = New cemfuDataSet
        Return MyBase.proInit

    End Function

    Protected Overrides ReadOnly Property FactoryConfiguration() As String
        Get
            ' Configuration key the base class uses to build the data factory.
            Return "cemfu.sqlclient"
        End Get
    End Property

    Protected Overrides ReadOnly Property FactoryDataPath() As String
        Get
            ' The data path is the application's install folder.
            Return My.Application.Info.DirectoryPath
        End Get
    End Property

    ''' <summary>
    ''' Reads the code straight from the text box, so the title and error events show what is typed
    ''' now, even before it is saved.
    ''' </summary>
    Public Overrides Property CI() As String
        Get
            Return txtCI.Text
        End Get
        Protected Set(ByVal value As String)
            MyBase.CI = value
        End Set
    End Property

    Protected Overrides Sub proUpdateTitle()

        ' A new item gets only the localised caption. An existing one also gets its code appended,
        ' for example "Proprietà del progetto P01".
        Dim sT As String = BaseApp.GetString("Proprietà del progetto")
        If Not isNew Then
            sT &= " " & CI
        End If

        Me.Text = sT

    End Sub

    Protected Overrides ReadOnly Property DataMemberTable() As String
        Get
            Return "Progetto"
        End Get
    End Property

    Protected Overrides Function proERRUnsaved() As Boolean

        ' Raises event 11250 with the current code. The Boolean result comes straight from the
        ' event manager.
        Return BaseApp.Current.EventMan.Generate(11250, CI)

    End Function

    Protected Overrides Function proERRValidation(ByVal sDettagli As String) As Boolean

        Return BaseApp.Current.EventMan.Generate(11260, sDettagli)

    End Function

    Protected Overrides Function proERRUpdateItem(ByVal ex As System.Exception) As Boolean

        ' Picks the event by failure kind: no exception gives 11245, a DBConcurrencyException
        ' gives 11247, and anything else gives 11246. SaveAut's exception handler uses the result
        ' to decide whether to cancel.
        If (ex Is Nothing) Then
            Return BaseApp.Current.EventMan.Generate(11245, CI)
        ElseIf (TypeOf (ex) Is DBConcurrencyException) Then
            Return BaseApp.Current.EventMan.Generate(11247, ex, CI)
        Else
            Return BaseApp.Current.EventMan.Generate(11246, ex, CI)
        End If

    End Function

    Default Public Overrides Property ExtraParameters(ByVal sKey As String) As Object
        Get
            Return MyBase.ExtraParameters(sKey)
        End Get
        Set(ByVal value As Object)
            ' Every value is stored in the base first. The "GUIDP" key also sets the parent
            ' company and accepts either a Guid or its string form. Other types are ignored, and a
            ' malformed string makes the Guid constructor throw FormatException.
            MyBase.ExtraParameters(sKey) = value
            ' GUIDP
            If (sKey = "GUIDP") And (value IsNot Nothing) Then
                If TypeOf (value) Is Guid Then
                    GUIDP_Azienda = DirectCast(value, Guid)
                ElseIf TypeOf (value) Is String Then
                    GUIDP_Azienda = New Guid(CType(value, String))
                End If

            End If
        End Set
    End Property

    Public Overrides ReadOnly Property AutorizzazioneMinimaRichiesta() As Framework.Users.clAutorizzazioneUtente
        Get
            ' Computed only once, so a parent company set after the first read does not change the
            ' cached result.
            If (cAutMin Is Nothing) Then

                ' Configurator: a new project with no company needs the global right, and any
                ' project with a company needs the company-scoped right with that company marked
                ' Consenti. An existing project with no company needs SelectProgetto.
                If (clUtente.CurrentUser.Ruolo = enRuoliUtente.Configuratore) Then

                    If (isNew) And (GUIDP_Azienda = Guid.Empty) Then
                        cAutMin = clUtente.LibreriaAutorizzazioni(enAutorizzazioneUtente.SelectProgettoGlobale)
                    ElseIf (GUIDP_Azienda <> Guid.Empty) Then
                        cAutMin = clUtente.LibreriaAutorizzazioni(enAutorizzazioneUtente.SelectProgettoAzienda)
                        If cAutMin IsNot Nothing Then cAutMin.ValorePerGUID(GUIDP_Azienda) = enValoreAutorizzazione.Consenti
                    ElseIf Not (isNew) Then
                        cAutMin = clUtente.LibreriaAutorizzazioni(enAutorizzazioneUtente.SelectProgetto)
                    End If

                Else

                    ' Other roles use no company scope: a new project needs the global right, and
                    ' an existing one needs SelectProgetto.
                    If (isNew) Then
                        cAutMin = clUtente.LibreriaAutorizzazioni(enAutorizzazioneUtente.SelectProgettoGlobale)
                    Else
                        cAutMin = clUtente.LibreriaAutorizzazioni(enAutorizzazioneUtente.SelectProgetto)
                    End If

                End If

                ' If the library lookup returned nothing, the base class's minimum is used
                ' instead.
                If (cAutMin Is Nothing) Then
                    cAutMin = MyBase.AutorizzazioneMinimaRichiesta
                End If
            End If
            Return cAutMin
        End Get
    End Property

    Public Overrides Property AutorizzazioneUtente() As Framework.Users.clAutorizzazioneUtente
        Get
            ' Returns Nothing when the base authorization explicitly denies either the parent
            ' company or this project. Callers such as AbilitaControlli treat Nothing as "no
            ' access".
            If (MyBase.AutorizzazioneUtente.ValorePerGUID(GUIDP_Azienda) = enValoreAutorizzazione.Nega) _
            Or (MyBase.AutorizzazioneUtente.ValorePerGUID(GUID) = enValoreAutorizzazione.Nega) Then
                Return Nothing
            Else
                Return MyBase.AutorizzazioneUtente
            End If
        End Get
        Set(ByVal value As clAutorizzazioneUtente)

            ' Configurator with a company-scoped right that has no value yet for this project:
            ' relations are reloaded, and for an existing project an allowed company also grants
            ' this project. This happens before the value is stored in the base.
            If (clUtente.CurrentUser.Ruolo = enRuoliUtente.Configuratore) Then
                If ((value.ID = enAutorizzazioneUtente.SelectProgettoAzienda) Or (value.ID = enAutorizzazioneUtente.UpdateProgettoAzienda)) _
                AndAlso (value.ValorePerGUID(GUID) = enValoreAutorizzazione.NonApplicato) Then
                    proLoadRelazioni()
                    If (CInt(value.ValorePerGUID(GUIDP_Azienda)) = enValoreAutorizzazione.Consenti) AndAlso (Not isNew) Then
                        value.ValorePerGUID(GUID) = enValoreAutorizzazione.Consenti
                    End If
                End If
            End If

            MyBase.AutorizzazioneUtente = value

        End Set
    End Property

    Public Overrides Sub AbilitaControlli()

        ' With evaluates the getter once. The first branch tests it for Nothing, so the later
        ' branches never touch members of a Nothing value.
        With AutorizzazioneUtente
            If (AutorizzazioneUtente Is Nothing) Then
                EnableControls = False
            ElseIf (.ID = enAutorizzazioneUtente.SelectProgettoAzienda) Or (.ID = enAutorizzazioneUtente.UpdateProgettoAzienda) Then
                If (CInt(.ValorePerGUID(GUIDP_Azienda)) = enValoreAutorizzazione.Consenti) _
                Or (CInt(.ValorePerGUID(GUID)) = enValoreAutorizzazione.Consenti) Then
                    EnableControls = True
                    grdAzienda.Enabled = False
                Else
                    EnableControls = False
                End If
            Else
                MyBase.AbilitaControlli()
            End If
        End With

        ' utenti
        grdUtente.Enabled = EnableControls
        ' The line flag can only be set while the project is being created.
        cheflLinea.Enabled = (isNew) And (EnableControls)

    End Sub

    ''' <summary>
    ''' New projects need at least one company. A missing global "CountAzienda" counts as 0, which
    ''' raises event 11241 and returns False.
    ''' </summary>
    Public Overrides Function ControllaCondizioni() As Boolean

        Dim iCountAzienda As Integer = 0
        If Not (BaseApp.Current.GlobalObject("CountAzienda") Is Nothing) Then
            iCountAzienda = CInt(BaseApp.Current.GlobalObject("CountAzienda"))
        End If

        If (iCountAzienda <= 0) Then
            BaseApp.Current.EventMan.Generate(11241)
            Return False
        Else
            Return True
        End If

    End Function

    Protected Property GUIDP_Azienda() As Guid
        Get
            Return gGUIDP_Azienda
        End Get
        Set(ByVal value As Guid)
            gGUIDP_Azienda = value
        End Set
    End Property

    ''' <summary>
    ''' Owner selection is single choice, so the grid shows radio buttons and no check column. Data
    ''' is fetched only if the "PRJ.PRO.AZI" layout loads, and any exception is only logged.
    ''' </summary>
    Protected Function proLoadAziende() As Boolean
        Try
            With grdAzienda
                ' colonne
                .ColumnCheckVisible = False             ' aziende non hanno aut. sub in progetto
                .ColumnRadioVisible = True
                .ColumnIconVisible = True
                ' load layout
                If (.LoadLayout("PRJ.PRO.AZI", True)) Then
                    ' GetAziende fills both the Azienda and Statistiche tables of the shared
                    ' dataset, and the grid binds to Azienda.
                    Dim cDOF As Interfaces.IDataObject(Of DataSet) = factory.Create("Azienda")
                    Dim cCmd As New DataObjectCommand("GetAziende", Nothing, "Azienda", "Statistiche")
                    cDOF.Fill(ConsumerDataSource, cCmd)
                    .SetDataSource(ConsumerDataSource, "Azienda")

                End If
            End With
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the layout loads, UserMan initialises and the Utente table syncs. The
    ''' grid is bound to Utente whenever the layout loads, even if user loading failed.
    ''' </summary>
    Protected Function proLoadUtentiAutorizzazioni() As Boolean

        Dim boLoad As Boolean = False

        ' settaggio coordinate adattive della lista
        With grdUtente
            ' colonne
            .ColumnCheckVisible = True      ' utenti hanno aut. sub in progetto
            .ColumnRadioVisible = False
            ' load layout
            If (.LoadLayout("AZI.PRO.UTE")) Then
                ' carica dati, necessita di:
                ' 1 - user man per gestione caricamento tracciatura in AutorizzazioneMinimaRichiesta
                ' 2 - delegato del user man per implementare il restringimento in AutorizzazioneMinimaRichiesta alle aziende caricate in GUIDP_Azienda
                ' 3 - lista delle aut. utente specifiche da verificare nel delegato del user man
                ' 4 - sync delle tabelle: Utente, UtenteAutorizzazione e Statistiche (tutto in userman)
                Dim cDS As cemfuDataSet = ConsumerDataSource
                ' 1
                If (cUserMan Is Nothing) Then
                    cUserMan = New UserMan
                    cUserMan.ChildTables.AddRange(New String() {"Utente", "UtenteAutorizzazione", "Statistiche"})
                    cUserMan.CommandMethod = "Fill"
                End If
                ' 2
                If (lisAutUtenti Is Nothing) Then
                    lisAutUtenti = New List(Of clAutorizzazioneUtente)(4)
                    lisAutUtenti.AddRange(New clAutorizzazioneUtente() {clUtente.LibreriaAutorizzazioni(enAutorizzazioneUtente.SelectProgettoGlobaleUtente), _
                                                                        clUtente.LibreriaAutorizzazioni(enAutorizzazioneUtente.SelectProgettoAziendaUtente), _
                                                                        clUtente.LibreriaAutorizzazioni(enAutorizzazioneUtente.UpdateProgettoGlobaleUtente), _
                                                                        clUtente.LibreriaAutorizzazioni(enAutorizzazioneUtente.UpdateProgettoAziendaUtente)})
                End If
                ' 3
                Dim dele As New UserManUserLoadedEventHandler(Of Framework.CancelEventArgs(Of clUtente))(Sub(sender As UserMan, e As Framework.CancelEventArgs(Of clUtente))
                                                                                                  ' Cancel is set first and cleared only when the
                                                                                                  ' loaded user holds at least one of the four
                                                                                                  ' project-eligibility rights with Valore Consenti. A
                                                                                                  ' null user stays cancelled.
                                                                                                  e.Cancel = True
                                                                                                  ' e.Value e' un clUtente che potrà essere nullo se non caricato
                                                                                                  If Not (e.Value Is Nothing) Then
                                                                                                      For Each clAut As clAutorizzazioneUtente In lisAutUtenti
                                                                                                          If Not (clAut Is Nothing) Then
                                                                                                              Dim clAutL As clAutorizzazioneUtente = e.Value.GetAuthorization(clAut.ID)
                                                                                                              If Not (clAutL Is Nothing) Then
                                                                                                                  If (clAutL.Valore = enValoreAutorizzazione.Consenti) Then
                                                                                                                      e.Cancel = False
                                                                                                                      Return
                                                                                                                  End If
                                                                                                              End If
                                                                                                          End If
                                                                                                      Next
                                                                                                  End If
                                                                                              End Sub)

                ' Reassigned on every call, replacing any earlier handler.
                cUserMan.UserAuthorizationsLoadedDelegate = dele

                ' 4
                If (cUserMan.Init(cDS, factory, "GetUtenti")) Then
                    ' The typed rows are read only after Utente is in sync, so each row has its
                    ' matching user object.
                    If (cUserMan.Sync("Utente") = True) Then
                        ' carica array per return false in caso di unlocking da parte di un utente con aut. successive a quelle di progetto
                        Dim iRow As Integer = cDS.Utente.Rows.Count
                        If iRow > 0 Then
                            ' Both dictionaries are sized to the row count. With zero rows neither
                            ' is created here.
                            dicUtenti = New Dictionary(Of Guid, clUtente)(iRow)
                            dicUtentiErrori = New Dictionary(Of Guid, List(Of Object))(iRow)
                        End If
                        For Each dr As cemfuDataSet.UtenteRow In cDS.Utente.Rows
                            Dim clRow As clUtente = Nothing
                            ' On success the user object is stored. On failure, code 9604 and the
                            ' user's CI are queued, and the key is stored with Nothing so later
                            ' lookups can tell "failed" from "unknown".
                            If (cUserMan.LoadSelectedUserFromDataRow(dr, clRow)) Then
                                dicUtenti.Add(dr.GUID, clRow)
                            Else
                                ' Creazione lista errori
                                Dim lis As New List(Of Object)(2)
                                lis.AddRange(New Object() {9604, dr.CI})
                                dicUtentiErrori.Add(dr.GUID, lis)
                                dicUtenti.Add(dr.GUID, Nothing)
                            End If
                        Next
                        boLoad = True
                    End If
                End If

                .SetDataSource(ConsumerDataSource, "Utente")

                ' Shows only rows whose Privilegio equals the Modifica value.
                .BindingSourceFilter = " Privilegio = " & enPrivilegioUtente.Modifica
            End If
            Return boLoad
        End With

    End Function

    ''' <summary>
    ''' Returns whether the grid may keep the new check state. An empty GUID or an exception gives
    ''' False, with the exception logged.
    ''' </summary>
    Private Function priToggleUtente(ByVal gGUIDUtente As Guid, ByVal boCheck As Boolean) As Boolean

        Dim boRet As Boolean = False
        Try
            ' controllo validita'
            If (gGUIDUtente <> Guid.Empty) Then
                ' recupera utente
                Dim clUte As clUtente = Nothing
                dicUtenti.TryGetValue(gGUIDUtente, clUte)

                If (boCheck) Then
                    ' enable

                    If Not (clUte Is Nothing) Then

                        ' Granting: for each eligibility right the user holds with Consenti, this
                        ' project's GUID is set to Consenti. The result is True only if at least
                        ' one right was granted.
                        For Each clAut As clAutorizzazioneUtente In lisAutUtenti

                            If Not (clAut Is Nothing) Then

                                Dim clAutL As clAutorizzazioneUtente = clUte.GetAuthorization(clAut.ID)

                                If Not (clAutL Is Nothing) Then
                                    If (clAutL.Valore = enValoreAutorizzazione.Consenti) Then
                                        clAutL.ValorePerGUID(GUID) = enValoreAutorizzazione.Consenti
                                        boRet = True
                                        boIsAutModi = True

                                        ' The user is recorded as the last parsed field and value,
                                        ' so the change notification that follows refers to this
                                        ' user.
                                        sLastParseField = GetType(clUtente).Name
                                        objLastParseValue = clUte
                                        OnChangedFieldValue()
                                    End If
                                End If

                            End If

                        Next

                    Else

                        ' A user that failed to load cannot be granted. Its queued error is raised
                        ' and shown, and False is returned, which makes the grid revert the tick.
                        If (dicUtentiErrori.ContainsKey(gGUIDUtente)) Then

                            ' Carica errore
                            Dim iError As Integer = 0
                            Dim sError() As String = Nothing
                            ' Item 0 becomes the event code and the rest fill sError, one slot at
                            ' a time. For example, {9604, CI} gives iError = 9604 and sError
                            ' holding only the CI text.
                            For i As Integer = 0 To dicUtentiErrori(gGUIDUtente).Count - 1 Step 1
                                If (i = 0) Then
                                    iError = CInt(dicUtentiErrori(gGUIDUtente)(0))
                                Else
                                    ReDim Preserve sError(i - 1)
                                    sError(i - 1) = dicUtentiErrori(gGUIDUtente)(i).ToString
                                End If
                            Next

                            If (iError <> 0) Then
                                If (BaseApp.Current.EventMan.Generate(iError, sError)) Then
                                    BaseApp.Current.EventMan.Display()
                                End If
                            End If

                        End If

                        boRet = False

                    End If

                Else
                    ' disable

                    If Not (clUte Is Nothing) Then

                        Dim clUteL As clUtente = dicUtenti(gGUIDUtente)
                        ' Revoking mirrors granting but sets Nega. True is returned even when the
                        ' user held none of the rights, or is Nothing, so unticking always sticks.
                        For Each clAut As clAutorizzazioneUtente In lisAutUtenti

                            If Not (clAut Is Nothing) Then

                                Dim clAutL As clAutorizzazioneUtente = clUte.GetAuthorization(clAut.ID)

                                If Not (clAutL Is Nothing) Then
                                    If (clAutL.Valore = enValoreAutorizzazione.Consenti) Then
                                        clAutL.ValorePerGUID(GUID) = enValoreAutorizzazione.Nega
                                        boIsAutModi = True

                                        sLastParseField = GetType(clUtente).Name
                                        objLastParseValue = clUte
                                        OnChangedFieldValue()

                                    End If
                                End If

                            End If

                        Next

                    End If

                    boRet = True
                End If


            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boRet

    End Function

    ''' <summary>
    ''' True only when every loaded, synced user's authorizations were written. With no such users,
    ''' 0 = 0 gives True.
    ''' </summary>
    Private Function SaveAut() As Boolean

        Dim boRet As Boolean = False
        Try

            Dim iCount As Integer = 0
            Dim iCountIn As Integer = 0

            ' inizializzazione default handler
            Dim handler404 As New UserManExceptionThrownEventHandler(Of Framework.CancelEventArgs(Of Exception))(Sub(sender As UserMan, e As Framework.CancelEventArgs(Of Exception))
                                                                                                           ' UserMan exceptions go through proERRUpdateItem,
                                                                                                           ' and the operation is cancelled when that call
                                                                                                           ' returns False.
                                                                                                           e.Cancel = Not (proERRUpdateItem(e.Value))
                                                                                                           Return
                                                                                                       End Sub)
            cUserMan.ExceptionThrownDelegate = handler404

            For Each De As KeyValuePair(Of Guid, clUtente) In dicUtenti
                If Not (De.Value Is Nothing) Then
                    If (De.Value.IsSync) Then
                        Dim clUteR As clUtente = De.Value
                        Dim drX As cemfuDataSet.UtenteAutorizzazioneRow = Nothing
                        iCount += 1
                        ' Each synced user counts as one attempt, and only successful writes to an
                        ' UtenteAutorizzazione row count toward iCountIn.
                        If (cUserMan.SaveSelectedUserAuthorizationsToDataRow(clUteR, drX)) Then
                            iCountIn += 1
                        End If
                    End If
                End If
            Next

            ' For example, three synced users with two saved gives 2 = 3, so False.
            boRet = (iCountIn = iCount)

        Catch ex As Exception
            ' An unexpected exception is reported as an update error and logged, and then the save
            ' is refused.
            proERRUpdateItem(ex)
            BaseApp.Current.GlobalLogger.Append(ex)
            boRet = False
        End Try
        Return boRet

    End Function

    Private Sub frmProProgetto_eAfterNewItem(ByVal sender As Object, ByVal e As Jallavik.DataObjects.Library.Events.FactoryConsumerCancelEventArgs) Handles MyBase.eAfterNewItem

        ' Stamps the parent company, when known, onto the new row, so the required GUIDP_Azienda
        ' field passes validation.
        If (GUIDP_Azienda <> Guid.Empty) Then
            e.RowNew("GUIDP_Azienda") = GUIDP_Azienda
        End If
        ' count progetto
        If (BaseApp.Current.GlobalObject("CountProgetto") IsNot Nothing) Then
            ' Prepares the next project count: the current global value plus one, or 1 if none is
            ' stored. It is published only after a successful update.
            iNewTot = CInt(BaseApp.Current.GlobalObject("CountProgetto")) + 1
        Else
            iNewTot = 1
        End If

    End Sub

    Private Sub frmProProgetto_eAfterUpdate(ByVal sender As Object, ByVal e As Jallavik.DataObjects.Library.Events.FactoryConsumerCancelEventArgs) Handles MyBase.eAfterUpdate

        ' nuova autorizzazione per il supervisor
        If (clUtente.CurrentUser.Ruolo = enRuoliUtente.Configuratore) Then
            If AutorizzazioneUtente IsNot Nothing Then
                AutorizzazioneUtente.ValorePerGUID(GUID) = enValoreAutorizzazione.Consenti
            End If
        End If

        ' Only a form that created a new item has iNewTot above 0, so edits to existing projects
        ' leave the global count alone.
        If (iNewTot > 0) Then
            BaseApp.Current.GlobalObject("CountProgetto") = iNewTot
        End If
    End Sub

    Private Sub frmProProgetto_eBeforeUpdate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.eBeforeUpdate

        ' Pending authorization changes must be written first. If SaveAut fails, the queued events
        ' are shown and the project save is cancelled.
        If (boIsAutModi) Then
            If Not (SaveAut()) Then
                BaseApp.Current.EventMan.Display()
                e.Cancel = True
                Return
            Else
                boIsAutModi = True
            End If
        End If

    End Sub

    Private Sub frmProProgetto_eUpdate(ByVal sender As Object, ByVal e As Jallavik.DataObjects.Library.Events.FactoryConsumerOperationEventArgs) Handles MyBase.eUpdate

        ' The authorization rows written by SaveAut are saved along with the project only when
        ' changes are pending.
        If (boIsAutModi) Then
            e.Command.ChildTables.Add("UtenteAutorizzazione")   ' da tenere d'occhio la corretta sequenzialita' delle tables rispetto all'ordine in cui sono state definite -> Cause:inserimento nuova azienda
        End If

    End Sub

    Private Sub frmProProgetto_eValidateFieldValue(ByVal sender As Object, ByVal e As FieldValueCancelEventArgs) Handles MyBase.eValidateFieldValue

        With BaseApp.Current.EventMan

            ' Field names are upper-cased, so the match ignores case. CI, Stato and the parent
            ' company are required, and a null or whitespace-only value gives a NullValue error.
            Select Case (e.Field.ToUpperInvariant)

                Case ("CI"), ("STATO"), ("GUIDP_AZIENDA")
                    e.ErrorMessage = .ValidateField((e.Value Is Nothing) OrElse (String.IsNullOrEmpty(e.Value.ToString.Trim)), _
                                                    DataMemberTable, e.Field, enFieldErrorType.NullValue)

            End Select

        End With

    End Sub

    Private Sub frmProProgetto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Companies are loaded before users, and both fill the same ConsumerDataSource.
        proLoadAziende()
        proLoadUtentiAutorizzazioni()

    End Sub

    ''' <summary>
    ''' The tick is derived from in-memory authorizations: checked if any eligibility right held
    ''' with Consenti also has this project set to Consenti, otherwise unchecked. Unknown or failed
    ''' users are left as the grid has them.
    ''' </summary>
    Private Sub grdUtente_CheckStateGetting(ByVal sender As Object, ByVal e As DataListViewCheckStateCancelEventArgs) Handles grdUtente.CheckStateGetting

        Try
            ' get ID della riga
            If (e.RowObject IsNot Nothing) Then
                If TypeOf (e.RowObject) Is DataRowView Then
                    ' crea item
                    Dim gUte As Guid = CType(e.RowObject, DataRowView).Item("GUID")
                    Dim clUte As clUtente = Nothing
                    If (dicUtenti.TryGetValue(gUte, clUte)) Then
                        If (clUte IsNot Nothing) Then
                            e.CheckValue = CheckState.Unchecked
                            For Each clAut As clAutorizzazioneUtente In lisAutUtenti
                                If Not (clAut Is Nothing) Then
                                    Dim clAutL As clAutorizzazioneUtente = clUte.GetAuthorization(clAut.ID)
                                    If Not (clAutL Is Nothing) Then
                                        If (clAutL.Valore = enValoreAutorizzazione.Consenti) Then
                                            ' Both levels must allow. A user with a general
                                            ' Consenti but no value for this project shows
                                            ' unchecked.
                                            If (CInt(clAutL.ValorePerGUID(GUID)) = enValoreAutorizzazione.Consenti) Then
                                                e.CheckValue = CheckState.Checked
                                                Exit For
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

    End Sub

    Private Sub grdUtente_CheckStatePutting(ByVal sender As Object, ByVal e As DataListViewCheckStateCancelEventArgs) Handles grdUtente.CheckStatePutting

        ' Only two states are handled, so an indeterminate request becomes unchecked.
        If (e.CheckValue = CheckState.Indeterminate) Then
            e.CheckValue = CheckState.Unchecked
        End If
        If (e.RowObject IsNot Nothing) Then
            If TypeOf (e.RowObject) Is DataRowView Then

                ' unlock PROGETTO

                Dim dvUte As DataRowView = CType(e.RowObject, DataRowView)

                Select Case e.CheckValue

                    Case CheckState.Checked
                        Dim gUte As Guid = dvUte.Item("GUID")
                        ' If the toggle is refused, the box reverts. For example, ticking a user
                        ' who holds none of the four rights returns False, so the tick is undone.
                        If Not (priToggleUtente(gUte, True)) Then
                            e.CheckValue = CheckState.Unchecked
                        End If

                    Case CheckState.Unchecked
                        ' lock PROGETTO
                        Dim gUte As Guid = dvUte.Item("GUID")
                        ' Unticking only reverts when priToggleUtente fails, for instance on an
                        ' empty GUID or an exception.
                        If Not (priToggleUtente(gUte, False)) Then
                            e.CheckValue = CheckState.Checked
                        End If

                End Select

            End If
        End If

    End Sub

    Private Sub T1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles T1.SelectedIndexChanged

        ' Builds the tab help from the caption plus one line per tab. Any index beyond 3 shows
        ' only the caption.
        Dim sDescrizione As String = Jallavik.Framework.App.BaseApp.GetString("Proprietà del progetto") & " " & Environment.NewLine
        Select Case T1.SelectedIndex

            Case 0
                sDescrizione += Jallavik.Framework.App.BaseApp.GetString("Scheda ""Generale"": date di lavoro e descrizione del progetto.")

            Case 1
                sDescrizione += Jallavik.Framework.App.BaseApp.GetString("Scheda ""Azienda di appartenenza"": permette di specificare a quale azienda appartiene il progetto.")

            Case 2
                sDescrizione += Jallavik.Framework.App.BaseApp.GetString("Scheda ""Utenti assegnati"": tecnici abilitati a lavorare sulle macchine del progetto.")

            Case 3
                sDescrizione += Jallavik.Framework.App.BaseApp.GetString("Scheda ""Statistiche"": varie statistiche di utilizzo.")

        End Select
        labJunk.Text = sDescrizione

    End Sub

    Private Sub comStato_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comStato.SelectedIndexChanged

        Dim sValue As String = String.Empty
        If (comStato.SelectedValue IsNot Nothing) Then
            sValue = comStato.SelectedValue.ToString
            ' Looks up the 32x32 icon named "Pr" plus the status code. A missing icon leaves the
            ' previous picture in place.
            Dim imgBack As System.Drawing.Image = absIconManager.Current.Library(enIconSize.Size32x32).Images.Item("Pr" & sValue)
            If (imgBack IsNot Nothing) Then
                Me.picIco.BackgroundImage = imgBack
            End If
        End If

    End Sub

    Public Sub New()

        MyBase.New()

        InitializeComponent()

        ' Index 0 is frontmost. WinForms docks controls from the highest index down, so this order
        ' decides which panel claims edge space first.
        Me.Controls.SetChildIndex(Me.panMain, 0)
        Me.Controls.SetChildIndex(Me.panConsole, 1)
        Me.Controls.SetChildIndex(Me.panTitolo, 2)


        ' Runtime-only setup, skipped in the designer.
        If Not (BaseApp.DesignMode) Then

            BaseApp.FixDefaultFont(Me.Controls)

            Dim BannerFormat As String = "({0})"
            Dim sBanner As String = String.Format(BannerFormat, BaseApp.GetString("Data di inizio"))
            ' Tries the native cue banner first. When that fails, a painted overlay shows the same
            ' "(label)" text.
            If Not (cCueBannerEditControlWindowsVista.SetCueBanner(comdtInizio, sBanner)) Then
                cusdtInizio = New ucCustomPaintTextBox(comdtInizio)
                cusdtInizio.ShadowText = sBanner
            End If
            sBanner = String.Format(BannerFormat, BaseApp.GetString("Data di fine"))
            If Not (cCueBannerEditControlWindowsVista.SetCueBanner(comdtFine, sBanner)) Then
                cusdtFine = New ucCustomPaintTextBox(comdtFine)
                cusdtFine.ShadowText = sBanner
            End If
            sBanner = String.Format(BannerFormat, BaseApp.GetString("Data di scadenza"))
            If Not (cCueBannerEditControlWindowsVista.SetCueBanner(comdtScadenza, sBanner)) Then
                cusdtScadenza = New ucCustomPaintTextBox(comdtScadenza)
                cusdtScadenza.ShadowText = sBanner
            End If


            ' Icon lists and locale bindings are set only when the locale dataset has tables, so
            ' bsLocaleStato is never bound to an empty source.
            If (BaseApp.Current.LocaleDataSet.Tables.Count > 0) Then

                ' stato
                il16 = absIconManager.Current.CreateImageList(DataMemberTable, enIconState.IconOnly, enIconSize.Size16x16)
                comStato.ImageList = il16

                ' aziende
                grdAzienda.SmallImageList = absIconManager.Current.Library(enIconSize.Size16x16)

                ' Locale
                bsLocaleStato.DataSource = BaseApp.Current.LocaleDataSet
                bsLocaleStato.DataMember = "StatoProgetto"
                ' Display, icon and value members are set before DataSource, so the combo binds
                ' with them already in place.
                comStato.DisplayMember = "DS"
                comStato.DisplayIconMember = "IconIndex"
                comStato.ValueMember = "CI"
                CType(comStato, ComboBox).DataSource = bsLocaleStato

                ' azienda
                bsLocaleStatoAzienda.DataSource = BaseApp.Current.LocaleDataSet
                bsLocaleStatoAzienda.DataMember = "StatoAzienda"

                ' stats
                P4.Controls.Add(grdStats)
                grdStats.Dock = DockStyle.Fill

            End If
        End If

    End Sub

End Class
