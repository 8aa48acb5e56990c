'ReSharper disable All
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Xml.Serialization
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework.Data.Entities

Namespace Main
<Table("TipoContenitoreDifetto")>
Public Class TipoContenitoreDifetto
    Inherits EntityBase
    Implements IStateEntity, ITypeEntity

    ''' <summary>
    ''' One property answers both interfaces' Stato members.
    ''' </summary>
    Public Property Stato As String Implements IStateEntity.Stato, ITypeEntity.Stato

    Public Property ID As Byte? Implements ITypeEntity.ID
    ''' <summary>
    ''' DS is capped at 50 characters, half the limit TipoContenitore allows.
    ''' </summary>
    <StringLength(50)>
    Public Property DS As String Implements ITypeEntity.DS

    <NotMapped>
    Public Overrides ReadOnly Property DSComplete As String
        Get
            ' Unlike the other type entities here, this returns Nothing when DS is Nothing; ID 7
            ' with DS "Crack" gives "7 - Crack", and without an ID it gives DS alone.
            If ID.HasValue AndAlso DS IsNot Nothing Then
                Return ID & " - " & DS
            Else
                Return DS
            End If
        End Get
    End Property

    Public ReadOnly Property DeleteErrorCode As Integer Implements IStateEntity.DeleteErrorCode
        Get
            ' Returns 0 whatever Stato holds.
            If Stato = "DEL" Then Return 0
            Return 0
        End Get
    End Property

    <Required, StringLength(2)>
    Public Property Localizzazione As String Implements ITypeEntity.Localizzazione

End Class
End Namespace
