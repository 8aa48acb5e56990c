' Handles actions on the archive tree's nodes: opening a node's form, showing its properties,
' building clipboard format strings and paste settings, and deleting entities by state. The
' parameterless proOpenNode reads the tree's selection and passes it to the overload, which picks
' form arguments by node type, either building DocManager arguments through
' proGetManagerParameters or opening the document directly through FormManager. The SelectedNode
' setter shares state with the clipboard code, because it clears both stored clip formats and
' refreshes the add and manage buttons. The same folder tags are mapped to object names in
' ShowProperties, proGetClipFormat and proGetManagerParameters, so a new tag needs the same change
' in all three.
#Region "Imports"
Imports System.ComponentModel
Imports System.Data.Entity
Imports System.Linq.Expressions
Imports Aga.Controls.Tree
Imports Jallavik.ADR.Core.UI.Tree
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.FormManager.Enums
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.Menu
#End Region

Namespace Core
Partial Public Class frmPanelArchivio
	Inherits Jallavik.Framework.UI.DockingSuite.Docking.DockContent
	Implements ISupportContextMenuClick, ISupportsEdit

#Region "Constants"
#End Region

#Region "Events"
#End Region

#Region "Delegates"
#End Region

#Region "Variables"

#End Region

#Region "Properties"
	''' <summary>
	''' Backed by byArchiveType and hidden from the designer; only this class or a derived one can
	''' set it, and proOpenNode and proGetManagerParameters branch on it.
	''' </summary>
	<Browsable(False)>
	<EditorBrowsable(EditorBrowsableState.Never)>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Overridable Property ArchiveType As frmPanelArchivio.enArchiveType
		Get
			Return byArchiveType
		End Get
		Protected Set(ByVal value As frmPanelArchivio.enArchiveType)
			byArchiveType = value
		End Set
	End Property

	<Browsable(False)>
	<EditorBrowsable(EditorBrowsableState.Never)>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Overridable Property SelectedNode As BaseNode
		Get
			Return nSelectedNode
		End Get
		Protected Set(ByVal value As BaseNode)
			' Assigning the node already selected does nothing; a new node drops any copy or cut
			' format stored for the old one and rebuilds the add and manage buttons for it.
			If nSelectedNode IsNot value Then
				nSelectedNode = value
				sClipFormatCopy = String.Empty
				sClipFormatCut = String.Empty
				Me.proSetAddButton(nSelectedNode)
				Me.proSetManButton(nSelectedNode)
			End If
		End Set
	End Property
