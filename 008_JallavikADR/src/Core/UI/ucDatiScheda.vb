' Shows and edits one DocScheda through text boxes, combo boxes and buttons, and reports every
' user edit to the CRUD manager that Sync stores. Set Current and a DataSource whose ONU table is
' filled before calling Sync, because Sync reads CurrentONU to pick the hint for the
' technical-name box and to show or hide the ONU warning link. Focus handlers push help text
' either to the "Indicate.HTML" logger channel or to ADRApp.Indicate. The DDT text changes in two
' ways: the default button writes Current.GetDefaultDDT(), and the custom menu toggles fragments
' through the ExecuteUICommand event. Each path writes the text box and Current.DDT together, then
' calls CurrentManager.OnIsModiChanged.
Imports System.ComponentModel
Imports System.Text
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.Framework.App
Imports Jallavik.ADR.App
Imports Jallavik.Framework.Data
Imports Jallavik.ADR.Datasets
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.Sharp
Imports Jallavik.ADR.Core.UI.HtmlRenderer
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.App

Namespace Core.UI
Public Partial Class ucDatiScheda
    Implements IDataCRUDProperties(Of DocScheda, adrman)
    Implements ISupportContextMenuClick

#Region "Events"
    Public Event eShowClass(ByVal sender As Object, ByVal e As ShowClassEventArgs)
    Public Event eStopEdit(ByVal sender As Object, e As System.EventArgs)
#End Region

