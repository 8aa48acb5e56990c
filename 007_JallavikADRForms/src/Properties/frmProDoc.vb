' Property form for a document header (Doc), which picks its type from the TipoDoc locale table
' and manages a status button, a revisions grid and the company and consultant grids. For a new
' item, OnNewItem builds the Doc and eAfterNewItem attaches eBeforeUpdate. When saving,
' OnNewDocument then creates the typed entity that matches Tipo, and Parameters is repointed at
' it. For an existing item, OnSync finds the Doc by GUID and eAfterSync refreshes the same views.
' Toolbar commands arrive through ExecuteUICommand, which claims only the status button and the
' revision row commands. Binder events apply per-type required fields and keep the revisions grid
' locked together with the other controls.
Imports Jallavik.ADR.Core.UI.Grid
Imports Jallavik.ADR.Entities
Imports Jallavik.ADR.Entities.Libs
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.ADR.Forms.Helpers
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI.Data.Controllers.Impl
Imports Jallavik.Framework.UI.EasyRender
Imports Jallavik.Framework.UI.FormManager.Enums
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI.Menu
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace Properties
    <calvivanWindow("docScheda.pro", False)>
    <calvivanWindow("docScheda.CALVIVAN.pro", False)>
    <calvivanWindow("docScheda.ONU.pro", False)>
    <calvivanWindow("DocEsenzione.pro", False)>
    <calvivanWindow("DocRicerca.pro", False)>
    <calvivanWindow("DocProcedura.pro", False)>
    <calvivanWindow("DocRelazione.pro", False)>
    <calvivanWindow("DocRelazione.RAA.pro", False)>
    <calvivanWindow("DocRelazione.RAI.pro", False)>
    <calvivanWindow("DocRelazione.RAX.pro", False)>
    <calvivanWindow("DocRelazioneIncidente.pro", False)>
    Partial Public Class frmProDoc
        Inherits Jallavik.ADR.Forms.Properties.Helpers.frmProDoc

#Region " Controls "

        ''' <summary>
        ''' Status button built by InitializeCommands from proGetStatusButton. It stays Nothing when
        ''' no button is returned, so every use checks it first.
        ''' </summary>
        Private buStatus As ToolStripItem

#End Region

