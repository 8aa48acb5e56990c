' Renders the HTML of the print-engine pages for one machinery (clPrintMachinery) or for a
' multi-machine job (clPrintJob). The pages are report selection tables grouped from
' FascicoloTecnico rows, a queue table with the state of each report, a progress bar, a state
' banner and a dictionary of error alerts. Most markup elements are Navajo tags created inside
' their parent tag within a Using block, so the nesting of the output follows the nesting of those
' blocks. The public overrides build the panels and hand rows, headers and buttons to the
' protected pro* members. Those members bind each button to a delegate URL that carries row and
' report GUIDs to handlers such as report_Add or report_Export. Exceptions in most builders are
' caught and logged under 'PrintEngine', and markup already written stays in the output.
#Region "Imports"

Imports System.Text

Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Events
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Base.Tables
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Uri
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Macchine.Reports
Imports Jallavik.Macchine.Web.Core.Bootstrap.Base
Imports Jallavik.Macchine.Web.Core.Bootstrap.Components
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums
Imports Jallavik.Macchine.Web.Pages.Gentelella.Base
Imports Jallavik.Macchine.Web.Pages.Gentelella.Core.Enums
Imports Jallavik.Macchine.Web.Pages.UI.Managers
Imports Jallavik.Macchine.Web.Pages.Core
Imports Jallavik.Macchine.Web.Pages.Core.Interfaces
Imports Jallavik.Macchine.Web.Pages.Core.Enums
Imports Jallavik.Macchine.Web.Core

#End Region

Namespace Gentelella.Core

' PRINT ENGINE

#Region "Manager"

    ''' <summary>
    ''' Manager del Print-Engine (Stampa con un form a griglia = view.style='RowSpanN').
    ''' </summary>
    Partial Public Class clPrintEngineManager
        Inherits absPrintEngineManager

#Region "Properties"

        ''' <summary>
        ''' View-style keys compared against sViewStyle in the machinery GenerateSelectionTable.
        ''' RowSpanN writes a document row followed by one row per report; RowSingle puts the
        ''' document and its report buttons into a single row.
        ''' </summary>
        Public Const VIEW_STYLE_ROWSPAN_N As String = "RowSpanN"
        Public Const VIEW_STYLE_ROWSINGLE As String = "RowSingle"

#End Region

#Region "Gentelella specific"

#Region "GenerateSelectionTable"

        ''' <summary>
        ''' Crea la tabella di selezione dei report per la stampa di una macchina
        ''' </summary>
        ''' <param name="cSelection">istanza corrente di oggetto clPrintMachinery</param>
        ''' <param name="rowCurrent">riga relativa alla macchina</param>
        ''' <returns>numero di report da stampare</returns>
        Public Overrides Function GenerateSelectionTable(
            ByRef cParent As INavajoTag,
            ByRef cSelection As clPrintMachinery,
            ByRef rowCurrent As cemfuDataSet.MacchinaRow) As Integer

            ' The report count is read from the selection before anything is rendered and is
            ' returned unchanged, even when rendering fails and is caught below. The caller's
            ' count therefore does not depend on how many rows were actually drawn.
            Dim iTotReports As Integer = cSelection.ReportCount
            ' The style starts as RowSpanN and is not reassigned in this method, so each document
            ' goes to proGenerateSelectionTableRowSpanN.
            Dim sViewStyle As String = VIEW_STYLE_ROWSPAN_N

            Try
                ' The panel encloses everything this method writes. Its XContent receives the main
                ' action buttons and then one table per group of documents, all inside this Using
                ' block.
                Using cPanel As New tagGnDivXPanel(cParent,
                                                   BaseApp.GetString("Documenti del Fascicolo Tecnico"),
                                                   BaseApp.GetString("Seleziona i report da aggiungere alla stampa o esportazione"))

                    Dim dtTipoFT As DataTable
                    ' Lookup table of document types, searched below with the upper-cased Tipo;
                    ' its DS column supplies the heading of each group. DataRowCollection.Find
                    ' needs a primary key on the table, otherwise it throws and the catch at the
                    ' end only logs the error.
                    dtTipoFT = BaseApp.Current.LocaleDataSet.Tables("TipoFascicoloTecnico")

                    ' Escludo i record nascosti (stato 'HID') e ordino per posizione nell'albero
                    Dim arrFT = rowCurrent.GetFascicoloTecnicoRows _
                                .Where(Function(rowFT)
                                           Dim sTipoFT As String = If(rowFT.IsTipoNull, "", rowFT.Tipo)
                                           ' A null Stato counts as 'CRE' for chapter rows (Tipo
                                           ' 'CAP') and as 'HID' for every other type, so a row
                                           ' with no status is shown only if it is a chapter. A
                                           ' row with an explicit Stato is kept whatever its type,
                                           ' unless that Stato is 'HID'.
                                           Dim sStato As String = If(rowFT.IsStatoNull, If(sTipoFT = "CAP", "CRE", "HID"), rowFT.Stato)
                                           Return sStato <> "HID"
                                       End Function) _
                                .OrderBy(Function(rowFT)
                                             Dim sTipoFT As String = If(rowFT.IsTipoNull, String.Empty, rowFT.Tipo.ToUpperInvariant)
                                             Dim rowTipoDS As DataRow = dtTipoFT.Rows.Find(sTipoFT)
                                             If rowTipoDS IsNot Nothing AndAlso rowTipoDS.IsNull("Order") = False Then
                                                 Dim iOrder As Integer = CInt(rowTipoDS("Order"))
                                             End If
                                             ' The value returned here is the sort key: NodoSX in
                                             ' ascending order, with a null NodoSX counted as 0.
                                             Return If(rowFT.IsNodoSXNull, 0, rowFT.NodoSX)
                                         End Function)

                    ' Riepilogo FT
                    If arrFT IsNot Nothing Then

                        ' arrFT is a deferred LINQ query, so Count runs the filter and the sort
                        ' here and the For Each below runs them again. An empty result leaves the
                        ' panel with no buttons and no tables.
                        If arrFT.Count > 0 Then

                            ' The main buttons (print, export, save, clear, default selection) and
                            ' the summary sentence are written before any table. The button-group
                            ' id is PRINT_ENGINE_SELECTION_MAC formatted with the machinery GUID,
                            ' and the export format of the selection decides the export labels.
                            Me.proGenerateButtonsMainActions(cPanel.XContent,
                                                             cSelection,
                                                             iTotReports,
                                                             String.Format(PRINT_ENGINE_SELECTION_MAC, cSelection.MachineryGuid.ToString),
                                                             cSelection.ExportFileFormat)

                            ' Group state carried across iterations: sTipoDS is the heading of the
                            ' table now open, and cTable and cTElement are that table and its
                            ' body. They start empty, so the first rendered row always opens a
                            ' table.
                            Dim sTipoDS As String = String.Empty
                            Dim cTable As tagTable = Nothing
                            Dim cTElement As tagTElement = Nothing

                            For Each rowFT In arrFT

                                ' Determino il titolo del gruppo di documenti
                                Dim guidFT As Guid = rowFT.GUID
                                Dim sTipoFT As String = If(rowFT.IsTipoNull, String.Empty, rowFT.Tipo.ToUpperInvariant)
                                ' The heading of this row is looked up with the upper-cased Tipo
                                ' in TipoFascicoloTecnico, using its DS column; a null Tipo
                                ' searches for an empty key. Example: Tipo 'ft1' becomes 'FT1'. If
                                ' no lookup row exists or its DS is empty, the Select Case below
                                ' supplies 'Fascicolo Tecnico'.
                                Dim rowTipoDS As DataRow = dtTipoFT.Rows.Find(sTipoFT)
                                Dim sNuovoTipoDS As String = If(rowTipoDS Is Nothing, String.Empty, rowTipoDS("DS").ToString)
                                If String.IsNullOrEmpty(sNuovoTipoDS) Then
                                    Select Case sTipoFT
                                        Case "FT1", "FT2"
                                            sNuovoTipoDS = BaseApp.GetString("Fascicolo Tecnico")
                                        Case "FT3"
                                            sNuovoTipoDS = BaseApp.GetString("Documentazione Tecnica")
                                        Case Else
                                            ' Types other than FT1, FT2 and FT3 that have no DS
                                            ' heading get one only when the row is a chapter
                                            ' (IsCapitolo). Otherwise sNuovoTipoDS stays empty and
                                            ' the next check skips the row.
                                            If rowFT.IsCapitolo Then
                                                sNuovoTipoDS = BaseApp.GetString("Separatore di sezione")
                                            End If
                                    End Select
                                End If

                                If Not String.IsNullOrEmpty(sNuovoTipoDS) Then

                                    ' Only rows with a matching clPrintDocument in the selection,
                                    ' found by the row GUID, are rendered. Skipped rows leave
                                    ' sTipoDS untouched, so they never split a group.
                                    Dim cDocument = cSelection.Documents(guidFT)

                                    If cDocument IsNot Nothing Then

                                        ' A new table starts whenever the heading differs from the
                                        ' heading of the previous rendered row. Grouping is by
                                        ' consecutive runs in NodoSX order, not by distinct
                                        ' heading: headings A, B, A produce three tables, and the
                                        ' third repeats A's header.
                                        If sNuovoTipoDS <> sTipoDS Then

                                            ' Chiudo la tabella e ne creo una nuova
                                            If cTElement IsNot Nothing Then cTElement.Dispose() : cTElement = Nothing
                                            ' The body is disposed before its table, the same
                                            ' inner-before-outer order that nested Using blocks
                                            ' give elsewhere in this class.
                                            If cTable IsNot Nothing Then cTable.Dispose() : cTable = Nothing

                                            cTable = New tagTable(cPanel.XContent, "table table-hover")

                                            ' The header has five columns with the group heading
                                            ' in the wide one, matching the five cells per
                                            ' document row written by the RowSpanN and RowSingle
                                            ' builders.
                                            Me.proGenerateSelectionTableHead(cTable, sNuovoTipoDS)

                                            cTElement = New tagTElement(enTElement.tBody, cTable)

                                            sTipoDS = sNuovoTipoDS
                                        End If

                                        If cTElement IsNot Nothing Then

                                            If sViewStyle = VIEW_STYLE_ROWSINGLE Then

                                                ' The three-argument RowSingle overload passes no
                                                ' machinery and no type label. The row therefore has
                                                ' no machinery cell and uses an 80% notes column,
                                                ' which fits the five-column header.
                                                Me.proGenerateSelectionTableRowSingle(cTElement,
                                                                                      rowFT,
                                                                                      cDocument)

                                            Else 'sViewStyle = VIEW_STYLE_ROWSPAN_N

                                                ' Writes one document row plus one extra row for
                                                ' each report of this document, all into the body of
                                                ' the current group table.
                                                Me.proGenerateSelectionTableRowSpanN(cTElement,
                                                                                     rowFT,
                                                                                     cDocument)

                                            End If

                                        End If

                                    End If

                                End If

                            Next

                            ' Closes the last group's body and table after the loop; inside the
                            ' loop they are closed only when a new group opens.
                            If cTElement IsNot Nothing Then cTElement.Dispose() : cTElement = Nothing
                            If cTable IsNot Nothing Then cTable.Dispose() : cTable = Nothing

                        End If

                    End If

                End Using

            Catch ex As Exception
                ' Errors are only logged. The panel and any tables already written stay in the
                ' output, and the report count read at the start is still returned.
                BaseApp.Current.GlobalLogger.Append("PrintEngine", ex)
            End Try

            Return iTotReports

        End Function

        ''' <summary>
        ''' Crea la tabella di selezione dei report per la stampa multipla di un lavoro.
        ''' </summary>
        ''' <param name="cSelection">istanza corrente di oggetto clPrintJob</param>
        ''' <param name="dsDataSource">Dataset sorgente del Fascicolo Tecnico</param>
        ''' <returns>numero di report da stampare</returns>
        Public Overrides Function GenerateSelectionTable(
            ByRef cParent As INavajoTag,
            ByRef cSelection As clPrintJob,
            ByRef dsDataSource As cemfuDataSet) As Integer

            ' As in the machinery overload, the count is taken before rendering and returned
            ' unchanged. Here it also fills the panel subtitle: 12 gives '12 report nella
            ' selezione' after GetStringFormat.
            Dim iTotReports As Integer = cSelection.ReportCount

            Try
                Using cPanel As New tagGnDivXPanel(cParent,
                                                   cSelection.FullName,
                                                   BaseApp.GetStringFormat("{0} report nella selezione", iTotReports))

                    Dim dtTipoFT As DataTable
                    dtTipoFT = BaseApp.Current.LocaleDataSet.Tables("TipoFascicoloTecnico")

                    ' seleziono i record associati a una macchina
                    Dim arrFT = dsDataSource.FascicoloTecnico _
                                .Where(Function(rowFT)
                                           ' Rows not attached to a machine are dropped, because
                                           ' the sorting, the grouping and the machinery lookup
                                           ' all go through MacchinaRow.
                                           Return rowFT.MacchinaRow IsNot Nothing
                                       End Function) _
                                .OrderBy(Function(rowFT)
                                             ' The machinery grouping below depends on this sort.
                                             ' Each machine's rows stay adjacent: machines with the
                                             ' same CI value are then ordered by GUID. A null CI sorts
                                             ' as an empty string, ahead of the others.
                                             Return If(rowFT.MacchinaRow.IsCINull, String.Empty, rowFT.MacchinaRow.CI)
                                         End Function) _
                                .ThenBy(Function(rowFT)
                                            Return rowFT.MacchinaRow.GUID
                                        End Function) _
                                .ThenBy(Function(rowFT)
                                            ' Within one machine, documents follow NodoSX order,
                                            ' with a null NodoSX counted as 0.
                                            Return If(rowFT.IsNodoSXNull, 0, rowFT.NodoSX)
                                        End Function) _
                                .Select(Function(rowFT)
                                            Return rowFT
                                        End Function)

                    ' Riepilogo FT
                    If arrFT IsNot Nothing Then

                        If arrFT.Count > 0 Then

                            ' Grouping state: rowLastMachinery is the machine of the previous row,
                            ' oLastPrintMachinery is its print object, and bGenerateMachineryRow
                            ' says whether the current row is the first of its machine in sort
                            ' order.
                            Dim rowLastMachinery As cemfuDataSet.MacchinaRow = Nothing
                            Dim oLastPrintMachinery As clPrintMachinery = Nothing
                            Dim bGenerateMachineryRow As Boolean = True
                            Dim cDocument As clPrintDocument

                            ' PULSANTI PRINCIPALI
                            Me.proGenerateButtonsMainActions(cPanel.XContent,
                                                             cSelection,
                                                             iTotReports,
                                                             String.Format(PRINT_ENGINE_SELECTION_JOB, cSelection.JobGuid.ToString),
                                                             cSelection.ExportFileFormat)

                            ' A single table holds every machine. Its six-column header matches
                            ' the RowSingle layout that includes a machinery cell.
                            Using cTable As New tagTable(cPanel.XContent, "table table-hover")

                                Me.proGenerateJobListHead(cTable)

                                Using cTElement As New tagTElement(enTElement.tBody, cTable)

                                    For Each rowFT As cemfuDataSet.FascicoloTecnicoRow In arrFT

                                        Dim rowMacchinaRow As cemfuDataSet.MacchinaRow = rowFT.MacchinaRow

                                        If rowMacchinaRow IsNot Nothing Then
                                            ' A machine change is detected by reference, so
                                            ' grouping depends on each machine's rows being
                                            ' adjacent after the sort. On a change, the print
                                            ' object is fetched from cSelection.Machineries by
                                            ' GUID. When that yields Nothing, every row of that
                                            ' machine fails the check further down and is skipped.
                                            If rowMacchinaRow IsNot rowLastMachinery Then
                                                ' se è cambiata la macchina, ricavo i relativi report
                                                oLastPrintMachinery = cSelection.Machineries(rowMacchinaRow.GUID)
                                                ' The flag is raised on the first row of each
                                                ' machine in sort order, whether or not that row
                                                ' passes the heading and document checks below.
                                                bGenerateMachineryRow = True
                                                rowLastMachinery = rowMacchinaRow
                                            Else
                                                ' se la macchina non è cambiata, non mostro la riga descrittiva
                                                bGenerateMachineryRow = False
                                            End If
                                        End If


                                        If oLastPrintMachinery IsNot Nothing Then

                                            ' Determino il titolo del gruppo di documenti
                                            Dim guidFT As Guid = rowFT.GUID
                                            Dim sTipoFT As String = If(rowFT.IsTipoNull, String.Empty, rowFT.Tipo.ToUpperInvariant)
                                            Dim rowTipoDS As DataRow = dtTipoFT.Rows.Find(sTipoFT)
                                            Dim sTipoDS As String = If(rowTipoDS Is Nothing, String.Empty, rowTipoDS("DS").ToString)
                                            ' The heading rule here differs from the machinery
                                            ' overload. Only the DS lookup is used, and any Tipo
                                            ' starting with 'FT' falls back to 'Fascicolo
                                            ' Tecnico'; there is no FT3 or chapter case. A row
                                            ' whose type has no DS and does not start with 'FT' is
                                            ' skipped, and the heading is shown under the document
                                            ' name instead of as a table header.
                                            If String.IsNullOrEmpty(sTipoDS) AndAlso sTipoFT.StartsWith("FT") Then
                                                sTipoDS = BaseApp.GetString("Fascicolo Tecnico")
                                            End If

                                            If Not String.IsNullOrEmpty(sTipoDS) Then

                                                cDocument = oLastPrintMachinery.Documents(guidFT)

                                                If cDocument IsNot Nothing Then

                                                    If bGenerateMachineryRow Then
                                                        ' The first row of a machine passes the print
                                                        ' object, so RowSingle writes the machinery cell
                                                        ' with the machine's CountLastSync as its span
                                                        ' argument. Later rows of the same machine pass
                                                        ' Nothing and write no machinery cell.
                                                        Me.proGenerateSelectionTableRowSingle(cTElement,
                                                                                              oLastPrintMachinery,
                                                                                              rowFT,
                                                                                              cDocument,
                                                                                              sTipoDS)
                                                    Else
                                                        Me.proGenerateSelectionTableRowSingle(cTElement,
                                                                                              Nothing,
                                                                                              rowFT,
                                                                                              cDocument,
                                                                                              sTipoDS)
                                                    End If

                                                End If

                                            End If

                                        End If

                                    Next

                                End Using

                            End Using

                        End If

                    End If

                End Using

            Catch ex As Exception
                ' Same handling as the machinery overload: the error is logged, partial markup
                ' stays, and the precomputed count is returned.
                BaseApp.Current.GlobalLogger.Append("PrintEngine", ex)
            End Try

            Return iTotReports

        End Function

