' Lets the user view, add, remove and edit the description of images attached to a selected row,
' hosted in a tool window. Setting ReferenceForm pulls the factory and datasets from the tool
' window's ExtraParameters, and the reference dataset binds grdCollection to "relRTFAllegato".
' ApplyFilterCollection narrows the grid to the selected row's GUID when P0 is the selected tab,
' and the first selected grid row feeds SelectedRelation, which loads the description and BLOB
' images into the detail editor. The add, delete and edit-text commands are not done here: they
' are forwarded to the reference window's CommandDelegate entries, and they succeed only if a
' handler clears Cancel. Any change of input or any successful command clears IsControlRefreshed,
' and only a successful OnRefreshControl sets it again.
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Tabs
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Macchine.Core.WinManager.Interfaces

Namespace UI.Controls
Public Class ucCampoEDIEditingControl
    Implements IWinManagerToolWindowEditingControl
    Implements IWinManagerReferenceSelection(Of Datasets.cemfuDataSet.docFTVRSchedaARCampoRow)

#Region " Aspetto generale "
    ''' <summary>
    ''' Wraps panMain. Its main panel always holds the grid, while its detail panel switches between
    ''' uEditorImmagineDS and an empty message.
    ''' </summary>
    Private cMainSplitExtender As Framework.UI.SplitContainerExtender.clSplitContainerExtender
    ''' <summary>
    ''' Created once and reused for every selected relation row. It stays Nothing at design time, so
    ''' proViewBLOB and OnEnableControl rely on InitializeMoreComponent having run.
    ''' </summary>
    Private uEditorImmagineDS As ucImmagineAllegataDescrizioneEditor
#End Region

#Region " Initialize additional User Controls "
    ''' <summary>
    ''' Returns False and logs the exception if any step throws. The steps after the failing one are
    ''' then skipped, so the extender or the editor can be left Nothing.
    ''' </summary>
    Private Function InitializeMoreComponent() As Boolean
        Dim boRet As Boolean = False

        Me.SuspendLayout()

        Try
            P0.Text = Framework.App.BaseApp.GetString("Campo corrente")
            P0.ToolTipText = Framework.App.BaseApp.GetString("Mostra tutte le immagini allegate al campo selezionato")

            P1.Text = Framework.App.BaseApp.GetString("Tutto il documento")
            P1.ToolTipText = Framework.App.BaseApp.GetString("Mostra tutte le immagini allegate a questo documento")

            buSelect.Text = Framework.App.BaseApp.GetString("Aggiungi immagine") & "..."
            buSelect.ToolTipText = Framework.App.BaseApp.GetString("Aggiunge un'immagine al campo selezionato")
            buUnSelect.Text = Framework.App.BaseApp.GetString("Rimuovi selezionata")
            buUnSelect.ToolTipText = Framework.App.BaseApp.GetString("Elimina l'immagine selezionata")

            uEditorImmagineDS = New ucImmagineAllegataDescrizioneEditor
            uEditorImmagineDS.Name = "uEditorImmagineDS"
            ' The editor starts disabled, and only OnEnableControl turns it on, when IsEnabled
            ' allows it.
            uEditorImmagineDS.EnableControls = False
            ' The editor is built in code rather than by the designer, so its event is wired with
            ' AddHandler instead of a Handles clause.
            AddHandler uEditorImmagineDS.UserChangedText, AddressOf uEditorImmagineDS_UserChangedText

            cMainSplitExtender = New Framework.UI.SplitContainerExtender.clSplitContainerExtender(panMain)
            cMainSplitExtender.MainPanel.InnerControl = grdCollection
            ' This is the same empty state that proViewBLOB restores when there is no relation
            ' row.
            cMainSplitExtender.DetailPanel.InnerControl = Nothing
            cMainSplitExtender.DetailPanel.EmptyMessage = Framework.App.BaseApp.GetString("Nessuna immagine selezionata")

            ' Switching tabs runs a full refresh, so the grid filter follows the chosen tab.
            AddHandler tabFilter.SelectedTabChanged, AddressOf TabFilter_SelectedTabChanged

            Framework.App.BaseApp.FixDefaultFont(Controls)

            boRet = True
        Catch Err As Exception
            boRet = False
            Framework.App.BaseApp.Current.GlobalLogger.Append(Err)
        Finally
            ' This runs in Finally, so layout resumes even when initialisation failed.
            Me.ResumeLayout(False)
            Me.PerformLayout()
        End Try

        Return boRet
    End Function
