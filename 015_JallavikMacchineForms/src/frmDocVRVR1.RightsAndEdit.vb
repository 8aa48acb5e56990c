' Adds command wiring, authorization rules and clipboard editing to a document form that shows a
' structure tree (tvStruttura) beside a grid of rows (grdAR). priInitializeCommands subscribes the
' menus, bars, tabs and buttons to shared handlers. The authorization members work together:
' AutorizzazioneMinimaRichiesta builds and caches a role-based minimum in cAutMin, the
' AutorizzazioneUtente setter extends a company- or project-wide grant to the edited object, and
' AbilitaControlli turns the result into EnableControls. The Can* properties read EnableControls,
' tree focus and the current selection to decide which edit commands are offered. Copy puts the
' selected row and its related rows on the clipboard, Cut runs Copy and deletes only if it
' succeeded, and Delete removes the whole card.
#Region " Imports "
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Macchine.Reports
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms.UI.Grids
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.RTF
Imports Jallavik.Framework.UI.Controls
Imports Jallavik.Framework.UI.Grids
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.Users.clUtente
Imports Jallavik.Macchine.Forms.UI.Panels
Imports Jallavik.Framework.UI.DockingSuite
Imports Jallavik.DataObjects.Library
Imports Jallavik.Framework.UI.Tabs
Imports System.ComponentModel
Imports System.Data
Imports Aga.Controls.Tree
Imports Jallavik.Macchine.Forms.UI.Trees
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Framework.Treeviews
Imports System.Windows.Forms
#End Region

Partial Public Class frmDocVRVR1
   Inherits frmDocVR
   Implements Jallavik.Framework.UI.Menu.ISupportsEditExtended
   Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARRow)
   Implements IWinManagerReferenceWindow

#Region "   Class Level Declarations"
#Region "     Constants"
#End Region

#End Region


