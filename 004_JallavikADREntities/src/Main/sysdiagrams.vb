' Maps the columns of SQL Server's sysdiagrams table, keyed on diagram_id, with each diagram body
' held as raw bytes.
Imports System.ComponentModel.DataAnnotations

Namespace Main
Public Class sysdiagrams
    <Required, StringLength(128)>
    Public Property name As String
    Public Property principal_id As Integer
    <Key>
    Public Property diagram_id As Integer
    Public Property version As Nullable(Of Integer)
    Public Property definition As Byte()
End Class
End Namespace
