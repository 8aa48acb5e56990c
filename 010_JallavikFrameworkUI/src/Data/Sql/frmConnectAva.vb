' Windows Forms dialog for viewing and editing a SQL Server connection string, testing it and
' optionally exporting a key file through a connection manager. The constructor picks the manager,
' either the one passed in or the application's current one, then applies the theme, font, save
' filter and help setup. The caller must set ConnectionString before the form loads. Load parses
' it into a SqlConnectionStringBuilder shown in the property grid, and each grid edit is copied
' back to ConnectionString and the text box, where the caller can read it afterwards.
Namespace Data.Sql
Public Class frmConnectAva
    Implements Framework.App.IAppWinStyle

    ''' <summary>
    ''' Stays Nothing when Load finds an empty ConnectionString, so PropertyValueChanged and buTest
    ''' rely on the controls being disabled in that case.
    ''' </summary>
    Private bldConnectionString As System.Data.SqlClient.SqlConnectionStringBuilder = Nothing
    Private sConnectionString As String = String.Empty
    Private cConnectionMan As Jallavik.Framework.Data.Sql.clConnectionManager
#Region "PROPRIETA'"
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.Localizable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property ConnectionString As String
        Get
            Return Me.sConnectionString
        End Get
        Set(value As String)
            Me.sConnectionString = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.Localizable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property ConnectionMan As Jallavik.Framework.Data.Sql.clConnectionManager
        Get
            Return Me.cConnectionMan
        End Get
        Protected Set(value As Jallavik.Framework.Data.Sql.clConnectionManager)
            Me.cConnectionMan = value
        End Set
    End Property
#End Region
#Region "EVENTI"
    Private Sub frmConnectAva_Load(sender As Object, e As System.EventArgs) _
        Handles Me.Load

        ' With no string there is nothing to parse, so every top-level control is disabled and the
        ' grid and test button cannot reach the null builder.
        If String.IsNullOrEmpty(Me.ConnectionString) Then
            For Each panC As Control In Me.Controls
                panC.Enabled = False
            Next panC
        Else
            ' A malformed connection string makes the builder constructor throw here, during Load.
            Me.bldConnectionString = New System.Data.SqlClient.SqlConnectionStringBuilder(Me.ConnectionString)
            ' Shows the builder's rebuilt form of the string, which can differ in key order or
            ' spelling from the input.
            Me.txtConnection.Text = Me.bldConnectionString.ConnectionString
            ' The grid edits the builder object directly, so its ConnectionString always reflects
            ' the latest edit.
            Me.proConnection.SelectedObject = Me.bldConnectionString
        End If

    End Sub

    Private Sub proConnection_PropertyValueChanged(s As Object, e As System.Windows.Forms.PropertyValueChangedEventArgs) _
        Handles proConnection.PropertyValueChanged
        ' Keeps the public property in step with the grid; without this the caller would get back
        ' the original string.
        Me.ConnectionString = Me.bldConnectionString.ConnectionString
        Me.txtConnection.Text = Me.ConnectionString
    End Sub

    Private Sub buTest_Click(sender As System.Object, e As System.EventArgs) _
        Handles buTest.Click

        ' Tests the builder's current string, not the stored property; the third argument is the
        ' negation of CheckDatabaseFile.
        Me.ConnectionMan.TestConnection(Me.bldConnectionString.ConnectionString, False, Not Me.ConnectionMan.CheckDatabaseFile())

        ' AndAlso short-circuits, so the save dialog opens only after a Yes, and the export runs
        ' only on OK with a non-empty file name.
        If Framework.App.BaseApp.Current.EventMan.Display() = Jallavik.Framework.Core.Log.enMsgBoxResult.Yes AndAlso
            Me.diaSave.ShowDialog() = System.Windows.Forms.DialogResult.OK AndAlso
            Not String.IsNullOrEmpty(Me.diaSave.FileName) Then
            Me.ConnectionMan.ExportKey(Me.diaSave.FileName)
            Framework.App.BaseApp.Current.EventMan.Display()
        End If

    End Sub

    Private Sub buHelp_Click(sender As System.Object, e As System.EventArgs) _
        Handles buHelp.Click

        ' Uses the namespace and keyword set in the constructor; the button is hidden when no help
        ' page was found.
        System.Windows.Forms.Help.ShowHelp(Me, Me.hlpProv.HelpNamespace, Me.hlpProv.GetHelpKeyword(Me))

    End Sub

#End Region

#Region "COSTRUTTORI"
    ''' <summary>
    ''' The manager is stored before InitializeComponent; if it is Nothing, a fallback is chosen
    ''' below at run time.
    ''' </summary>
    Public Sub New(ByRef cConnectionManNEW As Jallavik.Framework.Data.Sql.clConnectionManager)

        ' Chiamata richiesta da Progettazione Windows Form.
        Me.cConnectionMan = cConnectionManNEW
        Me.InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        If Not Framework.App.BaseApp.DesignMode Then
            ' Non dare eccezione se connection manager non settato. Pannello puo' essere solo 
            ' per info, per generare o eventuali istruzioni relative a file di connessione (richieste anche no status)
            If Me.ConnectionMan Is Nothing Then
                ' A non-empty ConnectionKey selects the manager for that key; otherwise the
                ' default manager is used.
                If Not String.IsNullOrEmpty(Framework.App.BaseApp.Current.ConnectionKey) Then
                    Me.ConnectionMan = Framework.App.BaseApp.Current.ConnectionMan(Framework.App.BaseApp.Current.ConnectionKey)
                Else
                    Me.ConnectionMan = Framework.App.BaseApp.Current.ConnectionMan
                End If
            End If

            Me.Text &= " - " & Framework.App.BaseApp.Current.WindowsTitle

            ' Adds a profile line to the label only when the manager has a key.
            If Not String.IsNullOrEmpty(Me.ConnectionMan.Key) Then
                Me.labJunk.Text &= System.Environment.NewLine & Framework.App.BaseApp.GetStringFormat("Profilo: {0}", Me.ConnectionMan.Key)
            End If

            ' Stile
            If Not Framework.App.BaseApp.Current.ThemeMan Is Nothing Then
                Framework.App.BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
            End If

            Framework.App.BaseApp.FixDefaultFont(Me.Controls)

            ' AddExtension appends the filter's extension when the user types a name without one.
            Me.diaSave.Filter = Framework.App.BaseApp.Current.GetDialogFilter("REG")
            Me.diaSave.AddExtension = True

            ' Help
            Dim sHelp As Object = Framework.App.BaseApp.Current.GlobalObject("HelpPage." & Me.Name)
            ' The lookup key is "HelpPage." plus the form name, e.g. "HelpPage.frmConnectAva".
            If Not sHelp Is Nothing Then
                Me.hlpProv.HelpNamespace = Framework.App.BaseApp.HelpFile
                Me.hlpProv.SetHelpKeyword(Me, sHelp.ToString)
                Me.hlpProv.SetHelpNavigator(Me, HelpNavigator.Topic)
                Me.hlpProv.SetShowHelp(Me, True)
                Me.buHelp.Visible = True
            Else
                Me.buHelp.Visible = False
            End If

        End If

    End Sub
#End Region

#Region "IAPPWINSTYLE"
    Public ReadOnly Property TitleControls As System.Windows.Forms.Control() Implements Framework.App.IAppWinStyle.TitleControls
        Get
            ' Gives the title panel to the style code as the form's title area.
            Return New Control() {panTitolo}
        End Get
    End Property
#End Region

End Class
End Namespace
