' Members that ADR's grids, main window and updates ask of the framework.
Imports System.Threading.Tasks
Imports System.Windows.Forms
Imports Jallavik.Framework.UI.Icons

Namespace Jallavik.Framework.App

    Partial Public MustInherit Class BaseApp

        ''' <summary>The program's icon library of this size (16, 24, 32, 48, 64...): the image list of the current icon manager.</summary>
        Public Shared Function GetIconLibrary(Optional ByVal iSize As Integer = 16) As ImageList
            If absIconManager.Current Is Nothing Then Return New ImageList() With {.ImageSize = New Drawing.Size(iSize, iSize), .ColorDepth = ColorDepth.Depth32Bit}
            Return absIconManager.Current(CType(iSize, enIconSize))
        End Function

    End Class

End Namespace

Namespace Jallavik.Framework.Nduja.Core

    Partial Public MustInherit Class absBaseSpicyGUI

        ''' <summary>CheckUpdates(frm) run off the UI thread, so the window stays responsive while the server answers.</summary>
        Public Function CheckUpdatesAsync(ByVal frm As Form) As Task(Of Boolean)
            Return Task.Run(Function() CheckUpdates(frm))
        End Function

    End Class

End Namespace

Namespace Jallavik.Framework.AutoUpdater.Core

    Partial Public MustInherit Class absAutoUpdater

        ''' <summary>CheckUpdates(boForceEventDisplay) run off the UI thread.</summary>
        Public Function CheckUpdatesAsync(ByVal boForceEventDisplay As Boolean) As Task(Of Boolean)
            Return Task.Run(Function() CheckUpdates(boForceEventDisplay))
        End Function

    End Class

End Namespace
