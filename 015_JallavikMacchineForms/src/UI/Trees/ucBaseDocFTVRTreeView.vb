' Shows a technical-file risk-evaluation structure in the tvStruttura TreeViewAdv and supplies
' each tree node's child rows from a cemfuDataSet. ReloadTree chooses a tree model from the
' selected document's type and assigns it through the Model property. That property registers
' model_DataSyncing in Me.Events, the same list handed to the new model, and then walks the tree
' to refresh expanded nodes. model_DataSyncing answers requests from the main model, using
' NodoSX/NodoDX nested-set bounds to keep only direct children. It passes requests from per-node
' relation models to nodemodel_DataSyncing and its overridable helpers, which gather linked
' sheets, hazards and requirements. Navigation, EnsureVisibleInTree and themed selection painting
' act on tvStruttura, and SelectedNode follows the tree's selection and raises SelectionChanged.
Imports Jallavik.Macchine.Core.UI
Imports Jallavik.Macchine.Core.UI.Tree
Imports Jallavik.Macchine.Core.UI.Tree.Models
Imports Jallavik.Macchine.Core.UI.Tree.Nodes
Imports Jallavik.Macchine.Core.UI.Tree.Events
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Windows.Forms
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.Commands
Imports Jallavik.Macchine.Forms.UI.Bars
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Aga.Controls
Imports Aga.Controls.Tree


Namespace UI.Trees
''' <summary>
''' Tree adv base.
''' </summary>
Partial Public Class ucBaseDocFTVRTreeView
    Implements IWinManagerHelper(Of norPericoloRow)
    Implements IWinManagerHelper(Of RequisitoRow)

    ''' <summary>
    ''' Name of the dataset table whose rows are returned, unfiltered, for any node of the main
    ''' model that matches none of the specific node types in model_DataSyncing.
    ''' </summary>
    Private Const DOCFTVR_VIEW As String = "docFTVRFascicoloTecnicoView"

    ''' <summary>
    ''' Created in the constructor only outside design mode; ReloadTree(TreePath) attaches
    ''' walker_UpdateNode to it just for the length of one ProcessTree pass.
    ''' </summary>
    Private walker As Aga.Controls.Tree.TreeViewAdvWalker
    Private ctipprov As clToolTipProvider
    ''' <summary>
    ''' Backing field for Root; ReloadTree sets it to the root node of each model it builds.
    ''' </summary>
    Private nRoot As BaseNode = Nothing
    ''' <summary>
    ''' Backing field for AccessType; it starts at 0 and is only changed through the property
    ''' setter, which also sets the columns' edit flags.
    ''' </summary>
    Private byAccessType As enTipoAccesso = 0
    ''' <summary>
    ''' Backing field for SelectedNode; tvStruttura_SelectionChanged keeps it in step with the
    ''' BaseNode stored in the selected tree node's Tag.
    ''' </summary>
    Private nSelectedNode As BaseNode = Nothing
    ''' <summary>
    ''' Always derived from SelectedVR: the FascicoloTecnico parent row of the selected VR row.
    ''' </summary>
    Private rowSelectedDocument As FascicoloTecnicoRow = Nothing
    Private rowSelectedVR As docFTVRRow = Nothing
    ''' <summary>
    ''' Dataset that the selected VR or norma row belongs to; model_DataSyncing reads the sheet,
    ''' field and view tables from it.
    ''' </summary>
    Private dsDataSource As cemfuDataSet = Nothing
    ''' <summary>
    ''' Current tree model, also assigned to tvStruttura.Model by the Model setter.
    ''' </summary>
    Private cModel As ITreeModel
    ''' <summary>
    ''' Cached brush returned by proDrawSelectionBrush; it is replaced, and the old one disposed,
    ''' only when the theme background colour changes.
    ''' </summary>
    Private brDrawSelection As SolidBrush = Nothing

