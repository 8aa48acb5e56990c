' Shows the records of the Etichetta table in a read-only grid and prints the rows the user
' selects. OnSync fills the table only while it is empty, adds one grid row per record with a
' normal-size image from GetLabel, and fills a missing Immagine column with a row-size image. On
' its first call it also creates the report manager. Before a report runs, the preparing handler
' turns the selected grid rows into a selection formula on CI and sets the localisation parameter.
' The handler is attached once and removed when the form closes.
Imports System.ComponentModel
Imports System.Text
Imports Jallavik.Framework
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.FormManager.Forms
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI.Reports.Events
Imports Jallavik.Framework.Core
Imports Jallavik.ADR.Datasets
Imports Jallavik.ADR.App
Imports Jallavik.ADR.Reports

Namespace Documents
<CALVIVANWindow("Etichetta.doc", False)> _
Partial Public Class frmDocEtichetta
    Inherits frmDoc
    Implements IAppWinStyle

#Region " Datasets Properties "
    <Browsable(False)> _
    <EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows Property DataSource() As adrdataDataSet
        Get
            ' Created on first read, so the getter never returns Nothing. Setting Nothing makes
            ' the next read start a new, empty dataset.
            If (Me.dsDataSource Is Nothing) Then
                Me.dsDataSource = New adrdataDataSet()
            End If
            Return Me.dsDataSource
        End Get
        Set(ByVal value As adrdataDataSet)
            dsDataSource = value
        End Set
    End Property
    Private dsDataSource As adrdataDataSet = Nothing
#End Region

#Region " Layout Methods "
    <Browsable(False)> _
    <EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overrides ReadOnly Property MenuLayout() As String
        Get
            ' Returns a fixed layout key. OnNewItem and OnUpdate both return False without doing
            ' anything.
            Return "DOC.MENU.RO"
        End Get
    End Property

    <Browsable(False)> _
   <EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
   <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overrides ReadOnly Property BarLayout() As String
        Get
            Return "DOC.BAR.RO"
        End Get
    End Property
#End Region

#Region "Class Member"
    <Browsable(False)> _
    <EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Protected Overridable ReadOnly Property BlobManager() As clBLOBMan
        Get
            ' Created on first use and reused for every image conversion in OnSync.
            If Me.cBlobManager Is Nothing Then Me.cBlobManager = New clBLOBMan
            Return Me.cBlobManager
        End Get
    End Property
    Private cBlobManager As clBLOBMan = Nothing
#End Region

#Region " frmDocEtichetta Methods "
    Protected Overrides Function OnNewItem() As Boolean

        Return False

    End Function

    Protected Overrides Function OnSync() As Boolean

        Dim bRes As Boolean = False
        Try
            ' Loading happens only while the table is empty. On a later sync, for example with 5
            ' rows already loaded, the grid is left as it is and the result is False. The result
            ' is also False when the fill returns no rows.
            If Me.DataSource.Etichetta.Rows.Count = 0 Then
                ' Cleared before filling so the grid never holds rows from an earlier load.
                grdEtichetta.Rows.Clear()
                Using daEtichetta As New adrdataDataSetTableAdapters.EtichettaTableAdapter
                    daEtichetta.ClearBeforeFill = True
                    daEtichetta.Fill(Me.DataSource.Etichetta)
                End Using
                If Me.DataSource.Etichetta.Rows.Count > 0 Then
                    Dim rT As adrdataDataSet.EtichettaRow
                    For Each rT In Me.DataSource.Etichetta.Rows
                        Dim oImg As Image = Nothing
                        If Not rT.IsNomeNull Then oImg = BaseApp(Of ADRApp).Current.GetLabel(rT.Nome, enLabelSize.Normal)
                        ' The third cell takes the row column whose name comes from
                        ' GetString("DS"). colDS is bound to the same name in proInitControls.
                        grdEtichetta.Rows.Add(rT.CI, oImg, rT.Item(BaseApp.GetString("DS")))
                        ' A stored image is kept. Only a null Immagine with a non-null Nome is
                        ' filled, and the bytes come from BlobManager. If GetLabel returns
                        ' Nothing, the column stays null.
                        If rT.IsImmagineNull AndAlso Not rT.IsNomeNull Then
                            oImg = BaseApp(Of ADRApp).Current.GetLabel(rT.Nome, enLabelSize.Row)
                            If Not oImg Is Nothing Then
                                rT.Immagine = Me.BlobManager.ConvertToByte(oImg)
                            End If
                        End If
                    Next
                    bRes = True
                End If
            End If

            ' This guard makes sure the manager is built, and the handler added, only once per
            ' form, even though OnSync may run many times.
            If Me.ReportManager Is Nothing Then
                ' The localisation is lowercased, and "it" is used when it is empty.
                Me.ReportManager = New clReportMan("ETI", If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant))
                Me.ReportManager.Parameters.ExportDefaultFileName = TempFiles.GetDefaultFileName(BaseApp.GetString("Etichette"), String.Empty)
                AddHandler Me.ReportManager.ePreparingDataForReport, AddressOf Me.ReportManager_ePreparingDataForReport
            End If

        Catch ex As Exception
            ' Any failure is logged and the result is False. The Finally block still sets the
            ' description.
            BaseApp.Current.GlobalLogger.Append(ex)
            bRes = False
        Finally
            Me.Parameters.Description = BaseApp.GetString("Etichette")
        End Try

        Return bRes

    End Function

    Protected Overrides Function OnUpdate() As Boolean

        Return False

    End Function

