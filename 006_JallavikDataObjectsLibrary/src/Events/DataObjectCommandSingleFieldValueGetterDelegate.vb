Namespace Events
    ''' <summary>This delegate is used when the IMPORT process needs to update a single field
    ''' instead of reading from the XML the data to update it simply requests them
    ''' throught a method implementing this delegate.</summary>
    ''' <param name="rowOriginal">row with original value</param>
    ''' <param name="valueOriginal">field collection from original row</param>
    ''' <param name="sColumnName">name of the column being retrieved</param>
    ''' <returns>object or nothing value to update</returns>
    Public Delegate Function DataObjectCommandSingleFieldValueGetterDelegate(rowOriginal As DataRow, valueOriginal As Object, sColumnName As String, sender As DataObjectCommand) As Object

End Namespace
