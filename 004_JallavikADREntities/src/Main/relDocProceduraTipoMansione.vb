Imports Jallavik.ADR.Entities.Main.Interfaces

Namespace Main

<System.ComponentModel.DataAnnotations.Schema.Table("relDocProceduraTipoMansione")> _
Public Class relDocProceduraTipoMansione
    Implements IRelTipoMansioneEntita(Of DocProcedura)

    ''' <summary>
    ''' The key is the procedure and the task type (Find(procedure, task type)): a procedure names several tasks.
    ''' </summary>
    <System.ComponentModel.DataAnnotations.Key(), System.ComponentModel.DataAnnotations.Schema.Column(Order:=0)> _
	Public Property GUIDP_Entita As System.Guid Implements IRelTipoMansioneEntita(Of DocProcedura).GUIDP_Entita

	<System.ComponentModel.DataAnnotations.Key(), System.ComponentModel.DataAnnotations.Schema.Column(Order:=1)> _
	Public Property GUIDP_TipoMansione As System.Guid

	Public Overridable Property TipoMansione As TipoMansione

	<System.Xml.Serialization.XmlIgnore()> _
	Public Overridable Property Entita As DocProcedura Implements IRelTipoMansioneEntita(Of DocProcedura).Entita

End Class
End Namespace
