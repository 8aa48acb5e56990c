' Maps one row of the DocProcedura table as a child of a Doc through GUIDP_Doc. It keeps
' descriptive text fields and a collection of relations to job types. MansioniComplete walks those
' relations and joins the descriptions of the job types whose Stato is "ABI" into one string that
' is not stored. Localisation is resolved the same way as for the other document entities: the
' record's own code comes first, then the application setting, and the result is limited to IT or
' EN.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Text
Imports System.Xml.Serialization
Imports Jallavik.Framework
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.ADR.Entities.Main.Interfaces

Namespace Main

    <Table("DocProcedura")>
    Public Class DocProcedura : Inherits EntityBase : Implements IDocumentEntity

        Public Sub New()
            ' The relation collection starts empty so MansioniComplete can enumerate it on a new
            ' instance.
            Me.relDocProceduraTipoMansione = New HashSet(Of relDocProceduraTipoMansione)
        End Sub

        Public Overrides Property [GUID] As Guid Implements IDocumentEntity.GUID
            Get
                Return MyBase.GUID
            End Get
            Set(value As Guid)
                MyBase.GUID = value
            End Set
        End Property

        Public Property [GUIDP_Doc] As Guid Implements IDocumentEntity.GUIDP_Doc
        <StringLength(255)>
        Public Property [Tipo] As String
        <StringLength(255)>
        Public Property [Titolo] As String
        <StringLength(255)>
        Public Property [RiferimentiNormativi] As String
        Public Property [DS] As String
        <StringLength(2)>
        Public Property [Localizzazione] As String Implements IDocumentEntity.Localizzazione
        Public Property [Note] As String

        <NotMapped>
        Public ReadOnly Property [MansioniComplete] As String
            Get
                ' The builder is created only when the first description is found. This puts the
                ' separator between items only, and leaves Nothing when nothing qualifies.
                Dim str As StringBuilder = Nothing

                ' A relation counts only if its TipoMansione is loaded, its Stato is "ABI" and its
                ' DS is not empty. Items appear in the order the collection enumerates them.
                If Me.relDocProceduraTipoMansione IsNot Nothing Then

                    Dim listSeparator = ";"

                    For Each t In Me.relDocProceduraTipoMansione
                        ' Mansione valide
                        If t.TipoMansione IsNot Nothing AndAlso t.TipoMansione.Stato = "ABI" Then

                            Dim mansioneDS As String = t.TipoMansione.DS
                            If Not String.IsNullOrEmpty(mansioneDS) Then
                                If str Is Nothing Then
                                    str = New StringBuilder(mansioneDS)
                                Else
                                    ' The format adds "; " before each later item. For example,
                                    ' "A" and "B" give "A; B", while a relation whose Stato is not
                                    ' "ABI" is left out.
                                    str.AppendFormat("{0} {1}", listSeparator, mansioneDS)
                                End If
                            End If

                        End If
                    Next t
                End If

                If str IsNot Nothing Then Return str.ToString()

                ' No qualifying relation, or a collection that is Nothing, yields an empty string
                ' rather than Nothing.
                Return String.Empty
            End Get
        End Property

        Public Function GetSupportedLocalisation() As String Implements IDocumentEntity.GetSupportedLocalisation
            ' Localizzazione, when not Nothing, overrides the application value. An empty value
            ' becomes "IT", and any code other than IT or EN becomes "EN".
            Dim loc = If(App.BaseApp.Localisation, String.Empty).ToUpperInvariant()

            If Localizzazione IsNot Nothing Then
                loc = Localizzazione.ToUpperInvariant()
            End If

            If String.IsNullOrEmpty(loc) Then
                loc = "IT"
            End If

            If loc <> "IT" AndAlso loc <> "EN" Then loc = "EN"

            Return loc
        End Function

#Region "References"

        ''' <summary>
        ''' Excluded from XML serialization along with the relation collection below.
        ''' </summary>
        <XmlIgnore>
        Public Overridable Property Doc As Doc Implements IDocumentEntity.Doc

        <XmlIgnore>
        Public Overridable Property relDocProceduraTipoMansione As ICollection(Of relDocProceduraTipoMansione)

#End Region

    End Class

End Namespace
