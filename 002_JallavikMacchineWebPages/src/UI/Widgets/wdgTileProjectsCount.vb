' Counts the Progetto rows whose Stato is 'CRE' or 'INU' for a dashboard top tile. Query chooses
' the SQL by role: Config_2 users see projects whose GUIDP_Azienda is among the GUIDs of
' authorization 11274, Progettista users see projects whose own GUID is among those of
' authorization 11174, and other roles see every such project. proMakeList turns an authorization
' into the quoted GUID list used by the IN clause. proExecuteQuery runs the chosen query as a
' scalar on the "wdgTileProjectsCount.wdg_ValueProvider" connection and returns the count as text.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Macchine.Web.Core.Bootstrap.Base
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Events
Imports Jallavik.Macchine.Web.Pages.Gentelella.Base
Imports Jallavik.Macchine.Web.Pages.Gentelella.Core.Enums

Namespace UI.Widgets

    <NAVPage("/home/dashboard/tiles:wdgTileProjectsCount", "Visualizza il numero di progetti assegnati non ancora terminati")>
    Public Class wdgTileProjectsCount
        Inherits tagGnDivTopTile

        ''' <summary>
        ''' Rebuilt on each read, so a change in the user's role or authorizations takes effect on
        ''' the next execution.
        ''' </summary>
        Public Overrides ReadOnly Property Query As String
            Get
                ' The base query is the fallback when a filtered role yields no allowed GUID,
                ' because neither branch overwrites it then.
                Dim strResult As String = MyBase.Query

                Select Case Users.clUtente.CurrentUser.Ruolo

                    Case Users.enRuoliUtente.Config_2

                        ' Project rows carry GUIDP_Azienda themselves, so the company filter needs
                        ' no join. With one allowed GUID g, the clause reads "GUIDP_Azienda IN
                        ' ('g')".
                        Dim strAziende As System.Text.StringBuilder = proMakeList(11274)
                        If strAziende IsNot Nothing Then

                            ' The parentheses keep the OR on Stato from bypassing the company
                            ' condition.
                            strResult = String.Format(
                                "SELECT COUNT (Progetto.GUID) FROM Progetto WHERE (Stato = 'CRE' OR Stato = 'INU') AND GUIDP_Azienda IN ({0}) ", strAziende.ToString)

                        End If

                    Case Users.enRuoliUtente.Progettista

                        ' Here the allowed GUIDs are compared with the project key itself,
                        ' Progetto.GUID.
                        Dim strProgetti As System.Text.StringBuilder = proMakeList(11174)
                        If strProgetti IsNot Nothing Then

                            strResult = String.Format(
                                "SELECT COUNT (Progetto.GUID) FROM Progetto WHERE (Stato = 'CRE' OR Stato = 'INU') AND GUID IN ({0}) ", strProgetti.ToString)

                        End If

                    Case Else

                        ' For all other roles, the count has no restriction beyond the two states.
                        strResult = "SELECT COUNT (Progetto.GUID) FROM Progetto WHERE Stato = 'CRE' OR Stato = 'INU' "

                End Select

                Return strResult
            End Get
        End Property

        Protected Overrides Function proExecuteQuery() As String
            ' The base value is returned as is when there is no query or no connection string.
            Dim strResult As String = MyBase.proExecuteQuery()

            Dim strQuery As String = Me.Query
            If Not String.IsNullOrEmpty(strQuery) Then

                ' An empty connection string under this widget's key means no query is run.
                Dim strConn As String = BaseApp.Current.ConnectionMan.MyConnection("wdgTileProjectsCount.wdg_ValueProvider").ConnectionString
                If Not String.IsNullOrEmpty(strConn) Then

                    'Effettuiamo la query:

                    Dim cFDT As DataToolsFactory = DataToolsFactory.Current(BaseApp.Current.ConnectionMan.DatabaseType)
                    ' The connection and command are created through the factory for the
                    ' configured database type, and both are disposed at the end of their Using
                    ' blocks, also on error.
                    Using dbConn As System.Data.Common.DbConnection = cFDT.Activate(Of System.Data.Common.DbConnection)(strConn)

                        ' Opened before the command is created and executed.
                        dbConn.Open()
                        Using dbCmd As System.Data.Common.DbCommand = cFDT.Activate(Of System.Data.Common.DbCommand)(strQuery, dbConn)

                            ' The single COUNT value is converted to the string shown on the tile.
                            strResult = CType(dbCmd.ExecuteScalar, String)

                        End Using
                    End Using
                End If
            End If

            Return strResult
        End Function

        ''' <summary>
        ''' This returns only the entries valued LetturaScrittura, each quoted and separated by ", ". It
        ''' returns Nothing in every case where no GUID qualifies. Guid.ToString gives hex digits
        ''' and hyphens, so the quotes are the only wrapping applied.
        ''' </summary>
        Protected Overridable Function proMakeList(iAutID As Integer) As System.Text.StringBuilder
            ' Remains Nothing unless at least one entry qualifies.
            Dim strResult As System.Text.StringBuilder = Nothing

            Dim oAutor As Users.clAutorizzazioneUtente = Users.clUtente.CurrentUser.GetAuthorization(iAutID)
            ' Both a missing authorization and one valued NonApplicato skip the dictionary
            ' entirely.
            If (oAutor IsNot Nothing) AndAlso (oAutor.Valore <> Users.enValoreAutorizzazione.NonApplicato) Then

                Dim dctAutores As Dictionary(Of System.Guid, Users.enValoreAutorizzazione) = oAutor.GetGUIDDictionary
                If dctAutores IsNot Nothing Then
                    ' An empty dictionary skips the loop and returns Nothing, just as a missing
                    ' one does.
                    If dctAutores.Count > 0 Then

                        'Trasformiamo il dictionary in una stringa GUID,GUID,GUID,ecc..

                        For Each kvpAutor As KeyValuePair(Of System.Guid, Users.enValoreAutorizzazione) In dctAutores

                            ' Entries with any other value are ignored, so a dictionary holding
                            ' only such entries also gives Nothing.
                            If kvpAutor.Value = Users.enValoreAutorizzazione.Consenti Then
                                ' The first GUID starts the builder without a separator, and each
                                ' later one is appended after ", ".
                                If strResult Is Nothing Then
                                    strResult = New System.Text.StringBuilder(String.Format("'{0}'", kvpAutor.Key.ToString))
                                Else
                                    strResult.AppendFormat(", '{0}'", kvpAutor.Key.ToString)
                                End If
                            End If

                        Next

                    End If
                End If

            End If

            ' A Nothing result leaves Query on its base value.
            Return strResult
        End Function

        ''' <summary>
        ''' Both shorter overloads forward Nothing for the arguments they omit.
        ''' </summary>
        Sub New(ByRef cParentTagNEW As tagBsDivRow)
            Me.New(cParentTagNEW, Nothing, Nothing)
        End Sub

        Sub New(ByRef cParentTagNEW As tagBsDivRow, deleValueProviderNEW As BsTagValueProviderEventHandler(Of String))
            Me.New(cParentTagNEW, deleValueProviderNEW, Nothing)
        End Sub

        ''' <summary>
        ''' Sets the book icon, the initial text "0" and the localized title and subtitle.
        ''' </summary>
        Sub New(ByRef cParentTagNEW As tagBsDivRow, deleValueProviderNEW As BsTagValueProviderEventHandler(Of String), uURLNEW As Uri)
            MyBase.New(
                cParentTagNEW,
                enSymbolsAwesome.fa_book,
                "0",
                BaseApp.GetString("Progetti in corso"),
                BaseApp.GetString("Progetti assegnati da terminare"),
                deleValueProviderNEW,
                uURLNEW)

        End Sub

    End Class

End Namespace
