' Tree node for a Trasporto entity. It takes its label, date text and last-change time either from
' an entity object through Sync or from a data reader row through Load. Each method changes the
' node only after the base class accepts the input. The node is always a leaf and reports
' "Trasporto" as its group.
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.App

Namespace Core.UI.Tree.Nodes
<BaseNodeInfo("Trasporto", "Folder")> _
Public Class NodeTrasporto
    Inherits BaseNode(Of Entities.Main.Trasporto)

#Region "Class Properties"
    Public Overrides ReadOnly Property GroupName() As String
        Get
            Return "Trasporto"
        End Get
    End Property


    Public Overrides ReadOnly Property IconIndex() As Integer
        Get
            ' With no current entity a fixed index of 98 is used; otherwise the entity chooses its
            ' own icon.
            Return If(Current Is Nothing, 98, Current.GetIconIndex())
        End Get
    End Property

    Public Overrides ReadOnly Property IsLeaf() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property SupportedEditOperations() As Jallavik.Framework.UI.Menu.enEditMenuState
        Get
            ' The allowed edit operations are given as a raw number cast to the menu-state enum
            ' rather than as named members.
            Return CType(1904, Jallavik.Framework.UI.Menu.enEditMenuState)
        End Get
    End Property
#End Region

#Region "Class Methods"
    Public Overrides Function Sync(ByVal entry As Entities.Main.Trasporto) As Boolean
        ' Node fields are touched only when the base Sync returns True; on False the node is left
        ' as it was and False is passed back.
        If (MyBase.Sync(entry)) Then
            If (entry.CI <> Text) Then Text = entry.CI
            ' MoreData holds the start date as a short date in the current culture, or an empty
            ' string when dtInizio has no value.
            MoreData = If(entry.dtInizio Is Nothing, String.Empty, entry.dtInizio.Value.ToShortDateString)
            ' Sync clears the modification time, while Load fills it from the dtModifica column.
            UltimaModifica = Nothing
            Return True
        Else
            Return False
        End If
    End Function

    Public Overrides Function Load(ByVal rdr As System.Data.Common.DbDataReader) As Boolean
        If (MyBase.Load(rdr)) Then
            ' Columns CI, GUID, dtInizio and dtModifica must exist in the reader's current row; a
            ' missing name makes the reader's indexer throw.
            Dim sText As String = rdr("CI").ToString()
            If (sText <> Text) Then Text = sText
            GUID = rdr("GUID")
            ' String.Empty and DateTime.MinValue are the alternative values handed to
            ' BaseApp.NotNull for these two columns.
            MoreData = BaseApp.NotNull(rdr("dtInizio"), CObj(String.Empty))
            UltimaModifica = BaseApp.NotNull(rdr("dtModifica"), CObj(DateTime.MinValue))
            Return True
        End If
        Return False
    End Function
#End Region

#Region "Class Constructors"
    Public Sub New()
        MyBase.New()

    End Sub

    Public Sub New(ByVal cCurrentNEW As Entities.Main.Trasporto)
        MyBase.New(cCurrentNEW)
    End Sub

    Public Sub New(ByVal rdr As System.Data.Common.DbDataReader)
        MyBase.New(rdr)
    End Sub
#End Region

End Class
End Namespace
