' Column type that gives each new column a DataGridViewGeneralColumnHeaderCell header and
' DataGridViewGeneralCell cells, and sizes its width to the cell contents while ignoring the
' header.
Namespace Jallavik.Framework.UI.RTF
Public Class DataGridViewGeneralCellColumn
    Inherits DataGridViewColumn

    Public Sub New()
        HeaderCell = New DataGridViewGeneralColumnHeaderCell
        CellTemplate = New DataGridViewGeneralCell
        AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCellsExceptHeader
    End Sub

    Public Overrides Property CellTemplate As DataGridViewCell
        Get
            Return MyBase.CellTemplate
        End Get
        Set(value As DataGridViewCell)
            ' Nothing is accepted. Any other template must be a DataGridViewGeneralCell or a
            ' subclass of it.
            If value IsNot Nothing AndAlso Not GetType(DataGridViewGeneralCell).IsAssignableFrom(value.GetType()) Then Throw New InvalidCastException("Must be a DataGridViewGeneralCell")
            MyBase.CellTemplate = value
        End Set
    End Property
End Class
End Namespace