#End Region

#Region " Base property and Event "

#Region " Selected property and event "
    Private rowSelectedARCampo As Datasets.cemfuDataSet.docFTVRSchedaARCampoRow = Nothing
    Public Property SelectedRow() As Datasets.cemfuDataSet.docFTVRSchedaARCampoRow Implements IWinManagerReferenceSelection(Of Datasets.cemfuDataSet.docFTVRSchedaARCampoRow).SelectedRow
        Get
            Return rowSelectedARCampo
        End Get
        Set(ByVal value As Datasets.cemfuDataSet.docFTVRSchedaARCampoRow)
            ' The comparison is by reference. Assigning the same row again raises no event and
            ' leaves the refreshed flag as it is.
            If rowSelectedARCampo IsNot value Then
                rowSelectedARCampo = value

                ' The grid filter depends on this row's GUID, so the control is marked stale until
                ' the host calls OnRefreshControl.
                IsControlRefreshed = False
                OnSelectedARCampoChanged(rowSelectedARCampo)
            End If
        End Set
    End Property

    Protected Friend Sub OnSelectedARCampoChanged(ByVal row As Datasets.cemfuDataSet.docFTVRSchedaARCampoRow)
        ' The event list is checked first, so no argument object is built when nobody is
        ' subscribed.
        If Events("SelectedARCampoChanged") IsNot Nothing Then
            Dim e As New Framework.EventArgs(Of Datasets.cemfuDataSet.docFTVRSchedaARCampoRow)(row)
            RaiseEvent SelectedARCampoChanged(Me, e)
        End If
    End Sub
    ''' <summary>
    ''' Handlers live in the component's Events list under the string key "SelectedARCampoChanged".
    ''' The add, remove and raise blocks and OnSelectedARCampoChanged must all use the same key.
    ''' </summary>
    Public Custom Event SelectedARCampoChanged As EventHandler(Of Framework.EventArgs(Of Datasets.cemfuDataSet.docFTVRSchedaARCampoRow)) Implements IWinManagerReferenceSelection(Of Datasets.cemfuDataSet.docFTVRSchedaARCampoRow).SelectedRowChanged
        AddHandler(ByVal value As EventHandler(Of Framework.EventArgs(Of Datasets.cemfuDataSet.docFTVRSchedaARCampoRow)))
            Events.AddHandler("SelectedARCampoChanged", value)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of Framework.EventArgs(Of Datasets.cemfuDataSet.docFTVRSchedaARCampoRow)))
            Events.RemoveHandler("SelectedARCampoChanged", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As Framework.EventArgs(Of Datasets.cemfuDataSet.docFTVRSchedaARCampoRow))
            Dim evHandler As EventHandler(Of Framework.EventArgs(Of Datasets.cemfuDataSet.docFTVRSchedaARCampoRow)) = _
                    DirectCast(Events("SelectedARCampoChanged"), EventHandler(Of Framework.EventArgs(Of Datasets.cemfuDataSet.docFTVRSchedaARCampoRow)))
            If evHandler IsNot Nothing Then evHandler(sender, e)
        End RaiseEvent
    End Event
