Namespace Jallavik.Framework.UI.Tabs
''' <summary>
''' WinForm Event Parameters.
''' </summary>
Public Class SelectedTabChangedEventArgs
    Inherits System.EventArgs

    ''' <summary>
    '''Current selected tab.
    ''' </summary>
    Public ReadOnly SelectedTab As TabStripButton

    ''' <summary>
    ''' Initialize Event Arguments
    ''' </summary>
    ''' <param name="tab">Current selected tab.</param>
    Public Sub New(ByVal tab As TabStripButton)
        ' Stored as given; a Nothing tab is accepted here and not checked.
        SelectedTab = tab
    End Sub

End Class
End Namespace
