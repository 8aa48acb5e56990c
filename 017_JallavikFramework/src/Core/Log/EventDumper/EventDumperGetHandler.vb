Namespace Jallavik.Framework.Core.Log.EventDumper

    ''' <summary>
    ''' Delegate called to collect the details of an event dump
    ''' </summary>
    Public Delegate Function EventDumperGetHandler(ByRef dicTarget As Dictionary(Of String, Object)) As Boolean

End Namespace
