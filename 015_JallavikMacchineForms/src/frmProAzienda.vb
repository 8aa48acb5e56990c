' Edits one company record from the Azienda table of a cemfuDataSet, using the overridden
' properties to tell the base form which dataset, factory configuration and primary table to use;
' the text of txtRagioneSociale serves as the row key and title. On external init it fills a logo
' grid from fraBLOB and a user grid, builds a UserMan, a list of six authorizations and two
' dictionaries keyed by user GUID. Checking or unchecking a user writes that user's authorization
' value for this form's GUID and sets boIsAutModi. Before the update those authorizations are
' saved through UserMan, and the update command then includes fraBLOB and, when flagged,
' UtenteAutorizzazione. priLoadUtentiAutorizzazioni must run before the toggle and check-state
' handlers, because they read the dictionaries and the list it creates.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.Users

Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.DataObjects.Library

Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSet

Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.Users

Imports System.ComponentModel

<Framework.App.CALVIVANWindow("Azienda.pro", False)> _
Public Class frmProAzienda
    Inherits WinManager.Forms.frmPro

    'Variabili private della classe
    Private ilStato16 As ImageList 'Icone per lo stato
    ''' <summary>
    ''' Created once in priLoadUtentiAutorizzazioni and reused by priSaveAut, which reads it without
    ''' creating it, so the load must have run first.
    ''' </summary>
    Private cUserMan As UserMan 'Gestore degli utenti collegati alla macchina
    ''' <summary>
    ''' Holds the six authorizations looked up by ID. Any entry may be Nothing if the library lacks
    ''' that ID, which is why every loop over it checks for Nothing. A user counts as assignable
    ''' when any of these is Consenti for them.
    ''' </summary>
    Private lisAutUtenti As List(Of clAutorizzazioneUtente) 'Lista delle autorizzazioni
    ''' <summary>
    ''' Keyed by the GUID of the Utente row. Users that failed to load are still added, with a
    ''' Nothing value, and their error is kept in dicUtentiErrori under the same GUID.
    ''' </summary>
    Private dicUtenti As Dictionary(Of Guid, clUtente) 'Dizionario degli utenti
    ''' <summary>
    ''' Each list has an event code at position 0 followed by its message arguments. priToggleUtente
    ''' reads it when a user that failed to load is checked.
    ''' </summary>
    Private dicUtentiErrori As Dictionary(Of Guid, List(Of Object)) 'Dizionario degli errori sugli utenti
    ''' <summary>
    ''' Zero until a new item is created. eAfterNewItem then sets it to the global "CountAzienda"
    ''' value plus one, and eAfterUpdate writes it back to that global.
    ''' </summary>
    Private iNewTot As Integer 'Numero di aziende già presenti nel db
    ''' <summary>
    ''' Set by priToggleUtente. It decides whether priSaveAut runs in eBeforeUpdate and whether
    ''' UtenteAutorizzazione is added to the update command.
    ''' </summary>
    Private boIsAutModi As Boolean 'Booleana che indica se sono state effettuate modifiche allle autorizzazioni
    ''' <summary>
    ''' Filled on the first read of AutorizzazioneMinimaRichiesta. The choice between the new-item
    ''' and existing-item authorization is fixed at that moment and is not recomputed.
    ''' </summary>
    Private cAutMin As clAutorizzazioneUtente 'Autorizzazione minima richiesta
    ''' <summary>
    ''' Created on first use through the Blob property; never assign it directly elsewhere.
    ''' </summary>
    Private cBlob As clBLOBMan 'Gestore dei file binari

