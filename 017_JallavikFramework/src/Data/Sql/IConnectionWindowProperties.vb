Namespace Jallavik.Framework.Data.Sql

    ''' <summary>
    ''' This interface defines the base methods every connection
    ''' dialog must implement to be called by the framework
    ''' </summary>
    ''' <remarks>
    ''' 03/12/2016 - this interface was previously 
    '''              located into the .NET Framework 
    '''              assembly.
    ''' </remarks>
    Public Interface IConnectionWindowProperties

#Region " PROPERTIES "

        ''' <summary>
        ''' Read and written by the framework to exchange the dialog's connection string.
        ''' </summary>
        Property ConnectionString As String

#End Region

    End Interface

End Namespace
