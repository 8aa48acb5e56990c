' Models a document record stored in the "Doc" table and linked to an Azienda and a Consulente by
' nullable keys, with child collections for its related records. The type code Tipo and state code
' Stato together drive the icon index, the delete error code and the status label. The copy
' delegate and the two Cut overloads move a document to a new Azienda and may reset Tipo from a
' "Doc" table in a selection DataSet whose rows hold Name/Value pairs.
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Entities
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Jallavik.Framework
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework.Data.Entities.Events
Imports System.Xml.Serialization

Namespace Main

    <Table("Doc")>
    Public Class Doc
        Inherits EntityBase
        Implements ISupportEditCopyEntity, ISupportEditCutEntity(Of Azienda), IStateEntity

#Region "Constants"
        ''' <summary>
        ''' Each type's icon base leaves room for a state offset of 0 to 4 from GetIconIndex, so
        ''' bases after CALVIVAN step by 5; the value 0 is used when Tipo is empty or matches no
        ''' case.
        ''' </summary>
        Public Const BASE_ICONINDEX As Integer = 0
        Public Const BASE_ICONINDEX_CALVIVAN As Integer = 9
        Public Const BASE_ICONINDEX_CLA As Integer = 14
        Public Const BASE_ICONINDEX_ONU As Integer = 19
        Public Const BASE_ICONINDEX_ESE As Integer = 24
        Public Const BASE_ICONINDEX_PRX As Integer = 29
        Public Const BASE_ICONINDEX_RIX As Integer = 34
        Public Const BASE_ICONINDEX_RAI As Integer = 39
        Public Const BASE_ICONINDEX_RAA As Integer = 44
        Public Const BASE_ICONINDEX_RAX As Integer = 49
#End Region

#Region "Properties"
        ''' <summary>
        ''' Foreign keys to the parent Azienda and Consulente; Cut and the copy delegate rewrite
        ''' GUIDP_Azienda only, never GUIDP_Consulente.
        ''' </summary>
        Public Property GUIDP_Azienda As Guid?
        Public Property GUIDP_Consulente As Guid?

        Public Property Stato As String Implements IStateEntity.Stato

        Public Property dtDoc As Date?

        ''' <summary>
        ''' The limit fits the type codes that GetIconIndex and DeleteErrorCode switch on, the longest
        ''' of which is CALVIVAN (a waste sheet), and the code GetDefaultCI makes of it (CALVIVAN/2026-0001).
        ''' </summary>
        <Required>
        <StringLength(8)>
        Public Property Tipo As String
        <StringLength(20)>
        Public Property CI As String

        <StringLength(4)>
        Public Property Revisione As String

        <StringLength(1024)>
        Public Property DS As String
        <NotMapped>
        Public Overrides ReadOnly Property DSComplete As String
            Get
                ' A non-null CI is returned even when empty; only Nothing falls back to the base
                ' description.
                If CI IsNot Nothing Then
                    Return CI
                Else
                    Return MyBase.DSComplete
                End If
            End Get
        End Property

        <NotMapped>
        Public ReadOnly Property DeleteErrorCode As Integer Implements IStateEntity.DeleteErrorCode
            Get
                ' Each type has its own code ending in 35, and any other Tipo gets 11935; for
                ' example "RAI" gives 10635.
                Dim intReturn As Integer = 0
                Select Case Tipo.ToUpperInvariant()
                    Case "RAI" : intReturn = 10635
                    Case "RAA" : intReturn = 10735
                    Case "RAX" : intReturn = 10835
                    Case "RIX" : intReturn = 10535
                    Case "PRX" : intReturn = 10435
                    Case "CALVIVAN" : intReturn = 10035
                    Case "ONU" : intReturn = 10235
                    Case "ESE" : intReturn = 10335
                    Case "CLA" : intReturn = 10135
                    Case Else
                        intReturn = 11935
                End Select

                ' The comparison is exact and case-sensitive, so only "DEL" moves to the next
                ' code, e.g. "RAI" in state "DEL" gives 10636.
                If Stato = "DEL" Then
                    intReturn += 1
                End If

                Return intReturn
            End Get

        End Property

#End Region

#Region "ISupportEditCopyEntity"
        Property UseDefaultDelegate As Boolean Implements ISupportEditCopyEntity.UseDefaultDelegate

        Private deleDefaultDelegate As SupportEditCopyEntityDelegate
        ''' <summary>
        ''' The default delegate is built once on first read and cached in deleDefaultDelegate;
        ''' assigning a value replaces it for all later reads.
        ''' </summary>
        Property DefaultDelegate As SupportEditCopyEntityDelegate Implements ISupportEditCopyEntity.DefaultDelegate
            Get
                If deleDefaultDelegate Is Nothing Then
                    deleDefaultDelegate = Sub(sender, args)
                                              ' The current CI, the copy's index and the number 15
                                              ' go to proAppendField, and its result becomes the
                                              ' copy's CI.
                                              Me.CI = proAppendField(Me.CI, args.CopyIndex, 15)
                                              If args.NewParent IsNot Nothing Then
                                                  ' NewParent may be a Guid or an Azienda; any other
                                                  ' type leaves GUIDP_Azienda as it was.
                                                  If TypeOf args.NewParent Is Guid Then
                                                      Me.GUIDP_Azienda = DirectCast(args.NewParent, Guid)
                                                  ElseIf TypeOf args.NewParent Is Azienda Then
                                                      Dim cAzienda As Azienda = DirectCast(args.NewParent, Azienda)
                                                      Me.GUIDP_Azienda = cAzienda.GUID
                                                  End If
                                              End If
                                              If args.SourceSelection IsNot Nothing AndAlso args.SourceSelection.Tables.Contains("Doc") Then
                                                  Dim dt As DataTable = args.SourceSelection.Tables("Doc")
                                                  ' Every row named "Tipo" assigns its Value, so with
                                                  ' several such rows the last one wins.
                                                  For Each dr As DataRow In dt.Rows
                                                      If dr("Name") = "Tipo" Then
                                                          Me.Tipo = dr("Value")
                                                      End If
                                                  Next
                                              End If
                                          End Sub
                End If
                Return deleDefaultDelegate
            End Get
            Set(value As SupportEditCopyEntityDelegate)
                deleDefaultDelegate = value
            End Set
        End Property
#End Region
#Region "ISupportEditCutEntity(Of T)"
        ''' <summary>
        ''' Re-parents without a selection DataSet, so Tipo is left unchanged.
        ''' </summary>
        Public Function Cut(cParentNew As Azienda) As Boolean Implements ISupportEditCutEntity(Of Azienda).Cut
            Return Me.Cut(cParentNew, Nothing)
        End Function

        Public Function Cut(cParentNew As Azienda, dsSourceSelection As DataSet) As Boolean Implements ISupportEditCutEntity(Of Azienda).Cut
            ' A null new parent detaches the document by clearing GUIDP_Azienda.
            If cParentNew IsNot Nothing Then
                Me.GUIDP_Azienda = cParentNew.GUID
            Else
                Me.GUIDP_Azienda = Nothing
            End If

            If dsSourceSelection IsNot Nothing AndAlso dsSourceSelection.Tables.Contains("Doc") Then
                Dim dt As DataTable = dsSourceSelection.Tables("Doc")
                ' Applies the same rule as the copy delegate: the last "Tipo" row in the "Doc"
                ' table sets Tipo.
                For Each dr As DataRow In dt.Rows
                    If dr("Name") = "Tipo" Then
                        Me.Tipo = dr("Value")
                    End If
                Next
            End If
            ' Nothing in this method can report failure, so the result is always True.
            Return True
        End Function


