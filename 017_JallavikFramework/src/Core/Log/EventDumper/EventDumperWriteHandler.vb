Imports System.Text


Namespace Jallavik.Framework.Core.Log.EventDumper

    ''' <summary>
    ''' Delegate called to write the details of an event dump
    ''' </summary>
    Public Delegate Function EventDumperWriteHandler(ByRef sbTarget As StringBuilder) As Boolean

End Namespace
