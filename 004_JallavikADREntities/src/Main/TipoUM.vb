'ReSharper disable All
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Xml.Serialization
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework.Data.Entities

Namespace Main
''' <summary>
''' Implements only IStateEntity, not ITypeEntity, so its DS and Localizzazione are plain properties
''' outside any interface.
''' </summary>
<Table("TipoUM")>
Public Class TipoUM
    Inherits EntityBase
    Implements IStateEntity

    Public Property Stato As String Implements IStateEntity.Stato
    ''' <summary>
    ''' Required, at most 5 characters; TipoContenitore.DSComplete trims it and shows it in
    ''' brackets.
    ''' </summary>
    <Required, StringLength(5)>
    Public Property CI As String
    <StringLength(40)>
    Public Property DS As String
    ''' <summary>
    ''' A non-nullable Decimal, so an unset row reads 0.
    ''' </summary>
    Public Property FattoreConversione As Decimal
    <Required, StringLength(20)>
    Public Property GruppoDS As String
    <NotMapped>
    Public Overrides ReadOnly Property DSComplete As String
        Get
            ' DS is only length-limited, not required, so it may be Nothing; an empty string is
            ' returned in that case.
            Return If(DS Is Nothing, String.Empty, DS)
        End Get
    End Property

    Public ReadOnly Property DeleteErrorCode As Integer Implements IStateEntity.DeleteErrorCode
        Get
            ' 0 regardless of Stato.
            If Stato = "DEL" Then Return 0
            Return 0
        End Get
    End Property

    <Required, StringLength(2)>
    Public Property Localizzazione As String

    Public Sub New()
        Me.Contenitore = New HashSet(Of Contenitore)()
        Me.TipoContenitore = New HashSet(Of TipoContenitore)()
    End Sub

    '---------------------------------------------------------
    '------- Navigation collections
    '---------------------------------------------------------
    <XmlIgnore>
    Public Overridable Property Contenitore As ICollection(Of Contenitore)
    ''' <summary>
    ''' This is the other side of TipoContenitore.TipoUM; both ends are XmlIgnore, so serialisation
    ''' does not cycle between unit and container type.
    ''' </summary>
    <XmlIgnore>
    Public Overridable Property TipoContenitore As ICollection(Of TipoContenitore)

End Class
End Namespace
