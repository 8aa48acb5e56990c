Option Explicit On
Option Strict On

Imports System
Imports System.IO
Imports System.Collections.Generic
Imports System.Security.Permissions
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports Jallavik.Framework.Core
Imports System.Text

Namespace Jallavik.Framework.Users

''' <summary>
''' Rappresenta una autorizzazione, riferita ad una operazione e/o ad un oggetto, 
''' rilasciabile ad un certo utente.
''' </summary>
''' <remarks>
''' Questa classe non supporta la serializzazione xml perchè usa internamente 
''' le tabelle hash.
''' </remarks>
<Serializable()> Public Class clAutorizzazioneUtente
    Implements ICloneable
    Implements ISerializable

    ''' <summary>Identifica il massimo identificativo di un gruppo permessi.</summary>
    <NonSerialized()> Private Shared byGruppoOperazioniMassimo As Byte

#Region " Public Member "

    Public Shared Property GruppoOperazioniMassimo() As Byte
        Get
            Return clAutorizzazioneUtente.byGruppoOperazioniMassimo
        End Get
        Set(ByVal value As Byte)
            clAutorizzazioneUtente.byGruppoOperazioniMassimo = value
        End Set
    End Property

    Public Property ID() As Integer
        Get
            Return Me.iID
        End Get
        Set(ByVal Value As Integer)
            Me.iID = Value
        End Set
    End Property

    <NonSerialized()> Private iID As Integer

    ''' <summary>
    ''' Nome operazione, a scopo leggibilità.
    ''' </summary>
    Public Property Operazione() As String
        Get
            Return sOperazione
        End Get
        Set(ByVal Value As String)
            sOperazione = Value
        End Set
    End Property
    <NonSerialized()> Private sOperazione As String = String.Empty

    ''' <summary>
    ''' Descrizione completa dell'autorizzazione da mostrare in un tooltip o in un messaggio di help.
    ''' </summary>
    Public Property DS() As String
        Get
            Return sDS
        End Get
        Set(ByVal Value As String)
            sDS = Value
        End Set
    End Property
    <NonSerialized()> Private sDS As String = String.Empty

    Public Property Ruolo() As enRuoliUtente
        Get
            Return Me.byRuolo
        End Get
        Set(ByVal value As enRuoliUtente)
            Me.byRuolo = value
        End Set
    End Property
    <NonSerialized()> Private byRuolo As enRuoliUtente = enRuoliUtente.Ospite


    Public Property ValoreDefault() As enValoreAutorizzazione
        Get
            Return Me.byValoreDefault
        End Get
        Set(ByVal Value As enValoreAutorizzazione)
            Me.byValoreDefault = Value
        End Set
    End Property
    <NonSerialized()> Private byValoreDefault As enValoreAutorizzazione = enValoreAutorizzazione.NonApplicato

    ''' <summary>Il valore specifico del permesso dato ad un utente in questo caso pertanto
    ''' il ruolo viene ignorato e viene dato direttamente il valore di autorizzazione per
    ''' questo permesso.</summary>
    ''' <remarks>Il valore reale restituito dalla proprietà Valore viene calcolato su questo 
    ''' valore e sulla condizione esterna.</remarks>
    Public Property Valore() As enValoreAutorizzazione
        Get
            If ValoreCondizioneEsterna Is Nothing Then Return Me.byValore
            Dim byVCE As enValoreAutorizzazione = ValoreCondizioneEsterna.Invoke

            If byValore > byVCE Then
                Return Me.byValore
            Else
                Return byVCE
            End If
        End Get
        Set(ByVal Value As enValoreAutorizzazione)
            Me.byValore = Value
        End Set
    End Property
    <NonSerialized()> Private byValore As enValoreAutorizzazione = enValoreAutorizzazione.NonApplicato

    Public Property ValoreINT32() As Integer
        Get
            Return CType(Me.Valore, Integer)
        End Get
        Set(ByVal Value As Integer)
            If Value >= 0 And Value <= 255 Then
                Me.Valore = CType(Value, enValoreAutorizzazione)
            End If
        End Set
    End Property

    Public Property TipoAccesso() As enTipoAccesso
        Get
            Return Me.byTipoAccesso
        End Get
        Set(ByVal Value As enTipoAccesso)
            Me.byTipoAccesso = Value
        End Set
    End Property
    <NonSerialized()> Private byTipoAccesso As enTipoAccesso = enTipoAccesso.ReadOnlyAccess

    Public Property Oggetto() As String
        Get
            Return Me.sOggetto
        End Get
        Set(ByVal Value As String)
            Me.sOggetto = Value
        End Set
    End Property
    <NonSerialized()> Private sOggetto As String = String.Empty

