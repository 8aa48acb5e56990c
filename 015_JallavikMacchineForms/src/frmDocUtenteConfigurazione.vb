' Edits the per-user and global rows of the UtenteConfigurazione table. Init binds a user combo
' and the grid to one dataset, and the two radio buttons and the combo only switch the grid filter
' between rows with no user and rows of the chosen user. Adding or viewing a row opens a separate
' form through the form manager and passes a flag that is set when Ctrl+Alt+Shift are held on the
' Add toolbar button. The same flag decides whether the value box hides rows whose key contains
' "Wasabi". The Tools drop-down runs two maintenance tasks behind confirmation events, and the
' eSync and eUpdate handlers add the child table to the commands they receive.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.List
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Macchine.Datasets
Imports System.Windows.Forms
Imports Jallavik.Framework.UI.DockingSuite
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Macchine.Core.WinManager.Events
Imports Jallavik.Framework.UI.FormManager
Imports System.Text

''' <summary>
''' Implements ISupportsEdit so the host's edit commands reach Delete and ShowProperties; every
''' other edit command reports itself unavailable.
''' </summary>
<Framework.App.CALVIVANWindow("UtenteConfigurazione.doc", False)> Public Class frmDocUtenteConfigurazione
  Inherits frmDoc
  Implements ISupportsEdit
  Implements IAppWinStyle
    ''' <summary>
    ''' Feeds comUtente from the Utente table of the same dataset, so the combo lists the users
    ''' loaded with this document.
    ''' </summary>
    Private bsUtenti As New BindingSource
    Private mnuFileNew As ToolStripMenuItem
    Private tbrNew As ToolStripButton
    Private sepMain002 As ToolStripSeparator
    Private tbrTools As ToolStripDropDownButton
    Private mnuToolsDeleteComments As ToolStripMenuItem
    Private mnuToolsCheckIntegrity As ToolStripMenuItem
    ''' <summary>
    ''' Set by tbrNew_MouseDown, passed as the "Wasabi" parameter to the forms opened by NewItem and
    ''' ShowProperties, and read by txtDato_TextChanged.
    ''' </summary>
    Private boWasabiON As Boolean = False
    ''' <summary>
    ''' Cache for AutorizzazioneMinimaRichiesta, filled on first read.
    ''' </summary>
    Private cAutMin As Users.clAutorizzazioneUtente = Nothing
    ''' <summary>
    ''' Backing value for EnableControls, which CanDelete requires to be True.
    ''' </summary>
    Private boEnableControls As Boolean = True

    ''' <summary>
    ''' The dataset must exist before bsUtenti and the grid are pointed at it; the base Init runs
    ''' last, after all bindings are in place.
    ''' </summary>
    Public Overrides Function Init() As Boolean
        ConsumerDataSource = New cemfuDataSet
        IsModiChangedDelegate = AddressOf IsModiChanged
        ReportManager = Nothing
        bsUtenti.DataMember = "Utente"
        bsUtenti.DataSource = ConsumerDataSource
        comUtente.DisplayMember = "CI"
        comUtente.ValueMember = "GUID"
        comUtente.DataSource = bsUtenti

        ' The grid and txtDato are bound only when the layout loads; otherwise both stay unbound.
        If grdConfig.LoadLayout("UTE.CONF.MAN") Then
            DirectCast(grdConfig, BrightIdeasSoftware.ObjectListView).EmptyListMsg = BaseApp.GetString("Nessuna impostazione per questo utente")
            DirectCast(grdConfig, ucDataListView).SetDataSource(ConsumerDataSource, "UtenteConfigurazione")
            grdConfig.BindingSourceInstance.Sort = " ID ASC "
            ' The starting filter matches the global view, the one opiGlobal_CheckedChanged sets.
            grdConfig.BindingSourceFilter = "GUIDP_Utente is null"
            ' With DataSourceUpdateMode.Never the box shows the current row's Valore but typing
            ' never writes back; a null value shows as an empty string.
            txtDato.DataBindings.Add("Text", grdConfig.BindingSourceInstance, "Valore", False, DataSourceUpdateMode.Never, String.Empty)
        End If

    Return MyBase.Init()
  End Function

  ''' <summary>
  ''' The getter reports a new document whenever Parameters is Nothing; the value stored through the
  ''' setter is not read here.
  ''' </summary>
  Public Overrides Property isNew As Boolean
    Get
      Dim blValue As Boolean = True
      If Not Me.Parameters Is Nothing Then
          blValue = False
      End If
      Return blValue
    End Get
        Set(value As Boolean)
            MyBase.isNew = value
        End Set
  End Property

  ''' <summary>
  ''' Returns True only when the form manager opens the form and the form closes with OK. The Wasabi
  ''' flag is the one from the last mouse-down on tbrNew.
  ''' </summary>
  Public Overrides Function NewItem() As Boolean
    Dim boRet As Boolean = False
    Dim param As New Dictionary(Of String, Object)
    param("Wasabi") = boWasabiON
    Dim args As New OpenProFormConsumerEventArgs("UtenteConfigurazione", param)
    args.ParentConsumer = Me

    If Jallavik.Framework.UI.FormManager.FormManager.Current.Open(args) Then
      If args.FormResult = Windows.Forms.DialogResult.OK Then boRet = True
    End If

    Return boRet
  End Function

  Protected Overrides ReadOnly Property FactoryConfiguration As String
    Get
      Return "cemfu.sqlclient"
    End Get
  End Property

  Protected Overrides ReadOnly Property FactoryDataPath As String
    Get
      Return My.Application.Info.DirectoryPath
    End Get
  End Property

  Public Overrides ReadOnly Property DataMemberTable As String
    Get
      Return "Utente"
    End Get
  End Property

  Protected Overrides Sub proUpdateTitle()
    ' The title text is fixed. When modified, the window text gets a trailing "*", while the label
    ' gets the localized suffix instead.
    Dim strTitleTyp As String = "about:config"
    If Me.isModi Then
      labJunk.Text = strTitleTyp & " " & BaseApp.GetString("(modificato)")
      strTitleTyp &= "*"
    Else
      labJunk.Text = strTitleTyp
    End If
    Me.Text = strTitleTyp
    Me.TabText = strTitleTyp
  End Sub

  Protected Overrides Function proEnsureVisibleInTree() As Boolean
    Return False
  End Function

  Protected Overrides Function proERRUnsaved() As Boolean
    Return BaseApp.Current.EventMan.Generate(9751)
  End Function

  Public Overrides ReadOnly Property AutorizzazioneMinimaRichiesta As Users.clAutorizzazioneUtente
    Get
      ' Library authorization 9775 is tried first and the base requirement is the fallback. Once a
      ' value is found it is cached; if both lookups give Nothing, the next read repeats them.
      If cAutMin Is Nothing Then cAutMin = Users.clUtente.LibreriaAutorizzazioni(9775)
      ' Se no in generale
      If cAutMin Is Nothing Then cAutMin = MyBase.AutorizzazioneMinimaRichiesta
      Return cAutMin
    End Get
  End Property

  Public Overrides Function GeneraMostraErrore() As Users.enAutorizzazioneElevata
    Dim intAutRet As Users.enAutorizzazioneElevata = Users.enAutorizzazioneElevata.Nega
    ' When the required authorization is 9775, the current user is asked for authorization from
    ' another user; any other ID goes to the base behaviour.
    Dim intIDEv As Integer = Me.AutorizzazioneMinimaRichiesta.ID

    Select Case intIDEv
      Case 9775
        ' Per mostrare le impostazioni questo utente di un altro
        intAutRet = Users.clUtente.CurrentUser.GetAuthorizationFromAnotherUser(intIDEv, Me.AutorizzazioneMinimaRichiesta, Users.clUtente.CurrentUser.ToString)

      Case Else
        ' Per gli altri comportamenti generici del pannello
        intAutRet = MyBase.GeneraMostraErrore()

    End Select
    Return intAutRet
  End Function


  Public Overrides Property EnableControls As Boolean
    Get
      Return Me.boEnableControls
    End Get
    Set(value As Boolean)
      Me.boEnableControls = value
    End Set
  End Property

  Public Overridable Function ToolsDeleteComments() As Boolean
    Dim boSuccess As Boolean = False
    Try
      ' The connection string comes from the named connection of the connection manager; the
      ' connection below is opened and disposed locally.
      Dim strConnectionString As String = BaseApp.Current.ConnectionMan.MyConnection("about:config.ToolsDeleteComments").ConnectionString
      ' Below database version 29 only NormeRiferimento is cleared, and only on rows where it is
      ' not already null. From 29 four columns are cleared without a not-null test, so the
      ' reported count covers every row of the three norms. For example, a row whose
      ' NormeRiferimento is already null is not counted at version 28 but is counted at 29.
      Dim strCommand As String = If(BaseApp.Current.EventMan.DBVersion < 29,
           "UPDATE Requisito " _
             & " SET NormeRiferimento = NULL " _
             & " WHERE NormeRiferimento IS NOT NULL " _
             & " AND ( GUIDP_Norma = @Dir1  " _
             & " OR  GUIDP_Norma = @Dir2  " _
             & " OR  GUIDP_Norma = @Dir3 ) ",
           "UPDATE Requisito " _
             & " SET NormeA = NULL, NormeRiferimento = NULL, NormeC = NULL, NormeCENELEC = NULL " _
             & " WHERE ( GUIDP_Norma = @Dir1 " _
             & " OR GUIDP_Norma = @Dir2 " _
             & " OR GUIDP_Norma = @Dir3 )")

      Using cn As New System.Data.SqlClient.SqlConnection(strConnectionString)
        cn.Open()
        Using cmdUpdate As New System.Data.SqlClient.SqlCommand(strCommand, cn)
          ' The three norm GUIDs come from GlobalGUID and are passed as parameters, so no value is
          ' concatenated into the SQL text.
          cmdUpdate.Parameters.AddWithValue("@Dir1", BaseApp.Current.GlobalGUID("98/37/CE"))
          cmdUpdate.Parameters.AddWithValue("@Dir2", BaseApp.Current.GlobalGUID("2006/42/CE"))
          cmdUpdate.Parameters.AddWithValue("@Dir3", BaseApp.Current.GlobalGUID("2006/42/EC"))
          Dim intRowCount As Integer = cmdUpdate.ExecuteNonQuery
          ' The affected-row count from ExecuteNonQuery goes to event 9711 as text;
          ' mnuToolsDeleteComments_Click shows it with its second Display call.
          BaseApp.Current.EventMan.Generate(9711, CStr(intRowCount))
          boSuccess = True
        End Using
      End Using
    Catch ex As Exception
      ' Any failure while connecting, looking up the GUIDs or running the update raises 9709 with
      ' the exception, and the method returns False.
      BaseApp.Current.EventMan.Generate(9709, ex)
      boSuccess = False
    End Try
    Return boSuccess
  End Function

  ''' <summary>
  ''' Checks the loaded configuration: a key (Dato) stands once for each user (or once globally). Repeated keys
  ''' keep their first row (lowest ID) and the others are removed; the number removed is reported with the
  ''' count message of ToolsDeleteComments (9711). The removals are saved with the document.
  ''' </summary>
  Public Overridable Function ToolsCheckIntegrity() As Boolean
    Dim boSuccess As Boolean = False
    Try
      ' A ConsumerDataSource that is not a DataSet throws here and ends in the 9709 branch.
      Dim tab As DataTable = DirectCast(ConsumerDataSource, DataSet).Tables("UtenteConfigurazione")
      Dim intRowCount As Integer = 0
      If tab IsNot Nothing Then
        Dim lisKeys As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        ' The "ID ASC" sort ensures the lowest ID of each key is the row kept. Select returns an
        ' array, so deleting rows inside the loop does not disturb the enumeration.
        For Each row As DataRow In tab.Select(String.Empty, "ID ASC")
          If row.RowState <> DataRowState.Deleted Then
            ' Example: two rows for user g with Dato " Colore" and "colore" both give "g|colore"
            ' after trimming and, with the case-insensitive set, the second is dropped. Rows with
            ' no user share the "GLOBAL" prefix, and a null Dato counts as an empty key.
            Dim strKey As String = String.Concat(If(row.IsNull("GUIDP_Utente"), "GLOBAL", row("GUIDP_Utente").ToString), "|", If(row.IsNull("Dato"), String.Empty, row("Dato").ToString.Trim))
            If Not lisKeys.Add(strKey) Then
              ' Delete only marks the row; the database is changed when the document saves, and
              ' the grid drops the row through its binding source.
              row.Delete()
              intRowCount += 1
            End If
          End If
        Next
      End If
      ' The count is reported even when it is zero or the table is missing.
      BaseApp.Current.EventMan.Generate(9711, CStr(intRowCount))
      boSuccess = True
    Catch ex As Exception
      BaseApp.Current.EventMan.Generate(9709, ex)
      boSuccess = False
    End Try
    Return boSuccess
  End Function

  ''' <summary>
  ''' The combo is usable only in user mode. With no user selected, the filter is built from
  ''' Guid.Empty rather than from the combo.
  ''' </summary>
  Private Sub opiUtente_CheckedChanged(sender As Object, e As EventArgs) Handles opiUtente.CheckedChanged
    comUtente.Enabled = opiUtente.Checked
    If opiUtente.Checked Then
      If comUtente.SelectedValue Is Nothing Then
        grdConfig.BindingSourceFilter = $"GUIDP_Utente = '{Guid.Empty.ToString}' "
      Else
        grdConfig.BindingSourceFilter = $"GUIDP_Utente = '{comUtente.SelectedValue.ToString}' "
      End If
    End If
  End Sub

  ''' <summary>
  ''' Unchecking does nothing here, because the handler of the newly checked button sets the filter.
  ''' </summary>
  Private Sub opiGlobal_CheckedChanged(sender As Object, e As EventArgs) Handles opiGlobal.CheckedChanged
    If opiGlobal.Checked Then
      grdConfig.BindingSourceFilter = "GUIDP_Utente is null"
    End If
  End Sub

  ''' <summary>
  ''' In global mode a new selection is ignored; opiUtente_CheckedChanged reads the combo again when
  ''' user mode returns.
  ''' </summary>
  Private Sub comUtente_SelectedValueChanged(sender As Object, e As EventArgs) Handles comUtente.SelectedValueChanged
    If opiUtente.Checked Then
      If comUtente.SelectedValue Is Nothing Then
        grdConfig.BindingSourceFilter = $"GUIDP_Utente = '{Guid.Empty.ToString}' "
      Else
        grdConfig.BindingSourceFilter = $"GUIDP_Utente = '{comUtente.SelectedValue.ToString}' "
      End If
    End If
  End Sub

  Private Sub tbrNew_MouseDown(sender As Object, e As MouseEventArgs)
    ' True only when all three modifiers are held. MouseDown fires before Click, so NewItem sees
    ' this press. mnuFileNew has only a Click handler, so it reuses whatever the last toolbar
    ' press left.
    boWasabiON = My.Computer.Keyboard.AltKeyDown AndAlso My.Computer.Keyboard.CtrlKeyDown AndAlso My.Computer.Keyboard.ShiftKeyDown
  End Sub

  Private Sub tbrNew_Click(sender As Object, e As EventArgs)
    Me.NewItem()
  End Sub

  Private Sub mnuToolsDeleteComments_Click(sender As Object, e As EventArgs)
    ' The task runs only if Generate(9710) returns True and the user answers Yes. The second
    ' Display shows the 9711 or 9709 event that the task raised.
    If BaseApp.Current.EventMan.Generate(9710) Then
      If BaseApp.Current.EventMan.Display() = Framework.Core.Log.enMsgBoxResult.Yes Then
        Me.ToolsDeleteComments()
        BaseApp.Current.EventMan.Display()
      End If
    End If
  End Sub

  Private Sub mnuToolsCheckIntegrity_Click(sender As Object, e As EventArgs)
    If BaseApp.Current.EventMan.Generate(9712) Then
      If BaseApp.Current.EventMan.Display() = Framework.Core.Log.enMsgBoxResult.Yes Then
        Me.ToolsCheckIntegrity()
        BaseApp.Current.EventMan.Display()
      End If
    End If
  End Sub

  ''' <summary>
  ''' A double-click does the same as the Properties command, including its selection check.
  ''' </summary>
  Private Sub grdConfig_DoubleClick(sender As Object, e As EventArgs) Handles grdConfig.DoubleClick
    If Me.CanShowProperties Then Me.ShowProperties()
  End Sub

  Private Sub txtDato_TextChanged(sender As Object, e As EventArgs) Handles txtDato.TextChanged
    Try
      ' When the flag is on, visibility is left as it is. Otherwise the box hides for rows whose
      ' Dato contains "Wasabi", a case-sensitive test. It runs on TextChanged because the binding
      ' rewrites the text whenever the current row changes.
      If Not boWasabiON Then
        If grdConfig.BindingSourceInstance.Current IsNot Nothing Then
          If grdConfig.BindingSourceInstance.Current("Dato").ToString.Contains("Wasabi") Then
            txtDato.Visible = False
          Else
            txtDato.Visible = True
          End If
        End If
      End If
    Catch ex As Exception
      ' Errors are logged and not raised, so a failing check never blocks the change of row.
      BaseApp.Current.GlobalLogger.Append(ex)
    End Try
  End Sub

  Private Sub frmDocUtenteConfigurazione_eSync(sender As Object, e As FactoryConsumerOperationEventArgs) Handles Me.eSync
    With e.Command
      ' ClearBeforeFill False keeps the rows already in the table and adds the fetched rows to
      ' them; the "Global" setting is passed to the load as "GLOBAL".
      .ChildTables.Add("UtenteConfigurazione")
      .LoadParameters("UtenteConfigurazione").Configuration("Global") = "GLOBAL"
      .LoadParameters("UtenteConfigurazione").ClearBeforeFill = False
    End With
  End Sub

  Private Sub frmDocUtenteConfigurazione_eUpdate(sender As Object, e As FactoryConsumerOperationEventArgs) Handles Me.eUpdate
    With e.Command
      ' Same child table and "Global" setting as eSync, without the ClearBeforeFill setting.
      .ChildTables.Add("UtenteConfigurazione")
      .LoadParameters("UtenteConfigurazione").Configuration("Global") = "GLOBAL"
    End With
  End Sub
#Region "Interfaccia ISupportsEdit"

  ''' <summary>
  ''' Indica se il comando taglia è eseguibile
  ''' </summary>
  Public ReadOnly Property CanCut() As Boolean Implements ISupportsEdit.CanCut
    Get
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Indica se il comando copia è eseguibile
  ''' </summary>
  Public ReadOnly Property CanCopy() As Boolean Implements ISupportsEdit.CanCopy
    Get
      Return False
    End Get
  End Property

  Public ReadOnly Property CanDelete() As Boolean Implements ISupportsEdit.CanDelete
    Get
        ' Needs both a selected row and EnableControls; And evaluates both sides.
        Return grdConfig.SelectedIndex >= 0 And EnableControls
    End Get
  End Property

  ''' <summary>
  ''' Indica se il comando incolla è eseguibile
  ''' </summary>
  Public ReadOnly Property CanPaste() As Boolean Implements ISupportsEdit.CanPaste
    Get
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Indica se il comando ridigi è eseguibile
  ''' </summary>
  Public ReadOnly Property CanRedo() As Boolean Implements ISupportsEdit.CanRedo
    Get
      Return False
    End Get
  End Property

  Public ReadOnly Property CanSelectAll() As Boolean Implements ISupportsEdit.CanSelectAll
    Get
      Return False
    End Get
  End Property

  Public ReadOnly Property CanShowProperties() As Boolean Implements ISupportsEdit.CanShowProperties
    Get
      ' Depends only on the selection, not on EnableControls.
      Return DirectCast(grdConfig, BrightIdeasSoftware.ObjectListView).SelectedIndex >= 0
    End Get
  End Property

  ''' <summary>
  ''' Indica se il comando annulla è eseguibile
  ''' </summary>
  Public ReadOnly Property CanUndo() As Boolean Implements ISupportsEdit.CanUndo
    Get
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Copia
  ''' </summary>
  Public Sub Copy() Implements ISupportsEdit.Copy

  End Sub

  ''' <summary>
  ''' Taglia
  ''' </summary>
  Public Sub Cut() Implements ISupportsEdit.Cut

  End Sub

  ''' <summary>
  ''' Elimina
  ''' </summary>
  Public Sub Delete() Implements ISupportsEdit.Delete
    ' The selected GUID goes into event 9771, and the row is removed only on a Yes answer.
    ' RemoveCurrent acts on the binding source's current row, and EndEdit commits the removal.
    If Not Me.CanDelete Then Exit Sub
    Dim strGUID As String = DirectCast(grdConfig, ucDataListView).SelectedGUID.ToString
    If BaseApp.Current.EventMan.Generate(9771, strGUID) Then
      If BaseApp.Current.EventMan.Display = Framework.Core.Log.enMsgBoxResult.Yes Then
        grdConfig.BindingSourceInstance.RemoveCurrent()
        ' To force the inline editing in the grid
        grdConfig.BindingSourceInstance.EndEdit()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Incolla
  ''' </summary>
  Public Sub Paste() Implements ISupportsEdit.Paste

  End Sub

  ''' <summary>
  ''' Ripeti
  ''' </summary>
  Public Sub Redo() Implements ISupportsEdit.Redo

  End Sub

  Public ReadOnly Property RedoVisible As Boolean Implements ISupportsEdit.RedoVisible
    Get
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Seleziona tutto
  ''' </summary>
  Public Sub SelectAll() Implements ISupportsEdit.SelectAll

  End Sub

  ''' <summary>
  ''' Proprietà
  ''' </summary>
  Public Sub ShowProperties() Implements ISupportsEdit.ShowProperties
        ' Opens the selected row's form by its GUID with the same Wasabi flag as NewItem; the
        ' dialog result is not checked.
        If DirectCast(grdConfig, BrightIdeasSoftware.ObjectListView).SelectedIndex < 0 Then Exit Sub
    Dim param As New Dictionary(Of String, Object)
    param("Wasabi") = boWasabiON
    Dim openArgs As New OpenProFormConsumerEventArgs("UtenteConfigurazione", grdConfig.SelectedGUID(), param) With {.ParentConsumer = Me}
        'Aperta la form come proprietà dell'utente
        Jallavik.Framework.UI.FormManager.FormManager.Current.Open(openArgs)
  End Sub

  ''' <summary>
  ''' Annulla
  ''' </summary>
  Public Sub Undo() Implements ISupportsEdit.Undo

  End Sub

  Public ReadOnly Property UndoVisible As Boolean Implements ISupportsEdit.UndoVisible
    Get
      Return False
    End Get
  End Property

