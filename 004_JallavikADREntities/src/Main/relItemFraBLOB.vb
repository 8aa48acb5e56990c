' Links an item to a fraBLOB at a position. The key is item, fraBLOB and Ordine together, so the
' same pair can repeat at different Ordine values.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Xml.Serialization

Namespace Main
<Table("relItemFraBLOB")> _
Public Class relItemFraBLOB

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Copies fraBLOB, Ordine and DS from the row, using "Note" when DS is null. GUIDP_Item is left
    ''' at its default.
    ''' </summary>
    Public Sub New(rowTipo As DataRow)
        Me.New
        If rowTipo IsNot Nothing Then
            GUIDP_fraBLOB = CType(rowTipo("GUIDP_fraBLOB"), Guid)
            Ordine = CInt(rowTipo("Ordine"))
            DS = CStr(If(rowTipo.IsNull("DS"), "Note", rowTipo("DS")))
        End If
    End Sub

	<Key()> _
	<Column(Order:=0)> _
	Public Property GUIDP_Item As Guid

	<Key()> _
	<Column(Order:=1)> _
	Public Property GUIDP_fraBLOB As Guid

	<Key()> _
	<Column(Order:=2)> _
	Public Property Ordine As Integer


	Public Property DS As String

	<XmlIgnore()> _
	Public Overridable Property fraBLOB As fraBLOB

End Class
End Namespace