#End Region

	Public Overridable Sub ShowProperties() Implements ISupportsEdit.ShowProperties
		If Me.CanShowProperties Then
			' Document group names are mapped to the form name that OpenPRO expects, e.g.
			' "Doc.RIX" becomes "DocRelazioneIncidente"; any other group name is passed unchanged.
			Dim caseText As String = Me.SelectedNode.GroupName
			Select Case caseText
				Case "Doc.RAA" : caseText = "DocRelazione.RAA"
				Case "Doc.RAI" : caseText = "DocRelazione.RAI"
				Case "Doc.RAX" : caseText = "DocRelazione.RAX"
				Case "Doc.RIX" : caseText = "DocRelazioneIncidente"
				Case "Doc.PRX" : caseText = "DocProcedura"
				Case "Doc.CALVIVAN" : caseText = "docScheda.CALVIVAN"
				Case "Doc.ONU" : caseText = "docScheda.ONU"
				Case "Doc.ESE" : caseText = "DocEsenzione"
				Case "Doc.CLA" : caseText = "DocRicerca"
			End Select
			Dim args As New OpenProFormEventArgs(caseText, Me.SelectedNode.GUID)
			' The form is reloaded only when the first item of OpenPRO's result tuple is True.
			If (FormManager.Current.OpenPRO(args).Item1) Then
				FormManager.Current.OnReload(caseText, Me.SelectedNode.GUID)
			End If
		End If
	End Sub

	Public Sub Undo() Implements ISupportsEdit.Undo

	End Sub

	''' <summary>
	''' Error code 203 is the default; an IStateEntity supplies its own DeleteErrorCode, and a zero
	''' code becomes 204, so a state entity with code 0 raises 204 and any other entity raises 203.
	''' </summary>
	Protected Overridable Function proErrDelete(ByVal cEntity As EntityBase) As Boolean

		Dim iErrCode As Integer = 203
		Dim sCompleteDS As String = cEntity.DSComplete
		If TypeOf (cEntity) Is IStateEntity Then iErrCode = CType(cEntity, ADR.Entities.Main.Interfaces.IStateEntity).DeleteErrorCode
		If iErrCode = 0 Then iErrCode = 204
		Return BaseApp.Current.EventMan.Generate(iErrCode, sCompleteDS)

	End Function

	''' <summary>
	''' Returns Nothing unless a Doc is pasted onto a folder whose Tag differs from the doc's Tipo,
	''' that Tag is in TipoDoc, and the user answers Yes; then it returns one "Doc" table holding a
	''' single Name/Value row that sets Tipo to the folder's Tag.
	''' </summary>
	Protected Overridable Function proGetPasteConfig(ByVal objToPaste As Object) As DataTable()

		Dim oRetVal As DataTable() = Nothing
		Dim nSelectedNode = Me.SelectedNode

		If nSelectedNode IsNot Nothing Then
			If TypeOf (nSelectedNode) Is Nodes.NodeFolder Then
				If TypeOf (objToPaste) Is Doc Then

					Dim oDest As Object = nSelectedNode.Tag

					If oDest IsNot Nothing Then
						Dim docToPaste As Doc = objToPaste
						Dim sSrc As String = docToPaste.Tipo
						Dim sDest As String = oDest.ToString

						' A doc pasted into a folder of its own type needs no override and raises
						' no prompt.
						If sSrc <> sDest Then
							Dim oTab As DataTable = BaseApp.Current.LocaleDataSet.Tables("TipoDoc")
							' Rows.Find searches on the table's primary key; a destination type
							' missing from TipoDoc ends the method silently with Nothing.
							Dim tDest As DataRow = oTab.Rows.Find(oDest)

							If tDest IsNot Nothing Then
								Dim tSrc As DataRow = oTab.Rows.Find(docToPaste.Tipo)
								' An unknown source type is shown with a localized placeholder, so
								' the prompt can still be built.
								Dim sDSSrc As String = If(tSrc Is Nothing, BaseApp.GetString("<sconosciuto>"), tSrc("DS").ToString)
								Dim sDSDest As String = tDest("DS").ToString

								' With AndAlso, the message box is displayed only when Generate
								' returns True.
								If BaseApp.Current.EventMan.Generate(11952, docToPaste.CI, sDSSrc, sDSDest) AndAlso
								   BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes Then
									Dim oPasteConfig As New DataTable("Doc")
									oPasteConfig.Columns.Add("Name", GetType(String))
									oPasteConfig.Columns.Add("Value", GetType(Object))
									oPasteConfig.Rows.Add("Tipo", oDest)
									oRetVal = {oPasteConfig}
								End If
							End If

						End If

					End If

				End If
			End If
		End If

		Return oRetVal

	End Function

#Region "Public Methods"
#End Region

#Region "Protected Methods"
	''' <summary>
	''' This overload reports nothing deleted; the state overload calls it only for an entity
	''' already marked "DEL".
	''' </summary>
	Protected Overridable Function proDelete(ByVal cEntity As EntityBase) As Boolean
		Return False
	End Function

	''' <summary>
	''' Deletion takes two steps: the first call only marks Stato as "DEL" and returns True; a later
	''' call on the marked entity goes through the EntityBase overload, whose result is returned.
	''' </summary>
	Protected Overridable Function proDelete(ByVal cEntityWithState As IStateEntity) As Boolean

		Dim bIsDeleted As Boolean = True

		If cEntityWithState.Stato = "DEL" Then
			bIsDeleted = Me.proDelete(CType(cEntityWithState, EntityBase))
		Else
			cEntityWithState.Stato = "DEL"
		End If

		Return bIsDeleted

	End Function

	Protected Overridable Function proGetClipFormat(ByVal iOperation As enMenuIndex, ByVal nDestinationNode As BaseNode) As String

		' The doubled braces leave a literal {0} in the interpolated string, giving "<database
		' code>.{0}.<operation>"; e.g. group "Dipendenti" with operation Copy yields
		' "<code>.Dipendente.Copy".
		Dim sRetVal = $"{BaseApp.Current.DatabaseInternalCode(BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).Version)}.{{0}}.{iOperation.ToString}"

		' No destination node and the model root both take the "Azienda" object name.
		If nDestinationNode Is Nothing Then
			sRetVal = String.Format(sRetVal, "Azienda")
		ElseIf nDestinationNode Is model.Root Then
			sRetVal = String.Format(sRetVal, "Azienda")
		Else
			Select Case nDestinationNode.GroupName
				Case "Dipendenti" : sRetVal = String.Format(sRetVal, "Dipendente")
				Case "Dipendente" : sRetVal = String.Format(sRetVal, "DipendenteFormazione")
				Case "Trasporti" : sRetVal = String.Format(sRetVal, "Trasporto")
				Case "Trasporto" : sRetVal = String.Format(sRetVal, "TrasportoRiga")
				Case frmPanelArchivio.enArchiveType.Documenti.ToString : sRetVal = String.Format(sRetVal, "Doc")
				Case "Folder"
					Select Case nDestinationNode.Tag
						Case "RA", "RAI", "RAA", "RAX" : sRetVal = String.Format(sRetVal, "DocRelazione")
						Case "RIX" : sRetVal = String.Format(sRetVal, "DocRelazioneIncidente")
						Case "PRX" : sRetVal = String.Format(sRetVal, "DocProcedura")
						Case "CALVIVAN" : sRetVal = String.Format(sRetVal, "docScheda.CALVIVAN")
						Case "ONU" : sRetVal = String.Format(sRetVal, "docScheda.ONU")
						Case "ESE" : sRetVal = String.Format(sRetVal, "DocEsenzione")
						Case "CLA" : sRetVal = String.Format(sRetVal, "DocRicerca")
						Case Else : sRetVal = String.Format(sRetVal, "Doc")
					End Select

				' Any group name not listed is used as the object name as it stands.
				Case Else
					sRetVal = String.Format(sRetVal, nDestinationNode.GroupName)
			End Select
		End If

		Return sRetVal

	End Function

	''' <summary>
	''' Returns False without opening anything or moving focus when the selected tree node's Tag is
	''' not a BaseNode.
	''' </summary>
	Protected Overridable Function proOpenNode() As Boolean

		Dim bRetVal As Boolean = False

		If tvStruttura.SelectedNode IsNot Nothing AndAlso tvStruttura.SelectedNode.Tag IsNot Nothing AndAlso TypeOf (tvStruttura.SelectedNode.Tag) Is BaseNode Then
			Dim nNode As BaseNode = CType(tvStruttura.SelectedNode.Tag, BaseNode)
			bRetVal = Me.proOpenNode(nNode, tvStruttura.SelectedNode)
		End If

		Return bRetVal

	End Function

	Protected Overridable Function proOpenNode(ByVal nNode As BaseNode, ByVal nNodeAdv As TreeNodeAdv) As Boolean

		' Starts True, so the method also returns True when there is no node or no arguments were
		' built.
		Dim bRetVal As Boolean = True

		' When only the tree node is given, the BaseNode is taken from its Tag.
		If nNode Is Nothing AndAlso nNodeAdv IsNot Nothing Then
			nNode = CType(nNodeAdv.Tag, BaseNode)
		End If

		If nNode IsNot Nothing Then
			Dim args As OpenFormEventArgs = Nothing

			If TypeOf (nNode) Is Nodes.NodeAzienda Then
				' The three tests reduce to ArchiveType being Documenti; in any other archive an
				' Azienda node builds no arguments.
				If Me.ArchiveType <> frmPanelArchivio.enArchiveType.Anagrafica AndAlso
				   Me.ArchiveType <> frmPanelArchivio.enArchiveType.Eventi AndAlso
				   Me.ArchiveType = frmPanelArchivio.enArchiveType.Documenti Then
					args = Me.proGetManagerParameters(Nothing, nNode.GUID)
				End If
			ElseIf TypeOf (nNode) Is Nodes.NodeFolder Then
				If nNode.Tag Is Nothing Then
					args = Me.proGetManagerParameters(nNode, nNode.GUIDParent)
				Else
					args = Me.proGetManagerParameters(nNode, nNode.GUIDParent, nNode.Tag.ToString)
				End If
			ElseIf TypeOf (nNode) Is Nodes.NodeDipendente Then
				' The company GUID of an employee node is its parent's GUIDParent, so the node
				' must have a Parent.
				args = Me.proGetManagerParameters(nNode, nNode.Parent.GUIDParent)
			ElseIf TypeOf (nNode) Is Nodes.NodeDoc Then
				' Document nodes open by their own GUID, transport nodes without the "Doc" object,
				' and every other node type opens by its GUIDParent.
				args = New OpenDocFormEventArgs(nNode.GroupName, "Doc", nNode.GUID)
			ElseIf TypeOf (nNode) Is Nodes.NodeTrasporto Then
				args = New OpenDocFormEventArgs(nNode.GroupName, nNode.GUID)
			Else
				args = New OpenDocFormEventArgs(nNode.GroupName, "Doc", nNode.GUIDParent)
			End If

			If args IsNot Nothing Then
				If nNodeAdv IsNot Nothing Then
					' The tree node travels with the arguments under the Node key, but is flagged
					' as excluded.
					args.Parameters.Add(enDefaultParameters.Node.ToString, nNodeAdv)
					args.ExcludeParameter(enDefaultParameters.Node.ToString) = True
				End If

				If TypeOf (args) Is OpenDocFormEventArgs Then
					' The first item of OpenDOC's result tuple becomes the method's result.
					bRetVal = FormManager.Current.OpenDOC(CType(args, OpenDocFormEventArgs)).Item1
				Else
					bRetVal = Me.OnExecuteUICommand(args, args.Object, CType(args, OpenDocFormEventArgs).ObjectGUID)
				End If
			End If
		End If

		' Focus goes back to the tree after every attempt, whatever the outcome.
		tvStruttura.Focus()

		Return bRetVal

	End Function

	Protected Overridable Function proGetManagerParameters(ByVal nSelectedNode As BaseNode, ByVal gGuidAzienda As Guid) As OpenDocFormEventArgs
		' Same as the three-argument overload with an empty tag, which a Folder node maps to
		' "Doc".
		Return Me.proGetManagerParameters(nSelectedNode, gGuidAzienda, String.Empty)
	End Function

	''' <summary>
	''' The object name comes from the node's group name, or from ArchiveType when no node is given.
	''' GuidAzienda is always passed; a "Dipendente" node adds GuidDipendente and a "Folder" adds
	''' Tag, e.g. Tag "RIX" gives object "DocRelazioneIncidente" with parameters GuidAzienda and
	''' Tag.
	''' </summary>
	Protected Overridable Function proGetManagerParameters(ByVal nSelectedNode As BaseNode, ByVal gGuidAzienda As Guid, ByVal sTag As String) As OpenDocFormEventArgs

		Dim oRetVal As OpenProFormEventArgs = Nothing
		Dim sGroupName As String = If(nSelectedNode IsNot Nothing, nSelectedNode.GroupName, Me.ArchiveType.ToString)
		Dim oParameters As New Dictionary(Of String, Object) From {{"GuidAzienda", gGuidAzienda}}
		Dim sObjectName As String = sGroupName
		' The company is queried on every call; for a "Dipendente" node it is then replaced by the
		' employee entity.
		Dim cEntity As EntityBase = Context.Azienda.FirstOrDefault(Function(a) a.GUID = gGuidAzienda)

		Select Case sGroupName
			Case "Dipendenti"
				sObjectName = "Dipendente"
			Case "Dipendente"
				cEntity = Context.Dipendente.FirstOrDefault(Function(d) d.GUID = nSelectedNode.GUID)
				sObjectName = "DipendenteFormazione"
				oParameters.Add("GuidDipendente", nSelectedNode.GUID)
			Case "Trasporti"
				sObjectName = "Trasporto"
			Case frmPanelArchivio.enArchiveType.Documenti.ToString
				sObjectName = "Doc"
			Case "Folder"
				oParameters.Add("Tag", sTag)
				Select Case sTag
					Case "RA", "RAI", "RAA", "RAX" : sObjectName = "DocRelazione"
					Case "RIX" : sObjectName = "DocRelazioneIncidente"
					Case "PRX" : sObjectName = "DocProcedura"
					Case "CALVIVAN" : sObjectName = "docScheda.CALVIVAN"
					Case "ONU" : sObjectName = "docScheda.ONU"
					Case "ESE" : sObjectName = "DocEsenzione"
					Case "CLA" : sObjectName = "DocRicerca"
					Case Else : sObjectName = "Doc"
				End Select
		End Select

		oRetVal = New OpenProFormEventArgs("DocManager", sObjectName, BaseApp.Current.GlobalGUID("DocManager"), oParameters)

		' The Entity parameter is added only when the lookup finds a row.
		If cEntity IsNot Nothing Then
			oRetVal.Parameters.Add(enDefaultParameters.Entity.ToString, cEntity)
		End If

		Return oRetVal

	End Function

	''' <summary>
	''' Returns the same result as the two-argument proGetManagerParameters.
	''' </summary>
	<Obsolete("Da eliminare!")>
	Protected Overridable Function proGetManagerParametersWithQuery(ByVal nSelectedNode As BaseNode, ByVal gGuidAzienda As Guid) As OpenDocFormEventArgs
		Return Me.proGetManagerParameters(nSelectedNode, gGuidAzienda, String.Empty)
	End Function

#End Region

#Region "Handlers"
#End Region

#Region "Event"
#End Region

End Class
End Namespace
