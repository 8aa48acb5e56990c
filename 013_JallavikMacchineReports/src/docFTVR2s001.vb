' Builds the flat row set behind a Crystal report of risk-assessment hazard cards, and exposes the
' layout's sections and one parameter field by position. The caller first stores parameters on a
' helper that is created on first use and also holds the source dataset. The caller then calls
' ExecuteQuery, which reads the cemfuDataSet from that helper, joins hazards, cards, sections and
' fields into docFTVR2View, and loads the report header when none is present. Parameter values,
' translation and the data source all pass through the same helper instance, so a tree selection
' must be stored before ExecuteQuery runs for it to take effect.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data.LINQ
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Attributes
Imports Jallavik.Framework.UI.Reports.Interfaces
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports System.ComponentModel

''' <summary>
''' Every variant uses the same layout. The record filters compare docFTVR2View.SchedaApplicabile
''' and SchedaConforme with 1 and 255, so those columns and values must stay in the view built by
''' ExecuteQuery. The variants with an empty filter show all cards. For the "sel" variants, the
''' cards come from the user selection parameter.
''' </summary>
<ToolboxItem(False)> _
<FMWReportAttribute(35, "docFTVR2s001", "docFTVR.VR2", "AR2 Report 1", "Contiene tutti i pericoli esaminati nella valutazione dei rischi", "docFTVR2s001_IT_01", "", "AR2 Report 1", "it", 3)> _
<FMWReportAttribute(35, "docFTVR2s001", "docFTVR.VR2", "AR2 Report 1 (schede conformi)", "Contiene solo le schede dei pericoli presenti e conformi nella valutazione dei rischi", "docFTVR2s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 AND {docFTVR2View.SchedaConforme} = 1 ", "AR2 Report 1 - schede conformi", "it")> _
<FMWReportAttribute(35, "docFTVR2s001", "docFTVR.VR2", "AR2 Report 1 (schede non conformi)", "Contiene solo le schede dei pericoli presenti e non conformi nella valutazione dei rischi", "docFTVR2s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 AND {docFTVR2View.SchedaConforme} = 255 ", "AR2 Report 1 - schede non conformi", "it")> _
<FMWReportAttribute(35, "docFTVR2s001", "docFTVR.VR2", "AR2 Report 1 (schede non presenti)", "Contiene solo le schede dei pericoli non presenti nella valutazione dei rischi", "docFTVR2s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 255 ", "AR2 Report 1 - schede non presenti", "it")> _
<FMWReportAttribute(35, "docFTVR2s001", "docFTVR.VR2", "AR2 Report 1 (schede presenti)", "Contiene solo le schede dei pericoli presenti nella valutazione dei rischi", "docFTVR2s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 ", "AR2 Report 1 - schede presenti", "it")> _
<FMWReportAttribute(35, "docFTVR2s001", "docFTVR.VR2", "RA2 Report 1", "Contains all the considered hazards for the risk assessment", "docFTVR2s001_IT_01", "", "RA2 Report 1", "en", 3)> _
<FMWReportAttribute(35, "docFTVR2s001", "docFTVR.VR2", "RA2 Report 1 (comply cards)", "Contains only the comply hazards of the risk assessment", "docFTVR2s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 AND {docFTVR2View.SchedaConforme} = 1 ", "RA2 Report 1 - comply cards", "en")> _
<FMWReportAttribute(35, "docFTVR2s001", "docFTVR.VR2", "RA2 Report 1 (not comply cards)", "Contains only not comply hazards of the risk assessment", "docFTVR2s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 AND {docFTVR2View.SchedaConforme} = 255 ", "RA2 Report 1 - not comply cards", "en")> _
<FMWReportAttribute(35, "docFTVR2s001", "docFTVR.VR2", "RA2 Report 1 (not present cards)", "Contains only not present hazards of the risk assessment", "docFTVR2s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 255 ", "RA2 Report 1 - not present cards", "en")> _
<FMWReportAttribute(35, "docFTVR2s001", "docFTVR.VR2", "RA2 Report 1 (present cards)", "Contains only the present hazards of the risk assessment", "docFTVR2s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 ", "RA2 Report 1 - present cards", "en")> _
<FMWReportAttribute(35, "docFTVR2s001", "docFTVR.VX2", "RX2 Report 1", "Contains all the considered hazards for the custom risk assessment", "docFTVR2s001_IT_01", "", "RX2 Report 1", "en", 3)> _
<FMWReportAttribute(35, "docFTVR2s001", "docFTVR.VX2", "RX2 Report 1 (comply cards)", "Contains only the comply hazards of the risk assessment", "docFTVR2s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 AND {docFTVR2View.SchedaConforme} = 1 ", "RX2 Report 1 - comply cards", "en")> _
<FMWReportAttribute(35, "docFTVR2s001", "docFTVR.VX2", "RX2 Report 1 (not comply cards)", "Contains only not comply hazards of the risk assessment", "docFTVR2s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 AND {docFTVR2View.SchedaConforme} = 255 ", "RX2 Report 1 - not comply cards", "en")> _
<FMWReportAttribute(35, "docFTVR2s001", "docFTVR.VX2", "RX2 Report 1 (not present cards)", "Contains only not present hazards of the custom risk assessment", "docFTVR2s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 255 ", "RX2 Report 1 - not present cards", "en")> _
<FMWReportAttribute(35, "docFTVR2s001", "docFTVR.VX2", "RX2 Report 1 (present cards)", "Contains only the present hazards of the custom risk assessment", "docFTVR2s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 ", "RX2 Report 1 - present cards", "en")> _
<FMWReportAttribute(35, "docFTVR2s001", "docFTVR.VX2", "VX2 Report 1", "Contiene tutti i pericoli esaminati nella valutazione dei rischi personalizzata", "docFTVR2s001_IT_01", "", "VX2 Report 1", "it", 3)> _
<FMWReportAttribute(35, "docFTVR2s001", "docFTVR.VX2", "VX2 Report 1 (schede conformi)", "Contiene solo le schede dei pericoli presenti e conformi nella valutazione dei rischi personalizzata", "docFTVR2s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 AND {docFTVR2View.SchedaConforme} = 1 ", "VX2 Report 1 - schede conformi", "it")> _
<FMWReportAttribute(35, "docFTVR2s001", "docFTVR.VX2", "VX2 Report 1 (schede non conformi)", "Contiene solo le schede dei pericoli presenti e non conformi nella valutazione dei rischi personalizzata", "docFTVR2s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 AND {docFTVR2View.SchedaConforme} = 255 ", "VX2 Report 1 - schede non conformi", "it")> _
<FMWReportAttribute(35, "docFTVR2s001", "docFTVR.VX2", "VX2 Report 1 (schede non presenti)", "Contiene solo le schede dei pericoli non presenti nella valutazione dei rischi personalizzata", "docFTVR2s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 255 ", "VX2 Report 1 - schede non presenti", "it")> _
<FMWReportAttribute(35, "docFTVR2s001", "docFTVR.VX2", "VX2 Report 1 (schede presenti)", "Contiene solo le schede dei pericoli presenti nella valutazione dei rischi personalizzata", "docFTVR2s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 ", "VX2 Report 1 - schede presenti", "it")> _
<FMWReportAttribute(35, "docFTVR2s001sel", "docFTVR.VR2", "AR2 Report 1 (selezione utente)", "Contiene i pericoli selezionati nell'albero ed esaminati nella valutazione dei rischi", "docFTVR2s001_IT_01", "", "AR2 Report 1 - selezione utente", "it")> _
<FMWReportAttribute(35, "docFTVR2s001sel", "docFTVR.VR2", "RA2 Report 1 (custom selection)", "Contains the considered hazards checked by the user for the risk assessment", "docFTVR2s001_IT_01", "", "RA2 Report 1 - custom selection", "en")> _
<FMWReportAttribute(35, "docFTVR2s001sel", "docFTVR.VX2", "RX2 Report 1 (custom selection)", "Contains the considered hazards checked by the user for the custom risk assessment", "docFTVR2s001_IT_01", "", "RX2 Report 1 - custom selection", "en")> _
<FMWReportAttribute(35, "docFTVR2s001sel", "docFTVR.VX2", "VX2 Report 1 (selezione utente)", "Contiene i pericoli selezionati nell'albero ed esaminati nella valutazione dei rischi personalizzata", "docFTVR2s001_IT_01", "", "VX2 Report 1 - selezione utente", "it")> _
Public Class docFTVR2s001
  Inherits ReportClass
  Implements IReportWithExtendedFunctions