#End Region

#Region "GenerateQueueTable"

        ''' <summary>
        ''' Crea la tabella delle stampe flaggate per la stampa.
        ''' </summary>
        ''' <param name="cSelection">oggetto clPrintMachinery o clPrintJob su cui effettuare la ricerca</param>
        ''' <returns>numero di report accodati</returns>
        Public Overrides Function GenerateQueueTable(
            ByRef cParent As INavajoTag,
            ByRef cSelection As ISupportPrintReportQueue) As Integer

            ' Counts the queue rows actually rendered. It also serves as the order number passed
            ' to each row, so the first row gets 0 and shows an empty order cell, and later rows
            ' show 1, 2 and so on.
            Dim iReturnValue As Integer = 0

            Try
                Dim oEngine As clPrintEngine = Me.Engine

                ' The panel is built only when there is something to show: a non-empty queue, or a
                ' report the engine is processing now. With neither, nothing is written and 0 is
                ' returned.
                If ((cSelection.PrintReportQueue IsNot Nothing) AndAlso (cSelection.PrintReportQueue.Count > 0)) OrElse
                   ((oEngine IsNot Nothing) AndAlso (oEngine.CurrentReport IsNot Nothing)) Then

                    Dim sHeader As String = String.Empty
                    Dim sSmall As String = String.Empty
                    Dim dicStates As Dictionary(Of enPrintReportState, String) = Nothing
                    ' Whether the selection is a job decides the header columns. The row builder
                    ' makes the same choice from each report's machinery having a parent job, so
                    ' the two match when the queued reports belong to this selection.
                    Dim cPrintJob As clPrintJob = TryCast(cSelection, clPrintJob)

                    ' Fills the panel title, the subtitle and the state-to-label dictionary
                    ' according to the selection's current operation. Every row then reads
                    ' dicStates to print its state text.
                    Me.proGetStringsQueueTable(cSelection, sHeader, sSmall, dicStates)

                    Using cPanel As New tagGnDivXPanel(cParent, sHeader, sSmall)

                        Using cTable As New tagTable(cPanel.XContent, "table table-hover")

                            Using cTElement As New tagTElement(enTElement.tHead, cTable)
                                Using oRow As New tagTr(cTElement)
                                    Using oTh As New tagTh(oRow)
                                        oTh.Tags.Append(BaseApp.GetString("Ordine"))
                                    End Using
                                    Using oTh As New tagTh(oRow, String.Empty, String.Empty, "width: 20%")
                                        oTh.Tags.Append(BaseApp.GetString("Documento"))
                                    End Using
                                    ' Column widths: a machinery selection gets Documento 20%,
                                    ' Report 60% and Stato 20%; a job splits the 60% into Macchina
                                    ' 30% and Report 30%. The last, empty header matches the empty
                                    ' cell written at the end of each row.
                                    If cPrintJob Is Nothing Then
                                        Using oTh As New tagTh(oRow, String.Empty, String.Empty, "width: 60%")
                                            oTh.Tags.Append(BaseApp.GetString("Report"))
                                        End Using
                                    Else
                                        Using oTh As New tagTh(oRow, String.Empty, String.Empty, "width: 30%")
                                            oTh.Tags.Append(BaseApp.GetString("Macchina"))
                                        End Using
                                        Using oTh As New tagTh(oRow, String.Empty, String.Empty, "width: 30%")
                                            oTh.Tags.Append(BaseApp.GetString("Report"))
                                        End Using
                                    End If
                                    Using oTh As New tagTh(oRow, String.Empty, String.Empty, "width: 20%")
                                        oTh.Tags.Append(BaseApp.GetString("Stato"))
                                    End Using
                                    Using oTh As New tagTh(oRow)
                                    End Using
                                End Using
                            End Using

                            Using cTElement As New tagTElement(enTElement.tBody, cTable)

                                ' Report corrente
                                If (oEngine IsNot Nothing) AndAlso (oEngine.CurrentReport IsNot Nothing) Then
                                    ' The engine's current report comes first with index 0, so its
                                    ' order cell is blank; the queue follows. Example: a current
                                    ' report plus 3 queued reports gives rows numbered blank, 1,
                                    ' 2, 3 and a return value of 4. With no current report, 3
                                    ' queued reports show blank, 1, 2 and return 3.
                                    If Me.proGenerateQueueTableRowSingle(cTElement,
                                                                         oEngine.CurrentReport,
                                                                         iReturnValue,
                                                                         dicStates) Then
                                        iReturnValue += 1
                                    End If
                                End If

                                ' Coda
                                If cSelection.PrintReportQueue IsNot Nothing Then
                                ' A report whose document or machinery is missing is not rendered
                                ' and does not advance the counter, so the rows that follow keep
                                ' consecutive numbers.
                                For Each cQueueItem As clPrintReport In cSelection.PrintReportQueue
                                    If Me.proGenerateQueueTableRowSingle(cTElement,
                                                                         cQueueItem,
                                                                         iReturnValue,
                                                                         dicStates) Then
                                        iReturnValue += 1
                                    End If
                                Next
                                End If

                            End Using

                        End Using

                    End Using

                End If

            Catch ex As Exception
                ' On an exception the count reached so far is returned, and the rows already
                ' written stay in the table.
                BaseApp.Current.GlobalLogger.Append("PrintEngine", ex)
            End Try

            Return iReturnValue

        End Function

        ''' <summary>
        ''' Crea il pannello di avanzamento della coda.
        ''' </summary>
        ''' <param name="cParent">Oggetto navajo</param>
        ''' <returns>True se il pannello è stato creato</returns>
        Public Overrides Function GenerateQueueProgressBar(ByRef cParent As INavajoTag) As Boolean

            Dim bReturnValue As Boolean = False

            If Engine IsNot Nothing Then

                ' The engine's dequeue percentage is used three times: as the CSS width, as
                ' aria-valuenow and as the visible text. Example: 37 gives the style 'width: 37%',
                ' aria-valuenow '37' and the label '37%'. Without an engine nothing is written and
                ' False is returned.
                Dim iPercentuage As Integer = Engine.GetDeQueuePercentuage

                Dim sStyle As String = String.Format("width: {0}%", iPercentuage)

                Dim arrAttributes() As clNavajoTagAttribute = New clNavajoTagAttribute() _
                                                              {New clNavajoTagAttribute("role", "progressbar"),
                                                               New clNavajoTagAttribute("aria-valuenow", iPercentuage.ToString),
                                                               New clNavajoTagAttribute("aria-valuemin", "0"),
                                                               New clNavajoTagAttribute("aria-valuemax", "100")}

                ' Bootstrap progress-bar classes with the ARIA progressbar role and fixed 0–100
                ' bounds. The caller supplies the enclosing div with the 'progress' class.
                Using oDiv As New tagDiv(cParent, "progress-bar progress-bar-striped", String.Empty, sStyle, arrAttributes)
                    oDiv.Tags.Append(String.Format("{0}%", iPercentuage))
                End Using

                bReturnValue = True

            End If

            Return bReturnValue

        End Function

#End Region

