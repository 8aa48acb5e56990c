' Holds a scheduled task's default settings as a class attribute: a name, a localisation code and
' a set of defaults given either as a dictionary or as JSON text. The dictionary constructor sorts
' each recognised key into a typed field and keeps every other key as a string in a free-form
' configuration map. SerializeToJSON goes the other way and writes only values that differ from
' the defaults set by the private constructor, so its output can be passed back through the JSON
' constructor. Name and Localisation are never serialized; they always travel as separate
' constructor arguments.
Imports Jallavik.Framework.Data.JSON

Namespace Jallavik.Framework.Core.Time.Scheduler.Attributes

    ''' <summary>
    ''' Only one instance is allowed per class, and derived classes inherit it unless they declare
    ''' their own.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Class, Inherited:=True, AllowMultiple:=False)> _
    Public Class TaskTargetConfigurationDefaultValuesAttribute
        Inherits Attribute
        Implements IComparable(Of TaskTargetConfigurationDefaultValuesAttribute)

        Private sName As String
        Private sLocalisation As String
        Private byScope As enTaskScope
        Private iFirstTrigger As enTaskFirstTrigger
        ''' <summary>
        ''' TimeSpan.MinValue marks an interval that was never set, and SerializeToJSON tests for
        ''' exactly this value.
        ''' </summary>
        Private tsInterval As TimeSpan
        Private lisConstructorParameters As IList(Of Object)
        ''' <summary>
        ''' Stays Nothing until the constructor meets its first unrecognised key, so readers must
        ''' allow for Nothing as well as an empty map.
        ''' </summary>
        Private dicConfiguration As IDictionary(Of String, String)
        Private boInBackground As Boolean
        Private byVerbosity As enTaskVerbosity

        Public ReadOnly Property Name As String
            Get
                Return sName
            End Get
        End Property

        Public ReadOnly Property Localisation As String
            Get
                Return sLocalisation
            End Get
        End Property

        Public ReadOnly Property Scope As enTaskScope
            Get
                Return byScope
            End Get
        End Property

        Public ReadOnly Property FirstTrigger As enTaskFirstTrigger
            Get
                Return iFirstTrigger
            End Get
        End Property

        Public ReadOnly Property Interval As TimeSpan
            Get
                Return tsInterval
            End Get
        End Property

        Public ReadOnly Property ConstructorParameters As IList(Of Object)
            Get
                Return lisConstructorParameters
            End Get
        End Property

        Public ReadOnly Property Configuration As IDictionary(Of String, String)
            Get
                Return dicConfiguration
            End Get
        End Property

        Public ReadOnly Property InBackground As Boolean
            Get
                Return boInBackground
            End Get
        End Property

        Public ReadOnly Property Verbosity As enTaskVerbosity
            Get
                Return byVerbosity
            End Get
        End Property

        ''' <summary>
        ''' Builds one flat JSON object in which the reserved keys and the configuration entries sit
        ''' side by side. Configuration keys cannot collide with the reserved ones, because the
        ''' constructor routes any key matching them case-insensitively to a typed field.
        ''' </summary>
        Public Function SerializeToJSON() As String
            Dim sReturn As String = String.Empty

            Try
                Dim dicJson As New Dictionary(Of String, Object)(5)
                If (Scope <> enTaskScope.None) Then
                    dicJson.Add("Scope", Scope)
                End If
                If (FirstTrigger <> enTaskFirstTrigger.None) Then
                    dicJson.Add("FirstTrigger", FirstTrigger)
                End If
                ' Interval is written as a tick count. For example, 90 seconds becomes 900000000,
                ' which the constructor's numeric branch turns back into a TimeSpan.
                If (Interval <> TimeSpan.MinValue) Then
                    dicJson.Add("Interval", tsInterval.Ticks)
                End If
                If (Not (ConstructorParameters Is Nothing)) Then
                    dicJson.Add("ConstructorParameters", ConstructorParameters)
                End If
                If (InBackground) Then
                    dicJson.Add("InBackground", InBackground)
                End If
                If (Verbosity <> enTaskVerbosity.None) Then
                    dicJson.Add("Verbosity", Verbosity)
                End If
                If Not (dicConfiguration Is Nothing) AndAlso (dicConfiguration.Count > 0) Then
                    For Each sKey As String In dicConfiguration.Keys
                        dicJson.Add(sKey, dicConfiguration.Item(sKey))
                    Next
                End If

                ' When every value is still at its default, the result is an empty string rather
                ' than "{}".
                If (dicJson.Count > 0) Then
                    sReturn = JSON.Instance.ToJSON(dicJson)
                End If

            Catch ex As Exception
                ' Any failure, including one inside the JSON library, also yields an empty string,
                ' so callers cannot tell an error from an attribute that has nothing to write.
                sReturn = String.Empty
            End Try

            Return sReturn
        End Function

        Public Function CompareTo(other As TaskTargetConfigurationDefaultValuesAttribute) As Integer Implements IComparable(Of TaskTargetConfigurationDefaultValuesAttribute).CompareTo
            ' Orders by Name using culture-sensitive string comparison, and a Nothing argument
            ' raises NullReferenceException.
            Return sName.CompareTo(other.Name)
        End Function

        ''' <summary>
        ''' Sets the "unset" defaults that the public constructors start from and that
        ''' SerializeToJSON compares against.
        ''' </summary>
        Private Sub New()
            MyBase.New()

            sName = String.Empty
            sLocalisation = "it"
            byScope = enTaskScope.None
            iFirstTrigger = enTaskFirstTrigger.None
            tsInterval = TimeSpan.MinValue
            lisConstructorParameters = Nothing
            dicConfiguration = Nothing
            boInBackground = False
            byVerbosity = 0
        End Sub

        Public Sub New(ByVal sNameNEW As String)
            MyClass.New(sNameNEW, "it", Nothing)
        End Sub

        Public Sub New(ByVal sNameNEW As String, ByVal sLocalisationNEW As String)
            MyClass.New(sNameNEW, sLocalisationNEW, Nothing)
        End Sub

        Public Sub New(ByVal sNameNEW As String, ByVal sLocalisationNEW As String, ByVal sDefaults As String, boJSON As Boolean)
            ' If the parsed JSON is not an object, TryCast gives Nothing and only the defaults
            ' apply.
            MyClass.New(sNameNEW, sLocalisationNEW, TryCast(JSON.Instance.Parse(sDefaults), IDictionary(Of String, Object)))
        End Sub

        Public Sub New(ByVal sNameNEW As String, ByVal sLocalisationNEW As String, ByVal dicDefaults As IDictionary(Of String, Object))
            MyClass.New()

            sName = sNameNEW
            sLocalisation = sLocalisationNEW
            If Not (dicDefaults Is Nothing) AndAlso (dicDefaults.Count > 0) Then
                For Each sKey As String In dicDefaults.Keys
                    Dim objValue As Object = dicDefaults.Item(sKey)

                    ' Keys are matched without regard to case, but unmatched keys are kept in the
                    ' configuration map in their original case.
                    Select Case sKey.ToLowerInvariant
                        Case "scope"
                            ' The boxed value is converted to Byte, so a non-numeric value or one
                            ' outside 0–255 throws and the attribute cannot be constructed.
                            byScope = CType(objValue, Byte)

                        Case "firsttrigger"
                            iFirstTrigger = CType(objValue, Byte)

                        Case "interval"
                            ' A TimeSpan object is taken as is and a number is read as ticks; any
                            ' other type leaves the interval at MinValue.
                            If (TypeOf (objValue) Is TimeSpan) Then
                                'JSON serialized version
                                tsInterval = CType(objValue, TimeSpan)
                            ElseIf (IsNumeric(objValue)) Then
                                'ticks
                                tsInterval = New TimeSpan(CType(objValue, Long))
                            End If

                        Case "constructorparameters" 'n.b. the name is reserved
                            ' The value must already be an IList(Of Object), otherwise the cast
                            ' throws.
                            lisConstructorParameters = CType(objValue, IList(Of Object))

                        Case "inbackground"
                            ' A Nothing value leaves the flag False.
                            If Not objValue Is Nothing Then
                                boInBackground = CType(objValue, Boolean)
                            End If

                        Case "verbosity"
                            byVerbosity = CType(objValue, Byte)

                        Case Else
                            If (dicConfiguration Is Nothing) Then
                                ' Every other value is stored through ToString, so a Nothing value
                                ' for such a key throws NullReferenceException.
                                dicConfiguration = New Dictionary(Of String, String) From {{sKey, objValue.ToString}}
                            Else
                                dicConfiguration.Add(sKey, objValue.ToString)
                            End If

                    End Select
                Next
            End If
        End Sub
    End Class

End Namespace
