' Shows in a top tile how many FascicoloTecnico rows are in state CRE or INU, excluding a fixed
' set of types and rows without a machine, scoped by the current user's role. Query picks the SQL
' and proMakeList turns the user's authorized GUIDs into an IN list. proExecuteQuery runs the SQL
' as a scalar when the base tile's default provider asks for the count.
Imports Jallavik.Framework
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.Web.Core.Bootstrap.Base
Imports Jallavik.Macchine.Web.Pages.Gentelella.Base

Namespace UI.Widgets

	<NAVPageAttribute("/home/dashboard/tiles:wdgTileDocumentsCount", "Visualizza il numero di documenti assegnati non ancora terminati", "it")>
	Public Class wdgTileDocumentsCount
		Inherits tagGnDivTopTile

#Region "Properties"


		''' <summary>
		''' Configuratore is restricted by the machine's project, COMMERCIALE by the project's
		''' company through an extra join, and every other role counts all matching rows. When
		''' proMakeList returns Nothing, the base empty string is kept, so proExecuteQuery skips the
		''' database and the tile shows "0".
		''' </summary>
		Public Overrides ReadOnly Property Query As String
			Get
				Dim sReturn As String = MyBase.Query

				Select Case clUtente.CurrentUser.Ruolo
					Case enRuoliUtente.Configuratore

						' GUIDs from authorization 11174 are matched against
						' Macchina.GUIDP_Progetto.
						Dim sb As System.Text.StringBuilder = proMakeList(11174)
						If sb IsNot Nothing Then
							sReturn = String.Format(
						"SELECT COUNT (FascicoloTecnico.GUID) " +
						"FROM FascicoloTecnico " +
						    "INNER JOIN Macchina ON FascicoloTecnico.GUIDP_Macchina = Macchina.GUID " +
						"WHERE " +
						    "(FascicoloTecnico.Stato = 'CRE' OR FascicoloTecnico.Stato = 'INU') AND " +
						    "(FascicoloTecnico.Tipo NOT IN ('FT1', 'FT2', 'S10', 'S20', 'S30', 'S40', 'S50', 'S60', 'N01', 'N02', 'SC1', 'SC2', 'USR')) AND " +
						    "(FascicoloTecnico.GUIDP_Macchina IS NOT NULL) AND " +
						    "(Macchina.GUIDP_Progetto IN ({0})) ",
						sb.ToString)
						End If

					Case enRuoliUtente.COMMERCIALE

						' GUIDs from authorization 11274 are matched against
						' Progetto.GUIDP_Azienda.
						Dim sb As System.Text.StringBuilder = proMakeList(11274)
						If sb IsNot Nothing Then
							sReturn = String.Format(
						"SELECT COUNT (FascicoloTecnico.GUID) " +
						"FROM FascicoloTecnico " +
						    "INNER JOIN Macchina ON FascicoloTecnico.GUIDP_Macchina = Macchina.GUID " +
							"INNER JOIN Progetto ON Macchina.GUIDP_Progetto = Progetto.GUID " +
						"WHERE " +
						    "(FascicoloTecnico.Stato = 'CRE' OR FascicoloTecnico.Stato = 'INU') AND " +
						    "(FascicoloTecnico.Tipo NOT IN ('FT1', 'FT2', 'S10', 'S20', 'S30', 'S40', 'S50', 'S60', 'N01', 'N02', 'SC1', 'SC2', 'USR')) AND " +
						    "(FascicoloTecnico.GUIDP_Macchina IS NOT NULL) AND " +
						    "(Progetto.GUIDP_Azienda IN ({0})) ",
						sb.ToString)
						End If

					Case Else
						sReturn = "SELECT COUNT (FascicoloTecnico.GUID) " +
						"FROM FascicoloTecnico " +
						"WHERE " +
						    "(Stato = 'CRE' OR Stato = 'INU') AND " +
						    "(Tipo NOT IN ('FT1', 'FT2', 'S10', 'S20', 'S30', 'S40', 'S50', 'S60', 'N01', 'N02', 'SC1', 'SC2', 'USR')) AND " +
						    "(GUIDP_Macchina IS NOT NULL) "
				End Select

				Return sReturn
			End Get
		End Property


