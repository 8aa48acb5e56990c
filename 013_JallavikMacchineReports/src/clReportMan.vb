' Connects the application's report framework to Crystal Reports report classes, which it can
' export to disk, print, or show in a preview control or preview form. Every output path creates
' the report through CreateReportClass, which checks override types before standard types. It then
' applies the manager's RecordSelectionFormula and then pushes Parameters.DataSetSource into the
' report and its subreports. Parameters and RecordSelectionFormula are shared state that must be
' set before an output method runs. ChooseReportExtended first checks the runtime through
' priCheckCR and can fill RecordSelectionFormula from the chosen row.
Option Strict On
Option Explicit On

Imports System.IO
Imports Jallavik.Macchine.Datasets

Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Imports Jallavik.Framework
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.App
Imports Jallavik.Framework.App.Events
Imports Jallavik.Framework.Core.Reflection
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI.Reports.Events
Imports Jallavik.Framework.Users
Imports System.Reflection

''' <summary>
''' Custom Reports Manager for "Macchine" Modules
''' </summary>
Public Class clReportMan
    Inherits absReportMan

#Region "Properties"

    ''' <summary>
    ''' Use this property to get the Default Localization
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Property DefaultLocalisation() As String
        Get

            ' The base value is returned unless the current user's debug features setting contains
            ' this property's marker text; in that case an empty string is returned instead.
            Dim boOk As Boolean = True
            Try
                ' The user check runs only when the framework user system is on and a user is
                ' logged in; otherwise boOk stays True.
                If App.BaseApp.Current.EventMan.UseFrameworkUsers AndAlso clUtente.CurrentUser IsNot Nothing Then
                    boOk = Not clUtente.CurrentUser.Configurazione("CEM475.System.Debug.Features").Contains("clReportMan.DefaultLocalisation=''")
                End If
            Catch ex As Exception
                ' Any failure while reading the configuration falls back to the base value, so
                ' this getter does not throw from the lookup.
                boOk = True
            End Try
            If Not boOk Then
                Return String.Empty
            Else
                Return MyBase.DefaultLocalisation
            End If
        End Get
        Protected Set(ByVal value As String)
            MyBase.DefaultLocalisation = value
        End Set
    End Property

    ''' <summary>
    ''' Use this property to get the Filter for the File Dialog to load reports
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Property FilterTypes() As String
        Get

            ' Uses the same user-configuration switch as DefaultLocalisation, but with its own
            ' marker text, to blank the file dialog filter.
            Dim boOk As Boolean = True
            Try
                If App.BaseApp.Current.EventMan.UseFrameworkUsers AndAlso clUtente.CurrentUser IsNot Nothing Then
                    boOk = Not clUtente.CurrentUser.Configurazione("CEM475.System.Debug.Features").Contains("clReportMan.FilterTypes=''")
                End If
            Catch ex As Exception
                boOk = True
            End Try
            If Not boOk Then
                Return String.Empty
            Else
                Return MyBase.FilterTypes
            End If
        End Get
        Protected Set(ByVal value As String)
            MyBase.FilterTypes = value
        End Set
    End Property
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Returns a react to a report given it's filename.
    ''' </summary>
    ''' <param name="sType"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' <example>
    ''' The following could be now written:
    ''' <code>
    ''' Dim Rt As CrystalDecisions.CrystalReports.Engine.ReportClass = CreateReportClass("Clienti")
    ''' </code>
    ''' </example>
    ''' </remarks>
    Public Function CreateReportClass(ByVal sType As String) As CrystalDecisions.CrystalReports.Engine.ReportClass
        ' Passes True, so override report types are looked up first and the standard types are
        ' used only as a fallback.
        Return CreateReportClass(sType, True)
    End Function

    ''' <summary>
    ''' Returns a react to a report given it's filename.
    ''' </summary>
    ''' <param name="sType"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' <example>
    ''' The following could be now written:
    ''' <code>
    ''' Dim Rt As CrystalDecisions.CrystalReports.Engine.ReportClass = CreateReportClass("Clienti")
    ''' </code>
    ''' </example>
    ''' </remarks>
    Public Function CreateReportClass(ByVal sType As String, ByVal boOverride As Boolean) As CrystalDecisions.CrystalReports.Engine.ReportClass
        Dim RetObj As CrystalDecisions.CrystalReports.Engine.ReportClass = Nothing

        ' Keys are compared in lower case, so "Clienti" and "clienti" resolve to the same
        ' registered type.
        If Not boOverride Then
            ' Standard allocator
            If Not ReportTypesStandard.ContainsKey(sType.ToLowerInvariant) Then
                ' Throws only from the standard lookup, which the override branch also reaches, so
                ' a name missing from both maps ends here.
                Throw New ArgumentException("Tipo di report non trovato: " & sType.ToLowerInvariant)
            Else
                ' The True argument lets Activator use a non-public parameterless constructor of
                ' the report type.
                RetObj = CType(Activator.CreateInstance(ReportTypesStandard.Item(sType.ToLowerInvariant), True), CrystalDecisions.CrystalReports.Engine.ReportClass)
                ' Fills the export default file name only when none is set yet, using the report's
                ' summary comments, so a caller-supplied name is never replaced.
                If RetObj IsNot Nothing AndAlso String.IsNullOrEmpty(Me.Parameters.ExportDefaultFileName) Then Me.Parameters.ExportDefaultFileName = proGetExportDefaultFileName(RetObj.SummaryInfo.ReportComments)
                ' Raises the base class's report-creating notification for the new instance before
                ' it is returned.
                MyBase.OnReportCreating(RetObj)
            End If
        Else
            ' Check for an override
            If Not Me.ReportTypesOverride.ContainsKey(sType.ToLowerInvariant) Then
                ' Recursing with False moves to the standard lookup, so the recursion is at most
                ' one level deep.
                RetObj = CreateReportClass(sType, False)
            Else
                RetObj = CType(Activator.CreateInstance(Me.ReportTypesOverride.Item(sType.ToLowerInvariant), True), CrystalDecisions.CrystalReports.Engine.ReportClass)
                If RetObj IsNot Nothing AndAlso String.IsNullOrEmpty(Me.Parameters.ExportDefaultFileName) Then Me.Parameters.ExportDefaultFileName = proGetExportDefaultFileName(RetObj.SummaryInfo.ReportComments)
                MyBase.OnReportCreating(RetObj)
            End If
        End If

        Return RetObj
    End Function

    ''' <summary>
    ''' Scegli un report nel sistema, senza una preview
    ''' </summary>
    ''' <param name="frmParent"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
	Public Overrides Function ChooseReportExtended(frmParent As System.Windows.Forms.Form) As System.Data.DataRow
		' Returns Nothing when the runtime check fails or the dialog is not confirmed; in those
		' cases RecordSelectionFormula keeps its previous value.
		Dim RetVal As System.Data.DataRow = Nothing
        If priCheckCR() Then
			' The dialog is modal to frmParent only when one is given.
			If If(frmParent Is Nothing, Me.FormReportSelection.ShowDialog, Me.FormReportSelection.ShowDialog(frmParent)) = DialogResult.OK Then
				RetVal = Me.FormReportSelection.SelectedClassDetail
				If RetVal IsNot Nothing AndAlso Not RetVal.IsNull("RecordSelectionFormula") Then
					' The selected row's formula becomes the filter that
					' priForceSetRecordSelectionFormula later ANDs into each report created by
					' this manager.
					Me.RecordSelectionFormula = RetVal.Item("RecordSelectionFormula").ToString
				Else
					' Reached when the row is Nothing or its formula column is null, so an earlier
					' filter is cleared rather than carried over.
					Me.RecordSelectionFormula = String.Empty
				End If
			End If
		End If
		Return RetVal
	End Function

#End Region

#Region "Protected Implementation"

    Protected Overrides ReadOnly Property TypeTarget() As Type
        Get
            Return GetType(CrystalDecisions.CrystalReports.Engine.ReportClass)
        End Get
    End Property

    ''' <summary>
    ''' Backing field for the lazily built selection dialog; the two-argument constructor resets it
    ''' to Nothing.
    ''' </summary>
    Private frmFormReportSelection As frmTipoReport
	Protected Overridable ReadOnly Property FormReportSelection() As frmTipoReport
        Get
            ' The dialog is built once and reused, so its filter, preview resources and delegates
            ' are set only on first access.
            If frmFormReportSelection Is Nothing Then
                frmFormReportSelection = New frmTipoReport
                frmFormReportSelection.diaOpenDLL.Filter = Me.FilterDialogAddReport
                frmFormReportSelection.RESSFile = "Jallavik.Macchine.Reports.Preview"
                frmFormReportSelection.PreviewManager = New Resources.ResourceManager(frmFormReportSelection.RESSFile, Assembly.GetExecutingAssembly)
                frmFormReportSelection.GetReportLibraryPreviewDelegate = AddressOf Me.GetReportLibraryPreview
                frmFormReportSelection.InstallReportLibraryDelegate = AddressOf Me.InstallReportLibrary
                ' Init runs after the delegates are assigned, so the form can use both callbacks
                ' back into this manager from the start.
                frmFormReportSelection.Init(Me.TipoReport)
            End If

            Return frmFormReportSelection
        End Get
    End Property

#End Region

	''' <summary>
	''' Esporta un report sul disco
	''' </summary>
    ''' <returns></returns>
	Protected Overrides Function proExportReportInternal() As Boolean
        Dim RetValue = False

        ' May throw ArgumentException if ReportClassName is registered as neither an override type
        ' nor a standard type.
        Dim rpt As CrystalDecisions.CrystalReports.Engine.ReportClass = Me.CreateReportClass(Me.Parameters.ReportClassName)
        If rpt IsNot Nothing Then
            ' The selection formula is applied before the data source; priForceSetDataSource may
            ' leave the report's data alone if the report manages its own source.
            priForceSetRecordSelectionFormula(rpt)

            priForceSetDataSource(rpt)

			Try
			' PDF gets explicit export options, so bookmarks can be built from the group tree;
			' other formats go through ExportToDisk with the framework's format value.
			If Me.Parameters.ExportFileFormat = Jallavik.Framework.UI.Reports.Enums.ExportFormatType.PortableDocFormat Then

				Dim oDiskOpts As CrystalDecisions.Shared.DiskFileDestinationOptions = CrystalDecisions.Shared.ExportOptions.CreateDiskFileDestinationOptions()
				Dim oPdfOpts As CrystalDecisions.Shared.PdfFormatOptions = CrystalDecisions.Shared.ExportOptions.CreatePdfFormatOptions()
				Dim oExportOpts As New CrystalDecisions.Shared.ExportOptions()

				oDiskOpts.DiskFileName = Me.Parameters.ExportFileName
				oPdfOpts.CreateBookmarksFromGroupTree = True

				oExportOpts.ExportDestinationOptions = oDiskOpts
				oExportOpts.ExportFormatOptions = oPdfOpts
				oExportOpts.ExportDestinationType = ExportDestinationType.DiskFile
				oExportOpts.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.PortableDocFormat

				' The PDF's title is set to the bare output file name, for example "C:\out\dc.pdf"
				' gives "dc.pdf".
				rpt.SummaryInfo.ReportTitle = System.IO.Path.GetFileName(Me.Parameters.ExportFileName)
				rpt.Export(oExportOpts)
			Else
				rpt.ExportToDisk(Me.Parameters.ExportFileFormat, Me.Parameters.ExportFileName)
			End If
			Finally
			' Close and Dispose run even when the export throws; the exception still propagates,
			' and the method then returns nothing.
			rpt.Close()
			rpt.Dispose()
			End Try

			' True is reached only when the export finished without an exception.
			RetValue = True
		End If

		Return RetValue
    End Function

	''' <summary>
	''' Stampa un report 
	''' </summary>
    ''' <returns></returns>
	Protected Overrides Function proPrintReportInternal() As Boolean
        Dim RetValue = False

        ' Printing follows the same create, filter and data-source sequence as export.
        Dim rpt As CrystalDecisions.CrystalReports.Engine.ReportClass = Me.CreateReportClass(Me.Parameters.ReportClassName)
        If rpt IsNot Nothing Then
            priForceSetRecordSelectionFormula(rpt)

            priForceSetDataSource(rpt)

            ' With PrintSettings present, the printer comes from those settings; otherwise the
            ' copy count, collation and page range parameters are used.
            If Me.Parameters.PrintSettings IsNot Nothing Then
                Dim pPrintSettings As System.Drawing.Printing.PrinterSettings = New System.Drawing.Printing.PrinterSettings()
                Dim pPageSettings As System.Drawing.Printing.PageSettings = New System.Drawing.Printing.PageSettings()

                ' Copies the report's own print options into fresh objects, so the page setup
                ' stored in the report is kept while the printer is replaced on the next line.
                rpt.PrintOptions.CopyTo(pPrintSettings, pPageSettings)
                pPageSettings.PrinterSettings = Me.Parameters.PrintSettings

                If Not String.IsNullOrEmpty(Me.Parameters.ExportDefaultFileName) Then
                    rpt.SummaryInfo.ReportTitle = Me.Parameters.ExportDefaultFileName
                    ' The default file name is also used as the report title and as the
                    ' print-to-file name, whenever one is set.
                    Me.Parameters.PrintSettings.PrintFileName = Me.Parameters.ExportDefaultFileName
                End If

                rpt.PrintToPrinter(Me.Parameters.PrintSettings, pPageSettings, True)
                RetValue = True
            Else
                rpt.PrintToPrinter(Me.Parameters.PrintNumberOfCopies, Me.Parameters.PrintIsCollated, Me.Parameters.PrintNumberOfStartPage, Me.Parameters.PrintNumberOfEndPage)
                RetValue = True
            End If

			' Close and Dispose are reached only when PrintToPrinter returns normally.
			rpt.Close()
			rpt.Dispose()

		End If

		Return RetValue
    End Function

	''' <summary>
	''' Ottiene il controllo relativo ad una preview di stampa
	''' </summary>
	''' <param name ="ctrlParent">Riferimento al tipo di report da selezionare</param>
    ''' <returns></returns>
    Protected Overrides Function proPrintPreviewControlInternal(ByVal ctrlParent As System.Windows.Forms.Control) As System.Windows.Forms.Control
        ' Builds a ucPreview for the report and, if a parent control is given, docks it there to
        ' fill the parent.
        Dim RetValue As ucPreview = Nothing

        ' With no registered report types, ReportClassName is treated as a path to a report file
        ' for ReportDocument.Load; that branch applies no selection formula or data source.
        If Me.ReportTypesCount <> 0 Then
            Dim rpt As CrystalDecisions.CrystalReports.Engine.ReportClass = Me.CreateReportClass(Me.Parameters.ReportClassName)
            If rpt IsNot Nothing Then
                priForceSetRecordSelectionFormula(rpt)

                priForceSetDataSource(rpt)

                If RetValue Is Nothing Then RetValue = New ucPreview(Me)
                If Not String.IsNullOrEmpty(Me.Parameters.ExportDefaultFileName) Then
                    RetValue.DefaultFileName = Me.Parameters.ExportDefaultFileName
                End If
                RetValue.Init(rpt)
            End If
        Else
            Dim rpt As New CrystalDecisions.CrystalReports.Engine.ReportDocument
            rpt.Load(Me.Parameters.ReportClassName)

            If RetValue Is Nothing Then RetValue = New ucPreview(Me)
            If Not String.IsNullOrEmpty(Me.Parameters.ExportDefaultFileName) Then
                RetValue.DefaultFileName = Me.Parameters.ExportDefaultFileName
            End If
            RetValue.Init(rpt)

        End If

        ' The preview is attached only when a parent is supplied; otherwise the caller must place
        ' the returned control.
        If ctrlParent IsNot Nothing AndAlso RetValue IsNot Nothing Then
            ctrlParent.Controls.Add(RetValue)
            RetValue.Dock = DockStyle.Fill
            RetValue.Visible = True
        End If

        Return RetValue
    End Function

	''' <summary>
	''' Genera la stampa di un report a partire da una stampa su preview
	''' </summary>
    ''' <returns></returns>
	Protected Overrides Function proPrintPreviewInternal() As Boolean
		' Shows a modal preview form for the report and returns True once the dialog has been
		' shown and closed.
		Dim RetValue As Boolean = False
        Dim frm As frmPrintPreview = Nothing

        If Me.ReportTypesCount <> 0 Then

            Dim rpt As CrystalDecisions.CrystalReports.Engine.ReportClass = Me.CreateReportClass(Me.Parameters.ReportClassName)
            If rpt IsNot Nothing Then
                ' The form is created only when the report was created, so frm stays Nothing if
                ' CreateReportClass returns Nothing.
                frm = New frmPrintPreview(Me)

                priForceSetRecordSelectionFormula(rpt)

                priForceSetDataSource(rpt)

                If Not String.IsNullOrEmpty(Me.Parameters.ExportDefaultFileName) Then
                    frm.DefaultFileName = Me.Parameters.ExportDefaultFileName
                End If
                If Not String.IsNullOrEmpty(Me.Parameters.ReportTitle) Then
                    frm.ReportTitle = Me.Parameters.ReportTitle
                End If

                frm.SelectedReport = rpt
            End If

        Else
            Dim rpt As New CrystalDecisions.CrystalReports.Engine.ReportDocument
            rpt.Load(Me.Parameters.ReportClassName)

            frm = New frmPrintPreview(Me)
            frm.SelectedReport = rpt
        End If

        If frm IsNot Nothing Then
            ' When the preview form reports it has loaded, the framework's waiting window is
            ' closed.
            frm.FormLoadedDelegate = Sub(sender As Object, e As System.EventArgs)
                                         Jallavik.Framework.App.frmLoadingWaitWin.CloseForm()
                                     End Sub
            ' The dialog is owned by Parameters.FormParent when one is set; either way the result
            ' is True.
            If Me.Parameters.FormParent Is Nothing Then
                frm.ShowDialog()
                RetValue = True
            Else
                frm.ShowDialog(Me.Parameters.FormParent)
                RetValue = True
            End If
            ' The report is closed and disposed through the form after the dialog ends, so the
            ' form must not be shown again.
            frm.SelectedReport.Close()
            frm.SelectedReport.Dispose()
            frm.Dispose()
        End If

        Return RetValue
    End Function

