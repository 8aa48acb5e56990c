' Types written from their callers: report attributes of this library
' (docDC001, docFTVR2p001) give the first two where FMWReportAttribute takes the data version a report
' needs, so their members stand for the first version (0), which every database has; docFTVR1p001
' compares a card's Applicabile with the third (0 = not applicable, as the other reports test it).

''' <summary>The program's modules a report belongs to.</summary>
Public Enum enAppModules
    Macchine = 0
End Enum

''' <summary>The outputs (document kinds) a report is made for.</summary>
Public Enum enFMWReportOutputs
    DocFT = 0
End Enum

''' <summary>Whether a requirement's check-list card applies (the Applicabile column of the cards).</summary>
Public Enum enCEMFUCheckListApplicabile As Byte
    NONAPPLICABILE = 0
End Enum
