' Properties window for one record of the "Norma" table, built on frmPro, which supplies the data
' factory, binding and save cycle through the overridden pro* hooks and the e* events handled
' here. The record's type code, kept in Tipologia, drives most of the screen: the title, the
' labels, the tab help text, the filter of the type combo, the icon and the choice of event
' numbers for errors. Tipologia is set from the "TIPO" extra parameter, from a selection in
' comTipo, or from the row's Tipo field after each sync, and every change to it or to IsSys
' redraws the icon. The required authorization is looked up once and cached, and AbilitaControlli
' locks a fixed set of records unless the user's authorization ID is 11899.
Imports System.ComponentModel
Imports Jallavik.Framework.App.BaseApp
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI.ComboBoxes
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Core.WinManager.Forms.Factory
Imports Jallavik.Macchine.Datasets
<CALVIVANWindow("Norma.pro", False)> Public Class frmProNorma
    Inherits frmPro

    Private cAutMin As clAutorizzazioneUtente = Nothing

    Public Sub New()

        InitializeComponent()

        ' WinForms lays out docked controls from the back of the z-order to the front, so
        ' panTitolo is placed first and panMain, at index 0, is placed last.
        Me.Controls.SetChildIndex(Me.panMain, 0)
        Me.Controls.SetChildIndex(Me.panConsole, 1)
        Me.Controls.SetChildIndex(Me.panTitolo, 2)

        ' Everything below uses the running application's singletons, so it is skipped when the
        ' form is open in the designer.
        If Not BaseApp.DesignMode Then
            BaseApp.FixDefaultFont(Me.Controls)

            ' With an empty locale dataset the type, check-list and icon combos are left unbound
            ' and empty.
            If BaseApp.Current.LocaleDataSet.Tables.Count > 0 Then
                Me.comTipo.ImageList = absIconManager.Current.CreateImageList("NormaTipo", enIconState.IconOnly, enIconSize.Size16x16, True)
                Me.bsLocaleTipo.DataSource = BaseApp.Current.LocaleDataSet
                Me.bsLocaleTipo.DataMember = "NormaTipo"
                Me.comTipo.DisplayMember = "DS"
                Me.comTipo.ValueMember = "CI"
                Me.comTipo.DataSource = Me.bsLocaleTipo
                Me.comTipo.DisplayIconMember = "IconIndex"

                ' The check-list combo gets plain text items from the DS column rather than a
                ' binding, and stays empty if that table is missing.
                If BaseApp.Current.LocaleDataSet.Tables.Contains("NormaTipoCheckList") Then
                    For Each rw As DataRow In BaseApp.Current.LocaleDataSet.Tables("NormaTipoCheckList").Rows
                        Me.comTipoCheckList.Items.Add(rw("DS").ToString)
                    Next
                End If

                Me.comIcona.ImageList = absIconManager.Current.CreateImageList("NormaIcona", enIconState.IconOnly, enIconSize.Size16x16, True)
                Me.bsLocaleIcona.DataSource = BaseApp.Current.LocaleDataSet
                Me.bsLocaleIcona.DataMember = "NormaIcona"
                Me.comIcona.DisplayMember = "DS"
                Me.comIcona.ValueMember = "CI"
                Me.comIcona.DataSource = Me.bsLocaleIcona
                Me.comIcona.DisplayIconMember = "IconIndex"
            End If

            ' grdStats is placed into P2 here at run time and fills it.
            Me.P2.Controls.Add(Me.grdStats)
            Me.grdStats.Dock = DockStyle.Fill
        End If

    End Sub

