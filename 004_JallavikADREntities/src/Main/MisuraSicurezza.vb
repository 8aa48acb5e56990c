Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Xml.Serialization
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.Data.Entities.Events

Namespace Main
<Table("MisuraSicurezza")> _
Public Class MisuraSicurezza
    Inherits EntityBase
    Implements IStateEntity
	Implements ISupportEditCopyEntity
	Implements ISupportEditCutEntity(Of Azienda)

    ''' <summary>
    ''' First of five consecutive icon slots: no state or an unknown state gives 93, and CRE, TER,
    ''' BLO and DEL give 94 to 97 in that order.
    ''' </summary>
    Public Const BASE_ICONINDEX As Integer = 93

    '****************************************************************************************************************************************************************
    '***      ***        ***        ***        ***        ***        ***        ***        ***        ***        ***        ***        ***        ***        ***      ***
    '
    '   ENTITA DI BASE
    '
    '***      ***        ***        ***        ***        ***        ***        ***        ***        ***        ***        ***        ***        ***        ***      ***
    '****************************************************************************************************************************************************************
    '/// <summary>
    '/// L'azienda relativa
    '/// </summary>
    Public Property GUIDP_Azienda As Guid

    '/// <summary>
    '/// Il consulente (opzionale)
    '/// </summary>
    Public Property GUIDP_Consulente As Guid?

    '/// <summary>
    '/// Lo stato dell'entità
    '/// </summary>
    Public Property Stato As String Implements IStateEntity.Stato

    '/// <summary>
    '/// La data inizio della misura di sicurezza
    '/// </summary>
    Public Property dtInizio As DateTime?

    '/// <summary>
    '/// La data termine della misura di sicurezza
    '/// </summary>
    Public Property dtFine As DateTime?

    '/// <summary>
    '/// La data di controllo e verifica della misura di sicurezza
    '/// </summary>
    Public Property dtControllo As DateTime?

    '/// <summary>
    '/// Descrizione della misura 
    '/// </summary>
    <StringLength(255)> _
    Public Property DS As String

    ''' <summary>
    ''' Only a DS of Nothing falls back to the base description. Any other DS value is returned
    ''' unchanged.
    ''' </summary>
    <NotMapped()> _
    Public Overrides ReadOnly Property DSComplete As String
        Get
            If DS IsNot Nothing Then Return DS
            Return MyBase.DSComplete
        End Get
    End Property

    Public ReadOnly Property DeleteErrorCode As Integer Implements IStateEntity.DeleteErrorCode
        Get
            ' Stato is compared as stored, without the upper-casing that GetIconIndex and
            ' GetStatus apply, so only an exact "DEL" selects 12232.
            Select Case Stato
                Case "DEL"
                    Return 12232
                Case Else
                    Return 12231
            End Select
        End Get
    End Property

    '/// <summary>
    '/// La localizzazione dell'entità
    '/// </summary>
    <StringLength(2)> _
    Public Property Localizzazione As String
#Region "Gestione parametri default"
    Private boUseDefaultDelegate As Boolean

    '/// <summary>
    '/// Assegna o richiede se utilizzare la procedura di default di aggiornamento dei parametri durante una copia cioè di incremento dell'indice
    '/// </summary>
	Public Property UseDefaultDelegate As Boolean Implements ISupportEditCopyEntity.UseDefaultDelegate
        Get
            Return boUseDefaultDelegate
        End Get
        Set(value As Boolean)
            boUseDefaultDelegate = value
        End Set
    End Property

    ''' <summary>
    ''' Created lazily by the DefaultDelegate getter. Setting it to Nothing makes the next read
    ''' rebuild the default procedure.
    ''' </summary>
    Dim deleDefaultDelegate As SupportEditCopyEntityDelegate

    '/// <summary>
    '/// Assegna o richiede la procedura di default di aggiornamento dei parametri durante una copia cioè di incremento dell'indice
    '/// </summary>
    '/// <remarks></remarks>
	Public Property DefaultDelegate As SupportEditCopyEntityDelegate Implements ISupportEditCopyEntity.DefaultDelegate
        Get
            If deleDefaultDelegate Is Nothing Then

                'L'evento da completare con il delegate successivamente
                deleDefaultDelegate = Sub(sender As Object, args As SupportEditCopyEntityEventArgs)
                                          ' The 255 passed along with the copy index matches the
                                          ' StringLength(255) on DS.
                                          DS = proAppendField(DS, args.CopyIndex, 255)
                                          If args.NewParent IsNot Nothing Then
                                              ' NewParent may be either a bare company Guid or an
                                              ' Azienda. Any other type leaves GUIDP_Azienda
                                              ' unchanged and keeps only the DS change.
                                              If TypeOf args.NewParent Is Guid Then
                                                  GUIDP_Azienda = CType(args.NewParent, Guid)
                                                  Return
                                              End If
                                              If TypeOf args.NewParent Is Azienda Then
                                                  Dim cAzienda As Azienda = CType(args.NewParent, Azienda)
                                                  GUIDP_Azienda = cAzienda.GUID
                                              End If
                                          End If
                                      End Sub

            End If

            Return deleDefaultDelegate
        End Get
        Set(value As SupportEditCopyEntityDelegate)
            deleDefaultDelegate = value
        End Set
    End Property