#End Region

    Private frmReferenceForm As Form = Nothing
    Public Property ReferenceForm() As Form Implements IWinManagerToolWindowEditingControl.ReferenceForm
        Get
            Return frmReferenceForm
        End Get
        Set(ByVal value As Form)
            If frmReferenceForm IsNot value Then
                frmReferenceForm = value

                IsControlRefreshed = False
            End If

            ' This block runs on every assignment, even when the form is unchanged, so setting the
            ' same form again pulls fresh values from ExtraParameters. A value of the wrong type
            ' makes CType throw here.
            If frmReferenceForm IsNot Nothing AndAlso TypeOf frmReferenceForm Is IWinManagerToolWindow Then
                With CType(frmReferenceForm, IWinManagerToolWindow)
                    Factory = CType(.ExtraParameters("Factory"), Jallavik.DataObjects.Library.DataObjectFactory)
                    ' Going through the DataSourceReference setter is what binds grdCollection.
                    DataSourceReference = .ExtraParameters("DataSource")
                    DataSourceInternal = CType(.ExtraParameters("DataSourceInternal"), Datasets.cemfuDataSet)
                End With
            End If
        End Set
    End Property

    Private boControlRefreshed As Boolean = False
    ''' <summary>
    ''' Cleared whenever the selected row, the form, a data source or a successful command changes
    ''' what should be shown. It is set only by OnRefreshControl, to that method's result.
    ''' </summary>
    Public Property IsControlRefreshed() As Boolean Implements IWinManagerToolWindowEditingControl.IsControlRefreshed
        Get
            Return boControlRefreshed
        End Get
        Protected Set(ByVal value As Boolean)
            boControlRefreshed = value
        End Set
    End Property
#End Region

#Region " Constructors "
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le istruzioni di inizializzazione dopo la chiamata a InitializeComponent()
        If Not Framework.App.BaseApp.DesignMode Then
            ' The result is ignored here. A failure is only logged.
            InitializeMoreComponent()
        End If

    End Sub
#End Region

#Region " Set/Get reference data "
    Private dsDataSourceReference As DataSet = Nothing
    Public Property DataSourceReference() As DataSet
        Get
            Return dsDataSourceReference
        End Get
        Protected Set(ByVal value As DataSet)
            If dsDataSourceReference IsNot value Then
                dsDataSourceReference = value

                If dsDataSourceReference IsNot Nothing Then
                    ' The grid is initialised only for a non-Nothing dataset, so setting Nothing
                    ' leaves the grid bound to the previous one.
                    grdCollection.Init(dsDataSourceReference, "relRTFAllegato")
                End If

                IsControlRefreshed = False
            End If
        End Set
    End Property
    Private dsDataSourceInternal As Datasets.cemfuDataSet = Nothing
    Public Property DataSourceInternal() As Datasets.cemfuDataSet
        Get
            Return dsDataSourceInternal
        End Get
        Protected Set(ByVal value As Datasets.cemfuDataSet)
            If dsDataSourceInternal IsNot value Then
                dsDataSourceInternal = value

                IsControlRefreshed = False
            End If
        End Set
    End Property
#End Region