#Region "GeneratePrintBannerState"

        ''' <summary>
        ''' Builds the Bootstrap alert that shows the machinery's print state. The alert class and
        ''' icon follow CurrentState, and the message uses the print wording only when
        ''' CurrentOperation is exactly Print; any other operation gets the export wording. Returns
        ''' Nothing when the state has no banner or when an exception is caught.
        ''' </summary>
        Public Overrides Function GeneratePrintBannerState(ByRef cSelection As clPrintMachinery) As tagBsDivAlert

            Dim cReturnValue As tagBsDivAlert = Nothing

            Try
                If cSelection IsNot Nothing Then

                    ' The alert id is PRINT_ENGINE_BANNER_MASK formatted with the machinery GUID,
                    ' so the banner of each machinery has its own id.
                    Dim sID As String = String.Format(PRINT_ENGINE_BANNER_MASK, cSelection.MachineryGuid.ToString)

                    Dim sMessage As String = String.Empty
                    Dim oHeader As New tagH(4)
                    Dim oBody As tagF = Nothing
                    Dim oContent As StringBuilder = Nothing

                    ' Mapping: Running gives an info alert with a spinning icon and a progress
                    ' bar; Aborting a warning with a spinner; Ended a success with a check mark;
                    ' Aborted and EndedWithErrors a danger alert with an exclamation icon. Any
                    ' other state gives an info alert with a clock, and only when the selection is
                    ' read-only.
                    Select Case cSelection.CurrentState

                        Case enPrintReportState.Running

                            Dim sIDProgress As String = String.Format(PRINT_ENGINE_PROGRESS_MASK, cSelection.MachineryGuid.ToString)

                            cReturnValue = New tagBsDivAlert(enBsAlertOptions.alert_info, String.Empty, sID)
                            oBody = New tagGnFAwesome(enSymbolsAwesome.fa_spinner, "fa-spin")

                            If cSelection.CurrentOperation = enPrintReportOperations.Print Then
                                sMessage = BaseApp.GetStringFormat("Esecuzione della stampa unione dei documenti per la macchina '{0}' in corso...", cSelection.FullName)
                            Else
                                sMessage = BaseApp.GetStringFormat("Esecuzione dell'esportazione dei documenti per la macchina '{0}' in corso...", cSelection.FullName)
                            End If

                            ' The running banner also carries an empty paragraph and a 'progress'
                            ' div holding the bar. Both are rendered into oContent through a tag
                            ' container and appended under the header as a prebuilt string.
                            oContent = New StringBuilder(1024)
                            Using cContainer As New clNavajoTagContainer(oContent)

                                Using oP As New tagP(cContainer)
                                End Using

                                Using oDiv As New tagDiv(cContainer, "progress", sIDProgress)
                                    ' Reuses the public progress-bar builder. Without an engine
                                    ' nothing goes into the div, leaving an empty progress
                                    ' container.
                                    Me.GenerateQueueProgressBar(oDiv)
                                End Using

                            End Using

                        Case enPrintReportState.Aborting

                            cReturnValue = New tagBsDivAlert(enBsAlertOptions.alert_warning, String.Empty, sID)
                            oBody = New tagGnFAwesome(enSymbolsAwesome.fa_spinner, "fa-spin")

                            If cSelection.CurrentOperation = enPrintReportOperations.Print Then
                                sMessage = BaseApp.GetStringFormat("La stampa unione dei documenti per la macchina '{0}' sta per essere annullata...", cSelection.FullName)
                            Else
                                sMessage = BaseApp.GetStringFormat("L'esportazione dei documenti per la macchina '{0}' sta per essere annullata...", cSelection.FullName)
                            End If

                        Case enPrintReportState.Ended

                            cReturnValue = New tagBsDivAlert(enBsAlertOptions.alert_success, String.Empty, sID)
                            oBody = New tagGnFAwesome(enSymbolsAwesome.fa_check_circle)

                            If cSelection.CurrentOperation = enPrintReportOperations.Print Then
                                sMessage = BaseApp.GetStringFormat("La stampa unione dei documenti per la macchina '{0}' è stata completata con successo.", cSelection.FullName)
                            Else
                                sMessage = BaseApp.GetStringFormat("L'esportazione dei documenti per la macchina '{0}' è stata completata con successo.", cSelection.FullName)
                            End If

                        Case enPrintReportState.Aborted

                            cReturnValue = New tagBsDivAlert(enBsAlertOptions.alert_danger, String.Empty, sID)
                            oBody = New tagGnFAwesome(enSymbolsAwesome.fa_exclamation_circle)

                            If cSelection.CurrentOperation = enPrintReportOperations.Print Then
                                sMessage = BaseApp.GetStringFormat("La stampa unione dei documenti per la macchina '{0}' è stata annullata dall'utente.", cSelection.FullName)
                            Else
                                sMessage = BaseApp.GetStringFormat("L'esportazione dei documenti per la macchina '{0}' è stata annullata dall'utente.", cSelection.FullName)
                            End If

                        Case enPrintReportState.EndedWithErrors

                            cReturnValue = New tagBsDivAlert(enBsAlertOptions.alert_danger, String.Empty, sID)
                            oBody = New tagGnFAwesome(enSymbolsAwesome.fa_exclamation_circle)

                            If cSelection.CurrentOperation = enPrintReportOperations.Print Then
                                sMessage = BaseApp.GetStringFormat("La stampa unione dei documenti per la macchina '{0}' è stata completata con uno o più errori.", cSelection.FullName)
                            Else
                                sMessage = BaseApp.GetStringFormat("L'esportazione dei documenti per la macchina '{0}' è stata completata con uno o più errori.", cSelection.FullName)
                            End If

                        Case Else

                            ' States not listed above, such as InQueue or None, produce a banner
                            ' only when the selection is read-only, and its message says the
                            ' machinery has been queued. Otherwise cReturnValue stays Nothing.
                            If cSelection.IsReadOnly Then
                                cReturnValue = New tagBsDivAlert(enBsAlertOptions.alert_info, String.Empty, sID)
                                oBody = New tagBsFGlyphicon(enBsGlyphicon.glyphicon_time)

                                If cSelection.CurrentOperation = enPrintReportOperations.Print Then
                                    sMessage = BaseApp.GetStringFormat("La macchina '{0}' è stata inserita in coda, a breve inizierà la stampa unione dei documenti...", cSelection.FullName)
                                Else
                                    sMessage = BaseApp.GetStringFormat("La macchina '{0}' è stata inserita in coda, a breve inizierà l'esportazione dei documenti...", cSelection.FullName)
                                End If
                            End If

                    End Select

                    ' Assembly: the icon, then a space and the message inside an h4, then the
                    ' optional progress markup. oHeader and oBody are created with no parent and
                    ' are attached here only when a banner exists.
                    If cReturnValue IsNot Nothing Then
                        If oBody IsNot Nothing Then
                            oHeader.Tags.Add(oBody)
                        End If
                        oHeader.Tags.Append(" " & sMessage, enStringContent.Dirty)
                        cReturnValue.Tags.Add(oHeader)
                        If oContent IsNot Nothing Then
                            cReturnValue.Tags.Append(oContent.ToString)
                        End If
                    End If

                End If

            Catch ex As Exception
                ' Any failure discards the partly built alert and returns Nothing, the same result
                ' as a state with no banner.
                cReturnValue = Nothing
                BaseApp.Current.GlobalLogger.Append("PrintEngine", ex)
            End Try

            Return cReturnValue

        End Function

        ''' <summary>
        ''' Same state mapping and assembly as the machinery overload, but keyed on JobGuid and with
        ''' the job wording in every message.
        ''' </summary>
        Public Overrides Function GeneratePrintBannerState(ByRef cSelection As clPrintJob) As tagBsDivAlert

            Dim cReturnValue As tagBsDivAlert = Nothing

            Try
                If cSelection IsNot Nothing Then

                    Dim sID As String = String.Format(PRINT_ENGINE_BANNER_MASK, cSelection.JobGuid.ToString)

                    Dim sMessage As String = String.Empty
                    Dim oHeader As New tagH(4)
                    Dim oBody As tagF = Nothing
                    Dim oContent As StringBuilder = Nothing

                    Select Case cSelection.CurrentState

                        Case enPrintReportState.Running

                            ' The progress div id is PRINT_ENGINE_PROGRESS_MASK formatted with the
                            ' job GUID, in the same way the machinery overload uses MachineryGuid.
                            Dim sIDProgress As String = String.Format(PRINT_ENGINE_PROGRESS_MASK, cSelection.JobGuid.ToString)

                            cReturnValue = New tagBsDivAlert(enBsAlertOptions.alert_info, String.Empty, sID)
                            oBody = New tagGnFAwesome(enSymbolsAwesome.fa_spinner, "fa-spin")

                            If cSelection.CurrentOperation = enPrintReportOperations.Print Then
                                sMessage = BaseApp.GetStringFormat("Esecuzione del lavoro di stampa unione '{0}' in corso...", cSelection.FullName)
                            Else
                                sMessage = BaseApp.GetStringFormat("Esecuzione del lavoro di esportazione '{0}' in corso...", cSelection.FullName)
                            End If

                            oContent = New StringBuilder(1024)
                            Using cContainer As New clNavajoTagContainer(oContent)

                                Using oP As New tagP(cContainer)
                                End Using

                                Using oDiv As New tagDiv(cContainer, "progress", sIDProgress)
                                    Me.GenerateQueueProgressBar(oDiv)
                                End Using

                            End Using

                        Case enPrintReportState.Aborting

                            cReturnValue = New tagBsDivAlert(enBsAlertOptions.alert_warning, String.Empty, sID)
                            oBody = New tagGnFAwesome(enSymbolsAwesome.fa_spinner, "fa-spin")

                            If cSelection.CurrentOperation = enPrintReportOperations.Print Then
                                sMessage = BaseApp.GetStringFormat("Il lavoro di stampa unione '{0}' sta per essere annullato...", cSelection.FullName)
                            Else
                                sMessage = BaseApp.GetStringFormat("Il lavoro di esportazione '{0}' sta per essere annullato...", cSelection.FullName)
                            End If

                        Case enPrintReportState.Ended

                            cReturnValue = New tagBsDivAlert(enBsAlertOptions.alert_success, String.Empty, sID)
                            oBody = New tagGnFAwesome(enSymbolsAwesome.fa_check_circle)

                            If cSelection.CurrentOperation = enPrintReportOperations.Print Then
                                sMessage = BaseApp.GetStringFormat("Il lavoro di stampa unione '{0}' è stato completato con successo.", cSelection.FullName)
                            Else
                                sMessage = BaseApp.GetStringFormat("Il lavoro di esportazione '{0}' è stato completato con successo.", cSelection.FullName)
                            End If

                        Case enPrintReportState.Aborted

                            cReturnValue = New tagBsDivAlert(enBsAlertOptions.alert_danger, String.Empty, sID)
                            oBody = New tagGnFAwesome(enSymbolsAwesome.fa_exclamation_circle)

                            If cSelection.CurrentOperation = enPrintReportOperations.Print Then
                                sMessage = BaseApp.GetStringFormat("Il lavoro di stampa unione '{0}' è stato annullato dall'utente.", cSelection.FullName)
                            Else
                                sMessage = BaseApp.GetStringFormat("Il lavoro di esportazione '{0}' è stato annullato dall'utente.", cSelection.FullName)
                            End If

                        Case enPrintReportState.EndedWithErrors

                            cReturnValue = New tagBsDivAlert(enBsAlertOptions.alert_danger, String.Empty, sID)
                            oBody = New tagGnFAwesome(enSymbolsAwesome.fa_exclamation_circle)

                            If cSelection.CurrentOperation = enPrintReportOperations.Print Then
                                sMessage = BaseApp.GetStringFormat("Il lavoro di stampa unione '{0}' è stato completato con uno o più errori.", cSelection.FullName)
                            Else
                                sMessage = BaseApp.GetStringFormat("Il lavoro di esportazione '{0}' è stato completato con uno o più errori.", cSelection.FullName)
                            End If

                        Case Else

                            ' States not listed above produce a 'queued' banner only for a
                            ' read-only job; otherwise Nothing is returned.
                            If cSelection.IsReadOnly Then
                                cReturnValue = New tagBsDivAlert(enBsAlertOptions.alert_info, String.Empty, sID)
                                oBody = New tagBsFGlyphicon(enBsGlyphicon.glyphicon_time)

                                If cSelection.CurrentOperation = enPrintReportOperations.Print Then
                                    sMessage = BaseApp.GetStringFormat("Il lavoro '{0}' è stato inserito in coda, a breve inizierà la stampa unione dei documenti...", cSelection.FullName)
                                Else
                                    sMessage = BaseApp.GetStringFormat("Il lavoro '{0}' è stato inserito in coda, a breve inizierà l'esportazione dei documenti...", cSelection.FullName)
                                End If
                            End If

                    End Select

                    If cReturnValue IsNot Nothing Then
                        If oBody IsNot Nothing Then
                            oHeader.Tags.Add(oBody)
                        End If
                        oHeader.Tags.Append(" " & sMessage, enStringContent.Dirty)
                        cReturnValue.Tags.Add(oHeader)
                        If oContent IsNot Nothing Then
                            cReturnValue.Tags.Append(oContent.ToString)
                        End If
                    End If

                End If

            Catch ex As Exception
                ' A failure discards the partial alert, logs the error and returns Nothing.
                cReturnValue = Nothing
                BaseApp.Current.GlobalLogger.Append("PrintEngine", ex)
            End Try

            Return cReturnValue

        End Function


#End Region