#End Region
#Region "Funzioni di ISupportEditCutEnity"

    '/// <summary>
    '/// Assegna a questo oggetto lo scopo di appartenere alla nuova entità passata come parametro, da implementarsi a seconda della semantica dell'entità stessa
    '/// </summary>
    '/// <param name="newParent"></param>
    '/// <paramname="dsSourceSelection">Origine dalla quale è venuta la selezione. Se nothing vuol dire che non ci sono più entità di binding e allora vanno tolte di mezzo e che bisogna
    '/// pensare a collezioni se no ci vogliono colleggare altre cose nel futuro</paramname=>
    '/// <returns>True per dire al chiamante che si deve proseguire nella scansione delle righe</returns>
    '/// <remarks></remarks>
    Public Overloads Function Cut(cParentNew As Azienda) As Boolean Implements ISupportEditCutEntity(Of Azienda).Cut

        '/// Per sapere qual'è la classe base (parent) è obbligatorio creare un'apposita proprietà pubblica che possa ottenere il nome della tabella
        ' Prima crea il gruppo poi la lista poi i singoli elementi
        Return Cut(cParentNew, Nothing)

    End Function

    ''' <summary>
    ''' Always returns True, so the caller continues scanning the rows.
    ''' </summary>
    Public Overloads Function Cut(cParentNew As Azienda, dsSourceSelection As DataSet) As Boolean Implements ISupportEditCutEntity(Of Azienda).Cut

        '/// Questo metodo si deve occupare della verifica che le parti non possano essere staccate, lo farà il chiamante se ci sono sotto parti con metodi di verifica

        '/// Per sapere qual'è la classe base (parent) è obbligatorio creare un'apposita proprietà pubblica che possa ottenere il nome della tabella
        ' Prima crea il gruppo poi la lista poi i singoli elementi

        If cParentNew IsNot Nothing Then
            GUIDP_Azienda = cParentNew.GUID
        Else
            ' GUIDP_Azienda is not nullable, so Nothing stores the Guid default value rather than
            ' a null link.
            GUIDP_Azienda = Nothing
        End If

        Return True

    End Function

#End Region

    ''' <summary>
    ''' Excluded from XML serialization. Only the GUIDP_ foreign keys travel with the XML.
    ''' </summary>
    <XmlIgnore()> _
    Public Overridable Property Azienda As Azienda
    <XmlIgnore()> _
    Public Overridable Property Consulente As Consulente

    Public Overrides Function GetIconIndex() As Integer
        Dim intIcon As Integer = BASE_ICONINDEX
        If Not String.IsNullOrEmpty(Stato) Then
            ' Matching ignores case, so "cre" and "CRE" select the same icon.
            Select Case Stato.ToUpperInvariant
                Case "CRE"
                    intIcon += 1
                Case "TER"
                    intIcon += 2
                Case "BLO"
                    intIcon += 3
                Case "DEL"
                    intIcon += 4
            End Select
        End If
        Return intIcon
    End Function

    Public Overrides Function GetStatus() As String
        ' States outside the four known codes keep the label that the base class returns.
        Dim strStato As String = MyBase.GetStatus
        If Not String.IsNullOrEmpty(Stato) Then
            Select Case Stato.ToUpperInvariant
                Case "CRE"
                    strStato = "In preparazione"
                Case "TER"
                    strStato = "Terminata"
                Case "BLO"
                    strStato = "Bloccata"
                Case "DEL"
                    strStato = "Eliminata"
            End Select
        End If
        Return strStato
    End Function
End Class
End Namespace
