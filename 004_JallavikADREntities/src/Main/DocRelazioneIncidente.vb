Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Xml.Serialization
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data.Entities

Namespace Main
	''' <summary>
	''' Each mapped Boolean flag has a Nullable companion that is not persisted. Each companion
	''' reads the stored value and turns Nothing into False. The consequence fields that use
	''' Boolean? instead have Si/No pairs, so a question can be left unanswered.
	''' </summary>
	<Table("DocRelazioneIncidente")>
	Public Class DocRelazioneIncidente
		Inherits EntityBase
		Implements IDocumentEntity

#Region " Properties "
		''' <summary>
		''' This only forwards to the base GUID. It is overridden so the same value also satisfies
		''' IDocumentEntity.GUID.
		''' </summary>
		Public Overrides Property GUID As Guid Implements IDocumentEntity.GUID
			Get
				Return MyBase.GUID
			End Get
			Set(ByVal value As Guid)
				MyBase.GUID = value
			End Set
		End Property

		''' <summary>
		''' GUID della tabella Doc (Parent)
		''' </summary>
		Public Property GUIDP_Doc As Guid Implements IDocumentEntity.GUIDP_Doc

		''' <summary>
		'''a) Identificatione e indicazione del trasportartore:
		'''- Nome o ragione sociale.
		'''- Indirizzo del trasportatore.
		'''- Nominativo della persona da contattare in caso di emergenza e relativo numero di telefono, fax, indirizzo di posta elettronica.
		''' </summary>
		Public Property IndirizzoTrasportatore As String

		''' <summary>
		'''Nominativo di una persona da contattare in caso di emergenza e relativo numero di telefono, fax, indirizzo di posta elettronica.
		''' </summary>
		<StringLength(200)> Public Property NominativoTrasportatore As String

		''' <summary>
		'''Nominativo di una persona da contattare in caso di emergenza e relativo numero di telefono, fax, indirizzo di posta elettronica.
		''' </summary>
		<StringLength(50)> Public Property Tel As String

		''' <summary>
		'''Nominativo di una persona da contattare in caso di emergenza e relativo numero di telefono, fax, indirizzo di posta elettronica.
		''' </summary>
		<StringLength(100)> Public Property Email As String

		''' <summary>
		'''C) Targhe o identificazione delle unita di trasporto:
		'''- Strada 
		'''- Ferrovia
		'''- Altro
		''' </summary>
		Public Property flagStrada As Boolean = True

		''' <summary>
		''' Targhe o identificazione delle unita di trasporto: flagStrada
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagStradaNullable As Boolean?
			Get
				' The getter never returns Nothing; it always wraps the stored Boolean. Only this
				' stored Boolean is mapped to a column. The nullable companion is NotMapped and
				' XmlIgnore, so it is never saved or serialized.
				Return flagStrada
			End Get
			Set(ByVal value As Boolean?)
				If value.HasValue Then
					flagStrada = value.Value
				Else
					' Clearing the nullable value stores False, not this flag's initial True. A
					' new record starts True, but after being set to Nothing it reads False.
					flagStrada = False
				End If
			End Set
		End Property

		''' <summary>
		'''Targhe o identificazione delle unita di trasporto
		''' </summary>
		<StringLength(50)> Public Property Targa As String

		''' <summary>
		'''A) Identificazione incidente e data, ora e luogo in cui esso è avvenuto:
		'''- Data, ora e luogo (strada, area abitata, rampa di carico, deposito, Stato ecc.)
		''' </summary>
		Public Property dtEvento As Date?

		''' <summary>
		'''- Data, ora e luogo 
		''' </summary>
		Public Property flagLuogoAreaAbitata As Boolean = False

		''' <summary>
		'''- Data, ora e luogo 
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagLuogoAreaAbitataNullable As Boolean?
			Get
				Return flagLuogoAreaAbitata
			End Get
			Set(ByVal value As Boolean?)
				If value.HasValue Then
					flagLuogoAreaAbitata = value.Value
				Else
					flagLuogoAreaAbitata = False
				End If
			End Set
		End Property

		''' <summary>
		'''Data, ora e luogo (strada, area abitata, rampa di carico, deposito, Stato ecc.)
		''' </summary>
		Public Property flagLuogoCaricoScarico As Boolean = False

		''' <summary>
		''' Data, ora e luogo (strada, area abitata, rampa di carico, deposito, Stato ecc.)
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagLuogoCaricoScaricoNullable As Boolean?
			Get
				Return flagLuogoCaricoScarico
			End Get
			Set(ByVal value As Boolean?)
				If value.HasValue Then
					flagLuogoCaricoScarico = value.Value
				Else
					flagLuogoCaricoScarico = False
				End If
			End Set
		End Property

		''' <summary>
		'''Data, ora e luogo (strada, area abitata, rampa di carico, deposito, Stato ecc.)
		''' </summary>
		Public Property flagLuogoStrada As Boolean = False

		''' <summary>
		''' Data, ora e luogo (strada, area abitata, rampa di carico, deposito, Stato ecc.)
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagLuogoStradaNullable As Boolean?
			Get
				Return flagLuogoStrada
			End Get
			Set(ByVal value As Boolean?)
				If value.HasValue Then
					flagLuogoStrada = value.Value
				Else
					flagLuogoStrada = False
				End If
			End Set
		End Property

		''' <summary>
		'''Data, ora e luogo 
		''' </summary>
		<StringLength(255)> Public Property Luogo As String

		''' <summary>
		'''B) Configurazione topografica: altimetria (pendenza, gallerie, ponti, tunnel, incroci ecc.)
		''' </summary>
		Public Property flagTopografiaPendenza As Boolean = False

		''' <summary>
		''' Configurazione topografica: altimetria (pendenza, gallerie, ponti, tunnel, incroci ecc.)
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagTopografiaPendenzaNullable As Boolean?
			Get
				Return flagTopografiaPendenza
			End Get
			Set(ByVal value As Boolean?)
				If value.HasValue Then
					flagTopografiaPendenza = value.Value
				Else
					flagTopografiaPendenza = False
				End If
			End Set
		End Property

		''' <summary>
		'''Configurazione topografica: altimetria (pendenza, gallerie, ponti, tunnel, incroci ecc.)
		''' </summary>
		Public Property flagTopografiaGalleria As Boolean = False

		''' <summary>
		''' Configurazione topografica: altimetria (pendenza, gallerie, ponti, tunnel, incroci ecc.)
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagTopografiaGalleriaNullable As Boolean?
			Get
				Return flagTopografiaGalleria
			End Get
			Set(ByVal value As Boolean?)
				If value.HasValue Then
					flagTopografiaGalleria = value.Value
				Else
					flagTopografiaGalleria = False
				End If
			End Set
		End Property

		''' <summary>
		''' Configurazione topografica: altimetria (pendenza, gallerie, ponti, tunnel, incroci ecc.)
		''' </summary>
		Public Property flagTopografiaPonte As Boolean = False

		''' <summary>
		''' Configurazione topografica: altimetria (pendenza, gallerie, ponti, tunnel, incroci ecc.)
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagTopografiaPonteNullable As Boolean?
			Get
				Return flagTopografiaPonte
			End Get
			Set(ByVal value As Boolean?)
				If value.HasValue Then
					flagTopografiaPonte = value.Value
				Else
					flagTopografiaPonte = False
				End If
			End Set
		End Property

		''' <summary>
		''' Configurazione topografica: altimetria (pendenza, gallerie, ponti, tunnel, incroci ecc.)
		''' </summary>
		Public Property flagTopografiaIncrocio As Boolean = False

		''' <summary>
		''' Configurazione topografica: altimetria (pendenza, gallerie, ponti, tunnel, incroci ecc.)
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagTopografiaIncrocioNullable As Boolean?
			Get
				Return flagTopografiaIncrocio
			End Get
			Set(ByVal value As Boolean?)
				If value.HasValue Then
					flagTopografiaIncrocio = value.Value
				Else
					flagTopografiaIncrocio = False
				End If
			End Set
		End Property

		''' <summary>
		'''Indicazione meteorologiche
		''' </summary>
		Public Property flagMeteoPioggia As Boolean = False

		''' <summary>
		'''Indicazione meteorologiche
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagMeteoPioggiaNullable As Boolean?
			Get
				Return flagMeteoPioggia
			End Get
			Set(ByVal value As Boolean?)
				If value.HasValue Then
					flagMeteoPioggia = value.Value
				Else
					flagMeteoPioggia = False
				End If
			End Set
		End Property

		''' <summary>
		'''Indicazione meteorologiche
		''' </summary>
		Public Property flagMeteoNeve As Boolean = False

		''' <summary>
		'''Indicazione meteorologiche
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagMeteoNeveNullable As Boolean?
			Get
				Return flagMeteoNeve
			End Get
			Set(ByVal value As Boolean?)
				If value.HasValue Then
					flagMeteoNeve = value.Value
				Else
					flagMeteoNeve = False
				End If
			End Set
		End Property

		''' <summary>
		'''Indicazione meteorologiche
		''' </summary>
		Public Property flagMeteoGhiaccio As Boolean = False

		''' <summary>
		'''Indicazione meteorologiche
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagMeteoGhiaccioNullable As Boolean?
			Get
				Return flagMeteoGhiaccio
			End Get
			Set(ByVal value As Boolean?)
				If value.HasValue Then
					flagMeteoGhiaccio = value.Value
				Else
					flagMeteoGhiaccio = False
				End If
			End Set
		End Property

		''' <summary>
		'''Indicazione meteorologiche
		''' </summary>
		Public Property flagMeteoNebbia As Boolean = False

		''' <summary>
		'''Indicazione meteorologiche
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagMeteoNebbiaNullable As Boolean?
			Get
				Return flagMeteoNebbia
			End Get
			Set(ByVal value As Boolean?)
				If value.HasValue Then
					flagMeteoNebbia = value.Value
				Else
					flagMeteoNebbia = False
				End If
			End Set
		End Property

		''' <summary>
		'''Indicazione meteorologiche
		''' </summary>
		Public Property flagMeteoTemporale As Boolean = False

		''' <summary>
		'''Indicazione meteorologiche
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagMeteoTemporaleNullable As Boolean?
			Get
				Return flagMeteoTemporale
			End Get
			Set(ByVal value As Boolean?)
				If value.HasValue Then
					flagMeteoTemporale = value.Value
				Else
					flagMeteoTemporale = False
				End If
			End Set
		End Property

		''' <summary>
		'''Indicazione meteorologiche
		''' </summary>
		Public Property flagMeteoTempesta As Boolean

		''' <summary>
		'''Indicazione meteorologiche
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagMeteoTempestaNullable As Boolean?
			Get
				' This flag has no initializer, but a Boolean still starts as False, as the other
				' flags here do.
				Return flagMeteoTempesta
			End Get
			Set(ByVal value As Boolean?)
				If value.HasValue Then
					flagMeteoTempesta = value.Value
				Else
					flagMeteoTempesta = False
				End If
			End Set
		End Property

		''' <summary>
		''' Indicazione meteorologiche
		''' </summary>
		Public Property MeteoTemperatura As Short?

		''' <summary>
		''' Evento
		''' </summary>
		Public Property flagEventoUscitaStrada As Boolean = False

		''' <summary>
		''' Evento
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagEventoUscitaStradaNullable As Boolean?
			Get
				Return flagEventoUscitaStrada
			End Get
			Set(ByVal value As Boolean?)
				If value.HasValue Then
					flagEventoUscitaStrada = value.Value
				Else
					flagEventoUscitaStrada = False
				End If
			End Set
		End Property

		''' <summary>
		''' Evento
		''' </summary>
		Public Property flagEventoCollisione As Boolean = False

		''' <summary>
		''' Evento
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagEventoCollisioneNullable As Boolean?
			Get
				Return flagEventoCollisione
			End Get
			Set(ByVal value As Boolean?)
				If value.HasValue Then
					flagEventoCollisione = value.Value
				Else
					flagEventoCollisione = False
				End If
			End Set
		End Property

		''' <summary>
		''' Evento
		''' </summary>
		Public Property flagEventoCapovolgimento As Boolean = False

		''' <summary>
		''' Evento
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagEventoCapovolgimentoNullable As Boolean?
			Get
				Return flagEventoCapovolgimento
			End Get
			Set(ByVal value As Boolean?)
				If value.HasValue Then
					flagEventoCapovolgimento = value.Value
				Else
					flagEventoCapovolgimento = False
				End If
			End Set
		End Property

		''' <summary>
		''' Evento
		''' </summary>
		Public Property flagEventoIncendio As Boolean = False

		''' <summary>
		''' Evento
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagEventoIncendioNullable As Boolean?
			Get
				Return flagEventoIncendio
			End Get
			Set(ByVal value As Boolean?)
				If value.HasValue Then
					flagEventoIncendio = value.Value
				Else
					flagEventoIncendio = False
				End If
			End Set
		End Property

		''' <summary>
		''' Evento
		''' </summary>
		Public Property flagEventoEsplosione As Boolean = False

		''' <summary>
		''' Evento
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagEventoEsplosioneNullable As Boolean?
			Get
				Return flagEventoEsplosione
			End Get
			Set(ByVal value As Boolean?)
				If value.HasValue Then
					flagEventoEsplosione = value.Value
				Else
					flagEventoEsplosione = False
				End If
			End Set
		End Property

		''' <summary>
		''' Evento
		''' </summary>
		Public Property flagEventoPerdita As Boolean = False

		''' <summary>
		''' Evento
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagEventoPerditaNullable As Boolean?
			Get
				Return flagEventoPerdita
			End Get
			Set(ByVal value As Boolean?)
				If value.HasValue Then
					flagEventoPerdita = value.Value
				Else
					flagEventoPerdita = False
				End If
			End Set
		End Property

		''' <summary>
		''' Evento
		''' </summary>
		Public Property flagEventoDifettoTecnico As Boolean = False

		''' <summary>
		''' Evento
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagEventoDifettoTecnicoNullable As Boolean?
			Get
				Return flagEventoDifettoTecnico
			End Get
			Set(ByVal value As Boolean?)
				If value.HasValue Then
					flagEventoDifettoTecnico = value.Value
				Else
					flagEventoDifettoTecnico = False
				End If
			End Set
		End Property

		''' <summary>
		''' There is no StringLength here, unlike the other text fields, so no length check applies
		''' to the event description.
		''' </summary>
		Public Property Evento As String

		''' <summary>
		''' Causa
		''' </summary>
		Public Property flagCausaDifettoTecnico As Boolean = False

		''' <summary>
		''' Causa
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagCausaDifettoTecnicoNullable As Boolean?
			Get
				Return flagCausaDifettoTecnico
			End Get
			Set(ByVal value As Boolean?)
				If value.HasValue Then
					flagCausaDifettoTecnico = value.Value
				Else
					flagCausaDifettoTecnico = False
				End If
			End Set
		End Property

		''' <summary>
		''' Causa
		''' </summary>
		Public Property flagCausaStivaggio As Boolean = False

		''' <summary>
		''' Causa
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagCausaStivaggioNullable As Boolean?
			Get
				Return flagCausaStivaggio
			End Get
			Set(ByVal value As Boolean?)
				If value.HasValue Then
					flagCausaStivaggio = value.Value
				Else
					flagCausaStivaggio = False
				End If
			End Set
		End Property

		''' <summary>
		''' Causa
		''' </summary>
		Public Property flagCausaEsercizio As Boolean = False

		''' <summary>
		''' Causa
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagCausaEsercizioNullable As Boolean?
			Get
				Return flagCausaEsercizio
			End Get
			Set(ByVal value As Boolean?)
				If value.HasValue Then
					flagCausaEsercizio = value.Value
				Else
					flagCausaEsercizio = False
				End If
			End Set
		End Property

		''' <summary>
		''' There is no StringLength here either, so no length check applies to the cause
		''' description.
		''' </summary>
		Public Property Causa As String

		''' <summary>
		''' Conseguenze: Numero di morti
		''' </summary>
		Public Property ConseguenzeMorti As Short?

		''' <summary>
		''' Conseguenze: Numero di feriti
		''' </summary>
		Public Property ConseguenzeFeriti As Short?

		''' <summary>
		''' Conseguenze: perdite dell'unita trasportata e sua estensione
		''' </summary>
		Public Property flagConseguenzePerdita As Boolean?

		''' <summary>
		''' Conseguenze: perdite dell'unita trasportata e sua estensione
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagConseguenzePerditaSi As Boolean
			Get
				' Three states are stored here. Nothing means unanswered, and then both Si and No
				' read False. True makes only Si read True, and False makes only No read True.
				If flagConseguenzePerdita.HasValue Then Return (flagConseguenzePerdita = True)
				Return False
			End Get
			Set(ByVal value As Boolean)
				' Setting Si to False stores False, not Nothing, so No then reads True. The stored
				' value cannot be put back to Nothing through Si or No.
				flagConseguenzePerdita = value
			End Set
		End Property

		''' <summary>
		''' Conseguenze: perdite dell'unita trasportata e sua estensione
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagConseguenzePerditaNo As Boolean
			Get
				If flagConseguenzePerdita.HasValue Then Return (flagConseguenzePerdita = False)
				Return False
			End Get
			Set(ByVal value As Boolean)
				' No stores the opposite of its input. No = True stores False, and No = False
				' stores True, which makes Si read True. When Si and No are both set in turn, the
				' last assignment wins.
				flagConseguenzePerdita = Not value
			End Set
		End Property

		''' <summary>
		''' Conseguenze: perdite dell'unita trasportata e sua estensione
		''' </summary>
		Public Property flagConseguenzePerditaImminente As Boolean = False

		''' <summary>
		''' Conseguenze: perdite dell'unita trasportata e sua estensione
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagConseguenzePerditaImminenteNullable As Boolean?
			Get
				Return flagConseguenzePerditaImminente
			End Get
			Set(ByVal value As Boolean?)
				If value.HasValue Then
					flagConseguenzePerditaImminente = value.Value
				Else
					flagConseguenzePerditaImminente = False
				End If
			End Set
		End Property

		''' <summary>
		''' Conseguenze: Danni agli impianti o alle unita di trasporto.
		''' </summary>
		Public Property flagConseguenzeDanniMateriali As Boolean?

		''' <summary>
		''' Conseguenze: Danni agli impianti o alle unita di trasporto.
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagConseguenzeDanniMateriali49999 As Boolean
			Get
				' Reads True only when the stored value is True. An unanswered (Nothing) value
				' reads False here and in the 50001 property.
				If flagConseguenzeDanniMateriali.HasValue Then Return (flagConseguenzeDanniMateriali = True)
				Return False
			End Get
			Set(ByVal value As Boolean)
				flagConseguenzeDanniMateriali = value
			End Set
		End Property

		''' <summary>
		''' Conseguenze: Danni agli impianti o alle unita di trasporto.
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagConseguenzeDanniMateriali50001 As Boolean
			Get
				' Reads True only when the stored value is False. Setting this property stores the
				' negation of its input, just as the No properties do.
				If flagConseguenzeDanniMateriali.HasValue Then Return (flagConseguenzeDanniMateriali = False)
				Return False
			End Get
			Set(ByVal value As Boolean)
				flagConseguenzeDanniMateriali = Not value
			End Set
		End Property

		''' <summary>
		''' Emergenze esterne intervenute.
		''' </summary>
		Public Property flagConseguenzeAutorita As Boolean?

		''' <summary>
		''' Emergenze esterne intervenute.
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagConseguenzeAutoritaSi As Boolean
			Get
				' Same three-state rule as flagConseguenzePerdita. Nothing reads False through
				' both Si and No.
				If flagConseguenzeAutorita.HasValue Then Return (flagConseguenzeAutorita = True)
				Return False
			End Get
			Set(ByVal value As Boolean)
				flagConseguenzeAutorita = value
			End Set
		End Property

		''' <summary>
		''' Emergenze esterne intervenute.
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagConseguenzeAutoritaNo As Boolean
			Get
				' Setting No stores Not value, so No = False makes Si read True.
				If flagConseguenzeAutorita.HasValue Then Return (flagConseguenzeAutorita = False)
				Return False
			End Get
			Set(ByVal value As Boolean)
				flagConseguenzeAutorita = Not value
			End Set
		End Property

		''' <summary>
		'''Conseguenze ambientali conseguenza ambientale:
		''' - Evacuazione della popolazione.
		''' </summary>
		Public Property flagConseguenzeEvacuazione As Boolean = False

		''' <summary>
		''' Conseguenze: Evacuazione della popolazione.
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagConseguenzeEvacuazioneNullable As Boolean?
			Get
				Return flagConseguenzeEvacuazione
			End Get
			Set(ByVal value As Boolean?)
				If value.HasValue Then
					flagConseguenzeEvacuazione = value.Value
				Else
					flagConseguenzeEvacuazione = False
				End If
			End Set
		End Property

		''' <summary>
		''' Conseguenze: Chiusura di linee ferroviarie o di strade.
		''' </summary>
		Public Property flagConseguenzeChiusura As Boolean = False

		''' <summary>
		''' Conseguenze: Chiusura di linee ferroviarie o di strade.
		''' </summary>
		<NotMapped(), XmlIgnore()> Public Property flagConseguenzeChiusuraNullable As Boolean?
			Get
				Return flagConseguenzeChiusura
			End Get
			Set(ByVal value As Boolean?)
				If value.HasValue Then
					flagConseguenzeChiusura = value.Value
				Else
					flagConseguenzeChiusura = False
				End If
			End Set
		End Property

		''' <summary>
		''' Codice ISO (2 lettere) che identifica la lingua.
		''' </summary>
		<StringLength(2)>
		Public Property Localizzazione As String Implements IDocumentEntity.Localizzazione

