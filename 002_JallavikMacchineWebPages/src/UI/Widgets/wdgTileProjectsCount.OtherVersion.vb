' Dashboard tile that shows how many projects are in state CRE or INU, counted with a query chosen
' by the current user's role. Query narrows the count to the GUIDs that the user is permitted
' under a role-specific authorization, and proMakeList builds these as a quoted list.
' proExecuteQuery runs whatever Query returns as a scalar against a named connection. It falls
' back to the base result when there is no query or no connection string.
Imports System.Data.Common
Imports System.Text
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Enums
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Macchine.Web.Core.Bootstrap
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Events
Imports Jallavik.Macchine.Web.Core.Bootstrap.Base
Imports Jallavik.Macchine.Web.Pages.Gentelella.Core.Enums

Namespace UI.Widgets


    <NAVPage("/home/dashboard/tiles:wdgTileProjectsCount", "Visualizza il numero di progetti assegnati non ancora terminati")> _
    Public Class wdgTileProjectsCount
        Inherits Gentelella.Base.tagGnDivTopTile

        Public Overloads Overrides ReadOnly Property Query() As String
            Get
                Dim sQuery As String = MyBase.Query


                ' Each restricted role keeps the base query when proMakeList returns Nothing,
                ' which happens when the user has no permitted GUIDs.
                Select Case clUtente.CurrentUser.Ruolo

                    ' Final clients count only projects whose GUIDP_Azienda is in the permitted
                    ' list. For example, GUIDs a and b give IN ('a', 'b').
                    Case enRuoliUtente.CliFinale

                        'Determiniamo le aziende accessibili all'utente
                        Dim tmp = proMakeList(11274)

                        If (tmp IsNot Nothing) Then
                            sQuery = String.Format("SELECT COUNT (Progetto.GUID) FROM Progetto WHERE (Stato = 'CRE' OR Stato = 'INU') AND GUIDP_Azienda IN ({0}) ", tmp.ToString)
                        End If

                    Case enRuoliUtente.Tecnico

                        ' Technicians are filtered on the project's own GUID rather than
                        ' GUIDP_Azienda, using authorization 11174.
                        Dim tmp = proMakeList(11174)

                        If (tmp IsNot Nothing) Then
                            sQuery = String.Format("SELECT COUNT (Progetto.GUID) FROM Progetto WHERE (Stato = 'CRE' OR Stato = 'INU') AND GUID IN ({0}) ", tmp.ToString)
                        End If

                    Case Else
                        ' Any other role counts every project in either state.
                        sQuery = "SELECT COUNT (Progetto.GUID) FROM Progetto WHERE Stato = 'CRE' OR Stato = 'INU' "

                End Select


                Return sQuery

            End Get
        End Property

        Protected Overrides Function proExecuteQuery() As String
            ' The base result is the fallback, returned when the query or the connection string is
            ' empty.
            Dim sRes As String = MyBase.proExecuteQuery

            Dim sQuery As String = Me.Query

            If (Not String.IsNullOrEmpty(sQuery)) Then
                ' The connection is looked up under this widget's own key. The provider factory is
                ' chosen from the configured database type.
                Dim sConnString As String = BaseApp.Current.ConnectionMan.MyConnection("wdgTileProjectsCount.wdg_ValueProvider").ConnectionString

                If Not String.IsNullOrEmpty(sConnString) Then
                    Dim tmpFact As DataToolsFactory = DataToolsFactory.Current(BaseApp.Current.ConnectionMan.DatabaseType)

                    Using conn As DbConnection = tmpFact.Activate(Of DbConnection)(sConnString)
                        conn.Open()

                        Using cmd As DbCommand = tmpFact.Activate(Of DbCommand)(sQuery, conn)
                            ' ExecuteScalar yields the single COUNT value, which is converted to
                            ' text for the tile.
                            sRes = CStr(cmd.ExecuteScalar)

                        End Using

                    End Using

                End If

            End If

            Return sRes

        End Function

        Protected Overridable Function proMakeList(ByVal iAutID As Int32) As StringBuilder
            Dim tmpRes As StringBuilder = Nothing
            ' Returns Nothing when the authorization is missing, is set to Nega, has no GUID
            ' entries, or has no entry equal to Permetti. Otherwise each permitted GUID is quoted
            ' and joined with commas in dictionary order.
            Dim authUtente As clAutorizzazioneUtente = clUtente.CurrentUser.GetAuthorization(iAutID)

            If ((Not authUtente Is Nothing) AndAlso authUtente.Valore <> enValoreAutorizzazione.Nega) Then
                Dim dctAuthUtente = authUtente.GetGUIDDictionary

                If ((Not dctAuthUtente Is Nothing) AndAlso dctAuthUtente.Count > 0) Then

                    For Each gGUID In dctAuthUtente.Keys
                        ' Per-GUID values are compared as integers, so only entries set to
                        ' Permetti are listed.
                        If (CInt(dctAuthUtente.Item(gGUID)) = CInt(enValoreAutorizzazione.Permetti)) Then
                            If (tmpRes Is Nothing) Then
                                tmpRes = New StringBuilder(String.Format("'{0}'", gGUID.ToString))

                            Else
                                tmpRes.AppendFormat(", '{0}'", gGUID.ToString)

                            End If

                        End If

                    Next

                End If


            End If


            Return tmpRes

        End Function

        ''' <summary>
        ''' Initializes a new instance (of type <see cref="wdgTileProjectsCount"/>) that inherits a specific parent tag
        ''' </summary>
        ''' <param name="cParentTagNEW">The <see cref="tagBsDivRow"/> object to inherit from</param>
        Public Sub New(ByRef cParentTagNEW As tagBsDivRow)
            MyClass.New(cParentTagNEW, Nothing)

        End Sub

        ''' <summary>
        ''' Initializes a new instance (of type <see cref="wdgTileProjectsCount"/>) that inherits a specific parent tag
        ''' </summary>
        ''' <param name="cParentTagNEW">The <see cref="tagBsDivRow"/> object to inherit from</param>
        ''' <param name="deleValueProviderNEW">Dynamically defined <see cref="BsTagValueProviderEventHandler(Of String)" /> delegate to ask a instance of this tag to programmatically provide the value to set this object with.</param>
        Public Sub New(ByRef cParentTagNEW As tagBsDivRow, ByVal deleValueProviderNEW As BsTagValueProviderEventHandler(Of String))
            ' The tile starts with value 0 and a book icon, with its title and description passed
            ' through BaseApp.GetString.
            MyBase.New(cParentTagNEW, enSymbolsAwesome.fa_book, "0", BaseApp.GetString("Progetti in corso"), BaseApp.GetString("Progetti assegnati da terminare"), deleValueProviderNEW)

        End Sub

    End Class

End Namespace