#Region "GeneratePrintBannerErrors"

        ''' <summary>
        ''' Ricava gli eventuali errori sui report della macchina.
        ''' </summary>
        ''' <param name="cSelection">Istanza corrente di oggetto clPrintMachinery</param>
        Public Overrides Function GeneratePrintBannerErrors(ByRef cSelection As clPrintMachinery) As Dictionary(Of String, tagBsDivAlert)

            ' The result starts as Nothing and is created when the first alert is added. Nothing
            ' therefore means either no errors or a caught exception.
            Dim oReturnValue As Dictionary(Of String, tagBsDivAlert) = Nothing

            Try
                ' A null selection, or one whose document count at the last sync is 0, goes to the
                ' else branch. That branch returns a single alert under the key 'error' saying
                ' merge printing is not supported.
                If cSelection IsNot Nothing AndAlso cSelection.Documents.CountLastSync > 0 Then

                    ' While the selection is running or aborting, no error alerts are collected
                    ' here and the result stays Nothing.
                    If (cSelection.CurrentState <> enPrintReportState.Running) AndAlso (cSelection.CurrentState <> enPrintReportState.Aborting) Then

                        Dim sLogMessage As String

                        ' APERTURA DOCUMENTI
                        For Each cDocument As clPrintDocument In cSelection.Documents
                            ' Each document's last error log is read with GetAndClearLastErrorLog.
                            ' A non-empty text becomes a danger alert, with the text in a
                            ' paragraph under an h4 that names the document.
                            sLogMessage = cDocument.GetAndClearLastErrorLog
                            If Not String.IsNullOrEmpty(sLogMessage) Then
                                ' Document keys pad QueueOrder to four digits: QueueOrder 3 gives
                                ' 'error-0003'. Dictionary.Add throws on a repeated key, and the
                                ' catch then returns Nothing for the whole call.
                                Dim sKey As String = String.Format("error-{0:0000}", cDocument.QueueOrder)
                                Dim oPre As New tagP()
                                Dim oHead As New tagH(4)
                                Dim oIcon As New tagGnFAwesome(enSymbolsAwesome.fa_exclamation_circle)
                                Dim oMessage As New tagBsDivAlert(enBsAlertOptions.alert_danger)
                                oPre.Tags.Append(sLogMessage)
                                oHead.Tags.Add(oIcon)
                                oHead.Tags.Append(" " & BaseApp.GetStringFormat("Si è verificato un errore durante l'apertura del documento '{0}'", cDocument.FullName), enStringContent.Dirty)
                                oMessage.Tags.AddRange(New Object() {oHead, oPre}, False)
                                If oReturnValue Is Nothing Then
                                    oReturnValue = New Dictionary(Of String, tagBsDivAlert)() From {
                                                        {sKey, oMessage}}
                                Else
                                    oReturnValue.Add(sKey, oMessage)
                                End If
                            End If

                            If (cDocument.Reports.Count > 0) Then

                                For Each cReport As clPrintReport In cDocument.Reports

                                    ' OPERAZIONI SUI REPORT
                                    sLogMessage = cReport.GetAndClearLastErrorLog
                                    If Not String.IsNullOrEmpty(sLogMessage) Then
                                        ' Report keys add the report's own QueueOrder: document 3
                                        ' with report 2 gives 'error-0003-0002'. Ordered as
                                        ' strings, this key comes right after the document's own
                                        ' key.
                                        Dim sKey As String = String.Format("error-{0:0000}-{1:0000}", cDocument.QueueOrder, cReport.QueueOrder)
                                        Dim oPre As New tagP()
                                        Dim oHead As New tagH(4)
                                        Dim oIcon As New tagGnFAwesome(enSymbolsAwesome.fa_exclamation_circle)
                                        Dim oMessage As New tagBsDivAlert(enBsAlertOptions.alert_danger)
                                        Dim sMsgHead As String = " "
                                        oPre.Tags.Append(sLogMessage)
                                        oHead.Tags.Add(oIcon)
                                        ' Wording: an operation that is exactly Print gets the
                                        ' print text, any operation carrying the Export flag gets
                                        ' the export text, and anything else, such as Merge alone,
                                        ' gets the generic text.
                                        If cReport.CurrentOperation = enPrintReportOperations.Print Then
                                            sMsgHead &= BaseApp.GetStringFormat("Si è verificato un errore durante la stampa del report '{0}' del documento '{1}'", cReport.ReportTitle, cDocument.FullName)
                                        ElseIf cReport.CurrentOperation.HasFlag(enPrintReportOperations.Export) Then
                                            sMsgHead &= BaseApp.GetStringFormat("Si è verificato un errore durante l'esportazione del report '{0}' del documento '{1}'", cReport.ReportTitle, cDocument.FullName)
                                        Else
                                            sMsgHead &= BaseApp.GetStringFormat("Si è verificato un errore durante l'operazione sul report '{0}' del documento '{1}'", cReport.ReportTitle, cDocument.FullName)
                                        End If
                                        oHead.Tags.Append(sMsgHead, enStringContent.Dirty)
                                        oMessage.Tags.AddRange(New Object() {oHead, oPre}, False)
                                        If oReturnValue Is Nothing Then
                                            oReturnValue = New Dictionary(Of String, tagBsDivAlert)() From {
                                                                {sKey, oMessage}}
                                        Else
                                            oReturnValue.Add(sKey, oMessage)
                                        End If
                                    End If

                                Next

                            End If

                        Next

                        ' After the per-document errors, the queue-owner check may add an 'error'
                        ' warning for an empty queue or for one above the registry limit. It
                        ' receives oReturnValue by reference, so it can create the dictionary when
                        ' none exists yet.
                        Me.proGeneratePrintBannerErrorsQueueOwner(cSelection, oReturnValue)

                    End If

                Else
                    ' Messaggio di errore: manca il Fascicolo Tecnico oppure non ci sono documenti supportati

                    Dim oPre As New tagP()
                    Dim oHead As New tagH(4)
                    Dim oIcon As New tagGnFAwesome(enSymbolsAwesome.fa_exclamation_circle)
                    Dim oMessage As New tagBsDivAlert(enBsAlertOptions.alert_danger)

                    oPre.Tags.Append(BaseApp.GetString("Si è verificato un errore in fase di caricamento dei dati del Fascicolo Tecnico oppure la macchina selezionata non contiene alcun documento supportato per la stampa."))
                    oHead.Tags.Add(oIcon)
                    oHead.Tags.Append(" " & BaseApp.GetString("Funzione di stampa unione non supportata"))
                    oMessage.Tags.AddRange(New Object() {oHead, oPre}, False)

                    ' The fixed key 'error' holds the single alert of this branch; no per-document
                    ' alerts are collected in this case.
                    oReturnValue = New Dictionary(Of String, tagBsDivAlert)() From {
                                            {"error", oMessage}}

                End If

            Catch ex As Exception
                oReturnValue = Nothing
                BaseApp.Current.GlobalLogger.Append("PrintEngine", ex)
            End Try

            Return oReturnValue

        End Function

        ''' <summary>
        ''' Ricava gli eventuali errori sui report di uno o più macchine del lavoro di stampa unione selezionato.
        ''' </summary>
        ''' <param name="cSelection">Istanza corrente di oggetto clPrintJob</param>
        Public Overrides Function GeneratePrintBannerErrors(ByRef cSelection As clPrintJob) As Dictionary(Of String, tagBsDivAlert)

            Dim oReturnValue As Dictionary(Of String, tagBsDivAlert) = Nothing

            Try
                ' Unlike the machinery overload, a null job returns Nothing instead of the 'not
                ' supported' alert.
                If cSelection IsNot Nothing Then

                    ' The documents of every machine in the job are flattened into one sequence;
                    ' Count below enumerates it once and the loop enumerates it again.
                    Dim arrDocuments = cSelection.Machineries.SelectMany(Function(mac) mac.Documents)

                    If arrDocuments IsNot Nothing AndAlso arrDocuments.Count > 0 Then

                        ' As in the machinery overload, nothing is collected while the job is
                        ' running or aborting.
                        If (cSelection.CurrentState <> enPrintReportState.Running) AndAlso (cSelection.CurrentState <> enPrintReportState.Aborting) Then

                            Dim sLogMessage As String

                            ' APERTURA DOCUMENTI
                            For Each cDocument As clPrintDocument In arrDocuments
                                sLogMessage = cDocument.GetAndClearLastErrorLog
                                If Not String.IsNullOrEmpty(sLogMessage) Then
                                    Dim sKey As String = String.Format("error-{0:0000}", cDocument.QueueOrder)
                                    Dim oPre As New tagP()
                                    Dim oHead As New tagH(4)
                                    Dim oIcon As New tagGnFAwesome(enSymbolsAwesome.fa_exclamation_circle)
                                    Dim oMessage As New tagBsDivAlert(enBsAlertOptions.alert_danger)
                                    oPre.Tags.Append(sLogMessage)
                                    oHead.Tags.Add(oIcon)
                                    ' Messages name the document's machine through
                                    ' cDocument.Parent, because documents from several machines
                                    ' are listed together.
                                    oHead.Tags.Append(" " & BaseApp.GetStringFormat("Si è verificato un errore durante l'apertura del documento '{0}' per la macchina '{1}'", cDocument.FullName, cDocument.Parent.FullName), enStringContent.Dirty)
                                    oMessage.Tags.AddRange(New Object() {oHead, oPre}, False)
                                    If oReturnValue Is Nothing Then
                                        oReturnValue = New Dictionary(Of String, tagBsDivAlert)() From {
                                                                {sKey, oMessage}}
                                    Else
                                        oReturnValue.Add(sKey, oMessage)
                                    End If
                                End If

                                If (cDocument.Reports.Count > 0) Then

                                    For Each cReport As clPrintReport In cDocument.Reports

                                        ' OPERAZIONI SUI REPORT
                                        sLogMessage = cReport.GetAndClearLastErrorLog
                                        If Not String.IsNullOrEmpty(sLogMessage) Then
                                            Dim sKey As String = String.Format("error-{0:0000}-{1:0000}", cDocument.QueueOrder, cReport.QueueOrder)
                                            Dim oPre As New tagP()
                                            Dim oHead As New tagH(4)
                                            Dim oIcon As New tagGnFAwesome(enSymbolsAwesome.fa_exclamation_circle)
                                            Dim oMessage As New tagBsDivAlert(enBsAlertOptions.alert_danger)
                                            Dim sMsgHead As String = " "
                                            oPre.Tags.Append(sLogMessage)
                                            oHead.Tags.Add(oIcon)
                                            If cReport.CurrentOperation = enPrintReportOperations.Print Then
                                                sMsgHead &= BaseApp.GetStringFormat("Si è verificato un errore durante la stampa del report '{0}' del documento '{1}' per la macchina '{2}'", cReport.ReportTitle, cDocument.FullName, cDocument.Parent.FullName)
                                            ElseIf cReport.CurrentOperation.HasFlag(enPrintReportOperations.Export) Then
                                                sMsgHead &= BaseApp.GetStringFormat("Si è verificato un errore durante l'esportazione del report '{0}' del documento '{1}' per la macchina '{2}'", cReport.ReportTitle, cDocument.FullName, cDocument.Parent.FullName)
                                            Else
                                                sMsgHead &= BaseApp.GetStringFormat("Si è verificato un errore durante l'operazione sul report '{0}' del documento '{1}' per la macchina '{2}'", cReport.ReportTitle, cDocument.FullName, cDocument.Parent.FullName)
                                            End If
                                            oHead.Tags.Append(sMsgHead, enStringContent.Dirty)
                                            oMessage.Tags.AddRange(New Object() {oHead, oPre}, False)
                                            If oReturnValue Is Nothing Then
                                                oReturnValue = New Dictionary(Of String, tagBsDivAlert)() From {
                                                                {sKey, oMessage}}
                                            Else
                                                oReturnValue.Add(sKey, oMessage)
                                            End If
                                        End If

                                    Next

                                End If

                            Next

                            ' Adds the empty-queue or over-limit warning for the job, creating the
                            ' dictionary through the ByRef argument if needed.
                            Me.proGeneratePrintBannerErrorsQueueOwner(cSelection, oReturnValue)

                        End If

                    Else
                        ' Messaggio di errore: manca il Fascicolo Tecnico oppure non ci sono documenti supportati

                        Dim oPre As New tagP()
                        Dim oHead As New tagH(4)
                        Dim oIcon As New tagGnFAwesome(enSymbolsAwesome.fa_exclamation_circle)
                        Dim oMessage As New tagBsDivAlert(enBsAlertOptions.alert_danger)

                        oPre.Tags.Append(BaseApp.GetString("Si è verificato un errore in fase di caricamento dei dati del Fascicolo Tecnico oppure le macchine selezionate non contengono alcun documento supportato per la stampa."))
                        oHead.Tags.Add(oIcon)
                        oHead.Tags.Append(" " & BaseApp.GetString("Funzione di stampa unione non supportata"))
                        oMessage.Tags.AddRange(New Object() {oHead, oPre}, False)

                        oReturnValue = New Dictionary(Of String, tagBsDivAlert)() From {
                                            {"error", oMessage}}

                    End If

                End If

            Catch ex As Exception
                oReturnValue = Nothing
                BaseApp.Current.GlobalLogger.Append("PrintEngine", ex)
            End Try

            Return oReturnValue

        End Function

#End Region

#End Region

#Region "Protected"

