' Maps a row of the fraImportExportLog table that records a description, a timestamp and an
' exchange file name with application, computer and user identifiers. Unlike fraEventLog, it
' inherits EntityBase.
Imports Jallavik.Framework.Data.Entities
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

Namespace Main
<Table("fraImportExportLog")>
Public Class fraImportExportLog
    Inherits EntityBase

#Region " PROPRIETA' STANDARD "

    Public Property DS As String

    Public Property dtStamp As Nullable(Of Date)

    Public Property ExchangeFile As String

    <StringLength(100)>
    Public Property AppCI As String

    <StringLength(255)>
    Public Property ComputerCI As String

    <StringLength(255)>
    Public Property UserCI As String

#End Region ' PROPRIETA' STANDARD 

End Class
End Namespace