#Region " Autorizzazione Multilog "

    Default Public Property ValorePerGUID(ByVal gGUID As Guid) As enValoreAutorizzazione
        Get
            ' Se non è stato creato il dizionario allora non esiste 
            ' alcuna autorizzazione generica su GUID, qualsiasi GUID
            ' verrà pertanto ritenuto legale.
            If dicValorePerGUID Is Nothing Then
                Return enValoreAutorizzazione.NonApplicato
            Else
                ' In caso invece che sia stato creato il dizionario allor abbiamo
                ' informazioni riguardo le autorizzazioni in esso contenute rispetto alle GUID
                If dicValorePerGUID.ContainsKey(gGUID) Then
                    ' Nel caso in cui una GUID specifica sia specificata allora effettuuiamo il controllo 
                    ' per la specifica GUID se esiste
                    If gGUID = Guid.Empty Then
                        ' La GUID vuota viene considerata come autorizzazione su qualsiasi GUID
                        ' e pertanto non attiva alcun controllo aggiuntivo.
                        Return enValoreAutorizzazione.NonApplicato
                    Else
                        Return dicValorePerGUID(gGUID)
                    End If
                Else
                    ' Nel caso che un codice GUID particolare non presente  e negato
                    ' esplicitamente o meno, allora non dobbiamo applicare alcuna restrizione
                    ' rispetto alle GUID
                    Return enValoreAutorizzazione.NonApplicato
                End If
            End If
        End Get
        Set(ByVal value As enValoreAutorizzazione)
            ' Qualora il dizionario non sia inizializzato lo ricreiamo
            If dicValorePerGUID Is Nothing Then _
                dicValorePerGUID = New Dictionary(Of Guid, enValoreAutorizzazione)()

            ' Se è già presente nel dizionario ne sostituiamo il valore
            ' altrimenti lo aggiungiamo ex novo
            If dicValorePerGUID.ContainsKey(gGUID) Then
                dicValorePerGUID(gGUID) = value
            Else
                dicValorePerGUID.Add(gGUID, value)
            End If
        End Set
    End Property
    <NonSerialized()> Private dicValorePerGUID As Dictionary(Of Guid, enValoreAutorizzazione)

#End Region

    ''' <summary>Identifica un riferimento ad una funzione di callback da
    ''' eseguire per verificare il valore dell'autorizzazione (condizione esterna)
    ''' Se la funzione è specificata allora il valore dell'autorizzazione
    ''' viene verificata chiamando la funzione in questione.
    ''' La funzione deve ritornare un valore alla fine non minore di 'Valore' per
    ''' rendere effettivo il cambiamento.</summary>
    Public Property ValoreCondizioneEsterna() As deleValoreCondizioneEsterna
        Get
            Return Me.dValoreCondizioneEsterna
        End Get
        Set(ByVal Value As deleValoreCondizioneEsterna)
            Me.dValoreCondizioneEsterna = Value
        End Set
    End Property
    <NonSerialized()> Private dValoreCondizioneEsterna As deleValoreCondizioneEsterna = Nothing

    Public Property UserGUID() As System.Guid
        Get
            Return Me.gUserGUID
        End Get
        Set(ByVal Value As System.Guid)
            Me.gUserGUID = Value
        End Set
    End Property
    <NonSerialized()> Private gUserGUID As Guid = Guid.Empty

    ''' <summary>
    ''' Rappresenta il gruppo del permesso in esame. Un gruppo permesso è un permesso
    ''' che viene utilizzato allo scopo di raggruppare uno o più altri permessi.
    ''' </summary>
    Public Property GruppoOperazioni() As Integer
        Get
            Return Me.iGruppoOperazioni
        End Get
        Set(ByVal value As Integer)
            Me.iGruppoOperazioni = value
        End Set
    End Property
    <NonSerialized()> Private iGruppoOperazioni As Integer = clAutorizzazioneUtente.GruppoOperazioniMassimo

    Public Property VincoloAutorizzazione() As enVincoliAutorizzazione
        Get
            Return Me.byVincoloAutorizzazione
        End Get
        Set(ByVal value As enVincoliAutorizzazione)
            Me.byVincoloAutorizzazione = value
        End Set
    End Property
    <NonSerialized()> Private byVincoloAutorizzazione As enVincoliAutorizzazione = enVincoliAutorizzazione.NessunVincolo