#Region "GenerateSelectionTable"

        ''' <summary>
        ''' Header for one group table in the machinery view. The columns are a blank icon column,
        ''' Documento 20%, Ordine, the group heading at 80% and Azioni: the same five columns
        ''' written by RowSpanN and by the three-argument RowSingle.
        ''' </summary>
        Protected Overridable Sub proGenerateSelectionTableHead(ByRef cParent As tagTable, sTipoDS As String)

            Using cTElement As New tagTElement(enTElement.tHead, cParent)
                Using oRow As New tagTr(cTElement)
                    Using oTh As New tagTh(oRow)
                    End Using
                    Using oTh As New tagTh(oRow, String.Empty, String.Empty, "width: 20%;")
                        oTh.Tags.Append(BaseApp.GetString("Documento"))
                    End Using
                    Using oTh As New tagTh(oRow)
                        oTh.Tags.Append(BaseApp.GetString("Ordine"))
                    End Using
                    Using oTh As New tagTh(oRow, String.Empty, String.Empty, "width: 80%;")
                        oTh.Tags.Append(sTipoDS, enStringContent.Dirty)
                    End Using
                    Using oTh As New tagTh(oRow)
                        oTh.Tags.Append(BaseApp.GetString("Azioni"))
                    End Using
                End Using
            End Using

        End Sub

        ''' <summary>
        ''' Header for the job table. The columns are a blank icon column, Documento 20%, Macchina
        ''' 35%, Ordine, Note e report 45% and Azioni, matching RowSingle with a machinery cell; 20
        ''' + 35 + 45 gives 100%.
        ''' </summary>
        Protected Overridable Sub proGenerateJobListHead(ByRef cParent As tagTable)

            Using cTElement As New tagTElement(enTElement.tHead, cParent)
                Using oRow As New tagTr(cTElement)
                    Using oTh As New tagTh(oRow)
                    End Using
                    Using oTh As New tagTh(oRow, String.Empty, String.Empty, "width: 20%;")
                        oTh.Tags.Append(BaseApp.GetString("Documento"))
                    End Using
                    Using oTh As New tagTh(oRow, String.Empty, String.Empty, "width: 35%;")
                        oTh.Tags.Append(BaseApp.GetString("Macchina"))
                    End Using
                    Using oTh As New tagTh(oRow)
                        oTh.Tags.Append(BaseApp.GetString("Ordine"))
                    End Using
                    Using oTh As New tagTh(oRow, String.Empty, String.Empty, "width: 45%;")
                        oTh.Tags.Append(BaseApp.GetString("Note e report"))
                    End Using
                    Using oTh As New tagTh(oRow)
                        oTh.Tags.Append(BaseApp.GetString("Azioni"))
                    End Using
                End Using
            End Using

        End Sub

        ''' <summary>
        ''' Aggiunge una riga di documento al Fascicolo Tecnico (rowFT) e una riga per ciascun report del documento.
        ''' </summary>
        ''' <param name="cParent">istanza corrente a tagTable</param>
        ''' <param name="rowFT">riga del Fascicolo Tecnico relativo al documento</param>
        ''' <param name="cDocument">oggetto clPrintDocument</param>
        ''' <returns>True se la riga è stata creata, altrimenti False</returns>
        Protected Overridable Function proGenerateSelectionTableRowSpanN(ByRef cParent As absTable, ByRef rowFT As cemfuDataSet.FascicoloTecnicoRow, ByRef cDocument As clPrintDocument) As Boolean

            Dim bReturnValue As Boolean = False

            If (cDocument IsNot Nothing) AndAlso (rowFT IsNot Nothing) Then

                ' iMaxColSpan counts the document row plus one row per report. With a report
                ' manager and 2 reports it is 3, and 2 report rows follow below; without a report
                ' manager it is 1 and no report rows are written. The icon, name, order and
                ' actions cells receive this value, the description cell does not.
                Dim iMaxColSpan As Integer = If(cDocument.ReportManager Is Nothing, 1, cDocument.Reports.Count + 1)
                ' Total reports of the machinery that owns the document. When it is 0, or the
                ' document's QueueOrder is 0, the order cell shows '-' instead of a number.
                Dim iTotReports As Integer = cDocument.Parent.ReportCount

                ' ICONA
                Dim sIconUri As String = Parent.Resources.WriteIconIndex(absIconManager.Current.GetIconIndexFromLibraryForRow(rowFT), enIconSize.Size32x32)

                Using cTrDocument As New tagTr(cParent)
                    Using oThIcon As New tagTh(1, iMaxColSpan, cTrDocument)
                        If Not String.IsNullOrEmpty(sIconUri) Then
                            Using oImg As New tagImg(sIconUri, String.Empty, oThIcon)
                            End Using
                        End If
                    End Using
                    Using oThName As New tagTh(1, iMaxColSpan, cTrDocument, String.Empty, String.Empty, "width: 20%;")
                        oThName.Tags.Append(rowFT.FullName, enStringContent.Dirty)
                    End Using
                    Using oTdOrder As New tagTd(1, iMaxColSpan, cTrDocument)
                        If (iTotReports = 0) Or (cDocument.QueueOrder = 0) Then
                            oTdOrder.Tags.Append("-")
                        Else
                            oTdOrder.Tags.Append(cDocument.QueueOrder)
                        End If
                    End Using
                    Using oTdDes As New tagTd(cTrDocument, String.Empty, String.Empty, "width: 80%;")
                        Dim sDesDoc As String = If(rowFT.IsDSNull, String.Empty, rowFT.DS.Trim())
                        If Not String.IsNullOrEmpty(sDesDoc) Then
                            oTdDes.Tags.Append(sDesDoc, enStringContent.Dirty)
                        End If
                        ' The add or change button appears only when the document has a report
                        ' manager and allows at least one report (CountLimit > 0). A line break
                        ' separates it from a non-empty description.
                        If (cDocument.ReportManager IsNot Nothing) AndAlso (cDocument.Reports.CountLimit > 0) Then
                            If Not String.IsNullOrEmpty(sDesDoc) Then
                                oTdDes.Tags.AppendLine()
                            End If
                            Me.proGenerateButtonsReportAdd(oTdDes, rowFT, cDocument)
                        End If
                    End Using
                    Using oTdActions As New tagTd(1, iMaxColSpan, cTrDocument)
                        Me.proGenerateButtonsDocumentActions(oTdActions, rowFT, cDocument)
                    End Using
                End Using

                ' REPORTS
                If iMaxColSpan > 1 Then

                    ' Each report row holds a single cell, under the description column. Its top
                    ' border is set to 0, so it reads as part of the document row above.
                    For Each cReport As clPrintReport In cDocument.Reports

                        Using cTrReport As New tagTr(cParent)
                            Using oTdReport As New tagTd(cTrReport, String.Empty, String.Empty, "width: 80%; border-top: 0px;")
                                Me.proGenerateButtonsReportManage(oTdReport, rowFT, cReport)
                            End Using
                        End Using

                    Next

                End If

                ' True only means both arguments were present; the tag constructors above are not
                ' checked.
                bReturnValue = True

            End If

            Return bReturnValue

        End Function

        Protected Overridable Function proGenerateSelectionTableRowSingle(ByRef cParent As absTable, ByRef rowFT As cemfuDataSet.FascicoloTecnicoRow, ByRef cDocument As clPrintDocument) As Boolean
            ' Machinery-view shortcut with no machinery cell and no type label under the document
            ' name.
            Return Me.proGenerateSelectionTableRowSingle(cParent, Nothing, rowFT, cDocument, String.Empty)
        End Function

        ''' <summary>
        ''' Crea una riga che contiene il documento e i report allegati
        ''' </summary>
        ''' <param name="cParent">istanza corrente a tagTable</param>
        ''' <param name="cMachinery">oggetto clPrintMachinery</param>
        ''' <param name="rowFT">riga del Fascicolo Tecnico relativo al documento</param>
        ''' <param name="cDocument">oggetto clPrintDocument</param>
        ''' <returns>True se la riga è stata creata, altrimenti False</returns>
        Protected Overridable Function proGenerateSelectionTableRowSingle(
            ByRef cParent As absTable,
            cMachinery As clPrintMachinery,
            ByRef rowFT As cemfuDataSet.FascicoloTecnicoRow,
            ByRef cDocument As clPrintDocument,
            sTipoDS As String) As Boolean

            Dim bReturnValue As Boolean = False

            If (cDocument IsNot Nothing) AndAlso (rowFT IsNot Nothing) Then

                ' Total reports of the document's parent machinery. A value of 0 makes the order
                ' cell show '-', as a QueueOrder of 0 does.
                Dim iTotReports As Integer = cDocument.Parent.ReportCount

                ' ICONA
                Dim sIconUri As String = Parent.Resources.WriteIconIndex(absIconManager.Current.GetIconIndexFromLibraryForRow(rowFT), enIconSize.Size32x32)
                Dim sTdTotalWidth As String = String.Empty
                Using cTr As New tagTr(cParent)
                    Using oThIcon As New tagTh(cTr)
                        If Not String.IsNullOrEmpty(sIconUri) Then
                            Using oImg As New tagImg(sIconUri, String.Empty, oThIcon)
                            End Using
                        End If
                    End Using
                    Using oThName As New tagTh(cTr, String.Empty, String.Empty, "width: 20%;")
                        ' n.b. Non ho margini a sinistra, quindi uso un default di 20%
                        oThName.Tags.Append(rowFT.FullName, enStringContent.Dirty)
                        ' The type heading is shown in italics under the name only when it is
                        ' given. The job table passes one; the machinery shortcut passes an empty
                        ' string.
                        If Not String.IsNullOrEmpty(sTipoDS) Then
                            oThName.Tags.AppendLine()
                            Using oEm As New tagF(enFStyle.Italic, oThName, String.Empty, String.Empty, "font-style: italic")
                                oEm.Tags.Append(sTipoDS, enStringContent.Dirty)
                            End Using
                        End If
                    End Using
                    ' machinery
                    If cMachinery IsNot Nothing AndAlso rowFT.MacchinaRow IsNot Nothing Then
                        Dim iTotDocuments As Integer = cMachinery.Documents.CountLastSync
                        Using oTdMachinery As New tagTd(1, If(iTotDocuments > 0, iTotDocuments, 1), cTr, String.Empty, String.Empty, "width: 35%;")
                            oTdMachinery.Tags.Append(rowFT.MacchinaRow.FullName, enStringContent.Dirty)
                        End Using
                        sTdTotalWidth = "width: 45%"
                    Else
                        sTdTotalWidth = "width: 80%"
                    End If
                    ' order
                    Using oTdOrder As New tagTd(cTr)
                        If (iTotReports = 0) Or (cDocument.QueueOrder = 0) Then
                            oTdOrder.Tags.Append("-")
                        Else
                            oTdOrder.Tags.Append(cDocument.QueueOrder)
                        End If
                    End Using
                    ' notes + report
                    Using oTdNotes As New tagTd(cTr, String.Empty, String.Empty, sTdTotalWidth)
                        Dim sDesDoc As String = If(rowFT.IsDSNull, String.Empty, rowFT.DS.Trim())
                        ' HTML notes come first, each appended as given. A line break follows them
                        ' when a description is present, and then the trimmed DS description is
                        ' written.
                        If cDocument.HtmlNotes IsNot Nothing Then
                            For Each sNote As String In cDocument.HtmlNotes
                                oTdNotes.Tags.Append(sNote)
                            Next
                            If Not String.IsNullOrEmpty(sDesDoc) Then
                                oTdNotes.Tags.AppendLine()
                            End If
                        End If
                        If Not String.IsNullOrEmpty(sDesDoc) Then
                            oTdNotes.Tags.Append(sDesDoc, enStringContent.Dirty)
                        End If
                        If (cDocument.ReportManager IsNot Nothing) AndAlso (cDocument.Reports.CountLimit > 0) Then
                            ' A line break goes before the report buttons when a description or a
                            ' notes list, even an empty one, precedes them.
                            If Not String.IsNullOrEmpty(sDesDoc) Or Not (cDocument.HtmlNotes Is Nothing) Then
                                oTdNotes.Tags.AppendLine()
                            End If
                            If cDocument.Reports.Count > 0 Then
                                ' REPORTS
                                For Each cReport As clPrintReport In cDocument.Reports
                                    Me.proGenerateButtonsReportManage(oTdNotes, rowFT, cReport)
                                Next
                            End If
                            ' The add or change button follows the report buttons; with no reports
                            ' it becomes the red 'no report selected' button.
                            Me.proGenerateButtonsReportAdd(oTdNotes, rowFT, cDocument)
                        End If
                    End Using
                    ' actions
                    Using oTdActions As New tagTd(cTr)
                        Me.proGenerateButtonsDocumentActions(oTdActions, rowFT, cDocument)
                    End Using
                End Using

                bReturnValue = True

            End If

            Return bReturnValue

        End Function

        ''' <summary>
        ''' Builds, for one document, a dropdown per report (preview and remove) followed by an add
        ''' button. The add button always reads 'Aggiungi report', and every URL targets
        ''' cDocument.Parent. Nothing is written unless both the document and its report manager are
        ''' present.
        ''' </summary>
        Protected Overridable Sub proGenerateSelectionTableRowSingleButtons(
            ByRef cParent As INavajoTag,
            ByRef rowFT As cemfuDataSet.FascicoloTecnicoRow,
            ByRef cDocument As clPrintDocument)

            Try

                If (cDocument IsNot Nothing) AndAlso (cDocument.ReportManager IsNot Nothing) Then

                    Dim guidRow As Guid = rowFT.GUID
                    ' A line break separates these buttons from the description whenever DS is not
                    ' null.
                    If Not rowFT.IsDSNull Then
                        cParent.Tags.AppendLine()
                    End If

                    If cDocument.Reports.Count > 0 Then

                        For Each cReport As clPrintReport In cDocument.Reports
                            Dim guidReport As Guid = cReport.ReportGuid
                            ' Each report's group id combines the row GUID and the report GUID
                            ' through PRINT_ENGINE_GUID_SELECTED_ROW_GUID_REPORT.
                            Using oGroup As New tagBsDivButtonGroup(enBsDivButtonGroupClass.btn_group, enBsButtonSizes.xs_extrasmall, cParent, String.Empty, String.Format(PRINT_ENGINE_GUID_SELECTED_ROW_GUID_REPORT, guidRow.ToString, guidReport.ToString), "margin-bottom: 5px;")
                                Using oButton As New tagBsDropDownButton(enButtonType.button, enBsButtonOptions.btn_info, enBsButtonSizes.xs_extrasmall, oGroup)
                                    Using cIcon As New tagGnFAwesome(enSymbolsAwesome.fa_file_text_o, oButton)
                                    End Using
                                    oButton.Tags.Append(cReport.ReportTitle, enStringContent.Dirty)
                                End Using
                                Using oMenu As New tagUl(oGroup, "dropdown-menu")
                                    ' Preview and remove URLs both carry gGUID (the
                                    ' FascicoloTecnico row) and gGUIDReport, and differ only in
                                    ' handler and label.
                                    Dim cUri As System.Uri = Parent.CreateDelegateURL(Of clPrintMachinery)(AddressOf Me.report_Preview, BaseApp.GetString("Mostra anteprima di stampa"), New clDictionaryResolver() From {{"gGUID", guidRow.ToString}, {"gGUIDReport", guidReport.ToString}}, cDocument.Parent)
                                    Using oItem As New tagLi(oMenu)
                                        Using oAction As New tagA(cUri, oItem)
                                            oAction.Tags.Append(BaseApp.GetString("Mostra anteprima di stampa"))
                                        End Using
                                    End Using
                                    ' The divider is written as raw list-item markup between the
                                    ' two menu entries.
                                    oMenu.Tags.Append("<li role=""separator"" class=""divider""></li>")
                                    Dim cUriDel As System.Uri = Parent.CreateDelegateURL(Of clPrintMachinery)(AddressOf Me.report_Del, BaseApp.GetString("Rimuovi report"), New clDictionaryResolver() From {{"gGUID", guidRow.ToString}, {"gGUIDReport", guidReport.ToString}}, cDocument.Parent)
                                    Using oItem As New tagLi(oMenu)
                                        Using oAction As New tagA(cUriDel, oItem)
                                            oAction.Tags.Append(BaseApp.GetString("Rimuovi report"))
                                        End Using
                                    End Using
                                End Using
                            End Using
                        Next

                        Dim sClick As String = tagButton.OnClickNavigateNavajo(Parent.CreateDelegateURL(Of clPrintMachinery)(AddressOf Me.report_Add, BaseApp.GetString("Aggiungi report"), New clDictionaryResolver() From {{"gGUID", guidRow.ToString}}, cDocument.Parent))
                        Using oButton As New tagBsButton(enButtonType.button, enBsButtonOptions.btn_default, enBsButtonSizes.xs_extrasmall, cParent, New clNavajoTagAttribute() {New clNavajoTagAttribute("onclick", sClick)})
                            Using cIcon As New tagGnFAwesome(enSymbolsAwesome.fa_plus_circle, oButton)
                            End Using
                            oButton.Tags.Append(BaseApp.GetString("Aggiungi report"), enStringContent.Dirty)
                        End Using

                    Else
                        ' With no reports, the same report_Add URL is attached to a red button
                        ' that prompts the user to add a report.
                        Dim sClick As String = tagButton.OnClickNavigateNavajo(Parent.CreateDelegateURL(Of clPrintMachinery)(AddressOf Me.report_Add, BaseApp.GetString("Aggiungi report"), New clDictionaryResolver() From {{"gGUID", guidRow.ToString}}, cDocument.Parent))
                        Using oButton As New tagBsButton(enButtonType.button, enBsButtonOptions.btn_danger, enBsButtonSizes.xs_extrasmall, cParent, New clNavajoTagAttribute() {New clNavajoTagAttribute("onclick", sClick)})
                            Using cIcon As New tagGnFAwesome(enSymbolsAwesome.fa_plus_circle, oButton)
                            End Using
                            oButton.Tags.Append(BaseApp.GetString("Nessun report selezionato! Fai click qui per aggiungere un report"), enStringContent.Dirty)
                        End Using
                    End If

                End If

            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append("PrintEngine", ex)
            End Try

        End Sub

        ''' <summary>
        ''' Crea la riga e il link per gestire il report (apri, elimina, cambia)
        ''' </summary>
        ''' <param name="cParent">oggetto tag padre (istanza tagDiv)</param>
        ''' <param name="rowFT">riga corrente del Fascicolo Tecnico</param>
        ''' <param name="cReport">istanza di clPrintReport</param>
        Protected Overridable Sub proGenerateButtonsReportManage(ByRef cParent As INavajoTag, ByRef rowFT As cemfuDataSet.FascicoloTecnicoRow, ByRef cReport As clPrintReport)

            Try
                Dim guidSelectedRow As Guid = rowFT.GUID
                Dim guidSelectedReport As Guid = cReport.ReportGuid

                ' The group id is PRINT_ENGINE_GUID_SELECTED_ROW_GUID_REPORT formatted with the
                ' row GUID and the report GUID, so each report's dropdown has its own id.
                Using oGroup As New tagBsDivButtonGroup(enBsDivButtonGroupClass.btn_group, enBsButtonSizes.xs_extrasmall, cParent, String.Empty, String.Format(PRINT_ENGINE_GUID_SELECTED_ROW_GUID_REPORT,
                                                                                                                                                   guidSelectedRow.ToString,
                                                                                                                                                   guidSelectedReport.ToString), "margin-bottom: 5px;")

                    Using oButton As New tagBsDropDownButton(enButtonType.button, enBsButtonOptions.btn_info, enBsButtonSizes.xs_extrasmall, oGroup)
                        Using cIcon As New tagGnFAwesome(enSymbolsAwesome.fa_file_text_o, oButton)
                        End Using
                        oButton.Tags.Append(cReport.ReportTitle, enStringContent.Dirty)
                    End Using

                    ' The dropdown menu has two entries, preview and remove. Both URLs carry gGUID
                    ' (the FascicoloTecnico row) and gGUIDReport, and target
                    ' cReport.Parent.Parent, the machinery that owns the report's document.
                    Using oMenu As New tagUl(oGroup, "dropdown-menu")

                        ' GUID = Anteprima di stampa
                        Dim cUri As System.Uri = Parent.CreateDelegateURL(Of clPrintMachinery)(AddressOf Me.report_Preview,
                                                BaseApp.GetString("Mostra anteprima di stampa"),
                                                New clDictionaryResolver() From {
                                                                                {"gGUID", guidSelectedRow.ToString},
                                                                                {"gGUIDReport", guidSelectedReport.ToString}}, cReport.Parent.Parent)

                        Using oItem As New tagLi(oMenu)
                            Using oAction As New tagA(cUri, oItem)
                                oAction.Tags.Append(BaseApp.GetString("Mostra anteprima di stampa"))
                            End Using
                        End Using

                        ' Gentelella Divider
                        oMenu.Tags.Append("<li role=""separator"" class=""divider""></li>")

                        ' DELE = rimuovi report
                        Dim cUriDel As System.Uri = Parent.CreateDelegateURL(Of clPrintMachinery)(AddressOf Me.report_Del,
                                                BaseApp.GetString("Rimuovi report"),
                                                New clDictionaryResolver() From {
                                                                                {"gGUID", guidSelectedRow.ToString},
                                                                                {"gGUIDReport", guidSelectedReport.ToString}}, cReport.Parent.Parent)
                        Using oItem As New tagLi(oMenu)
                            Using oAction As New tagA(cUriDel, oItem)
                                oAction.Tags.Append(BaseApp.GetString("Rimuovi report"))
                            End Using
                        End Using

                    End Using

                End Using

            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append("PrintEngine", ex)
            End Try

        End Sub

        ''' <summary>
        ''' Crea la riga e il link per aggiungere un report a un documento
        ''' </summary>
        ''' <param name="cParent">oggetto tag padre (istanza tagDiv)</param>
        ''' <param name="rowFT">riga corrente del Fascicolo Tecnico</param>
        ''' <param name="cDocument">istanza di clPrintDocument</param>
        Protected Overridable Sub proGenerateButtonsReportAdd(ByRef cParent As INavajoTag, ByRef rowFT As cemfuDataSet.FascicoloTecnicoRow, ByRef cDocument As clPrintDocument)

            Try
                ' The label depends on remaining room: fewer reports than CountLimit gives
                ' 'Aggiungi report', otherwise 'Cambia report'. Example: CountLimit 1 with 1
                ' report gives 'Cambia report' with the retweet icon; 0 reports give 'Aggiungi
                ' report'.
                Dim sLabelAdd As String = BaseApp.GetString(If(cDocument.Reports.Count < cDocument.Reports.CountLimit, "Aggiungi report", "Cambia report"))
                ' The click navigates to report_Add with the row GUID as gGUID, targeting the
                ' document's machinery.
                Dim sClick As String = tagButton.OnClickNavigateNavajo(Parent.CreateDelegateURL(Of clPrintMachinery)(AddressOf Me.report_Add, sLabelAdd, New clDictionaryResolver() From {{"gGUID", rowFT.GUID.ToString}}, cDocument.Parent))

                If cDocument.Reports.Count > 0 Then
                    Dim enGlyphIcon As enSymbolsAwesome = If(cDocument.Reports.Count < cDocument.Reports.CountLimit, enSymbolsAwesome.fa_plus_circle, enSymbolsAwesome.fa_retweet)
                    Using oButton As New tagBsButton(enButtonType.button, enBsButtonOptions.btn_default, enBsButtonSizes.xs_extrasmall, cParent, New clNavajoTagAttribute() {New clNavajoTagAttribute("onclick", sClick)})
                        Using cIcon As New tagGnFAwesome(enGlyphIcon, oButton)
                        End Using
                        oButton.Tags.Append(sLabelAdd)
                    End Using
                Else
                    ' With no reports yet the button turns red and shows a prompt, but it calls
                    ' the same report_Add URL.
                    Using oButton As New tagBsButton(enButtonType.button, enBsButtonOptions.btn_danger, enBsButtonSizes.xs_extrasmall, cParent, New clNavajoTagAttribute() {New clNavajoTagAttribute("onclick", sClick)})
                        Using cIcon As New tagGnFAwesome(enSymbolsAwesome.fa_plus_circle, oButton)
                        End Using
                        oButton.Tags.Append(BaseApp.GetString("Nessun report selezionato! Fai click qui per aggiungere un report"), enStringContent.Dirty)
                    End Using
                End If

            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append("PrintEngine", ex)
            End Try

        End Sub

        ''' <summary>
        ''' Crea i pulsanti per aprire il documento e per mostrarne le proprietà
        ''' </summary>
        ''' <param name="cParent">oggetto tag padre (istanza tagTd)</param>
        ''' <param name="rowFT">riga corrente</param>
        ''' <param name="cDocument">oggetto clPrintDocument</param>
        Protected Overridable Sub proGenerateButtonsDocumentActions(ByRef cParent As INavajoTag, ByRef rowFT As cemfuDataSet.FascicoloTecnicoRow, ByRef cDocument As clPrintDocument)

            Try
                Dim guidRow As Guid = rowFT.GUID

                ' The Open button calls report_Open with the row GUID, bound to the document's
                ' machinery.
                Dim cUriOpen As System.Uri = Parent.CreateDelegateURL(Of clPrintMachinery)(AddressOf Me.report_Open, BaseApp.GetString("Apri"), New clDictionaryResolver() From {{"gGUID", guidRow.ToString}}, cDocument.Parent)
                Using oButton As New tagBsButton(enButtonType.button, enBsButtonOptions.btn_info, enBsButtonSizes.xs_extrasmall, cParent, New clNavajoTagAttribute() {New clNavajoTagAttribute("onclick", tagButton.OnClickNavigateNavajo(cUriOpen))})
                    Using cIcon As New tagGnFAwesome(enSymbolsAwesome.fa_folder_open, oButton)
                    End Using
                    oButton.Tags.Append(BaseApp.GetString("Apri"))
                End Using

                Dim sParamsDictionary As clDictionaryResolver
                ' Parameters must be an OpenFormEventArgs. If it is not, DirectCast throws and the
                ' catch logs the error, leaving the Open button without a Properties button. When
                ' the parameters name an Object other than 'FascicoloTecnico', Properties opens
                ' the FascicoloTecnico row. Otherwise Properties opens the owning Macchina by its
                ' MachineryGuid.
                If DirectCast(cDocument.Parameters, OpenFormEventArgs).[Object] <> "FascicoloTecnico" Then
                    sParamsDictionary = New clDictionaryResolver() From {
                                                                  {"sObject", "FascicoloTecnico"},
                                                                  {"gGUID", guidRow.ToString}}
                Else
                    sParamsDictionary = New clDictionaryResolver() From {
                                                                  {"sObject", "Macchina"},
                                                                  {"gGUID", cDocument.Parent.MachineryGuid.ToString}}
                End If

                ' The Properties URL calls Bridge.WinManager_OpenPro with no target object, only
                ' the sObject and gGUID pair.
                Dim cUriProperty As System.Uri = Parent.CreateDelegateURL(Of Object)(AddressOf Jallavik.Macchine.Core.Bridge.WinManager_OpenPro, BaseApp.GetString("Proprietà"), sParamsDictionary)
                Using oButton As New tagBsButton(enButtonType.button, enBsButtonOptions.btn_info, enBsButtonSizes.xs_extrasmall, cParent, New clNavajoTagAttribute() {New clNavajoTagAttribute("onclick", tagButton.OnClickNavigateNavajo(cUriProperty))})
                    Using oGlyphIcon As New tagBsFGlyphicon(enBsGlyphicon.glyphicon_cog, oButton)
                    End Using
                    oButton.Tags.Append(BaseApp.GetString("Proprietà"))
                End Using

            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append("PrintEngine", ex)
            End Try

        End Sub

        Protected Overridable Sub proGenerateButtonsMainActions(ByRef cParent As INavajoTag, ByRef cPrintReportQueueOwner As ISupportPrintReportQueue, iTotReports As Integer, sID As String)
            ' The four-argument form passes ExportFormatType.NoFormat, which yields the plain
            ' labels 'Esporta tutto' and 'Esporta e salva tutto'.
            Me.proGenerateButtonsMainActions(cParent, cPrintReportQueueOwner, iTotReports, sID, ExportFormatType.NoFormat)
        End Sub

        ''' <summary>
        ''' Genera i pulsanti di stampa, esportazione e selezione dei report.
        ''' </summary>
        Protected Overridable Sub proGenerateButtonsMainActions(ByRef cParent As INavajoTag, ByRef cPrintReportQueueOwner As ISupportPrintReportQueue, iTotReports As Integer, sID As String, iExportFileFormat As ExportFormatType)

            Try

                Dim sUriClear, sUriStampaUnione, sUriDefault As String

