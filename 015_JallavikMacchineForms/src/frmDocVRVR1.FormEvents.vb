' Drives the form's lifecycle and the events of its structure tree, grid and reports. Checking a
' tree node fills lisNodeSelection with the GUIDs of that node and its subtree. The same list sets
' each node's check box and, for report classes ending in "sel", picks the schede to print.
' lisNodeFilter decides which requirement rows the tree hides. Before a docFTVR report runs, the
' form may save changes and passes the data to a debugger, which can cancel the report or show its
' results. Closing and updating both end any open edit in grdAR first.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Enums
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI.Reports.Events
Imports Jallavik.Macchine.App
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Macchine.Core.UI.Tree.Events
Imports Jallavik.Macchine.Core.Export.Debugger
Imports Jallavik.Macchine.Forms.UI.Trees
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.SDI
Imports Jallavik.Macchine.Core.UI
Imports Jallavik.Macchine.Core.UI.Tree
Imports Jallavik.Macchine.Core.UI.Tree.Nodes
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Datasets
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Events
Imports System.ComponentModel
Imports Jallavik.Framework.UI.RTF

Partial Public Class frmDocVRVR1
    Inherits frmDocVR
    Implements ISupportsEditExtended
    Implements IWinManagerReferenceWindow
    Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARRow)

#Region " Declarations "


#End Region

