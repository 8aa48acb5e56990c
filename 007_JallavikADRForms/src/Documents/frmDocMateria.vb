' Shows a grid of ONU entries and, for the selected entry, a print preview of a localised report
' in the lower pane of a split panel. OnSync must run first: it creates the ReportManager and
' subscribes the data-preparation handler, which the Closed handler later removes. When the grid's
' current ID changes, proGetOnuRow loads the row into the shared dataset. The SelectedONU setter
' then enables or disables the report buttons, and PrintPreviewControl builds or refreshes the
' preview. The handler supplies the dataset, a record filter and localisation parameters.
' OnNewItemDoc and OnNewItemDocScheda build a document entity and a sheet from the first selected
' grid row.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Forms
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI.Reports.Events
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.FormManager.Enums
Imports adrdata = Jallavik.ADR.Datasets.adrdataDataSet
Imports adrdataTableAdapters = Jallavik.ADR.Datasets.adrdataDataSetTableAdapters

Namespace Documents
<CALVIVANWindowAttribute("Materia.doc", False)> Public Class frmDocMateria
    Implements IAppWinStyle

#Region " Variables and constants "

    ''' <summary>
    ''' Created on the first successful preview and reused afterwards through RefreshReport; Nothing
    ''' means no preview has been built yet.
    ''' </summary>
    Private uPrw As ADR.Reports.ucPreview = Nothing
    ''' <summary>
    ''' Created on demand by DataSource; rows loaded for each selection pile up here and act as a
    ''' cache for later lookups.
    ''' </summary>
    Private dsDataSource As adrdata = Nothing
    Private rowSelectedONU As adrdata.ONURow = Nothing
    ''' <summary>
    ''' Empty means DefaultReport works out the report name from the localisation.
    ''' </summary>
    Private sDefaultReport As String = String.Empty

#End Region

#Region " Properties "

    <System.ComponentModel.Browsable(False), System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never), System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property DataSource() As adrdata
        Get
            ' Lazy creation means the getter never returns Nothing unless Nothing was assigned
            ' explicitly.
            If dsDataSource Is Nothing Then
                dsDataSource = New adrdata
            End If

            Return dsDataSource
        End Get
        Set(value As adrdata)
            dsDataSource = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never), System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property SelectedONU() As adrdata.ONURow
        Get
            Return rowSelectedONU
        End Get
        Protected Set(value As adrdata.ONURow)
            ' Clearing the selection disables the buttons. Setting a row enables them whenever a
            ' ReportManager exists.
            If value Is Nothing Then
                proDisableReportButtons(False)
            Else
                proDisableReportButtons(ReportManager IsNot Nothing)
            End If

            rowSelectedONU = value
        End Set
    End Property

    ''' <summary>
    ''' Get the report that is shown in the ReportViewer when the doc is opened; or sets it.
    ''' </summary>
    ''' <value>The name of the default report.</value>
    <System.ComponentModel.Browsable(False), System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never), System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property DefaultReport() As String
        Get
            ' The computed name is not stored, so it follows the current localisation until a
            ' value is set. Example: localisation "EN" gives "rptMateria.en"; "it", an empty value
            ' or design mode gives "rptMateria".
            If String.IsNullOrEmpty(sDefaultReport) Then
                Dim str As String = "rptMateria"

                If (Not BaseApp.DesignMode) Then
                    If Not String.IsNullOrEmpty(BaseApp.Localisation) Then
                        ' Italian uses the base report name with no suffix.
                        If Not BaseApp.Localisation.ToLowerInvariant = "it" Then
                            str = String.Concat(str, ".", BaseApp.Localisation.ToLowerInvariant)
                        End If
                    End If
                End If

                Return str
            End If

            Return sDefaultReport
        End Get
        Protected Set(value As String)
            sDefaultReport = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never), System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Overrides ReadOnly Property MenuLayout() As String
        Get
            Return "DOC.MENU.RO"
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never), System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Overrides ReadOnly Property BarLayout() As String
        Get
            Return "DOC.BAR.RO"
        End Get

    End Property

    Public ReadOnly Property TitleControls() As Control() Implements IAppWinStyle.TitleControls
        Get
            Return New Control() {uHeaderPage}
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Returns True when a preview is shown or refreshed. The first call looks up the report row
    ''' for DefaultReport, prepares data with it and creates the preview inside panMain.Panel2.
    ''' Later calls prepare again with the stored Parameters and refresh the existing preview. A
    ''' missing manager, a cancelled preparation or an exception leaves the result False.
    ''' </summary>
    Public Overridable Function PrintPreviewControl() As Boolean
        Dim bRes As Boolean = False

        Try
            If ReportManager IsNot Nothing AndAlso ReportManager.CanPrintPreview() Then
                If uPrw Is Nothing Then
                    ' If no report matches DefaultReport, no preview is created and the pane
                    ' collapses.
                    Dim drRow As DataRow = ReportManager.ChooseReportFromNomeClasse(DefaultReport)
                    If drRow IsNot Nothing Then

                        If ReportManager.OnPreparingDataForReport(New ReportManagerParametersCancelEventArgs(drRow)) Then
                            ' CType throws if the returned control is not the ADR preview type;
                            ' the Catch logs it and the result stays False.
                            uPrw = CType(ReportManager.PrintPreviewControl(panMain.Panel2), ADR.Reports.ucPreview)
                            bRes = uPrw IsNot Nothing
                        End If
                    End If
                Else
                    If ReportManager.OnPreparingDataForReport(ReportManager.Parameters) Then
                        uPrw.RefreshReport()
                        bRes = True
                    End If
                End If
            End If
        Catch ex As Exception
            bRes = False
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            ' Runs in every case, so the preview pane is visible only after a successful preview.
            Me.panMain.Panel2Collapsed = Not bRes
        End Try

        Return bRes
    End Function

    ''' <summary>
    ''' Builds a new "ONU" document with a fresh GUID and the current time. The company GUID is set
    ''' only when the form parameters hold a value under the default Id key.
    ''' </summary>
    Public Overridable Function OnNewItemDoc() As ADR.Entities.Main.Doc
        Dim idDoc As New ADR.Entities.Main.Doc

        Dim idAzienda As Guid = Guid.Empty
        idDoc.GUID = Guid.NewGuid
        If Parameters.Parameters.TryGetValue(enDefaultParameters.Id.ToString, idAzienda) Then idDoc.GUIDP_Azienda = idAzienda

        idDoc.Tipo = "ONU"
        idDoc.dtDoc = Now

        Return idDoc
    End Function

    ''' <summary>
    ''' Returns Nothing when cDoc is Nothing, the grid has no selection or the row cannot be loaded.
    ''' On success it restamps cDoc.dtDoc with the current time and links the new sheet to cDoc both
    ''' by GUID and by reference.
    ''' </summary>
    Public Overridable Function OnNewItemDocScheda(ByRef cDoc As ADR.Entities.Main.Doc) As ADR.Entities.Main.DocScheda
        Dim schDoc As ADR.Entities.Main.DocScheda = Nothing

        Dim colIDs As IList(Of Integer) = grdONU.SelectedItems()

        If cDoc IsNot Nothing AndAlso colIDs.Count > 0 Then
            Dim iIDONU As Integer
            Dim rowONU As adrdata.ONURow
            Dim idnew As Guid
            Dim dtnew As DateTime

            iIDONU = colIDs(0)

            ' Only the first selected ID is used. ClearBeforeFill is turned off, so rows already
            ' loaded in the ONU table are kept when the row is loaded.
            rowONU = DataSource.ONU.FindByID(iIDONU)
            ' This path loads only the ONU row; it fetches no Safety rows and does not apply the
            ' English description copy done in proGetOnuRow.
            If rowONU Is Nothing Then
                Using ta As New adrdataTableAdapters.ONUTableAdapter
                    ta.ClearBeforeFill = False
                    ta.FillByID(DataSource.ONU, iIDONU)
                End Using
                rowONU = DataSource.ONU.FindByID(iIDONU)
            End If

            If rowONU IsNot Nothing Then
                idnew = Guid.NewGuid
                dtnew = Now
                schDoc = New ADR.Entities.Main.DocScheda(rowONU) With {.GUID = idnew}
                cDoc.dtDoc = dtnew
                schDoc.GUIDP_Doc = cDoc.GUID
                schDoc.Doc = cDoc
            End If
        End If

        Return schDoc
    End Function

    Protected Overrides Function OnNewItem() As Boolean
        Return True
    End Function

