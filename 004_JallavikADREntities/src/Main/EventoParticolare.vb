' Maps a row of the EventoParticolare table that belongs to an Azienda through GUIDP_Azienda, with
' an optional Consulente, a type key and four text fields. A three-letter Stato code sets the icon
' offset, the status label and the delete error code. Copy support uses a delegate that is built
' on first read and then edits the copy's Dinamica and parent key. Cut support moves the record by
' rewriting GUIDP_Azienda only.
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.Data.Entities.Events
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Xml.Serialization
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports System.Data

Namespace Main
<Table("EventoParticolare")>
Public Class EventoParticolare
    Inherits EntityBase
    Implements IStateEntity
    Implements ISupportEditCopyEntity
    Implements ISupportEditCutEntity(Of Azienda)


#Region " COSTANTI "

    ''' <summary>
    ''' Starting icon index; GetIconIndex adds 1 to 4 to it for the known Stato codes, giving 89 to
    ''' 92.
    ''' </summary>
    Public Const BASE_ICONINDEX As Integer = 88

#End Region ' COSTANTI 

#Region " PROPRIETA' STANDARD "

    Public Property GUIDP_Azienda As System.Guid

    Public Property GUIDP_Consulente As Nullable(Of System.Guid)

    ''' <summary>
    ''' Holds a three-letter state code such as CRE, TER, BLO or DEL, which GetIconIndex, GetStatus
    ''' and DeleteErrorCode all read.
    ''' </summary>
    Public Property Stato As String Implements IStateEntity.Stato

    Public Property dtInizio As Nullable(Of Date)

    Public Property GUID_TipoEventoParticolare As System.Guid

    <StringLength(50)>
    Public Property Luogo As String

    <StringLength(255)>
    Public Property Dinamica As String

    <StringLength(255)>
    Public Property Causa As String

    <StringLength(255)>
    Public Property Conseguenze As String

#End Region ' PROPRIETA' STANDARD

#Region " ESTENSIONE PROPRIETA' COMPUTATE "

    <NotMapped>
    Public Overrides ReadOnly Property DSComplete As String
        Get
            ' Only Nothing falls back to the base description; an empty Dinamica is returned as
            ' the empty string.
            If Me.Dinamica IsNot Nothing Then
                Return Me.Dinamica
            Else
                Return MyBase.DSComplete
            End If
        End Get
    End Property

#End Region ' ESTENSIONE PROPRIETA' COMPUTATE

#Region " IMPLEMENTAZIONI "

#Region " IDeleteAdvanced "

    ReadOnly Property DeleteErrorCode As Integer Implements IStateEntity.DeleteErrorCode
        Get
            ' This comparison is case-sensitive, unlike GetIconIndex and GetStatus, so a lowercase
            ' "del" gets the second code.
            If Me.Stato = "DEL" Then
                Return 12132
            Else
                Return 12131
            End If
        End Get
    End Property

#End Region ' IDeleteAdvanced

#End Region ' IMPLEMENTAZIONI

#Region " PROPRIETA' PER SUPPORTO COPY/PASTE "

    <StringLength(2)>
    Public Property Localizzazione As String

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
            ' Built once on first read and cached in deleDefaultDelegate, so later reads return
            ' the same instance until the setter replaces it; the lambda captures Me and so edits
            ' this object's fields.
            If deleDefaultDelegate Is Nothing Then
                deleDefaultDelegate = _
                    Sub(ByVal sender As Object, ByVal args As SupportEditCopyEntityEventArgs)

                        ' The copy index goes to proAppendField with 255 as the limit, which
                        ' matches the StringLength on Dinamica.
                        Me.Dinamica = Me.proAppendField(Me.Dinamica, args.CopyIndex, 255)


                        ' NewParent may be a raw Guid or an Azienda; any other type, or Nothing,
                        ' leaves GUIDP_Azienda as it was.
                        If args.NewParent IsNot Nothing Then
                            If TypeOf args.NewParent Is System.Guid Then

                                Me.GUIDP_Azienda = DirectCast(args.NewParent, System.Guid)

                            ElseIf TypeOf args.NewParent Is Azienda Then

                                Dim cParent As Azienda = DirectCast(args.NewParent, Azienda)
                                Me.GUIDP_Azienda = cParent.GUID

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


