' Edits the company's own record (the Societa table of a cemfuDataSet), together with its logo
' images, the user and norm grids and the LDAP login setting. proInit supplies the dataset. Load
' binds the user and norm grids through proInitEsterni, and eInitExternal fills and binds the logo
' grid. eSync adds Utente and Norma as child tables. eUpdate adds fraBLOB and, when the LDAP
' manager reports changes, copies the serialised profiles into UtenteConfigurazione. eAfterUpdate
' writes the chosen directive and the default user into BaseApp.Current.GlobalGUID. The LDAP
' handlers mark the record as changed through sLastParseField and OnChangedFieldValue.
Imports System.ComponentModel

Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Events

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Messages
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.Users.LDAP
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.FormManager.Enums

Imports Jallavik.Framework.UI.Data

Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI.SharpCtl
Imports Jallavik.Framework.UI.SharpCtl.Classes

Imports Jallavik.Macchine.Datasets

<Framework.App.CALVIVANWindow("Societa.pro", False)>
Partial Public Class frmProSocieta

    Inherits Core.WinManager.Forms.frmPro

    ''' <summary>
    ''' Set to True by each LDAP handler that changes the profiles; the save path in eUpdate tests
    ''' ConnectionMan.isModi, not this field.
    ''' </summary>
    Private boIsLDAPConfigModi As Boolean = False
    ''' <summary>
    ''' 16x16 icon list built once in the constructor for the state combo; it is kept in a field so
    ''' the combo's ImageList has a holder.
    ''' </summary>
    Private ilStato16 As System.Windows.Forms.ImageList = Nothing

    ''' <summary>
    ''' Refilled by the AutorizzazioneMinimaRichiesta getter on every read.
    ''' </summary>
    Private cAutMin As clAutorizzazioneUtente = Nothing
    ''' <summary>
    ''' Created lazily by the Blob property; every logo operation shares this one instance.
    ''' </summary>
    Private cBlob As clBLOBMan = Nothing