#End Region
#Region " Navigation Properties "

		''' <summary>
		''' XmlIgnore keeps the parent Doc out of XML serialization. In serialized form, the link to
		''' the parent is carried only by GUIDP_Doc. Overridable lets Entity Framework proxies
		''' lazy-load the parent.
		''' </summary>
		<XmlIgnore()> Public Overridable Property Doc As Doc Implements IDocumentEntity.Doc

		''' <summary>
		''' The collection starts as an empty HashSet, so a new record can take detail rows without
		''' a null check. Overridable lets Entity Framework proxies lazy-load it. XmlIgnore keeps
		''' the rows out of XML serialization of this record.
		''' </summary>
		<XmlIgnore()> Public Overridable Property DocRelazioneIncidenteRiga As ICollection(Of DocRelazioneIncidenteRiga) = New HashSet(Of DocRelazioneIncidenteRiga)

#End Region
		''' <summary>
		''' Recupera la localizzazione corretta (restitusice sempre il codice in MAIUSOLO).
		''' </summary>
		''' <returns>Restituisce il codice della localizzazione in MAIUSCOLO</returns>
		Public Function GetSupportedLocalisation() As String Implements IDocumentEntity.GetSupportedLocalisation

			' The application localisation is the starting value, and the record's own
			' Localizzazione overrides it.
			Dim sSupportedLocalisation As String = If(BaseApp.Localisation, String.Empty).ToUpperInvariant
			' Any non-Nothing Localizzazione wins over the application setting, even an empty one.
			' For example, "" replaces an application value of "en", and the next line then turns
			' it into "IT".
			If Me.Localizzazione IsNot Nothing Then sSupportedLocalisation = Me.Localizzazione.ToUpperInvariant
			' Both a missing and an empty code end up as "IT".
			If String.IsNullOrEmpty(sSupportedLocalisation) Then sSupportedLocalisation = "IT"
			' Any other code falls back to English. For example, "de" becomes "DE" and then "EN",
			' and "it" becomes "IT" and is kept.
			If (sSupportedLocalisation <> "IT") AndAlso (sSupportedLocalisation <> "EN") Then sSupportedLocalisation = "EN"

			' The result is only ever "IT" or "EN", always in upper case, whatever was stored.
			Return sSupportedLocalisation

		End Function


	End Class
End Namespace
