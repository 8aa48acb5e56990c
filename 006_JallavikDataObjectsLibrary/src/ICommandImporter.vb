Imports System.Collections.Generic
''' <summary>
''' Interface that establish the contract for import/export utility classes.
''' </summary>
Public Interface ICommandImporter
    ''' <summary>
    ''' If True, only the import file is validated and no database changes are made.
    ''' </summary>
    Property IsSimulation() As Boolean
    ''' <summary>
    ''' The list of child table names that will be loaded from an external RDL definition
    ''' IF MISSING, OR NOTHING, all the child tables will be imported from the import file automatically.
    ''' </summary>
    ReadOnly Property ExternalChildTables() As IList(Of String)

    ''' <summary>
    ''' Load the given file name and check the signature upon version.
    ''' </summary>
    Function LoadFile() As Boolean

    ''' <summary>
    ''' Loads the file with the given name.
    ''' </summary>
    Function LoadFile(ByVal sNomeFile As String) As Boolean

    ''' <summary>
    ''' Fills ds from the named file. ds is ByRef, so the caller may get back a different DataSet
    ''' instance.
    ''' </summary>
    Function LoadFile(ByVal sNomeFile As String, ByRef ds As DataSet) As Boolean
    Function LoadFile(ByRef ds As DataSet) As Boolean
    ''' <summary>
    ''' Receives two string-keyed value sets, dicExt and dicDB, and returns the user's answer as an
    ''' enUserFeedback value.
    ''' </summary>
    Function OnRequestUserFeedBack(ByVal dicExt As Dictionary(Of String, Object), ByVal dicDB As Dictionary(Of String, Object)) As enUserFeedback
    ''' <summary>
    ''' Checks the file against dsDB. sDetails is ByRef so the implementation can return explanatory
    ''' text along with the result.
    ''' </summary>
    Function CheckVersion(ByVal dsDB As DataSet, ByRef sDetails As String) As enCheckFileVersion
End Interface
