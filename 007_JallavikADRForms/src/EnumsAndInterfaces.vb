' Types that the document and property windows of ADR use.

''' <summary>
''' Kind of item that a window adds to the summary tab of the "new item" list (the fifth argument of a
''' window's CALVIVANWindowDescription).
''' </summary>
Public Enum enTabSummaryItemType As Byte
    Document = 1
End Enum

''' <summary>
''' A window that copies and cuts its current selection to the clipboard under its own formats, so that a
''' paste can tell its data, and a copy from a cut.
''' </summary>
Public Interface ISupportEditCopyCutCurrent
    ''' <summary>Clipboard format of the data copied from this window.</summary>
    ReadOnly Property ClipFormatCopy As String
    ''' <summary>Clipboard format of the data cut from this window.</summary>
    ReadOnly Property ClipFormatCut As String
End Interface

''' <summary>
''' IDs of ADR's messages that the windows raise through BaseApp.Current.EventMan.Generate, whose texts stand
''' in the program's message table (the EventType rows of the locale data set). The consultant's window uses
''' them for its addresses, and its sibling windows (frmProDipendente, Trasporto) the same numbers for the same
''' job: 11042 to confirm the removal of an address and 11040 when the address command fails.
''' </summary>
Public Enum enADRMessages As Integer
    Main_DataAccess_LogicError = 11040
    Main_DataAccess_DelRelConsulenteIndirizzo_Request = 11042
End Enum

''' <summary>
''' The classes of ADR documents, by the code that names them (the report manager's object, "CLA").
''' </summary>
Public Enum enADRClass As Integer
    CLA
End Enum

''' <summary>
''' Status codes of a record (its Stato column): BLO blocked, DEL deleted.
''' </summary>
Public Enum enTipoStatus As Integer
    BLO
    DEL
End Enum

''' <summary>
''' Icon indexes of the windows in the medium icon library, the same as in their CALVIVANWindowDescription.
''' </summary>
Public Enum enMediumIconType As Integer
    ControlloInterno = 83
End Enum

Namespace Icons

    ''' <summary>
    ''' Indexes of ADR's icons in the 16-pixel icon library that the property windows show in their title panel
    ''' and in the "new item" list (the library holds blank placeholders for their pictures).
    ''' </summary>
    Public Enum enCalvivanIcons16 As Integer
        IcoContenitore = 0
    End Enum

End Namespace

' In this part rather than 009: a namespace Jallavik.ADR.Reports.Enums in 009 would hide the framework's
' Reports.Enums that 009's reports name as "Enums.".
Namespace Global.Jallavik.ADR.Reports.Enums

    ''' <summary>The report parameters of ADR's own reports, besides the framework's enDefaultReportParameters.</summary>
    Public Enum enReportCustomParameters
        ''' <summary>The language the report is printed in ("en", "it" ...).</summary>
        LOCALISATION
    End Enum

End Namespace