#Region "SELECTION"
  ''' <summary>
  ''' Created on first use through Helper and kept for the life of the report.
  ''' </summary>
  Private cHelper As clReportClassHelper = Nothing
  ''' <summary>
  ''' Every member that needs the helper goes through this property instead of the field, so the
  ''' helper is built on the first read, with a reference back to this report, and reused
  ''' afterwards. The parameters stored before ExecuteQuery and the dataset that ExecuteQuery reads
  ''' therefore belong to the same instance.
  ''' </summary>
  Public ReadOnly Property Helper() As clReportClassHelper
    Get
      ' Only a Nothing field triggers construction, and the field is assigned nowhere else in this
      ' class, so later reads return the same object.
      If cHelper Is Nothing Then _
        cHelper = New clReportClassHelper(Me)

      Return cHelper
    End Get
  End Property

  ''' <summary>
  ''' Translation is delegated to the helper, and its result is returned unchanged.
  ''' </summary>
  Public Function AutoTranslate() As Boolean Implements IReportWithExtendedFunctions.AutoTranslate
    ' ExecuteQuery does not call this method, so translating the layout and loading the data are
    ' separate calls for the caller to make.
    Return Helper.TranslateReport()
  End Function

  ''' <summary>
  ''' Returns True only when the dataset is a cemfuDataSet, at least one VR2 or VX2 technical file
  ''' exists, the view has been rebuilt, and the header table either already held rows or was filled
  ''' without error. Rows are ordered by hazard NodoSX, then section CI, then section GUID, then
  ''' field Ordine, so the fields of one section stay together in Ordine order even when two
  ''' sections share a CI. Example: a hazard linked to one card with Applicabile 1, whose matching
  ''' section has three fields, yields three rows. TotAllegati is counted with a DataTable.Select
  ''' filter on GUIDP_RTFField, which runs once for each field row.
  ''' </summary>
  Public Function ExecuteQuery() As Boolean _
    Implements IReportWithExtendedFunctions.ExecuteQuery

    ' Starts False, so the only way to return True is to reach the assignment at the end of the
    ' type-checked block.
    Dim bResults As Boolean = False
    Try

      ' The same dataset instance is both the source of every joined table and the target of
      ' docFTVR2View and ReportHeaderViewer, so the results land in whatever dataset the helper
      ' holds at this moment.
      Dim dsReportData As DataSet = Helper.DataSetSource
      ' A missing dataset, or one of another type, returns False without logging anything.
      If Not dsReportData Is Nothing AndAlso TypeOf dsReportData Is Datasets.cemfuDataSet Then

        ' The TypeOf test above means this cast cannot fail. The selected cards below are matched
        ' with Contains, which compares DataRow objects by reference, so a selection must hold
        ' rows of this same dataset instance and not rows copied from another one.
        Dim cemfu As Datasets.cemfuDataSet = DirectCast(dsReportData, Datasets.cemfuDataSet)

        ' First throws when no technical file of type VR2 or VX2 exists. The Catch below logs
        ' the error and the method returns False. With several such files, the first one
        ' supplies the GUID used for the report header.
        Dim FTGUID As Guid = cemfu.FascicoloTecnico.First(Function(ft) ft.Tipo = "VR2" Or ft.Tipo = "VX2").GUID
        ' Set by the tree selection for the "docFTVR2s001sel" variants. When it is absent, the
        ' report covers every card with a non-zero state.
        Dim schede As IEnumerable(Of Datasets.cemfuDataSet.docFTVRSchedaRow) = TryCast(Parameter(Enums.enDefaultReportParameters.UserSelectedHFATreeNodes.ToString), IEnumerable(Of Datasets.cemfuDataSet.docFTVRSchedaRow))
        ' Always True here. When False, TotAllegati would be 0 and the attachment lookup would
        ' be skipped.
        Dim showRTF As Boolean = True

        ' One row per hazard, card, section and field, as a flat table for the report. Hazards
        ' of type "CAP" are left out. The inner joins drop hazards with no linked card. The
        ' section and field joins are left joins, so a card with no matching section, or a
        ' section with no fields, still yields one row, with DBNull GUIDs and the default values
        ' below.
        Dim myRows As Object = From per In cemfu.norPericolo Where per.Tipo <> "CAP"
                               Join rel In cemfu.relVRSchedaPericolo On per.GUID Equals rel.GUID_norPericolo
                               Join scheda In cemfu.docFTVRScheda On rel.GUIDP_VRScheda Equals scheda.GUID
                               Group Join ar In cemfu.docFTVRSchedaAR _
                                 On scheda.GUID Equals If(ar Is Nothing, Guid.Empty, ar.GUIDP_VRScheda) _
                                 And String.Format("{0:X2}", If(scheda.IsApplicabileNull, 0, scheda.Applicabile)) Equals If(ar IsNot Nothing AndAlso Not ar.IsRevisioneNull, BaseApp.NotNull(Of String)(ar.Revisione, String.Empty), String.Empty) _
                                 Into arGroup = Group
                               From ar In arGroup.DefaultIfEmpty
                               Group Join campo In cemfu.docFTVRSchedaARCampo _
                                 On If(ar Is Nothing, Guid.Empty, ar.GUID) Equals If(campo Is Nothing, Guid.Empty, campo.GUIDP_AR) _
                                 Into campoGroup = Group
                               From campo In campoGroup.DefaultIfEmpty
                               Where If(scheda.IsApplicabileNull, 0, scheda.Applicabile) <> 0 And (schede Is Nothing OrElse schede.Contains(scheda))
                               Order By If(per.IsNodoSXNull, 0, per.NodoSX),
                                 If(ar IsNot Nothing AndAlso Not ar.IsCINull, BaseApp.NotNull(Of String)(ar.CI, String.Empty), String.Empty),
                                 If(ar Is Nothing, Guid.Empty, ar.GUID),
                                 If(campo IsNot Nothing AndAlso Not campo.IsOrdineNull, BaseApp.NotNull(Of Integer)(campo.Ordine, 0), 0)
                               Select New With
                                 {
                                   .PericoloGUID = per.GUID,
                                   .PericoloTipo = per.Tipo,
                                   .PericoloCI = If(per.IsCINull, String.Empty, per.CI),
                                   .PericoloTitolo = If(per.IsTitoloNull, String.Empty, per.Titolo),
                                   .PericoloScheda = If(per.IsSchedaNull, 0, per.Scheda),
                                   .PericoloDS = If(per.IsDSNull, String.Empty, per.DS),
                                   .PericoloNodoSX = If(per.IsNodoSXNull, 0, per.NodoSX),
                                   .PericoloNodoDX = If(per.IsNodoDXNull, 0, per.NodoDX),
                                   .SchedaGUID = If(scheda Is Nothing, Convert.DBNull, scheda.GUID),
                                   .SchedaGUIDP_DOC = If(scheda Is Nothing, FTGUID, scheda.GUIDP_DOC),
                                   .NormaGUID = Convert.DBNull,
                                   .SchedaTipo = If(scheda Is Nothing, String.Empty, If(scheda.IsTipoNull, String.Empty, scheda.Tipo)),
                                   .SchedaApplicabile = If(scheda Is Nothing, 0, If(scheda.IsApplicabileNull, 0, scheda.Applicabile)),
                                   .SchedaConforme = If(scheda Is Nothing, 0, If(scheda.IsConformeNull, 0, scheda.Conforme)),
                                   .SchedaDtScheda = If(scheda Is Nothing, Convert.DBNull, If(scheda.IsdtSchedaNull, Convert.DBNull, scheda.dtScheda)),
                                   .SchedaFirma = If(scheda Is Nothing, Convert.DBNull, If(scheda.IsFirmaNull, String.Empty, scheda.Firma)),
                                   .SchedaMansione = If(scheda Is Nothing, Convert.DBNull, If(scheda.IsMansioneNull, String.Empty, scheda.Mansione)),
                                   .ARGUID = If(ar Is Nothing, Convert.DBNull, ar.GUID),
                                   .ARCI = If(ar Is Nothing, String.Empty, If(ar.IsCINull, String.Empty, ar.CI)),
                                   .CampoGUID = If(campo Is Nothing, Convert.DBNull, campo.GUID),
                                   .CampoTipo = If(campo Is Nothing, String.Empty, If(campo.IsTipoNull, String.Empty, campo.Tipo)),
                                   .CampoFormato = If(campo Is Nothing, String.Empty, If(campo.IsFormatoNull, String.Empty, campo.Formato)),
                                   .CampoStato = If(campo Is Nothing, "ROX", If(campo.IsStatoNull, "ROX", campo.Stato)),
                                   .CampoOrdine = If(campo Is Nothing, 0, If(campo.IsOrdineNull, 0, campo.Ordine)),
                                   .CampoTitolo = If(campo Is Nothing, Convert.DBNull, If(campo.IsTitoloNull, Convert.DBNull, campo.Titolo)),
                                   .CampoDS = If(campo Is Nothing, Convert.DBNull, If(campo.IsDSNull, Convert.DBNull, campo.DS)),
                                   .CampoValore = If(campo Is Nothing, Convert.DBNull, If(campo.IsValoreNull, Convert.DBNull, campo.Valore)),
                                   .CampoNote = If(campo Is Nothing, Convert.DBNull, If(campo.IsNoteNull, Convert.DBNull, campo.Note)),
                                   .TotCartelli = If(campo Is Nothing, 0, campo.GetrelARCampoCartelloRows.Count),
                                   .TotNorme = If(campo Is Nothing, 0, campo.GetrelARCampoNormaRows.Count),
                                   .TotPericoli = If(campo Is Nothing, 0, campo.GetrelARCampoPericoloRows.Count),
                                   .TotRequisiti = If(campo Is Nothing, 0, campo.GetrelARCampoRequisitoRows.Count),
                                   .TotAllegati = If(showRTF,
                                                     If(campo Is Nothing, 0,
                                                        cemfu.relRTFAllegato.Select(String.Format(" GUIDP_RTFField = '{0}' ", campo.GUID)).Count),
                                                     0)
                                 }
        ' The view is cleared first so that running the query again does not add to the rows of
        ' an earlier run.
        cemfu.docFTVR2View.Clear()
        ' Enumerating myRows here runs the deferred query, so an exception from any join,
        ' projection or Select filter surfaces inside this call and goes to the Catch. Each card
        ' is paired only with sections whose Revisione equals its Applicabile written as two
        ' uppercase hex digits: 1 gives "01", 255 gives "FF", and a null Applicabile gives "00".
        ' The Where clause then drops cards whose Applicabile is 0 or null, so sections with
        ' Revisione "00" never reach the view.
        DataSetLinqOperators.CopyToDataTable(myRows, cemfu.docFTVR2View, LoadOption.PreserveChanges)

        ' Header rows already in the dataset are reused. Only an empty header table is filled
        ' from the database, using the GUID of the technical file found above.
        If cemfu.ReportHeaderViewer.Rows.Count = 0 Then
          ' Using disposes the adapter at End Using, and also when FillByDocGUID throws and
          ' control jumps to the Catch.
          Using taReportHeader As New Datasets.cemfuDataSetTableAdapters.ReportHeaderViewerTableAdapter
            ' Header rows are loaded for the GUID of the first VR2 or VX2 file. If this fill
            ' throws, the method returns False even though docFTVR2View has already been rebuilt
            ' above, so the view can hold fresh rows after a False result.
            taReportHeader.FillByDocGUID(cemfu.ReportHeaderViewer, FTGUID)
          End Using
        End If

        ' Reached only after the view copy and, when the header table was empty, the header fill
        ' have both finished without an exception.
        bResults = True
      End If

    Catch ex As Exception
      ' Any failure while building the data leaves the result False and is logged instead of
      ' being raised to the caller.
      bResults = False
      ' The exception is not rethrown, so the False result is the caller's only sign of failure,
      ' and the details go to the application-wide logger.
      BaseApp.Current.GlobalLogger.Append(ex)
    End Try

    Return bResults
  End Function

  ''' <summary>
  ''' Parameters are stored in the helper, not in the Crystal parameter fields, so ExecuteQuery
  ''' reads the tree selection from here.
  ''' </summary>
  Public Overloads Property Parameter(ByVal sName As String) As Object _
    Implements IReportWithExtendedFunctions.Parameter
    Get
      ' ExecuteQuery passes the result through TryCast, so a value that is not a sequence of
      ' docFTVRSchedaRow, or no value at all, becomes Nothing there and means no selection filter.
      Return Helper.ReportParameter(sName)
    End Get
    Set(ByVal value As Object)
      ' The getter reads the value back under the same name it was stored with. ExecuteQuery looks
      ' up the string produced by UserSelectedHFATreeNodes.ToString, so a selection stored under
      ' any other name is not seen.
      Helper.ReportParameter(sName) = value
    End Set
  End Property

  ''' <summary>
  ''' Only the dataset-view function is declared. Callers are expected to supply a cemfuDataSet
  ''' through the helper before ExecuteQuery runs.
  ''' </summary>
  Public ReadOnly Property SupportedFunctions() As Enums.enReportExtendedFunctionType _
    Implements IReportWithExtendedFunctions.SupportedFunctions
    Get
      Return Enums.enReportExtendedFunctionType.DataSetTypeView
    End Get
  End Property

  ''' <summary>
  ''' No custom methods exist, so every name returns False.
  ''' </summary>
  Public Function EvokeCustomMethod(ByVal sMethodName As String) As Boolean _
    Implements IReportWithExtendedFunctions.EvokeCustomMethod

    ' sMethodName is never read, so any name gets the same False.
    Return False

  End Function
