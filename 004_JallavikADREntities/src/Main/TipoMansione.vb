'ReSharper disable All
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Xml.Serialization
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework.Data.Entities

Namespace Main
<Table("TipoMansione")>
Public Class TipoMansione
    Inherits EntityBase
    Implements IStateEntity, ITypeEntity

    Public Property Stato As String Implements IStateEntity.Stato, ITypeEntity.Stato

    ''' <summary>
    ''' Nullable Byte key value, 0 to 255 or Nothing.
    ''' </summary>
    Public Property ID As Byte? Implements ITypeEntity.ID

    ''' <summary>
    ''' Up to 100 characters, the same limit as TipoContenitore.
    ''' </summary>
    <StringLength(100)>
    Public Property DS As String Implements ITypeEntity.DS

    <NotMapped>
    Public Overrides ReadOnly Property DSComplete As String
        Get
            ' An empty string stands in for a missing DS, so callers can concatenate without a
            ' null check; ID is not shown.
            Return If(DS Is Nothing, String.Empty, DS)
        End Get
    End Property

    Public ReadOnly Property DeleteErrorCode As Integer Implements IStateEntity.DeleteErrorCode
        Get
            ' Always 0, even when Stato is "DEL".
            If Stato = "DEL" Then Return 0
            Return 0
        End Get
    End Property

    <Required, StringLength(2)>
    Public Property Localizzazione As String Implements ITypeEntity.Localizzazione

    ''' <summary>
    ''' Both relation collections start empty rather than Nothing, so link rows can be added to a
    ''' fresh instance before it is saved.
    ''' </summary>
    Public Sub New()
        Me.relDipendenteTipoMansione = New HashSet(Of relDipendenteTipoMansione)()
        Me.relDocProceduraTipoMansione = New HashSet(Of relDocProceduraTipoMansione)()
    End Sub

    '---------------------------------------------------------
    '------- Navigation collection
    '---------------------------------------------------------
    <XmlIgnore>
    Public Overridable Property relDipendenteTipoMansione As ICollection(Of relDipendenteTipoMansione)
    ''' <summary>
    ''' Like relDipendenteTipoMansione, this set is skipped by XmlSerializer, so serialised types
    ''' carry none of their link rows.
    ''' </summary>
    <XmlIgnore>
    Public Overridable Property relDocProceduraTipoMansione As ICollection(Of relDocProceduraTipoMansione)

End Class
End Namespace