#Region "Commands"

   ''' <summary>
   ''' Clears the tree context menu, finds the pictures item under the edit menu, then subscribes
   ''' the handlers; if any step throws, the Catch removes the same eleven subscriptions so the form
   ''' is not left half-wired, and then logs the exception.
   ''' </summary>
   Private Sub priInitializeCommands()
      Try
         mnuContextMenuTree = Nothing

         If Me.barMenu.Items.ContainsKey("mnuEdit") Then
            Dim mnu As ToolStripMenuItem = CType(barMenu.Items("mnuEdit"), ToolStripMenuItem)

            ' mnuEditPictures is filled only when it is still Nothing and the edit menu has a
            ' "tbrPictures" child, so a menu without that item leaves it Nothing.
            If mnuEditPictures Is Nothing AndAlso mnu.DropDownItems.ContainsKey("tbrPictures") Then
               mnuEditPictures = CType(mnu.DropDownItems("tbrPictures"), ToolStripMenuItem)
            End If
         End If

         AddHandler FormClosed, AddressOf frmDocVRVR1_FormClosed_Commands

         ' The one frmDocVRVR1_ExecuteUICommand dispatcher also serves barStruttura, barTitolo and
         ' barScheda, so commands from the form and from all three bars reach the same code.
         AddHandler ExecuteUICommand, AddressOf frmDocVRVR1_ExecuteUICommand
         '--------------------------------------------------------------------------------------------------------
         'gestione menu:   
         '--------------------------------------------------------------------------------------------------------
         AddHandler Me.GettingISupportsEditState, AddressOf Me.frmDocVRVR1_GettingISupportsEditState

         ' tbrPictures and mnuARAdd both go to cmd_Click, which must tell the senders apart.
         AddHandler Me.tbrPictures.Click, AddressOf Me.cmd_Click

         AddHandler barStruttura.ExecuteUICommand, AddressOf frmDocVRVR1_ExecuteUICommand
         AddHandler barStruttura.RefreshingCommand, AddressOf cmd_Refreshing
         AddHandler barTitolo.ExecuteUICommand, AddressOf frmDocVRVR1_ExecuteUICommand

         AddHandler Me.mnuARAdd.Click, AddressOf cmd_Click
         AddHandler Me.buAROpzioni.DropDownOpening, AddressOf command_DropDownOpening

         AddHandler tabAR.SelectedTabChanged, AddressOf tabAR_SelectedTabChanged
         AddHandler barScheda.ExecuteUICommand, AddressOf frmDocVRVR1_ExecuteUICommand

      Catch ex As Exception
         ' RemoveHandler on a handler that was never added does nothing, so this cleanup works no
         ' matter which AddHandler failed.
         RemoveHandler ExecuteUICommand, AddressOf frmDocVRVR1_ExecuteUICommand
         RemoveHandler Me.GettingISupportsEditState, AddressOf Me.frmDocVRVR1_GettingISupportsEditState
         '--------------------------------------------------------------------------------------------------------
         'gestione menu: 
         '--------------------------------------------------------------------------------------------------------
         RemoveHandler Me.tbrPictures.Click, AddressOf Me.cmd_Click
         RemoveHandler barStruttura.ExecuteUICommand, AddressOf frmDocVRVR1_ExecuteUICommand
         RemoveHandler barStruttura.RefreshingCommand, AddressOf cmd_Refreshing
         RemoveHandler barTitolo.ExecuteUICommand, AddressOf frmDocVRVR1_ExecuteUICommand

         RemoveHandler Me.mnuARAdd.Click, AddressOf cmd_Click
         RemoveHandler Me.buAROpzioni.DropDownOpening, AddressOf command_DropDownOpening

         RemoveHandler tabAR.SelectedTabChanged, AddressOf tabAR_SelectedTabChanged
         RemoveHandler barScheda.ExecuteUICommand, AddressOf frmDocVRVR1_ExecuteUICommand
         RemoveHandler FormClosed, AddressOf frmDocVRVR1_FormClosed_Commands
         BaseApp.Current.GlobalLogger.Append(ex)
      End Try
   End Sub

#End Region

#Region "   Form Methods"

#Region "     Overrides"

   ''' <summary>
   ''' IDs are matched against the minimum authorization: 12305 asks another user for a grant using
   ''' the current user's name, and 12354 or 12374 also pass ExtraParameters("PROGETTO"), which must
   ''' hold a non-null value or ToString throws; every other ID uses the base behaviour.
   ''' </summary>
   Public Overrides Function GeneraMostraErrore() As enAutorizzazioneElevata
      Select Case AutorizzazioneMinimaRichiesta.ID
         Case 12305
            Return CurrentUser.GetAuthorizationFromAnotherUser(AutorizzazioneMinimaRichiesta.ID, AutorizzazioneMinimaRichiesta, CurrentUser.ToString)
         Case 12354, 12374
            Return CurrentUser.GetAuthorizationFromAnotherUser(AutorizzazioneMinimaRichiesta.ID, AutorizzazioneMinimaRichiesta, CurrentUser.ToString, ExtraParameters("PROGETTO").ToString)
         Case Else
            Return MyBase.GeneraMostraErrore()
      End Select
   End Function

   ''' <summary>
   ''' For IDs 12354 and 12374, one Tutto grant is enough to enable the controls, whether it is on
   ''' the company GUID, the project GUID or the edited object's GUID. For example, Tutto on
   ''' GUIDP_Progetto alone gives EnableControls = True.
   ''' </summary>
   Public Overrides Sub AbilitaControlli()
      Dim cAut As clAutorizzazioneUtente = AutorizzazioneUtente

      If (cAut.ID = 12354) Or (cAut.ID = 12374) Then 'autorizzaziona assegnazione documenti schede tecniche
         If (cAut.ValorePerGUID(GUIDP_Azienda) = enValoreAutorizzazione.Tutto) _
         Or (cAut.ValorePerGUID(GUIDP_Progetto) = enValoreAutorizzazione.Tutto) _
         Or (cAut.ValorePerGUID(Parameters.ObjectGUID) = enValoreAutorizzazione.Tutto) Then
            Me.EnableControls = True
         Else
            Me.EnableControls = False
         End If
      Else
         MyBase.AbilitaControlli()
      End If
   End Sub

   ''' <summary>
   ''' The form's opening conditions come down to the database revision check with argument 35.
   ''' </summary>
   Public Overrides Function ControllaCondizioni() As Boolean
      Return BaseApp.Current.EventMan.DBRevisionCheck(35)
   End Function

   ''' <summary>
   ''' The cached minimum is dropped after the base multi-user setup, so the next read of
   ''' AutorizzazioneMinimaRichiesta builds it again.
   ''' </summary>
   Protected Overrides Sub InitializeMultiUser()
      MyBase.InitializeMultiUser()
      cAutMin = Nothing
   End Sub