#Region " > Data Tree Model Event-Handlers "

    ''' <summary>
    ''' Handle the tree model ITreeModel.DataSyncing event.
    ''' </summary>
    ''' <param name="sender">Object generating the event.</param>
    ''' <param name="e">The event arguments object.</param>
    Private Sub model_DataSyncing(ByVal sender As ITreeModel, ByVal e As BaseTreeModelDataSyncingCancelEventArgs)
        ' Any exception below clears SourceRows, cancels the sync and is logged, so a bad row
        ' never escapes into the tree model.
        Try

            ' Check whether we have a node
            If (e.Node Is Nothing) Then
                ' With no node there is nothing to fill, so the request is cancelled instead of
                ' returning an empty set.
                e.SourceRows = Nothing
                e.Cancel = True

                ' Is the event being triggered by the current database model?
            ElseIf (sender Is Me.Model) Then

                ' Each node type picks its children from a different table; the order of the
                ' TypeOf tests matters only if node classes derive from one another.
                If TypeOf e.Node Is NodeDocFTVR Then

                    ' An empty filter string selects every sheet row, sorted so rows with lower
                    ' Applicabile values come first.
                    e.SourceRows = DirectCast(Me.DataSource, cemfuDataSet).docFTVRScheda.Select(String.Empty, " Applicabile ASC ")

                ElseIf TypeOf e.Node Is NodeDocFTVRScheda Then

                    ' A sheet's children are its field rows whose GUIDP_AR matches the sheet
                    ' node's GUID, in their Ordine sequence.
                    e.SourceRows = DirectCast(Me.DataSource, cemfuDataSet).docFTVRSchedaARCampo.Select(String.Format(" GUIDP_AR = '{0}' ", e.Node.GUID.ToString), " Ordine ASC ")

                ElseIf TypeOf e.Node Is NodeDocFTVRSchedaARCampo Then

                    ' Field nodes are leaves, so they get no child rows.
                    e.SourceRows = Nothing

                ElseIf TypeOf e.Node Is NodeNorma Then

                    ' A norma node shows only the outermost Requisito rows of that norma, taken
                    ' from the dataset that owns the node's row.
                    Dim nodeNorma As NodeNorma = DirectCast(e.Node, NodeNorma)
                    'Filtered children rows
                    Dim crRow As DataRow = nodeNorma.CurrentRow
                    ' The norma GUID is placed in the filter as a quoted string, the format
                    ' DataTable.Select expects for a Guid column comparison.
                    Dim cgfWhere As String = String.Format(" GUIDP_Norma = '{0}' ", nodeNorma.GUID.ToString)
                    ' Sorting by NodoSX puts every row ahead of the rows nested inside it, which
                    ' the single pass below relies on.
                    Dim Rows() As DataRow = crRow.Table.DataSet.Tables("Requisito").Select(cgfWhere, " NodoSX ASC ")
                    If (Rows IsNot Nothing AndAlso Rows.Length > 0) Then
                        Dim lisSelected As List(Of DataRow) = Nothing
                        Dim I As Integer = 0
                        For Each row As DataRow In Rows
                            Dim boSelect As Boolean = False
                            If (row("NodoSX") >= I) Then
                                I = CType(row("NodoDX"), Integer)
                                ' OnNodesFilter returns True to keep the row, letting NodesFilter
                                ' handlers hide individual requirements.
                                boSelect = Me.OnNodesFilter(row)
                            End If
                            If (boSelect) Then
                                If (lisSelected Is Nothing) Then
                                    ' The list is only created on the first accepted row, so a
                                    ' norma with no accepted rows leaves lisSelected at Nothing.
                                    lisSelected = New List(Of DataRow)(New DataRow() {row})
                                Else
                                    lisSelected.Add(row)
                                End If
                            End If
                        Next
                        ' When no row passes, SourceRows is not assigned here and keeps whatever
                        ' the event arguments already held.
                        If (lisSelected IsNot Nothing) Then
                            e.SourceRows = lisSelected.ToArray
                        End If
                    End If

                ElseIf TypeOf e.Node Is NodeOrdered Then

                    ' Filtered children rows
                    Dim crRow As DataRow = CType(CType(e.Node, BaseNode), NodeOrdered).CurrentRow
                    ' The norma GUID is read only when the node's table has that column; otherwise
                    ' Guid.Empty means no norma restriction.
                    Dim guidNorma As Guid = If(crRow.Table.Columns.Contains("GUIDP_Norma"), crRow("GUIDP_Norma"), Guid.Empty)
                    Dim cgfWhere As String
                    If guidNorma = Guid.Empty Then
                        ' Descendants are the rows whose bounds lie strictly inside the node's own
                        ' NodoSX/NodoDX range.
                        cgfWhere = String.Format(" NodoSX > {0} AND NodoDX < {1} ", crRow("NodoSX"), crRow("NodoDX"))
                    Else
                        ' With a norma GUID the range filter is also limited to rows of that same
                        ' norma.
                        cgfWhere = String.Format(" NodoSX > {0} AND NodoDX < {1} AND GUIDP_Norma = '{2}' ", crRow("NodoSX"), crRow("NodoDX"), guidNorma.ToString)
                    End If
                    ' Ordering by NodoSX lets the loop treat the first row of each nested block as
                    ' the direct child and skip the rows inside it.
                    Dim Rows() As DataRow = crRow.Table.Select(cgfWhere, " NodoSX ASC, NodoDX ASC ")
                    If (Rows IsNot Nothing AndAlso Rows.Length > 0) Then
                        Dim lisSelected As List(Of DataRow) = Nothing
                        ' lstParent is the last direct child found. Example: node (1,10) with rows
                        ' (2,5),(3,4),(6,9),(7,8) yields (2,5) first, skips (3,4) because 3 is not
                        ' past 5, then takes (6,9) and skips (7,8).
                        Dim lstParent As DataRow = Nothing
                        For Each row As DataRow In Rows
                            Dim boSelect As Boolean = False
                            If (lstParent Is Nothing) Then
                                lstParent = row
                                boSelect = Me.OnNodesFilter(lstParent)
                            ElseIf (row("NodoSX") > lstParent("NodoDX")) Then
                                lstParent = row
                                boSelect = Me.OnNodesFilter(lstParent)
                            End If
                            If (boSelect) Then
                                If (lisSelected Is Nothing) Then
                                    ' Only direct children are ever added, since lstParent is
                                    ' updated just before boSelect can become True.
                                    lisSelected = New List(Of DataRow)(New DataRow() {lstParent})
                                Else
                                    lisSelected.Add(lstParent)
                                End If
                            End If
                        Next
                        If (lisSelected IsNot Nothing) Then
                            e.SourceRows = lisSelected.ToArray
                        End If
                    End If

                Else

                    ' Any other node of the main model, such as its root, gets every row of the
                    ' view table.
                    e.SourceRows = Me.DataSource.Tables(DOCFTVR_VIEW).Select()

                End If

            Else

                ' Requests raised by a node's own relation model are answered with related rows
                ' instead of structural children.
                Call nodemodel_DataSyncing(sender, e)

            End If

        Catch ex As Exception

            ' A failed sync leaves no partial result: rows cleared, request cancelled, error
            ' logged.
            e.SourceRows = Nothing
            e.Cancel = True

            ' Log the error.
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)

        End Try
    End Sub ' model_DataSyncing

#End Region

#Region "> Node Model Data Syncing Filtering "

    ''' <summary>
    ''' Answers sync requests from the relation model of a hazard or requirement node. The helpers
    ''' fill lisSelected by reference, and the Finally block publishes whatever they gathered as
    ''' SourceRows.
    ''' </summary>
    Private Sub nodemodel_DataSyncing(ByVal sender As ITreeModel, ByVal e As BaseTreeModelDataSyncingCancelEventArgs)

        ' Stays Nothing until a helper finds a row, because the helpers create the list lazily on
        ' their first hit.
        Dim lisSelected As List(Of DataRow) = Nothing

        Try

            If (TypeOf e.Node Is NodeOrderedPericolo) Then

                Dim nPericolo As NodeOrderedPericolo = DirectCast(e.Node, NodeOrderedPericolo)
                ' Relation rows are gathered only when the asking model is this node's own
                ' ModelloRelazioni; a request from any other model gets SourceRows set to Nothing.
                If (sender Is nPericolo.ModelloRelazioni) Then
                    Call proModelDataSyncPericolo(nPericolo, lisSelected)
                End If


            ElseIf (TypeOf e.Node Is NodeOrderedRequisito) Then

                Dim nRequisito As NodeOrderedRequisito = DirectCast(e.Node, NodeOrderedRequisito)
                If (sender Is nRequisito.ModelloRelazioni) Then
                    Call proModelDataSyncRequisito(nRequisito, lisSelected)
                End If

            End If

        Catch ex As Exception

            ' On failure the partial list is discarded so Finally publishes Nothing together with
            ' Cancel set to True.
            lisSelected = Nothing
            e.Cancel = True
            ' Log the error.
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)

        Finally

            ' Finally runs after the Catch as well, so every path, including unmatched node types,
            ' ends with SourceRows either holding the gathered rows or Nothing.
            If (lisSelected IsNot Nothing) Then
                e.SourceRows = lisSelected.ToArray
            Else
                e.SourceRows = Nothing
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Collects, for a hazard row, every linked sheet with a non-null Applicabile, followed by the
    ''' requirements reached through that sheet's REQ fields when Applicabile equals 1. Rows are
    ''' added once each, in discovery order.
    ''' </summary>
    Protected Overridable Sub proModelDataSyncPericolo(ByRef nPericolo As NodeOrderedPericolo, ByRef lisSelection As List(Of DataRow))

        Dim rowPericolo As norPericoloRow = CType(nPericolo.CurrentRow, norPericoloRow)
        If (rowPericolo IsNot Nothing) Then
            ' Sheets are reached through the relVRSchedaPericolo link rows that point at this
            ' hazard.
            Dim relVRSchedePericolo() As relVRSchedaPericoloRow = rowPericolo.GetrelVRSchedaPericoloRows
            If (relVRSchedePericolo IsNot Nothing AndAlso relVRSchedePericolo.Length > 0) Then
                For Each rel As relVRSchedaPericoloRow In relVRSchedePericolo
                    Dim rowScheda As docFTVRSchedaRow = rel.docFTVRSchedaRow
                    If (rowScheda IsNot Nothing) Then
                        ' Sheets whose Applicabile is null are skipped entirely here, whereas
                        ' proModelDataSyncRequisito still lists them.
                        If (Not rowScheda.IsApplicabileNull) Then
                            If (lisSelection Is Nothing) Then
                                ' The list is created on the first hit; Contains compares DataRow
                                ' references, so the same row met through two links is listed
                                ' once.
                                lisSelection = New List(Of DataRow)(New DataRow() {rowScheda})
                            ElseIf (Not lisSelection.Contains(rowScheda)) Then
                                lisSelection.Add(rowScheda)
                            End If
                            ' Quanto è Applicabile?
                            If (rowScheda.Applicabile = 1) Then
                                ' Only when Applicabile equals 1 are the sheet's AR rows and their
                                ' fields searched for linked requirements.
                                Dim relAR() As docFTVRSchedaARRow = rowScheda.GetdocFTVRSchedaARRows
                                If (relAR IsNot Nothing AndAlso relAR.Length > 0) Then
                                    For Each rowAR As docFTVRSchedaARRow In relAR
                                        Dim arCampo() As docFTVRSchedaARCampoRow = rowAR.GetdocFTVRSchedaARCampoRows
                                        If (arCampo IsNot Nothing AndAlso arCampo.Length > 0) Then
                                            For Each rowCampo As docFTVRSchedaARCampoRow In arCampo
                                                ' Each field is passed to the REQ helper, which
                                                ' ignores fields of any other Tipo.
                                                Call proModelDataSyncARCampoREQ(rowCampo, lisSelection)
                                            Next
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Collects rows related to a requirement in two passes. First come the sheets linked to it,
    ''' plus the hazards and requirements of their fields when Applicabile equals 1. Then come the
    ''' hazards of every sheet that owns a field pointing back at this requirement.
    ''' </summary>
    Protected Overridable Sub proModelDataSyncRequisito(ByRef nRequisito As NodeOrderedRequisito, ByRef lisSelection As List(Of DataRow))

        Dim rowREQ As RequisitoRow = CType(nRequisito.CurrentRow, RequisitoRow)
        If (rowREQ IsNot Nothing) Then
            Dim relVRSchedeReq() As relVRSchedaRequisitoRow = rowREQ.GetrelVRSchedaRequisitoRows
            If (relVRSchedeReq IsNot Nothing AndAlso relVRSchedeReq.Length > 0) Then
                For Each rel As relVRSchedaRequisitoRow In relVRSchedeReq
                    Dim rowScheda As docFTVRSchedaRow = rel.docFTVRSchedaRow
                    If (rowScheda IsNot Nothing) Then
                        ' Unlike the hazard case, a sheet is listed here even when its Applicabile
                        ' is null.
                        If (lisSelection Is Nothing) Then
                            lisSelection = New List(Of DataRow)(New DataRow() {rowScheda})
                        ElseIf (Not lisSelection.Contains(rowScheda)) Then
                            lisSelection.Add(rowScheda)
                        End If
                        ' Quanto è Applicabile?
                        If (Not rowScheda.IsApplicabileNull AndAlso rowScheda.Applicabile = 1) Then
                            ' The AR rows are read only for sheets with Applicabile equal to 1;
                            ' other sheets contribute just themselves.
                            Dim relAR() As docFTVRSchedaARRow = rowScheda.GetdocFTVRSchedaARRows
                            If (relAR IsNot Nothing AndAlso relAR.Length > 0) Then
                                For Each rowAR As docFTVRSchedaARRow In relAR
                                    Dim arCampo() As docFTVRSchedaARCampoRow = rowAR.GetdocFTVRSchedaARCampoRows
                                    If (arCampo IsNot Nothing AndAlso arCampo.Length > 0) Then
                                        For Each rowCampo As docFTVRSchedaARCampoRow In arCampo
                                            ' Both helpers run on each field; each checks the
                                            ' field's Tipo, so a field contributes hazards or
                                            ' requirements but never both.
                                            Call proModelDataSyncARCampoPER(rowCampo, lisSelection)
                                            Call proModelDataSyncARCampoREQ(rowCampo, lisSelection)
                                        Next
                                    End If
                                Next
                            End If
                        End If
                    End If
                Next
            End If
            ' Second pass: fields that reference this requirement lead, through their AR row and
            ' sheet, to the hazards linked to that sheet.
            Dim relARCR() As relARCampoRequisitoRow = rowREQ.GetrelARCampoRequisitoRows
            If (relARCR IsNot Nothing AndAlso relARCR.Length > 0) Then
                For Each rel As relARCampoRequisitoRow In relARCR
                    ' Every step up from field to AR row to sheet is null-checked, so a broken
                    ' parent link just drops that path.
                    Dim rowCampo As docFTVRSchedaARCampoRow = rel.docFTVRSchedaARCampoRow
                    If (rowCampo IsNot Nothing) Then
                        Dim rowAR As docFTVRSchedaARRow = rowCampo.docFTVRSchedaARRow
                        If (rowAR IsNot Nothing) Then
                            Dim rowScheda As docFTVRSchedaRow = rowAR.docFTVRSchedaRow
                            If (rowScheda IsNot Nothing) Then
                                Dim relPericolo() As relVRSchedaPericoloRow = rowScheda.GetrelVRSchedaPericoloRows
                                If (relPericolo IsNot Nothing AndAlso relPericolo.Length > 0) Then
                                    ' Collegamenti dei pericoli
                                    For Each rel2 As relVRSchedaPericoloRow In relPericolo
                                        ' A hazard reached from several fields or sheets is still
                                        ' added once, thanks to the Contains check.
                                        Dim rowPericol As norPericoloRow = rel2.norPericoloRow
                                        If (rowPericol IsNot Nothing) Then
                                            If (lisSelection Is Nothing) Then
                                                lisSelection = New List(Of DataRow)(New DataRow() {rowPericol})
                                            ElseIf (Not lisSelection.Contains(rowPericol)) Then
                                                lisSelection.Add(rowPericol)
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Adds the requirements linked to a field, but only when the field's Tipo is REQ. The list is
    ''' passed ByRef so the first hit can create it for the caller.
    ''' </summary>
    Protected Overridable Sub proModelDataSyncARCampoREQ(ByRef rowCampo As docFTVRSchedaARCampoRow, ByRef lisSelection As List(Of DataRow))

        ' Tipo is upper-cased with the invariant culture, so "req" also matches; a null Tipo
        ' becomes an empty string and never matches.
        Dim strTipo As String = If(rowCampo.IsTipoNull, String.Empty, rowCampo.Tipo.ToUpperInvariant)
        If (strTipo = "REQ") Then
            ' Si tratta di un campo requisito
            Dim arCRS() As relARCampoRequisitoRow = rowCampo.GetrelARCampoRequisitoRows
            If (arCRS IsNot Nothing AndAlso arCRS.Length > 0) Then
                For Each rel As relARCampoRequisitoRow In arCRS
                    Dim rowREQ As RequisitoRow = rel.RequisitoRow
                    If (rowREQ IsNot Nothing) Then
                        ' Aggiungo i requisiti collegati al campo
                        If (lisSelection Is Nothing) Then
                            ' Duplicates are avoided by reference, so a requirement reached from
                            ' several fields appears only once.
                            lisSelection = New List(Of DataRow)(New DataRow() {rowREQ})
                        ElseIf (Not lisSelection.Contains(rowREQ)) Then
                            lisSelection.Add(rowREQ)
                        End If
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Adds the hazards linked to a field, but only when the field's Tipo is PER, sharing the ByRef
    ''' list with the REQ helper.
    ''' </summary>
    Protected Overridable Sub proModelDataSyncARCampoPER(ByRef rowCampo As docFTVRSchedaARCampoRow, ByRef lisSelection As List(Of DataRow))

        ' As in the REQ helper, the comparison ignores case and a null Tipo matches nothing.
        Dim strTipo As String = If(rowCampo.IsTipoNull, String.Empty, rowCampo.Tipo.ToUpperInvariant)
        If (strTipo = "PER") Then
            ' Si tratta di un campo pericolo
            Dim arCRP() As relARCampoPericoloRow = rowCampo.GetrelARCampoPericoloRows
            If (arCRP IsNot Nothing AndAlso arCRP.Length > 0) Then
                For Each rel As relARCampoPericoloRow In arCRP
                    Dim rowPericolo As norPericoloRow = rel.norPericoloRow
                    If (rowPericolo IsNot Nothing) Then
                        ' Aggiungo i pericoli collegati al campo
                        If (lisSelection Is Nothing) Then
                            lisSelection = New List(Of DataRow)(New DataRow() {rowPericolo})
                        ElseIf (Not lisSelection.Contains(rowPericolo)) Then
                            lisSelection.Add(rowPericolo)
                        End If
                    End If
                Next
            End If
        End If

    End Sub

