' Shows in a top tile how many Macchina rows are in state CRE or INU, narrowed by the current
' user's role. Query builds the count SQL, using proMakeList to turn authorized GUIDs into an IN
' list. proExecuteQuery runs it as a scalar whenever the base tile's default provider requests the
' count, and falls back to "0" when there is no query or no connection string.
Imports Jallavik.Framework
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.Web.Core.Bootstrap.Base
Imports Jallavik.Macchine.Web.Pages.Gentelella.Base

Namespace UI.Widgets

    <NAVPageAttribute("/home/dashboard/tiles:wdgTileMachineriesCount", "Visualizza il numero di macchine assegnate non ancora terminate", "it")>
    Public Class wdgTileMachineriesCount
        Inherits tagGnDivTopTile

#Region "Properties"

        ''' <summary>
        ''' Configuratore sees machines of the authorized projects, COMMERCIALE sees machines whose
        ''' project belongs to an authorized company, and other roles see all of them. A Nothing
        ''' list keeps the inherited empty query, which makes the tile show "0" without touching the
        ''' database.
        ''' </summary>
        Public Overrides ReadOnly Property Query As String
            Get
                Dim sReturn As String = MyBase.Query

                Select Case clUtente.CurrentUser.Ruolo
                    Case enRuoliUtente.Configuratore

                        ' Authorization 11174 provides the GUIDs compared with GUIDP_Progetto.
                        Dim sb As System.Text.StringBuilder = proMakeList(11174)
                        If sb IsNot Nothing Then
                            sReturn = String.Format("SELECT COUNT (Macchina.GUID) FROM Macchina WHERE (Stato = 'CRE' OR Stato = 'INU') AND GUIDP_Progetto IN ({0}) ", sb.ToString)
                        End If

                    Case enRuoliUtente.COMMERCIALE

                        ' Authorization 11274 provides the GUIDs compared with
                        ' Progetto.GUIDP_Azienda after joining Progetto.
                        Dim sb As System.Text.StringBuilder = proMakeList(11274)
                        If sb IsNot Nothing Then
                            sReturn = String.Format(
                            "SELECT COUNT (Macchina.GUID) FROM Macchina INNER JOIN Progetto ON Macchina.GUIDP_Progetto = Progetto.GUID " +
                            "WHERE (Macchina.Stato = 'CRE' OR Macchina.Stato = 'INU') AND Progetto.GUIDP_Azienda IN ({0}) ",
                            sb.ToString)
                        End If

                    Case Else
                        sReturn = "SELECT COUNT (Macchina.GUID) FROM Macchina WHERE Stato = 'CRE' OR Stato = 'INU' "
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
                ' The connection key is the type name plus ".wdg_ValueProvider", so this widget
                ' and the documents widget look up different keys.
                Dim sConn As String = App.Current.ConnectionMan.MyConnection(Me.GetType.Name & ".wdg_ValueProvider").ConnectionString
                If Not String.IsNullOrEmpty(sConn) Then
                    Dim DTF As DataToolsFactory = DataToolsFactory.Current(App.Current.ConnectionMan.DatabaseType)

                    ' Connection and command come from DataToolsFactory for the configured
                    ' database type and are disposed by Using; a thrown exception goes up to
                    ' wdg_ValueProvider, which logs it and yields "0".
                    Using conn As System.Data.Common.DbConnection = DTF.Activate(Of System.Data.Common.DbConnection)(sConn)
                        conn.Open()
                        Using Cmd As System.Data.Common.DbCommand = DTF.Activate(Of System.Data.Common.DbCommand)(sQuery, conn)
                            ' The scalar count is implicitly turned into a String, for example 3
                            ' into "3".
                            sReturn = Cmd.ExecuteScalar
                        End Using 'cmd
                    End Using 'conn


                End If
            End If

            Return sReturn
        End Function

        ''' <summary>
        ''' Collects only the GUIDs marked AUTORIZZATO as 'guid' entries joined by ", ". The result
        ''' is Nothing if the authorization is missing, is PROIBITO, has no GUIDs, or has none
        ''' authorized. Example: one authorized GUID X gives 'X'.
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

            ' Passes the gears icon, an initial count of "0" and localized header and caption
            ' texts to the base tile.
            MyBase.New(cParentTagNEW, Gentelella.Core.Enums.enSymbolsAwesome.fa_gears, "0", App.GetString("Macchine in corso"), App.GetString("Macchine assegnate da terminare"), deleValueProviderNEW)

        End Sub

#End Region

    End Class

End Namespace
