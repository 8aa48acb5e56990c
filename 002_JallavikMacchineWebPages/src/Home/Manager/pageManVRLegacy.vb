' Builds a manager page that lists technical-file documents split by a legacy subquery, replacing
' the inherited count and page queries when the current filter is one of two legacy codes.
' QueryCount and QueryItems each build a role-based scope clause, pick a query for the chosen
' filter and insert the shared subquery, and QueryItems also pages rows 21 at a time through the
' base offset mask. ColumnDescription and ColumnStyle give labels and widths for legacy columns
' and fall back to the base for all others. proAddHandlersToEvents picks the content handler for
' the same filter, and the page script's current URL is pointed at the documents page.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.Users
Imports Jallavik.Higgs.Language
Imports System.Text

Namespace Home.Manager

    ''' <summary>
    ''' Pagina dedicata alla gestione dei Documenti Legacy (Pre-Unificazioni Norme)
    ''' </summary>
    <NAVPage("/home/man/vrlegacy.html", "Home | VR Legacy", "it")>
    <NAVPage("/home/man/vrlegacy.html", "Home | RA Legacy", "en")>
    Partial Public Class pageManVRLegacy
        Inherits pageManDocuments

#Region "Costanti"

        ''' <summary>
        ''' Returns the distinct docFTAS GUIDs that have a scheda row whose initial or final risk
        ''' estimate is present and does not contain 'SRv3', or whose document carries the fixed
        ''' norm GUID. GROUP BY removes duplicates, because one document can join to many scheda and
        ''' VR rows. It is inserted as an IN list for the NC filter and as a NOT IN list for the CD
        ''' filter.
        ''' </summary>
        Public Const LEGACY_NC_INNER_SELECT As String = "
                                          SELECT  [dbo].[docFTAS].[GUID]
                                            FROM  [dbo].[docFTASScheda] 
                                                        LEFT OUTER JOIN [dbo].[docFTAS]         ON [dbo].[docFTASScheda].[GUIDP_DOC] = [dbo].[docFTAS].[GUID]
                                                        LEFT OUTER JOIN [dbo].[docFTASSchedaVR] ON [dbo].[docFTASScheda].[GUID]      = [dbo].[docFTASSchedaVR].[GUIDP_SchedaAS]
                                           WHERE 
                                               (       ([StimaRischioIniziale] IS NOT null AND [StimaRischioIniziale] NOT LIKE '%SRv3%') 
                                                    OR (  [StimaRischioFinale] IS NOT null AND   [StimaRischioFinale] NOT LIKE '%SRv3%') 
                                                    OR ([dbo].[docFTAS].[GUID_Norma] = 'D2B152F0-F6E7-44DB-AC36-D1D35EB460CC')
                                               )
                                        GROUP BY  [dbo].[docFTAS].[GUID] "

        ''' <summary>
        ''' Filter code for documents inside the legacy subquery set. Both properties and
        ''' proAddHandlersToEvents compare CurrentFilter against it.
        ''' </summary>
        Public Const LGC_AS_NC As String = "LGC.AS.NC"
        ''' <summary>
        ''' Filter code for documents outside the legacy subquery set. Any value other than these
        ''' two codes leaves every override on the base behaviour.
        ''' </summary>
        Public Const LGC_AS_CD As String = "LGC.AS.CD"

#End Region

