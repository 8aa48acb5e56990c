' This dashboard tile shows how many technical documents in state CRE or INU are linked to a
' machine, excluding a fixed list of type codes. Query builds the SQL from the current user's
' role. Utente is limited to projects allowed by authorization 11174, Config_2 is limited to
' companies allowed by authorization 11274, and other roles are unrestricted. proExecuteQuery runs
' that SQL as a scalar on a named connection and returns the count as the tile value. It falls
' back to the base output when there is nothing to run.
Imports System.Data.Common
Imports System.Text
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.Web.Core.Bootstrap.Base
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Events
Imports Jallavik.Macchine.Web.Pages.Gentelella.Base
Imports Jallavik.Macchine.Web.Pages.Gentelella.Core.Enums

Namespace UI.Widgets


<Framework.UI.Navajo.Attributes.NAVPage("/home/dashboard/tiles:wdgTileDocumentsCount", "Visualizza il numero di documenti assegnati non ancora terminati", "it")>
Public Class wdgTileDocumentsCount
    Inherits tagGnDivTopTile

    Public Overrides ReadOnly Property Query As String
        Get
            Dim sQuery = MyBase.Query
            Select Case clUtente.CurrentUser.Ruolo
                Case enRuoliUtente.Utente
                    Dim sList = Me.proMakeList(11174)
                    ' When proMakeList returns Nothing, the base query is kept. Otherwise its text
                    ' fills the IN clause; for example, two allowed keys give IN ('k1', 'k2').
                    If sList IsNot Nothing Then sQuery = String.Format("SELECT COUNT (FascicoloTecnico.GUID) FROM FascicoloTecnico INNER JOIN Macchina ON FascicoloTecnico.GUIDP_Macchina = Macchina.GUID WHERE (FascicoloTecnico.Stato = 'CRE' OR FascicoloTecnico.Stato = 'INU') AND (FascicoloTecnico.Tipo NOT IN ('FT1', 'FT2', 'S10', 'S20', 'S30', 'S40', 'S50', 'S60', 'N01', 'N02', 'SC1', 'SC2', 'USR')) AND (FascicoloTecnico.GUIDP_Macchina IS NOT NULL) AND (Macchina.GUIDP_Progetto IN ({0})) ", sList.ToString)
                Case enRuoliUtente.Config_2
                    Dim sList = Me.proMakeList(11274)
                    ' Here scope keys are matched against the project's company, which needs the
                    ' extra join on Progetto.
                    If sList IsNot Nothing Then sQuery = String.Format("SELECT COUNT (FascicoloTecnico.GUID) FROM FascicoloTecnico INNER JOIN Macchina ON FascicoloTecnico.GUIDP_Macchina = Macchina.GUID INNER JOIN Progetto ON Macchina.GUIDP_Progetto = Progetto.GUID WHERE (FascicoloTecnico.Stato = 'CRE' OR FascicoloTecnico.Stato = 'INU') AND (FascicoloTecnico.Tipo NOT IN ('FT1', 'FT2', 'S10', 'S20', 'S30', 'S40', 'S50', 'S60', 'N01', 'N02', 'SC1', 'SC2', 'USR')) AND (FascicoloTecnico.GUIDP_Macchina IS NOT NULL) AND (Progetto.GUIDP_Azienda IN ({0})) ", sList.ToString)
                Case Else
                    ' All other roles count every matching document, with no project or company
                    ' filter.
                    sQuery = "SELECT COUNT (FascicoloTecnico.GUID) FROM FascicoloTecnico WHERE (Stato = 'CRE' OR Stato = 'INU') AND (Tipo NOT IN ('FT1', 'FT2', 'S10', 'S20', 'S30', 'S40', 'S50', 'S60', 'N01', 'N02', 'SC1', 'SC2', 'USR')) AND (GUIDP_Macchina IS NOT NULL) "
                    Return sQuery
            End Select
            Return sQuery
        End Get
    End Property

    Protected Overrides Function proExecuteQuery() As String
        Dim sOutput = MyBase.proExecuteQuery()

        Dim s = Me.Query
        If Not String.IsNullOrEmpty(s) Then
            ' The connection string is looked up under this tile's own name. An empty value skips
            ' the query.
            Dim sCnString = BaseApp.Current.ConnectionMan.MyConnection("wdgTileDocumentsCount.wdg_ValueProvider").ConnectionString

            If Not String.IsNullOrEmpty(sCnString) Then
                Dim cFactoy = DataToolsFactory.Current(BaseApp.Current.ConnectionMan.DatabaseType)
                Using cConn = cFactoy.Activate(Of DbConnection)(sCnString)
                    cConn.Open()
                    Using cCmd = cFactoy.Activate(Of DbCommand)(s, cConn)
                        ' The scalar COUNT result is converted to String with CType and returned
                        ' directly as the tile value.
                        Return CType(cCmd.ExecuteScalar, String)
                    End Using
                End Using
            End If
        End If

        ' The base output is reached only when the query or the connection string is empty.
        Return sOutput
    End Function

    ''' <summary>
    ''' Builds a quoted, comma-separated list of scope keys whose value is LetturaScrittura. For example,
    ''' two such keys give "'k1', 'k2'". Returns Nothing when the authorization is missing or
    ''' Negato, has no scopes, or has no permitted scope.
    ''' </summary>
    Protected Overridable Function proMakeList(ByVal iAutID As Integer) As StringBuilder
        Dim sb As StringBuilder = Nothing
        Dim cAut = clUtente.CurrentUser.GetAuthorization(iAutID)
        ' An authorization whose value is Nega yields Nothing, so the caller keeps its base query.
        If cAut IsNot Nothing AndAlso cAut.Valore <> enValoreAutorizzazione.Nega Then
            Dim cScopes = cAut.GetGUIDDictionary
            If cScopes IsNot Nothing AndAlso cScopes.Count > 0 Then
                For Each itm In cScopes
                    If itm.Value = enValoreAutorizzazione.Consenti Then
                        ' The first allowed key starts the builder without a leading comma. While
                        ' no key is allowed, sb stays Nothing.
                        If sb Is Nothing Then
                            sb = New StringBuilder(String.Format("'{0}'", itm.Key.ToString))
                        Else
                            sb.AppendFormat(", '{0}'", itm.Key.ToString)
                        End If
                    End If
                Next
            End If
        End If

        Return sb
    End Function

    Public Sub New(ByRef cParentTagNEW As tagBsDivRow)
        ' Both shorter constructors chain to the full one, passing Nothing for the value provider
        ' and the URL.
        MyClass.New(cParentTagNEW, Nothing, Nothing)
    End Sub

    Public Sub New(ByRef cParentTagNEW As tagBsDivRow, ByVal deleValueProviderNEW As BsTagValueProviderEventHandler(Of String))
        MyClass.New(cParentTagNEW, deleValueProviderNEW, Nothing)
    End Sub


    Public Sub New(ByRef cParentTagNEW As tagBsDivRow, ByVal deleValueProviderNEW As BsTagValueProviderEventHandler(Of String), uURLNEW As Uri)
        ' The tile starts with the value "0" and uses the copy icon, with localized title and
        ' subtitle strings.
        MyBase.New(cParentTagNEW, enSymbolsAwesome.fa_copy, "0", BaseApp.GetString("Documenti in corso"), BaseApp.GetString("Documenti assegnati da terminare"), deleValueProviderNEW, uURLNEW)
    End Sub
End Class
End Namespace