#Region "proprietà"

    Protected Overrides Function proInit() As Boolean
        ' A new dataset is assigned before the base initialisation, which presumably loads data
        ' into ConsumerDataSource.
        Me.ConsumerDataSource = New cemfuDataSet

        ' Filter, sort and options must be set before Init, which reads them to fill the locale
        ' combo.
        comLocale.Filter = " flEnabled = True "
        comLocale.Sort = " OrderEU ASC "
        comLocale.Compatibility = "Norma"
        comLocale.ShowDSExtendedValue = True
        comLocale.Init()

        Return MyBase.proInit()
    End Function

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Protected Overrides ReadOnly Property FactoryConfiguration As String
        Get
            Return "cemfu.sqlclient"
        End Get
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Protected Overrides ReadOnly Property FactoryDataPath As String
        Get
            Return My.Application.Info.DirectoryPath
        End Get
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Protected Overrides ReadOnly Property DataMemberTable As String
        Get
            Return "Norma"
        End Get
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Default Public Overrides Property ExtraParameters(sKey As String) As Object
        Get
            Return MyBase.ExtraParameters(sKey)
        End Get
        Set(value As Object)
            MyBase.ExtraParameters(sKey) = value
            ' Only the key "TIPO", compared case-sensitively, also updates Tipologia. The value is
            ' stored in the base first, and a Nothing value is stored but leaves Tipologia as it
            ' was.
            If sKey = "TIPO" And (Not value Is Nothing) Then
                Me.Tipologia = value.ToString
            End If
        End Set
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overrides Property CI As String
        Get
            ' Reading returns the text box while the setter writes only to the base, so a value
            ' set here is not what the getter returns until the text box shows it.
            Return Me.txtCI.Text
        End Get
        Protected Set(ByVal Value As String)
            MyBase.CI = Value
        End Set
    End Property

    Protected Overrides Sub proUpdateTitle()
        Dim Tip As String = Me.GetTipologiaDS.ToLowerInvariant
        ' Example: with Tipologia "DIR" and CI "X" the format gives "Proprietà direttiva X". A new
        ' record omits the code.
        Dim NCI As String = If(isNew, String.Empty, Me.CI)
        Dim TitleText As String = BaseApp.GetStringFormat("Proprietà {0} {1}", Tip, NCI)

        MyBase.Text = TitleText

    End Sub

#End Region

