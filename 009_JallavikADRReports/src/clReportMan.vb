Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Reports
Imports System.Linq

Public Class clReportMan


	Inherits absReportMan

#Region "new/del"


	''' <summary>
	''' Costruttore
	''' </summary>
	''' <remarks></remarks>
	Public Sub New()
		' Empty filter and localisation.
		MyBase.New(String.Empty, String.Empty)
	End Sub

	''' <summary>
	''' Costruttore con filter di tipi di report
	''' </summary>
	Public Sub New(ByVal sNewFilterTypes As String)
		MyBase.New(sNewFilterTypes)
	End Sub

	''' <summary>
	''' Costruttore con filter e default localisation
	''' </summary>
	Public Sub New(ByVal sNewFilterTypes As String, ByVal sNewDefaultLocalisation As String)
		MyBase.New(sNewFilterTypes, sNewDefaultLocalisation)
		' The selection form is built lazily on first use of FormReportSelection.
		frmFormReportSelection = Nothing
	End Sub

#End Region

#Region "public method"
   ''' <summary>
   ''' Tries the override map first, falling back to the standard map.
   ''' </summary>
   Public Function CreateReport(ByVal sType As String) As ReportClass
      Return CreateReport(sType, True)
   End Function
	''' <summary>
	''' Creazione di report o di libreria esterna di report
	''' </summary>
	''' <param name="sType">Tipo/Nome classe report</param>
	''' <param name="boOverride"> </param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function CreateReport(ByVal sType As String, ByVal boOverride As Boolean) As ReportClass
		Dim rptReturn As ReportClass = Nothing
		If boOverride Then

			' Keys are looked up lower-cased, so both type maps must hold lower-case keys. A type
			' missing from the override map falls back to the standard map.
			If Not ReportTypesOverride.ContainsKey(sType.ToLowerInvariant()) Then
				rptReturn = CreateReport(sType, False)
			Else
				rptReturn = Activator.CreateInstance(ReportTypesOverride(sType.ToLowerInvariant), True)
				If rptReturn IsNot Nothing Then
					' The default export name is filled only when still empty, so the first report
					' created keeps its name for later reports.
					If String.IsNullOrEmpty(Parameters.ExportDefaultFileName) Then
						Parameters.ExportDefaultFileName = proGetExportDefaultFileName(rptReturn.SummaryInfo.ReportComments)
					End If
				End If
				OnReportCreating(rptReturn)
			End If

		Else
			' Only the standard map throws on an unknown type, so an unknown name always ends
			' here, even when it starts from the override branch.
			If Not ReportTypesStandard.ContainsKey(sType.ToLowerInvariant()) Then
				'report non trovato!
				Throw New ArgumentException("Tipo di report non trovato: " & sType.ToLowerInvariant)
			Else
				rptReturn = Activator.CreateInstance(ReportTypesStandard(sType.ToLowerInvariant), True)
				If rptReturn IsNot Nothing Then
					If String.IsNullOrEmpty(Parameters.ExportDefaultFileName) Then
						Parameters.ExportDefaultFileName = proGetExportDefaultFileName(rptReturn.SummaryInfo.ReportComments)
					End If
				End If
				OnReportCreating(rptReturn)
			End If
		End If
		Return rptReturn
	End Function

	''' <summary>
	'''   Lancio dialog per utilizzare un report o libreria esterna
	''' </summary>
	''' <param name="frmParent">Parent form</param>
	''' <returns>La DataRow del report selezionato; Nothing altrimenti</returns>
	''' <remarks></remarks>
	Public Overrides Function ChooseReportExtended(ByVal frmParent As System.Windows.Forms.Form) As DataRow
		Dim drReturn As DataRow = Nothing

		'controllo Crystal Runtime installato
		If Not priCheckCR() Then Return Nothing

		If If(frmParent Is Nothing, FormReportSelection.ShowDialog(), FormReportSelection.ShowDialog(frmParent)) = Windows.Forms.DialogResult.OK Then
			drReturn = FormReportSelection.SelectedClassDetail
			' A selection with no formula clears the previous filter. A cancelled dialog leaves
			' RecordSelectionFormula as it was.
			If drReturn IsNot Nothing AndAlso Not drReturn.IsNull("RecordSelectionFormula") Then
				                RecordSelectionFormula = drReturn("RecordSelectionFormula").ToString
			Else
				                RecordSelectionFormula = String.Empty
			End If
		End If
		Return drReturn
	End Function

	''' <summary>
	'''   Selezione e/o caricamento di un report o libreria via query
	''' </summary>
	''' <param name="sOggetto">Nome dell'oggetto da lanciare (report, libreria, Executable)</param>
	''' <param name="sNomeClasse">Nome della classe da scegliere in caso di libreria esterna</param>
	''' <returns>La DataRow del report o della libreria da lanciare; Nothing altrimenti</returns>
	''' <remarks></remarks>
	Public Overrides Function ChooseReportFromQuery(ByVal sOggetto As String, ByVal sNomeClasse As String) As DataRow
		Dim drReturn As DataRow = Nothing

		'controllo Crystal Runtime installato
		If Not priCheckCR() Then Return Nothing

		drReturn = MyBase.ChooseReportFromQuery(sOggetto, sNomeClasse)
		Return drReturn
	End Function

#End Region

#Region "protect method"

	Protected Overrides ReadOnly Property TypeTarget As Type
		Get
			Return GetType(ReportClass)
		End Get
	End Property

	Protected Overridable ReadOnly Property FormReportSelection As frmTipoReport
		Get
			' The form is built once and reused, so Init(TipoReport) and the dialog filter apply
			' only on first access.
			If frmFormReportSelection Is Nothing Then
				frmFormReportSelection = New frmTipoReport()
				frmFormReportSelection.diaOpenDLL.Filter = FilterDialogAddReport
				frmFormReportSelection.RESSFile = "Jallavik.ADR.Reports.Preview"
				frmFormReportSelection.PreviewManager = New Resources.ResourceManager(frmFormReportSelection.RESSFile, System.Reflection.Assembly.GetExecutingAssembly())
				frmFormReportSelection.GetReportLibraryPreviewDelegate = AddressOf Me.GetReportLibraryPreview
				frmFormReportSelection.InstallReportLibraryDelegate = AddressOf InstallReportLibrary
				frmFormReportSelection.Init(TipoReport)
			End If
			Return frmFormReportSelection
		End Get
	End Property

	''' <summary>
	''' Export del report
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Protected Overrides Function proExportReportInternal() As Boolean
		Dim boReturn As Boolean = False
		Dim rptCurrent As ReportClass = CreateReport(Parameters.ReportClassName)

		If rptCurrent IsNot Nothing Then
			Try
				priForceSetRecordSelectionFormula(rptCurrent)
				priForceSetDataSource(rptCurrent)
				rptCurrent.ExportToDisk(Parameters.ExportFileFormat, Parameters.ExportFileName)
				boReturn = True
			Finally
				rptCurrent.Close()
				rptCurrent.Dispose()
			End Try
		End If
		Return boReturn
	End Function

	''' <summary>
	''' Stampa del report
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Protected Overrides Function proPrintReportInternal() As Boolean
		Dim boReturn As Boolean = False
		Dim rptCurrent As ReportClass = CreateReport(Parameters.ReportClassName)

		If rptCurrent IsNot Nothing Then
			Try
			priForceSetRecordSelectionFormula(rptCurrent)
			priForceSetDataSource(rptCurrent)
			If Parameters.PrintSettings IsNot Nothing Then

				' The report's own page options are copied into page settings. Then the printer is
				' switched to the caller's settings, so the layout comes from the report and the
				' printer from the caller.
				Dim prsDummyForReport As New PrinterSettings()
				Dim psSource As New PageSettings()
				rptCurrent.PrintOptions.CopyTo(prsDummyForReport, psSource)
				psSource.PrinterSettings = Parameters.PrintSettings

				If Not String.IsNullOrEmpty(Parameters.ExportDefaultFileName) Then
					rptCurrent.SummaryInfo.ReportTitle = Parameters.ExportDefaultFileName
					' This changes the caller's PrintSettings object itself, not a copy made here.
					Parameters.PrintSettings.PrintFileName = Parameters.ExportDefaultFileName
				End If

				rptCurrent.PrintToPrinter(Parameters.PrintSettings, psSource, True)

				boReturn = True

			Else
				' With no PrintSettings, the report prints on its own printer with the copies,
				' collation and page range from Parameters.
				rptCurrent.PrintToPrinter(Parameters.PrintNumberOfCopies, Parameters.PrintIsCollated, Parameters.PrintNumberOfStartPage, Parameters.PrintNumberOfEndPage)
				boReturn = True
			End If
			Finally
				rptCurrent.Close()
				rptCurrent.Dispose()
			End Try
		End If

		Return boReturn
	End Function

	''' <summary>
	''' Stampa del report in finestra integrata
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Protected Overrides Function proPrintPreviewControlInternal(ByVal ctrlParent As Windows.Forms.Control) As System.Windows.Forms.Control
		Dim ctrlReturn As ucPreview = Nothing
		Dim rptCurrent As ReportClass = CreateReport(Parameters.ReportClassName)

		If rptCurrent IsNot Nothing Then
			priForceSetRecordSelectionFormula(rptCurrent)
			priForceSetDataSource(rptCurrent)

			If ctrlReturn Is Nothing Then
				ctrlReturn = New ucPreview(Me)
			End If
			If Not String.IsNullOrEmpty(Parameters.ExportDefaultFileName) Then
				ctrlReturn.DefaultFileName = Parameters.ExportDefaultFileName
			End If
			ctrlReturn.Init(rptCurrent)
			' Without a parent, the preview control is returned unattached and the caller has to
			' host it.
			If ctrlParent IsNot Nothing Then
				ctrlParent.Controls.Add(ctrlReturn)
				ctrlReturn.Dock = DockStyle.Fill
				ctrlReturn.Visible = True
			End If
		End If

		Return ctrlReturn
	End Function

	''' <summary>
	''' Stampa del report con finestra di preview
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Protected Overrides Function proPrintPreviewInternal() As Boolean
		Dim boReturn As Boolean = False
		Dim rptCurrent As ReportClass = CreateReport(Parameters.ReportClassName)

		If rptCurrent IsNot Nothing Then
			Dim frmPrintPreviewCurrent As New frmPrintPreview(Me)
			' The waiting window stays open until the preview form reports that it has loaded.
			frmPrintPreviewCurrent.FormLoadedDelegate = Sub(sender, e) frmLoadingWaitWin.CloseForm()
			priForceSetRecordSelectionFormula(rptCurrent)
			priForceSetDataSource(rptCurrent)
			frmPrintPreviewCurrent.ClasseReport = rptCurrent
			If Parameters.FormParent Is Nothing Then
				frmPrintPreviewCurrent.ShowDialog()
				boReturn = True
			Else
				frmPrintPreviewCurrent.ShowDialog(Parameters.FormParent)
				boReturn = True
			End If
			frmPrintPreviewCurrent.Dispose()
			rptCurrent.Close()
			rptCurrent.Dispose()

		End If

		Return boReturn
	End Function

	''' <summary>Forza l'eventuale record selection formula presente in clReportMan.RecordSelectionFormula</summary>
	''' <param name="rpt">Il report da modificare</param>
	''' <returns>True in caso di modifica effettuata (anche con valore uguale a quello attuale o null); False in caso di modifica non effettuata</returns>
	Private Function priForceSetRecordSelectionFormula(ByVal rpt As ReportClass) As Boolean
		Dim boReturn As Boolean = False
		' If the manager formula is empty, the report's own formula is left untouched and the
		' result is False.
		If Not String.IsNullOrEmpty(RecordSelectionFormula) Then
			Dim strFormula = rpt.RecordSelectionFormula
			If String.IsNullOrEmpty(strFormula) Then
				rpt.RecordSelectionFormula = RecordSelectionFormula
			Else
				' Report "{A.x} = 1" plus filter "{B.y} > 2" gives " {A.x} = 1 AND ( {B.y} > 2 )
				' ". The report's filter is kept and narrowed, never replaced.
				rpt.RecordSelectionFormula = String.Format(" {0} AND ( {1} ) ", strFormula, RecordSelectionFormula)
			End If
			boReturn = True
		End If
		Return boReturn
	End Function

   Private Function priForceSetDataSource(ByVal Rpt As ReportClass) As Boolean

      Dim boReturn = False

      If Rpt Is Nothing Then Return boReturn

      Dim eFeaturer As Enums.enReportExtendedFunctionType
      ' A report that does not implement IReportWithExtendedFunctions counts as having no extended
      ' functions, so its data source is always set here.
      If TypeOf Rpt Is Interfaces.IReportWithExtendedFunctions Then
         eFeaturer = CType(Rpt, Interfaces.IReportWithExtendedFunctions).SupportedFunctions
      Else
         eFeaturer = 0
      End If

      If Not eFeaturer.HasFlag(Enums.enReportExtendedFunctionType.DataSourceManagedExternally) Then
         Rpt.SetDataSource(Parameters.DataSetSource)
         If Rpt.Subreports.Count > 0 Then
            For Each subRpt As ReportDocument In Rpt.Subreports
               ' Subreports with no tables are skipped rather than given the data set.
               If subRpt.Database.Tables.Count <> 0 Then
                  subRpt.SetDataSource(Parameters.DataSetSource)
               End If
            Next
         End If
      End If

      Return boReturn
   End Function

	''' <summary>
	''' Controllo installazione libreria di Runtime Crystal. meglio fare un controllo del caricamento del componente e gestire l'errore
	''' Crea un controllo su runtime
	''' </summary>
	''' <remarks></remarks>
	Private Function priCheckCR() As Boolean
		Dim boReturn As Boolean = True
		Try
			' Returns False only when event 493 is generated. Otherwise the check falls through
			' and returns True.
			If ReportManagerStatus = Enums.enReportManagerStatus.ReportLibrariesFailure Then
				If BaseApp.Current.EventMan.Generate(493) Then
					BaseApp.Current.EventMan.Display()
					Return False
				End If
			ElseIf ReportManagerStatus = Enums.enReportManagerStatus.ReportLibrariesAvailable Then

				'lista dei file che voglio controllare
				Dim astrMsi As String() = {"CRRuntime_64bit_13_31.msi", "CRRuntime_32bit_13_20.msi", "CRRuntime_32bit_13_15.msi", "CRRuntime_32bit_13_6.msi", "CRRuntime_32bit_13_5.msi", "CRRuntime_32bit_13_4.msi", "CRRuntime_32bit_13_3.msi", "CRRuntime_32bit_13_2.msi", "CRRuntime_32bit_13_1.msi", "CRRuntime_32bit_13_0.msi"}
				Dim msiExist As Boolean = False

				For Each msi In astrMsi
					Dim srtFullPath As String = Path.Combine(System.IO.Path.Combine(My.Application.Info.DirectoryPath, "Resources"), msi)
					If File.Exists(srtFullPath) Then
						msiExist = True
						' garantito presenza di msi
						If BaseApp.Current.EventMan.Generate(491) Then
							Dim res As Framework.Core.Log.enMsgBoxResult = BaseApp.Current.EventMan.Display()
							' Once the installer prompt has been shown, the result is False
							' whatever the answer, so the caller stops and the user has to start
							' the selection again.
							boReturn = False
							If res = Framework.Core.Log.enMsgBoxResult.Yes Then
								Dim si As ProcessStartInfo
								si = New ProcessStartInfo(srtFullPath)
								si.UseShellExecute = True
								Dim ProcessHandler As Process = Process.Start(si)
								'Se non integro ProcessHandler.WaitForExit(TimeSpan.FromHours(4).TotalMilliseconds) richiedo assembly senza aver finito di installare gli assemblies
								'Quindi ProcessHandler.WaitForExit comportamento inaspettato
								ProcessHandler.WaitForExit(Int32.MaxValue)

								Dim ExitCode As Integer = ProcessHandler.ExitCode
								' An exit code of zero or below sets the status to
								' ReportLibrariesFailure, so later calls show event 493 instead of
								' offering the install again.
								If ExitCode <= 0 Then
									ReportManagerStatus = Enums.enReportManagerStatus.ReportLibrariesFailure
									' caricati i nuovi assembly
									If BaseApp.Current.EventMan.Generate(494) Then
										BaseApp.Current.EventMan.Display()
									End If

								Else
									If BaseApp.Current.EventMan.Generate(492, ExitCode.ToString(), BaseApp.Current.GetExitCodeMeaning(ExitCode, "MSI")) Then
										BaseApp.Current.EventMan.Display()
									End If
								End If

							End If
						End If
						' esco dal codice perchè so che sicuramente abbiamo almeno il msi che intendo cercare a partire dagli assembly più nuovi, poi faccio solo login
						Exit For
					End If
				Next msi
				' As with event 493, the caller is blocked only if event 490 is actually
				' generated.
				If Not msiExist Then
					If BaseApp.Current.EventMan.Generate(490) Then
						BaseApp.Current.EventMan.Display()
						Return False
					End If
				End If
			End If

		Catch ex As Exception
			' Any error during the check is logged and kept in LastException, but still returns
			' True, so a failed check never blocks report selection.
			boReturn = True
			BaseApp.Current.GlobalLogger.Append("Report", ex)
			LastException = ex

		End Try

		Return boReturn
	End Function

#End Region

#Region "private member"
	Private frmFormReportSelection As frmTipoReport
#End Region


End Class
