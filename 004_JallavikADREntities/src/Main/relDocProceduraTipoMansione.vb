Imports Jallavik.ADR.Entities.Main.Interfaces

Namespace Main

<System.ComponentModel.DataAnnotations.Schema.Table("relDocProceduraTipoMansione")> _
Public Class relDocProceduraTipoMansione
    Implements IRelTipoMansioneEntita(Of DocProcedura)

    ''' <summary>
    ''' This is the only key column, so each procedure document holds at most one task-type row
    ''' here.
    ''' </summary>
    <System.ComponentModel.DataAnnotations.Key(), System.ComponentModel.DataAnnotations.Schema.Column(Order:=0)> _
	Public Property GUIDP_Entita As System.Guid Implements IRelTipoMansioneEntita(Of DocProcedura).GUIDP_Entita

	Public Property GUIDP_TipoMansione As System.Guid

	Public Overridable Property TipoMansione As TipoMansione

	<System.Xml.Serialization.XmlIgnore()> _
	Public Overridable Property Entita As DocProcedura Implements IRelTipoMansioneEntita(Of DocProcedura).Entita

End Class
End Namespace