#Region " Get Selected/Data Row "

    Private rowSelectedRelation As Datasets.cemfuDataSet.relRTFAllegatoRow = Nothing
    Public Property SelectedRelation() As Datasets.cemfuDataSet.relRTFAllegatoRow
        Get
            Return rowSelectedRelation
        End Get
        Protected Set(ByVal value As Datasets.cemfuDataSet.relRTFAllegatoRow)
            ' Assigning Nothing always reruns proViewBLOB, resetting the detail panel even if it
            ' was already empty. Assigning the same non-Nothing row again does not reload the
            ' images.
            If value Is Nothing Then
                rowSelectedRelation = Nothing

                proViewBLOB(rowSelectedRelation)
            ElseIf rowSelectedRelation IsNot value Then
                rowSelectedRelation = value

                proViewBLOB(rowSelectedRelation)
            End If
        End Set
    End Property

    ''' <summary>
    ''' True only when a row is selected and its Stato is non-null and starts with "RW". A null
    ''' Stato, or no row, gives False.
    ''' </summary>
    Public ReadOnly Property IsEnabled() As Boolean
        Get
            Return SelectedRow IsNot Nothing AndAlso Not SelectedRow.IsStatoNull _
                   AndAlso SelectedRow.Stato.StartsWith("RW")
        End Get
    End Property

    ''' <summary>
    ''' Creates one clBLOBMan on first use and reuses it for every later image conversion.
    ''' </summary>
    Protected ReadOnly Property Blob() As Framework.Core.clBLOBMan
        Get
            If cBlob Is Nothing Then
                cBlob = New Framework.Core.clBLOBMan
            End If

            Return cBlob
        End Get
    End Property
    Private cBlob As Framework.Core.clBLOBMan = Nothing

#End Region

#Region " Enable/Refresh Control "
    ''' <summary>
    ''' Returns False and logs the exception if building or assigning the filter throws.
    ''' </summary>
    Public Function ApplyFilterCollection() As Boolean
        Dim boRet As Boolean = False

        Try
            'Imposto il filtro sulla relazione
            If tabFilter.SelectedTab Is P0 AndAlso SelectedRow IsNot Nothing Then
                ' The filter is a BindingSource expression that compares GUIDP_RTFField with the
                ' GUID's string form in single quotes, so only images linked to the selected row
                ' remain.
                grdCollection.BindingSourceFilter = String.Format(" GUIDP_RTFField = '{0}' ",
                                    SelectedRow.GUID.ToString)
            Else
                ' Any other tab, or P0 with no selected row, clears the filter so that every
                ' relation row shows.
                grdCollection.BindingSourceFilter = String.Empty
            End If

            boRet = True
        Catch Err As Exception
            boRet = False
            Framework.App.BaseApp.Current.GlobalLogger.Append(Err)
        End Try

        Return boRet
    End Function
#End Region

#Region " Base command "
    ''' <summary>
    ''' Within this class it is set only from the tool window's ExtraParameters in the ReferenceForm
    ''' setter.
    ''' </summary>
    Public Property Factory() As Jallavik.DataObjects.Library.DataObjectFactory
        Get
            Return cFactory
        End Get
        Protected Set(ByVal value As Jallavik.DataObjects.Library.DataObjectFactory)
            cFactory = value
        End Set
    End Property
    Private cFactory As Jallavik.DataObjects.Library.DataObjectFactory
#End Region

