''' <summary>
''' Interface that establish the contract for import/export utility classes.
''' </summary>
Public Interface ICommandExporter
    ''' <summary>
    ''' If True, write the file one record after the other.
    ''' Actually not used by old Jallavik infrastructure but present to fix compile time errors.
    ''' </summary>
    Property OneByOne() As Boolean
    ''' <summary>
    ''' If True suspend writing.
    ''' </summary>
    Property SuspendWriting() As Boolean
    ''' <summary>
    ''' Save the default filename contained in FileName property of the implementing class.
    ''' </summary>
    Function SaveFile() As Boolean
    ''' <summary>
    ''' Save a file with the given FileName.
    ''' </summary>
    Function SaveFile(ByVal sNomeFile As String) As Boolean

    ''' <summary>
    ''' Saves ds to the named file. ds is ByRef, so an implementation can replace the caller's
    ''' DataSet reference.
    ''' </summary>
    Function SaveFile(ByVal sNomeFile As String, ByRef ds As DataSet) As Boolean
    Function SaveFile(ByRef ds As DataSet) As Boolean
    ''' <summary>
    ''' Writes a single row. ByRef lets the implementation replace the caller's row reference.
    ''' </summary>
    Function SaveFile(ByRef row As DataRow) As Boolean

End Interface
