' A form edits one row of a user configuration table, where each row is either global (no user) or
' tied to a user chosen from a combo. proInit reuses the parent's data source or makes a new
' dataset, then binds the user combo to it. The constructor builds a list of configuration types
' from the locale dataset, and that list drives the autocomplete on txtDato, the type combo and a
' read-only description box. The radio buttons follow the row's user field after a new item or a
' sync. Before each update the row's user is cleared for global scope and an ID is chosen within
' that scope.
Option Explicit On
Option Infer Off

Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.Core.WinManager.Forms

Public Class frmProUtenteConfigurazione

    Private bsUtenti As BindingSource
    Private bsTipi As BindingSource
    Private txtDS As TextBox

    ''' <summary>
    ''' Set from the "Wasabi" extra parameter in proInit. While it is False, choosing a type whose
    ''' Tipo is "Wasabi" hides the data and value boxes in txtDato_TextChanged.
    ''' </summary>
    Private boWasabiON As Boolean = False

#Region " Initialization "

    Protected Overrides Function proInit() As Boolean
        ' Sharing the parent's data source lets this form edit the same tables the parent holds.
        ' Otherwise it works on a new, separate dataset.
        If ParentConsumer IsNot Nothing AndAlso Me.ParentConsumer.ConsumerDataSource IsNot Nothing Then
            ConsumerDataSource = Me.ParentConsumer.ConsumerDataSource
        Else
            ConsumerDataSource = New Global.Jallavik.Macchine.Datasets.cemfuDataSet
        End If

        bsUtenti = New BindingSource
        bsUtenti.DataMember = "Utente"
        bsUtenti.DataSource = ConsumerDataSource

        comGUIDP_Utente.DataSource = bsUtenti
        comGUIDP_Utente.DisplayMember = "CI"
        comGUIDP_Utente.ValueMember = "GUID"

        ' The flag is only read when the key is present. CBool throws if the stored value cannot
        ' be converted to Boolean.
        If ExtraParameters("Wasabi") IsNot Nothing Then
            boWasabiON = CBool(ExtraParameters("Wasabi"))
        End If

        Return MyBase.proInit
    End Function

    Protected Overrides ReadOnly Property FactoryConfiguration() As String
        Get
            Return "cemfu.sqlclient"
        End Get
    End Property

    Protected Overrides ReadOnly Property FactoryDataPath() As String
        Get
            Return My.Application.Info.DirectoryPath
        End Get
    End Property

    ''' <summary>
    ''' Reading CI returns whatever is typed in txtDato, so the title and the unsaved-record message
    ''' use the current text rather than the stored value.
    ''' </summary>
    Public Overrides Property CI() As String
        Get
            Return txtDato.Text
        End Get
        Protected Set(ByVal value As String)
            MyBase.CI = value
        End Set
    End Property

    Protected Overrides Sub proUpdateTitle()
        Dim sTitolo As String = BaseApp.GetString("Proprietà parametro")
        ' A new record's title has no CI, since nothing identifies it yet.
        If Not isNew Then
            sTitolo += " " + CI
        End If
        Me.Text = sTitolo
    End Sub

#End Region

#Region " Gestione cartelle "


    Protected Overrides ReadOnly Property DataMemberTable As String
        Get
            Return "UtenteConfigurazione"
        End Get
    End Property

    Protected Overrides Function proERRUnsaved() As Boolean
        Return BaseApp.Current.EventMan.Generate(9750, CI)  ' "Record {0} non salvato."
    End Function


    Protected Overrides Function proERRValidation(ByVal sDettagli As String) As Boolean
        Return BaseApp.Current.EventMan.Generate(11860, sDettagli)   ' "Fornisci valori argomento validi."
    End Function

    Private cAutMin As clAutorizzazioneUtente = Nothing
    ''' <summary>
    ''' Authorization 9775 is looked up once and cached. If the lookup gives Nothing, the base
    ''' requirement is used instead; if both are Nothing, the lookup repeats on the next read.
    ''' </summary>
    Public Overrides ReadOnly Property AutorizzazioneMinimaRichiesta() As Global.Jallavik.Framework.Users.clAutorizzazioneUtente
        Get
            If cAutMin Is Nothing Then
                cAutMin = clUtente.LibreriaAutorizzazioni(9775)
            End If

            If cAutMin Is Nothing Then
                cAutMin = MyBase.AutorizzazioneMinimaRichiesta
            End If

            Return cAutMin
        End Get
    End Property