#End Region

#Region "Auto-Generated"

  ''' <summary>
  ''' The setter ignores the value, so the layout name cannot be changed at runtime.
  ''' </summary>
  Public Overrides Property ResourceName() As String
    Get
      ' This is the bare file name only. The namespaced name that locates the embedded layout is
      ' in FullResourceName, and both must name the same .rpt file.
      Return "docFTVR2s001.rpt"
    End Get
    Set(ByVal value As String)
      ' Do nothing
    End Set
  End Property

  ''' <summary>
  ''' Fixed at True, and, as with the resource names, the setter discards any assigned value.
  ''' </summary>
  Public Overrides Property NewGenerator() As Boolean
    Get
      Return True
    End Get
    Set(ByVal value As Boolean)
      ' Do nothing
    End Set
  End Property

  ''' <summary>
  ''' Must match the embedded resource path of the .rpt file, which combines the namespace and the
  ''' file name.
  ''' </summary>
  Public Overrides Property FullResourceName() As String
    Get
      Return "Jallavik.Macchine.Reports.docFTVR2s001.rpt"
    End Get
    Set(ByVal value As String)
      ' Do nothing
    End Set
  End Property

  ''' <summary>
  ''' Each section property reads the section at a fixed index. The index must follow the order of
  ''' the sections in the .rpt layout, so adding or reordering sections there shifts every
  ''' property below.
  ''' </summary>
  <Browsable(False)> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property ReportH() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      ' Index 0 is the report header. The indexes follow Crystal's area order: report header, page
      ' headers, group headers, details, group footers, report footer, page footers.
      Return Me.ReportDefinition.Sections(0)
    End Get
  End Property

  ''' <summary>
  ''' Indexes 1 to 4 are the four page header sections, in the order they appear in the page header
  ''' area.
  ''' </summary>
  <Browsable(False)> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property pageH1() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(1)
    End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property pageH2() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(2)
    End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property pageH3() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(3)
    End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property pageH4() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(4)
    End Get
  End Property

  ''' <summary>
  ''' Indexes 5 to 8 are the four sections of the outer group header. The inner group header is the
  ''' single section at index 9.
  ''' </summary>
  <Browsable(False)> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property grpSchedaH1() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(5)
    End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property grpSchedaH2() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(6)
    End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property grpSchedaH3() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(7)
    End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property grpSchedaH4() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(8)
    End Get
  End Property

  ''' <summary>
  ''' This group header has a single section, and its footer is grpARF1 at index 19.
  ''' </summary>
  <Browsable(False)> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property grpARH1() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(9)
    End Get
  End Property

  ''' <summary>
  ''' The details area spans indexes 10 to 18, nine sections from campoTitolo to EmptyDetail. Each
  ''' row of docFTVR2View passes through all of them, subject to any suppression set in the layout.
  ''' </summary>
  <Browsable(False)> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property campoTitolo() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(10)
    End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property campoCAR() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(11)
    End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property campoNOR() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(12)
    End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property campoPER() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(13)
    End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property campoREQ() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(14)
    End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property campoSTIIBX() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(15)
    End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property campoValore() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(16)
    End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property campoAllegati() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(17)
    End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property EmptyDetail() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(18)
    End Get
  End Property

  ''' <summary>
  ''' Group footers come in reverse nesting order: the inner group footer at 19 comes before the
  ''' outer one at 20.
  ''' </summary>
  <Browsable(False)> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property grpARF1() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(19)
    End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property grpSchedaF1() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(20)
    End Get
  End Property

  ''' <summary>
  ''' The report footer at 21 precedes the page footers, because Crystal lists the page footer area
  ''' last.
  ''' </summary>
  <Browsable(False)> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property ReportF() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(21)
    End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property pageF1() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      ' The three page footer sections fill indexes 22 to 24, so PageFooterSection1 is the last
      ' section of the layout.
      Return Me.ReportDefinition.Sections(22)
    End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property pageF2() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(23)
    End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property PageFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(24)
    End Get
  End Property

  ''' <summary>
  ''' The parameter is read by position. It must remain the sixth parameter field of the layout.
  ''' </summary>
  <Browsable(False)> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property Parameter_subASRischioISOrpt_Localizzazione() As CrystalDecisions.Shared.IParameterField
    Get
      ' ParameterFields is zero-based, so index 5 is the sixth field. The name in the property is
      ' never checked against the field's own name, so a parameter inserted before it in the
      ' layout makes this property return a different field without any error.
      Return Me.DataDefinition.ParameterFields(5)
    End Get
  End Property

#End Region

End Class
