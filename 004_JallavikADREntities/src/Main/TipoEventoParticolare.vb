'ReSharper disable All
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Xml.Serialization
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework.Data.Entities

Namespace Main
<Table("TipoEventoParticolare")>
Public Class TipoEventoParticolare
    Inherits EntityBase
    Implements IStateEntity, ITypeEntity

    Public Property Stato As String Implements IStateEntity.Stato, ITypeEntity.Stato

    ''' <summary>
    ''' Nullable Byte, so it holds 0 to 255 or Nothing.
    ''' </summary>
    Public Property ID As Byte? Implements ITypeEntity.ID
    <StringLength(50)>
    Public Property DS As String Implements ITypeEntity.DS

    <NotMapped>
    Public Overrides ReadOnly Property DSComplete As String
        Get
            ' Never returns Nothing: a missing DS becomes an empty string, and ID is not prefixed.
            Return If(DS Is Nothing, String.Empty, DS)
        End Get
    End Property

    Public ReadOnly Property DeleteErrorCode As Integer Implements IStateEntity.DeleteErrorCode
        Get
            ' 0 for any Stato, "DEL" included.
            If Stato = "DEL" Then Return 0
            Return 0
        End Get
    End Property

    <Required, StringLength(2)>
    Public Property Localizzazione As String Implements ITypeEntity.Localizzazione


    ''' <summary>
    ''' The collection is pre-created so related EventoParticolare rows can be added to a new
    ''' instance straight away.
    ''' </summary>
    Public Sub New()
        Me.EventoParticolare = New HashSet(Of EventoParticolare)()
    End Sub

    ''' <summary>
    ''' Kept out of XML output, so serialising a type does not pull in all its events.
    ''' </summary>
    <XmlIgnore>
    Public Overridable Property EventoParticolare As ICollection(Of EventoParticolare)

End Class
End Namespace
