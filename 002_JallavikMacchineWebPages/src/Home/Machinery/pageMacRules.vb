' Renders a machine record's applied-rules page, in Italian or English, either as one flat table
' or as one table per area, and lets users who are not guests edit the selection. Init runs after
' the base initialisation and, only when the machine already has applied rules, creates a report
' manager. That manager's data-preparation event fills the report source from the application's
' local report dataset. Sync hooks the page's content-generation event. Both protected builders
' fetch the relation rows, show an edit button or an empty-state box, and emit one row per linked
' rule with an open button; editing goes through rules_Edit, which shows a modal form, saves and
' reloads the page.
Option Explicit On
Option Infer On

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Users

Namespace Home.Machinery

  <Framework.UI.Navajo.Attributes.NAVPageAttribute("/home/mac/rules.html", "Home Macchina | Norme applicate", "it")>
  <Framework.UI.Navajo.Attributes.NAVPageAttribute("/home/mac/rules.html", "Home Machinery | Applicable Rules", "en")>
  Partial Public Class pageMacRules

    Inherits pageMacEmpty

    '''
    ''' Nome del DataTable che conterrŕ le proprietŕ specifiche della lingua della Scheda Macchina
    '''
    Private Const LANG_FORMULA As String = "LocalReportFormula"

    ''' <summary>
    ''' Presentazione della lista dei requisiti applicati
    ''' </summary>
    Public Const VIEW_STYLE_LIST As String = "List"

    ''' <summary>
    ''' Presentazione dei requisiti raggruppati per area
    ''' </summary>
    Public Const VIEW_STYLE_GROUP As String = "Group"

    ''' <summary>
    ''' Runs the base initialisation first and does nothing more if it fails. The report manager is
    ''' created only when the machine has at least one applied rule, so for a machine with none no
    ''' manager is set here and no data-preparation handler is attached. The locale falls back to
    ''' "it" when the application localisation is empty and is lowercased otherwise, e.g. "EN"
    ''' becomes "en".
    ''' </summary>
    Public Overrides Function Init() As Boolean

      If MyBase.Init Then

        Dim aNormeApplicate() As Datasets.cemfuDataSet.relMacchinaNormaRow = Current.GetrelMacchinaNormaRows()
        ' A Nothing or empty array skips the whole report setup without changing the returned
        ' result.
        If aNormeApplicate IsNot Nothing AndAlso aNormeApplicate.Length > 0 Then

          ''' Recupera il locale
          Dim cLocale As String =
            If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant)

          ''' Crea re inizializza il ReportManager
          ReportManager = New Reports.clReportMan("HomeNorme", cLocale)
          ReportManager.InitAutorizzazioni(11134, 11135, Nothing)

          '''Associa la richiesta di preparazione datasource.
          AddHandler ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport

        End If

      End If

      ' isInit is not assigned in this method, so the result is whatever state the base
      ' initialisation left, not whether a report manager was created.
      Return isInit

    End Function

    Public Overrides Function Sync() As Boolean

      ' The content-generation handler is attached only after the base synchronisation succeeds;
      ' AddHandler registers one more subscription on every such successful call.
      If MyBase.Sync Then

        AddHandler GeneratingContent, AddressOf pageMacRules_GeneratingContent

      End If

      ' As in Init, the result is the inherited isSync flag.
      Return isSync

    End Function

    Private Sub ReportManager_ePreparingDataForReport(sender As Object, e As Framework.UI.Reports.Events.PrepareDataForReportCancelEventArgs)

      '''Risalgo raggruppandomi al datasource e vedo se ho il datagrupo delle norme
      Dim oDataSet As DataSet = Framework.App.BaseApp(Of Macchine.App.CEMApp).Current.LocalReportDataSource

      ''' ...solo se č esistente ...
      Dim oRulesTable As DataTable = If((oDataSet.Tables.Contains(LANG_FORMULA)), oDataSet.Tables(LANG_FORMULA), Nothing)
      If oRulesTable IsNot Nothing Then

        '''setto locale adeguato per la creazione del report
        ReportManager.ReportParameter(Framework.UI.Reports.Enums.enDefaultReportParameters.ReportDataSource.ToString) = oRulesTable
        ReportManager.ReportParameter(Framework.UI.Reports.Enums.enDefaultReportParameters.ReportLocale.ToString) = "{@ReportLocale}"

      End If

    End Sub

    ''' <summary>
    ''' Delegate reached through the edit URL built in both panel builders. It shows the
    ''' rule-selection form modally over this page's DataSource and machine Guid with
    ''' flDiscardChanges False. Only an OK result writes back and reloads, so Cancel leaves the
    ''' record and the page as they were; the Using block disposes the form once the dialog closes.
    ''' </summary>
    Private Sub rules_Edit(sender As Framework.UI.Navajo.clNavajoFakeWebServer, e As Framework.UI.Navajo.Core.Events.NavigatingDelegateCancelEventArgs(Of Object))

      With (Me)

        '''Apre
        Using frmNorme As New Macchine.Core.frmToolNorme With {.DataSource = Me.DataSource _
            , .MacchinaGUID = Me.Guid _
            , .flDiscardChanges = False
          }
        ' UpdateItem runs before ReloadCurrentPage so that the reloaded page reads the values just
        ' saved.
        If frmNorme.ShowDialog = Windows.Forms.DialogResult.OK Then

          '''Manda il nuovo valore alla tabella
          .UpdateItem()

          '''Ricarica per visualizzare 'modifiche
          .Parent.ReloadCurrentPage()

        End If 'ShowDialog = Windows.Forms.DialogResult.OK
        End Using 'frmNorme

      End With

    End Sub

    ''' <summary>
    ''' Builds the flat view: a panel under a localised heading, then either a five-column table
    ''' (icon, name, area, description, actions) with one row per applied rule, or an empty-state
    ''' box. Any exception is caught and sent to the global logger, so a failure ends this panel's
    ''' rendering without reaching the caller.
    ''' </summary>
    Protected Overridable Sub proGenerateRulesPanelList(ByRef cParent As Framework.UI.Navajo.Core.Interfaces.INavajoTag)

      Try

        '''<div class="x_panel">
        Using tDivXPanel As Web.Pages.Gentelella.Base.tagGnDivXPanel =
          New Web.Pages.Gentelella.Base.tagGnDivXPanel(cParent, BaseApp.GetString("Norme applicate per la macchina"), String.Empty)

          '''Recupera le norme selezionate
          Dim aNormeApplicate() As Datasets.cemfuDataSet.relMacchinaNormaRow = Current.GetrelMacchinaNormaRows()

          ' The edit URL is built before the branch because both the edit button above the table
          ' and the empty-state button use this same onclick, which routes to rules_Edit.
          Dim cOnClick As String =
            Framework.UI.Navajo.Base.tagButton.OnClickNavigateNavajo(Me.Parent.CreateDelegateURL(Of Object)(AddressOf rules_Edit _
            , BaseApp.GetString("Modifica selezione")))

          '''Proseguo solo se ho delle norme
          If aNormeApplicate IsNot Nothing AndAlso aNormeApplicate.Length > 0 Then

            ' Only users whose role is not Ospite get the edit button; guests see the table
            ' without it.
            If clUtente.CurrentUser.Ruolo <> enRuoliUtente.Ospite Then

              '''Modifica
              Using tButton As New Web.Core.Bootstrap.Base.tagBsButton(Framework.UI.Navajo.Core.Enums.enButtonType.button _
                , Web.Core.Bootstrap.Core.Enums.enBsButtonOptions.btn_default _
                , Web.Core.Bootstrap.Core.Enums.enBsButtonSizes.NOT_SET _
                , tDivXPanel.XContent _
                , New Framework.UI.Navajo.Core.clNavajoTagAttribute("onclick", cOnClick))

                Using tFa As New Web.Pages.Gentelella.Base.tagGnFAwesome(Web.Pages.Gentelella.Core.Enums.enSymbolsAwesome.fa_pencil_square, tButton)
                End Using
                tButton.Tags.Append(BaseApp.GetString("Modifica selezione"))
              End Using 'tButton

            End If 'clUtente.CurrentUser.Ruolo

            '''<div class="table-responsive">
            Using tTable As New Framework.UI.Navajo.Base.Tables.tagTable(tDivXPanel.XContent, "table table-hover")

              '''<thead>
              '''</thead>
              Using tTElement As New Framework.UI.Navajo.Base.Tables.tagTElement(Framework.UI.Navajo.Core.Enums.enTElement.THead, tTable)
                Using tTr As New Framework.UI.Navajo.Base.Tables.tagTr(tTElement)

                  '''icona
                  Using tTh As New Framework.UI.Navajo.Base.Tables.tagTh(tTr)
                  End Using 'tTh

                  '''Etichetta
                  Using tTh As New Framework.UI.Navajo.Base.Tables.tagTh(tTr)
                    ' Header labels are localised through GetString; the icon and action columns
                    ' keep empty headers.
                    tTh.Tags.Append(BaseApp.GetString("Nome"))
                  End Using 'tTh

                  '''Area
                  Using tTh As New Framework.UI.Navajo.Base.Tables.tagTh(tTr)
                    tTh.Tags.Append(BaseApp.GetString("Ambito"))
                  End Using 'tTh

                  '''Descrizione
                  Using tTh As New Framework.UI.Navajo.Base.Tables.tagTh(tTr)
                    tTh.Tags.Append(BaseApp.GetString("Descrizione"))
                  End Using 'tTh

                  '''Azione
                  Using tTh As New Framework.UI.Navajo.Base.Tables.tagTh(tTr)
                  End Using 'tTh

                End Using 'tTr
              End Using 'tTElement

              '''<tbody>
              '''</tbdody>
              Using tTElement As New Framework.UI.Navajo.Base.Tables.tagTElement(Framework.UI.Navajo.Core.Enums.enTElement.TBody, tTable)

                '''Scorre la liste dei requisiti selezionati
                For Each tNormaRel As Datasets.cemfuDataSet.relMacchinaNormaRow In aNormeApplicate

                  '''proseguo solo se č ancora genitore del figlio
                  Dim tNorma As Datasets.cemfuDataSet.NormaRow = tNormaRel.NormaRow
                  ' A relation row whose NormaRow is Nothing yields no table row, so the table can
                  ' have fewer rows than aNormeApplicate has entries, or only its header.
                  If tNorma IsNot Nothing Then

                    ' The icon index is looked up for each rule row and written to the page
                    ' resources; an empty path leaves the icon cell blank.
                    Dim cIconPath As String =
                          Parent.Resources.WriteIconIndex(Framework.UI.Icons.absIconManager.Current.GetIconIndexFromLibraryForRow(tNorma))

                    '''<tr>
                    Using tTr As New Framework.UI.Navajo.Base.Tables.tagTr(tTElement)

                      '''Icona
                      Using tTh As New Framework.UI.Navajo.Base.Tables.tagTh(tTr, String.Empty, String.Empty)
                        If Not String.IsNullOrEmpty(cIconPath) Then
                          Using New Framework.UI.Navajo.Base.tagImg(cIconPath, String.Empty, tTh)
                          End Using
                        End If 'Not String.IsNullOrEmpty(cIconPath)
                      End Using 'tTh

                      '''Etichetta
                      Using tTh As New Framework.UI.Navajo.Base.Tables.tagTh(tTr)
                        ' Database text is appended with the Dirty content flag, unlike the
                        ' localised labels; a null column leaves its cell empty.
                        If Not tNorma.IsCINull Then tTh.Tags.Append(tNorma.CI, Framework.UI.Navajo.Core.Enums.enStringContent.Dirty)
                      End Using 'tTh

                      '''Area
                      Using tTd As New Framework.UI.Navajo.Base.Tables.tagTd(tTr)
                        If Not tNorma.IsAreaNull Then tTd.Tags.Append(tNorma.Area, Framework.UI.Navajo.Core.Enums.enStringContent.Dirty)
                      End Using 'tTd

                      '''Descrizione
                      Using tTd As New Framework.UI.Navajo.Base.Tables.tagTd(tTr)
                        If Not tNorma.IsDSNull Then tTd.Tags.Append(tNorma.DS, Framework.UI.Navajo.Core.Enums.enStringContent.Dirty)
                      End Using 'tTd

                      '''<td class="last">
                      Using tTd As New Framework.UI.Navajo.Base.Tables.tagTd(tTr)

                        '''button class="btn btn-default btn-sm"
                        Using tButton =
                          New Web.Core.Bootstrap.Base.tagBsButton(Framework.UI.Navajo.Core.Enums.enButtonType.button _
                            , Web.Core.Bootstrap.Core.Enums.enBsButtonOptions.btn_default _
                            , Web.Core.Bootstrap.Core.Enums.enBsButtonSizes.sm_small _
                            , tTd _
                            , New Framework.UI.Navajo.Core.clNavajoTagAttribute("onclick", Framework.UI.Navajo.Base.tagButton.OnClickNavigateNavajo(
                                  Me.Parent.CreateDelegateURL(Of Object)(AddressOf Macchine.Core.Bridge.WinManager_OpenDoc _
                                                                         , BaseApp.GetString("Apri") _
                                                                         , New Framework.UI.Navajo.Uri.clDictionaryResolver From {{"sObject", "Norma"}, {"gGUID", tNorma.GUID.ToString}})
                              )))

                          ' The open button's URL routes to WinManager_OpenDoc with sObject
                          ' "Norma" and gGUID set to this rule's GUID, so each row opens its own
                          ' rule.
                          Using tFa As New Web.Pages.Gentelella.Base.tagGnFAwesome(Web.Pages.Gentelella.Core.Enums.enSymbolsAwesome.fa_folder_open, tButton)
                          End Using
                          tButton.Tags.Append(BaseApp.GetString("Apri"))

                        End Using 'tButton
                      End Using 'tTd

                    End Using 'tTr

                  End If 'tNorma IsNot Nothing

                Next 'tNormaRel

              End Using 'tTElement

            End Using 'tTable
            '''</div>
          Else

            '''Mostro il messaggio
            Using tJumbotron As New Framework.UI.Navajo.Base.tagDiv(tDivXPanel.XContent, "jumbotron")
              ' This empty state appears only when aNormeApplicate is Nothing or empty, not when
              ' it holds only rows without a linked rule.
              Using tH1 As New Framework.UI.Navajo.Base.tagH(1, tJumbotron)
                tH1.Tags.Append(BaseApp.GetString("Nessuna norma selezionata"))
              End Using

              ' Users who are not guests get a prompt and a large button carrying the same
              ' cOnClick; guests get a message that they lack the privileges to edit.
              If clUtente.CurrentUser.Ruolo <> enRuoliUtente.Ospite Then
                Using tP As New Framework.UI.Navajo.Base.tagP(tJumbotron)
                  tP.Tags.Append(BaseApp.GetString("Fai click sul pulsante seguente per selezionare una o più norme applicate."))
                  tP.Tags.AppendRow()
                  '''button class="btn btn-default btn-lg"

                  Using tButton = New Web.Core.Bootstrap.Base.tagBsButton(Framework.UI.Navajo.Core.Enums.enButtonType.button _
                      , Web.Core.Bootstrap.Core.Enums.enBsButtonOptions.btn_default _
                      , Web.Core.Bootstrap.Core.Enums.enBsButtonSizes.lg_large _
                      , tJumbotron _
                      , New Framework.UI.Navajo.Core.clNavajoTagAttribute("onclick", cOnClick))

                    Using tFa As New Web.Pages.Gentelella.Base.tagGnFAwesome(Web.Pages.Gentelella.Core.Enums.enSymbolsAwesome.fa_pencil_square, tButton)
                    End Using
                    tButton.Tags.Append(BaseApp.GetString("Modifica selezione"))

                  End Using 'tButton

                End Using 'tP
              Else
                Using tP As New Framework.UI.Navajo.Base.tagP(tJumbotron)
                  tP.Tags.Append(BaseApp.GetString("Il tuo utente non dispone di adeguati privilegi per modificare la selezione di norme."))
                End Using 'tP
              End If 'clUtente.CurrentUser.Ruolo
            End Using 'tJumbotron

          End If 'aNormeApplicate IsNot Nothing AndAlso aNormeApplicate.Length > 0

          '''</div>
        End Using 'tXPanelXContents

      Catch ex As Exception
        ' The exception is logged and not rethrown, so the page carries on without the rest of
        ' this panel.
        BaseApp.Current.GlobalLogger.Append(ex)
      End Try

    End Sub

    ''' <summary>
    ''' Builds the grouped view: the same panel, edit button and empty state as the flat view, but
    ''' the rules are sorted by area and each area gets its own table. Each table's description
    ''' header shows the area name, and its rows have no area column. The open table and body live
    ''' in local variables across loop iterations and are disposed by hand when the area changes and
    ''' after the loop.
    ''' </summary>
    Protected Overridable Sub proGenerateRulesPanelGrouped(ByRef cParent As Framework.UI.Navajo.Core.Interfaces.INavajoTag)

      Try

        '''<div class="x_panel">
        Using tDivXPanel As Web.Pages.Gentelella.Base.tagGnDivXPanel =
          New Web.Pages.Gentelella.Base.tagGnDivXPanel(cParent, BaseApp.GetString("Norme applicate per la macchina"), String.Empty)

          '''Recupera le norme selezionate
          Dim aNormeApplicate() As Datasets.cemfuDataSet.relMacchinaNormaRow = Current.GetrelMacchinaNormaRows()

          Dim cOnClick As String =
            Framework.UI.Navajo.Base.tagButton.OnClickNavigateNavajo(Me.Parent.CreateDelegateURL(Of Object)(AddressOf rules_Edit _
            , BaseApp.GetString("Modifica selezione")))

          '''Proseguo solo se ho delle norme
          If aNormeApplicate IsNot Nothing AndAlso aNormeApplicate.Length > 0 Then

            If clUtente.CurrentUser.Ruolo <> enRuoliUtente.Ospite Then

              '''Modifica
              Using tButton As New Web.Core.Bootstrap.Base.tagBsButton(Framework.UI.Navajo.Core.Enums.enButtonType.button _
                , Web.Core.Bootstrap.Core.Enums.enBsButtonOptions.btn_default _
                , Web.Core.Bootstrap.Core.Enums.enBsButtonSizes.NOT_SET _
                , tDivXPanel.XContent _
                , New Framework.UI.Navajo.Core.clNavajoTagAttribute("onclick", cOnClick))

                Using tFa As New Web.Pages.Gentelella.Base.tagGnFAwesome(Web.Pages.Gentelella.Core.Enums.enSymbolsAwesome.fa_pencil_square, tButton)
                End Using
                tButton.Tags.Append(BaseApp.GetString("Modifica selezione"))
              End Using 'tButton

            End If 'clUtente.CurrentUser.Ruolo

            '''Ordina le norme per area
            Dim tRules = From rel As Datasets.cemfuDataSet.relMacchinaNormaRow In aNormeApplicate
                         Order By If(rel.NormaRow IsNot Nothing AndAlso Not rel.NormaRow.IsAreaNull, rel.NormaRow.Area, String.Empty)
                         Where rel.NormaRow IsNot Nothing
                         Select rel.NormaRow

            '''<div class="table-responsive">
            Dim cActualGroup As String = String.Empty
            ' tTable and tTElement hold the table and body of the area being written. Both stay
            ' Nothing until the first rule arrives, so an empty query result writes no table and,
            ' unlike an empty aNormeApplicate, no empty-state message either.
            Dim tTable As Framework.UI.Navajo.Base.Tables.tagTable = Nothing
            Dim tTElement As Framework.UI.Navajo.Base.Tables.tagTElement = Nothing
            ' Because the query orders by area, each area forms one contiguous run and so one
            ' table. Example: areas "B", "A", null, "A" sort to "", "A", "A", "B" and give three
            ' tables: one with an empty heading, one with two rows and one with one row. The sort
            ' key guards against a Nothing NormaRow and a null Area itself, because ordering runs
            ' before the Where filter.
            For Each tNormaRel As Datasets.cemfuDataSet.NormaRow In tRules

              ' A null Area becomes the empty string, matching the sort key, so null and empty
              ' areas share one group.
              Dim cNewGroup As String = If(tNormaRel.IsAreaNull, String.Empty, tNormaRel.Area)

              '''Se sono usciti dal gruppo
              If tTElement Is Nothing OrElse Not cNewGroup = cActualGroup Then

                '''E' la fine del gruppo attualmente aperto?
                If tTElement IsNot Nothing Then
                  ' The previous area's body is disposed before its table, the reverse of creation
                  ' order, before a new table is started.
                  tTElement.Dispose()
                  tTElement = Nothing
                End If

                If tTable IsNot Nothing Then
                  tTable.Dispose()
                  tTable = Nothing
                End If

                '''<table class="table">
                tTable = New Framework.UI.Navajo.Base.Tables.tagTable(tDivXPanel.XContent, "table table-hover")

                '''<thead>
                '''</thead>
                Using tTElementHead As New Framework.UI.Navajo.Base.Tables.tagTElement(Framework.UI.Navajo.Core.Enums.enTElement.THead, tTable)
                  Using tTr As New Framework.UI.Navajo.Base.Tables.tagTr(tTElementHead)

                    '''icona
                    Using tTh As New Framework.UI.Navajo.Base.Tables.tagTh(tTr)
                    End Using 'tTh

                    '''Etichetta
                    Using tTh As New Framework.UI.Navajo.Base.Tables.tagTh(tTr, String.Empty, String.Empty, "width: 30%")
                    End Using 'tTh

                    '''Descrizione
                    Using tTh As New Framework.UI.Navajo.Base.Tables.tagTh(tTr, String.Empty, String.Empty, "width: 70%")
                      ' The area name goes in the description header, which stands in for the flat
                      ' view's area column; the label header stays empty.
                      tTh.Tags.Append(cNewGroup, Framework.UI.Navajo.Core.Enums.enStringContent.Dirty)
                    End Using 'tTh

                    '''Azione
                    Using tTh As New Framework.UI.Navajo.Base.Tables.tagTh(tTr)
                      tTh.Tags.Append(BaseApp.GetString("Azioni"), Framework.UI.Navajo.Core.Enums.enStringContent.Dirty)
                    End Using 'tTh

                  End Using 'tTr
                End Using 'tTElement

                '''Apre il nuovo gruppo
                tTElement = New Framework.UI.Navajo.Base.Tables.tagTElement(Framework.UI.Navajo.Core.Enums.enTElement.TBody, tTable)

                '''Aggiorna il gruppo attuale
                cActualGroup = cNewGroup

              End If 'cNewGroup <> cActualGroup

              ' Rows go into the body opened for the current area.
              If tTElement IsNot Nothing Then

                Dim cIconPath As String =
                      Parent.Resources.WriteIconIndex(Framework.UI.Icons.absIconManager.Current.GetIconIndexFromLibraryForRow(tNormaRel))

                '''<tr>
                Using tTr As New Framework.UI.Navajo.Base.Tables.tagTr(tTElement)

                  '''Icona
                  Using tTh As New Framework.UI.Navajo.Base.Tables.tagTh(tTr)
                    If Not String.IsNullOrEmpty(cIconPath) Then
                      Using New Framework.UI.Navajo.Base.tagImg(cIconPath, String.Empty, tTh)
                      End Using
                    End If 'Not String.IsNullOrEmpty(cIconPath)
                  End Using 'tTh

                  '''Etichetta
                  Using tTh As New Framework.UI.Navajo.Base.Tables.tagTh(tTr, String.Empty, String.Empty, "width: 30%")
                    If Not tNormaRel.IsCINull Then tTh.Tags.Append(tNormaRel.CI, Framework.UI.Navajo.Core.Enums.enStringContent.Dirty)
                  End Using 'tTh

                  '''Descrizione
                  Using tTd As New Framework.UI.Navajo.Base.Tables.tagTd(tTr, String.Empty, String.Empty, "width: 70%")
                    ' The 30% and 70% widths match the group header's columns so rows line up
                    ' under it.
                    If Not tNormaRel.IsDSNull Then tTd.Tags.Append(tNormaRel.DS, Framework.UI.Navajo.Core.Enums.enStringContent.Dirty)
                  End Using 'tTd

                  '''<td class="last">
                  Using tTd As New Framework.UI.Navajo.Base.Tables.tagTd(tTr)

                    '''button class="btn btn-default btn-sm"
                    Using tButton =
                      New Web.Core.Bootstrap.Base.tagBsButton(Framework.UI.Navajo.Core.Enums.enButtonType.button _
                        , Web.Core.Bootstrap.Core.Enums.enBsButtonOptions.btn_default _
                        , Web.Core.Bootstrap.Core.Enums.enBsButtonSizes.sm_small _
                        , tTd _
                        , New Framework.UI.Navajo.Core.clNavajoTagAttribute("onclick", Framework.UI.Navajo.Base.tagButton.OnClickNavigateNavajo(
                              Me.Parent.CreateDelegateURL(Of Object)(AddressOf Macchine.Core.Bridge.WinManager_OpenDoc _
                                                                     , BaseApp.GetString("Apri") _
                                                                     , New Framework.UI.Navajo.Uri.clDictionaryResolver From {{"sObject", "Norma"}, {"gGUID", tNormaRel.GUID.ToString}})
                          )))

                      ' As in the flat view, the open button carries this rule's GUID.
                      Using tFa As New Web.Pages.Gentelella.Base.tagGnFAwesome(Web.Pages.Gentelella.Core.Enums.enSymbolsAwesome.fa_folder_open, tButton)
                      End Using
                      tButton.Tags.Append(BaseApp.GetString("Apri"))

                    End Using 'tButton
                  End Using 'tTd

                End Using 'tTr
              End If 'tTElement IsNot Nothing

            Next 'tNorma
            '''</div>

            '''Sono rimasto aperto?
            If tTElement IsNot Nothing Then
              ' The last area's body and table are still open after the loop and are disposed
              ' here, body first.
              tTElement.Dispose()
              tTElement = Nothing
            End If

            If tTable IsNot Nothing Then
              tTable.Dispose()
              tTable = Nothing
            End If

          Else

            '''Mostro il messaggio
            Using tJumbotron As New Framework.UI.Navajo.Base.tagDiv(tDivXPanel.XContent, "jumbotron")
              Using tH1 As New Framework.UI.Navajo.Base.tagH(1, tJumbotron)
                tH1.Tags.Append(BaseApp.GetString("Nessuna norma selezionata"))
              End Using

              ' Same role split as the flat view's empty state: users who are not guests get the
              ' edit button, guests a privilege message.
              If clUtente.CurrentUser.Ruolo <> enRuoliUtente.Ospite Then
                Using tP As New Framework.UI.Navajo.Base.tagP(tJumbotron)
                  tP.Tags.Append(BaseApp.GetString("Fai click sul pulsante seguente per selezionare una o più norme applicate."))
                  tP.Tags.AppendRow()
                  '''button class="btn btn-default btn-lg"

                  Using tButton = New Web.Core.Bootstrap.Base.tagBsButton(Framework.UI.Navajo.Core.Enums.enButtonType.button _
                      , Web.Core.Bootstrap.Core.Enums.enBsButtonOptions.btn_default _
                      , Web.Core.Bootstrap.Core.Enums.enBsButtonSizes.lg_large _
                      , tJumbotron _
                      , New Framework.UI.Navajo.Core.clNavajoTagAttribute("onclick", cOnClick))

                    Using tFa As New Web.Pages.Gentelella.Base.tagGnFAwesome(Web.Pages.Gentelella.Core.Enums.enSymbolsAwesome.fa_pencil_square, tButton)
                    End Using
                    tButton.Tags.Append(BaseApp.GetString("Modifica selezione"))

                  End Using 'tButton

                End Using 'tP
              Else
                Using tP As New Framework.UI.Navajo.Base.tagP(tJumbotron)
                  tP.Tags.Append(BaseApp.GetString("Il tuo utente non dispone di adeguati privilegi per modificare la selezione di norme."))
                End Using 'tP
              End If 'clUtente.CurrentUser.Ruolo
            End Using 'tJumbotron

          End If 'aNormeApplicate IsNot Nothing AndAlso aNormeApplicate.Length > 0

          '''</div>
        End Using 'tXPanelXContents

      Catch ex As Exception
        ' Same handling as the flat view: the exception is logged and not rethrown.
        BaseApp.Current.GlobalLogger.Append(ex)
      End Try

    End Sub

  End Class

End Namespace
