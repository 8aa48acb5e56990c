'ReSharper disable All
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Text
Imports System.Xml.Serialization
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework.Data.Entities

Namespace Main
''' <summary>
''' One Stato property answers both IStateEntity.Stato and ITypeEntity.Stato.
''' </summary>
<Table("TipoContenitore")>
Public Class TipoContenitore
    Inherits EntityBase
    Implements IStateEntity, ITypeEntity

    Public Property Stato As String Implements IStateEntity.Stato, ITypeEntity.Stato

    Public Property ID As Byte? Implements ITypeEntity.ID
    <StringLength(100)>
    Public Property DS As String Implements ITypeEntity.DS
    Public Property Note As String

    <NotMapped>
    Public Overrides ReadOnly Property DSComplete As String
        Get
            Dim sb As New StringBuilder(1024)
            ' The ID prefix needs both an ID and a non-empty Tipo: ID 3, Tipo "A", DS "Drum" gives
            ' "3 - Drum", while an empty Tipo gives just "Drum".
            If ID.HasValue AndAlso Not String.IsNullOrEmpty(Tipo) Then
                sb.AppendFormat("{0} - {1}", ID, DS)
            Else
                sb.Append(DS)
            End If
            ' Adds the trimmed unit code only when TipoUM is loaded and its CI is non-empty, so CI
            ' " kg " turns "3 - Drum" into "3 - Drum (kg)".
            If Me.TipoUM IsNot Nothing AndAlso Not String.IsNullOrEmpty(Me.TipoUM.CI) Then
                sb.AppendFormat(" ({0})", Me.TipoUM.CI.Trim)
            End If
            Return sb.ToString
        End Get
    End Property

    Public ReadOnly Property DeleteErrorCode As Integer Implements IStateEntity.DeleteErrorCode
        Get
            ' Yields 0 for every Stato, "DEL" included.
            If Stato = "DEL" Then Return 0
            Return 0
        End Get
    End Property

    <StringLength(3)>
    Public Property Tipo As String
    Public Property GUID_TipoUM As Guid
    <Required, StringLength(2)>
    Public Property Localizzazione As String Implements ITypeEntity.Localizzazione

    ''' <summary>
    ''' Starts with an empty set, so containers can be added to a new instance without a null check.
    ''' </summary>
    Public Sub New()
        Contenitore = New HashSet(Of Contenitore)()
    End Sub

    '---------------------------------------------------------
    '------- Navigation collections
    '---------------------------------------------------------
    <XmlIgnore>
    Public Overridable Property Contenitore As ICollection(Of Contenitore)
    ''' <summary>
    ''' This reference and TipoUM.TipoContenitore are both XmlIgnore, so serialising either side
    ''' does not loop back through the other.
    ''' </summary>
    <XmlIgnore>
    Public Overridable Property TipoUM As TipoUM
End Class
End Namespace
