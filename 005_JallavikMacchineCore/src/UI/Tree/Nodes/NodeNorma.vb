' Builds a tree node for a norm, a checklist or a norm chapter, placed under company, norm-group
' or checklist-group nodes. Sync fills ten values from a row or a reader. An empty GUID marks a
' chapter, which is not a leaf and uses the "CapOPE" icon. The Tipo column becomes the group name,
' and the group name selects the norm icon. The SYS flag marks system norms, which get only read,
' copy and open operations. Text shows CI and MoreData shows Area.
#Region "Imports"

Imports Jallavik.Framework

Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework.UI.Menu

Imports System.Data.Common

#End Region

Namespace UI.Tree.Nodes

	''' <summary>
	''' Nodo che rappresenta una norma
	''' </summary>
	<BaseNodeInfo("Norma", "Societa")> _
	<BaseNodeInfo("Norma", "NormaGruppo")> _
	<BaseNodeInfo("Norma", "CheckListGruppo")> _
	Public Class NodeNorma
		Inherits BaseNode

#Region "Variabili"

		Private sCI As String
		Private sDS As String
		Private boIsSistema As Boolean
		Private sArea As String
		Private iIcona As Integer
		Private boObsoleto As Boolean
		Private sLocalizzazione As String
		Private sTipoCheckList As String
		''' <summary>
		''' This field is filled from the "Tipo" column. GroupName is read-only, so only Sync and
		''' the constructor set it.
		''' </summary>
		Private sGroupName As String

#End Region

#Region "Proprietà"

		Public Overridable Property CI() As String
			Get
				Return sCI
			End Get
			Set(ByVal value As String)
				sCI = value
			End Set
		End Property

		Public Overridable Property DS() As String
			Get
				Return sDS
			End Get
			Set(ByVal value As String)
				sDS = value
			End Set
		End Property

		''' <summary>
		''' The setter is protected, so outside code cannot change it. Here Sync is the only place
		''' that sets it from data.
		''' </summary>
		Public Overridable Property IsSistema() As Boolean
			Get
				Return boIsSistema
			End Get
			Protected Set(ByVal value As Boolean)
				boIsSistema = value
			End Set
		End Property

		Public Overridable Property Area() As String
			Get
				Return sArea
			End Get
			Set(ByVal value As String)
				sArea = value
			End Set
		End Property

		Public Overridable Property Icona() As Integer
			Get
				Return iIcona
			End Get
			Set(ByVal value As Integer)
				iIcona = value
			End Set
		End Property

		Public Overridable Property FlagObsoleto() As Boolean
			Get
				Return boObsoleto
			End Get
			Set(value As Boolean)
				boObsoleto = value
			End Set
		End Property

		Public Overridable Property Localizzazione() As String
			Get
				Return sLocalizzazione
			End Get
			Set(ByVal value As String)
				sLocalizzazione = value
			End Set
		End Property

		Public Overridable Property TipoCheckList() As String
			Get
				Return sTipoCheckList
			End Get
			Set(ByVal value As String)
				sTipoCheckList = value
			End Set
		End Property

		''' <summary>
		''' This is also true when the GUID column is missing or null, because Sync then stores
		''' Guid.Empty.
		''' </summary>
		Public Overridable ReadOnly Property IsCapitolo() As Boolean
			Get
				Return Me.GUID = Guid.Empty
			End Get
		End Property

		Public Overrides ReadOnly Property IsLeaf() As Boolean
			Get
				If Me.Parent Is Nothing Then
					'.. App. Cliente
					Return False
				Else
					' A node with a parent is a leaf unless it is a chapter.
					Return Not Me.IsCapitolo
				End If
			End Get
		End Property

		Public Overrides ReadOnly Property IconState() As String
			Get
				Dim sRes As String = String.Empty

				' For example, a Tipo "dir" system norm gives "NorDIRSYS". An unlisted Tipo "XYZ"
				' with Icona 7 that is not a system norm gives "Nor7ZZZ".
				If Me.IsCapitolo Then
					'.. GUID = 0: Capitolo di norma
					sRes = "CapOPE"
				Else
					'.. GUID <> 0: Leaf node
					'.. Immagine standard di norma ("Nor{TIPO}{SYS/ZZZ}")
					Dim sPattern As String = "Nor{0}{1}"
					' Upper-casing lets lower-case Tipo values still match the listed codes.
					Dim sTipo As String = Me.GroupName.ToUpperInvariant
					Dim sStato As String = If(Me.IsSistema, "SYS", "ZZZ")
					Select Case sTipo
						Case "ANA", "SPT", "DIR", "REG", "NAZ", "RET", "RPZ", "TEA", "TEB", "TEC", "TEZ", "CKL"
							sRes = String.Format(sPattern, sTipo, sStato)
						Case Else
							' For unlisted types, the integer Icona takes the place of the type
							' code in the key.
							sRes = String.Format(sPattern, Me.Icona, sStato)
					End Select
				End If

				Return sRes
			End Get
		End Property

		Public Overrides ReadOnly Property GroupName() As String
			Get
				Return sGroupName
			End Get
		End Property

		Public Overrides ReadOnly Property SupportedEditOperations() As enEditMenuState
			Get
				' System norms are limited to read-only, copy and open. All other norms also allow
				' insert, edit and delete. The flags are combined with Or into a single value.
				If Me.IsSistema Then
					Return enEditMenuState.CanReadonly Or enEditMenuState.CopyEnabled Or enEditMenuState.CanOpen
				Else
					Return enEditMenuState.CanReadonly Or enEditMenuState.CopyEnabled Or enEditMenuState.CanOpen Or _
					enEditMenuState.CanInsert Or enEditMenuState.EditItem Or enEditMenuState.DeleteEnabled
				End If
			End Get
		End Property

#End Region

#Region "BaseNode"

		Public Overrides Function Sync(ByVal row As DataRow) As Boolean
			If MyBase.Sync(row) Then
				If row.Table.Columns.Contains("GUID") AndAlso Not row.IsNull("GUID") Then
					Me.GUID = CType(row("GUID"), Guid)
				Else
					Me.GUID = Guid.Empty
				End If
				If row.Table.Columns.Contains("Tipo") AndAlso Not row.IsNull("Tipo") Then
					' The Tipo column is stored as the group name, not in a separate property.
					Me.sGroupName = row("Tipo").ToString
				Else
					Me.sGroupName = String.Empty
				End If
				If row.Table.Columns.Contains("CI") AndAlso Not row.IsNull("CI") Then
					Me.CI = row("CI").ToString
				Else
					Me.CI = String.Empty
				End If
				If row.Table.Columns.Contains("DS") AndAlso Not row.IsNull("DS") Then
					Me.DS = row("DS").ToString
				Else
					Me.DS = String.Empty
				End If
				' A row without SYS, or with a null SYS, counts as a non-system norm, as in the
				' reader path and the constructor.
				If row.Table.Columns.Contains("SYS") AndAlso Not row.IsNull("SYS") Then
					Me.IsSistema = CType(row("SYS"), Boolean)
				Else
					Me.IsSistema = False
				End If
				If row.Table.Columns.Contains("Area") AndAlso Not row.IsNull("Area") Then
					Me.Area = row("Area").ToString
				Else
					Me.Area = String.Empty
				End If
				' Icona must hold a value convertible to Integer. When the column is absent it
				' defaults to 0, which yields "Nor0…" for unlisted types.
				If row.Table.Columns.Contains("Icona") AndAlso Not row.IsNull("Icona") Then
					Me.Icona = CType(row("Icona"), Integer)
				Else
					Me.Icona = 0
				End If
				If row.Table.Columns.Contains("flObsoleto") AndAlso Not row.IsNull("flObsoleto") Then
					Me.FlagObsoleto = CType(row("flObsoleto"), Boolean)
				Else
					Me.FlagObsoleto = False
				End If
				If row.Table.Columns.Contains("Localizzazione") AndAlso Not row.IsNull("Localizzazione") Then
					Me.Localizzazione = row("Localizzazione").ToString
				Else
					Me.Localizzazione = String.Empty
				End If
				If row.Table.Columns.Contains("TipoCheckList") AndAlso Not row.IsNull("TipoCheckList") Then
					Me.TipoCheckList = row("TipoCheckList").ToString
				Else
					Me.TipoCheckList = String.Empty
				End If

				' Text and MoreData are set after every field is loaded. CI becomes the label and
				' Area the secondary text.
				Me.Text = Me.CI
				Me.MoreData = Me.Area

				Return True
			End If
			Return False
		End Function

		Public Overrides Function Sync(ByVal rdr As DbDataReader) As Boolean
			If MyBase.Sync(rdr) Then
				' This path checks no column names, so all ten columns must be present in the
				' reader. Null values fall back to the same defaults as the row path.
				Me.GUID = CType(Framework.App.BaseApp.NotNull(rdr("GUID"), Guid.Empty), Guid)
				Me.sGroupName = Framework.App.BaseApp.NotNull(rdr("Tipo"), String.Empty).ToString
				Me.CI = Framework.App.BaseApp.NotNull(rdr("CI"), String.Empty).ToString
				Me.DS = CType(Framework.App.BaseApp.NotNull(rdr("DS"), String.Empty), String)
				Me.IsSistema = CType(Framework.App.BaseApp.NotNull(rdr("SYS"), False), Boolean)
				Me.Area = CType(Framework.App.BaseApp.NotNull(rdr("Area"), String.Empty), String)
				Me.Icona = CType(Framework.App.BaseApp.NotNull(rdr("Icona"), 0), Integer)
				Me.FlagObsoleto = CType(Framework.App.BaseApp.NotNull(rdr("flObsoleto"), False), Boolean)
				Me.Localizzazione = CType(Framework.App.BaseApp.NotNull(rdr("Localizzazione"), String.Empty), String)
				Me.TipoCheckList = CType(Framework.App.BaseApp.NotNull(rdr("TipoCheckList"), String.Empty), String)

				Me.Text = Me.CI
				Me.MoreData = Me.Area

				Return True
			End If

			Return False
		End Function

		Public Sub New()
			sCI = String.Empty
			sDS = String.Empty
			boIsSistema = False
			sArea = String.Empty
			iIcona = 0
			boObsoleto = False
			sLocalizzazione = String.Empty
			sTipoCheckList = String.Empty
			' The defaults give a chapter-like node: no GUID is set here, the group name is empty
			' and the node is not a system norm.
			sGroupName = String.Empty
		End Sub

		Public Sub New(ByVal row As DataRow)
			MyBase.New(row)
		End Sub

		Public Sub New(ByVal rdr As DbDataReader)
			MyBase.New(rdr)
		End Sub

#End Region

	End Class

End Namespace