#End Region

Public Sub New()
    ' Chiamata richiesta dalla finestra di progettazione
    InitializeComponent()
    ' Index 0 is the front of the z-order. With WinForms docking, the rear controls claim their
    ' edges first: barMenu, then barMain, then panTitolo, and panMain takes what remains.
    Me.Controls.SetChildIndex(panMain, 0)
    Me.Controls.SetChildIndex(panTitolo, 1)
    Me.Controls.SetChildIndex(barMain, 2)
    Me.Controls.SetChildIndex(barMenu, 3)

    ' In design mode the constructor stops here, so no theme, font fix or runtime toolbar items
    ' are added.
    If BaseApp.DesignMode Then Exit Sub

    ' Refresh theme
    If Not BaseApp.Current.ThemeMan Is Nothing Then
      BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
    End If

    ' Add runtime font changing control based on BaseApp settings
    BaseApp.FixDefaultFont(Me.Controls)

    ' Le inizializzazioni personalizzate vanno messe qua...
    Me.SuspendLayout()

    ' Menu File
    Dim mnuFile As ToolStripMenuItem = DirectCast(Me.barMenu.Items("mnuFile"), ToolStripMenuItem)
    '
    ' mnuFileNew
    '
    Me.mnuFileNew = New ToolStripMenuItem
    Me.mnuFileNew.Image = My.Resources.tbrAdds16
    Me.mnuFileNew.MergeAction = MergeAction.Insert
    ' MergeIndex places the item when menus merge into the host; locally it is inserted at the top
    ' of File.
    Me.mnuFileNew.MergeIndex = 3
    Me.mnuFileNew.Name = "mnuFileNew"
    Me.mnuFileNew.Size = New System.Drawing.Size(277, 22)
    Me.mnuFileNew.Text = BaseApp.GetString("Aggiungi") & "..."
    ' The menu item and the toolbar button share one Click handler.
    AddHandler Me.mnuFileNew.Click, AddressOf Me.tbrNew_Click
    mnuFile.DropDown.Items.Insert(0, Me.mnuFileNew)
    '
    ' tbrNew
    '
    Me.tbrNew = New ToolStripButton
    Me.tbrNew.Image = My.Resources.tbrAdds24
    Me.tbrNew.MergeAction = MergeAction.Insert
    Me.tbrNew.MergeIndex = 14
    Me.tbrNew.TextImageRelation = TextImageRelation.ImageAboveText
    Me.tbrNew.Name = "tbrNew"
    Me.tbrNew.Text = BaseApp.GetString("Aggiungi")
    AddHandler Me.tbrNew.Click, AddressOf Me.tbrNew_Click
    ' Only the toolbar button updates the Wasabi flag.
    AddHandler Me.tbrNew.MouseDown, AddressOf Me.tbrNew_MouseDown
    Me.barMain.Items.Insert(1, Me.tbrNew)
    '
    ' sepMain002
    '
    Me.sepMain002 = New ToolStripSeparator
    Me.sepMain002.Size = New System.Drawing.Size(349, 22)
    Me.sepMain002.MergeAction = MergeAction.Append
    Me.sepMain002.Name = "sepMain002"
    Me.barMain.Items.Add(Me.sepMain002)
    '
    ' mnuToolsDeleteComments
    '
    Me.mnuToolsDeleteComments = New System.Windows.Forms.ToolStripMenuItem
    Me.mnuToolsDeleteComments.Name = "mnuToolsDeleteComments"
    Me.mnuToolsDeleteComments.Size = New System.Drawing.Size(349, 22)
    Me.mnuToolsDeleteComments.Text = BaseApp.GetString("Elimina commenti direttiva macchine") & "..."
    AddHandler Me.mnuToolsDeleteComments.Click, AddressOf Me.mnuToolsDeleteComments_Click
    '
    ' mnuToolsCheckIntegrity
    '
    Me.mnuToolsCheckIntegrity = New System.Windows.Forms.ToolStripMenuItem
    Me.mnuToolsCheckIntegrity.Name = "mnuToolsCheckIntegrity"
    Me.mnuToolsCheckIntegrity.Size = New System.Drawing.Size(349, 22)
    Me.mnuToolsCheckIntegrity.Text = BaseApp.GetString("Verifica integrità dell'installazione") & "..."
    AddHandler Me.mnuToolsCheckIntegrity.Click, AddressOf Me.mnuToolsCheckIntegrity_Click
    '
    ' tbrTools
    '
    Me.tbrTools = New System.Windows.Forms.ToolStripDropDownButton()
    ' Both maintenance items exist only inside this drop-down.
    Me.tbrTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsDeleteComments, Me.mnuToolsCheckIntegrity})
    Me.tbrTools.MergeAction = System.Windows.Forms.MergeAction.Append
    Me.tbrTools.Image = My.Resources.Resources.tbrTools24
    Me.tbrTools.Name = "tbrTools"
    Me.tbrTools.Size = New System.Drawing.Size(47, 41)
    Me.tbrTools.Text = BaseApp.GetString("Strumenti")
    Me.tbrTools.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    Me.tbrTools.ToolTipText = BaseApp.GetString("Funzioni avanzate di manutenzione del software")
    Me.barMain.Items.Add(Me.tbrTools)
    ' Layout is suspended and resumed around all runtime additions, then recalculated once.
    Me.ResumeLayout(False)
    Me.PerformLayout()

End Sub

#Region "Interfaccia IAppWinStyle"

    Public ReadOnly Property TitleControls As Control() Implements Framework.App.IAppWinStyle.TitleControls
    Get
      ' panTitolo is the only control given to the window style as the title area.
      Return { panTitolo }
    End Get
  End Property

#End Region

  ''' <summary>
  ''' Registered as IsModiChangedDelegate in Init, so each change of modified state redraws the
  ''' title and label.
  ''' </summary>
  Private Sub IsModiChanged(sender As Object, e As EventArgs)
    proUpdateTitle()
  End Sub

End Class