#End Region ' PROPRIETA' PER SUPPORTO COPY/PASTE

#Region " RELAZIONI "

    ''' <summary>
    ''' Navigation properties are excluded from XML serialization, so serialized output carries the
    ''' key GUIDs rather than the related objects.
    ''' </summary>
    <XmlIgnore>
    Public Overridable Property Azienda As Azienda

    <XmlIgnore>
    Public Overridable Property Consulente As Consulente

    <XmlIgnore>
    Public Overridable Property TipoEventoParticolare As TipoEventoParticolare

    ''' <summary>
    ''' Elenco dei Documenti.
    ''' </summary>
    <XmlIgnore>
    Overridable Property Doc As ICollection(Of Doc) = New HashSet(Of Doc)

#End Region ' RELAZIONI

#Region " METODI STANDARD "

    Public Overrides Function GetIconIndex() As Integer

        Dim intIconIndex As Integer = BASE_ICONINDEX

        If Not String.IsNullOrEmpty(Me.Stato) Then
            ' Uppercasing makes the match case-insensitive, so "ter" lands on TER and yields 88 +
            ' 2 = 90, while an unknown code keeps 88.
            Select Case Me.Stato.ToUpperInvariant
                Case "CRE" : intIconIndex += 1 ' CREATED
                Case "TER" : intIconIndex += 2 ' TERMINATED
                Case "BLO" : intIconIndex += 3 ' BLOCKED
                Case "DEL" : intIconIndex += 4 ' CANCELED
                Case Else

            End Select
        End If

        Return intIconIndex

    End Function

    Public Overrides Function GetStatus() As String

        ' The base class label is kept when Stato is empty or is not one of the four codes.
        Dim strStatus As String = MyBase.GetStatus

        If Not String.IsNullOrEmpty(Me.Stato) Then
            Select Case Me.Stato.ToUpperInvariant
                Case "CRE" : strStatus = "In preparazione" ' CREATED
                Case "TER" : strStatus = "Terminato" ' TERMINATED
                Case "BLO" : strStatus = "Bloccato" ' BLOCKED
                Case "DEL" : strStatus = "Eliminato" ' CANCELED
                Case Else

            End Select
        End If

        Return strStatus

    End Function

#End Region ' METODI STANDARD

#Region " VARIABILI PER SUPPORTO COPY/PASTE "

    Private boUseDefaultDelegate As Boolean

    ''' <summary>
    ''' Backing field for DefaultDelegate; it stays Nothing until the getter first builds the
    ''' default lambda or the setter assigns one.
    ''' </summary>
    Private deleDefaultDelegate As SupportEditCopyEntityDelegate

#End Region ' VARIABILI PER SUPPORTO COPY/PASTE

#Region " METODI PER SUPPORTO CUT/PASTE "

    Public Function Cut(cParentNew As Azienda) As Boolean Implements ISupportEditCutEntity(Of Azienda).Cut
        Return Cut(cParentNew, Nothing)
    End Function

    Public Function Cut(cParentNew As Azienda, dsSourceSelection As DataSet) As Boolean Implements ISupportEditCutEntity(Of Azienda).Cut

        If cParentNew IsNot Nothing Then

            Me.GUIDP_Azienda = cParentNew.GUID

        Else

            ' Assigning Nothing to the non-nullable Guid stores the type's default value, not a
            ' null.
            Me.GUIDP_Azienda = Nothing

        End If

        ' Returns True on every path, including when the new parent is Nothing.
        Return True

    End Function

#End Region ' METODI PER SUPPORTO CUT/PASTE

End Class
End Namespace
