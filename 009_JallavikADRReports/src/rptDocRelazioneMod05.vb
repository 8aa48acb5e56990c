' Registers one Crystal Reports class under three report codes and loads its typed data set from
' an adrman context. A caller first stores the context through Parameter under the Context name,
' then calls ExecuteQuery. ExecuteQuery copies entity rows from the context's Local collections
' into the matching adrmanDataSet tables. It skips any table that already holds rows, and it fills
' missing text or numbers with defaults. The section properties expose ReportDefinition.Sections
' by fixed position, and Helper lazily builds the clReportClassHelper that translation, parameters
' and the data source go through. proOrderRowsForCR is a separate pass that regroups employee rows
' by job into three name columns and appends a total row for each document.
Imports System.ComponentModel
Imports System.Data
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data.LINQ
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI.Reports.Attributes
Imports Jallavik.Framework.UI.Reports.Interfaces
Imports Jallavik.ADR.Datasets
Imports Jallavik.ADR.Entities.Enums
Imports Jallavik.ADR.Entities.Main
Imports System.Linq

''' <summary>
''' The same class is registered three times, once for each code (RAI, RAA, RAX). The three
''' attributes differ only in code, titles, description text and the first entry of the semicolon
''' list. The remaining entries, RAI_IT_02 to RAI_IT_21, are shared, so a change to them must be
''' repeated in all three attributes.
''' </summary>
<FMWReportAttribute("rptDocRelazioneMod05", "RAI", "Relazione Iniziale ADR", "Caratteristiche del modello:" & vbCrLf & " - Report della relazione iniziale ADR" & vbCrLf & " - Modello predefinito" & vbCrLf & " - Lingua italiana" & vbCrLf & " - Aggiornamento ADR 2027", "RAI_IT_01;RAI_IT_02;RAI_IT_03;RAI_IT_04;RAI_IT_05;RAI_IT_06;RAI_IT_07;RAI_IT_08;RAI_IT_09;RAI_IT_10;RAI_IT_11;RAI_IT_12;RAI_IT_13;RAI_IT_14;RAI_IT_15;RAI_IT_16;RAI_IT_17;RAI_IT_18;RAI_IT_19;RAI_IT_20;RAI_IT_21", "", "Relazione Iniziale ADR", "it")>
<FMWReportAttribute("rptDocRelazioneMod05", "RAA", "Relazione Annuale ADR", "Caratteristiche del modello:" & vbCrLf & " - Report della relazione annuale ADR" & vbCrLf & " - Modello predefinito" & vbCrLf & " - Lingua italiana" & vbCrLf & " - Aggiornamento ADR 2027", "RAA_IT_01;RAI_IT_02;RAI_IT_03;RAI_IT_04;RAI_IT_05;RAI_IT_06;RAI_IT_07;RAI_IT_08;RAI_IT_09;RAI_IT_10;RAI_IT_11;RAI_IT_12;RAI_IT_13;RAI_IT_14;RAI_IT_15;RAI_IT_16;RAI_IT_17;RAI_IT_18;RAI_IT_19;RAI_IT_20;RAI_IT_21", "", "Relazione Annuale ADR", "it")>
<FMWReportAttribute("rptDocRelazioneMod05", "RAX", "Relazione Straordinaria ADR", "Caratteristiche del modello:" & vbCrLf & " - Report della relazione straordinaria ADR" & vbCrLf & " - Modello predefinito" & vbCrLf & " - Lingua italiana" & vbCrLf & " - Aggiornamento ADR 2027", "RAX_IT_01;RAI_IT_02;RAI_IT_03;RAI_IT_04;RAI_IT_05;RAI_IT_06;RAI_IT_07;RAI_IT_08;RAI_IT_09;RAI_IT_10;RAI_IT_11;RAI_IT_12;RAI_IT_13;RAI_IT_14;RAI_IT_15;RAI_IT_16;RAI_IT_17;RAI_IT_18;RAI_IT_19;RAI_IT_20;RAI_IT_21", "", "Relazione Straordinaria ADR", "it")>
<ToolboxItem(False)>
Public Class rptDocRelazioneMod05
	Inherits ReportClass
	Implements IReportWithExtendedFunctions

#Region " Report Sections "

