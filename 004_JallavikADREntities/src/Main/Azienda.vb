' Maps the Azienda table to a company entity holding its contact fields, a state code in Stato and
' its navigation collections. Stato drives three derived values: the delete error code, the offset
' added to the icon index, and the status label. For edit-copy support, a lazily built default
' delegate rewrites NomeImpresa using the copy index from the event arguments. The constructor
' fills every collection with an empty HashSet, so a new instance never exposes Nothing for them.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Xml.Serialization
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.Data.Manager
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework.Data.Entities.Events

Namespace Main
'''<summary>
''' AziendaEntity Object.
''' Entità Azienda
''' </summary>

<Table("Azienda")>
Public Class Azienda
    Inherits EntityBase
    Implements IStateEntity, ISupportEditCopyEntity


    ''' <summary>
    ''' Icon index for a company with no recognised state; GetIconIndex adds 1, 2 or 3 to it for
    ''' ABI, BLO and DEL.
    ''' </summary>
    Public Const BASE_ICONINDEX As Integer = 54

    Public ReadOnly Property DeleteErrorCode As Integer Implements IStateEntity.DeleteErrorCode
        Get
            ' Exact, case-sensitive match, so "del" gives 11031, while GetIconIndex and GetStatus
            ' upper-case Stato before comparing.
            If Me.Stato = "DEL" Then
                Return 11032
            Else
                Return 11031
            End If
        End Get
    End Property

#Region " Fuzzy membbership "

    ''' <summary>
    ''' Backing field for UseDefaultDelegate; it starts False until set.
    ''' </summary>
    Private boUseDefaultDelegate As Boolean

    ''' <summary>
    ''' Cached delegate. It stays Nothing until DefaultDelegate is first read or assigned.
    ''' </summary>
    Private deleDefaultDelegate As SupportEditCopyEntityDelegate
    Public Property Stato As String Implements IStateEntity.Stato

    Public Property UseDefaultDelegate As Boolean Implements ISupportEditCopyEntity.UseDefaultDelegate
        Get
            Return boUseDefaultDelegate
        End Get
        Set(value As Boolean)
            boUseDefaultDelegate = value
        End Set
    End Property

    Public Property DefaultDelegate As SupportEditCopyEntityDelegate Implements ISupportEditCopyEntity.DefaultDelegate
        Get
            ' Built on first read only. Assigning Nothing through the setter makes the next read
            ' build a fresh default again.
            If deleDefaultDelegate Is Nothing Then
                deleDefaultDelegate = Sub(sender As Object, args As SupportEditCopyEntityEventArgs)
                                          ' The lambda captures Me, so it always edits this
                                          ' instance. It passes the current name, the copy index
                                          ' and 100 to proAppendField and stores the result. The
                                          ' 100 matches the StringLength on NomeImpresa.
                                          Me.NomeImpresa = proAppendField(Me.NomeImpresa, args.CopyIndex, 100)
                                      End Sub
            End If
            Return deleDefaultDelegate
        End Get
        Set(value As SupportEditCopyEntityDelegate)
            deleDefaultDelegate = value
        End Set
    End Property

#End Region

