' The typed form of IDocumentDebugger that absDebugger(Of TDataRow) implements: the same members, for a debugger of
' one kind of document row, so that callers holding an IDocumentDebugger reach every typed debugger.
Namespace Export.Debugger

    Public Interface IDocumentDebugger(Of TDataRow As DataRow)
        Inherits IDocumentDebugger
    End Interface

End Namespace