#Region "Proprieta"

        ''' <summary>
        ''' Builds the row-count query for the two legacy filters. It reuses the same scope rules as
        ''' QueryItems, so the count matches the number of rows that the pages can show.
        ''' </summary>
        Public Overrides ReadOnly Property QueryCount As String
            Get
                '***
                Dim sSQL As String = String.Empty
                '***
                If CurrentFilter <> LGC_AS_CD AndAlso CurrentFilter <> LGC_AS_NC Then
                    ' For any other filter, the inherited count query is used unchanged.
                    sSQL = MyBase.QueryCount
                    '***
                Else
                    ' Holds a count template with two slots: {0} takes the legacy subquery and {1}
                    ' takes the scope clause.
                    Dim sSELECT As String = String.Empty
                    Dim sWHERE As String = String.Empty
                    '***
                    Select Case clUtente.CurrentUser.Ruolo
                        ' Config_1 users are limited to machines whose project is in the list
                        ' returned for code 11174. Only CRE or INU files that are linked to a
                        ' machine are counted.
                        Case enRuoliUtente.Config_1
                            Dim builder As StringBuilder = MyBase.proMakeList(11174)

                            ' If proMakeList returns Nothing, sWHERE stays empty and no scope
                            ' clause is appended. Roles other than the two handled here also get
                            ' no clause.
                            If (builder IsNot Nothing) Then
                                sWHERE = String.Format(" AND ( " &
                                                        "([dbo].[FascicoloTecnico].[Stato] = 'CRE' OR [dbo].[FascicoloTecnico].[Stato] = 'INU') AND " &
                                                        "([dbo].[FascicoloTecnico].[GUIDP_Macchina] IS NOT NULL) AND " &
                                                        "([Macchina].[GUIDP_Progetto] IN ({0})) )",
                                                       builder.ToString)
                            End If
                            '***
                        Case enRuoliUtente.Utente
                            ' Utente users are scoped by the company of the project, using the
                            ' list for code 11274, instead of by the project itself.
                            Dim builder As StringBuilder = MyBase.proMakeList(11274)

                            If (builder IsNot Nothing) Then
                                sWHERE = String.Format(" AND ( " &
                                                        "([dbo].[FascicoloTecnico].[Stato] = 'CRE' OR [dbo].[FascicoloTecnico].[Stato] = 'INU') AND " &
                                                        "([dbo].[FascicoloTecnico].[GUIDP_Macchina] IS NOT NULL) AND " &
                                                        "([dbo].[Progetto].[GUIDP_Azienda] IN ({0})) )",
                                                       builder.ToString)
                            End If

                    End Select
                    '***
                    Select Case CurrentFilter
                        ' NC counts technical files whose docFTAS GUID is in the legacy set. Inner
                        ' joins drop files that have no machine or project.
                        Case LGC_AS_NC
                            '***
                            sSELECT = "
SELECT  COUNT ([dbo].[FascicoloTecnico].[GUID]) 
  FROM  [dbo].[docFTAS] 
              INNER JOIN [dbo].[FascicoloTecnico] ON [dbo].[docFTAS].[GUID]                    = [dbo].[FascicoloTecnico].[GUID] 
              INNER JOIN [dbo].[Macchina]         ON [dbo].[FascicoloTecnico].[GUIDP_Macchina] = [dbo].[Macchina].[GUID]
              INNER JOIN [dbo].[Progetto]         ON [dbo].[Macchina].[GUIDP_Progetto]         = [dbo].[Progetto].[GUID]
 WHERE  [dbo].[docFTAS].[GUID] IN ({0}) {1} "

                            '***
                        Case LGC_AS_CD
                            '***
                            sSELECT = "