#Region " Dati "

    ''' <summary>
    ''' Later casts of ConsumerDataSource to cemfuDataSet (LDAP save, logo add and delete) depend on
    ''' this assignment. It runs before the base initialisation, so the base works against this
    ''' typed dataset.
    ''' </summary>
    Protected Overrides Function proInit() As Boolean

        ConsumerDataSource = New Macchine.Datasets.cemfuDataSet

        Return MyBase.proInit()

    End Function

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Protected Overrides ReadOnly Property FactoryConfiguration As String

        Get
            ' Fixed factory configuration key that the base class reads.
            Return "cemfu.sqlclient"
        End Get

    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Protected Overrides ReadOnly Property FactoryDataPath As String
        Get
            ' Factory data is looked up in the application's own folder.
            Return My.Application.Info.DirectoryPath
        End Get
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Protected Overrides ReadOnly Property DataMemberTable As String
        Get
            ' Main table of the form. The same name is passed to field validation and used to
            ' build the state icon list in the constructor.
            Return "Societa"
        End Get
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property CI As String
        Get
            ' Reads return the live company-name textbox text, while writes go to the base
            ' property.
            Return Me.txtRagioneSociale.Text
        End Get
        Protected Set(value As String)
            MyBase.CI = value
        End Set
    End Property

    Protected Overrides Sub proUpdateTitle()

        ' For example, an existing record whose name box holds "ACME" gets the title "Dettagli
        ' della propria società ACME"; a new record gets only the localised prefix.
        Dim sTxt As String = BaseApp.GetString("Dettagli della propria società")

        If Not Me.isNew Then
            sTxt &= " " & Me.CI
        End If

        Me.Text = sTxt

    End Sub

    Protected Overrides Function proERRUnsaved() As Boolean
        ' Each error hook raises a framework event with a fixed ID and returns the result of
        ' Generate.
        Return BaseApp.Current.EventMan.Generate(11650)
    End Function

    Protected Overrides Function proERRValidation(ByVal sDettagli As String) As Boolean
        Return BaseApp.Current.EventMan.Generate(11660, sDettagli)
    End Function

    Protected Overrides Function proERRUpdateItem(ex As System.Exception) As Boolean

        ' Picks the event by exception: none gives 11645, a DBConcurrencyException gives 11647
        ' with the exception, and any other exception gives 11646 with it.
        If ex Is Nothing Then
            Return BaseApp.Current.EventMan.Generate(11645)
        Else
            If TypeOf (ex) Is DBConcurrencyException Then
                Return BaseApp.Current.EventMan.Generate(11647, ex)
            Else
                Return BaseApp.Current.EventMan.Generate(11646, ex)
            End If
        End If

    End Function

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides ReadOnly Property AutorizzazioneMinimaRichiesta As Users.clAutorizzazioneUtente
        Get
            ' Reloaded from the authorisation library on every access, so a change in the library
            ' is seen on the next read.
            Me.cAutMin = clUtente.LibreriaAutorizzazioni(11605)

            Return Me.cAutMin
        End Get
    End Property

    Public Overrides Function GeneraMostraErrore() As Users.enAutorizzazioneElevata

        ' When the required authorisation is 11605, it asks for that permission through another
        ' user's credentials, passing the current user's name. Any other ID falls back to the base
        ' behaviour.
        Select Case Me.AutorizzazioneMinimaRichiesta.ID

            Case 11605

                Return clUtente.CurrentUser.GetAuthorizationFromAnotherUser( _
                    Me.AutorizzazioneMinimaRichiesta.ID, _
                    Me.AutorizzazioneMinimaRichiesta, _
                    clUtente.CurrentUser.ToString _
                )

            Case Else

                Return MyBase.GeneraMostraErrore

        End Select

    End Function

    Public Overrides Sub AbilitaControlli()

        ' The base sets the general state first. The branches below only switch extra controls on,
        ' so a control the base enabled is never turned off here.
        MyBase.AbilitaControlli()

        Me.buAddLogo.Enabled = Me.EnableControls
        Me.buNullLogo.Enabled = Me.EnableControls
        Me.buDelLogo.Enabled = Me.EnableControls

        ' Worked cases: 11655 enables all four controls. 11675 enables the norm grid, and the LDAP
        ' box then follows EnableControls. 11685 enables the user grid, the single-user box and
        ' the LDAP box. Any other ID makes only the LDAP box follow EnableControls.
        If Me.AutorizzazioneUtente.ID = 11655 Then

            Me.cheFlmonoutente.Enabled = True
            Me.grdUtente.Enabled = True
            Me.grdDirettiva.Enabled = True
            Me.cheLDAPServer.Enabled = True

        Else

            If Me.AutorizzazioneUtente.ID = 11675 Then
                Me.grdDirettiva.Enabled = True
            End If

            If Me.AutorizzazioneUtente.ID = 11685 Then

                Me.grdUtente.Enabled = True
                Me.cheFlmonoutente.Enabled = True
                Me.cheLDAPServer.Enabled = True

            Else

                Me.cheLDAPServer.Enabled = Me.EnableControls

            End If

        End If

    End Sub

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Protected ReadOnly Property Blob As clBLOBMan
        Get
            ' One helper per form, so LastCRC32 and FileStats keep the state left by the previous
            ' call. priEditOggetto relies on this.
            If Me.cBlob Is Nothing Then
                Me.cBlob = New clBLOBMan
            End If

            Return Me.cBlob
        End Get
    End Property

    Protected Function proInitEsterni() As Boolean

        ' Returns True whenever no exception occurs, even if a layout fails to load and its grid
        ' is left unbound.
        Dim fSta As Boolean = False

        Try
            With Me.grdUtente
                .ColumnCheckVisible = False
                .ColumnRadioVisible = True

                ' The filter and the data source are set only once the saved layout loads.
                If .LoadLayout("AZI.PRO.UTE") Then
                    ' Unless the system user holds full control on authorisation 11699, the user
                    ' grid shows only rows with Privilegio = 10.
                    If clUtente.SystemUser.Autorizzazioni(11699).Valore <> enTriPermessi.ControlloTotale Then
                        .BindingSourceFilter = " Privilegio = 10 "
                    End If
                    .SetDataSource(Me.ConsumerDataSource, "Utente")
                End If
            End With

            With Me.grdDirettiva
                .ColumnCheckVisible = False
                .ColumnRadioVisible = True

                If .LoadLayout("AZI.PRO.DIR") Then

                    ' An empty localisation or "it" (checked case-insensitively) selects the first
                    ' pair of Norma GUIDs; any other localisation selects the second. Either way
                    ' the grid shows at most those two rows.
                    If String.IsNullOrEmpty(BaseApp.Localisation) OrElse (BaseApp.Localisation.ToLowerInvariant = "it") Then
                        .BindingSourceFilter = String.Format(" GUID = '{0}' OR GUID = '{1}' ", "e4dec147-5484-4515-8c5a-f87bd4d7ea0d", "77bbe233-8712-4df3-a6c3-51dcc13f7584")
                    Else
                        .BindingSourceFilter = String.Format(" GUID = '{0}' OR GUID = '{1}' ", "68e00512-d3bb-457c-8f78-44461c2a1fd9", "667bfa31-48fb-4840-be94-d14c49b4b961")
                    End If

                    .SetDataSource(Me.ConsumerDataSource, "Norma")
                End If
            End With

            fSta = True

        Catch ex As Exception

            fSta = False
            ' Failures are only logged; no message is shown to the user.
            BaseApp.Current.GlobalLogger.Append(ex)

        End Try

        Return fSta

    End Function

    ''' <summary>
    ''' Serialises the LDAP profiles into the system user's configuration. It then mirrors the
    ''' exported configuration rows into this dataset's UtenteConfigurazione table, so eUpdate can
    ''' save them as a child table. On failure it leaves event 9619 pending for the caller to
    ''' display.
    ''' </summary>
    Protected Function proSaveLDAPProfile() As Boolean

        Dim fSta As Boolean = False

        Try

            clUtente.SystemUser.Configurazione("CEM41C.Utente.LDAP.Profili") = clUtenteLDAP.ConnectionMan.SaveProfiles(Guid.Empty)

            Dim aRows As DataRow() = clUtente.SystemUser.EsportaConfigurazione(" Dato = 'CEM41C.Utente.LDAP.Profili'")

            Dim cDS As cemfuDataSet = ConsumerDataSource
            Dim cRow As cemfuDataSet.UtenteConfigurazioneRow
            Dim boNew As Boolean = False

            ' Rows are matched by GUID: an existing row is overwritten in place, and an unknown
            ' GUID gets a new row.
            For Each dRow As DataRow In aRows

                boNew = False

                cRow = cDS.UtenteConfigurazione.FindByGUID(CType(dRow("GUID"), Guid))
                If cRow Is Nothing Then
                    cRow = cDS.UtenteConfigurazione.NewUtenteConfigurazioneRow
                    boNew = True
                End If

                With cRow
                    .GUID = CType(dRow("GUID"), Guid)

                    If dRow.IsNull("Dato") Then
                        .SetDatoNull()
                    Else
                        .Dato = dRow("Dato")
                    End If

                    ' The user link is always cleared, whatever the source row holds.
                    .SetGUIDP_UtenteNull()

                    If dRow.IsNull("ID") Then
                        .SetIDNull()
                    Else
                        .ID = dRow("ID")
                    End If

                    If dRow.IsNull("Valore") Then
                        .SetValoreNull()
                    Else
                        .Valore = dRow("Valore")
                    End If

                End With

                ' Only new rows are added and have their row state mirrored; existing rows keep
                ' the state that the assignments above gave them.
                If boNew Then
                    cDS.UtenteConfigurazione.AddUtenteConfigurazioneRow(cRow)

                    ' After the add, the new row is Added. A source row that is also Added
                    ' therefore needs nothing. A Modified source row becomes Modified, so it is
                    ' written as an update. A Deleted source row makes the added row Deleted,
                    ' which in ADO.NET detaches it entirely. An Unchanged source row matches no
                    ' case and stays Added.
                    If dRow.RowState <> cRow.RowState Then
                        Select Case dRow.RowState
                            Case DataRowState.Added
                                cRow.AcceptChanges()
                                cRow.SetAdded()
                            Case DataRowState.Deleted
                                cRow.Delete()
                            Case DataRowState.Modified
                                cRow.AcceptChanges()
                                cRow.SetModified()
                        End Select
                    End If

                    ' Clears the pending state of the source row once it has been mirrored, for
                    ' new rows only.
                    dRow.AcceptChanges()
                End If

            Next

            fSta = True
        Catch ex As Exception
            BaseApp.Current.EventMan.Generate(9619, ex)
            fSta = False
        End Try

        Return fSta

    End Function

    ''' <summary>
    ''' Fills the fraBLOB table with logo images through the factory command "FillByLogo" and binds
    ''' the logo grid to it. Returns True only when the layout loads and the fill does not throw.
    ''' </summary>
    Private Function priLoadLoghi() As Boolean
        Dim fSta As Boolean = False

        Try
            With Me.grdLogo
                .ColumnCheckVisible = False
                .ColumnRadioVisible = True
                ' Matches the 64-pixel-high previews that priEditOggetto creates.
                .RowHeight = 64

                If .LoadLayout("AZI.PRO.LOG") Then

                    Dim gFactory As Interfaces.IDataObject(Of DataSet) = Me.factory.Create(Of DataSet)("fraBLOB")

                    ' The command is disposed right after the fill.
                    Using gCmd As DataObjectCommand = New DataObjectCommand("FillByLogo", New clImageStandard() {clImageStandard.Logo}, New String() {"fraBLOB"})

                        gFactory.Execute(Me.ConsumerDataSource, gCmd)

                    End Using

                    .SetDataSource(Me.ConsumerDataSource, "fraBLOB")

                    fSta = True
                End If
            End With

        Catch ex As Exception

            fSta = False
            BaseApp.Current.GlobalLogger.Append(ex)

        End Try

        Return fSta

    End Function

#End Region

#Region " Altre Gestioni "

    ''' <summary>
    ''' Loads a user-chosen image as a new fraBLOB row holding a full-size JPEG, a 128x64 JPEG
    ''' preview, a checksum and the file details. It links the row to the first Societa row and
    ''' selects it in the grid. A file that cannot be read as an image is logged, and nothing else
    ''' happens.
    ''' </summary>
    Private Sub priEditOggetto()

        Dim eType As clImageStandard = clImageStandard.Logo
        ' Cleared so the dialog does not start from the previously chosen file.
        Me.diaOpen.FileName = String.Empty

        If Me.diaOpen.ShowDialog() = DialogResult.OK Then
            Dim sFileName As String = Me.diaOpen.FileName

            If Not String.IsNullOrEmpty(sFileName) Then

                Dim imgNew As Image = Nothing

                Try
                    imgNew = Image.FromFile(sFileName)
                Catch ex As Exception
                    BaseApp.Current.GlobalLogger.Append(ex)
                End Try

                If Not imgNew Is Nothing Then
                    Dim cDS As cemfuDataSet = Me.ConsumerDataSource

                    ' The original is used as it is when it compares equal to the logo standard.
                    ' Otherwise it is fitted to the standard's width and height on a white
                    ' background.
                    Dim imgOggetto As Image = If(imgNew = eType, imgNew, Me.Blob.ResizeFixedSize(imgNew, eType.Width, eType.Height, Color.White))
                    Dim imgAnteprima As Image = Me.Blob.ResizeFixedSize(imgNew, 128, 64, Color.White)
                    Dim cRow As cemfuDataSet.fraBLOBRow = cDS.fraBLOB.NewfraBLOBRow
                    ' Only the first Societa row is used; with an empty table the row is built
                    ' without a company link.
                    Dim cSociRow As cemfuDataSet.SocietaRow = If(cDS.Societa.Rows.Count > 0, cDS.Societa.Item(0), Nothing)

                    With cRow
                        .GUID = Guid.NewGuid
                        .SYS = False
                        .Tipo = eType.Type
                        .Note = Me.priGetFileInfoXML(sFileName)
                        .Oggetto = Me.Blob.ConvertToByte(imgOggetto, System.Drawing.Imaging.ImageFormat.Jpeg)
                        ' Read right after the full-size image is converted and before the preview
                        ' is, so it is the checksum reported for Oggetto. Moving the preview
                        ' conversion above this line would change it.
                        .CI = Me.Blob.LastCRC32
                        If cSociRow IsNot Nothing Then
                            ' The description takes the company name from the first Societa row,
                            ' or from the textbox through CI when no row exists.
                            .DS = BaseApp.GetStringFormat("Logo società '{0}'", cSociRow.RagioneSociale)
                        Else
                            .DS = BaseApp.GetStringFormat("Logo società '{0}'", Me.CI)
                        End If
                        .Anteprima = Me.Blob.ConvertToByte(imgAnteprima, System.Drawing.Imaging.ImageFormat.Jpeg)
                    End With

                    ' Each image is disposed exactly once: the guards skip any object that is the
                    ' same instance as one disposed on a later line.
                    If imgAnteprima IsNot imgNew AndAlso imgAnteprima IsNot imgOggetto Then imgAnteprima.Dispose()
                    If imgOggetto IsNot imgNew Then imgOggetto.Dispose()
                    imgNew.Dispose()

                    ' The row is added after the images are disposed; its byte fields already hold
                    ' their own data.
                    cDS.fraBLOB.AddfraBLOBRow(cRow)
                    If cSociRow IsNot Nothing Then
                        ' The new logo becomes the company's current logo.
                        cSociRow.GUIDF_fraBlob = cRow.GUID
                    End If

                    ' Selects the new row and scrolls it into view.
                    Me.grdLogo.Find(cRow.GUID, False)
                    Me.grdLogo.EnsureVisible(Me.grdLogo.SelectedIndex)
                End If
            End If
        End If

    End Sub

    Private Function priGetFileInfoXML(ByVal sNomeFile As String) As String

        ' Returns an empty string when the file details cannot be read; the error is logged.
        Dim sXML As String = String.Empty

        Try
            Me.Blob.FileStats.SetFileInfo(sNomeFile)
            sXML = Me.Blob.FileStats.WriteString()

        Catch ex As Exception
            sXML = String.Empty

            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return sXML

    End Function

    Private Sub priDelLogo()

        Try

            Dim cDS As cemfuDataSet = Me.ConsumerDataSource
            ' The row is looked up by the GUID selected in the grid, so a selection with no
            ' matching row does nothing.
            Dim cBlobGuid As Guid = Me.grdLogo.SelectedGUID
            Dim cBlobRow As cemfuDataSet.fraBLOBRow = cDS.fraBLOB.FindByGUID(cBlobGuid)

            If cBlobRow IsNot Nothing Then
                ' Placeholder name used in the confirmation when the row has no description.
                Dim sDS As String = BaseApp.GetString("<senzanome>")
                Dim mRes As enMsgBoxResult = enMsgBoxResult.No

                If Not cBlobRow.IsDSNull Then
                    sDS = cBlobRow.DS
                End If

                ' A row with SYS set gets a different confirmation (11674) from an ordinary one
                ' (11673). Only a Yes answer deletes the row.
                If Not cBlobRow.IsSYSNull AndAlso cBlobRow.SYS Then

                    BaseApp.Current.EventMan.Generate(11674, sDS)
                    mRes = BaseApp.Current.EventMan.Display()

                Else

                    BaseApp.Current.EventMan.Generate(11673, sDS)
                    mRes = BaseApp.Current.EventMan.Display()

                End If

                If mRes = enMsgBoxResult.Yes Then
                    ' Marks the row deleted in the dataset; it is removed from the database when
                    ' fraBLOB is saved in eUpdate.
                    cBlobRow.Delete()
                    Me.grdLogo.SelectedIndex = -1
                End If

            End If

        Catch ex As Exception

            BaseApp.Current.GlobalLogger.Append(ex)

        End Try

    End Sub

#End Region

#Region " Gestione Eventi "

    Private Sub frmProSocieta_eInitExternal(sender As Object, e As CancelEventArgs) Handles Me.eInitExternal

        ' Logos are loaded here, apart from the user and norm grids that Load binds.
        Me.priLoadLoghi()

    End Sub

	Private Sub frmProSocieta_eSync(sender As Object, e As FactoryConsumerOperationEventArgs) Handles Me.eSync

        Dim cCmd As DataObjectCommand = e.Command

        ' Users and norms are synchronised with the company record, so the grids bound in
        ' proInitEsterni receive their rows.
        cCmd.ChildTables.Add("Utente")
        cCmd.ChildTables.Add("Norma")

    End Sub

    Private Sub frmProSocieta_eAfterSync(sender As Object, e As FactoryConsumerCancelEventArgs) Handles Me.eAfterSync
        If Me.grdLogo.SelectedIndex >= 0 Then
            Me.grdLogo.EnsureVisible(Me.grdLogo.SelectedIndex)
        End If
    End Sub

    Private Sub frmProSocieta_eBeforeUpdate(sender As Object, e As CancelEventArgs) Handles Me.eBeforeUpdate
        ' Forces the state to "CRE" on every save. EndEdit then commits pending binding edits, so
        ' the Societa row carries that value.
        Me.comStato.SelectedValue = "CRE"
        Me.bsOggetto.EndEdit()

    End Sub

    Private Sub frmProSocieta_eUpdate(sender As Object, e As FactoryConsumerOperationEventArgs) Handles Me.eUpdate
        Dim cCmd As DataObjectCommand = e.Command

        ' fraBLOB is always saved. UtenteConfigurazione is added only when the LDAP manager
        ' reports changes and the copy succeeds. If the copy fails, the pending event is shown and
        ' the save goes on without that table.
        cCmd.ChildTables.Add("fraBLOB")
        If clUtenteLDAP.ConnectionMan.isModi Then
            If Me.proSaveLDAPProfile() Then
                cCmd.ChildTables.Add("UtenteConfigurazione")
            Else
                BaseApp.Current.EventMan.Display()
            End If
        End If

    End Sub

    Private Sub frmProSocieta_eAfterUpdate(sender As Object, e As FactoryConsumerCancelEventArgs) Handles Me.eAfterUpdate

        ' Uses the current Societa row to publish the directive and the default user in global
        ' state.
        Dim vWrk As DataRowView = CType(Me.bsOggetto.Current, DataRowView)

        If Not vWrk Is Nothing Then

            Dim gGuidDir As Guid = Guid.Empty
            Dim sDirDes As String = String.Empty

            ' A null directive defaults to the GUID stored under "98/37/CE".
            If vWrk.Row.IsNull("GUIDDirettiva") Then
                gGuidDir = BaseApp.Current.GlobalGUID("98/37/CE")
            Else
                gGuidDir = CType(vWrk.Row.Item("GUIDDirettiva"), Guid)
            End If

            BaseApp.Current.GlobalGUID("Direttiva") = gGuidDir


            ' Maps the GUID back to a label. For example, a GUID equal to the one under
            ' "2006/42/EC" gives "Dir. 2006/42/CE". A GUID that matches no key logs an empty
            ' description.
            If gGuidDir = BaseApp.Current.GlobalGUID("98/37/CE") Then
                sDirDes = BaseApp.GetString("Dir. 98/37/CE")
            ElseIf gGuidDir = BaseApp.Current.GlobalGUID("2006/42/CE") Or gGuidDir = BaseApp.Current.GlobalGUID("2006/42/EC") Then
                sDirDes = BaseApp.GetString("Dir. 2006/42/CE")
            ElseIf gGuidDir = BaseApp.Current.GlobalGUID("Regolamento (UE) 2023/1230") Or gGuidDir = BaseApp.Current.GlobalGUID("Regulation (EU) 2023/1230") Then
                sDirDes = BaseApp.GetString("Regolamento (UE) 2023/1230")
            End If
            BaseApp.Current.GlobalLogger.AppendLine("Indicate.Direttiva", sDirDes)

            If vWrk.Row.IsNull("GUIDUtenteDefault") Then
                ' With no default user, "Mono" is reset to Guid.Empty rather than keeping an
                ' earlier value.
                BaseApp.Current.GlobalGUID("Mono") = Guid.Empty
            Else
                BaseApp.Current.GlobalGUID("Mono") = CType(vWrk.Row.Item("GUIDUtenteDefault"), Guid)
            End If
        End If

    End Sub

	Private Sub frmProSocieta_eValidateFieldValue(sender As Object, e As FieldValueCancelEventArgs) Handles Me.eValidateFieldValue

        With BaseApp.Current.EventMan

            ' Only these three fields are checked. A value that is Nothing, empty or only
            ' whitespace counts as missing, and that condition is passed to ValidateField.
            Select Case e.Field.ToUpperInvariant

                Case "RAGIONESOCIALE", "STATO", "GUIDDIRETTIVA"
                    e.ErrorMessage = .ValidateField((e.Value Is Nothing OrElse String.IsNullOrEmpty(e.Value.ToString().Trim())) _
                                                    , Me.DataMemberTable, e.Field, enFieldErrorType.NullValue)

            End Select

        End With

    End Sub

	Private Sub frmProSocieta_Load(sender As Object, e As EventArgs) Handles MyBase.Load

		' Optional starting tab, read from the form's extra parameters.
		Dim vPage As Object = Me.ExtraParameters(enDefaultParameters.PageIndex.ToString)

		Me.buAddLogo.Enabled = Me.EnableControls
		' The delete button is left to the grid-selection handler and AbilitaControlli.
		Me.buNullLogo.Enabled = Me.EnableControls 

		Me.proInitEsterni()


		' The "!" tag makes the CheckedChanged handler skip its LDAP actions while the initial
		' state is set. The state comes from whether a current profile exists. The tag is cleared
		' so that later clicks act normally.
		Me.cheLDAPServer.Tag = "!"
		Me.cheLDAPServer.Checked = (clUtenteLDAP.ConnectionMan.CurrentProfileCI <> String.Empty)
		Me.cheLDAPServer.Tag = String.Empty

		' Accepted only when numeric and from 0 to 4, the five tabs handled below; any other value
		' keeps the default tab.
		If (Not vPage Is Nothing) AndAlso (IsNumeric(vPage)) Then
			Dim iTmp As Integer = CType(vPage, Integer)

			If (iTmp >= 0) AndAlso (iTmp <= 4) Then
				Me.T1.SelectedIndex = iTmp
			End If
		End If

	End Sub

	Private Sub T1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles T1.SelectedIndexChanged

		Dim sHelp As String = BaseApp.GetString("Dettagli della propria società") & " " & System.Environment.NewLine

		Select Case Me.T1.SelectedIndex

			Case 0
                sHelp &= BaseApp.GetString("Scheda ""Generale"": raccoglie i dati anagrafici della società.")

            Case 1
                sHelp &= BaseApp.GetString("Scheda ""Logo Società"": permette di cambiare o aggiungere un logo personalizzato.")

            Case 2
                sHelp &= BaseApp.GetString("Scheda ""Accesso"": consente di impostare un utente predefinito per l'accesso.")
                ' On the access tab the single-user box and the LDAP box are mutually exclusive.
                ' When single-user is checked, the user grid is enabled and the LDAP box disabled,
                ' and the reverse when it is not; both also require EnableControls.
                Me.grdUtente.Enabled = Me.cheFlmonoutente.Checked And Me.EnableControls
                Me.cheLDAPServer.Enabled = Not Me.cheFlmonoutente.Checked And Me.EnableControls

            Case 3
                sHelp &= BaseApp.GetString("Scheda ""Direttiva/regolamento"": permette di specificare se usare la direttiva o il regolamento macchine.")

            Case 4
                sHelp &= BaseApp.GetString("Scheda ""Statistiche"": varie statistiche di utilizzo.")

        End Select

        Me.labJunk.Text = sHelp

    End Sub

    Private Sub comStato_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comStato.SelectedIndexChanged

        If Not Me.comStato.SelectedValue Is Nothing Then

            Dim imgStato As Image = Nothing

            ' "CRE" in any case shows the SoZZZ icon, and any other value shows SoTMP. If the icon
            ' is missing, the previous picture stays.
            If Me.comStato.SelectedValue.ToString.ToUpperInvariant = "CRE" Then
                imgStato = absIconManager.Current.Library(enIconSize.Size32x32).Images("SoZZZ")
            Else
                imgStato = absIconManager.Current.Library(enIconSize.Size32x32).Images("SoTMP")
            End If

            If Not imgStato Is Nothing Then
                Me.picIco.BackgroundImage = imgStato
            End If
        End If

    End Sub

    Private Sub cheFlmonoutente_CheckedChanged(sender As Object, e As EventArgs) Handles cheFlmonoutente.CheckedChanged
        ' Same exclusivity rule as the access-tab branch in T1_SelectedIndexChanged.
        Me.grdUtente.Enabled = Me.cheFlmonoutente.Checked And Me.EnableControls
        Me.cheLDAPServer.Enabled = Not Me.cheFlmonoutente.Checked And Me.EnableControls
    End Sub

    Private Sub cheLDAPServer_CheckedChanged(sender As Object, e As EventArgs) Handles cheLDAPServer.CheckedChanged

        ' Runs before the tag check, so the LDAP button state is also set during the initial load.
        Me.buLDAPServer.Enabled = Me.cheLDAPServer.Checked And Me.EnableControls

        ' Checking the box activates a profile. Unchecking asks through event 9613: Yes clears the
        ' stored profiles and the connection manager, and No only deactivates all profiles. Each
        ' branch reports a change under the field name "clUtenteLDAP" so the record counts as
        ' modified.
        If Me.cheLDAPServer.Tag <> "!" Then
            If Me.cheLDAPServer.Checked Then

                clUtenteLDAP.ConnectionMan.ActivateProfile()
                Me.boIsLDAPConfigModi = True
                MyBase.sLastParseField = "clUtenteLDAP"
                MyBase.objLastParseValue = Nothing
                MyBase.OnChangedFieldValue()

            Else

                BaseApp.Current.EventMan.Generate(9613)
                If BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes Then

                    clUtente.SystemUser.Configurazione("CEM41C.Utente.LDAP.Profili") = String.Empty
                    clUtenteLDAP.ConnectionMan.Clear()
                    Me.boIsLDAPConfigModi = True
                    MyBase.sLastParseField = "clUtenteLDAP"
                    MyBase.objLastParseValue = Nothing
                    MyBase.OnChangedFieldValue()

                Else

                    clUtenteLDAP.ConnectionMan.DeactivateAll()
                    Me.boIsLDAPConfigModi = True
                    MyBase.sLastParseField = "clUtenteLDAP"
                    MyBase.objLastParseValue = Nothing
                    MyBase.OnChangedFieldValue()

                End If
            End If
        End If
    End Sub

    Private Sub buLDAPServer_Click(sender As Object, e As EventArgs) Handles buLDAPServer.Click

        Using f As New frmConnectLDAP

        ' Only an OK result that leaves the manager with changes marks the record as modified.
        If f.ShowDialog(Me) = DialogResult.OK Then
            If clUtenteLDAP.ConnectionMan.isModi Then

                Me.boIsLDAPConfigModi = True
                MyBase.sLastParseField = "clUtenteLDAP"
                MyBase.objLastParseValue = Nothing
                MyBase.OnChangedFieldValue()

            End If
        End If
        End Using

    End Sub

    Private Sub buAddLogo_Click(sender As Object, e As EventArgs) Handles buAddLogo.Click
        Me.priEditOggetto()
    End Sub

    Private Sub buNullLogo_Click(sender As Object, e As EventArgs) Handles buNullLogo.Click
        ' Only clears the grid selection; no data row is changed here.
        Me.grdLogo.SelectedIndex = -1
    End Sub

    Private Sub grdLogo_SelectionChanged(sender As Object, e As EventArgs) Handles grdLogo.SelectionChanged
        ' The delete button follows the selection only while editing is enabled.
        If Me.EnableControls Then
            Me.buDelLogo.Enabled = (Me.grdLogo.SelectedIndex >= 0)
        End If
    End Sub

    Private Sub buDelLogo_Click(sender As Object, e As EventArgs) Handles buDelLogo.Click

        ' Nothing happens when no logo row is selected.
        If Me.grdLogo.SelectedIndex >= 0 Then
            Me.priDelLogo()
        End If

    End Sub

#End Region

#Region " Inizializzazione "

    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        Me.InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        Me.Controls.SetChildIndex(Me.panMain, 0)
        ' Reorders the three panels in the Controls collection. WinForms docks controls from the
        ' highest index down, so panTitolo is laid out first and panMain last.
        Me.Controls.SetChildIndex(Me.panConsole, 1)
        Me.Controls.SetChildIndex(Me.panTitolo, 2)

        ' Runtime-only setup; the designer skips fonts, bindings and the statistics grid.
        If Not BaseApp.DesignMode Then

            BaseApp.FixDefaultFont(Me.Controls)

            ' Without locale tables, the dialog filter and the state combo are left unconfigured.
            If BaseApp.Current.LocaleDataSet.Tables.Count > 0 Then
                Me.diaOpen.Filter = BaseApp.Current.GetDialogFilter("PIC")
                Me.diaOpen.FilterIndex = 0

                ' Icons for the Societa states; the combo reads each icon through the IconIndex
                ' column of StatoSocieta.
                Me.ilStato16 = absIconManager.Current.CreateImageList(Me.DataMemberTable, enIconState.IconOnly, enIconSize.Size16x16)
                Me.comStato.ImageList = Me.ilStato16
                Me.bsLocaleStato.DataSource = BaseApp.Current.LocaleDataSet
                Me.bsLocaleStato.DataMember = "StatoSocieta"
                Me.comStato.DisplayMember = "DS"
                Me.comStato.DisplayIconMember = "IconIndex"
                Me.comStato.ValueMember = "CI"
                Me.comStato.DataSource = Me.bsLocaleStato
            End If

            ' The statistics grid is placed into the fifth tab page and fills it.
            Me.P5.Controls.Add(Me.grdStats)
            Me.grdStats.Dock = System.Windows.Forms.DockStyle.Fill

        End If

    End Sub

#End Region

End Class