#Region "Eventi veri e propri"

    Protected Overrides Function proERRUnsaved() As Boolean
        ' Check lists ("CKL") use a separate event number, one above the one used for every other
        ' type. The same split is used by the two methods below.
        If Me.Tipologia = "CKL" Then
            Return Current.EventMan.Generate(11851, Me.CI)
        Else
            Return Current.EventMan.Generate(11850, Me.CI)
        End If
    End Function

    Protected Overrides Function proERRValidation(sDettagli As String) As Boolean
        If Me.Tipologia = "CKL" Then
            Return Current.EventMan.Generate(11861, sDettagli)
        Else
            Return Current.EventMan.Generate(11860, sDettagli)
        End If
    End Function

    Protected Overrides Function proERRUpdateItem(ex As Exception) As Boolean

        ' Each type has three outcomes: no exception, a concurrency conflict that is recognised by
        ' its type, and any other exception.
        If Me.Tipologia = "CKL" Then
            If ex Is Nothing Then
                Return Current.EventMan.Generate(11845, Me.CI)
            ElseIf TypeOf ex Is System.Data.DBConcurrencyException Then
                Return Current.EventMan.Generate(11847, ex, Me.CI)
            Else
                Return Current.EventMan.Generate(11846, ex, Me.CI)
            End If
        Else

            If ex Is Nothing Then
                Return Current.EventMan.Generate(11840, Me.CI)
            ElseIf TypeOf ex Is System.Data.DBConcurrencyException Then
                Return Current.EventMan.Generate(11842, ex, Me.CI)
            Else
                Return Current.EventMan.Generate(11841, ex, Me.CI)
            End If
        End If

    End Function

    Private Sub frmProNorma_eAfterNewItem(sender As Object, e As FactoryConsumerCancelEventArgs) Handles Me.eAfterNewItem
        Dim GUIDSOC As Guid

        ' Company and localisation are filled only when the new row has no company yet. An empty
        ' BaseApp.Localisation gives "IT", and otherwise the value is upper-cased, so "en" becomes
        ' "EN".
        If e.RowNew.IsNull("GUIDP_Societa") Then
            GUIDSOC = Current.GlobalGUID("Societa")
            e.RowNew("GUIDP_Societa") = GUIDSOC
            If String.IsNullOrEmpty(BaseApp.Localisation) Then
                e.RowNew("Localizzazione") = "IT"
            Else
                e.RowNew("Localizzazione") = BaseApp.Localisation.ToUpperInvariant
            End If


        End If

        ' The screen is refreshed before Tipo is written. An empty Tipologia leaves the row's
        ' existing Tipo untouched.
        Me.proUpdateTipologia()

        If Not String.IsNullOrEmpty(Me.Tipologia) Then
            e.RowNew("Tipo") = Me.Tipologia
        End If

    End Sub

    Private Sub frmProNorma_eAfterSync(sender As Object, e As FactoryConsumerCancelEventArgs) Handles Me.eAfterSync
        Dim strSQLConnectionString As String
        Dim oContatori As clContatore
        Dim strContatore As String
        Dim CEMDataSet As cemfuDataSet

        '===================================================
        ' contatori
        '===================================================
        If Not (Me.txtCI.ReadOnly) Then
            ' The dataset is handed to clContatore and then assigned back to ConsumerDataSource.
            CEMDataSet = Me.ConsumerDataSource
            strSQLConnectionString = BaseApp.Current.ConnectionMan.MyConnection("Counter").ConnectionString
            oContatori = New clContatore(strSQLConnectionString, CEMDataSet)
            Me.ConsumerDataSource = CEMDataSet
            ' Counts the Requisito rows linked to this record's GUID. Only "000" or "001" keep CI
            ' editable, and any other result makes it read-only.
            strContatore = oContatori.GetCounter("Requisito", "GUIDP_Norma = '" & Me.GUID.ToString & "'")
            If strContatore = "000" Or strContatore = "001" Then
                '' ok : contatore vuoto o con 1 elemento
            Else
                Me.txtCI.ReadOnly = True
            End If

        End If

        ' After a sync the stored Tipo wins over any earlier parameter or selection, and a null
        ' Tipo keeps the current value.
        If Not (e.RowNew.IsNull("Tipo")) Then
            Me.Tipologia = e.RowNew("Tipo")
        End If

        Me.proUpdateTipologia()

    End Sub

    Private Sub frmProNorma_eValidateFieldValue(sender As Object, e As FieldValueCancelEventArgs) Handles Me.eValidateFieldValue
        With Current.EventMan
            Select Case e.Field.ToUpperInvariant
                ' CI, TIPO and AREA are required. The condition passed is true when the value is
                ' Nothing, empty or only whitespace, and the resulting message goes back through
                ' e.ErrorMessage.
                Case "CI", "TIPO", "AREA"
                    e.ErrorMessage = .ValidateField((e.Value Is Nothing OrElse String.IsNullOrEmpty(e.Value.ToString.Trim)), Me.DataMemberTable, e.Field, enFieldErrorType.NullValue)
            End Select
        End With

    End Sub
#End Region

    Private Sub T1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles T1.SelectedIndexChanged
        ' Switching tabs rewrites the help text for the newly selected tab.
        Me.proUpdateTab()
    End Sub

    Private Sub comTipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comTipo.SelectedIndexChanged
        If comTipo.SelectedValue IsNot Nothing Then
            ' Upper-casing makes the selected value match the codes tested in GetTipologiaDS and
            ' proUpdateTipologia, so "reg" becomes "REG".
            Me.Tipologia = comTipo.SelectedValue.ToString.ToUpperInvariant
        End If
    End Sub


    Public Overloads Overrides Function GeneraMostraErrore() As enAutorizzazioneElevata
        Dim ID As Integer = Me.AutorizzazioneMinimaRichiesta.ID

        ' For the two authorizations this form requests, another user's authorization is asked
        ' for. Any other ID falls back to the base behaviour.
        Select Case ID
            Case 11805, 11855
                Return clUtente.CurrentUser.GetAuthorizationFromAnotherUser(ID, Me.AutorizzazioneMinimaRichiesta, clUtente.CurrentUser.ToString)
            Case Else
                Return MyBase.GeneraMostraErrore()
        End Select

    End Function

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overrides ReadOnly Property AutorizzazioneMinimaRichiesta As clAutorizzazioneUtente
        Get
            ' Computed on first read and never reset, so later changes to isNew do not change the
            ' result. New records use 11855 and existing ones 11805, and if the library has no
            ' entry for that ID the base value is used.
            If cAutMin Is Nothing Then

                If Me.isNew Then
                    cAutMin = clUtente.LibreriaAutorizzazioni(11855)
                Else
                    cAutMin = clUtente.LibreriaAutorizzazioni(11805)
                End If

                If cAutMin Is Nothing Then
                    cAutMin = MyBase.AutorizzazioneMinimaRichiesta
                End If
            End If
            Return cAutMin
        End Get
    End Property