#Region "Testata DIV: Riepologo report"

                ' The print, export, save and clear buttons appear only when at least one report
                ' is selected. The default-selection button and the summary sentence below are
                ' written in every case.
                If iTotReports > 0 Then

                    ' STAMPA UNIONE
                    If Me.CanPrint Then
                        ' 'Stampa unione' calls report_Print with no parameters and with the queue
                        ' owner as target, and is shown only when CanPrint is True.
                        sUriStampaUnione = tagButton.OnClickNavigateNavajo(Parent.CreateDelegateURL(Of ISupportPrintReportQueue)(AddressOf Me.report_Print, BaseApp.GetString("Stampa unione"), Nothing, cPrintReportQueueOwner))
                        Using cButton As New tagBsButton(enButtonType.button, enBsButtonOptions.btn_info, enBsButtonSizes.NOT_SET, cParent, New clNavajoTagAttribute() {New clNavajoTagAttribute("onclick", sUriStampaUnione)})
                            Using cIcon As New tagGnFAwesome(enSymbolsAwesome.fa_print, cButton)
                            End Using
                            cButton.Tags.Append(BaseApp.GetString("Stampa unione"))
                        End Using
                    End If

                    ' ESPORTA TUTTO
                    If Me.CanExport Then

                        Dim sLabel, sUri As String

                        ' The export group takes sID as its id; the save group below uses sID with
                        ' '_save' appended, so the two group ids differ on the page.
                        Using oGroup As New tagBsDivButtonGroup(enBsDivButtonGroupClass.btn_group, enBsButtonSizes.NOT_SET, cParent, String.Empty, sID, "margin-bottom: 5px;")

                            sLabel = String.Empty
                            sUri = String.Empty

                            ' PDF exports send Merge as AdditionalOperation, giving one merged
                            ' file. Other formats and ExportFormatType.NoFormat fall back to an empty
                            ' AdditionalOperation at the next check.
                            If (cPrintReportQueueOwner IsNot Nothing) AndAlso (iExportFileFormat <> ExportFormatType.NoFormat) Then
                                If iExportFileFormat = ExportFormatType.PortableDocFormat Then
                                    sLabel = BaseApp.GetString("Esporta tutto (PDF unico)")
                                    sUri = tagButton.OnClickNavigateNavajo(Parent.CreateDelegateURL(Of ISupportPrintReportQueue)(AddressOf Me.report_Export, sLabel, New clDictionaryResolver() From
                                                                                                    {{"AdditionalOperation", enPrintReportOperations.Merge.ToString}}, cPrintReportQueueOwner))
                                Else
                                    ' Non-PDF formats change only the label, built from the enum
                                    ' name before translation: Excel gives 'Esporta tutto
                                    ' (Excel)'. The URL for this case is built at the next check.
                                    sLabel = BaseApp.GetString(String.Format("Esporta tutto ({0})", iExportFileFormat.ToString))
                                End If
                            Else
                                sLabel = BaseApp.GetString("Esporta tutto")
                            End If
                            If String.IsNullOrEmpty(sUri) Then
                                sUri = tagButton.OnClickNavigateNavajo(Parent.CreateDelegateURL(Of ISupportPrintReportQueue)(AddressOf Me.report_Export, sLabel, New clDictionaryResolver() From
                                                                                                {{"AdditionalOperation", String.Empty}}, cPrintReportQueueOwner))
                            End If
                            Using oButton As New tagBsButton(enButtonType.button, enBsButtonOptions.btn_info, enBsButtonSizes.NOT_SET, cParent, New clNavajoTagAttribute() {New clNavajoTagAttribute("onclick", sUri)})
                                Using cIcon As New tagGnFAwesome(enSymbolsAwesome.fa_save, oButton)
                                End Using
                                oButton.Tags.Append(sLabel)
                            End Using

                            Me.proGenerateButtonsMainActionsExportDropDown(oGroup, cPrintReportQueueOwner)

                        End Using

                    End If

                    ' SALVA SU DATABASE
                    If Me.CanSaveOnDatabase Then

                        Dim sLabel As String

                        Using oGroup As New tagBsDivButtonGroup(enBsDivButtonGroupClass.btn_group, enBsButtonSizes.NOT_SET, cParent, String.Empty, String.Format("{0}_save", sID), "margin-bottom: 5px;")

                            sLabel = String.Empty

                            ' The save label names the format the same way as the export label.
                            ' AdditionalOperation is SaveToDB here whatever the format.
                            If (cPrintReportQueueOwner IsNot Nothing) AndAlso (iExportFileFormat <> ExportFormatType.NoFormat) Then
                                sLabel = BaseApp.GetString(String.Format("Esporta e salva tutto ({0})", iExportFileFormat.ToString))
                            Else
                                sLabel = BaseApp.GetString("Esporta e salva tutto")
                            End If

                            Dim sUri As String = tagButton.OnClickNavigateNavajo(Parent.CreateDelegateURL(Of ISupportPrintReportQueue)(AddressOf Me.report_Export, sLabel, New clDictionaryResolver() From
                                                                                                {{"AdditionalOperation", enPrintReportOperations.SaveToDB.ToString}}, cPrintReportQueueOwner))
                            Using oButton As New tagBsButton(enButtonType.button, enBsButtonOptions.btn_info, enBsButtonSizes.NOT_SET, cParent, New clNavajoTagAttribute() {New clNavajoTagAttribute("onclick", sUri)})
                                Using cIcon As New tagGnFAwesome(enSymbolsAwesome.fa_database, oButton)
                                End Using
                                oButton.Tags.Append(sLabel)
                            End Using

                            ' Each group gets its own copy of the format dropdown, built by the
                            ' same helper.
                            Me.proGenerateButtonsMainActionsExportDropDown(oGroup, cPrintReportQueueOwner)

                        End Using

                    End If

                    ' DESELEZIONA TUTTO
                    sUriClear = tagButton.OnClickNavigateNavajo(Parent.CreateDelegateURL(Of ISupportPrintReportQueue)(AddressOf Me.report_Clear, BaseApp.GetString("Rimuovi selezione"), Nothing, cPrintReportQueueOwner))
                    ' 'Rimuovi selezione' calls report_Clear with no parameters; the pull-right
                    ' class places it on the right of the button row.
                    Using oButton As New tagBsButton(enButtonType.button, enBsButtonOptions.btn_danger, enBsButtonSizes.NOT_SET, cParent, "pull-right", New clNavajoTagAttribute() {New clNavajoTagAttribute("onclick", sUriClear)})
                        Using cIcon As New tagGnFAwesome(enSymbolsAwesome.fa_trash, oButton)
                        End Using
                        oButton.Tags.Append(BaseApp.GetString("Rimuovi selezione"))
                    End Using

                End If