#Region " OnEvents "

    ''' <summary>
    ''' Creates the ReportManager only once, for the "ONU" group, passing the lowercased
    ''' localisation or "it" when none is set. It then clears the selection. The description is set
    ''' in Finally, so it is written even when creation fails.
    ''' </summary>
    Protected Overrides Function OnSync() As Boolean
        Dim bRes As Boolean = True

        Try
            If ReportManager Is Nothing Then
                ReportManager = New ADR.Reports.clReportMan("ONU", If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant))
                AddHandler ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
            End If

            ' The setter disables the buttons, which also collapses the preview pane.
            SelectedONU = Nothing
            ' Keeps the report buttons disabled until an ONU is selected.
            proDisableReportButtons(False)
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            bRes = False
        Finally
            Parameters.Description = BaseApp.GetString("Report Materia ONU")
        End Try

        Return bRes
    End Function

    Protected Overrides Function OnUpdate() As Boolean
        Return False
    End Function

#End Region

    ''' <summary>
    ''' Does nothing in design mode. Disabling also collapses the preview pane; enabling leaves the
    ''' pane to PrintPreviewControl.
    ''' </summary>
    Protected Overrides Sub proDisableReportButtons(boEnabledValue As Boolean)
        If BaseApp.DesignMode Then Return

        MyBase.proDisableReportButtons(boEnabledValue)
        If Not boEnabledValue Then panMain.Panel2Collapsed = True
    End Sub

    ''' <summary>
    ''' Returns the ONU row for a positive ID and gives Nothing for zero or negative IDs. On a cache
    ''' miss it loads the row and its Safety rows from the database, appending to what is already
    ''' loaded. Any exception is logged and the result is Nothing.
    ''' </summary>
    Protected Overridable Function proGetOnuRow(ByVal iIDONU As Integer) As adrdata.ONURow
        Dim rowRes As adrdata.ONURow = Nothing

        Try
            If iIDONU > 0 Then

                rowRes = DataSource.ONU.FindByID(iIDONU)
                If rowRes Is Nothing Then
                    Using ta As New adrdataTableAdapters.ONUTableAdapter
                        ta.ClearBeforeFill = False ' così non cancella i dati della fill precedente..i nomi reali
                        ta.FillByID(DataSource.ONU, iIDONU)
                    End Using

                    Using ta As New adrdataTableAdapters.SafetyTableAdapter
                        ta.ClearBeforeFill = False ' così non cancella i dati della fill precedente..i nomi reali
                        ta.FillByID(DataSource.Safety, iIDONU)
                    End Using
                    rowRes = DataSource.ONU.FindByID(iIDONU)

                    ' For English, ONUDS is overwritten with Description only on the first load,
                    ' because cached rows skip this branch. AcceptChanges marks the whole dataset
                    ' unchanged, so the copy is not left as a pending edit.
                    If rowRes IsNot Nothing AndAlso Not String.IsNullOrEmpty(BaseApp.Localisation) AndAlso BaseApp.Localisation.ToLowerInvariant = "en" Then
                        If Not rowRes.IsDescriptionNull Then
                            rowRes.ONUDS = rowRes.Description
                            DataSource.AcceptChanges()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            rowRes = Nothing
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return rowRes
    End Function

    ''' <summary>
    ''' Removes the handler added in OnSync, so the ReportManager no longer refers to the closed
    ''' form.
    ''' </summary>
    Private Sub frmDocMateria_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        If ReportManager IsNot Nothing Then RemoveHandler ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
    End Sub

    ''' <summary>
    ''' Fills in report data for the selected ONU and cancels preparation when the event comes from
    ''' another sender or nothing is selected. Example: a selected row with ID 42 gives the filter "
    ''' {ONU.ID} = 42 ".
    ''' </summary>
    Private Sub ReportManager_ePreparingDataForReport(sender As Object, e As PrepareDataForReportCancelEventArgs)
        If sender Is ReportManager AndAlso SelectedONU IsNot Nothing Then    ''é voluto 
            ReportManager.Parameters.DataSetSource = DataSource
            ReportManager.RecordSelectionFormula = String.Format(" {0} = {1} ", "{ONU.ID}", SelectedONU.ID)
            ' Report classes ending in ".en" get the local ONU report table and the "en"
            ' localisation. All others have the localisation parameter cleared.
            If e.ReportClassName.EndsWith(".en") Then
                ReportManager.ReportParameter(enDefaultReportParameters.MainDataSource.ToString.ToLowerInvariant) = BaseApp(Of ADR.App.ADRApp).Current.LocalReportDataSource.Tables("LocalReportONU")
                ReportManager.ReportParameter(enDefaultReportParameters.Localisation.ToString.ToLowerInvariant) = "en"
            Else
                ReportManager.ReportParameter(enDefaultReportParameters.Localisation.ToString.ToLowerInvariant) = Nothing
            End If
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub grdONU_eSelectionNone(sender As Object, e As System.EventArgs) Handles grdONU.eSelectionNone
        SelectedONU = Nothing
    End Sub

    ''' <summary>
    ''' IDs of zero or less clear the selection. A loaded row builds or refreshes the preview, and
    ''' the indicator call runs whatever the result.
    ''' </summary>
    Private Sub grdONU_eCurrentIDChanged(sender As Object, e As Framework.EventArgs(Of Integer)) Handles grdONU.eCurrentIDChanged
        If grdONU.CurrentID > 0 Then
            SelectedONU = proGetOnuRow(grdONU.CurrentID)
        Else
            SelectedONU = Nothing
        End If

        'Riprintpreview
        If SelectedONU IsNot Nothing Then PrintPreviewControl()

        BaseApp(Of ADR.App.ADRApp).Current.Indicate("HTML_frmCercaONU_grdONU_eAggiornaRiepilogo")
    End Sub

#Region " Constructors "

    Public Sub New()
        ''per accedere da menu
        InitializeComponent()

        ' Control setup is skipped in the designer.
        If Not BaseApp.DesignMode Then proInitControls()
    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' Sizes the header to 48 pixels with a 46-pixel caption in a 20-point font, then initialises
    ''' the grid before the base setup. Layout is resumed in Finally, so an exception still restores
    ''' it.
    ''' </summary>
    Protected Overrides Sub proInitControls()
        Me.SuspendLayout()
        Try
            Me.uHeaderPage.Size = New System.Drawing.Size(Me.uHeaderPage.Width, 48)
            Me.uHeaderPage.CaptionHeight = 46
            Me.uHeaderPage.CaptionFont = New System.Drawing.Font(Me.uHeaderPage.Font.FontFamily, 20, Me.uHeaderPage.Font.Style)
            Me.uHeaderPage.BorderStyle = Framework.UI.BorderStyles.SingleLine
            Me.uHeaderPage.CaptionText = String.Empty

            grdONU.Init()

            ''base
            MyBase.proInitControls()
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            Me.ResumeLayout(False)
            Me.PerformLayout()
        End Try
    End Sub

#End Region

End Class
End Namespace