#Region " Commands "

        ''' <summary>
        ''' Called when executing the change status command.
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <returns></returns>
        Protected Overridable Function OnExecuteChangingStatus(sender As Object, e As ExecuteUICommandCancelEventArgs) As Boolean
            ' The result starts as True, so any status other than "DEL" succeeds unless an
            ' exception occurs.
            Dim cRet As Boolean = True
            Try

                ' A null value becomes an empty string and is then trimmed and upper-cased. For
                ' example, " del " selects the "DEL" branch, and Nothing falls to Case Else, which
                ' re-enables the controls.
                Select Case If(e.Value Is Nothing, String.Empty, e.Value.ToString()).Trim.ToUpperInvariant
                    Case "TER", "BLO"
                        ' These statuses lock every bound control. proBindControls applies the
                        ' same lock when a document is loaded with one of these states.
                        Binder.EnableControls = False
                    Case "DEL"
                        ' Raises the entity's delete event with its code and description. The
                        ' status change goes ahead only if this succeeds and the displayed prompt
                        ' is answered Yes.
                        cRet = BaseApp.Current.EventMan.Generate(Current.DeleteErrorCode, Current.DSComplete)
                        If cRet Then cRet = BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes
                        If cRet Then Binder.EnableControls = False
                    Case Else
                        Binder.EnableControls = True
                End Select

            Catch ex As Exception
                ' Any failure counts as a refusal. The exception is reported to the user here, so
                ' the caller does not display it again.
                cRet = False

                BaseApp.Current.EventMan.Generate(ex)
                BaseApp.Current.EventMan.Display()
            Finally
                ' Runs on every path, so e.Cancel always mirrors the result. A "No" answer or an
                ' exception cancels the command.
                e.Cancel = (cRet = False)
            End Try
            Return cRet
        End Function

        ''' <summary>
        ''' Handles toolbar commands for this form. Claimed commands set e.Cancel from their result,
        ''' and every other command is handed back unmanaged so another handler can process it.
        ''' </summary>
        Private Sub frmProDoc_ExecuteUICommand(sender As Object, e As ExecuteUICommandCancelEventArgs)
            ' A command already managed by another handler is skipped entirely, and its Cancel
            ' flag is left untouched.
            If Not e.Managed Then
                Dim cRet As Boolean = True
                ' This is set only when a grid row command ran, because only those leave a pending
                ' message for this handler to display. The status command shows its own messages.
                Dim prompted As Boolean = False

                'Lo gestisco solo io
                e.Managed = True 'L'evento è gestito.

                ' The status command is matched by the button's name, and only when a button
                ' exists.
                If buStatus IsNot Nothing AndAlso e.Name = buStatus.Name Then
                    cRet = OnExecuteChangingStatus(sender, e)
                ElseIf e.Name.StartsWith("tbrRow") Or e.Name = "tbrAddONU" Then
                    Select Case e.Name
                        Case "tbrRowAdd"
                            ' This handler is attached only around NewRow, so the numbering
                            ' applies only to rows the user adds. Rows created by other paths keep
                            ' whatever values the grid gives them.
                            Dim cRowAdd As EventHandler(Of CancelEventArgs(Of DocRevisione)) = Sub(sender2, args2)
                                                                                                  If Not args2.Cancel AndAlso args2.Value IsNot Nothing Then
                                                                                                      ' The localisation code defaults to "IT" when none
                                                                                                      ' is set and is otherwise upper-cased.
                                                                                                      Dim cLocales As String = If(String.IsNullOrEmpty(BaseApp.Localisation), "IT", BaseApp.Localisation.ToUpperInvariant)
                                                                                                      ' Ordine is one more than the current row count,
                                                                                                      ' capped at 254 so CByte cannot overflow. For
                                                                                                      ' example, 3 rows give Ordine 4 and CI "4", while
                                                                                                      ' 300 rows give 254.
                                                                                                      args2.Value.Ordine = CByte(If(grdRevisioni.Items.Count < 253, grdRevisioni.Items.Count + 1, 254))
                                                                                                      args2.Value.CI = args2.Value.Ordine.ToString
                                                                                                      args2.Value.Localizzazione = cLocales
                                                                                                  End If
                                                                                              End Sub
                            AddHandler grdRevisioni.eAfterNewItem, cRowAdd
                            cRet = grdRevisioni.NewRow
                            ' Detached right away, so later additions from other paths do not run
                            ' this numbering again.
                            RemoveHandler grdRevisioni.eAfterNewItem, cRowAdd
                            prompted = True
                        Case "tbrRowDel"
                            cRet = grdRevisioni.RemoveRow
                            prompted = True
                        Case "tbrRowDefault"
                            cRet = grdRevisioni.SetDefaultRows
                            prompted = True
                        Case Else
                            ' An unknown row command is returned unmanaged. cRet stays True, so
                            ' Cancel is cleared below.
                            e.Managed = False 'L'evento non risulta gestito pertanto sarà processato nuovamente
                    End Select

                Else
                    e.Managed = False 'L'evento non risulta gestito pertanto sarà processato nuovamente
                End If
                ' On failure the command is cancelled. The pending event message is shown only
                ' when a grid operation produced it.
                If Not cRet Then
                    e.Cancel = True
                    If prompted Then
                        BaseApp.Current.EventMan.Display()
                    End If
                Else
                    e.Cancel = False
                End If
            End If
        End Sub

#End Region

