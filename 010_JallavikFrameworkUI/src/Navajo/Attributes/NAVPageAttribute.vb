Imports System.Text


Namespace Navajo.Attributes

    ''' <summary>
    ''' The NAVPage Attribute class.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Class Or AttributeTargets.Struct, AllowMultiple:=True, Inherited:=True)>
    Public Class NAVPageAttribute
        Inherits Attribute
        Implements IComparable(Of NAVPageAttribute)

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Attributes
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   ErrorPage
        Private iErrorPage As Integer
        '   Name
        Private sName As String
        '   Description
        Private sDescription As String
        '   Domain
        Private sDomain As String
        '   Localisation
        Private sLocalisation As String
        '   Override
        Private boOverride As Boolean

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Properties
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Error Page
        Public ReadOnly Property ErrorPage() As Integer
            Get
                ' ToString appends this only when it is greater than 0.
                Return iErrorPage
            End Get
        End Property
        '   Name
        Public ReadOnly Property Name() As String
            Get
                Return sName
            End Get
        End Property

        '   Description
        Public ReadOnly Property Description() As String
            Get
                Return sDescription
            End Get
        End Property
        '   Domain
        Public ReadOnly Property Domain() As String
            Get
                Return sDomain
            End Get
        End Property
        '   Localisation
        Public ReadOnly Property Localisation() As String
            Get
                Return sLocalisation
            End Get
        End Property
        '   Override
        Public ReadOnly Property [Override]() As Boolean
            Get
                Return boOverride
            End Get
        End Property

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Methods
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   ToString() As String
        Public Overrides Function ToString() As String
            '   Declare a StringBuilder
            Dim Builder As New StringBuilder("http://")
            '   Append the important properties
            Builder.Append(Domain)
            '   Check if there is a localisation
            If Not String.IsNullOrEmpty(Localisation) Then Builder.AppendFormat("/{0}", Localisation)
            Builder.Append(Name)
            '   Check if there is an error page
            If ErrorPage > 0 Then Builder.Append(ErrorPage)
            '   Return the new url as string
            Return Builder.ToString()
        End Function
        '   Equals(obj as object) As Boolean
        Public Overrides Function Equals(obj As Object) As Boolean
            '   Cast and compare
            Return CompareTo(TryCast(obj, NAVPageAttribute)) = 0
        End Function
        '   GetHashCode() As Integer
        Public Overrides Function GetHashCode() As Integer
            ' Hashes the built address, the same text that CompareTo and Equals compare.
            ' Description and Override play no part in equality, ordering or hashing.
            Return ToString().GetHashCode()
        End Function
        '   CompareTo(other left as NAVPageAttribute) As Integer
        Public Function CompareTo(other As NAVPageAttribute) As Integer Implements IComparable(Of NAVPageAttribute).CompareTo
            '   Get this object as string
            Dim sThisAttribute As String = Me.ToString()
            '   Check if the other object is nothing. If so, return the empty string else return the object's string.
            Dim sOtherAttribute As String = If(IsNothing(other), String.Empty, other.ToString())
            '   Compare the two strings
            Return sThisAttribute.CompareTo(sOtherAttribute)
        End Function

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Operators
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Operator =(attr1 As clsNAVPageAttribute, attr2 As clsNAVPageAttribute) As Boolean
        Public Shared Operator =(attr1 As NAVPageAttribute, attr2 As NAVPageAttribute) As Boolean
            '   Check if both are nothing
            If attr1 Is Nothing AndAlso attr2 Is Nothing Then
                '   Return True since they are both nothing
                Return True
                '   Check if one of the objects is nothing
            ElseIf ((attr1 Is Nothing AndAlso Not attr2 Is Nothing) OrElse (Not attr1 Is Nothing AndAlso attr2 Is Nothing)) Then
                '   Return False since they are not equals
                Return False
            End If
            '   Return the comparison of the strings made with the ToString overrides of the two objects
            Return attr1.Equals(attr2)
        End Operator
        '   Public Operator <>(attr1 As clsNAVPageAttribute, attr2 As clsNAVPageAttribute) As Boolean
        Public Shared Operator <>(attr1 As NAVPageAttribute, attr2 As NAVPageAttribute) As Boolean
            ' Negates =, so two Nothing operands are not unequal, and Nothing against an instance
            ' is unequal.
            Return Not (attr1 = attr2)
        End Operator

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(iErrorPageNEW As Integer)
        Public Sub New(iErrorPageNEW As Integer)
            Me.New(iErrorPageNEW, String.Empty, String.Empty, "navajo.fws", False)
        End Sub
        '   Public Sub New(iErrorPageNEW As Integer, boOverrideNEW As Boolean)
        Public Sub New(iErrorPageNEW As Integer, boOverrideNEW As Boolean)
            Me.New(iErrorPageNEW, String.Empty, String.Empty, "navajo.fws", boOverrideNEW)
        End Sub
        '   Public Sub New(iErrorPageNEW As Integer, sDescriptionNEW As String)
        Public Sub New(iErrorPageNEW As Integer, sDescriptionNEW As String)
            Me.New(iErrorPageNEW, sDescriptionNEW, String.Empty, "navajo.fws", False)
        End Sub
        '   Public Sub New(iErrorPageNEW As Integer, sDescriptionNEW As String, sLocalisationNEW As String)
        Public Sub New(iErrorPageNEW As Integer, sDescriptionNEW As String, sLocalisationNEW As String)
            ' Overloads that omit the domain use "navajo.fws", and Override is False unless given.
            Me.New(iErrorPageNEW, sDescriptionNEW, sLocalisationNEW, "navajo.fws", False)
        End Sub
        '   Public Sub New(iErrorPageNEW As Integer, sDescriptionNEW As String, sLocalisationNEW As String, sDomainNEW As String, boOverrideNEW As Boolean)
        Public Sub New(iErrorPageNEW As Integer, sDescriptionNEW As String, sLocalisationNEW As String, sDomainNEW As String, boOverrideNEW As Boolean)
            iErrorPage = iErrorPageNEW
            ' The page is identified by the error number that ToString adds after this "/".
            sName = "/"
            sDescription = sDescriptionNEW
            ' sLocalisationNEW must not be Nothing. It is lowered invariantly, so "EN" and "en"
            ' give the same address and compare equal. Domain keeps its case.
            sLocalisation = sLocalisationNEW.ToLowerInvariant()
            sDomain = sDomainNEW
            boOverride = boOverrideNEW
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Overloading Constructor
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(sNameNEW As String)
        Public Sub New(sNameNEW As String)
            ' An empty name becomes "/", the same address as the error-page form with 0, so the
            ' two compare equal.
            Me.New(sNameNEW, String.Empty, String.Empty, "navajo.fws", False)
        End Sub
        '   Public Sub New(sNameNEW As String, sDescriptionNEW As String)
        Public Sub New(sNameNEW As String, sDescriptionNEW As String)
            Me.New(sNameNEW, sDescriptionNEW, String.Empty, "navajo.fws", False)
        End Sub
        '   Public Sub New(sNameNEW As String, sDescriptionNEW As String, sLocalisationNEW As String)
        Public Sub New(sNameNEW As String, sDescriptionNEW As String, sLocalisationNEW As String)
            Me.New(sNameNEW, sDescriptionNEW, sLocalisationNEW, "navajo.fws", False)
        End Sub
        '   Public Sub New(sNameNEW As String, sDescriptionNEW As String, sLocalisationNEW As String, sDomainNEW As String, boOverrideNEW As Boolean)
        Public Sub New(sNameNEW As String, sDescriptionNEW As String, sLocalisationNEW As String, sDomainNEW As String, boOverrideNEW As Boolean)
            ' ErrorPage stays 0 here, so a named page never gets a number appended.
            iErrorPage = 0
            ' sNameNEW must not be Nothing. "home" and "/home" both become "/home" and compare
            ' equal.
            sName = If(Not sNameNEW.StartsWith("/"), "/" & sNameNEW, sNameNEW)
            sDescription = sDescriptionNEW
            ' Same lowering and Nothing rule as in the error-page constructor.
            sLocalisation = sLocalisationNEW.ToLowerInvariant()
            sDomain = sDomainNEW
            boOverride = boOverrideNEW
        End Sub

    End Class

End Namespace
