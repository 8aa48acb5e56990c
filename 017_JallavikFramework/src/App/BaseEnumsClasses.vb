' Defines two attributes that can be stacked on classes and structures to tag a window. One
' records an object name with an override flag. The other records an entity with categories,
' description, icon index, localisation and score. Each compares by a single string, so lists of
' them sort by object name or by entity.
Namespace Jallavik.Framework.App

    ''' <summary>
    ''' Several may sit on one type. With Inherited set, reflection that includes inherited
    ''' attributes also returns those declared on base classes.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Class Or AttributeTargets.Struct, Inherited:=True, AllowMultiple:=True)>
    Public Class CALVIVANWindowAttribute
        Inherits Attribute
        Implements IComparable(Of CALVIVANWindowAttribute)

        Private sOggetto As String
        Public ReadOnly Property Oggetto() As String
            Get
                Return Me.sOggetto
            End Get
        End Property

        Private boOverride As Boolean
        Public ReadOnly Property Override() As Boolean
            Get
                Return Me.boOverride
            End Get
        End Property

        ''' <summary>
        ''' Both values are stored as given. A Nothing name is not rejected here and only fails
        ''' later in CompareTo.
        ''' </summary>
        Public Sub New(ByVal sOggettoNEW As String, ByVal boOverrideNEW As Boolean)
            Me.sOggetto = sOggettoNEW
            Me.boOverride = boOverrideNEW
        End Sub

        ''' <summary>
        ''' Culture-sensitive string order on Oggetto alone, with Override ignored, so two instances
        ''' with the same name compare as 0. A Nothing other, or a Nothing Oggetto on this instance,
        ''' throws NullReferenceException. A Nothing Oggetto on other sorts before any name.
        ''' </summary>
        Public Function CompareTo(ByVal other As CALVIVANWindowAttribute) As Integer Implements IComparable(Of CALVIVANWindowAttribute).CompareTo
            Return (Me.Oggetto.CompareTo(other.Oggetto))
        End Function
    End Class

    <AttributeUsage(AttributeTargets.Class Or AttributeTargets.Struct, Inherited:=True, AllowMultiple:=True)>
    Public Class CALVIVANWindowDescription
        Inherits Attribute
        Implements IComparable(Of CALVIVANWindowDescription)

        Private sEntity As String
        Public ReadOnly Property Entity() As String
            Get
                Return Me.sEntity
            End Get
        End Property

        Private sCategories As String
        Public ReadOnly Property Categories() As String
            Get
                Return Me.sCategories
            End Get
        End Property

        Private iIconIndex As Int32
        Public ReadOnly Property IconIndex() As Int32
            Get
                Return Me.iIconIndex
            End Get
        End Property

        Private sDescription As String
        Public ReadOnly Property Description() As String
            Get
                Return Me.sDescription
            End Get
        End Property

        Private sLocalisation As String
        Public ReadOnly Property Localisation() As String
            Get
                Return Me.sLocalisation
            End Get
        End Property

        Private byScore As Byte
        ''' <summary>
        ''' Typed Object although the field is a Byte, so callers get the Byte boxed and must read
        ''' it back with CByte or DirectCast(value, Byte).
        ''' </summary>
        Public ReadOnly Property Score() As Object
            Get
                Return Me.byScore
            End Get
        End Property

        ''' <summary>
        ''' Each shorter constructor forwards to the six-argument one and fills the gaps with icon
        ''' index -1, localisation "it" and score 0. For example, New(e, c, d, 3) yields IconIndex
        ''' 3, Localisation "it" and Score 0.
        ''' </summary>
        Public Sub New(ByVal sEntityNEW As String,
                       ByVal sCategoriesNEW As String,
                       ByVal sDescriptionNEW As String)
            Me.New(sEntityNEW, sCategoriesNEW, sDescriptionNEW, -1, "it", 0)
        End Sub

        Public Sub New(ByVal sEntityNEW As String,
                       ByVal sCategoriesNEW As String,
                       ByVal sDescriptionNEW As String,
                       ByVal iIconIndexNEW As Int32)

            Me.New(sEntityNEW, sCategoriesNEW, sDescriptionNEW, iIconIndexNEW, "it", 0)
        End Sub

        Public Sub New(ByVal sEntityNEW As String,
                       ByVal sCategoriesNEW As String,
                       ByVal sDescriptionNEW As String,
                       ByVal iIconIndexNEW As Int32, ByVal sLocalisationNEW As String)
            Me.New(sEntityNEW, sCategoriesNEW, sDescriptionNEW, iIconIndexNEW, sLocalisationNEW, 0)
        End Sub

        Public Sub New(ByVal sEntityNEW As String,
                       ByVal sCategoriesNEW As String,
                       ByVal sDescriptionNEW As String,
                       ByVal iIconIndexNEW As Int32, ByVal byScoreNEW As Byte)
            Me.New(sEntityNEW, sCategoriesNEW, sDescriptionNEW, iIconIndexNEW, "it", byScoreNEW)
        End Sub

        ''' <summary>
        ''' Stores every value unchanged, with no range or Nothing checks.
        ''' </summary>
        Public Sub New(ByVal sEntityNEW As String,
                       ByVal sCategoriesNEW As String,
                       ByVal sDescriptionNEW As String,
                       ByVal iIconIndexNEW As Int32, ByVal sLocalisationNEW As String, ByVal byScoreNEW As Byte)
            Me.sEntity = sEntityNEW
            Me.sCategories = sCategoriesNEW
            Me.sDescription = sDescriptionNEW
            Me.iIconIndex = iIconIndexNEW
            Me.sLocalisation = sLocalisationNEW
            Me.byScore = byScoreNEW
        End Sub

        Public Function CompareTo(ByVal other As CALVIVANWindowDescription) _
            As Integer Implements IComparable(Of CALVIVANWindowDescription).CompareTo
            ' Orders by Entity only, using culture-sensitive comparison; categories, description
            ' and score play no part. A Nothing Entity on this instance throws.
            Return (Me.Entity.CompareTo(other.Entity))
        End Function
    End Class

End Namespace
