''' <summary>
''' Collects the options for cloning a record and hands them back through the Parameters dictionary.
''' The caller sets DataMemberTable, ParentGUID, the icon and EventCode, then calls Init. When a
''' table name and a consumer are both present, Init loads that table and its linked view into dsCEM
''' and shows them in grdDestino, so the user can pick a destination parent. Otherwise it locks the
''' form at its minimum height. NewItem works only after a successful Init: it opens another form to
''' create a destination, then reloads and selects that destination. The handlers keep buOk enabled
''' only while a destination is selected (or the grid is hidden) and the copy count is positive, and
''' buOk_Click optionally asks for confirmation before filling Parameters.
''' </summary>
Public Class frmClone
    Implements Framework.App.IAppWinStyle

    ''' <summary>
    ''' Typed dataset bound to grdDestino; every call to proLoadFromDatabase fills this same
    ''' instance, so reloads show up in the grid without rebinding.
    ''' </summary>
    Private dsCEM As New Datasets.cemfuDataSet
    ''' <summary>
    ''' Copy count parsed from txtCopie; it starts at 1 so that OK and renaming are valid before any
    ''' typing, and 0 marks unparsable or overflowing input.
    ''' </summary>
    Private iRepeatCount As Integer = 1
    ''' <summary>
    ''' Created only when the native cue banner cannot be set on comNewDate; it draws the same
    ''' "(Nuova data)" hint as shadow text instead.
    ''' </summary>
    Private cusdtNewDate As Framework.UI.ucCustomPaintTextBox

#Region " IParameterProvider Implementation "

    ''' <summary>
    ''' Filled by proCreateParameters; stays Nothing until Parameters is first read.
    ''' </summary>
    Private dicPara As Generic.Dictionary(Of String, Object) = Nothing

    <ComponentModel.Browsable(False)> _
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable ReadOnly Property Parameters() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Lazy creation with initial capacity 10 means Parameters never returns Nothing.
            If (dicPara Is Nothing) Then
                dicPara = New Generic.Dictionary(Of String, Object)(10)
            End If
            Return dicPara
        End Get
    End Property

#End Region

#Region " IFactoryDataObjectConsumer Implementation "

#Region " ParentConsumer "

    ''' <summary>
    ''' Supplies FactoryConfiguration and FactoryDataPath to proLoadFromDatabase; it is set by the
    ''' constructor, and Init loads data only when it is not Nothing.
    ''' </summary>
    Private cParentConsumer As Global.Jallavik.DataObjects.Library.Interfaces.IFactoryConsumer
    <ComponentModel.Browsable(False)> _
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property ParentConsumer() As Global.Jallavik.DataObjects.Library.Interfaces.IFactoryConsumer
        Get
            Return cParentConsumer
        End Get
        Protected Friend Set(ByVal value As Global.Jallavik.DataObjects.Library.Interfaces.IFactoryConsumer)
            cParentConsumer = value
        End Set
    End Property

#End Region

#Region " DataMemberTable, DataMemberColumn and RelationName "

    ''' <summary>
    ''' Table name that drives loading: it builds the "Sync&lt;table&gt;" command, picks the linked
    ''' view and is passed to the form that NewItem opens; an empty name sends Init down the no-grid
    ''' path.
    ''' </summary>
    Private sDataMemberParentTable As String = String.Empty
    <ComponentModel.Browsable(False)> _
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property DataMemberTable() As String
        Get
            Return sDataMemberParentTable
        End Get
        Set(ByVal value As String)
            sDataMemberParentTable = value
        End Set
    End Property

#End Region

#End Region

