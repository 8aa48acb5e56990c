Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Users

Imports Itenso.Rtf

Imports Itenso.Rtf.Parser
Imports Itenso.Rtf.Interpreter
Imports Itenso.Rtf.Extensions

Imports System
Imports System.IO
Imports System.Reflection
Imports System.ComponentModel

Namespace Jallavik.Framework.UI.Reports

    Public MustInherit Class absReportMan
        '***************************************************************
        ' costanti
        '***************************************************************
        Public Const TABLE_NAME As String = "TipoReport" ' nome tabella

        '***************************************************************
        ' variables
        '***************************************************************
        ' generic event handler list 
        Protected Events As New System.ComponentModel.EventHandlerList

        '***************************************************************
        ' events
        '***************************************************************
        ''' <summary>
        ''' This event is raised when a new exception is stored as last exception
        ''' </summary>
        ''' <remarks></remarks>
        Public Custom Event ExceptionThrown As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs)
            AddHandler(ByVal value As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
                ' Handlers live in the shared EventHandlerList under a string key. The same key
                ' text must be used in AddHandler, RemoveHandler, RaiseEvent and the On... checks,
                ' or handlers are silently lost.
                Dim hCurrent As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs) = CType(Events("ExceptionThrown"), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
                If hCurrent Is Nothing Then
                    Events.AddHandler("ExceptionThrown", value)
                Else
                    Events("ExceptionThrown") = CType([Delegate].Combine(hCurrent, value), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
                End If
            End AddHandler
            RemoveHandler(ByVal value As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
                Dim hCurrent As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs) = CType(Events("ExceptionThrown"), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
                If hCurrent Is Nothing Then
                    Events.RemoveHandler("ExceptionThrown", value)
                Else
                    Events("ExceptionThrown") = CType([Delegate].Remove(hCurrent, value), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As ExceptionThrownEventArgs)
                Dim hCurrent As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs) = CType(Events("ExceptionThrown"), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
                If hCurrent IsNot Nothing Then
                    hCurrent.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Raises the EndJob event
        ''' </summary>
        ''' <remarks></remarks>
        Protected Sub OnEndJob()
            ' The check avoids building the event call when no handler exists; RaiseEvent also
            ' checks for Nothing.
            If Events("EndJob") IsNot Nothing Then
                RaiseEvent EndJob(Me, EventArgs.Empty)
            End If
        End Sub

        ''' <summary>
        ''' This event is raised after end of a Report creation
        ''' </summary>
        ''' <remarks></remarks>
        Public Custom Event EndJob As EventHandler(Of EventArgs)
            AddHandler(ByVal value As EventHandler(Of EventArgs))
                Dim hCurrent As EventHandler(Of EventArgs) = CType(Events("EndJob"), EventHandler(Of EventArgs))
                If hCurrent Is Nothing Then
                    Events.AddHandler("EndJob", value)
                Else
                    Events("EndJob") = CType([Delegate].Combine(hCurrent, value), EventHandler(Of EventArgs))
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of EventArgs))
                Dim hCurrent As EventHandler(Of EventArgs) = CType(Events("EndJob"), EventHandler(Of EventArgs))
                If hCurrent Is Nothing Then
                    Events.RemoveHandler("EndJob", value)
                Else
                    Events("EndJob") = CType([Delegate].Remove(hCurrent, value), EventHandler(Of EventArgs))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
                Dim hCurrent As EventHandler(Of EventArgs) = CType(Events("EndJob"), EventHandler(Of EventArgs))
                If hCurrent IsNot Nothing Then
                    hCurrent.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Raises the ReportCreating event
        ''' </summary>
        ''' <param name="objReport">The report object being created</param>
        ''' <returns>False if a handler cancelled the creation, otherwise True</returns>
        ''' <remarks></remarks>
        Protected Function OnReportCreating(ByVal objReport As Object) As Boolean
            ' With no handlers the result is True, so creation goes ahead. Cancel set by any
            ' handler in the chain stops creation, and a later handler cannot reset it unless it
            ' clears Cancel itself.
            Dim boContinue As Boolean = True
            If Events("ReportCreating") IsNot Nothing Then
                Dim cArgs As New CancelEventArgs(Of Object)(objReport)
                cArgs.Cancel = False
                RaiseEvent ReportCreating(Me, cArgs)
                If cArgs.Cancel Then
                    boContinue = False
                End If
            End If
            Return boContinue
        End Function

        ''' <summary>
        ''' This event is raised when a new report object is created
        ''' </summary>
        ''' <remarks></remarks>
        Public Custom Event ReportCreating As EventHandler(Of CancelEventArgs(Of Object))
            AddHandler(ByVal value As EventHandler(Of CancelEventArgs(Of Object)))
                Dim hCurrent As EventHandler(Of CancelEventArgs(Of Object)) = CType(Events("ReportCreating"), EventHandler(Of CancelEventArgs(Of Object)))
                If hCurrent Is Nothing Then
                    Events.AddHandler("ReportCreating", value)
                Else
                    Events("ReportCreating") = CType([Delegate].Combine(hCurrent, value), EventHandler(Of CancelEventArgs(Of Object)))
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs(Of Object)))
                Dim hCurrent As EventHandler(Of CancelEventArgs(Of Object)) = CType(Events("ReportCreating"), EventHandler(Of CancelEventArgs(Of Object)))
                If hCurrent Is Nothing Then
                    Events.RemoveHandler("ReportCreating", value)
                Else
                    Events("ReportCreating") = CType([Delegate].Remove(hCurrent, value), EventHandler(Of CancelEventArgs(Of Object)))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs(Of Object))
                Dim hCurrent As EventHandler(Of CancelEventArgs(Of Object)) = CType(Events("ReportCreating"), EventHandler(Of CancelEventArgs(Of Object)))
                If hCurrent IsNot Nothing Then
                    hCurrent.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        '***************************************************************
        ' variabili globali
        '***************************************************************
        ' tabella dei tipi di report
        Private dicReportTypesStandard As Dictionary(Of String, Type) = Nothing
        Private dicReportTypesOverride As Dictionary(Of String, Type) = Nothing
        Private dsTipoReport As DataSet = Nothing

        '***************************************************************
        ' filter delle classi da considerare
        '***************************************************************
        Private sFilterTypes As String = String.Empty

        '***************************************************************
        ' related record class name
        '***************************************************************
        Private sNomeClasse As String = String.Empty

        '***************************************************************
        ' DataSet sorgente
        '***************************************************************
        Private dsDataSetSource As DataSet = Nothing

        '***************************************************************
        ' record selection formula
        '***************************************************************
        Private sRecordSelectionFormula As String = String.Empty

        '***************************************************************
        ' parameters collection
        '***************************************************************
        Private dicReportParameter As Dictionary(Of String, Object) = Nothing

        '***************************************************************
        ' default file name
        '***************************************************************
        Private sDefaultFileName As String = String.Empty

        '***************************************************************
        ' localisation default
        '***************************************************************
        Private sDefaultLocalisation As String

        '***************************************************************
        ' last exception occurred
        '***************************************************************
        Private exLastException As Exception = Nothing

        '***************************************************************
        ' file dialog filters
        '***************************************************************
        Private sFilterDialogExport As String
        Private sFilterDialogAddReport As String

        ''' <summary>
        ''' A flag enum used to indentify the current status of this Report Manager class
        ''' </summary>
        ''' <remarks></remarks>
        Private Shared iReportManagerStatus As enReportManagerStatus = enReportManagerStatus.Installed

        ''' <summary>
        ''' A flag enum used to indentify the current status of this Report Manager class
        ''' </summary>
        ''' <remarks></remarks>
        Public Shared Property ReportManagerStatus() As enReportManagerStatus
            Get
                ' This value is shared by all manager instances, not held per instance.
                Return iReportManagerStatus
            End Get
            Protected Set(ByVal value As enReportManagerStatus)
                iReportManagerStatus = value
            End Set
        End Property

        ''' <summary>
        ''' A collection (by name) of all the generic report types found (standard
        ''' for every localisation), based on the file name
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable ReadOnly Property ReportTypesStandard() As Dictionary(Of String, Type)
            Get
                ' New instance
                If dicReportTypesStandard Is Nothing Then
                    ' The dictionary is created on first access, so callers of the base property
                    ' never get Nothing. Overrides must keep that guarantee themselves.
                    dicReportTypesStandard = New Dictionary(Of String, Type)(20)
                End If
                ' Return 
                Return dicReportTypesStandard
            End Get
        End Property

        ''' <summary>
        ''' A collection (by name) of all the specific report types found (overrided
        ''' for every localisation), based on the file name
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable ReadOnly Property ReportTypesOverride() As Dictionary(Of String, Type)
            Get
                ' New instance
                If dicReportTypesOverride Is Nothing Then
                    dicReportTypesOverride = New Dictionary(Of String, Type)(10)
                End If
                ' Return 
                Return dicReportTypesOverride
            End Get
        End Property

        ''' <summary>
        ''' An instance of DataSet containing al the report types
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable ReadOnly Property TipoReport() As DataSet
            Get
                ' New instance
                If dsTipoReport Is Nothing Then
                    ' The report type table is added to this DataSet only by the constructor, so
                    ' before construction ends the DataSet has no tables.
                    dsTipoReport = New DataSet
                End If
                ' Return 
                Return dsTipoReport
            End Get
        End Property

        ''' <summary>
        ''' Filter of the report types to consider
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Property FilterTypes() As String
            Get
                Return sFilterTypes
            End Get
            Protected Set(ByVal value As String)
                sFilterTypes = value
            End Set
        End Property

        ''' <summary>
        ''' Record class name
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Property NomeClasse() As String
            Get
                Return sNomeClasse
            End Get
            Set(ByVal value As String)
                sNomeClasse = value
            End Set
        End Property

        ''' <summary>
        ''' DataSet Source
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Property DataSetSource() As DataSet
            Get
                Return dsDataSetSource
            End Get
            Set(ByVal value As DataSet)
                dsDataSetSource = value
            End Set
        End Property

        ''' <summary>
        ''' Record selection formula
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Property RecordSelectionFormula() As String
            Get
                Return sRecordSelectionFormula
            End Get
            Set(ByVal value As String)
                sRecordSelectionFormula = value
            End Set
        End Property

        ''' <summary>
        ''' Get or set a specific report parameter
        ''' </summary>
        ''' <param name="sName">The parameter name</param>
        ''' <value></value>
        ''' <returns>The parameter value</returns>
        ''' <remarks></remarks>
        Default Public Overridable Property ReportParameter(ByVal sName As String) As Object
            Get
                ' Check dictionary
                Dim boSuccess As Boolean = False
                Dim oData As Object = Nothing
                ' A missing key and an absent dictionary both return Nothing. Stored values are
                ' never Nothing, so Nothing always means "not set". With a non-empty dictionary, a
                ' Nothing name raises ArgumentNullException.
                If Me.dicReportParameter IsNot Nothing AndAlso Me.dicReportParameter.Count > 0 Then
                    ' Get the parameter value
                    boSuccess = Me.dicReportParameter.TryGetValue(sName, oData)
                    If Not boSuccess Then
                        oData = Nothing
                    End If
                End If
                ' Return
                Return oData
            End Get
            Set(ByVal oValue As Object)
                ' Check dictionary
                If Me.dicReportParameter IsNot Nothing Then
                    ' Assigning Nothing removes the parameter, and a Nothing value is never
                    ' stored. The dictionary is created only on the first non-null assignment,
                    ' with the default case-sensitive key comparer. A Nothing name raises
                    ' ArgumentNullException from the dictionary.
                    If Not Me.dicReportParameter.ContainsKey(sName) Then
                        ' Add new parameter
                        If oValue IsNot Nothing Then Me.dicReportParameter.Add(sName, oValue)
                    Else
                        If oValue IsNot Nothing Then
                            ' Modify current parameter
                            Me.dicReportParameter(sName) = oValue
                        Else
                            ' Remove parameter
                            Me.dicReportParameter.Remove(sName)
                        End If
                    End If
                Else
                    ' Create a new dictionary and add a new parameter
                    If oValue IsNot Nothing Then
                        Me.dicReportParameter = New Dictionary(Of String, Object) From {{sName, oValue}}
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Default file name
        ''' </summary>
        ''' <remarks></remarks>
        Public Property DefaultFileName() As String
            Get
                Return sDefaultFileName
            End Get
            Set(ByVal value As String)
                sDefaultFileName = value
            End Set
        End Property

        ''' <summary>
        ''' Default localisation
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Property DefaultLocalisation() As String
            Get
                Return sDefaultLocalisation
            End Get
            Protected Set(ByVal value As String)
                sDefaultLocalisation = value
            End Set
        End Property

        ''' <summary>
        ''' Last exception occurred
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Property LastException() As Exception
            Get
                Return exLastException
            End Get
            Set(ByVal value As Exception)
                exLastException = value
                ' Setting Nothing clears the stored exception without raising ExceptionThrown. A
                ' non-null value raises the event on every assignment, even when it is the same
                ' exception again.
                If (value IsNot Nothing) AndAlso (Events("ExceptionThrown") IsNot Nothing) Then
                    RaiseEvent ExceptionThrown(Me, New ExceptionThrownEventArgs(exLastException))
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets the file dialog filter to use with SaveDialogs about export operations
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Property FilterDialogExport() As String
            Get
                Return sFilterDialogExport
            End Get
            Protected Set(ByVal value As String)
                sFilterDialogExport = value
            End Set
        End Property

        ''' <summary>
        ''' Gets the file dialog filter to use with OpenDialogs about reports adding
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Property FilterDialogAddReport() As String
            Get
                Return sFilterDialogAddReport
            End Get
            Protected Set(ByVal value As String)
                sFilterDialogAddReport = value
            End Set
        End Property

        ''' <summary>
        ''' Override to add a new report type
        ''' </summary>
        ''' <param name="ASM">Assembly which contains the new record type</param>
        ''' <returns>True if ok, otherwise False</returns>
        ''' <remarks></remarks>
        Public MustOverride Function AddReportType(ByVal ASM As System.Reflection.Assembly) As Boolean

        ''' <summary>
        ''' Select the existing report
        ''' </summary>
        ''' <returns>The selected report type name</returns>
        ''' <remarks></remarks>
        Public MustOverride Function ChooseReport(ByVal frmParent As System.Windows.Forms.Form) As String

        ''' <summary>
        ''' Select the existing report, similar to ChooseReport
        ''' but this one returns also the PreviewURL and the Preview blob ImageData
        ''' </summary>
        ''' <returns>The selected report type row</returns>
        ''' <remarks></remarks>
        Public MustOverride Function ChooseReportExtended(ByVal frmParent As System.Windows.Forms.Form) As System.Data.DataRow

        ''' <summary>
        ''' Gets the preview of a report library
        ''' </summary>
        ''' <param name="sFileName">Library .DLL - Path and file name</param>
        '''<param name="sPreview">If exists, contains the report preview to show when choosing it</param>
        ''' <returns>True if process is OK, else False</returns>
        ''' <remarks></remarks>
        Public MustOverride Function GetReportLibraryPreview(ByVal sFileName As String, ByRef sPreview As String) As Boolean

        ''' <summary>
        ''' Build local library file
        ''' </summary>
        ''' <param name="sFileName">Fine .DLL - Path and file name</param>
        ''' <returns>True if process is OK, else False</returns>
        ''' <remarks></remarks>
        Public MustOverride Function InstallReportLibrary(ByVal sFileName As String) As Boolean

        ''' <summary>
        ''' Gets a new control derived from ReportViewer class
        ''' </summary>
        ''' <param name="ctrlFather">Eventually, the father container control</param>
        ''' <returns>The control, otherwise Nothing</returns>
        ''' <remarks></remarks>
        Public MustOverride Function PrintPreviewControl(ByVal ctrlFather As System.Windows.Forms.Control) As System.Windows.Forms.Control

        ''' <summary>
        ''' Show a PrintPreviewDialog about current report
        ''' </summary>
        ''' <param name="frmFather">The father form (as owner)</param>
        ''' <returns>True if ok, otherwise False</returns>
        ''' <remarks></remarks>
        Public MustOverride Function PrintPreview(ByVal frmFather As System.Windows.Forms.Form) As Boolean

        ''' <summary>
        ''' Export current report
        ''' </summary>
        ''' <param name="sNomeFile">Destination file</param>
        ''' <param name="iFormato">ExportFormatType</param>
        ''' <returns>True if ok, otherwise False</returns>
        ''' <remarks></remarks>
        Public MustOverride Function ExportReport(ByVal sNomeFile As String, ByVal iFormato As ExportFormatType) As Boolean

        ''' <summary>
        ''' Print current report
        ''' </summary>
        ''' <param name="nCopies">Number of copies to print</param>
        ''' <param name="collated">Boolean, if collated</param>
        ''' <param name="startPageN">From page</param>
        ''' <param name="endpageN">To page</param>        
        ''' <returns>True if ok, otherwise False</returns>
        ''' <remarks></remarks>
        Public MustOverride Function PrintReport(ByVal nCopies As Integer, ByVal collated As Boolean, ByVal startPageN As Integer, ByVal endpageN As Integer) As Boolean

        '***************************************************************
        ' Required for auth control on print support
        '***************************************************************   
        ''' <summary>
        ''' Authorization required for preview
        ''' </summary>
        ''' <remarks></remarks>
        Private cAutorizzazioneMinimaRichiestaAnteprima As clAutorizzazioneUtente = Nothing
        ''' <summary>
        ''' 0 means no separate event ID was given, and the checks then use the authorization's own
        ''' ID.
        ''' </summary>
        Private iAutorizzazioneMinimaRichiestaAnteprimaIDEvento As Integer = 0
        ''' <summary>
        ''' Authorization required
        ''' </summary>
        ''' <remarks></remarks>
        Private cAutorizzazioneMinimaRichiestaStampa As clAutorizzazioneUtente = Nothing
        Private iAutorizzazioneMinimaRichiestaStampaIDEvento As Integer = 0
        ''' <summary>
        ''' User authorization
        ''' </summary>
        ''' <remarks></remarks>
        Private cAutorizzazioneUtente As clAutorizzazioneUtente = Nothing

        ''' <summary>
        ''' Authorization required for Print Preview
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Property AutorizzazioneMinimaRichiestaAnteprima() As clAutorizzazioneUtente
            Get
                Return Me.cAutorizzazioneMinimaRichiestaAnteprima
            End Get
            Protected Set(ByVal value As clAutorizzazioneUtente)
                ' Setting a requirement also resets its event ID to the requirement's own ID.
                ' Setting Nothing leaves the previous event ID in place, and CanPrintPreview or
                ' CanPrint then ignore it because no check is made.
                Me.cAutorizzazioneMinimaRichiestaAnteprima = value
                If Me.cAutorizzazioneMinimaRichiestaAnteprima IsNot Nothing Then
                    Me.iAutorizzazioneMinimaRichiestaAnteprimaIDEvento = value.ID
                End If
            End Set
        End Property

        ''' <summary>
        ''' Minimum authorization for Print
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Property AutorizzazioneMinimaRichiestaStampa() As clAutorizzazioneUtente
            Get
                Return Me.cAutorizzazioneMinimaRichiestaStampa
            End Get
            Protected Set(ByVal value As clAutorizzazioneUtente)
                Me.cAutorizzazioneMinimaRichiestaStampa = value
                If Me.cAutorizzazioneMinimaRichiestaStampa IsNot Nothing Then
                    Me.iAutorizzazioneMinimaRichiestaStampaIDEvento = value.ID
                End If
            End Set
        End Property

        ''' <summary>
        ''' Current user authorization
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Property AutorizzazioneUtente() As clAutorizzazioneUtente
            Get
                Return Me.cAutorizzazioneUtente
            End Get
            Set(ByVal value As clAutorizzazioneUtente)
                Me.cAutorizzazioneUtente = value
            End Set
        End Property

        ''' <summary>
        ''' Overload of InitAutor for use WITHOUT adding a new event in eventi table
        ''' </summary>
        ''' <param name="iIDAutAnteprima"></param>
        ''' <param name="iIDAutStampa"></param>
        ''' <param name="cAutUtente"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function InitAutorizzazioni( _
                    ByVal iIDAutAnteprima As Integer, _
                    ByVal iIDAutStampa As Integer, _
                    ByVal cAutUtente As clAutorizzazioneUtente) As Boolean

            ' An ID of 0 or less means no requirement, so the matching check passes without
            ' looking at user rights.
            Dim cAutAnteprima As clAutorizzazioneUtente = If((iIDAutAnteprima > 0), clUtente.LibreriaAutorizzazioni(iIDAutAnteprima), Nothing)
            Dim cAutStampa As clAutorizzazioneUtente = If((iIDAutStampa > 0), clUtente.LibreriaAutorizzazioni(iIDAutStampa), Nothing)

            Return InitAutorizzazioni(cAutAnteprima, cAutStampa, cAutUtente)

        End Function

        ''' <summary>
        ''' Overload of InitAutor for use WITH adding a new event in eventi table
        ''' </summary>
        ''' <param name="iIDAutAnteprima"></param>
        ''' <param name="iIDAutStampa"></param>
        ''' <param name="cAutUtente"></param>
        ''' <param name="iIDAutAnteprimaEvent"></param>
        ''' <param name="iIDAutStampaEvent"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function InitAutorizzazioni( _
                    ByVal iIDAutAnteprima As Integer, _
                    ByVal iIDAutStampa As Integer, _
                    ByVal cAutUtente As clAutorizzazioneUtente, _
                    ByVal iIDAutAnteprimaEvent As Integer, _
                    ByVal iIDAutStampaEvent As Integer) As Boolean

            Dim cAutAnteprima As clAutorizzazioneUtente = If((iIDAutAnteprima > 0), clUtente.LibreriaAutorizzazioni(iIDAutAnteprima), Nothing)
            Dim cAutStampa As clAutorizzazioneUtente = If((iIDAutStampa > 0), clUtente.LibreriaAutorizzazioni(iIDAutStampa), Nothing)

            ' Event IDs of 0 are accepted and mean "use the authorization ID" at check time.
            Return InitAutorizzazioni(cAutAnteprima, cAutStampa, cAutUtente, iIDAutAnteprimaEvent, iIDAutStampaEvent)

        End Function

        ''' <summary>
        ''' Init the authorization levels for actions (Print preview, print and user level)
        ''' </summary>
        ''' <param name="cAutAnteprima">Auth level for preview</param>
        ''' <param name="cAutStampa">Auth level for printing</param>
        ''' <param name="cAutUtente">User auth level</param>
        ''' <returns>Always true</returns>
        ''' <remarks></remarks>
        Public Function InitAutorizzazioni(ByVal cAutAnteprima As clAutorizzazioneUtente, ByVal cAutStampa As clAutorizzazioneUtente, ByVal cAutUtente As clAutorizzazioneUtente) As Boolean

            ' In this overload the event IDs end up equal to the authorization IDs, or keep their
            ' earlier values when Nothing is passed.
            Me.AutorizzazioneMinimaRichiestaAnteprima = cAutAnteprima
            Me.AutorizzazioneMinimaRichiestaStampa = cAutStampa
            Me.AutorizzazioneUtente = cAutUtente

            Return True

        End Function ' InitAutorizzazioni

        ''' <summary>
        ''' Overload of InitAutor overload
        ''' </summary>
        ''' <param name="cAutAnteprima"></param>
        ''' <param name="cAutStampa"></param>
        ''' <param name="cAutUtente"></param>
        ''' <param name="iIDAutAnteprimaEvent"></param>
        ''' <param name="iIDAutStampaEvent"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function InitAutorizzazioni( _
                    ByVal cAutAnteprima As clAutorizzazioneUtente, _
                    ByVal cAutStampa As clAutorizzazioneUtente, _
                    ByVal cAutUtente As clAutorizzazioneUtente, _
                    ByVal iIDAutAnteprimaEvent As Integer, _
                    ByVal iIDAutStampaEvent As Integer) As Boolean

            Me.AutorizzazioneMinimaRichiestaAnteprima = cAutAnteprima
            Me.AutorizzazioneMinimaRichiestaStampa = cAutStampa
            Me.AutorizzazioneUtente = cAutUtente

            ' These event IDs must be assigned after the properties above, whose setters overwrite
            ' them with the authorization IDs. Passing 0 makes the checks fall back to the
            ' authorization ID.
            Me.iAutorizzazioneMinimaRichiestaAnteprimaIDEvento = iIDAutAnteprimaEvent
            Me.iAutorizzazioneMinimaRichiestaStampaIDEvento = iIDAutStampaEvent

            Return True

        End Function

        ''' <summary>
        ''' Check user authorizations based on preset requestes values
        ''' </summary>
        ''' <returns>True if no auth is required, auth = Consenti or grants full access for auth = NA, otherwise false</returns>
        ''' <remarks></remarks>
        Public Function CanPrintPreview() As Boolean

            Dim cAutAnteprima As clAutorizzazioneUtente = Me.AutorizzazioneMinimaRichiestaAnteprima
            ' Nothing means no preview right is required. Otherwise the current user's own record
            ' decides. Consenti passes. NonApplicato passes only when AutorizzazioneUtente is
            ' Consenti with an access type other than Nessuno. Any other outcome asks another
            ' user, using the stored preview event ID, or cAutAnteprima.ID when that ID is 0. The
            ' answer is granted at Sola_Lettura or above.
            Dim boOk As Boolean = (cAutAnteprima Is Nothing)

            ' Must check ?
            If Not boOk Then
                ' Check auths
                Dim cAutUltimaConosciuta As clAutorizzazioneUtente = clUtente.CurrentUser.Autorizzazioni(cAutAnteprima.ID)
                ' A user with no record for this authorization is not refused outright; they still
                ' fall through to asking another user.
                If cAutUltimaConosciuta IsNot Nothing Then
                    If cAutUltimaConosciuta.Valore = enValoreAutorizzazione.Consenti Then
                        boOk = True
                    ElseIf cAutUltimaConosciuta.Valore = enValoreAutorizzazione.NonApplicato Then
                        ' If NA, check TypeAccess. if it is default setting, check user
                        ' authorization level
                        If Me.AutorizzazioneUtente IsNot Nothing Then
                            If Me.AutorizzazioneUtente.Valore = enValoreAutorizzazione.Consenti Then
                                boOk = Me.AutorizzazioneUtente.TipoAccesso <> enTipoAccessoAutorizzazione.Nessuno
                            End If
                        End If
                    End If
                End If
            End If

            ' Must create an event ?
            If Not boOk Then
                ' If I get here, the current user does not have sufficient rights to perform
                ' operations required and MUST ask spec. auth to another user.
                ' I create an Event AutorizzazioneEvent to log the authorization request
                Dim iIDAut As Integer = If((Me.iAutorizzazioneMinimaRichiestaAnteprimaIDEvento = 0), cAutAnteprima.ID, Me.iAutorizzazioneMinimaRichiestaAnteprimaIDEvento)

                ' I ask for minimum authorization
                boOk = clUtente.CurrentUser.GetAuthorizationFromAnotherUser(iIDAut, cAutAnteprima, New String() {clUtente.CurrentUser.ToString}) >= enTipoAccessoAutorizzazione.Sola_Lettura
            End If

            Return boOk

        End Function ' CanPrintPreview

        ''' <summary>
        ''' Same as CanPrintPreview but also checks the print level
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function CanPrint() As Boolean

            Dim cAutAnteprima As clAutorizzazioneUtente = Me.AutorizzazioneMinimaRichiestaAnteprima
            Dim cAutStampa As clAutorizzazioneUtente = Me.AutorizzazioneMinimaRichiestaStampa
            ' If either the preview or the print requirement is Nothing, no check is made and
            ' printing is allowed. Both must be set for any check to run.
            Dim boOk As Boolean = (cAutAnteprima Is Nothing) Or (cAutStampa Is Nothing)
            ' This event type is logged at the end only when printing is refused without asking
            ' another user. It is set to 0 once another user has been asked, so a refused request
            ' from that path is not logged a second time.
            Dim iAutEventTyp As Integer = 435 ' = Print...

            ' check preview autorizzation first 
            If Not boOk Then
                ' CanPrint never asks another user for the preview right. A missing preview
                ' record, or any value other than Consenti or NonApplicato, goes straight to event
                ' logging.
                Dim cAutUltimaConosciuta As clAutorizzazioneUtente = clUtente.CurrentUser.Autorizzazioni(cAutAnteprima.ID)
                If cAutUltimaConosciuta IsNot Nothing Then
                    If cAutUltimaConosciuta.Valore = enValoreAutorizzazione.Consenti Or _
                        cAutUltimaConosciuta.Valore = enValoreAutorizzazione.NonApplicato Then
                        ' Now check for print authorization
                        Dim cAutStampask As clAutorizzazioneUtente = clUtente.CurrentUser.Autorizzazioni(cAutStampa.ID)
                        ' A missing print record leaves boOk False, which leads to asking another
                        ' user for cAutStampa. The stored print event ID is used, or cAutStampa.ID
                        ' when that ID is 0. The answer counts as granted at Sola_Lettura or
                        ' above, which relies on the numeric order of enTipoAccessoAutorizzazione.
                        If cAutStampask IsNot Nothing Then
                            If cAutStampask.Valore = enValoreAutorizzazione.Consenti Then
                                boOk = True
                            ElseIf cAutStampask.Valore = enValoreAutorizzazione.NonApplicato Then
                                ' If NA, check TypeAccess. if it is default setting, check user
                                ' authorization level
                                If Me.AutorizzazioneUtente IsNot Nothing Then
                                    If Me.AutorizzazioneUtente.Valore = enValoreAutorizzazione.Consenti Then
                                        boOk = Me.AutorizzazioneUtente.TipoAccesso <> enTipoAccessoAutorizzazione.Nessuno
                                    End If
                                End If
                            End If
                        End If

                        ' Must create an event ?
                        If Not boOk Then
                            ' If I get here, the current user does not have sufficient rights to perform
                            ' operations required and MUST ask spec. auth to another user.
                            ' I create an Event AutorizzazioneEvent to log the authorization request
                            Dim iIDAut As Integer = If((Me.iAutorizzazioneMinimaRichiestaStampaIDEvento = 0), cAutStampa.ID, Me.iAutorizzazioneMinimaRichiestaStampaIDEvento)

                            ' I ask for minimum authorization
                            boOk = clUtente.CurrentUser.GetAuthorizationFromAnotherUser(iIDAut, cAutStampa, New String() {clUtente.CurrentUser.ToString}) >= enTipoAccessoAutorizzazione.Sola_Lettura

                            ' Change iAutEventTyp to 0 so no more event will be raised
                            iAutEventTyp = 0
                        End If
                    End If
                End If
            End If
            ' Must log event ?
            If Not boOk And iAutEventTyp <> 0 Then
                ' If I get here, the current user does not have sufficient rights to perform
                ' operations required and no spec auth is avialable or was given by another user.
                ' I create an Event AutorizzazioneEvent to log the authorization request
                BaseApp.Current.EventMan.Generate(iAutEventTyp, cAutAnteprima, New String() {clUtente.CurrentUser.ToString})
                ' This is reached only when the preview check failed, or when the preview record
                ' was missing. The event is generated against the preview authorization, not the
                ' print one.
                BaseApp.Current.EventMan.Display()
            End If

            Return boOk
        End Function

        '***************************************************************
        ' sub e function
        '***************************************************************

        ''' <summary>
        ''' Inizializza il manager
        ''' </summary>
        ''' <param name="sNewFilterTypes">Pattern file</param>
        ''' <remarks></remarks>
        Private Sub priInternalInit(ByVal sNewFilterTypes As String)

            ' store newFilterTypes
            If sNewFilterTypes <> "@PREVIEW@" Then
                ' "@PREVIEW@" is a marker value, not a file filter. It clears FilterTypes and
                ' skips the folder scan, leaving an empty report type table.
                Me.FilterTypes = sNewFilterTypes
            Else
                Me.FilterTypes = String.Empty
            End If

            ' crea la tabella vuota dei tipi record
            Dim dtTipoRec As DataTable = New DataTable(absReportMan.TABLE_NAME)
            ' The schema is built once per instance. AddReportTypes clears only the rows, so these
            ' columns survive rescans. The table must exist before AddReportTypes runs, because
            ' AddReportTypes clears it by name.
            dtTipoRec.Columns.Add("NomeClasse", GetType(String))
            dtTipoRec.Columns.Add("Oggetto", GetType(String))
            dtTipoRec.Columns.Add("Override", GetType(Boolean))
            dtTipoRec.Columns.Add("Titolo", GetType(String))
            dtTipoRec.Columns.Add("Descrizione", GetType(String))
            dtTipoRec.Columns.Add("RecordSelectionFormula", GetType(String))
            dtTipoRec.Columns.Add("Preview", GetType(String))
            dtTipoRec.Columns.Add("OggettoBLOB", GetType(Byte()))
            dtTipoRec.Columns.Add("Localizzazione", GetType(String))

            ' add it
            Me.TipoReport.Tables.Add(dtTipoRec)

            ' Carica tutti i tipi Report
            If sNewFilterTypes <> "@PREVIEW@" Then
                AddReportTypes()
            End If

        End Sub

        ''' <summary>
        ''' Load all the compatible report types and fill the dataset
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Function AddReportTypes() As Boolean

            ' get default path
            Dim sPath As String = My.Application.Info.DirectoryPath
            ' add all
            Return AddReportTypes(sPath)

        End Function

        ''' <summary>
        ''' Load all the compatible report types and fill the dataset
        ''' </summary>
        ''' <param name="sPercorso">Path where all the compatible report types
        ''' should be search</param>
        ''' <remarks></remarks>
        Public Overridable Function AddReportTypes(ByVal sPercorso As String) As Boolean

            ' A rescan clears the table rows and ReportTypesOverride, but not ReportTypesStandard.
            ' Standard entries from earlier scans remain.
            Dim sFileName As String
            Dim files() As String

            ' Cancella la tabella
            Me.TipoReport.Tables(absReportMan.TABLE_NAME).Clear()

            ' Cancella la lista oggetti
            Me.ReportTypesOverride.Clear()

            ' Load each report assemblies
            BaseApp.Current.GlobalLogger.AppendFormatLine("Report", enGlobalLoggerSeverity.DBGInfo, _
             "Searching path '{0}' for reports (filter: '{1}'; localisation: '{2}')...", _
              New String() {sPercorso, Me.FilterTypes, Me.DefaultLocalisation})

            ' Ok lets go (reset cache)
            absReportMan.ReportManagerStatus = enReportManagerStatus.Installed

            ' Load all report assemblies
            files = System.IO.Directory.GetFiles(sPercorso, "Jallavik*reports*.dll")
            ' The status is shared by all instances and reset to Installed before the scan. Any
            ' library that raises ReflectionTypeLoadException switches it to Uninstalled for every
            ' manager. Only the top folder is searched, for files matching
            ' "Jallavik*reports*.dll".
            For Each sFileName In files
                AddReportTypes(sFileName, False)
            Next

            ' Irs exit this method
            BaseApp.Current.GlobalLogger.AppendFormatLine("Report", enGlobalLoggerSeverity.DBGInfo, _
                    "Found {0} report(s) for path {1}", _
                    New String() {CStr(Me.TipoReport.Tables(absReportMan.TABLE_NAME).Rows.Count), sPercorso})

            ' end 
            Return True

        End Function

        ''' <summary>
        ''' Load all the compatible report types found in a specific file and fill the dataset
        ''' </summary>
        ''' <param name="sASMFile">File including the report types</param>
        ''' <remarks></remarks>
        Public Overridable Function AddReportTypes(ByVal sASMFile As String, ByVal boThrow As Boolean) As Boolean

            Dim boNewType As Boolean = False

            ' When boThrow is False, every exception is absorbed and the method returns False. A
            ' ReflectionTypeLoadException only changes the shared status and is not logged; other
            ' exceptions are logged. When boThrow is True, exceptions reach the caller, but the
            ' Finally block still writes the "No report found" line.
            Try
                ' Carica il file e cerca tutte le classi Report compatibili
                BaseApp.Current.GlobalLogger.AppendFormatLine("Report", enGlobalLoggerSeverity.DBGInfo, "Searching assembly '{0}' for reports...", New String() {sASMFile})
                Dim ASM As System.Reflection.Assembly = System.Reflection.Assembly.LoadFile(sASMFile)
                ' load
                boNewType = Me.AddReportType(ASM)

            Catch ex As ReflectionTypeLoadException When Not boThrow
                ' Aggiorna lo status del manager
                absReportMan.ReportManagerStatus = enReportManagerStatus.Uninstalled
            Catch ex As Exception When Not boThrow
                ' log file
                BaseApp.Current.GlobalLogger.Append(ex)
            Finally
                ' Write if nothing found
                If Not boNewType Then
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Report", enGlobalLoggerSeverity.DBGInfo, "No report found for assembly '{0}'.", New String() {sASMFile})
                End If
            End Try

            ' Returns False both when AddReportType found nothing and when loading failed.
            Return boNewType

        End Function

        ''' <summary>
        ''' Gets a new control derived from ReportViewer class
        ''' </summary>
        ''' <returns>The control, otherwise Nothing</returns>
        ''' <remarks></remarks>
        Public Overridable Function PrintPreviewControl() As System.Windows.Forms.Control

            Return PrintPreviewControl(CType(Nothing, System.Windows.Forms.Control))

        End Function

        ''' <summary>
        ''' Gets a new control derived from ReportViewer class
        ''' </summary>
        ''' <returns>The control, otherwise Nothing</returns>
        ''' <remarks></remarks>
        Public Overridable Function PrintPreviewControl(sNomeClasseNEW As String, dsDataSetSourceNEW As DataSet, ctrlFather As System.Windows.Forms.Control) As System.Windows.Forms.Control

            ' reset class name (leave intact current
            ' record selection)
            Me.NomeClasse = sNomeClasseNEW

            ' set dataset source
            Me.DataSetSource = dsDataSetSourceNEW

            ' NomeClasse and DataSetSource stay on the instance after this call. Later calls
            ' without them reuse these values.
            Return PrintPreviewControl(ctrlFather)

        End Function

        ''' <summary>
        ''' Gets a new control derived from ReportViewer class
        ''' </summary>
        ''' <returns>The control, otherwise Nothing</returns>
        ''' <remarks></remarks>
        Public Overridable Function PrintPreviewControl(sNomeClasseNEW As String, ctrlFather As System.Windows.Forms.Control) As System.Windows.Forms.Control

            ' reset class name (leave intact current
            ' record selection)
            Me.NomeClasse = sNomeClasseNEW

            ' Only the class name changes here; DataSetSource keeps its previous value.
            Return PrintPreviewControl(ctrlFather)

        End Function

        ''' <summary>
        ''' Wrapper for PrintPreview
        ''' </summary>
        ''' <returns>True if ok, otherwise False</returns>
        ''' <remarks></remarks>
        Public Overridable Function PrintPreview(sNomeClasseNEW As String, dsDataSetSourceNEW As DataSet, frmFather As System.Windows.Forms.Form) As Boolean

            ' reset class name (leave intact current
            ' record selection)
            Me.NomeClasse = sNomeClasseNEW

            ' set dataset source
            Me.DataSetSource = dsDataSetSourceNEW

            Return PrintPreview(frmFather)

        End Function

        ''' <summary>
        ''' Wrapper for PrintPreview
        ''' </summary>
        ''' <returns>True if ok, otherwise False</returns>
        ''' <remarks></remarks>
        Public Overridable Function PrintPreview(sNomeClasseNEW As String, frmFather As System.Windows.Forms.Form) As Boolean

            ' reset class name (leave intact current
            ' record selection)
            Me.NomeClasse = sNomeClasseNEW

            ' Only the class name changes here; DataSetSource keeps its previous value.
            Return PrintPreview(frmFather)

        End Function

        ''' <summary>
        ''' Wrapper for ExportReport
        ''' </summary>
        ''' <param name="sNomeClasseNEW">New record class name</param>
        ''' <param name="dsDataSetSourceNEW">DataSet source</param>
        ''' <param name="sNomeFile">Destination file</param>
        ''' <param name="iFormato">ExportFormatType</param>
        ''' <returns>True if ok, otherwise False</returns>
        ''' <remarks></remarks>
        Public Overridable Function ExportReport(sNomeClasseNEW As String, dsDataSetSourceNEW As DataSet, _
                                                 ByVal sNomeFile As String, ByVal iFormato As ExportFormatType) As Boolean

            'Reset class name (leave intact current record selection)
            Me.NomeClasse = sNomeClasseNEW

            ' Set dataset source
            Me.DataSetSource = dsDataSetSourceNEW

            ' Use the standard method
            Return ExportReport(sNomeFile, iFormato)

        End Function

        ''' <summary>
        ''' Simplified export method (with aid from user)
        ''' </summary>
        ''' <param name="frmFather">The form to be used as parent for dialog</param>
        ''' <param name="sNomeClasseNEW">New record class name</param>
        ''' <param name="dsDataSetSourceNEW">DataSet source</param>
        ''' <returns>True if ok, otherwise False</returns>
        ''' <remarks></remarks>
        Public Overridable Function ExportReport(sNomeClasseNEW As String, dsDataSetSourceNEW As DataSet, frmFather As System.Windows.Forms.Form) As Boolean

            ' Assume failure
            Dim boResult As Boolean = False

            'Reset class name (leave intact current record selection)
            Me.NomeClasse = sNomeClasseNEW

            'Set dataset source
            Me.DataSetSource = dsDataSetSourceNEW

            Dim slFileCHOSEN As String = String.Empty
            Dim iFormatoCHOSEN As ExportFormatType = ExportFormatType.NoFormat

            ' Alloca il save dialog
            Dim sdFileCHOSEN As SaveFileDialog = New SaveFileDialog
            With sdFileCHOSEN
                .AddExtension = True
                ' With AddExtension on, a name typed without an extension gets the default one.
                ' The default is ".PDF" even when another filter entry is selected.
                .DefaultExt = "PDF"
                .FileName = Me.DefaultFileName
                .Filter = Me.FilterDialogExport
                .FilterIndex = 1
                ' Show
                If .ShowDialog = DialogResult.OK Then
                    ' Get filename
                    slFileCHOSEN = .FileName
                    ' Check ...
                    If Not String.IsNullOrEmpty(slFileCHOSEN) Then
                        ' FilterIndex is 1-based. Cases 1 to 8 must follow the order of entries in
                        ' the "RPT" dialog filter. Any higher index is cast directly to
                        ' ExportFormatType, so extra filter entries must line up with those enum
                        ' values.
                        Select Case .FilterIndex
                            Case 1 : iFormatoCHOSEN = ExportFormatType.PortableDocFormat
                            Case 2 : iFormatoCHOSEN = ExportFormatType.WordForWindows
                            Case 3 : iFormatoCHOSEN = ExportFormatType.RichText
                            Case 4 : iFormatoCHOSEN = ExportFormatType.CrystalReport
                            Case 5 : iFormatoCHOSEN = ExportFormatType.Excel
                            Case 6 : iFormatoCHOSEN = ExportFormatType.ExcelRecord
                            Case 7 : iFormatoCHOSEN = ExportFormatType.HTML32
                            Case 8 : iFormatoCHOSEN = ExportFormatType.HTML40
                            Case Else : iFormatoCHOSEN = CType(.FilterIndex, ExportFormatType)
                        End Select
                    End If
                End If
            End With

            ' If filename and format are Ok, export report
            If Not String.IsNullOrEmpty(slFileCHOSEN) AndAlso iFormatoCHOSEN <> ExportFormatType.NoFormat Then
                ' The wait window is closed in Finally, even when the export throws. The exception
                ' is logged and the method returns False, but LastException is not set.
                Try
                    ' Start wait win
                    frmLoadingWaitWin.ShowWaitWin()

                    ' Esporta il report (usa il metodo di default)
                    boResult = ExportReport(slFileCHOSEN, iFormatoCHOSEN)

                Catch ex As Exception
                    boResult = False
                    BaseApp.Current.GlobalLogger.Append(ex)
                Finally
                    frmLoadingWaitWin.CloseForm()
                End Try
            End If

            Return boResult

        End Function

        ''' <summary>
        ''' Simplified export method (with aid from user)
        ''' </summary>
        ''' <param name="frmFather">The form to be used as parent for dialog</param>
        ''' <returns>True if ok, otherwise False</returns>
        ''' <remarks></remarks>
        Public Overridable Function ExportReport(frmFather As System.Windows.Forms.Form) As Boolean

            ' This passes the current values back through the setters, so the exported report uses
            ' whatever class name and data source were set earlier.
            Return ExportReport(Me.NomeClasse, Me.DataSetSource, frmFather)

        End Function

        ''' <summary>
        ''' Wrapper for PrintReport
        ''' </summary>
        ''' <param name="sNomeClasseNEW">New record class name</param>
        ''' <param name="dsDataSetSourceNEW">DataSet source</param>
        ''' <returns>True if ok, otherwise False</returns>
        ''' <remarks></remarks>
        Public Overridable Function PrintReport(sNomeClasseNEW As String, dsDataSetSourceNEW As DataSet, nCopies As Integer, collated As Boolean, startPageN As Integer, endpageN As Integer) As Boolean

            ' Reset class name (leave intact current record selection)
            Me.NomeClasse = sNomeClasseNEW

            ' Set dataset source
            Me.DataSetSource = dsDataSetSourceNEW

            ' Use the standard method
            Return PrintReport(nCopies, collated, startPageN, endpageN)

        End Function

        ''' <summary>
        ''' Wrapper for PrintReport
        ''' </summary>
        ''' <param name="sNomeClasseNEW">New record class name</param>
        ''' <param name="dsDataSetSourceNEW">DataSet source</param>
        ''' <returns>True if ok, otherwise False</returns>
        ''' <remarks></remarks>
        Public Overridable Function PrintReport(sNomeClasseNEW As String, dsDataSetSourceNEW As DataSet) As Boolean

            ' Reset class name (leave intact current record selection)
            Me.NomeClasse = sNomeClasseNEW

            ' Set dataset source
            Me.DataSetSource = dsDataSetSourceNEW

            ' Use the standard method
            Return PrintReport()

        End Function

        ''' <summary>
        ''' Simplified print method (no print selection)
        ''' </summary>
        ''' <returns>True if ok, otherwise False</returns>
        ''' <remarks></remarks>
        Public Overridable Function PrintReport() As Boolean

            ' Use the standard method
            Return PrintReport(1, True, 1, 1000)

        End Function

        ''' <summary>
        ''' Handlers attached with Handles Me are wired during construction, so this runs before any
        ''' handler added from outside. Those handlers receive a report that already has its
        ''' parameters, data source and query applied. This handler also keeps
        ''' Events("ReportCreating") non-empty, so OnReportCreating always raises the event while it
        ''' stays attached.
        ''' </summary>
        Private Sub absReportMan_ReportCreating(sender As Object, e As CancelEventArgs(Of Object)) Handles Me.ReportCreating

            Try
                If (e.Value IsNot Nothing) AndAlso (TypeOf e.Value Is IReportWithExtendedFunctions) Then
                    Dim iReport As IReportWithExtendedFunctions = DirectCast(e.Value, IReportWithExtendedFunctions)

                    ' Must overwrite the LocaleDestination parameter ?
                    Dim sLocaleDestination As String = String.Empty
                    ' The steps run in a fixed order: parameters first, then the query, then
                    ' translation, then custom methods. Translation depends on LocaleDestination,
                    ' which is captured only in this loop. If the report lacks the Parameters
                    ' flag, AutoTranslate never runs, even when a LocaleDestination parameter
                    ' exists.
                    If iReport.SupportedFunctions.HasFlag(enReportExtendedFunctionType.Parameters) AndAlso Me.dicReportParameter IsNot Nothing AndAlso Me.dicReportParameter.Count > 0 Then
                        For Each key As String In Me.dicReportParameter.Keys
                            ' Skip method calls
                            If Not key.StartsWith("Method.") Then
                                Dim oValue As Object = Me.dicReportParameter(key)
                                iReport(key) = oValue
                                If key = "LocaleDestination" Then
                                    ' oValue cannot be Nothing here, because the ReportParameter
                                    ' setter never stores Nothing values. The key match is
                                    ' case-sensitive, both here and in the dictionary's default
                                    ' comparer.
                                    sLocaleDestination = oValue.ToString
                                End If
                            End If
                        Next
                    End If

                    ' Execute the query (if required)
                    If iReport.SupportedFunctions.HasFlag(enReportExtendedFunctionType.QueryGenerator) Then
                        ' This assignment comes after the parameter loop, so a parameter named
                        ' "DataSetSource" is always replaced by the DataSetSource property.
                        iReport("DataSetSource") = Me.DataSetSource
                        ' Must create the query-source ?
                        iReport.ExecuteQuery()
                    End If

                    ' Must be translated ?
                    If iReport.SupportedFunctions.HasFlag(enReportExtendedFunctionType.AutoTranslate) AndAlso Not String.IsNullOrEmpty(sLocaleDestination) Then
                        iReport.AutoTranslate()
                    End If

                    ' Must invoke method call ?
                    If iReport.SupportedFunctions.HasFlag(enReportExtendedFunctionType.JallavikCustomMethods) AndAlso Me.dicReportParameter IsNot Nothing AndAlso Me.dicReportParameter.Count > 0 Then
                        ' Keys starting with "Method." are skipped by the parameter loop above.
                        ' Their values are taken as method names, and they are invoked after the
                        ' query and translation. A method that returns False is only logged and
                        ' does not stop the remaining ones.
                        For Each key As String In Me.dicReportParameter.Keys
                            If key.StartsWith("Method.") Then
                                Dim oValue As Object = Me.dicReportParameter(key)
                                If oValue IsNot Nothing Then
                                    Dim sMethodName As String = oValue.ToString
                                    If Not iReport.EvokeCustomMethod(sMethodName) Then
                                        BaseApp.Current.GlobalLogger.AppendFormatLine("Report", enGlobalLoggerSeverity.DBGInfo, "Custom method {0} for class report {1} returned False", New String() {sMethodName, iReport.ToString})
                                    End If
                                End If
                            End If
                        Next
                    End If

                End If
            Catch ex As Exception
                ' log file
                BaseApp.Current.GlobalLogger.Append(ex)
                ' Any failure is logged and stored in LastException, which raises ExceptionThrown.
                ' Cancel is not set, so report creation still goes ahead with whatever was applied
                ' before the failure.
                Me.LastException = ex
            End Try

        End Sub

