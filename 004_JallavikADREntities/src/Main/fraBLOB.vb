' Maps a row of the fraBLOB table, which holds a typed binary object with an optional preview, a
' system flag and descriptive text. The object can be created empty or filled from a DataRow, and
' each column is copied only when it is not DBNull. GetIconIndex picks one of four icon bases from
' the three-letter Tipo. It adds 1 when the record is neither marked SYS nor has a preview.
Imports Jallavik.Framework.Data.Entities
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Xml.Serialization

Namespace Main
<Table("fraBLOB")>
Public Class fraBLOB
    Inherits EntityBase

#Region " COSTANTI "

    Public Const TABLENAME_BLOBTYPE As String = "fraBLOB"
    ''' <summary>
    ''' The icon bases are five apart, and the +1 from GetIconIndex means each type uses two
    ''' adjacent indexes, such as 122 and 123.
    ''' </summary>
    Public Const BASE_ICONINDEX As Integer = 122
    Public Const BASE_ICONINDEX_RAA As Integer = 127
    Public Const BASE_ICONINDEX_RAP As Integer = 132
    Public Const BASE_ICONINDEX_RAZ As Integer = 137

#End Region ' COSTANTI 

#Region " PROPRIETA' "

    <StringLength(3)>
    Public Property Tipo As String

    <StringLength(255)>
    Public Property CI As String

    Public Property DS As String

    Public Property SYS As Nullable(Of Boolean)

    Public Property Note As String

    Public Property Anteprima As Byte()

    Public Property Oggetto As Byte()

    <StringLength(2)>
    Public Property Localizzazione As String

#End Region ' PROPRIETA' 

#Region " OVERRIDE CAMPI "

    <NotMapped()>
    Public Overrides ReadOnly Property DSComplete As String
        Get
            ' Nothing and empty both fall back to the base description; a DS of 50 or more
            ' characters is shortened to its first 49.
            If Me.DS Is Nothing Then
                Return MyBase.DSComplete
            Else
                If String.IsNullOrEmpty(Me.DS) Then
                    Return MyBase.DSComplete
                Else
                    If Me.DS.Length >= 50 Then
                        Return Me.DS.Substring(0, 49)
                    Else
                        Return Me.DS
                    End If
                End If
            End If
        End Get
    End Property

#End Region ' OVERRIDE CAMPI 

#Region " RELAZIONI "

    <XmlIgnore>
    Overridable Property Azienda As ICollection(Of Azienda) = _
        New HashSet(Of Azienda)

    <XmlIgnore>
    Overridable Property relItemFraBLOB As ICollection(Of relItemFraBLOB) = _
        New HashSet(Of relItemFraBLOB)

#End Region ' RELAZIONI 

#Region " COSTRUTTORI "

    Public Sub New()

    End Sub

    Public Sub New(rowBlob As DataRow)

        ' GUID is read without a DBNull check, so the row must hold a non-null Guid in that column
        ' or the cast throws.
        Dim guidBlob As System.Guid = CType(rowBlob.Item("GUID"), System.Guid)

        Me.GUID = guidBlob

        If Not rowBlob.IsNull("Tipo") Then
            Me.Tipo = rowBlob.Item("Tipo").ToString
        End If

        If Not rowBlob.IsNull("CI") Then
            Me.CI = rowBlob.Item("CI").ToString
        End If

        If Not rowBlob.IsNull("DS") Then
            Me.DS = rowBlob.Item("DS").ToString
        End If


        ' A null SYS is stored as False rather than left as Nothing, so rows built here always
        ' have a defined flag.
        If Not rowBlob.IsNull("SYS") Then
            Me.SYS = CType(rowBlob.Item("SYS"), Boolean)
        Else
            Me.SYS = False
        End If

        If Not rowBlob.IsNull("Note") Then
            Me.Note = rowBlob.Item("Note").ToString
        End If

        If Not rowBlob.IsNull("Anteprima") Then
            Me.Anteprima = CType(rowBlob.Item("Anteprima"), Byte())
        Else
            ' A missing preview is left as Nothing, so GetIconIndex can add the extra 1 for
            ' these rows.
            Me.Anteprima = Nothing
        End If

        If Not rowBlob.IsNull("Oggetto") Then
            Me.Oggetto = CType(rowBlob.Item("Oggetto"), Byte())
        End If

        If Not rowBlob.IsNull("Localizzazione") Then
            Me.Localizzazione = rowBlob.Item("Localizzazione").ToString
        End If

    End Sub

#End Region ' COSTRUTTORI

#Region " METODI STANDARD "

    Public Overrides Function GetIconIndex() As Integer

        Dim intIconIndex As Integer = BASE_ICONINDEX

        ' A missing SYS counts as False, and in that case a present preview sets the flag so that
        ' no +1 is added.
        Dim blnSYS As Boolean = Me.SYS.GetValueOrDefault

        If blnSYS = False Then

            blnSYS = Me.Anteprima IsNot Nothing

        End If

        If Not String.IsNullOrEmpty(Me.Tipo) Then

            ' The match is case-insensitive; any other Tipo keeps BASE_ICONINDEX.
            Select Case Me.Tipo.ToUpperInvariant

                Case "RAA" : intIconIndex = BASE_ICONINDEX_RAA ' Relazioni Anno Attuale

                Case "RAP" : intIconIndex = BASE_ICONINDEX_RAP  ' Relazioni Periodo (Mensile o Trimestrale)

                Case "RAZ" : intIconIndex = BASE_ICONINDEX_RAZ  ' Relazioni Anno Specifico

                Case Else

            End Select


        End If

        ' Example: Tipo "rap" with SYS Nothing and no preview gives 132 + 1 = 133; the same row
        ' with a preview, or with SYS True, gives 132.
        If blnSYS = False Then

            intIconIndex += 1

        End If

        Return intIconIndex

    End Function

#End Region ' METODI STANDARD

End Class
End Namespace
