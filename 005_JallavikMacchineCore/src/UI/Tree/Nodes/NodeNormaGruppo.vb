' Builds a non-leaf tree node that groups norms or checklists. Sync reads the group name from a
' TableName column, which defaults to "NormaGruppo". It stores CI in Tag and uses Icona as a count
' of elements shown in MoreData. The display text is then derived from Tag: checklist groups show
' it directly, while norm groups translate it through the NormaTipo table in the locale dataset.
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
	''' Nodo che rappresenta un gruppo di norma
	''' </summary>
	<BaseNodeInfo("NormaGruppo", "Societa")> _
	<BaseNodeInfo("NormaGruppo", "NormaGruppo")> _
	<BaseNodeInfo("CheckListGruppo", "Societa")>
	<BaseNodeInfo("CheckListGruppo", "CheckListGruppo")>
	Public Class NodeNormaGruppo
		Inherits BaseNode

		Private iIcona As Integer
		Private sGroupName As String

		Public Overridable Property Icona As Integer
			Get
				Return iIcona
			End Get
			Set(ByVal value As Integer)
				iIcona = value
			End Set
		End Property

		Public Overrides ReadOnly Property IsLeaf As Boolean
			Get
				Return False
			End Get
		End Property

		Public Overrides ReadOnly Property IconState As String
			Get
				' Every group uses the same chapter icon, whatever its Icona value.
				Return "CapOPE"
			End Get
		End Property

		Public Overrides ReadOnly Property GroupName As String
			Get
				Return sGroupName
			End Get
		End Property

		Public Overrides Function Sync(row As DataRow) As Boolean
			If MyBase.Sync(row) Then
				If row.Table.Columns.Contains("GUID") AndAlso Not row.IsNull("GUID") Then
					Me.GUID = CType(row("GUID"), Guid)
				Else
					Me.GUID = Guid.Empty
				End If
				If row.Table.Columns.Contains("TableName") AndAlso Not row.IsNull("TableName") Then
					Me.sGroupName = row("TableName").ToString
				Else
					' Without TableName, the node counts as a norm group, so proGetText takes the
					' NormaTipo lookup branch.
					Me.sGroupName = "NormaGruppo"
				End If
				If row.Table.Columns.Contains("CI") AndAlso Not row.IsNull("CI") Then
					' CI is kept in Tag because proGetText reads the code from there.
					Me.Tag = row("CI").ToString
				Else
					Me.Tag = String.Empty
				End If
				If row.Table.Columns.Contains("Icona") AndAlso Not row.IsNull("Icona") Then
					Me.Icona = CType(row("Icona"), Integer)
				Else
					Me.Icona = 0
				End If
				' proGetText needs GroupName and Tag already set, so it runs after them.
				Me.Text = proGetText()
				' Here Icona holds a count. For example, 1 gives the localized "1 elemento", and 0
				' or 5 give "0 elementi" or "5 elementi".
				Me.MoreData = If(Me.Icona = 1, Framework.App.BaseApp.GetString("1 elemento"), Framework.App.BaseApp.GetStringFormat("{0} elementi", Me.Icona))
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Sync(rdr As System.Data.Common.DbDataReader) As Boolean
			If MyBase.Sync(rdr) Then
				Me.GUID = CType(Framework.App.BaseApp.NotNull(rdr("GUID"), Guid.Empty), Guid)
				' This path checks no column names, so the reader must expose GUID, TableName, CI
				' and Icona.
				Me.sGroupName = Framework.App.BaseApp.NotNull(rdr("TableName"), "NormaGruppo").ToString()
				Me.Tag = Framework.App.BaseApp.NotNull(rdr("CI"), String.Empty).ToString
				Me.Icona = CType(Framework.App.BaseApp.NotNull(rdr("Icona"), 0), Integer)
				Me.Text = proGetText()
				Me.MoreData = If(Me.Icona = 1, Framework.App.BaseApp.GetString("1 elemento"), Framework.App.BaseApp.GetStringFormat("{0} elementi", Me.Icona))
				Return True
			End If
			Return False
		End Function

		Protected Overridable Function proGetText() As String
			' For a "CheckListGruppo" group, the CI is shown as it is, or "Check List" when it is
			' empty. Otherwise the CI is looked up by primary key in the locale NormaTipo table,
			' and that row's DSs text is shown. For example, Tag "DIR" with a matching row shows
			' its DSs. An empty CI or a missing row falls back to the localized "<sconosciuto>".
			Dim sRes As String = If(Me.Tag Is Nothing, String.Empty, Me.Tag.ToString)

			If Me.GroupName = "CheckListGruppo" Then
				If String.IsNullOrEmpty(sRes) Then
					sRes = "Check List"
				End If
			Else
				If Not String.IsNullOrEmpty(sRes) Then
					Dim rowTipo As DataRow = Framework.App.BaseApp.Current.LocaleDataSet.Tables("NormaTipo").Rows.Find(sRes)
					sRes = If(rowTipo Is Nothing, String.Empty, rowTipo("DSs").ToString)
				End If
				If String.IsNullOrEmpty(sRes) Then
					sRes = Framework.App.BaseApp.GetString("<sconosciuto>")
				End If
			End If

			Return sRes
		End Function

		Public Sub New()
			iIcona = 0
			' An empty group name means any text computed before Sync would take the NormaTipo
			' branch and show "<sconosciuto>".
			sGroupName = String.Empty
		End Sub

		Public Sub New(row As DataRow)
			MyBase.New(row)
		End Sub

		Public Sub New(rdr As System.Data.Common.DbDataReader)
			MyBase.New(rdr)
		End Sub

	End Class

End Namespace
