' Exposes the running application from BaseApp.Current, typed as the subclass T1, so callers need
' no cast.
Imports Jallavik.Framework.Utility
Imports Jallavik.Framework.Localization
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.Helpers
Imports Jallavik.Framework.Resources
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Dragster
Imports Jallavik.Framework.Data
Imports System.Net.Mail
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Jallavik.Framework.RTF
Imports ICSharpCode.SharpZipLib.Zip

Namespace Jallavik.Framework.App

    Public Class BaseApp(Of T1 As BaseApp)

        ''' <summary>
        ''' Returns Nothing when BaseApp.Current is Nothing. A current application that is not a T1
        ''' fails the conversion at run time.
        ''' </summary>
        Public Shared Shadows ReadOnly Property Current() As T1
            Get
                Return BaseApp.Current
            End Get
        End Property

    End Class

End Namespace
