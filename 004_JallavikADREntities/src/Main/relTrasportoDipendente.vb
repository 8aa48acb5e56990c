' Links a Trasporto to a Dipendente through the shared employee-link interface. The key is
' GUIDP_Entita alone, and GUIDP_Dipendente is a plain column.
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.ComponentModel.DataAnnotations
Imports System.Xml.Serialization
Imports Jallavik.ADR.Entities.Main.Interfaces

Namespace Main
    <Table("relTrasportoDipendente")> _
    Public Class relTrasportoDipendente
        Implements IRelDipendenteEntita(Of Trasporto)

        <Key, Column(Order:=0)>
        Public Property GUIDP_Entita As Guid Implements IRelDipendenteEntita(Of Trasporto).GUIDP_Entita

        Public Property GUIDP_Dipendente As Guid

        <XmlIgnore()> _
        Public Overridable Property Entita As Trasporto Implements IRelDipendenteEntita(Of Trasporto).Entita

        Public Overridable Property Dipendente As Dipendente

    End Class

End Namespace
