' Links one Trasporto to one Indirizzo, with an optional label and a Byte order, and builds a
' display string from the label and the address's own DSComplete. The generic IRelEntitaIndirizzo
' members are backed by Trasporto-specific fields, so code written against the interface reaches
' GUIDP_Entita and Entita while the data stays in _GUIDP_Trasporto and _Trasporto. Unlike the type
' entities, it does not inherit EntityBase, so DSComplete here is not an override.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Text
Imports System.Xml.Serialization
Imports Jallavik.ADR.Entities.Main.Interfaces

Namespace Main
<Table("relTrasportoIndirizzo")>
Public Class relTrasportoIndirizzo
    Implements IRelEntitaIndirizzo(Of Trasporto)

    Private _GUIDP_Trasporto As Guid
    Private _Trasporto As Trasporto

    ''' <summary>
    ''' Column orders 0 and 1 form a composite key, so each Trasporto and Indirizzo pair appears at
    ''' most once.
    ''' </summary>
    <Key, Column(Order:=0)>
    Public Property GUIDP_Entita As Guid Implements IRelEntitaIndirizzo(Of Trasporto).GUIDP_Entita
        Get
            Return _GUIDP_Trasporto
        End Get
        Set(value As Guid)
            _GUIDP_Trasporto = value
        End Set
    End Property
    <Key, Column(Order:=1)>
    Public Property GUIDP_Indirizzo As Guid Implements IRelEntitaIndirizzo(Of Trasporto).GUIDP_Indirizzo

    Public Property DS As String Implements IRelEntitaIndirizzo(Of Trasporto).DS
    Public Property Ordine As Byte Implements IRelEntitaIndirizzo(Of Trasporto).Ordine

    <NotMapped>
    Public ReadOnly Property DSComplete As String Implements IRelEntitaIndirizzo(Of Trasporto).DSComplete
        Get
            Dim sb As StringBuilder = Nothing
            Dim di As String = If(Indirizzo Is Nothing, String.Empty, Indirizzo.DSComplete)
            ' A missing Indirizzo or empty address text is shown as "<null>", so the result never
            ' comes out empty.
            If String.IsNullOrEmpty(di) Then di = "<null>"
            ' A label counts only if it has text after trimming: DS " Home " with address "X"
            ' gives "Home: X", while DS "  " gives "X".
            If DS IsNot Nothing AndAlso Not String.IsNullOrEmpty(DS.Trim) Then
                sb = New StringBuilder(DS.Trim)
                sb.Append(": ")
            End If
            If sb Is Nothing Then
                sb = New StringBuilder(di)
            Else
                sb.Append(di)
            End If
            If sb IsNot Nothing Then Return sb.ToString
            Return String.Empty
        End Get
    End Property

    '---------------------------------------------------------
    '------- Costruttore
    '---------------------------------------------------------
    Public Sub New()
    End Sub

    '---------------------------------------------------------
    '------- Navigation collection (una più una)
    '---------------------------------------------------------
    Public Overridable Property Indirizzo As Indirizzo Implements IRelEntitaIndirizzo(Of Trasporto).Indirizzo
    ''' <summary>
    ''' Entità collegata in relazione uno a uno
    ''' </summary>    
    <XmlIgnore>
    Public Overridable Property Entita As Trasporto Implements IRelEntitaIndirizzo(Of Trasporto).Entita
        Get
            Return _Trasporto
        End Get
        Set(value As Trasporto)
            _Trasporto = value
        End Set
    End Property
End Class

End Namespace
