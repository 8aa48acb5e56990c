' Maps a row of the ControlloInterno table, which is linked to one company through GUIDP_Azienda
' and optionally to a consultant, and exposes it to the framework through the state, copy and cut
' contracts. Stato drives the icon offset, the status text and the delete error code. Copying runs
' the lazily built DefaultDelegate, which marks Processo with the copy index and re-points the
' company. Cutting re-points the company directly.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Xml.Serialization
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.Data.Entities.Events

Namespace Main
''' =========================================================================================
''' <summary>
''' Implememtazione della classe EntityBase per la gestione di entita della tabella 
''' <see cref="ControlloInterno"/>. Per approfondire: <see cref="EntityBase"/>.
''' </summary>
''' <seealso cref="EntityBase"/>
''' =========================================================================================
<Table("ControlloInterno")>
Public Class ControlloInterno
    Inherits EntityBase
    Implements Interfaces.IStateEntity
    Implements ISupportEditCopyEntity
    Implements ISupportEditCutEntity(Of Azienda)

    ' DEFINIZIONE VARIABILI PER COSTANTI
    Public Const BASE_ICONINDEX As Integer = 83

    ''' <summary>
    ''' Backing field for UseDefaultDelegate; the class only stores it for the copy machinery to
    ''' read.
    ''' </summary>
    Private boUseDefaultDelegate As Boolean
    ''' <summary>
    ''' Cache for DefaultDelegate; it stays Nothing until the getter first builds the default lambda
    ''' or a caller assigns one.
    ''' </summary>
    Private deleDefaultDelegate As SupportEditCopyEntityDelegate

#Region " Proprietà primitive "

    Public Property GUIDP_Azienda As Guid

    Public Property GUIDP_Consulente As Guid?

    Public Property Stato As String _
      Implements Interfaces.IStateEntity.Stato

    Public Property dtInizio As DateTime?

    <StringLength(255)>
    Public Property Processo As String

    <StringLength(255)>
    Public Property Esito As String

    <StringLength(255)>
    Public Property Misure As String

#End Region

#Region " Proprietà overridables "

    <NotMapped>
    Public Overrides ReadOnly Property DSComplete As String
        Get
            ' Falls back to the base description only when Processo is Nothing; an empty Processo
            ' is returned as it is.
            Return If(Processo, MyBase.DSComplete)
        End Get
    End Property

    Public ReadOnly Property DeleteErrorCode As Integer _
      Implements Interfaces.IStateEntity.DeleteErrorCode
        Get
            ' Two distinct codes let the caller tell a record already in state DEL from any other;
            ' e.g. Stato "DEL" gives 12032 and "TER" gives 12031.
            If Me.Stato = "DEL" Then Return 12032
            Return 12031
        End Get
    End Property

    <StringLength(2)>
    Public Property Localizzazione As String

    Public Property UseDefaultDelegate As Boolean _
      Implements ISupportEditCopyEntity.UseDefaultDelegate
        Get
            Return boUseDefaultDelegate
        End Get
        Set(value As Boolean)
            boUseDefaultDelegate = value
        End Set
    End Property

    Public Property DefaultDelegate As SupportEditCopyEntityDelegate _
      Implements ISupportEditCopyEntity.DefaultDelegate
        Get
            ' Built once and cached, so repeated reads return the same delegate; assigning Nothing
            ' through the setter makes the next read rebuild the default.
            If deleDefaultDelegate Is Nothing Then
                deleDefaultDelegate =
                    Sub(sender As Object, args As SupportEditCopyEntityEventArgs)
                        ' The lambda captures Me, so it edits this instance regardless of sender;
                        ' 255 matches the StringLength limit on Processo.
                        Me.Processo = Me.proAppendField(Me.Processo, args.CopyIndex, 255)

                        ' Effettua operazioni personalizzate su altri elementi oltre a quella principale
                        If (args.NewParent IsNot Nothing) Then
                            ' NewParent may arrive either as a bare key or as the company entity;
                            ' any other type leaves GUIDP_Azienda unchanged.
                            If (TypeOf args.NewParent Is Guid) Then
                                Me.GUIDP_Azienda = DirectCast(args.NewParent, Guid)
                            ElseIf (TypeOf args.NewParent Is Main.Azienda) Then
                                Dim cAziendaParent As Main.Azienda =
                                    DirectCast(args.NewParent, Main.Azienda)
                                Me.GUIDP_Azienda = cAziendaParent.GUID
                            End If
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

#Region " Gestione taglio informazioni "

    Public Function Cut(ByVal cParentNew As Main.Azienda) _
      As Boolean Implements ISupportEditCutEntity(Of Azienda).Cut

        ' Delegates to the two-argument overload with no source selection, so both interface
        ' entries behave the same.
        Return Me.Cut(cParentNew, Nothing)

    End Function

    Public Function Cut(ByVal cParentNew As Main.Azienda,
                        ByVal dsSourceSelection As DataSet) As Boolean _
      Implements ISupportEditCutEntity(Of Azienda).Cut

        ' A Nothing parent clears the company key instead of keeping the old one; the method
        ' reports True in every case.
        If (cParentNew IsNot Nothing) Then
            Me.GUIDP_Azienda = cParentNew.GUID
        Else
            Me.GUIDP_Azienda = Nothing
        End If

        Return True

    End Function

#End Region

#Region " Proprietà Navigational "

    ''' <summary>
    ''' Excluded from XML serialization, so serialized copies carry only the GUIDP_Azienda and
    ''' GUIDP_Consulente keys.
    ''' </summary>
    <XmlIgnore>
    Public Overridable Property Azienda As Main.Azienda

    <XmlIgnore>
    Public Overridable Property Consulente As Main.Consulente

#End Region

#Region " Overrides di EntityBase "

    Public Overrides Function GetIconIndex() As Integer

        ' Recupera l'indice base
        Dim nIconIndex As Integer = ControlloInterno.BASE_ICONINDEX

        ' Valuta lo stato
        If (String.IsNullOrEmpty(Me.Stato) = False) Then
            ' Upper-casing makes the match case-insensitive; e.g. Stato "ter" gives 83 + 2 = 85,
            ' while an unknown or empty state keeps 83.
            Select Case Me.Stato.ToUpperInvariant()
                Case "CRE"
                    nIconIndex += 1
                Case "TER"
                    nIconIndex += 2
                Case "BLO"
                    nIconIndex += 3
                Case "DEL"
                    nIconIndex += 4
            End Select
        End If

        ' Restituisce il valore
        Return nIconIndex

    End Function

    Public Overrides Function GetStatus() As String

        ' Recupera la stringa di base
        Dim stStatus As String = MyBase.GetStatus()

        ' Valuta lo stato
        If (String.IsNullOrEmpty(Me.Stato) = False) Then
            ' Unknown or empty states keep the text returned by the base class.
            Select Case Me.Stato.ToUpperInvariant()
                Case "CRE"
                    stStatus = "In preparazione"
                Case "TER"
                    stStatus = "Terminato"
                Case "BLO"
                    stStatus = "Bloccato"
                Case "DEL"
                    stStatus = "Eliminato"
            End Select
        End If

        ' Restituisce il valore
        Return stStatus

    End Function

#End Region

End Class
End Namespace