#Region " Events "

        ''' <summary>
        ''' Detaches the command handler and then itself when the form closes, so the form's event
        ''' handlers are released and cannot fire again.
        ''' </summary>
        Private Sub frmProDoc_FormClosed_Commands(sender As Object, e As FormClosedEventArgs)
            RemoveHandler ExecuteUICommand, AddressOf frmProDoc_ExecuteUICommand
            RemoveHandler Me.FormClosed, AddressOf frmProDoc_FormClosed_Commands
        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' Builds the revisions toolbar and the status button and subscribes to commands and to
        ''' form closing. On failure it undoes the subscriptions and logs the error without showing
        ''' it.
        ''' </summary>
        Private Sub InitializeCommands()
            ' The revisions bar stays hidden unless the context menu manager supplies at least one
            ' item for its key.
            barRevisioni.Visible = False

            Try
                AddHandler ExecuteUICommand, AddressOf frmProDoc_ExecuteUICommand
                AddHandler Me.FormClosed, AddressOf frmProDoc_FormClosed_Commands

                Dim cItems = clContextMenuManager.CreateItems("REV.DOC.BAR.TABLE", Nothing, Me)
                If cItems IsNot Nothing AndAlso cItems.Length > 0 Then
                    ' The image size comes from the theme's preferred size for common tool strips,
                    ' so both bars scale the same way.
                    barRevisioni.ImageScalingSize = clContextMenuManager.DefaultImageScalingSize(BaseApp.Current.ThemeMan.PreferredImageSize(ApplicationUIElement.ToolStripCommon))
                    barRevisioni.Items.AddRange(cItems)
                    barRevisioni.Visible = True
                End If

                barStatus.ImageScalingSize = clContextMenuManager.DefaultImageScalingSize(BaseApp.Current.ThemeMan.PreferredImageSize(ApplicationUIElement.ToolStripCommon))
                ' Without a status button the whole status bar is hidden, and status commands can
                ' then never match in ExecuteUICommand.
                buStatus = proGetStatusButton("StatoDoc")
                If buStatus IsNot Nothing Then
                    barStatus.Items.Add(buStatus)
                Else
                    barStatus.Visible = False
                End If
            Catch ex As Exception
                ' Removing the handlers on failure keeps commands from reaching a form whose bars
                ' were only partly built.
                RemoveHandler ExecuteUICommand, AddressOf frmProDoc_ExecuteUICommand
                RemoveHandler Me.FormClosed, AddressOf frmProDoc_FormClosed_Commands

                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub

        ''' <summary>
        ''' Backing field for Document, the typed entity created at save time by OnNewDocument.
        ''' </summary>
        Private cDocument As IDocumentEntity

        ''' <summary>
        ''' Represents a management view of document based.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Browsable(False)> _
        <EditorBrowsable(EditorBrowsableState.Never)> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property Document As IDocumentEntity
            Get
                ' Returns Nothing until OnNewDocument has assigned a typed entity.
                Return cDocument
            End Get
            Protected Set(value As IDocumentEntity)
                ' Assigning the same instance again does nothing, so its GUID is not regenerated.
                If Not cDocument Is value Then
                    cDocument = value
                    If Not cDocument Is Nothing Then
                        ' Each new typed entity gets a fresh GUID and is linked to the current Doc
                        ' by its GUID and by reference. Current must therefore be set before a
                        ' non-null value is assigned.
                        cDocument.GUID = Guid.NewGuid
                        cDocument.GUIDP_Doc = Me.Current.GUID
                        cDocument.Localizzazione = cDocument.GetSupportedLocalisation
                        cDocument.Doc = Current
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Initializes a new istance of the document.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overrides Function OnNewItem() As Boolean
            ' Stays Guid.Empty when the parameters carry no parent company.
            Dim objGUIDAzienda As Guid = Guid.Empty

            ' Selects the TipoDoc rows whose Parents equals the window key. For example,
            ' "DocRelazione.RAI.pro" matches only rows registered under that key.
            Dim cFilter As String = String.Format(" Parents = '{0}' ", Me.Parameters.Object)
            Dim cRows = BaseApp.Current.LocaleDataSet.Tables("TipoDoc").Select(cFilter)

            ' The new Doc is created before the type lookup, so it exists even when no type row is
            ' found.
            Me.Current = New Doc
            Me.Current.GUID = Guid.NewGuid

            'Ricava il default dell'azienda
            If Me.Parameters.Parameters.TryGetValue(enDefaultParameters.GUIDParent.ToString(), objGUIDAzienda) Then
                Me.Current.GUIDP_Azienda = objGUIDAzienda
            End If

            If Not cRows Is Nothing AndAlso cRows.Length > 0 Then

                ' Only the first matching row is used. It sets Tipo, the default CI derived from
                ' that Tipo, and the window description.
                Me.Current.Tipo = cRows(0)("CI").ToString

                Me.Current.CI = Me.Context.GetDefaultCI(Current)
                Me.Parameters.Description = BaseApp.GetStringFormat("Nuovo documento di tipo '{0}'", cRows(0)("DS").ToString)

            End If

            ' The Doc is always added to the context and the method always returns True. With no
            ' matching type, Tipo and CI are left unset.
            Me.Context.Doc.Add(Me.Current)
            Return True
        End Function

        ''' <summary>
        ''' Initializes a new istance of the specified document.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>This a startup way to initialize a new object based on document derived type.</remarks>
        Protected Overridable Function OnNewDocument() As Boolean
            ' Called from eBeforeUpdate, so a False result cancels the save.
            Dim cRet As Boolean = False

            ' Tipo picks the typed entity. RAI, RAA and RAX share DocRelazione, while CALVIVAN and ONU
            ' share DocScheda with no further initialisation. Any other type leaves Document as
            ' Nothing, and the method returns False.
            Select Case Current.Tipo
                Case "RAI"
                    ' Assigning through the Document property sets the GUIDs and the Doc link
                    ' before the entity is added to the context collection.
                    Document = New DocRelazione
                    Me.Context.DocRelazione.Add(Document)
                    ' The result of each type-specific hook is ignored here. Only whether Document
                    ' was assigned decides the outcome.
                    OnNewDocumentRelazione(Document)
                Case "RAA"
                    Document = New DocRelazione
                    Me.Context.DocRelazione.Add(Document)
                    OnNewDocumentRelazione(Document)
                Case "RAX"
                    Document = New DocRelazione
                    Me.Context.DocRelazione.Add(Document)
                    OnNewDocumentRelazione(Document)
                Case "RIX"
                    Document = New DocRelazioneIncidente
                    Me.Context.DocRelazioneIncidente.Add(Document)
                    OnNewDocumentRelazioneIncidente(Document)
                Case "PRX"
                    Document = New DocProcedura
                    Me.Context.DocProcedura.Add(Document)
                    OnNewDocumentProcedura(Document)
                Case "CALVIVAN"
                    Document = New DocScheda 'Documento parziale (Viene gestito all'interno della documentazione CALVIVAN).
                    Me.Context.DocScheda.Add(Document)
                Case "ONU"
                    Document = New DocScheda 'Documento parziale (Viene gestito all'interno della documentazione ONU).
                    Me.Context.DocScheda.Add(Document)
                Case "ESE"
                    Document = New DocEsenzione 'Documento parziale (Viene gestito all'interno della reportistica)
                    Me.Context.DocEsenzione.Add(Document)
                    OnNewDocumentCalcoloEsenzione(Document)
                Case "CLA"
                    Document = New DocRicerca 'Documento parziale (Viene gestito all'interno della reportistica)
                    Me.Context.DocRicerca.Add(Document)
                Case Else
                    Document = Nothing
            End Select

            ' Success depends only on whether Tipo matched a known case.
            If Not Document Is Nothing Then
                cRet = True
            End If

            Return cRet
        End Function

        ''' <summary>
        ''' Initializes a new istance of the specified document.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>This a startup way to initialize a new object based on document derived type.</remarks>
        Protected Overridable Function OnNewDocumentRelazione(ByRef cDocRelazione As DocRelazione) As Boolean
            ' Fills the report defaults for the DocRelazione from the application's local report
            ' data source through the context's SetDefault.
            Return Me.Context.SetDefault(Of DocRelazione)(cDocRelazione, BaseApp(Of App.ADRApp).Current.LocalReportDataSource, False)
        End Function

        ''' <summary>
        ''' Initializes a new istance of the specified document.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>This a startup way to initialize a new object based on document derived type.</remarks>
        Protected Overridable Function OnNewDocumentRelazioneIncidente(ByRef cDocRelazioneIncidente As DocRelazioneIncidente) As Boolean
            ' Placeholder hook that always succeeds. Derived forms can override it to initialise
            ' the incident report.
            Return True
        End Function


        ''' <summary>
        ''' Initializes a new istance of the document.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overridable Function OnNewDocumentProcedura(ByRef cDocProcedura As DocProcedura) As Boolean
            ' Placeholder hook that always succeeds. Derived forms can override it to initialise
            ' the procedure.
            Return True
        End Function

        ''' <summary>
        ''' Initializes a new istance of the document.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overridable Function OnNewDocumentCalcoloEsenzione(ByRef cDocEsenzione As DocEsenzione) As Boolean
            ' Sets Ordine and always returns True.
            Dim cRet As Boolean = True

            ' 255 is the largest value a Byte can hold.
            cDocEsenzione.Ordine = CByte(255)

            Return cRet
        End Function


        ''' <summary>
        ''' Synchronizes the form in edit mode.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overrides Function OnSync() As Boolean
            ' Loads an existing Doc for editing. It returns False when the GUID is not in the
            ' context.
            Dim cRet As Boolean = False

            ' Parameters must be an OpenDocFormEventArgs, otherwise DirectCast throws. The Doc is
            ' looked up by its ObjectGUID.
            Current = Context.Doc.Find(DirectCast(Parameters, OpenDocFormEventArgs).ObjectGUID)

            If Not Current Is Nothing Then
                ' An empty CI is shown as "<null>" in the window description.
                Me.Parameters.Description = BaseApp.GetStringFormat("Modifica documento '{0}'", If(String.IsNullOrEmpty(Current.CI), "<null>", Current.CI))

                cRet = True
            End If

            Return cRet
        End Function

        ''' <summary>
        ''' Synchronizes tipo combo box.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub priViewTipo()
            ' Rebuilds the type combo's binding source on every call, with a filter that depends
            ' on whether the item is new. Errors are logged and the combo is left as it was.
            Try

                bsLocaleTipo = New BindingSource
                comTipo.SetIconLibrary(True)

                ' The binding source reads from the TipoDoc table of the application's locale data
                ' set.
                bsLocaleTipo.DataSource = BaseApp.Current.LocaleDataSet
                bsLocaleTipo.DataMember = "TipoDoc"
                If Me.IsNew Then
                    ' A new document may only take the types registered under its own window key.
                    bsLocaleTipo.Filter = String.Format(" Parents = '{0}' ", Parameters.Object)
                Else
                    If Parameters.Object.StartsWith("docScheda") Then
                        ' An existing document can switch to any sibling type. For example,
                        ' "docScheda.ONU.pro" lists every row whose Parents starts with
                        ' "docScheda.".
                        bsLocaleTipo.Filter = String.Format(" Parents LIKE 'docScheda.%' ")
                    ElseIf Parameters.Object.StartsWith("DocRelazione") Then
                        bsLocaleTipo.Filter = String.Format(" Parents LIKE 'DocRelazione.%' ")
                    Else
                        bsLocaleTipo.Filter = String.Format(" Parents = '{0}' ", Parameters.Object)
                    End If
                End If
                ' The display, icon and value members are set before DataSource, so the combo
                ' binds with its final column mapping.
                Me.comTipo.DisplayMember = "DS"
                Me.comTipo.DisplayIconMember = "IconIndex"
                Me.comTipo.ValueMember = "CI"
                Me.comTipo.DataSource = bsLocaleTipo


            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub

