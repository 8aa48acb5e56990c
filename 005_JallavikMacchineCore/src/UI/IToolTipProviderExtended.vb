' The tool tip provider of the program's trees, as clToolTipProvider implements it: a tree's IToolTipProvider that
' also writes the tips of BaseNode's icon and text at the verbosity the user picks, and asks before loading a preview
' picture. Declared here, in the namespace of its implementer, ahead of the library's IToolTipProviderExtended.
Imports System.ComponentModel
Imports Jallavik.Framework
Imports Jallavik.Macchine.Core.UI.Tree

Namespace UI

    Public Interface IToolTipProviderExtended
        Inherits Aga.Controls.Tree.IToolTipProvider

        ''' <summary>
        ''' Raised before a node's preview picture is read; a handler that sets Cancel keeps the default icon.
        ''' </summary>
        Event LoadingBlob As EventHandler(Of CancelEventArgs(Of Guid))

        Property TipVerbosity() As enTipVerbosity

        Function GenerateToolTipForBaseNodeIcon(ByRef node As BaseNode) As String

        Function GenerateToolTipForBaseNodeText(ByRef node As BaseNode) As String

        ''' <summary>
        ''' Forgets the tips written so far.
        ''' </summary>
        Sub Clear()

    End Interface

End Namespace
