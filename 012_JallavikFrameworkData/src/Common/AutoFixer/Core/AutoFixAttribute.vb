' The attribute that 014's and 003's
' patches carry (Framework.Data.Common.AutoFixer.Core.AutoFix). It is 017's
' Jallavik.Framework.AutoUpdater.Core.AutoFixAttribute, which the autofixers read, plus whether the
' patch changes the structure of the database (clAutoFixer applies those first).
Imports Jallavik.Framework.Data

Namespace Common.AutoFixer.Core

    <AttributeUsage(AttributeTargets.Class Or AttributeTargets.Struct, Inherited:=True, AllowMultiple:=True)>
    Public Class AutoFixAttribute
        Inherits Global.Jallavik.Framework.AutoUpdater.Core.AutoFixAttribute

        Private boIsStructural As Boolean

        ''' <summary>True when the patch changes the structure of the database.</summary>
        Public ReadOnly Property IsStructural() As Boolean
            Get
                Return boIsStructural
            End Get
        End Property

        ''' <summary>Restart, product, minimal version and structure may be left out (some patches leave out the restart).</summary>
        Public Sub New(ByVal iid_new As Integer, ByVal sdescription_new As String, Optional ByVal borestart_new As Boolean = False, Optional ByVal sproduct_new As String = "", Optional ByVal sminimalcompatibleVersion_new As String = "", Optional ByVal boisstructural_new As Boolean = False)
            MyBase.New(iid_new, sdescription_new, borestart_new, sproduct_new, sminimalcompatibleVersion_new, enDBMSTypes.None)
            boIsStructural = boisstructural_new
        End Sub

        Public Sub New(ByVal iid_new As Integer, ByVal sdescription_new As String, ByVal borestart_new As Boolean, ByVal sproduct_new As String, ByVal boisstructural_new As Boolean)
            Me.New(iid_new, sdescription_new, borestart_new, sproduct_new, String.Empty, boisstructural_new)
        End Sub

        Public Sub New(ByVal iid_new As Integer, ByVal sdescription_new As String, ByVal borestart_new As Boolean, ByVal sproduct_new As String, ByVal idatabasetype_new As enDBMSTypes)
            MyBase.New(iid_new, sdescription_new, borestart_new, sproduct_new, String.Empty, idatabasetype_new)
        End Sub

    End Class

End Namespace