#Region "Private Sub and functions"

    ''' <summary>
    ''' Returns True only when the manager has a formula to apply; with an empty manager formula the
    ''' report's own formula is left unchanged.
    ''' </summary>
    Private Function priForceSetRecordSelectionFormula(ByVal rpt As CrystalDecisions.CrystalReports.Engine.ReportClass) As Boolean
        Dim RetValue As Boolean = False
        If Not String.IsNullOrEmpty(Me.RecordSelectionFormula) Then
            ' Aggiorno la formula di lavoro sul REPORT
            Dim sFormula As String = rpt.RecordSelectionFormula
            If String.IsNullOrEmpty(sFormula) Then
                rpt.RecordSelectionFormula = Me.RecordSelectionFormula
            Else
                ' An existing report formula is kept and ANDed with the manager's formula; for
                ' example "{A.x} = 1" and "{A.y} > 2" become " {A.x} = 1 AND ( {A.y} > 2 ) ".
                rpt.RecordSelectionFormula = String.Format(" {0} AND ( {1} ) ", sFormula, Me.RecordSelectionFormula)
            End If
            RetValue = True
        End If
        Return RetValue
    End Function

    Private Function priForceSetDataSource(ByVal rpt As CrystalDecisions.CrystalReports.Engine.ReportClass) As Boolean
        Dim RetValue = False

        If rpt IsNot Nothing Then
			' A report that does not implement IReportWithExtendedFunctions gets Nothing, which is
			' the zero enum value, so HasFlag is False and the data source is always pushed.
			Dim eExtFunctionType As enReportExtendedFunctionType = If(TypeOf (rpt) Is Jallavik.Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions, DirectCast(rpt, Jallavik.Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions).SupportedFunctions, Nothing)
			If Not eExtFunctionType.HasFlag(enReportExtendedFunctionType.DataSourceManagedExternally) Then
                rpt.SetDataSource(Me.Parameters.DataSetSource)

                If rpt.Subreports.Count > 0 Then
                    For Each SubRpt As ReportDocument In rpt.Subreports
                        ' Subreports without database tables are skipped, so only subreports that
                        ' read data receive the same DataSetSource as the main report.
                        If SubRpt.Database.Tables.Count <> 0 Then
                            SubRpt.SetDataSource(Me.Parameters.DataSetSource)
                        End If
                    Next
				End If
			End If

        End If
        Return RetValue
    End Function

	''' <summary>
	''' Check della reportistica
	''' </summary>
    ''' <returns></returns>
    Private Function priCheckCR() As Boolean
        ' Returns False when a runtime problem was reported to the user; returns True when the
        ' status needs no action or the check itself failed.
        Dim RetValue As Boolean = True

        Try
            If Me.ReportManagerStatus = enReportManagerStatus.ActiveXDisabled Then
                ' The user is shown event 493 and blocked only when Generate returns True.
                If BaseApp.Current.EventMan.Generate(493) Then
                    BaseApp.Current.EventMan.Display()
                    RetValue = False
                End If
            ElseIf Me.ReportManagerStatus = enReportManagerStatus.RuntimeMissing Then
                ' Installer names are tried in this order and only the first one found in the
                ' Resources folder beside the executable is offered.
                Dim vet As String() = {"CRRuntime_64bit_13_31.msi", "CRRuntime_32bit_13_20.msi", "CRRuntime_32bit_13_15.msi", "CRRuntime_32bit_13_6.msi", "CRRuntime_32bit_13_5.msi", "CRRuntime_32bit_13_4.msi", "CRRuntime_32bit_13_3.msi", "CRRuntime_32bit_13_2.msi", "CRRuntime_32bit_13_1.msi", "CRRuntime_32bit_13_0.msi"}
                Dim Installers As String() = vet
                Dim Ok As Boolean = False
                For Each scr As String In Installers
                    Dim sMSIFilename As String = Path.Combine(My.Application.Info.DirectoryPath, "Resources", scr)
                    If File.Exists(sMSIFilename) Then
                        Ok = True
                        If BaseApp.Current.EventMan.Generate(491) Then
                            Dim sDlgResult As Log.enMsgBoxResult = BaseApp.Current.EventMan.Display
                            RetValue = False
                            If sDlgResult = Log.enMsgBoxResult.Yes Then
                                ' Runs the installer through the shell and blocks until it exits;
                                ' the installer is launched only when the user answers Yes.
                                Dim trd As Process = Process.Start(New ProcessStartInfo(sMSIFilename) With {.UseShellExecute = True})
                                trd.WaitForExit(Int32.MaxValue)
                                Dim retCode As Integer = trd.ExitCode
                                ' An exit code of zero or less sets the status to ActiveXDisabled
                                ' and raises event 494; a positive code is reported through event
                                ' 492, together with its MSI meaning.
                                If retCode <= 0 Then
                                    Me.ReportManagerStatus = enReportManagerStatus.ActiveXDisabled
                                    If BaseApp.Current.EventMan.Generate(494) Then
                                        BaseApp.Current.EventMan.Display()
                                    End If
                                Else
                                    If BaseApp.Current.EventMan.Generate(492, retCode.ToString, BaseApp.Current.GetExitCodeMeaning(retCode, "MSI")) Then
                                        BaseApp.Current.EventMan.Display()
                                    End If
                                End If
                            End If
                        End If
                        Exit For
                    End If

                Next
                ' Event 490 is raised only when none of the listed installer files exists.
                If Not Ok Then
                    If BaseApp.Current.EventMan.Generate(490) Then
                        BaseApp.Current.EventMan.Display()
                        RetValue = False
                    End If
                End If

            End If

        Catch Ex As Exception
            ' Non faccio niente in caso non volessi proprio controllare 
            ' Negli Alberi già lo faccio
            ' In Finestre quali quella delle liste ho stoppato il check per evitare di avere
            ' lentezza negli accessi al menù delle liste
            RetValue = True
            ' Failures are logged under "Report" and kept in LastException, while the method still
            ' returns True.
            BaseApp.Current.GlobalLogger.Append("Report", Ex)
            LastException = Ex
        End Try
        Return RetValue
    End Function
#End Region

#Region " New Block "
    Public Sub New()
		' Passes empty strings for both the filter types and the default localisation.
		MyBase.New(String.Empty, String.Empty)
	End Sub

	''' <summary>
	''' This initializes the Report Manager to use just a keyword
	''' </summary>
	''' <param name="sNewFilterTypes"></param>
	Public Sub New(ByVal sNewFilterTypes As String)
		MyBase.New(sNewFilterTypes)
	End Sub

	''' <summary>
	''' Initializes the Report Manager to use just a keyword and a default localisation
	''' </summary>
	''' <param name="sNewFilterTypes"></param>
	''' <param name="sNewDefaultLocalisation"></param>
	Public Sub New(ByVal sNewFilterTypes As String, ByVal sNewDefaultLocalisation As String)
		MyBase.New(sNewFilterTypes, sNewDefaultLocalisation)
		' Ensures a new selection dialog is built on first access to FormReportSelection.
		Me.frmFormReportSelection = Nothing
	End Sub
#End Region

End Class
