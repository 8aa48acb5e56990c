Namespace Jallavik.Framework.Core.Log

    ''' <summary>
    ''' Interface to extend it's implementation to allow 
    ''' also this class to be dumped
    ''' </summary>
    Public Interface IGlobalLoggerDumper

#Region " PROPERTIES "

        ''' <summary>
        ''' Title for event dump
        ''' </summary>
        ReadOnly Property DumpTitle As String

        ''' <summary>
        ''' Content for event dump
        ''' </summary>
        ReadOnly Property DumpContent As String

#End Region

    End Interface

End Namespace
