' Shows a licence picker dialog that lists the rows of a caller-supplied DataSet and reports the
' chosen row through read-only properties. The caller must assign Licenses before the form loads,
' because Load picks the grid layout and source table from it: an "Order" table is preferred, then
' a "purchase" table, otherwise the grid is disabled. Each selection change copies the row's
' access code, type, start date and counters into the properties, and those setters recompute
' whether the OK and Revoke buttons are enabled. Two grid callbacks turn dates and type codes into
' display text, and the constructor applies fonts, theme and help setup only outside the designer.
Imports BrightIdeasSoftware

Imports Jallavik.Framework
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI.List.Events

Namespace Nduja
Public Class frmScegliLicenza
    Implements IAppWinStyle


    '-----------------------------------------------------------------------------
    ' CLASS MEMBERS
    '
    ' Class member used in Public Read/Write Properties
    '-----------------------------------------------------------------------------
    Private sAccessCode As String = String.Empty
    Private sPreferredType As String = String.Empty
    Private dtPreferredStartedAt As Date = Date.MinValue
    ''' <summary>
    ''' The three counters are filled from the selected row, with a NULL cell read as 0; together
    ''' with the access code they drive the OK and Revoke buttons.
    ''' </summary>
    Private iTotValid As Integer = 0
    Private iTotActivated As Integer = 0
    Private iTotRenews As Integer = 0
    Private dsLicenses As DataSet = Nothing

    ' Class member used for internal purpose

    '-----------------------------------------------------------------------------
    ' CLASS PROPERTIES
    '
    ' Public Read/Write
    '-----------------------------------------------------------------------------
    Public ReadOnly Property TitleControls As Control() Implements IAppWinStyle.TitleControls
        Get
            ' Only the title panel is given to IAppWinStyle as the form's title area.
            Return New Control() {panTitolo}
        End Get
    End Property

    <ComponentModel.Browsable(False), ComponentModel.Localizable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property AccessCode As String
        Get
            Return sAccessCode
        End Get
        Private Set(ByVal value As String)
            sAccessCode = value
            ' OK needs a non-empty access code and at least one valid licence; this setter's
            ' Revoke rule ignores TotRenews, but in grdLicences_SelectedIndexChanged the TotRenews
            ' setter runs last, so its rule decides the final button state.
            buOk.Enabled = (Not String.IsNullOrEmpty(sAccessCode) AndAlso TotValid > 0)
            buRevoke.Enabled = (Not String.IsNullOrEmpty(sAccessCode) AndAlso TotValid = 0 AndAlso TotActivated > 0)
        End Set
    End Property

    <ComponentModel.Browsable(False), ComponentModel.Localizable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property PreferredType As String
        Get
            Return sPreferredType
        End Get
        Private Set(ByVal value As String)
            sPreferredType = value
        End Set
    End Property

    <ComponentModel.Browsable(False), ComponentModel.Localizable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property PreferredStartedAt As Date
        Get
            Return dtPreferredStartedAt
        End Get
        Private Set(ByVal value As Date)
            dtPreferredStartedAt = value
        End Set
    End Property

    <ComponentModel.Browsable(False), ComponentModel.Localizable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property TotValid As Integer
        Get
            Return iTotValid
        End Get
        Private Set(ByVal value As Integer)
            iTotValid = value
            buOk.Enabled = (Not String.IsNullOrEmpty(AccessCode) AndAlso iTotValid > 0)
            ' TotRenews may still hold the previous row's value here, which is why the selection
            ' handler always assigns TotRenews afterwards. Example: code "X", tot_valid 2,
            ' tot_activated 1, tot_renews 1 enables both OK and Revoke.
            buRevoke.Enabled = (Not String.IsNullOrEmpty(AccessCode) AndAlso (iTotValid = 0 Or TotRenews > 0) AndAlso TotActivated > 0)
        End Set
    End Property

    <ComponentModel.Browsable(False), ComponentModel.Localizable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property TotActivated As Integer
        Get
            Return iTotActivated
        End Get
        Private Set(ByVal value As Integer)
            iTotActivated = value
            buOk.Enabled = (Not String.IsNullOrEmpty(AccessCode) AndAlso TotValid > 0)
            ' Revoke needs an access code, at least one activation, and either no valid licences
            ' left or at least one renewal.
            buRevoke.Enabled = (Not String.IsNullOrEmpty(AccessCode) AndAlso (TotValid = 0 Or TotRenews > 0) AndAlso iTotActivated > 0)
        End Set
    End Property

    <ComponentModel.Browsable(False), ComponentModel.Localizable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property TotRenews As Integer
        Get
            Return iTotRenews
        End Get
        Private Set(ByVal value As Integer)
            iTotRenews = value
            buOk.Enabled = (Not String.IsNullOrEmpty(AccessCode) AndAlso TotValid > 0)
            buRevoke.Enabled = (Not String.IsNullOrEmpty(AccessCode) AndAlso (TotValid = 0 Or iTotRenews > 0) AndAlso iTotActivated > 0)
        End Set
    End Property

    <ComponentModel.Browsable(False), ComponentModel.Localizable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Licenses As DataSet
        Get
            Return dsLicenses
        End Get
        Set(ByVal value As DataSet)
            ' This is the only property with a public setter; it supplies the data that Load binds
            ' to the grid.
            dsLicenses = value
        End Set
    End Property


    '-----------------------------------------------------------------------------
    ' CLASS EXCEPTION LISTENERS
    '
    ' Intercetta (Handles) gli errori non trattati nella chiamata successiva
    '-----------------------------------------------------------------------------


    '-----------------------------------------------------------------------------
    ' CLASS EVENT LISTENERS
    '
    ' Intercetta (Handles) gli eventi nella chiamata successiva
    ' (thanks a lot Asp)
    '-----------------------------------------------------------------------------
    Private Sub frmScegliLicenza_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub frmScegliLicenza_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Setup licence grid
            grdLicences.ColumnCheckVisible = False
            grdLicences.ColumnRadioVisible = True
            grdLicences.ColumnIconVisible = False
            ' "Order" wins if both tables exist. If LoadLayout returns False, no data source is
            ' set and the grid stays enabled but empty. A Nothing DataSet throws here and is only
            ' logged.
            If Licenses.Tables.Contains("Order") Then
                If grdLicences.LoadLayout("NDUJA.CHOOSE", False) Then
                    grdLicences.SetDataSource(Licenses, "Order")
                End If
            ElseIf Licenses.Tables.Contains("purchase") Then
                If grdLicences.LoadLayout("NDUJA.ALFRED.CHOOSE", False) Then
                    grdLicences.SetDataSource(Licenses, "purchase")
                End If
            Else
                grdLicences.Enabled = False
            End If

        Catch ex As System.Exception
            'Loggo e continuo, al diavolo il form scalcinato!
            BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Err, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Dates are converted to local time and shown as short dates. For "TIPO", only "DKT" becomes
    ''' "Desktop" and every other value becomes "Client". For "type", the text is a resource looked
    ''' up under "license_type_" plus the raw value.
    ''' </summary>
    Private Sub grdLicences_CustomAspectToStringConverting(sender As Object, e As DataListViewValueCancelEventArgs) Handles grdLicences.CustomAspectToStringConverting
        If e.Value Is Nothing = False Then
            If TypeOf e.Value Is Date Then
                e.Format = CDate(e.Value).ToLocalTime.ToShortDateString
            Else
                If e.Column = "TIPO" Then
                    e.Format = If(e.Value = "DKT", "Desktop", "Client")
                ElseIf e.Column = "type" Then
                    e.Format = BaseApp.GetString("license_type_" & e.Value)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the text shown for the "type" column. A NULL type gives an empty string. When the row
    ''' has a non-null licence_renews_id and the looked-up text is non-empty, the text gets an
    ''' "Update " prefix; for example, a lookup of "Annual" becomes "Update Annual".
    ''' </summary>
    Private Sub grdLicences_StateAspectGetting(sender As Object, e As DataListViewValueCancelEventArgs) Handles grdLicences.StateAspectGetting
        If e.Column = "type" Then
            Dim row As DataRow = grdLicences.ObjectToDataRow(e.RowObject)
            If row IsNot Nothing AndAlso row.Table.Columns.Contains("type") Then
                Dim type As String = If(row.IsNull("type"), String.Empty, BaseApp.GetString("license_type_" & row.Field(Of String)("type")))
                If String.IsNullOrEmpty(type) = False AndAlso row.Table.Columns.Contains("licence_renews_id") AndAlso row.IsNull("licence_renews_id") = False Then
                    type = "Update " & type
                End If
                e.Value = type
            End If
        End If
    End Sub

    Private Sub grdLicences_SelectedIndexChanged(sender As Object, e As EventArgs) Handles grdLicences.SelectedIndexChanged
        ' A Nothing result is treated as "no selection" and clears every output.
        Dim selected As DataRow = grdLicences.ObjectToDataRow

        ' These values are reset first so that an "Order" row or an empty selection never keeps
        ' the type and start date of an earlier "purchase" row.
        PreferredType = String.Empty
        PreferredStartedAt = Date.MinValue

        If selected Is Nothing Then
            AccessCode = String.Empty
            TotValid = 0
            TotActivated = 0
            TotRenews = 0
        Else
            If selected.Table.TableName = "Order" Then
                AccessCode = If(selected.IsNull("CODICEACCESSO"), String.Empty, selected.Field(Of String)("CODICEACCESSO"))
                TotValid = If(selected.IsNull("Available"), 0, selected.Field(Of Integer)("Available"))
                TotActivated = If(selected.IsNull("Used"), 0, selected.Field(Of Integer)("Used"))
                ' "Order" rows have no renewal column, so a zero here means Revoke is enabled only
                ' when Available is 0 and Used is above 0.
                TotRenews = 0
            ElseIf selected.Table.TableName = "purchase" Then
                AccessCode = If(selected.IsNull("purchase_access_code"), String.Empty, selected.Field(Of String)("purchase_access_code"))
                PreferredType = If(selected.IsNull("type"), String.Empty, selected.Field(Of String)("type"))
                PreferredStartedAt = If(selected.IsNull("started_at"), Date.MinValue, selected.Field(Of Date)("started_at"))
                TotValid = If(selected.IsNull("tot_valid"), 0, selected.Field(Of Integer)("tot_valid"))
                TotActivated = If(selected.IsNull("tot_activated"), 0, selected.Field(Of Integer)("tot_activated"))
                ' TotRenews is assigned last on purpose, because its setter sees the final values
                ' of all three counters and the access code. Example: tot_valid 0, tot_activated
                ' 3, tot_renews 0 disables OK and enables Revoke.
                TotRenews = If(selected.IsNull("tot_renews"), 0, selected.Field(Of Integer)("tot_renews"))
            Else
                ' A row from any other table is treated like an empty selection.
                AccessCode = String.Empty
                TotValid = 0
                TotActivated = 0
                TotRenews = 0
            End If
        End If
    End Sub

    Private Sub buHelp_Click(sender As Object, e As EventArgs) Handles buHelp.Click
        ' Uses the namespace and keyword set in the constructor; without a keyword the button is
        ' hidden and this handler cannot be reached by clicking.
        Windows.Forms.Help.ShowHelp(Me, hlpProv.HelpNamespace, hlpProv.GetHelpKeyword(Me))
    End Sub


    '-----------------------------------------------------------------------------
    ' CLASS CONSTRUCTOR
    '
    '-----------------------------------------------------------------------------
    Public Sub New()

        ' Required by the Windows Form Designer
        InitializeComponent()

        ' Se siamo fuori dal designer
        If BaseApp.DesignMode = False Then

            ' Correggo i font design-time
            BaseApp.FixDefaultFont(Me.Controls)

            ' Messo qui perchè in caso di molti controlli
            ' si vede troppo il disegno dei font multipli...
            Me.Text &= " - " & BaseApp.Current.WindowsTitle

            ' If I have a Theme Manager, apply Icon and Style
            If BaseApp.Current.ThemeMan IsNot Nothing Then

                ' Themed Application Icon
                Me.Icon = BaseApp.Current.ThemeMan.ApplicationIcon(EasyRender.ApplicationUIElement.Default)

                ' Themed Style to form
                BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)

            End If ' End If theme manager found

            ' Get the mapto value
            Dim KeyWord As Object = BaseApp.Current.GlobalObject("HelpPage." & Me.Name)

            ' If the form has an help keyword, use it
            If KeyWord IsNot Nothing Then

                ' Help is wired only when a "HelpPage." plus form-name entry exists in the global
                ' objects; its value becomes the topic keyword used by F1 and by the Help button.
                hlpProv.HelpNamespace = BaseApp.HelpFile
                hlpProv.SetHelpKeyword(Me, KeyWord.ToString)
                hlpProv.SetHelpNavigator(Me, HelpNavigator.Topic)
                hlpProv.SetShowHelp(Me, True)
                buHelp.Visible = True

            Else

                ' Without a keyword the help provider is left unconfigured, so the button is
                ' hidden rather than opening a help file with no topic.
                buHelp.Visible = False

            End If ' End if form has an help keyword

        End If ' End if we are not in design mode

    End Sub

End Class
End Namespace