#End Region

#Region " > Data Tree Model Selection Events "

    ''' <summary>
    ''' Raised by the SelectedNode setter whenever the selected BaseNode changes. Like the other
    ''' custom events here, its handlers live in Me.Events under a string key, the same list the
    ''' models built in ReloadTree receive.
    ''' </summary>
    Public Custom Event SelectionChanged As EventHandler(Of EventArgs)
        AddHandler(ByVal value As EventHandler(Of EventArgs))
            ' The first handler is registered through EventHandlerList.AddHandler; later ones are
            ' combined with the stored delegate and written back under the same key.
            Dim hnd As EventHandler(Of EventArgs) = CType(Me.Events("SelectionChanged"), EventHandler(Of EventArgs))
            If (hnd Is Nothing) Then
                Me.Events.AddHandler("SelectionChanged", value)
            Else
                Me.Events("SelectionChanged") = CType(System.Delegate.Combine(hnd, value), EventHandler(Of EventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of EventArgs))
            ' Delegate.Remove returns Nothing once the last handler goes, which leaves the key
            ' holding no handler so the raise checks below find nothing to call.
            Dim hnd As EventHandler(Of EventArgs) = CType(Me.Events("SelectionChanged"), EventHandler(Of EventArgs))
            If (hnd Is Nothing) Then
                Me.Events.RemoveHandler("SelectionChanged", value)
            Else
                Me.Events("SelectionChanged") = CType(System.Delegate.Remove(hnd, value), EventHandler(Of EventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            ' The delegate is looked up at raise time, so handlers added or removed between raises
            ' are honoured.
            Dim hnd As EventHandler(Of EventArgs) = CType(Me.Events("SelectionChanged"), EventHandler(Of EventArgs))
            If (hnd IsNot Nothing) Then
                hnd.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Not raised in this class; its handlers are kept under the CheckStateGetting key of
    ''' Me.Events, the list passed to the tree models.
    ''' </summary>
    Public Custom Event CheckStateGetting As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs)
        AddHandler(ByVal value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            ' Same add pattern as SelectionChanged: register the first handler, combine any later
            ' one into the stored delegate.
            Dim hnd As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs) = CType(Me.Events("CheckStateGetting"), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            If (hnd Is Nothing) Then
                Me.Events.AddHandler("CheckStateGetting", value)
            Else
                Me.Events("CheckStateGetting") = CType(System.Delegate.Combine(hnd, value), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            Dim hnd As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs) = CType(Me.Events("CheckStateGetting"), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            If (hnd Is Nothing) Then
                Me.Events.RemoveHandler("CheckStateGetting", value)
            Else
                Me.Events("CheckStateGetting") = CType(System.Delegate.Remove(hnd, value), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As ITreeModel, ByVal e As BaseTreeModelDataCheckStateCancelEventArgs)
            ' Invoked with the model as sender, matching the BaseTreeModelCancelEventHandler
            ' signature.
            Dim hnd As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs) = CType(Me.Events("CheckStateGetting"), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            If (hnd IsNot Nothing) Then
                hnd.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Counterpart of CheckStateGetting for storing a check state; also only stored in Me.Events by
    ''' this class.
    ''' </summary>
    Public Custom Event CheckStatePutting As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs)
        AddHandler(ByVal value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            Dim hnd As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs) = CType(Me.Events("CheckStatePutting"), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            If (hnd Is Nothing) Then
                Me.Events.AddHandler("CheckStatePutting", value)
            Else
                Me.Events("CheckStatePutting") = CType(System.Delegate.Combine(hnd, value), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            Dim hnd As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs) = CType(Me.Events("CheckStatePutting"), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            If (hnd Is Nothing) Then
                Me.Events.RemoveHandler("CheckStatePutting", value)
            Else
                Me.Events("CheckStatePutting") = CType(System.Delegate.Remove(hnd, value), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As ITreeModel, ByVal e As BaseTreeModelDataCheckStateCancelEventArgs)
            Dim hnd As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs) = CType(Me.Events("CheckStatePutting"), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            If (hnd IsNot Nothing) Then
                hnd.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

#End Region

#Region " > Data Tree Model ITreeModel Events "

    ''' <summary>
    ''' The following four events use the ITreeModel notification names and store their handlers in
    ''' Me.Events under those names; nothing in this class raises them itself.
    ''' </summary>
    Public Custom Event NodesChanged As EventHandler(Of TreeModelEventArgs)
        AddHandler(ByVal value As EventHandler(Of TreeModelEventArgs))
            Dim hnd As EventHandler(Of TreeModelEventArgs) = CType(Me.Events("NodesChanged"), EventHandler(Of TreeModelEventArgs))
            If (hnd Is Nothing) Then
                Me.Events.AddHandler("NodesChanged", value)
            Else
                Me.Events("NodesChanged") = CType(System.Delegate.Combine(hnd, value), EventHandler(Of TreeModelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of TreeModelEventArgs))
            Dim hnd As EventHandler(Of TreeModelEventArgs) = CType(Me.Events("NodesChanged"), EventHandler(Of TreeModelEventArgs))
            If (hnd Is Nothing) Then
                Me.Events.RemoveHandler("NodesChanged", value)
            Else
                Me.Events("NodesChanged") = CType(System.Delegate.Remove(hnd, value), EventHandler(Of TreeModelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As TreeModelEventArgs)
            Dim hnd As EventHandler(Of TreeModelEventArgs) = CType(Me.Events("NodesChanged"), EventHandler(Of TreeModelEventArgs))
            If (hnd IsNot Nothing) Then
                hnd.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Handlers receive a TreePathEventArgs naming the subtree whose structure changed.
    ''' </summary>
    Public Custom Event StructureChanged As EventHandler(Of TreePathEventArgs)
        AddHandler(ByVal value As EventHandler(Of TreePathEventArgs))
            Dim hnd As EventHandler(Of TreePathEventArgs) = CType(Me.Events("StructureChanged"), EventHandler(Of TreePathEventArgs))
            If (hnd Is Nothing) Then
                Me.Events.AddHandler("StructureChanged", value)
            Else
                Me.Events("StructureChanged") = CType(System.Delegate.Combine(hnd, value), EventHandler(Of TreePathEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of TreePathEventArgs))
            Dim hnd As EventHandler(Of TreePathEventArgs) = CType(Me.Events("StructureChanged"), EventHandler(Of TreePathEventArgs))
            If (hnd Is Nothing) Then
                Me.Events.RemoveHandler("StructureChanged", value)
            Else
                Me.Events("StructureChanged") = CType(System.Delegate.Remove(hnd, value), EventHandler(Of TreePathEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As TreePathEventArgs)
            Dim hnd As EventHandler(Of TreePathEventArgs) = CType(Me.Events("StructureChanged"), EventHandler(Of TreePathEventArgs))
            If (hnd IsNot Nothing) Then
                hnd.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Same add/remove/raise pattern as NodesChanged, under the NodesInserted key.
    ''' </summary>
    Public Custom Event NodesInserted As EventHandler(Of TreeModelEventArgs)
        AddHandler(ByVal value As EventHandler(Of TreeModelEventArgs))
            Dim hnd As EventHandler(Of TreeModelEventArgs) = CType(Me.Events("NodesInserted"), EventHandler(Of TreeModelEventArgs))
            If (hnd Is Nothing) Then
                Me.Events.AddHandler("NodesInserted", value)
            Else
                Me.Events("NodesInserted") = CType(System.Delegate.Combine(hnd, value), EventHandler(Of TreeModelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of TreeModelEventArgs))
            Dim hnd As EventHandler(Of TreeModelEventArgs) = CType(Me.Events("NodesInserted"), EventHandler(Of TreeModelEventArgs))
            If (hnd Is Nothing) Then
                Me.Events.RemoveHandler("NodesInserted", value)
            Else
                Me.Events("NodesInserted") = CType(System.Delegate.Remove(hnd, value), EventHandler(Of TreeModelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As TreeModelEventArgs)
            Dim hnd As EventHandler(Of TreeModelEventArgs) = CType(Me.Events("NodesInserted"), EventHandler(Of TreeModelEventArgs))
            If (hnd IsNot Nothing) Then
                hnd.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Same add/remove/raise pattern as NodesChanged, under the NodesRemoved key.
    ''' </summary>
    Public Custom Event NodesRemoved As EventHandler(Of TreeModelEventArgs)
        AddHandler(ByVal value As EventHandler(Of TreeModelEventArgs))
            Dim hnd As EventHandler(Of TreeModelEventArgs) = CType(Me.Events("NodesRemoved"), EventHandler(Of TreeModelEventArgs))
            If (hnd Is Nothing) Then
                Me.Events.AddHandler("NodesRemoved", value)
            Else
                Me.Events("NodesRemoved") = CType(System.Delegate.Combine(hnd, value), EventHandler(Of TreeModelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of TreeModelEventArgs))
            Dim hnd As EventHandler(Of TreeModelEventArgs) = CType(Me.Events("NodesRemoved"), EventHandler(Of TreeModelEventArgs))
            If (hnd Is Nothing) Then
                Me.Events.RemoveHandler("NodesRemoved", value)
            Else
                Me.Events("NodesRemoved") = CType(System.Delegate.Remove(hnd, value), EventHandler(Of TreeModelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As TreeModelEventArgs)
            Dim hnd As EventHandler(Of TreeModelEventArgs) = CType(Me.Events("NodesRemoved"), EventHandler(Of TreeModelEventArgs))
            If (hnd IsNot Nothing) Then
                hnd.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

#End Region

#Region " > Data Tree Model NodesFilter Events "

    ''' <summary>
    ''' Returns True when the row should be shown. With no NodesFilter handler every row is kept; a
    ''' handler that sets Cancel to True hides it. model_DataSyncing calls it for norma and ordered
    ''' nodes.
    ''' </summary>
    Protected Overridable Function OnNodesFilter(ByVal row As DataRow) As Boolean

        Dim boCancel As Boolean = True

        If (Me.Events("NodesFilter") IsNot Nothing) Then
            ' Cancel starts as False, so handlers that leave it alone keep the row.
            Dim ea As New CancelEventArgs(Of DataRow)(row)
            ea.Cancel = False
            RaiseEvent NodesFilter(Me, ea)
            ' The result is inverted because Cancel means hide while this function returns keep.
            boCancel = Not CBool(ea.Cancel)
        End If

        Return boCancel

    End Function

    ''' <summary>
    ''' Lets a host hide individual rows while child rows are gathered; the row under test is
    ''' carried in the CancelEventArgs.
    ''' </summary>
    Public Custom Event NodesFilter As EventHandler(Of CancelEventArgs(Of DataRow))
        AddHandler(ByVal value As EventHandler(Of CancelEventArgs(Of DataRow)))
            Dim hnd As EventHandler(Of CancelEventArgs(Of DataRow)) = CType(Me.Events("NodesFilter"), EventHandler(Of CancelEventArgs(Of DataRow)))
            If (hnd Is Nothing) Then
                Me.Events.AddHandler("NodesFilter", value)
            Else
                Me.Events("NodesFilter") = CType(System.Delegate.Combine(hnd, value), EventHandler(Of CancelEventArgs(Of DataRow)))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs(Of DataRow)))
            Dim hnd As EventHandler(Of CancelEventArgs(Of DataRow)) = CType(Me.Events("NodesFilter"), EventHandler(Of CancelEventArgs(Of DataRow)))
            If (hnd Is Nothing) Then
                Me.Events.RemoveHandler("NodesFilter", value)
            Else
                Me.Events("NodesFilter") = CType(System.Delegate.Remove(hnd, value), EventHandler(Of CancelEventArgs(Of DataRow)))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs(Of DataRow))
            Dim hnd As EventHandler(Of CancelEventArgs(Of DataRow)) = CType(Me.Events("NodesFilter"), EventHandler(Of CancelEventArgs(Of DataRow)))
            If (hnd IsNot Nothing) Then
                hnd.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

#End Region

#Region " > Tree View Mouse & Key Events "

    ''' <summary>
    ''' Forwards a tree click to NodeMouseClick handlers with tvStruttura as sender; it runs only
    ''' while at least one handler exists, because only then is it wired to the tree.
    ''' </summary>
    Protected Overridable Sub OnNodeMouseClick(ByVal args As TreeNodeAdvMouseEventArgs)
        If (Me.Events("NodeMouseClick") IsNot Nothing) Then
            RaiseEvent NodeMouseClick(Me.tvStruttura, args)
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other events, adding the first handler here also subscribes to
    ''' tvStruttura.NodeMouseClick, and removing the last one unsubscribes.
    ''' </summary>
    Public Custom Event NodeMouseClick As EventHandler(Of TreeNodeAdvMouseEventArgs)
        AddHandler(ByVal value As EventHandler(Of TreeNodeAdvMouseEventArgs))
            ' When the key has no handler yet, the tree's own click event is hooked at the same
            ' time, so the control only listens for clicks while someone is subscribed.
            If (Me.Events("NodeMouseClick") Is Nothing) Then
                Me.Events.AddHandler("NodeMouseClick", value)
                AddHandler Me.tvStruttura.NodeMouseClick, AddressOf Me.tvStruttura_NodeMouseClick
            Else
                ' Delegate.Combine returns a plain Delegate, which EventHandlerList stores as is.
                Me.Events("NodeMouseClick") = System.Delegate.Combine(CType(Me.Events("NodeMouseClick"), EventHandler(Of TreeNodeAdvMouseEventArgs)), value)
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of TreeNodeAdvMouseEventArgs))
            If (Me.Events("NodeMouseClick") Is Nothing) Then
                Me.Events.RemoveHandler("NodeMouseClick", value)
            Else
                Me.Events("NodeMouseClick") = System.Delegate.Remove(CType(Me.Events("NodeMouseClick"), EventHandler(Of TreeNodeAdvMouseEventArgs)), value)
            End If
            ' Checked after the removal, so the tree event is released as soon as the last handler
            ' is gone.
            If (Me.Events("NodeMouseClick") Is Nothing) Then
                RemoveHandler Me.tvStruttura.NodeMouseClick, AddressOf Me.tvStruttura_NodeMouseClick
            End If
        End RemoveHandler
        RaiseEvent(sender As Object, e As TreeNodeAdvMouseEventArgs)
            ' The stored delegate is cast back to its typed form before it is invoked.
            If (Me.Events("NodeMouseClick") IsNot Nothing) Then
                CType(Me.Events("NodeMouseClick"), EventHandler(Of TreeNodeAdvMouseEventArgs)).Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

#End Region

#Region " > Properties "

    ''' <summary>
    ''' The user control root node.
    ''' </summary>
    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Root As BaseNode
        Get
            Return Me.nRoot
        End Get
        Protected Set(ByVal value As BaseNode)
            Me.nRoot = value
        End Set
    End Property

    ''' <summary>
    ''' The user type access enumeration.
    ''' </summary>
    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property AccessType As enTipoAccesso
        Get
            Return Me.byAccessType
        End Get
        Set(ByVal value As enTipoAccesso)
            Me.byAccessType = value
            ' WriteOnlyAccess allows only the check column to be edited, ReadWriteAccess allows
            ' both columns, and any other value, including the initial 0, makes both read-only
            ' with a ButtonFace background.
            Select Case Me.byAccessType
                Case enTipoAccesso.WriteOnlyAccess
                    Me.colCheck.EditEnabled = True
                    Me.colText.EditEnabled = False
                    Me.tvStruttura.BackColor = System.Drawing.SystemColors.Window
                Case enTipoAccesso.ReadWriteAccess
                    Me.colCheck.EditEnabled = True
                    Me.colText.EditEnabled = True
                    Me.tvStruttura.BackColor = System.Drawing.SystemColors.Window
                Case Else
                    Me.colCheck.EditEnabled = False
                    Me.colText.EditEnabled = False
                    Me.tvStruttura.BackColor = System.Drawing.SystemColors.ButtonFace
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Returns the selected control's node.
    ''' </summary>
    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedNode As BaseNode
        Get
            Return Me.nSelectedNode
        End Get
        Protected Set(ByVal value As BaseNode)
            ' SelectionChanged fires only on a real change, so setting the same node again is
            ' silent.
            If (Me.nSelectedNode IsNot value) Then
                Me.nSelectedNode = value

                ' Notify about changes.
                If (Me.Events("SelectionChanged") IsNot Nothing) Then
                    RaiseEvent SelectionChanged(Me, EventArgs.Empty)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The user control's selected document.
    ''' </summary>
    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedDocument As FascicoloTecnicoRow
        Get
            Return Me.rowSelectedDocument
        End Get
        Protected Set(ByVal value As FascicoloTecnicoRow)
            If (Me.rowSelectedDocument IsNot value) Then
                Me.rowSelectedDocument = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The user control's selected VR table row.
    ''' </summary>
    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedVR As docFTVRRow
        Get
            Return Me.rowSelectedVR
        End Get
        Protected Set(ByVal value As docFTVRRow)
            ' Setting a different VR row also sets SelectedDocument to its FascicoloTecnico parent
            ' and DataSource to the dataset holding that row. The value therefore has to be a row
            ' with a parent document inside a cemfuDataSet.
            If (Me.rowSelectedVR IsNot value) Then
                Me.rowSelectedVR = value
                Me.SelectedDocument = Me.rowSelectedVR.FascicoloTecnicoRow
                Me.DataSource = CType(CType(Me.SelectedDocument, DataRow).Table.DataSet, cemfuDataSet)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The user control's data source.
    ''' </summary>
    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DataSource As cemfuDataSet
        Get
            Return Me.dsDataSource
        End Get
        Protected Set(ByVal value As cemfuDataSet)
            ' Only settable from this class or derived classes, through SelectedVR or
            ' ReloadTree(NormaRow).
            Me.dsDataSource = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the  column check the DataPropertyName.
    ''' </summary>
    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ColumnCheckDataPropertyName As String
        Get
            Return Me.colCheck.DataPropertyName
        End Get
        Set(ByVal value As String)
            ' A non-empty property name also nests the check column under colFirst; an empty or
            ' null name clears it and detaches it.
            If (Not String.IsNullOrEmpty(value)) Then
                Me.colCheck.DataPropertyName = value
                Me.colCheck.ParentColumn = Me.colFirst
            Else
                Me.colCheck.DataPropertyName = String.Empty
                Me.colCheck.ParentColumn = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the  column text the EditorMask.
    ''' </summary>
    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ColumnTextEditorMask As String
        Get
            Return Me.colText.EditorMask
        End Get
        Set(ByVal value As String)
            Me.colText.EditorMask = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the  column moredata the DataPropertyName.
    ''' </summary>
    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ColumnMoreDataPropertyName As String
        Get
            Return Me.colMoreData.DataPropertyName
        End Get
        Set(ByVal value As String)
            ' The extra-data property name also controls whether colSecond is shown: visible when
            ' a name is given, hidden when it is empty.
            If (Not String.IsNullOrEmpty(value)) Then
                Me.colMoreData.DataPropertyName = value
                Me.colSecond.IsVisible = True
            Else
                Me.colMoreData.DataPropertyName = String.Empty
                Me.colSecond.IsVisible = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the  column first Header.
    ''' </summary>
    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ColumnFirstHeader As String
        Get
            Return Me.colFirst.Header
        End Get
        Set(ByVal value As String)
            ' An empty or null header hides the first column, so this setter doubles as a
            ' visibility switch.
            Me.colFirst.IsVisible = Not String.IsNullOrEmpty(value)
            Me.colFirst.Header = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the  column Second Header.
    ''' </summary>
    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ColumnSecondHeader As String
        Get
            Return Me.colSecond.Header
        End Get
        Set(ByVal value As String)
            ' As with the first column, an empty header hides colSecond.
            Me.colSecond.IsVisible = Not String.IsNullOrEmpty(value)
            Me.colSecond.Header = value
        End Set
    End Property

#End Region

#Region " > Public Functions "

    ''' <summary>
    ''' Builds the tree for a VR row, choosing the model from the parent document's Tipo. Types
    ''' starting with SC get a BaseTreeModel; VR2 and VX2 get an ordered model rooted at the VR's
    ''' hazard; VR1, CR2, VX1 and CK1 get one rooted at its norma. Any other type leaves the current
    ''' model in place.
    ''' </summary>
    Public Sub ReloadTree(ByVal rowVR As docFTVRRow)

        Dim strTipo As String = String.Empty
        ' Must come first: setting SelectedVR is what fills SelectedDocument and DataSource, which
        ' the lines below read.
        Me.SelectedVR = rowVR
        strTipo = Me.SelectedDocument.Tipo.ToUpperInvariant
        ' Tipo is upper-cased first, so "sc01" and "SC01" both take this branch.
        If strTipo.StartsWith("SC") Then
            ' Me.Events is handed to the model, the list in which the Model setter also stores the
            ' DataSyncing handler.
            Me.Model = New BaseTreeModel("FascicoloTecnico", Me.Events)
            Me.Root = DirectCast(Me.Model, BaseTreeModel).Root
        ElseIf strTipo = "VR2" Or strTipo = "VX2" Then
            ' The hazard-rooted branch takes the hazard row linked to the VR row.
            Dim rowPer As norPericoloRow = Me.SelectedVR.norPericoloRow
            Me.Model = New BaseOrderedTreeModel(rowPer, Me.Events)
            Me.Root = DirectCast(Me.Model, BaseOrderedTreeModel).Root
        ElseIf strTipo = "VR1" Or strTipo = "CR2" Or strTipo = "VX1" Or strTipo = "CK1" Then
            Dim rowNorma As NormaRow = Me.SelectedVR.NormaRow
            Me.Model = New BaseOrderedTreeModel(rowNorma, Me.Events)
            Me.Root = DirectCast(Me.Model, BaseOrderedTreeModel).Root
            ' The first column header becomes the norma's CI only when CI is present and
            ' non-empty; otherwise the previous header is kept.
            If (Not rowNorma.IsCINull AndAlso Not String.IsNullOrEmpty(rowNorma.CI)) Then
                Me.ColumnFirstHeader = rowNorma.CI
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds an ordered tree rooted directly at a norma row, without going through a VR row.
    ''' </summary>
    Public Sub ReloadTree(ByVal rowNormaRoot As NormaRow)

        ' DataSource is taken from the norma row's own dataset before the model is replaced.
        Me.DataSource = CType(CType(rowNormaRoot, DataRow).Table.DataSet, cemfuDataSet)
        Me.Model = New BaseOrderedTreeModel(rowNormaRoot, Me.Events)
        Me.Root = DirectCast(Me.Model, BaseOrderedTreeModel).Root
        ' As in the VR overload, a null or empty CI leaves the current header unchanged.
        If (Not rowNormaRoot.IsCINull AndAlso Not String.IsNullOrEmpty(rowNormaRoot.CI)) Then
            Me.ColumnFirstHeader = rowNormaRoot.CI
        End If

    End Sub

    ''' <summary>
    ''' Refreshes the whole tree, starting from the empty path.
    ''' </summary>
    Public Sub ReloadTree()
        Me.ReloadTree(TreePath.Empty)
    End Sub

    ''' <summary>
    ''' Refreshes the subtree of a model node. A null node refreshes everything; with no model
    ''' nothing happens.
    ''' </summary>
    Public Sub ReloadTree(ByVal nNode As BaseNode)
        If (nNode Is Nothing) Then
            Me.ReloadTree(TreePath.Empty)
        ElseIf (Me.Model IsNot Nothing) Then
            ' If the model is neither an ordered nor a base model, the empty path is kept and the
            ' whole tree is refreshed.
            Dim tPath As TreePath = Aga.Controls.Tree.TreePath.Empty
            If (TypeOf Me.Model Is BaseOrderedTreeModel) Then
                tPath = DirectCast(Me.Model, BaseOrderedTreeModel).GetPath(nNode)
            ElseIf (TypeOf Me.Model Is BaseTreeModel) Then
                tPath = DirectCast(Me.Model, BaseTreeModel).GetPath(nNode)
            End If
            Me.ReloadTree(tPath)
        End If
    End Sub

    ''' <summary>
    ''' Asks the model to reprocess the children at tPath, then walks the visible tree so expanded
    ''' nodes below refresh their own children. Drawing is suspended for the whole operation.
    ''' </summary>
    Public Sub ReloadTree(ByVal tPath As TreePath)
        ' The delegate is kept in a variable so the RemoveHandler in Finally detaches exactly the
        ' instance that was added.
        Dim handler As ProcessNodeEventHandler = AddressOf Me.walker_UpdateNode
        Try
            Me.tvStruttura.BeginUpdate()
            ' Only models implementing ITreeModelEventHelper can reprocess a path; with any other
            ' model the call just toggles BeginUpdate and EndUpdate.
            If (Me.Model IsNot Nothing AndAlso TypeOf Me.Model Is ITreeModelEventHelper) Then
                CType(Me.Model, ITreeModelEventHelper).ProcessChildren(tPath)
                AddHandler Me.walker.ProcessNode, handler
                Me.walker.ProcessTree()
            End If
        Catch ex As Exception
            ' Log the error.
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            ' Detaching in Finally means the handler does not pile up on the walker across calls,
            ' even when ProcessTree throws.
            RemoveHandler Me.walker.ProcessNode, handler
            handler = Nothing
            ' EndUpdate sits in Finally so the tree resumes drawing even after a logged failure.
            Me.tvStruttura.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Selects the first top-level tree node and returns True, or clears the selection and returns
    ''' False when the tree is empty.
    ''' </summary>
    Public Function NavigateFirstNode() As Boolean

        Dim boResult As Boolean = True

        If (Me.tvStruttura.Root IsNot Nothing AndAlso Me.tvStruttura.Root.Children.Count > 0) Then
            Me.tvStruttura.SelectedNode = Me.tvStruttura.Root.Children(0)
            boResult = True
        Else
            Me.tvStruttura.SelectedNode = Nothing
            boResult = False
        End If

        Return boResult

    End Function

    ''' <summary>
    ''' Selects the deepest last visible node, or returns False on an empty tree.
    ''' </summary>
    Public Function NavigateLastNode() As Boolean

        Dim boResult As Boolean = True

        If (Me.tvStruttura.Root IsNot Nothing AndAlso Me.tvStruttura.Root.Children.Count > 0) Then
            ' With an increment of -1, proNavigateIntoNode goes down through the last child at
            ' each level, expanding as it goes, and returns the deepest one.
            Me.tvStruttura.SelectedNode = Me.proNavigateIntoNode(Me.tvStruttura.Root, -1)
            boResult = True
        Else
            Me.tvStruttura.SelectedNode = Nothing
            boResult = False
        End If

        Return boResult

    End Function

    ''' <summary>
    ''' Moves the selection iIncrement steps through the tree in display order, expanding nodes as
    ''' it goes. Running past the start wraps to the last node and running past the end wraps to the
    ''' first; 0 reselects the current node, or the first node when nothing is selected.
    ''' </summary>
    Public Function Navigate(ByVal iIncrement As Integer) As Boolean

        Dim boResult As Boolean = True

        Try
            ' Selected tree node.
            Dim naSelectedNode As TreeNodeAdv = Me.tvStruttura.SelectedNode
            Dim naFinalNode As TreeNodeAdv = Me.tvStruttura.SelectedNode

            ' Going back: from a node with a previous sibling, step into that sibling's last
            ' descendant; without one, move up to the parent, each move costing one step.
            If (iIncrement < 0) Then

                Dim nAdvDes As TreeNodeAdv = naSelectedNode
                While (iIncrement < 0 AndAlso nAdvDes IsNot Nothing)
                    Dim naPrevious As TreeNodeAdv = nAdvDes.PreviousNode
                    If (naPrevious IsNot Nothing) Then
                        ' iIncrement is passed ByRef, so the steps spent inside the previous
                        ' sibling's subtree are subtracted there.
                        Dim naLast As TreeNodeAdv = Me.proNavigateIntoNode(naPrevious, iIncrement)
                        If (naLast IsNot Nothing) Then
                            nAdvDes = naLast
                        Else
                            nAdvDes = naPrevious
                            iIncrement += 1
                        End If
                    ElseIf (nAdvDes.Parent IsNot Nothing AndAlso nAdvDes.Parent IsNot Me.tvStruttura.Root) Then
                        nAdvDes = nAdvDes.Parent
                        iIncrement += 1
                    Else
                        nAdvDes = Nothing
                    End If
                End While
                ' A walk that left the tree wraps round rather than stopping on the edge.
                If (nAdvDes Is Nothing) Then
                    boResult = Me.NavigateLastNode()
                Else
                    Me.tvStruttura.SelectedNode = nAdvDes
                End If

            ElseIf (iIncrement > 0) Then

                ' Going forward: first step into the node's children, then to the next sibling,
                ' then to the next sibling of the nearest ancestor that has one.
                Dim nAdvDes As TreeNodeAdv = naSelectedNode
                While (iIncrement > 0 AndAlso nAdvDes IsNot Nothing)
                    Dim naFirst As TreeNodeAdv = Me.proNavigateIntoNode(nAdvDes, iIncrement)
                    If (naFirst IsNot Nothing) Then
                        nAdvDes = naFirst
                        iIncrement -= 1
                    ElseIf (nAdvDes.NextNode IsNot Nothing) Then
                        nAdvDes = nAdvDes.NextNode
                        iIncrement -= 1
                    ElseIf (nAdvDes.Parent IsNot Nothing) Then
                        ' Climbs ancestors until one has a next sibling; climbing several levels
                        ' still counts as a single step.
                        Dim nAdvParent As TreeNodeAdv = nAdvDes.Parent
                        ' Must increment.
                        nAdvDes = nAdvParent.NextNode
                        While (nAdvDes Is Nothing AndAlso nAdvParent IsNot Nothing)
                            nAdvParent = nAdvParent.Parent
                            If (nAdvParent IsNot Nothing) Then
                                nAdvDes = nAdvParent.NextNode
                            Else
                                nAdvDes = Nothing
                            End If
                        End While
                        iIncrement -= 1
                    Else
                        nAdvDes = Nothing
                    End If
                End While
                ' Falling off the end wraps back to the first node.
                If (nAdvDes Is Nothing) Then
                    boResult = Me.NavigateFirstNode()
                Else
                    Me.tvStruttura.SelectedNode = nAdvDes
                End If

            Else

                ' An increment of 0 keeps the current selection, or picks the first node when
                ' there is none.
                If (naSelectedNode Is Nothing) Then
                    boResult = Me.NavigateFirstNode()
                Else
                    Me.tvStruttura.SelectedNode = naSelectedNode
                End If

            End If

        Catch ex As Exception
            ' Log the error.
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return boResult

    End Function

    ''' <summary>
    ''' Selects and scrolls to the tree node that holds the given hazard row, expanding ancestors on
    ''' the way, and returns True when it is found. With boRaiseEvents False the selection is made
    ''' without updating SelectedNode or raising SelectionChanged.
    ''' </summary>
    Public Function EnsureVisibleInTree(ByVal rowDestination As norPericoloRow, ByVal boRaiseEvents As Boolean) As Boolean Implements IWinManagerHelper(Of norPericoloRow).EnsureVisibleInTree

        Dim boResult As Boolean = False

        Try

            ' A null row returns False without touching the tree.
            If (rowDestination IsNot Nothing) Then

                ' Check whethere the selected node contains destination row.
                If (Me.tvStruttura.SelectedNode IsNot Nothing AndAlso Me.tvStruttura.SelectedNode.Tag IsNot Nothing AndAlso TypeOf Me.tvStruttura.SelectedNode.Tag Is BaseNode AndAlso CType(CType(Me.tvStruttura.SelectedNode.Tag, BaseNode).CurrentRow, norPericoloRow) Is rowDestination) Then
                    Me.tvStruttura.EnsureVisible(Me.tvStruttura.SelectedNode)
                    boResult = True
                End If

                ' Do not process further if node already selected.
                If (Not boResult) Then

                    ' The search descends one level per round: scan nParent's children, then
                    ' continue with the child whose bounds enclose the target.
                    Dim nParent As TreeNodeAdv = Me.tvStruttura.Root
                    Dim nAdvDes As TreeNodeAdv = Nothing

                    ' Search path into the tree. (A cycle)
                    While (nAdvDes Is Nothing AndAlso nParent IsNot Nothing)

                        Dim Children As ReadOnlyCollection(Of TreeNodeAdv) = nParent.Children
                        ' Reset so the loop stops unless a child in this round turns out to be an
                        ' ancestor of the target.
                        nParent = Nothing

                        If (Children IsNot Nothing AndAlso Children.Count > 0) Then

                            For Each treeChild As TreeNodeAdv In Children

                                If (treeChild.Tag IsNot Nothing AndAlso TypeOf treeChild.Tag Is BaseNode) Then

                                    Dim rowSource As norPericoloRow = CType(CType(treeChild.Tag, BaseNode).CurrentRow, norPericoloRow)

                                    If (rowSource IsNot Nothing) Then

                                        ' A match is either the same row object or a row with the
                                        ' same GUID, so a row found through another copy still
                                        ' locates its node.
                                        If (rowSource Is rowDestination) Then
                                            ' Right node. Exiting.
                                            nAdvDes = treeChild
                                            Exit For
                                        ElseIf (rowSource.GUID = rowDestination.GUID) Then
                                            ' Right node. Exiting.
                                            nAdvDes = treeChild
                                            Exit For
                                        ElseIf (rowSource.NodoSX < rowDestination.NodoSX AndAlso rowSource.NodoDX > rowDestination.NodoDX) Then
                                            ' Wrong node. Expanding at next cycle
                                            nParent = treeChild
                                            ' A child whose NodoSX/NodoDX strictly enclose the
                                            ' target's is its ancestor. Example: target (5,6)
                                            ' inside (4,7) inside (1,10) expands (1,10), then
                                            ' (4,7), then finds (5,6). Expansion only happens when
                                            ' the child is collapsed, and the scan of this level
                                            ' stops either way.
                                            If (Not nParent.IsExpanded) Then
                                                nParent.Expand()
                                                Exit For
                                            Else
                                                Exit For
                                            End If
                                        End If

                                    End If

                                End If

                            Next
                        End If

                    End While

                    ' Node found!
                    If (nAdvDes IsNot Nothing) Then
                        Try
                            ' Detaching tvStruttura_SelectionChanged stops the programmatic
                            ' selection from reaching SelectedNode and SelectionChanged.
                            If (Not boRaiseEvents) Then
                                RemoveHandler Me.tvStruttura.SelectionChanged, AddressOf Me.tvStruttura_SelectionChanged
                            End If
                            ' Selection is set before EnsureVisible so the scroll targets the node
                            ' just selected.
                            Me.tvStruttura.SelectedNode = nAdvDes
                            Me.tvStruttura.EnsureVisible(nAdvDes)
                            boResult = True
                        Catch ex As Exception
                            ' Log the error.
                            boResult = False
                            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
                        Finally
                            ' Reattached in Finally so the handler is restored even if selecting
                            ' or scrolling throws.
                            If (Not boRaiseEvents) Then
                                AddHandler Me.tvStruttura.SelectionChanged, AddressOf Me.tvStruttura_SelectionChanged
                            End If
                        End Try
                    End If

                End If

            End If

        Catch ex As Exception
            ' Log the error.
            boResult = False
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return boResult

    End Function

    ''' <summary>
    ''' Same search as the hazard overload, matching RequisitoRow rows by reference, by GUID, or by
    ''' enclosing NodoSX/NodoDX bounds.
    ''' </summary>
    Public Function EnsureVisibleInTree(ByVal rowDestination As RequisitoRow, ByVal boRaiseEvents As Boolean) As Boolean Implements IWinManagerHelper(Of RequisitoRow).EnsureVisibleInTree

        Dim boResult As Boolean = False

        Try

            ' A null row returns False without touching the tree.
            If (rowDestination IsNot Nothing) Then

                ' Check whethere the selected node contains destination row.
                If (Me.tvStruttura.SelectedNode IsNot Nothing AndAlso Me.tvStruttura.SelectedNode.Tag IsNot Nothing AndAlso TypeOf Me.tvStruttura.SelectedNode.Tag Is BaseNode AndAlso CType(CType(Me.tvStruttura.SelectedNode.Tag, BaseNode).CurrentRow, RequisitoRow) Is rowDestination) Then
                    Me.tvStruttura.EnsureVisible(Me.tvStruttura.SelectedNode)
                    boResult = True
                End If

                ' Do not process further if node already selected.
                If (Not boResult) Then

                    ' Starts at the tree root and moves one enclosing requirement level deeper per
                    ' round.
                    Dim nParent As TreeNodeAdv = Me.tvStruttura.Root
                    Dim nAdvDes As TreeNodeAdv = Nothing

                    ' Search path into the tree. (A cycle)
                    While (nAdvDes Is Nothing AndAlso nParent IsNot Nothing)

                        Dim Children As ReadOnlyCollection(Of TreeNodeAdv) = nParent.Children
                        nParent = Nothing

                        If (Children IsNot Nothing AndAlso Children.Count > 0) Then

                            For Each treeChild As TreeNodeAdv In Children

                                If (treeChild.Tag IsNot Nothing AndAlso TypeOf treeChild.Tag Is BaseNode) Then

                                    Dim rowSource As RequisitoRow = CType(CType(treeChild.Tag, BaseNode).CurrentRow, RequisitoRow)

                                    If (rowSource IsNot Nothing) Then

                                        ' Reference equality is tried first, then GUID equality
                                        ' for a row that is a different object.
                                        If (rowSource Is rowDestination) Then
                                            ' Right node. Exiting.
                                            nAdvDes = treeChild
                                            Exit For
                                        ElseIf (rowSource.GUID = rowDestination.GUID) Then
                                            ' Right node. Exiting.
                                            nAdvDes = treeChild
                                            Exit For
                                        ElseIf (rowSource.NodoSX < rowDestination.NodoSX AndAlso rowSource.NodoDX > rowDestination.NodoDX) Then
                                            ' Wrong node. Expanding at next cycle
                                            nParent = treeChild
                                            ' Only a collapsed ancestor is expanded; either way
                                            ' the scan moves to its children in the next round.
                                            If (Not nParent.IsExpanded) Then
                                                nParent.Expand()
                                                Exit For
                                            Else
                                                Exit For
                                            End If
                                        End If

                                    End If

                                End If

                            Next
                        End If

                    End While

                    ' Node found!
                    If (nAdvDes IsNot Nothing) Then
                        Try
                            ' The selection handler is detached only for a silent selection.
                            If (Not boRaiseEvents) Then
                                RemoveHandler Me.tvStruttura.SelectionChanged, AddressOf Me.tvStruttura_SelectionChanged
                            End If
                            Me.tvStruttura.SelectedNode = nAdvDes
                            Me.tvStruttura.EnsureVisible(nAdvDes)
                            boResult = True
                        Catch ex As Exception
                            ' Log the error.
                            boResult = False
                            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
                        Finally
                            If (Not boRaiseEvents) Then
                                AddHandler Me.tvStruttura.SelectionChanged, AddressOf Me.tvStruttura_SelectionChanged
                            End If
                        End Try
                    End If

                End If

            End If

        Catch ex As Exception
            ' Log the error.
            boResult = False
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return boResult

    End Function

    Public Function AddNewOrderedNodes(ByVal iType As enGenericTreeStructureEditCommandTypes, ByVal nNodeRelation As NodeOrdered, ByVal iCount As Integer) As DataRow()

        Dim rowsCreated As DataRow() = Nothing

        Return rowsCreated

    End Function

#End Region

#Region " > Private Functions "

    ''' <summary>
    ''' Replacing the model moves the DataSyncing handler in Me.Events over to the new model and
    ''' gives the model to tvStruttura; assigning the same model again does nothing.
    ''' </summary>
    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Protected Property Model As ITreeModel
        Get
            Return Me.cModel
        End Get
        Set(ByVal value As ITreeModel)
            If (Me.cModel IsNot value) Then
                If (Me.cModel IsNot Nothing) Then
                    ' A fresh delegate for the same method and target compares equal to the stored
                    ' one, so RemoveHandler finds and removes the earlier registration.
                    Dim hndOld As New BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs)(AddressOf Me.model_DataSyncing)
                    Me.Events.RemoveHandler("DataSyncing", hndOld)
                End If
                If (value IsNot Nothing) Then
                    Dim hndNew As New BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs)(AddressOf Me.model_DataSyncing)
                    ' Registered under the DataSyncing key, which is how model_DataSyncing is
                    ' reached for the model's sync requests.
                    Me.Events.AddHandler("DataSyncing", hndNew)
                End If
                Me.cModel = value
                ' The tree is given the model only after the handler is in place.
                Me.tvStruttura.Model = Me.cModel
            End If
        End Set
    End Property

    ''' <summary>
    ''' Expands a node and walks its children while spending iIncrement, passed ByRef, one step per
    ''' visited node; it returns the node where the count runs out. It returns Nothing when the node
    ''' cannot expand or has no children, which callers read as "no descendants".
    ''' </summary>
    Protected Overridable Function proNavigateIntoNode(ByVal nParentNode As TreeNodeAdv, ByRef iIncrement As Integer) As TreeNodeAdv

        Dim naResult As TreeNodeAdv = Nothing


        If (nParentNode IsNot Nothing AndAlso nParentNode.CanExpand) Then

            ' Expanding first makes the node's children available in Children before they are
            ' counted.
            If (Not nParentNode.IsExpanded) Then
                nParentNode.Expand()
            End If

            If (nParentNode.Children.Count > 0) Then

                Dim iFinale As Integer = nParentNode.Children.Count - 1
                ' Going back starts at the last child and goes down into it first. Example:
                ' increment -1 with a leaf last child B: the recursion into B returns Nothing, the
                ' increment rises to 0 and B is returned.
                If (iIncrement < 0) Then
                    For k As Integer = iFinale To 0 Step -1
                        naResult = nParentNode.Children(k)
                        Dim naInto As TreeNodeAdv = Me.proNavigateIntoNode(naResult, iIncrement)
                        If (naInto IsNot Nothing) Then
                            naResult = naInto
                        Else
                            iIncrement += 1
                        End If
                        If (iIncrement >= 0) Then
                            Exit For
                        End If
                    Next
                Else
                    ' Going forward: each child costs one step, and the walk enters a child's
                    ' subtree when steps remain. Example: increment 2 with children A (holding A1)
                    ' and B: A costs one step, going into A reaches A1 at 0, and A1 is returned.
                    For k As Integer = 0 To iFinale
                        naResult = nParentNode.Children(k)
                        iIncrement -= 1
                        If (iIncrement <= 0) Then
                            Exit For
                        End If
                        naResult = Me.proNavigateIntoNode(naResult, iIncrement)
                        If (iIncrement <= 0) Then
                            Exit For
                        End If
                    Next
                End If

            End If

        End If

        Return naResult

    End Function

    ''' <summary>
    ''' Paints the selected node's cells with the theme background when a theme manager exists; the
    ''' active selection also uses the control's ForeColor for text.
    ''' </summary>
    Private Sub tvStruttura_DrawControl(ByVal sender As Object, ByVal e As Aga.Controls.Tree.NodeControls.DrawEventArgs)
        If (BaseApp.Current.ThemeMan IsNot Nothing) Then
            ' Only selected rows, focused or not, are repainted; other drawing keeps the tree's
            ' defaults.
            If (e.Context.DrawSelection = DrawSelectionMode.Active Or e.Context.DrawSelection = DrawSelectionMode.Inactive) Then
                If (e.Context.DrawSelection = DrawSelectionMode.Active) Then
                    e.BackgroundBrush = Me.proDrawSelectionBrush()
                    e.TextColor = Me.ForeColor
                Else
                    e.BackgroundBrush = Me.proDrawSelectionBrush()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns a brush in the current theme background colour, rebuilding it only when the colour
    ''' has changed. The brush belongs to this control, so callers must not dispose it.
    ''' </summary>
    Private Function proDrawSelectionBrush() As SolidBrush
        Dim clrTheme As System.Drawing.Color = BaseApp.Current.ThemeMan.ApplicationColor(EasyRender.ApplicationUIElement.BackGround)
        If (Me.brDrawSelection Is Nothing OrElse Me.brDrawSelection.Color <> clrTheme) Then
            ' The old brush is disposed before it is replaced so a theme change does not leave it
            ' allocated.
            If (Me.brDrawSelection IsNot Nothing) Then Me.brDrawSelection.Dispose()
            Me.brDrawSelection = New SolidBrush(clrTheme)
        End If
        Return Me.brDrawSelection
    End Function

    ''' <summary>
    ''' Pairs with tvStruttura_Expanding: drawing is suspended while a node expands and resumed once
    ''' it has.
    ''' </summary>
    Private Sub tvStruttura_Expanded(ByVal sender As Object, ByVal e As TreeViewAdvEventArgs)
        Me.tvStruttura.EndUpdate()
    End Sub

    ''' <summary>
    ''' BeginUpdate here is matched by EndUpdate in tvStruttura_Expanded, which holds as long as the
    ''' tree raises both events for each expansion.
    ''' </summary>
    Private Sub tvStruttura_Expanding(ByVal sender As Object, ByVal e As TreeViewAdvEventArgs)
        Me.tvStruttura.BeginUpdate()
    End Sub

    ''' <summary>
    ''' Sizes the columns to the tree's client width minus a 10 pixel margin: two thirds to colFirst
    ''' and one third to colSecond when it is visible, each raised to its minimum. Example: width
    ''' 310 gives 300, so colSecond gets 100 and colFirst 200.
    ''' </summary>
    Private Sub tvStruttura_Resize(ByVal sender As Object, ByVal e As EventArgs)
        '
        ' Resizing columns.
        '
        If (Me.tvStruttura.UseColumns) Then

            Dim boShowCol2 As Boolean = Me.colSecond.IsVisible

            Dim iWidth As Integer = Me.tvStruttura.ClientRectangle.Width - 10
            If (boShowCol2) Then
                ' The division is done in Double and rounded by CType, so 301 gives a second
                ' column of 100.
                Dim iCol2Width As Integer = CType((iWidth / 3.0), Integer)
                Dim iCol1Width As Integer = iWidth - iCol2Width
                If (iCol2Width < Me.colSecond.MinColumnWidth) Then iCol2Width = Me.colSecond.MinColumnWidth
                If (iCol1Width < Me.colFirst.MinColumnWidth) Then iCol1Width = Me.colFirst.MinColumnWidth
                Me.colFirst.Width = iCol1Width
                Me.colSecond.Width = iCol2Width
            Else
                Me.colFirst.Width = iWidth
            End If

        End If

    End Sub

    ''' <summary>
    ''' Fills the whole width of a selected row, from the horizontal scroll offset, with the theme
    ''' background before the node controls draw on top.
    ''' </summary>
    Private Sub tvStruttura_RowDraw(ByVal sender As Object, ByVal e As TreeViewRowDrawEventArgs)
        If (BaseApp.Current.ThemeMan IsNot Nothing) Then
            If (e.Context.DrawSelection = DrawSelectionMode.Active Or e.Context.DrawSelection = DrawSelectionMode.Inactive) Then
                Dim rctDraw As New Rectangle(Me.tvStruttura.OffsetX, e.RowRect.Y, Me.tvStruttura.ClientRectangle.Width, e.RowRect.Height)
                If (e.Context.DrawSelection = DrawSelectionMode.Active) Then
                    ' A new brush is created and disposed for each row through Using, separate
                    ' from the cached brush used for the node controls.
                    Using brSelection As SolidBrush = New SolidBrush(BaseApp.Current.ThemeMan.ApplicationColor(EasyRender.ApplicationUIElement.BackGround))
                        e.Graphics.FillRectangle(brSelection, rctDraw)
                    End Using
                Else
                    Using brSelection As SolidBrush = New SolidBrush(BaseApp.Current.ThemeMan.ApplicationColor(EasyRender.ApplicationUIElement.BackGround))
                        e.Graphics.FillRectangle(brSelection, rctDraw)
                    End Using
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps SelectedNode in step with the tree; a node whose Tag is not a BaseNode, or no
    ''' selection, clears it.
    ''' </summary>
    Private Sub tvStruttura_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
        If (Me.tvStruttura.SelectedNode IsNot Nothing AndAlso Me.tvStruttura.SelectedNode.Tag IsNot Nothing AndAlso TypeOf Me.tvStruttura.SelectedNode.Tag Is BaseNode) Then
            Me.SelectedNode = CType(Me.tvStruttura.SelectedNode.Tag, BaseNode)
        Else
            Me.SelectedNode = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Attached to the tree only while NodeMouseClick has subscribers.
    ''' </summary>
    Private Sub tvStruttura_NodeMouseClick(ByVal sender As Object, ByVal e As TreeNodeAdvMouseEventArgs)
        Me.OnNodeMouseClick(e)
    End Sub

    ''' <summary>
    ''' Called by the walker for each tree node it visits. A node is refreshed by its model when it
    ''' is expanded or its leaf state differs from the model node's, and the walker goes into its
    ''' descendants only when it is expanded.
    ''' </summary>
    Private Sub walker_UpdateNode(ByVal sender As Object, ByVal e As ProcessNodeEventArgs)

        Dim boProcessDescendants As Boolean = False
        ' Nodes whose Tag is not a BaseNode are left alone, and their descendants are not visited.
        Dim nComputed As BaseNode = If(e.Node.Tag IsNot Nothing AndAlso TypeOf e.Node.Tag Is BaseNode, CType(e.Node.Tag, BaseNode), Nothing)

        If (nComputed IsNot Nothing) Then
            ' A collapsed node whose leaf state still matches is skipped, so refresh work stays
            ' limited to what is visible or out of date.
            If (e.Node.IsExpanded OrElse e.Node.IsLeaf <> nComputed.IsLeaf) Then
                Dim mdUpdate As ITreeModel = nComputed.Model
                Dim tPath As TreePath = Aga.Controls.Tree.TreePath.Empty
                If (mdUpdate IsNot Nothing) Then
                    If (TypeOf mdUpdate Is BaseOrderedTreeModel) Then
                        Dim mdOrdered As BaseOrderedTreeModel = CType(mdUpdate, BaseOrderedTreeModel)
                        ' The path is computed in the node's own model, which may be a node's
                        ' relation model rather than the control's main model.
                        tPath = mdOrdered.GetPath(nComputed)
                        mdOrdered.ProcessChildren(tPath)
                    ElseIf (TypeOf mdUpdate Is BaseTreeModel) Then
                        Dim mdBase As BaseTreeModel = CType(mdUpdate, BaseTreeModel)
                        tPath = mdBase.GetPath(nComputed)
                        mdBase.ProcessChildren(tPath)
                    End If
                End If
                boProcessDescendants = e.Node.IsExpanded
            End If
        End If
        ' Set on every call, so the walker's default is always overridden.
        e.ProcessDescendants = boProcessDescendants

    End Sub

#End Region

#Region " > Constructor "

    ''' <summary>
    ''' Outside design mode it sets the localized column headers and default font, wires the tree
    ''' events and icons, and creates the walker that ReloadTree needs.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' In design mode only the designer-built components exist: no handlers, icons or walker.
        If (Not BaseApp.DesignMode) Then

            ' Add any initialization after the InitializeComponent() call.
            Me.colFirst.Header = BaseApp.GetString("Pericoli")
            ' Headers come from the application's string resources, so their text follows the
            ' current language.
            Me.colSecond.Header = BaseApp.GetString("Requisiti")

            ' Fix Default Font Setting.
            BaseApp.FixDefaultFont(Me.Controls)

            ' Tree Event Handlers.
            AddHandler Me.tvStruttura.DrawControl, AddressOf Me.tvStruttura_DrawControl
            AddHandler Me.tvStruttura.RowDraw, AddressOf Me.tvStruttura_RowDraw
            AddHandler Me.tvStruttura.Expanding, AddressOf Me.tvStruttura_Expanding
            AddHandler Me.tvStruttura.Expanded, AddressOf Me.tvStruttura_Expanded
            AddHandler Me.tvStruttura.Resize, AddressOf Me.tvStruttura_Resize
            ' This is the handler that EnsureVisibleInTree detaches for a silent selection and
            ' then reattaches.
            AddHandler Me.tvStruttura.SelectionChanged, AddressOf Me.tvStruttura_SelectionChanged

            ' Setting icons.
            Me.colStateIco.ImageList = absIconManager.Current.Library(enIconSize.Size16x16)

            ' The walker is bound to tvStruttura and reused by every ReloadTree(TreePath) call.
            Me.walker = New TreeViewAdvWalker(Me.tvStruttura)

        End If

    End Sub

#End Region

End Class
End Namespace
