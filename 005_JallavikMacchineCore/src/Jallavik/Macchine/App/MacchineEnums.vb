' Values that the code compares against stored data take the values of
' the data (the Byte columns Applicabile and Conforme of the risk assessment rows, the authorization
' values of 017). The identifiers of messages, events and authorizations are keys of the program's
' event and authorization libraries: each has a number of its own.

''' <summary>Applicability of a norm or requirement (the Byte column Applicabile; 0: not yet assessed).</summary>
''' The debugger of the schede reads a selection formula on 1 as Applicabile and on 255 as the other answer.
Public Enum enNormaApplicabile As Byte
    NonStimato = 0
    Applicabile = 1
    ApplicabileNonApplicabileNonStimato = 255
End Enum

''' <summary>Conformity of a requirement (the Byte column Conforme; 0: not yet assessed).</summary>
''' The debugger of the schede reads a selection formula on 255 as Conforme and on 1 as NonConforme.
Public Enum enNormaConformita As Byte
    NonStimato = 0
    NonConforme = 1
    Conforme = 255
End Enum

''' <summary>Applicability status of a row of the technical file's assessment.</summary>
Public Enum enFTASAppStatus As Byte
    NonStimato = 0
    Applicabile = 1
    Escluso = 2
End Enum

''' <summary>The components of a time estimate read by an IStimaParser (ValueForItem).</summary>
Public Enum enTimeStimaComponent As Integer
    Year = 0
    Month = 1
End Enum

''' <summary>Messages of the machinery program (EventMan.Generate / authorization requests).</summary>
Public Enum MacchinePredefinedMessage As Integer
    WarningFileSharingProfiloEsistente = 46001
    InfoFileSharingProfiloDaEliminare = 46002
    ErrorAutorizzazioneLivello = 46003
End Enum

''' <summary>Authorizations of the machinery program (clUtente.LibreriaAutorizzazioni).</summary>
Public Enum MacchinePredefinedAuthCodes As Integer
    FileSharingVedere = 46101
End Enum

''' <summary>Events of the logger configuration window (EventMan.Generate).</summary>
Public Enum enAppEventType As Integer
    Configurator_SingleParamStored = 46201
    Configurator_SingleParamStoredNoMatterChanged = 46202
    Configurator_UnableToStoreSingleParam = 46203
    Configurator_UnableToStoreParamBecauseConcurency = 46204
End Enum

''' <summary>Questions of the requirements tool (EventMan.Generate).</summary>
Public Enum enBaseAppEvent As Integer
    CancellaSelezioneTuttiRequisiti = 46301
    SelezionaTuttiRequisitiDocumento = 46302
End Enum

''' <summary>Authorizations on whole tables (clUtente.GetAuthorization).</summary>
Public Enum enTabelle As Integer
    Progetto = 46401
End Enum

''' <summary>Authorizations on objects (clUtente.GetAuthorization).</summary>
Public Enum enOggettoAutorizzazione As Integer
    IsReadOnlyAziende = 46501
End Enum

''' <summary>The value of an authorization for one object (ValorePerGUID): 017's enValoreAutorizzazione values.</summary>
Public Enum enAuthValue As Byte
    NonApplicata = Global.Jallavik.Framework.Users.enValoreAutorizzazione.NonApplicato
    Consentita = Global.Jallavik.Framework.Users.enValoreAutorizzazione.Consenti
    Negata = Global.Jallavik.Framework.Users.enValoreAutorizzazione.Nega
End Enum

''' <summary>Database revisions the program checks for (EventMan.DBRevisionCheck).</summary>
Public Enum enRevisioni As Integer
    Revision36 = 36
End Enum