#Region "ISupportContextMenuClick"
    ''' <summary>
    ''' Keeps the handler chain in the component's Events list under the key "ExecuteUICommand". Add
    ''' and remove combine or strip delegates on the stored value, and raising the event does
    ''' nothing while no handler is stored.
    ''' </summary>
    Public Custom Event ExecuteUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) Implements ISupportContextMenuClick.ExecuteUICommand
        AddHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            Dim hExisting As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If hExisting Is Nothing Then
                Me.Events.AddHandler("ExecuteUICommand", value)
            Else
                Me.Events("ExecuteUICommand") = CType([Delegate].Combine(hExisting, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            End If
        End AddHandler

        RemoveHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            Dim hExisting As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If hExisting Is Nothing Then
                Me.Events.RemoveHandler("ExecuteUICommand", value)
            Else
                Me.Events("ExecuteUICommand") = CType([Delegate].Remove(hExisting, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            End If
        End RemoveHandler

        RaiseEvent(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs)
            Dim hExisting As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If hExisting IsNot Nothing Then
                hExisting.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Returns False when no handler is attached. Otherwise it returns True unless a handler set
    ''' Cancel. For example, one handler that leaves Cancel False gives True.
    ''' </summary>
    Protected Function OnExecuteUICommand(ByVal sender As Object, ByVal sName As String, ByVal objValue As Object) As Boolean Implements ISupportContextMenuClick.OnExecuteUICommand
        Dim boResult As Boolean = False
        If Me.Events("ExecuteUICommand") IsNot Nothing Then
            Dim e As New ExecuteUICommandCancelEventArgs(sName, objValue)
            RaiseEvent ExecuteUICommand(sender, e)
            boResult = Not e.Cancel
        End If
        Return boResult
    End Function
#End Region

#Region "IDataCRUDProperties"
    Private sConnectionKey As String = String.Empty

    Public Overridable Property ConnectionKey As String Implements IDataCRUDProperties(Of Jallavik.ADR.Entities.Main.DocScheda, Jallavik.ADR.Entities.Main.adrman).ConnectionKey
        Get
            Return sConnectionKey
        End Get
        Protected Set(ByVal value As String)
            sConnectionKey = value
        End Set
    End Property

    Private cContext As adrman = Nothing

    ''' <summary>
    ''' Only a different reference is stored, and the setter has no other effect.
    ''' </summary>
    Public Property Context As adrman Implements IDataCRUDProperties(Of Jallavik.ADR.Entities.Main.DocScheda, Jallavik.ADR.Entities.Main.adrman).Context
        Get
            Return cContext
        End Get
        Set(ByVal value As adrman)
            If (Not cContext Is value) Then
                cContext = value
            End If
        End Set
    End Property

    Private cCurrentDocScheda As DocScheda = Nothing
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Current As DocScheda Implements IDataCRUDProperties(Of Jallavik.ADR.Entities.Main.DocScheda, Jallavik.ADR.Entities.Main.adrman).Current
        Get
            ' Creates an empty DocScheda on first read, so callers, including Sync and the focus
            ' handlers, never get Nothing.
            If (cCurrentDocScheda Is Nothing) Then
                cCurrentDocScheda = New DocScheda()
            End If
            Return cCurrentDocScheda
        End Get
        Set(ByVal value As Jallavik.ADR.Entities.Main.DocScheda)
            If (Not cCurrentDocScheda Is value) Then
                cCurrentDocScheda = value
                ' A new sheet drops the cached ONU row so that CurrentONU looks it up again for
                ' that sheet. Assigning the same instance keeps the cache.
                rowCurrentONU = Nothing
            End If
        End Set
    End Property

    Private frmCurrentManager As IDataCRUDEvents = Nothing

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property CurrentManager As IDataCRUDEvents
        Get
            Return Me.frmCurrentManager
        End Get
        Protected Set(ByVal value As IDataCRUDEvents)
            Me.frmCurrentManager = value
        End Set
    End Property

    Private dsDataSource As adrdataDataSet = Nothing
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DataSource As adrdataDataSet
        Get
            ' Created empty on first read. Against an empty ONU table, CurrentONU finds no row and
            ' the technical-name hint falls back to "(consigliato)".
            If (dsDataSource Is Nothing) Then
                dsDataSource = New adrdataDataSet()
            End If
            Return dsDataSource
        End Get
        Set(ByVal value As adrdataDataSet)
            dsDataSource = value
        End Set
    End Property

    Private boReadOnly As Boolean = False
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ReadOnlyTXT As Boolean
        Get
            Return boReadOnly
        End Get
        Set(ByVal value As Boolean)
            boReadOnly = value

            ' The CALVIVAN code box shows only when the frame is visible and editing is allowed.
            ' txtNomeTecnico, txtDDT and the other free-text fields are not affected by this
            ' setting.
            txtCALVIVAN.Visible = fraCALVIVAN.Visible And Not boReadOnly

            txtCERDS.ReadOnly = boReadOnly
            txtONUDS.ReadOnly = boReadOnly
            txtClasse.ReadOnly = boReadOnly
            txtONU.ReadOnly = boReadOnly
            txtGI.ReadOnly = boReadOnly
            txtKemler.ReadOnly = boReadOnly
            txtGalleria.ReadOnly = boReadOnly
            txtClassificazione.ReadOnly = boReadOnly
            txtDisposizioni.ReadOnly = boReadOnly
        End Set
    End Property

    Private rowCurrentONU As adrdataDataSet.ONURow = Nothing
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property CurrentONU As adrdataDataSet.ONURow
        Get
            ' The cached row belongs to the sheet that was current at lookup time, and the Current
            ' setter clears it.
            If (rowCurrentONU Is Nothing) AndAlso (Not Current Is Nothing) AndAlso Current.IDONU.HasValue Then
                ' Current never returns Nothing, so the first read always does the lookup.
                ' The lookup runs only when Current.IDONU has a value. If no row is found, the cache
                ' stays empty and the lookup runs again on the next read.
                rowCurrentONU = Me.DataSource.ONU.FindByID(Current.IDONU.Value)
            End If
            Return rowCurrentONU
        End Get
    End Property

    Private cCurrentDocRicerca As DocRicerca = Nothing

    Public Property CurrentDocRicerca As DocRicerca
        Get
            Return cCurrentDocRicerca
        End Get
        Set(ByVal value As DocRicerca)
            If (Not cCurrentDocRicerca Is value) Then
                cCurrentDocRicerca = value
                ' The button is enabled only when a search result exists. Sync disables buClass
                ' unconditionally, so set this after Sync; setting the same instance again does
                ' not re-enable the button, because the setter skips unchanged values.
                buClass.Enabled = (Not cCurrentDocRicerca Is Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns True when the control was prepared and False when an exception was logged. Because
    ''' Current never returns Nothing, the guard always passes, and CurrentManager is stored before
    ''' anything else can fail.
    ''' </summary>
    Public Function Sync(ByRef frmCurrentManagerNEW As IDataCRUDEvents) As Boolean
        Dim boResult As Boolean = False
        Try
            If Not Me.Current Is Nothing Then
                Me.CurrentManager = frmCurrentManagerNEW

                ' Sheets without a CALVIVAN hide the whole CALVIVAN frame. The caption is set only when a
                ' CALVIVAN exists.
                Dim boCALVIVANDisable As Boolean = Not Me.Current.IDCER.HasValue
                Me.fraCALVIVAN.Visible = Not boCALVIVANDisable
                If Not boCALVIVANDisable Then
                    Me.fraCALVIVAN.Text = String.Format(" CALVIVAN {0} ", Me.Current.CALVIVAN)
                End If

                Me.buClass.Enabled = False

                ' Call this only after Current and DataSource are set, because it reads the ONU
                ' row through CurrentONU.
                priAggiornaTecnicoHelper(Me.CurrentONU)

                ' The lists are filled only while empty, so calling Sync again for another sheet
                ' adds no duplicate entries. Rows with a null CI are skipped.
                If Me.comColore.Items.Count = 0 Then
                    For Each r As DataRow In BaseApp.Current.LocaleDataSet.Tables("adrColore").Rows
                        If Not r.IsNull("CI") Then
                            Me.comColore.Items.Add(r.Item("CI").ToString)
                        End If
                    Next
                End If
                If Me.comOdore.Items.Count = 0 Then
                    For Each r As DataRow In BaseApp.Current.LocaleDataSet.Tables("adrOdore").Rows
                        If Not r.IsNull("CI") Then
                            Me.comOdore.Items.Add(r.Item("CI").ToString)
                        End If
                    Next
                End If

                ' The three physical states are added in this fixed order and translated through
                ' BaseApp.GetString.
                If Me.comStatoFisico.Items.Count = 0 Then
                    Me.comStatoFisico.Items.Add(BaseApp.GetString("Gassoso"))
                    Me.comStatoFisico.Items.Add(BaseApp.GetString("Liquido"))
                    Me.comStatoFisico.Items.Add(BaseApp.GetString("Solido"))
                End If

                boResult = True
            End If

        Catch ex As Exception
            ' Any exception while binding is logged and turned into a False result, never
            ' rethrown.
            boResult = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try


        Return boResult
    End Function
#End Region

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent()
        Me.ReadOnlyTXT = True

        ' In the designer no localized strings or cue banners are set up, so txtHelper1 and
        ' txtHelper2 stay Nothing.
        If (Not BaseApp.DesignMode) Then

            Dim sDefualtTXT As String = BaseApp.GetString("(consigliato)")
            Dim sDefualtTXTNote As String = BaseApp.GetString("(NOTA 2: Le ulteriori istruzioni qui sopra indicate possono essere adattate in relazione alle classi di merci pericolose trasportate e al mezzo di trasporto)")

            ' When the native cue banner cannot be set, a custom-painted wrapper draws the shadow
            ' text instead. priAggiornaTecnicoHelper checks txtHelper1 to know which of the two
            ' ways is in use.
            If Not Jallavik.Framework.UI.cCueBannerEditControlWindowsVista.SetCueBanner(Me.txtNomeTecnico, sDefualtTXT) Then
                txtHelper1 = New Jallavik.Framework.UI.ucCustomPaintTextBox(Me.txtNomeTecnico)
                txtHelper1.ShadowText = sDefualtTXT
            End If

            If Not Jallavik.Framework.UI.cCueBannerEditControlWindowsVista.SetCueBanner(Me.txtScheda, sDefualtTXTNote) Then
                txtHelper2 = New Jallavik.Framework.UI.ucCustomPaintTextBox(Me.txtScheda)
                txtHelper2.ShadowText = sDefualtTXTNote
            End If
        End If

    End Sub
    Dim txtHelper1 As Jallavik.Framework.UI.ucCustomPaintTextBox = Nothing
    Dim txtHelper2 As Jallavik.Framework.UI.ucCustomPaintTextBox = Nothing

    ''' <summary>
    ''' Turns the ONU row into three flags. boCond_NomeTecnico is set for ONU exactly "3077" or
    ''' "3082" and shows the warning link. boCond_Dispo274 is set when the special provisions
    ''' contain "274". boCond_3077_3082 is set when the upper-cased ONUDS contains a localized
    ''' "N.A.S" marker. A Nothing row leaves all three flags False.
    ''' </summary>
    Private Sub priAggiornaTecnicoHelper(ByVal rowONU As adrdataDataSet.ONURow)
        Dim boCond_3077_3082 As Boolean = False
        Dim boCond_Dispo274 As Boolean = False 'letteralmente "274" in comma delim
        Dim boCond_NomeTecnico As Boolean = False 'letteralmente "3077" o "3082"

        If Not rowONU Is Nothing Then

            'Cond_3077
            If (rowONU.ONU = "3077") Or (rowONU.ONU = "3082") Then
                boCond_NomeTecnico = True
            End If

            ' This is a plain substring test, so any provisions text containing the characters
            ' "274" sets the flag.
            If Not rowONU.IsDisposizioniSpecialiNull AndAlso rowONU.DisposizioniSpeciali.Contains("274") Then
                boCond_Dispo274 = True
            End If

            'Cond_NAS
            Dim sONUDS As String = rowONU.ONUDS.ToUpperInvariant
            ' ONUDS is upper-cased before the check, so the localized markers match only if they
            ' are upper-case too.
            If sONUDS.Contains(BaseApp.GetString("N.A.S")) Or sONUDS.Contains(BaseApp.GetString("N. A. S.")) Then
                boCond_3077_3082 = True
            End If
        End If

        priAggiornaTecnicoHelper(boCond_3077_3082, boCond_Dispo274, boCond_NomeTecnico)
    End Sub

    ''' <summary>
    ''' Parameters are positional: boCond1 means an N.A.S. description, boCond2 means provision 274
    ''' and boCond3 means the 3077/3082 warning. Worked case: ONU "3082" with provisions "274 335"
    ''' and ONUDS containing "N.A.S." gives True, True, True, so the link is shown and the hint
    ''' reads "(obbligatorio con disp. speciale 274)".
    ''' </summary>
    Private Sub priAggiornaTecnicoHelper(ByVal boCond1 As Boolean, ByVal boCond2 As Boolean, ByVal boCond3 As Boolean)
        Dim sMESSAGE As String = String.Empty

        Me.labDDTWarningONU.Visible = boCond3

        ' Provision 274 takes priority: whenever boCond2 is True the 274 text is chosen, whatever
        ' boCond1 is.
        If Not boCond1 And Not boCond2 Then
            sMESSAGE = BaseApp.GetString("(consigliato)")
        ElseIf boCond1 And boCond2 Then
            sMESSAGE = BaseApp.GetString("(obbligatorio con disp. speciale 274)")
        ElseIf boCond1 And Not boCond2 Then
            sMESSAGE = BaseApp.GetString("(obbligatorio per materie n.a.s.)")
        ElseIf Not boCond1 And boCond2 Then
            sMESSAGE = BaseApp.GetString("(obbligatorio con disp. speciale 274)")
        End If

        If Not String.IsNullOrEmpty(sMESSAGE) Then
            ' The hint goes through the same path the constructor chose, either the wrapper's
            ' ShadowText or the native cue banner.
            If Not txtHelper1 Is Nothing Then
                txtHelper1.ShadowText = sMESSAGE
            Else
                Jallavik.Framework.UI.cCueBannerEditControlWindowsVista.SetCueBanner(Me.txtNomeTecnico, sMESSAGE)
            End If
        End If
    End Sub

#Region "Control Events Helper"
    ''' <summary>
    ''' Marks the record as modified through the manager that Sync stored, so it expects Sync to
    ''' have run.
    ''' </summary>
    Private Sub binder_eChangedFieldValue(ByVal sender As Object, ByVal e As FieldValueCancelEventArgs)
        Me.CurrentManager.OnIsModiChanged()

    End Sub

    Private Sub buClass_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buClass.Click
        If (Not Me.CurrentDocRicerca Is Nothing) Then
            ' Opens the "Doc.CLA" form for the document behind the search result, identified by
            ' its entity GUID. If OpenDOC reports failure in Item1, the event manager's display is
            ' shown.
            Dim ev As New OpenDocFormEventArgs("Doc.CLA", "Doc", CType(Me.CurrentDocRicerca.Doc, EntityBase).GUID)

            If Not FormManager.Current.OpenDOC(ev).Item1 Then
                BaseApp.Current.EventMan.Display()
            End If
        End If
    End Sub

    Private Sub txtCALVIVAN_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCALVIVAN.TextChanged
        ' Keeps the frame caption in the same format Sync uses while the user types.
        Me.fraCALVIVAN.Text = String.Format(" CALVIVAN {0} ", Me.txtCALVIVAN.Text)

    End Sub


    Private Sub txtrw_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUltInformazioni.GotFocus, txtCI.GotFocus, txtdtDoc.GotFocus, comColore.GotFocus, comOdore.GotFocus, txtNomeTecnico.GotFocus, buClass.GotFocus, txtScheda.GotFocus, txtDDT.GotFocus, txtTrasportatore.GotFocus, txtLingua.GotFocus, labDDTWarningONU.GotFocus
        Try
            ' The help key is built from the control name, for example txtDDT gives
            ' "HTML_ucDatiScheda_txtDDT_GotFocus". If GetString returns the key itself, no text
            ' exists, and the channel is cleared so that help from the previous control does not
            ' stay visible.
            Dim sControlName As String = CType(sender, Control).Name
            Dim sTextKey As String = String.Format("HTML_ucDatiScheda_{0}_GotFocus", sControlName)
            Dim sText As String = BaseApp.GetString(sTextKey)

            If sText <> sTextKey Then
                BaseApp.Current.GlobalLogger.AppendLine("Indicate.HTML", Jallavik.Framework.Core.Log.enGlobalLoggerSeverity.Info, sText)
            Else
                BaseApp.Current.GlobalLogger.Clear("Indicate.HTML")
            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    Private Sub txtro_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtONU.GotFocus, txtClasse.GotFocus, txtGI.GotFocus, txtKemler.GotFocus, txtONUDS.GotFocus, txtCERDS.GotFocus, txtCALVIVAN.GotFocus, txtGalleria.GotFocus, txtClassificazione.GotFocus, txtDisposizioni.GotFocus
        Try
            ' In read-only mode these fields all share one fixed help text. When editable, they
            ' use the per-control lookup of txtrw_GotFocus.
            If Me.ReadOnlyTXT Then
                BaseApp(Of ADRApp).Current.Indicate("HTML_ucDatiScheda_ReadOnly")
            Else
                txtrw_GotFocus(sender, e)
            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    Private Sub comStatoFisico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles comStatoFisico.GotFocus
        ' The help text differs between sheets driven by a UN number and sheets driven by a CALVIVAN
        ' code.
        If Not Me.Current.IDCER.HasValue Then
            BaseApp(Of ADRApp).Current.Indicate("HTML_ucDatiScheda_comStatoFisicoONU_GotFocus")
        Else
            BaseApp(Of ADRApp).Current.Indicate("HTML_ucDatiScheda_comStatoFisicoCALVIVAN_GotFocus")
        End If
    End Sub

    ''' <summary>
    ''' Both DDT buttons show the help text of the DDT text box.
    ''' </summary>
    Private Sub buDDTDefault_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buDDTDefault.GotFocus, buDDTCustom.GotFocus
        BaseApp(Of ADRApp).Current.Indicate("HTML_ucDatiScheda_txtDDT_GotFocus")
    End Sub

    'Default
    Private Sub buDDTDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buDDTDefault.Click
        ' Writes the text box and the entity separately, so the two stay equal without relying on
        ' binding, then flags the record as modified.
        Dim sDefaultDDT As String = Me.Current.GetDefaultDDT()
        Me.txtDDT.Text = sDefaultDDT
        Me.Current.DDT = sDefaultDDT
        Me.CurrentManager.OnIsModiChanged()
    End Sub

    Private Sub labDDTWarningONU_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles labDDTWarningONU.LinkClicked
        Try
            ' Empty help text shows no dialog. Otherwise the text is wrapped by priFormatHTMLText
            ' and shown modally with the "indicate" stylesheet.
            Dim sMSGHTML As String = priFormatHTMLText(BaseApp.GetString("HTML_ucDatiScheda_labDDTWarningONU_GotFocus"))
            If Not String.IsNullOrEmpty(sMSGHTML) Then
                Using f As New frmMsgBoxExtraInfoHtml
                    f.BaseStylesheet = BaseApp.GetString("indicate")
                    f.Info = sMSGHTML
                    f.ShowDialog(Me)
                End Using
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    'Custom
    Private mnuContextDDT As ContextMenuStrip = Nothing
    Private Sub buDDTCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buDDTCustom.Click
        ' The strip is built on first click, and the command handler is attached in the same step
        ' so that it is not attached again on later clicks.
        If (Me.mnuContextDDT Is Nothing) Then

            Me.mnuContextDDT = clContextMenuManager.CreateStrip("ONU.DDT.CON", Nothing, Me)

            AddHandler Me.ExecuteUICommand, AddressOf ucDatiScheda_ExecuteUICommand
        End If

        If Not Me.mnuContextDDT Is Nothing AndAlso Me.mnuContextDDT.Items.Count > 0 Then
            Dim ptStripLocation As Point = New Point(Me.buDDTCustom.Location.X, Me.buDDTCustom.Location.Y + Me.buDDTCustom.Height)
            ' A Nothing DDT is treated as empty, so no item gets a check mark.
            Dim sDDTCurrent As String = If(Not Me.Current.DDT Is Nothing, Me.Current.DDT, String.Empty)

            For Each item As ToolStripItem In Me.mnuContextDDT.Items
                If TypeOf item Is ToolStripMenuItem AndAlso item.Name.StartsWith("mnuDDTCustom") Then
                    Dim mnuItem As ToolStripMenuItem = DirectCast(item, ToolStripMenuItem)
                    Dim mnuItem_Value As String = If(mnuItem.Tag IsNot Nothing, mnuItem.Tag.ToString(), String.Empty)
                    If Not String.IsNullOrEmpty(mnuItem_Value) Then
                        ' An item is checked when its Tag text appears anywhere in the current
                        ' DDT. Items with no Tag, or whose name does not start with
                        ' "mnuDDTCustom", are left as they are.
                        mnuItem.Checked = sDDTCurrent.Contains(mnuItem_Value)
                    End If
                End If
            Next

            Me.mnuContextDDT.Show(Me.buDDTCustom, ptStripLocation, ToolStripDropDownDirection.BelowRight)
        End If
    End Sub

    'Gestione updat DDT in UI Da custom barra menu
    Private Sub ucDatiScheda_ExecuteUICommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs)

        'CUSTOM--------------
        If (e.Name.StartsWith("mnuDDTCustom")) Then

            'Combo Item Name - Value
            Dim mnuItem_Value As String = If(CType(e, Jallavik.Framework.CancelEventArgs(Of Object)).Value Is Nothing, String.Empty, CType(e, Jallavik.Framework.CancelEventArgs(Of Object)).Value.ToString()) 'Classe/nome Opzione aggiuntiva
            ' The command value is read through the base CancelEventArgs(Of Object). A value
            ' already in the DDT is removed at every occurrence, and a missing one is appended
            ' after a space. For example, "A B" with "B" gives "A"; "A B" with "C" gives "A B C";
            ' and "A B C" minus "B" gives "A  C", because inner spaces are kept.
            Dim mnuItemDDT_Value As String = If(Me.Current.DDT Is Nothing, String.Empty, Me.Current.DDT) 'valore seleionato in ddt

            'Elaborazione
            If (mnuItemDDT_Value.Contains(mnuItem_Value)) Then
                mnuItemDDT_Value = mnuItemDDT_Value.Replace(mnuItem_Value, String.Empty)
            Else
                mnuItemDDT_Value &= " " & mnuItem_Value
            End If
            ' Trimming removes the leading space left when appending to an empty DDT, and the edge
            ' spaces left by a removal.
            mnuItemDDT_Value = mnuItemDDT_Value.Trim()

            'Applica a DOM
            Me.txtDDT.Text = mnuItemDDT_Value
            'Applica a businessobject
            Me.Current.DDT = mnuItemDDT_Value
            'Notify
            Me.CurrentManager.OnIsModiChanged()
        End If

    End Sub

