' Deletes hazard rows and everything that hangs off them from the form's in-memory dataset, and
' also sets conformity on selected hazards, removes picture and requirement links, and fills the
' detail panel for a selected hazard. Hazards form a nested-set tree in which NodoSX and NodoDX
' are each row's left and right bounds. The node overload of priDelPericolo removes a whole
' subtree, then closes the numbering gap. Each row is removed through a cascade that runs from
' hazard to card, risk-area row, field and link rows. Every level returns False on failure, and
' its caller then stops and leaves the parent row undeleted. All outcomes are reported through
' BaseApp.Current.EventMan: Generate prepares a numbered event, and where a Display result of Yes
' is awaited, that answer gates the change.
#Region " Imports "

Imports Aga.Controls.Tree
Imports Jallavik.DataObjects
Imports Jallavik.DataObjects.Library
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.ComponentModel
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Controls.TreeViewEditor.ImplicitShortcut
Imports Jallavik.Framework.UI.Controls.TreeViewEditor.ImplicitShortcut.Args
Imports Jallavik.Framework.UI.Controls.TreeViewEditor.ImplicitShortcut.Enumerations
Imports Jallavik.Framework.UI.SplitContainerExtender
Imports Jallavik.Macchine.Core.Data
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Core.WinManager.UI.Controls

Imports Jallavik.Macchine.Core.UI.Tree
Imports Jallavik.Macchine.Core.UI.Tree.Nodes
Imports Jallavik.Macchine.Datasets

#End Region

Partial Public Class frmDocVRVR2
	Inherits frmDocVR
	Implements ISupportsEditExtended
	Implements IWinManagerReferenceWindow
	Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARRow)

#Region " Declarations "

#End Region

#Region " Properties "


#End Region

#Region " Multiselect "

	''' <summary>
	''' Sets the conformity value byCon (1, 255, or any other value) on the selected hazards after
	''' the user confirms. It returns how many were updated. It returns 0 if nothing was done or the
	''' prompt was declined, and Integer.MinValue on failure. Example: three hazards are selected,
	''' one is of type CAP and two update fine, so rtn = 2 and event 15104 gets strCon, 2 and 3.
	''' </summary>
	Private Function priMultiSetCon(byCon As Integer) As Integer
		Dim rtn As Integer = 0

		Dim strCon As String = String.Empty
		If byCon = 1 Then
			strCon = BaseApp.GetString("Conforme")
		ElseIf byCon = 255 Then
			strCon = BaseApp.GetString("Non conforme")
		Else
			strCon = BaseApp.GetString("Conformità non esaminata")
		End If
		' If Generate returns False, neither the dialog nor any work happens, and the method
		' returns 0 silently.
		If BaseApp.Current.EventMan.Generate(15122, strCon) Then
			If BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes Then

				Dim byParametro = CByte(1)
				Dim rtnScheda As cemfuDataSet.docFTVRSchedaRow

				Dim blnOk As Boolean = True
				Using New clWaitCursor
					If lisNodeSelection IsNot Nothing AndAlso lisNodeSelection.Count > 0 Then
						'MULTISELECTION
						Dim ds As cemfuDataSet = Me.ConsumerDataSource
						For Each g In lisNodeSelection
							Dim rowPericolo As cemfuDataSet.norPericoloRow = ds.norPericolo.FindByGUID(g)
							If rowPericolo IsNot Nothing Then
								' A null Tipo counts as "CAP", and the upper-invariant comparison
								' also skips "cap". CAP rows are left alone and are not counted.
								Dim tipoPericolo As String = If(rowPericolo.IsTipoNull, "CAP", rowPericolo.Tipo.ToUpperInvariant)
								If tipoPericolo <> "CAP" Then
									rtnScheda = priNewSchedaOrEdit(rowPericolo, byParametro, CByte(byCon))
									blnOk = rtnScheda IsNot Nothing
									If blnOk Then rtn += 1
								End If
							Else
								' A selected GUID that is not found in norPericolo counts as a
								' failure and ends the loop. Rows already edited stay edited.
								blnOk = False
							End If
							If Not blnOk Then Exit For
						Next
					Else
						'SINGLE SELECTION
						rtnScheda = priNewSchedaOrEdit(byParametro)
						If rtnScheda IsNot Nothing Then
							blnOk = priEditScheda(rtnScheda, "Conforme", byCon)
							If blnOk Then rtn = 1
						Else
							blnOk = False
						End If
					End If
				End Using

				If blnOk Then
					If rtn = 0 Then
						BaseApp.Current.EventMan.Generate(15110)
					ElseIf rtn = 1 Then
						BaseApp.Current.EventMan.Generate(15103, strCon)
					Else
						BaseApp.Current.EventMan.Generate(15104, strCon, rtn, lisNodeSelection.Count)
					End If
					BaseApp.Current.EventMan.Display()
				Else
					' Integer.MinValue separates failure from "nothing changed" (0), and no
					' summary event is raised for it.
					rtn = Integer.MinValue
				End If

			End If
		End If
		Return rtn
	End Function

