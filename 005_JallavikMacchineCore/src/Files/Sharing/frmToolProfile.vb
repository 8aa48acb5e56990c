' Maintains the list of file-sharing profiles held in the "Profiles" table of dsProfili, and lets
' the user add, edit and delete profiles before saving them back. On Load, dsProfili is created by
' clFileSharingConnectionManager.InitDataset. The "UtenteConfigurazione" data object then runs
' GetFileSharing with dsProfili as the command's ReturnValue, and "Utente" fills the shared
' dataset ds with users. The grid is bound to "Profiles", and the user combo, bound to ds's
' "Utente" table, filters the grid by GUIDP_Utente. Adding and editing both go through
' Proprieta(row), which opens frmProProfiles. OK runs SetFileSharing, and failures are queued
' through EventMan.Generate and shown with Display.
Imports Jallavik.Framework
Imports Jallavik.Framework.Core
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI.Sharp
Imports Jallavik.Framework.Users

Namespace Files.Sharing
Public Class frmToolProfile
    Inherits Form
    Implements Global.Jallavik.Framework.App.IAppWinStyle, Global.Jallavik.Framework.Users.IUserSupportInterface

    ''' <summary>
    ''' Builds a detached row with default values, lets the user edit it in the properties dialog,
    ''' and adds it to the table only on OK. It returns True even when the dialog is cancelled, so
    ''' buAdd_Click shows a message only on errors. The default name counts the existing rows: with
    ''' 3 rows in Profiles, the new row is named "File Sharing 4".
    ''' </summary>
    Public Function Nuovo() As Boolean
        Nuovo = False
        Dim rowProfile As DataRow = Nothing

        Try
            Dim tabProfiles As DataTable = dsProfili.Tables("Profiles")

            rowProfile = tabProfiles.NewRow()
            rowProfile("CI") = "File Sharing " & (tabProfiles.Rows.Count + 1)
            rowProfile("flEnabled") = True
            rowProfile("ProfileType") = enProfileType.Generico
            rowProfile("GUIDP_Utente") = Guid.Empty
            ' Both protocol flags are combined with a bitwise Or into a single stored value.
            rowProfile("Protocol") = enProtocol.FtpDownload Or enProtocol.FtpUpload
            rowProfile("DS") = String.Empty
            rowProfile("Server") = String.Empty
            rowProfile("Port") = String.Empty
            rowProfile("Login") = enLoginType.None
            rowProfile("Username") = String.Empty
            rowProfile("Password") = String.Empty
            rowProfile("RemotePath") = String.Empty
            rowProfile("MaxTransfers") = -1
            rowProfile("MaxChunks") = 5
            rowProfile("flLimits") = 0
            rowProfile("UploadMaxPreviewSize") = String.Empty
            rowProfile("UploadMaxSize") = String.Empty

            ' Until Rows.Add the row is detached, so Cancel, or a failed Sync in the dialog,
            ' leaves the table untouched.
            If Proprieta(rowProfile) = Windows.Forms.DialogResult.OK Then
                tabProfiles.Rows.Add(rowProfile)
            End If

            Nuovo = True
        Catch excPK As ConstraintException
            Dim rowPT As DataRow = Framework.App.BaseApp.Current.LocaleDataSet.Tables("FileSharingProfileType").Rows.Find(rowProfile("ProfileType"))
            Dim rowP As DataRow = Framework.App.BaseApp.Current.LocaleDataSet.Tables("FileSharingProtocol").Rows.Find(rowProfile("Protocol"))
            Dim strPT As String = If(rowPT Is Nothing, Framework.App.BaseApp.GetString("<sconosciuto>"), Framework.App.BaseApp.NotNull(rowPT("DS"), Framework.App.BaseApp.GetString("<sconosciuto>")))
            Dim strP As String = If(rowP Is Nothing, Framework.App.BaseApp.GetString("<sconosciuto>"), Framework.App.BaseApp.NotNull(rowP("DS"), Framework.App.BaseApp.GetString("<sconosciuto>")))
            Dim strLivelloCondivisione As String = If(CType(rowProfile("GUIDP_Utente"), Guid) = Guid.Empty, Framework.App.BaseApp.GetString("Globale"), Framework.App.BaseApp.GetString("Utente"))
            Framework.App.BaseApp.Current.EventMan.Generate(MacchinePredefinedMessage.WarningFileSharingProfiloEsistente, strLivelloCondivisione, strPT, strP)

            ' Returning False makes buAdd_Click display the queued warning.
            Nuovo = False
        Catch exc As Exception
            Framework.App.BaseApp.Current.EventMan.Generate(exc)

            Nuovo = False
        End Try
    End Function

    Public Function Copia() As Boolean
        Copia = False

        Try
            Copia = True
        Catch exc As Exception
            Framework.App.BaseApp.Current.EventMan.Generate(exc)

            Copia = False
        End Try
    End Function

    ''' <summary>
    ''' Acts only when the grid has a selection whose current item is a DataRowView. It asks for
    ''' confirmation through the queued info message and deletes the row only on Yes. DataRow.Delete
    ''' marks a saved row as deleted, but removes a row added since the last AcceptChanges outright.
    ''' The result is True whether or not anything was deleted.
    ''' </summary>
    Public Function Elimina() As Boolean
        Elimina = False

        Try
            If (grdProfiles.SelectedIndex >= 0) AndAlso (grdProfiles.BindingSourceInstance.Current IsNot Nothing) AndAlso (TypeOf grdProfiles.BindingSourceInstance.Current Is DataRowView) Then
                Dim rowProfile As DataRow = CType(grdProfiles.BindingSourceInstance.Current, System.Data.DataRowView).Row
                Dim strCI As String = Framework.App.BaseApp.NotNull(rowProfile("CI"), String.Empty)
                If Framework.App.BaseApp.Current.EventMan.Generate(MacchinePredefinedMessage.InfoFileSharingProfiloDaEliminare, strCI) Then
                    If Framework.App.BaseApp.Current.EventMan.Display() = Windows.Forms.DialogResult.Yes Then
                        rowProfile.Delete()
                    End If
                End If
            End If

            Elimina = True
        Catch exc As Exception
            Framework.App.BaseApp.Current.EventMan.Generate(exc)

            Elimina = False
        End Try
    End Function

    ''' <summary>
    ''' Opens the properties dialog for the grid's current row and discards the dialog result. It
    ''' returns True unless an exception occurs, and does nothing when no DataRowView is selected.
    ''' </summary>
    Public Function Proprieta() As Boolean
        Proprieta = False

        Try
            If (grdProfiles.SelectedIndex >= 0) AndAlso (grdProfiles.BindingSourceInstance.Current IsNot Nothing) AndAlso (TypeOf grdProfiles.BindingSourceInstance.Current Is DataRowView) Then
                Dim rowProfile As DataRow = CType(grdProfiles.BindingSourceInstance.Current, System.Data.DataRowView).Row
                Dim dr As DialogResult = Proprieta(rowProfile)
            End If

            Proprieta = True
        Catch exc As Exception
            Framework.App.BaseApp.Current.EventMan.Generate(exc)

            Proprieta = False
        End Try
    End Function

    ''' <summary>
    ''' Hands the row and the shared dataset ds to frmProProfiles. The dialog is shown only if Sync
    ''' succeeds; otherwise, and on any exception, Cancel is returned, so callers such as Nuovo
    ''' treat the edit as abandoned.
    ''' </summary>
    Public Function Proprieta(ByVal rowCurrent As DataRow) As System.Windows.Forms.DialogResult
        Proprieta = DialogResult.None

        Try
            Dim frmPro As New frmProProfiles
            frmPro.CurrentRow = rowCurrent
            frmPro.Datasource = ds

            If frmPro.Sync() Then
                Proprieta = frmPro.ShowDialog(Me)
            Else
                Proprieta = DialogResult.Cancel
            End If
        Catch exc As Exception
            Framework.App.BaseApp.Current.EventMan.Generate(exc)

            Proprieta = DialogResult.Cancel
        End Try
    End Function

#Region "Private Methods"

    ''' <summary>
    ''' Receives the results of the data-object commands, including the "Utente" table that feeds
    ''' the filter combo and the properties dialog.
    ''' </summary>
    Private ds As Datasets.cemfuDataSet = New Datasets.cemfuDataSet
    ''' <summary>
    ''' Holds the profile rows; it is created in Load and must exist before priLoadProfiles runs,
    ''' because it is passed as the command's ReturnValue.
    ''' </summary>
    Private dsProfili As DataSet
    Private bsUtenti As BindingSource

    ''' <summary>
    ''' Creates the data-object factory on first use. GetFileSharing then receives dsProfili through
    ''' cmd.ReturnValue, and FillUtenti loads users into ds. The grid selection is cleared
    ''' afterwards. Any exception is reported with event code 9809 and returns False.
    ''' </summary>
    Private Function priLoadProfiles() As Boolean
        priLoadProfiles = False

        Try
            If factory Is Nothing Then factory = New DataObjectFactory("cemfu.sqlclient", My.Application.Info.DirectoryPath)

            Dim doUser As IDataObject(Of DataSet) = factory.Create("UtenteConfigurazione")
            Dim strCommand As String = "GetFileSharing"
            Dim cmd As New DataObjectCommand(strCommand, Nothing, "UtenteConfigurazione")
            cmd.ReturnValue = dsProfili
            doUser.Execute(ds, cmd)

            Dim doUtente As IDataObject(Of DataSet) = factory.Create("Utente")
            Dim cmdFill As New DataObjectCommand("FillUtenti", Nothing, "Utente")
            doUtente.Fill(ds, cmdFill)

            grdProfiles.SelectedIndex = -1

            priLoadProfiles = True
        Catch exc As Exception
            Framework.App.BaseApp.Current.EventMan.Generate(9809, exc)

            priLoadProfiles = False
        End Try
    End Function

    ''' <summary>
    ''' Commits pending grid edits first, so that values still being typed are included in
    ''' dsProfili. Execute does not throw on its own: a failure is only recorded in
    ''' cmd.LastException, so the code rethrows it here to reach the catch and report it with code
    ''' 9859.
    ''' </summary>
    Private Function priSaveProfiles() As Boolean
        priSaveProfiles = False

        Try
            grdProfiles.BindingSourceInstance.EndEdit()

            If factory Is Nothing Then factory = New DataObjectFactory("cemfu.sqlclient", My.Application.Info.DirectoryPath)

            Dim doUser As IDataObject(Of DataSet) = factory.Create("UtenteConfigurazione")
            Dim strCommand As String = "SetFileSharing"
            Dim cmd As New DataObjectCommand(strCommand, Nothing, "UtenteConfigurazione")
            cmd.ReturnValue = dsProfili
            doUser.Execute(ds, cmd)
            If cmd.LastException IsNot Nothing Then Throw cmd.LastException

            priSaveProfiles = True
        Catch exc As Exception
            Framework.App.BaseApp.Current.EventMan.Generate(9859, exc)

            priSaveProfiles = False
        End Try
    End Function

    ''' <summary>
    ''' Display shows whatever Nuovo queued, either the duplicate-profile warning or an exception.
    ''' </summary>
    Private Sub buAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buAdd.Click
        If Nuovo() = False Then
            Framework.App.BaseApp.Current.EventMan.Display()
        End If
    End Sub

    Private Sub buCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buCopy.Click
        Copia()
    End Sub

    Private Sub buDel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buDel.Click
        Elimina()
    End Sub

    Private Sub buPro_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buPro.Click
        Proprieta()
    End Sub

    Private Sub buOptions_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buOptions.Click
    End Sub

    ''' <summary>
    ''' If saving fails, the queued error is shown and nothing else happens. On success, event 9862
    ''' is displayed only when Generate reports that it queued a message.
    ''' </summary>
    Private Sub buOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buOk.Click
        grdProfiles.BindingSourceInstance.EndEdit()

        If priSaveProfiles() = False Then
            Framework.App.BaseApp.Current.EventMan.Display()
            Exit Sub
        End If

        If Framework.App.BaseApp.Current.EventMan.Generate(9862) Then
            Framework.App.BaseApp.Current.EventMan.Display()
        End If
    End Sub

    Private Sub buCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buCancel.Click
    End Sub

    ''' <summary>
    ''' Clearing the selected value when the combo is hidden lets comFiltro_SelectedIndexChanged
    ''' reset the grid filter, so all profiles show again.
    ''' </summary>
    Private Sub labFiltro_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles labFiltro.CheckedChanged
        comFiltro.Visible = labFiltro.Checked
        If comFiltro.Visible = False Then comFiltro.ComboBox.SelectedValue = Nothing
    End Sub

    ''' <summary>
    ''' With no user selected, the filter is empty and every profile is listed. Otherwise only rows
    ''' whose GUIDP_Utente equals the chosen user's GUID remain, so global profiles stored with
    ''' Guid.Empty are hidden.
    ''' </summary>
    Private Sub comFiltro_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles comFiltro.SelectedIndexChanged
        If comFiltro.ComboBox.SelectedValue Is Nothing Then
            grdProfiles.BindingSourceFilter = String.Empty
        Else
            grdProfiles.BindingSourceFilter = " GUIDP_Utente = '" & comFiltro.ComboBox.SelectedValue.ToString & "' "
        End If
    End Sub

    ''' <summary>
    ''' Delete and Properties are shown whenever a row is selected, while Copy is only ever hidden
    ''' here.
    ''' </summary>
    Private Sub grdProfiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles grdProfiles.SelectedIndexChanged
        If grdProfiles.SelectedIndex < 0 Then
            Me.buCopy.Visible = False
            Me.buDel.Visible = False
            Me.buPro.Visible = False
            Exit Sub
        End If

        Me.buDel.Visible = True
        Me.buPro.Visible = True
    End Sub

    Private Sub frmToolProfile_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Try
            ' Skips all data access in the designer.
            If Framework.App.BaseApp.DesignMode Then Return
            dsProfili = clFileSharingConnectionManager.InitDataset(True)
            ' Leaves the grid unbound when locale data is unavailable or the grid layout cannot be
            ' loaded.
            If Framework.App.BaseApp.Current.LocaleDataSet.Tables.Count <= 0 Then Exit Sub
            If grdProfiles.LoadLayout("FILESHARING.TOOL") = False Then Exit Sub

            ' A load failure is shown, but binding continues, so the grid still binds to whatever
            ' dsProfili holds.
            If priLoadProfiles() = False Then
                Framework.App.BaseApp.Current.EventMan.Display()
            End If

            grdProfiles.SetDataSource(CType(dsProfili, System.Data.DataSet), "Profiles")
            ' Orders rows by profile type, then by user GUID and protocol in descending order.
            grdProfiles.BindingSourceInstance.Sort = " ProfileType ASC, GUIDP_Utente DESC, Protocol DESC "

            bsUtenti = New BindingSource
            bsUtenti.DataMember = "Utente" 'cemfuDataSet.TabellaUtente
            bsUtenti.DataSource = ds
            bsUtenti.Sort = " Privilegio DESC, CI ASC "
            ' DisplayMember and ValueMember are set before DataSource. Forcing SelectedIndex to -1
            ' afterwards starts the form with no user filter.
            With comFiltro.ComboBox
                .DisplayMember = "CI"
                .ValueMember = "GUID"
                .DataSource = bsUtenti
                .SelectedIndex = -1
            End With
        Catch exc As Exception
            ' 2014/02/09: quasi simbolico... lo logga ma senza partecipare agli eventi? 
            Framework.App.BaseApp.Current.GlobalLogger.Append(exc)
        End Try
    End Sub