#Region " Metodi e proprietà della classe "

    ''' <summary>
    ''' Override: inizializza la classe impostando il dataset di default su cemfuDataSet
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function proInit() As Boolean

        ' Assigned before the base initialization so the base works on a cemfuDataSet. The rest of
        ' the form casts ConsumerDataSource to cemfuDataSet, and those casts depend on this type.
        ConsumerDataSource = New cemfuDataSet

        Return MyBase.proInit

    End Function

    ''' <summary>
    ''' Override: identificativo della configurazione sul Factory (dataobjects.xml)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False), Localizable(False), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Protected Overrides ReadOnly Property FactoryConfiguration() As String
        Get
            ' Name of the factory configuration entry that the base uses to create the data
            ' objects for this form.
            Return "cemfu.sqlclient"
        End Get
    End Property

    ''' <summary>
    ''' Override: percorso dei dati sulla macchina locale
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False), Localizable(False), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Protected Overrides ReadOnly Property FactoryDataPath() As String
        Get
            ' The local data path is the folder the application runs from.
            Return My.Application.Info.DirectoryPath
        End Get
    End Property

    ''' <summary>
    ''' Override: tabella primaria del dataset (datamember)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False), Localizable(False), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Protected Overrides ReadOnly Property DataMemberTable() As String
        Get
            ' Primary table of the form. The same name is also passed to ValidateField and used as
            ' the key for the status image list built in the constructor.
            Return "Azienda"
        End Get
    End Property

    ''' <summary>
    ''' Override: chiave che identifica la riga corrente in modifica
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Mappato sulla ragionesociale</remarks>
    <Browsable(False), Localizable(False), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property CI() As String
        Get
            ' The getter reads the text box directly, so CI reflects unsaved edits to the company
            ' name. The setter only forwards to the base, and its value is never read back here.
            Return txtRagioneSociale.Text
        End Get
        Protected Set(ByVal value As String)
            MyBase.CI = value
        End Set
    End Property

    ''' <summary>
    ''' Override: aggiorna il titolo
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub proUpdateTitle()

        ' For a new item the title is the localized caption followed by a space. Otherwise the
        ' current CI, the company name, is appended after that space.
        Dim strResult As String = BaseApp.GetString("Proprietà dell'azienda") & " "
        Dim strDSAzCurr As String = If(isNew, String.Empty, CI)

        Me.Text = strResult & strDSAzCurr

    End Sub

    ''' <summary>
    ''' Override: genera un messaggio(interazione) di interruzione per la uscita non salvata
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Protected Overrides Function proERRUnsaved() As Boolean

        ' Raises event 11050 with the company name and returns its Boolean result to the base form
        ' unchanged.
        Return BaseApp.Current.EventMan.Generate(11050, CI)

    End Function

    ''' <summary>
    ''' Override: genera un messaggio(errore)
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Protected Overrides Function proERRValidation(ByVal sDettagli As String) As Boolean

        Return BaseApp.Current.EventMan.Generate(11060, sDettagli)

    End Function

    ''' <summary>
    ''' Override: genera un messaggio(errore) per errore sul db e se ex è nothing un errore generico
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Protected Overrides Function proERRUpdateItem(ByVal ex As System.Exception) As Boolean

        ' Picks one of three events: 11045 when no exception is given, 11047 for a
        ' DBConcurrencyException, and 11046 for any other exception. The last two also pass the
        ' exception. priSaveAut routes UserMan exceptions through here as well.
        If ex Is Nothing Then
            Return BaseApp.Current.EventMan.Generate(11045, CI)
        ElseIf TypeOf ex Is DBConcurrencyException Then
            Return BaseApp.Current.EventMan.Generate(11047, ex, CI)
        Else
            Return BaseApp.Current.EventMan.Generate(11046, ex, CI)
        End If

    End Function

    ''' <summary>
    ''' Override: autorizzazione minima richiesta per l'accesso a questa funzionalità
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False), Localizable(False), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides ReadOnly Property AutorizzazioneMinimaRichiesta() As clAutorizzazioneUtente
        Get
            ' Lazy cache. New items require authorization 11055 and existing ones require 11005.
            ' If the library has no entry for that ID, the base requirement is used instead.
            If cAutMin Is Nothing Then

                If Me.isNew Then
                    cAutMin = clUtente.LibreriaAutorizzazioni(11055)
                Else
                    cAutMin = clUtente.LibreriaAutorizzazioni(11005)
                End If

                If cAutMin Is Nothing Then
                    cAutMin = MyBase.AutorizzazioneMinimaRichiesta
                End If

            End If

            Return cAutMin
        End Get
    End Property

    ''' <summary>
    ''' Override: richiede l'autorizzazione a un altro utente
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Function GeneraMostraErrore() As enAutorizzazioneElevata

        ' Only IDs 11005 and 11055 are forwarded to another user for elevation. For an existing
        ' item the company name is passed as an extra argument. Any other ID, including a fallback
        ' from the base, keeps the base behaviour.
        Select Case AutorizzazioneMinimaRichiesta.ID
            Case 11005
                Return clUtente.CurrentUser.GetAuthorizationFromAnotherUser(AutorizzazioneMinimaRichiesta.ID, AutorizzazioneMinimaRichiesta, clUtente.CurrentUser.ToString, CI)
            Case 11055
                Return clUtente.CurrentUser.GetAuthorizationFromAnotherUser(AutorizzazioneMinimaRichiesta.ID, AutorizzazioneMinimaRichiesta, _
                                                                            clUtente.CurrentUser.ToString)
            Case Else
                Return MyBase.GeneraMostraErrore
        End Select

    End Function

    ''' <summary>
    ''' Override: abilita i controlli presenti in classe
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub AbilitaControlli()

        ' The base enables its own controls first. Then the user grid and the three logo buttons
        ' follow EnableControls. grdLogo_SelectionChanged later narrows buDelLogo to the case
        ' where a logo is selected.
        MyBase.AbilitaControlli()

        Me.grdUtente.Enabled = EnableControls
        Me.buAddLogo.Enabled = Me.EnableControls
        Me.buNullLogo.Enabled = Me.EnableControls
        Me.buDelLogo.Enabled = Me.EnableControls

    End Sub

    ''' <summary>
    ''' Proprietà: modulo per il ridimensionamento delle immagini
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False), Localizable(False), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Protected ReadOnly Property Blob() As clBLOBMan
        Get

            ' Created on first access and reused, so file statistics and LastCRC32 all come from
            ' the same instance.
            If cBlob Is Nothing Then

                cBlob = New clBLOBMan

            End If

            Return cBlob

        End Get
    End Property

    ''' <summary>
    ''' Carica la lista dei loghi in database
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function priLoadLoghi() As Boolean
        Dim boResult As Boolean = False
        Try

            ' The logo grid uses single selection through a radio column. Its row height of 64
            ' equals the thumbnail height used in priEditOggetto.
            Me.grdLogo.ColumnCheckVisible = False
            Me.grdLogo.ColumnRadioVisible = True
            Me.grdLogo.RowHeight = 64

            'Impostazioni della griglia
            If Me.grdLogo.LoadLayout("AZI.PRO.LOG") Then

                'Caricamento dell'anteprima del logo
                With factory.Create(Of DataSet)("fraBLOB")
                    ' Data is loaded only when the saved layout "AZI.PRO.LOG" loads. The
                    ' "FillByLogo" command, filtered on the Logo image standard, fills the fraBLOB
                    ' table of ConsumerDataSource. The Using block disposes the command
                    ' afterwards.
                    Using objCom As DataObjectCommand = New DataObjectCommand("FillByLogo", _
                                                                              New Jallavik.Framework.Core.clImageStandard() {Jallavik.Framework.Core.clImageStandard.Logo}, _
                                                                              New String() {"fraBLOB"})
                        .Execute(Me.ConsumerDataSource, objCom)
                    End Using
                End With

                ' The grid is bound to fraBLOB only after the fill, so it shows the rows just
                ' loaded.
                Me.grdLogo.SetDataSource(Me.ConsumerDataSource, "fraBLOB")

                boResult = True

            End If

        Catch ex As Exception
            ' Any failure is logged and reported as False. The caller ignores the result, so the
            ' form opens without logos.
            boResult = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return boResult

    End Function

    ''' <summary>
    ''' Caricamento degli utenti assegnati all'azienda
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function priLoadUtentiAutorizzazioni() As Boolean
        Dim boResult As Boolean = False

        ' The check column is what the user clicks to assign or remove a user. Its state is
        ' handled by the CheckStateGetting and CheckStatePutting handlers.
        Me.grdUtente.ColumnCheckVisible = True
        Me.grdUtente.ColumnRadioVisible = False

        ' As with logos, nothing is loaded or bound unless the "AZI.PRO.UTE" layout loads.
        If Me.grdUtente.LoadLayout("AZI.PRO.UTE") Then
            Dim dsCemfu As cemfuDataSet = CType(Me.ConsumerDataSource, cemfuDataSet)

            'Inizializza l'utente manager
            If cUserMan Is Nothing Then
                ' Created only once. It loads the Utente, UtenteAutorizzazione and Statistiche
                ' child tables with the "Fill" command method.
                cUserMan = New UserMan
                cUserMan.ChildTables.AddRange(New String() {"Utente", "UtenteAutorizzazione", "Statistiche"})
                cUserMan.CommandMethod = "Fill"
            End If

            'Inizializza la lista delle autorizzazioni
            If lisAutUtenti Is Nothing Then
                ' The capacity of 6 matches the six authorization IDs added just below.
                lisAutUtenti = New List(Of clAutorizzazioneUtente)(6)

                lisAutUtenti.AddRange(New clAutorizzazioneUtente() {
                                      clUtente.LibreriaAutorizzazioni(11254), _
                                      clUtente.LibreriaAutorizzazioni(11274), _
                                      clUtente.LibreriaAutorizzazioni(11154), _
                                      clUtente.LibreriaAutorizzazioni(11174), _
                                      clUtente.LibreriaAutorizzazioni(12354), _
                                      clUtente.LibreriaAutorizzazioni(12374)})

            End If

            'Imposta il delegate per il caricamento delle autorizzazioni degli utenti
            Dim cUserLoadedDelegate As UserManUserLoadedEventHandler(Of CancelEventArgs(Of clUtente)) = _
                Sub(sender As UserMan, e As CancelEventArgs(Of clUtente))
                    ' The handler starts with e.Cancel set to True. It clears the flag at the
                    ' first listed authorization the loaded user holds as Consenti, so users
                    ' holding none of them are reported to UserMan as cancelled.
                    e.Cancel = True

                    If Not e.Value Is Nothing Then
                        For Each c_Aut As clAutorizzazioneUtente In lisAutUtenti
                            If Not c_Aut Is Nothing Then
                                Dim cAutUte As clAutorizzazioneUtente = e.Value.GetAuthorization(c_Aut.ID)

                                If Not cAutUte Is Nothing AndAlso cAutUte.Valore = enValoreAutorizzazione.Consenti Then
                                    e.Cancel = False
                                    Return
                                End If
                            End If
                        Next
                    End If
                End Sub

            ' The delegate is assigned before Init and Sync run.
            cUserMan.UserAuthorizationsLoadedDelegate = cUserLoadedDelegate

            'Inizializza lo UserMan cUserMan
            If cUserMan.Init(dsCemfu, factory, "GetUtenti") Then

                ' The dictionaries are filled and the result set to True only when Init succeeds
                ' and Sync of "Utente" returns True. The grid is bound in every case.
                If cUserMan.Sync("Utente") = True Then

                    'Imposta il predimensionamento del dizionario in base al numero degli elementi nella tabella Utente
                    Dim iRowsTot As Integer = dsCemfu.Utente.Rows.Count

                    If iRowsTot > 0 Then
                        ' Both dictionaries are presized to the number of Utente rows. They are
                        ' created only when there is at least one row.
                        dicUtenti = New Dictionary(Of Guid, clUtente)(iRowsTot)
                        dicUtentiErrori = New Dictionary(Of Guid, List(Of Object))(iRowsTot)
                    End If

                    'Carica gli utenti nel dizionario
                    For Each row As UtenteRow In dsCemfu.Utente.Rows
                        Dim cUser As clUtente = Nothing

                        ' On success the loaded user is stored under the row GUID. On failure an
                        ' error entry is recorded and the GUID is still added with a Nothing
                        ' value.
                        If cUserMan.LoadSelectedUserFromDataRow(row, cUser) Then
                            dicUtenti.Add(row.GUID, cUser)
                        Else
                            Dim listErr As New List(Of Object)(2)
                            ' For a row whose CI is "U01" the list is {9604, "U01"}.
                            ' priToggleUtente turns this into event 9604 with the argument array
                            ' {"U01"}.
                            listErr.AddRange(New Object() {9604, row.CI})

                            dicUtentiErrori.Add(row.GUID, listErr)
                            dicUtenti.Add(row.GUID, Nothing)
                        End If
                    Next

                    boResult = True

                End If

            End If

            ' The filter string is built by concatenation, giving " Privilegio = 2". The grid
            ' shows only rows whose Privilegio is 2.
            Me.grdUtente.SetDataSource(Me.ConsumerDataSource, "Utente")
            Me.grdUtente.BindingSourceFilter = " Privilegio = " & 2

        End If

        Return boResult

    End Function

    ''' <summary>
    ''' Toggle delle autorizzazioni associate a gGUIDUtente
    ''' </summary>
    ''' <param name="gGUIDUtente">GUID dell'utente</param>
    ''' <param name="boCheck">Booleana che indica se aggiungere o togliere le autorizzazioni</param>
    ''' <returns>True se l'operazione è andata a buon fine</returns>
    ''' <remarks></remarks>
    Private Function priToggleUtente(ByVal gGUIDUtente As Guid, ByVal boCheck As Boolean) As Boolean
        Dim boResult As Boolean = False

        Try

            ' An empty GUID skips all work and returns False.
            If gGUIDUtente <> Guid.Empty Then
                Dim cUser As clUtente = Nothing

                'Preleva l'utente
                dicUtenti.TryGetValue(gGUIDUtente, cUser)

                ' When checking, each listed authorization the user holds as Consenti gets its
                ' value for this form's GUID set to Consenti. The result is True only if at least
                ' one was set.
                If boCheck Then

                    If Not cUser Is Nothing Then

                        For Each c_Aut As clAutorizzazioneUtente In lisAutUtenti
                            If Not c_Aut Is Nothing Then

                                Dim cAutUte As clAutorizzazioneUtente = cUser.GetAuthorization(c_Aut.ID)

                                If Not cAutUte Is Nothing Then
                                    If cAutUte.Valore = enValoreAutorizzazione.Consenti Then

                                        'Imposta il valore dell'autorizzazione speciale
                                        cAutUte.ValorePerGUID(Me.GUID) = enValoreAutorizzazione.Consenti

                                        boResult = True

                                        Me.boIsAutModi = True

                                        ' The base change notification is raised once per matching
                                        ' authorization, with field name "clUtente" and the user
                                        ' object as the last parsed value.
                                        Me.sLastParseField = "clUtente"
                                        Me.objLastParseValue = cUser

                                        'Modifica il campo ad hoc
                                        Me.OnChangedFieldValue()

                                    End If
                                End If

                            End If
                        Next

                    Else

                        ' For a user that failed to load, the stored error is shown. The result
                        ' stays False, so CheckStatePutting reverts the box to unchecked.
                        If dicUtentiErrori.ContainsKey(gGUIDUtente) Then

                            Dim iErr As Integer = 0
                            Dim arg() As String = Nothing

                            For i As Integer = 0 To dicUtentiErrori(gGUIDUtente).Count - 1
                                ' Index 0 is the event code and later items become the argument
                                ' array. For {9604, "U01"}: at i=0 iErr becomes 9604; at i=1 arg
                                ' is resized to one slot and arg(0) = "U01".
                                If i = 0 Then
                                    iErr = CInt(dicUtentiErrori(gGUIDUtente)(0))
                                Else
                                    ReDim Preserve arg(i - 1)
                                    arg(i - 1) = dicUtentiErrori(gGUIDUtente)(i).ToString
                                End If
                            Next

                            ' A code of 0 means no usable error was stored, so nothing is
                            ' displayed. Otherwise the message appears only when Generate returns
                            ' True.
                            If iErr <> 0 Then

                                If BaseApp.Current.EventMan.Generate(iErr, arg) Then
                                    BaseApp.Current.EventMan.Display()
                                End If

                            End If

                        End If

                        boResult = False

                    End If

                Else

                    ' When unchecking, each listed Consenti authorization gets Nega for this
                    ' form's GUID.
                    If Not cUser Is Nothing Then

                        Dim cRowUte As clUtente = dicUtenti(gGUIDUtente)

                        For Each c_Aut As clAutorizzazioneUtente In lisAutUtenti
                            If Not c_Aut Is Nothing Then

                                Dim cAutUte As clAutorizzazioneUtente = cUser.GetAuthorization(c_Aut.ID)

                                If Not cAutUte Is Nothing Then
                                    If cAutUte.Valore = enValoreAutorizzazione.Consenti Then

                                        'Imposta il valore dell'autorizzazione speciale
                                        cAutUte.ValorePerGUID(Me.GUID) = enValoreAutorizzazione.Nega

                                        Me.boIsAutModi = True

                                        Me.sLastParseField = "clUtente"
                                        Me.objLastParseValue = cUser

                                        'Modifica il campo ad hoc
                                        Me.OnChangedFieldValue()

                                    End If
                                End If

                            End If
                        Next

                    End If

                    ' Unchecking returns True even when the user is Nothing or nothing changed. An
                    ' uncheck is therefore accepted unless an exception occurs.
                    boResult = True

                End If

            End If

        Catch ex As Exception
            ' On an exception the result stays False, so the check change in the grid is reverted.
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return boResult

    End Function

    ''' <summary>
    ''' Salva le autorizzazioni degli utenti assegnati
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function priSaveAut() As Boolean
        Dim boResult As Boolean = False

        Try
            'Precarica le statistiche sull'utente
            Dim iSaveTot As Integer = 0
            Dim iSaveOK As Integer = 0

            'Setta il delegate
            Dim cExceptionThrownDelegate As UserManExceptionThrownEventHandler(Of CancelEventArgs(Of Exception)) = _
                Sub(sender As UserMan, e As CancelEventArgs(Of Exception))
                    ' Exceptions raised inside UserMan go through proERRUpdateItem. e.Cancel is
                    ' set to the negation of its result.
                    e.Cancel = Not proERRUpdateItem(e.Value)
                End Sub

            cUserMan.ExceptionThrownDelegate = cExceptionThrownDelegate

            For Each kvp As KeyValuePair(Of Guid, clUtente) In dicUtenti
                ' Only users that loaded (not Nothing) and report IsSync are counted and saved.
                If Not kvp.Value Is Nothing AndAlso kvp.Value.IsSync Then

                    Dim cUser As clUtente = kvp.Value

                    'Salva le autorizzazioni degli utenti
                    Dim cRowUteAut As UtenteAutorizzazioneRow = Nothing

                    iSaveTot += 1

                    If cUserMan.SaveSelectedUserAuthorizationsToDataRow(cUser, cRowUteAut) Then
                        iSaveOK += 1
                    End If

                End If
            Next

            boResult = (iSaveOK = iSaveTot)
        Catch ex As Exception
            ' Exceptions outside UserMan are also reported through proERRUpdateItem, then logged,
            ' and the method returns False.
            proERRUpdateItem(ex)
            BaseApp.Current.GlobalLogger.Append(ex)

            boResult = False
        End Try

        Return boResult

    End Function

    ''' <summary>
    ''' Edita il logo presente in database
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub priEditOggetto()

        Dim enLogoTipo As Jallavik.Framework.Core.clImageStandard = Jallavik.Framework.Core.clImageStandard.Logo

        ' Clearing the file name keeps the dialog from preselecting the previously chosen file.
        Me.diaOpen.FileName = String.Empty

        If Me.diaOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Dim strFileName = Me.diaOpen.FileName

            If Not String.IsNullOrEmpty(strFileName) Then

                Dim imgNew As Image = Nothing

                Try
                    ' A file that cannot be read as an image is logged and leaves imgNew as
                    ' Nothing. In that case no row is added.
                    imgNew = Image.FromFile(strFileName)
                Catch ex As Exception
                    imgNew = Nothing
                    BaseApp.Current.GlobalLogger.Append(ex)
                End Try

                If Not imgNew Is Nothing Then
                    With CType(Me.ConsumerDataSource, cemfuDataSet)

                        ' The logo is kept as is when it compares equal to the Logo standard.
                        ' Otherwise it is resized to the standard's width and height on a white
                        ' background. The thumbnail is always 128x64 on white.
                        Dim imgLogo As Image = If(imgNew = enLogoTipo, imgNew, Blob.ResizeFixedSize(imgNew, enLogoTipo.Width, enLogoTipo.Height, System.Drawing.Color.White))
                        Dim imgThumbnail As Image = Blob.ResizeFixedSize(imgNew, 128, 64, System.Drawing.Color.White)
                        Dim row As fraBLOBRow = .fraBLOB.NewfraBLOBRow

                        ' The first Azienda row, if any, is used for the description and receives
                        ' the link to the new logo.
                        Dim rowAza As AziendaRow = If(.Azienda.Rows.Count > 0, .Azienda.Item(0), Nothing)

                        ' A fresh GUID identifies the row. SYS is False, so priDelLogo will later
                        ' allow this logo to be deleted.
                        row.GUID = Guid.NewGuid
                        row.SYS = False
                        row.Tipo = enLogoTipo.Type
                        ' Note holds the file statistics as XML, or an empty string if they could
                        ' not be read.
                        row.Note = priGetFileInfoXML(strFileName)
                        row.Oggetto = Blob.ConvertToByte(imgLogo, Imaging.ImageFormat.Jpeg)
                        ' LastCRC32 is read right after the logo conversion and before the
                        ' thumbnail conversion, so it comes from the logo bytes.
                        row.CI = Blob.LastCRC32

                        If Not rowAza Is Nothing Then
                            ' The description uses the company name stored in the row if one
                            ' exists. Otherwise it falls back to CI from the text box.
                            row.DS = BaseApp.GetStringFormat("Logo azienda di '{0}'", rowAza.RagioneSociale)
                        Else
                            row.DS = BaseApp.GetStringFormat("Logo azienda di '{0}'", CI)
                        End If

                        row.Anteprima = Blob.ConvertToByte(imgThumbnail, Imaging.ImageFormat.Jpeg)

                        ' Both byte arrays are already built, so the images can be released.
                        ' imgLogo is disposed separately only when it is a resized copy; otherwise
                        ' it is the same object as imgNew, which is disposed next.
                        imgThumbnail.Dispose()
                        If Not imgLogo Is imgNew Then
                            imgLogo.Dispose()
                        End If
                        imgNew.Dispose()

                        ' The row is added only after all its fields are set. The company row then
                        ' points to it through GUIDF_fraBlob.
                        .fraBLOB.AddfraBLOBRow(row)

                        If Not rowAza Is Nothing Then
                            rowAza.GUIDF_fraBlob = row.GUID
                        End If

                        ' Selects the new row in the logo grid and scrolls to it.
                        Me.grdLogo.Find(row.GUID, False)

                        Me.grdLogo.EnsureVisible(Me.grdLogo.SelectedIndex)

                    End With
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Restituisce le informazioni sul file passato in input
    ''' </summary>
    ''' <param name="sNomeFile">Nome del file: verrà aperto in sola lettura</param>
    ''' <returns>Stringa in formato XML</returns>
    ''' <remarks></remarks>
    Private Function priGetFileInfoXML(ByVal sNomeFile As String) As String
        Dim strResult As String = String.Empty

        Try

            ' The file is only inspected for statistics. Any error yields an empty string, which
            ' becomes the row's Note.
            Blob.FileStats.SetFileInfo(sNomeFile)
            strResult = Blob.FileStats.WriteString

        Catch ex As Exception
            strResult = String.Empty
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return strResult

    End Function

    ''' <summary>
    ''' Elimina il logo selezionato
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub priDelLogo()

        Try
            With CType(Me.ConsumerDataSource, cemfuDataSet)

                ' Uses the GUID selected in the grid. If no fraBLOB row matches it, nothing
                ' happens.
                Dim guidCurr As Guid = Me.grdLogo.SelectedGUID
                Dim rowBlob As fraBLOBRow = .fraBLOB.FindByGUID(guidCurr)

                If Not rowBlob Is Nothing Then

                    ' "<senzanome>" is the fallback description when the row's DS is null.
                    Dim strDS As String = BaseApp.GetString("<senzanome>")
                    Dim enMsgB As Log.enMsgBoxResult = Log.enMsgBoxResult.No

                    If Not rowBlob.IsDSNull Then
                        strDS = rowBlob.DS
                    End If

                    ' SYS rows raise event 11074, and all other rows raise the confirmation event
                    ' 11073. In both branches the row is deleted only when Display returns Yes.
                    If Not rowBlob.IsSYSNull AndAlso rowBlob.SYS Then
                        '"Attenzione!"
                        '"Le informazioni per il blob '{0}' non possono essere cancellate."
                        BaseApp.Current.EventMan.Generate(11074, strDS)

                        enMsgB = BaseApp.Current.EventMan.Display
                    Else
                        '"Attenzione!"
                        '"Si desidera cancellare '{0}'."
                        BaseApp.Current.EventMan.Generate(11073, strDS)

                        enMsgB = BaseApp.Current.EventMan.Display
                    End If

                    If enMsgB = Log.enMsgBoxResult.Yes Then
                        ' DataRow.Delete marks the row for deletion in the dataset. eUpdate later
                        ' adds fraBLOB to the update command, and the selection is then cleared.
                        rowBlob.Delete()

                        Me.grdLogo.SelectedIndex = -1
                    End If

                End If
            End With
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

    End Sub

    'Handlers della classe 
    Private Sub frmProAzienda_eInitExternal(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.eInitExternal

        ' Logos load before users. Both results are ignored, so a failure in one does not stop the
        ' other.
        Me.priLoadLoghi()
        Me.priLoadUtentiAutorizzazioni()

    End Sub
    Private Sub frmProAzienda_eAfterNewItem(ByVal sender As Object, ByVal e As Jallavik.DataObjects.Library.Events.FactoryConsumerCancelEventArgs) Handles Me.eAfterNewItem
        ' A new row without a GUIDP_Societa gets the global "Societa" GUID.
        If e.RowNew.IsNull("GUIDP_Societa") Then
            e.RowNew("GUIDP_Societa") = BaseApp.Current.GlobalGUID("Societa")
        End If

        ' The counter starts at the global "CountAzienda" value plus one, or at 1 when that global
        ' is not set. For example, a stored 4 gives 5.
        If Not BaseApp.Current.GlobalObject("CountAzienda") Is Nothing Then
            iNewTot = CType(BaseApp.Current.GlobalObject("CountAzienda"), Integer) + 1
        Else
            iNewTot = 1
        End If
    End Sub
    Private Sub frmProAzienda_eBeforeUpdate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.eBeforeUpdate
        'Salva le modifiche sulle autorizzazioni dell'utente selezionato
        If Me.boIsAutModi Then
            ' Runs only when authorizations were changed. If saving fails, the pending event is
            ' displayed and the whole update is cancelled.
            If Not Me.priSaveAut Then

                BaseApp.Current.EventMan.Display()

                e.Cancel = True

            Else

                Me.boIsAutModi = True

            End If
        End If
    End Sub
    Private Sub frmProAzienda_eUpdate(ByVal sender As System.Object, ByVal e As Jallavik.DataObjects.Library.Events.FactoryConsumerOperationEventArgs) Handles Me.eUpdate
        ' fraBLOB is always added, so logo additions and deletions are saved with the company.
        ' UtenteAutorizzazione is added only after authorization changes.
        e.Command.ChildTables.Add("fraBLOB")

        If Me.boIsAutModi Then
            e.Command.ChildTables.Add("UtenteAutorizzazione")
        End If
    End Sub
    Private Sub frmProAzienda_eAfterUpdate(ByVal sender As Object, ByVal e As Jallavik.DataObjects.Library.Events.FactoryConsumerCancelEventArgs) Handles Me.eAfterUpdate
        ' Writes the global count only when eAfterNewItem ran in this form, that is, when iNewTot
        ' is above zero.
        If Me.iNewTot > 0 Then
            BaseApp.Current.GlobalObject("CountAzienda") = Me.iNewTot
        End If
    End Sub
    Private Sub frmProAzienda_eValidateFieldValue(ByVal sender As Object, ByVal e As Jallavik.Framework.UI.Data.FieldValueCancelEventArgs) Handles Me.eValidateFieldValue
        With BaseApp.Current.EventMan
            ' Field names are compared in upper case. RagioneSociale and Stato are required: a
            ' value that is Nothing, empty or only whitespace produces a NullValue error message.
            Select Case e.Field.ToUpperInvariant
                Case "RAGIONESOCIALE", _
                     "STATO"
                    e.ErrorMessage = .ValidateField(e.Value Is Nothing OrElse String.IsNullOrEmpty(e.Value.ToString.Trim), Me.DataMemberTable, e.Field, Log.enFieldErrorType.NullValue)
            End Select
        End With
    End Sub
    Private Sub grdUtente_CheckStateGetting(ByVal sender As Object, ByVal e As Jallavik.Framework.UI.List.Events.DataListViewCheckStateCancelEventArgs) Handles grdUtente.CheckStateGetting
        Try

            ' Applies only to users present in dicUtenti with a loaded object; other rows keep
            ' their current check value. A loaded user starts unchecked and becomes checked when
            ' any listed authorization is Consenti both in general and for this form's GUID.
            If Not e.RowObject Is Nothing AndAlso TypeOf e.RowObject Is DataRowView Then

                Dim rowView As DataRowView = DirectCast(e.RowObject, DataRowView)
                Dim guidUtente As Guid = rowView("GUID")
                Dim cUser As clUtente = Nothing

                If dicUtenti.TryGetValue(guidUtente, cUser) AndAlso Not cUser Is Nothing Then

                    e.CheckValue = CheckState.Unchecked

                    For Each c_Aut As clAutorizzazioneUtente In lisAutUtenti
                        If Not c_Aut Is Nothing Then
                            Dim cAutUte As clAutorizzazioneUtente = cUser.GetAuthorization(c_Aut.ID)

                            If Not cAutUte Is Nothing Then

                                If cAutUte.Valore = enValoreAutorizzazione.Consenti _
                                    AndAlso cAutUte.ValorePerGUID(Me.GUID) = enValoreAutorizzazione.Consenti Then

                                    e.CheckValue = CheckState.Checked
                                    Exit For

                                End If

                            End If

                        End If

                    Next

                End If

            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub
    Private Sub grdUtente_CheckStatePutting(ByVal sender As Object, ByVal e As Jallavik.Framework.UI.List.Events.DataListViewCheckStateCancelEventArgs) Handles grdUtente.CheckStatePutting
        ' An indeterminate state is treated as unchecked, so only the two real states reach
        ' priToggleUtente.
        If e.CheckValue = CheckState.Indeterminate Then
            e.CheckValue = CheckState.Unchecked
        End If

        If Not e.RowObject Is Nothing AndAlso TypeOf e.RowObject Is DataRowView Then

            Dim rowView As DataRowView = CType(e.RowObject, DataRowView)

            Select Case e.CheckValue
                Case CheckState.Unchecked

                    Dim guidUtente As Guid = rowView("GUID")

                    ' When priToggleUtente fails, the box is reverted to its previous state.
                    If Not Me.priToggleUtente(guidUtente, False) Then
                        e.CheckValue = CheckState.Checked
                    End If

                Case CheckState.Checked

                    Dim guidUtente As Guid = rowView("GUID")

                    If Not Me.priToggleUtente(guidUtente, True) _
                    Then
                        e.CheckValue = CheckState.Unchecked
                    End If
            End Select

        End If
    End Sub
    Private Sub T1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles T1.SelectedIndexChanged
        Dim strMessaggio As String = BaseApp.GetString("Proprietà dell'azienda costruttrice") & " " & Environment.NewLine

        ' Each tab index sets its own help text in labJunk. Selecting tab 1 also scrolls the logo
        ' grid back to the selected logo.
        Select Case T1.SelectedIndex
            Case 0
                strMessaggio &= BaseApp.GetString("Scheda ""Generale"": raccoglie i dati anagrafici del costruttore.")
            Case 1
                strMessaggio &= BaseApp.GetString("Scheda ""Logo azienda"": permette di cambiare o aggiungere un logo personalizzato.")

                If Me.grdLogo.SelectedIndex >= 0 Then
                    Me.grdLogo.EnsureVisible(Me.grdLogo.SelectedIndex)
                End If

            Case 2
                strMessaggio &= BaseApp.GetString("Scheda ""Utenti assegnati"": progettisti abilitati a lavorare su progetti e macchine dell'azienda.")
            Case 3
                strMessaggio &= BaseApp.GetString("Scheda ""Statistiche"": varie statistiche di utilizzo.")
        End Select

        Me.labJunk.Text = strMessaggio
    End Sub
    Private Sub comStato_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comStato.SelectedIndexChanged
        Dim strCI As String = String.Empty

        If Not Me.comStato.SelectedValue Is Nothing Then
            strCI = Me.comStato.SelectedValue.ToString

            ' The 32x32 icon key is "Az" followed by the selected CI; for example, CI "1" gives
            ' "Az1". The picture is changed only when an icon with that key exists.
            Dim imgIco As Image = absIconManager.Current.Library(enIconSize.Size32x32).Images.Item(String.Concat("Az", strCI.ToString))

            If Not imgIco Is Nothing Then
                picIco.BackgroundImage = imgIco
            End If
        End If
    End Sub
    Private Sub buAddLogo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buAddLogo.Click
        Me.priEditOggetto()
    End Sub
    Private Sub buNullLogo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buNullLogo.Click
        ' Clears the logo selection without deleting any row.
        Me.grdLogo.SelectedIndex = -1
    End Sub
    Private Sub grdLogo_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdLogo.SelectionChanged
        ' Enables buDelLogo only while editing is allowed and a logo is selected, so this does not
        ' override AbilitaControlli.
        If Me.EnableControls Then
            Me.buDelLogo.Enabled = Me.grdLogo.SelectedIndex >= 0
        End If
    End Sub
    Private Sub buDelLogo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buDelLogo.Click
        ' Deletion is attempted only when a logo is selected.
        If Me.grdLogo.SelectedIndex >= 0 Then
            Me.priDelLogo()
        End If
    End Sub
#End Region

    Public Sub New()

        ' All fields are reset before InitializeComponent, so the lazy properties and the load
        ' methods start from Nothing.
        Me.ilStato16 = Nothing
        Me.cUserMan = Nothing
        Me.cBlob = Nothing

        'Icone
        Me.ilStato16 = Nothing
        Me.cUserMan = Nothing

        'Liste
        Me.lisAutUtenti = Nothing
        Me.dicUtenti = Nothing
        Me.dicUtentiErrori = Nothing

        'Valori
        Me.iNewTot = 0
        Me.boIsAutModi = False
        Me.cAutMin = Nothing

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere qualsiasi inizializzazione dopo la chiamata a InitializeComponent().
        Me.Controls.SetChildIndex(Me.panMain, 0)
        ' Sets the z-order of the three panels. Index 0 puts panMain frontmost.
        Me.Controls.SetChildIndex(Me.panConsole, 1)
        Me.Controls.SetChildIndex(Me.panTitolo, 2)

        ' Data binding and icon setup are skipped in the designer.
        If Not BaseApp.DesignMode Then

            'Convertiamo il font di default
            BaseApp.FixDefaultFont(MyBase.Controls)

            'Controllo se c'è almeno una tabella
            If BaseApp.Current.LocaleDataSet.Tables.Count > 0 Then
                'Il filtro della dialog per le immagini
                Me.diaOpen.Filter = BaseApp.Current.GetDialogFilter("PIC")
                Me.diaOpen.FilterIndex = 0

                '---------------------------
                'INCAPSULAZIONE DELLE ICONE
                '---------------------------
                'Icone per lo stato
                Me.ilStato16 = absIconManager.Current.CreateImageList(Me.DataMemberTable, enIconState.IconOnly, enIconSize.Size16x16)
                ' The 16x16 status icons come from an image list keyed by the primary table name.
                Me.comStato.ImageList = Me.ilStato16

                '-----------------------------------------------------------
                'DEFINIZIONE DELLE TORRI DI CONTROLLO BINDING DEI CONTROLLI
                '-----------------------------------------------------------
                'COMBO DEGLI STATI
                Me.bsLocaleStato.DataSource = BaseApp.Current.LocaleDataSet
                ' The status combo is bound to StatoAzienda in the locale dataset. It shows DS
                ' with the IconIndex icon and uses CI as its value, which
                ' comStato_SelectedIndexChanged turns into an icon key.
                Me.bsLocaleStato.DataMember = "StatoAzienda"
                Me.comStato.DisplayMember = "DS"
                Me.comStato.DisplayIconMember = "IconIndex"
                Me.comStato.ValueMember = "CI"

                Me.comStato.DataSource = Me.bsLocaleStato

            End If

            'Tab statistiche
            Me.P4.Controls.Add(Me.grdStats)
            ' The statistics grid is placed in tab P4 and fills it.
            Me.grdStats.Dock = DockStyle.Fill
        End If

    End Sub
End Class