#Region " Command Delegate "
    ''' <summary>
    ''' Resolves the target window, which is ReferenceForm itself or else the tool window's
    ''' CurrentMasterContent, and invokes its "AddPicture" delegate with SelectedRow as sender.
    ''' Cancel starts True, so a missing window, a missing delegate or a handler that leaves Cancel
    ''' untouched all yield False.
    ''' </summary>
    Protected Overridable Function OnAddingPicture() As Boolean
        Dim boRet As Boolean = False

        Try
            Dim evDelegate As EventHandler(Of EventArgs) = Nothing
            Dim frmWin As Interfaces.IWinManagerReferenceWindow = Nothing

            'Determino il form chiamante
            If ReferenceForm IsNot Nothing Then
                If TypeOf ReferenceForm Is Interfaces.IWinManagerReferenceWindow Then
                    ' This relies on an implicit conversion from Form, which the TypeOf check just
                    ' above makes succeed.
                    frmWin = ReferenceForm
                ElseIf TypeOf ReferenceForm Is IWinManagerToolWindow Then
                    With CType(ReferenceForm, IWinManagerToolWindow)
                        If .CurrentMasterContent IsNot Nothing _
                        AndAlso TypeOf .CurrentMasterContent Is Interfaces.IWinManagerReferenceWindow Then
                            frmWin = .CurrentMasterContent
                        End If
                    End With
                End If
            End If

            If frmWin IsNot Nothing Then
                'Recupero l'evento
                evDelegate = frmWin.CommandDelegate("AddPicture")

                'Verifico se l'evento è disponibile
                If evDelegate IsNot Nothing Then
                    ' The Image payload is Nothing. Only the Cancel flag is read back afterwards.
                    Dim args As New Framework.CancelEventArgs(Of Image)(Nothing)

                    args.Cancel = True
                    evDelegate(SelectedRow, args)

                    boRet = Not args.Cancel
                End If
            End If
        Catch Err As Exception
            boRet = False
            Framework.App.BaseApp.Current.GlobalLogger.Append(Err)
        Finally
            ' A successful command marks the control stale, so the caller's OnRefreshControl
            ' reloads the grid and detail.
            If boRet Then
                IsControlRefreshed = False
            End If
        End Try

        Return boRet
    End Function
    ''' <summary>
    ''' Uses the same window resolution as OnAddingPicture, but calls "EditPictureText" with the new
    ''' text as payload. The sender is SelectedRelation, which can be Nothing when no grid row is
    ''' selected.
    ''' </summary>
    Protected Overridable Function OnChangingPictureText(ByVal sNewValue As String) As Boolean
        Dim boRet As Boolean = False

        Try
            Dim evDelegate As EventHandler(Of EventArgs) = Nothing
            Dim frmWin As Interfaces.IWinManagerReferenceWindow = Nothing

            'Determino il form chiamante
            If ReferenceForm IsNot Nothing Then
                If TypeOf ReferenceForm Is Interfaces.IWinManagerReferenceWindow Then
                    frmWin = ReferenceForm
                ElseIf TypeOf ReferenceForm Is IWinManagerToolWindow Then
                    With CType(ReferenceForm, IWinManagerToolWindow)
                        If .CurrentMasterContent IsNot Nothing _
                        AndAlso TypeOf .CurrentMasterContent Is Interfaces.IWinManagerReferenceWindow Then
                            frmWin = .CurrentMasterContent
                        End If
                    End With
                End If
            End If

            If frmWin IsNot Nothing Then
                'Recupero l'evento
                evDelegate = frmWin.CommandDelegate("EditPictureText")

                'Verifico se l'evento è disponibile
                If evDelegate IsNot Nothing Then
                    Dim args As New Framework.CancelEventArgs(Of String)(sNewValue)

                    args.Cancel = True
                    evDelegate(SelectedRelation, args)

                    boRet = Not args.Cancel
                End If
            End If
        Catch Err As Exception
            boRet = False
            Framework.App.BaseApp.Current.GlobalLogger.Append(Err)
        Finally
            If boRet Then
                IsControlRefreshed = False
            End If
        End Try

        Return boRet
    End Function
    ''' <summary>
    ''' Uses the same window resolution, but calls "DeletePicture" with SelectedRelation as sender
    ''' and a plain CancelEventArgs. It succeeds only if the handler clears Cancel.
    ''' </summary>
    Protected Overridable Function OnDeletingPicture() As Boolean
        Dim boRet As Boolean = False

        Try
            Dim evDelegate As EventHandler(Of EventArgs) = Nothing
            Dim frmWin As Interfaces.IWinManagerReferenceWindow = Nothing

            'Determino il form chiamante
            If ReferenceForm IsNot Nothing Then
                If TypeOf ReferenceForm Is Interfaces.IWinManagerReferenceWindow Then
                    frmWin = ReferenceForm
                ElseIf TypeOf ReferenceForm Is IWinManagerToolWindow Then
                    With CType(ReferenceForm, IWinManagerToolWindow)
                        If .CurrentMasterContent IsNot Nothing _
                        AndAlso TypeOf .CurrentMasterContent Is Interfaces.IWinManagerReferenceWindow Then
                            frmWin = .CurrentMasterContent
                        End If
                    End With
                End If
            End If

            If frmWin IsNot Nothing Then
                'Recupero l'evento
                evDelegate = frmWin.CommandDelegate("DeletePicture")

                'Verifico se l'evento è disponibile
                If evDelegate IsNot Nothing Then
                    Dim args As New ComponentModel.CancelEventArgs()

                    args.Cancel = True
                    evDelegate(SelectedRelation, args)

                    boRet = Not args.Cancel
                End If
            End If
        Catch Err As Exception
            boRet = False
            Framework.App.BaseApp.Current.GlobalLogger.Append(Err)
        Finally
            If boRet Then
                IsControlRefreshed = False
            End If
        End Try

        Return boRet
    End Function
#End Region

#Region " Base template "

    ''' <summary>
    ''' Converts the grid's DataRowView into the typed relation row. A row from another table would
    ''' fail the implicit cast and throw here.
    ''' </summary>
    Protected Overridable Sub proViewRelation(ByVal rowSelected As System.Data.DataRowView)
        SelectedRelation = If(rowSelected IsNot Nothing, rowSelected.Row, Nothing)
    End Sub
#End Region

#Region " View BLOB "
    ''' <summary>
    ''' Loads the relation's description and its parent BLOB row's preview and object images into
    ''' the reused editor, then shows that editor in the detail panel.
    ''' </summary>
    Protected Overridable Sub proViewBLOB(ByVal rowRel As Datasets.cemfuDataSet.relRTFAllegatoRow)
        If rowRel Is Nothing Then
            cMainSplitExtender.DetailPanel.InnerControl = Nothing
            cMainSplitExtender.DetailPanel.EmptyMessage = Framework.App.BaseApp.GetString("Nessuna immagine selezionata")
            Return
        End If

        ' This is the parent row through the typed relation. It may be Nothing, in which case both
        ' images stay empty.
        Dim rowFra As Datasets.cemfuDataSet.fraBLOBRow = rowRel.fraBLOBRow

        '======Imposto i datasource
        uEditorImmagineDS.Testo = If(rowRel.IsDSNull, String.Empty, rowRel.DS)
        ' Both images are cleared first, so a missing BLOB row or a failed conversion never leaves
        ' images from the previous selection.
        uEditorImmagineDS.Anteprima = Nothing
        uEditorImmagineDS.Oggetto = Nothing
        If rowFra IsNot Nothing Then
            ' Conversion errors are only logged. If the preview converts but the object fails, the
            ' preview stays set and the object stays Nothing.
            Try
                uEditorImmagineDS.Anteprima = If(rowFra.IsAnteprimaNull,
                                                             Nothing, Blob.ConvertToImage(rowFra.Anteprima))
                uEditorImmagineDS.Oggetto = If(rowFra.IsOggettoNull,
                                                           Nothing, Blob.ConvertToImage(rowFra.Oggetto))
            Catch Err As Exception
                Framework.App.BaseApp.Current.GlobalLogger.Append(Err)
            End Try
        End If

        'Imposto l'userControl
        If cMainSplitExtender.DetailPanel.InnerControl IsNot uEditorImmagineDS Then
            cMainSplitExtender.DetailPanel.InnerControl = uEditorImmagineDS
        End If
    End Sub
#End Region

#Region " Enable Controls "
    ''' <summary>
    ''' A request for True is narrowed by IsEnabled, while False always disables. For example, True
    ''' with a Stato not starting with "RW" returns False. The return value is the state actually
    ''' applied.
    ''' </summary>
    Public Function OnEnableControl(ByVal boEnabled As Boolean) As Boolean Implements IWinManagerToolWindowEditingControl.OnEnableControl
        If boEnabled Then boEnabled = IsEnabled

        buSelect.Enabled = boEnabled
        ' Removal also needs the grid to be focused with at least one selected object. The focus
        ' handlers below keep this rule up to date.
        buUnSelect.Enabled = boEnabled AndAlso grdCollection.Focused _
                             AndAlso grdCollection.SelectedObjects IsNot Nothing AndAlso grdCollection.SelectedObjects.Count > 0

        uEditorImmagineDS.EnableControls = boEnabled

        Return boEnabled
    End Function