#End Region

#Region "App.IAppWinStyle"

    Public ReadOnly Property TitleControls As System.Windows.Forms.Control() Implements Global.Jallavik.Framework.App.IAppWinStyle.TitleControls
        Get
            Return New Control() {panTitolo}
        End Get
    End Property

#End Region

#Region "Core.IUserSupportInterface Implementation "

    ''' <summary>
    ''' Created lazily and shared by priLoadProfiles and priSaveProfiles.
    ''' </summary>
    Private factory As DataObjectFactory

    ''' <summary>
    ''' Enables all four editing buttons only for users whose role is Progettista. Their visibility
    ''' is handled separately in grdProfiles_SelectedIndexChanged.
    ''' </summary>
    Public Sub AbilitaControlli() Implements Global.Jallavik.Framework.Users.IUserSupportInterface.AbilitaControlli
        buAdd.Enabled = clUtente.CurrentUser.Ruolo = enRuoliUtente.Progettista
        buDel.Enabled = buAdd.Enabled
        buCopy.Enabled = buAdd.Enabled
        buPro.Enabled = buAdd.Enabled
    End Sub

    Private cAutMin As clAutorizzazioneUtente = Nothing
    Public ReadOnly Property AutorizzazioneMinimaRichiesta() As Global.Jallavik.Framework.Users.clAutorizzazioneUtente Implements Global.Jallavik.Framework.Users.IUserSupportInterface.AutorizzazioneMinimaRichiesta
        Get
            ' Looked up once from the authorization library under FileSharingVedere, then cached
            ' in cAutMin.
            If cAutMin Is Nothing Then cAutMin = clUtente.LibreriaAutorizzazioni(MacchinePredefinedAuthCodes.FileSharingVedere)
            Return cAutMin
        End Get
    End Property

    Private cAutorizzazioneUtente As clAutorizzazioneUtente = Nothing
    Public Property AutorizzazioneUtente() As Global.Jallavik.Framework.Users.clAutorizzazioneUtente Implements Global.Jallavik.Framework.Users.IUserSupportInterface.AutorizzazioneUtente
        Get
            Return cAutorizzazioneUtente
        End Get
        Set(ByVal value As Global.Jallavik.Framework.Users.clAutorizzazioneUtente)
            cAutorizzazioneUtente = value
        End Set
    End Property

    ''' <summary>
    ''' Imposes no extra condition beyond the authorization level.
    ''' </summary>
    Public Function ControllaCondizioni() As Boolean Implements Global.Jallavik.Framework.Users.IUserSupportInterface.ControllaCondizioni
        Return True
    End Function

    ''' <summary>
    ''' Asks another user to grant the minimum authorization, reporting ErrorAutorizzazioneLivello
    ''' for the current user.
    ''' </summary>
    Public Function GeneraMostraErrore() As Global.Jallavik.Framework.Users.enAutorizzazioneElevata Implements Global.Jallavik.Framework.Users.IUserSupportInterface.GeneraMostraErrore
        Return clUtente.CurrentUser.GetAuthorizationFromAnotherUser(MacchinePredefinedMessage.ErrorAutorizzazioneLivello, AutorizzazioneMinimaRichiesta, clUtente.CurrentUser.ToString)
    End Function

#End Region

    ''' <summary>
    ''' The theme is applied only when a theme manager exists, and after InitializeComponent so that
    ''' the designer's controls are already created.
    ''' </summary>
    Public Sub New()

        ' La chiamata è richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        If Framework.App.BaseApp.Current.ThemeMan IsNot Nothing Then Framework.App.BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)

    End Sub
    
End Class
End Namespace