#End Region

#Region " Gestione eventi form "

    ''' <summary>
    ''' A null user means global scope: Global is checked and the user combo is disabled. Otherwise
    ''' the user option is checked and the combo enabled.
    ''' </summary>
    Private Sub frmProUtenteConfigurazione_eAfterNewItem(ByVal sender As Object, ByVal e As FactoryConsumerCancelEventArgs) Handles Me.eAfterNewItem
        If e.RowNew.IsNull("GUIDP_Utente") Then
            opiGlobal.Checked = True
            comGUIDP_Utente.Enabled = False
        Else
            opiUtente.Checked = True
            comGUIDP_Utente.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The same rule runs after a sync, so the radios always match the row being shown.
    ''' </summary>
    Private Sub frmProUtenteConfigurazione_eAfterSync(ByVal sender As Object, ByVal e As FactoryConsumerCancelEventArgs) Handles Me.eAfterSync
        If e.RowNew.IsNull("GUIDP_Utente") Then
            opiGlobal.Checked = True
            comGUIDP_Utente.Enabled = False
        Else
            opiUtente.Checked = True
            comGUIDP_Utente.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' This runs on every update, but the ID is only given to a record that does not have one yet.
    ''' </summary>
    Private Sub frmProUtenteConfigurazione_eBeforeUpdate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.eBeforeUpdate
        Dim dr As DataRow = Nothing
        Try
            ' bsOggetto.Current must be a DataRowView. If it is not, the exception is caught below
            ' and only logged.
            dr = CType(bsOggetto.Current, DataRowView).Row

            ' The user is cleared before the filter is built, so a global row gets its ID from the
            ' other global rows.
            If opiGlobal.Checked Then
                dr.Item("GUIDP_Utente") = Convert.DBNull
            End If

            ' Impostazione proposta per ID

            Dim soGUIDP_Utente As Guid = Guid.Empty
            Dim sCriteriumFilter As String = String.Empty
            Dim iNextID As Integer
            If Not dr.IsNull("GUIDP_Utente") Then
                soGUIDP_Utente = CType(dr.Item("GUIDP_Utente"), Guid)
                ' The filter compares against the GUID's string form, so only rows of the same
                ' user count.
                sCriteriumFilter = "GUIDP_Utente = '" + soGUIDP_Utente.ToString + "'"
            Else
                sCriteriumFilter = "GUIDP_Utente is null"
            End If

            ' The next ID is the highest ID among current rows in the same scope plus one, with
            ' deleted rows left out. For example, rows with IDs 1 and 4 for that user give ID 5.
            Dim oMaxID As Object = ConsumerDataSource.Tables(DataMemberTable).Compute("Max(ID)", sCriteriumFilter)
            ' When no row matches the scope, Compute gives DBNull, so the first ID is 0 + 1 = 1.
            iNextID = If(IsDBNull(oMaxID) OrElse oMaxID Is Nothing, 0, CInt(oMaxID)) + 1

            If dr.RowState = DataRowState.Added OrElse dr.IsNull("ID") Then dr.Item("ID") = iNextID

        Catch ex As Exception
            ' On any failure, a row still without an ID gets 0. The error is logged, and the
            ' update is not cancelled, since e.Cancel is never set.
            If dr IsNot Nothing AndAlso dr.IsNull("ID") Then dr.Item("ID") = 0
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

    End Sub

