' Attaches configuration UI entries to a task class, each pairing a name with a tab caption and a
' localisation code. Several may be stacked on one class, and they sort by name and then by tab
' caption.
Namespace Jallavik.Framework.Core.Time.Scheduler.Attributes

    <AttributeUsage(AttributeTargets.Class, Inherited:=True, AllowMultiple:=True)> _
    Public Class TaskTargetConfigurationUIAttribute
        Inherits Attribute
        Implements IComparable(Of TaskTargetConfigurationUIAttribute)

        Private sName As String
        Private sTabText As String
        Private sLocalisation As String

        Public ReadOnly Property Name As String
            Get
                Return sName
            End Get
        End Property

        Public ReadOnly Property TabText As String
            Get
                Return sTabText
            End Get
        End Property

        Public ReadOnly Property Localisation As String
            Get
                Return sLocalisation
            End Get
        End Property

        Public Function CompareTo(other As TaskTargetConfigurationUIAttribute) As Integer Implements IComparable(Of TaskTargetConfigurationUIAttribute).CompareTo
            ' Attributes with the same Name fall back to TabText, so several tabs under one name
            ' keep a stable order.
            Dim iReturn As Integer = sName.CompareTo(other.Name)

            If (iReturn = 0) Then
                iReturn = sTabText.CompareTo(other.TabText)
            End If

            Return iReturn
        End Function

        Public Sub New(ByVal sNameNEW As String, ByVal sTabTextNEW As String)
            ' "it" is the default localisation code, the same value the defaults attribute uses.
            MyClass.New(sNameNEW, sTabTextNEW, "it")
        End Sub

        Public Sub New(ByVal sNameNEW As String, ByVal sTabTextNEW As String, ByVal sLocalisationNEW As String)
            MyBase.New()

            sName = sNameNEW
            sTabText = sTabTextNEW
            sLocalisation = sLocalisationNEW
        End Sub
    End Class

End Namespace
