''' <summary>
''' Marks a class as the data object of a table for a factory configuration, e.g.
''' &lt;DataObject("cemfu.sqlclient", "Norma")&gt;. DataObjectFactory.Create finds data objects by it. A class may
''' serve several tables: the factory sets its Table to the one it was created for.
''' </summary>
<AttributeUsage(AttributeTargets.Class, AllowMultiple:=True, Inherited:=False)>
Public Class DataObjectAttribute
    Inherits Attribute

    Private sConfiguration As String
    Private sTable As String

    Public ReadOnly Property Configuration As String
        Get
            Return sConfiguration
        End Get
    End Property

    Public ReadOnly Property Table As String
        Get
            Return sTable
        End Get
    End Property

    Public Sub New(sConfigurationNEW As String, sTableNEW As String)
        sConfiguration = sConfigurationNEW
        sTable = sTableNEW
    End Sub

End Class
