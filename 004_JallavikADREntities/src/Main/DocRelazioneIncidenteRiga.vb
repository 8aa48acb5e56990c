' Maps one ordered row of a DocRelazioneIncidente to the DocRelazioneIncidenteRiga table, holding
' ONU, Classe and GI codes with quantity, container, material and defect data. The constructors
' chain from the parameterless one, through the one that links the parent, to the DataRow one. A
' row built from a lookup record is therefore also tied to its document.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Entities



Namespace Main

    <Table("DocRelazioneIncidenteRiga")>
    Public Class DocRelazioneIncidenteRiga
        Inherits EntityBase
        Implements IDocumentPageEntity(Of DocRelazioneIncidente)

#Region "New e Generatori"
        Public Sub New()

        End Sub

        Public Sub New(ByVal cParent As DocRelazioneIncidente)
            Me.New()
            ' cParent?.GUID is Nothing only when cParent is Nothing, since GUID is a Guid
            ' structure. A null parent leaves GUIDP_Doc empty and Doc unset.
            If (cParent?.GUID IsNot Nothing) Then
                Me.GUIDP_Doc = cParent.GUID
                Doc = cParent
            End If
        End Sub

        Public Sub New(ByVal cParent As DocRelazioneIncidente, ByVal rowCurrentONU As DataRow)
            Me.New(cParent)
            If (rowCurrentONU IsNot Nothing) Then
                ' ID is read with no DBNull check, so the row must carry a non-null ID. The other
                ' three columns become Nothing when DBNull: for example, a row with no GI value
                ' yields GI = Nothing instead of a failed conversion.
                IDONU = rowCurrentONU("ID")
                ONU = If(Not rowCurrentONU.IsNull("ONU"), rowCurrentONU("ONU"), Nothing)
                Classe = If(Not rowCurrentONU.IsNull("Classe"), rowCurrentONU("Classe"), Nothing)
                GI = If(Not rowCurrentONU.IsNull("GI"), rowCurrentONU("GI"), Nothing)
            End If
        End Sub

#End Region

#Region "Proprieta Dati"

        Public Property GUIDP_Doc As Guid Implements IDocumentPageEntity(Of DocRelazioneIncidente).GUIDP_Doc
        Public Property IDONU As Integer?
        <StringLength(4)>
        Public Property ONU As String
        <StringLength(5)>
        Public Property Classe As String
        <StringLength(5)>
        Public Property GI As String
        <StringLength(255)>
        Public Property NomeTecnico As String
        Public Property Qta As Decimal?
        Public Property TipoContenitore_ID As Byte?
        <StringLength(50)>
        Public Property Materiale As String
        Public Property TipoContenitoreDifetto_ID As Byte?
        Public Property Ordine As Byte Implements IDocumentPageEntity(Of DocRelazioneIncidente).Ordine

#End Region

#Region "Proprieta Relazione"

        ''' <summary>
        ''' XmlIgnore keeps the parent document out of the row's XML serialization.
        ''' </summary>
        <Xml.Serialization.XmlIgnore>
        Public Overridable Property Doc As DocRelazioneIncidente Implements IDocumentPageEntity(Of DocRelazioneIncidente).Doc

#End Region

#Region "Metodi Utente"

        Public Overrides Function GetIconIndex() As Integer
            Return 114
        End Function

#End Region

    End Class

End Namespace
