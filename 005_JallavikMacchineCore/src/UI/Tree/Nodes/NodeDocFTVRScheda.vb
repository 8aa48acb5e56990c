' Builds a tree node for a sheet (scheda) attached to a FascicoloTecnico record, a hazard or a
' requirement. Sync loads GUID, Tipo, Applicabile and Conforme from a DataRow or a reader and only
' then computes Text, because the text depends on those values. Tipo selects the wording, the icon
' family and the group name. Applicabile and Conforme are byte flags: 1 and 255 are the two
' explicit states, and every other value means not examined or no mark.
#Region "Imports"

Imports System.Data
Imports System.Data.Common
Imports Jallavik.Framework

Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework.UI.Menu

#End Region

Namespace UI.Tree.Nodes

	<BaseNodeInfo("docFTVRScheda", "docFTVR")> _
	<BaseNodeInfo("docFTVRScheda", "docFTVRFascicoloTecnicoView")> _
	<BaseNodeInfo("docFTVRScheda", "norPericolo")> _
	<BaseNodeInfo("docFTVRScheda", "Requisito")>
	Public Class NodeDocFTVRScheda
		Inherits BaseNode

		Private sTipo As String
		Private byApplicabile As Byte
		''' <summary>
		''' Conforme is only consulted by IconState when Applicabile is 1.
		''' </summary>
		Private byConforme As Byte

		Public Overridable Property Tipo() As String
			Get
				Return sTipo
			End Get
			Set(ByVal value As String)
				sTipo = value
			End Set
		End Property

		Public Overridable Property Applicabile() As Byte
			Get
				Return byApplicabile
			End Get
			Set(ByVal value As Byte)
				byApplicabile = value
			End Set
		End Property

		''' <summary>
		''' SC1 and VR1 use the applicable / not applicable wording, while SC2 and VR2 use the
		''' present / not present wording. Any other Tipo returns an empty string. For example, Tipo
		''' "VR2" with Applicabile 255 gives the localized "Non presente", and Applicabile 0 gives
		''' "Non esaminata".
		''' </summary>
		Public ReadOnly Property ApplicabileDS() As String
			Get
				Select Case Tipo
					Case "SC1", "VR1"
						Select Case Applicabile
							Case &H1 : Return Framework.App.BaseApp.GetString("Applicabile")
							Case &HFF : Return Framework.App.BaseApp.GetString("Non applicabile")
							Case Else : Return Framework.App.BaseApp.GetString("Non esaminata")
						End Select
					Case "SC2", "VR2"
						Select Case Applicabile
							Case &H1 : Return Framework.App.BaseApp.GetString("Presente")
							Case &HFF : Return Framework.App.BaseApp.GetString("Non presente")
							Case Else : Return Framework.App.BaseApp.GetString("Non esaminata")
						End Select
					Case Else
						Return String.Empty
				End Select
			End Get
		End Property

		Public Overridable Property Conforme() As Byte
			Get
				Return byConforme
			End Get
			Set(ByVal value As Byte)
				byConforme = value
			End Set
		End Property

		''' <summary>
		''' The prefix comes from Tipo: "Req" for SC1, "Per" for SC2, and none for all others, VR1
		''' and VR2 included. When Applicabile is not 1, the key ends in App255 or App000. When it
		''' is 1, Conforme picks Con001, Con255 or Con000. For example, SC1 with Applicabile 1 and
		''' Conforme 255 gives "ReqCon255", and VR1 with Applicabile 255 gives "App255".
		''' </summary>
		Public Overrides ReadOnly Property IconState() As String
			Get
				Select Case Tipo
					Case "SC1" 'Requisito
						Select Case Applicabile
							Case &H1	'Requisito Applicabile
								Select Case Conforme
									Case &H1 : Return "ReqCon001"		'V
									Case &HFF : Return "ReqCon255"	'X
									Case Else : Return "ReqCon000"	'<nessuno>
								End Select
							Case &HFF : Return "ReqApp255"	'Bandiera rossa
							Case Else : Return "ReqApp000"	'<nessuno>
						End Select

					Case "SC2" 'op.Pericolo
						Select Case Applicabile
							Case &H1	'Pericolo Presente
								Select Case Conforme
									Case &H1 : Return "PerCon001"		'V
									Case &HFF : Return "PerCon255"	'X
									Case Else : Return "PerCon000"	'<nessuno>
								End Select
							Case &HFF : Return "PerApp255"	'Bandiera rossa
							Case Else : Return "PerApp000"	'<nessuno>
						End Select

					Case Else
						Select Case Applicabile
							Case &H1	'Applicabile
								Select Case Conforme
									Case &H1 : Return "Con001"		'V
									Case &HFF : Return "Con255"	'X
									Case Else : Return "Con000"	'<nessuno>
								End Select
							Case &HFF : Return "App255"	'Bandiera rossa
							Case Else : Return "App000"	'<nessuno>
						End Select
				End Select
			End Get
		End Property

		''' <summary>
		''' For example, Tipo "SC1" gives "docFTVRScheda.SC1", and an empty Tipo gives
		''' "docFTVRScheda.".
		''' </summary>
		Public Overrides ReadOnly Property GroupName As String
			Get
				Return String.Format("docFTVRScheda.{0}", Tipo)
			End Get
		End Property

		''' <summary>
		''' SC2 and SC1 get their own model-sheet labels. Other SC types get the generic model
		''' label, and for those ApplicabileDS is always empty, so the parenthesis holds nothing.
		''' Non-SC types show the upper-cased Tipo and the GUID instead.
		''' </summary>
		Protected Function proGetText() As String
			Dim sRes As String = String.Empty
			If Tipo = "SC2" Then
				'.. Pericolo
				sRes = Framework.App.BaseApp.GetStringFormat("Modello di scheda pericolo ({0})", Me.ApplicabileDS.ToLowerInvariant)
			ElseIf Tipo = "SC1" Then
				'.. Requisito
				sRes = Framework.App.BaseApp.GetStringFormat("Modello di scheda requisito ({0})", Me.ApplicabileDS.ToLowerInvariant)
			ElseIf Tipo.StartsWith("SC") Then
				'.. Scheda modello
				sRes = Framework.App.BaseApp.GetStringFormat("Modello di scheda ({0})", Me.ApplicabileDS.ToLowerInvariant)
			Else
				'.. Scheda stanza, verifica, etc...
				sRes = Framework.App.BaseApp.GetStringFormat("Scheda {0} ({1})", Me.Tipo.ToUpperInvariant, Me.GUID.ToString)
			End If
			Return sRes
		End Function

		Public Overrides Function Sync(row As DataRow) As Boolean
			' The base sync runs first. Each missing or null column then resets its value to empty
			' or zero, so a re-sync from a narrower row leaves no stale values behind.
			If MyBase.Sync(row) Then
				If row.Table.Columns.Contains("GUID") AndAlso Not row.IsNull("GUID") Then
					Me.GUID = CType(row("GUID"), Guid)
				Else
					Me.GUID = Guid.Empty
				End If
				If row.Table.Columns.Contains("Tipo") AndAlso Not row.IsNull("Tipo") Then
					Me.Tipo = row("Tipo").ToString
				Else
					Me.Tipo = String.Empty
				End If
				If row.Table.Columns.Contains("Applicabile") AndAlso Not row.IsNull("Applicabile") Then
					Me.Applicabile = CType(row("Applicabile"), Byte)
				Else
					Me.Applicabile = 0
				End If
				If row.Table.Columns.Contains("Conforme") AndAlso Not row.IsNull("Conforme") Then
					Me.Conforme = CType(row("Conforme"), Byte)
				Else
					Me.Conforme = 0
				End If
				' Text is computed last because proGetText reads Tipo, Applicabile and GUID.
				Me.Text = proGetText()
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Sync(ByVal rdr As DbDataReader) As Boolean
			If MyBase.Sync(rdr) Then
				' Unlike the row path, this path checks no column names, so the reader has to
				' expose all four columns.
				Me.GUID = CType(Framework.App.BaseApp.NotNull(rdr("GUID"), Guid.Empty), Guid)
				Me.Tipo = Framework.App.BaseApp.NotNull(rdr("Tipo"), String.Empty).ToString
				Me.Applicabile = CType(Framework.App.BaseApp.NotNull(rdr("Applicabile"), 0), Byte)
				Me.Conforme = CType(Framework.App.BaseApp.NotNull(rdr("Conforme"), 0), Byte)
				Me.Text = proGetText()
				Return True
			End If
			Return False
		End Function

		Public Sub New()
			sTipo = String.Empty
			byApplicabile = 0
			byConforme = 0
			' The fields are set to empty and zero first so that proGetText sees a non-null Tipo.
			' An empty Tipo falls into its final, non-SC branch.
			Me.Text = proGetText()
		End Sub

		Public Sub New(row As DataRow)
			MyBase.New(row)
		End Sub

		Public Sub New(rdr As DbDataReader)
			MyBase.New(rdr)
		End Sub

	End Class

End Namespace
