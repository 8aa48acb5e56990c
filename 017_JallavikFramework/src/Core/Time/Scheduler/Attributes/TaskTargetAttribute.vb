' Describes one schedulable target on a class through fixed metadata: a name, description,
' localisation code, allowed first triggers and allowed scopes, plus an optional defaults
' attribute. The two shorter constructors pass their arguments on to the five-argument one, which
' is the only place the fixed fields are set. ConfigurationDefaultValues is assigned separately
' after construction. Instances compare by name, so a list of targets can be sorted.
Namespace Jallavik.Framework.Core.Time.Scheduler.Attributes

    ''' <summary>
    ''' AllowMultiple lets one class declare several task targets.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Class, Inherited:=True, AllowMultiple:=True)> _
    Public Class TaskTargetAttribute
        Inherits Attribute
        Implements IComparable(Of TaskTargetAttribute)

        ''' <summary>
        ''' Sort key for CompareTo; stored exactly as given, with no check for Nothing or empty.
        ''' </summary>
        Private sName As String
        Private sDescription As String
        Private sLocalisation As String
        ''' <summary>
        ''' Holds whatever enTaskFirstTrigger value is passed; both shorter constructors store None
        ''' here.
        ''' </summary>
        Private iAllowedTriggers As enTaskFirstTrigger
        ''' <summary>
        ''' Same pattern as the triggers field: None unless the five-argument constructor supplies a
        ''' value.
        ''' </summary>
        Private byAllowedScopes As enTaskScope

        Private cConfigurationDefaultValues As TaskTargetConfigurationDefaultValuesAttribute

        Public ReadOnly Property Name As String
            Get
                Return sName
            End Get
        End Property

        Public ReadOnly Property Description As String
            Get
                Return sDescription
            End Get
        End Property

        Public ReadOnly Property Localisation As String
            Get
                Return sLocalisation
            End Get
        End Property

        Public ReadOnly Property AllowedTriggers As enTaskFirstTrigger
            Get
                Return iAllowedTriggers
            End Get
        End Property

        Public ReadOnly Property AllowedScopes As enTaskScope
            Get
                Return byAllowedScopes
            End Get
        End Property

        ''' <summary>
        ''' This is the only writable member, and no constructor sets it. It stays Nothing until it
        ''' is assigned.
        ''' </summary>
        Public Property ConfigurationDefaultValues As TaskTargetConfigurationDefaultValuesAttribute
            Get
                Return cConfigurationDefaultValues
            End Get
            Set(value As TaskTargetConfigurationDefaultValuesAttribute)
                cConfigurationDefaultValues = value
            End Set
        End Property

        ''' <summary>
        ''' Orders by Name using culture-sensitive String.CompareTo. A Nothing sName throws.
        ''' </summary>
        Public Function CompareTo(other As TaskTargetAttribute) As Integer Implements IComparable(Of TaskTargetAttribute).CompareTo
            ' An "other" of Nothing throws here. If only other.Name is Nothing, String.CompareTo
            ' returns a positive number. For example, "Backup" against "Cleanup" is negative, so
            ' "Backup" sorts first.
            Return sName.CompareTo(other.Name)
        End Function

        ''' <summary>
        ''' Defaults to localisation "it", with no allowed triggers and no allowed scopes.
        ''' </summary>
        Public Sub New(ByVal sNameNEW As String, ByVal sDescriptionNEW As String)
            MyClass.New(sNameNEW, sDescriptionNEW, "it", enTaskFirstTrigger.None, enTaskScope.None)
        End Sub

        Public Sub New(ByVal sNameNEW As String, ByVal sDescriptionNEW As String, ByVal sLocalisationNEW As String)
            ' Keeps the caller's localisation and falls back to None for both triggers and scopes.
            MyClass.New(sNameNEW, sDescriptionNEW, sLocalisationNEW, enTaskFirstTrigger.None, enTaskScope.None)
        End Sub

        Public Sub New(ByVal sNameNEW As String, ByVal sDescriptionNEW As String, ByVal sLocalisationNEW As String, ByVal iAllowedTriggersNEW As enTaskFirstTrigger, ByVal byAllowedScopesNEW As enTaskScope)
            MyBase.New()

            ' None of these assignments validate their values, so Nothing strings and combined
            ' enum values are kept unchanged.
            sName = sNameNEW
            sDescription = sDescriptionNEW
            sLocalisation = sLocalisationNEW
            iAllowedTriggers = iAllowedTriggersNEW
            byAllowedScopes = byAllowedScopesNEW
        End Sub
    End Class

End Namespace