#End Region

#Region "Testata DIV: Report predefinito"

                ' SELEZIONE PREDEFINITA
                sUriDefault = tagButton.OnClickNavigateNavajo(Parent.CreateDelegateURL(Of ISupportPrintReportQueue)(AddressOf Me.report_Default, BaseApp.GetString("Selezione predefinita"), Nothing, cPrintReportQueueOwner))
                ' 'Selezione predefinita' calls report_Default with no parameters. It is written
                ' even with 0 reports, and the summary text for that case refers to this button by
                ' name.
                Using oButton As New tagBsButton(enButtonType.button, enBsButtonOptions.btn_default, enBsButtonSizes.NOT_SET, cParent, "pull-right", New clNavajoTagAttribute() {New clNavajoTagAttribute("onclick", sUriDefault)})
                    Using cIcon As New tagGnFAwesome(enSymbolsAwesome.fa_plus_circle, oButton)
                    End Using
                    oButton.Tags.Append(BaseApp.GetString("Selezione predefinita"))
                End Using

#End Region

#Region "Riepilogo report"

                Using cParagrafo As New tagP(cParent)
                    ' The summary sentence comes from proGetStringMessageButtonsMainAction, chosen
                    ' by the report count and the enabled operations.
                    cParagrafo.Tags.Append(Me.proGetStringMessageButtonsMainAction(iTotReports))
                End Using

