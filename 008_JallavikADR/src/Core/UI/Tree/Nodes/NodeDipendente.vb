' Shows a Dipendente entity as a leaf tree node in the fixed group "Dipendente". Sync takes the
' label and extra data from the entity's composed texts. Load takes only the surname, GUID and
' last-change time from a reader row. Both return False without changing the node when the base
' class rejects the input.
Imports System.Text
Imports Jallavik.ADR.Entities
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Icons
Imports Jallavik.Framework.UI.Menu
Imports System.Data.Common
Imports Jallavik.Framework.App
Imports System.ComponentModel.DataAnnotations

Namespace Core.UI.Tree.Nodes
''' <summary>
''' Tree node per Dipendente
''' </summary>
<BaseNodeInfo("Dipendente", NodeFolder.FOLDER)>
Public Class NodeDipendente : Inherits BaseNode(Of Dipendente)

    Public Overrides ReadOnly Property GroupName As String
        Get
            Return "Dipendente"
        End Get
    End Property

    Public Overrides ReadOnly Property IconIndex As Integer
        Get
            ' With no entity the generic Dipendente icon is used; otherwise the entity picks its
            ' own icon.
            Return If(Me.Current Is Nothing, eIconSet.Dipendente, Me.Current.GetIconIndex)
        End Get
    End Property

    Public Overrides ReadOnly Property IsLeaf As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property SupportedEditOperations As enEditMenuState
        Get
            ' Bit mask of every edit operation except Havest, which And Not clears from All.
            Return enEditMenuState.All And Not enEditMenuState.Havest
        End Get
    End Property

    Public Overrides Function Sync(entry As Dipendente) As Boolean
        If MyBase.Sync(entry) Then
            ' The label comes from DSComplete and the extra data from MansioniComplete. The
            ' last-change time is reset to Nothing here, whereas Load reads it from dtModifica.
            Dim sText As String = entry.DSComplete()

            If sText <> Me.Text Then Me.Text = sText

            Me.MoreData = entry.MansioniComplete
            Me.UltimaModifica = Nothing

            Return True
        End If

        Return False
    End Function

    Public Overrides Function Load(rdr As DbDataReader) As Boolean
        If MyBase.Load(rdr) Then
            ' Only the Cognome column is used for the label, so a node loaded from a row can show
            ' less than one filled by Sync from DSComplete.
            Dim sText As String = rdr("Cognome").ToString()

            If sText <> Me.Text Then Me.Text = sText

            Me.GUID = rdr("GUID")
            Me.UltimaModifica = CDate(NotNull(rdr("dtModifica"), Nothing))

            Return True
        End If

        Return False
    End Function

    Private Function priGetFormat(rels As IEnumerable(Of relDipendenteTipoMansione)) As String
        Return priGetFormat(rels, String.Empty)
    End Function

    Private Function priGetFormat(rels As IEnumerable(Of relDipendenteTipoMansione), sSeparator As String) As String
        Dim sb As StringBuilder = Nothing

        If rels IsNot Nothing Then
            If String.IsNullOrEmpty(sSeparator) Then sSeparator = ";"

            For Each rel In rels
                If rel.TipoMansione IsNot Nothing AndAlso rel.TipoMansione.Stato = "ABI" Then
                    Dim sTextCmp As String = rel.TipoMansione.DS
                    If Not String.IsNullOrEmpty(sTextCmp) Then
                        If sb Is Nothing Then
                            sb = New StringBuilder(sTextCmp)
                        Else
                            sb.AppendFormat("{0} {1}", sSeparator, sTextCmp)
                        End If

                    End If
                End If
            Next

        End If

        Return If(sb Is Nothing, String.Empty, sb.ToString())
    End Function

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(cCurrentNEW As Dipendente)
        MyBase.New(cCurrentNEW)
    End Sub

    ''' <summary>
    ''' The three constructors differ only in their source (none, an entity, or a reader row), and
    ''' each is passed straight to the base class.
    ''' </summary>
    Public Sub New(rdr As DbDataReader)
        MyBase.new(rdr)
    End Sub
End Class
End Namespace
