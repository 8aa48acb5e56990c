' Builds a leaf tree node for a field of a sheet, placed under docFTVRScheda nodes. Sync loads
' GUID, Titolo, Tipo, Formato and Stato from a row or a reader, then sets the display text. The
' text is always Titolo. IconState combines the field's control type, its format and a read-only
' flag taken from Stato into an "ARF…" icon key. The group name is fixed and the node can never be
' expanded.
#Region "Imports"

Imports System.Data
Imports System.Data.Common
Imports Jallavik.Framework

Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework.UI.Menu

#End Region

Namespace UI.Tree.Nodes

	<BaseNodeInfo("docFTVRSchedaARCampo", "docFTVRScheda")> _
	Public Class NodeDocFTVRSchedaARCampo
		Inherits BaseNode

		Private sTitolo As String
		Private sTipo As String
		Private sFormato As String
		''' <summary>
		''' A Stato value beginning with "RO" turns the icon's state part into "SYS". Any other
		''' value, empty included, gives "ZZZ".
		''' </summary>
		Private sStato As String

		Public Overridable Property Titolo() As String
			Get
				Return sTitolo
			End Get
			Set(ByVal value As String)
				sTitolo = value
			End Set
		End Property

		Public Overridable Property Tipo() As String
			Get
				Return sTipo
			End Get
			Set(ByVal value As String)
				sTipo = value
			End Set
		End Property

		Public Overridable Property Formato() As String
			Get
				Return sFormato
			End Get
			Set(ByVal value As String)
				sFormato = value
			End Set
		End Property

		Public Overridable Property Stato() As String
			Get
				Return sStato
			End Get
			Set(ByVal value As String)
				sStato = value
			End Set
		End Property

		Public Overrides ReadOnly Property IconState() As String
			Get
				Dim sRes As String = String.Empty

				'.. Valori standard:
				'	ARF{TYPE}{FORMATO}{STATO/INIT}:
				'	- TYPE: Input type: EDI -> Editor, CAR -> Finestra, PER -> Combo dropdown, STI -> Input testo, NOR -> Check, REQ -> Linea
				'	- FORMATO: "HTM": HTML standard, # -> Ignorato, "NO1","NO2","NO3": Flag SI/NO per richieste, altro -> "ZZZ"
				'	- STATO/INIT: "SYS": Sola lettura, "ZZZ": Editabile standard
				Dim sPattern As String = "ARF{0}{1}{2}"

				'.. Stato di modifica: SYS/ZZZ
				Dim sSTATO As String = If(Me.Stato.StartsWith("RO"), "SYS", "ZZZ")

				'.. Tipo controllo
				Select Case sTipo
					' EDI, CAR, PER and REQ pass the stored Formato through unchanged. For
					' example, EDI with Formato "HTM" and Stato "RO1" gives "ARFEDIHTMSYS", and
					' PER with an empty Formato gives "ARFPERZZZ".
					Case "EDI"
						'.. Editor HTML
						sRes = String.Format(sPattern, Tipo, Formato, sSTATO)
					Case "CAR"
						'.. Finestra (Formato: template, Stato: hidden)
						sRes = String.Format(sPattern, Tipo, Formato, sSTATO)
					Case "PER"
						'.. Combo-box menu
						sRes = String.Format(sPattern, Tipo, Formato, sSTATO)
					' STI and NOR ignore Formato: STI forces "ZZZ" and NOR forces "NO1", so NOR
					' with an editable state is always "ARFNORNO1ZZZ".
					Case "STI"
						'.. Mostra una finestra di input testo
						sRes = String.Format(sPattern, Tipo, "ZZZ", sSTATO)
					Case "NOR"
						'.. Checkbox
						sRes = String.Format(sPattern, Tipo, "NO1", sSTATO)
					Case "REQ"
						'.. Viene visualizzata una linea (non icona!)
						sRes = String.Format(sPattern, Tipo, Formato, sSTATO)
					Case Else
						' Unknown types, including the empty Tipo left by a missing column, are
						' shown as a text editor. An editable one gives "ARFEDITXTZZZ".
						sRes = String.Format(sPattern, "EDI", "TXT", sSTATO)
				End Select

				Return sRes
			End Get
		End Property

		Public Overrides ReadOnly Property GroupName As String
			Get
				' The fixed group name means every field node is grouped together, whatever its
				' Tipo.
				Return "docFTVRSchedaARCampo.SCX"
			End Get
		End Property

		Public Overrides ReadOnly Property IsLeaf As Boolean
			Get
				Return True
			End Get
		End Property

		''' <summary>
		''' GroupName is constant, so the first branch is always taken and the text is always
		''' Titolo, possibly empty.
		''' </summary>
		Protected Overloads Function proGetText() As String
			Dim sRes As String = String.Empty

			If Me.GroupName = "docFTVRSchedaARCampo.SCX" Then
				sRes = Me.Titolo
			Else
				sRes = Me.Titolo
			End If

			Return sRes
		End Function

		Public Overrides Overloads Function Sync(ByVal row As DataRow) As Boolean
			' The base sync runs first. Each missing or null column becomes an empty string, which
			' keeps Stato.StartsWith and the Tipo selection in IconState working on non-null
			' values.
			If MyBase.Sync(row) Then
				If row.Table.Columns.Contains("GUID") AndAlso Not row.IsNull("GUID") Then
					Me.GUID = CType(row("GUID"), Guid)
				Else
					Me.GUID = Guid.Empty
				End If
				If row.Table.Columns.Contains("Titolo") AndAlso Not row.IsNull("Titolo") Then
					Me.Titolo = row("Titolo").ToString
				Else
					Me.Titolo = String.Empty
				End If
				If row.Table.Columns.Contains("Tipo") AndAlso Not row.IsNull("Tipo") Then
					Me.Tipo = row("Tipo").ToString
				Else
					Me.Tipo = String.Empty
				End If
				If row.Table.Columns.Contains("Formato") AndAlso Not row.IsNull("Formato") Then
					Me.Formato = row("Formato").ToString
				Else
					Me.Formato = String.Empty
				End If
				If row.Table.Columns.Contains("Stato") AndAlso Not row.IsNull("Stato") Then
					Me.Stato = row("Stato").ToString
				Else
					Me.Stato = String.Empty
				End If
				' Text is set only after Titolo has been loaded.
				Me.Text = proGetText()
				Return True
			End If
			Return False
		End Function

		Public Overrides Overloads Function Sync(ByVal rdr As DbDataReader) As Boolean
			' This path checks no column names, so the reader has to return all five columns.
			If MyBase.Sync(rdr) Then
				Me.GUID = CType(Framework.App.BaseApp.NotNull(rdr("GUID"), Guid.Empty), Guid)
				Me.Titolo = Framework.App.BaseApp.NotNull(rdr("Titolo"), String.Empty).ToString
				Me.Tipo = Framework.App.BaseApp.NotNull(rdr("Tipo"), String.Empty).ToString
				Me.Formato = Framework.App.BaseApp.NotNull(rdr("Formato"), String.Empty).ToString
				Me.Stato = Framework.App.BaseApp.NotNull(rdr("Stato"), String.Empty).ToString
				Me.Text = proGetText()
				Return True
			End If
			Return False
		End Function

		Public Sub New()
			sTitolo = String.Empty
			sTipo = String.Empty
			sFormato = String.Empty
			sStato = String.Empty
			' With every field empty, the initial Text is empty and IconState would give
			' "ARFEDITXTZZZ".
			Me.Text = proGetText()
		End Sub

		Public Sub New(ByVal row As DataRow)
			MyBase.New(row)
		End Sub

		Public Sub New(ByVal rdr As DbDataReader)
			MyBase.New(rdr)
		End Sub

	End Class

End Namespace
