' Internal-error page that the server registers as its built-in 500 error page.
Namespace Jallavik.Framework.UI.Navajo.Pages
Public Class page500 : Inherits pageError
	Public Overrides ReadOnly Property ErrorMessage As String
		Get
			Return "<h1>Errore interno del server</h1>"
		End Get
	End Property
End Class
End Namespace
