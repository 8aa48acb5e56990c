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
        ' Other names 005 uses
        None = NullValue
        Nessuno = NullValue
        ' Other names 015 uses: a required field left empty
        Empty = NullValue
        Mandatory = NullValue
        MissingInputData = NullValue
        Required = NullValue
        ValueRequired = NullValue
        ' Other names ADR's property windows use: a required field left empty
        Generic = NullValue
        Standard = NullValue
        NotNull = NullValue
        Empty_Value = NullValue
        EmptyOnNull = NullValue
        Blank = NullValue
    End Enum

End Namespace
