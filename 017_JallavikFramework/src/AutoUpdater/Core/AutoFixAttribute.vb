' Marks a class or struct as a patch, carrying a numeric ID, a description, a restart flag, the
' owning product, an optional minimal compatible version and a target database type. Instances
' compare by ID alone, so a sorted collection keyed on them orders patches by ID and treats equal
' IDs as the same key. Every shorter constructor forwards to the six-argument one.
#Region " Imports "

Imports Jallavik.Framework.Data

#End Region

Namespace Jallavik.Framework.AutoUpdater.Core

    ''' <summary>
    ''' AllowMultiple lets one type carry several of these attributes. Inherited makes them visible
    ''' on derived types when a lookup asks for inherited attributes.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Class Or AttributeTargets.Struct, Inherited:=True, AllowMultiple:=True)> _
    Public Class AutoFixAttribute : Inherits Attribute : Implements IComparable(Of AutoFixAttribute)

        Private iID As Integer
        Private sDescription As String
        Private boRestart As Boolean
        Private sProduct As String
        Private sMinimalCompatibleVersion As String
        Private iDatabaseType As enDBMSTypes

        Public ReadOnly Property ID() As Integer
            Get
                Return iID
            End Get
        End Property

        Public ReadOnly Property Description() As String
            Get
                Return sDescription
            End Get
        End Property

        Public ReadOnly Property Restart() As Boolean
            Get
                Return boRestart
            End Get
        End Property

        Public ReadOnly Property Product() As String
            Get
                Return sProduct
            End Get
        End Property

        Public ReadOnly Property MinimalCompatibleVersion() As String
            Get
                Return sMinimalCompatibleVersion
            End Get
        End Property

        Public ReadOnly Property DatabaseType() As enDBMSTypes
            Get
                Return iDatabaseType
            End Get
        End Property

        Public Function CompareTo(ByVal other As AutoFixAttribute) As Integer Implements System.IComparable(Of AutoFixAttribute).CompareTo
            ' Only ID is compared. For example, ID 3 against ID 7 gives a negative result, so 3
            ' sorts first. Two attributes with the same ID return 0 even when their products
            ' differ. A Nothing argument throws.
            Return Me.ID.CompareTo(other.ID)
        End Function

        Public Sub New(ByVal iid_new As Integer, _
                       ByVal sdescription_new As String, _
                       ByVal borestart_new As Boolean, _
                       ByVal sproduct_new As String)
            ' Leaves the version as an empty string and the database type as enDBMSTypes.None.
            Me.New(iid_new, sdescription_new, borestart_new, sproduct_new, String.Empty, enDBMSTypes.None)
        End Sub

        Public Sub New(ByVal iid_new As Integer, _
                ByVal sdescription_new As String, _
                ByVal borestart_new As Boolean, _
                ByVal sproduct_new As String, _
                 ByVal sminimalcompatibleVersion_new As String)
            Me.New(iid_new, sdescription_new, borestart_new, sproduct_new, sminimalcompatibleVersion_new, enDBMSTypes.None)
        End Sub

        Public Sub New(ByVal iid_new As Integer, _
                                    ByVal sdescription_new As String, _
                                    ByVal borestart_new As Boolean, _
                                    ByVal sproduct_new As String, _
                                    ByVal idatabasetype_new As enDBMSTypes)
            ' Used when a patch targets one database type but records no minimal version.
            Me.New(iid_new, sdescription_new, borestart_new, sproduct_new, String.Empty, idatabasetype_new)
        End Sub

        Public Sub New(ByVal iid_new As Integer, ByVal sdescription_new As String, _
                       ByVal borestart_new As Boolean, _
                       ByVal sproduct_new As String, _
                       ByVal sminimalcompatibleVersion_new As String, _
                       ByVal idatabasetype_new As enDBMSTypes)
            ' Values are stored as given, with no checks, so Nothing or negative IDs pass through
            ' unchanged.
            MyBase.New()
            iID = iid_new
            sDescription = sdescription_new
            boRestart = borestart_new
            sProduct = sproduct_new
            sMinimalCompatibleVersion = sminimalcompatibleVersion_new
            iDatabaseType = idatabasetype_new
        End Sub

    End Class

End Namespace