#Region " Report Class Members "

	''' <summary>
	''' The setter is empty, so assignments are ignored and the getter always returns this constant
	''' file name; it and FullResourceName name the same .rpt file.
	''' </summary>
	Public Overrides Property ResourceName As String
		Get
			Return "rptDocRelazioneMod05.rpt"
		End Get
		Set
		End Set
	End Property

	''' <summary>
	''' Fixed at True with an ignored setter, like the other overridden properties here.
	''' </summary>
	Public Overrides Property NewGenerator As Boolean
		Get
			Return True
		End Get
		Set
		End Set
	End Property

	''' <summary>
	''' This is the namespace-qualified form of ResourceName; because it is a constant, it has to be
	''' edited by hand if the layout file or its namespace is renamed.
	''' </summary>
	Public Overrides Property FullResourceName As String
		Get
			Return "Jallavik.ADR.Reports.rptDocRelazioneMod05.rpt"
		End Get
		Set
		End Set
	End Property

	''' <summary>
	''' Backing field for Helper. It stays Nothing until Helper is first read and is never reset
	''' afterwards, so one helper instance serves the whole life of the report object.
	''' </summary>
	Private cHelper As clReportClassHelper = Nothing

#End Region

#Region " Report Sections + Groups "

	''' <summary>
	''' Each section property returns ReportDefinition.Sections at a hard-coded position, from 0 for
	''' ReportH to 86 for pageF1. The positions follow the section order of the .rpt layout, so
	''' inserting, deleting or moving a section in the designer shifts every later index, and these
	''' properties must then be renumbered. Browsable(False) keeps them out of the property grid,
	''' and Hidden stops the designer from serializing them.
	''' </summary>
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property ReportH As Section
		Get
			Return Me.ReportDefinition.Sections(0)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property pageH3 As Section
		Get
			Return Me.ReportDefinition.Sections(1)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property grpDocRelazioneH1 As Section
		Get
			Return Me.ReportDefinition.Sections(2)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property grpDocRelazioneH2 As Section
		Get
			Return Me.ReportDefinition.Sections(3)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property grpDocRelazioneH3 As Section
		Get
			Return Me.ReportDefinition.Sections(4)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property grpDocRelazioneH4 As Section
		Get
			Return Me.ReportDefinition.Sections(5)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property grpDocRelazioneH4Allegati As Section
		Get
			Return Me.ReportDefinition.Sections(6)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazionePremessa As Section
		Get
			Return Me.ReportDefinition.Sections(7)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazionePremessaAllegati As Section
		Get
			Return Me.ReportDefinition.Sections(8)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneQA1Title As Section
		Get
			Return Me.ReportDefinition.Sections(9)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneQA2Detail As Section
		Get
			Return Me.ReportDefinition.Sections(10)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneQA3Detail As Section
		Get
			Return Me.ReportDefinition.Sections(11)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneQB1Title As Section
		Get
			Return Me.ReportDefinition.Sections(12)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneQB2Detail As Section
		Get
			Return Me.ReportDefinition.Sections(13)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneQB3Detail As Section
		Get
			Return Me.ReportDefinition.Sections(14)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneQC1Title As Section
		Get
			Return Me.ReportDefinition.Sections(15)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneQC1Detail As Section
		Get
			Return Me.ReportDefinition.Sections(16)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP24TitleDetail As Section
		Get
			' P24 has only title, RtfA and Allegati sections, at positions 17 to 19, so the next
			' part begins at index 20.
			Return Me.ReportDefinition.Sections(17)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP24RtfADetail As Section
		Get
			Return Me.ReportDefinition.Sections(18)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP24AllegatiDetail As Section
		Get
			Return Me.ReportDefinition.Sections(19)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneOnuPerClasseTitleDetail As Section
		Get
			Return Me.ReportDefinition.Sections(20)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP3RtfADetail As Section
		Get
			Return Me.ReportDefinition.Sections(21)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP3AllegatiDetail As Section
		Get
			Return Me.ReportDefinition.Sections(22)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP3AllegatiDetailSpace As Section
		Get
			Return Me.ReportDefinition.Sections(23)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneOnuPerClasseDetail As Section
		Get
			Return Me.ReportDefinition.Sections(24)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP3RtfZDetail As Section
		Get
			Return Me.ReportDefinition.Sections(25)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DetailSection1 As Section
		Get
			' A generic designer name; only its position, 26, ties it to the layout, so check it
			' against the .rpt whenever sections move.
			Return Me.ReportDefinition.Sections(26)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP4RtfADetail As Section
		Get
			Return Me.ReportDefinition.Sections(27)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP4AllegatiDetail As Section
		Get
			Return Me.ReportDefinition.Sections(28)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP4AllegatiDetailSpace As Section
		Get
			Return Me.ReportDefinition.Sections(29)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DetailSection3 As Section
		Get
			Return Me.ReportDefinition.Sections(30)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP4RtfZDetail As Section
		Get
			Return Me.ReportDefinition.Sections(31)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneOnuPerTipoContenitoreTitleDetail As Section
		Get
			Return Me.ReportDefinition.Sections(32)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP5RtfADetail As Section
		Get
			Return Me.ReportDefinition.Sections(33)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP5AllegatiDetail As Section
		Get
			Return Me.ReportDefinition.Sections(34)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP5AllegatiDetailSpace As Section
		Get
			Return Me.ReportDefinition.Sections(35)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneOnuPerTipoContenitoreDetail As Section
		Get
			Return Me.ReportDefinition.Sections(36)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP5RtfZDetail As Section
		Get
			Return Me.ReportDefinition.Sections(37)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneDipendenteTitleDetail As Section
		Get
			Return Me.ReportDefinition.Sections(38)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP6RtfADetail As Section
		Get
			Return Me.ReportDefinition.Sections(39)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP6AllegatiDetail As Section
		Get
			Return Me.ReportDefinition.Sections(40)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP6AllegatiDetailSpace As Section
		Get
			Return Me.ReportDefinition.Sections(41)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneDipendenteDetail As Section
		Get
			Return Me.ReportDefinition.Sections(42)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP6RtfZDetail As Section
		Get
			Return Me.ReportDefinition.Sections(43)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneDipendenteFormazioneTitleDetail As Section
		Get
			Return Me.ReportDefinition.Sections(44)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP7RtfADetail As Section
		Get
			Return Me.ReportDefinition.Sections(45)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP7AllegatiDetail As Section
		Get
			Return Me.ReportDefinition.Sections(46)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP7AllegatiDetailSpace As Section
		Get
			Return Me.ReportDefinition.Sections(47)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneDipendenteFormazioneDetail As Section
		Get
			Return Me.ReportDefinition.Sections(48)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP7RtfZDetail As Section
		Get
			Return Me.ReportDefinition.Sections(49)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP8TitleDetail As Section
		Get
			Return Me.ReportDefinition.Sections(50)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP8RtfADetail As Section
		Get
			Return Me.ReportDefinition.Sections(51)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP8AllegatiDetail As Section
		Get
			Return Me.ReportDefinition.Sections(52)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneControlloInternoTitleDetail As Section
		Get
			Return Me.ReportDefinition.Sections(53)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP9RtfADetail As Section
		Get
			Return Me.ReportDefinition.Sections(54)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP9AllegatiDetail As Section
		Get
			Return Me.ReportDefinition.Sections(55)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP9AllegatiDetailSpace As Section
		Get
			Return Me.ReportDefinition.Sections(56)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneControlloInternoDetail As Section
		Get
			Return Me.ReportDefinition.Sections(57)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP9RtfZDetail As Section
		Get
			Return Me.ReportDefinition.Sections(58)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneEventoParticolareTitleDetail As Section
		Get
			Return Me.ReportDefinition.Sections(59)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP10RtfADetail As Section
		Get
			Return Me.ReportDefinition.Sections(60)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP10AllegatiDetail As Section
		Get
			Return Me.ReportDefinition.Sections(61)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP10AllegatiDetailSpace As Section
		Get
			Return Me.ReportDefinition.Sections(62)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneEventoParticolareDetail As Section
		Get
			Return Me.ReportDefinition.Sections(63)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP10RtfZDetail As Section
		Get
			Return Me.ReportDefinition.Sections(64)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneDisposizioneTitleDetail As Section
		Get
			Return Me.ReportDefinition.Sections(65)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP11RtfADetail As Section
		Get
			Return Me.ReportDefinition.Sections(66)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP11AllegatiDetail As Section
		Get
			Return Me.ReportDefinition.Sections(67)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP11AllegatiDetailSpace As Section
		Get
			Return Me.ReportDefinition.Sections(68)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneDisposizioneTitle2Detail As Section
		Get
			Return Me.ReportDefinition.Sections(69)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneDisposizioneDetail As Section
		Get
			Return Me.ReportDefinition.Sections(70)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP11RtfZDetail As Section
		Get
			Return Me.ReportDefinition.Sections(71)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP12TitleDetail As Section
		Get
			Return Me.ReportDefinition.Sections(72)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP12RtfADetail As Section
		Get
			Return Me.ReportDefinition.Sections(73)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP12AllegatiDetail As Section
		Get
			Return Me.ReportDefinition.Sections(74)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DocRelazioneP12Footer As Section
		Get
			' The P12 footer at 75 is followed by the F131 to F134 title and table sections at
			' positions 76 to 82.
			Return Me.ReportDefinition.Sections(75)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property grpDocRelazioneF131Title As Section
		Get
			Return Me.ReportDefinition.Sections(76)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property grpDocRelazioneF131Table As Section
		Get
			Return Me.ReportDefinition.Sections(77)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property grpDocRelazioneF132Title As Section
		Get
			Return Me.ReportDefinition.Sections(78)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property grpDocRelazioneF132Table As Section
		Get
			Return Me.ReportDefinition.Sections(79)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property grpDocRelazioneF133Title As Section
		Get
			Return Me.ReportDefinition.Sections(80)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property grpDocRelazioneF133Table As Section
		Get
			Return Me.ReportDefinition.Sections(81)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property grpDocRelazioneF134Title As Section
		Get
			Return Me.ReportDefinition.Sections(82)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property grpDocRelazioneF1 As Section
		Get
			' F1 and F2 sit at 83 and 84, after the group tables and before the report footer at
			' 85.
			Return Me.ReportDefinition.Sections(83)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property grpDocRelazioneF2 As Section
		Get
			Return Me.ReportDefinition.Sections(84)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property ReportF As Section
		Get
			Return Me.ReportDefinition.Sections(85)
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property pageF1 As Section
		Get
			' This is the highest position used, so the layout needs at least 87 sections for
			' every property here to resolve.
			Return Me.ReportDefinition.Sections(86)
		End Get
	End Property