#Region "Aziende"

        ''' <summary>
        ''' Prepares the company grid with radio and icon columns. If Init or Sync against the
        ''' context fails, the grid is disabled instead of raising an error.
        ''' </summary>
        Private Sub priViewAziende()
            Try

                grdAziende.ColumnCheckVisible = False
                grdAziende.ColumnRadioVisible = True
                grdAziende.ColumnIconVisible = True
                If grdAziende.Init Then

                    If Not grdAziende.Sync(Me.Context) Then
                        grdAziende.Enabled = False
                    End If

                Else
                    grdAziende.Enabled = False
                End If

            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub

#End Region

#Region "Consulenti"

        ''' <summary>
        ''' Prepares the consultant grid in the same way as the company grid. A failed Init or Sync
        ''' disables it, and exceptions are only logged.
        ''' </summary>
        Private Sub priViewConsulenti()
            Try

                grdConsulenti.ColumnCheckVisible = False
                grdConsulenti.ColumnRadioVisible = True
                grdConsulenti.ColumnIconVisible = True
                If grdConsulenti.Init Then

                    If Not grdConsulenti.Sync(Me.Context) Then
                        grdConsulenti.Enabled = False
                    End If

                Else
                    grdConsulenti.Enabled = False
                End If

            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub

#End Region