#End Region

#Region " Public Method "

    ''' <summary>
    ''' Confronta i vincoli su GUID di questa autorizzazione con quelli di una seconda
    ''' autorizzazione con lo stesso ruolo.
    ''' </summary>
    ''' <param name="autUtente">Autorizzazione da controllare</param>
    ''' <returns>Consenti se le due autorizzazioni hanno in comune una GUID consentita,
    ''' Nega se questa autorizzazione ha vincoli su GUID non soddisfatti,
    ''' NonApplicato negli altri casi.</returns>
    Public Function ConfrontaValoriPerGUID(ByVal autUtente As clAutorizzazioneUtente) As enValoreAutorizzazione
        Dim bySuperA As enValoreAutorizzazione = enValoreAutorizzazione.NonApplicato

        ' Sollevamo un'eccezione se l'autorizzazione inserita non sia quella valida
        If autUtente Is Nothing Then Throw New ArgumentException("Il parametro 'autUtente' non puo' essere null", "autUtente")

        ' Controlliamo se il ruolo sia compatibile
        If autUtente.Ruolo = Ruolo Then
            ' Entrambi i ruoli hanno stesso livello pertanto attiviamo il controllo 
            ' se entrambi i dizionari in uso siano attivi
            If GetGUIDDictionary() IsNot Nothing Then
                Dim dicOtherGUID As Dictionary(Of Guid, enValoreAutorizzazione) = autUtente.GetGUIDDictionary

                ' qualora l'autorizzazione da controllare non abbia GUID allora
                ' non essendovi alcuna comparazione possibile l'autorizzazione viene negata
                If dicOtherGUID Is Nothing Then
                    bySuperA = enValoreAutorizzazione.Nega
                Else
                    ' in caso invece che anche l'autorizzazione controllata sia soggetta a
                    ' vincoli di GUID, controlliamo se abbiano una GUID consentita in comune
                    For Each g As Guid In dicValorePerGUID.Keys
                        ' Appena trovata una GUID uguale con valore consentito interrompiamo il ciclo di controllo
                        If dicValorePerGUID(g) = enValoreAutorizzazione.Consenti AndAlso dicOtherGUID.ContainsKey(g) AndAlso dicOtherGUID(g) = enValoreAutorizzazione.Consenti Then
                            bySuperA = enValoreAutorizzazione.Consenti
                            Exit For
                        End If
                    Next
                    If bySuperA <> enValoreAutorizzazione.Consenti Then bySuperA = enValoreAutorizzazione.Nega
                End If
            Else
                ' Nel caso che l'autorizzazione non abbia vincoli su GUID
                ' il confronto non si applica
                bySuperA = enValoreAutorizzazione.NonApplicato
            End If
        End If
 
        Return bySuperA

    End Function

    ''' <summary>
    ''' Crea una nuova autorizzazione e la assegna in concessione all'utente specificato.
    ''' </summary>
    ''' <param name="cUtente">L'utente cui conferire l'autorizzazione.</param>
    ''' <returns>La nuova autorizzazione creata.</returns>
    Public Function AssegnaUtente(ByVal cUtente As clUtente) As clAutorizzazioneUtente
        ' Controllo se l'utente non sia stato impostato
        If cUtente Is Nothing Then Throw New NullReferenceException("L'utente non può essere null")

        ' Clono l'autorizzazione corrente che sarà quella che poi verrà archiviata in memoria e/o nella tabella utente
        Dim cNewAut As clAutorizzazioneUtente = CType(Me.Clone, clAutorizzazioneUtente)

        ' Controlliamo che il ruolo dell'utente non sia inferiore al ruolo necesssario
        If cUtente.Ruolo <= cNewAut.Ruolo Then
            ' Qualora il ruolo sia uguale o superiore allora 
            ' i permessi verranno concessi con il valore di default
            cNewAut.Valore = cNewAut.ValoreDefault
        Else
            ' Se l'utente non ha il ruolo richiesto allora gli viene applicato
            ' il valore di negazione
            cNewAut.Valore = enValoreAutorizzazione.Nega
        End If
        ' Associamo l'utente all'autorizzazione
        cNewAut.UserGUID = cUtente.UserGUID

        ' Associamo l'autorizzazione all'utente
        cUtente.Autorizzazioni(cNewAut.ID) = cNewAut

        Return cNewAut

    End Function

    Public Overrides Function ToString() As String
        Dim sbInfo As New StringBuilder(1024)
        If ID > 0 Then sbInfo.AppendFormat("{0}) - ", ID.ToString.PadLeft(5))
        If Not String.IsNullOrEmpty(Operazione) Then
            sbInfo.Append(Operazione)
        Else
            sbInfo.AppendFormat("Generica autorizzazione di {0} su '{1}' per utente {2}", TipoAccesso.ToString.ToLowerInvariant, Oggetto, Ruolo.ToString.ToLowerInvariant)
        End If

        Return sbInfo.ToString
    End Function

    ''' <summary>
    ''' Restituisce una descrizione human readable dell'autorizzazione. 
    ''' </summary>
    Public Function ToHumanReadable() As String

        Dim sbInfo As New StringBuilder(1024)

        If ID > 0 Then
            sbInfo.AppendFormat("ID: {0}", ID)
            sbInfo.AppendLine()
        End If

        If Not String.IsNullOrEmpty(Operazione) Then
            sbInfo.AppendLine(Operazione)
        End If

        sbInfo.AppendFormat("Ruolo minimo utente: {0}", Ruolo.ToString)
        sbInfo.AppendLine()

        sbInfo.AppendFormat("Privilegio concesso: {0}", TipoAccesso.ToString)
        sbInfo.AppendLine()

        sbInfo.AppendFormat("Oggetto interessato: {0}", Oggetto)
        sbInfo.AppendLine()

        If Not String.IsNullOrEmpty(DS) Then
            sbInfo.AppendFormat("Descrizione completa: {0}", DS)
        End If

        Return sbInfo.ToString

    End Function

