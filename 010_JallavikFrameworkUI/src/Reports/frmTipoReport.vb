' Shows a dialog for choosing a report type from the "TipoReport" table of a supplied DataSet,
' with its description and one or more preview images. Init binds everything once: proInitImages
' first turns the resource names in each row's Preview column into "TipoReportPreview" rows, and
' then the two BindingSources, the combo and the display bindings are wired up. Changing comTitolo
' or tabFilter re-filters the preview rows through priSetSelectedPreview, and buOk stores the
' chosen row in SelectedClassDetail. RESSFile and both delegates are read during Init, so set them
' before calling it for them to take effect.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Reflection
Imports System.Resources
Imports System.Windows.Forms
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.UI.Reports.Events
Imports Jallavik.Framework.UI.EasyRender
Imports Jallavik.Framework.UI.Tabs

Namespace Reports
Public Class frmTipoReport
    Implements Framework.App.IAppWinStyle

#Region " Dichiarazioni "
    ''' <summary>
    ''' Set once by Init and then shared by proInitImages, both BindingSources and the combo.
    ''' </summary>
    Private dsTipoReport As DataSet = Nothing
    Private rowSelectedClassDetail As DataRow = Nothing
    Private sRESSFile As String = String.Empty
    Private imaNoPRW As Image = Nothing
    Private manPreviewManager As ResourceManager = Nothing
    Private deleGetReportLibraryPreview As GetReportLibraryPreview = Nothing
    Private deleInstallReportLibrary As InstallReportLibrary = Nothing
    Private boInit As Boolean = False
#End Region

#Region " Proprieta' "
    ''' <summary>
    ''' Builds a new one-element array on each call.
    ''' </summary>
    Public ReadOnly Property TitleControls() As Control() Implements Framework.App.IAppWinStyle.TitleControls
        Get
            Return New Control() {panTitolo}
        End Get
    End Property
    ''' <summary>
    ''' Stays Nothing until buOk is clicked, and is Nothing again if the combo selection at that
    ''' moment is not a DataRowView.
    ''' </summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property SelectedClassDetail() As DataRow
        Get
            Return rowSelectedClassDetail
        End Get
        Protected Set(ByVal row As DataRow)
            rowSelectedClassDetail = row
        End Set
    End Property
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property RESSFile() As String
        Get
            Return sRESSFile
        End Get
        Set(ByVal ress As String)
            sRESSFile = ress
        End Set
    End Property
    ''' <summary>
    ''' With no image assigned, the theme's no-preview image is returned. Init passes this as the
    ''' null value of the panPreview binding, so it must be assigned before Init to take effect.
    ''' </summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property ImageNoPRW() As Image
        Get
            If (imaNoPRW Is Nothing) Then
                Return BaseApp.Current.ThemeMan.ApplicationImage(ApplicationUIElement.imagenopreview)
            Else
                Return imaNoPRW
            End If
        End Get
        Set(ByVal value As Image)
            imaNoPRW = value
        End Set
    End Property
    ''' <summary>
    ''' Created lazily from sRESSFile and the assembly that holds this form. After the first get,
    ''' later changes to RESSFile do not reach it unless a new manager is assigned here.
    ''' </summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property PreviewManager() As ResourceManager
        Get
            If (manPreviewManager Is Nothing) Then
                manPreviewManager = New ResourceManager(sRESSFile, [Assembly].GetExecutingAssembly)
            End If
            Return manPreviewManager
        End Get
        Set(ByVal man As ResourceManager)
            manPreviewManager = man
        End Set
    End Property
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property GetReportLibraryPreviewDelegate() As GetReportLibraryPreview
        Protected Get
            Return deleGetReportLibraryPreview
        End Get
        Set(ByVal dele As GetReportLibraryPreview)
            deleGetReportLibraryPreview = dele
        End Set
    End Property
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property InstallReportLibraryDelegate() As InstallReportLibrary
        Protected Get
            Return deleInstallReportLibrary
        End Get
        Set(ByVal dele As InstallReportLibrary)
            deleInstallReportLibrary = dele
        End Set
    End Property

