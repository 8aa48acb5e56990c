Namespace Jallavik.Framework.Core

    ''' <summary>Provides extended functionality to Microsoft.Win32.RegistryKey class.</summary>
    Public Module RegistryKeyExtensions

        ''' <summary>Returns the full list of all names and values in reg key.</summary>
        ''' <param name="keySource">Reg key to read</param>
        ''' <returns>System.Collections.Generic.Dictionary(Of String, object) containing names and values </returns>
        <System.Runtime.CompilerServices.Extension()>
        Public Function GetValueNamesAndValues(ByVal keySource As Microsoft.Win32.RegistryKey) As System.Collections.Generic.Dictionary(Of String, Object)
            ' Stays Nothing when the key holds no usable names, so callers must check for Nothing
            ' rather than for an empty dictionary.
            Dim dicResult As System.Collections.Generic.Dictionary(Of String, Object) = Nothing
            Dim aValueNames() As String = keySource.GetValueNames()

            If aValueNames IsNot Nothing AndAlso aValueNames.Length > 0 Then
                For Each sValueName As String In aValueNames
                    ' The key's unnamed default value has an empty name and is skipped, so it
                    ' never appears in the result.
                    If Not String.IsNullOrEmpty(sValueName) Then
                        Dim oValue As Object = keySource.GetValue(sValueName)

                        If dicResult Is Nothing Then
                            dicResult = New System.Collections.Generic.Dictionary(Of String, Object)() From {
                                 {sValueName, oValue}
                            }
                        Else
                            dicResult.Add(sValueName, oValue)
                        End If
                    End If
                Next

            End If

            Return dicResult
        End Function

    End Module

End Namespace
