' Builds a manager page that lists machines, registered on one path with an Italian and an English
' title. QueryCount and QueryItems pick rows by the current user's role. For Ospite they filter by
' Progetto.GUIDP_Azienda and for Tecnico by Macchina.GUIDP_Progetto, each against a quoted GUID
' list that proMakeList builds from one authorization; other roles get every machine in state CRE
' or INU. GenerateTableList then renders LoadedItems as an HTML table. ColumnDescription decides
' which columns appear and ColumnStyle sets their widths, and each row ends with a button that
' opens the item.
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.EasyRender
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Events
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Base.Tables
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Web.Core
Imports Jallavik.Macchine.Web.Pages.Gentelella.Base
Imports Jallavik.Macchine.Web.Pages.Gentelella.Core.Enums
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums
Imports Jallavik.Macchine.Web.Core.Bootstrap.Base
Imports System.Text

Namespace Home.Manager

    <NAVPage("/home/man/machineries.html", "Home | Macchine", "it", "navajo.fws", True)>
    <NAVPage("/home/man/machineries.html", "Home | Machineries", "en", "navajo.fws", True)>
    Partial Public Class pageManMachineries
        Inherits pageManEmpty

#Region "Properties"

        Public Overrides ReadOnly Property QueryCount() As String
            Get
                ' Starts from the base count, so when proMakeList returns Nothing for Ospite or
                ' Tecnico the base query is kept unchanged.
                QueryCount = MyBase.QueryCount

                Select Case clUtente.CurrentUser.Ruolo
                    Case enRuoliUtente.Ospite
                        ' With two allowed GUIDs the list reads "'g1', 'g2'" and the query becomes
                        ' "... Progetto.GUIDP_Azienda IN ('g1', 'g2')". The join to Progetto is
                        ' needed because Macchina holds only the project key.
                        Dim sbAziende As StringBuilder = proMakeList(enAutorizzazione.ClientiCaricareModuloMacchine)
                        If (sbAziende IsNot Nothing) Then
                            QueryCount = $"SELECT COUNT (Macchina.GUID) FROM Macchina INNER JOIN Progetto ON Macchina.GUIDP_Progetto = Progetto.GUID WHERE (Macchina.Stato = 'CRE' OR Macchina.Stato = 'INU') AND Progetto.GUIDP_Azienda IN ({sbAziende.ToString}) "
                        End If

                    Case enRuoliUtente.Tecnico
                        ' Here the list holds project GUIDs, so Macchina.GUIDP_Progetto is
                        ' filtered directly without a join.
                        Dim sbProgetti As StringBuilder = proMakeList(enAutorizzazione.ConsulentiModificareMacchinaDiRiferimento)
                        If (sbProgetti IsNot Nothing) Then
                            QueryCount = $"SELECT COUNT (Macchina.GUID) FROM Macchina WHERE (Macchina.Stato = 'CRE' OR Macchina.Stato = 'INU') AND Macchina.GUIDP_Progetto IN ({sbProgetti.ToString}) "
                        End If

                    Case Else
                        ' Every other role counts all machines in state CRE or INU without any
                        ' authorization check.
                        QueryCount = "SELECT COUNT (Macchina.GUID) FROM Macchina WHERE Stato = 'CRE' OR Stato = 'INU' "
                End Select

            End Get
        End Property

        Public Overrides ReadOnly Property QueryItems() As String
            Get

                ' Most recently modified machines come first, then most recently created; ties are
                ' broken by project and then by CI.
                Dim strSortBy As String = " ORDER BY Statistiche.dtModifica DESC, Statistiche.dtCreazione DESC, Macchina.GUIDP_Progetto ASC, Macchina.CI ASC "
                ' The field text also carries the FROM clause with its joins, so whatever the base
                ' format puts after the fields must start with the filter.
                Dim strFields As String = " Macchina.GUID, Macchina.CI, Macchina.Stato, Macchina.Tipo, Macchina.Matricola, Macchina.Revisione, Macchina.Anno, " &
                    "Macchina.dtRevisione, Macchina.Uso, Macchina.DenoCommerciale, Macchina.flLinea, Macchina.GUIDP_Macchina, Progetto.CI AS ProgettoCI, " &
                    "Azienda.RagioneSociale, Statistiche.dtModifica, Statistiche.dtCreazione, Macchina.DS " &
                    "FROM Macchina INNER JOIN Statistiche ON Macchina.GUID = Statistiche.GUID INNER JOIN Progetto ON Macchina.GUIDP_Progetto = Progetto.GUID " &
                    "INNER JOIN Azienda ON Progetto.GUIDP_Azienda = Azienda.GUID "
                Select Case clUtente.CurrentUser.Ruolo
                    Case enRuoliUtente.Ospite
                        ' Defaults to a false condition, so a user without any allowed GUID gets
                        ' an empty list rather than every machine.
                        Dim strWhere As String = " 1 = 0 "
                        Dim sbAziende As StringBuilder = proMakeList(enAutorizzazione.ClientiCaricareModuloMacchine)
                        If (sbAziende IsNot Nothing) Then
                            strWhere = $" (Macchina.Stato = 'CRE' OR Macchina.Stato = 'INU') AND Progetto.GUIDP_Azienda IN ({sbAziende.ToString}) "
                        End If
                        ' MyBase.QueryItems is used as a format string: {0} receives the ORDER BY,
                        ' {1} the fields with joins, and {2} the filter.
                        QueryItems = String.Format(MyBase.QueryItems, strSortBy, strFields, strWhere)

                    Case enRuoliUtente.Tecnico
                        ' As for Ospite, an empty project list leaves the false condition and no
                        ' rows.
                        Dim strWhere As String = " 1 = 0 "
                        Dim sbProgetti As StringBuilder = proMakeList(enAutorizzazione.ConsulentiModificareMacchinaDiRiferimento)
                        If (sbProgetti IsNot Nothing) Then
                            strWhere = $" (Macchina.Stato = 'CRE' OR Macchina.Stato = 'INU') AND Macchina.GUIDP_Progetto IN ({sbProgetti.ToString}) "
                        End If
                        QueryItems = String.Format(MyBase.QueryItems, strSortBy, strFields, strWhere)

                    Case Else
                        ' The state filter is the only condition for the remaining roles.
                        Dim strWhere As String = " Macchina.Stato = 'CRE' OR Macchina.Stato = 'INU' "
                        QueryItems = String.Format(MyBase.QueryItems, strSortBy, strFields, strWhere)
                End Select

            End Get
        End Property

        Public Overrides ReadOnly Property TableName() As String
            Get
                Return "Macchina"
            End Get
        End Property

        ''' <summary>
        ''' Built on first use and then kept for the life of the page instance.
        ''' </summary>
        Dim dicColumnDescription As Dictionary(Of String, String) = Nothing
        Default Protected Overrides ReadOnly Property ColumnDescription(sColumnName As String) As String
            Get
                ColumnDescription = String.Empty

                ' Only CI and ProgettoCI get a local label; every other column falls through to
                ' the base class.
                If (dicColumnDescription Is Nothing) Then
                    dicColumnDescription = New Dictionary(Of String, String) From {
                        {NameOf(Jallavik.Macchine.Datasets.cemfuDataSet.MacchinaRow.CI), BaseApp.GetString("Macchina")},
                        {NameOf(Jallavik.Macchine.Datasets.cemfuDataSet.ReportHeaderViewerRow.ProgettoCI), BaseApp.GetString("Progetto")}
                    }
                End If
                ' TryGetValue sets the output to Nothing when the key is missing, so it is reset
                ' to an empty string before the fallback check.
                If Not dicColumnDescription.TryGetValue(sColumnName, ColumnDescription) Then
                    ColumnDescription = String.Empty
                End If

                ' An empty result here, including one from a local entry, defers to the base
                ' description. A column that is still empty after that is not rendered at all.
                If String.IsNullOrEmpty(ColumnDescription) Then
                    ColumnDescription = MyBase.ColumnDescription(sColumnName)
                End If

            End Get
        End Property

        ''' <summary>
        ''' Lazily built cache of per-column inline widths, 30% for CI and 20% for ProgettoCI.
        ''' </summary>
        Dim dicColumnStyle As Dictionary(Of String, String) = Nothing
        Protected Overrides ReadOnly Property ColumnStyle(sColumnName As String) As String
            Get
                ColumnStyle = String.Empty

                If (dicColumnStyle Is Nothing) Then
                    dicColumnStyle = New Dictionary(Of String, String) From {
                        {NameOf(Jallavik.Macchine.Datasets.cemfuDataSet.MacchinaRow.CI), "width: 30%"},
                        {NameOf(Jallavik.Macchine.Datasets.cemfuDataSet.ReportHeaderViewerRow.ProgettoCI), "width: 20%"}
                    }
                End If
                ' Same missing-key reset as for descriptions, followed by the base-class fallback.
                If Not dicColumnStyle.TryGetValue(sColumnName, ColumnStyle) Then
                    ColumnStyle = String.Empty
                End If

                If String.IsNullOrEmpty(ColumnStyle) Then
                    ColumnStyle = MyBase.ColumnStyle(sColumnName)
                End If

            End Get
        End Property

