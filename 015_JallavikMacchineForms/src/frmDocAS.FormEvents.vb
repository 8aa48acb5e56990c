' Event handlers for the frmDocAS document form: they bind the form to its cemfuDataSet, build its
' interface, prepare its reports and write user edits back to the current card. eSync names the
' child tables that are loaded and eUpdate names those that are saved. eAfterSync then sets
' SelectedDocument and creates the report manager, and the report handler attached there stays
' attached until FormClosed removes it. Load fills the thematic group filter, calls priGetDS,
' picks a tree node and docks the requirement viewer, the note editor and the VR grid. Bulk menus
' and "sel" reports act on the nodes in dicCheckedNodes, while the other handlers change
' SelectedCard directly or through helpers such as priMultiSetAppCon, priSetAppCon and priEditVR.
Imports System.Text
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI.RTF
Imports Jallavik.Framework.DataTools
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Controls
Imports Jallavik.Framework.UI.Interfaces
Imports Jallavik.Framework.UI.App
Imports Jallavik.Framework.NetSpell.SpellChecker
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.Export
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Macchine.App
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Events
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.DataObjects.Library
Imports Jallavik.Framework.UI.Tabs
Imports Jallavik.Framework.UI.ComboBoxes

Partial Public Class frmDocAS
 Inherits frmDoc

 ''' <summary>
 ''' Lists the child tables that the save command writes along with the document. Requisito and
 ''' ReportHeaderViewer are loaded by eSync but are not in this list, so edits to them are not saved
 ''' by this command.
 ''' </summary>
 Private Sub frmDocAS_eUpdate(ByVal sender As Object, ByVal e As Jallavik.DataObjects.Library.Events.FactoryConsumerOperationEventArgs) Handles Me.eUpdate
  e.Command.ChildTables.Add("FascicoloTecnico")
  e.Command.ChildTables.Add("Norma")
  e.Command.ChildTables.Add("docFTASScheda")
  e.Command.ChildTables.Add("docFTASSchedaVR")
  e.Command.ChildTables.Add("norPericolo")
  e.Command.ChildTables.Add("relVRPericolo")
  e.Command.ChildTables.Add("norCartello")
  e.Command.ChildTables.Add("relVRCartello")
  e.Command.ChildTables.Add("relVRRequisito")
  e.Command.ChildTables.Add("relRTFAllegato")
  e.Command.ChildTables.Add("fraBLOB")
 End Sub

 ''' <summary>
 ''' The load command brings the document's file, norm, requirements (with the group view that
 ''' frmDocAS_Load lists in the group filter), cards, VR rows and their hazards, signs, blobs and the
 ''' report header; relRTFAllegato is saved by frmDocAS_eUpdate but has no load step in docFTAS.
 ''' </summary>
 Private Sub frmDocAS_eSync(ByVal sender As Object, ByVal e As FactoryConsumerOperationEventArgs) Handles Me.eSync
  e.Command.ChildTables.Add("FascicoloTecnico")
  e.Command.ChildTables.Add("Norma")
  e.Command.ChildTables.Add("Requisito")
  e.Command.ChildTables.Add("docFTASScheda")
  e.Command.ChildTables.Add("docFTASSchedaVR")
  e.Command.ChildTables.Add("norPericolo")
  e.Command.ChildTables.Add("relVRPericolo")
  e.Command.ChildTables.Add("norCartello")
  e.Command.ChildTables.Add("relVRCartello")
  e.Command.ChildTables.Add("relVRRequisito")
  e.Command.ChildTables.Add("fraBLOB")
  e.Command.ChildTables.Add("ReportHeaderViewer")
 End Sub

 ''' <summary>
 ''' After the load the document row gives SelectedDocument (CI, language and Tipologia, which
 ''' priGetDS and the report key need), and the report manager is created for "docFTAS" or, for a
 ''' check list, "docFTAS.CKL"; frmDocAS_FormClosed detaches its handler.
 ''' </summary>
 Private Sub frmDocAS_eAfterSync(ByVal sender As Object, ByVal e As FactoryConsumerCancelEventArgs) Handles Me.eAfterSync
  Try
   Dim dsAS As cemfuDataSet = CType(ConsumerDataSource, cemfuDataSet)
   ' FindByGUID returns Nothing when the loaded docFTAS table has no row for
   ' Parameters.ObjectGUID, and SelectedDocument then becomes Nothing instead of raising an error.
   Dim rowAS As cemfuDataSet.docFTASRow = dsAS.docFTAS.FindByGUID(Parameters.ObjectGUID)

   SelectedDocument = If(rowAS Is Nothing, Nothing, rowAS.FascicoloTecnicoRow)

   ' The report language is the lower-cased application localisation, so "EN" becomes "en", and an
   ' empty or null localisation falls back to "it".
   MyBase.ReportManager = New Global.Jallavik.Macchine.Reports.clReportMan(If(Tipologia = "CKL", DataMemberTable & ".CKL", DataMemberTable),
                                                                        If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant()))
   AddHandler ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
  Catch ex As Exception
   ' Any failure here is only logged, so ReportManager can stay Nothing; FormClosed checks for
   ' this before detaching the handler.
   BaseApp.Current.GlobalLogger.Append(ex)
  End Try
 End Sub

#Region "Form generale"
 ''' <summary>
 '''  Carica elementi principali dell'interfaccia
 ''' </summary>
 Private Sub frmDocAS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

  'filtro gruppo tematico

  Try
   'Init del filtro gruppi
   If ConsumerDataSource.Tables.Contains("RequisitoGruppoView") Then 'Se carico le officine non ce l'ha
    ' The form Tag holds "!" while the filter items are rebuilt and is set back to empty once they
    ' have all been added.
    Tag = "!"
    If comGruppo.Items.Count > 0 Then comGruppo.Items.Clear()
    Dim tmpItem As ImageComboBoxItem
    ' The first item means "no filter": its Item is Nothing, while each group item carries its own
    ' text in Item, which is how the two kinds are told apart.
    tmpItem = New ImageComboBoxItem("(" & BaseApp.GetString("Nessun filtro") & ")", 0)
    tmpItem.Item = Nothing
    comGruppo.Items.Add(tmpItem)
    comGruppo.SelectedIndex = 0

    'già raggruppati a livello di querydesigner!! 
    '"WE: #7880
    If ConsumerDataSource.Tables("RequisitoGruppoView").Rows.Count > 0 Then
     ' Rows arrive already grouped by the query, so each group is added once; rows with a null
     ' GruppoTematico are skipped.
     For Each gr As DataRow In ConsumerDataSource.Tables("RequisitoGruppoView").Rows
      If Not gr.IsNull("GruppoTematico") Then
       tmpItem = New ImageComboBoxItem(gr("GruppoTematico").ToString, 0)
       tmpItem.Item = tmpItem.Text
       comGruppo.Items.Add(tmpItem)
      End If
     Next
    End If
    Tag = String.Empty
   End If
  Catch ex As Exception
   BaseApp.Current.GlobalLogger.Append(ex)
  End Try

  tvStruttura.ImageList = il16

  ' priGetDS runs after eAfterSync has set SelectedDocument, and the node selection below needs
  ' the tree that it fills.
  priGetDS()

  ' When a GUID was preselected it is assigned back to GUIDSelected. Otherwise the first root node
  ' is selected and expanded, and an empty tree leaves nothing selected.
  If Not GUIDSelected = Guid.Empty Then
   GUIDSelected = GUIDSelected
  ElseIf tvStruttura.Nodes.Count > 0 Then
   tvStruttura.SelectedNode = tvStruttura.Nodes(0)
   tvStruttura.SelectedNode.Expand()
  End If

  'Requisito
  panRequisito.Controls.Add(rtfRequisito)
  rtfRequisito.Dock = DockStyle.Fill
  rtfRequisito.BorderStyle = BorderStyle.None
  ' The requirement text is shown read-only; its TextChanged event still reaches
  ' rtfRequisito_TextChanged.
  rtfRequisito.ReadOnly = True
  AddHandler rtfRequisito.TextChanged, AddressOf rtfRequisito_TextChanged

  'note
  rtfEditorNote.Visible = False
  rtfEditorNote.SetChecker(BaseApp.Current.MySpellChecker)
  rtfEditorNote.Parent = panScheda.Panel2
  rtfEditorNote.Dock = DockStyle.Fill

  ' Pictures inserted in the note editor pass through proResizePicture and text models through
  ' proInsertModel; both providers are set before SetMenu builds the editor menu.
  Dim fnResizePicture As New rtfEditor.ResizePictureDelegate(AddressOf proResizePicture)
  rtfEditorNote.InsertPictureProvider = fnResizePicture

  Dim fnInsertModel As New rtfEditor.InsertTextModelDelegate(AddressOf proInsertModel)
  rtfEditorNote.InsertTextModelProvider = fnInsertModel
  rtfEditorNote.SetMenu()

  panSchedaDettagli.Controls.Add(grdVR)
  grdVR.Dock = DockStyle.Fill
  grdVR.SetMenu()
  grdVR.SetChecker(BaseApp.Current.MySpellChecker)

  ' The edit handlers are attached only when EnableControls is true, so in a read-only form a grid
  ' edit never reaches priEditVR.
  If EnableControls Then
   AddHandler grdVR.eSpecialEditing, AddressOf grdVR_eSpecialEditingVR
   AddHandler grdVR.eEditingControlShowing, AddressOf grdVR_eEditingControlShowing
   AddHandler grdVR.eCellEndEdit, AddressOf grdVR_eCellEndEdit
  End If

  priDefaultGrid()

  ' A stored ASLayout of 0 keeps the column setup made by priDefaultGrid, and any other value
  ' applies the saved layout over it.
  If My.Settings.ASLayout <> 0 Then priApplicaLayout()

 End Sub

 ''' <summary>
 ''' Repeats the control setup of frmDocAS_Load without the group filter, priGetDS or node
 ''' selection. No Handles clause is attached, so it runs only if it is wired up elsewhere.
 ''' </summary>
 <Obsolete("Use OpenDOC defined in WinManager")>
 Private Sub frmDocAS_Load_Legacy(ByVal sender As System.Object, ByVal e As System.EventArgs)

  tvStruttura.ImageList = il16

  'Requisito
  panRequisito.Controls.Add(rtfRequisito)
  rtfRequisito.Dock = DockStyle.Fill
  rtfRequisito.BorderStyle = BorderStyle.None
  rtfRequisito.ReadOnly = True
  AddHandler rtfRequisito.TextChanged, AddressOf rtfRequisito_TextChanged

  'note
  rtfEditorNote.Visible = False
  rtfEditorNote.SetChecker(BaseApp.Current.MySpellChecker)
  rtfEditorNote.Parent = panScheda.Panel2
  rtfEditorNote.Dock = DockStyle.Fill

  Dim fnResizePicture As New rtfEditor.ResizePictureDelegate(AddressOf proResizePicture)
  rtfEditorNote.InsertPictureProvider = fnResizePicture

  Dim fnInsertModel As New rtfEditor.InsertTextModelDelegate(AddressOf proInsertModel)
  rtfEditorNote.InsertTextModelProvider = fnInsertModel
  rtfEditorNote.SetMenu()

  panSchedaDettagli.Controls.Add(grdVR)
  grdVR.Dock = DockStyle.Fill
  grdVR.SetMenu()
  grdVR.SetChecker(BaseApp.Current.MySpellChecker)

  If EnableControls Then
   AddHandler grdVR.eSpecialEditing, AddressOf grdVR_eSpecialEditingVR
   AddHandler grdVR.eEditingControlShowing, AddressOf grdVR_eEditingControlShowing
   AddHandler grdVR.eCellEndEdit, AddressOf grdVR_eCellEndEdit
  End If

  priDefaultGrid()

  If My.Settings.ASLayout <> 0 Then priApplicaLayout()

 End Sub

 ''' <summary>
 '''  Cancella dipendenze legate ai report engine
 ''' </summary>
 Private Sub frmDocAS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
  ' The check covers a failed eAfterSync, where no report manager was created.
  If ReportManager IsNot Nothing Then
   RemoveHandler ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
  End If
 End Sub

#End Region

#Region "Report"

 ''' <summary>
 '''  In fase di preparazione report,
 '''  definisce le chiamate parametriche per il report AS
 ''' </summary>
 Private Sub ReportManager_ePreparingDataForReport(ByVal sender As Object, ByVal e As Jallavik.Framework.UI.Reports.Events.PrepareDataForReportCancelEventArgs)

  ' AsReport is true only for report classes whose name starts with "docAxX". It decides which
  ' localisation table is used at the end of this method.
  Dim AsReport As Boolean = False
  Dim CurrFormula As String = ReportManager.RecordSelectionFormula

  If e.ReportClassName.StartsWith("docAxX") Then
   AsReport = True
   Dim DS As cemfuDataSet = ConsumerDataSource

   ' When IsDel is set, the user is asked before printing: Cancel aborts, otherwise UpdateItem
   ' saves under a wait cursor, and a failed save shows the pending message and cancels.
   If IsDel Then
    'Qua domanda tipo "Vuoi stampare le schede x-esime ?"
    If BaseApp.Current.EventMan.Generate(205, e.ReportTitle, CI) Then
     If BaseApp.Current.EventMan.Display(ReportManager.Parameters.ButtonToPress) = enMsgBoxResult.Cancel Then
      e.Cancel = True
     Else
      'aggiornamento
      Dim saved As Boolean = False
      Using New clWaitCursor
       saved = UpdateItem()
      End Using

      If Not saved Then
       BaseApp.Current.EventMan.Display(ReportManager.Parameters.ButtonToPress)
       e.Cancel = True
      End If

     End If
    End If
   End If

   Dim ErrorMessage As Integer = 0
   ' The current formula is tested by substring in a fixed order and the first match wins. For
   ' example, a formula containing both "Conforme" and "255" needs SchedeNonConformi > 0 or it is
   ' cancelled with event 13135, even if it also mentions "Applicabile".
   If CurrFormula.Contains("Conforme") AndAlso CurrFormula.Contains("255") Then
    If SchedeNonConformi <= 0 Then
     ErrorMessage = 13135
    End If
   ElseIf CurrFormula.Contains("Conforme") AndAlso CurrFormula.Contains("1") Then
    If SchedeConformi <= 0 Then
     ErrorMessage = 13134
    End If
   ElseIf CurrFormula.Contains("Applicabile") AndAlso CurrFormula.Contains("255") Then
    If SchedeNonApplicabili <= 0 Then
     ErrorMessage = 13132
    End If
   ElseIf CurrFormula.Contains("Applicabile") AndAlso CurrFormula.Contains("1") Then
    ' In an applicable-cards report, conforming and nonconforming cards count as applicable too,
    ' so the report goes ahead if any of the three counters is positive.
    If SchedeApplicabili + SchedeConformi + SchedeNonConformi <= 0 Then
     ErrorMessage = 13133
    End If
   End If

   If ErrorMessage <> 0 Then
    e.Cancel = True
    If BaseApp.Current.EventMan.Generate(ErrorMessage, e.ReportTitle, CI) Then
     BaseApp.Current.EventMan.Display(ReportManager.Parameters.ButtonToPress)
    End If
   End If

   ' This runs only with no selection formula, no cancel and at least one applicable card. It
   ' finds the cards marked Applicabile = 1 with Conforme = 0 and offers to list them.
   If Not e.Cancel And SchedeApplicabili > 0 And String.IsNullOrEmpty(CurrFormula) Then
    Dim schd() As cemfuDataSet.docFTASSchedaRow
    schd = DS.docFTASScheda.Select(" Applicabile = 1 AND Conforme = 0 ")

    If schd IsNot Nothing AndAlso schd.Count > 0 Then
     Dim cnt As Integer = schd.Count

     ' For example, 3 rows give "3 " plus the "Schede" text, which is lower-cased when passed to
     ' event 13130; exactly 1 row uses the singular "Scheda".
     Dim msg As String = String.Concat(cnt.ToString, " ")
     If cnt = 1 Then
      msg &= BaseApp.GetString("Scheda")
     Else
      msg &= BaseApp.GetString("Schede")
     End If

     If BaseApp.Current.EventMan.Generate(13130, msg.ToLowerInvariant) Then
      Dim sel As New StringBuilder(512)
      Try
       For Each sc In schd
        If sc.RequisitoRow IsNot Nothing Then
         Dim rq = sc.RequisitoRow
         If Not rq.IsSchedaNull Then
          ' Each line reads "(Scheda) - CI", followed by " - Titolo" when a title exists; a null
          ' Scheda is written as "(0)".
          sel.AppendFormat("({0}) - {1}", rq.Scheda, rq.CI)
         Else
          sel.AppendFormat("(0) - {0}", rq.CI)
         End If
         If Not rq.IsTitoloNull Then sel.AppendFormat(" - {0}", rq.Titolo)
         sel.AppendLine()
        End If
       Next
      Catch ex As Exception
       ' If building the list throws, the exception message is appended so the message still has
       ' text to show.
       sel.Append(ex.Message)
      End Try

      If BaseApp.Current.EventMan.LinkPara IsNot Nothing Then
       Dim l As LinkLabel.Link
       ' The whole list is stored as LinkData on every link of the pending message.
       For Each l In BaseApp.Current.EventMan.LinkPara
        l.LinkData = sel.ToString
       Next
      End If

      If BaseApp.Current.EventMan.Display(ReportManager.Parameters.ButtonToPress) = enMsgBoxResult.Cancel Then e.Cancel = True
     End If
    End If
   End If

   'Modifica fatta in data 23/05/2011 su support
   Dim selNodes As StringBuilder
   ' For report classes ending in "sel", the record selection formula is rebuilt from the checked
   ' nodes whose ImageIndex is above 1 and replaces any existing formula. For example, two such
   ' GUIDs g1 and g2 give " {docFTASView.RequisitoGUID} = 'g1'  OR  {docFTASView.RequisitoGUID} =
   ' 'g2' ".
   If Not e.Cancel AndAlso e.ReportClassName.EndsWith("sel") Then
    'devo fare la selection formula
    selNodes = Nothing
    If dicCheckedNodes.Count > 0 Then
     For Each k As Guid In dicCheckedNodes.Keys
      If dicCheckedNodes(k).ImageIndex > 1 Then
       If selNodes Is Nothing Then
        selNodes = New StringBuilder(512)
        selNodes.Append($" {{docFTASView.RequisitoGUID}} = '{k.ToString}' ")
       Else
        selNodes.Append($" OR ")
        selNodes.Append($" {{docFTASView.RequisitoGUID}} = '{k.ToString}' ")
       End If
      End If
     Next
    End If

    ' If no checked node qualifies, the report is cancelled and event 13139 is shown.
    If selNodes Is Nothing Then
     e.Cancel = True
     If BaseApp.Current.EventMan.Generate(13139, e.ReportTitle) Then
      BaseApp.Current.EventMan.Display(ReportManager.Parameters.ButtonToPress)
     End If
    Else
     ReportManager.RecordSelectionFormula = selNodes.ToString
    End If
   End If
  End If

  '#13364: cambio template se necessario 
  If Not e.Cancel And e.ReportLocalisation <> "it" And Not String.IsNullOrEmpty(e.ReportLocalisation) Then
   Dim DS2 As DataSet = CType(BaseApp.Current, CEMApp).LocalReportDataSource
   Dim dtName As String = If(AsReport, "ReportAxX", "ReportZZZ")
   Dim dt = If(DS2.Tables.Contains(dtName), DS2.Tables(dtName), Nothing)

   If dt IsNot Nothing Then
    ReportManager.ReportParameter("LocalisationTable") = dt
    ReportManager.ReportParameter("LocaleDestination") = e.ReportLocalisation.ToUpperInvariant
   Else
    ReportManager.ReportParameter("LocaleDestination") = Nothing
   End If

  Else
   ReportManager.ReportParameter("LocaleDestination") = Nothing
  End If

 End Sub

#End Region

#Region "Menu Toolbar"

 Private Sub mnuToolsSetAppSxxx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsSetAppS001.Click, mnuToolsSetAppS255.Click, mnuToolsSetAppS000.Click

  ' The menu Tag gives the applicability code (S000, S001 or S255) and sets the label shown in the
  ' messages. Any other tag leaves the label empty but still passes the code on.
  Dim val As String = CStr(CType(sender, ToolStripMenuItem).Tag)
  Dim stato As String = String.Empty
  Select Case val
   Case "S000"
    stato = BaseApp.GetString("Non esaminato")
   Case "S001"
    stato = BaseApp.GetString("Applicabile")
   Case "S255"
    stato = BaseApp.GetString("Non applicabile")
  End Select
  Dim schedeToChange As Integer = dicCheckedNodes.Keys.Count

  'Non ci sono elementi cliccati o il nodo corrente non è selezionato -> innesco errore e esco.
  If schedeToChange = 0 And SelectedNode Is Nothing Then
   If BaseApp.Current.EventMan.Generate(13110) Then BaseApp.Current.EventMan.Display()
   Exit Sub
  End If

  'Richiede conferma
  Dim btn As enMsgBoxResult = enMsgBoxResult.No
  If BaseApp.Current.EventMan.Generate(13112, stato) Then
   btn = BaseApp.Current.EventMan.Display()
  End If

  If btn = enMsgBoxResult.Yes Then

   ' priMultiSetAppCon gets the applicability code with an empty conformity code and returns how
   ' many cards changed. 1 changed card raises 13101, 0 raises 13118, and any other count raises
   ' 13102 with the changed and checked totals, for example 2 of 5.
   Dim schedeChanged As Integer = priMultiSetAppCon(val, String.Empty)

   If schedeChanged = 1 Then
    BaseApp.Current.EventMan.Generate(13101, stato)
   Else
    If schedeChanged = 0 Then
     BaseApp.Current.EventMan.Generate(13118, stato)
    Else
     BaseApp.Current.EventMan.Generate(13102, stato, schedeChanged, schedeToChange)
    End If
   End If

   BaseApp.Current.EventMan.Display()
  End If
 End Sub

 Private Sub mnuToolsSetConSxxx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsSetConS001.Click, mnuToolsSetConS255.Click, mnuToolsSetConS000.Click

  Dim val As String = CStr(CType(sender, ToolStripMenuItem).Tag)
  Dim stato As String = String.Empty
  Select Case val
   Case "S000"
    stato = BaseApp.GetString("Conformità non esaminata")
   Case "S001"
    stato = BaseApp.GetString("Conforme")
   Case "S255"
    stato = BaseApp.GetString("Non conforme")
  End Select

  Dim schedeToChange As Integer = dicCheckedNodes.Keys.Count
  'Non ci sono elementi cliccati o il nodo corrente non è applicabile-> innesco errore e esco.
  If schedeToChange = 0 And (SelectedCard Is Nothing OrElse SelectedCard.Applicabile <> 1) Then
   If BaseApp.Current.EventMan.Generate(13120) Then BaseApp.Current.EventMan.Display()
   Exit Sub
  End If

  'Richiede conferma
  Dim btn As enMsgBoxResult = enMsgBoxResult.No
  If BaseApp.Current.EventMan.Generate(13122, stato) Then
   btn = BaseApp.Current.EventMan.Display()
  End If

  If btn = enMsgBoxResult.Yes Then

   ' The conformity code is passed with an empty applicability code; the messages follow the same
   ' 1/0/other pattern as the applicability menu.
   Dim schedeChanged As Integer = priMultiSetAppCon(String.Empty, val)

   If schedeChanged = 1 Then
    BaseApp.Current.EventMan.Generate(13103, stato)
   Else
    If schedeChanged = 0 Then
     BaseApp.Current.EventMan.Generate(13128, stato)
    Else
     BaseApp.Current.EventMan.Generate(13104, stato, schedeChanged, schedeToChange)
    End If
   End If
   BaseApp.Current.EventMan.Display()
  End If
 End Sub

#End Region

#Region "Riepilogo"

 Private Sub mnuApp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuApp000.Click, mnuApp001.Click, mnuApp255.Click
  'val è definito nel tag
  If TypeOf sender Is ToolStripMenuItem Then
   Dim mnu As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
   Dim val As String
   val = If(mnu.Tag Is Nothing, String.Empty, mnu.Tag.ToString.Trim)
   ' A blank or missing Tag does nothing; otherwise only the applicability of the current card is
   ' set.
   If Not String.IsNullOrEmpty(val) Then priSetAppCon(val, String.Empty)
  End If
 End Sub

 Private Sub mnuCon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCon000.Click, mnuCon001.Click, mnuCon255.Click
  If TypeOf sender Is ToolStripMenuItem Then
   Dim mnu As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
   Dim val As String
   val = If(mnu.Tag Is Nothing, String.Empty, mnu.Tag.ToString.Trim)
   ' Setting conformity from this menu also passes "S001" as the applicability code, so the card
   ' is set to applicable as well.
   If Not String.IsNullOrEmpty(val) Then priSetAppCon("S001", val)
  End If
 End Sub

#End Region

#Region "Scheda As"

#Region "textbox base"

#Region "scheda"
 'NORME
 Private Sub txtNorme_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

  ' Maps each of the four norm textboxes to its own column. Text that is empty or only spaces
  ' stores a null instead of an empty string, and other text is stored as typed, untrimmed.
  If SelectedCard IsNot Nothing Then
   Dim txt As TextBox = CType(sender, TextBox)
   If String.IsNullOrEmpty(txt.Text.Trim) Then
    If txt Is txtNormeA Then
     SelectedCard.SetNormeANull()
    ElseIf txt Is txtNormeCENELEC Then
     SelectedCard.SetNormeCENELECNull()
    ElseIf txt Is txtNormeBC Then
     SelectedCard.SetNormeBCNull()
    ElseIf txt Is txtNormeC Then
     SelectedCard.SetNormeCNull()
    End If
   Else
    If txt Is txtNormeA Then
     SelectedCard.NormeA = txt.Text
    ElseIf txt Is txtNormeCENELEC Then
     SelectedCard.NormeCENELEC = txt.Text
    ElseIf txt Is txtNormeBC Then
     SelectedCard.NormeBC = txt.Text
    ElseIf txt Is txtNormeC Then
     SelectedCard.NormeC = txt.Text
    End If
   End If
  End If
 End Sub

#End Region

#Region "VR"

 Private Sub grdVR_eCellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
  ' Each grid row stands for one field, so the row index is cast straight to enASFieldTypes; for
  ' example, row 0 becomes the enum value 0.
  priEditVR(CType(e.RowIndex, enASFieldTypes))
 End Sub

#End Region

#End Region

#Region "rich text"

#Region "scheda"
 'NOTE
 Private Sub rtfEditorNote_RTFTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

  If SelectedCard IsNot Nothing AndAlso EnableControls Then
   Dim oldNote As String = If(SelectedCard.IsNoteNull, String.Empty, SelectedCard.Note)
   ' When the note has no plain text but its RTF holds a picture, the RTF is kept as an image-only
   ' note. When there is neither text nor picture, an existing note is set to null.
   If String.IsNullOrEmpty(rtfEditorNote.Text) Then
    If rtfEditorNote.Rtf.Contains("\pict") Then
     If oldNote <> rtfEditorNote.Rtf Then
      SelectedCard.Note = rtfEditorNote.Rtf
     End If
    ElseIf Not (String.IsNullOrEmpty(oldNote)) Then
     SelectedCard.SetNoteNull()
    End If
   ElseIf oldNote <> rtfEditorNote.Rtf Then
    SelectedCard.Note = rtfEditorNote.Rtf
   End If
  End If
 End Sub

#Region "chiamate da frmDoc"

#Region "tab generale"

 Private Sub calDataScheda_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles calDataScheda.DateSelected
  If SelectedCard IsNot Nothing Then
   ' The end of the selected range becomes the card date; the display format is itself looked up
   ' through GetString with the key "dd/MM/yyyy".
   SelectedCard.dtScheda = CDate(e.End)
   buData.Text = $"{BaseApp.GetString("Data scheda")}: {SelectedCard.dtScheda.ToString(BaseApp.GetString("dd/MM/yyyy"))}"
  End If
 End Sub

 Private Sub uFirmaMansioneTool_FirmaChanged(sender As Object, e As EventArgs) Handles uFirmaMansioneTool.FirmaChanged
  ' Nothing is written while buTecnico.Tag holds "!". A blank signature sets the column to null
  ' and resets the button text.
  If buTecnico.Tag <> "!" Then
   If SelectedCard IsNot Nothing Then
    If String.IsNullOrEmpty(uFirmaMansioneTool.Firma) Then
     SelectedCard.SetFirmaNull()
     buTecnico.Text = $"{BaseApp.GetString("Firma tecnico")}"
    Else
     SelectedCard.Firma = uFirmaMansioneTool.Firma
     buTecnico.Text = $"{BaseApp.GetString("Firma")}: {SelectedCard.Firma}"
    End If
   End If
  End If
 End Sub
 Private Sub uFirmaMansioneTool_FirmaDefaultClicked(sender As Object, e As CancelEventArgs(Of String)) Handles uFirmaMansioneTool.FirmaDefaultClicked
  e.Cancel = False
  ' The default signature is the document's own Firma, then the current user's FIRMA field. If
  ' neither exists, the value is empty and Cancel is set, so no default is applied.
  If SelectedCard IsNot Nothing AndAlso SelectedCard.docFTASRow IsNot Nothing AndAlso Not SelectedCard.docFTASRow.IsFirmaNull Then
   e.Value = SelectedCard.docFTASRow.Firma
  Else
   Dim val As Object = clUtente.CurrentUser.Campi("FIRMA")
   If val IsNot Nothing Then
    e.Value = val.ToString
   Else
    e.Value = String.Empty
    e.Cancel = True
   End If
  End If
 End Sub

 Private Sub uFirmaMansioneTool_MansioneChanged(sender As Object, e As EventArgs) Handles uFirmaMansioneTool.MansioneChanged
  If buTecnico.Tag <> "!" Then
   If SelectedCard IsNot Nothing Then
    If String.IsNullOrEmpty(uFirmaMansioneTool.Mansione) Then
     SelectedCard.SetMansioneNull()
    Else
     SelectedCard.Mansione = uFirmaMansioneTool.Mansione
    End If
   End If
  End If
 End Sub
 Private Sub uFirmaMansioneTool_MansioneDefaultClicked(sender As Object, e As CancelEventArgs(Of String)) Handles uFirmaMansioneTool.MansioneDefaultClicked
  e.Cancel = False
  ' The role default follows the same order as the signature: the document's Mansione, then the
  ' user's MANSIONE field, else empty with Cancel.
  If SelectedCard IsNot Nothing AndAlso SelectedCard.docFTASRow IsNot Nothing AndAlso Not SelectedCard.docFTASRow.IsMansioneNull Then
   e.Value = SelectedCard.docFTASRow.Mansione
  Else
   Dim val As Object = clUtente.CurrentUser.Campi("MANSIONE")
   If val IsNot Nothing Then
    e.Value = val.ToString
   Else
    e.Value = String.Empty
    e.Cancel = True
   End If
  End If
 End Sub

#End Region

#Region "tab dettagli scheda"

 Private Sub buVRNew_Click(sender As Object, e As EventArgs) Handles buVRNew.Click
  ' After the new VR is created, the tabs are rebuilt for SelectedCard so that it appears.
  priNuovaVR()
  priRefreshVRList(SelectedCard)
 End Sub
 Private Sub mnuVRDel_Click(sender As Object, e As EventArgs) Handles mnuVRDel.Click
  If tabVR.SelectedTab IsNot Nothing Then
   Dim bu As TabStripButton
   bu = CType(tabVR.SelectedTab, TabStripButton)
   ' Only a visible tab whose Tag is a VR row can be deleted; any other selected tab shows event
   ' 13201 instead.
   If bu.Visible AndAlso bu.Tag IsNot Nothing AndAlso TypeOf bu.Tag Is cemfuDataSet.docFTASSchedaVRRow Then

    BaseApp.Current.EventMan.Generate(13270, tabVR.SelectedTab.Text)
    If BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes Then
     Dim vr As cemfuDataSet.docFTASSchedaVRRow = CType(bu.Tag, cemfuDataSet.docFTASSchedaVRRow)
     ' When priDeleteVR returns False, the message pending in EventMan is shown. The tab list is
     ' refreshed in both cases after a confirmed delete.
     If Not priDeleteVR(vr) Then
      BaseApp.Current.EventMan.Display()
     End If
     priRefreshVRList(SelectedCard)
    End If
   Else
    BaseApp.Current.EventMan.Generate(13201)
    BaseApp.Current.EventMan.Display()
   End If
  End If
 End Sub


#End Region
#End Region
#End Region
#End Region

#End Region

End Class
