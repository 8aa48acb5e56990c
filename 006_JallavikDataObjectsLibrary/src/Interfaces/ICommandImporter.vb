Imports Jallavik.DataObjects.Library.Enums

Namespace Interfaces

    ''' <summary>
    ''' Import side of a transfer. It loads the external file or dataset, compares its version with
    ''' the database, and asks the user how to resolve differences.
    ''' </summary>
    Public Interface ICommandImporter
        Inherits ICommandTransfer

#Region "public properties"

        Property IsSimulation As Boolean
        ReadOnly Property ExternalChildTables As Collections.Generic.IList(Of String)
        ''' <summary>
        ''' Import settings by name (read from the file's configuration); "*" gives the names joined by ",".
        ''' </summary>
        Property ImportConfig(sKey As String) As String

#End Region

#Region "public functions"

#Region "load file"

        Function LoadFile() As Boolean

        Function LoadFile(ByVal sSourceFileName As String) As Boolean

        ''' <summary>
        ''' Because the parameter is ByRef, an implementation may replace the caller's dataset
        ''' variable.
        ''' </summary>
        Function LoadFile(ByRef dsSource As DataSet) As Boolean

        Function LoadFile(ByVal sSourceFileName As String, ByRef dsSource As DataSet) As Boolean

#End Region

        ''' <summary>Method to request user feedback when a difference in data is detected</summary>
        ''' <param name="dicExt">Dictionary with values from file external to DB that are different from values in DB</param>
        ''' <param name="dicDB">Dictionary with values from DB that are different from values in file external to DB</param>
        ''' <returns>User feedback to apply to previously detected differences</returns>
        ''' <summary>Raised by OnRequestUserFeedBack: the handler sets the user's answer in the arguments.</summary>
        Event RequestUserFeedBack As EventHandler(Of Events.RequestUserFeedBackEventArgs)

        Function OnRequestUserFeedBack(dicExt As Dictionary(Of String, Object), dicDB As Dictionary(Of String, Object)) As enUserFeedback

        ''' <summary>
        ''' sDetails is ByRef so that a text description can be returned together with the version
        ''' result.
        ''' </summary>
        Function CheckVersion(dsDB As DataSet, ByRef sDetails As String) As enCheckFileVersion

#End Region

    End Interface

End Namespace
