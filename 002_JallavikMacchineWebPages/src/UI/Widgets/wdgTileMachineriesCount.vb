' Counts the Macchina rows whose Stato is 'CRE' or 'INU' and shows the number in a dashboard top
' tile. The Query property picks the SQL by the current user's role. Config_2 and Progettista
' users are limited to an IN list of GUIDs that proMakeList builds from one of their
' authorizations, and every other role gets an unfiltered count. proExecuteQuery reads Query once,
' runs it as a scalar on the connection registered under
' "wdgTileMachineriesCount.wdg_ValueProvider" and returns the count as text. The constructors
' chain down to one that fixes the tile's icon, its initial "0" text and its localized captions.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Macchine.Web.Core.Bootstrap.Base
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Events
Imports Jallavik.Macchine.Web.Pages.Gentelella.Base
Imports Jallavik.Macchine.Web.Pages.Gentelella.Core.Enums

Namespace UI.Widgets

    ''' <summary>
    ''' The NAVPage attribute registers the tile under the dashboard tiles path with an Italian
    ''' description.
    ''' </summary>
    <NAVPage("/home/dashboard/tiles:wdgTileMachineriesCount", "Visualizza il numero di macchine assegnate non ancora terminate", "it")>
    Public Class wdgTileMachineriesCount
        Inherits tagGnDivTopTile

        ''' <summary>
        ''' The SQL is rebuilt on every read, and proExecuteQuery reads it on each run, so the
        ''' user's current role and authorizations decide the filter at that moment.
        ''' </summary>
        Public Overrides ReadOnly Property Query As String
            Get
                ' Starts from the base query. A Config_2 or Progettista user for whom proMakeList
                ' returns Nothing keeps this value, so what they see then depends on the base
                ' class.
                Dim strResult As String = MyBase.Query

                Select Case Users.clUtente.CurrentUser.Ruolo

                    Case Users.enRuoliUtente.Config_2

                        ' The GUIDs from authorization 11274 are matched against
                        ' Progetto.GUIDP_Azienda, so each machine is joined to its project through
                        ' GUIDP_Progetto. With two allowed GUIDs the query ends "...
                        ' Progetto.GUIDP_Azienda IN ('g1', 'g2')".
                        Dim strAziende As System.Text.StringBuilder = proMakeList(11274)
                        If strAziende IsNot Nothing Then

                            ' The state test is in parentheses so that the OR stays inside the AND
                            ' with the company filter.
                            strResult = String.Format(
                                "SELECT COUNT (Macchina.GUID) FROM Macchina INNER JOIN Progetto ON Macchina.GUIDP_Progetto = Progetto.GUID WHERE (Macchina.Stato = 'CRE' OR Macchina.Stato = 'INU') AND Progetto.GUIDP_Azienda IN ({0}) ", strAziende.ToString)

                        End If

                    Case Users.enRuoliUtente.Progettista

                        ' For Progettista, the GUIDs from authorization 11174 are compared
                        ' directly with Macchina.GUIDP_Progetto, so no join is needed.
                        Dim strProgetti As System.Text.StringBuilder = proMakeList(11174)
                        If strProgetti IsNot Nothing Then

                            strResult = String.Format(
                                "SELECT COUNT (Macchina.GUID) FROM Macchina WHERE (Stato = 'CRE' OR Stato = 'INU') AND GUIDP_Progetto IN ({0}) ", strProgetti.ToString)

                        End If

                    Case Else

                        ' Any other role counts every machine in state CRE or INU, with no GUID
                        ' filter.
                        strResult = "SELECT COUNT (Macchina.GUID) FROM Macchina WHERE Stato = 'CRE' OR Stato = 'INU' "

                End Select

                Return strResult
            End Get
        End Property

        Protected Overrides Function proExecuteQuery() As String
            ' Seeds the result with the base value, which is returned unchanged when the query or
            ' the connection string is empty.
            Dim strResult As String = MyBase.proExecuteQuery()

            ' Query is read once into a local, so the text that is checked is the same text that
            ' is executed.
            Dim strQuery As String = Me.Query
            If Not String.IsNullOrEmpty(strQuery) Then

                ' The connection is looked up by a key specific to this widget. An empty
                ' connection string skips the database call.
                Dim strConn As String = BaseApp.Current.ConnectionMan.MyConnection("wdgTileMachineriesCount.wdg_ValueProvider").ConnectionString
                If Not String.IsNullOrEmpty(strConn) Then

                    'Effettuiamo la query:

                    Dim cFDT As DataToolsFactory = DataToolsFactory.Current(BaseApp.Current.ConnectionMan.DatabaseType)
                    ' The connection and command objects come from the factory for the configured
                    ' database type. The Using blocks dispose both even if ExecuteScalar throws.
                    Using dbConn As System.Data.Common.DbConnection = cFDT.Activate(Of System.Data.Common.DbConnection)(strConn)

                        ' The connection must be open before the command can run.
                        dbConn.Open()
                        Using dbCmd As System.Data.Common.DbCommand = cFDT.Activate(Of System.Data.Common.DbCommand)(strQuery, dbConn)

                            ' COUNT yields a single number, which CType turns into the tile's
                            ' text; for example, 7 becomes "7".
                            strResult = CType(dbCmd.ExecuteScalar, String)

                        End Using
                    End Using
                End If
            End If

            Return strResult
        End Function

        ''' <summary>
        ''' This builds a list of quoted GUIDs separated by commas, taken only from entries valued
        ''' LetturaScrittura. With two such entries it returns "'guid1', 'guid2'". It returns Nothing
        ''' when the authorization is missing, is Nessuno, has a null or empty dictionary, or has no
        ''' LetturaScrittura entry.
        ''' </summary>
        Protected Overridable Function proMakeList(iAutID As Integer) As System.Text.StringBuilder
            ' Stays Nothing until the first allowed GUID is found, which lets Query tell "no list"
            ' apart from a list.
            Dim strResult As System.Text.StringBuilder = Nothing

            ' Reads authorization iAutID of the current user. A missing authorization, or one
            ' valued NonApplicato, leads straight to returning Nothing.
            Dim oAutor As Users.clAutorizzazioneUtente = Users.clUtente.CurrentUser.GetAuthorization(iAutID)
            If (oAutor IsNot Nothing) AndAlso (oAutor.Valore <> Users.enValoreAutorizzazione.NonApplicato) Then

                ' Keys are GUIDs and values are the user's setting for each one. Only Consenti
                ' entries are added, in the dictionary's enumeration order.
                Dim dctAutores As Dictionary(Of System.Guid, Users.enValoreAutorizzazione) = oAutor.GetGUIDDictionary
                If dctAutores IsNot Nothing Then
                    If dctAutores.Count > 0 Then

                        'Trasformiamo il dictionary in una stringa GUID,GUID,GUID,ecc..

                        For Each kvpAutor As KeyValuePair(Of System.Guid, Users.enValoreAutorizzazione) In dctAutores

                            If kvpAutor.Value = Users.enValoreAutorizzazione.Consenti Then
                                ' The first match creates the builder and later matches append
                                ' with a leading ", ", so the separator only ever falls between
                                ' items.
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

            ' Nothing here makes Query keep its base value.
            Return strResult
        End Function

        ''' <summary>
        ''' This overload passes Nothing for both the value provider and the URL.
        ''' </summary>
        Sub New(ByRef cParentTagNEW As tagBsDivRow)
            Me.New(cParentTagNEW, Nothing, Nothing)
        End Sub

        Sub New(ByRef cParentTagNEW As tagBsDivRow, deleValueProviderNEW As BsTagValueProviderEventHandler(Of String))
            Me.New(cParentTagNEW, deleValueProviderNEW, Nothing)
        End Sub

        ''' <summary>
        ''' Fixes the gears icon, the text "0" and two captions localized through BaseApp.GetString.
        ''' </summary>
        Sub New(ByRef cParentTagNEW As tagBsDivRow, deleValueProviderNEW As BsTagValueProviderEventHandler(Of String), uURLNEW As Uri)
            MyBase.New(
                cParentTagNEW,
                enSymbolsAwesome.fa_gears,
                "0",
                BaseApp.GetString("Macchine in corso"),
                BaseApp.GetString("Macchine assegnate da terminare"),
                deleValueProviderNEW,
                uURLNEW)

        End Sub

    End Class

End Namespace
