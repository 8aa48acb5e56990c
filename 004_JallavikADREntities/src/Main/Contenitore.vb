' Entity for the Contenitore table, owned by an Azienda through GUIDP_Azienda and typed through
' GUID_TipoContenitore and GUID_TipoUM. A state code in Stato drives the icon index, the status
' label and the delete error code. Moving a container under another company goes through the Cut
' overloads, which only rewrite GUIDP_Azienda. Copying goes through DefaultDelegate, which falls
' back to OnCopy; OnCopy appends the copy index to CI and reassigns the owner from the new parent.
' Navigation properties are left out of XML serialization.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.Data.Entities.Events
Imports System.Xml.Serialization

Namespace Main
    <Table("Contenitore")>
Public Class Contenitore
    Inherits EntityBase
    Implements IStateEntity
    Implements ISupportEditCopyEntity
    Implements ISupportEditCutEntity(Of Azienda)


    Public Const BASE_ICONINDEX As Integer = 67
    Property GUIDP_Azienda As Guid
    ''' <summary>
    ''' States are compared case-insensitively: INS gives 68, INU gives 69, OUS gives 70 and DEL
    ''' gives 71, while an empty, null or unknown state keeps 67.
    ''' </summary>
    Public Overrides Function GetIconIndex() As Integer
        Dim ReturnValue As Integer = BASE_ICONINDEX
        If Not String.IsNullOrEmpty(Me.Stato) Then
            Select Case Me.Stato.ToUpperInvariant
                Case "INS"
                    ReturnValue += 1
                Case "INU"
                    ReturnValue += 2
                Case "OUS"
                    ReturnValue += 3
                Case "DEL"
                    ReturnValue += 4
            End Select
        End If
        GetIconIndex = ReturnValue
    End Function

    Property Stato As String Implements IStateEntity.Stato

    ''' <summary>
    ''' Known states map to their label; any other value falls back to the base status already
    ''' stored in the return variable.
    ''' </summary>
    Public Overrides Function GetStatus() As String

        GetStatus = MyBase.GetStatus()
        If Not String.IsNullOrEmpty(Me.Stato) Then
            Select Case Me.Stato.ToUpperInvariant
                Case "INS"
                    Return "In sede"
                Case "INU"
                    Return "Prenotato"
                Case "OUS"
                    Return "Fuori sede"
                Case "DEL"
                    Return "Dismesso"
            End Select
        End If

    End Function


    <StringLength(50)>
    Property CI As String
    Property GUID_TipoContenitore As Guid
    Property QtaMax As Decimal?
    Property GUID_TipoUM As Guid
    Property dtCreazione As Date?
    Property dtInizio As Date?
    Property dtFine As Date?

    Property flagOmologato As Boolean = False

    <StringLength(1024)>
    Property DS As String

    ''' <summary>
    ''' Returns CI whenever it is not Nothing, even when it is an empty string; only a null CI falls
    ''' back to the base description.
    ''' </summary>
    <NotMapped()>
    Public Overrides ReadOnly Property DSComplete As String
        Get
            If Me.CI IsNot Nothing Then
                Return Me.CI
            Else
                Return MyBase.DSComplete
            End If
        End Get
    End Property
    ''' <summary>
    ''' An exact = match with DEL yields 11332; anything else, Nothing included, yields 11331.
    ''' </summary>
    ReadOnly Property DeleteErrorCode As Integer Implements IStateEntity.DeleteErrorCode
        Get
            If Me.Stato = "DEL" Then
                Return 11332
            End If
            Return 11331
        End Get
    End Property

#Region "Pattern Sovrabbondante"
    ''' <summary>
    ''' Delegates to the two-argument overload with no DataSet.
    ''' </summary>
    Public Function Cut(ByVal cParentNew As Azienda) As Boolean Implements ISupportEditCutEntity(Of Azienda).Cut
        Return Me.Cut(cParentNew, Nothing)
    End Function

    Public Function Cut(ByVal cParentNew As Azienda, ByVal dsSourceSelection As DataSet) As Boolean Implements ISupportEditCutEntity(Of Azienda).Cut

        ' A null parent assigns Nothing, which for a Guid is Guid.Empty and so detaches the
        ' container from any company; the method reports success in both branches.
        If cParentNew IsNot Nothing Then
            Me.GUIDP_Azienda = cParentNew.GUID
        Else
            Me.GUIDP_Azienda = Nothing
        End If

        Return True
    End Function
#End Region

#Region "Interface implementati"

#Region "ISupportEditCopyEntity"
    Private boUseDefaultDelegate As Boolean
    Public Property UseDefaultDelegate As Boolean Implements ISupportEditCopyEntity.UseDefaultDelegate
        Get
            Return Me.boUseDefaultDelegate
        End Get
        Set(value As Boolean)
            Me.boUseDefaultDelegate = value
        End Set
    End Property

    Private deleDefaultDelegate As SupportEditCopyEntityDelegate
    Public Property DefaultDelegate As SupportEditCopyEntityDelegate Implements ISupportEditCopyEntity.DefaultDelegate
        Get
            ' Lazily falls back to OnCopy, so assigning Nothing restores the default on the next
            ' read.
            If deleDefaultDelegate Is Nothing Then
                deleDefaultDelegate = AddressOf OnCopy
            End If

            Return Me.deleDefaultDelegate
        End Get
        Set(value As SupportEditCopyEntityDelegate)
            Me.deleDefaultDelegate = value
        End Set
    End Property

    Private Sub OnCopy(sender As Object, args As SupportEditCopyEntityEventArgs)
        ' 50 is the declared length of the CI column.
        Me.CI = Me.proAppendField(Me.CI, args.CopyIndex, 50)
        If args.NewParent IsNot Nothing Then
            ' A Guid parent is assigned directly and returns early, and an Azienda parent
            ' contributes its GUID; a parent of any other type, or Nothing, leaves the original
            ' owner in place.
            If TypeOf args.NewParent Is Guid Then
                Me.GUIDP_Azienda = args.NewParent
                Return
            End If
            If TypeOf args.NewParent Is Azienda Then
                Dim azPadre As Azienda
                azPadre = args.NewParent
                Me.GUIDP_Azienda = azPadre.GUID
            End If
        End If
    End Sub
#End Region


#End Region

#Region "Relazioni"
    ''' <summary>
    ''' Overridable navigations let Entity Framework create proxies, and TrasportoRiga starts as an
    ''' empty HashSet so it is non-null on a new instance.
    ''' </summary>
    <XmlIgnore()>
    Public Overridable Property Azienda As Azienda
    <XmlIgnore()>
    Public Overridable Property TipoContenitore As TipoContenitore
    <XmlIgnore()>
    Public Overridable Property TipoUM As TipoUM
    <XmlIgnore()>
    Public Overridable Property TrasportoRiga As ICollection(Of TrasportoRiga) = New HashSet(Of TrasportoRiga)
#End Region

End Class
End Namespace
