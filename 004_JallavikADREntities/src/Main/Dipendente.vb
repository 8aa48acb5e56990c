' Maps a row of the Dipendente table: an employee with contact fields, a state, and navigation
' collections to training, companies, addresses, job types and transports. Stato drives the icon
' offset, the status text and the delete error code. DSComplete and MansioniComplete build display
' strings from the name fields and from the linked job types. Copying runs the lazily cached
' DefaultDelegate, which marks the surname or name with the copy index. When a destination adrman
' context and a new parent are given, the delegate also makes sure a relAziendaDipendente link to
' that company exists in the context.
Imports System.Text
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Xml.Serialization
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.Data.Entities.Events
Imports Jallavik.Framework.Data.Extensions


Namespace Main
''' =========================================================================================
''' <summary>
''' Implememtazione della classe EntityBase per la gestione di entita della tabella 
''' <see cref="Dipendente"/>. Per approfondire: <see cref="EntityBase"/>.
''' </summary>
''' <seealso cref="EntityBase"/>
''' =========================================================================================
<Table("Dipendente")>
Public Class Dipendente
    Inherits EntityBase
    Implements Interfaces.IStateEntity
    Implements ISupportEditCopyEntity

#Region " Proprietà "

    ' DEFINIZIONE VARIABILI PER COSTANTI
    Public Const BASE_ICONINDEX As Integer = 58

    ''' <summary>
    ''' Backing field for UseDefaultDelegate, stored only for the copy machinery.
    ''' </summary>
    Private boUseDefaultDelegate As Boolean
    ''' <summary>
    ''' Cache for DefaultDelegate, filled on the first read of the getter or by the setter.
    ''' </summary>
    Private deleDefaultDelegate As SupportEditCopyEntityDelegate

    Public Property Stato As String _
      Implements Interfaces.IStateEntity.Stato

    <StringLength(100)>
    Public Property Cognome As String

    <StringLength(100)>
    Public Property Nome As String

    <StringLength(50)>
    Public Property Tel As String

    <StringLength(50)>
    Public Property Fax As String

    <StringLength(100)>
    Public Property Email As String

    <StringLength(30)>
    Public Property CF As String

    <StringLength(2)>
    Public Property Localizzazione As String


#End Region

#Region " Overridables "

    <NotMapped>
    Public Overrides ReadOnly Property DSComplete As String
        Get
            ' Preleva la stringa del cognome e nome
            Dim stCognome As String = If(Me.Cognome Is Nothing, String.Empty, Me.Cognome.Trim())
            ' Nothing and whitespace-only parts both become empty, so they never add a stray
            ' space.
            Dim stNome As String = If(Me.Nome Is Nothing, String.Empty, Me.Nome.Trim())

            ' Restituisce il valore completo della descrizione
            If (String.IsNullOrEmpty(stCognome) = False AndAlso
        String.IsNullOrEmpty(stNome) = False) Then
                Return stCognome & " " & stNome
            Else
                Return stCognome & stNome
            End If
        End Get
    End Property

    Public ReadOnly Property DeleteErrorCode As Integer _
      Implements Interfaces.IStateEntity.DeleteErrorCode
        Get
            ' Distinct codes separate a record already in state DEL (11132) from all other states
            ' (11131).
            If (Me.Stato = "DEL") Then Return 11132
            Return 11131
        End Get
    End Property

    <NotMapped>
    Public ReadOnly Property MansioniComplete As String
        Get
            ' Dichiara una stringbuilder
            Dim sbMansioni As StringBuilder = Nothing

            ' Se sono presenti dei record relDipendenteTipoMansione precarica i dati
            If Me.relDipendenteTipoMansione IsNot Nothing Then
                Dim stSeparator As String = ";"

                ' Ciclo su ogni record disponibile
                For Each cDipendenteMansione As relDipendenteTipoMansione In Me.relDipendenteTipoMansione

                    ' Se è presente il tipo mansione ed ha un valore attivo
                    If cDipendenteMansione.TipoMansione IsNot Nothing AndAlso
               cDipendenteMansione.TipoMansione.Stato = "ABI" Then

                        ' Preleva la descrizione del tipo mansione
                        Dim stTipoMansione As String = cDipendenteMansione.TipoMansione.DS

                        ' Se è stata valorizzata istanzia l'oggetto StringBuilder o aggiungi
                        If Not String.IsNullOrEmpty(stTipoMansione) Then
                            ' The first description starts the builder and each later one is
                            ' appended as "; " plus the text, so "A" and "B" give "A; B".
                            If (sbMansioni Is Nothing) Then
                                sbMansioni = New StringBuilder(stTipoMansione)
                            Else
                                sbMansioni.AppendFormat("{0} {1}", stSeparator, stTipoMansione)
                            End If
                        End If

                    End If
                Next
            End If

            ' Restituisce la stringa completa
            If (sbMansioni IsNot Nothing) Then Return sbMansioni.ToString()
            ' When no job type qualifies the result is an empty string rather than Nothing.
            Return String.Empty

        End Get
    End Property

    Public Property UseDefaultDelegate As Boolean _
      Implements ISupportEditCopyEntity.UseDefaultDelegate
        Get
            Return boUseDefaultDelegate
        End Get
        Set(value As Boolean)
            boUseDefaultDelegate = value
        End Set
    End Property

    Public Property DefaultDelegate As SupportEditCopyEntityDelegate _
      Implements ISupportEditCopyEntity.DefaultDelegate
        Get
            ' Built once and reused; setting Nothing through the setter makes the next read
            ' rebuild it.
            If deleDefaultDelegate Is Nothing Then
                deleDefaultDelegate =
                    Sub(sender As Object, args As SupportEditCopyEntityEventArgs)
                        ' The copy index marks the surname when there is one, otherwise the first
                        ' name; 100 matches the StringLength limit of both fields.
                        If Not String.IsNullOrEmpty(Cognome) Then
                            Me.Cognome = Me.proAppendField(Me.Cognome, args.CopyIndex, 100)
                        Else
                            Me.Nome = Me.proAppendField(Me.Nome, args.CopyIndex, 100)
                        End If
                        ' The link is maintained only when the destination context is an adrman,
                        ' since the relAziendaDipendente set is reached through it.
                        If (args.NewParent IsNot Nothing AndAlso
                            args.DestinationContext IsNot Nothing AndAlso
                            TypeOf args.DestinationContext Is Jallavik.ADR.Entities.Main.adrman) Then
                            ' Any exception while resolving or adding the link is caught and
                            ' discarded, so the name change above still stands and the delegate
                            ' returns normally.
                            Try
                                Dim cContext As Jallavik.ADR.Entities.Main.adrman = DirectCast(args.DestinationContext, Jallavik.ADR.Entities.Main.adrman)
                                Dim cLink As Main.relAziendaDipendente = Nothing
                                Dim gAzienda As Guid
                                If (TypeOf args.NewParent Is Guid) Then
                                    gAzienda = DirectCast(args.NewParent, Guid)
                                ElseIf (TypeOf args.NewParent Is Main.Azienda) Then
                                    gAzienda = DirectCast(args.NewParent, Main.Azienda).GUID
                                End If
                                ' Looking up the existing link first keeps a repeated copy into
                                ' the same company from adding a second row for the same employee
                                ' and company pair.
                                cLink = cContext.relAziendaDipendente.Find(Me.GUID, gAzienda)
                                If (cLink Is Nothing) Then
                                    ' The new link starts at the current local time and is only
                                    ' added to the context, not saved here.
                                    cLink = New Main.relAziendaDipendente() With {.GUIDP_Azienda = gAzienda, .GUIDP_Entita = Me.GUID, .dtInizio = Now}
                                    cContext.relAziendaDipendente.Add(cLink)
                                End If
                            Catch ex As Exception

                            End Try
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

#Region " Proprietà navigazionali "


    ''' <summary>
    ''' Each collection starts as an empty HashSet, so a new entity can be enumerated or added to
    ''' without a null check; XmlIgnore keeps the collections out of XML serialization.
    ''' </summary>
    <XmlIgnore>
    Public Overridable Property DipendenteFormazione As ICollection(Of Main.DipendenteFormazione) =
        New HashSet(Of Main.DipendenteFormazione)

    <XmlIgnore>
    Public Overridable Property relAziendaDipendente As ICollection(Of Main.relAziendaDipendente) =
        New HashSet(Of Main.relAziendaDipendente)

    <XmlIgnore>
    Public Overridable Property relDipendenteIndirizzo As ICollection(Of Main.relDipendenteIndirizzo) =
        New HashSet(Of Main.relDipendenteIndirizzo)

    <XmlIgnore>
    Public Overridable Property relDipendenteTipoMansione As ICollection(Of Main.relDipendenteTipoMansione) =
        New HashSet(Of Main.relDipendenteTipoMansione)

    <XmlIgnore>
    Public Overridable Property relTrasportoDipendente As ICollection(Of Main.relTrasportoDipendente) =
        New HashSet(Of Main.relTrasportoDipendente)
#End Region

#Region " Overrides di EntityBase "

    Public Overrides Function GetIconIndex() As Integer

        ' Recupera l'indice base
        Dim nIconIndex As Integer = Dipendente.BASE_ICONINDEX

        ' Valuta lo stato
        If (String.IsNullOrEmpty(Me.Stato) = False) Then
            ' Upper-casing makes the match case-insensitive; e.g. Stato "ous" gives 58 + 2 = 60,
            ' and any other state keeps 58.
            Select Case Me.Stato.ToUpperInvariant()
                Case "INS"
                    nIconIndex += 1
                Case "OUS"
                    nIconIndex += 2
                Case "EXS"
                    nIconIndex += 3
                Case "DEL"
                    nIconIndex += 4
            End Select
        End If

        ' Restituisce il valore
        Return nIconIndex

    End Function

    Public Overrides Function GetStatus() As String

        ' Recupera la stringa di base
        Dim stStatus As String = MyBase.GetStatus()

        ' Valuta lo stato
        If (String.IsNullOrEmpty(Me.Stato) = False) Then
            ' Here DEL is shown as Dimesso; unknown or empty states keep the text from the base
            ' class.
            Select Case Me.Stato.ToUpperInvariant()
                Case "INS"
                    stStatus = "In sede"
                Case "OUS"
                    stStatus = "Fuori sede"
                Case "EXS"
                    stStatus = "Esterno"
                Case "DEL"
                    stStatus = "Dimesso"
            End Select
        End If

        ' Restituisce il valore
        Return stStatus

    End Function

#End Region

End Class
End Namespace
