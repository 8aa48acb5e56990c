' Lists the current user's open technical-file documents (rows of FascicoloTecnico in state CRE or
' INU that are linked to a machine) as an HTML table with an icon, the described columns and an
' open button per row. QueryCount and QueryItems build matching count and page SQL from the same
' pieces: a document-type clause, which is a fixed list of types or the single type in
' CurrentFilter, and a scope clause chosen by the user's role. Init builds dicFilterUrls once, and
' the queries and proGenerateDropDownFilter both read it. A filter value only takes effect once
' Init has filled that dictionary and the value is one of its keys; before that the queries fall
' back to the full type list. ColumnDescription and ColumnStyle decide which LoadedItems columns
' appear in GenerateTableList and how wide they are.
Imports System.Text
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.EasyRender
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Base.Tables
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Uri
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.Web.Core.Bootstrap
Imports Jallavik.Macchine.Web.Core.Bootstrap.Base
Imports Jallavik.Macchine.Web.Core.Bootstrap.Components
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums
Imports Jallavik.Macchine.Web.Pages.Gentelella.Core.Enums
Imports Jallavik.Macchine.Web.Pages.Gentelella.Base
Imports Jallavik.Framework.UI.Icons

Namespace Home.Manager

    <NAVPage("/home/man/documents.html", "Home | Documenti", "it", "navajo.fws", True)>
    <NAVPage("/home/man/documents.html", "Home | Documents", "en", "navajo.fws", True)>
    Partial Public Class pageManDocuments
        Inherits pageManEmpty

#Region "Public Property QueryCount"
        ''' <summary>
        ''' Returns the SQL that counts the documents the list would show, so paging agrees with
        ''' QueryItems. Both properties apply the same state, type and machine conditions, but this
        ''' one inlines them into a complete statement, while QueryItems passes them as a WHERE
        ''' fragment into the base template.
        ''' </summary>
        Public Overrides ReadOnly Property QueryCount As String
            Get
                ' The base count query is the fallback kept when a Sistema or Utente user gets no
                ' list from proMakeList; only the role branches below replace it.
                Dim sQuery As String = MyBase.QueryCount

                ' ==============================================================================================
                ' Statement per i documenti
                ' ==============================================================================================
                Dim sWhereDocuments As String = "[dbo].[FascicoloTecnico].[Tipo] IN ('AS1', 'AS2', 'AX1', 'AX2', 'VR1', 'VR2', 'VX1', 'VX2', 'CK1', 'DC1', 'DC2', 'DC3', 'DF1', 'DF2', 'DI2', 'MC1', 'MC2', 'CKL', 'CR2')"
                ' The filter replaces the type list only when it is non-empty and is a key of
                ' dicFilterUrls, so any other query-string value leaves the default list in place.
                ' The keys are the empty string, the separator keys, the type codes added in Init
                ' and the two LGC keys.
                If (Not String.IsNullOrEmpty(CurrentFilter) AndAlso (dicFilterUrls IsNot Nothing) AndAlso dicFilterUrls.ContainsKey(CurrentFilter)) Then
                    ' Example: with CurrentFilter "DC1" the clause becomes [Tipo] = 'DC1'. The
                    ' LGC.AS.* keys also pass the key check and would be written here as a type
                    ' value in the same way.
                    sWhereDocuments = String.Format("[dbo].[FascicoloTecnico].[Tipo] = '{0}'", CurrentFilter)
                End If

                ' ==============================================================================================
                ' Completo la query in rapporto al tipo di utente:
                ' ==============================================================================================
                Dim sbCustomersList As StringBuilder = Nothing

                ' The role picks the scope: companies for Sistema, projects for Utente, and no
                ' extra restriction for every other role.
                Select Case clUtente.CurrentUser.Ruolo

                    ' The Sistema scope needs the join through Macchina to Progetto, because the
                    ' allowed GUIDs from authorization 11274 are compared with
                    ' Progetto.GUIDP_Azienda.
                    Case enRuoliUtente.Sistema
                        ' ==============================================================================================
                        ' Sistemista: aggiungo al filtro la lista delle aziende abilitate
                        ' ==============================================================================================
                        sbCustomersList = proMakeList(11274)

                        ' A Nothing result means the authorization yielded no allowed GUID; in
                        ' that case the query stays the base count query.
                        If (sbCustomersList IsNot Nothing) Then

                            ' {0} receives the type clause and {1} the quoted GUID list, e.g.
                            ' 'g1', 'g2', which makes a valid IN (...) body.
                            sQuery =
                                String.Format(
                                    vbCrLf &
                                    "SELECT  COUNT ([dbo].[FascicoloTecnico].[GUID]) " & vbCrLf &
                                    "  FROM  [dbo].[FascicoloTecnico] " & vbCrLf &
                                    "              INNER JOIN [dbo].[Macchina] ON [dbo].[FascicoloTecnico].[GUIDP_Macchina] = [dbo].[Macchina].[GUID] " & vbCrLf &
                                    "              INNER JOIN [dbo].[Progetto] ON [dbo].[Macchina].[GUIDP_Progetto]         = [dbo].[Progetto].[GUID] " & vbCrLf &
                                    " WHERE " & vbCrLf &
                                    "     (     ([dbo].[FascicoloTecnico].[Stato] = 'CRE' OR [dbo].[FascicoloTecnico].[Stato] = 'INU') " & vbCrLf &
                                    "       AND ({0}) " & vbCrLf &
                                    "       AND ([dbo].[FascicoloTecnico].[GUIDP_Macchina] IS NOT null) " & vbCrLf &
                                    "       AND ([dbo].[Progetto].[GUIDP_Azienda] IN ({1})) " & vbCrLf &
                                    "     )",
                                    sWhereDocuments,
                                    sbCustomersList.ToString
                                )
                        End If

                    ' The Utente scope compares Macchina.GUIDP_Progetto with the GUIDs allowed by
                    ' authorization 11174, so only the Macchina join is needed here.
                    Case enRuoliUtente.Utente
                        ' ==============================================================================================
                        ' Utente: aggiungo al filtro la lista dei progetti abilitati
                        ' ==============================================================================================
                        sbCustomersList = proMakeList(11174)

                        ' As for Sistema, no allowed GUID means the base count query is kept
                        ' unchanged.
                        If (sbCustomersList IsNot Nothing) Then

                            sQuery =
                                String.Format(
                                    vbCrLf &
                                    "SELECT  COUNT ([dbo].[FascicoloTecnico].[GUID]) " & vbCrLf &
                                    "  FROM  [dbo].[FascicoloTecnico] " & vbCrLf &
                                    "              INNER JOIN [dbo].[Macchina] ON [dbo].[FascicoloTecnico].[GUIDP_Macchina] = [dbo].[Macchina].[GUID] " & vbCrLf &
                                    " WHERE " & vbCrLf &
                                    "     (     ([dbo].[FascicoloTecnico].[Stato] = 'CRE' OR [dbo].[FascicoloTecnico].[Stato] = 'INU') " & vbCrLf &
                                    "       AND ({0}) " & vbCrLf &
                                    "       AND ([dbo].[FascicoloTecnico].[GUIDP_Macchina] IS NOT null) " & vbCrLf &
                                    "       AND ([dbo].[Macchina].[GUIDP_Progetto] IN ({1})) " & vbCrLf &
                                    "     )",
                                    sWhereDocuments,
                                    sbCustomersList.ToString
                                )
                        End If
                    ' Every role other than Sistema and Utente counts all matching documents with
                    ' no company or project restriction and no join.
                    Case Else
                        ' ==============================================================================================
                        ' Consulente o altro
                        ' ==============================================================================================
                        sQuery =
                            String.Format(
                                vbCrLf &
                                "SELECT  COUNT ([dbo].[FascicoloTecnico].[GUID]) " & vbCrLf &
                                "  FROM  [dbo].[FascicoloTecnico] " & vbCrLf &
                                "WHERE " & vbCrLf &
                                "     (     ([dbo].[FascicoloTecnico].[Stato] = 'CRE' OR [dbo].[FascicoloTecnico].[Stato] = 'INU') " & vbCrLf &
                                "       AND ({0}) " & vbCrLf &
                                "       AND ([dbo].[FascicoloTecnico].[GUIDP_Macchina] IS NOT null) " & vbCrLf &
                                "     )",
                                sWhereDocuments
                            )
                End Select

                ' The returned text is one of four things: the base query, or one of the three
                ' statements built above.
                Return (sQuery)
            End Get
        End Property
#End Region

#Region "Public Property QueryItems"
        ''' <summary>
        ''' Returns the page query by filling the base template with three values: {0} is the ORDER
        ''' BY text, {1} the select list with its joins and {2} the WHERE condition. Documents are
        ''' sorted by last modification and then creation, newest first, and then by machine GUID
        ''' and document code.
        ''' </summary>
        Public Overrides ReadOnly Property QueryItems As String
            Get
                ' The base text acts as a composite format string, so any literal brace in it
                ' would have to be doubled for String.Format at the end to succeed.
                Dim sQuery As String = MyBase.QueryItems

                ' ==============================================================================================
                ' Definisco la stringa di Order By
                ' ==============================================================================================
                Dim sOrderBY As String = " ORDER BY [dbo].[Statistiche].[dtModifica] DESC, [dbo].[Statistiche].[dtCreazione] DESC, [dbo].[FascicoloTecnico].[GUIDP_Macchina] ASC, [dbo].[FascicoloTecnico].[CI] ASC "

                ' ==============================================================================================
                ' Definisco i campi da visualizzare in funzione del ruolo
                ' ==============================================================================================
                Dim sSelectFields As String =
                    "  [dbo].[FascicoloTecnico].GUID
       ,[dbo].[FascicoloTecnico].[GUIDP_Macchina]
       ,[dbo].[FascicoloTecnico].[Tipo]
       ,[dbo].[FascicoloTecnico].[CI]
       ,[dbo].[FascicoloTecnico].[NodoSX]
       ,[dbo].[FascicoloTecnico].[NodoDX]
       ,[dbo].[FascicoloTecnico].[Stato]
       ,[dbo].[FascicoloTecnico].[Revisione]
       ,[dbo].[FascicoloTecnico].[Titolo]
       ,[dbo].[Macchina].[CI]        AS [MacchinaCI]
       ,[dbo].[Macchina].[Tipo]      AS [MacchinaTipo]
       ,[dbo].[Macchina].[Matricola] AS [MacchinaMatricola]
       ,[dbo].[Macchina].[Revisione] AS [MacchinaRevisione]
       ,[dbo].[Progetto].[CI]        AS [ProgettoCI]
       ,[dbo].[Azienda].[RagioneSociale]
       ,[dbo].[Statistiche].[dtModifica]
       ,[dbo].[Statistiche].[dtCreazione]
       ,[dbo].[FascicoloTecnico].[DS]
       ,[dbo].[FascicoloTecnico].[Localizzazione]
  FROM  [dbo].[FascicoloTecnico] " & vbCrLf &
        "              INNER JOIN [dbo].[Statistiche] ON [dbo].[FascicoloTecnico].[GUID]           = [dbo].[Statistiche].[GUID]" & vbCrLf &
        "              INNER JOIN [dbo].[Macchina]    ON [dbo].[FascicoloTecnico].[GUIDP_Macchina] = [dbo].[Macchina].[GUID] " & vbCrLf &
        "              INNER JOIN [dbo].[Progetto]    ON [dbo].[Macchina].[GUIDP_Progetto]         = [dbo].[Progetto].[GUID] " & vbCrLf &
        "              INNER JOIN [dbo].[Azienda]     ON [dbo].[Progetto].[GUIDP_Azienda]          = [dbo].[Azienda].[GUID] "

                ' The default condition matches no row, so a Sistema or Utente user with no
                ' allowed GUIDs sees an empty list rather than every document.
                Dim sWhere As String = " 1 = 0 "

                ' ==============================================================================================
                ' Statement per i documenti
                ' ==============================================================================================
                Dim sWhereDocuments As String = "[dbo].[FascicoloTecnico].[Tipo] IN ('AS1', 'AS2', 'AX1', 'AX2', 'VR1', 'VR2', 'VX1', 'VX2', 'CK1', 'DC1', 'DC2', 'DC3', 'DF1', 'DF2', 'DI2', 'MC1', 'MC2', 'CKL', 'CR2')"

                ' This is the same filter check as in QueryCount, and it must stay identical so
                ' the page and the count describe the same rows.
                If (Not String.IsNullOrEmpty(CurrentFilter) AndAlso (dicFilterUrls IsNot Nothing) AndAlso dicFilterUrls.ContainsKey(CurrentFilter)) Then
                    sWhereDocuments = String.Format("[dbo].[FascicoloTecnico].[Tipo] = '{0}'", CurrentFilter)
                End If

                ' ==============================================================================================
                ' Completo la query in rapporto al tipo di utente:
                ' ==============================================================================================
                Dim sbCustomersList As StringBuilder = Nothing

                ' The role branches mirror QueryCount, but each sets only sWhere, because the
                ' select list already contains every join.
                Select Case clUtente.CurrentUser.Ruolo

                    Case enRuoliUtente.Sistema
                        ' ==============================================================================================
                        ' Sistemista: aggiungo al filtro la lista delle aziende abilitate
                        ' ==============================================================================================
                        sbCustomersList = proMakeList(11274)

                        ' Leaving sWhere at " 1 = 0 " when the list is Nothing is what keeps the
                        ' restricted roles from seeing unscoped data.
                        If (sbCustomersList IsNot Nothing) Then

                            ' The leading space and line break keep the fragment apart from
                            ' whatever text precedes {2} in the base template.
                            sWhere =
                                String.Format(
                                    " " & vbCrLf &
                                    "     (     ([dbo].[FascicoloTecnico].[Stato] = 'CRE' OR [dbo].[FascicoloTecnico].[Stato] = 'INU') " & vbCrLf &
                                    "       AND ({0}) " & vbCrLf &
                                    "       AND ([dbo].[FascicoloTecnico].[GUIDP_Macchina] IS NOT null) " & vbCrLf &
                                    "       AND ([dbo].[Progetto].[GUIDP_Azienda] IN ({1})) " & vbCrLf &
                                    "     )",
                                    sWhereDocuments,
                                    sbCustomersList.ToString
                                )
                        End If

                    ' Utente users are limited by project through Macchina.GUIDP_Progetto, using
                    ' the GUIDs from authorization 11174.
                    Case enRuoliUtente.Utente
                        ' ==============================================================================================
                        ' Utente: aggiungo al filtro la lista dei progetti abilitati
                        ' ==============================================================================================
                        sbCustomersList = proMakeList(11174)

                        ' No allowed project leaves the match-nothing condition in place.
                        If (sbCustomersList IsNot Nothing) Then

                            sWhere =
                                String.Format(
                                    " " & vbCrLf &
                                    "     (     ([dbo].[FascicoloTecnico].[Stato] = 'CRE' OR [dbo].[FascicoloTecnico].[Stato] = 'INU') " & vbCrLf &
                                    "       AND ({0}) " & vbCrLf &
                                    "       AND ([dbo].[FascicoloTecnico].[GUIDP_Macchina] IS NOT null) " & vbCrLf &
                                    "       AND ([dbo].[Macchina].[GUIDP_Progetto] IN ({1})) " & vbCrLf &
                                    "     )",
                                    sWhereDocuments,
                                    sbCustomersList.ToString
                                )
                        End If
                    ' Other roles get the state, type and machine conditions only; the inner joins
                    ' in the select list still drop documents whose machine, project or company
                    ' row is missing.
                    Case Else
                        ' ==============================================================================================
                        ' Consulente o altro
                        ' ==============================================================================================
                        sWhere =
                            String.Format(
                                " " & vbCrLf &
                                "     (     ([dbo].[FascicoloTecnico].[Stato] = 'CRE' OR [dbo].[FascicoloTecnico].[Stato] = 'INU') " & vbCrLf &
                                "       AND ({0}) " & vbCrLf &
                                "       AND ([dbo].[FascicoloTecnico].[GUIDP_Macchina] IS NOT null) " & vbCrLf &
                                "     )",
                                sWhereDocuments
                            )
                End Select

                ' Example: for a template "SELECT {1} WHERE {2} {0}" the result is select list,
                ' joins, condition and then ORDER BY, in that order.
                Return (String.Format(sQuery, sOrderBY, sSelectFields, sWhere))
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Names the table this page lists; the base class is expected to use it wherever a table
        ''' name is needed.
        ''' </summary>
        Public Overrides ReadOnly Property TableName As String
            Get
                Return "FascicoloTecnico"
            End Get
        End Property

        ''' <summary>
        ''' Default property, so Me(name) in GenerateTableList resolves here: it gives the header
        ''' text for a column, and an empty result hides that column both in the header and in every
        ''' row. Local captions win, and any other column falls back to the base class.
        ''' </summary>
        Default Protected Overrides ReadOnly Property [ColumnDescription](sColumnName As String) As String
            Get
                ' It starts empty so a miss in the local dictionary falls through to MyBase below.
                Dim sReturn As String = String.Empty

                ' The dictionary is built lazily on first use and kept for the life of the page
                ' instance, so the translated captions come from whatever language is current at
                ' that first call.
                If (dicColumnDescription Is Nothing) Then
                    ' CI shows as the document, MacchinaCI as the machine and Localizzazione as
                    ' the language; the text comes from BaseApp.GetString.
                    dicColumnDescription =
                        New Dictionary(Of String, String) From {
                            {"CI", BaseApp.GetString("Documento")},
                            {"MacchinaCI", BaseApp.GetString("Macchina")},
                            {"Localizzazione", BaseApp.GetString("Lingua")}
                       }
                End If

                ' TryGetValue leaves sReturn at Nothing on a miss, so it is reset to empty to make
                ' the fallback test below uniform.
                If Not dicColumnDescription.TryGetValue(sColumnName, sReturn) Then sReturn = String.Empty

                ' An empty local caption, whether missing or translated to empty, defers to the
                ' base description for the same column name.
                If String.IsNullOrEmpty(sReturn) Then sReturn = MyBase.ColumnDescription(sColumnName)

                ' Example: "Titolo" has no local entry, so its caption is whatever
                ' MyBase.ColumnDescription("Titolo") gives, and the column is hidden if that is
                ' empty.
                Return (sReturn)
            End Get
        End Property

        ''' <summary>
        ''' Gives the inline CSS for a column's header and body cells, using the same
        ''' local-then-base lookup as ColumnDescription.
        ''' </summary>
        Protected Overrides ReadOnly Property [ColumnStyle](sColumnName As String) As String
            Get
                Dim sReturn As String = String.Empty

                ' The cache is built once per instance, like dicColumnDescription.
                If (dicColumnStyle Is Nothing) Then
                    dicColumnStyle =
                        New Dictionary(Of String, String) From {
                            {"CI", "width: 15%"},
                            {"MacchinaCI", "width: 35%"}
                        }
                End If

                ' A miss yields empty here, which triggers the base lookup on the next line.
                If Not dicColumnStyle.TryGetValue(sColumnName, sReturn) Then sReturn = String.Empty

                ' Columns without a local width, e.g. Localizzazione, take whatever style the base
                ' class defines, which may be empty.
                If String.IsNullOrEmpty(sReturn) Then sReturn = MyBase.ColumnStyle(sColumnName)

                Return (sReturn)
            End Get
        End Property
        ''' <summary>
        ''' Caches the local column widths: CI at 15% and MacchinaCI at 35%.
        ''' </summary>
        Private dicColumnStyle As Dictionary(Of String, String)

        ''' <summary>
        ''' Definisce il dizionario delle URLs associate ai filtri
        ''' </summary>
        Private dicFilterUrls As Dictionary(Of String, Tuple(Of String, Uri))

        ' ===================================================================
        ' Descrizioni delle colonne
        ' ===================================================================
        Private dicColumnDescription As Dictionary(Of String, String)

        ''' <summary>
        ''' Builds the filter menu entries once and then runs the base initialization, returning its
        ''' result. The entries go in this order: the all-documents entry under the empty key, an
        ''' optional separator, one entry per non-legacy document type that has documents, a closing
        ''' separator and the two legacy risk-assessment links.
        ''' </summary>
        Public Overrides Function Init() As Boolean

            ' The guard makes Init idempotent for the filter map: a second call neither rebuilds
            ' it nor adds duplicate keys.
            If (dicFilterUrls Is Nothing) Then
                Dim sDescription As String = BaseApp.GetStringFormat("{0}Tutti i documenti assegnati all'utente non ancora terminati", String.Empty)
                Dim sUri As String = "/home/man/documents.html"
                ' Stats.CI is read as a map from type code to document count; when the global
                ' object is missing the cast yields Nothing and only the fixed entries are added.
                Dim dicFilters As Dictionary(Of String, Integer) = CType(BaseApp.Current.GlobalObject("Stats.CI"), Dictionary(Of String, Integer))
                ' iCount is 0 both for a missing map and for an empty one.
                Dim iCount As Integer = If(dicFilters Is Nothing, 0, dicFilters.Count)

                ' The capacity covers the counted types plus five fixed keys: the empty key, two
                ' separators and two LGC keys. Example: 10 types give 15. With no types only the
                ' empty key and the two LGC keys are added, hence 3.
                dicFilterUrls = New Dictionary(Of String, Tuple(Of String, Uri))(If(iCount = 0, 3, iCount + 5))
                ' The empty key is the unfiltered entry; an empty CurrentFilter falls back to the
                ' full type list in the queries, so this link shows all types.
                dicFilterUrls.Add(String.Empty, New Tuple(Of String, Uri)(sDescription, Me.Parent.CreateDomainURL(sUri, sDescription)))

                ' The type table is only touched when there are counts, so an empty or missing
                ' Stats.CI map never needs TipoFascicoloTecnico.
                If (iCount > 0) Then
                    Dim iAddSeparator As Integer = 0
                    Dim cTable As DataTable = Me.TipoFascicoloTecnico

                    ' Types with a zero or negative count produce no menu entry.
                    For Each item In dicFilters
                        If (item.Value > 0) Then
                            ' Rows.Find looks the code up by the table's primary key, so
                            ' TipoFascicoloTecnico needs a primary key on its type code; an
                            ' unknown code gives Nothing and is skipped.
                            Dim row As DataRow = cTable.Rows.Find(item.Key)
                            ' A type without a DS description is left out of the menu, since the
                            ' description is the entry's label.
                            Dim sName As String = If(row Is Nothing, String.Empty, row("DS").ToString())
                            Dim sParents As String = String.Empty

                            ' row is only dereferenced below when sName is non-empty, which also
                            ' guarantees that row is not Nothing.
                            If (String.IsNullOrEmpty(sName) = False) Then
                                ' ================================
                                '  Verifico che non sia legacy: i documenti legacy vanno via nella coda legacy
                                ' ================================
                                If ((If(row.IsNull("Parents"), String.Empty, row("Parents").ToString())) <> "LGC") Then

                                    ' The first separator goes in only when the first real type
                                    ' entry is about to be added, so a map where every type is
                                    ' skipped gets no dangling separator.
                                    If (iAddSeparator = 0) Then
                                        ' Separator keys carry a Nothing value;
                                        ' proGenerateDropDownFilter relies on that pair to draw a
                                        ' divider.
                                        dicFilterUrls.Add("separator1", Nothing)
                                        iAddSeparator += 1
                                    End If

                                    ' The key check prevents a duplicate-key exception if a type
                                    ' code were already present, for example a code equal to a
                                    ' separator or LGC key.
                                    If (dicFilterUrls.ContainsKey(item.Key) = False) Then
                                        ' Each type link reopens this same page with
                                        ' filter=<code>; that code is what later comes back as
                                        ' CurrentFilter and is matched against these keys.
                                        dicFilterUrls.Add(
                                            item.Key,
                                            New Tuple(Of String, Uri)(sName,
                                                                        Me.Parent.CreateDomainURL(sUri,
                                                                                                    sName,
                                                                                                    New clDictionaryResolver() From {{"filter", item.Key}}
                                                                                                )
                                            )
                                        )
                                    End If

                                End If
                            End If
                        End If
                    Next

                    ' The closing separator is added only if the opening one was, so dividers
                    ' always come in a pair around the type entries.
                    If (iAddSeparator = 1) Then dicFilterUrls.Add("separator2", Nothing)
                End If

                ' The two legacy entries are always added and point to a different page,
                ' vrlegacy.html, each with its own filter value.
                dicFilterUrls.Add("LGC.AS.NC",
                                  New Tuple(Of String, Uri)(BaseApp.GetString("Valutazioni del rischio legacy non compatibili"),
                                                            Me.Parent.CreateDomainURL("/home/man/vrlegacy.html",
                                                                        BaseApp.GetString("Valutazioni del rischio legacy non compatibili"),
                                                                        New clDictionaryResolver() From {{"filter", "LGC.AS.NC"}}
                                                            )
                                  )
                )

                ' The description text is fetched twice, once for the label and once for the URL
                ' title; both calls use the same resource key.
                dicFilterUrls.Add("LGC.AS.CD",
                                  New Tuple(Of String, Uri)(BaseApp.GetString("Valutazioni del rischio legacy convertite"),
                                                            Me.Parent.CreateDomainURL("/home/man/vrlegacy.html",
                                                                        BaseApp.GetString("Valutazioni del rischio legacy convertite"),
                                                                        New clDictionaryResolver() From {{"filter", "LGC.AS.CD"}}
                                                            )
                                  )
                )
            End If
            ' The base Init runs only after dicFilterUrls exists, and its Boolean becomes the
            ' result of this Init.
            If MyBase.Init Then

                Return (True)
            End If
            Return (False)
        End Function

        ''' <summary>
        ''' Subscribes pageManDocuments_GeneratingContent to GeneratingContent and always reports
        ''' success.
        ''' </summary>
        Protected Overrides Function proAddHandlersToEvents() As Boolean
            ' Every call adds another subscription, so calling this more than once on the same
            ' page would run the handler once per call.
            AddHandler Me.GeneratingContent, AddressOf pageManDocuments_GeneratingContent

            Return (True)
        End Function
        ''' <summary>
        ''' Renders the base list content and then a table of LoadedItems. The table has an icon
        ''' column, one column for each described data column, and an actions column with an open
        ''' button. Header and body use the same description test, so their cells stay aligned.
        ''' </summary>
        Public Overrides Sub GenerateTableList(ByRef cParentTag As INavajoTag)
            ' The base output goes into cParentTag before the table, so it appears above it.
            MyBase.GenerateTableList(cParentTag)

            ' The type table is read once here and used in the row loop to print each document's
            ' type description.
            Dim cTable As DataTable = TipoFascicoloTecnico

            Using cTgTable As New tagTable(cParentTag, "table table-hover")

                ' Each Using block closes its tag when it ends, so nesting the blocks builds the
                ' thead > tr > th structure.
                Using cTgTHead As New tagTElement(enTElement.thead, cTgTable)

                    Using cTgTr As New tagTr(cTgTHead)

                        ' An empty header cell matches the icon cell added at the start of every
                        ' body row.
                        Using cTgTh As New tagTh(cTgTr)
                            ' ============================================
                            ' Non faccio niente, questa colonna è per l'icona
                            ' ============================================
                        End Using

                        ' Header cells follow the column order of LoadedItems, which comes from
                        ' the select list in QueryItems.
                        For Each cCol As DataColumn In LoadedItems.Columns
                            ' Me(...) calls the default ColumnDescription property; an empty
                            ' caption hides the column.
                            Dim sColumnDescription As String = Me(cCol.ColumnName)

                            If (String.IsNullOrEmpty(sColumnDescription) = False) Then
                                Dim sColumnStyle As String = Me.ColumnStyle(cCol.ColumnName)

                                ' The header cell gets the same inline style as the body cells, so
                                ' widths such as CI at 15% apply to the whole column.
                                Using cTgTh As New tagTh(cTgTr, String.Empty, String.Empty, sColumnStyle)
                                    cTgTh.Tags.Append(sColumnDescription, enStringContent.Clean)
                                End Using
                            End If
                        Next

                        ' Last header cell, matching the button cell at the end of each row.
                        Using cTgTh As New tagTh(cTgTr)
                            cTgTh.Tags.Append(BaseApp.GetString("Azioni"), enStringContent.Clean)
                        End Using
                    End Using
                End Using

                ' Body rows are built in the order of LoadedItems, which follows the ORDER BY set
                ' in QueryItems.
                Using cTgTBody As New tagTElement(enTElement.tbody, cTgTable)

                    ' Each row gets an icon from the icon manager, its visible cells and an open
                    ' button bound to that row.
                    For Each cRow As DataRow In LoadedItems.Rows
                        ' The icon index is chosen per row by the icon manager and written as a
                        ' 32x32 resource URL; an empty URL leaves the first cell blank.
                        Dim sIconURL As String = Me.Parent.Resources.WriteIconIndex(absIconManager.Current.GetIconIndexFromLibraryForRow(cRow), enIconSize.Size32x32)
                        ' iFilled counts the visible cells already written, so the first described
                        ' column can be told apart from the rest.
                        Dim iFilled As Integer = 0

                        Using cTgTr As New tagTr(cTgTBody)

                            ' =================================
                            ' Aggiungo la prima cella con l'icona
                            ' =================================
                            Using cTgTh As New tagTh(cTgTr)
                                ' The img tag has no child content, so the empty Using block only
                                ' opens and closes it.
                                If (String.IsNullOrEmpty(sIconURL) = False) Then
                                    Using cImg As New tagImg(sIconURL, String.Empty, cTgTh)

                                    End Using
                                End If
                            End Using

                            ' The same description test as in the header, applied per row, keeps
                            ' the body cells in line with the header cells.
                            For Each cCol As DataColumn In LoadedItems.Columns
                                If (String.IsNullOrEmpty(Me(cCol.ColumnName)) = False) Then
                                    Dim sColumnStyle As String = Me.ColumnStyle(cCol.ColumnName)

                                    ' The first visible column is written as a th row header: it
                                    ' shows the column value, or the title when that value is
                                    ' blank, with the type description under it in italics.
                                    If (iFilled = 0) Then
                                        Using cTgTh As New tagTh(cTgTr, String.Empty, String.Empty, sColumnStyle)
                                            ' The type code is upper-cased before the lookup, so a
                                            ' stored 'dc1' finds the row keyed 'DC1'.
                                            Dim sFilter As String = If(cRow.IsNull("Tipo"), String.Empty, cRow("Tipo").ToUpperInvariant)
                                            ' As in Init, Find needs the type table's primary key;
                                            ' a code with no row simply omits the italic line.
                                            Dim dataDocumentType As DataRow = cTable.Rows.Find(sFilter)
                                            Dim sName As String = If(dataDocumentType Is Nothing, String.Empty, dataDocumentType("DS").ToString())

                                            ' A value that is empty or only spaces counts as
                                            ' missing, and Titolo is used instead. Example: CI = "
                                            ' " and Titolo = "Manual" shows "Manual".
                                            If (cRow.IsNull(cCol) = False) AndAlso (String.IsNullOrEmpty(cRow(cCol).ToString().Trim) = False) Then
                                                cTgTh.Tags.Append(cRow(cCol).ToString(), enStringContent.Dirty)
                                            ElseIf (cRow.IsNull("Titolo") = False) Then
                                                ' If both the column and Titolo are null, the cell
                                                ' holds only the type description, or stays empty
                                                ' when that is missing too.
                                                cTgTh.Tags.Append(cRow("Titolo").ToString, enStringContent.Dirty)
                                            End If

                                            ' The line break is added only when a description
                                            ' follows, so a cell without one has no trailing
                                            ' break.
                                            If (String.IsNullOrEmpty(sName) = False) Then
                                                cTgTh.Tags.AppendLine()

                                                ' enFStyle.italic and the inline font-style both ask
                                                ' for italics for the type description.
                                                Using cTgF As New tagF(enFStyle.italic, cTgTh, String.Empty, String.Empty, "font-style: italic")
                                                    cTgF.Tags.Append(sName, enStringContent.Dirty)
                                                End Using
                                            End If

                                        End Using
                                    Else
                                        ' Every other visible column is a plain td carrying the
                                        ' same width style as its header.
                                        Using cTgTd As New tagTd(cTgTr, String.Empty, String.Empty, sColumnStyle)
                                            ' The machine column shows a name built by
                                            ' proMakeMachineryFullName from the row rather than
                                            ' the raw CI value; an empty result leaves the cell
                                            ' blank.
                                            If (cCol.ColumnName = "MacchinaCI") Then
                                                Dim sMachineFullName As String =
                                                    proMakeMachineryFullName(cRow)

                                                If String.IsNullOrEmpty(sMachineFullName) = False Then

                                                    cTgTd.Tags.Append(sMachineFullName, enStringContent.Clean)
                                                End If

                                            Else
                                                ' Null values leave the cell empty but still emit
                                                ' it, so the column count stays the same.
                                                If (cRow.IsNull(cCol) = False) Then
                                                    Dim oValue As Object = cRow(cCol)

                                                    ' Dates go through the theme's record date format
                                                    ' instead of ToString, so dtModifica and dtCreazione
                                                    ' follow the application's format.
                                                    If TypeOf oValue Is Date Then
                                                        cTgTd.Tags.Append(BaseApp.Current.ThemeMan.ApplyApplicationDateFormat(CDate(oValue), ApplicationUIElement.DataRecord), enStringContent.Clean)
                                                    Else
                                                        ' Other values are appended as Dirty content, unlike
                                                        ' the Clean captions and formatted dates.
                                                        cTgTd.Tags.Append(cRow(cCol).ToString, enStringContent.Dirty)
                                                    End If
                                                End If
                                            End If
                                        End Using
                                    End If

                                    ' Only visible columns advance the counter, so a hidden first
                                    ' column in LoadedItems does not steal the row-header role.
                                    iFilled += 1
                                End If
                            Next

                            ' The actions cell closes each row and matches the last header cell.
                            Using cTgTd As New tagTd(cTgTr)
                                ' Each button gets its own delegate URL whose callback captures
                                ' this row's cRow, so clicking opens that row through proOpenItem.
                                Using cBtn As New tagBsButton(enButtonType.button,
                                                              enBsButtonOptions.btn_outline,
                                                              enBsButtonSizes.sm_small,
                                                              cTgTd,
                                                              New clNavajoTagAttribute("onclick", tagButton.OnClickNavigateNavajo(Me.Parent.CreateDelegateURL(Of Object)(Sub(sender, e) proOpenItem(cRow), BaseApp.GetString("Apre l'elemento"))))
                                )
                                    ' Places the folder-open icon inside the button before its
                                    ' caption.
                                    Using New tagGnFAwesome(enSymbolsAwesome.fa_folder_open, cBtn)

                                    End Using

                                    ' The caption follows the icon inside the same button element.
                                    cBtn.Tags.Append(BaseApp.GetString("Apri"), enStringContent.Clean)
                                End Using
                            End Using
                        End Using
                    Next
                End Using

            End Using

        End Sub


#Region "Protected Property - TipoFascicoloTecnico readonly"
        ''' <summary>
        ''' Returns the table of technical-file types from the locale data set; it is cached on
        ''' first success. If the table is absent the result is Nothing, and the lookup is tried
        ''' again on the next call.
        ''' </summary>
        Protected Overridable ReadOnly Property [TipoFascicoloTecnico] As DataTable
            Get
                ' The Contains check avoids indexing a missing table; callers that reach Rows.Find
                ' still need a non-Nothing result.
                If (tableTipoFascicoloTecnico Is Nothing) AndAlso BaseApp.Current.LocaleDataSet.Tables.Contains("TipoFascicoloTecnico") Then
                    tableTipoFascicoloTecnico = BaseApp.Current.LocaleDataSet.Tables("TipoFascicoloTecnico")
                End If

                ' The cached table belongs to the locale data set, so it reflects the data set as
                ' it was when first found.
                Return (tableTipoFascicoloTecnico)
            End Get
        End Property
        ''' <summary>
        ''' Stays Nothing until the locale data set contains the table.
        ''' </summary>
        Private tableTipoFascicoloTecnico As DataTable = Nothing
#End Region

#Region "Protected proMakeList Function"
        ''' <summary>
        ''' Builds the body of an SQL IN list from the GUIDs this authorization grants with value
        ''' LetturaScrittura. Two such GUIDs give "'g1', 'g2'".
        ''' </summary>
        Protected Overridable Function proMakeList(iAutID As Integer) As StringBuilder
            ' sbReturn stays Nothing until the first allowed GUID, which lets callers test for
            ' Nothing instead of checking for an empty string.
            Dim sbReturn As StringBuilder = Nothing

            ' The authorization is looked up by the numeric id the caller passes; callers use
            ' 11274 for the company scope and 11174 for the project scope.
            Dim cAuth As clAutorizzazioneUtente = clUtente.CurrentUser.GetAuthorization(iAutID)

            ' A missing authorization, or one whose Valore is NonApplicato, yields Nothing without
            ' reading its GUID entries.
            If (cAuth IsNot Nothing) AndAlso (cAuth.Valore <> enValoreAutorizzazione.NonApplicato) Then
                ' Each entry maps a GUID to its own value, and only those marked Consenti are
                ' collected.
                Dim oValoriAuth As Dictionary(Of Guid, enValoreAutorizzazione) = cAuth.GetGUIDDictionary

                ' A Nothing or empty dictionary also ends with a Nothing result.
                If (oValoriAuth IsNot Nothing) AndAlso (oValoriAuth.Count > 0) Then

                    For Each oCouple As KeyValuePair(Of Guid, enValoreAutorizzazione) In oValoriAuth
                        ' Entries with any value other than Consenti are skipped, so a dictionary
                        ' with no Consenti entry also returns Nothing.
                        If (oCouple.Value = enValoreAutorizzazione.Consenti) Then

                            If (sbReturn Is Nothing) Then
                                ' The first GUID starts the builder without a comma, so the list
                                ' never has a leading separator.
                                sbReturn = New StringBuilder(String.Format("'{0}'", oCouple.Key.ToString))
                            Else
                                ' Later GUIDs are appended as ", 'guid'". Example: two allowed
                                ' GUIDs g1 and g2 give "'g1', 'g2'", and a single one gives
                                ' "'g1'".
                                sbReturn.AppendFormat(", '{0}'", oCouple.Key.ToString)
                            End If
                        End If
                    Next
                End If
            End If

            ' Returns Nothing when the authorization is missing, is Nessuno, has no entries, or
            ' has no LetturaScrittura entries. Callers test for Nothing and then keep their defaults.
            Return (sbReturn)
        End Function
#End Region

#Region "Protected proGenerateDropDownFilter Sub"
        ''' <summary>
        ''' Writes the Filter dropdown button and its menu from dicFilterUrls. It does nothing if
        ''' Init has not built the map yet.
        ''' </summary>
        Protected Overridable Sub proGenerateDropDownFilter(ByRef cParentTag As INavajoTag)
            ' Without the map no button group is emitted at all, so this must run after Init.
            If (Me.dicFilterUrls IsNot Nothing) Then

                ' The button group wraps both the toggle button and the dropdown-menu list.
                Using cTgBsDivButtonGroup As New tagBsDivButtonGroup(enBsDivButtonGroupClass.btn_group, enBsButtonSizes.NOT_SET, cParentTag)

                    Using cTgBsDropDownButton As New tagBsDropDownButton(enButtonType.button,
                                                                    enBsButtonOptions.btn_outline,
                                                                    enBsButtonSizes.NOT_SET,
                                                                    cTgBsDivButtonGroup
                                                               )
                        Using New tagGnFAwesome(enSymbolsAwesome.fa_filter, cTgBsDropDownButton)
                        End Using

                        cTgBsDropDownButton.Tags.Append(BaseApp.GetString("Filtro"), enStringContent.Clean)

                    End Using

                    ' The menu items follow the enumeration order of dicFilterUrls: the
                    ' all-documents link, the separator, the type links, the separator and the
                    ' legacy links.
                    Using cTgUl As New tagUl(cTgBsDivButtonGroup, "dropdown-menu")
                        ' Each entry's Item1 is the label and Item2 the link URL, as set up in
                        ' Init.
                        For Each item As KeyValuePair(Of String, Tuple(Of String, Uri)) In dicFilterUrls
                            ' A divider needs both a key starting with "separator" and a Nothing
                            ' value; any other key with a Nothing value is skipped entirely.
                            Dim bIsSeparator As Boolean = item.Key.StartsWith("separator") AndAlso (item.Value Is Nothing)

                            ' The divider markup is appended as a literal list item marked Clean.
                            If (bIsSeparator) Then
                                cTgUl.Tags.Append("<li role=""separator"" class=""divider""></li>", enStringContent.Clean)
                            ElseIf (item.Value IsNot Nothing) Then

                                Using cTgLi As New tagLi(cTgUl)
                                    ' An entry with a label but no URL is shown as plain text
                                    ' instead of a link.
                                    If (item.Value.Item2 Is Nothing) Then
                                        cTgLi.Tags.Append(item.Value.Item1, enStringContent.Clean)
                                    Else
                                        ' The link target is the URL built by CreateDomainURL in
                                        ' Init, carrying the entry's filter value where it has
                                        ' one.
                                        Using cTgA As New tagA(item.Value.Item2, cTgLi)
                                            cTgA.Tags.Append(item.Value.Item1, enStringContent.Clean)
                                        End Using
                                    End If

                                End Using
                            End If
                        Next

                    End Using
                End Using
            End If
        End Sub
#End Region

    End Class

End Namespace