#End Region

#Region "Helper"
    ''' <summary>
    ''' Has three cases. Text without "&lt;html&gt;" is wrapped in a page with an info icon, the
    ''' "htmlindicatewhite" class and the default inline style. HTML containing "{0}" is treated as
    ''' a template, with {0} as the class, {1} as the style and {2} as 20. Any other HTML is
    ''' returned unchanged. The "&lt;html&gt;" test is case-sensitive.
    ''' </summary>
    Private Function priFormatHTMLText(ByVal sText As String) As String
        Dim sHTML As String
        If Not sText.Contains("<html>") Then
            Dim sb As New StringBuilder("<html><body>")
            sb.AppendFormat("<div class=""{0}"" style=""{1}; {2}"">", "htmlindicatewhite", ADRHtmlRenderingHelper.DefaultClassInLineStyle, String.Empty)

            sb.AppendLine("<table><tr><th class=""icon"">")
            sb.Append("<img src=""Info32"" />")
            sb.AppendLine("</th><td>")

            sb.AppendLine(sText)

            sb.AppendLine("</td></tr></table>")
            sb.AppendLine("</div></body></html>")

            sHTML = sb.ToString()
        ElseIf sText.Contains("{0}") Then
            sHTML = String.Format(sText, "htmlindicatewhite", ADRHtmlRenderingHelper.DefaultClassInLineStyle, 20)
        Else
            sHTML = sText
        End If

        Return sHTML
    End Function
#End Region
End Class
End Namespace
