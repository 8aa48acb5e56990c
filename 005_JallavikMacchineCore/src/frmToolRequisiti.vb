' A dialog for choosing requirement rows from the data set's Requisito table by ticking them in a
' grid, reading and producing a semicolon-separated list of CI codes. The caller sets DataSource,
' NormaGUID and SelezioneIniziale before the form loads; the Load handler runs priInit, which
' parses the initial codes into the selection state, binds the grid and builds a submenu of
' documents. Selection state is a dictionary keyed by requirement GUID plus a buffer of unmatched
' codes; the grid's check events read and write that dictionary, and the OK and Cancel clicks turn
' it back into SelezioneRitorno.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Log
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.RTF
Imports Jallavik.Framework.UI.Icons

Imports Jallavik.Macchine.Datasets
Imports System.ComponentModel
Imports System.Text
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI.List.Events
Imports Jallavik.Framework.Data

Public Class frmToolRequisiti
    Implements IAppWinStyle


#Region " Protected & Private Objects & Costants "

    ''' <summary>
    ''' Separator pattern used to append items, so joined lists read like "A; B; C".
    ''' </summary>
    Private Const MASK = "; {0}"

    ''' <summary>
    ''' Created in priInit and docked into the second panel of panMain; it shows the DS column of
    ''' the current grid row as RTF.
    ''' </summary>
    Private rtfText As ExtendedRichTextBox = Nothing

    Private dsDataSource As cemfuDataSet = Nothing
    ''' <summary>
    ''' priInit does nothing while this is Guid.Empty.
    ''' </summary>
    Private gNormaGUID As Guid = Guid.Empty

    Private sSelezioneIniziale As String = String.Empty
    Private sSelezioneRitorno As String = String.Empty
    Private boDiscardChanges As Boolean = False

    ''' <summary>
    ''' Maps each selected requirement GUID to its CI code. Nothing means no selection, and the
    ''' check handlers and buSelNone_Click test for that.
    ''' </summary>
    Private dicRequisitiSelezionati As Dictionary(Of Guid, String) = Nothing
    ''' <summary>
    ''' Initial codes that matched no Requisito row, kept verbatim so they are still present in the
    ''' returned string.
    ''' </summary>
    Private sbScarti As StringBuilder = Nothing


    ''' <summary>
    ''' Set only when the grid layout loaded and the grid was bound. It stops priInit from running
    ''' twice and keeps description updates off until then.
    ''' </summary>
    Private boInit As Boolean = False
#End Region

#Region " Public Properties "
    <Browsable(False), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
        Localizable(False)> _
    Public Property DataSource As cemfuDataSet
        Get
            Return Me.dsDataSource
        End Get
        Set(ByVal value As cemfuDataSet)
            Me.dsDataSource = value
        End Set
    End Property

    <Browsable(False), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
         Localizable(False)> _
    Public Property NormaGUID As Guid
        Get
            Return Me.gNormaGUID
        End Get
        Set(ByVal value As Guid)
            Me.gNormaGUID = value
        End Set
    End Property

    <Browsable(False), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
        Localizable(False)> _
    Public Property SelezioneIniziale As String
        Get
            Return Me.sSelezioneIniziale
        End Get
        Set(ByVal value As String)
            Me.sSelezioneIniziale = value
        End Set
    End Property

    <Browsable(False), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
        Localizable(False)> _
    Public Property SelezioneRitorno As String
        Get
            Return Me.sSelezioneRitorno
        End Get
        Protected Set(ByVal value As String)
            Me.sSelezioneRitorno = value
        End Set
    End Property

    <Browsable(False), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
         Localizable(False)> _
    Public Property flDiscardChanges As Boolean
        Get
            Return Me.boDiscardChanges
        End Get
        Set(ByVal value As Boolean)
            Me.boDiscardChanges = value
        End Set
    End Property
#End Region

