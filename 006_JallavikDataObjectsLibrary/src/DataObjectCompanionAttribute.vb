''' <summary>
''' Marks a class (an IDataObjectCompanion) as companion of the data object whose type name is given: the full
''' name, or its end after a dot ("DataObjects.doFraBLOB"). An empty name makes it the companion of every data
''' object. A class may carry it once for each data object it serves.
''' </summary>
<AttributeUsage(AttributeTargets.Class, AllowMultiple:=True, Inherited:=False)>
Public Class DataObjectCompanionAttribute
    Inherits Attribute

    Private sDataObjectType As String

    Public ReadOnly Property DataObjectType As String
        Get
            Return sDataObjectType
        End Get
    End Property

    Public Sub New(sDataObjectTypeNEW As String)
        sDataObjectType = If(sDataObjectTypeNEW, String.Empty)
    End Sub

End Class
