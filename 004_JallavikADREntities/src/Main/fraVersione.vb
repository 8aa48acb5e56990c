' Maps a row of the fraVersione table: a three-part version number, a required product code of at
' most 9 characters, text fields and a creation date.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

Namespace Main
<Table("fraVersione")>
Public Class fraVersione

#Region " PROPRIETA' STANDARD "

    ''' <summary>
    ''' The database does not generate this key, so the caller must assign ID before the row is
    ''' inserted.
    ''' </summary>
    <DatabaseGeneratedAttribute(DatabaseGeneratedOption.None)>
    Public Property ID As Integer

    Public Property Primario As Short

    Public Property Secondario As Short

    Public Property Revisione As Short

    <Required, _
     StringLength(9)>
    Public Property Prodotto As String

    <StringLength(60)>
    Public Property CI As String

    Public Property DS As String

    Public Property dtCreazione As Nullable(Of Date)

#End Region ' PROPRIETA' STANDARD 

End Class
End Namespace