#End Region

#Region " Multilog Method "

    ''' <summary>
    ''' Ritorna il dizionario delle GUID cui è associata questa autorizzazione.
    ''' Qualora non sia presente alcuna GUID verrà ritornato Nothing.
    ''' </summary>
    ''' <returns>Il dizionario delle GUID per questa autorizzazione se non vuoto,
    ''' altrimenti Nothing.</returns>
    Public Function GetGUIDDictionary() As Dictionary(Of Guid, enValoreAutorizzazione)
        If dicValorePerGUID IsNot Nothing Then
            If dicValorePerGUID.Count = 0 Then
                Return Nothing
            Else
                Return dicValorePerGUID
            End If
        Else
            Return Nothing
        End If
    End Function

#End Region

#Region " Implements ICloneable "

    ''' <summary>
    ''' Duplica gli attributi di questo oggetto
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim cNew As clAutorizzazioneUtente = CType(Me.MemberwiseClone, clAutorizzazioneUtente)
        If dicValorePerGUID IsNot Nothing Then
            cNew.dicValorePerGUID = New Dictionary(Of Guid, enValoreAutorizzazione)(dicValorePerGUID)
        End If
        Return cNew
    End Function

#End Region

#Region " Implements ISerializable "

    <SecurityPermission(SecurityAction.Demand, SerializationFormatter:=True)> _
    Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        Try
            ' Qui viene inserito il gruppo in chiaro in modo che
            ' l'applicazione prima di leggere le autorizzazioni possa settare
            ' un gruppo permessi.
            info.AddValue("GruppoOperazioni", GruppoOperazioni, GetType(Integer))

            ' La GUID utente viene crittografata con la chiave di sistema
            Dim gChiaveSistema As New Guid("00000000-0000-0000-0000-000000000000")
            Dim cTripleDESSys As New clTripleDES(gChiaveSistema.ToString, gChiaveSistema)

            info.AddValue("UserGUID", cTripleDESSys.Encrypt(UserGUID.ToString))

            Dim cTripleDES As clTripleDES
            cTripleDES = New clTripleDES(UserGUID.ToString, UserGUID)

            info.AddValue("DS", cTripleDES.Encrypt(DS), GetType(String))
            info.AddValue("ID", cTripleDES.Encrypt(ID.ToString), GetType(String))
            info.AddValue("Oggetto", cTripleDES.Encrypt(Oggetto), GetType(String))
            info.AddValue("Operazione", cTripleDES.Encrypt(Operazione), GetType(String))

            ' Qui vengono salvate la singole autorizzazioni disposte in un array
            ' ATTENZIONE: in caso di modifiche aggiornare la deserializzazione al nuovo tipo
            Dim bValori() As Byte = {CByte(Ruolo), CByte(TipoAccesso), CByte(Valore), CByte(ValoreDefault), CByte(VincoloAutorizzazione)}
            bValori = cTripleDES.Encrypt(bValori)
            info.AddValue("ValoriByte", bValori, GetType(Byte()))

            ' Qui vengono serializzate le GUID associate all'autorizzazione
            Dim iGUIDCount As Integer = -1
            ' Registra la dimensione attuale del dizionario
            If dicValorePerGUID IsNot Nothing Then
                iGUIDCount = dicValorePerGUID.Count
            End If

            ' Inseriamo in chiaro la dimensione del dizionario
            info.AddValue("ValorePerGUID.Count", iGUIDCount, GetType(Integer))

            ' Inseriamo il dizionario se questo contiene almeno un elemento
            If iGUIDCount > 0 Then
                ' Serializziamo il contenuto del dizionario in chiaro ad una stream esterna
                ' che poi andrò a criptare
                Using mStream As New MemoryStream()

                    Dim binFor As New BinaryFormatter
                    binFor.Serialize(mStream, dicValorePerGUID)

                    ' Criptiamo il dizionario ed aggiungiamolo alla info
                    Dim bSerialized() As Byte = cTripleDES.Encrypt(mStream.GetBuffer)
                    info.AddValue("ValorePerGUID", bSerialized, GetType(Byte()))
                    mStream.Close()
                End Using
            End If

            cTripleDES = Nothing

        Catch ex As Exception
            Throw New SerializationException("Impossibile serializzare l'autorizzazione " & ToString() & ": " & ex.Message, ex)
        End Try
    End Sub

    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Try
            GruppoOperazioni = info.GetInt32("GruppoOperazioni")

            Dim gChiaveSistema As New Guid("00000000-0000-0000-0000-000000000000")
            Dim cTripleDESSys As New clTripleDES(gChiaveSistema.ToString, gChiaveSistema)
            UserGUID = New Guid(cTripleDESSys.Decrypt(info.GetString("UserGUID")))

            Dim cTripleDES As New clTripleDES(UserGUID.ToString, UserGUID)
            DS = cTripleDES.Decrypt(info.GetString("DS"))
            ID = CInt(cTripleDES.Decrypt(info.GetString("ID")))
            Oggetto = cTripleDES.Decrypt(info.GetString("Oggetto"))
            Operazione = cTripleDES.Decrypt(info.GetString("Operazione"))

            ' Qui vengono ripristinate le autorizzazioni
            ' ATTENZIONE: in caso di modifiche aggiornare la deserializzazione al nuovo tipo
            Dim bValori() As Byte = CType(info.GetValue("ValoriByte", GetType(Byte())), Byte())
            bValori = cTripleDES.Decrypt(bValori)
            Me.Ruolo = CType(bValori(0), enRuoliUtente)
            Me.TipoAccesso = CType(bValori(1), enTipoAccesso)
            Me.Valore = CType(bValori(2), enValoreAutorizzazione)
            Me.ValoreDefault = CType(bValori(3), enValoreAutorizzazione)
            If bValori.Length >= 5 Then Me.VincoloAutorizzazione = CType(bValori(4), enVincoliAutorizzazione)

            ' Qui vengono ripristinate le GUID associate col tipo di autorizzazione
            Dim iGUIDCount As Integer = info.GetInt32("ValorePerGUID.Count")

            If iGUIDCount = 0 Then
                ' Il dizionario era vuoto, lo creiamo vuoto
                dicValorePerGUID = New Dictionary(Of Guid, enValoreAutorizzazione)

            ElseIf iGUIDCount > 0 Then
                ' Recuperiamo il buffer in chiaro da deserializzare
                Dim bSerialized() As Byte = cTripleDES.Decrypt(CType(info.GetValue("ValorePerGUID", GetType(Byte())), Byte()))

                ' Creiamo la stream in lettura con il buffer dell'oggetto serializzato
                Using mStream As New MemoryStream(bSerialized)
                    Dim binFor As New BinaryFormatter
                    With binFor
                        .AssemblyFormat = Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
                        .Binder = New clAut2ToAut4DeserializationBinder
                    End With

                    dicValorePerGUID = CType(binFor.Deserialize(mStream), Dictionary(Of Guid, enValoreAutorizzazione))
                    mStream.Close()
                End Using

            Else
                ' la condizione iGUIDCount < 0 è la condizione di default, essa 
                ' vale quando il dizionario non esiste e quindi sarà null alla deserializzazione
                dicValorePerGUID = Nothing
            End If

            cTripleDES = Nothing

        Catch ex As Exception
            Throw New SerializationException("Impossibile deserializzare l'autorizzazione: " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region " Operator "

    Public Shared Operator =(ByVal cAut1 As clAutorizzazioneUtente, ByVal cAut2 As clAutorizzazioneUtente) As Boolean
        Return cAut1.ID = cAut2.ID And cAut1.Valore = cAut2.Valore
    End Operator

    Public Shared Operator <>(ByVal cAut1 As clAutorizzazioneUtente, ByVal cAut2 As clAutorizzazioneUtente) As Boolean
        Return Not cAut1 = cAut2
    End Operator

    Public Shared Operator >(ByVal cAut1 As clAutorizzazioneUtente, ByVal cAut2 As clAutorizzazioneUtente) As Boolean
        Return cAut1 - cAut2 > 0
    End Operator

    Public Shared Operator <(ByVal cAut1 As clAutorizzazioneUtente, ByVal cAut2 As clAutorizzazioneUtente) As Boolean
        Return cAut1 - cAut2 < 0
    End Operator

    Public Shared Operator >=(ByVal cAut1 As clAutorizzazioneUtente, ByVal cAut2 As clAutorizzazioneUtente) As Boolean
        Return cAut1 - cAut2 >= 0
    End Operator

    Public Shared Operator <=(ByVal cAut1 As clAutorizzazioneUtente, ByVal cAut2 As clAutorizzazioneUtente) As Boolean
        Return cAut1 - cAut2 <= 0
    End Operator

    ''' <summary>
    ''' Ritorna 0 (zero) se cAut1 = cAut2, un valore positivo se cAut1 > cAut2, 
    ''' un valore negativo se cAut1 &lt; cAut2
    ''' </summary>
    ''' <param name="cAut1">L'autorizzazione che si vuol verificare
    ''' contro cAut2. Se la priorità di cAut1 è maggiore di quella di cAut2
    ''' il ritorno è positivo.</param>
    ''' <param name="cAut2">L'autorizzazione di riferimento contro cui viene
    ''' comparata.</param>
    ''' <returns>Positivo se cAut1 > cAut2, 0 (zero) se cAut1 = cAut2, negativo
    ''' se cAut1 &lt; cAut2</returns>
    Public Shared Operator -(ByVal cAut1 As clAutorizzazioneUtente, ByVal cAut2 As clAutorizzazioneUtente) As Integer
        If cAut1 = cAut2 Then Return 0

        Dim iResult As Integer
        iResult = (CInt(cAut1.Valore) * 1000 + CInt(cAut1.TipoAccesso)) - _
           (CInt(cAut2.Valore) * 1000 + CInt(cAut2.TipoAccesso))
        If iResult = 0 Then
            iResult = CInt(cAut1.VincoloAutorizzazione) - CInt(cAut2.VincoloAutorizzazione)
        End If

        Return iResult
    End Operator

#End Region

#Region " Delegate "

    ''' <summary>
    ''' Rappresenta una funzione esterna da richiamare al momento
    ''' della necessità di lettura di questa autorizzazione.
    ''' Il risultato della funzione viene confrontato con il valore dell'utente
    ''' senza alterarne il valore originale, ritornandolo solo attraverso Valore.
    ''' </summary>
    ''' <returns>Ritorna un valore enumerato con la condizione esterna
    ''' che deve essere applicata a questa autorizzazione.</returns>
    Public Delegate Function deleValoreCondizioneEsterna() As enValoreAutorizzazione

#End Region

#Region " New "

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Crea una nuova autorizzazione utilizzando alcuni parametri rappresentativi
    ''' della pseudo chiave dell'autorizzazione
    ''' </summary>
    ''' <param name="sOggettoPara">L'oggetto cui si riferisce questa autorizzazione</param>
    ''' <param name="byTipoAccessoPara">Il tipo di accesso consentito</param>
    ''' <param name="byRuoloPara">L'importanza dell'utente</param>
    Public Sub New(ByVal sOggettoPara As String, ByVal byTipoAccessoPara As enTipoAccesso, ByVal byRuoloPara As enRuoliUtente)
        Me.Oggetto = sOggettoPara
        Me.TipoAccesso = byTipoAccessoPara
        Me.Ruolo = byRuoloPara
    End Sub

#End Region

End Class

End Namespace
