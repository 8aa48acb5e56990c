Imports Jallavik.Framework
Imports System.Drawing
Imports Jallavik.Framework.Reports
Imports Jallavik.Framework.Data.clDocumentSection
Imports Jallavik.Macchine

Namespace Export

#Region " Enumerazioni "

    ''' <summary>
    ''' Each value must also exist in RisorsaType. Members use odd numbers stepping by two, so a
    ''' new member needs the next odd number in both enumerations.
    ''' </summary>
    Public Enum enASFieldTypes 'As = Analisi prioristica
        'N.B: Il dominio di valori attribuiti a questa enumerazione
        'per semplicità e uniformità con la versione VB6, e che ci ha fin qui
        'assicurato sufficientemente da garantire sufficiente unicità, deve essere il
        'medesimo che si è utilizzato per l'enumerazione "RisorsaType". Ciò per non avere
        'problemi con le chiavi della collezione "ASDictionaryByField" dell'oggetto "ASDoc" del
        'documento cartello (che utilizza "ASFieldType" come chiave) .
        Tutti = 0
        CondizioneOperativa = 1
        Pericoli = 3
        Localizzazione = 5
        StimaRischio1 = 7
        Provvedimenti = 9
        Indicazioni = 11
        Segnaletica = 13
        StimaRischio2 = 15
        RischioResiduo = 17
        Note = 19
        Requisiti = 21
        Valutazione = 23
    End Enum 'Tipologie dei campi utilizzati per inserire valori nell'analisi prioristica

#End Region

End Namespace

Namespace Export.Debugger

#Region " Interfaces "

    ''' <summary>
    ''' A debugger names the document it checks through CI and ReportTitle. The Boolean results
    ''' let callers tell the two check depths apart.
    ''' </summary>
    Public Interface IDocumentDebugger

#Region " Proprietà "

        Property CI() As String
        Property ReportTitle() As String
        ' The checks' own input (the report's event, the error-code increment) and the rows they found.
        Property Parameters(ByVal sKey As String) As Object
        Property Results() As DataTable

#End Region

#Region " Funzioni "

        Function FastDebug() As Boolean
        Function FullDebug() As Boolean

#End Region

    End Interface

#End Region

End Namespace

Namespace Export.RTF

#Region " Interfaces "

#Region " IRTFExporter "

    Public Interface IRTFExporter

#Region " Properties "

        ''' <summary>
        ''' The exporter type refers to itself here, so exporters can nest. Code that walks
        ''' Parent must stop at Nothing.
        ''' </summary>
        Property Parent() As IRTFExporter
        Property Zoom() As Integer 'from client
        ''' <summary>The blob manager of the exporter; a nested exporter returns its parent's (absPreviewRTF).</summary>
        ReadOnly Property BlobManager() As Global.Jallavik.Framework.Core.clBLOBMan

#End Region

    End Interface

#End Region

#End Region

End Namespace