#End Region

#Region "     Overrides protected"

#Region "AutorizzazioneMinimaRichiesta"
   ''' <summary>
   ''' Built on first read and cached in cAutMin. For Progettista or Configuratore, relations are
   ''' loaded first, since GUIDP_Azienda and GUIDP_Progetto are used next, and entry 12354 is marked
   ''' Tutto on the company (Configuratore) or the project (Progettista). Other roles take entry
   ''' 12305. A Nothing result falls back to the base property.
   ''' </summary>
   Public Overrides ReadOnly Property AutorizzazioneMinimaRichiesta() As clAutorizzazioneUtente
      Get
         If cAutMin Is Nothing Then
            If (CurrentUser.Ruolo = enRuoliUtente.Progettista) Or (CurrentUser.Ruolo = enRuoliUtente.Configuratore) Then
               proLoadRelazioni()
               cAutMin = CurrentUser.LibreriaAutorizzazioni(12354)
               ' The empty branch leaves a missing library entry as Nothing, so the base fallback
               ' below takes over instead of a null dereference.
               If cAutMin Is Nothing Then
               ElseIf CurrentUser.Ruolo = enRuoliUtente.Configuratore Then
                  cAutMin.ValorePerGUID(GUIDP_Azienda) = enValoreAutorizzazione.Tutto
               Else
                  cAutMin.ValorePerGUID(GUIDP_Progetto) = enValoreAutorizzazione.Tutto
               End If
            Else
               cAutMin = CurrentUser.LibreriaAutorizzazioni(12305)
            End If
         End If

         'autorizzazione minima richiesta per aprire il documento
         If cAutMin Is Nothing Then cAutMin = MyBase.AutorizzazioneMinimaRichiesta

         Return cAutMin
      End Get
   End Property
#End Region

#Region "AutorizzazioneUtente"

   Public Overrides Property AutorizzazioneUtente() As clAutorizzazioneUtente
      Get
         Return MyBase.AutorizzazioneUtente
      End Get
      Set(ByVal value As clAutorizzazioneUtente)
         ' Applies only to Progettista or Configuratore holding grant 12354 or 12374 that has no
         ' value yet (NonApplicato) for the edited object. If the company or project value is
         ' Tutto, the object GUID is given Tutto too, so AbilitaControlli will enable editing.
         ' Example: project = Tutto and object = NonApplicato gives object = Tutto.
         If ((CurrentUser.Ruolo = enRuoliUtente.Progettista) Or (CurrentUser.Ruolo = enRuoliUtente.Configuratore)) _
            AndAlso ((value.ID = 12354) Or (value.ID = 12374)) AndAlso (value.ValorePerGUID(Parameters.ObjectGUID) = enValoreAutorizzazione.NonApplicato) Then
            proLoadRelazioni()
            If (value.ValorePerGUID(GUIDP_Azienda) = enValoreAutorizzazione.Tutto) _
               Or (value.ValorePerGUID(GUIDP_Progetto) = enValoreAutorizzazione.Tutto) Then
               ' Nothing here means the type's default value, so an object with no GUID yet gets
               ' no grant of its own.
               If (Parameters.ObjectGUID <> Nothing) Then
                  value.ValorePerGUID(Parameters.ObjectGUID) = enValoreAutorizzazione.Tutto
               End If
            End If
         End If
         MyBase.AutorizzazioneUtente = value
      End Set
   End Property

