' Named constants that this part's forms use.
' Values: the message and authorization numbers that sibling forms pass as literals for the same job where there is
' one (frmCloneProgress for enuSystemMessage, frmDocVRVR1 and frmDocAS for CEM.enEvents and enMsg, frmProAzienda for
' enPrivilegioUtente, the applicability bytes read by frmDocAS for enApplicabile, enValoreAutorizzazione.Tutto for
' enTriPermessi); where none is known (marked below) a number in the style of the neighbouring authorizations.

''' <summary>Messages of the delete progress window (the same as its sibling frmCloneProgress).</summary>
Public Enum enuSystemMessage As Integer
    DatabaseCopySucceded = 2501
    DataObjectExceptionThrown = 2502
    DeleteAbort = 2503
    DatabaseCopyCanceled = 2504
End Enum

''' <summary>Messages of the documents.</summary>
Public Enum enMsg As Integer
    ''' <summary>The document has changes: save before printing "{0}" of "{1}"?</summary>
    ASK_DOC_PRINT_CHANGED = 205
End Enum

''' <summary>Applicability of a card (docFTASScheda/docFTVRScheda.Applicabile).</summary>
Public Enum enApplicabile As Byte
    NonEsaminato = 0
    SI = 1
    NO = 255
End Enum

''' <summary>Privilege of a user on an object (column Privilegio of the user lists).</summary>
Public Enum enPrivilegioUtente As Integer
    Modifica = 2
End Enum

''' <summary>Permission level compared with an authorization's value (enValoreAutorizzazione).</summary>
Public Enum enTriPermessi As Byte
    ControlloTotale = Framework.Users.enValoreAutorizzazione.Tutto
End Enum

''' <summary>
''' Authorizations of the project window. Projects follow the numbering of companies (110xx) and machines (111xx):
''' x05 select, x55 select with no company (global), x54/x74 select/update scoped to a company; the "Utente" names
''' are the same rights as listed for a user. The numbers are inferred from that pattern, not read from a caller.
''' </summary>
Public Enum enAutorizzazioneUtente As Integer
    SelectProgetto = 11205
    SelectProgettoGlobale = 11255
    SelectProgettoAzienda = 11254
    UpdateProgettoAzienda = 11274
    SelectProgettoGlobaleUtente = 11255
    SelectProgettoAziendaUtente = 11254
    UpdateProgettoGlobaleUtente = 11275
    UpdateProgettoAziendaUtente = 11274
End Enum

''' <summary>
''' Authorizations of the document windows. DocFascicoloTecnico_Win is the one the technical file window asks for
''' (12305); the two declaration-of-conformity numbers are not known from any caller and follow the FT pair
''' (12305 window, 12374 per-object).
''' </summary>
Public Enum enObjectItem As Integer
    DocFascicoloTecnico_Win = 12305
    DocFTDCDC_Win = 12405
    DocCompilatoDC_Win = 12474
End Enum

Namespace CEM

    ''' <summary>Events of the risk assessment document (the numbers frmDocVRVR1 raises for VR documents).</summary>
    Public Enum enEvents As Integer
        DocVR_ERR_SaveData = 14045
        DocVR_ERR_UpdateOther = 14046
        DocVR_ERR_UpdateConcurrency = 14047
        DocVR_Unsaved = 14050
    End Enum

End Namespace