#Region " Selected and Parent GUID "

    Private gSelectedGUID As Guid = Guid.Empty
    <ComponentModel.Browsable(False)> _
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property SelectedGUID() As Guid
        Get
            Return gSelectedGUID
        End Get
        Set(ByVal value As Guid)
            gSelectedGUID = value
        End Set
    End Property

    ''' <summary>
    ''' Row that Init tries to preselect in grdDestino; Guid.Empty skips the search.
    ''' </summary>
    Private gParentGUID As Guid = Guid.Empty
    <ComponentModel.Browsable(False)> _
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property ParentGUID() As Guid
        Get
            Return gParentGUID
        End Get
        Set(ByVal value As Guid)
            gParentGUID = value
        End Set
    End Property

#End Region

#Region " Icons "

    Private sIcon32Key As String = String.Empty
    <ComponentModel.Browsable(False)> _
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property Icon32Key() As String
        Get
            Return sIcon32Key
        End Get
        Set(ByVal value As String)
            ' Only a changed key triggers the lookup; a key with no image in LargeImageList is
            ' still stored, but Icon32 keeps its current image.
            If (sIcon32Key <> value) Then
                'Imposto il valore
                Dim img As Image = Me.LargeImageList.Images(value)
                If (img IsNot Nothing) Then
                    'Esiste l'immagine corrispondente
                    Me.Icon32 = img
                End If
                sIcon32Key = value
            End If
        End Set
    End Property

    <ComponentModel.Browsable(False)> _
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property Icon32() As System.Drawing.Image
        Get
            ' The icon lives as picIco's background, so the foreground Image can carry an overlay.
            Return Me.picIco.BackgroundImage
        End Get
        Set(ByVal value As System.Drawing.Image)
            Me.picIco.BackgroundImage = value
            ' Every assignment also puts the StatoCLOOvers32 overlay on top of the new icon.
            Me.picIco.Image = Resources.Resources.StatoCLOOvers32
        End Set
    End Property

#End Region

#Region " EventCode "

    ''' <summary>
    ''' Nothing for an Integer is 0, and 0 makes buOk_Click skip the confirmation event.
    ''' </summary>
    Private iEventCode As Integer = Nothing
    <ComponentModel.Browsable(False)> _
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property EventCode() As Integer
        Get
            Return iEventCode
        End Get
        Set(ByVal value As Integer)
            iEventCode = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Cached result of Init; it also gates NewItem, which does nothing until this is True.
    ''' </summary>
    Private boInit As Boolean = False
    Public Function Init() As Boolean
        ' After a success, repeated calls return True without reloading; after an exception the
        ' flag stays False, so a later call retries the whole sequence.
        If Not boInit Then
            Try
                'Icona
                If String.IsNullOrEmpty(Me.Icon32Key) Then Me.Icon32 = Resources.Resources.CEM4v4s32

                'Carica
                If (Not String.IsNullOrEmpty(Me.DataMemberTable)) AndAlso (Me.ParentConsumer IsNot Nothing) Then
                    'Carica dati
                    proLoadFromDatabase()

                    'Visualizza nella listview
                    Me.grdDestino.SetDataSource(Me.dsCEM, Me.grdDestino.BindingSourceDataMember)

                    'Seleziona nella listview
                    If (Me.ParentGUID <> Guid.Empty) Then
                        Me.grdDestino.Find(Me.ParentGUID, False)
                    End If
                    ' OK is allowed only if a row ended up selected, so an empty ParentGUID or a
                    ' GUID not in the grid leaves it disabled until the user picks a row.
                    If (Me.grdDestino.SelectedIndex <> -1) Then
                        Me.buOk.Enabled = True
                        Me.grdDestino.EnsureVisible(Me.grdDestino.SelectedIndex)
                    Else
                        Me.buOk.Enabled = False
                    End If

                    'Imposta l'altezza
                    Me.Height = 655 'Default valore

                Else
                    'Senza alcun controllo
                    Me.Height = Me.MinimumSize.Height
                    ' With no destination grid, capping MaximumSize at the current size fixes the
                    ' form at its minimum height, and OK needs no destination choice.
                    Me.MaximumSize = Me.Size
                    Me.buOk.Enabled = True
                End If

                'Inizializzato
                Me.boInit = True

            Catch ex As Exception
                'Non inizializzato
                Me.boInit = False

                'Logging
                Framework.App.BaseApp.Current.GlobalLogger.Append(ex)

            End Try
        End If

        'Ritorno
        Return Me.boInit
    End Function

    ''' <summary>
    ''' Returns True only when the opened form reports OK with a non-empty GUID and that new row is
    ''' then found and selected in grdDestino; any exception is logged and gives False.
    ''' </summary>
    Public Function NewItem() As Boolean
        Dim boret As Boolean = False
        If Me.boInit Then
            Try
                Dim e As New WinManager.Events.OpenProFormConsumerEventArgs(Me.DataMemberTable)
                If (Framework.UI.FormManager.FormManager.Current.Open(e)) AndAlso _
                   (e.FormResult = System.Windows.Forms.DialogResult.OK) AndAlso _
                   (e.ObjectGUIDResult <> Guid.Empty) Then
                    ' Other listeners are told about the new object before this form re-reads its
                    ' own data.
                    Framework.UI.FormManager.FormManager.Current.OnReload(e)

                    'Aggiorna
                    Me.proLoadFromDatabase()
                    ' The refilled dsCEM now contains the new row, so searching by the returned
                    ' GUID can select it.
                    Me.grdDestino.Find(e.ObjectGUIDResult, False)
                    If (Me.grdDestino.SelectedIndex <> -1) Then
                        Me.buOk.Enabled = True
                        Me.grdDestino.EnsureVisible(Me.grdDestino.SelectedIndex)
                        boret = True
                    Else
                        Me.buOk.Enabled = False
                    End If
                End If
            Catch ex As Exception
                'Logging
                boret = False
                Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End If
        Return boret
    End Function

    ''' <summary>
    ''' Builds a factory from the consumer's configuration and fills dsCEM with the "Sync"+table
    ''' command; for example, DataMemberTable "Macchina" runs "SyncMacchina" and then fills
    ''' MacchinaProgettoView. Table names other than Progetto and Macchina load no linked view.
    ''' ParentConsumer must be set, which Init checks before the first call.
    ''' </summary>
    Protected Overridable Sub proLoadFromDatabase()

        'Servizio di tabella
        Dim dac As New Global.Jallavik.DataObjects.Library.DataObjectFactory(Me.ParentConsumer.FactoryConfiguration, Me.ParentConsumer.FactoryDataPath)
        Dim daoTable As Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet) = dac.Create(Of System.Data.DataSet)(Me.DataMemberTable)

        'Carica la tabella
        Dim sSyncCommand As String = String.Format("Sync{0}", Me.DataMemberTable)
        ' The command is disposed as soon as Fill returns.
        Using dbcomm As New Global.Jallavik.DataObjects.Library.DataObjectCommand(sSyncCommand, Nothing, New String() {Me.DataMemberTable})
            daoTable.Fill(dsCEM, dbcomm)
        End Using

        'Carica le viste collegate
        If Me.DataMemberTable = "Progetto" Then
            Using tan As New Datasets.cemfuDataSetTableAdapters.ProgettoAziendaViewTableAdapter
                tan.Fill(Me.dsCEM.ProgettoAziendaView)
            End Using
        ElseIf Me.DataMemberTable = "Macchina" Then
            Using tan As New Datasets.cemfuDataSetTableAdapters.MacchinaProgettoViewTableAdapter
                tan.Fill(Me.dsCEM.MacchinaProgettoView)
            End Using
        End If

    End Sub

#Region " Icons & Images "

    Private il32 As ImageList = Nothing
    <ComponentModel.Browsable(False)> _
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Protected Overridable ReadOnly Property LargeImageList() As ImageList
        Get
            ' The 32x32 library is fetched from the icon manager on first access and reused
            ' afterwards.
            If (il32 Is Nothing) Then
                il32 = Framework.UI.Icons.absIconManager.Current.Library(Framework.UI.Icons.enIconSize.Size32x32)
            End If
            Return il32
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Dictionary.Add throws on an existing key, so this expects Parameters to hold none of these
    ''' keys yet. RepeatCount and SubCloneBlob are always added, the rest only for checked options.
    ''' Example: count 3, Revision checked, grid hidden and blob combo hidden give RepeatCount=3,
    ''' IsRevision=True and SubCloneBlob=0.
    ''' </summary>
    Protected Overridable Sub proCreateParameters()
        Me.Parameters.Add("RepeatCount", Me.iRepeatCount)
        If Me.cheRevision.Checked Then Me.Parameters.Add("IsRevision", True)
        If Me.cheSimulation.Checked Then Me.Parameters.Add("IsSimulation", True)
        If Me.cheSubClona.Checked Then Me.Parameters.Add("SubClone", True)
        ' A destination is passed only when the grid is shown and has a selected row; a hidden
        ' grid contributes no KeyNewFatherValue.
        If Me.grdDestino.Visible Then
            If me.grdDestino.SelectedIndex>=0 then
                Me.Parameters.Add("KeyNewFatherValue", Me.grdDestino.SelectedGUID)
            end if
        End If
        ' Renaming is only possible with a count of exactly 1, because txtCopie_TextChanged
        ' unchecks and locks cheRename otherwise.
        If Me.cheRename.Checked Then Me.Parameters.Add("NewName", Me.txtNewName.Text.Trim)
        If Me.cheRedate.Checked Then Me.Parameters.Add("NewDate", Me.comNewDate.Value)
        ' SubCloneBlob is always present: the combo's selected index when the combo is visible,
        ' otherwise 0.
        If Me.comSubClonaBLOB.Visible Then Me.Parameters.Add("SubCloneBlob", Me.comSubClonaBLOB.SelectedIndex) Else Me.Parameters.Add("SubCloneBlob", 0)
        If Me.cheCustom.Visible AndAlso Me.cheCustom.Checked Then Me.Parameters.Add("IsCustom", True)
    End Sub

#Region " Handlers "

    Private Sub grdDestino_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles grdDestino.SelectedIndexChanged
        ' Or and And evaluate both sides here; OK needs a selected row or a hidden grid, plus a
        ' positive count, the same formula that txtCopie_TextChanged uses.
        Me.buOk.Enabled = (Me.grdDestino.SelectedIndex >= 0 Or (Me.grdDestino.Visible = False)) _
                            And iRepeatCount > 0
    End Sub

    Private Sub buAddDestino_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles buAddDestino.Click
        ' A click on a hidden button is ignored.
        If (Me.buAddDestino.Visible) Then Me.NewItem()
    End Sub

    Private Sub txtCopie_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles txtCopie.TextChanged
        ' IsNumeric accepts decimals and signs, and CInt rounds half to even: "2.5" gives 2, "3.5"
        ' gives 4, "-1" gives -1. MaxLength 4 caps the count at 9999; an exponent beyond the Integer
        ' range ("9e99") counts as zero.
        If (IsNumeric(txtCopie.Text)) Then
            Try
                Me.iRepeatCount = CInt(txtCopie.Text)
            Catch ex As OverflowException
                Me.iRepeatCount = 0
            End Try
        Else
            Me.iRepeatCount = 0
        End If

        'Disabilita ridenominazione
        If (iRepeatCount <> 1) Then
            ' Any count other than 1 (for example 0 from blank text, or 2) clears and locks
            ' renaming; the uncheck fires cheRename_CheckedChanged, which makes txtNewName
            ' read-only.
            cheRename.Checked = False
            cheRename.Enabled = False
        Else
            cheRename.Enabled = True
        End If

        'Ok
        Me.buOk.Enabled = (Me.grdDestino.SelectedIndex >= 0 Or (Me.grdDestino.Visible = False)) _
                            And iRepeatCount > 0
    End Sub

    Private Sub cheRename_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles cheRename.CheckedChanged
        ' The new name can be typed only while renaming is checked.
        Me.txtNewName.ReadOnly = Not Me.cheRename.Checked
    End Sub

    Private Sub cheRedate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles cheRedate.CheckedChanged
        ' Each check resets the date to the current time; unchecking keeps the value but disables
        ' the control, and NewDate is added only while checked.
        Me.comNewDate.Enabled = Me.cheRedate.Checked
        If (Me.cheRedate.Checked) Then
            'Default ad adesso
            Me.comNewDate.Value = Now()
        End If
    End Sub

    Private Sub buOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles buOk.Click
        Dim boOk As Boolean = True
        ' If Generate returns False, boOk stays True and the clone proceeds; if it returns True,
        ' the displayed message must be answered Yes, or Parameters is left untouched.
        If (Me.EventCode <> 0) Then
            If (Framework.App.BaseApp.Current.EventMan.Generate(Me.EventCode)) Then
                boOk = (Framework.App.BaseApp.Current.EventMan.Display = Framework.Core.Log.enMsgBoxResult.Yes)
            End If
        End If
        If boOk Then proCreateParameters()
    End Sub

#End Region

    ''' <summary>
    ''' The consumer is stored before InitializeComponent; theming, the cue banner, grid setup and
    ''' saved settings are skipped in design mode.
    ''' </summary>
    Public Sub New(ByVal sFilterNEW As String, _
                   ByVal cParentConsumerNEW As Global.Jallavik.DataObjects.Library.Interfaces.IFactoryConsumer)

        Me.cParentConsumer = cParentConsumerNEW

        ' Chiamata richiesta da Progettazione Windows Form.
        Me.InitializeComponent()

        'Skin
        If (Not Framework.App.BaseApp.DesignMode) Then
            If Framework.App.BaseApp.Current.ThemeMan IsNot Nothing Then Framework.App.BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
            Dim sCueBanner As String = String.Format("({0})", Framework.App.BaseApp.GetString("Nuova data"))
            ' When the native cue banner cannot be set, the custom-painted text box shows the same
            ' hint.
            If (Not Framework.UI.cCueBannerEditControlWindowsVista.SetCueBanner(Me.comNewDate, sCueBanner)) Then
                Me.cusdtNewDate = New Framework.UI.ucCustomPaintTextBox(Me.comNewDate)
                Me.cusdtNewDate.ShadowText = sCueBanner
            End If
            Me.grdDestino.ColumnRadioVisible = True
            Me.grdDestino.ColumnIconVisible = True
            Me.grdDestino.SmallImageList = Framework.UI.Icons.absIconManager.Current.Library(Framework.UI.Icons.enIconSize.Size16x16)

            'Load Windows Setting
            Framework.App.BaseApp.Current.LoadWindowsPropertyValues("CloneString", " Filter = '*' ", " ID ASC ", Me.Controls)
            ' The "CloneString" settings are loaded twice: first with the generic "*" filter, then
            ' with the caller's filter, so filter-specific values are applied after the defaults.
            Framework.App.BaseApp.Current.LoadWindowsPropertyValues("CloneString", sFilterNEW, " ID ASC ", Me.Controls)
            Framework.App.BaseApp.FixDefaultFont(Me.Controls) 'Solving font problem
        End If

    End Sub

    Public ReadOnly Property TitleControls() As System.Windows.Forms.Control() _
        Implements Framework.App.IAppWinStyle.TitleControls
        Get
            ' Only panTitolo counts as a title control, and a new array is built on each call.
            Return New System.Windows.Forms.Control() {Me.panTitolo}
        End Get
    End Property

End Class