#End Region

        ''' <summary>
        ''' The navigation properties are left out of XML serialization, so a serialized Doc carries
        ''' only its key fields such as GUIDP_Azienda.
        ''' </summary>
        <XmlIgnore>
        Public Overridable Property Azienda As Azienda
        <XmlIgnore>
        Public Overridable Property Consulente As Consulente

        <XmlIgnore>
        Public Overridable Property DocEsenzione As ICollection(Of DocEsenzione)
        <XmlIgnore>
        Public Overridable Property DocProcedura As ICollection(Of DocProcedura)
        <XmlIgnore>
        Public Overridable Property DocRelazione As ICollection(Of DocRelazione)
        <XmlIgnore>
        Public Overridable Property DocRelazioneIncidente As ICollection(Of DocRelazioneIncidente)
        <XmlIgnore>
        Public Overridable Property DocRevisione As ICollection(Of DocRevisione)
        <XmlIgnore>
        Public Overridable Property DocRicerca As ICollection(Of DocRicerca)
        <XmlIgnore>
        Public Overridable Property DocScheda As ICollection(Of DocScheda)
        <XmlIgnore>
        Public Overridable Property EventoParticolare As ICollection(Of EventoParticolare)
        <XmlIgnore>
        Public Overridable Property TrasportoRiga As ICollection(Of TrasportoRiga)

        ''' <summary>
        ''' Each child collection starts as an empty HashSet, so a new Doc can have children added
        ''' before it is ever loaded.
        ''' </summary>
        Public Sub New()
            MyBase.New()

            Me.DocEsenzione = New HashSet(Of DocEsenzione)
            Me.DocProcedura = New HashSet(Of DocProcedura)
            Me.DocRelazione = New HashSet(Of DocRelazione)
            Me.DocRelazioneIncidente = New HashSet(Of DocRelazioneIncidente)
            Me.DocRevisione = New HashSet(Of DocRevisione)
            Me.DocRicerca = New HashSet(Of DocRicerca)
            Me.DocScheda = New HashSet(Of DocScheda)
            Me.EventoParticolare = New HashSet(Of EventoParticolare)
            Me.TrasportoRiga = New HashSet(Of TrasportoRiga)
        End Sub
        ''' <summary>
        ''' The result is the type's base index plus the state offset, e.g. Tipo "onu" and Stato
        ''' "ter" give 19 + 2 = 21.
        ''' </summary>
        Public Overrides Function GetIconIndex() As Integer
            Dim indexOffset As Integer = 0

            ' Tipo and Stato are each checked for Nothing or empty before being upper-cased, and
            ' both matches ignore case.
            If Not String.IsNullOrEmpty(Tipo) Then
                Select Case Tipo.ToUpperInvariant()
                    Case "RAI"
                        indexOffset = BASE_ICONINDEX_RAI
                    Case "RAA"
                        indexOffset = BASE_ICONINDEX_RAA
                    Case "RAX"
                        indexOffset = BASE_ICONINDEX_RAX
                    Case "RIX"
                        indexOffset = BASE_ICONINDEX_RIX
                    Case "PRX"
                        indexOffset = BASE_ICONINDEX_PRX
                    Case "CALVIVAN"
                        indexOffset = BASE_ICONINDEX_CALVIVAN
                    Case "ONU"
                        indexOffset = BASE_ICONINDEX_ONU
                    Case "ESE"
                        indexOffset = BASE_ICONINDEX_ESE
                    Case "CLA"
                        indexOffset = BASE_ICONINDEX_CLA
                End Select
            End If

            ' An unknown or empty state adds nothing, so the type's base index itself is returned.
            If Not String.IsNullOrEmpty(Stato) Then
                Select Case Stato.ToUpperInvariant()
                    Case "CRE"
                        indexOffset += 1
                    Case "TER"
                        indexOffset += 2
                    Case "BLO"
                        indexOffset += 3
                    Case "DEL"
                        indexOffset += 4
                End Select
            End If

            Return indexOffset
        End Function

        Public Overrides Function GetStatus() As String
            ' Starts from the base status, which is kept unless Stato matches one of the four
            ' known codes.
            Dim sReturn As String = MyBase.GetStatus()

            If Not String.IsNullOrEmpty(Stato) Then
                ' Maps the state codes to the Italian labels shown to users; the match ignores
                ' case.
                Select Case Stato.ToUpperInvariant()
                    Case "CRE"
                        sReturn = "In preparazione"
                    Case "TER"
                        sReturn = "Terminato"
                    Case "BLO"
                        sReturn = "Bloccato"
                    Case "DEL"
                        sReturn = "Eliminato"
                End Select
            End If

            Return sReturn
        End Function

    End Class

End Namespace
