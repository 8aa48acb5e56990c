Imports Jallavik.ADR.Entities.Main.Interfaces

Namespace Main

<System.ComponentModel.DataAnnotations.Schema.Table("relDipendenteTipoMansione")> _
Public Class relDipendenteTipoMansione
    Implements IRelTipoMansioneEntita(Of Dipendente)

    ''' <summary>
    ''' The key is the employee and the task type (Find(employee, task type)): an employee has several tasks.
    ''' </summary>
    <System.ComponentModel.DataAnnotations.Key(), System.ComponentModel.DataAnnotations.Schema.Column(Order:=0)> _
    Public Property GUIDP_Entita As System.Guid Implements IRelTipoMansioneEntita(Of Dipendente).GUIDP_Entita


	<System.ComponentModel.DataAnnotations.Key(), System.ComponentModel.DataAnnotations.Schema.Column(Order:=1)> _
	Public Property GUIDP_TipoMansione As System.Guid

	Public Overridable Property TipoMansione As TipoMansione

	<System.Xml.Serialization.XmlIgnore()> _
	Public Overridable Property Entita As Dipendente Implements IRelTipoMansioneEntita(Of Dipendente).Entita

End Class
End Namespace