#End Region

#Region " Public methods "

	''' <summary>
	''' Deletes the hazard held by the node together with all its descendants, then renumbers the
	''' rest of the tree. It returns True once the subtree rows have been found and processed. A
	''' null bound is read as 0.
	''' </summary>
	Private Function priDelPericolo(nNodeRelation As NodeOrderedPericolo) As Boolean
		Dim rtn As Boolean = False
		Try
			If nNodeRelation IsNot Nothing AndAlso nNodeRelation.CurrentRow IsNot Nothing AndAlso nNodeRelation.CurrentRow.RowState <> DataRowState.Deleted Then
				Dim rowPericolo As cemfuDataSet.norPericoloRow = nNodeRelation.CurrentRow
				Dim NodoSx = If(rowPericolo.IsNodoSXNull, 0, rowPericolo.NodoSX)
				Dim NodoDx = If(rowPericolo.IsNodoDXNull, 0, rowPericolo.NodoDX)
				Dim ds As cemfuDataSet = Me.ConsumerDataSource
				' NodoSX >= left and NodoDX <= right selects the node and its descendants.
				' Descending NodoSX puts the node itself, which has the smallest left bound, last.
				' Example: for node 2..7 with children 3..4 and 5..6, the order is 5, 3, 2.
				Dim rowsDaEliminare = ds.norPericolo.Select(String.Format(" NodoSX >= {0} AND NodoDX <= {1} ", NodoSx, NodoDx), " NodoSX DESC ")
				If rowsDaEliminare IsNot Nothing AndAlso rowsDaEliminare.Length > 0 Then

					Dim NodiEliminati As Integer = 0
					For Each pericolo As cemfuDataSet.norPericoloRow In rowsDaEliminare
						If pericolo.RowState <> DataRowState.Deleted Then
							'TODELETE
							If Not priDelPericolo(pericolo) Then Exit For
							NodiEliminati += 1
						End If
					Next
					If NodiEliminati > 0 Then
						'TOUPDATE
						Dim pos As Integer = NodoSx - 1
						Dim strWhere As String = String.Format(" NodoDX > {0} OR NodoSX > {1} ", pos, pos)
						Dim rowsDaAggiornare = ds.norPericolo.Select(strWhere, " NodoSX ASC ")
						If rowsDaAggiornare IsNot Nothing AndAlso rowsDaAggiornare.Length > 0 Then
							Dim shift As Integer = NodiEliminati * 2
							For Each pericolo As cemfuDataSet.norPericoloRow In rowsDaAggiornare
								If pericolo.RowState <> DataRowState.Deleted Then
									' Each bound is checked on its own. An ancestor has only its
									' NodoDX to the right of the gap, so only that bound shifts.
									If pericolo.NodoDX > pos Then pericolo.NodoDX -= shift
									If pericolo.NodoSX > pos Then pericolo.NodoSX -= shift
								End If
							Next
						End If
					End If
					rtn = True
				End If
			Else
				' Reached for a null node, a node without a row, or a row that is already deleted.
				BaseApp.Current.EventMan.Generate(15111)
			End If
		Catch x As Exception
			rtn = False
			BaseApp.Current.GlobalLogger.Append(x)
			BaseApp.Current.EventMan.Generate(15182, x)
		End Try
		Return rtn
	End Function

#End Region

#Region " Private methods "

	''' <summary>
	''' Deletes one hazard after first deleting every card linked to it through relVRSchedaPericolo.
	''' A card is deleted even if other hazards also link to it. The hazard row is deleted only when
	''' it has no linked cards or all of its cards were deleted.
	''' </summary>
	Private Function priDelPericolo(rowPericolo As cemfuDataSet.norPericoloRow) As Boolean
		Dim rtn As Boolean = False
		Try
			If rowPericolo IsNot Nothing AndAlso rowPericolo.RowState <> DataRowState.Deleted Then
				Dim rowsRelationPericolo = rowPericolo.GetrelVRSchedaPericoloRows
				If rowsRelationPericolo IsNot Nothing AndAlso rowsRelationPericolo.Length > 0 Then
					Dim lisSchede As List(Of cemfuDataSet.docFTVRSchedaRow) = Nothing
					For Each relation As cemfuDataSet.relVRSchedaPericoloRow In rowsRelationPericolo
						Dim rowScheda As cemfuDataSet.docFTVRSchedaRow = relation.docFTVRSchedaRow
						If rowScheda IsNot Nothing AndAlso rowScheda.RowState <> DataRowState.Deleted Then
							' Only live cards are gathered. If every link points to a missing or
							' deleted card, lisSchede stays Nothing and the hazard counts as free
							' to delete.
							If lisSchede Is Nothing Then
								lisSchede = New List(Of cemfuDataSet.docFTVRSchedaRow) From {rowScheda}
							Else
								lisSchede.Add(rowScheda)
							End If
						End If
					Next
					If lisSchede IsNot Nothing Then
						For Each schedaFT As cemfuDataSet.docFTVRSchedaRow In lisSchede
							rtn = priDelScheda(schedaFT)
							If Not rtn Then Exit For
						Next
					Else
						rtn = True
					End If
				Else
					rtn = True
				End If
				If rtn Then rowPericolo.Delete()
			Else
				BaseApp.Current.EventMan.Generate(15111)
			End If
		Catch x As Exception
			rtn = False
			BaseApp.Current.GlobalLogger.Append(x)
			BaseApp.Current.EventMan.Generate(15182, x)
		End Try
		Return rtn
	End Function

	''' <summary>
	''' Deletes a card. Its hazard and requirement link rows go first, unconditionally. Its
	''' risk-area rows follow, and the card itself is deleted only if they all were. If a risk area
	''' fails, the link rows stay deleted while the card survives.
	''' </summary>
	Private Function priDelScheda(rowScheda As cemfuDataSet.docFTVRSchedaRow) As Boolean
		Dim rtn As Boolean = False
		Try
			If rowScheda IsNot Nothing AndAlso rowScheda.RowState <> DataRowState.Deleted Then

				Dim lisRelationPericolo = rowScheda.GetrelVRSchedaPericoloRows
				If lisRelationPericolo IsNot Nothing AndAlso lisRelationPericolo.Length > 0 Then
					For Each relation As cemfuDataSet.relVRSchedaPericoloRow In lisRelationPericolo
						If relation.RowState <> DataRowState.Deleted Then
							relation.Delete()
						End If
					Next
				End If

				Dim lisRelationRequisito = rowScheda.GetrelVRSchedaRequisitoRows
				If lisRelationRequisito IsNot Nothing AndAlso lisRelationRequisito.Length > 0 Then
					For Each relation As cemfuDataSet.relVRSchedaRequisitoRow In lisRelationRequisito
						If relation.RowState <> DataRowState.Deleted Then
							relation.Delete()
						End If
					Next
				End If

				Dim lisAreaRischiosa = rowScheda.GetdocFTVRSchedaARRows
				' The length check here matters because the array overload treats an empty array
				' as an error.
				If lisAreaRischiosa IsNot Nothing AndAlso lisAreaRischiosa.Length > 0 Then
					rtn = priDelSchedaAR(lisAreaRischiosa)
				Else
					rtn = True
				End If
				If rtn Then rowScheda.Delete()
			Else
				BaseApp.Current.EventMan.Generate(15121)
			End If
		Catch x As Exception
			rtn = False
			BaseApp.Current.GlobalLogger.Append(x)
			BaseApp.Current.EventMan.Generate(15180, x)
		End Try
		Return rtn
	End Function

	''' <summary>
	''' Deletes every live risk-area row in the array and stops at the first failure. A null or
	''' empty array raises 15221 and returns False, so callers must pass a non-empty array.
	''' </summary>
	Private Function priDelSchedaAR(rowsAR() As cemfuDataSet.docFTVRSchedaARRow) As Boolean
		Dim rtn As Boolean = False
		Try
			If rowsAR IsNot Nothing AndAlso rowsAR.Length > 0 Then
				rtn = True
				For Each rowAR In rowsAR
					If rowAR.RowState <> DataRowState.Deleted Then
						If Not priDelSchedaAR(rowAR) Then
							rtn = False
							Exit For
						End If
					End If
				Next
			Else
				BaseApp.Current.EventMan.Generate(15221)
			End If
		Catch x As Exception
			rtn = False
			BaseApp.Current.GlobalLogger.Append(x)
			BaseApp.Current.EventMan.Generate(15181, x)
		End Try
		Return rtn
	End Function

	''' <summary>
	''' Deletes one risk-area row after all its fields. The row is removed only when the fields were
	''' deleted or when it has none.
	''' </summary>
	Private Function priDelSchedaAR(rowAR As cemfuDataSet.docFTVRSchedaARRow) As Boolean
		Dim rtn As Boolean = False
		Try
			If rowAR IsNot Nothing AndAlso rowAR.RowState <> DataRowState.Deleted Then

				Dim lisCampi = rowAR.GetdocFTVRSchedaARCampoRows
				If lisCampi IsNot Nothing AndAlso lisCampi.Length > 0 Then
					rtn = priDelSchedaARCampo(lisCampi)
				Else
					rtn = True
				End If
				If rtn Then rowAR.Delete()
			Else
				BaseApp.Current.EventMan.Generate(15221)
			End If

		Catch x As Exception
			rtn = False
			BaseApp.Current.GlobalLogger.Append(x)
			BaseApp.Current.EventMan.Generate(15280, x)
		End Try
		Return rtn
	End Function

	''' <summary>
	''' Deletes every live field in the array and stops at the first failure. Unlike the risk-area
	''' overload, an empty array returns False without any event.
	''' </summary>
	Private Function priDelSchedaARCampo(rowsCampi() As cemfuDataSet.docFTVRSchedaARCampoRow) As Boolean
		Dim rtn As Boolean = False
		Try
			If rowsCampi IsNot Nothing AndAlso rowsCampi.Length > 0 Then
				rtn = True
				For Each campo In rowsCampi
					If campo.RowState <> DataRowState.Deleted Then
						If Not priDelSchedaARCampo(campo) Then
							rtn = False
							Exit For
						End If
					End If
				Next
			End If
		Catch x As Exception
			rtn = False
			BaseApp.Current.GlobalLogger.Append(x)
			BaseApp.Current.EventMan.Generate(15380, x)
		End Try
		Return rtn
	End Function

	''' <summary>
	''' Deletes one field and all link rows that refer to it, in the four link tables and in
	''' relRTFAllegato. A null or already deleted field returns False without raising any event.
	''' </summary>
	Private Function priDelSchedaARCampo(rowCampo As cemfuDataSet.docFTVRSchedaARCampoRow) As Boolean
		Dim rtn As Boolean = False
		Try
			If rowCampo IsNot Nothing AndAlso rowCampo.RowState <> DataRowState.Deleted Then

				'REMOVE RTF ALLEGATO GUIDP_RTFField
				Dim ds As cemfuDataSet = Me.ConsumerDataSource
				' relRTFAllegato has no typed child accessor used here, so rows are found by
				' comparing GUIDP_RTFField with the field GUID's text.
				Dim strWhere As String = String.Format(" GUIDP_RTFField = '{0}' ", rowCampo.GUID.ToString)
				Dim rowsJoin As cemfuDataSet.relRTFAllegatoRow() = ds.relRTFAllegato.Select(strWhere)
				If rowsJoin IsNot Nothing AndAlso rowsJoin.Length > 0 Then
					For Each rowJoin As cemfuDataSet.relRTFAllegatoRow In rowsJoin
						rowJoin.Delete()
					Next
				End If


				For Each relation As cemfuDataSet.relARCampoCartelloRow In rowCampo.GetrelARCampoCartelloRows
					relation.Delete()
				Next
				For Each relation As cemfuDataSet.relARCampoNormaRow In rowCampo.GetrelARCampoNormaRows
					relation.Delete()
				Next
				For Each relation As cemfuDataSet.relARCampoPericoloRow In rowCampo.GetrelARCampoPericoloRows
					relation.Delete()
				Next
				For Each relation As cemfuDataSet.relARCampoRequisitoRow In rowCampo.GetrelARCampoRequisitoRows
					relation.Delete()
				Next
				ToolWindowARCampo = Nothing
				rowCampo.Delete()
				rtn = True
			End If
		Catch x As Exception
			rtn = False
			BaseApp.Current.GlobalLogger.Append(x)
			BaseApp.Current.EventMan.Generate(15380, x)
		End Try
		Return rtn
	End Function

	''' <summary>
	''' Removes one picture link from a field. This is allowed only when the field's Stato starts
	''' with "RW" and the user confirms. It returns True for an RW field even if the user answers
	''' No. Otherwise it raises 15305 with the title or "&lt;null&gt;" and returns False.
	''' </summary>
	Private Function priDeletePicture(rowARCampo As cemfuDataSet.docFTVRSchedaARCampoRow, rowRel As cemfuDataSet.relRTFAllegatoRow) As Boolean
		Dim rtn As Boolean = False
		Try
			If rowARCampo IsNot Nothing Then
				Dim stato As String = If(rowARCampo.IsStatoNull, String.Empty, rowARCampo.Stato)
				If stato.StartsWith("RW") Then
					BaseApp.Current.EventMan.Generate(12073)
					If BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes Then
						If rowRel.RowState <> DataRowState.Deleted Then
							Dim f As cemfuDataSet.fraBLOBRow = rowRel.fraBLOBRow
							rowRel.Delete()
							' Only a blob row in the Added state is deleted, and ADO.NET removes
							' such a row from the table outright. Blob rows loaded from storage
							' are left in place.
							If f IsNot Nothing AndAlso f.RowState = DataRowState.Added Then
								f.Delete()
							End If
						End If
					End If
					rtn = True
				Else
					Dim tit = If(rowARCampo.IsTitoloNull, "<null>", rowARCampo.Titolo)
					BaseApp.Current.EventMan.Generate(15305, tit)
				End If
			Else
				BaseApp.Current.EventMan.Generate(15305, "<null>")
			End If
		Catch x As Exception
			' Unlike the cascade methods, this raises no event on an exception. It only logs it.
			rtn = False
			BaseApp.Current.GlobalLogger.Append(x)
		End Try
		Return rtn
	End Function

	''' <summary>
	''' Scans every requirement link in the whole table. It collects the links whose field's Stato
	''' starts with "RW" and counts the rest as kept. It asks once, deletes the collected links on
	''' Yes, and returns how many were deleted, or Integer.MinValue on an exception.
	''' </summary>
	Private Function priDeleteRelARCampoRequisito() As Integer
		Dim rtn As Integer = 0
		Dim iKept As Integer = 0
		Try
			Dim lisDelete As List(Of cemfuDataSet.relARCampoRequisitoRow) = Nothing
			Dim ds As cemfuDataSet = Me.ConsumerDataSource
			Dim tbl = ds.relARCampoRequisito
			Dim iToDelete As Integer = 0
			Dim blnOk = False
			If tbl.Rows.Count > 0 Then

				For Each joinRow As cemfuDataSet.relARCampoRequisitoRow In tbl.Rows
					If joinRow.RowState <> DataRowState.Deleted Then
						' A link whose field GUID is not found in docFTVRSchedaARCampo is counted
						' as kept.
						Dim arcamporow As cemfuDataSet.docFTVRSchedaARCampoRow = ds.docFTVRSchedaARCampo.FindByGUID(joinRow.GUIDP_ARCampo)
						If arcamporow IsNot Nothing Then
							Dim stato = If(arcamporow.IsStatoNull, String.Empty, arcamporow.Stato)
							If stato.StartsWith("RW") Then
								If lisDelete Is Nothing Then
									lisDelete = New List(Of cemfuDataSet.relARCampoRequisitoRow) From {joinRow}
								Else
									lisDelete.Add(joinRow)
								End If
							Else
								iKept += 1
							End If
						Else
							iKept += 1
						End If
					End If
				Next

			End If

			' iToDelete holds the number of links that will be deleted, those whose field's
			' Stato starts with "RW". iKept counts the links that are kept, because their field
			' is not "RW" or cannot be found.
			iToDelete = If(lisDelete Is Nothing, 0, lisDelete.Count)

			' The message is chosen from the pair (to delete, kept). Example: three RW links and
			' two others are not matched by any earlier branch and reach the final Else, which
			' raises 15481 with 5, 2 and 3. An empty table lands in the first branch.
			If iToDelete = 0 AndAlso iKept = 0 Then
				'locked
				blnOk = BaseApp.Current.EventMan.Generate(15460, CI)
			ElseIf iToDelete = 0 AndAlso iKept = 1 Then
				'SINGOLO Requisito
				blnOk = BaseApp.Current.EventMan.Generate(15461, CI)
			ElseIf iToDelete = 0 AndAlso iKept > 1 Then
				'Requisito Plurale...
				blnOk = BaseApp.Current.EventMan.Generate(15469, CI, iKept.ToString)
			ElseIf iToDelete = 1 AndAlso iKept = 0 Then
				'MULTIREQUISITO AGGREGABILE
				blnOk = BaseApp.Current.EventMan.Generate(15471, CI)
			ElseIf iToDelete = 1 AndAlso iKept = 1 Then
				'MULTIREQUISITO AGGREGABILE
				blnOk = BaseApp.Current.EventMan.Generate(15472, CI)
			ElseIf iToDelete = 1 AndAlso iKept > 1 Then
				'MULTIREQUISITO AGGREGABILE
				blnOk = BaseApp.Current.EventMan.Generate(15479, CI, (iToDelete + iKept).ToString)
			ElseIf iKept = 0 Then
				' Reached only when more than one link is to be deleted and none is kept.
				blnOk = BaseApp.Current.EventMan.Generate(15489, iToDelete.ToString, CI)
			Else
				'MULTIREQUISITO AGGREGABILE
				blnOk = BaseApp.Current.EventMan.Generate(15481, CI, (iToDelete + iKept).ToString, iKept.ToString, iToDelete.ToString)
			End If

			If blnOk Then
				Dim d As enMsgBoxResult = BaseApp.Current.EventMan.Display
				' The dialog is still shown when nothing is deletable, but then Yes deletes
				' nothing.
				If lisDelete IsNot Nothing AndAlso d = enMsgBoxResult.Yes Then
					For Each reldel In lisDelete
						reldel.Delete()
						rtn += 1
					Next
				End If
			End If

		Catch x As Exception
			rtn = Integer.MinValue
			BaseApp.Current.EventMan.Generate(15499, x, CI)
		Finally
			' This runs after the catch too. Integer.MinValue matches no branch, so a failure
			' raises only 15499.
			If rtn = 0 Then
				BaseApp.Current.EventMan.Generate(15490, CI)
			ElseIf rtn = 1 Then
				BaseApp.Current.EventMan.Generate(15491, CI)
			ElseIf rtn > 1 Then
				BaseApp.Current.EventMan.Generate(15492, rtn.ToString, CI)
			End If
		End Try
		Return rtn
	End Function

	''' <summary>
	''' Any null node or row clears SelectedPericolo.
	''' </summary>
	Private Sub priViewNode(nSelectedNode As NodeOrderedPericolo)
		SelectedPericolo = If(nSelectedNode IsNot Nothing, nSelectedNode.CurrentRow, Nothing)
	End Sub

	''' <summary>
	''' Shows the hazard in the detail panel. A null hazard removes the title bar, shows the empty
	''' message, clears the selection and disables rename. A CAP hazard shows only its title bar.
	''' Any other hazard also shows its text and, when it has cards, its risk-area list.
	''' </summary>
	Private Sub priViewPericolo(rowPericolo As cemfuDataSet.norPericoloRow)
		If rowPericolo Is Nothing Then
			cMainSplitExtender.DetailPanel.Bars(DockStyle.Top).Remove(barTitolo)
			cMainSplitExtender.DetailPanel.InnerControl = Nothing
			cMainSplitExtender.DetailPanel.EmptyMessage = BaseApp.GetString("Nessun pericolo selezionato")
			SelectedCard = Nothing
			Me.SelectedRow = Nothing
			If mnuEditRename IsNot Nothing Then
				mnuEditRename.Enabled = False
			End If
		Else
			Dim tipoPericolo As String = If(rowPericolo.IsTipoNull, "CAP", rowPericolo.Tipo.ToUpperInvariant)
			cMainSplitExtender.DetailPanel.Bars(DockStyle.Top).Add(barTitolo)
			barTitolo.Codice = If(rowPericolo.IsCINull, String.Empty, rowPericolo.CI)
			barTitolo.Titolo = If(rowPericolo.IsTitoloNull, String.Empty, rowPericolo.Titolo)
			If mnuEditRename IsNot Nothing Then
				mnuEditRename.Enabled = EnableControls
			End If
			If tipoPericolo = "CAP" Then
				SelectedCard = Nothing
				Me.SelectedRow = Nothing
				Exit Sub
			End If
			Dim tplSchede = priLoadPericoloSchede(rowPericolo)
			' If priLoadPericoloSchede returns Nothing, the null-conditional leaves rowsSchede as
			' Nothing, and the panel ends with no card or row selected.
			Dim rowsSchede As cemfuDataSet.docFTVRSchedaRow() = tplSchede?.Item2
			uEditorPericoloDS.Testo = If(rowPericolo.IsDSNull, String.Empty, rowPericolo.DS)
			uEditorPericoloDS.Scheda = If(rowPericolo.IsSchedaNull, String.Empty, BaseApp.GetStringFormat("Scheda: {0}", rowPericolo.Scheda.ToString))
			If rowsSchede IsNot Nothing AndAlso rowsSchede.Length > 0 Then
				' Only the first card is shown. A null Applicabile is passed to priViewARList as
				' 0, and that call's result becomes SelectedRow.
				Dim rowScheda As cemfuDataSet.docFTVRSchedaRow = rowsSchede(0)
				Dim byApplicabile As Byte = CByte(If(rowScheda.IsApplicabileNull, 0, rowScheda.Applicabile))
				Dim rowsAR As cemfuDataSet.docFTVRSchedaARRow() = tplSchede?.Item3
				Me.SelectedRow = priViewARList(rowsAR, byApplicabile)
				SelectedCard = rowScheda
				Exit Sub
			End If
			SelectedCard = Nothing
			Me.SelectedRow = Nothing
		End If
	End Sub

#End Region

End Class
