' Shows a dialog for choosing a report type from the "TipoReport" table of a caller-supplied
' DataSet. Rows are split into a standard tab (Override FALSE) and a custom tab (Override TRUE),
' each with a title combo, a description box and a preview panel bound through its own
' BindingSource. Callers set RESSFile, the optional placeholder image and the two library
' delegates, then call Init once. Before binding, Init fills missing preview bytes from the
' resource file. OK stores the chosen row in SelectedClassDetail, and the add button runs the
' preview and install delegates on a chosen DLL, asking the user through the event manager between
' steps.
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log

Namespace Jallavik.Framework.UI.Reports
Public Class frmTipoReport
    Implements App.IAppWinStyle

    ''' <summary>
    ''' Assigned only by Init, which must set it before calling priInitImages because that method
    ''' walks its TipoReport table.
    ''' </summary>
    Private dsTipoReport As DataSet

    ''' <summary>
    ''' Stays Nothing until OK is pressed, and is also Nothing when the chosen item is not a
    ''' DataRowView.
    ''' </summary>
    Private rowSelectedClassDetail As DataRow

    Public ReadOnly Property SelectedClassDetail() As DataRow
        Get
            Return rowSelectedClassDetail
        End Get
    End Property

    ''' <summary>
    ''' One handler covers tab switches and both combos, so buOk follows the combo on the visible
    ''' tab; an index of -1 means that list is empty or has no selection.
    ''' </summary>
    Private Sub comTitolo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T1.SelectedIndexChanged, comTitolo.SelectedIndexChanged, comTitoloPers.SelectedIndexChanged
        If Me.T1.SelectedTab Is Me.P1 Then
            buOk.Enabled = comTitolo.SelectedIndex <> -1
        Else
            buOk.Enabled = comTitoloPers.SelectedIndex <> -1
        End If
    End Sub

    ''' <summary>
    ''' Items of a combo bound to a BindingSource are DataRowView objects, so the helper unwraps the
    ''' underlying DataRow.
    ''' </summary>
    Private Sub buOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buOk.Click
        If Me.T1.SelectedTab Is Me.P1 Then
            Me.priSetSelectedClassDetail(Me.comTitolo.SelectedItem)
        Else
            Me.priSetSelectedClassDetail(Me.comTitoloPers.SelectedItem)
        End If
    End Sub

    ''' <summary>
    ''' The keyword and namespace read here are set in the constructor only when a help page is
    ''' registered for this form.
    ''' </summary>
    Private Sub buHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buHelp.Click
        Windows.Forms.Help.ShowHelp(Me, hlpProv.HelpNamespace, hlpProv.GetHelpKeyword(Me))
    End Sub

    Private Sub buAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buAdd.Click
        If diaOpenDLL.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim sPathDll As String = Me.diaOpenDLL.FileName
            Dim sResult As String = String.Empty
            ' The preview delegate decides whether the DLL is acceptable; on False, only Display
            ' is called and nothing is loaded.
            If Me.deleGetReportLibraryPreview.Invoke(sPathDll, sResult) Then
                Dim enResultAction As Log.enMsgBoxResult = App.BaseApp.Current.EventMan.Display()
                If enResultAction = Log.enMsgBoxResult.Yes Then
                    ' The assembly is loaded to read its manifest module file name. For example,
                    ' picking a library whose module is X.dll when X.dll already sits in the
                    ' application folder raises event 411 with "X.dll", and installing then needs
                    ' a second Yes.
                    Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.LoadFile(sPathDll)
                    If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\" & asm.ManifestModule.Name) Then
                        App.BaseApp.Current.EventMan.Generate(411, New String() {asm.ManifestModule.Name})
                        enResultAction = App.BaseApp.Current.EventMan.Display()
                    Else
                        enResultAction = Log.enMsgBoxResult.Yes
                    End If
                    If enResultAction = Log.enMsgBoxResult.Yes Then
                        ' Both outcomes call Display, so the user sees the result either way; the
                        ' combos are not rebound here.
                        If Me.deleInstallReportLibrary.Invoke(sPathDll) Then
                            App.BaseApp.Current.EventMan.Display()
                        Else
                            App.BaseApp.Current.EventMan.Display()
                        End If
                    End If
                End If
            Else
                App.BaseApp.Current.EventMan.Display()
            End If
        End If
    End Sub

    Private Sub priSetSelectedClassDetail(ByVal obj As Object)
        If obj IsNot Nothing AndAlso TypeOf obj Is DataRowView Then
            rowSelectedClassDetail = DirectCast(obj, DataRowView).Row
        Else
            rowSelectedClassDetail = Nothing
        End If
    End Sub

    Private sRESSFile As String = String.Empty
    Public Property RESSFile() As String
        Get
            Return sRESSFile
        End Get
        Set(ByVal Value As String)
            sRESSFile = Value
        End Set
    End Property

    Private imaNoPRW As Image = Nothing
    Public Property ImageNoPRW() As Image
        Get
            ' Until a value is assigned, each read picks a resource by language "en" and product
            ' code and does not store it in the field. Init reads this twice for the binding null
            ' values, so set it before Init.
            If imaNoPRW Is Nothing Then
                If App.BaseApp.Localisation.ToLowerInvariant = "en" Then
                    If App.BaseApp.Current.ProductInternalCode = "CEMFUL" Then
                        Return My.Resources.rptNoprwCEMen
                    Else
                        Return My.Resources.rptNoprwADRen
                    End If
                Else
                    If App.BaseApp.Current.ProductInternalCode = "CEMFUL" Then
                        Return My.Resources.rptNoprwCEM
                    Else
                        Return My.Resources.rptNoprwADR
                    End If
                End If
            Else
                Return Me.imaNoPRW
            End If
        End Get
        Set(ByVal Value As Image)
            imaNoPRW = Value
        End Set
    End Property

    Private manPreviewManager As System.Resources.ResourceManager = Nothing
    Public Property PreviewManager() As System.Resources.ResourceManager
        Get
            'Greedy evaluation
            If manPreviewManager Is Nothing Then
                ' Built on first read from sRESSFile, so RESSFile must be set before Init. Later
                ' changes to RESSFile are not picked up unless PreviewManager itself is
                ' reassigned.
                manPreviewManager = New System.Resources.ResourceManager(sRESSFile, System.Reflection.Assembly.GetExecutingAssembly())
            End If
            Return manPreviewManager
        End Get
        Set(ByVal Value As System.Resources.ResourceManager)
            manPreviewManager = Value
        End Set
    End Property

    Private deleGetReportLibraryPreview As GetReportLibraryPreview = Nothing
    ''' <summary>
    ''' Must be set before Init, because buAdd's Enabled state is computed only there.
    ''' </summary>
    Public WriteOnly Property GetReportLibraryPreviewDelegate() As GetReportLibraryPreview
        Set(ByVal Value As GetReportLibraryPreview)
            deleGetReportLibraryPreview = Value
        End Set
    End Property

    Private deleInstallReportLibrary As InstallReportLibrary = Nothing
    ''' <summary>
    ''' Also needed before Init; buAdd stays disabled unless both delegates are set.
    ''' </summary>
    Public WriteOnly Property InstallReportLibraryDelegate() As InstallReportLibrary
        Set(ByVal Value As InstallReportLibrary)
            deleInstallReportLibrary = Value
        End Set
    End Property

    Private boInit As Boolean = False
    Public Function Init(ByVal ds As DataSet) As Boolean
        ' Runs once; later calls return True and ignore the new DataSet.
        If Not boInit Then
            buAdd.Enabled = Me.deleGetReportLibraryPreview IsNot Nothing AndAlso Me.deleInstallReportLibrary IsNot Nothing

            Me.dsTipoReport = ds

            'Initialize images in "TipoReport" Table
            priInitImages()

            'Initialize Report designer
            bsTipoReport.DataSource = ds
            bsTipoReport.DataMember = "TipoReport"
            ' Both BindingSources view the same table, so each row appears on exactly one tab
            ' according to its Override value, sorted by Titolo.
            bsTipoReport.Filter = " Override = FALSE "
            bsTipoReport.Sort = " Titolo ASC "

            bsTipoReportPers.DataSource = ds
            bsTipoReportPers.DataMember = "TipoReport"
            bsTipoReportPers.Filter = " Override = TRUE "
            bsTipoReportPers.Sort = " Titolo ASC "

            comTitolo.DataSource = bsTipoReport
            comTitolo.DisplayMember = "Titolo"
            comTitolo.ValueMember = "NomeClasse"
            ' Only the standard list enables buOk here; the custom combo's state is applied when
            ' the tab change fires the shared handler.
            If comTitolo.Items.Count > 0 Then
                comTitolo.SelectedIndex = 0
                buOk.Enabled = True
            End If

            txtDS.DataBindings.Add("Text", bsTipoReport, "Descrizione", True, DataSourceUpdateMode.Never, String.Empty)
            ' Formatting is enabled so the byte array in OggettoBLOB is shown as an image, and
            ' DBNull shows the placeholder from ImageNoPRW.
            panPreview.DataBindings.Add("BackgroundImage", bsTipoReport, "OggettoBLOB", True, DataSourceUpdateMode.Never, Me.ImageNoPRW)


            comTitoloPers.DataSource = bsTipoReportPers
            comTitoloPers.DisplayMember = "Titolo"
            comTitoloPers.ValueMember = "NomeClasse"
            If comTitoloPers.Items.Count > 0 Then
                comTitoloPers.SelectedIndex = 0
            End If

            txtDSPers.DataBindings.Add("Text", bsTipoReportPers, "Descrizione", True, DataSourceUpdateMode.Never, String.Empty)
            panPreviewPers.DataBindings.Add("BackgroundImage", bsTipoReportPers, "OggettoBLOB", True, DataSourceUpdateMode.Never, Me.ImageNoPRW)

            boInit = True
        End If
        Return boInit
    End Function

    Private Function priInitImages() As Boolean
        Dim boResult As Boolean = False
        Dim BLOBMan As New clBLOBMan()
        Try
            ' A failure on one row is logged in the inner Try and the loop continues. Other
            ' failures, such as a missing table, are logged by the outer Try and make the method
            ' return False, which Init does not check.
            For Each rowTipoReport As DataRow In dsTipoReport.Tables("TipoReport").Rows
                Dim boDeleteImage As Boolean = rowTipoReport.IsNull("OggettoBLOB")
                ' Rows that already hold OggettoBLOB keep it. Rows with no Preview key fall through
                ' with boDeleteImage True and get OggettoBLOB cleared, so their previews only come
                ' from the resource file.
                If Not rowTipoReport.IsNull("Preview") AndAlso rowTipoReport.IsNull("OggettoBLOB") Then
                    Dim sPreview As String = rowTipoReport.Item("Preview").ToString()
                    If Not String.IsNullOrEmpty(sPreview.Trim) Then
                        Try
                            Dim objImgBase As Object = Nothing
                            Dim imgFix As Image = Nothing
                            ' A missing resource or a non-image object leaves imgFix Nothing, so
                            ' boDeleteImage stays True and the row's OggettoBLOB is set to Nothing
                            ' below.
                            objImgBase = PreviewManager.GetObject(sPreview)
                            If TypeOf objImgBase Is Image Then imgFix = DirectCast(objImgBase, Image)
                            If imgFix IsNot Nothing Then
                                ' Bytes are stored in the image's own RawFormat so the
                                ' BackgroundImage bindings can turn them back into an image.
                                rowTipoReport.Item("OggettoBLOB") = BLOBMan.ConvertToByte(imgFix, imgFix.RawFormat, False)
                                boDeleteImage = False
                            End If
                        Catch exc As Exception
                            App.BaseApp.Current.GlobalLogger.Append(exc)
                        End Try
                    End If
                End If
                If boDeleteImage Then
                    rowTipoReport.Item("OggettoBLOB") = Nothing
                End If
            Next
            boResult = True
        Catch exc As Exception
            App.BaseApp.Current.GlobalLogger.Append(exc)
        End Try
        Return boResult
    End Function

    ''' <summary>
    ''' Exposes the title panel so the application style can treat it as this form's title area.
    ''' </summary>
    Public ReadOnly Property TitleControls() As System.Windows.Forms.Control() Implements App.IAppWinStyle.TitleControls
        Get
            Return New Control() {Me.panTitolo}
        End Get
    End Property

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        App.BaseApp.FixDefaultFont(Me.Controls)
        If App.BaseApp.Current.ThemeMan IsNot Nothing Then
            App.BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
        End If

        ' Help is shown only when a global object keyed "HelpPage." plus the form name exists, and
        ' its text becomes the topic keyword used by buHelp.
        Dim objHelpPage As Object = App.BaseApp.Current.GlobalObject("HelpPage." & Me.Name)
        If objHelpPage IsNot Nothing Then
            hlpProv.HelpNamespace = App.BaseApp.HelpFile
            hlpProv.SetHelpKeyword(Me, objHelpPage.ToString)
            hlpProv.SetHelpNavigator(Me, HelpNavigator.Topic)
            hlpProv.SetShowHelp(Me, True)
            buHelp.Visible = True
        Else
            buHelp.Visible = False
        End If
    End Sub
End Class
End Namespace
