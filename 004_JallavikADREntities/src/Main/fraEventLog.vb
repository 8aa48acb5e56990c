' Maps one row of the fraEventLog table: a timestamped message with debug text, a severity, the
' button pressed, and application, computer and user identifiers. It does not inherit EntityBase
' and is keyed by an Integer ID.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

Namespace Main
<Table("fraEventLog")>
Public Class fraEventLog

#Region " PROPRIETA' STANDARD "

    Public Property ID As Integer

    Public Property dtStamp As Nullable(Of Date)

    Public Property IDRif As Integer

    Public Property DS As String

    Public Property Debug As String

    Public Property ButtonPressed As Nullable(Of Short)

    Public Property Severity As Nullable(Of Short)

    <StringLength(100)>
    Public Property AppCI As String

    <StringLength(255)>
    Public Property ComputerCI As String

    <StringLength(255)>
    Public Property UserCI As String

#End Region ' PROPRIETA' STANDARD 

End Class
End Namespace