#Region " Eventi Form "

    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        ' A field's editor still open in grdAR ends its edit before the close question, which then knows of its text.
        grdAR.EndEdit()
        MyBase.OnFormClosing(e)
    End Sub

    Private Sub frmDocVRVR1_eUpdate(sender As Object, e As FactoryConsumerOperationEventArgs) Handles Me.eUpdate
        ' A field's editor still open in grdAR ends its edit, so the text typed in it is saved too.
        grdAR.EndEdit()
        ' When ExtraParameters holds a VR2 GUID, the key becomes a two-item list
        ' "objectGUID;vr2GUID" of type ItemList; otherwise the command keeps the key it came with.
        Dim oGuidVR2 As Object = ExtraParameters("VR2.GUID")
        If Not oGuidVR2 Is Nothing Then
            e.Command.KeyValue = Parameters.ObjectGUID.ToString & ";" & oGuidVR2.ToString
            e.Command.KeyType = enKeyType.ItemList
        End If
        ' These thirteen child table names are appended to the command on each update, from the
        ' scheda tables through the AR field relations to the lookup, attachment and blob tables.
        e.Command.ChildTables.Add("docFTVRScheda")
        e.Command.ChildTables.Add("relVRSchedaPericolo")
        e.Command.ChildTables.Add("relVRSchedaRequisito")
        e.Command.ChildTables.Add("docFTVRSchedaAR")
        e.Command.ChildTables.Add("docFTVRSchedaARCampo")
        e.Command.ChildTables.Add("relARCampoCartello")
        e.Command.ChildTables.Add("relARCampoNorma")
        e.Command.ChildTables.Add("relARCampoPericolo")
        e.Command.ChildTables.Add("relARCampoRequisito")
        e.Command.ChildTables.Add("norPericolo")
        e.Command.ChildTables.Add("relRTFAllegato")
        e.Command.ChildTables.Add("fraBLOB")
        e.Command.ChildTables.Add("norCartello")

        ' priViewCounter is also called at the end of Load, so the counter is refreshed both at
        ' start and after each update.
        priViewCounter()
    End Sub

    Private Sub frmDocVRVR1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Item1 is the second column's header text and Item2 the property that column reads
            ' its data from; both are set before ReloadTree so the reload builds the tree with
            ' them.
            Dim oTupleHeadersTree As Tuple(Of String, String) = Me.priGetTreeSecondHeader()
            Me.tvStruttura.ColumnSecondHeader = oTupleHeadersTree.Item1
            Me.tvStruttura.ColumnMoreDataPropertyName = oTupleHeadersTree.Item2

            ' Ricarica la treeview
            Me.tvStruttura.ReloadTree(SelectedVR1)

            ActivateWithParameters(Parameters)

            priViewCounter()
        Catch ex As Exception
            ' Any exception during load is only logged, so the form still opens even if the reload
            ' or activation stopped partway.
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    Private Sub frmDocVRVR1_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The report handler is removed only when a ReportManager exists, so the closed form no
        ' longer receives report events.
        If Not Me.ReportManager Is Nothing Then
            RemoveHandler ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
        End If
        ' Both tool window references are cleared so the closed form keeps no hold on them.
        ToolWindowARCampo = Nothing
        ToolWindowDocumentDebugger = Nothing
    End Sub

    ''' <summary>
    ''' Runs before a report is produced; only report classes starting with "docFTVR" go through
    ''' saving and the debugger, but every report not cancelled gets the formula table for
    ''' translation.
    ''' </summary>
    Private Sub ReportManager_ePreparingDataForReport(sender As Object, e As PrepareDataForReportCancelEventArgs)
        ' The debugger tool window reference from a previous run is dropped at the start of each
        ' run.
        ToolWindowDocumentDebugger = Nothing

        Dim bDebuggingResult As Boolean = e.ReportClassName.StartsWith("docFTVR")

        If bDebuggingResult Then
            ' When IsDel is set and the ASK_DOC_PRINT_CHANGED message returns true, Cancel stops
            ' the report, any other answer saves through UpdateItem under a wait cursor, and a
            ' failed save shows the message again and cancels.
            If Me.IsDel Then
                If BaseApp.Current.EventMan.Generate(enMsg.ASK_DOC_PRINT_CHANGED, New String() {e.ReportTitle, CI}) Then
                    Dim oMsgResult As enMsgBoxResult = BaseApp.Current.EventMan.Display(Me.ReportManager.Parameters.ButtonToPress)
                    If oMsgResult = enMsgBoxResult.Cancel Then
                        e.Cancel = True
                    Else
                        Dim bOK As Boolean = False
                        Using New clWaitCursor
                            bOK = Me.UpdateItem()
                        End Using
                        If Not bOK Then
                            BaseApp.Current.EventMan.Display(Me.ReportManager.Parameters.ButtonToPress)
                            e.Cancel = True
                        End If
                    End If
                End If
            End If

            If Not e.Cancel Then
                Dim oDebugger As IDocumentDebugger = Nothing
                ' DataSourceOriginal is cleared first so rows chosen in an earlier run do not
                ' carry into this one; it is set again only when the selection yields rows.
                Me.ReportManager.ReportParameter(enDefaultReportParameters.DataSourceOriginal.ToString) = Nothing
                ' Report classes ending in "sel" print only the schede linked to the checked
                ' requirements; other docFTVR reports debug SelectedVR1 and SelectedVR2 as a
                ' whole.
                If e.ReportClassName.EndsWith("sel") Then
                    Dim aVRSchedeSel As cemfuDataSet.docFTVRSchedaRow() = Nothing

                    If lisNodeSelection IsNot Nothing AndAlso lisNodeSelection.Count > 0 Then
                        Dim consDS As cemfuDataSet = CType(Me.ConsumerDataSource, cemfuDataSet)
                        ' Keeps the selected requirements whose Tipo is null or not "CAP", paired
                        ' with each of their relVRSchedaRequisito links, so a requirement linked
                        ' to two schede gives two pairs.
                        Dim relRows = From req As cemfuDataSet.RequisitoRow In consDS.Requisito _
                                    Where (req.IsTipoNull OrElse req.Tipo <> "CAP") _
                                    And Me.lisNodeSelection.Contains(req.GUID) _
                                    Join rel In consDS.relVRSchedaRequisito On _
                                         req.GUID Equals rel.GUID_Requisito _
                                   Select req, rel
                        ' Each pair is joined to its scheda, kept only if not deleted, with
                        ' Applicabile set and nonzero and Tipo set and not starting with "SC", and
                        ' ordered by the requirement's NodoSX; a scheda reached from two
                        ' requirements appears twice.
                        Dim vrsrows = From w In relRows _
                                    Join scheda In (From scheda As cemfuDataSet.docFTVRSchedaRow In consDS.docFTVRScheda _
                                                    Where Not scheda.RowState = DataRowState.Deleted _
                                                    AndAlso Not scheda.IsApplicabileNull AndAlso scheda.Applicabile <> 0 _
                                                    AndAlso Not scheda.IsTipoNull AndAlso Not scheda.Tipo.StartsWith("SC")) On _
                                        w.rel.GUIDP_VRScheda Equals scheda.GUID _
                                  Order By w.req.NodoSX _
                               Select scheda
                        aVRSchedeSel = vrsrows.ToArray
                    End If

                    If Not aVRSchedeSel Is Nothing AndAlso aVRSchedeSel.Length <> 0 Then
                        Me.ReportManager.ReportParameter(enDefaultReportParameters.DataSourceOriginal.ToString) = aVRSchedeSel
                    End If
                    ' The scheda debugger gets the array even when it is Nothing or empty, as
                    ' happens when no node is checked or no linked scheda passes the filter.
                    oDebugger = New Export.Debugger.clVRSchedaDebugger(Of cemfuDataSet.docFTVRSchedaRow)(aVRSchedeSel)
                Else
                    oDebugger = New Export.Debugger.clVRDebugger(Of cemfuDataSet.docFTVRRow)(SelectedVR1, SelectedVR2)
                End If
                ' The event args and the error code increment reach the debugger through its
                ' Parameters dictionary.
                oDebugger.Parameters("PrepareDataForReportEventArgs") = e
                oDebugger.Parameters("ErrorCodeIncrement") = iErrorCodeIncrement
                oDebugger.CI = CI
                oDebugger.ReportTitle = e.ReportTitle

                ' When FastDebug is false the user is asked: Yes lets the report go on, OK or No
                ' cancel it and open the debugger window with the results unless FullDebug is
                ' true, and any other answer just cancels.
                If Not oDebugger.FastDebug Then
                    Dim oMsgResult As enMsgBoxResult = BaseApp.Current.EventMan.Display(Me.ReportManager.Parameters.ButtonToPress)
                    If oMsgResult = enMsgBoxResult.Yes Then
                        e.Cancel = False
                    ElseIf oMsgResult = enMsgBoxResult.OK Or oMsgResult = enMsgBoxResult.No Then
                        e.Cancel = True
                        Using New clWaitCursor
                            If Not oDebugger.FullDebug Then
                                Me.ShowToolWindowDocumentDebugger(oDebugger.Results)
                            End If
                        End Using
                    Else
                        e.Cancel = True
                    End If
                End If

            End If
        End If

        If Not e.Cancel Then
            Dim oDS As DataSet = CType(BaseApp.Current, CEMApp).LocalReportDataSource
            ' Reperisce la tabella di formule e passala come parametro al report, in questo modo è possibile
            ' tradurre testi fissi all'interno del report
            Dim oTabFormule As DataTable
            If oDS.Tables.Contains("LocalReportFormula") Then
                oTabFormule = oDS.Tables("LocalReportFormula")
            Else
                oTabFormule = Nothing
            End If

            ' Without a LocalReportFormula table in the local report data source, neither the
            ' translator nor the resource base name parameter is set.
            If Not oTabFormule Is Nothing Then
                Me.ReportManager.ReportParameter(enDefaultReportParameters.DataSetTranslator.ToString) = oTabFormule
                Me.ReportManager.ReportParameter(enDefaultReportParameters.ReportResourceBaseName.ToString) = "{@ReportLocale}"
            End If
        End If

    End Sub

    Private Sub tvStruttura_SelectionChanged(sender As Object, e As System.EventArgs)
        ' CType throws if the selected node is not a NodeOrderedRequisito.
        Me.priViewNode(CType(tvStruttura.SelectedNode, NodeOrderedRequisito))
    End Sub

    ''' <summary>
    ''' Setting e.Cancel to True hides a requirement row; with no filter list, or for rows that are
    ''' not requirements, e.Cancel is left as it came.
    ''' </summary>
    Private Sub tvStruttura_NodesFilter(sender As Object, e As CancelEventArgs(Of DataRow))
        If Me.lisNodeFilter IsNot Nothing Then
            If Not e.Value Is Nothing AndAlso TypeOf e.Value Is cemfuDataSet.RequisitoRow Then
                Dim oReq As cemfuDataSet.RequisitoRow = CType(e.Value, cemfuDataSet.RequisitoRow)

                Dim sTipoDiReq As String = If(oReq.IsTipoNull, String.Empty, oReq.Tipo)
                Dim sGruppoTematico As String = If(oReq.IsGruppoTematicoNull, String.Empty, oReq.GruppoTematico)

                ' Nascondi GRUPPO TEMATICO No RESS 
                Dim bCancel As Boolean = False
                ' RESS filters are any-of: a miss sets bCancel, and the first match clears it and
                ' stops the loop. E.g. filters "RESS 1" and "RESS 2.2" with GruppoTematico "RESS
                ' 2": the first misses, the second is kept by the "RESS 2." rule. Filters not
                ' starting with "RESS" are skipped here.
                For Each sFiltro In Me.lisNodeFilter
                    If sFiltro.StartsWith("RESS") Then
                        ' Se matcha anche solo uno, chiudi tutto a posto
                        If sGruppoTematico.Contains(sFiltro) Then
                            bCancel = False
                            Exit For
                        Else
                            ' Però se vuole vedere RESS 2.2 e c'è solo RESS 2 lo facciamo vedere...
                            If sFiltro.StartsWith("RESS 2.") AndAlso sGruppoTematico = "RESS 2" Then
                                bCancel = False
                                Exit For
                            End If
                            bCancel = True
                        End If
                    End If
                Next

                ' Filtra per applicabilità e conformità, esclusi i requisiti di tipo CAP
                If Not bCancel AndAlso sTipoDiReq <> "CAP" Then
                    Dim relaz As Tuple(Of cemfuDataSet.relVRSchedaRequisitoRow(), cemfuDataSet.docFTVRSchedaRow(), cemfuDataSet.docFTVRSchedaARRow()) = Me.priLoadRequisitoSchede(oReq)
                    Dim schede As cemfuDataSet.docFTVRSchedaRow() = If(relaz Is Nothing, Nothing, relaz.Item2)
                    Dim bApplicabileVRScheda As Byte = 0
                    Dim bConformeVRScheda As Byte = 0
                    ' Only the first linked scheda is read; without one Applicabile counts as 0,
                    ' and Conforme is read only when Applicabile is 1, otherwise staying 0.
                    If Not schede Is Nothing AndAlso schede.Length > 0 Then
                        bApplicabileVRScheda = CByte(If(schede(0).IsApplicabileNull, 0, schede(0).Applicabile))
                        If bApplicabileVRScheda = 1 Then
                            bConformeVRScheda = CByte(If(schede(0).IsConformeNull, 0, schede(0).Conforme))
                        End If
                    End If

                    ' These codes are also any-of: with "Con000" and "Con001" and a scheda at
                    ' Applicabile 1, Conforme 1, the first sets bCancel and the second clears it.
                    ' Filter texts matching no case leave bCancel as it was.
                    For Each sFiltro In Me.lisNodeFilter
                        Select Case sFiltro
                            Case "App000"
                                If bApplicabileVRScheda = 0 Then
                                    bCancel = False
                                    Exit For
                                End If
                                bCancel = True
                            Case "Con000"
                                If bApplicabileVRScheda = 1 AndAlso bConformeVRScheda = 0 Then
                                    bCancel = False
                                    Exit For
                                End If
                                bCancel = True
                            Case "Con001"
                                If bApplicabileVRScheda = 1 AndAlso bConformeVRScheda = 1 Then
                                    bCancel = False
                                    Exit For
                                End If
                                bCancel = True
                            Case "Con255"
                                If bApplicabileVRScheda = 1 AndAlso bConformeVRScheda = 255 Then
                                    bCancel = False
                                    Exit For
                                End If
                                bCancel = True
                            Case "App255"
                                If bApplicabileVRScheda = 255 Then
                                    bCancel = False
                                    Exit For
                                End If
                                bCancel = True
                        End Select
                    Next
                End If

                e.Cancel = bCancel
            End If
        End If
    End Sub

    ''' <summary>
    ''' A node's check box follows lisNodeSelection: checked when its GUID is listed, unchecked
    ''' otherwise or when the list is empty or missing, and locked unselectable when there is no
    ''' node.
    ''' </summary>
    Private Sub tvStruttura_CheckStateGetting(sender As Object, e As BaseTreeModelDataCheckStateCancelEventArgs)
        Dim oNode As BaseNode = e.Node
        If Not oNode Is Nothing Then
            If Me.lisNodeSelection IsNot Nothing AndAlso Me.lisNodeSelection.Count > 0 Then
                If Me.lisNodeSelection.Contains(oNode.GUID) Then
                    e.CheckStateEnableDisable = enEnableDisableCheckState.CheckedExplicit
                Else
                    e.CheckStateEnableDisable = enEnableDisableCheckState.UncheckedExplicit
                End If
            Else
                e.CheckStateEnableDisable = enEnableDisableCheckState.UncheckedExplicit
            End If
        Else
            e.CheckStateEnableDisable = enEnableDisableCheckState.LockedUncheckedImplicitNoSelectable
        End If
    End Sub


    Private Sub tvStruttura_CheckStatePutting(sender As Object, e As BaseTreeModelDataCheckStateCancelEventArgs)
        ' CType throws if e.Node is not a NodeOrdered; a Nothing node reaches the Else branch and
        ' the change is cancelled.
        Dim oNode As NodeOrdered = CType(e.Node, NodeOrdered)
        If Not oNode Is Nothing Then
            'Marco TUTTO il sottoalbero "come scelto"... per funzionare da ricerca req.
            Dim gNormaVRVR1 As Guid = If(Me.SelectedVR1.IsGUID_NormaNull, Guid.Empty, Me.SelectedVR1.GUID_Norma)

            ' Picks every requirement of the same norm whose NodoSX–NodoDX range lies within the
            ' node's, which is the node and its whole subtree, sorted by NodoSX; e.g. a node with
            ' bounds 4 and 11 takes rows such as 5–6 and 7–10.
            Const sFind As String = " GUIDP_Norma = '{0}' AND NodoSX >= {1} AND NodoDX <= {2} "
            Dim aNodes As cemfuDataSet.RequisitoRow() = CType(CType(Me.ConsumerDataSource, cemfuDataSet).Requisito.Select(String.Format(sFind, gNormaVRVR1.ToString, oNode.NodoSX, oNode.NodoDX), " NodoSX "), cemfuDataSet.RequisitoRow())
            If Not aNodes Is Nothing AndAlso aNodes.Length > 0 Then
                For Each oReq As cemfuDataSet.RequisitoRow In aNodes
                    ' Checking adds each GUID once, creating the list on first use; unchecking
                    ' removes the whole subtree, including children that were checked one by one.
                    If e.CheckStateEnableDisable = enEnableDisableCheckState.CheckedExplicit Then
                        If Me.lisNodeSelection Is Nothing Then
                            Me.lisNodeSelection = New List(Of Guid)
                            Me.lisNodeSelection.Add(oReq.GUID)
                        Else
                            If Not Me.lisNodeSelection.Contains(oReq.GUID) Then Me.lisNodeSelection.Add(oReq.GUID)
                        End If
                    Else
                        If Not Me.lisNodeSelection Is Nothing Then
                            If Me.lisNodeSelection.Contains(oReq.GUID) Then Me.lisNodeSelection.Remove(oReq.GUID)
                        End If
                    End If
                Next
            End If
            ' SchedeSelezionate holds the count of selected requirement GUIDs, not of the schede
            ' linked to them.
            SchedeSelezionate = If(Me.lisNodeSelection Is Nothing, 0, Me.lisNodeSelection.Count)
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub tvStruttura_NodeMouseClick(sender As Object, e As Aga.Controls.Tree.TreeNodeAdvMouseEventArgs)
        ' The context menu opens only on a right click over a node whose Tag is a BaseNode, at the
        ' click point relative to tvStruttura.
        If Not e.Node Is Nothing AndAlso Not e.Node.Tag Is Nothing AndAlso TypeOf (e.Node.Tag) Is BaseNode Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Me.ContextMenuTree.Show(Me.tvStruttura, New Point(e.X, e.Y))
            End If
        End If
    End Sub

    Private Sub grdAR_eSpecialEditing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' A "PIC" cell with no images for its GUID runs the picture insert command with a
        ' pre-cancelled, image-less CancelEventArgs instead of opening the ARCampo window; every
        ' other cell, including PIC cells with images, opens the ARCampo window for its GUID.
        If Not sender Is Nothing AndAlso TypeOf sender Is DataGridViewGeneralCell Then
            Dim oCell As DataGridViewGeneralCell = CType(sender, DataGridViewGeneralCell)
            Dim bShowToolWinARCampo As Boolean = True
            If oCell.Tipo = "PIC" Then
                If Me.ImagesCountForGuid(oCell.GUID) = 0 Then
                    Dim oArgs As New CancelEventArgs(Of Image)(Nothing)
                    oArgs.Cancel = True
                    bShowToolWinARCampo = False
                    Me.command_InsertPictureInSelection(sender, oArgs)
                End If
            End If
            If bShowToolWinARCampo Then
                Me.ShowToolWindowARCampo(oCell.GUID)
            End If
        End If
    End Sub

#End Region

End Class
