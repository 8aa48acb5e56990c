' Defines two entity classes mapped to the Trasporto and TrasportoRiga tables: a transport header
' that belongs to an Azienda through GUIDP_Azienda, and its rows, which point back through
' GUIDP_Trasporto and may reference a container and a vehicle. The header's Stato code selects its
' icon offset, its status text and its delete error code. Copy support uses a delegate built on
' first use that rewrites CI and re-parents the copy, and cut support re-parents the header in
' place. Rows turn their four label fields into a list, turn the Divieto byte into a description,
' and settle on IT or EN as the localisation.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.Data.Entities.Events
Imports System.Xml.Serialization

Namespace Main

    <Table("Trasporto")>
    Public Class Trasporto
        Inherits EntityBase
        Implements IStateEntity
        Implements ISupportEditCopyEntity
        Implements ISupportEditCutEntity(Of Azienda)


#Region "ENTITY PROPERTIES"

        Public Const BASE_ICONINDEX As Integer = 98

        ''' <summary>
        ''' The override only forwards to the base property, so that the Key attribute can mark it
        ''' as the primary key of this table.
        ''' </summary>
        <Key()>
        Public Overrides Property GUID As System.Guid
            Get
                Return MyBase.GUID
            End Get
            Set(ByVal Value As System.Guid)
                MyBase.GUID = Value
            End Set
        End Property

        ''' <summary>
        ''' Both the copy delegate and Cut write this value, so both decide which company owns the
        ''' transport.
        ''' </summary>
        Public Property GUIDP_Azienda As System.Guid

        'Valori previsti
        '   INU - Inutilizzato
        '   CRE - Creato
        '   TER - Terminato
        '   DEL - Cancellato
        Public Property Stato As String Implements IStateEntity.Stato
        Public Property dtInizio As Nullable(Of Date)
        Public Property dtFine As Nullable(Of Date)

        '   TRA - Trasporto
        '   RER - Riempimento/Ricarico
        <StringLength(3)>
        Public Property Tipo As String

        <StringLength(15)>
        Public Property CI As String

        <StringLength(1024)>
        Public Property DS As String

        <NotMapped()>
        Public Overrides ReadOnly Property DSComplete As String
            Get
                ' The check is against Nothing only, so an empty CI is still returned, as an empty
                ' string, instead of the base description.
                If CI IsNot Nothing Then
                    Return CI
                End If
                Return MyBase.DSComplete
            End Get
        End Property

        Public ReadOnly Property DeleteErrorCode As Integer Implements IStateEntity.DeleteErrorCode
            Get
                ' Unlike GetIconIndex and GetStatus, this comparison is case-sensitive, so a
                ' lowercase "del" yields 12531.
                If Stato = "DEL" Then
                    Return 12532
                End If
                Return 12531
            End Get
        End Property

#End Region 'ENTITY PROPERTIES

