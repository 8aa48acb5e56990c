' Entity for the DipendenteFormazione table, tied to one Dipendente through GUIDP_Dipendente. The
' Stato code drives three members: the icon index, the status text and the delete error code. Cut
' and the copy delegate change only the parent key, and the copy delegate also rewrites Contenuto.
Imports Jallavik.Framework.Data.Entities
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Xml.Serialization
Imports Jallavik.ADR.Entities.Main.Interfaces

Namespace Main
<Table("DipendenteFormazione")>
Public Class DipendenteFormazione
    Inherits EntityBase
    Implements IStateEntity
    Implements ISupportEditCopyEntity
    Implements ISupportEditCutEntity(Of Dipendente)

    Public Const BASE_ICONINDEX As Integer = 63

    Public Property GUIDP_Dipendente As Guid
    Public Property Stato As String Implements IStateEntity.Stato
    Public Property dtInizio As DateTime?
    Public Property dtFine As DateTime?
    <StringLength(255)>
    Public Property Aggiornamento As String
    <StringLength(255)>
    Public Property Contenuto As String
    Public Property Durata As Short?

    <NotMapped>
    Public Overrides ReadOnly Property DSComplete As String
        Get
            ' The two-argument If falls back to the base text only when Contenuto is Nothing, so
            ' an empty Contenuto is still returned.
            Return If(Contenuto, MyBase.DSComplete)
        End Get
    End Property

    Public ReadOnly Property DeleteErrorCode As Integer Implements IStateEntity.DeleteErrorCode
        Get
            ' The comparison is exact and case-sensitive, so "del" returns 11231, unlike the
            ' upper-cased matching in GetIconIndex.
            If (Me.Stato = "DEL") Then
                Return 11232
            Else
                Return 11231
            End If
        End Get
    End Property

    Public Function Cut(ByVal cParentNew As Dipendente) As Boolean Implements ISupportEditCutEntity(Of Dipendente).Cut
        ' Passes Nothing as the selection, so both overloads share one code path.
        Return Cut(cParentNew, Nothing)
    End Function

    Public Function Cut(ByVal cParentNew As Dipendente, dsSourceSelection As DataSet) As Boolean Implements ISupportEditCutEntity(Of Dipendente).Cut
        If (cParentNew IsNot Nothing) Then
            ' Only the key changes here; the Dipendente navigation property is not touched.
            Me.GUIDP_Dipendente = cParentNew.GUID
        Else
            ' Nothing on a Guid gives Guid.Empty, leaving the record without a parent key.
            Me.GUIDP_Dipendente = Nothing
        End If
        Return True
    End Function

#Region "Oggetti collegati e proprietà navigazione"

    <XmlIgnore>
    Public Overridable Property Dipendente As Dipendente

#End Region

#Region "Funzioni ausiliarie"

    Public Overrides Function GetIconIndex() As Integer
        ' Each known Stato adds an offset to the base, for example "blo" gives 63 + 2 = 65. Null,
        ' empty or unknown codes keep 63.
        Dim iIndex As Integer = BASE_ICONINDEX

        If String.IsNullOrEmpty(Me.Stato) = False Then
            Select Case Me.Stato.ToUpperInvariant()
                Case "ABI"
                    iIndex += 1
                Case "BLO"
                    iIndex += 2
                Case "DEL"
                    iIndex += 3
            End Select
        End If

        Return iIndex
    End Function

    Public Overrides Function GetStatus() As String
        ' Starts from the base status so that unknown Stato codes keep the inherited text.
        Dim strStatus As String = MyBase.GetStatus()
        If String.IsNullOrEmpty(Me.Stato) = False Then
            Select Case Me.Stato.ToUpperInvariant()
                Case "ABI"
                    strStatus = "Abilitata"
                Case "BLO"
                    strStatus = "Bloccata"
                Case "DEL"
                    strStatus = "Eliminata"
            End Select
        End If
        Return strStatus
    End Function

#End Region

#Region "ISupportEditCopyEntity"

    Private boUseDefaultDelegate As Boolean
    Private deleDefaultDelegate As Events.SupportEditCopyEntityDelegate

    Public Property UseDefaultDelegate As Boolean Implements ISupportEditCopyEntity.UseDefaultDelegate
        Get
            Return boUseDefaultDelegate
        End Get
        Set(value As Boolean)
            boUseDefaultDelegate = value
        End Set
    End Property

    Public Property DefaultDelegate As Events.SupportEditCopyEntityDelegate Implements ISupportEditCopyEntity.DefaultDelegate
        Get
            If deleDefaultDelegate Is Nothing Then
                ' Created on first read and cached, so every later read returns the same instance
                ' until the setter replaces it.
                deleDefaultDelegate = New Events.SupportEditCopyEntityDelegate(
                    Sub(sender As Object, args As Events.SupportEditCopyEntityEventArgs)
                        ' Runs before any parent handling, so Contenuto changes even when no new
                        ' parent is given. The limit 255 matches the StringLength on Contenuto.
                        Contenuto = proAppendField(Contenuto, args.CopyIndex, 255)
                        If args.NewParent IsNot Nothing Then
                            ' A Guid parent takes priority and returns at once.
                            If TypeOf args.NewParent Is Guid Then
                                GUIDP_Dipendente = CType(args.NewParent, Guid)
                                Return
                            End If
                            ' A parent of any other type leaves GUIDP_Dipendente unchanged.
                            If TypeOf args.NewParent Is Dipendente Then
                                Dim cParent As Dipendente = CType(args.NewParent, Dipendente)
                                GUIDP_Dipendente = cParent.GUID
                            End If
                        End If
                    End Sub)
            End If
            Return deleDefaultDelegate
        End Get
        Set(value As Events.SupportEditCopyEntityDelegate)
            deleDefaultDelegate = value
        End Set
    End Property

#End Region

End Class
End Namespace
