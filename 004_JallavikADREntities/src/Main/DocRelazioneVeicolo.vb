' Builds report vehicle rows by copying a vehicle's code, type text, year, make, description and
' plate into the row's own columns, then tying the row to its report and giving it a position. The
' company overload finds the document's company through adrman.GetDocumentAzienda, loads that
' company's vehicles with their type, and hands them to the array overload, which builds one row
' per vehicle through the two-argument constructor.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework.Data.Entities

Namespace Main

    ''' <summary>
    ''' One vehicle of a report (code, type, year, make, description, plate), as the report's
    ''' vehicle section lists it.
    ''' </summary>
    <Table("DocRelazioneVeicolo")>
    Public Class DocRelazioneVeicolo
        Inherits EntityBase
        Implements IDocumentPageEntity(Of DocRelazione)

#Region "New e Generatori"

        Public Sub New()

        End Sub

        Public Sub New(ByVal cVeicolo As Veicolo)
            Me.New()

            ' Every construction gets a fresh GUID, even when no vehicle is given.
            Me.GUID = Guid.NewGuid()

            ' With a Nothing vehicle the row keeps only its GUID and all vehicle columns stay
            ' Nothing.
            If cVeicolo IsNot Nothing Then
                Me.Veicolo_CI = cVeicolo.CI
                ' Without a loaded type, TipoVeicolo_DS stays Nothing.
                If cVeicolo.TipoVeicolo IsNot Nothing Then Me.TipoVeicolo_DS = cVeicolo.TipoVeicolo.DS
                ' Without a creation date the current year is stored, as for the containers.
                Me.AnnoCreazione = If(cVeicolo.dtCreazione.HasValue, cVeicolo.dtCreazione.Value.Year, Now.Year)
                Me.Veicolo_Marca = cVeicolo.Marca
                Me.Veicolo_DS = cVeicolo.DS
                Me.Veicolo_Targa = cVeicolo.Targa
            End If
        End Sub

        Public Sub New(ByVal cVeicolo As Veicolo, ByVal cDocRelazione As DocRelazione)
            Me.New(cVeicolo)

            If cDocRelazione IsNot Nothing Then
                Me.GUIDP_Doc = cDocRelazione.GUID
                Me.Doc = cDocRelazione
                ' The position follows the rows already in the report's collection, so two
                ' existing rows give 3. CByte throws OverflowException above 255.
                Me.Ordine = CByte(cDocRelazione.DocRelazioneVeicolo.Count + 1)
            End If
        End Sub

        ''' <summary>
        ''' One row per vehicle, numbered 1, 2, 3... in array order; Nothing when there is no vehicle.
        ''' </summary>
        Public Shared Function GetDefault(Of TEntityParent As {EntityBase, IDocumentEntity})(ByVal doc As TEntityParent, ByVal cVeicoli As Veicolo()) As DocRelazioneVeicolo()
            If cVeicoli Is Nothing OrElse cVeicoli.Length = 0 Then Return Nothing

            Dim l As New List(Of DocRelazioneVeicolo)
            For Each cVeicolo In cVeicoli
                ' DirectCast throws InvalidCastException when doc is not a DocRelazione.
                Dim d As New DocRelazioneVeicolo(cVeicolo, DirectCast(CObj(doc), DocRelazione))
                ' These rows are never added to the report's collection here, so the constructor
                ' gives them all the same number. For 3 vehicles and an empty collection it sets
                ' 1, 1, 1, and this line renumbers them 1, 2, 3.
                d.Ordine = CByte(l.Count + 1)
                l.Add(d)
            Next
            Return l.ToArray()
        End Function

        ''' <summary>The rows of the vehicles of the document's company.</summary>
        Public Shared Function GetDefault(Of TEntityParent As {EntityBase, IDocumentEntity})(ByVal doc As TEntityParent, ByVal cContext As adrman) As DocRelazioneVeicolo()
            Dim gAzienda As Guid = cContext.GetDocumentAzienda(doc)
            ' Including TipoVeicolo loads the type in the same query, so the constructor can read
            ' TipoVeicolo.DS.
            Return GetDefault(doc, cContext.Veicolo.Include("TipoVeicolo").Where(Function(v) v.GUIDP_Azienda = gAzienda).ToArray())
        End Function

#End Region

#Region "Proprieta Dati"

        Public Property GUIDP_Doc As Guid Implements IDocumentPageEntity(Of DocRelazione).GUIDP_Doc

        <StringLength(50)>
        Public Property Veicolo_CI As String
        <StringLength(150)>
        Public Property TipoVeicolo_DS As String
        Public Property AnnoCreazione As Integer?
        <StringLength(150)>
        Public Property Veicolo_Marca As String
        <StringLength(1024)>
        Public Property Veicolo_DS As String
        <StringLength(10)>
        Public Property Veicolo_Targa As String

        Public Property Ordine As Byte Implements IDocumentPageEntity(Of DocRelazione).Ordine

#End Region

#Region "Proprieta Relazione"

        <Xml.Serialization.XmlIgnore>
        Public Overridable Property Doc As DocRelazione Implements IDocumentPageEntity(Of DocRelazione).Doc

#End Region

    End Class

End Namespace