#Region " Eventi controlli "

    Private Sub T1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles T1.SelectedIndexChanged
        Dim sJunk As String = BaseApp.GetString("Proprietà parametro") + " " + Environment.NewLine

        ' Tab indexes other than 0 and 1 leave only the heading in the help label.
        Select Case T1.SelectedIndex
            Case 0
                sJunk += BaseApp.GetString("Scheda ""Generale"": valore di configurazione e ambito.")
            Case 1
                sJunk += BaseApp.GetString("Scheda ""Statistiche"": varie statistiche di utilizzo.")
        End Select

        Me.labJunk.Text = sJunk
    End Sub

    Private Sub opiUtente_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opiUtente.CheckedChanged
        ' In VB6 Utente e Gruppo avevano collegamento esclusivo:
        ' Impongo la cosa a livello form tramite le radio button

        comGUIDP_Utente.Enabled = opiUtente.Checked
    End Sub

    Private Sub txtDato_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDato.TextChanged
        Try
            txtValore.Visible = True
            txtDato.Visible = True
            ' Only text that exactly matches an entry of the autocomplete list moves bsTipi.
            ' Because comTipo and txtDS are bound to bsTipi, they switch to that type too.
            If txtDato.AutoCompleteCustomSource.Contains(txtDato.Text) Then
                bsTipi.Position = bsTipi.Find("CI", txtDato.Text)

                If Not boWasabiON Then
                    ' The Tipo value is read through the current DataRowView by column name.
                    If bsTipi.Current("Tipo").ToString = "Wasabi" Then
                        txtValore.Visible = False
                        txtDato.Visible = False
                    End If
                End If

            Else
                ' Text that is not a known type resets the type list to its first entry.
                bsTipi.MoveFirst()
            End If
        Catch ex As Exception
            bsTipi.MoveFirst()
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            ' Whatever happened above, the type list is left with a current item.
            If bsTipi.Current Is Nothing Then bsTipi.MoveFirst()
        End Try

    End Sub
#End Region

#End Region

#Region "Inserimento schede aggiuntive"


    Private Sub InitializeMoreComponents()

        ' These calls set the panels' z-order, and WinForms docks controls in that order, from the
        ' back of the z-order to the front.
        Controls.SetChildIndex(panMain, 0)
        Controls.SetChildIndex(panConsole, 1)
        Controls.SetChildIndex(panTitolo, 2)

        txtDS = New TextBox
        txtDS.BorderStyle = BorderStyle.None
        txtDS.Multiline = True
        txtDS.ScrollBars = ScrollBars.Vertical
        txtDS.TabIndex = 9
        txtDS.Name = "txtDS"
        txtDS.ReadOnly = True

        ' The description box goes into column 0, row 2 of panConsole.
        panConsole.Controls.Add(txtDS, 0, 2)

        txtDS.Dock = DockStyle.Fill  ' Fill is best here
        hlpProv.SetShowHelp(txtDS, True)
    End Sub


#Region " Statistiche "

#End Region
#End Region

    Public Sub New()

        ' Chiamata richiesta dalla Progettazione Windows Form.
        InitializeComponent()

        InitializeMoreComponents()

        ' In design mode the form stops here, so no data binding or locale data is touched.
        If BaseApp.DesignMode Then
            Exit Sub
        End If

        ' Add any initialization after the InitializeComponent() call.

        BaseApp.FixDefaultFont(Controls)

        bsTipi = New BindingSource
        bsTipi.DataMember = "TipoConfigurazione"
        bsTipi.DataSource = BaseApp.Current.LocaleDataSet


        ' Rows whose CI is "." are kept out of autocomplete but stay in bsTipi and comTipo.
        For Each dr As DataRow In BaseApp.Current.LocaleDataSet.Tables("TipoConfigurazione").Rows
            If dr("CI").ToString <> "." Then txtDato.AutoCompleteCustomSource.Add(dr("CI").ToString)
        Next

        comTipo.DisplayMember = "Tipo"
        comTipo.ValueMember = "Tipo"
        comTipo.DataSource = bsTipi

        ' With DataSourceUpdateMode.Never, the description only shows the current type's DS and
        ' never writes back.
        txtDS.DataBindings.Add("Text", bsTipi, "DS", False, DataSourceUpdateMode.Never, String.Empty)

        bsTipi.MoveFirst()

        ' The statistics grid is moved into P2 and fills it.
        P2.Controls.Add(grdStats)
        grdStats.Dock = DockStyle.Fill  ' Fill is best here

    End Sub

End Class