#Region " Method "
    ''' <summary>
    ''' Joins the selected CI codes first, then the unmatched codes, with MASK. For example,
    ''' selected {A, B} and unmatched "X; Y" give "A; B; X; Y". With neither present it returns
    ''' String.Empty.
    ''' </summary>
    Public Function GetSelezioneRitorno() As String
        Dim sb As StringBuilder = Nothing
        Dim req As String

        If Me.dicRequisitiSelezionati IsNot Nothing AndAlso Me.dicRequisitiSelezionati.Count > 0 Then
            For Each req In Me.dicRequisitiSelezionati.Values
                If sb Is Nothing Then
                    sb = New StringBuilder(req)
                Else
                    sb.AppendFormat(MASK, req)
                End If
            Next
        End If

        If Me.sbScarti IsNot Nothing Then
            If sb Is Nothing Then
                ' Reuses the unmatched-code buffer itself as the result builder; nothing more is
                ' appended to it in this branch.
                sb = Me.sbScarti
            Else
                sb.AppendFormat(MASK, Me.sbScarti.ToString)
            End If
        End If

        If sb IsNot Nothing Then
            Return sb.ToString
        Else
            Return String.Empty
        End If

    End Function

    ''' <summary>
    ''' Resets only the unmatched-code buffer, so codes found here are added to any selection
    ''' already in the dictionary. For example, " A ;;B; Z" splits into "A" and "B" after trimming,
    ''' and the empty entry is dropped. If Z matches no row, the buffer ends as "Z". An exception is
    ''' logged and keeps whatever was added before it.
    ''' </summary>
    Public Sub SetSelezioneIniziale(ByVal sSelezione As String)
        Try
            Me.sbScarti = Nothing
            If Not String.IsNullOrEmpty(sSelezione) Then

                Dim Selezioni() As String = sSelezione.Split(New String() {";"}, StringSplitOptions.RemoveEmptyEntries)
                For Each CodReq In Selezioni
                    CodReq = CodReq.Trim
                    If Not String.IsNullOrEmpty(CodReq) Then
                        ' Single quotes are doubled so a code containing one stays a valid
                        ' DataTable.Select literal.
                        Dim SearchExpression As String = String.Format(" CI = '{0}' ", CodReq.Replace("'", "''"))
                        Dim rows() As cemfuDataSet.RequisitoRow = Me.DataSource.Requisito.Select(SearchExpression)
                        If rows IsNot Nothing AndAlso rows.Length > 0 Then
                            ' Every row whose CI equals the code is selected, so a duplicated CI
                            ' selects several GUIDs.
                            For Each req In rows
                                Me.priToggleRequisito(req.GUID, True)
                            Next
                        Else
                            If Me.sbScarti Is Nothing Then
                                Me.sbScarti = New StringBuilder(CodReq)
                            Else
                                Me.sbScarti.AppendFormat(MASK, CodReq)
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only when NormaGUID is set, DataSource is present and init has not yet succeeded. It
    ''' returns True only if the "REQUISITO.TOOL" layout loads and the grid is bound; otherwise the
    ''' Load handler disables the grid and OK.
    ''' </summary>
    Private Function priInit() As Boolean
        Try
            If Me.NormaGUID <> Guid.Empty AndAlso Me.DataSource IsNot Nothing AndAlso Not Me.boInit Then

                ' The dictionary is filled before the grid is bound, so the check states the grid
                ' reads through CheckStateGetting already include the initial selection.
                Me.SetSelezioneIniziale(Me.SelezioneIniziale)

                'RTF Box
                Me.rtfText = New ExtendedRichTextBox()
                Me.panMain.Panel2.Controls.Add(Me.rtfText)
                Me.rtfText.Dock = DockStyle.Fill
                Me.rtfText.BorderStyle = BorderStyle.None
                Me.rtfText.ReadOnly = True

                'Grid Data Source
                Me.grdRequisiti.ColumnCheckVisible = True
                Me.grdRequisiti.ColumnRadioVisible = False
                Me.grdRequisiti.ColumnIconVisible = False
                If Me.grdRequisiti.LoadLayout("REQUISITO.TOOL") Then
                    Me.grdRequisiti.SetDataSource(Me.DataSource, "Requisito")
                    Me.boInit = True
                End If

                ' The document submenu is built even when the layout failed to load.
                Me.priInitDocumentSubMenu()

                ' The initial selection went through priToggleRequisito, which enables OK; this
                ' resets it so OK starts disabled until the user changes something.
                Me.buOk.Enabled = False
            End If
        Catch ex As Exception
            Me.boInit = False
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return Me.boInit

    End Function

    ''' <summary>
    ''' Adds one menu item per distinct combination of document GUID, CI, NodoSX and Stato. A
    ''' document therefore appears more than once if those last two values differ. The selector
    ''' button stays visible only when at least one item was added without error.
    ''' </summary>
    Private Function priInitDocumentSubMenu() As Boolean
        Dim ris As Boolean = False
        Try
            Dim GlifoName As String = "FTAS2{0}"
            Dim query = (From doc As cemfuDataSet.MacchinaRequisitiConformiViewRow In Me.DataSource.MacchinaRequisitiConformiView Select doc.GUIDP_DOC, doc.CI, doc.NodoSX, doc.Stato).Distinct
            Dim img As Image
            Dim gImg As String
            Dim docmenu As ToolStripMenuItem
            For Each doc In query
                ' The icon key is "FTAS2" followed by the status value; when the key is missing
                ' from the 16x16 library, the item gets no image.
                gImg = String.Format(GlifoName, doc.Stato.ToString)
                img = If(absIconManager.Current.Library(enIconSize.Size16x16).Images.ContainsKey(gImg), absIconManager.Current.Library(enIconSize.Size16x16).Images.Item(gImg), Nothing)
                ' The item's Name carries the document GUID as text; docMenuItem_Click reads it
                ' back to filter the view.
                docmenu = New ToolStripMenuItem(doc.CI, img, AddressOf Me.docMenuItem_Click, doc.GUIDP_DOC.ToString)
                Me.buSelConformi.DropDownItems.Add(docmenu)
                ris = True
            Next

        Catch ex As Exception
            ris = False
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            Me.buSelConformi.Visible = ris
        End Try

        Return ris

    End Function

    ''' <summary>
    ''' Adds the GUID with its CI code when boCheck is True, and removes it otherwise. It returns
    ''' True whenever no exception occurs, even for Guid.Empty, for an unknown GUID or for a row
    ''' with a null CI. Those cases leave the dictionary unchanged, so such rows never show as
    ''' checked. Every successful call enables OK.
    ''' </summary>
    Private Function priToggleRequisito(ByVal gGUIDRequisito As Guid, ByVal boCheck As Boolean) As Boolean
        Dim ris As Boolean = False
        Try
            If gGUIDRequisito <> Guid.Empty Then

                Dim ohave As Boolean = Me.dicRequisitiSelezionati IsNot Nothing AndAlso Me.dicRequisitiSelezionati.ContainsKey(gGUIDRequisito)

                If boCheck Then
                    If Not ohave Then
                        Dim rowReq As cemfuDataSet.RequisitoRow = Me.DataSource.Requisito.FindByGUID(gGUIDRequisito)
                        If rowReq IsNot Nothing AndAlso Not rowReq.IsCINull Then
                            Dim req As String = rowReq.CI
                            If Me.dicRequisitiSelezionati Is Nothing Then
                                Me.dicRequisitiSelezionati = New Dictionary(Of Guid, String) From {{gGUIDRequisito, req}}
                            Else
                                Me.dicRequisitiSelezionati.Add(gGUIDRequisito, req)
                            End If
                        End If
                    End If
                Else
                    If ohave Then
                        Me.dicRequisitiSelezionati.Remove(gGUIDRequisito)
                    End If
                End If

            End If
            ris = True
            If Not Me.buOk.Enabled Then
                Me.buOk.Enabled = True
            End If

        Catch ex As Exception
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return ris
    End Function

    ''' <summary>
    ''' Empties both the dictionary and the unmatched-code buffer. Setting them to Nothing is what
    ''' the rest of the form reads as "nothing selected".
    ''' </summary>
    Private Sub priSelectNone()
        Try
            If Me.dicRequisitiSelezionati IsNot Nothing Then
                Me.dicRequisitiSelezionati.Clear()
                Me.dicRequisitiSelezionati = Nothing
            End If
            Me.sbScarti = Nothing
        Catch ex As Exception
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the current row's DS text as RTF, expanding the panel, or collapses the panel when the
    ''' text is empty. The inner Try also collapses it when the text cannot be loaded as RTF.
    ''' </summary>
    Private Sub priViewDescription()
        Dim cDesc As String = String.Empty
        Try
            Dim row As DataRow = Me.grdRequisiti.ObjectToDataRow()
            If row IsNot Nothing Then
                cDesc = If(row.IsNull("DS"), String.Empty, row.Item("DS").ToString.Trim)
            End If
        Catch ex As Exception
            cDesc = String.Empty
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            Try
                If Not String.IsNullOrEmpty(cDesc) Then
                    Me.rtfText.Rtf = cDesc
                    Me.panMain.Panel2Collapsed = False
                Else
                    Me.rtfText.Text = String.Empty
                    Me.panMain.Panel2Collapsed = True
                End If
            Catch ex As Exception
                Me.rtfText.Text = String.Empty
                Me.panMain.Panel2Collapsed = True
                Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Try
    End Sub
#End Region

#Region " Event Handlers "

    ''' <summary>
    ''' Click handlers are attached only after a successful init. OK and Cancel share button_Click,
    ''' so either one computes SelezioneRitorno.
    ''' </summary>
    Private Sub frmToolRequisiti_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Me.priInit Then
            AddHandler Me.buOk.Click, AddressOf Me.button_Click
            AddHandler Me.buCancel.Click, AddressOf Me.button_Click
            AddHandler Me.buSelNone.Click, AddressOf Me.buSelNone_Click
            Me.grdRequisiti.Enabled = True
        Else
            Me.grdRequisiti.Enabled = False
            Me.buOk.Enabled = False
        End If
    End Sub

    Private Sub button_Click(sender As Object, e As EventArgs)
        Me.SelezioneRitorno = Me.GetSelezioneRitorno()
    End Sub

    Private Sub buSelNone_Click(sender As Object, e As EventArgs)
        Dim doClearAll As Boolean = False
        ' A confirmation is asked only when something is selected; with an empty selection
        ' doClearAll stays False and the click does nothing.
        If Me.dicRequisitiSelezionati IsNot Nothing Or Me.sbScarti IsNot Nothing Then
            If BaseApp.Current.EventMan.Generate(enBaseAppEvent.CancellaSelezioneTuttiRequisiti) Then
                doClearAll = (BaseApp.Current.EventMan.Display = enMsgBoxResult.yes)
            End If
        End If
        If doClearAll Then
            Me.priSelectNone()
            ' Rebuilds the grid columns after the selection is emptied, so the check boxes are
            ' drawn again from the dictionary.
            Me.grdRequisiti.RebuildColumns()
            If Not Me.buOk.Enabled Then
                Me.buOk.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces the whole selection, unmatched codes included, with the requirements linked to the
    ''' clicked document, ordered by Scheda. It asks for confirmation, showing the item text, only
    ''' when a selection already exists; with none it goes ahead directly.
    ''' </summary>
    Private Sub docMenuItem_Click(sender As Object, e As EventArgs)
        If sender IsNot Nothing AndAlso TypeOf sender Is ToolStripMenuItem Then
            Dim mi As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)

            Dim doSelectDoc As Boolean = (Me.dicRequisitiSelezionati Is Nothing And Me.sbScarti Is Nothing)
            If Me.dicRequisitiSelezionati IsNot Nothing Or Me.sbScarti IsNot Nothing Then
                If BaseApp.Current.EventMan.Generate(enBaseAppEvent.SelezionaTuttiRequisitiDocumento, mi.Text) Then
                    doSelectDoc = (BaseApp.Current.EventMan.Display = enMsgBoxResult.yes)
                End If
            End If
            If doSelectDoc Then
                Me.priSelectNone()
                Dim SearchExpression As String = String.Format(" GUIDP_DOC = '{0}' ", mi.Name)
                Dim rows() As cemfuDataSet.MacchinaRequisitiConformiViewRow = Me.DataSource.MacchinaRequisitiConformiView.Select(SearchExpression, " Scheda ASC ")
                Me.grdRequisiti.ColumnCheckVisible = True
                If rows IsNot Nothing AndAlso rows.Length > 0 Then
                    For Each req In rows
                        ' View rows without a requirement GUID are skipped.
                        If Not req.IsGUID_RequisitoNull Then
                            Me.priToggleRequisito(req.GUID_Requisito, True)
                        End If
                    Next
                End If
                Me.grdRequisiti.RebuildColumns()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The grid asks for each row's check state here, and the answer comes only from dictionary
    ''' membership, so the dictionary is the single record of what is ticked.
    ''' </summary>
    Private Sub grdRequisiti_CheckStateGetting(sender As Object, e As DataListViewCheckStateCancelEventArgs) Handles grdRequisiti.CheckStateGetting
        If e.RowObject IsNot Nothing AndAlso TypeOf e.RowObject Is DataRowView Then
            Dim row As DataRowView = DirectCast(e.RowObject, DataRowView)
            Dim gGUID As Guid = row.Row.Item("GUID")
            Dim ohave As Boolean = Me.dicRequisitiSelezionati IsNot Nothing AndAlso Me.dicRequisitiSelezionati.ContainsKey(gGUID)
            e.CheckValue = If(ohave, CheckState.Checked, CheckState.Unchecked)
        End If
    End Sub

    Private Sub grdRequisiti_CheckStatePutting(sender As Object, e As DataListViewCheckStateCancelEventArgs) Handles grdRequisiti.CheckStatePutting
        ' A third, indeterminate state is folded into Unchecked, so rows only ever hold two
        ' states.
        If e.CheckValue = CheckState.Indeterminate Then
            e.CheckValue = CheckState.Unchecked
        End If
        If e.RowObject IsNot Nothing AndAlso TypeOf e.RowObject Is DataRowView Then
            Dim row As DataRowView = DirectCast(e.RowObject, DataRowView)
            Dim gGUID As Guid = row.Row.Item("GUID")
            Select Case e.CheckValue
                Case CheckState.Checked
                    ' If the toggle fails, the check box is put back to its previous state so the
                    ' grid matches the dictionary.
                    If Not Me.priToggleRequisito(gGUID, True) Then
                        e.CheckValue = CheckState.Unchecked
                    End If
                Case CheckState.Unchecked
                    If Not Me.priToggleRequisito(gGUID, False) Then
                        e.CheckValue = CheckState.Checked
                    End If
            End Select
        End If
    End Sub

    Private Sub grdRequisiti_SelectedIndexChanged(sender As Object, e As EventArgs) Handles grdRequisiti.SelectedIndexChanged
        ' Skips description updates raised while the grid is being bound, before init has
        ' finished.
        If Me.boInit Then
            Me.priViewDescription()
        End If
    End Sub
#End Region

#Region " Costructor Distructor IDisposable "

    ''' <summary>
    ''' Outside design mode, applies the application theme when a theme manager exists and then
    ''' corrects the default font on all child controls.
    ''' </summary>
    Public Sub New()
        'This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        'Hot apply of the style for design enviroment
        If Not BaseApp.DesignMode Then

            'Add any initialization after the InitializeComponent() call.
            If BaseApp.Current.ThemeMan IsNot Nothing Then
                BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
            End If

            BaseApp.FixDefaultFont(Me.Controls)

        End If
    End Sub

    ''' <summary>
    ''' Gives the window-style framework the title panel as the control that forms this form's title
    ''' area.
    ''' </summary>
    Public ReadOnly Property TitleControls() As System.Windows.Forms.Control() Implements Framework.App.IAppWinStyle.TitleControls
        Get
            Return New Control() {Me.panTitolo}
        End Get
    End Property


#End Region


End Class