#Region "Revisioni"

        ''' <summary>
        ''' Points the revisions grid at the current context and Doc. The reference checks skip
        ''' reassignment when nothing changed.
        ''' </summary>
        Private Sub priViewRevisioni()
            Try

                If grdRevisioni.Context IsNot Me.Context Then
                    grdRevisioni.Context = Me.Context
                End If

                If grdRevisioni.CurrentParent IsNot Me.Current Then
                    grdRevisioni.CurrentParent = Me.Current
                End If

                ' Handlers are attached only before the first Init. This method runs after every
                ' new item and sync, so later calls do not subscribe again.
                If Not grdRevisioni.isInit Then
                    ' Forwards the grid's modified state to the form, so revision edits mark the
                    ' whole document as changed.
                    Dim cIsModiChanged As EventHandler(Of EventArgs) = Sub(sender, e) Me.OnIsModiChanged()
                    Dim cAfterNewItem As EventHandler(Of CancelEventArgs(Of DocRevisione)) = Sub(sender, e)
                                                                                                ' A cancelled row addition does not mark the form as
                                                                                                ' modified.
                                                                                                If Not e.Cancel Then
                                                                                                    Me.OnIsModiChanged()
                                                                                                End If
                                                                                            End Sub
                    AddHandler grdRevisioni.eIsModiChanged, cIsModiChanged
                    AddHandler grdRevisioni.eAfterNewItem, cAfterNewItem
                End If

                If grdRevisioni.Init Then
                    ' Sync runs only when Init succeeds.
                    grdRevisioni.Sync()
                End If

            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub

#End Region

#End Region

#Region "Events"

        Private Sub frmProDoc_eSyncExternal(sender As Object, e As CancelEventArgs) Handles Me.eSyncExternal
            ' Rebinds the type combo whenever the form is synchronised from outside.
            priViewTipo()
        End Sub

        Private Sub frmProDoc_eAfterNewItem(sender As Object, e As CancelEventArgs(Of Doc)) Handles Me.eAfterNewItem
            If Not e.Cancel Then
                ' eBeforeUpdate is attached only for new items, so the typed document is created
                ' only when a new Doc is saved.
                AddHandler Me.eBeforeUpdate, AddressOf frmProDoc_eBeforeUpdate

                ' Refreshes the status button and then the three grids. The edit path in
                ' eAfterSync runs the same sequence.
                proViewStatus(buStatus)
                priViewRevisioni()
                priViewAziende()
                priViewConsulenti()
            End If
        End Sub

        Private Sub frmProDoc_eAfterSync(sender As Object, e As CancelEventArgs(Of Doc)) Handles Me.eAfterSync
            If Not e.Cancel Then
                proViewStatus(buStatus)
                priViewRevisioni()
                priViewAziende()
                priViewConsulenti()
            End If
        End Sub

        Private Sub frmProDoc_eBeforeUpdate(sender As Object, e As CancelEventArgs)
            ' An unknown Tipo cancels the update, because OnNewDocument then returns False.
            e.Cancel = Not OnNewDocument()
            If Not Document Is Nothing Then
                ' Replaces the parameters with ones carrying the typed document's GUID, so later
                ' processing targets the new entity.
                Me.Parameters = New OpenProFormEventArgs(Me.Parameters, Document.GUID)
            End If
        End Sub

        ''' <summary>
        ''' Checks required fields by case-insensitive field name. Each check passes its failure
        ''' condition to ValidateField under the "DOC" group and stores the returned message.
        ''' </summary>
        Private Sub binder_eValidateFieldValue(sender As Object, e As FieldValueCancelEventArgs)
            Select Case e.Field.ToUpperInvariant
                Case "CI", "TIPO"
                    ' A value that is null or only whitespace fails the check.
                    e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value Is Nothing OrElse String.IsNullOrEmpty(e.Value.ToString.Trim), "DOC", e.Field)
                Case "GUIDP_AZIENDA"
                    ' A null value or Guid.Empty both fail the check.
                    e.ErrorMessage = BaseApp.Current.EventMan.ValidateField((e.Value Is Nothing OrElse (CType(e.Value, Guid) = Guid.Empty)), "DOC", e.Field)
                Case "DTDOC"
                    ' The document date is required only for the RAI, RAA and RAX types. For other
                    ' types the field is not validated.
                    If Current.Tipo = "RAI" OrElse Current.Tipo = "RAA" OrElse Current.Tipo = "RAX" Then
                        e.ErrorMessage = BaseApp.Current.EventMan.ValidateField((e.Value Is Nothing), "DOC", e.Field)
                    End If
            End Select
        End Sub

        ''' <summary>
        ''' Extra rule for manually managed types: the consultant GUID must be present and not
        ''' Guid.Empty.
        ''' </summary>
        Private Sub binder_eValidateFieldValue_Manager(sender As Object, e As FieldValueCancelEventArgs)
            Select Case e.Field.ToUpperInvariant
                Case "GUIDP_CONSULENTE"
                    e.ErrorMessage = BaseApp.Current.EventMan.ValidateField((e.Value Is Nothing OrElse (CType(e.Value, Guid) = Guid.Empty)), "DOC", e.Field)
            End Select
        End Sub

        Private Sub binder_eEnablingControl(sender As Object, e As EnablingControlEventArgs)
            ' Only the binder's own enabling changes are mirrored, so the revisions grid and its
            ' bar lock and unlock together with the bound controls.
            If sender Is Binder Then
                grdRevisioni.Enabled = e.NewValue
                barRevisioni.Enabled = e.NewValue
            End If
        End Sub

        ''' <summary>
        ''' Regenerates the default CI for the current Doc and writes it to both the text box and
        ''' the entity. Binder.OnIsModiChanged then marks the form as modified.
        ''' </summary>
        Private Sub buDefaultCI_Click(sender As System.Object, e As System.EventArgs) Handles buDefaultCI.Click
            txtCI.Text = Me.Context.GetDefaultCI(Me.Current)
            Me.Current.CI = txtCI.Text
            Me.Binder.OnIsModiChanged()
        End Sub

