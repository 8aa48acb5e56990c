Namespace Jallavik.Framework.Data.JSON

    ''' <summary>
    ''' Delegate definitions for custom serialize/deserialize JSON 
    ''' data
    ''' </summary>
    ''' <param name="data">Data to be serialized/deserialized</param>
    ''' <returns>Object serialized/deserialized</returns>
    Public Delegate Function Serialize(ByVal data As Object) As String
End Namespace