#End Region

#End Region

	''' <summary>
	''' The ReportClassHelper object assigned to this report.
	''' </summary>
	''' <value>The ReportClassHelper object.</value>
	''' <returns>Returns the ReportClassHelper object for this report.</returns>
	Public ReadOnly Property Helper() As clReportClassHelper
		Get
			' Built on first read with this report passed in, and the same instance is returned on
			' later reads. Whatever the helper holds is therefore shared by AutoTranslate,
			' ExecuteQuery and Parameter.
			If cHelper Is Nothing Then cHelper = New clReportClassHelper(Me)
			Return cHelper
		End Get
	End Property

	''' <summary>
	''' Translate the report.
	''' </summary>
	''' <returns>Boolean - True if translating the report succeeds, otherwise False.</returns>
	Public Function AutoTranslate() As Boolean Implements IReportWithExtendedFunctions.AutoTranslate
		' Delegates entirely to the helper; this class contains no translation logic of its own.
		Return Me.Helper.TranslateReport()
	End Function

	''' <summary>
	''' Fill the report source.
	''' </summary>
	''' <returns>Boolean - True if filling the report succeeds, otherwise False.</returns>
	Public Function ExecuteQuery() As Boolean Implements IReportWithExtendedFunctions.ExecuteQuery
		' Any exception in the copy steps is logged and turned into False. Tables filled before
		' the failure keep their rows, and because each step below runs only on an empty table, a
		' retry fills just the tables that are still empty.
		Try
			' Stays False unless the context parameter and the data set both have the expected
			' types. It becomes True after all table steps, even if the context holds no rows at
			' all.
			Dim bResult As Boolean = False

			'//--- Data source
			Dim oDataSource As DataSet = Me.Helper.DataSetSource

			'//--- Retrieve Parameters
			Dim oParameter As Object = Me.Helper.ReportParameter(enDefaultReportParameters.Context.ToString())

			'//--- Check Data Set and fill it
			If oParameter IsNot Nothing AndAlso TypeOf (oParameter) Is adrman AndAlso oDataSource IsNot Nothing AndAlso TypeOf (oDataSource) Is adrmanDataSet Then
				'//--- Typing
				Dim cAM As adrman = CType(oParameter, adrman)
				' This branch is reached only when the parameter named
				' enDefaultReportParameters.Context.ToString() is an adrman and the helper's
				' DataSetSource is an adrmanDataSet. Parameter must therefore be set to the
				' context before ExecuteQuery is called, or the method returns False without
				' filling anything.
				Dim cDS As adrmanDataSet = CType(oDataSource, adrmanDataSet)

				'//--- Laydown the context data
				If cDS.Doc.Rows.Count = 0 Then
					' Every block below runs only if its target table is empty, so rows loaded
					' earlier, by a previous call or by another caller, are kept and never
					' duplicated. The projection maps Nothing text to String.Empty column by
					' column, so those report fields receive an empty string rather than a null.
					' Doc and Azienda are the only sources copied without an Order By.
					Dim qDoc As Object = From doc In cAM.Doc.Local Select GUID = doc.GUID, GUIDP_Azienda = doc.GUIDP_Azienda, GUIDP_Consulente = doc.GUIDP_Consulente, Stato = If(doc.Stato Is Nothing, String.Empty, doc.Stato), dtDoc = doc.dtDoc, Tipo = If(doc.Tipo Is Nothing, String.Empty, doc.Tipo), CI = If(doc.CI Is Nothing, String.Empty, doc.CI), Revisione = If(doc.Revisione Is Nothing, String.Empty, doc.Revisione), DS = If(doc.DS Is Nothing, String.Empty, doc.DS)
					' The query is passed as Object, so a projection that no longer fits the
					' target table shows up only at run time, inside the Try.
					DataSetLinqOperators.CopyToDataTable(qDoc, cDS.Doc, LoadOption.PreserveChanges)
				End If
				If cDS.fraBLOB.Rows.Count = 0 Then
					' Sorted by CI and then Tipo after Nothing is mapped to String.Empty, so a
					' blob without CI sorts before those that have one, and within a CI a missing
					' Tipo sorts first. A missing SYS becomes False and a missing Localizzazione
					' becomes "IT", while Anteprima and Oggetto are copied unchanged, nulls
					' included.
					Dim qBlob As Object = From blob In cAM.fraBLOB.Local Order By If(blob.CI Is Nothing, String.Empty, blob.CI), If(blob.Tipo Is Nothing, String.Empty, blob.Tipo) Select GUID = blob.GUID, Tipo = If(blob.Tipo Is Nothing, String.Empty, blob.Tipo), CI = If(blob.CI Is Nothing, String.Empty, blob.CI), DS = If(blob.DS Is Nothing, String.Empty, blob.DS), SYS = If(blob.SYS Is Nothing, CType(False, Boolean?), blob.SYS), Note = If(blob.Note Is Nothing, String.Empty, blob.Note), Anteprima = blob.Anteprima, Oggetto = blob.Oggetto, Localizzazione = If(blob.Localizzazione Is Nothing, "IT", blob.Localizzazione)
					DataSetLinqOperators.CopyToDataTable(qBlob, cDS.fraBLOB, LoadOption.PreserveChanges)
				End If
				If cDS.relItemFraBLOB.Rows.Count = 0 Then
					' Links items to blobs, ordered by GUIDP_Item and then Ordine so that each
					' item's blobs are inserted in sequence. Only DS is null-mapped here; the keys
					' and Ordine are copied as they are.
					Dim qRelBlob As Object = From relblob In cAM.relItemFraBlob.Local Order By relblob.GUIDP_Item, relblob.Ordine Select GUIDP_Item = relblob.GUIDP_Item, GUIDP_fraBLOB = relblob.GUIDP_fraBLOB, Ordine = relblob.Ordine, DS = If(relblob.DS Is Nothing, String.Empty, relblob.DS)
					DataSetLinqOperators.CopyToDataTable(qRelBlob, cDS.relItemFraBLOB, LoadOption.PreserveChanges)
				End If
				If cDS.DocRevisione.Rows.Count = 0 Then
					' Ordered by document, then by localization with Nothing treated as "IT", then
					' by Ordine with Nothing treated as 0. The same defaults are written into the
					' Localizzazione and Ordine columns, so a revision without Ordine both sorts
					' and is stored as 0.
					Dim qRevisione As Object = From rev In cAM.DocRevisione.Local Order By rev.GUIDP_Doc, If(rev.Localizzazione Is Nothing, "IT", rev.Localizzazione), If(rev.Ordine Is Nothing, 0, rev.Ordine) Select GUID = rev.GUID, GUIDP_Doc = rev.GUIDP_Doc, dtRevisione = rev.dtRevisione, CI = If(rev.CI Is Nothing, String.Empty, rev.CI), DS = If(rev.DS Is Nothing, String.Empty, rev.DS), Firma = If(rev.Firma Is Nothing, String.Empty, rev.Firma), Ordine = If(rev.Ordine Is Nothing, 0, rev.Ordine), Localizzazione = If(rev.Localizzazione Is Nothing, "IT", rev.Localizzazione)
					DataSetLinqOperators.CopyToDataTable(qRevisione, cDS.DocRevisione, LoadOption.PreserveChanges)
				End If
				'---
				If cDS.Azienda.Rows.Count = 0 Then
					' Company rows have no ordering. A missing Stato becomes "ABI" rather than an
					' empty string, and GUID_Logo is copied as it is, null included.
					Dim qAzienda As Object = From azienda In cAM.Azienda.Local Select GUID = azienda.GUID, Stato = If(azienda.Stato Is Nothing, "ABI", azienda.Stato), NomeImpresa = If(azienda.NomeImpresa Is Nothing, String.Empty, azienda.NomeImpresa), CapoImpresa = If(azienda.CapoImpresa Is Nothing, String.Empty, azienda.CapoImpresa), PIVA = If(azienda.PIVA Is Nothing, String.Empty, azienda.PIVA), MTCT = If(azienda.MTCT Is Nothing, String.Empty, azienda.MTCT), Tel = If(azienda.Tel Is Nothing, String.Empty, azienda.Tel), Fax = If(azienda.Fax Is Nothing, String.Empty, azienda.Fax), Sito = If(azienda.Sito Is Nothing, String.Empty, azienda.Sito), Email = If(azienda.Email Is Nothing, String.Empty, azienda.Email), GUID_Logo = azienda.GUID_Logo
					DataSetLinqOperators.CopyToDataTable(qAzienda, cDS.Azienda, LoadOption.PreserveChanges)
				End If
				If cDS.DocRelazione.Rows.Count = 0 Then
					' Gives one header row per report, ordered by document and by the raw
					' Localizzazione, while the stored column defaults a missing value to "IT".
					' A_FlagSecurity and B_FlagInterno become False when missing, text becomes
					' String.Empty, and the dates, flagConsegnaImpresa and flagConsegnaAutorita
					' stay nullable. The trailing Count columns count each child navigation
					' collection of the entity, not the child tables filled further down.
					Dim qRelazione As Object = From relazione In cAM.DocRelazione.Local Order By relazione.GUIDP_Doc, relazione.Localizzazione Select GUID = relazione.GUID, GUIDP_Doc = relazione.GUIDP_Doc, A_NomeImpresa = If(relazione.A_NomeImpresa Is Nothing, String.Empty, relazione.A_NomeImpresa), A_Indirizzo = If(relazione.A_Indirizzo Is Nothing, String.Empty, relazione.A_Indirizzo), A_CapoImpresa = If(relazione.A_CapoImpresa Is Nothing, String.Empty, relazione.A_CapoImpresa), A_MCMT = If(relazione.A_MCMT Is Nothing, String.Empty, relazione.A_MCMT), A_FlagSecurity = If(relazione.A_FlagSecurity Is Nothing, CType(False, Boolean?), relazione.A_FlagSecurity), B_Nominativo = If(relazione.B_Nominativo Is Nothing, String.Empty, relazione.B_Nominativo), B_Indirizzo = If(relazione.B_Indirizzo Is Nothing, String.Empty, relazione.B_Indirizzo), B_FlagInterno = If(relazione.B_FlagInterno Is Nothing, CType(False, Boolean?), relazione.B_FlagInterno), B_CFP = If(relazione.B_CFP Is Nothing, String.Empty, relazione.B_CFP), B_CFPRilasciato = If(relazione.B_CFPRilasciato Is Nothing, String.Empty, relazione.B_CFPRilasciato), B_dtInizio = relazione.B_dtInizio, B_dtScadenza = relazione.B_dtScadenza, B_dtInizioMandato = relazione.B_dtInizioMandato, C_dtInizio = relazione.C_dtInizio, C_dtFine = relazione.C_dtFine, C_dtScadenza = relazione.C_dtScadenza, C_dtConsegnaDirezione = relazione.C_dtConsegnaDirezione, C_dtRicevuta = relazione.C_dtRicevuta, C_ConoscenzaDirezione = If(relazione.C_ConoscenzaDirezione Is Nothing, String.Empty, relazione.C_ConoscenzaDirezione), flagConsegnaImpresa = relazione.flagConsegnaImpresa, flagConsegnaAutorita = relazione.flagConsegnaAutorita, MezzoConsegna = If(relazione.MezzoConsegna Is Nothing, String.Empty, relazione.MezzoConsegna), NoteConsegna = If(relazione.NoteConsegna Is Nothing, String.Empty, relazione.NoteConsegna), Localizzazione = If(relazione.Localizzazione Is Nothing, "IT", relazione.Localizzazione), DocRelazioneControlloInternoCount = relazione.DocRelazioneControlloInterno.Count, DocRelazioneDipendenteCount = relazione.DocRelazioneDipendente.Count, DocRelazioneDipendenteFormazioneCount = relazione.DocRelazioneDipendenteFormazione.Count, DocRelazioneDisposizioneCount = relazione.DocRelazioneDisposizione.Count, DocRelazioneEventoParticolareCount = relazione.DocRelazioneEventoParticolare.Count, DocRelazioneMisuraSicurezzaCount = relazione.DocRelazioneMisuraSicurezza.Count, DocRelazioneOnuPerClasseCount = relazione.DocRelazioneOnuPerClasse.Count, DocRelazioneOnuPerTipoContenitoreCount = relazione.DocRelazioneOnuPerTipoContenitore.Count, DocRelazioneRaccomandazioneCount = relazione.DocRelazioneRaccomandazione.Count, DocRelazioneVeicoloCount = relazione.DocRelazioneVeicolo.Count
					DataSetLinqOperators.CopyToDataTable(qRelazione, cDS.DocRelazione, LoadOption.PreserveChanges)
				End If
				If cDS.DocRelazioneOnuPerClasse.Rows.Count = 0 Then
					' GUIDP_DocRelazione is filled from the entity's GUIDP_Doc, as in every child
					' table below. A missing Qta becomes a Decimal? zero, while Ordine and CERDS
					' are copied unchanged.
					Dim qOnuPerClasse As Object = From riga In cAM.DocRelazioneOnuPerClasse.Local Order By riga.GUIDP_Doc, riga.Ordine Select GUID = riga.GUID, GUIDP_DocRelazione = riga.GUIDP_Doc, ONUDS = If(riga.ONUDS Is Nothing, String.Empty, riga.ONUDS), Classe_CI = If(riga.Classe_CI Is Nothing, String.Empty, riga.Classe_CI), Trasporto_Tipo = If(riga.Trasporto_Tipo Is Nothing, String.Empty, riga.Trasporto_Tipo), TrasportoRiga_Tipo = If(riga.TrasportoRiga_Tipo Is Nothing, String.Empty, riga.TrasportoRiga_Tipo), Qta = If(riga.Qta Is Nothing, CType(0D, Decimal?), riga.Qta), TipoUM_CI = If(riga.TipoUM_CI Is Nothing, String.Empty, riga.TipoUM_CI), DS = If(riga.DS Is Nothing, String.Empty, riga.DS), Ordine = riga.Ordine, CERDS = riga.CERDS
					DataSetLinqOperators.CopyToDataTable(qOnuPerClasse, cDS.DocRelazioneOnuPerClasse, LoadOption.PreserveChanges)
				End If
				If cDS.DocRelazioneOnuPerTipoContenitore.Rows.Count = 0 Then
					' A missing Qta or AnnoCreazione becomes 0, so a zero year stands for a year
					' that was not recorded. Contenitore_flagOmologato is copied unchanged.
					Dim qOnuPerTipoContenitore As Object = From riga In cAM.DocRelazioneOnuPerTipoContenitore.Local Order By riga.GUIDP_Doc, riga.Ordine Select GUID = riga.GUID, GUIDP_DocRelazione = riga.GUIDP_Doc, TipoContenitore_DS = If(riga.TipoContenitore_DS Is Nothing, String.Empty, riga.TipoContenitore_DS), Qta = If(riga.Qta Is Nothing, CType(0D, Decimal?), riga.Qta), TipoUM_CI = If(riga.TipoUM_CI Is Nothing, String.Empty, riga.TipoUM_CI), Contenitore_flagOmologato = riga.Contenitore_flagOmologato, AnnoCreazione = If(riga.AnnoCreazione Is Nothing, CType(0, Integer?), riga.AnnoCreazione), Contenitore_DS = If(riga.Contenitore_DS Is Nothing, String.Empty, riga.Contenitore_DS), Ordine = riga.Ordine
					DataSetLinqOperators.CopyToDataTable(qOnuPerTipoContenitore, cDS.DocRelazioneOnuPerTipoContenitore, LoadOption.PreserveChanges)
				End If
				'--- Dipendenti
				If cDS.DocRelazioneDipendenteView.Rows.Count = 0 Then
					' Fills the employee view with one row per source row and sets the three
					' Dipendente_NominativoC columns to String.Empty. In the shown code those
					' columns are filled only by proOrderRowsForCR, which writes rows of this same
					' table type.
					Dim qDipendente As Object = From riga In cAM.DocRelazioneDipendente.Local Order By riga.GUIDP_Doc, riga.Ordine Select GUID = riga.GUID, GUIDP_DocRelazione = riga.GUIDP_Doc, TipoMansione_DS = If(riga.TipoMansione_DS Is Nothing, String.Empty, riga.TipoMansione_DS), Dipendente_NominativoC0 = String.Empty, Dipendente_NominativoC1 = String.Empty, Dipendente_NominativoC2 = String.Empty, Dipendente_Nominativo = If(riga.Dipendente_Nominativo Is Nothing, String.Empty, riga.Dipendente_Nominativo), DS = If(riga.DS Is Nothing, String.Empty, riga.DS), Ordine = riga.Ordine
					DataSetLinqOperators.CopyToDataTable(qDipendente, cDS.DocRelazioneDipendenteView, LoadOption.PreserveChanges)
				End If
				If cDS.DocRelazioneDipendenteFormazione.Rows.Count = 0 Then
					' Missing training text becomes String.Empty and a missing Durata becomes 0,
					' while the start date keeps its null.
					Dim qFormazione As Object = From riga In cAM.DocRelazioneDipendenteFormazione.Local Order By riga.GUIDP_Doc, riga.Ordine Select GUID = riga.GUID, GUIDP_DocRelazione = riga.GUIDP_Doc, Dipendente_Nominativo = If(riga.Dipendente_Nominativo Is Nothing, String.Empty, riga.Dipendente_Nominativo), TipoMansione_DS = If(riga.TipoMansione_DS Is Nothing, String.Empty, riga.TipoMansione_DS), Dipendente_FormazioneBase = If(riga.Dipendente_FormazioneBase Is Nothing, String.Empty, riga.Dipendente_FormazioneBase), DipendenteFormazione_Aggiornamento = If(riga.DipendenteFormazione_Aggiornamento Is Nothing, String.Empty, riga.DipendenteFormazione_Aggiornamento), DipendenteFormazione_Contenuto = If(riga.DipendenteFormazione_Contenuto Is Nothing, String.Empty, riga.DipendenteFormazione_Contenuto), DipendenteFormazione_dtInizio = If(riga.DipendenteFormazione_dtInizio, Nothing), DipendenteFormazione_Durata = If(riga.DipendenteFormazione_Durata Is Nothing, 0, riga.DipendenteFormazione_Durata), Ordine = riga.Ordine
					DataSetLinqOperators.CopyToDataTable(qFormazione, cDS.DocRelazioneDipendenteFormazione, LoadOption.PreserveChanges)
				End If
				If cDS.DocRelazioneDisposizione.Rows.Count = 0 Then
					' The five provision flags and both dates are copied unchanged. Unlike most
					' text in this method, Note is left as Nothing when it is missing.
					Dim qDisposizione As Object = From riga In cAM.DocRelazioneDisposizione.Local Order By riga.GUIDP_Doc, riga.Ordine Select GUID = riga.GUID, GUIDP_DocRelazione = riga.GUIDP_Doc, CI = If(riga.CI Is Nothing, String.Empty, riga.CI), Tipo = If(riga.Tipo Is Nothing, String.Empty, riga.Tipo), DS = If(riga.DS Is Nothing, String.Empty, riga.DS), flagApplicabile = riga.flagApplicabile, flagNonApplicabile = riga.flagNonApplicabile, flagVerificato = riga.flagVerificato, flagNonVerificato = riga.flagNonVerificato, flagModifiche = riga.flagModifiche, dtFine = riga.dtFine, dtScadenza = riga.dtScadenza, Note = If(riga.Note Is Nothing, Nothing, riga.Note), Ordine = riga.Ordine
					DataSetLinqOperators.CopyToDataTable(qDisposizione, cDS.DocRelazioneDisposizione, LoadOption.PreserveChanges)
				End If
				If cDS.DocRelazioneControlloInterno.Rows.Count = 0 Then
					' Internal checks map text to String.Empty and leave the date nullable, with
					' rows in Ordine order within each document.
					Dim qControlloInterno As Object = From riga In cAM.DocRelazioneControlloInterno.Local Order By riga.GUIDP_Doc, riga.Ordine Select GUID = riga.GUID, GUIDP_DocRelazione = riga.GUIDP_Doc, ControlloInterno_dtInizio = If(riga.ControlloInterno_dtInizio, Nothing), ControlloInterno_Processo = If(riga.ControlloInterno_Processo Is Nothing, String.Empty, riga.ControlloInterno_Processo), ControlloInterno_Esito = If(riga.ControlloInterno_Esito Is Nothing, String.Empty, riga.ControlloInterno_Esito), ControlloInterno_Misure = If(riga.ControlloInterno_Misure Is Nothing, String.Empty, riga.ControlloInterno_Misure), Ordine = riga.Ordine
					DataSetLinqOperators.CopyToDataTable(qControlloInterno, cDS.DocRelazioneControlloInterno, LoadOption.PreserveChanges)
				End If
				If cDS.DocRelazioneEventoParticolare.Rows.Count = 0 Then
					' Every descriptive text field of a special event defaults to String.Empty,
					' while the start date keeps its null.
					Dim qEventoParticolare As Object = From riga In cAM.DocRelazioneEventoParticolare.Local Order By riga.GUIDP_Doc, riga.Ordine Select GUID = riga.GUID, GUIDP_DocRelazione = riga.GUIDP_Doc, TipoEventoParticolare_DS = If(riga.TipoEventoParticolare_DS Is Nothing, String.Empty, riga.TipoEventoParticolare_DS), EventoParticolare_dtInizio = If(riga.EventoParticolare_dtInizio, Nothing), EventoParticolare_Luogo = If(riga.EventoParticolare_Luogo Is Nothing, String.Empty, riga.EventoParticolare_Luogo), EventoParticolare_Dinamica = If(riga.EventoParticolare_Dinamica Is Nothing, String.Empty, riga.EventoParticolare_Dinamica), EventoParticolare_Causa = If(riga.EventoParticolare_Causa Is Nothing, String.Empty, riga.EventoParticolare_Causa), EventoParticolare_Conseguenze = If(riga.EventoParticolare_Conseguenze Is Nothing, String.Empty, riga.EventoParticolare_Conseguenze), RelazioneIncidente = If(riga.RelazioneIncidente Is Nothing, String.Empty, riga.RelazioneIncidente), Ordine = riga.Ordine
					DataSetLinqOperators.CopyToDataTable(qEventoParticolare, cDS.DocRelazioneEventoParticolare, LoadOption.PreserveChanges)
				End If
				If cDS.DocRelazioneMisuraSicurezza.Rows.Count = 0 Then
					' All three security-measure dates stay nullable; only the description gets a
					' default.
					Dim qMisuraSicurezza As Object = From riga In cAM.DocRelazioneMisuraSicurezza.Local Order By riga.GUIDP_Doc, riga.Ordine Select GUID = riga.GUID, GUIDP_DocRelazione = riga.GUIDP_Doc, MisuraSicurezza_DS = If(riga.MisuraSicurezza_DS Is Nothing, String.Empty, riga.MisuraSicurezza_DS), MisuraSicurezza_dtInizio = If(riga.MisuraSicurezza_dtInizio, Nothing), MisuraSicurezza_dtFine = If(riga.MisuraSicurezza_dtFine, Nothing), MisuraSicurezza_dtControllo = If(riga.MisuraSicurezza_dtControllo, Nothing), Ordine = riga.Ordine
					DataSetLinqOperators.CopyToDataTable(qMisuraSicurezza, cDS.DocRelazioneMisuraSicurezza, LoadOption.PreserveChanges)
				End If
				If cDS.DocRelazioneRaccomandazione.Rows.Count = 0 Then
					' The CI column is filled from the entity's DS value, and a missing Tipo
					' defaults to "R".
					Dim qRaccomandazione As Object = From riga In cAM.DocRelazioneRaccomandazione.Local Order By riga.GUIDP_Doc, riga.Ordine Select GUID = riga.GUID, GUIDP_DocRelazione = riga.GUIDP_Doc, CI = If(riga.DS Is Nothing, String.Empty, riga.DS), Tipo = If(riga.Tipo Is Nothing, "R", riga.Tipo), Ordine = riga.Ordine
					DataSetLinqOperators.CopyToDataTable(qRaccomandazione, cDS.DocRelazioneRaccomandazione, LoadOption.PreserveChanges)
				End If
				If cDS.DocRelazioneVeicolo.Rows.Count = 0 Then
					' A missing AnnoCreazione becomes 0 and the vehicle text fields become
					' String.Empty.
					Dim qVeicolo As Object = From riga In cAM.DocRelazioneVeicolo.Local Order By riga.GUIDP_Doc, riga.Ordine Select GUID = riga.GUID, GUIDP_DocRelazione = riga.GUIDP_Doc, Veicolo_CI = If(riga.Veicolo_CI Is Nothing, String.Empty, riga.Veicolo_CI), TipoVeicolo_DS = If(riga.TipoVeicolo_DS Is Nothing, String.Empty, riga.TipoVeicolo_DS), AnnoCreazione = If(riga.AnnoCreazione Is Nothing, CType(0, Integer?), riga.AnnoCreazione), Veicolo_Marca = If(riga.Veicolo_Marca Is Nothing, String.Empty, riga.Veicolo_Marca), Veicolo_DS = If(riga.Veicolo_DS Is Nothing, String.Empty, riga.Veicolo_DS), Veicolo_Targa = If(riga.Veicolo_Targa Is Nothing, String.Empty, riga.Veicolo_Targa), Ordine = riga.Ordine
					DataSetLinqOperators.CopyToDataTable(qVeicolo, cDS.DocRelazioneVeicolo, LoadOption.PreserveChanges)
				End If

				'//--- Done
				bResult = True

			End If

			'//--- Done
			Return bResult

		Catch ex As Exception
			' Logged through the application's global logger. The caller sees only False, so the
			' log is the only record of the cause.
			Jallavik.Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
			' This is the same False the type check yields, so a False result alone does not show
			' whether the input was rejected or the copy failed.
			Return False
		End Try
	End Function

	''' <summary>
	''' Return parameter value by providing parameter name as a string.
	''' </summary>
	''' <value>The parameter name.</value>
	''' <returns>Returns the value of the particular parameter.</returns>
	Public Property Parameter(ByVal sName As String) As Object Implements IReportWithExtendedFunctions.Parameter
		Get
			' Reads and writes go through the helper's ReportParameter. ExecuteQuery reads the
			' entry named enDefaultReportParameters.Context.ToString().
			Return Me.Helper.ReportParameter(sName)
		End Get
		Set(ByVal value As Object)
			' Setting a value under the Context name is how a caller supplies the adrman that
			' ExecuteQuery copies from.
			Me.Helper.ReportParameter(sName) = value
		End Set
	End Property

	''' <summary>
	''' Return a supported function as a numeric value calculated as a sum of the <see cref="enReportExtendedFunctionType" /> items.
	''' </summary>
	''' <returns>Returns the functions supported by this report.</returns>
	Public ReadOnly Property SupportedFunctions() As enReportExtendedFunctionType Implements IReportWithExtendedFunctions.SupportedFunctions
		Get
			' Bit flags combined with Or, advertising AutoTranslate and QueryGenerator. A caller
			' that masks this value with And against any other flag gets zero.
			Return (enReportExtendedFunctionType.AutoTranslate Or enReportExtendedFunctionType.QueryGenerator)
		End Get
	End Property

	''' <summary>
	''' Invoke a custom method by providing its name as a string.
	''' </summary>
	''' <returns>Always False: this report has no custom methods.</returns>
	Public Function EvokeCustomMethod(ByVal sMethodName As String) As Boolean Implements IReportWithExtendedFunctions.EvokeCustomMethod
		Return False
	End Function

	''' <summary>
	''' Order some row with CrystalReport logic and variables.
	''' </summary>
	Protected Overridable Sub proOrderRowsForCR(ByRef cContext As adrman, ByRef tableTarget As adrmanDataSet.DocRelazioneDipendenteViewDataTable)
		' Builds the grouped employee layout. Source rows sorted by document, job and Ordine are
		' folded so that each run of the same trimmed TipoMansione_DS within a document becomes
		' one view row. That row's C1, C2 or C0 column gathers the names, chosen by Colonna. When
		' the document changes, and once more after the loop, a "Totale" row records how many
		' names went into each column.
		Try
			'//--- Definizione delle variabili
			Dim nTot As Integer = 0
			' _C1 and _C2 count the names placed in columns 1 and 2 for the current document, and
			' nTot counts the rest; all three are reset when a total row is written.
			Dim _C1 As Integer = 0
			Dim _C2 As Integer = 0
			' Job of the current group. String.Empty forces a new view row for the first valid row
			' of each document.
			Dim sTipoMansione As String = String.Empty
			' Document whose rows are being accumulated; Guid.Empty means no row has been read
			' yet.
			Dim guidDocRelazione As Guid = Guid.Empty
			' The view row that receives names for the current job. It is always assigned before
			' use, because sTipoMansione starts empty and is reset on each document change, and a
			' row is only processed when its job is non-empty.
			Dim rowProc As adrmanDataSet.DocRelazioneDipendenteViewRow = Nothing

			'//--- Ordinamento delle righe
			For Each rowOrig As Entities.Main.DocRelazioneDipendente In (From riga In cContext.DocRelazioneDipendente.Local Order By riga.GUIDP_Doc, riga.TipoMansione_DS, riga.Ordine).ToArray

				'//--- Iterazione della cella corrente
				Dim sItemTipoMansione As String = If(rowOrig.TipoMansione_DS Is Nothing, String.Empty, rowOrig.TipoMansione_DS.Trim)
				' Both values are trimmed, so a job or name made only of spaces counts as empty.
				' Such a row adds nothing to any counter, but the document-change check below
				' still runs for it.
				Dim sItemNominativo As String = If(rowOrig.Dipendente_Nominativo Is Nothing, String.Empty, rowOrig.Dipendente_Nominativo.Trim)
				' Kept separately because it is compared with guidDocRelazione before the row
				' is processed.
				Dim guidOrigDoc As Guid = rowOrig.GUIDP_Doc
				'
				'//--- Inizializza il GUID corrente
				If guidDocRelazione = Guid.Empty Then guidDocRelazione = guidOrigDoc
				'
				'//--- Aggiunta riga Totale
				If guidDocRelazione <> guidOrigDoc Then
					' The total row for the previous document is written only if at least one name
					' was counted, so a document whose rows were all skipped gets no Totale row.
					' Resetting the counters only here is enough, because they are already zero
					' otherwise.
					If (nTot + _C1 + _C2) > 0 Then
						' Crea nuova riga speciale
						Dim rowTot As adrmanDataSet.DocRelazioneDipendenteViewRow = tableTarget.NewDocRelazioneDipendenteViewRow
						' The total row gets a fresh GUID because it has no source entity. Its
						' counts go into the same name columns the job rows use, so C0 to C2 hold
						' names on job rows and numbers on the Totale row.
						rowTot.GUID = Guid.NewGuid
						rowTot.GUIDP_DocRelazione = guidDocRelazione
						rowTot.TipoMansione_DS = "Totale"
						rowTot.Dipendente_NominativoC0 = nTot
						rowTot.Dipendente_NominativoC1 = _C1
						rowTot.Dipendente_NominativoC2 = _C2
						tableTarget.AddDocRelazioneDipendenteViewRow(rowTot)
						'
						nTot = 0
						_C1 = 0
						_C2 = 0
					End If
					' Resetting the job makes the next document start a new view row, even if its
					' first job equals the last job of the previous document.
					sTipoMansione = String.Empty
					guidDocRelazione = guidOrigDoc
				End If
				'//--- Check the row
				If Not String.IsNullOrEmpty(sItemTipoMansione) AndAlso Not String.IsNullOrEmpty(sItemNominativo) Then
					'//--- Elabora la riga
					If sTipoMansione <> sItemTipoMansione Then
						' Example: document A has rows (M1, X, Colonna 1), (M1, Y, Colonna 0) and
						' (M2, Z, Colonna 2). M1 creates a row with C1 = X, and Y is added to that
						' row's C0. M2 creates a second row with C2 = Z. When the next document
						' starts, or after the loop, a Totale row is added for A with C0 = 1, C1 =
						' 1 and C2 = 1.
						sTipoMansione = sItemTipoMansione
						'--- Nuova riga per la mansione corrente
						rowProc = tableTarget.NewDocRelazioneDipendenteViewRow
						' The view row reuses the GUID of the first source row of its job group;
						' later rows in the group add names but no new row.
						rowProc.GUID = rowOrig.GUID
						rowProc.GUIDP_DocRelazione = guidOrigDoc
						rowProc.TipoMansione_DS = sItemTipoMansione
						tableTarget.AddDocRelazioneDipendenteViewRow(rowProc)
					End If
					'//--- Gestisco i 3 casi disponibili
					Select Case rowOrig.Colonna
						' Colonna 1 and 2 select their own columns; every other value falls to
						' Case Else and is counted in nTot.
						Case 1
							' If the column is still null, the name is assigned; otherwise it is
							' appended after Environment.NewLine, so each column lists one name
							' per line.
							_C1 += 1
							'
							If rowProc.IsDipendente_NominativoC1Null Then rowProc.Dipendente_NominativoC1 = sItemNominativo Else rowProc.Dipendente_NominativoC1 += Environment.NewLine + sItemNominativo
						Case 2
							_C2 += 1
							'
							If rowProc.IsDipendente_NominativoC2Null Then rowProc.Dipendente_NominativoC2 = sItemNominativo Else rowProc.Dipendente_NominativoC2 += Environment.NewLine + sItemNominativo
						Case Else
							' nTot counts column 0 and any unrecognised Colonna value together,
							' which is why the total row writes it into C0.
							nTot += 1
							'
							If rowProc.IsDipendente_NominativoC0Null Then rowProc.Dipendente_NominativoC0 = sItemNominativo Else rowProc.Dipendente_NominativoC0 += Environment.NewLine + sItemNominativo
					End Select
				End If
			Next

			'//--- Aggiunta riga Totale finale
			If guidDocRelazione <> Guid.Empty AndAlso (nTot + _C1 + _C2) > 0 Then
				' Final flush for the last document, which has no following row to trigger the
				' branch inside the loop. With no source rows at all, guidDocRelazione is still
				' Guid.Empty and nothing is added.
				Dim rowTot As adrmanDataSet.DocRelazioneDipendenteViewRow = tableTarget.NewDocRelazioneDipendenteViewRow
				rowTot.GUID = Guid.NewGuid
				rowTot.GUIDP_DocRelazione = guidDocRelazione
				rowTot.TipoMansione_DS = "Totale"
				rowTot.Dipendente_NominativoC0 = nTot
				rowTot.Dipendente_NominativoC1 = _C1
				rowTot.Dipendente_NominativoC2 = _C2
				tableTarget.AddDocRelazioneDipendenteViewRow(rowTot)
			End If
			'
		Catch ex As Exception
			' Errors are only logged. Because the Sub returns nothing, the caller cannot tell a
			' partial result from a complete one, and any rows added before the failure stay in
			' tableTarget.
			Jallavik.Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
		End Try
	End Sub

End Class