#End Region

#Region "Members"

        ''' <summary>
        ''' Represents the source to bind navigator.
        ''' </summary>
        ''' <remarks></remarks>
        Dim bsLocaleTipo As BindingSource

        ''' <summary>
        ''' Fallback hint painter for the date field. It is created only when the native cue banner
        ''' cannot be set.
        ''' </summary>
        Private cusdtDoc As ucCustomPaintTextBox

#End Region

#Region "Methods"

        ''' <summary>
        ''' Override template method to bind controls.
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub proBindControls()
            ' The base class binds first, so Binder exists before these handlers are attached.
            MyBase.proBindControls()

            If Not Me.Binder Is Nothing Then
                AddHandler Me.Binder.eValidatedFieldValue, AddressOf binder_eValidateFieldValue
                AddHandler Me.Binder.eEnablingControl, AddressOf binder_eEnablingControl

                ' A document loaded in state "TER", "BLO" or "DEL" opens read-only, the same lock
                ' the status command applies.
                If Current.Stato = "TER" OrElse Current.Stato = "BLO" OrElse Current.Stato = "DEL" Then
                    Binder.EnableControls = False
                End If

                Select Case Me.Current.Tipo
                    Case "RAI", "RAA", "RAX", "RIX", "PRX" 'Solo per la gestione manuale delle revisioni.
                        AddHandler Me.Binder.eValidatedFieldValue, AddressOf binder_eValidateFieldValue_Manager
                    Case Else
                        ' Removing the handler for other types leaves no consultant check active.
                        ' Removing a handler that was never added has no effect.
                        RemoveHandler Me.Binder.eValidatedFieldValue, AddressOf binder_eValidateFieldValue_Manager
                End Select
            End If
        End Sub


        Protected Overrides Sub proInitControls()
            MyBase.proInitControls()

            ' Skipped at design time, where BaseApp resources are not used.
            If Not BaseApp.DesignMode Then
                Dim strTxt As String = String.Format("({0})", BaseApp.GetString("Data documento"))
                ' When SetCueBanner returns False, a custom-painted overlay shows the same shadow
                ' text over the date field instead.
                If Not cCueBannerEditControlWindowsVista.SetCueBanner(comDtDoc, strTxt) Then
                    cusdtDoc = New ucCustomPaintTextBox(comDtDoc)
                    cusdtDoc.ShadowText = strTxt
                    cusdtDoc.GetDateTimeValueFromDefaultProperty = False
                End If

                ' The title panel shows the first icon of the 24x24 icon library.
                panTitolo.PanelIconImageList = absIconManager.Current.Library(enIconSize.Size24x24)
                panTitolo.PanelIconIndex = 0
            End If
        End Sub


#End Region

    End Class
End Namespace
