' Entity for the Consulente table, holding name, tax and contact fields plus a state code in Stato
' that drives the icon index, the status label and the delete error code. Copy support goes
' through DefaultDelegate, which falls back to OnCopy. OnCopy appends the copy index to the
' surname, or to the name when the surname is empty. When the record is copied under an Azienda in
' an adrman context, OnCopy also adds a relAziendaConsulente link to that company if one is
' missing. Navigation collections start empty and are left out of XML serialization.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.Data.Entities.Events
Imports System.Xml.Serialization
Namespace Main
<Table("Consulente")>
Public Class Consulente
    Inherits EntityBase
    Implements IStateEntity
    Implements ISupportEditCopyEntity

    Public Const BASE_ICONINDEX As Integer = 5

    ''' <summary>
    ''' Offsets the base icon by state, compared case-insensitively: ABI gives 6, BLO gives 7 and
    ''' DEL gives 8, while an empty, null or unknown state keeps 5.
    ''' </summary>
    Public Overrides Function GetIconIndex() As Integer
        Dim ReturnValue As Integer = BASE_ICONINDEX
        If Not String.IsNullOrEmpty(Me.Stato) Then
            Select Case Me.Stato.ToUpperInvariant
                Case "ABI"
                    ReturnValue += 1
                Case "BLO"
                    ReturnValue += 2
                Case "DEL"
                    ReturnValue += 3
            End Select
        End If
        GetIconIndex = ReturnValue
    End Function

    Property Stato As String Implements IStateEntity.Stato

    ''' <summary>
    ''' Known states return their label; any other value ends the function with the base status
    ''' already stored in its return variable.
    ''' </summary>
    Public Overrides Function GetStatus() As String

        GetStatus = MyBase.GetStatus()
        If Not String.IsNullOrEmpty(Me.Stato) Then
            Select Case Me.Stato.ToUpperInvariant
                Case "ABI"
                    Return "Abilitato"
                Case "BLO"
                    Return "Bloccato"
                Case "DEL"
                    Return "Eliminato"
            End Select
        End If

    End Function
    <StringLength(100)>
    Property Cognome As String
    <StringLength(100)>
    Property Nome As String
    <StringLength(11)>
    Property PIVA As String
    <StringLength(50)>
    Property CFP As String

    <StringLength(50)>
    Property CFPRilasciato As String

    Property dtInizio As Date?

    Property dtScadenza As Date?
    <StringLength(50)>
    Property Tel As String
    <StringLength(50)>
    Property Fax As String
    <StringLength(255)>
    Property Sito As String
    <StringLength(100)>
    Property Email As String

    <StringLength(30)>
    Property Titolo As String

    ''' <summary>
    ''' Trims both parts and adds a space only when both are still non-empty, so " Verdi " and
    ''' "Anna" give "Verdi Anna", a null surname with "Anna" gives "Anna", and two nulls give an
    ''' empty string.
    ''' </summary>
    <NotMapped()>
    Public Overrides ReadOnly Property DSComplete As String
        Get
            Dim ReturnValue As String

            Dim cognomeTrim = If(Me.Cognome Is Nothing, String.Empty, Me.Cognome.Trim)
            Dim nomeTrim = If(Me.Nome Is Nothing, String.Empty, Me.Nome.Trim)

            If Not String.IsNullOrEmpty(cognomeTrim) AndAlso Not String.IsNullOrEmpty(nomeTrim) Then
                ReturnValue = cognomeTrim & " " & nomeTrim
            Else
                ReturnValue = cognomeTrim & nomeTrim
            End If
            DSComplete = ReturnValue
        End Get
    End Property

    ReadOnly Property DeleteErrorCode As Integer Implements IStateEntity.DeleteErrorCode
        Get
            ' Tests Stato with = against DEL instead of the upper-casing used above; a match gives
            ' 9632, and any other value, Nothing included, gives 9631.
            If Me.Stato = "DEL" Then
                Return 9632
            End If
            Return 9631
        End Get
    End Property

#Region "Interface implementati"

#Region "ISupportEditCopyEntity"

    Private boUseDefaultDelegate As Boolean
    Public Property UseDefaultDelegate As Boolean Implements ISupportEditCopyEntity.UseDefaultDelegate
        Get
            Return Me.boUseDefaultDelegate
        End Get
        Set(value As Boolean)
            Me.boUseDefaultDelegate = value
        End Set
    End Property

    Private deleDefaultDelegate As SupportEditCopyEntityDelegate
    Public Property DefaultDelegate As SupportEditCopyEntityDelegate Implements ISupportEditCopyEntity.DefaultDelegate
        Get
            ' Lazily falls back to OnCopy, so assigning Nothing restores the default on the next
            ' read.
            If deleDefaultDelegate Is Nothing Then
                deleDefaultDelegate = AddressOf OnCopy
            End If


            Return Me.deleDefaultDelegate
        End Get
        Set(value As SupportEditCopyEntityDelegate)
            Me.deleDefaultDelegate = value
        End Set
    End Property

    Private Sub OnCopy(sender As Object, args As SupportEditCopyEntityEventArgs)
        ' The copy index goes on the surname when there is one, otherwise on the name; 100 is the
        ' declared length of both columns.
        If Not String.IsNullOrEmpty(Me.Cognome) Then
            Me.Cognome = Me.proAppendField(Me.Cognome, args.CopyIndex, 100)
        Else
            Me.Nome = Me.proAppendField(Me.Nome, args.CopyIndex, 100)
        End If

        ' The company link is made only when a new parent and an adrman destination context are
        ' both supplied.
        If args.NewParent IsNot Nothing AndAlso args.DestinationContext IsNot Nothing AndAlso TypeOf args.DestinationContext Is adrman Then
            Try
                Dim context = DirectCast(args.DestinationContext, adrman)
                Dim relPredefinita As relAziendaConsulente = Nothing
                Dim azienda = Guid.Empty

                ' The parent may arrive as a bare Guid or as an Azienda; any other type leaves
                ' azienda as Guid.Empty, which is still used for the lookup.
                If TypeOf args.NewParent Is Guid Then
                    azienda = DirectCast(args.NewParent, Guid)
                ElseIf TypeOf args.NewParent Is Azienda Then
                    azienda = DirectCast(args.NewParent, Azienda).GUID
                End If
                ' Looks up a link by this record's GUID and the company GUID, and adds one
                ' starting now only if none exists, so repeated copies under the same company do
                ' not duplicate it.
                relPredefinita = context.relAziendaConsulente.Find(Me.GUID, azienda)
                If relPredefinita Is Nothing Then
                    relPredefinita = New relAziendaConsulente() With {.GUIDP_Azienda = azienda, .GUIDP_Entita = Me.GUID, .dtInizio = Now}
                    context.relAziendaConsulente.Add(relPredefinita)
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub
#End Region

#End Region

#Region "Relazioni"
    ''' <summary>
    ''' Collections start as empty HashSets so a new instance has non-null navigations, and
    ''' Overridable lets Entity Framework proxy them for lazy loading.
    ''' </summary>
    <XmlIgnore()>
    Public Overridable Property ControlloInterno As ICollection(Of ControlloInterno) = New HashSet(Of ControlloInterno)
    <XmlIgnore()>
    Public Overridable Property Doc As ICollection(Of Doc) = New HashSet(Of Doc)
    <XmlIgnore()>
    Public Overridable Property EventoParticolare As ICollection(Of EventoParticolare) = New HashSet(Of EventoParticolare)
    <XmlIgnore()>
    Public Overridable Property MisuraSicurezza As ICollection(Of MisuraSicurezza) = New HashSet(Of MisuraSicurezza)
    <XmlIgnore()>
    Public Overridable Property relAziendaConsulente As ICollection(Of relAziendaConsulente) = New HashSet(Of relAziendaConsulente)
    <XmlIgnore()>
    Public Overridable Property relConsulenteIndirizzo As ICollection(Of relConsulenteIndirizzo) = New HashSet(Of relConsulenteIndirizzo)
#End Region

End Class
End Namespace