#End Region

#Region " Refresh controls "
    ''' <summary>
    ''' Reapplies the filter, then shows the first selected grid object or clears the detail. The
    ''' refreshed flag is set in Finally to the filter result, or to False if anything throws.
    ''' </summary>
    Public Function OnRefreshControl() As Boolean Implements IWinManagerToolWindowEditingControl.OnRefreshControl
        Dim boRet As Boolean = False

        Try
            boRet = ApplyFilterCollection()

            If grdCollection.SelectedObjects IsNot Nothing AndAlso grdCollection.SelectedObjects.Count > 0 Then
                ' When several rows are selected, only the first is shown.
                proViewRelation(grdCollection.SelectedObjects(0))
            Else
                proViewRelation(Nothing)
            End If

        Catch Err As Exception
            boRet = False
            Framework.App.BaseApp.Current.GlobalLogger.Append(Err)
        Finally
            IsControlRefreshed = boRet
        End Try

        Return boRet
    End Function
#End Region

#Region " Handlers "

    Private Sub grdCollection_GotFocus(sender As Object, e As EventArgs) _
                                      Handles grdCollection.GotFocus
        ' The last OnEnableControl result is read back through buSelect.Enabled, so removal is
        ' offered only when editing was allowed and the focused grid has a selection.
        Dim value As Boolean = (IsEnabled AndAlso buSelect.Enabled AndAlso grdCollection.Focused _
                                AndAlso grdCollection.SelectedObjects IsNot Nothing _
                                AndAlso grdCollection.SelectedObjects.Count > 0)

        buUnSelect.Enabled = value
    End Sub

    Private Sub grdCollection_SelectionChanged(sender As Object, e As EventArgs) _
                                              Handles grdCollection.SelectionChanged
        If grdCollection.SelectedObjects IsNot Nothing AndAlso grdCollection.SelectedObjects.Count > 0 Then
            ' A new selection re-enables removal only under the same edit state that
            ' OnEnableControl last applied.
            buUnSelect.Enabled = IsEnabled AndAlso buSelect.Enabled
            proViewRelation(grdCollection.SelectedObjects(0))
        Else
            buUnSelect.Enabled = False
            proViewRelation(Nothing)
        End If
    End Sub

    Private Sub grdCollection_LostFocus(sender As Object, e As EventArgs) _
                                       Handles grdCollection.LostFocus
        ' Removal is available only while the grid has focus, which matches the focus check in
        ' OnEnableControl.
        buUnSelect.Enabled = False
    End Sub

    ''' <summary>
    ''' On success the whole control is refreshed. On failure, EventMan.Display shows what was
    ''' recorded. Focus then returns to the grid, whose GotFocus handler re-evaluates the remove
    ''' button.
    ''' </summary>
    Private Sub buSelect_Click(sender As Object, e As EventArgs) Handles buSelect.Click
        If OnAddingPicture() Then
            OnRefreshControl()
        Else
            Framework.App.BaseApp.Current.EventMan.Display()
        End If

        grdCollection.Focus()
    End Sub

    ''' <summary>
    ''' Follows the same pattern as adding: refresh on success, display events on failure, then
    ''' refocus the grid.
    ''' </summary>
    Private Sub buUnSelect_Click(sender As Object, e As EventArgs) Handles buUnSelect.Click
        If OnDeletingPicture() Then
            OnRefreshControl()
        Else
            Framework.App.BaseApp.Current.EventMan.Display()
        End If

        grdCollection.Focus()
    End Sub

    ''' <summary>
    ''' This runs on every user edit of the text. A success only marks the control stale, with no
    ''' refresh here.
    ''' </summary>
    Private Sub uEditorImmagineDS_UserChangedText(sender As Object, e As EventArgs)
        'Chiamato quando cambia il testo della descrizione
        If Not OnChangingPictureText(uEditorImmagineDS.Testo) Then
            Framework.App.BaseApp.Current.EventMan.Display()
        End If
    End Sub

    ''' <summary>
    ''' Any tab change refreshes the control, which reapplies the filter and reselects the detail.
    ''' </summary>
    Private Sub TabFilter_SelectedTabChanged(sender As Object, e As SelectedTabChangedEventArgs)
        OnRefreshControl()
    End Sub

#End Region

End Class
End Namespace