#End Region

            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append("PrintEngine", ex)
            End Try

        End Sub

        Protected Overridable Sub proGenerateButtonsMainActionsExportDropDown(ByRef cParent As tagBsDivButtonGroup, ByRef cPrintReportQueueOwner As ISupportPrintReportQueue)
            ' A dropdown toggle with no label, followed by a menu with one export entry for each
            ' enabled format.
            Using oButton As New tagBsDropDownButton(enButtonType.button, enBsButtonOptions.btn_info, enBsButtonSizes.NOT_SET, cParent)
            End Using
            Using oMenu As New tagUl(cParent, "dropdown-menu")

                Dim sFormatLabel As String
                Dim cUri As System.Uri

                ' The loop steps through every integer value from WordForWindows to Excel. Only formats
                ' for which Me(iCurrentFormat) is True get a menu entry.
                For iCurrentFormat As ExportFormatType = ExportFormatType.WordForWindows To ExportFormatType.Excel

                    If Me(iCurrentFormat) Then

                        sFormatLabel = BaseApp.GetString(iCurrentFormat.ToString)
                        ' Each entry calls report_Export_FormatType with the format's integer
                        ' value in iFormatType, so the handler receives the numeric enum value
                        ' rather than its name.
                        cUri = Parent.CreateDelegateURL(Of ISupportPrintReportQueue)(AddressOf Me.report_Export_FormatType, sFormatLabel, New clDictionaryResolver() From
                                                                                                    {{"iFormatType", CInt(iCurrentFormat).ToString}}, cPrintReportQueueOwner)

                        Using cItem As New tagLi(oMenu)
                            Using cAction As New tagA(cUri, cItem)
                                cAction.Tags.Append(sFormatLabel)
                            End Using
                        End Using

                    End If

                Next

            End Using
        End Sub

        Protected Overridable Function proGenerateQueueTableRowSingle(
                    ByRef cParent As absTable,
                    cReport As clPrintReport,
                    iIndex As Integer,
                    dicStates As Dictionary(Of enPrintReportState, String)
                    ) As Boolean

            Dim bReturnValue As Boolean = False

            ' A report is rendered only if it has a document and that document has a machinery.
            ' Otherwise no row is written and False tells the caller not to advance its counter.
            If (cReport IsNot Nothing) AndAlso (cReport.Parent IsNot Nothing) AndAlso (cReport.Parent.Parent IsNot Nothing) Then

                Dim cDocument = cReport.Parent
                Dim cMachinery = cDocument.Parent
                ' The job, if any, is the machinery's parent. When present, it adds a Macchina
                ' cell and narrows the Report cell from 60% to 30%, matching the header built in
                ' GenerateQueueTable.
                Dim cPrintJob As clPrintJob = If(cMachinery.Parent Is Nothing, Nothing, cMachinery.Parent)
                Dim sWidthRow As String = String.Empty

                Using cRow As New tagTr(cParent)

                    Using oTdIndex As New tagTd(cRow)
                        ' Index 0 leaves the order cell empty, which is the case for the first row
                        ' of the queue table.
                        If iIndex > 0 Then
                            oTdIndex.Tags.Append(iIndex)
                        End If
                    End Using

                    Using oTdDocument As New tagTd(cRow, String.Empty, String.Empty, "width: 20%")
                        If Not String.IsNullOrEmpty(cDocument.FullName) Then
                            oTdDocument.Tags.Append(cDocument.FullName, enStringContent.Dirty)
                        End If
                    End Using

                    If cPrintJob IsNot Nothing Then

                        sWidthRow = "width: 30%"
                        Using oTdMachinery As New tagTd(cRow, String.Empty, String.Empty, sWidthRow)
                            If Not String.IsNullOrEmpty(cMachinery.FullName) Then
                                oTdMachinery.Tags.Append(cMachinery.FullName, enStringContent.Dirty)
                            End If
                        End Using

                    Else
                        sWidthRow = "width: 60%"
                    End If

                    Using oTdReport As New tagTd(cRow, String.Empty, String.Empty, sWidthRow)
                        oTdReport.Tags.Append(cReport.ReportTitle, enStringContent.Dirty)
                        ' The second line under the report title shows the default export file
                        ' name when the machinery's operation carries Export, Merge or SaveToDB.
                        ' It shows the printer name when the operation is exactly Print, and
                        ' nothing otherwise. The flags are read from the machinery, not from the
                        ' report.
                        If cMachinery.CurrentOperation.HasFlag(enPrintReportOperations.Export) OrElse
                           cMachinery.CurrentOperation.HasFlag(enPrintReportOperations.Merge) OrElse
                           cMachinery.CurrentOperation.HasFlag(enPrintReportOperations.SaveToDB) Then
                            oTdReport.Tags.AppendLine()
                            oTdReport.Tags.Append(cReport.ExportDefaultFileName, enStringContent.Dirty)
                        ElseIf cMachinery.CurrentOperation = enPrintReportOperations.Print Then
                            oTdReport.Tags.AppendLine()
                            oTdReport.Tags.Append(cMachinery.PrintSettings.PrinterName, enStringContent.Dirty)
                        End If
                    End Using

                    Using oTdState As New tagTd(cRow, String.Empty, String.Empty, "width: 20%")
                        ' The icon relies on the numeric order of enPrintReportState. States below
                        ' Running get a clock, Running and Aborting a spinner, Ended a check mark,
                        ' and Aborted or any remaining state an exclamation icon.
                        If cReport.CurrentState < enPrintReportState.Running Then
                            Using oGlyphicon As New tagBsFGlyphicon(enBsGlyphicon.glyphicon_time, oTdState)
                            End Using
                        ElseIf (cReport.CurrentState = enPrintReportState.Aborting) Or (cReport.CurrentState = enPrintReportState.Running) Then
                            Using oIcon As New tagGnFAwesome(enSymbolsAwesome.fa_spinner, oTdState, "fa-spin")
                            End Using
                        ElseIf cReport.CurrentState = enPrintReportState.Ended Then
                            Using oIcon As New tagGnFAwesome(enSymbolsAwesome.fa_check_circle, oTdState)
                            End Using
                        ElseIf cReport.CurrentState = enPrintReportState.Aborted Then
                            Using oIcon As New tagGnFAwesome(enSymbolsAwesome.fa_exclamation_circle, oTdState)
                            End Using
                        Else
                            Using oIcon As New tagGnFAwesome(enSymbolsAwesome.fa_exclamation_circle, oTdState)
                            End Using
                        End If
                        ' The state text comes from the dictionary filled by
                        ' proGetStringsQueueTable, which holds None, InQueue, Running, Aborting,
                        ' Ended, EndedWithErrors and Aborted. A state outside those keys makes the
                        ' indexer throw, and the catch in GenerateQueueTable logs the error.
                        oTdState.Tags.Append(dicStates(cReport.CurrentState))
                    End Using

                    Using oTdEmpty As New tagTd(cRow)
                    End Using

                End Using

                bReturnValue = True

            End If

            Return bReturnValue

        End Function

        ''' <summary>
        ''' Aggiunge la descrizione del motivo per cui non è possibile eseguire il job.
        ''' </summary>
        ''' <param name="cPrintReportQueueOwner">Oggetto da analizzare</param>
        ''' <param name="dicRitorno">Dizionario di errore, Nothing consentito</param>
        Protected Overridable Sub proGeneratePrintBannerErrorsQueueOwner(ByRef cPrintReportQueueOwner As ISupportPrintReportQueue, ByRef dicRitorno As Dictionary(Of String, tagBsDivAlert))

            ' Warnings are produced only for states ordered before Ended in the numeric order of
            ' enPrintReportState.
            If cPrintReportQueueOwner.CurrentState < enPrintReportState.Ended Then

                ' A missing queue counts as 0 reports.
                Dim iTotReports As Integer = If(cPrintReportQueueOwner.PrintReportQueue Is Nothing, 0, cPrintReportQueueOwner.PrintReportQueue.Count)

                ' Messaggio di riepilogo di inizio stampa
                If iTotReports = 0 Then

                    ' Empty selection: a warning alert whose body reuses the summary text written
                    ' for 0 reports.
                    Dim oPre As New tagP()
                    Dim oHead As New tagH(4)
                    Dim oIcon As New tagGnFAwesome(enSymbolsAwesome.fa_exclamation_circle)
                    Dim oMessage As New tagBsDivAlert(enBsAlertOptions.alert_warning)

                    oPre.Tags.Append(Me.proGetStringMessageButtonsMainAction(iTotReports))
                    oHead.Tags.Add(oIcon)
                    oHead.Tags.Append(" " & BaseApp.GetString("Nessun documento selezionato"))
                    oMessage.Tags.AddRange(New Object() {oHead, oPre}, False)

                    ' dicRitorno is ByRef, so a dictionary created here replaces the caller's
                    ' Nothing. Add throws if the dictionary already has an 'error' key. The
                    ' per-document keys used by the callers all start with 'error-' and do not
                    ' collide with it.
                    If dicRitorno Is Nothing Then
                        dicRitorno = New Dictionary(Of String, tagBsDivAlert)() From {
                            {"error", oMessage}}
                    Else
                        dicRitorno.Add("error", oMessage)
                    End If

                ElseIf (iTotReports > BaseApp.Current.EventMan.CRPrintJobLimit) AndAlso
                       (BaseApp.Current.EventMan.CRPrintJobLimit > 0) Then

                    ' Above the registry limit: with CRPrintJobLimit 50 and 60 queued reports the
                    ' header reads '(60 su 50)'. A limit of 0 or less disables the check, and
                    ' exactly 50 reports gives no warning because the test is strictly greater
                    ' than.
                    Dim oPre As New tagP()
                    Dim oHead As New tagH(4)
                    Dim oIcon As New tagGnFAwesome(enSymbolsAwesome.fa_exclamation_circle)
                    Dim oMessage As New tagBsDivAlert(enBsAlertOptions.alert_warning)

                    oPre.Tags.Append(BaseApp.GetStringFormat("Il numero di report che hai selezionato ({0}) è superiore al limite impostato nel Registro di Sistema di Windows ({1}). Con alcune configurazioni, l'operazione potrebbe richiedere molto tempo oppure interrompersi anticipatamente. In caso di problemi, si consiglia di selezionare un numero inferiore di report.", iTotReports, BaseApp.Current.EventMan.CRPrintJobLimit))
                    oHead.Tags.Add(oIcon)
                    oHead.Tags.Append(" " & BaseApp.GetStringFormat("Hai selezionato un numero elevato di report ({0} su {1})", iTotReports, BaseApp.Current.EventMan.CRPrintJobLimit))
                    oMessage.Tags.AddRange(New Object() {oHead, oPre}, False)

                    If dicRitorno Is Nothing Then
                        dicRitorno = New Dictionary(Of String, tagBsDivAlert)() From {
                            {"error", oMessage}}
                    Else
                        ' Same ByRef handling as the empty-selection case: the warning joins the
                        ' per-document alerts under the key 'error'.
                        dicRitorno.Add("error", oMessage)
                    End If

                End If

            End If

        End Sub

        ''' <summary>
        ''' Restituisce la descrizione in centro alla tabella dei report (allo stesso livello del pannello del documento) in base alle selezioni predefinite e alle selezioni correnti.
        ''' </summary>
        ''' <param name="iTotReports">numero di report selezionati correttamente</param>
        ''' <returns>messaggio descrittivo della selezione</returns>
        Protected Overridable Function proGetStringMessageButtonsMainAction(iTotReports As Integer) As String

            Dim sMessage As String = String.Empty

            ' There are three wordings, chosen by the enabled operations: print plus export or
            ' save, export or save only, and print only. Example: CanPrint False, CanExport True
            ' and 3 reports give 'Hai selezionato 3 report per l'esportazione...'. When none of
            ' the three operations is enabled, the print wording is still used.
            If iTotReports > 0 Then

                If Me.CanPrint AndAlso (Me.CanExport Or Me.CanSaveOnDatabase) Then

                    sMessage = BaseApp.GetStringFormat("Hai selezionato {0} report per la stampa unione o per l'esportazione. Fai click sui pulsanti sopra per avviare la stampa unione o l'esportazione dei documenti, oppure seleziona ulteriori report.", iTotReports)

                ElseIf Me.CanExport Or Me.CanSaveOnDatabase Then

                    sMessage = BaseApp.GetStringFormat("Hai selezionato {0} report per l'esportazione. Fai click sul pulsante sopra per avviare l'esportazione dei documenti, oppure seleziona ulteriori report.", iTotReports)

                Else

                    sMessage = BaseApp.GetStringFormat("Hai selezionato {0} report per la stampa unione. Fai click sul pulsante sopra per avviare la stampa unione dei documenti, oppure seleziona ulteriori report.", iTotReports)

                End If

            Else

                If Me.CanPrint AndAlso (Me.CanExport Or Me.CanSaveOnDatabase) Then

                    sMessage = BaseApp.GetString("Non hai selezionato alcun report per la stampa unione o per l'esportazione.")

                ElseIf Me.CanExport Or Me.CanSaveOnDatabase Then

                    sMessage = BaseApp.GetString("Non hai selezionato alcun report per l'esportazione.")

                Else

                    sMessage = BaseApp.GetString("Non hai selezionato alcun report per la stampa unione.")

                End If

                ' With no reports, an extra sentence points to the buttons below and to the
                ' 'Selezione predefinita' button.
                sMessage &= " " & BaseApp.GetString("Fai click sui pulsanti sottostanti per aggiungere uno o più report alla selezione oppure fai click sul pulsante 'Selezione predefinita'.")

            End If

            Return sMessage

        End Function

        Protected Overridable Sub proGetStringsQueueTable(ByRef cSelection As ISupportPrintReportQueue, ByRef sHeader As String, ByRef sSmall As String, ByRef dicStates As Dictionary(Of enPrintReportState, String))

            ' Export is tested as a flag first, so any combination that includes Export gets the
            ' export texts, while Print and Merge must match exactly. Example: Export with Merge
            ' gives 'Coda di esportazione', and Merge alone gives 'Coda di unione dei PDF'.
            If cSelection.CurrentOperation.HasFlag(enPrintReportOperations.Export) Then
                sHeader = BaseApp.GetString("Coda di esportazione")
                ' sSmall is set only for machinery and job selections; for any other
                ' ISupportPrintReportQueue it keeps the value the caller passed in.
                If TypeOf cSelection Is clPrintMachinery Then
                    sSmall = BaseApp.GetStringFormat("Report nella coda di esportazione per la macchina '{0}'", CType(cSelection, clPrintMachinery).FullName)
                ElseIf TypeOf cSelection Is clPrintJob Then
                    sSmall = BaseApp.GetStringFormat("Report nel lavoro di esportazione '{0}'", CType(cSelection, clPrintJob).FullName)
                End If
                ' Seven states are mapped, with None mapped to an empty label. The row builder
                ' indexes this dictionary with each report's state.
                dicStates = New Dictionary(Of enPrintReportState, String)() From
                        {
                            {enPrintReportState.Aborted, BaseApp.GetString("Esportazione annullata")},
                            {enPrintReportState.Aborting, BaseApp.GetString("Annullamento in corso")},
                            {enPrintReportState.Ended, BaseApp.GetString("Esportazione completata con successo")},
                            {enPrintReportState.EndedWithErrors, BaseApp.GetString("Esportazione completata con errori")},
                            {enPrintReportState.InQueue, BaseApp.GetString("In coda per l'esportazione")},
                            {enPrintReportState.None, String.Empty},
                            {enPrintReportState.Running, BaseApp.GetString("Esportazione in corso")}
                        }
            ElseIf cSelection.CurrentOperation = enPrintReportOperations.Print Then
                ' An operation that is exactly Print gets the print queue texts; combinations of
                ' Print with other flags fall through to the later branches.
                sHeader = BaseApp.GetString("Coda di stampa")
                If TypeOf cSelection Is clPrintMachinery Then
                    sSmall = BaseApp.GetStringFormat("Report nella coda di stampa per la macchina '{0}'", CType(cSelection, clPrintMachinery).FullName)
                ElseIf TypeOf cSelection Is clPrintJob Then
                    sSmall = BaseApp.GetStringFormat("Report nel lavoro di stampa '{0}'", CType(cSelection, clPrintJob).FullName)
                End If
                dicStates = New Dictionary(Of enPrintReportState, String)() From
                        {
                            {enPrintReportState.Aborted, BaseApp.GetString("Stampa annullata")},
                            {enPrintReportState.Aborting, BaseApp.GetString("Annullamento in corso")},
                            {enPrintReportState.Ended, BaseApp.GetString("Stampa completata con successo")},
                            {enPrintReportState.EndedWithErrors, BaseApp.GetString("Stampa completata con errori")},
                            {enPrintReportState.InQueue, BaseApp.GetString("In coda per la stampa")},
                            {enPrintReportState.None, String.Empty},
                            {enPrintReportState.Running, BaseApp.GetString("Stampa in corso")}
                        }
            ElseIf cSelection.CurrentOperation = enPrintReportOperations.Merge Then
                sHeader = BaseApp.GetString("Coda di unione dei PDF")
                If TypeOf cSelection Is clPrintMachinery Then
                    sSmall = BaseApp.GetStringFormat("Report nella coda di unione dei PDF per la macchina '{0}'", CType(cSelection, clPrintMachinery).FullName)
                ElseIf TypeOf cSelection Is clPrintJob Then
                    sSmall = BaseApp.GetStringFormat("Report nel lavoro di unione dei PDF '{0}'", CType(cSelection, clPrintJob).FullName)
                End If
                dicStates = New Dictionary(Of enPrintReportState, String)() From
                        {
                            {enPrintReportState.Aborted, BaseApp.GetString("Unione annullata")},
                            {enPrintReportState.Aborting, BaseApp.GetString("Annullamento in corso")},
                            {enPrintReportState.Ended, BaseApp.GetString("Unione completata con successo")},
                            {enPrintReportState.EndedWithErrors, BaseApp.GetString("Unione completata con errori")},
                            {enPrintReportState.InQueue, BaseApp.GetString("In coda per l'unione")},
                            {enPrintReportState.None, String.Empty},
                            {enPrintReportState.Running, BaseApp.GetString("Unione in corso")}
                        }
            Else
                sHeader = BaseApp.GetString("Coda dei report")
                If TypeOf cSelection Is clPrintMachinery Then
                    sSmall = BaseApp.GetStringFormat("Report in coda per la macchina '{0}'", CType(cSelection, clPrintMachinery).FullName)
                ElseIf TypeOf cSelection Is clPrintJob Then
                    sSmall = BaseApp.GetStringFormat("Report in coda per il lavoro '{0}'", CType(cSelection, clPrintJob).FullName)
                End If
                ' Fallback for operations that match none of the branches above, using neutral
                ' 'operazione' wording for every state.
                dicStates = New Dictionary(Of enPrintReportState, String)() From
                        {
                            {enPrintReportState.Aborted, BaseApp.GetString("Operazione annullata")},
                            {enPrintReportState.Aborting, BaseApp.GetString("Annullamento in corso")},
                            {enPrintReportState.Ended, BaseApp.GetString("Operazione completata con successo")},
                            {enPrintReportState.EndedWithErrors, BaseApp.GetString("Operazione completata con errori")},
                            {enPrintReportState.InQueue, BaseApp.GetString("In coda")},
                            {enPrintReportState.None, String.Empty},
                            {enPrintReportState.Running, BaseApp.GetString("Operazione in corso")}
                        }
            End If

        End Sub

#End Region


#End Region

#Region "Factory"

        ''' <summary>
        ''' Constructor without a page: passes Nothing as the navigation events to the base manager.
        ''' </summary>
        Public Sub New(ByRef cParentNEW As clNavajoFakeWebServer)
            MyBase.New(cParentNEW, Nothing)
        End Sub

        Public Sub New(ByRef cParentNEW As clNavajoFakeWebServer,
                       ByRef cPageNEW As INavigationEvents)
            ' Forwards both the parent server and the page to the base constructor unchanged.
            MyBase.New(cParentNEW, cPageNEW)
        End Sub

#End Region

    End Class

#End Region

End Namespace
