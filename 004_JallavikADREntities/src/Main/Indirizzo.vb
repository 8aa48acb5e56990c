' Maps a row of the Indirizzo table to an address entity. DSComplete joins the non-blank address
' parts into one display line. GetIconIndex chooses an icon offset from the Stato code. Four
' collections hold the link rows that tie this address to other entities.
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.ComponentModel.DataAnnotations
Imports Jallavik.Framework.Data.Entities
Imports System.Collections.Generic
Imports System.Text
Imports System.Xml.Serialization

Namespace Main
<System.ComponentModel.DataAnnotations.Schema.Table("Indirizzo")> _
Public Class Indirizzo
    Inherits EntityBase

    Public Const BASE_ICONINDEX As Integer = 0

    ''' <summary>
    ''' All four link collections start as empty sets, so callers can add link rows straight away
    ''' without checking them for Nothing.
    ''' </summary>
    Public Sub New()

        Me.relAziendaIndirizzo = New HashSet(Of relAziendaIndirizzo)
        Me.relConsulenteIndirizzo = New HashSet(Of relConsulenteIndirizzo)
        Me.relDipendenteIndirizzo = New HashSet(Of relDipendenteIndirizzo)
        Me.relTrasportoIndirizzo = New HashSet(Of relTrasportoIndirizzo)

    End Sub

    <StringLength(3)> _
    Public Property Stato As String

    ''' <summary>
    ''' The property is named Indirizzo1, but the attribute keeps it mapped to the Indirizzo column.
    ''' </summary>
    <StringLength(512)> _
    <Column("Indirizzo")> _
    Public Property Indirizzo1 As String

    <StringLength(10)> _
    Public Property Cap As String

    <StringLength(100)> _
    Public Property Citta As String

    <StringLength(4)> _
    Public Property Provincia As String

    <StringLength(100)> _
    Public Property Nazione As String

    <NotMapped()> _
    Public Overrides ReadOnly Property DSComplete As String
        Get

            ' The builder stays Nothing until the first non-blank part is found. That part starts
            ' the text, and each later part adds its own separator, so there is never a leading
            ' space or dash.
            Dim sbCompleteStr As StringBuilder = Nothing

            If Me.Indirizzo1 IsNot Nothing AndAlso Not String.IsNullOrEmpty(Me.Indirizzo1.Trim) Then
                sbCompleteStr = New StringBuilder(Me.Indirizzo1.Trim)
            End If
            If Me.Cap IsNot Nothing AndAlso Not String.IsNullOrEmpty(Me.Cap.Trim) Then

                If sbCompleteStr Is Nothing Then
                    sbCompleteStr = New StringBuilder(Me.Cap.Trim)
                Else
                    sbCompleteStr.AppendFormat(" {0}", Me.Cap.Trim)
                End If

            End If


            If Me.Citta IsNot Nothing AndAlso Not String.IsNullOrEmpty(Me.Citta.Trim) Then

                If sbCompleteStr Is Nothing Then
                    sbCompleteStr = New StringBuilder(Me.Citta.Trim)
                Else
                    sbCompleteStr.AppendFormat(" {0}", Me.Citta.Trim)
                End If
                ' Provincia is shown only when Citta is present. For example, "Via Roma 1",
                ' "00100", "Roma", "RM" and "Italia" give "Via Roma 1 00100 Roma (RM) - Italia".
                If Me.Provincia IsNot Nothing AndAlso Not String.IsNullOrEmpty(Me.Provincia.Trim) Then sbCompleteStr.AppendFormat(" ({0})", Me.Provincia.Trim)

            End If

            If Me.Nazione IsNot Nothing AndAlso Not String.IsNullOrEmpty(Me.Nazione.Trim) Then

                If sbCompleteStr Is Nothing Then
                    sbCompleteStr = New StringBuilder(Me.Nazione.Trim)
                Else
                    sbCompleteStr.AppendFormat(" - {0}", Me.Nazione.Trim)
                End If

            End If
            If sbCompleteStr IsNot Nothing Then Return sbCompleteStr.ToString
            ' When every part is Nothing or blank after trimming, the result is an empty string
            ' rather than Nothing.
            Return String.Empty

        End Get

    End Property

    ''' <summary>
    ''' XmlIgnore leaves the link collections out of XML serialization, so only the address fields
    ''' are written.
    ''' </summary>
    <XmlIgnore()> _
    Public Overridable Property relAziendaIndirizzo As ICollection(Of relAziendaIndirizzo)

    <XmlIgnore()> _
    Public Overridable Property relConsulenteIndirizzo As ICollection(Of relConsulenteIndirizzo)

    <XmlIgnore()> _
    Public Overridable Property relDipendenteIndirizzo As ICollection(Of relDipendenteIndirizzo)

    <XmlIgnore()> _
    Public Overridable Property relTrasportoIndirizzo As ICollection(Of relTrasportoIndirizzo)


    ''' <summary>
    ''' The result starts at 0 and adds 1, 2 or 3 for ABI, BLO or DEL, with the code compared
    ''' case-insensitively. An empty or unknown code gives 0.
    ''' </summary>
    Public Overrides Function GetIconIndex() As Integer
        Dim intIcon As Integer = 0
        If Not String.IsNullOrEmpty(Me.Stato) Then
            Select Case Stato.ToUpperInvariant
                Case "ABI"
                    intIcon += 1
                Case "BLO"
                    intIcon += 2
                Case "DEL"
                    intIcon += 3
            End Select
        End If
        Return intIcon
    End Function

End Class
End Namespace