SELECT  COUNT ([dbo].[FascicoloTecnico].[GUID]) 
  FROM  [dbo].[docFTAS] 
              INNER JOIN [dbo].[docFTVR]          ON [dbo].[docFTAS].[GUID]                    = [dbo].[docFTVR].[GUID] 
              INNER JOIN [dbo].[FascicoloTecnico] ON [dbo].[docFTVR].[GUID]                    = [dbo].[FascicoloTecnico].[GUID]
              INNER JOIN [dbo].[Macchina]         ON [dbo].[FascicoloTecnico].[GUIDP_Macchina] = [dbo].[Macchina].[GUID]
              INNER JOIN [dbo].[Progetto]         ON [dbo].[Macchina].[GUIDP_Progetto]         = [dbo].[Progetto].[GUID]
 WHERE  [dbo].[docFTAS].[GUID] NOT IN ({0}) AND ( [dbo].[docFTAS].[GUID_Norma] <> 'D2B152F0-F6E7-44DB-AC36-D1D35EB460CC' ) {1} "
                            '***
                    End Select
                    '***
                    sSQL = String.Format(sSELECT,
                                         LEGACY_NC_INNER_SELECT,
                                         sWHERE)
                    '***
                End If
                '***
                Return (sSQL)
                '***
            End Get
        End Property

        ''' <summary>
        ''' Builds the paged listing query for the two legacy filters. Its joins and scope clause
        ''' are the same as those in QueryCount, with Azienda added for the company name and the
        ''' sort order.
        ''' </summary>
        Public Overrides ReadOnly Property QueryItems As String
            Get
                '***
                Dim sSQL As String = String.Empty
                '***
                If CurrentFilter <> LGC_AS_CD AndAlso CurrentFilter <> LGC_AS_NC Then
                    ' Other filters defer to the base listing query.
                    sSQL = MyBase.QueryItems
                    '***
                Else
                    ' Formats the offset mask twice. In this first pass, slots 0 to 2 are refilled
                    ' with the literal text {0}, {1} and {2}, and slots 3 and 4 receive the row
                    ' bounds. For example, CurrentPage 3 gives (3-1)*21=42 and 3*21=63. The second
                    ' String.Format at the end then fills the order, columns and filter.
                    Dim sMASK_ALL As String = String.Format(OFFSET_MASK_SQLSERVER, New Object() {"{0}", "{1}", "{2}", ((CurrentPage - 1) * 21), (CurrentPage * 21)})
                    ' Sorts by company, project, machine, tree node and file code, so page
                    ' boundaries stay stable between requests.
                    Dim sORDER_BY As String = " ORDER BY [dbo].[Azienda].[RagioneSociale] ASC, [dbo].[Progetto].[CI] ASC, [dbo].[Macchina].[CI] ASC, [dbo].[FascicoloTecnico].[NodoSX] ASC, [dbo].[FascicoloTecnico].[CI] "
                    Dim sSELECT As String = String.Empty
                    ' Template slots: {0} is blank or NOT, {1} is the legacy subquery, {2} is an
                    ' extra condition and {3} is the role scope clause.
                    Dim sFROM_WHERE As String = "[dbo].[docFTAS].[GUID] {0} IN ({1}) {2} {3} "
                    Dim sWHERE As String = String.Empty
                    '***
                    Select Case clUtente.CurrentUser.Ruolo
                        ' The scope rules here must stay in step with QueryCount, or the page
                        ' count and the listed rows will disagree.
                        Case enRuoliUtente.Config_1
                            Dim builder As StringBuilder = MyBase.proMakeList(11174)

                            If (builder IsNot Nothing) Then
                                sWHERE = String.Format(" AND ( " &
                                                        "([dbo].[FascicoloTecnico].[Stato] = 'CRE' OR [dbo].[FascicoloTecnico].[Stato] = 'INU') AND " &
                                                        "([dbo].[FascicoloTecnico].[GUIDP_Macchina] IS NOT NULL) AND " &
                                                        "([Macchina].[GUIDP_Progetto] IN ({0})) )",
                                                       builder.ToString)
                            End If
                            '***
                        Case enRuoliUtente.Utente
                            Dim builder As StringBuilder = MyBase.proMakeList(11274)

                            If (builder IsNot Nothing) Then
                                sWHERE = String.Format(" AND ( " &
                                                        "([dbo].[FascicoloTecnico].[Stato] = 'CRE' OR [dbo].[FascicoloTecnico].[Stato] = 'INU') AND " &
                                                        "([dbo].[FascicoloTecnico].[GUIDP_Macchina] IS NOT NULL) AND " &
                                                        "([dbo].[Progetto].[GUIDP_Azienda] IN ({0})) )",
                                                       builder.ToString)
                            End If

                    End Select
                    '***
                    Select Case CurrentFilter
                        ' NC column list without docFTVR, because this query does not join that
                        ' table. The CD list adds GUID_SchemaVR.
                        Case LGC_AS_NC
                            '***
                            sSELECT = "
          [dbo].[FascicoloTecnico].[GUID]
         ,[dbo].[FascicoloTecnico].[Tipo]
         ,[dbo].[FascicoloTecnico].[CI]
         ,[dbo].[FascicoloTecnico].[Titolo]
         ,[dbo].[FascicoloTecnico].[Stato]
         ,[dbo].[FascicoloTecnico].[Revisione]
         ,[dbo].[FascicoloTecnico].[NodoSX]
         ,[dbo].[Azienda].[RagioneSociale] AS [RagioneSociale]
         ,[dbo].[Progetto].[CI]            AS [ProgettoCI]
         ,[dbo].[Macchina].[CI]            AS [MacchinaCI]
         ,[dbo].[Macchina].[Tipo]          AS [MacchinaTipo]
         ,[dbo].[Macchina].[Matricola]     AS [MacchinaMatricola]
         ,[dbo].[Macchina].[Revisione]     AS [MacchinaRevisione]
         ,[dbo].[docFTAS].[dtDoc]
         ,[dbo].[docFTAS].[dtFine]
         ,[dbo].[docFTAS].[Firma]
         ,[dbo].[docFTAS].[Mansione]
         ,[dbo].[docFTAS].[GUID_Norma]
         ,[dbo].[FascicoloTecnico].[DS]
         ,[dbo].[FascicoloTecnico].[Localizzazione]
         ,[dbo].[Azienda].[GUID]           AS [AziendaGUID]
         ,[dbo].[Progetto].[GUID]          AS [ProgettoGUID]
         ,[dbo].[Macchina].[GUID]          AS [MacchinaGUID]
    FROM  [dbo].[docFTAS] 
                INNER JOIN [dbo].[FascicoloTecnico] ON [dbo].[docFTAS].[GUID]                    = [dbo].[FascicoloTecnico].[GUID]
                INNER JOIN [dbo].[Macchina]         ON [dbo].[FascicoloTecnico].[GUIDP_Macchina] = [dbo].[Macchina].[GUID]
                INNER JOIN [dbo].[Progetto]         ON [dbo].[Macchina].[GUIDP_Progetto]         = [dbo].[Progetto].[GUID]
                INNER JOIN [dbo].[Azienda]          ON [dbo].[Progetto].[GUIDP_Azienda]          = [dbo].[Azienda].[GUID]"

                            ' For NC, slots 0 and 2 are empty, which gives "GUID IN (subquery)
                            ' scope".
                            sFROM_WHERE = String.Format(sFROM_WHERE,
                                                        String.Empty,
                                                        LEGACY_NC_INNER_SELECT,
                                                        String.Empty,
                                                        sWHERE)
                            '***
                        Case LGC_AS_CD
                            '***
                            sSELECT = "
          [dbo].[FascicoloTecnico].[GUID]
         ,[dbo].[FascicoloTecnico].[Tipo]
         ,[dbo].[FascicoloTecnico].[CI]
         ,[dbo].[FascicoloTecnico].[Titolo]
         ,[dbo].[FascicoloTecnico].[Stato]
         ,[dbo].[FascicoloTecnico].[Revisione]
         ,[dbo].[FascicoloTecnico].[NodoSX]
         ,[dbo].[Azienda].[RagioneSociale] AS [RagioneSociale]
         ,[dbo].[Progetto].[CI]            AS [ProgettoCI]
         ,[dbo].[Macchina].[CI]            AS [MacchinaCI]
         ,[dbo].[Macchina].[Tipo]          AS [MacchinaTipo]
         ,[dbo].[Macchina].[Matricola]     AS [MacchinaMatricola]
         ,[dbo].[Macchina].[Revisione]     AS [MacchinaRevisione]
         ,[dbo].[docFTAS].[dtDoc]
         ,[dbo].[docFTAS].[dtFine]
         ,[dbo].[docFTAS].[Firma]
         ,[dbo].[docFTAS].[Mansione]
         ,[dbo].[docFTAS].[GUID_Norma]
         ,[dbo].[docFTVR].[GUID_SchemaVR]
         ,[dbo].[FascicoloTecnico].[DS]
         ,[dbo].[FascicoloTecnico].[Localizzazione]
         ,[dbo].[Azienda].[GUID]           AS [AziendaGUID]
         ,[dbo].[Progetto].[GUID]          AS [ProgettoGUID]
         ,[dbo].[Macchina].[GUID]          AS [MacchinaGUID]
    FROM  [dbo].[docFTAS] 
                INNER JOIN [dbo].[docFTVR]          ON [dbo].[docFTAS].[GUID]                    = [dbo].[docFTVR].[GUID]
                INNER JOIN [dbo].[FascicoloTecnico] ON [dbo].[docFTVR].[GUID]                    = [dbo].[FascicoloTecnico].[GUID]
                INNER JOIN [dbo].[Macchina]         ON [dbo].[FascicoloTecnico].[GUIDP_Macchina] = [dbo].[Macchina].[GUID]
                INNER JOIN [dbo].[Progetto]         ON [dbo].[Macchina].[GUIDP_Progetto]         = [dbo].[Progetto].[GUID]
                INNER JOIN [dbo].[Azienda]          ON [dbo].[Progetto].[GUIDP_Azienda]          = [dbo].[Azienda].[GUID]"

                            ' For CD, documents with the fixed norm GUID are excluded explicitly.
                            ' Without this, such a document with no scheda rows would never appear
                            ' in the subquery and would wrongly pass NOT IN. The inner join on
                            ' docFTVR also keeps only documents that have a VR row.
                            sFROM_WHERE = String.Format(sFROM_WHERE,
                                                        " NOT ",
                                                        LEGACY_NC_INNER_SELECT,
                                                        " AND ( [dbo].[docFTAS].[GUID_Norma] <> 'D2B152F0-F6E7-44DB-AC36-D1D35EB460CC' ) ",
                                                        sWHERE)
                            '***
                    End Select
                    '***
                    sSQL = String.Format(sMASK_ALL,
                                         sORDER_BY,
                                         sSELECT,
                                         sFROM_WHERE)
                    '***
                End If

                '***
                Return (sSQL)
                '***
            End Get
        End Property

#End Region 'Proprieta

#Region "Overrides"

        ''' <summary>
        ''' Built lazily on the first lookup and then reused for the life of the page instance.
        ''' </summary>
        Private dicColumnDescription As Dictionary(Of String, String) = Nothing
        ''' <summary>
        ''' Gives localized headers for four result columns. For example, "dtDoc" maps to
        ''' BaseApp.GetString("Inizio"), while "MacchinaCI" is not in the map and falls through to
        ''' the base header.
        ''' </summary>
        Protected Default Overrides ReadOnly Property ColumnDescription(sColumnName As String) As String
            Get
                ' TryGetValue sets this to Nothing on a miss, so it is reset to empty and then
                ' checked with IsNullOrEmpty. A localized string that comes back empty also falls
                ' back to the base.
                Dim sRet As String = String.Empty
                '***
                If (dicColumnDescription Is Nothing) Then
                    dicColumnDescription = New Dictionary(Of String, String)() From {
                        {"RagioneSociale", BaseApp.GetString("Azienda")},
                        {"ProgettoCI", BaseApp.GetString("Progetto")},
                        {"dtDoc", BaseApp.GetString("Inizio")},
                        {"dtFine", BaseApp.GetString("Fine")}
                    }
                End If
                '***
                If (Not dicColumnDescription.TryGetValue(sColumnName, sRet)) Then sRet = String.Empty
                '***
                If (String.IsNullOrEmpty(sRet)) Then
                    '***
                    Return MyBase.ColumnDescription(sColumnName)
                    '***
                Else
                    '***
                    Return (sRet)
                    '***
                End If
                '***
            End Get
        End Property

        ''' <summary>
        ''' Lazily filled cache of CSS width rules for the legacy columns.
        ''' </summary>
        Private dicColumnStyle As Dictionary(Of String, String) = Nothing
        ''' <summary>
        ''' Returns the inline style for a column. The six mapped columns add up to 85% of the
        ''' width, and every other column uses the base style. For example, "DS" gives "width: 20%".
        ''' </summary>
        Protected Overrides ReadOnly Property ColumnStyle(sColumnName As String) As String
            Get
                ' An empty result after lookup sends the call to MyBase.ColumnStyle, as in
                ' ColumnDescription.
                Dim sRet As String = String.Empty
                '***
                If (dicColumnStyle Is Nothing) Then
                    dicColumnStyle = New Dictionary(Of String, String)() From {
                        {"RagioneSociale", "width: 15%"},
                        {"ProgettoCI", "width: 15%"},
                        {"MacchinaCI", "width: 15%"},
                        {"dtDoc", "width: 10%"},
                        {"dtFine", "width: 10%"},
                        {"DS", "width: 20%"}
                    }
                End If
                '***
                If (Not dicColumnStyle.TryGetValue(sColumnName, sRet)) Then sRet = String.Empty
                '***
                If (String.IsNullOrEmpty(sRet)) Then
                    '***
                    Return MyBase.ColumnStyle(sColumnName)
                    '***
                Else
                    '***
                    Return (sRet)
                    '***
                End If
                '***
            End Get
        End Property

        ''' <summary>
        ''' Inizializzazione della pagina
        ''' </summary>
        Public Overrides Function Init() As Boolean
            ' Passes the base initialization result straight through, with no page-specific setup.
            If (MyBase.Init()) Then
                '***
                Return True
                '***
            Else
                '***
                Return False
                '***
            End If
        End Function

        ''' <summary>
        ''' Attaches exactly one GeneratingContent handler, chosen by the filter, so legacy listings
        ''' are rendered by the NC or CD handler instead of the base one.
        ''' </summary>
        Protected Overrides Function proAddHandlersToEvents() As Boolean
            ' Stays True for the two legacy filters, because attaching a handler cannot report
            ' failure. Other filters return whatever the base registration returns.
            Dim bRet As Boolean = True
            '***
            If (CurrentFilter = LGC_AS_NC) Then
                '***
                AddHandler GeneratingContent, AddressOf pageManVRLegacyNC_GeneratingContent
                '***
            ElseIf (CurrentFilter = LGC_AS_CD) Then
                '***
                AddHandler GeneratingContent, AddressOf pageManVRLegacyCD_GeneratingContent
                '***
            Else
                '***
                bRet = MyBase.proAddHandlersToEvents()
                '***
            End If
            '***
            Return (bRet)
            '***
        End Function

        ''' <summary>
        ''' Writes the page's CURRENT_URL script variable, but with vrlegacy.html replaced by
        ''' documents.html, so client code builds links against the documents page. Returns False
        ''' and writes no script when the body or the URL is Nothing.
        ''' </summary>
        Protected Overrides Function proAppendBodyScriptCurrentURL(ByRef body As tagBody) As Boolean
            Dim bRet As Boolean = False
            '***
            If (Not body Is Nothing AndAlso Not CurrentURL Is Nothing) Then
                '***
                Dim _CurrentURL As String = CurrentURL.ToString.Replace("/vrlegacy.html", "/documents.html")
                '***
                Using _script As New tagScript(body)
                    ' JavaScriptStringEncode escapes quotes and backslashes so the URL is safe
                    ' inside the single-quoted literal. The client-side splits then drop the
                    ' fragment and the query string. For example, ".../man/vrlegacy.html?f=1#top"
                    ' becomes ".../man/documents.html".
                    _script.Tags.Append(String.Format("var CURRENT_URL = '{0}'.split('#')[0].split('?')[0];", System.Web.HttpUtility.JavaScriptStringEncode(_CurrentURL)))
                End Using
                '***
                bRet = True
                '***
            End If
            '***
            Return (bRet)
            '***
        End Function

#End Region

    End Class

End Namespace