#Region "Controlli"

    Public Overrides Sub AbilitaControlli()
        ' Records whose GUID matches one of five global keys get special handling. When the
        ' authorization ID is 11899, neither the locking nor the base enabling runs.
        If Me.GUID = Current.GlobalGUID("98/37/CE") Or Me.GUID = Current.GlobalGUID("2006/42/CE") Or Me.GUID = Current.GlobalGUID("2006/42/EC") Or Me.GUID = Current.GlobalGUID("Regolamento (UE) 2023/1230") Or Me.GUID = Current.GlobalGUID("Regulation (EU) 2023/1230") Then
                If Me.AutorizzazioneUtente.ID <> 11899 Then
                    Me.comIcona.Enabled = False
                    Me.comTipo.Enabled = False
                    Me.cheflObsoleto.Enabled = False
                    Me.comLocale.Enabled = False

                    Me.txtArea.ReadOnly = True
                    Me.txtCI.ReadOnly = True
                    Me.txtDS.ReadOnly = True

                    ' Setting IsSys also switches the icon to its "SYS" variant through
                    ' priChangeIcon.
                    Me.IsSys = True
                End If

        Else
            MyBase.AbilitaControlli()
        End If


    End Sub

    Protected Overrides Sub proBindControl(ctrl As Control, sCampo As String, ByRef bs As BindingSource)
        Dim bind As Binding

        ' ucComboBox is tested first so that it always takes the base binding, whatever its
        ' relation to ComboBox.
        If TypeOf (ctrl) Is ucComboBox Then
            MyBase.proBindControl(ctrl, sCampo, bs)
        ElseIf TypeOf (ctrl) Is ComboBox Then
            If DirectCast(ctrl, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then
                ' An editable ComboBox is bound on Text with OnPropertyChanged, so each keystroke
                ' is pushed to the field, and DBNull is the null value for the binding.
                bind = New Binding("Text", bs, sCampo, True, DataSourceUpdateMode.OnPropertyChanged, Convert.DBNull)
                MyBase.proBindControl(ctrl, sCampo, bind)
            Else
                MyBase.proBindControl(ctrl, sCampo, bs)
            End If
        Else
            MyBase.proBindControl(ctrl, sCampo, bs)
        End If


    End Sub

#End Region

#Region "Gestione Icone"

    Private boIsSys As Boolean = False

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property IsSys As Boolean
        Get
            Return boIsSys
        End Get
        Protected Set(value As Boolean)
            ' Both this setter and Tipologia's redraw the icon only on a real change, so assigning
            ' the same value costs nothing.
            If value <> boIsSys Then
                boIsSys = value
                Me.priChangeIcon()
            End If
        End Set
    End Property

    Private sTipologia As String = String.Empty
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Protected Property Tipologia As String
        Get
            Return sTipologia
        End Get
        Set(value As String)
            If value <> sTipologia Then
                sTipologia = value
                Me.priChangeIcon()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The code is compared in upper case. Any code other than DIR, REG or CKL, including an empty
    ''' one, is shown as "Norma".
    ''' </summary>
    Protected Function GetTipologiaDS() As String
        Select Case sTipologia.ToUpperInvariant
            Case "DIR"
                Return BaseApp.GetString("Direttiva")
            Case "REG"
                Return BaseApp.GetString("Regolamento")
            Case "CKL"
                Return BaseApp.GetString("Check list")
            Case Else
                Return BaseApp.GetString("Norma")
        End Select

    End Function

    ''' <summary>
    ''' The title and tab text are rebuilt first, then the labels. For "CKL" the check-list combo
    ''' replaces the type combo, and bsLocaleTipo shows only the CKL entry. Every other type hides
    ''' the check-list combo and excludes CKL from the list.
    ''' </summary>
    Protected Sub proUpdateTipologia()
        Dim DS, Tip As String

        Me.proUpdateTitle()
        Me.proUpdateTab()

        DS = Me.GetTipologiaDS()
        Me.labCI.Text = DS & ":"
        Me.panDS.Text = " " & BaseApp.GetString("Descrizione") & " " & DS.ToLowerInvariant & " "
        Tip = sTipologia.ToUpperInvariant
        Select Case Tip
            Case "DIR"
                Me.cheflObsoleto.Text = BaseApp.GetString("Direttiva obsoleta")

                Me.comTipoCheckList.Visible = False
                Me.labTipo.Visible = True
                Me.comTipo.Visible = True
                Me.bsLocaleTipo.Filter = " CI <> 'CKL' "

            Case "REG"
                Me.cheflObsoleto.Text = BaseApp.GetString("Regolamento obsoleto")

                Me.comTipoCheckList.Visible = False
                Me.labTipo.Visible = True
                Me.comTipo.Visible = True
                Me.bsLocaleTipo.Filter = " CI <> 'CKL' "

            Case "CKL"
                Me.cheflObsoleto.Text = BaseApp.GetString("Check list obsoleta")

                Me.comTipoCheckList.Visible = True
                Me.labTipo.Visible = False
                Me.comTipo.Visible = False
                Me.bsLocaleTipo.Filter = " CI = 'CKL' "

            Case Else
                Me.cheflObsoleto.Text = BaseApp.GetString("Norma obsoleta")

                Me.comTipoCheckList.Visible = False
                Me.labTipo.Visible = True
                Me.comTipo.Visible = True
                Me.bsLocaleTipo.Filter = " CI <> 'CKL' "

        End Select

    End Sub

    Private Sub priChangeIcon()
        Dim sSys, sKey As String
        Dim img As Image

        If Me.comTipo.SelectedValue IsNot Nothing Then Me.comTipo.SelectedValue.ToString()
        sSys = If(Me.IsSys, "SYS", "ZZZ")
        ' Example: Tipologia "REG" on a record that is not a system record gives the key
        ' "NorREGZZZ". If the 32x32 library has no such image, the previous icon stays.
        sKey = "Nor" & Me.Tipologia & sSys
        img = absIconManager.Current.Library(enIconSize.Size32x32).Images(sKey)
        If img IsNot Nothing Then
            Me.picIco.BackgroundImage = img
        End If

    End Sub

#End Region

#Region "Tab"

    ''' <summary>
    ''' Index 0 and 1 add a line for the General and Statistics tabs. Any other index, including -1
    ''' when no tab is selected, leaves only the header line.
    ''' </summary>
    Protected Sub proUpdateTab(iIndice As Integer)
        Dim sJunk, DS As String

        DS = Me.GetTipologiaDS.ToLowerInvariant
        sJunk = BaseApp.GetStringFormat("Proprietà {0} {1}", DS, System.Environment.NewLine)

        Select Case iIndice
            Case 0
                sJunk &= BaseApp.GetStringFormat("Scheda ""Generale"": nome della {0} e altre informazioni.", BaseApp.GetString("Norma").ToLowerInvariant)
            Case 1
                sJunk &= BaseApp.GetString("Scheda ""Statistiche"": varie statistiche di utilizzo.")
        End Select

        Me.labJunk.Text = sJunk

    End Sub

    Protected Sub proUpdateTab()
        ' The overload without an argument uses whichever tab is currently selected in T1.
        Me.proUpdateTab(Me.T1.SelectedIndex)
    End Sub

#End Region

End Class