#End Region

#End Region

#End Region

#Region "Editing"

   ''' <summary>
   ''' Copy needs the tree to have focus, a selected node, a selected card whose Applicabile is not
   ''' null and equals 1, and a selected grid row. Unlike CanDelete and CanPaste it does not read
   ''' EnableControls, so copy stays available when editing is off.
   ''' </summary>
   Public Shadows ReadOnly Property CanCopy() As Boolean Implements ISupportsEditExtended.CanCopy
      Get
         Return (Me.tvStruttura.tvStruttura.Focused) AndAlso Not (tvStruttura.SelectedNode Is Nothing) _
                                                     AndAlso Not (SelectedCard Is Nothing) AndAlso Not (SelectedCard.IsApplicabileNull) _
                                                     AndAlso (SelectedCard.Applicabile = 1) _
                                                     AndAlso (Not SelectedRow Is Nothing)
      End Get
   End Property

   ''' <summary>
   ''' Cut is offered only when both deleting and copying are allowed, because Cut is Copy followed
   ''' by a delete.
   ''' </summary>
   Public Shadows ReadOnly Property CanCut() As Boolean Implements ISupportsEditExtended.CanCut
      Get
         Return Me.CanDelete AndAlso Me.CanCopy
      End Get
   End Property

   ''' <summary>
   ''' A disabled form blocks deleting; otherwise a requisito, a tree node and a card must all be
   ''' selected.
   ''' </summary>
   Public Shadows ReadOnly Property CanDelete() As Boolean Implements ISupportsEditExtended.CanDelete
      Get
         If Me.EnableControls = False Then
            Return False
         End If

         Return (Not Me.SelectedRequisito Is Nothing) AndAlso (Not Me.tvStruttura.SelectedNode Is Nothing) AndAlso (Not Me.SelectedCard Is Nothing)
      End Get
   End Property

   ''' <summary>
   ''' Clipboard access can throw while another process holds the clipboard, so the test is wrapped:
   ''' a failure is logged and reported as False. Only data stored under CLIPFORMAT counts as
   ''' pasteable, and the target card must be applicable (Applicabile = 1).
   ''' </summary>
   Public Shadows ReadOnly Property CanPaste() As Boolean Implements ISupportsEditExtended.CanPaste
      Get
         Dim result As Boolean = False

         If Me.EnableControls = False Then
            Return False
         End If

         Try
            result = (Me.tvStruttura.tvStruttura.Focused) AndAlso Not (tvStruttura.SelectedNode Is Nothing) _
                                                            AndAlso Clipboard.ContainsData(CLIPFORMAT) _
                                                            AndAlso (Not SelectedCard Is Nothing) AndAlso (Not SelectedCard.IsApplicabileNull) _
                                                            AndAlso (SelectedCard.Applicabile = 1)

         Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
         End Try

         Return result
      End Get
   End Property

   ''' <summary>
   ''' Undo and redo are not supported: both are always reported unavailable, and UndoVisible and
   ''' RedoVisible keep them hidden.
   ''' </summary>
   Public Shadows ReadOnly Property CanRedo() As Boolean Implements ISupportsEditExtended.CanRedo
      Get
         Return False
      End Get
   End Property

   Public Shadows ReadOnly Property CanSelectAll() As Boolean Implements ISupportsEditExtended.CanSelectAll
      Get
         Return (Me.tvStruttura.tvStruttura.Focused)
      End Get
   End Property

   ''' <summary>
   ''' A focused tree with a selected node is enough; otherwise the answer depends only on whether a
   ''' grid row is selected.
   ''' </summary>
   Public Shadows ReadOnly Property CanShowProperties() As Boolean Implements ISupportsEditExtended.CanShowProperties
      Get
         If Me.EnableControls = False Then
            Return False
         End If

         If (Me.tvStruttura.tvStruttura.Focused) AndAlso Not (Me.tvStruttura.SelectedNode Is Nothing) Then
            Return True
         End If

         Return Not Me.SelectedRow Is Nothing
      End Get
   End Property

   ''' <summary>
   ''' Not part of the edit interface. It returns True through early Returns when the current row's
   ''' first cell has type "EDI", or has an empty type and the field row found by the cell's GUID
   ''' has Tipo "EDI". Every other path, including any exception, gives False.
   ''' </summary>
   Public ReadOnly Property CanShowPictures() As Boolean
      Get
         Dim Result As Boolean = False

         Try
            If Me.EnableControls = False Then
               Return False
            End If

            If (Not Me.SelectedRow Is Nothing) AndAlso (Not Me.grdAR.CurrentRow Is Nothing) Then
               ' Cell 0 must be a DataGridViewGeneralCell; a cast failure lands in the Catch and
               ' yields False.
               Dim cfield As DataGridViewGeneralCell = CType(Me.grdAR.Rows(Me.grdAR.CurrentRow.Index).Cells(0), DataGridViewGeneralCell)

               If cfield.Tipo = "EDI" Then
                  Return True
               Else
                  If String.IsNullOrEmpty(cfield.Tipo) Then
                     Dim guidValue As Guid = cfield.GUID
                     Dim rowField As cemfuDataSet.docFTVRSchedaARCampoRow = CType(Me.ConsumerDataSource, cemfuDataSet).docFTVRSchedaARCampo.FindByGUID(guidValue)

                     If (Not rowField Is Nothing) AndAlso (Not rowField.IsTipoNull) AndAlso (rowField.Tipo = "EDI") Then
                        Return True
                     End If
                  End If

               End If

            End If
         Catch ex As Exception
            Result = False
         End Try

         Return Result
      End Get
   End Property

   Public Shadows ReadOnly Property CanUndo() As Boolean Implements ISupportsEditExtended.CanUndo
      Get
         Return False
      End Get
   End Property

   Public Shadows ReadOnly Property RedoVisible() As Boolean Implements ISupportsEditExtended.RedoVisible
      Get
         Return False
      End Get
   End Property

   Public Shadows ReadOnly Property UndoVisible() As Boolean Implements ISupportsEditExtended.UndoVisible
      Get
         Return False
      End Get
   End Property

   ''' <summary>
   ''' The flag is cleared first, so a failed or skipped copy leaves Cut with nothing to delete. A
   ''' fresh cemfuDataSet gets the selected row, each of its field rows and, for each field, its
   ''' cartello, norma, pericolo and requisito links plus matching RTF attachments; deleted rows are
   ''' never copied.
   ''' </summary>
   Public Overloads Sub Copy() Implements ISupportsEditExtended.Copy

      bCopiaRiuscita = False
      Try
         '--------------------------------------------------------------------------------------------------------
         Dim rowAR As cemfuDataSet.docFTVRSchedaARRow

         If CanCopy Then
            rowAR = Me.SelectedRow

            If Not rowAR Is Nothing Then

               If rowAR.RowState <> DataRowState.Deleted Then
                  Dim d As DataObject = New DataObject
                  Dim rowsData As cemfuDataSet = CType(ConsumerDataSource, cemfuDataSet)
                  Dim rowsClip As cemfuDataSet = New cemfuDataSet

                  rowsClip.docFTVRSchedaAR.ImportRow(rowAR)

                  For Each r As cemfuDataSet.docFTVRSchedaARCampoRow In rowAR.GetdocFTVRSchedaARCampoRows

                     rowsClip.docFTVRSchedaARCampo.ImportRow(r)

                     '------------------------------------------
                     Dim rowR As cemfuDataSet.relRTFAllegatoRow()
                     Dim relRows As cemfuDataSet.relARCampoCartelloRow() = r.GetrelARCampoCartelloRows
                     For Each rel As cemfuDataSet.relARCampoCartelloRow In relRows
                        Dim norRow As cemfuDataSet.norCartelloRow = rel.norCartelloRow

                        If Not (norRow Is Nothing) Then
                           ' The blob row goes in before the cartello row that points to it,
                           ' keeping parent rows ahead of their dependants in the new dataset.
                           Dim fraRow As cemfuDataSet.fraBLOBRow = norRow.fraBLOBRow

                           If Not fraRow Is Nothing Then
                              ' Several fields can point to the same blob, cartello or pericolo
                              ' row, so these shared rows go through priImportOnce, while link
                              ' rows, which belong to one field, are imported directly.
                              priImportOnce(rowsClip.fraBLOB, fraRow)
                           End If

                           priImportOnce(rowsClip.norCartello, norRow)
                        End If

                        rowsClip.relARCampoCartello.ImportRow(rel)
                     Next

                     '---------------------------------------------
                     Dim relRows1 As cemfuDataSet.relARCampoNormaRow() = r.GetrelARCampoNormaRows

                     For Each rel As cemfuDataSet.relARCampoNormaRow In relRows1
                        rowsClip.relARCampoNorma.ImportRow(rel)
                     Next

                     '-------------------------------------------------
                     Dim relRows2 As cemfuDataSet.relARCampoPericoloRow() = r.GetrelARCampoPericoloRows

                     For Each rel As cemfuDataSet.relARCampoPericoloRow In relRows2
                        Dim norRow As cemfuDataSet.norPericoloRow = rel.norPericoloRow

                        If Not (norRow Is Nothing) Then
                           priImportOnce(rowsClip.norPericolo, norRow)
                        End If

                        rowsClip.relARCampoPericolo.ImportRow(rel)
                     Next
                     '--------------------------------------------
                     Dim relRows3 As cemfuDataSet.relARCampoRequisitoRow() = r.GetrelARCampoRequisitoRows

                     For Each rel As cemfuDataSet.relARCampoRequisitoRow In relRows3
                        rowsClip.relARCampoRequisito.ImportRow(rel)
                     Next
                     '--------------------------------------------
                     'RTF
                     rowR = CType(rowsData.relRTFAllegato.Select(String.Format(" GUIDP_RTFField = '{0}' ", r.GUID.ToString)), cemfuDataSet.relRTFAllegatoRow())
                     If Not rowR Is Nothing AndAlso rowR.Length > 0 Then
                        For Each rowRTF As cemfuDataSet.relRTFAllegatoRow In rowR
                           rowsClip.relRTFAllegato.ImportRow(rowRTF)
                        Next
                     End If
                  Next
                  ' The dataset is stored under the custom CLIPFORMAT with autoConvert False, so
                  ' it is offered only in that format; without the copy flag, SetDataObject keeps
                  ' it on the clipboard only while the application runs.
                  d.SetData(CLIPFORMAT, False, rowsClip)
                  Clipboard.SetDataObject(d)
                  ' Reached only after SetDataObject returns; an exception earlier leaves the flag
                  ' False.
                  bCopiaRiuscita = True
               End If

            End If
         End If

      Catch ex As Exception
         BaseApp.Current.GlobalLogger.Append(ex)
      End Try

   End Sub

   ' Set by Copy only once the clipboard holds the data, so Cut deletes nothing otherwise.
   Private bCopiaRiuscita As Boolean = False

   ''' <summary>
   ''' The key values are read from the source row by the target table's primary-key column names,
   ''' and the import is skipped if a row with that key exists. For example, two fields linked to
   ''' the same pericolo give one norPericolo row. Tables without a primary key always import.
   ''' </summary>
   Private Shared Sub priImportOnce(ByVal table As DataTable, ByVal row As DataRow)
      Dim keys As DataColumn() = table.PrimaryKey
      If keys.Length > 0 Then
         Dim values(keys.Length - 1) As Object
         For i As Integer = 0 To keys.Length - 1
            values(i) = row(keys(i).ColumnName)
         Next
         If table.Rows.Contains(values) Then Return
      End If
      table.ImportRow(row)
   End Sub

   ''' <summary>
   ''' The confirmation uses event 14273 shifted by iErrorCodeIncrement, showing the row CI (or
   ''' "&lt;senzanome&gt;" when null), the node text and the document CI. If Generate returns False,
   ''' Cut ends silently. Only Yes goes on, and the delete runs only after Copy has set
   ''' bCopiaRiuscita, so a row is never removed without a clipboard copy. On failure the pending
   ''' event is shown.
   ''' </summary>
   Public Overloads Sub Cut() Implements ISupportsEditExtended.Cut
      Dim mrRes As enMsgBoxResult
      Dim bret As Boolean = False

      'Verifica se è possibile
      If CanCut Then
         '------------------------------------------
         If BaseApp.Current.EventMan.Generate(14273 + iErrorCodeIncrement, New String() {If(Me.SelectedRow.IsCINull, BaseApp.GetString("<senzanome>"), Me.SelectedRow.CI), Me.tvStruttura.SelectedNode.Text, Me.CI}) Then
            mrRes = BaseApp.Current.EventMan.Display()
         Else
            Return
         End If

         'Mi accerto di voler davvero procedere
         If mrRes <> enMsgBoxResult.Yes Then Return

         Copy()
         If Not bCopiaRiuscita Then Return

         Using New clWaitCursor

            bret = Me.priDelSchedaAR(Me.SelectedRow)

         End Using
         If bret Then
            Me.priViewRequisito(Me.SelectedRequisito)
         Else
            BaseApp.Current.EventMan.Display()

         End If

      End If
      'Esco senza far nulla (non ci dovrebbe di norma arrivare, perchè noi il controllo lo facciamo prima)
   End Sub

   ''' <summary>
   ''' Same confirmation pattern with event 14170, but it deletes the whole selected card, not just
   ''' the grid row. On success the tree is reloaded at the selected node before the requisito view
   ''' is redrawn, so the view reflects the changed structure.
   ''' </summary>
   Public Overloads Sub Delete() Implements ISupportsEditExtended.Delete
      Dim mrRes As enMsgBoxResult
      Dim bret As Boolean = False

      'Verifica se è possibile
      If CanDelete Then
         '------------------------------------------
         If BaseApp.Current.EventMan.Generate(14170 + iErrorCodeIncrement, New String() {Me.tvStruttura.SelectedNode.Text, Me.CI}) Then
            mrRes = BaseApp.Current.EventMan.Display()
         Else
            Return
         End If

         'Mi accerto di voler davvero procedere
         If mrRes <> enMsgBoxResult.Yes Then Return

         Using New clWaitCursor

            bret = Me.priDelScheda(Me.SelectedCard)

         End Using
         If bret Then
            Me.tvStruttura.ReloadTree(tvStruttura.SelectedNode)
            Me.priViewRequisito(Me.SelectedRequisito)

         Else
            BaseApp.Current.EventMan.Display()

         End If

      End If
      'Esco senza far nulla (non ci dovrebbe di norma arrivare, perchè noi il controllo lo facciamo prima)
   End Sub

#End Region


#Region "   Designer Declarations"

#End Region

#Region "   Designer"
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The owned components are disposed only on an explicit dispose, while the Finally still
        ' lets the base form release its own resources if that throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDocVRVR1))
        Me.panMain = New System.Windows.Forms.SplitContainer
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'hlpProv
        '
        Me.hlpProv.HelpNamespace = System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, _
            "Resources\Help\Help.chm")
        '
        'panMain
        '
        Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMain.Location = New System.Drawing.Point(0, 70)
        Me.panMain.Name = "panMain"
        Me.panMain.Size = New System.Drawing.Size(624, 569)
        Me.panMain.SplitterDistance = 246
        Me.panMain.TabIndex = 4
        '
        'frmDocVRVR1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(624, 661)
        Me.Controls.Add(Me.panMain)
        Me.DockAreas = CType((((((Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.Float Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockLeft) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockRight) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockTop) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockBottom) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.Document), Jallavik.Framework.UI.DockingSuite.Docking.DockAreas)
        Me.EnableControls = False
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDocVRVR1"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.ShowHint = Jallavik.Framework.UI.DockingSuite.Docking.DockState.Unknown
        Me.Text = "frmDocVRVR1"
        Me.Controls.SetChildIndex(Me.panMain, 0)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

End Class