#End Region

#Region " frmDoc Events "
    Private Sub frmDocEtichetta_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Load and Activated send the same indicate key. Deactivate and Closed clear both indicate
        ' channels.
        BaseApp(Of ADRApp).Current.Indicate("HTML_frmETI_Load")
    End Sub

    Private Sub frmDocEtichetta_Activated(sender As Object, e As System.EventArgs) Handles MyBase.Activated
        BaseApp(Of ADRApp).Current.Indicate("HTML_frmETI_Load")
    End Sub

    Private Sub frmDocEtichetta_Deactivate(sender As Object, e As System.EventArgs) Handles MyBase.Deactivate
        BaseApp.Current.GlobalLogger.Clear("Indicate")
        BaseApp.Current.GlobalLogger.Clear("Indicate.HTML")
    End Sub

    Private Sub frmDocEtichetta_Closed(sender As Object, e As System.EventArgs) Handles Me.Closed
        ' Detaches the handler added in OnSync, so the manager no longer calls back into a closed
        ' form.
        If Not Me.ReportManager Is Nothing Then
            RemoveHandler Me.ReportManager.ePreparingDataForReport, AddressOf Me.ReportManager_ePreparingDataForReport
        End If

        BaseApp.Current.GlobalLogger.Clear("Indicate")
        BaseApp.Current.GlobalLogger.Clear("Indicate.HTML")
    End Sub

#End Region

#Region "Print Event"
    Private Sub ReportManager_ePreparingDataForReport(ByVal sender As Object, ByVal e As Jallavik.Framework.UI.Reports.Events.PrepareDataForReportCancelEventArgs)

        ' Events raised by any other report manager are ignored.
        If sender Is Me.ReportManager Then
            Dim sField As String = " {Etichetta.CI} "
            Dim sSel As StringBuilder = Nothing
            For Each [oR] As DataGridViewRow In grdEtichetta.SelectedRows
                ' Single quotes are doubled so the CI value fits inside the quoted literal. For
                ' example, 1'A becomes '1''A'.
                Dim sC As String = [oR].Cells(0).Value.ToString.Replace("'", "''")
                ' The first selected row opens the formula and each later one is joined with OR.
                ' Rows A and B give ( {Etichetta.CI} = 'A' ) OR ( {Etichetta.CI} = 'B' ), with
                ' extra spaces around the field. With no selection the formula is set to
                ' String.Empty.
                If sSel Is Nothing Then
                    sSel = New StringBuilder(String.Format(" ( {0} = '{1}' ) ", sField, sC))
                Else
                    sSel.AppendFormat(" OR ( {0} = '{1}' ) ", sField, sC)
                End If
            Next
            Me.ReportManager.Parameters.DataSetSource = Me.DataSource
            Me.ReportManager.RecordSelectionFormula = If(sSel Is Nothing, String.Empty, sSel.ToString)

            ' Report classes whose name ends in ".en" get the LocalReportX table and "en". Every
            ' other class has its localisation parameter reset to Nothing, so an earlier English
            ' print does not carry over.
            If e.ReportClassName.EndsWith(".en") Then
                Me.ReportManager.ReportParameter(enDefaultReportParameters.X.ToString.ToLowerInvariant) = BaseApp(Of ADRApp).Current.LocalReportDataSource.Tables("LocalReportX")
                Me.ReportManager.ReportParameter(enDefaultReportParameters.Localisation.ToString.ToLowerInvariant) = "en"
            Else
                Me.ReportManager.ReportParameter(enDefaultReportParameters.Localisation.ToString.ToLowerInvariant) = Nothing
            End If
        End If

    End Sub

#End Region

#Region " Control Events "
    Private Sub grdEtichetta_CellDoubleClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdEtichetta.CellDoubleClick
        ' The preview prints whatever rows are selected at that moment, through the preparing
        ' handler.
        Me.PrintPreview()
    End Sub

#End Region

#Region " Constructor "
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        MyBase.New()
        InitializeComponent()
        ' Control setup is skipped in the designer, where BaseApp.DesignMode is true.
        If Not BaseApp.DesignMode Then
            proInitControls()
        End If
    End Sub

    Protected Overrides Sub proInitControls()
        ' Layout is resumed in Finally, so it is restored even when a step throws.
        Me.SuspendLayout()
        Try
            Me.uHeaderPage.Size = New System.Drawing.Size(Me.uHeaderPage.Width, 48)
            Me.uHeaderPage.CaptionHeight = 46
            Me.uHeaderPage.CaptionFont = New Font(Me.uHeaderPage.Font.FontFamily, 20, Me.uHeaderPage.Font.Style)
            Me.uHeaderPage.BorderStyle = BorderStyles.Flat
            Me.uHeaderPage.CaptionText = String.Empty
            Me.colDS.DataPropertyName = BaseApp.GetString("DS")
            ' Rows without an image show an empty cell instead of the image column's default null
            ' picture.
            Me.colImmagine.DefaultCellStyle.NullValue = Nothing

            ' The base setup runs after the header and column settings above.
            MyBase.proInitControls()
        Catch ex As System.Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            Me.ResumeLayout(False)
            Me.PerformLayout()
        End Try

    End Sub

#End Region

    Public ReadOnly Property TitleControls() As Control() Implements IAppWinStyle.TitleControls
        Get
            ' The header page is the only title control given to the window style.
            Return New Control() {Me.uHeaderPage}
        End Get
    End Property

End Class
End Namespace