#Region "ENTITY FUNCTIONS"

        ''' <summary>
        ''' Stays Nothing until DefaultDelegate is first read.
        ''' </summary>
        Private deleDefaultDelegate As SupportEditCopyEntityDelegate

        Public Property UseDefaultDelegate As Boolean Implements ISupportEditCopyEntity.UseDefaultDelegate

        Public Property DefaultDelegate As SupportEditCopyEntityDelegate Implements ISupportEditCopyEntity.DefaultDelegate
            Get
                ' Assigning Nothing through the setter makes the next read build the default
                ' delegate again.
                If deleDefaultDelegate Is Nothing Then
                    deleDefaultDelegate = New SupportEditCopyEntityDelegate(
                        Sub(sender As Object, args As SupportEditCopyEntityEventArgs)
                            ' The length of 15 matches the StringLength limit on CI, so the value
                            ' derived from the copy index stays within the column.
                            CI = proAppendField(CI, args.CopyIndex, 15)
                            ' NewParent may arrive as a bare Guid or as an Azienda. Any other
                            ' type, or Nothing, leaves the current parent unchanged.
                            If args.NewParent IsNot Nothing Then
                                If TypeOf args.NewParent Is Guid Then
                                    Me.GUIDP_Azienda = CType(args.NewParent, Guid)
                                ElseIf TypeOf args.NewParent Is Azienda Then
                                    Dim cParent As Azienda = CType(args.NewParent, Azienda)
                                    Me.GUIDP_Azienda = cParent.GUID
                                End If
                            End If
                        End Sub)
                End If
                Return deleDefaultDelegate
            End Get
            Set(value As SupportEditCopyEntityDelegate)
                deleDefaultDelegate = value
            End Set
        End Property

        Public Function Cut(cParentNew As Azienda) As Boolean Implements ISupportEditCutEntity(Of Azienda).Cut
            Return Cut(cParentNew, Nothing)
        End Function

        ''' <summary>
        ''' dsSourceSelection is not read. A Nothing parent resets GUIDP_Azienda to the default Guid
        ''' value, and the result is True on both paths.
        ''' </summary>
        Public Function Cut(cParentNew As Azienda, dsSourceSelection As DataSet) As Boolean Implements ISupportEditCutEntity(Of Azienda).Cut
            If cParentNew IsNot Nothing Then
                GUIDP_Azienda = cParentNew.GUID
            Else
                GUIDP_Azienda = New System.Guid()
            End If
            Return True
        End Function

#End Region 'ENTITY FUNCTIONS

#Region "ENTITY RELATIONS"

        ''' <summary>
        ''' Navigation properties are kept out of XML serialization. The collections start as empty
        ''' HashSets, so a new instance never exposes Nothing for them.
        ''' </summary>
        <XmlIgnore()>
        Public Overridable Property Azienda As Azienda
        <XmlIgnore()>
        Public Overridable Property relTrasportoIndirizzo As ICollection(Of relTrasportoIndirizzo) = New HashSet(Of relTrasportoIndirizzo)
        <XmlIgnore()>
        Public Overridable Property TrasportoRiga As ICollection(Of TrasportoRiga) = New HashSet(Of TrasportoRiga)
        <XmlIgnore()>
        Public Overridable Property relTrasportoDipendente As ICollection(Of relTrasportoDipendente) = New HashSet(Of relTrasportoDipendente)

#End Region 'ENTITY RELATIONS

#Region "OVERRIDES"

        ''' <summary>
        ''' The result is BASE_ICONINDEX plus a state offset from 1 to 4. For example, Stato "ter"
        ''' becomes "TER" and gives 98 + 3 = 101, while an empty or unrecognised code stays at 98.
        ''' </summary>
        Public Overrides Function GetIconIndex() As Integer
            Dim iIconIndex As Integer

            iIconIndex = BASE_ICONINDEX
            If Not String.IsNullOrEmpty(Me.Stato) Then
                Select Case Me.Stato.ToUpperInvariant
                    Case "CRE"
                        iIconIndex += 1
                    Case "INU"
                        iIconIndex += 2
                    Case "TER"
                        iIconIndex += 3
                    Case "DEL"
                        iIconIndex += 4
                End Select
            End If
            Return iIconIndex
        End Function

        Public Overrides Function GetStatus() As String
            Dim sDescription As String

            ' The base description is kept when Stato is empty or is not one of the four codes
            ' handled below.
            sDescription = MyBase.GetStatus()
            If Not String.IsNullOrEmpty(Me.Stato) Then
                Select Case Me.Stato.ToUpperInvariant
                    Case "CRE"
                        sDescription = "In preparazione"
                    Case "INU"
                        sDescription = "In transito"
                    Case "TER"
                        sDescription = "Terminato"
                    Case "DEL"
                        sDescription = "Abortito"
                End Select
            End If

            Return sDescription
        End Function

#End Region 'OVERRIDES

    End Class

    <Table("TrasportoRiga")>
    Public Class TrasportoRiga
        Inherits EntityBase

#Region "ENTITY PROPERTIES"

        ''' <summary>
        ''' Links each row to its parent Trasporto, which reaches it through its TrasportoRiga
        ''' collection.
        ''' </summary>
        Public Property GUIDP_Trasporto As System.Guid

        ''' <summary>
        ''' Container and vehicle are optional, so a row may reference either, both or neither.
        ''' </summary>
        Public Property GUID_Contenitore As Nullable(Of System.Guid)
        Public Property GUID_Veicolo As Nullable(Of System.Guid)

        Public Property Qta As Nullable(Of Decimal)

        '   MRC - Merce
        '   DOC - Documento
        <StringLength(3)>
        Public Property Tipo As String

        Public Property IDCER As Nullable(Of Integer)
        Public Property IDONU As Nullable(Of Integer)

        <StringLength(255)>
        Public Property StatoFisico As String

        <StringLength(6)>
        Public Property CALVIVAN As String
        Public Property CERDS As String

        <StringLength(4)>
        Public Property ONU As String
        Public Property ONUDS As String

        <StringLength(5)>
        Public Property Classe As String

        <StringLength(5)>
        Public Property GI As String

        <StringLength(10)>
        Public Property Kemler As String

        <StringLength(15)>
        Public Property Etichetta1 As String

        <StringLength(15)>
        Public Property Etichetta2 As String

        <StringLength(15)>
        Public Property Etichetta3 As String

        <StringLength(15)>
        Public Property Etichetta4 As String

        ''' <summary>
        ''' A new list is built on every read, so changing it does not touch the four fields. Order
        ''' is kept, and Nothing or empty labels are skipped.
        ''' </summary>
        <NotMapped()>
        Public ReadOnly Property Etichette As List(Of String)
            Get
                Dim lstString As List(Of String)

                lstString = New List(Of String)(4)

                ' The emptiness test runs before Trim, so a label of spaces only adds an empty
                ' string. For example, " 3 ", Nothing, "2.1", "" gives {"3", "2.1"}.
                If Me.Etichetta1 IsNot Nothing AndAlso Not String.IsNullOrEmpty(Me.Etichetta1) Then lstString.Add(Me.Etichetta1.Trim.ToUpperInvariant)
                If Me.Etichetta2 IsNot Nothing AndAlso Not String.IsNullOrEmpty(Me.Etichetta2) Then lstString.Add(Me.Etichetta2.Trim.ToUpperInvariant)
                If Me.Etichetta3 IsNot Nothing AndAlso Not String.IsNullOrEmpty(Me.Etichetta3) Then lstString.Add(Me.Etichetta3.Trim.ToUpperInvariant)
                If Me.Etichetta4 IsNot Nothing AndAlso Not String.IsNullOrEmpty(Me.Etichetta4) Then lstString.Add(Me.Etichetta4.Trim.ToUpperInvariant)
                Return lstString
            End Get
        End Property

        Public Property CT As Nullable(Of Integer)
        Public Property Coefficiente As Nullable(Of Integer)

        Public Property QTAMax As Nullable(Of Decimal)
        Public Property QTACalc As Nullable(Of Decimal)

        ''' <summary>
        ''' A Nothing value, 0, 1 and any other value each map to a different text in DivietoDS.
        ''' </summary>
        Public Property Divieto As Nullable(Of Byte)
        <NotMapped()>
        Public ReadOnly Property DivietoDS As String
            Get
                Dim sDivietoDS As String

                sDivietoDS = "Calcolo vuoto" 'Não foi ativado o cálculo, o registro está vazio
                ' For example, Nothing gives "Calcolo vuoto", 1 gives the partial-exemption text,
                ' and 2 falls into Case Else, giving "Nessuna riga selezionata!".
                If Me.Divieto.HasValue Then
                    Select Case Me.Divieto
                        Case 0
                            sDivietoDS = "NON in esenzione parziale per quantità limitate"
                        Case 1
                            sDivietoDS = "In esenzione parziale per quantità limitate"
                        Case Else
                            sDivietoDS = "Nessuna riga selezionata!"
                    End Select
                End If

                Return sDivietoDS
            End Get
        End Property

        Public Property Ordine As Nullable(Of Byte)

        Public Property IDRevisione As Nullable(Of Integer)

        <StringLength(2)>
        Public Property Localizzazione As String


#End Region 'ENTITY PROPERTIES

#Region "ENTITY FUNCTIONS"

        ''' <summary>
        ''' Returns only "IT" or "EN". The row's Localizzazione, when not Nothing, overrides the
        ''' application setting.
        ''' </summary>
        Public Function GetSupportedLocalisation() As String
            Dim sLocalisation As String

            ' If selects String.Empty when BaseApp.Localisation is Nothing, so the upper-casing
            ' cannot fail on a missing application value.
            sLocalisation = If(BaseApp.Localisation, String.Empty).ToUpperInvariant
            ' Even an empty Localizzazione replaces the application value. It then falls to "IT"
            ' below, even if the application is set to "en".
            If Me.Localizzazione IsNot Nothing Then sLocalisation = Me.Localizzazione.ToUpperInvariant
            If String.IsNullOrEmpty(sLocalisation) Then
                sLocalisation = "IT"
            ElseIf sLocalisation <> "IT" AndAlso sLocalisation <> "EN" Then
                sLocalisation = "EN"
            End If

            Return sLocalisation
        End Function

#End Region 'ENTITY FUNCTIONS

#Region "ENTITY RELATIONS"

        ''' <summary>
        ''' Navigation counterparts of GUID_Contenitore, GUIDP_Trasporto and GUID_Veicolo. Like the
        ''' collections, they are left out of XML serialization.
        ''' </summary>
        <XmlIgnore()>
        Public Overridable Property Contenitore As Contenitore
        <XmlIgnore()>
        Public Overridable Property Trasporto As Trasporto
        <XmlIgnore()>
        Public Overridable Property Veicolo As Veicolo
        <XmlIgnore()>
        Public Overridable Property Doc As ICollection(Of Doc) = New HashSet(Of Doc)
        <XmlIgnore()>
        Public Overridable Property DocEsenzione As ICollection(Of DocEsenzione) = New HashSet(Of DocEsenzione)

#End Region 'ENTITY RELATIONS

    End Class

End Namespace