#End Region

#Region "Methods"

		Protected Overrides Function proExecuteQuery() As String
			Dim sReturn As String = MyBase.proExecuteQuery()

			Dim sQuery As String = Query
			If Not String.IsNullOrEmpty(sQuery) Then
				' The connection is looked up by type name plus ".wdg_ValueProvider", so each
				' widget class asks for its own key; an empty connection string also leaves "0".
				Dim sConn As String = App.Current.ConnectionMan.MyConnection(Me.GetType.Name & ".wdg_ValueProvider").ConnectionString
				If Not String.IsNullOrEmpty(sConn) Then
					Dim DTF As DataToolsFactory = DataToolsFactory.Current(App.Current.ConnectionMan.DatabaseType)

					' DataToolsFactory creates the provider-specific connection and command for
					' the configured database type. Using disposes both even if ExecuteScalar
					' throws; the exception then reaches wdg_ValueProvider, which logs it and
					' shows "0".
					Using conn As System.Data.Common.DbConnection = DTF.Activate(Of System.Data.Common.DbConnection)(sConn)
						conn.Open()
						Using Cmd As System.Data.Common.DbCommand = DTF.Activate(Of System.Data.Common.DbCommand)(sQuery, conn)
							' The COUNT scalar is converted implicitly to String, so 7 becomes
							' "7".
							sReturn = Cmd.ExecuteScalar
						End Using 'cmd
					End Using 'conn


				End If
			End If

			Return sReturn
		End Function

		''' <summary>
		''' Returns Nothing when the user lacks the authorization, when it is PROIBITO, or when none
		''' of its GUIDs is AUTORIZZATO. Otherwise it returns the quoted GUIDs separated by commas,
		''' in dictionary order. Example: A AUTORIZZATO, B PROIBITO, C AUTORIZZATO gives 'A', 'C'.
		''' </summary>
		Protected Overridable Function proMakeList(iAutID As Integer) As System.Text.StringBuilder
			Dim sbReturn As System.Text.StringBuilder = Nothing

			Dim auth As clAutorizzazioneUtente = clUtente.CurrentUser.GetAuthorization(iAutID)
			If auth IsNot Nothing AndAlso auth.Valore <> enValoreAutorizzazione.PROIBITO Then
				Dim uids As Dictionary(Of System.Guid, enValoreAutorizzazione) = auth.GetGUIDDictionary
				If uids IsNot Nothing AndAlso uids.Count > 0 Then
					For Each uid As System.Guid In uids.Keys
						If uids(uid) = enValoreAutorizzazione.AUTORIZZATO Then
							If sbReturn Is Nothing Then
								sbReturn = New System.Text.StringBuilder(String.Format("'{0}'", uid.ToString))
							Else
								sbReturn.AppendFormat(", '{0}'", uid.ToString)
							End If
						End If
					Next
				End If
			End If

			Return sbReturn
		End Function

#End Region

#Region "Constructors"

		Public Sub New(ByRef cParentTagNEW As tagBsDivRow)

			Me.New(cParentTagNEW, Nothing)

		End Sub
		Public Sub New(ByRef cParentTagNEW As tagBsDivRow, deleValueProviderNEW As Core.Bootstrap.Core.Events.BsTagValueProviderEventHandler(Of String))

			' Fixes the copy icon, a starting count of "0" and localized header and caption;
			' callers choose only the parent and an optional provider.
			MyBase.New(cParentTagNEW, Gentelella.Core.Enums.enSymbolsAwesome.fa_copy, "0", App.GetString("Documenti in corso"), App.GetString("Documenti assegnati da terminare"), deleValueProviderNEW)

		End Sub

#End Region

	End Class

End Namespace