#End Region

#Region " Metodi "
    Public Function Init(ByVal dsTipoReportNEW As DataSet) As Boolean
        If (Not boInit) Then
            ' The add button needs both delegates because buAdd_Click invokes them without a null
            ' check.
            buAdd.Enabled = (Me.GetReportLibraryPreviewDelegate IsNot Nothing) AndAlso (Me.InstallReportLibraryDelegate IsNot Nothing)
            dsTipoReport = dsTipoReportNEW
            ' Runs before the bindings so that the preview rows it adds already exist when
            ' bsTipoReportPreview is bound.
            proInitImages()
            bsTipoReport.DataSource = dsTipoReport
            bsTipoReport.DataMember = "TipoReport"
            ' The filter starts on the non-override list, matching every tab other than P02 in
            ' tabFilter_SelectedTabChanged.
            bsTipoReport.Filter = " Override = FALSE "
            bsTipoReport.Sort = " Titolo ASC "
            bsTipoReportPreview.DataSource = dsTipoReport
            bsTipoReportPreview.DataMember = "TipoReportPreview"
            ' Uses the same 'NULL' placeholder that priSetSelectedPreview writes when nothing is
            ' selected.
            bsTipoReportPreview.Filter = " Preview = 'NULL' "
            bsTipoReportPreview.Sort = " Ordine ASC "
            comTitolo.DataSource = bsTipoReport
            comTitolo.DisplayMember = "Titolo"
            comTitolo.ValueMember = "NomeClasse"
            ' With an empty filtered list, buOk stays disabled and no preview filter is applied
            ' here.
            If (comTitolo.Items.Count > 0) Then
                comTitolo.SelectedIndex = 0
                Me.priSetSelectedPreview(comTitolo.SelectedItem)
                buOk.Enabled = True
            End If
            ' DataSourceUpdateMode.Never keeps these bindings display-only, so edits never flow
            ' back into the DataSet.
            txtDS.DataBindings.Add("Text", bsTipoReport, "Descrizione", True, DataSourceUpdateMode.Never, String.Empty)
            panPreview.DataBindings.Add("BackgroundImage", Me.bsTipoReportPreview, "OggettoBLOB", True, DataSourceUpdateMode.Never, Me.ImageNoPRW)
            labPreviewOrdine.DataBindings.Add("Text", Me.bsTipoReportPreview, "Ordine", True, DataSourceUpdateMode.Never, String.Empty)
            boInit = True
        End If
        ' Later calls skip all the work and return True, even when a different DataSet is passed.
        Return boInit
    End Function

    ''' <summary>
    ''' Returns False only when an error escapes the per-row handler, for example when the
    ''' "TipoReport" table is missing. Errors inside a single row are logged and the loop moves on.
    ''' </summary>
    Protected Overridable Function proInitImages() As Boolean
        Dim boOut As Boolean = False
        Dim BLOBMan As New clBLOBMan
        Try
            Dim table As DataTable = dsTipoReport.Tables("TipoReport")
            For Each row As DataRow In table.Rows
                ' True while the row still lacks an image. It turns False once this pass stores
                ' one, and the existing comment below relies on it.
                Dim first As Boolean = row.IsNull("OggettoBLOB")
                If (Not row.IsNull("Preview") AndAlso row.IsNull("OggettoBLOB")) Then
                    Dim sourceFile As String = row("Preview").ToString()
                    If (Not String.IsNullOrEmpty(sourceFile.Trim)) Then
                        Try
                            Dim previewTable As DataTable = dsTipoReport.Tables("TipoReportPreview")
                            ' Report rows that share the same Preview string reuse rows already
                            ' created for an earlier row. The lookup doubles quotes so that a name
                            ' such as a'b stays inside the filter literal.
                            Dim previewRowset As DataRow() = previewTable.Select(String.Format(" Preview = '{0}' ", sourceFile.Replace("'", "''")), "Ordine ASC")
                            If (previewRowset Is Nothing OrElse previewRowset.Length = 0) Then
                                ' Example: "x;;y" gives the two names x and y. If x is not an
                                ' image in the resources, y becomes the only preview row, with
                                ' Ordine 1, because position only advances for stored images.
                                Dim lista() As String = sourceFile.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)
                                If (lista IsNot Nothing AndAlso lista.Length > 0) Then
                                    Dim position As Integer = 0
                                    For Each nome As String In lista
                                        Dim obj As Object = PreviewManager.GetObject(nome)
                                        Dim img As Image = Nothing
                                        If (obj IsNot Nothing AndAlso TypeOf obj Is Image) Then
                                            If (TypeOf obj Is Image) Then
                                                img = DirectCast(obj, Image)
                                            End If
                                            If (img IsNot Nothing) Then
                                                Dim previewNewRow As DataRow = previewTable.NewRow
                                                Dim data() As Byte = BLOBMan.ConvertToByte(img, img.RawFormat, False)
                                                ' The report row keeps the first stored image, which
                                                ' the combo-level row uses as its image.
                                                If (first) Then
                                                    row("OggettoBLOB") = data
                                                    first = False
                                                End If
                                                position += 1
                                                previewNewRow("Preview") = sourceFile
                                                previewNewRow("Ordine") = position
                                                previewNewRow("OggettoBLOB") = data
                                                previewTable.Rows.Add(previewNewRow)
                                            End If
                                        End If
                                    Next

                                End If
                            Else
                                ' Only the first cached image, in Ordine order, is copied onto the
                                ' report row.
                                row("OggettoBLOB") = previewRowset(0)("OggettoBLOB")
                                first = False
                            End If
                        Catch ex As Exception
                            BaseApp.Current.GlobalLogger.Append(ex)
                        End Try
                    End If
                End If
                ' A report row without OggettoBLOB ends with one set only when this pass stored an
                ' image on it.
                If (first) Then
                    row("OggettoBLOB") = Nothing
                End If
            Next
            boOut = True
        Catch e As Exception
            BaseApp.Current.GlobalLogger.Append(e)
        End Try
        Return boOut
    End Function

