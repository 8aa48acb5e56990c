' Serialization binder that redirects type lookups while deserializing, so data written against
' framework assemblies loads into this assembly's permission types. Any assembly name containing
' "JallavikFramework" is replaced with the executing assembly's full name. Type names that mention
' the framework together with one of four collection types are swapped for closed generics over
' clAutorizzazioneUtente or Guid/enValoreAutorizzazione. All other names pass through unchanged.
Imports System.Runtime.Serialization

Namespace Jallavik.Framework.Users
Public NotInheritable Class clAut2ToAut4DeserializationBinder
    Inherits SerializationBinder


    ''' <summary>
    ''' Names from assemblies containing "JallavikFramework" map to the executing assembly and to
    ''' the current collection types of user permissions.
    ''' </summary>
    Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
        Dim sType As String = typeName
        Dim sAsmVer As String = assemblyName

        If assemblyName.Contains("JallavikFramework") Then
            'Cambiare assembly
            sAsmVer = Reflection.Assembly.GetExecutingAssembly().FullName
        End If
        ' The checks run in order, and a later match overwrites an earlier one.
        If typeName.Contains("JallavikFramework") AndAlso typeName.Contains("Jallavik.Framework.Core.FilterBindingList") Then
            sType = GetType(Jallavik.Framework.Core.FilterBindingList(Of clAutorizzazioneUtente)).FullName
        End If
        If typeName.Contains("JallavikFramework") AndAlso typeName.Contains("System.Collections.Generic.List") Then
            sType = GetType(Generic.List(Of clAutorizzazioneUtente)).FullName
        End If
        If typeName.Contains("JallavikFramework") AndAlso typeName.Contains("System.Collections.Generic.Dictionary") Then
            sType = GetType(Generic.Dictionary(Of Guid, enValoreAutorizzazione)).FullName
        End If
        If typeName.Contains("JallavikFramework") AndAlso typeName.Contains("System.Collections.Generic.KeyValuePair") Then
            sType = GetType(Generic.KeyValuePair(Of Guid, enValoreAutorizzazione)).FullName
        End If
        ' Builds an assembly-qualified name; Type.GetType returns Nothing when it cannot resolve
        ' it.
        Return Type.GetType(String.Format("{0}, {1}", sType, sAsmVer))
    End Function
End Class
End Namespace
