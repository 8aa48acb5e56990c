' Stand-in for BrightIdeasSoftware ObjectListView: a small working replacement written for this project.
' The filter that decides which model objects a list shows, and the labels of its filtering menu.

Namespace BrightIdeasSoftware

    Public Interface IModelFilter
        Function Filter(ByVal modelObject As Object) As Boolean
    End Interface

    ''' <summary>Labels of the filtering menu.</summary>
    Public NotInheritable Class FilterMenuBuilder
        Private Sub New()
        End Sub
        Public Shared APPLY_LABEL As String = "Apply"
        Public Shared CLEAR_ALL_FILTERS_LABEL As String = "Clear All Filters"
        Public Shared FILTERING_LABEL As String = "Filtering"
        Public Shared SELECT_ALL_LABEL As String = "Select All"
    End Class

End Namespace