#End Region

    Private Sub priSetSelectedClassDetail(ByVal obj As Object)
        If (obj IsNot Nothing AndAlso TypeOf obj Is DataRowView) Then
            Me.SelectedClassDetail = DirectCast(obj, DataRowView).Row
        Else
            Me.SelectedClassDetail = Nothing
        End If
    End Sub
    Private Sub priSetSelectedPreview(ByVal obj As Object)
        ' The literal 'NULL' acts as a filter value when there is no selection or the row has no
        ' Preview.
        Dim prwName As String = "NULL"
        If (obj IsNot Nothing AndAlso TypeOf obj Is DataRowView) Then
            Dim row As DataRow = DirectCast(obj, DataRowView).Row
            If (Not row.IsNull("Preview")) Then
                prwName = CType(row("Preview"), String)
            End If
        End If
        ' Quotes are doubled the same way as in proInitImages so the filter matches the stored
        ' Preview text exactly.
        Me.bsTipoReportPreview.Filter = String.Format(" Preview = '{0}' ", prwName.Replace("'", "''"))
        Me.bsTipoReportPreview.MoveFirst()
        ' The back and next arrows appear only when the selected type has more than one preview
        ' image.
        panPreviewNav.Visible = (bsTipoReportPreview.Count > 1)
    End Sub

    Private Sub tabFilter_SelectedTabChanged(ByVal sender As Object, ByVal e As SelectedTabChangedEventArgs) Handles tabFilter.SelectedTabChanged
        ' P02 lists override report types and every other tab lists the others. Changing the
        ' filter can change the combo selection, so the button state and preview are refreshed
        ' afterwards.
        If (tabFilter.SelectedTab Is P02) Then
            bsTipoReport.Filter = " Override = TRUE "
        Else
            bsTipoReport.Filter = " Override = FALSE "
        End If
        buOk.Enabled = (comTitolo.SelectedIndex <> -1)
        Me.priSetSelectedPreview(comTitolo.SelectedItem)
    End Sub

    Private Sub comTitolo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles comTitolo.SelectedIndexChanged
        buOk.Enabled = (comTitolo.SelectedIndex <> -1)
        Me.priSetSelectedPreview(comTitolo.SelectedItem)
    End Sub

    Private Sub buOk_Click(sender As Object, e As EventArgs) Handles buOk.Click
        ' SelectedClassDetail is only updated here, not on each combo change.
        Me.priSetSelectedClassDetail(comTitolo.SelectedItem)
    End Sub

    Private Sub buHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buHelp.Click
        ' buHelp is shown only when the constructor found a help key, so these provider settings
        ' are in place when it can be clicked.
        Help.ShowHelp(Me, hlpProv.HelpNamespace, hlpProv.GetHelpKeyword(Me))
    End Sub

    Private Sub buAdd_Click(sender As Object, e As EventArgs) Handles buAdd.Click
        If (Me.diaOpenDLL.ShowDialog(Me) = DialogResult.OK) Then
            Dim strFilePath As String = Me.diaOpenDLL.FileName
            Dim strException As String = String.Empty
            ' The path is checked by the preview delegate first. When it returns False, the
            ' pending event is shown and nothing is installed.
            If (Me.GetReportLibraryPreviewDelegate.Invoke(strFilePath, strException)) Then
                ' The user's answer from the displayed event decides whether installation
                ' continues.
                Dim opz As Log.enMsgBoxResult = BaseApp.Current.EventMan.Display
                If (opz = Log.enMsgBoxResult.YES) Then
                    ' The assembly is loaded only to read its manifest module name for the clash
                    ' check against the application folder.
                    Dim asm As [Assembly] = [Assembly].LoadFile(strFilePath)
                    Dim fileName As String = asm.ManifestModule.Name
                    ' When a file with that name already exists, a second confirmation is asked
                    ' through event 411. Otherwise the answer counts as YES.
                    If (IO.File.Exists(My.Application.Info.DirectoryPath + "\" + fileName)) Then
                        BaseApp.Current.EventMan.Generate(411, fileName)
                        opz = BaseApp.Current.EventMan.Display
                    Else
                        opz = Log.enMsgBoxResult.YES
                    End If
                    If (opz = Log.enMsgBoxResult.YES) Then
                        ' Both outcomes show whatever event the install delegate left pending.
                        If (Me.InstallReportLibraryDelegate.Invoke(strFilePath)) Then
                            BaseApp.Current.EventMan.Display()
                        Else
                            BaseApp.Current.EventMan.Display()
                        End If
                    End If
                End If
            Else
                BaseApp.Current.EventMan.Display()
            End If
        End If
    End Sub

    Private Sub picPreviewBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picPreviewBack.Click
        bsTipoReportPreview.MovePrevious()
    End Sub

    Private Sub picPreviewNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picPreviewNext.Click
        bsTipoReportPreview.MoveNext()
    End Sub

    Public Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        Call Me.InitializeComponent()

        ' Theme, font and help setup are skipped in the designer, where the application objects
        ' are not used.
        If Not Framework.App.BaseApp.DesignMode Then
            Framework.App.BaseApp.FixDefaultFont(Me.Controls)

            ' Se non ho il DesignMode e c'e' il ThemeMan allora lo uso per indicare la skin del form
            If (BaseApp.Current.ThemeMan IsNot Nothing) Then
                BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
            End If

            ' Gestione Help
            Dim helpKey As Object = BaseApp.Current.GlobalObject("HelpPage." & Me.Name)
            ' The help key is looked up by the form's Name, so renaming the form changes which
            ' GlobalObject entry is used.
            If Not (helpKey Is Nothing) Then
                hlpProv.HelpNamespace = Framework.App.BaseApp.HelpFile
                hlpProv.SetHelpKeyword(Me, helpKey.ToString())
                hlpProv.SetHelpNavigator(Me, HelpNavigator.Topic)
                hlpProv.SetShowHelp(Me, True)
                buHelp.Visible = True
            Else
                buHelp.Visible = False
            End If
        End If

    End Sub


End Class
End Namespace
