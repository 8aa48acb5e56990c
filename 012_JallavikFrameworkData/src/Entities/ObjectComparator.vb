' Compares two objects through reflection, returning True only when both runtime types expose the
' same number of public properties and each property of newObject matches a same-named property of
' oldObject by Object.Equals.
Imports System.Reflection

Namespace Entities

    Public Class ObjectComparator(Of T)

        Public Shared Function CompareProperties(newObject As T, oldObject As T) As Boolean
            If newObject.[GetType]().GetProperties().Length <> oldObject.[GetType]().GetProperties().Length Then
                Return False
            Else
                Dim oldProperties As PropertyInfo() = oldObject.[GetType]().GetProperties()
                For Each piNEW As PropertyInfo In newObject.[GetType]().GetProperties()
                    Try
                        ' Single throws when the name is missing or repeated; the Catch turns
                        ' that, or a failing getter, into False.
                        Dim piOLD As PropertyInfo = oldProperties.Single(Function(pi) pi.Name = piNEW.Name)
                        Dim value1 As Object = piNEW.GetValue(newObject, Nothing)
                        Dim value2 As Object = piOLD.GetValue(oldObject, Nothing)

                        If Not Object.Equals(value1, value2) Then
                            Return False
                        End If
                    Catch ex As Exception
                        Return False
                    End Try
                Next
                Return True
            End If
        End Function

        Private Sub New()
        End Sub

    End Class


End Namespace
