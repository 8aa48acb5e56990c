' Builds a tree node for a FascicoloTecnico record. When it receives a docFTVR row, it climbs the
' FK_docFTVR_FascicoloTecnico relation and syncs from the parent row instead, both in Sync and in
' the row constructor. Display text uses Titolo or CI plus an optional Localizzazione, chosen by
' group name.
#Region "Imports"

Imports System.Data
Imports System.Data.SqlClient
Imports System.Diagnostics.CodeAnalysis
Imports System.Drawing

Imports Jallavik.Framework
Imports Jallavik.Framework.UI.Menu

Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Reports

#End Region

Namespace UI.Tree.Nodes

	''' <summary>
	''' Nodo che rappresenta un Fascicolo Tecnico di Verifica o sua scheda
	''' </summary>
	<BaseNodeInfo("docFTVR", "FascicoloTecnico")> _
	<BaseNodeInfo("docFTVR.SCX", "FascicoloTecnico")> _
	<BaseNodeInfo("docFTVRFascicoloTecnicoView", "FascicoloTecnico")>
	Public Class NodeDocFTVR
		Inherits NodeOrderedFT

#Region "Proprietà"

		Public Overrides ReadOnly Property IsLeaf As Boolean
			Get
				' The node is a leaf only when it has a parent whose group name is non-empty and
				' different from "FascicoloTecnico". With no parent, or a parent with no group
				' name, it stays expandable.
				Dim boRes As Boolean = False
				If Me.Parent IsNot Nothing AndAlso Not String.IsNullOrEmpty(Me.Parent.GroupName) Then
					boRes = Me.Parent.GroupName <> "FascicoloTecnico"
				End If
				Return boRes
			End Get
		End Property

#End Region

#Region "Funzionalità"

		Protected Overrides Function proGetText() As String
			Dim sRes As String = String.Empty

			If Not String.IsNullOrEmpty(Me.Localizzazione) Then
				' Groups starting with "SC" show Titolo and all others show CI. For example, CI
				' "A1" with Localizzazione "IT" gives "A1 (IT)".
				sRes = String.Format("{0} ({1})", If(Me.GroupName.StartsWith("SC"), Me.Titolo, Me.CI), Me.Localizzazione)
			Else
				sRes = If(Me.GroupName.StartsWith("SC"), Me.Titolo, Me.CI)
			End If

			Return sRes
		End Function

#End Region

#Region "Implementazione BaseNode"

		Public Overrides Function Sync(row As DataRow) As Boolean
			' A docFTVR row is swapped for its FascicoloTecnico parent row, so the base sync
			' always reads the parent's columns.
			If row.Table.TableName = "docFTVR" Then
				row = row.GetParentRow("FK_docFTVR_FascicoloTecnico")
			End If
			Return MyBase.Sync(row)
		End Function

		Public Overrides Function Sync(rdr As System.Data.Common.DbDataReader) As Boolean
			Return MyBase.Sync(rdr)
		End Function

#End Region

#Region "New"

		Public Sub New()
		End Sub

		Public Sub New(row As DataRow)
			' The same parent-row swap is written inline here because the base constructor call
			' has to be the first statement.
			MyBase.New(If(row.Table.TableName = "docFTVR", row.GetParentRow("FK_docFTVR_FascicoloTecnico"), row))
		End Sub

		Public Sub New(rdr As System.Data.Common.DbDataReader)
			MyBase.New(rdr)
		End Sub

#End Region

	End Class

End Namespace