#Region " Lazy fields/collections - do not change manually "

        Private _fraBLOB As fraBLOB
    ''' <summary>
    ''' XmlIgnore leaves this navigation out of XmlSerializer output. Overridable lets Entity
    ''' Framework proxies override it for lazy loading. Unlike the collections, this single
    ''' reference is not set by the constructor, so it is Nothing until assigned or loaded.
    ''' </summary>
    <XmlIgnore>
    Public Overridable Property fraBLOB() As fraBLOB
        Get
            Return Me._fraBLOB
        End Get
        Set(value As fraBLOB)
            Me._fraBLOB = value
        End Set
    End Property

    Private _Contenitore As ICollection(Of Contenitore)
    ''' <summary>
    ''' Same pattern as the other collections: ignored for XML, overridable for proxies, and backed
    ''' by a plain field that the constructor fills with an empty HashSet.
    ''' </summary>
    <XmlIgnore>
    Public Overridable Property Contenitore() As ICollection(Of Contenitore)
        Get
            Return Me._Contenitore
        End Get
        Set(value As ICollection(Of Contenitore))
            Me._Contenitore = value
        End Set
    End Property

        Private _ControlloInterno As ICollection(Of ControlloInterno)
    <XmlIgnore>
    Public Overridable Property ControlloInterno() As ICollection(Of ControlloInterno)
        Get
            Return Me._ControlloInterno
        End Get
        Set(value As ICollection(Of ControlloInterno))
            Me._ControlloInterno = value
        End Set
    End Property

        Private _Doc As ICollection(Of Doc)
    <XmlIgnore>
    Public Overridable Property Doc() As ICollection(Of Doc)
        Get
            Return Me._Doc
        End Get
        Set(value As ICollection(Of Doc))
            Me._Doc = value
        End Set
    End Property

        Private _EventoParticolare As ICollection(Of EventoParticolare)
    <XmlIgnore>
    Public Overridable Property EventoParticolare() As ICollection(Of EventoParticolare)
        Get
            Return Me._EventoParticolare
        End Get
        Set(value As ICollection(Of EventoParticolare))
            Me._EventoParticolare = value
        End Set
    End Property

        Private _MisuraSicurezza As ICollection(Of MisuraSicurezza)
    <XmlIgnore>
    Public Overridable Property MisuraSicurezza() As ICollection(Of MisuraSicurezza)
        Get
            Return Me._MisuraSicurezza
        End Get
        Set(value As ICollection(Of MisuraSicurezza))
            Me._MisuraSicurezza = value
        End Set
    End Property

        Private _relAziendaConsulente As ICollection(Of relAziendaConsulente)
    ''' <summary>
    ''' Link rows to consultants are kept as a collection of relAziendaConsulente entities rather
    ''' than as direct references, and the same holds for the employee and address relations below.
    ''' </summary>
    <XmlIgnore>
    Public Overridable Property relAziendaConsulente() As ICollection(Of relAziendaConsulente)
        Get
            Return Me._relAziendaConsulente
        End Get
        Set(value As ICollection(Of relAziendaConsulente))
            Me._relAziendaConsulente = value
        End Set
    End Property

        Private _relAziendaDipendente As ICollection(Of relAziendaDipendente)
    <XmlIgnore>
    Public Overridable Property relAziendaDipendente() As ICollection(Of relAziendaDipendente)
        Get
            Return Me._relAziendaDipendente
        End Get
        Set(value As ICollection(Of relAziendaDipendente))
            Me._relAziendaDipendente = value
        End Set
    End Property

        Private _relAziendaIndirizzo As ICollection(Of relAziendaIndirizzo)
    <XmlIgnore>
    Public Overridable Property relAziendaIndirizzo() As ICollection(Of relAziendaIndirizzo)
        Get
            Return Me._relAziendaIndirizzo
        End Get
        Set(value As ICollection(Of relAziendaIndirizzo))
            Me._relAziendaIndirizzo = value
        End Set
    End Property

        Private _Trasporto As ICollection(Of Trasporto)
    <XmlIgnore>
    Public Overridable Property Trasporto() As ICollection(Of Trasporto)
        Get
            Return Me._Trasporto
        End Get
        Set(value As ICollection(Of Trasporto))
            Me._Trasporto = value
        End Set
    End Property

        Private _Veicolo As ICollection(Of Veicolo)
    <XmlIgnore>
    Public Overridable Property Veicolo() As ICollection(Of Veicolo)
        Get
            Return Me._Veicolo
        End Get
        Set(value As ICollection(Of Veicolo))
            Me._Veicolo = value
        End Set
    End Property
#End Region
#Region " Constructor "

    Public Sub New()
        MyBase.New()

#Region " Lazy fields/collections - do not change manually "
        ' Empty sets let callers Add items straight away without a Nothing check. A loaded entity
        ' may have these replaced through the setters.
        Me.Contenitore = New HashSet(Of Contenitore)()
        Me.ControlloInterno = New HashSet(Of ControlloInterno)()
        Me.Doc = New HashSet(Of Doc)()
        Me.EventoParticolare = New HashSet(Of EventoParticolare)()
        Me.MisuraSicurezza = New HashSet(Of MisuraSicurezza)()
        Me.relAziendaConsulente = New HashSet(Of relAziendaConsulente)()
        Me.relAziendaDipendente = New HashSet(Of relAziendaDipendente)()
        Me.relAziendaIndirizzo = New HashSet(Of relAziendaIndirizzo)()
        Me.Trasporto = New HashSet(Of Trasporto)()
        Me.Veicolo = New HashSet(Of Veicolo)()
#End Region
    End Sub

#End Region
    ''' <summary>
    ''' Max length = 100
    ''' </summary>
    <StringLength(100)>
    Public Property NomeImpresa As String

    ''' <summary>
    ''' Max length = 255
    ''' </summary>
    <StringLength(255)>
    Public Property CapoImpresa As String

    ''' <summary>
    ''' Max length = 11
    ''' </summary>
    <StringLength(11)>
    Public Property PIVA As String

    ''' <summary>
    ''' Max length = 50
    ''' </summary>
    <StringLength(50)>
    Public Property MTCT As String

    ''' <summary>
    ''' Max length = 50
    ''' </summary>
    <StringLength(50)>
    Public Property Tel As String

    ''' <summary>
    ''' Max length = 50
    ''' </summary>
    <StringLength(50)>
    Public Property Fax As String

    ''' <summary>
    ''' Max length = 255
    ''' </summary>
    <StringLength(255)>
    Public Property Sito As String

    ''' <summary>
    ''' Max length = 100
    ''' </summary>
    <StringLength(100)>
    Public Property Email As String

    ''' <summary>
    ''' GUID che individua il logo Aziendale, rapprsentato in formato PNG
    ''' </summary>
    Public Property GUID_Logo As Nullable(Of Guid)

    ''' <summary>
    ''' Identifica un oggetto in maniera univoca per il sistema. Viene usato in tutti e soli quei casi in cui è rappresentativo dell'oggetto all'interno 
    ''' del sistema.
    ''' </summary>
    <NotMapped>
    Public Overrides ReadOnly Property DSComplete As String
        Get
            ' Only Nothing falls back to the base value; an empty NomeImpresa is returned as it
            ' is.
            If Me.NomeImpresa IsNot Nothing Then
                Return Me.NomeImpresa

            Else
                ' A company with no name shows whatever the base entity gives as its identifying
                ' text.
                Return MyBase.DSComplete

            End If
        End Get
    End Property

    Public Overrides Function GetIconIndex() As Integer
        ' Worked example: Stato "blo" is upper-cased to "BLO" and gives 54 + 2 = 56. Nothing, an
        ' empty string or an unknown code such as "XYZ" leaves 54.
        Dim iRet As Integer = BASE_ICONINDEX

		If Not String.IsNullOrEmpty(Me.Stato) Then
			' Upper-casing with the invariant culture makes the match case-insensitive and
			' independent of the current culture.
			Select Case Me.Stato.ToUpperInvariant
				Case "ABI" 'Abilitata
					iRet += 1
				Case "BLO" 'Bloccata
					iRet += 2
				Case "DEL" 'Eliminata
					iRet += 3
			End Select
		End If
		Return iRet
	End Function

    Public Overrides Function GetStatus() As String
        ' Starts from the base status, which is returned unchanged when Stato is empty or not one
        ' of the three codes.
        Dim sRet As String = MyBase.GetStatus

		If Not String.IsNullOrEmpty(Me.Stato) Then
			' Same three codes and case handling as GetIconIndex, so the label and the icon stay
			' in step for any value of Stato.
			Select Case Me.Stato.ToUpperInvariant
				Case "ABI" 'Abilitata
					sRet = "Abilitata"
				Case "BLO" 'Bloccata
					sRet = "Bloccata"
				Case "DEL" 'Eliminata
					sRet = "Eliminata"
			End Select
		End If
		Return sRet
	End Function

End Class
End Namespace
