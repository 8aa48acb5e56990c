Imports Jallavik.Framework.Core.Log


Namespace Jallavik.Framework.Core.Log

    ''' <summary>
    ''' Enumerates the different kind of errors that can happen 
    ''' when working with controls binding against fields
    ''' </summary>
    Public Enum enFieldErrorType
        ''' <summary>
        ''' Impossible to bind the control to the specified column
        ''' </summary>
        BindFailed = -1

        ''' <summary>
        ''' The column has a null value assigned
        ''' </summary>
        NullValue = 0

        ''' <summary>
        ''' The value that the user manually has input does not match 
        ''' the type of the field
        ''' </summary>
        WrongTypeValue = 1

        ''' <summary>
        ''' The value that the user manually has input matches the type
        ''' but is over the span of values allowed
        ''' </summary>
        WrongRangeValue = 2
    End Enum

End Namespace