#Region " New Style Constructors "

        ''' <summary>
        ''' Default constructor with no parameters
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            ' An empty filter still triggers the folder scan; only "@PREVIEW@" suppresses it.
            Me.New(String.Empty, String.Empty)
        End Sub

        ''' <summary>
        ''' Construct the report manager by setting also the filters
        ''' </summary>
        ''' <param name="sNewFilterTypes">Filter to apply (for nested search)</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal sNewFilterTypes As String)
            Me.New(sNewFilterTypes, String.Empty)
        End Sub

        ''' <summary>
        ''' Construct the report manager by setting also the filters
        ''' </summary>
        ''' <param name="sNewFilterTypes">Filter to apply (for nested search)</param>
        ''' <param name="sNewDefaultLocalisation">Default localisation to use
        ''' to find reports and DLLs</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal sNewFilterTypes As String, ByVal sNewDefaultLocalisation As String)
            Me.DefaultLocalisation = sNewDefaultLocalisation
            Me.FilterDialogExport = BaseApp.Current.GetDialogFilter("RPT")
            Me.FilterDialogAddReport = BaseApp.Current.GetDialogFilter("DLL")
            ' The order matters. DefaultLocalisation is set first because the folder scan logs it,
            ' and the dialog filters are ready before any report is chosen or exported. The
            ' overridable AddReportTypes and AddReportType run from here, during base
            ' construction, before the derived constructor body and derived field initialisers.
            Me.priInternalInit(sNewFilterTypes)
        End Sub

#End Region

    End Class

End Namespace 'Jallavik.Framework.UI.Reports