#End Region

#Region "Functions"

        ''' <summary>
        ''' Returns the base result unchanged; no page-specific setup is done here.
        ''' </summary>
        Public Overrides Function Init() As Boolean
            If MyBase.Init() Then
                Return True
            End If
            Return False
        End Function

        Protected Overrides Function proAddHandlersToEvents() As Boolean
            ' Subscribes the content-generation handler and always reports success.
            AddHandler GeneratingContent, AddressOf pageManMachineries_GeneratingContent
            Return True
        End Function

        Public Overrides Sub GenerateTableList(ByRef cParentTag As INavajoTag)
            ' The base output is written first, and the table is then appended into the same
            ' parent tag.
            MyBase.GenerateTableList(cParentTag)

            Using tbl As New Tables.tagTable(cParentTag, "table table-hover")
                Using _Thead As New tagTElement(enTElement.THead, tbl)

                    Using tr As New tagTr(_Thead)

                        Using th As New tagTh(tr)
                            ' Colonna icona: senza intestazione
                        End Using

                        ' Header columns are chosen by the same non-empty description test that
                        ' the body uses, so header and data cells stay aligned.
                        For Each dcColumn As DataColumn In LoadedItems.Columns
                            Dim sDescription As String = ColumnDescription(dcColumn.ColumnName)
                            If Not String.IsNullOrEmpty(sDescription) Then
                                Dim style As String = ColumnStyle(dcColumn.ColumnName)
                                Using th As New Tables.tagTh(tr, String.Empty, String.Empty, style)
                                    th.Tags.Append(sDescription, enStringContent.Clean)
                                End Using
                            End If
                        Next

                        ' Colonna azioni:
                        Using th As New tagTh(tr)
                            th.Tags.Append(BaseApp.GetString("Azioni"), enStringContent.Clean)
                        End Using

                    End Using

                End Using

                Using _TBody As New tagTElement(enTElement.TBody, tbl)

                    For Each row As DataRow In LoadedItems.Rows
                        ' The icon index comes from the row itself, so each machine can show its
                        ' own 32x32 icon; an empty image string leaves the first cell blank.
                        Dim ImgString As String = Me.Parent.Resources.WriteIconIndex(absIconManager.Current.GetIconIndexFromLibraryForRow(row), enIconSize.Size32x32)
                        ' Counts only the columns that are rendered, so i = 0 marks the first
                        ' visible column rather than the first column of the query.
                        Dim i As Integer = 0
                        Using tr As New Tables.tagTr(_TBody)
                            Using th As New Tables.tagTh(tr)
                                If (Not String.IsNullOrEmpty(ImgString)) Then
                                    Using New tagImg(ImgString, String.Empty, th)
                                    End Using
                                End If
                            End Using

                            For Each dcColumn As DataColumn In LoadedItems.Columns
                                If Not String.IsNullOrEmpty(ColumnDescription(dcColumn.ColumnName)) Then
                                    Dim style As String = ColumnStyle(dcColumn.ColumnName)
                                    ' The first visible column is shown as a header cell holding
                                    ' proMakeMachineryFullName(row) instead of its raw value.
                                    If (i = 0) Then
                                        Using td As New Tables.tagTh(tr, String.Empty, String.Empty, style)
                                            Dim sMacchina As String = proMakeMachineryFullName(row)
                                            If Not String.IsNullOrEmpty(sMacchina) Then
                                                td.Tags.Append(sMacchina, enStringContent.Dirty)
                                            End If
                                        End Using
                                    Else
                                        Using td As New Tables.tagTd(tr, String.Empty, String.Empty, style)
                                            ' Null values leave the cell empty.
                                            If Not row.IsNull(dcColumn) Then
                                                Dim obj As Object = row(dcColumn)
                                                ' Dates go through the theme's table-cell date
                                                ' format; every other value is appended through its
                                                ' ToString text.
                                                If TypeOf (obj) Is DateTime Then
                                                    td.Tags.Append(BaseApp.Current.ThemeMan.ApplyApplicationDateFormat(CDate(obj), ApplicationUIElement.TableCell), enStringContent.Clean)
                                                Else
                                                    td.Tags.Append(row(dcColumn).ToString, enStringContent.Dirty)
                                                End If
                                            End If
                                        End Using
                                    End If
                                    ' Incremented only inside the visibility test, keeping the
                                    ' first-column check tied to rendered columns.
                                    i += 1
                                End If
                            Next

                            ' Colonna con icone
                            Using td As New Tables.tagTd(tr)
                                ' The onclick navigates to a delegate URL whose handler calls
                                ' proOpenItem with the row captured by this iteration, so each
                                ' button opens its own machine.
                                Using btnOpen As New tagBsButton(enButtonType.button, enBsButtonOptions.btn_success, enBsButtonSizes.NOT_SET, td,
                                                    New clNavajoTagAttribute("onclick", tagButton.OnClickNavigateNavajo(Me.Parent.CreateDelegateURL(Of Object)(New NavigatingDelegateEventHandler(Of Object)(Sub(sender As clNavajoFakeWebServer, e As NavigatingDelegateCancelEventArgs(Of Object)) proOpenItem(row)), BaseApp.GetString("Apre l'elemento"))))
                                                    )
                                    Using New tagGnFAwesome(enSymbolsAwesome.fa_folder_open, btnOpen)
                                    End Using
                                    btnOpen.Tags.Append(BaseApp.GetString("Apri"), enStringContent.Clean)
                                End Using
                            End Using

                        End Using
                    Next

                End Using

            End Using

        End Sub

        ''' <summary>
        ''' Returns a comma-separated list of quoted GUIDs allowed by the given authorization, or
        ''' Nothing when there are none.
        ''' </summary>
        Protected Overridable Function proMakeList(iAutID As Integer) As StringBuilder
            proMakeList = Nothing

            Dim objAut As clAutorizzazioneUtente = clUtente.CurrentUser.GetAuthorization(iAutID)
            ' Nothing is returned when the user lacks the authorization or its value is
            ' NonApplicato.
            If (objAut IsNot Nothing) AndAlso (objAut.Valore <> enValoreAutorizzazione.NonApplicato) Then
                Dim dicAz As Dictionary(Of Guid, enValoreAutorizzazione) = objAut.GetGUIDDictionary()
                If (dicAz IsNot Nothing) AndAlso (dicAz.Count > 0) Then
                    For Each sp As KeyValuePair(Of Guid, enValoreAutorizzazione) In dicAz
                        ' Only entries marked Consenti are listed; any other value is skipped.
                        If (sp.Value = enValoreAutorizzazione.Consenti) Then
                            If (proMakeList Is Nothing) Then
                                proMakeList = New StringBuilder($"'{sp.Key.ToString}'")
                            Else
                                ' The interpolated string turns {{0}} into {0}, which AppendFormat
                                ' then fills, giving for example "'g1', 'g2'" after a second
                                ' allowed GUID.
                                proMakeList.AppendFormat($", '{{0}}'", sp.Key.ToString)
                            End If
                        End If
                    Next
                End If
            End If

        End Function

#End Region

    End Class

End Namespace
